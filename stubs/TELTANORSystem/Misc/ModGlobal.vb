' Stand-in for outside code that can't be had: the framework's attachment helpers (TELTANORSystem.ModGlobal), answered
' from the stand-in server's ATTACHMENT table.
Imports TELTANORSystem.WCFServices

Namespace TELTANORSystem

    ''' <summary>Attachment lists and viewing for the program's documents.</summary>
    Public Module ModGlobal

        ''' <summary>A document (DocType such as PO, PM, REQ, EP, CL and its number DocRef); in a size list DocSize is the largest file allowed, in KB (0 = no limit).</summary>
        Public Class AttachmemtParms
            Public Property DocType As String = ""
            Public Property DocRef As String = ""
            Public Property DocSize As Integer
            Public Property SuperUserFlag As Boolean
        End Class

        ''' <summary>The attachments of every document in <paramref name="docs"/> for the district and year (columns of AttachmentStore.ToTable).</summary>
        Public Function GetAttachmentList(ByVal userName As String, ByVal diNo As Integer, ByVal yrNo As Integer, ByVal docs As List(Of AttachmemtParms),
                                          ByVal appId As String) As DataTable
            Dim recs As New List(Of ATTACHMENT)
            For Each d As AttachmemtParms In docs
                recs.AddRange(AttachmentStore.List(diNo.ToString, yrNo.ToString, d.DocType, d.DocRef))
            Next
            Return AttachmentStore.ToTable(recs)
        End Function

        ''' <summary>Fetches attachment <paramref name="docId"/> into the user's temp folder and opens it.</summary>
        Public Sub DisplaySelectedFile(ByVal owner As IntPtr, ByVal docId As String, ByVal key As String, ByVal docTypeName As String, ByVal fileType As String)
            AttachmentStore.Display(CInt(Val(docId)))
        End Sub

    End Module

End Namespace
