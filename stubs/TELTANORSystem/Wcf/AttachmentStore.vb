' Stand-in for outside code that can't be had: the attachment server's store. The table "ATTACHMENT" of the stand-in
' server holds one record per document (layout below); the files are Server/data/attachments/<DocId>.<FileType>, and
' files added during a run go to a folder of the run under the temp folder (the table changes last for the run only).
Imports System.IO
Imports TELTANORSystem.Databases
Imports TELTANORSystem.WCFServices.Wrappers.MarshallerObjects

Namespace TELTANORSystem.WCFServices

    ''' <summary>One attached file: DocType/DocKey name the document (e.g. PO 001234), FileType is the extension; DiNo and YrNo have 2 digits.</summary>
    <RecordLayout("DocId 9, DiNo 2, YrNo 2, AppId 6, DocType 6, DocKey 20, Description 60, FileType 4, FileName 60, UploadDate 8, UploadUser 30, TimesViewed 4")>
    Public Class ATTACHMENT
        Inherits GldRecord(Of ATTACHMENT)
        Public DocId, TimesViewed As Integer
        Public DiNo, YrNo, AppId, DocType, DocKey, Description, FileType, FileName, UploadUser As String
        Public UploadDate As Date
        Public Sub New()
        End Sub
        Public Sub New(ByVal s As String)
            Init(s)
        End Sub
    End Class

    ''' <summary>List, add, fetch and delete attachments in the server's ATTACHMENT table.</summary>
    Public NotInheritable Class AttachmentStore

        Private Shared ReadOnly _runFolder As String = Path.Combine(Path.GetTempPath(), "TELTANORAttachments", Process.GetCurrentProcess().Id.ToString)

        Private Shared ReadOnly Property Table As List(Of String)
            Get
                Return TELTANORSystem.Server.AppServer.Current.Table("ATTACHMENT")
            End Get
        End Property

        ''' <summary>The short code of a document type (PO, PM, REQ, PV, TC, CM, RC, CL, EP, LB).</summary>
        Public Shared Function DocTypeCode(ByVal docType As AttachmentDocType) As String
            Select Case docType
                Case AttachmentDocType.Purchase_Order, AttachmentDocType.PurchaseOrder : Return "PO"
                Case AttachmentDocType.PurchaseMemo, AttachmentDocType.PurchaseModification, AttachmentDocType.Payment_Information, AttachmentDocType.POPayments : Return "PM"
                Case AttachmentDocType.Requisition : Return "REQ"
                Case AttachmentDocType.APInvoice : Return "PV"
                Case AttachmentDocType._TC : Return "TC"
                Case AttachmentDocType.PayablesEstPayable : Return "EP"
                Case AttachmentDocType.XCBLiability : Return "LB"
                Case Else : Return docType.ToString
            End Select
        End Function

        ''' <summary>Does value <paramref name="a"/> meet criterion <paramref name="b"/>? A blank criterion matches any; numbers compare as numbers ("7" = "007"); a 4-digit year matches its last two digits.</summary>
        Private Shared Function Same(ByVal a As String, ByVal b As String, Optional ByVal isYear As Boolean = False) As Boolean
            a = If(a, "").Trim : b = If(b, "").Trim
            If b = "" Then Return True
            If IsNumeric(a) AndAlso IsNumeric(b) Then
                Return If(isYear, CLng(a) Mod 100 = CLng(b) Mod 100, CLng(a) = CLng(b))
            End If
            Return String.Equals(a, b, StringComparison.OrdinalIgnoreCase)
        End Function

        ''' <summary>The attachments of a document, oldest first ("RQ" and "REQ" are the same type).</summary>
        Public Shared Function List(ByVal diNo As String, ByVal yrNo As String, ByVal docType As String, ByVal docKey As String) As List(Of ATTACHMENT)
            docType = If(docType, "").Trim.ToUpperInvariant : If docType = "RQ" Then docType = "REQ"
            Return Table.Select(Function(l) New ATTACHMENT(l)).
                Where(Function(a) Same(a.DiNo, diNo) AndAlso Same(a.YrNo, yrNo, True) AndAlso a.DocType.Trim.ToUpperInvariant = docType AndAlso Same(a.DocKey, docKey)).
                OrderBy(Function(a) a.DocId).ToList()
        End Function

        Public Shared Function Find(ByVal docId As Integer) As ATTACHMENT
            Return Table.Select(Function(l) New ATTACHMENT(l)).FirstOrDefault(Function(a) a.DocId = docId)
        End Function

        ''' <summary>Where the file of <paramref name="a"/> is kept (the run's folder first, then the data folder).</summary>
        Public Shared Function FilePath(ByVal a As ATTACHMENT) As String
            Dim name As String = a.DocId.ToString("000000000") & "." & a.FileType.Trim.ToLowerInvariant
            Dim p As String = Path.Combine(_runFolder, name)
            Return If(File.Exists(p), p, Path.Combine(TELTANORSystem.Server.AppServer.DataFolder, "attachments", name))
        End Function

        ''' <summary>Adds <paramref name="sourceFile"/> to a document under the next document number and returns its record.</summary>
        Public Shared Function Add(ByVal diNo As String, ByVal yrNo As String, ByVal appId As String, ByVal docType As String, ByVal docKey As String,
                                   ByVal description As String, ByVal sourceFile As String, ByVal user As String) As ATTACHMENT
            Dim a As New ATTACHMENT("")
            a.DocId = If(Table.Count = 0, 0, Table.Max(Function(l) New ATTACHMENT(l).DocId)) + 1
            a.DiNo = (CInt(Val(diNo))).ToString("00") : a.YrNo = (CInt(Val(yrNo)) Mod 100).ToString("00") : a.AppId = appId : a.DocType = If(docType.Trim.ToUpperInvariant = "RQ", "REQ", docType.Trim.ToUpperInvariant)
            a.DocKey = docKey.Trim : a.Description = description : a.FileName = Path.GetFileName(sourceFile)
            a.FileType = Path.GetExtension(sourceFile).TrimStart("."c).ToUpperInvariant
            a.UploadDate = Date.Today : a.UploadUser = user
            Directory.CreateDirectory(_runFolder)
            File.Copy(sourceFile, Path.Combine(_runFolder, a.DocId.ToString("000000000") & "." & a.FileType.Trim.ToLowerInvariant), True)
            Table.Add(a.AsString)
            Return a
        End Function

        ''' <summary>Removes the record (a file of the run is deleted too).</summary>
        Public Shared Function Delete(ByVal docId As Integer) As Boolean
            Dim i As Integer = Table.FindIndex(Function(l) New ATTACHMENT(l).DocId = docId)
            If i < 0 Then Return False
            Dim p As String = FilePath(New ATTACHMENT(Table(i)))
            Table.RemoveAt(i)
            If p.StartsWith(_runFolder) AndAlso File.Exists(p) Then File.Delete(p)
            Return True
        End Function

        ''' <summary>Copies the file to the user's temp folder under its own name, counts the view, and opens it.</summary>
        Public Shared Function Display(ByVal docId As Integer) As String
            Dim i As Integer = Table.FindIndex(Function(l) New ATTACHMENT(l).DocId = docId)
            If i < 0 Then Throw New FileNotFoundException("Attachment " & docId & " not found")
            Dim a As New ATTACHMENT(Table(i))
            Dim temp As String = Path.Combine(TELTANORSystem.TELTANORNetBase.TELTANORGlobal.TELTANORPathDataQCCUser, "temp")
            Directory.CreateDirectory(temp)
            Dim target As String = Path.Combine(temp, If(a.FileName.Trim = "", a.DocId & "." & a.FileType.Trim.ToLowerInvariant, a.FileName.Trim))
            File.Copy(FilePath(a), target, True)
            a.TimesViewed += 1
            Table(i) = a.AsString
            OpenFile(target)
            Return target
        End Function

        ''' <summary>Opens a file with the program the desktop associates with it.</summary>
        Public Shared Sub OpenFile(ByVal fileName As String)
            Process.Start(New ProcessStartInfo(fileName) With {.UseShellExecute = True})
        End Sub

        ''' <summary>The records as a table: gDocType, gDocID, gKey, gDescription, gFileType, gFileName, gDate, gUser, gViewed.</summary>
        Public Shared Function ToTable(ByVal recs As IEnumerable(Of ATTACHMENT)) As DataTable
            Dim t As New DataTable("Attachments")
            For Each c As String In {"gDocType", "gDocID", "gKey", "gDescription", "gFileType", "gFileName", "gDate", "gUser", "gViewed"}
                t.Columns.Add(c)
            Next
            For Each a As ATTACHMENT In recs
                t.Rows.Add(a.DocType.Trim, a.DocId.ToString, a.DocKey.Trim, a.Description, a.FileType.Trim, a.FileName, a.UploadDate.ToString("MM/dd/yyyy"), a.UploadUser, a.TimesViewed.ToString)
            Next
            Return t
        End Function

    End Class

End Namespace
