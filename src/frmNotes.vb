Imports TELTANORSystem.ConstantsAndStructures

''' <summary>
''' Shows the notes kept by the server for one document (PO, RQ, PM, ...) of a district and fiscal
''' year, and lets the user change them unless the form was opened read-only. The server keeps
''' the notes in its NOTES table, one line of text a record, in the order written:
''' di2 yr2 type2 code6 text. GLPXCM 06.01 (GetNotesExist) reports a document as having notes
''' when it has at least one such record.
''' </summary>
Public Class frmNotes

#Region "Private Members"

    Private Const NOTES_TABLE As String = "NOTES"

    Private _mode As TELTANOREnumerations.DATA_FORM_MODE
    Private _noteKey As String

#End Region

#Region "Constructors / Initializers"

    ''' <summary>
    ''' mode INSPECT_MODE (and its view-only aliases) opens the notes read-only; any other mode
    ''' allows changes. noteType is the document type ("PO", "RQ", "PM", ...), code its number.
    ''' </summary>
    Public Sub New(ByVal mode As TELTANOREnumerations.DATA_FORM_MODE, ByVal noteType As String, ByVal code As String, ByVal fy As String, ByVal diNo As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        _mode = mode
        _noteKey = NoteKey(diNo, fy, noteType, code)
        Text = "Notes - " & Trim(noteType) & " " & Trim(code)
        lblDocument.Text = Trim(noteType) & " " & Trim(code) & "   FY " & Trim(fy) & "   District " & Trim(diNo)
        txtNotes.ReadOnly = IsReadOnly
        cmdSave.Visible = Not IsReadOnly
        txtNotes.Text = String.Join(vbCrLf, ReadNotes(_noteKey))
        txtNotes.Modified = False

    End Sub

#End Region

#Region "Public Properties"

    Public ReadOnly Property IsReadOnly As Boolean
        Get
            Return _mode = TELTANOREnumerations.DATA_FORM_MODE.INSPECT_MODE
        End Get
    End Property

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' The 12-character record key: district and year as their last two digits, the type as two
    ''' characters and the number as six, for example "0124PO001234".
    ''' </summary>
    Private Shared Function NoteKey(ByVal diNo As String, ByVal fy As String, ByVal noteType As String, ByVal code As String) As String
        Return Strings.Right(Trim(diNo).PadLeft(2, "0"c), 2) & Strings.Right(Trim(fy).PadLeft(2, "0"c), 2) &
            Strings.Left(Trim(noteType).PadRight(2), 2) & Strings.Left(Trim(code).PadRight(6), 6)
    End Function

    Private Shared Function ReadNotes(ByVal key As String) As List(Of String)
        Return TELTANORSystem.Server.AppServer.Current.Table(NOTES_TABLE).Where(Function(r) r.StartsWith(key)).Select(Function(r) r.Substring(key.Length)).ToList()
    End Function

    ''' <summary>
    ''' Replaces the document's note lines with the text on screen. Trailing blank lines are
    ''' dropped, so clearing the text removes the notes.
    ''' </summary>
    Private Sub SaveNotes()
        Dim table As List(Of String) = TELTANORSystem.Server.AppServer.Current.Table(NOTES_TABLE)
        table.RemoveAll(Function(r) r.StartsWith(_noteKey))
        Dim noteLines As New List(Of String)(txtNotes.Text.Replace(vbCrLf, vbLf).Split(CChar(vbLf)))
        While noteLines.Count > 0 AndAlso Trim(noteLines(noteLines.Count - 1)) = ""
            noteLines.RemoveAt(noteLines.Count - 1)
        End While
        For Each noteLine As String In noteLines
            table.Add(_noteKey & noteLine.TrimEnd())
        Next
        txtNotes.Modified = False
    End Sub

#End Region

#Region "Handlers"

    Private Sub cmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        SaveNotes()
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    ''' <summary>
    ''' Closing with unsaved changes asks whether to save them first.
    ''' </summary>
    Private Sub frmNotes_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        If IsReadOnly OrElse Not txtNotes.Modified Then Exit Sub
        Select Case MessageBox.Show("Save the changes to the notes?", "Notes", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
            Case DialogResult.Yes
                SaveNotes()
            Case DialogResult.Cancel
                e.Cancel = True
        End Select
    End Sub

#End Region

End Class
