' Stand-in for the application server that can't be had: the classic attachment commands (GLPXCM 14.01-14.04),
' answered raw from the same attachment store the WCF stand-in uses (table ATTACHMENT, files by document id).
Imports System.IO
Imports TELTANORSystem.WCFServices

Namespace TELTANORSystem.Server

    Partial Public NotInheritable Class AppServer

        ''' <summary>Header (part H) and text (parts D) of the upload under way.</summary>
        Private _uploadHeader As String
        Private ReadOnly _uploadText As New System.Text.StringBuilder

        Private Sub RegisterAttachmentHandlers()
            Handle("GLD.GLPXCM.GENERAL.14.01", AddressOf AttachmentList)
            Handle("GLD.GLPXCM.GENERAL.14.02", AddressOf AttachmentRetrieve)
            Handle("GLD.GLPXCM.GENERAL.14.03", AddressOf AttachmentUpload)
            Handle("GLD.GLPXCM.GENERAL.14.04", Function(r) If(AttachmentStore.Delete(CInt(Val(r.Fld(1, 9)))), Answer(r, "03", "Deleted"), Answer(r, "04", "Document " & Trim(r.Fld(1, 9)) & " not found")))
        End Sub

        Private Shared Function Mdy(ByVal d As Date) As String
            Return If(d.Year < 1900, Space(10), d.ToString("MM\/dd\/yyyy"))
        End Function

        ''' <summary>14.01: di3 yr4 appId6 docType6 key20 fileType4 from10 to10; one 02 of 165-character entries.</summary>
        Private Function AttachmentList(ByVal r As ServerRequest) As List(Of ServerReply)
            Dim fromD As Date, toD As Date
            Dim hasFrom As Boolean = Date.TryParseExact(Trim(r.Fld(44, 10)), "MM/dd/yyyy", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, fromD)
            Dim hasTo As Boolean = Date.TryParseExact(Trim(r.Fld(54, 10)), "MM/dd/yyyy", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, toD)
            Dim recs As List(Of String) = AttachmentStore.List(r.Fld(1, 3), r.Fld(4, 4), r.Fld(14, 6), r.Fld(20, 20)).
                Where(Function(a) (Trim(r.Fld(40, 4)) = "" OrElse Trim(a.FileType) = Trim(r.Fld(40, 4))) AndAlso (Not hasFrom OrElse a.UploadDate >= fromD) AndAlso (Not hasTo OrElse a.UploadDate <= toD)).
                Select(Function(a) a.DocId.ToString("000000000") & Mdy(a.UploadDate) & Left(a.DocKey.PadRight(20), 20) & Left(a.Description.PadRight(60), 60) & Left(a.FileType.PadRight(4), 4) &
                                   Mdy(a.UploadDate) & a.TimesViewed.ToString("0000") & Left(a.UploadUser.PadRight(30), 30) & Mdy(a.UploadDate) & "00:00" & Z(r.Fld(1, 3), 3)).ToList
            If recs.Count = 0 Then Return Answer(r, "04", "No attachments found")
            Return New List(Of ServerReply) From {Msg(r, "01", "", 0, 0), Msg(r, "02", String.Concat(recs), 165, recs.Count), Msg(r, "03", "", 0, 0)}
        End Function

        ''' <summary>14.02: di3 yr4 docId9 ...; a header record (fileType4 docId9 size12 desc60 estimate10), then the file text in parts.</summary>
        Private Function AttachmentRetrieve(ByVal r As ServerRequest) As List(Of ServerReply)
            Dim a As ATTACHMENT = AttachmentStore.Find(CInt(Val(r.Fld(8, 9))))
            If a Is Nothing OrElse Not File.Exists(AttachmentStore.FilePath(a)) Then Return Answer(r, "04", "Document " & Trim(r.Fld(8, 9)) & " not found")
            Dim text As String = File.ReadAllText(AttachmentStore.FilePath(a), System.Text.Encoding.Default)
            Dim parts As List(Of String) = Enumerable.Range(0, (text.Length + 3999) \ 4000).Select(Function(i) Mid(text, i * 4000 + 1, 4000)).ToList
            Dim header As String = Left(a.FileType.PadRight(4), 4) & a.DocId.ToString("000000000") & text.Length.ToString("000000000000") & Left(a.Description.PadRight(60), 60) & (parts.Count + 1).ToString("0000000000")
            Dim replies As New List(Of ServerReply) From {Msg(r, "01", "", 0, 0), Msg(r, "02", header, header.Length, 1)}
            replies.AddRange(parts.Select(Function(p) Msg(r, "02", p, p.Length, 1)))
            replies.Add(Msg(r, "03", "", 0, 0))
            Return replies
        End Function

        ''' <summary>
        ''' 14.03 in phases: H (di3 yr4 appId6 docType6 key20 desc60 fileType4 compressed1) starts an upload, D (count2, and from
        ''' 202 count × (len4 + text128)) adds text, F stores the file and answers its document id at 34.
        ''' </summary>
        Private Function AttachmentUpload(ByVal r As ServerRequest) As List(Of ServerReply)
            Select Case r.Fld(1, 1)
                Case "H"
                    _uploadHeader = r.Parms.PadRight(105)
                    _uploadText.Clear()
                Case "D"
                    If _uploadHeader Is Nothing Then Return Answer(r, "04", "No upload was started")
                    For i As Integer = 0 To CInt(Val(r.Fld(2, 2))) - 1
                        Dim rec As String = r.Fld(202 + i * 132, 132)
                        _uploadText.Append(Mid(rec, 5, CInt(Val(Left(rec, 4)))))
                    Next
                Case "F"
                    If _uploadHeader Is Nothing Then Return Answer(r, "04", "No upload was started")
                    Dim h As String = _uploadHeader
                    Dim temp As String = Path.Combine(Path.GetTempPath(), "upload." & Trim(Mid(h, 101, 4)).ToLowerInvariant)
                    File.WriteAllBytes(temp, System.Text.Encoding.Default.GetBytes(_uploadText.ToString))
                    Dim a As ATTACHMENT = AttachmentStore.Add(Mid(h, 2, 3), Mid(h, 5, 4), Trim(Mid(h, 9, 6)), Trim(Mid(h, 15, 6)), Trim(Mid(h, 21, 20)), Trim(Mid(h, 41, 60)), temp, TELTANORSystem.TELTANORNetBase.TELTANORClass.UserName)
                    File.Delete(temp)
                    _uploadHeader = Nothing
                    Dim info As String = Space(33) & a.DocId.ToString("000000000")
                    Return New List(Of ServerReply) From {Msg(r, "01", "", 0, 0), Msg(r, "02", info, info.Length, 1), Msg(r, "03", "", 0, 0)}
                Case Else
                    Return Answer(r, "04", "Unknown upload phase")
            End Select
            Return Answer(r, "03", "OK")
        End Function

    End Class

End Namespace
