' Stand-in for outside code that can't be had: the framework's PDF viewer; the file is opened with the desktop's viewer.
Imports System.IO

Namespace TELTANORSystem

    ''' <summary>Shows a PDF file.</summary>
    Public Class QSSPDFReader

        Public Property FormTop As Integer
        Public Property FormLeft As Integer
        Public Property FormWidth As Integer
        Public Property FormHeight As Integer
        Public Property MaximizeWindow As Boolean

        ''' <summary>Opens <paramref name="fileName"/> from <paramref name="folder"/> (a "\"-separated folder is accepted).</summary>
        Public Sub ShowPDFFile(ByVal fileName As String, ByVal folder As String, Optional ByVal useOwnReader As Boolean = True)
            Dim p As String = Path.Combine(If(folder, "").Replace("\"c, Path.DirectorySeparatorChar), fileName)
            If Not File.Exists(p) Then Throw New FileNotFoundException("File not found", p)
            TELTANORSystem.WCFServices.AttachmentStore.OpenFile(p)
        End Sub

    End Class

End Namespace
