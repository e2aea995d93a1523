' Shows a collection of validation results in a grid and lets the user decide whether a save
' continues. The constructor stores the collection. Load sets up the status strip, the column
' layout and the icons. Shown then fills the grid through LoadMessages, which counts hard errors
' and warnings, disables OK when any hard error is found, and posts a summary to the status strip.
' Go To Line, a double-click on a row, or Ctrl+Enter raises SelectRow with a zero-based row index.
' OK and Cancel set DialogResult and raise Okayed or Cancelled before closing, and closing saves
' the column widths and raises ClosedTheForm.
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports System.Collections.ObjectModel
Imports System.Linq

Public Class frmMessage

#Region "Local Subs and Functions"

    ''' <summary>
    ''' Closes with Cancel but, unlike the Cancel button and Exit, does not raise Cancelled; only
    ''' ClosedTheForm reaches listeners, through FormClosed.
    ''' </summary>
    Friend Sub CloseForm()
        Try
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Behaves exactly like the Cancel button: sets the Cancel result, raises Cancelled, then
    ''' closes.
    ''' </summary>
    Private Sub tsmExit_Click(sender As Object, e As EventArgs) Handles tsmExit.Click, tsbExit.Click
        Me.DialogResult = DialogResult.Cancel
        RaiseEvent Cancelled()
        Me.Close()
    End Sub

#End Region

