' Runs the menu items and toolbar buttons of a form that edits one record with a grid of payment
' detail lines (qgPV). The handlers switch the form between inspect, edit and add modes, and they
' can start a new record from the one on screen. They also move between records, save and either
' close or stay, delete the record, add or remove grid lines, and import grid lines from a file.
' Most toolbar buttons only call PerformClick on the matching menu item, so each action is handled
' in one place. The handlers share the form state _mode, _IsDirty, _SaveEnabled, _ExitAfterSave
' and _FormIsClosing. _SaveEnabled works as a one-shot guard that each save clears and that a
' mouse-up or key-up sets again.
Option Explicit On
Option Strict On

Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.GlobalRoutines
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.GUI.Managers
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORNetBase.CoreRoutines
Imports TELTANORSystem.TELTANORNetBase.DateSup
Imports TELTANORSystem.TELTANORNetBase.UserSecurity

Partial Public Class frmRevCash
    Inherits System.Windows.Forms.Form

#Region " Controls "

#End Region

#Region " Declarations "

    ' Col Names for DataGrid
    Private Const COLN_FY As String = "colFY"
    ''' <summary>
    ''' These names look up grid columns, and DataRow items when the grid is bound, so they must
    ''' match the column names in both places; the import loop compares the import column names
    ''' against these same strings.
    ''' </summary>
    Private Const COLN_VENDORNUMBER As String = "colVendorNumber"
    Private Const COLN_VENDORNAME As String = "colVendorName"
    Private Const COLN_TRANSDATE As String = "colTransDate"
    Private Const COLN_1099 As String = "col1099"

    ' column indexes (module-level so we can refer to them in Add Line button)

#End Region

#Region " Event Procedures "

#Region " Menu Item Click Events "

    ''' <summary>
    ''' Starts a new record from the one being inspected. The detail lines stay in the grid, each is
    ''' stamped with the user's year, and the mode caption shows the number the copy came from. Both
    ''' the menu item and the toolbar button use this handler.
    ''' </summary>
    Private Sub mnuOptions_AddFromRC_Click(sender As Object, e As EventArgs) Handles mnuOptions_AddFromRC.Click, tsbAddFromRC.Click

        Dim d As DataGridViewRow

        ' When there are unsaved edits, Yes (stay and save) and Cancel both leave without changing
        ' anything; only No goes on to the mode switch below.
        If _IsDirty Then
            Select Case MessageBox.Show("This data has been changed." & ControlChars.NewLine & "Do you wish to stay here so you can save your changes?", _
                    "Change to Add Mode", MessageBoxButtons.YesNoCancel, _
                    MessageBoxIcon.Question, MessageBoxDefaultButton.Button1, "OK", _
                    "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0)
                Case DialogResult.Yes, DialogResult.Cancel
                    Exit Sub
            End Select
        End If
        ' The copy starts only from inspect mode; in edit or add mode the click does nothing.
        If _mode <> DATA_FORM_MODE.TYPE_INSPECT_MODE Then Exit Sub

        Dim oldrc As String = qtbTNXNo.Text
        ' The record number must be numeric, so a blank box or the "*AUTO*" placeholder makes the
        ' click do nothing, and no permission message is shown.
        If IsNumeric(oldrc) Then
            If Not _RCPYMTUserSec.allowAddRC Then
                DisplayStatus("You don't have permission to add an RC")
                Exit Sub
            Else
                ' seed the RC
                _currFY = TELTANORClass.UserYear
                qtbFY.Text = _currFY

                ' go to add mode
                cmdPaymentInformation(DATA_FORM_MODE.TYPE_ADD_MODE)
                ' With autonumbering on, the number box shows a placeholder and is locked and
                ' skipped by Tab, so the user cannot type a number; otherwise the box is emptied
                ' and opened for the user to enter one.
                If _AutonumberOn Then
                    With qtbTNXNo
                        .Text = "*AUTO*"
                        .Enabled = False
                        .Editable = False
                        .TabStop = False
                    End With
                Else
                    With qtbTNXNo
                        .Text = ""
                        .Enabled = True
                        .Editable = True
                        .TabStop = True
                    End With
                End If
                lblAuditInfo.Text = ""
                ' Every existing line gets the new fiscal year. The grid's blank new-row
                ' placeholder is skipped, and an error on one row is swallowed so the remaining
                ' rows are still stamped.
                For Each d In qgPV.Rows
                    Try
                        If Not d.IsNewRow Then
                            d.Cells(COLN_FY).Value = _currFY
                        End If
                    Catch ex As Exception
                        ' just ignore any errors
                        'quietly
                    End Try
                Next
                ' The form keeps two mode fields, _mode and _RCMode, and both are set to add mode
                ' here.
                _mode = DATA_FORM_MODE.TYPE_ADD_MODE
                DisplayMode(DATA_FORM_MODE.TYPE_ADD_MODE, " (from " & oldrc & ")")
                ClearDirtyFlag()
                EnableControlsForEditing(True)
                EnableSaveButtons(_RCPYMTUserSec.allowAddRC)
                _RCMode = DATA_FORM_MODE.TYPE_ADD_MODE
                ' Once the batch environment is set, the batch combo's change handler is run again
                ' so its effects apply to the new record; the dirty flag is then cleared a second
                ' time so those changes do not count as user edits.
                If _BatchData.booEnvironmentSet Then
                    qcbBatchNumber_SelectedIndexChanged(qcbBatchNumber, New EventArgs)
                End If
                ClearDirtyFlag()
                ' set focus on vc
                Try
                    If Not _AutonumberOn Then
                        qtbTNXNo.Focus()
                    End If
                Catch ex As Exception
                    'quietly ....
                End Try
            End If
        End If
    End Sub
    Private Sub mnuOptions_Change_Click(sender As Object, e As EventArgs) Handles mnuOptions_Change.Click
        SetFormMode(DATA_FORM_MODE.TYPE_EDIT_MODE)
    End Sub

    ''' <summary>
    ''' Switches to inspect mode without asking when the form is already in inspect mode or has no
    ''' unsaved edits; otherwise ConfirmChangeOfMode must return True first.
    ''' </summary>
    Private Sub mnuOptions_Inspect_Click(sender As Object, e As EventArgs) Handles mnuOptions_Inspect.Click
        If _mode = DATA_FORM_MODE.TYPE_INSPECT_MODE OrElse Not _IsDirty _
            OrElse ConfirmChangeOfMode(_mode, DATA_FORM_MODE.TYPE_INSPECT_MODE) Then
            SetFormMode(DATA_FORM_MODE.TYPE_INSPECT_MODE)
        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Each of the four navigation handlers passes a direction word to MoveCursor and then sets the
    ''' mouse cursor back to the default.
    ''' </summary>
    Private Sub mnuOptions_FirstRecord_Click(sender As Object, e As EventArgs) Handles mnuOptions_FirstRecord.Click
        MoveCursor("First")
        Cursor = Cursors.Default
    End Sub

    Private Sub mnuOptions_LastRecord_Click(sender As Object, e As EventArgs) Handles mnuOptions_LastRecord.Click
        MoveCursor("Last")
        Cursor = Cursors.Default
    End Sub

    Private Sub mnuOptions_NextRecord_Click(sender As Object, e As EventArgs) Handles mnuOptions_NextRecord.Click
        MoveCursor("Next")
        Cursor = Cursors.Default
    End Sub

    Private Sub mnuOptions_PreviousRecord_Click(sender As Object, e As EventArgs) Handles mnuOptions_PreviousRecord.Click
        MoveCursor("Previous")
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Only the tooltips of the Previous and Next items change here, so they describe whether
    ''' wrapping is on.
    ''' </summary>
    Private Sub mnuOptions_WrapRecords_Click(sender As Object, e As EventArgs) Handles mnuOptions_WrapRecords.Click
        If mnuOptions_WrapRecords.CheckState = CheckState.Checked Then
            mnuOptions_PreviousRecord.ToolTipText = "Previous" & ControlChars.NewLine & "(wrap to last record)"
            mnuOptions_NextRecord.ToolTipText = "Next" & ControlChars.NewLine & "(wrap to first record)"
        Else
            mnuOptions_PreviousRecord.ToolTipText = "Previous" & ControlChars.NewLine & "(no wrap)"
            mnuOptions_NextRecord.ToolTipText = "Next" & ControlChars.NewLine & "(no wrap)"
        End If
    End Sub

    Private Sub mnuOptions_PrintScreen_Click(sender As Object, e As EventArgs) Handles mnuOptions_PrintScreen.Click
        PrintForm(Me)
    End Sub

#End Region

    ''' <summary>
    ''' _SaveEnabled is cleared before anything else, so a second click or keystroke that arrives
    ''' while SaveData runs cannot start a second save. _ExitAfterSave is True only while this save
    ''' runs and is set back to False afterwards.
    ''' </summary>
    Private Sub mnuOptions_SaveAndReturn_Click(sender As Object, e As EventArgs) Handles mnuOptions_SaveAndReturn.Click
        If _SaveEnabled Then
            _SaveEnabled = False
            EnableSaveButtons(False)
            ' to be sure
            _ExitAfterSave = True
            If SaveData() Then
                ' make sure everything is clean
                IsDirty = False
                ' the controls validated while the form closes must not mark it dirty again
                _FormIsClosing = True
                Me.Close()
            Else
                ' to be here there was a problem saving, so make sure we can at least get the user to the menu
                _SaveEnabled = True
                EnableSaveButtons(SystemSecurityManager.IsApplicationWritable AndAlso _
                        _mode <> DATA_FORM_MODE.TYPE_INSPECT_MODE)
            End If
            _ExitAfterSave = False
        End If
    End Sub

    ''' <summary>
    ''' Uses the same one-shot guard as Save and Return but keeps the form open. Before saving, a
    ''' vendor number that is numeric but not yet marked valid is assigned to itself, which makes
    ''' the vendor control check it again. A blank or non-numeric vendor number skips that check.
    ''' </summary>
    Private Sub mnuOptions_SaveAndStay_Click(sender As Object, e As EventArgs) Handles mnuOptions_SaveAndStay.Click
        Dim colActive As Integer
        If _SaveEnabled Then
            _SaveEnabled = False
            EnableSaveButtons(False)
            ' following code added to ensure that vendor validation occurs before save occurs
            ' otherwise vendor may be incorrectly saved, and validation messages are date of vendor is on hold is never displayed
            colActive = qgPV.GetCurrentColumn()
            If IsNumeric(UcVendorDisplay1.VendorNumber) _
                    AndAlso Not UcVendorDisplay1.IsVendorValid Then
                UcVendorDisplay1.VendorNumber = UcVendorDisplay1.VendorNumber
            End If
            _ExitAfterSave = False
            If SaveData() Then
                ' need to make a call because the above doesn't fire
                IsDirty = False
                EnableSaveButtons(SystemSecurityManager.IsApplicationWritable AndAlso _
                        _mode <> DATA_FORM_MODE.TYPE_INSPECT_MODE)
                ' _SavedMsg is shown only after a successful save and is emptied whatever the
                ' result, so an old message cannot appear after a later save.
                DisplayStatus(_SavedMsg)
            Else
                ' to be here there was a problem saving, so make sure we can at least get the user to the menu
                _SaveEnabled = SystemSecurityManager.IsApplicationWritable
                EnableSaveButtons(SystemSecurityManager.IsApplicationWritable AndAlso _
                        _mode <> DATA_FORM_MODE.TYPE_INSPECT_MODE)
            End If
            _SavedMsg = ""
        End If
    End Sub

    ''' <summary>
    ''' A mouse-up on any save button or menu item, or a key release on the form, sets the save
    ''' guard again, so a new save can only start after a new user action.
    ''' </summary>
    Private Sub Save_MouseUp(sender As Object, e As MouseEventArgs) _
    Handles tsbSaveandReturn.MouseUp, tsbSaveandStay.MouseUp, _
            mnuOptions_SaveAndReturn.MouseUp, mnuOptions_SaveAndStay.MouseUp
        _SaveEnabled = True
    End Sub

    Private Sub Form_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        _SaveEnabled = True
    End Sub

#End Region

    ''' <summary>
    ''' These three menu items forward to their toolbar buttons, the opposite direction from the
    ''' navigation items, so the toolbar handlers hold the logic.
    ''' </summary>
    Private Sub mnuOptions_GridOutput_Click(sender As Object, e As EventArgs) Handles mnuOptions_GridOutput.Click
        tsbGridOutput.PerformClick()
    End Sub

    Private Sub mnuOptions_GridImport_Click(sender As Object, e As EventArgs) Handles mnuOptions_GridImport.Click
        tsbGridImport.PerformClick()
    End Sub

    Private Sub mnuOptions_Instaprint_Click(sender As Object, e As EventArgs) Handles mnuOptions_Instaprint.Click
        tsbInstaprint.PerformClick()
    End Sub

#Region " Private Methods "
    ''' <summary>
    ''' Both delete controls are disabled while the delete runs, and CanDeleteRC returns its reason
    ''' for refusal in msg.
    ''' </summary>
    Private Sub mnuOptions_DeleteRC_Click(sender As Object, e As EventArgs) Handles mnuOptions_DeleteRC.Click
        mnuOptions_DeleteRC.Enabled = False
        tsbDelete.Enabled = False
        Dim msg As String = ""
        If CanDeleteRC(msg) Then
            cmdDelete()
            ' see if we aborted the delete
            If Not _FormIsClosing Then
                msg = ""
                mnuOptions_DeleteRC.Enabled = CanDeleteRC(msg)
                tsbDelete.Enabled = mnuOptions_DeleteRC.Enabled
            End If
        Else
            DisplayStatus(msg)
        End If
    End Sub
#End Region


#Region " Toolstrip "
    ''' <summary>
    ''' In add mode, a line is appended either to the first table of the DataSet behind a
    ''' BindingSource or straight to the rows of an unbound grid. The new line's account cell then
    ''' gets focus and goes into edit. The line above it is then validated and the total
    ''' recalculated. In edit mode, the row is added through the detail binding source instead.
    ''' </summary>
    Private Sub tsbAddRow_Click(sender As Object, e As EventArgs) Handles tsbAddRow.Click
        If _mode = DATA_FORM_MODE.TYPE_ADD_MODE Then
            Dim intIndex As Integer
            Dim isBindingSource As Boolean = False
            Try
                With qgPV
                    ' A data-bound DataGridView does not accept Rows.Add, so any grid with a
                    ' DataSource goes through the table path, and Rows.Add is used only when there
                    ' is no DataSource.
                    If .DataSource IsNot Nothing Then
                        isBindingSource = True
                        Dim dvGrid As BindingSource = TryCast(.DataSource, BindingSource)
                        If dvGrid IsNot Nothing Then
                            Dim dsGrid As DataSet = TryCast(dvGrid.DataSource, DataSet)
                            If dsGrid IsNot Nothing Then
                                If dsGrid.Tables.Count > 0 Then
                                    Dim dt As DataTable = dsGrid.Tables(0)
                                    If dt IsNot Nothing AndAlso dt.Columns.Count > 0 Then
                                        Dim rowGrid As DataRow = dt.NewRow
                                        dt.Rows.Add(rowGrid)
                                        ' AcceptChanges marks the new row, and any other pending
                                        ' change in that table, as unchanged.
                                        dt.AcceptChanges()
                                        intIndex = dt.Rows.Count - 1
                                    End If
                                End If
                            End If
                        End If
                    End If
                    If Not isBindingSource Then
                        intIndex = qgPV.Rows.Add
                    End If

                    .Focus()
                    ' CurrentCell is set to Nothing first so the grid leaves the old cell before
                    ' it moves to the new line.
                    .CurrentCell = Nothing
                    .CurrentCell = .Rows(intIndex).Cells(COLI_ACCTNUMBER)
                    .BeginEdit(False)

                    If .RowCount > 1 AndAlso intIndex > 0 Then
                        Try
                            Dim strErrorMessage As String = ""
                            DisplayStatus("")
                            Dim theCell As TELTANORAccountClassCell = Nothing
                            Dim theGrid As DataGridView = qgPV

                            theCell = TryCast(theGrid.Rows(intIndex - 1).Cells(theGrid.Columns(COLN_ACCTNUMBER).Index), TELTANORAccountClassCell)
                            ' Exit Try skips both the validation and the total recalculation when
                            ' the line above is in pseudo mode.
                            If theCell IsNot Nothing AndAlso theCell.IsPseudoMode Then Exit Try

                            Dim blnActive As Boolean = ValidateAccount(intIndex - 1, strErrorMessage, False)
                            If Not blnActive Then
                                If strErrorMessage <> "" Then
                                    DisplayStatus("Line " & intIndex.ToString & ": " & strErrorMessage)
                                End If
                            End If
                            DisplayTotalPayment()
                        Catch ex As Exception
                            ' quietly
                        End Try
                    End If

                End With

            Catch ex As Exception
                'quietly
            End Try
        ElseIf _mode = DATA_FORM_MODE.TYPE_EDIT_MODE Then
            ' need to position the pseudo-LineID binding source to last line so pseudo records are created
            ' for any lines that don't have one
            _PVDetailBindingSource.Position = qgPV.GetTotalRows - 1
            ' AddNew appends the row at the end of the bound list, so the last grid row is the new
            ' line; its account cell is set to the formatted empty account and becomes the current
            ' cell.
            If TypeOf _PVDetailBindingSource.AddNew Is DataRowView Then
                ' AddNew will add a row at the end
                With qgPV
                    Try
                        .Rows(.RowCount - 1).Cells(COLN_ACCTNUMBER).Value = qacAccount.FormatAcct("")
                        .CurrentCell = Nothing
                        'set the grid focus to the new last cell
                        .CurrentCell = .Rows(.RowCount - 1).Cells(COLN_ACCTNUMBER)
                        'set the focus
                        .Focus()
                    Catch ex As Exception
                        ' quietly
                    End Try
                End With
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each toolbar handler from here on only clicks its menu item, so the menu handler's mode
    ''' checks and prompts apply to both.
    ''' </summary>
    Private Sub tsbChange_Click(sender As Object, e As EventArgs) Handles tsbChange.Click
        mnuOptions_Change.PerformClick()
    End Sub

    ''' <summary>
    ''' Lines can be removed only outside inspect mode. EndEdit commits any open cell edit before
    ''' the user is asked, and the question shows the row's 1-based number or the number of selected
    ''' rows.
    ''' </summary>
    Private Sub tsbDeleteRow_Click(sender As Object, e As EventArgs) Handles tsbDeleteRow.Click
        If _mode <> DATA_FORM_MODE.TYPE_INSPECT_MODE AndAlso Not qgPV.SelectedRows Is Nothing Then
            If qgPV.SelectedRows.Count = 1 Then
                qgPV.EndEdit()
                If MsgBox("Are you sure you want to delete row " & (qgPV.SelectedRows(0).Index + 1).ToString & "?", _
                        MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Confirm Row Deletion") = MsgBoxResult.Yes Then
                    Try
                        qgPV.Rows.Remove(qgPV.SelectedRows(0))
                        DisplayLineNumbers()
                    Catch ex As InvalidOperationException
                        ' The failure is reported only when the selected row is the grid's last
                        ' row, which the grid refuses to remove; any other failure is ignored.
                        If qgPV.SelectedRows(0).Index = qgPV.RowCount - 1 Then
                            DisplayStatus("Cannot remove the last row")
                        End If
                    Catch ex As Exception
                        ' quietly
                    End Try
                End If
            ElseIf qgPV.SelectedRows.Count > 1 Then
                qgPV.EndEdit()
                If MsgBox("Are you sure you want to delete these " & qgPV.SelectedRows.Count.ToString & " rows?", _
                        MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Confirm Row Deletion") = MsgBoxResult.Yes Then
                    Try
                        ' Removes the last selected row on each pass and reads Count again,
                        ' because every removal shrinks SelectedRows.
                        Do While qgPV.SelectedRows.Count > 0
                            qgPV.Rows.Remove(qgPV.SelectedRows(qgPV.SelectedRows.Count - 1))
                        Loop
                        DisplayLineNumbers()
                    Catch ex As InvalidOperationException
                        If qgPV.SelectedRows(0).Index = qgPV.RowCount - 1 Then
                            DisplayStatus("Cannot remove the last row")
                        End If
                    Catch ex As Exception
                        ' quietly
                    End Try
                End If
            End If
            ' When no lines are left, the add-row handler runs to put one back; it adds a line
            ' only in add or edit mode.
            If qgPV.GetTotalRows = 0 Then
                tsbAddRow.PerformClick()
            End If
        End If
    End Sub

    Private Sub tsbInspect_Click(sender As Object, e As EventArgs) Handles tsbInspect.Click
        mnuOptions_Inspect.PerformClick()
    End Sub

    Private Sub tsbFirst_Click(sender As Object, e As EventArgs) Handles tsbFirst.Click
        mnuOptions_FirstRecord.PerformClick()
    End Sub

    Private Sub tsbLast_Click(sender As Object, e As EventArgs) Handles tsbLast.Click
        mnuOptions_LastRecord.PerformClick()
    End Sub

    Private Sub tsbNext_Click(sender As Object, e As EventArgs) Handles tsbNext.Click
        mnuOptions_NextRecord.PerformClick()
    End Sub

    Private Sub tsbPrevious_Click(sender As Object, e As EventArgs) Handles tsbPrevious.Click
        mnuOptions_PreviousRecord.PerformClick()
    End Sub

    Private Sub tsbPrintScreen_Click(sender As Object, e As EventArgs) Handles tsbPrintScreen.Click
        mnuOptions_PrintScreen.PerformClick()
    End Sub

    ''' <summary>
    ''' Grid output and import both use the grid control's own import and output members.
    ''' </summary>
    Private Sub tsbGridOutput_Click(sender As Object, e As EventArgs) Handles tsbGridOutput.Click
        qgPV.OutputGrid()
    End Sub

    ''' <summary>
    ''' Sets up the grid's import options and runs the import. The import folder is kept in
    ''' _RCImportFolder and falls back to the grid's save location when the folder is unset or
    ''' missing. After the import returns, the user chooses between appending and replacing, and
    ''' each imported value is cleaned up according to its column. The values are then written
    ''' either into new DataRows of the bound table or into the cells of an unbound grid.
    ''' </summary>
    Private Sub tsbGridImport_Click(sender As Object, e As EventArgs) Handles tsbGridImport.Click
        Dim strThisDesc As String
        Dim strThisColName As String
        Dim sRowsMsg As String
        Dim sRowsMsgPlural As String
        Dim appendData As Boolean
        Dim iNewRowIndex As Integer
#Region " Setup Import File Location "
        With qgPV
            Try
                If _RCImportFolder <> "" Then
                    qgPV.ImportFileLocation = _RCImportFolder
                End If
                qgPV.ImportAppendData = False
                qgPV.ImportBypassRowsWithDuplicateData = False
                If .FileSaveLocation = "" Then
                    .FileSaveLocation = .GetDefaultFileSaveLocation()
                End If

                ' An existing remembered folder wins; otherwise the grid's save location becomes
                ' the remembered folder.
                If _RCImportFolder <> "" AndAlso My.Computer.FileSystem.DirectoryExists(_RCImportFolder) Then
                    .FileSaveLocation = _RCImportFolder
                Else
                    _RCImportFolder = .FileSaveLocation
                End If

                qgPV.ImportFileLocation = _RCImportFolder
                qgPV.ImportFixedLengthFileFilter = ""
                qgPV.ImportFixedLengthFileFilterCol = 0
                ' The import takes at most RC_LINES_LIMIT rows.
                qgPV.ImportMaximumRows = RC_LINES_LIMIT
                qgPV.ImportProcessEveryAcctLine = True
                qgPV.ImportRemoveHeader = False
                qgPV.ImportReturnFixedLengthFileRow = False
                '-------------------------------------------
                ' Import data into qgPV
                '-------------------------------------------
                SetupImportColumns()
                ' When ImportUserData returns False, nothing is written, but the total payment is
                ' still recalculated below.
                If qgPV.ImportUserData() Then
                    _RCImportFolder = qgPV.ImportFileLocation
#End Region
#Region " set up data to import "
                    ' Setup Import
                    Dim intSrc As Integer
                    Dim intVC As Integer
                    intSrc = qgPV.ImportRows
                    intVC = qgPV.RowCount()
                    '----------------------------------------------------------------
                    ' Paste code to show number of rows & Append/OverWrite choice
                    '----------------------------------------------------------------
                    Dim strPrefix As String = ""
                    Dim strSOL As String = ""
                    ' Don't count the "new row" control
                    If intVC > 0 AndAlso qgPV.Rows(intVC - 1).IsNewRow Then
                        intVC = intVC - 1
                    End If
                    If intVC <> 0 Then
                        If intVC = 1 Then
                            strPrefix = "There is one detail row already."
                        ElseIf intVC > 1 Then
                            strPrefix = "There are " & intVC.ToString & " detail rows already."
                            strSOL = "s"
                        End If
                        ' Yes appends, No replaces because appendData stays False, and Cancel
                        ' leaves the grid as it was. When the grid is empty, no question is asked
                        ' and the import replaces.
                        Select Case MessageBox.Show(strPrefix & ControlChars.NewLine & "How would you like to add the imported data?", _
                                "Import", MessageBoxButtons.YesNoCancel, _
                                MessageBoxIcon.Question, MessageBoxDefaultButton.Button1, "OK", _
                                "Append to the existing detail" & strSOL, "Remove the existing detail" & strSOL & " before adding", _
                                "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0)
                            Case DialogResult.Yes
                                appendData = True
                            Case DialogResult.No
                                'do nothing
                            Case DialogResult.Cancel
                                Exit Sub
                        End Select
                    End If
                    ' used when we are supposed to append data to the existing detail
                    Dim bs As BindingSource = TryCast(qgPV.DataSource, BindingSource)
                    Dim ds As DataSet = Nothing
                    Dim dt As DataTable = Nothing
                    Dim aDR() As DataRow = Nothing
                    If appendData Then
                        ' The offset is used only for an unbound grid. If 3 lines exist and 2 are
                        ' appended, the imported values go to rows 3 and 4.
                        iNewRowIndex = intVC
                    Else
                        iNewRowIndex = 0
                    End If
                    ' One DataRow is made per imported line with the bound table's schema. If no
                    ' rows were imported, the array is empty and the loops below do not run.
                    ReDim aDR(intSrc - 1)
                    If bs IsNot Nothing Then
                        ds = TryCast(bs.DataSource, DataSet)
                        If ds IsNot Nothing AndAlso ds.Tables.Count > 0 Then
                            dt = ds.Tables(0)
                            If dt IsNot Nothing Then
                                For lIndex As Integer = 0 To intSrc - 1
                                    aDR(lIndex) = dt.NewRow()
                                Next
                            End If
                        End If
                    End If
                    ' For an unbound grid, all rows are cleared unless appending, and then intSrc
                    ' blank rows are added for SetCellValue to fill. For a bound grid, the table
                    ' is only cleared here, and the rows are added one by one in the loop.
                    If dt Is Nothing Then
                        If Not appendData Then
                            qgPV.Rows.Clear()
                        End If
                        qgPV.Rows.Add(intSrc)
                    Else
                        If Not appendData Then
                            dt.Rows.Clear()
                        End If
                    End If
#End Region
#Region " Build data in temp row then attach to data source at end of loop "
                    ' Account numbers go through FormatAcct. A vendor or check number that is not
                    ' numeric becomes blank; otherwise it is converted with CInt and passed to
                    ' GetFixedLengthString with a length of 6 or 8 and a fill of '0'. CInt rounds
                    ' halves to even, so "12.5" gives 12 and "13.5" gives 14, and a value outside
                    ' the Integer range throws, which skips that cell. A payment that is not
                    ' numeric becomes blank.
                    For iRow As Integer = 0 To qgPV.ImportRows - 1
                        For iColumn As Integer = 0 To qgPV.ImportColumns - 1
                            Try
                                strThisColName = qgPV.ImportColumnDataName(iColumn)
                                strThisDesc = Trim(qgPV.ImportGetCellData(iRow, strThisColName))
                                Select Case strThisColName
                                    Case COLN_ACCTNUMBER
                                        strThisDesc = qacAccount.FormatAcct(strThisDesc)
                                    Case COLN_VENDORNUMBER
                                        ' we don't want non-numeric data for vendor number
                                        If Not IsNumeric(strThisDesc) Then
                                            strThisDesc = ""
                                        Else
                                            strThisDesc = GetFixedLengthString(CInt(strThisDesc), 6, "0"c, False)
                                        End If
                                    Case COLN_VENDORNAME
                                        ' nothing to do
                                    Case COLN_PAYMENT
                                        ' we don't want non-numeric data for payment
                                        If Not IsNumeric(strThisDesc) Then
                                            strThisDesc = ""
                                        End If
                                    Case COLN_CHECKNO
                                        ' we don't want non-numeric data for CheckNumber
                                        If Not IsNumeric(strThisDesc) Then
                                            strThisDesc = ""
                                        Else
                                            strThisDesc = GetFixedLengthString(CInt(strThisDesc), 8, "0"c, False)
                                        End If
                                    Case COLN_TRANSDATE
                                        ' A date that is not valid, or that isZeroDate matches, is
                                        ' stored as "12/31/1899"; any other date is passed to
                                        ' FormatTELTANORDateString.
                                        If Not IsDate(strThisDesc) OrElse isZeroDate(strThisDesc) Then
                                            strThisDesc = "12/31/1899"
                                        Else
                                            strThisDesc = FormatTELTANORDateString(CDate(strThisDesc))
                                        End If
                                    ' The 1099 value is upper-cased, and a blank becomes "N". Any
                                    ' other value besides Y or N is blanked only when the current
                                    ' vendor hold info and its The1099Stuff list both exist and
                                    ' the list lacks that value.
                                    Case COLN_1099
                                        strThisDesc = Trim(strThisDesc).ToUpper()
                                        If strThisDesc = "" Then
                                            strThisDesc = "N"
                                        ElseIf strThisDesc <> "Y" AndAlso strThisDesc <> "N" _
                                                AndAlso _currVendorHoldMessageInfo IsNot Nothing _
                                                AndAlso _currVendorHoldMessageInfo.The1099Stuff IsNot Nothing _
                                                AndAlso Not _currVendorHoldMessageInfo.The1099Stuff.Contains(strThisDesc) Then
                                            strThisDesc = ""
                                        End If
                                End Select
                                Try
                                    If dt Is Nothing Then
                                        ' An unbound grid gets the value in the row shifted by the
                                        ' append offset. A bound grid gets it in the temporary
                                        ' DataRow by column name, and a name that is not in the
                                        ' table throws and that value is skipped.
                                        qgPV.SetCellValue(qgPV.Columns(strThisColName).Index, iRow + iNewRowIndex, strThisDesc)
                                    Else
                                        aDR(iRow).Item(strThisColName) = strThisDesc
                                    End If
                                Catch ex As Exception
                                    ' quietly
                                End Try
                            Catch ex As Exception
                                ' quietly
                            End Try
                        Next
                        ' Each DataRow is added to the table only after all of its columns have
                        ' been filled.
                        If dt IsNot Nothing Then
                            dt.Rows.Add(aDR(iRow))
                        End If
                    Next
                    If dt IsNot Nothing Then
                        ds.Tables(0).Merge(dt, False, MissingSchemaAction.Ignore)
                    End If
                    ' Display message about how many rows came in
                    sRowsMsg = " payment"
                    sRowsMsgPlural = " payments"
                    ' When the grid shows a new-row placeholder, it is left out of the count; 5
                    ' payments imported into an empty grid give a RowCount of 6 and a reported
                    ' count of 5.
                    DisplayStatus("Imported " & intSrc.ToString & _
                            IIf(intSrc = 1, sRowsMsg, sRowsMsgPlural).ToString & _
                            "; payment count = " & _
                            IIf(.AllowUserToAddRows, (.RowCount - 1).ToString, .RowCount.ToString).ToString)
                End If
            Catch ex As Exception
                ' Any failure outside the per-cell handlers ends the import with the exception
                ' message, and the total payment is recalculated either way.
                DisplayStatus("Import failed: " & ex.Message)
            End Try
            DisplayTotalPayment()
        End With
#End Region
    End Sub

#End Region


End Class
