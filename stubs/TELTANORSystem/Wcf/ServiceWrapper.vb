' Stand-in for outside code that can't be had: the client of the attachment service, answered from the stand-in
' server's ATTACHMENT table (AttachmentStore).
Imports TELTANORSystem.WCFServices.Wrappers.MarshallerObjects

Namespace TELTANORSystem.WCFServices.Wrappers

    ''' <summary>Connects to the attachment service and lists, counts, shows and opens a document's attachments.</summary>
    Public Class ServiceWrapper

        Public Event ChannelOpened As EventHandler
        Public Event ChannelClosed As EventHandler

        Private ReadOnly _tokens As New HashSet(Of String)

        ''' <summary>Opens a channel for <paramref name="appName"/>; ChannelOpened is raised before the token is returned.</summary>
        Public Function Connect(ByVal appName As String) As String
            Dim token As String = appName & ":" & Guid.NewGuid.ToString("N")
            _tokens.Add(token)
            RaiseEvent ChannelOpened(Me, EventArgs.Empty)
            Return token
        End Function

        Public Sub Disconnect(ByVal token As String)
            _tokens.Remove(If(token, ""))
            RaiseEvent ChannelClosed(Me, EventArgs.Empty)
        End Sub

        Private Sub Check(ByVal token As String)
            If Not _tokens.Contains(If(token, "")) Then Throw New InvalidOperationException("The attachment service is not connected")
        End Sub

        Public Function GetAttachmentsList(ByVal token As String, ByVal appId As AttachmentAppID, ByVal docType As AttachmentDocType,
                                           ByVal id As String, ByVal diNo As String, ByVal fy As String) As AttachmentLookupdata
            Check(token)
            Dim result As New AttachmentLookupdata
            result.Attachment_DataSet.Tables.Add(AttachmentStore.ToTable(AttachmentStore.List(diNo, fy, AttachmentStore.DocTypeCode(docType), id)))
            Return result
        End Function

        Public Function GetAttachmentsCount(ByVal token As String, ByVal appId As AttachmentAppID, ByVal docType As AttachmentDocType,
                                            ByVal id As String, ByVal diNo As String, ByVal fy As String) As Integer
            Check(token)
            Return AttachmentStore.List(diNo, fy, AttachmentStore.DocTypeCode(docType), id).Count
        End Function

        ''' <summary>Opens attachment number <paramref name="attachmentIdx"/> (0-based, in list order) of the document.</summary>
        Public Sub DisplayAttachment(ByVal token As String, ByVal appId As AttachmentAppID, ByVal docType As AttachmentDocType,
                                     ByVal id As String, ByVal diNo As String, ByVal fy As String, ByVal attachmentIdx As Integer)
            Check(token)
            Dim recs As List(Of ATTACHMENT) = AttachmentStore.List(diNo, fy, AttachmentStore.DocTypeCode(docType), id)
            If attachmentIdx < 0 OrElse attachmentIdx >= recs.Count Then Throw New ArgumentOutOfRangeException(NameOf(attachmentIdx))
            AttachmentStore.Display(recs(attachmentIdx).DocId)
        End Sub

        ''' <summary>Shows the attachments form for the document (adding and deleting allowed).</summary>
        Public Sub GetAttachment(ByVal token As String, ByVal appId As AttachmentAppID, ByVal docType As AttachmentDocType,
                                 ByVal id As String, ByVal diNo As String, ByVal fy As String)
            Check(token)
            Dim doc As New TELTANORSystem.ModGlobal.AttachmemtParms With {.DocType = AttachmentStore.DocTypeCode(docType), .DocRef = id}
            Dim docs As New List(Of TELTANORSystem.ModGlobal.AttachmemtParms) From {doc}
            Using f As New TELTANORSystem.frmAttachments(TELTANORSystem.TELTANORNetBase.TELTANORClass.UserName, CInt(Val(diNo)), "", CInt(Val(fy)),
                                                        docs, appId.ToString, False, True, docs)
                f.ShowDialog()
            End Using
        End Sub

    End Class

End Namespace