#Region "Events"

    ''' <summary>
    ''' The index is zero-based, one less than the line number shown in the grid.
    ''' </summary>
    Public Event SelectRow(RowIndex As Integer)
    Public Event Cancelled()
    Public Event Okayed()
    Public Event ClosedTheForm()

#End Region

#Region "Form and Screen Events"

    Private Sub frmMessage_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        RaiseEvent ClosedTheForm()
    End Sub
    ''' <summary>
    ''' Ctrl+Enter is routed through the Go To Line menu item, so it follows the same checks as a
    ''' click.
    ''' </summary>
    Private Sub frmMessage_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        'Pass a key back to the parent form
        If e.Control = True AndAlso e.KeyCode = Keys.Enter Then
            tsmGotoLine.PerformClick()
        End If
    End Sub
    Private Sub frmMessage_Load(sender As Object, e As EventArgs) Handles Me.Load
        SetUpStatusStrips()
        SetupColumnsLocationAndSize()
        SetupIcons()
    End Sub
    ''' <summary>
    ''' Runs after Load, so the columns, icons and status strip are already configured when the grid
    ''' is filled.
    ''' </summary>
    Private Sub frmMessage_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        _IsLoaded = True

        LoadMessages()
    End Sub
    Private Sub frmMessage_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        'set up column width
        Try
            Dim ColWidths As Integer()

            ' The current widths are copied into the shared frmMessageColumnWidths array, resized
            ' to the grid's column count, before saving.
            ColWidths = qg1.GetColumnWidths()

            ReDim frmMessageColumnWidths(0 To ColWidths.Length - 1)
            ColWidths.CopyTo(frmMessageColumnWidths, 0)

            ' frmMessageLocSize is handed over only in the Normal state; a maximized or minimized
            ' window passes an empty string in its place.
            If WindowState = FormWindowState.Normal Then
                Try
                    SaveColumnWidthsLocSize(Me, qg1, frmMessageColumnWidths, frmMessageLocSize)
                Catch ex As Exception
                End Try
            Else
                Try
                    SaveColumnWidthsLocSize(Me, qg1, frmMessageColumnWidths, "")
                Catch ex As Exception
                End Try

            End If


        Catch ex As Exception
        End Try

        _IsLoaded = False
    End Sub


#End Region

#Region "Menu Items"

    Private Sub mnuOptions_PrintScreen_Click(sender As Object, e As System.EventArgs) Handles tsmPrintScreen.Click, tsbPrintScreen.Click
        PrintForm(Me)
    End Sub
    Private Sub mnuOptions_GridOutput_Click(sender As Object, e As System.EventArgs) Handles tsmGridOutput.Click, tsbGridOutput.Click
        qg1.OutputGrid()
    End Sub
    Private Sub mnuOptions_Instaprint_Click(sender As Object, e As System.EventArgs)
    End Sub

#End Region

#Region "Needed by All - Do Not Change"

    Private Sub SetupColumnsLocationAndSize()
        Try
            'set up column width
            Try
                SetupColumnsLocSize(Me, qg1, frmMessageColumnWidths, frmMessageLocSize)
            Catch ex As Exception
            End Try
        Catch ex As Exception
            Console.WriteLine(ex.Message)
        End Try
    End Sub

#End Region

#Region "Buttons"

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Me.DialogResult = DialogResult.OK
        RaiseEvent Okayed()
        Me.Close()
    End Sub
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        RaiseEvent Cancelled()
        Me.Close()
    End Sub

#End Region

#Region "Display Status"

    ''' <summary>
    ''' Nonblank text is also logged through AddDisplayedMessage, while the status strip is updated
    ''' even for blank text once the manager exists.
    ''' </summary>
    Public Sub DisplayStatus(msg As String)
        If Trim(msg) <> "" Then
            'Log all messages 
            AddDisplayedMessage("Mesasge Form", msg)
        End If

        If _SSManager IsNot Nothing Then _SSManager.setStatusMessage(msg)
    End Sub

#End Region

#Region "Status Strip Items"

    Dim _SSManager As TELTANORStatusStripManager

    Private Sub SetUpStatusStrips()
        ' The manager is created once and reused if the setup runs again.
        If _SSManager Is Nothing Then
            _SSManager = New TELTANORStatusStripManager(Me)
        End If
        _SSManager.SetUpStatusStrips(True, False, True, False, False, False, False, False, False, TELTANORStatusStripMode.NoMode, DATA_FORM_MODE.NONEMODE)
    End Sub

#End Region

#Region "Setup Up Icons"

    Private Sub SetupIcons()
        Try
            'toolstrip

            SetupMenuAndButton(tsmGotoLine, tsbGotoLine, "icoHEADING216", "icoHEADING224")


            SetupMenuAndButton(tsmExit, tsbExit, "icoKILLAPP16", "icoKILLAPP24")
            SetupMenuAndButton(tsmPrintScreen, tsbPrintScreen, "icoPRINTSCREEN16", "icoPRINTSCREEN24")
            SetupMenuAndButton(tsmGridOutput, tsbGridOutput, "icoTABLE16", "icoTABLE24")

        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "Goto Line Number"

    ''' <summary>
    ''' Reads the line number column of the first selected cell's row and exits silently when
    ''' nothing is selected, the cell is empty, or its text is not numeric (rows without a line
    ''' number hold "").
    ''' </summary>
    Private Sub tsmGotoLine_Click(sender As Object, e As EventArgs) Handles tsmGotoLine.Click, tsbGotoLine.Click
        Try
            Dim RowIndex As Integer
            Dim LineNumber As String

            If qg1.SelectedCells.Count = 0 Then Exit Sub

            If qg1.GetCellValue(2, qg1.SelectedCells(0).RowIndex) Is Nothing Then Exit Sub

            LineNumber = qg1.GetCellValue(2, qg1.SelectedCells(0).RowIndex).ToString

            If Not IsNumeric(LineNumber) Then Exit Sub

            ' Subtracting 1 gives a zero-based index. The shown "012" gives 11, which undoes the
            ' +1 added under IncrementLineNumbers, so a stored line "11" comes back as 11.
            RowIndex = CInt(LineNumber) - 1

            RaiseEvent SelectRow(RowIndex)
        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region "Session Variables"

    Dim _IsLoaded As Boolean

#End Region

#Region "Message Load"

    ''' <summary>
    ''' Grid column positions: status icon, "Error"/"Warning" text, zero-padded line number,
    ''' message.
    ''' </summary>
    Const _C_Icon As Integer = 0
    Const _C_Sort As Integer = 1
    Const _C_LineNo As Integer = 2
    Const _C_Message As Integer = 3
    Dim _Message As Collection
    Dim _IncrementLineNumbers As Boolean

    ''' <summary>
    ''' Message is expected to hold ValidationError items or Nothing. ContinueButtonText labels OK,
    ''' and IncrementLineNumbers shows each line number one higher than stored.
    ''' </summary>
    Public Sub New(ByVal Message As Collection, Optional ByVal ContinueButtonText As String = "Continue with Save", Optional ByVal IncrementLineNumbers As Boolean = False)
        ' This call is required by the designer.
        InitializeComponent()

        _Message = Message
        _IncrementLineNumbers = IncrementLineNumbers
        Me.btnOK.Text = ContinueButtonText
    End Sub

    Private Sub LoadMessages()
        Dim oThisRow As DataGridViewRow
        Dim [Error] As Boolean
        Dim msg As String = ""
        Dim Row As Integer = 0
        Dim Errors As Integer
        Dim Warnings As Integer

        Try
            Row = 0
            qg1.ClearGrid()
            ' One row is added per collection item up front. Items skipped below do not advance
            ' Row, so the matching trailing rows stay empty.
            qg1.AddRow(_Message.Count)

            Try
                For Each oThisRow In qg1.Rows
                    For Each oThiCell As DataGridViewCell In oThisRow.Cells
                        oThiCell.ReadOnly = True
                    Next
                Next
            Catch ex As Exception
            End Try

            ' A Nothing item becomes a blank ValidationError and is then skipped. An item of
            ' another type makes DirectCast throw, which the outer Catch turns into an error state
            ' that disables OK.
            For Each Msgerr In _Message
                Dim Mess As ValidationError
                If Msgerr Is Nothing Then
                    Mess = New ValidationError
                Else
                    Mess = DirectCast(Msgerr, ValidationError)
                End If

                ' An entry with neither a line number nor a message takes no row.
                If Mess.LineNo <> "" OrElse Mess.Msg <> "" Then
                    If IsNumeric(Mess.LineNo) Then
                        Dim LineNo As Integer
                        ' Example: LineNo "7" with incrementing on becomes 8 and is shown as
                        ' "008". PadLeft only pads, so "1234" stays as is.
                        Integer.TryParse(Mess.LineNo, LineNo)
                        If _IncrementLineNumbers Then
                            LineNo = LineNo + 1
                        End If

                        ' Line numbers are stored as text, which is why qg1_SortCompare compares
                        ' this column numerically.
                        qg1.SetCellValue(_C_LineNo, Row, LineNo.ToString().PadLeft(3, "0"c))
                    Else
                        qg1.SetCellValue(_C_LineNo, Row, "")
                    End If

                    qg1.SetCellValue(_C_Message, Row, Trim(Mess.Msg))
                    qg1.Rows(Row).Cells(_C_Message).ToolTipText = Trim(Mess.Title)

                    ' A single hard error is enough to set [Error], which the Finally block uses
                    ' to disable OK.
                    If Mess.IsHardError = True Then
                        [Error] = True
                        Errors += 1

                        qg1.Rows(Row).Cells(_C_Icon).Value = TELTANORGlobal.GetTELTANORIcon("icoALARM16")
                        qg1.Rows(Row).Cells(_C_Sort).Value = "Error"

                    Else
                        Warnings += 1
                        qg1.Rows(Row).Cells(_C_Icon).Value = TELTANORGlobal.GetTELTANORIcon("icoGOLIGHT16")
                        qg1.Rows(Row).Cells(_C_Sort).Value = "Warning"
                    End If

                    Row += 1
                End If
            Next

            ' Ascending sort on the line number column, ordered by qg1_SortCompare.
            qg1.Sort(qg1.Columns(_C_LineNo), System.ComponentModel.ListSortDirection.Ascending)

            qg1.CurrentCell = Nothing

        Catch ex As Exception
            [Error] = True
        Finally
            ' Being in Finally, the OK state, the Cancel caption and the status summary are set
            ' even when loading threw.
            btnOK.Enabled = Not [Error]

            If [Error] Then
                msg = "Validation errors prevent saving this transaction."
                btnCancel.Text = "Save has been cancelled"
            Else
                msg = "You can still save this transaction."
                btnCancel.Text = "Cancel Save"
            End If

            ' Example: 2 errors and 1 warning give "2 errors found.  1 warning found.  Validation
            ' errors prevent saving this transaction." With no counts, only the base sentence is
            ' shown.
            If Errors = 0 And Warnings = 0 Then

            Else
                If Errors > 0 And Warnings = 0 Then
                    msg = Errors.ToString & IIf(Errors = 1, " error found", " errors found").ToString & ".  " & msg

                ElseIf Errors = 0 And Warnings > 0 Then

                    msg = Warnings.ToString & IIf(Warnings = 1, " warning found", " warnings found").ToString & ".  " & msg

                ElseIf Errors > 0 And Warnings > 0 Then

                    msg = Errors.ToString & IIf(Errors = 1, " error found", " errors found").ToString & ".  " & Warnings.ToString & IIf(Warnings = 1, " warning found", " warnings found").ToString & ".  " & msg

                End If
            End If

            Call DisplayStatus(msg)
        End Try
    End Sub
    ''' <summary>
    ''' Header double-clicks have RowIndex -1 and are ignored.
    ''' </summary>
    Private Sub qg1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles qg1.CellDoubleClick
        If e.RowIndex >= 0 Then
            tsmGotoLine.PerformClick()
        End If
    End Sub
    Private Sub qg1_Enter(sender As Object, e As System.EventArgs) Handles qg1.Enter
        TELTANORGridEnter(sender, e)
    End Sub

    Private Sub qg1_Leave(sender As Object, e As System.EventArgs) Handles qg1.Leave
        TELTANORGridLeave(sender, e)
    End Sub

    ''' <summary>
    ''' Only column 2 is customised. Example: "012" against "3" compares 12 with 3, so "3" sorts
    ''' first. A numeric value sorts after a non-numeric one, so rows without a line number lead in
    ''' ascending order.
    ''' </summary>
    Private Sub qg1_SortCompare(sender As Object, e As DataGridViewSortCompareEventArgs) Handles qg1.SortCompare
        ' Try to sort based on the cells in the current column.
        If e.Column.Index = 2 Then
            If IsNumeric(e.CellValue1) And IsNumeric(e.CellValue2) Then
                If CDec(e.CellValue1.ToString) > CDec(e.CellValue2.ToString) Then
                    e.SortResult = 1
                ElseIf CDec(e.CellValue1.ToString) < CDec(e.CellValue2.ToString) Then
                    e.SortResult = -1
                Else
                    e.SortResult = 0
                End If
            ElseIf IsNumeric(e.CellValue1) Then
                e.SortResult = 1
            ElseIf IsNumeric(e.CellValue2) Then
                e.SortResult = -1
            End If
            ' When neither value is numeric, Handled stays false and the grid falls back to its
            ' default comparison.
            e.Handled = IsNumeric(e.CellValue1) Or IsNumeric(e.CellValue2)
        End If
    End Sub
#End Region

End Class
