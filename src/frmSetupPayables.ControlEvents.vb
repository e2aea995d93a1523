' Runs the controls and form events of the payables setup form: editing the account grid, saving,
' deleting, closing, sizing columns and opening attachments. Clicking the lookup cell in qgPV
' opens the shared GL lookup, and BackgroundWorker2 then polls its AccountReturned property until
' an account comes back, which it hands to UpdateAccountClass. The stop button, form closing and
' worker completion all put the cursors back and hide the stop button. Both save handlers share
' the _SaveEnabled flag, which the mouse-up and key-up handlers set back to True. Edit and format
' handlers do nothing while the form is in inspect mode.
Imports System.ComponentModel
Imports TELTANORSystem
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.WCFServices.Wrappers
Imports System.Collections.Generic

Partial Public Class frmSetupPayables
    Inherits System.Windows.Forms.Form
    Implements IDataForm
#Region "Private members"
    Private Sub qgPV_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles qgPV.CellContentClick
        ' Inspect mode is read-only, so the lookup never opens and no account can be written back
        ' to the grid.
        If _mode = TELTANOREnumerations.DATA_FORM_MODE.DATA_FORM_MODE_INSPECT Then Return
        ' Only a click in the lookup button column starts a lookup; clicks in other columns fall
        ' through and do nothing.
        If qgPV.ColIndex = qgPV.Columns("colAcctLookup").Index Then
            Me.Cursor = Cursors.WaitCursor
            qgPV.Cursor = Cursors.WaitCursor
            _SSManager.MessagePanel.Visible = True
            _SSManager.setStatusMessage("Loading account lookup")
            ' DoEvents lets the wait cursors and status message paint before InitLookup runs on
            ' the UI thread.
            Application.DoEvents()
            ' The wrapper's shared properties must be set before InitLookup. For district 5 and
            ' year 7, "{0:00}" gives UserDI "05", UserYR "07" and DATAName "AccountEntryList0507".
            TELTANORSystem.TELTANORNetBase.GLLookupWrapper.DontReturnAcct = False
            TELTANORSystem.TELTANORNetBase.GLLookupWrapper.SessionID = TELTANORSystem.TELTANORNetBase.TELTANORClass.SessionID
            TELTANORSystem.TELTANORNetBase.GLLookupWrapper.UserDI = String.Format("{0:00}", CInt(MyDistrict.No))
            TELTANORSystem.TELTANORNetBase.GLLookupWrapper.UserYR = String.Format("{0:00}", CInt(TELTANORSystem.TELTANORNetBase.TELTANORClass.UserYear))
            TELTANORSystem.TELTANORNetBase.GLLookupWrapper.UserSite = TELTANORSystem.TELTANORNetBase.TELTANORClass.UserSite
            TELTANORSystem.TELTANORNetBase.GLLookupWrapper.DATAName = "AccountEntryList" & String.Format("{0:00}", CInt(MyDistrict.No)) & String.Format("{0:00}", CInt(TELTANORSystem.TELTANORNetBase.TELTANORClass.UserYear))
            Dim rc As Integer
            Try
             rc = TELTANORSystem.TELTANORNetBase.GLLookupWrapper.InitLookup

            Catch ex As Exception
                ' An exception from InitLookup gets the same return code that the next check
                ' treats as a cancel, so a failed start only ends with a status message.
                rc = 12321
            End Try
            If rc = 12321 Then
                DisplayStatus("Account Lookup cancelled")
                Me.Cursor = Cursors.Default
                qgPV.Cursor = Cursors.Default
                Exit Sub
            ElseIf rc <> 0 Then
                MsgBox("QSSGLAccountLookup is currently in use - Please close current QSSGLAccountLookup screen")
                Me.Cursor = Cursors.Default
                qgPV.Cursor = Cursors.Default
                Exit Sub
            End If
            _SSManager.clearStatusMessage()
            ' An empty (DBNull) account cell opens the lookup with no starting account; otherwise
            ' the cell's current text is passed as the starting value.
            If qgPV.GetCellValue(qgPV.Columns("colAcctNumber").Index, qgPV.GetCurrentRow) Is DBNull.Value Then
                TELTANORSystem.TELTANORNetBase.GLLookupWrapper.ShowLookUp(Nothing)
            Else
                TELTANORSystem.TELTANORNetBase.GLLookupWrapper.ShowLookUp(CStr(qgPV.GetCellValue(qgPV.Columns("colAcctNumber").Index, qgPV.GetCurrentRow)))
            End If
            tsbStopAccountLookup.Visible = True
            ' If the worker is already polling from an earlier click, it is not restarted, and
            ' that running poll picks up the next returned account.
            If Not BackgroundWorker2.IsBusy Then BackgroundWorker2.RunWorkerAsync()
        End If
    End Sub
    'handles painting of cell in lookup button column in qgPV grid
    Private Sub qg_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles qgPV.CellPainting
        ' Painting uses the COLACCTLOOKUPINDEX constant, but the click handler finds the column by
        ' the name "colAcctLookup", so both must point at the same column.
        If e.ColumnIndex = COLACCTLOOKUPINDEX Then
            PaintBinocsOnGridCellLookupButton(qgPV, e, "icoBINOCULR16")
        End If
    End Sub
    ''' <summary>
    ''' Runs on a thread-pool thread, not the UI thread, so anything it reaches, including
    ''' UpdateAccountClass, runs off the UI thread.
    ''' </summary>
    Private Sub BackgroundWorker2_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker2.DoWork
        Dim clipText As String = ""
        ' Polls every 100 ms until the wrapper returns non-blank text. Cancellation is checked on
        ' each pass, and a cancelled poll exits without calling UpdateAccountClass.
        While clipText.Trim.Length <= 0
            If BackgroundWorker2.CancellationPending Then Exit Sub
            clipText = TELTANORSystem.TELTANORNetBase.GLLookupWrapper.AccountReturned
            System.Threading.Thread.Sleep(100)
        End While
        UpdateAccountClass(clipText)
    End Sub
    ''' <summary>
    ''' Fires after both a normal finish and a cancel. It restores the cursors that the click
    ''' handler left as wait cursors for the whole lookup.
    ''' </summary>
    Private Sub BackgroundWorker2_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker2.RunWorkerCompleted
        tsbStopAccountLookup.Visible = False
        Me.Cursor = Cursors.Default
        qgPV.Cursor = Cursors.Default
        tsPVInfo.Cursor = Me.Cursor
    End Sub
    Private Sub qtbPayablesNumber_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles qtbPayablesNumber.Validating
        If _mode = TELTANOREnumerations.DATA_FORM_MODE.DATA_FORM_MODE_INSPECT Then Exit Sub
        ' Formatting runs on every validation outside inspect mode, so the number is normalised
        ' before saving.
        FormatPayablesNumber()
    End Sub
    ''' <summary>
    ''' Clearing _SaveEnabled before SaveData keeps a repeated click or menu selection from starting
    ''' a second save. It is set back to True only when the save fails, because a successful save
    ''' closes the form.
    ''' </summary>
    Private Sub tsbSaveandReturn_Click(sender As System.Object, e As System.EventArgs) Handles tsbSaveandReturn.Click, SaveAndReturnMenuItem.Click
        If Not _SaveEnabled Then Exit Sub
        _SaveEnabled = False
        _SaveResultMsg = "" 'preset this to nothing
        If SaveData() Then
            ClearDirtyFlag()
            Application.DoEvents()
            ' _SaveResultMsg is emptied before the save, so the box shows whatever text SaveData
            ' left in it, which may be empty.
            MessageBox.Show(_SaveResultMsg)
            Me.Close()
            Exit Sub
        Else
            _SaveEnabled = True
        End If
    End Sub
    ''' <summary>
    ''' Works like save and return but leaves the form open. After a successful save _SaveEnabled
    ''' stays False until the next mouse-up or key-up sets it back to True.
    ''' </summary>
    Private Sub tsbSaveandStay_Click(sender As System.Object, e As System.EventArgs) Handles tsbSaveandStay.Click, SaveAndStayMenuItem.Click
        If Not _SaveEnabled Then Exit Sub
        _SaveEnabled = False
        _SaveResultMsg = "" 'preset this to nothing
        If SaveData() Then
            ClearDirtyFlag()
            ' Only an autonumbered add clears the form for the next entry and puts the "*AUTO*"
            ' placeholder back. A change-mode save leaves the saved data on screen.
            If _AutonumberOn AndAlso Mode = TELTANOREnumerations.DATA_FORM_MODE.DATA_FORM_MODE_ADD Then
                ClearForm()
                qtbPayablesNumber.Text = "*AUTO*"
                qtbDescription.Focus()
            End If
        Else
            _SaveEnabled = True
        End If
    End Sub
    Private Sub Save_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles tsbSaveandReturn.MouseUp, tsbSaveandStay.MouseUp, SaveAndReturnMenuItem.MouseUp, SaveAndStayMenuItem.MouseUp
        ' Sets the save guard back to True after each mouse release on a save button or menu item,
        ' so a later deliberate click can save again.
        _SaveEnabled = True
    End Sub
    Private Sub Form_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        _SaveEnabled = True
    End Sub
    Private Sub tsbPrintScreen_Click(sender As System.Object, e As System.EventArgs) Handles tsbPrintScreen.Click, PrintScreenMenuItem.Click
        PrintForm(Me)
    End Sub
    Private Sub tsbGridOutput_Click(sender As System.Object, e As System.EventArgs) Handles tsbGridOutput.Click, tsmGridOutput.Click
        qgPV.OutputGrid()
    End Sub
    Private Sub OverridePWMenuItem_Click(sender As Object, e As System.EventArgs) Handles OverridePWMenuItem.Click
        ValidateOverride(True)
    End Sub
    Private Sub tsbChange_Click(sender As System.Object, e As System.EventArgs) Handles tsbChange.Click, ChangeMenuItem.Click
        Mode = TELTANOREnumerations.DATA_FORM_MODE.DATA_FORM_MODE_CHANGE
    End Sub
    Private Sub tsbInspect_Click(sender As System.Object, e As System.EventArgs) Handles tsbInspect.Click, InspectMenuItem.Click
        Mode = TELTANOREnumerations.DATA_FORM_MODE.DATA_FORM_MODE_INSPECT
    End Sub
    Private Sub ExitMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ExitMenuItem.Click, tsbExit.Click
        Me.Close()
    End Sub
    Private Sub txtPONumber_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtPONumber.Validating
        If _mode = TELTANOREnumerations.DATA_FORM_MODE.DATA_FORM_MODE_INSPECT Then Exit Sub
        FormatPONumber()
    End Sub
    Private Sub tsbDelete_Click(sender As System.Object, e As System.EventArgs) Handles tsbDelete.Click, DeleteRecordMenuItem.Click
        ' Only after a successful delete, any row in the main form's visible search results whose
        ' first cell matches the deleted record's number is removed. Errors there are ignored so
        ' the form still closes.
        If DeleteData() Then
            Try
                If EntryPoint._mainForm.ctlSearchPayablesResults.Visible Then
                    Dim qg As TELTANORGridNET = EntryPoint._mainForm.ctlSearchPayablesResults.qgResults
                    If qg.RowCount > 0 Then
                        For Each r As DataGridViewRow In qg.Rows
                            If CStr(qg.Item(0, r.Index).Value) = CurrPayablesRecord.Value.No Then
                                qg.RemoveRow(r)
                            End If
                        Next
                    End If
                    qg = Nothing
                End If
            Catch ex As Exception
            End Try
            Me.Close()
        End If
    End Sub
    Private Sub tsbInstaprint_Click(sender As System.Object, e As System.EventArgs) Handles tsbInstaprint.Click, tsmInstaprint.Click
        Instaprint()
    End Sub
    'form event handlers
    Private Sub frmSetupPayables_FormClosed(sender As System.Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' CancelAsync throws unless WorkerSupportsCancellation is True, so the flag is set right
        ' before the call. This stops the poll loop from running after the form is gone.
        If BackgroundWorker2.IsBusy AndAlso Not BackgroundWorker2.CancellationPending Then
            BackgroundWorker2.WorkerSupportsCancellation = True
            BackgroundWorker2.CancelAsync()
        End If
        'fire formclosed event here
        RaiseEvent DataFormClosed(sender, e)
        'remove from Window menu here
        WindowMenu_Add(Me, "", True)
        Try
            RemoveHandlersForTELTANORTextBoxKeyup(Me)
        Catch ex As Exception
        End Try
       
    End Sub
    Private Sub frmSetupPayables_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' With unsaved changes, a refused confirmation cancels the close and resets
        ' _SkipValidation, leaving the form open and as it was.
        If _isDirty Then
            If Not ConfirmClose("Setup Payables (EP)") Then
                _SkipValidation = False
                e.Cancel = True
                Exit Sub
            End If
        End If
        'save position of app
        _FormIsClosing = True
        'fire form_closing event here
        RaiseEvent DataFormClosing(sender, e)
        'save column widths
        If Me.WindowState = FormWindowState.Normal Then
            Try
                SaveColumnWidthsLocSize(Me, Me.qgPV, frmPCL010ColumnWidths, frmPCL010LocSize, Nothing, Nothing)
            Catch ex As Exception
            End Try
        Else
            Try
                Dim s As String = ""
                SaveColumnWidthsLocSize(Me, Me.qgPV, frmPCL010ColumnWidths, s, Nothing, Nothing)
            Catch ex As Exception
            End Try
        End If
    End Sub
    Private Sub frmSetupPayables_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Registers the form in the Window menu and restores the saved column widths, location and
        ' size before the account class combo is loaded.
        WindowMenu_Add(Me, "Estimated Payable", False)
        SetupColumnsLocSize(Me, Me.qgPV, frmPCL010ColumnWidths, frmPCL010LocSize, Nothing, Nothing)
        SetupGridColumnHeaderAlignments(Me.qgPV, Me.qgPV.Columns("colAcctNumber").Index)
        ReloadAccountClassCombo(Me.qacAccount)
        'Position line items box
        Try
            ' Places the splitter just below the vendor display plus the audit label. For example,
            ' Top 10, Height 120 and a label height of 15 give 145. Errors are ignored.
            Me.SplitContainer1.SplitterDistance = Me.UcVendorDisplay1.Top + Me.UcVendorDisplay1.Height + Me.lblAuditInfo.Height
        Catch ex As Exception
        End Try
        Try
            AddHandlersForTELTANORTextBoxKeyup(Me)
        Catch ex As Exception
        End Try
       
    End Sub
    Private Sub frmSetupPayables_Shown(sender As System.Object, e As System.EventArgs) Handles Me.Shown
        ' _loadFormDone becomes True only once the form is shown, so vendor change events raised
        ' while loading do not mark the form dirty.
        _loadFormDone = True
        RaiseEvent DataFormShown(sender, e)
    End Sub
    Private Sub SplitContainer1_Panel2_Enter(sender As System.Object, e As System.EventArgs) Handles SplitContainer1.Enter
        Try
            ' On entering the container, focus moves to row 0, column 1 unless that cell is
            ' already current. This needs at least one row and two columns.
            If qgPV.RowCount > 0 AndAlso qgPV.Columns.Count > 1 Then
                If qgPV.CurrentCell IsNot Nothing AndAlso qgPV.CurrentCell.RowIndex = 0 AndAlso qgPV.CurrentCell.ColumnIndex = 1 Then
                Else
                    qgPV.GotoCell(0, 1, True)
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
    Private Sub tsbStopVendorLookup_Click(sender As System.Object, e As System.EventArgs) Handles tsbStopVendorLookup.Click
        ' Hides the stop button and tells the vendor display to stop its lookup. The finished
        ' event hides the button again and clears the status.
        tsbStopVendorLookup.Visible = False
        Me.UcVendorDisplay1.StopVendorLookup()
    End Sub
    Private Sub UcVendorDisplay1__Message(Msg As String) Handles UcVendorDisplay1._Message
        DisplayStatus(Msg)
    End Sub
    Private Sub UcVendorDisplay1__VendorAddressChanged(VendorAddress As String) Handles UcVendorDisplay1._VendorAddressChanged
        ' A vendor address change marks the form dirty only after loading has finished and outside
        ' inspect mode. The vendor number handler below uses the same rule.
        If _loadFormDone AndAlso Mode <> TELTANOREnumerations.DATA_FORM_MODE.DATA_FORM_MODE_INSPECT Then SetDirtyFlag()
    End Sub
    Private Sub UcVendorDisplay1__VendorLookupFinished() Handles UcVendorDisplay1._VendorLookupFinished
        tsbStopVendorLookup.Visible = False
        DisplayStatus("")
    End Sub
    Private Sub UcVendorDisplay1__VendorLookupStarted() Handles UcVendorDisplay1._VendorLookupStarted
        tsbStopVendorLookup.Visible = True
        DisplayStatus("Looking up Vendor ...")
    End Sub
    Private Sub UcVendorDisplay1__VendorNumberChanged(VendorNumber As String, vendorType As String) Handles UcVendorDisplay1._VendorNumberChanged
        If _loadFormDone AndAlso Mode <> TELTANOREnumerations.DATA_FORM_MODE.DATA_FORM_MODE_INSPECT Then SetDirtyFlag()
    End Sub
    Private Sub mnuDefaultColumnOrder_Click(sender As System.Object, e As System.EventArgs) Handles mnuDefaultColumnOrder.Click
        'reset column display order
        Try
            With qgPV
                .SuspendLayout()
                ' Sets each column's display index back to its position in the Columns collection,
                ' undoing any reordering by the user.
                For col As Integer = 0 To .ColumnCount - 1
                    .Columns(col).DisplayIndex = col
                Next
                .ResumeLayout()
            End With
        Catch ex As Exception
        End Try
    End Sub
    Private Sub mnuDefaultColumnWidths_Click(sender As System.Object, e As System.EventArgs) Handles mnuDefaultColumnWidths.Click
        'revert column widths to default
        Try
            With qgPV
                .SuspendLayout()
                For Each c As DataGridViewColumn In .Columns
                    ' Widths come from DefaultColumnWidth, so every column except the account
                    ' column gets 100.
                    c.Width = DefaultColumnWidth(c.Name)
                Next
                .ResumeLayout()
            End With
        Catch ex As Exception
        End Try
    End Sub
    Private Sub mnuAutoSizeColumns_Click(sender As Object, e As EventArgs) Handles mnuAutoSizeColumns.Click
        With qgPV
            Try
                For Each row As DataGridViewRow In .Rows
                    ' Rows are reset to the grid's RowHeight, and the header height is set to
                    ' RowHeight + 3 while resizing is enabled, before the columns are auto-sized.
                    row.Height = .RowHeight
                Next
                .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.EnableResizing
                .ColumnHeadersHeight = .RowHeight + 3
                .AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)

                If .Columns("colAcctNumber") IsNot Nothing Then
                    Dim colIndex As Integer = .Columns("colAcctNumber").Index
                    Dim gridHeaderFont As Font = .Columns(colIndex).InheritedStyle.Font
                    ' The account column is not left at its AllCells width. It is set to the width
                    ' GetGridColumnHeaderTextWidth works out for it, the same rule used for a
                    ' single column below.
                    Dim maxWidthAdj As Integer = GetGridColumnHeaderTextWidth(qgPV, "", colIndex, gridHeaderFont, 3, "X"c)
                    If .Columns("colAcctNumber").Width <> maxWidthAdj Then .Columns("colAcctNumber").Width = maxWidthAdj
                End If

                .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
            Catch ex As Exception
            End Try
        End With
    End Sub
    Private Sub mnuAutoSizeColumn_Click(sender As Object, e As EventArgs) Handles mnuAutoSizeColumn.Click
        With qgPV
            If .CurrentCell IsNot Nothing Then
                Try

                    ' For the account column only, the header-text width rule replaces auto-sizing
                    ' and the method returns early.
                    If .CurrentCell.OwningColumn.Name = "colAcctNumber" Then
                        Dim colIndex As Integer = .Columns("colAcctNumber").Index
                        Dim gridHeaderFont As Font = .Columns(colIndex).InheritedStyle.Font
                        Dim maxWidthAdj As Integer = GetGridColumnHeaderTextWidth(qgPV, "", colIndex, gridHeaderFont, 3, "X"c)
                        If .Columns(colIndex).Width <> maxWidthAdj Then .Columns(colIndex).Width = maxWidthAdj
                        Exit Sub
                    End If
                    .AutoResizeColumn(.CurrentCell.ColumnIndex, DataGridViewAutoSizeColumnMode.AllCells)
                Catch ex As Exception
                End Try
            End If
        End With
    End Sub
    Private Sub mnuAutoSizeRows_Click(sender As Object, e As EventArgs) Handles mnuAutoSizeRows.Click
        With qgPV
            Try
                .AutoResizeRows(DataGridViewAutoSizeRowsMode.AllCells)
            Catch ex As Exception
            End Try
        End With
    End Sub
    Private Sub mnuAutoSizeSelectedRow_Click(sender As Object, e As EventArgs) Handles mnuAutoSizeSelectedRow.Click
        With qgPV
            Try
                ' Does nothing when no row is current.
                If .CurrentRow Is Nothing OrElse .CurrentRow.Index < 0 Then Exit Sub
                .AutoResizeRow(.CurrentRow.Index, DataGridViewAutoSizeRowMode.AllCells)
            Catch ex As Exception
            End Try
        End With
    End Sub
    Private Function DefaultColumnWidth(ByVal colname As String) As Integer
        ' The account column defaults to 300. colPayment, colStatus and any unknown name all get
        ' 100.
        Select Case colname
            Case "colAcctNumber"
                Return 300
            Case "colPayment"
                Return 100
            Case "colStatus"
                Return 100
        End Select
        Return 100
    End Function
#End Region
#Region "Private Functions"
    Private Delegate Sub UpdateAcctClassClipText(ByVal clipText As String)
    Private Delegate Sub UpdateVendorTextDelegate(ByVal VendorNumber As String)
#End Region
#Region " account class setup"
    Private Sub qgPV_RowsAdded(sender As Object, e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles qgPV.RowsAdded
        If e.RowIndex < 0 Then Exit Sub
        With Me.qgPV.Rows(e.RowIndex)
            ' In add mode, or when the account cell is empty, a new row is filled with the
            ' district's account preset, formatted by the qacAccount control.
            If Me.Mode = TELTANOREnumerations.DATA_FORM_MODE.DATA_FORM_MODE_ADD OrElse .Cells("colAcctNumber").Value Is Nothing Then
                Dim acPreset As String = MyDistrict.AcctPreset
                ' The account class is set up on qacAccount only when its district number is still
                ' Nothing, so later rows reuse the same setup.
                If Me.qacAccount.CurrGLDSYSDistrict.GlDiNo Is Nothing Then
                    SetUpAccountClass(Me.qacAccount, MyDistrict, False)
                End If
                Me.qacAccount.ClipText = acPreset
                .Cells("colAcctNumber").Value = Me.qacAccount.FormattedText
            End If
        End With
    End Sub
#End Region
    Private Sub form_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Shared key handling happens in HandleFormKeyDown. The empty If block below is kept as
        ' its comment asks.
        HandleFormKeyDown(sender, e)
        If e.SuppressKeyPress Then
            'do not remove...
        End If
    End Sub
    Private Sub qdpInvoiceDate_Validated(sender As Object, e As System.EventArgs) Handles qdpInvoiceDate.Validated
        ' Both Validated and ValueChanged pass the invoice date to ChangeReuseValues, so typed and
        ' picked dates are both recorded.
        ChangeReuseValues(ReuseChoices.InvoiceDate, Nothing, Me.qdpInvoiceDate, Nothing)
    End Sub
    Private Sub qdpInvoiceDate_ValueChanged(sender As Object, e As System.EventArgs) Handles qdpInvoiceDate.ValueChanged
        ChangeReuseValues(ReuseChoices.InvoiceDate, Nothing, Me.qdpInvoiceDate, Nothing)
    End Sub
    Private Sub qgPV_Enter(sender As Object, e As EventArgs) Handles qgPV.Enter
        TELTANORGridEnter(sender, e)
    End Sub
    Private Sub qgPV_Leave(sender As Object, e As EventArgs) Handles qgPV.Leave
        TELTANORGridLeave(sender, e)
    End Sub
    Private Sub tsbStopAccountLookup_Click(sender As Object, e As EventArgs) Handles tsbStopAccountLookup.Click
        Try
            ' Closes the external lookup first, then cancels the polling worker in the same way as
            ' closing the form. Cursors and status are reset here as well, and any error is
            ' ignored.
            TELTANORSystem.TELTANORNetBase.GLLookupWrapper.CloseLookup()
            If BackgroundWorker2.IsBusy AndAlso Not BackgroundWorker2.CancellationPending Then
                BackgroundWorker2.WorkerSupportsCancellation = True
                BackgroundWorker2.CancelAsync()
            End If
            tsbStopAccountLookup.Visible = False
            Me.Cursor = Cursors.Default
            qgPV.Cursor = Cursors.Default
            tsPVInfo.Cursor = Me.Cursor
            DisplayStatus("")
        Catch ex As Exception
        End Try
    End Sub
    Private Sub tsbStopAccountLookup_MouseEnter(sender As Object, e As EventArgs) Handles tsbStopAccountLookup.MouseEnter
        ' The toolstrip shows a hand cursor only while the mouse is over the stop button, and goes
        ' back to the form's cursor on leave.
        tsPVInfo.Cursor = Cursors.Hand
    End Sub
    Private Sub tsbStopAccountLookup_MouseLeave(sender As Object, e As EventArgs) Handles tsbStopAccountLookup.MouseLeave
        tsPVInfo.Cursor = Me.Cursor
    End Sub

    Private Sub tsbAttachments_Click(sender As Object, e As EventArgs) Handles tsbAttachments.Click, tsmAttachments.Click

        Dim payablesNumberString As String = String.Empty
        Try
            payablesNumberString = qtbPayablesNumber.Text
        Catch ex As Exception
        End Try

        ' A blank payables number stops here with a status message, because attachments are keyed
        ' by this number.
        If String.IsNullOrWhiteSpace(payablesNumberString) Then
            DisplayStatus("The Payables # could not be resolved.")
            Exit Sub
        End If

        Dim attachDI As String = TELTANORSystem.TELTANORNetBase.TELTANORClass.UserDiNo
        Dim attachYR As String = TELTANORSystem.TELTANORNetBase.TELTANORClass.UserYear

        ' District and year default to the user's. The current record's values replace them when
        ' that record can be read, and otherwise the defaults stay.
        Try
            attachDI = CurrPayablesRecord.Value.DiNo
            attachYR = CurrPayablesRecord.Value.YrNo
        Catch ex As Exception
        End Try

        ' When API attachments are off, the older attachment tool is launched with the same
        ' document type, district, year and number, and no dialog is built.
        If Not UserSecurityManager.USERSEC_ATCHNEW.UseAPIAttachments Then
            AttachmentsManager.LaunchAttachmentTool(MarshallerObjects.AttachmentDocType.PayablesEstPayable, attachDI, attachYR, payablesNumberString)
            Exit Sub
        End If

        Dim attachmentParamList As New List(Of AttachmemtParms)
        Dim attachmentSizesList As New List(Of AttachmemtParms)

        Dim parms As New AttachmemtParms
        parms = New AttachmemtParms
        parms.DocType = "EP"
        parms.DocRef = payablesNumberString

        attachmentParamList.Add(parms)

        ' A size entry is added only when the attachment info is not read-only. Otherwise the
        ' dialog gets an empty size list.
        If attachmentinfo.IsReadOnly = False Then
            ' Both settings are padded to 72 characters so Mid(...,1,6) always has six characters
            ' to read.
            Dim ATTSUBSET_String As String = TELTANORSystem.TELTANORNetBase.TELTANORClass.ProcessRequestForUSERSEC("ATTCHFS", 1, 70).PadRight(72)
            Dim ATTFSEP_String As String = TELTANORSystem.TELTANORNetBase.TELTANORClass.ProcessRequestForUSERSEC("ATTFSEP", 1, 70).PadRight(72)
            parms = New AttachmemtParms
            parms.DocType = "EP"
            parms.DocRef = payablesNumberString
            ' A non-blank ATTFSEP prefix wins. Otherwise the ATTCHFS prefix is used only if
            ' numeric, and if neither applies DocSize is left unset. For example, a blank ATTFSEP
            ' with ATTCHFS starting "000500" gives DocSize 500.
            If Mid(ATTFSEP_String, 1, 6).Trim <> "" Then
                parms.DocSize = CInt(Mid(ATTFSEP_String, 1, 6).Trim)
            ElseIf IsNumeric(Mid(ATTSUBSET_String, 1, 6).Trim) Then
                parms.DocSize = CInt(Mid(ATTSUBSET_String, 1, 6).Trim)
            End If
            attachmentSizesList.Add(parms)
        End If

        ' Only the first character of this setting is used: "Y" becomes the True flag passed to
        ' the attachments dialog.
        Dim USER_SEC_1 As String = TELTANORSystem.TELTANORNetBase.TELTANORClass.ProcessRequestForUSERSEC("ATCHSU", 1, 70).PadRight(72)

        Cursor.Current = Cursors.WaitCursor
        'open frmAttachments
        Dim frmAttach As New frmAttachments(TELTANORSystem.TELTANORNetBase.TELTANORClass.UserName, Convert.ToInt32(attachDI), CurrentDistRecord.Name, Convert.ToInt32(attachYR), attachmentParamList, "APY", Mid(USER_SEC_1, 1, 1) = "Y", True, attachmentSizesList)
        ' The dialog is modal and is disposed as soon as it closes.
        frmAttach.ShowDialog()
        frmAttach.Dispose()
    End Sub

End Class
