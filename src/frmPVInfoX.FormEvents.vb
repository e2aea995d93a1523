' Runs the pay voucher form's lifecycle and control events: closing with an unsaved-changes
' prompt, loading and laying out the grid and panels, and reacting to batch, vendor, invoice
' description and grid cell edits. Duplicate-invoice checks run on the header description
' (qtbDescription) and on each grid line's description. They pass values from _originalPVRecord,
' captured at load, so an edited record can be told apart from the one already stored, and they
' tint flagged fields gold. Shared flags gate the handlers: Mode, _isDirty, _formClosing and
' _loadFormDone, which is set only in Shown, so vendor-change handlers do nothing until the form
' has been shown. Checkbox clicks and Space presses in the discount column end the cell edit and
' then call qgPV_CellValidated directly; the Space path goes through a one-shot timer.
Imports System.ComponentModel
Imports TELTANORSystem
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.FindAndSelectControls
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.QSSNETShared
Imports TELTANORSystem.TELTANORNetShared.UserSecurity
Imports TELTANORSystem.Session
Imports TELTANORSystem.Utils
Imports WCF_IXSARIXService_Client.COAService
Imports WCF_IXSARIXService_Client.GlobalServerCalls
Imports CybeLia.GlobalServerCalls


Partial Public Class frmPVInfoX
    Inherits System.Windows.Forms.Form

#Region "Form Events"

    ' =====================================================================================================
    Private Sub frmPVInfoX_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' =====================================================================================================
        If _isDirty Then
            ' With unsaved changes the user must confirm. Declining resets _SkipValidation and
            ' _formClosing and cancels the close, so the form stays open and editable and nothing
            ' below runs.
            If Not ConfirmClose("Pay Voucher (PV)") Then
                _SkipValidation = False
                _formClosing = False
                e.Cancel = True
                Exit Sub
            End If
        End If
        ConsoleWriteLine("frmPVInfoX_FormClosing")

        ' Errors while closing the message window are swallowed so a failing message form cannot
        ' stop this form from closing.
        Try
            If _MessageForm IsNot Nothing Then
                If Not _MessageForm.IsDisposed Then
                    _MessageForm.CloseForm()
                End If
            End If
        Catch ex As Exception

        End Try

        _formClosing = True
        'this will make the form not be re-layed out etc when closing occurs.  also 
        'none of the follow through events (FieldChanged).  But it not a better place ot put
        'this (just above the window close command) it changed the behavior when vendor window
        'was open; after closing the vendor window the this window could not be moved.
        Me.Visible = False

        'TFS# 8736
        Dim haveARec As Boolean = ((_NeedASearch) And (EntryPoint._mainForm.ucPayVoucherResults._PVBindingSource.Count > 0))
        _NeedASearch = False 'always set it to false so the next search starts fresh.


        ' Only a Normal window stores its location and size. When maximized or minimized, column
        ' widths are still saved, but a throwaway local string is passed instead of
        ' _PVData.frmPVLocSize, so the stored geometry keeps the last normal-state bounds.
        If Me.WindowState = FormWindowState.Normal Then
            Try 'So not to hold up closing
                SaveColumnWidthsLocSize(Me, qgPV, _PVData.frmPVColumnWidths, _PVData.frmPVLocSize, Nothing, Nothing)
            Catch ex As Exception

            End Try
        Else
            Try 'So not to hold up closing
                Dim outsize As String = ""
                SaveColumnWidthsLocSize(Me, qgPV, _PVData.frmPVColumnWidths, outsize, Nothing, Nothing)
            Catch ex As Exception

            End Try
        End If

        ' DataFormClosing is raised last and only when the close was not cancelled above, so
        ' listeners hear only of closes that go ahead.
        RaiseEvent DataFormClosing(sender, e)

    End Sub

    'DO NOTE Delete/Add code from the Form Load event.  See the form Activate event
    '==============================================================================================================================================================
    Private Sub frmPVInfoX_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        '==============================================================================================================================================================
        'NOTE:  Open this form by instantiating and calling Show() method.

        'NOTE:First change the namespace to CybeLia
        LoadGridColumnIndices()     'TFS#21546
        ' Panel1 and the test-accounts button are hidden on every load, whatever their designer
        ' settings.
        Panel1.Visible = False      'TFS#21822   
        tsbLoadTestAccounts.Visible = False

        ' Keeps the record current at load as the baseline. The duplicate-invoice checks later
        ' pass its header ViVe/invoice and detail descriptions along with each check.
        _originalPVRecord = CurrPVRecord
        ' Override mode always starts off for a newly loaded form, and the override menu is set to
        ' match.
        _IsOverrideMode = False
        EnableOverrideMenu()

        'originalRecord used in validation


        DisplayMode(Mode, "")

        'Add the form to the Windows menu
        WindowMenu_Add(Me, "Pay Voucher", False)
        ' Counterpart of SaveColumnWidthsLocSize in FormClosing: restores the column widths and
        ' window bounds saved last time.
        SetupColumnsLocSize(Me, qgPV, _PVData.frmPVColumnWidths, _PVData.frmPVLocSize, Nothing, Nothing)
        ' Header alignment is set up from the account-number column's current index, so
        ' LoadGridColumnIndices must already have run.
        SetupGridColumnHeaderAlignments(qgPV, qgPV.Columns(COLN_AcctNumber).Index)
        ReloadAccountClassCombo(qacAccount)
        ' The caption is applied after DisplayMode, so _FormCaption overrides any title set while
        ' the mode was being displayed.
        Me.Text = _FormCaption

        SetFY()

        'TFS#14716
        If UserSecurityManager.USERSEC_APYSEPCK.PVSepCheckVisible = False Then
            ' The separate-check option is hidden when user security marks it not visible;
            ' otherwise it keeps its designer visibility.
            qcbSeparateCheck.Visible = False
        End If


        ' Layout works bottom-up. The bottom panel sits 10 px above the status strip, the split
        ' container fills down to 10 px above that panel, and the splitter is fixed just below the
        ' vendor display plus the audit label. Example: strip Top 700 and panel Height 40 give
        ' panel Top 650, so the container height is 640 minus its own Top. Layout errors are
        ' ignored so load still finishes.
        Try
            'up in the grid area +1 to make the visual buttom line of the window the GridLine
            With TeltanorPanel1
                .Top = (_SSManager.LowerStatusStrip.Top - .Height) - 10
            End With
            With SplitContainer1
                .Height = (TeltanorPanel1.Top - 10) - .Top
                .SplitterDistance = UcVendorDisplay1.Top + UcVendorDisplay1.Height + lblAuditInfo.Height
                .IsSplitterFixed = True
            End With

            'set the size of the grid TFS# 17808
            With qgPV
                ' The grid starts directly under its toolbar, fills Panel2's width, and ends 1 px
                ' short of Panel2's bottom.
                .Location = New Point(0, tsGrid.Top + tsGrid.Height)
                .Size = New Drawing.Size(SplitContainer1.Panel2.Width, SplitContainer1.Panel2.Height - .Top - 1)
            End With

        Catch ex As Exception

        End Try

        Try
            ' Key-up handlers are attached to the form's TELTANOR text boxes; a failure here is
            ' ignored rather than aborting load.
            modGlobal.AddHandlersForTELTANORTextBoxKeyup(Me)
        Catch ex As Exception

        End Try

        ' Files saved from the grid go to the user's IXSARIX data folder under temp.
        qgPV.FileSaveLocation = TELTANORGlobal.TELTANORPathDataIXSARIXUser & "\temp\"
        ' _FormLoaded is set only at the very end, so anything that checks it sees false while
        ' load is still in progress.
        _FormLoaded = True
    End Sub

    ' ======================================================================================================
    Private Sub frmPVInfoX_Shown(sender As System.Object, e As System.EventArgs) Handles Me.Shown
        'If you re-open this form then this needs to be here to re-enable.
        ' ======================================================================================================
        Try
            ' Closes the wait window, then sets _loadFormDone, which the vendor and description
            ' handlers need before they mark the form dirty. Calling the batch handler directly
            ' applies the payment-due enable rule to whatever batch is selected when the form
            ' appears.
            frmWait.Close()
            _loadFormDone = True
            qcbBatchNumber_SelectedIndexChanged(Nothing, Nothing)

        Catch ex As Exception

        End Try

        ' DataFormShown is raised even when the steps above threw, since their errors are
        ' swallowed.
        RaiseEvent DataFormShown(sender, e)
    End Sub

#End Region '====================================================================================================================================================

#Region "Teltanor Grid Events"

    ' ======================================================================================================
    Private Sub tmrGridAcctFocus_Tick(sender As Object, e As EventArgs) Handles tmrGridAcctFocus.Tick
        ' ======================================================================================================

        ConsoleWriteLine("tmrGridAcctFocus_Tick")
        ' One-shot timer: it disables itself, then, only if _CurrentGridRow is a valid row,
        ' focuses the grid and makes that row's account cell current. If the editing control is
        ' the account-class combo, it shows it, loads the cell's formatted text and selects all of
        ' it so typing replaces it. An out-of-range row does nothing.
        With qgPV
            Try
                Dim AcctColIndex As Integer = .Columns(COLN_AcctNumber).Index
                tmrGridAcctFocus.Enabled = False
                If _CurrentGridRow >= 0 AndAlso _CurrentGridRow <= .RowCount - 1 Then 'Do this if user did it
                    If Not .Focused Then .Focus()
                    .CurrentCell = .Rows(_CurrentGridRow).Cells(AcctColIndex)
                    .CurrentCell.Selected = True

                    Dim AcctNumberCombo As TELTANORAccountClassEditingControl = TryCast(.EditingControl, TELTANORAccountClassEditingControl)
                    If AcctNumberCombo IsNot Nothing Then

                        AcctNumberCombo.Show()
                        AcctNumberCombo.Text = .CurrentCell.FormattedValue.ToString
                        AcctNumberCombo.SelectAll()
                    End If
                End If
            Catch ex As Exception

            End Try
        End With
    End Sub

    ''' <summary>
    ''' Returns True at once for an active record when the user may not add, change or delete
    ''' accounts, so such users are never blocked here. Otherwise the cell text goes through
    ''' qacAccount and its ClipText is what gets checked. A DBNull cell leaves that value empty,
    ''' which yields "Account missing".
    ''' </summary>
    Private Function ValidateAccount(ByVal RowIndex As Integer, ByRef sMsg As String, Optional ByVal SkipTheCall As Boolean = False) As Boolean
        Dim ContextMsg As String = "frmPVInfoX.ValidateAccount[" & RowIndex.ToString & "]"
        If Mode = DATA_FORM_MODE.ActiveRecord And Not UserSecurityManager.USERSEC_PVPYMT.CanAddChangeDeleteAccount Then Return True
        Dim AccountOUT As String = ""
        Dim AccountIN As String = ""
        With qgPV
            If .GetCellValue(.Columns(COLN_AcctNumber).Index, RowIndex) IsNot DBNull.Value Then
                AccountIN = .GetCellValue(.Columns(COLN_AcctNumber).Index, RowIndex).ToString
                qacAccount.Text = AccountIN
                AccountOUT = qacAccount.ClipText
            End If
        End With

        If CoreRoutines.BlankStringValue(AccountOUT) Then
            sMsg = "Account missing"
            Return False
        End If
        ' A '?' or a space in the ClipText is treated as an incomplete or badly formed account.
        If AccountOUT.Contains("?") Or AccountOUT.Contains(" ") Then
            sMsg = "Invalid account format"
            Return False
        End If
        ' Only accounts that are too short are rejected here. With AcctclassLen 8, "1234" returns
        ' "Account length must be 8"; anything longer passes this test.
        If AccountOUT.Length < objDistrict.AcctclassLen Then
            sMsg = "Account length must be " & objDistrict.AcctclassLen.ToString
            Return False
        End If

        ' With SkipTheCall the server check is skipped, but the combo is still repopulated and the
        ' status cleared as on success.
        If Not SkipTheCall Then
            DisplayStatus("Validating Account ...")

            ' Server-side validation for the user's district and year. On failure, the message it
            ' puts in sMsg is shown in the status bar and also returned to the caller.
            If Not ValidateAccountClass(TELTANORClass.UserDiNo, TELTANORClass.UserYear, "PV", AccountOUT, sMsg, False, 0, RowIndex.ToString, Nothing, ContextMsg) Then
                DisplayStatus(sMsg)
                Return False
            End If
        End If

        ' The combo is repopulated with the raw cell text (AccountIN), not with the ClipText that
        ' was validated.
        PopulateAccountClassCombo(qacAccount, AccountIN, False)

        DisplayStatus("")

        Return True
    End Function

#End Region '=================================================================================================================================================

#Region "Methods"

    ''' <summary>
    ''' Dispatches on the control's full runtime type name, so a type whose name is not listed,
    ''' including a subclass, is not focused at all. All errors are swallowed.
    ''' </summary>
    Private Sub FocusInvalidControl()
        Try
            If Me._ControlToFocus Is Nothing Then Exit Sub
            Select Case Me._ControlToFocus.GetType.ToString
                Case "TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2"
                    FocusDate(CType(_ControlToFocus, TELTANORDateTimePicker2))
                Case "TELTANORSystem.GUI.Controls.TELTANORComboBox"
                    FocusCombo(CType(_ControlToFocus, TELTANORComboBox))
                Case "TELTANORSystem.GUI.Controls.TELTANORTextBox"
                    FocusText(CType(_ControlToFocus, TELTANORTextBox))
                Case "TELTANORSystem.GUI.Controls.TELTANORGridNET"
                    ' With a stored cell, qgPV is focused at that cell (Y passed before X),
                    ' whatever grid _ControlToFocus holds. Without one, the grid in
                    ' _ControlToFocus is focused with -1, -1.
                    If Me._GridCellToFocus.X >= 0 AndAlso Me._GridCellToFocus.Y >= 0 Then
                        FocusGrid(qgPV, Me._GridCellToFocus.Y, Me._GridCellToFocus.X, True)
                    Else
                        FocusGrid(CType(_ControlToFocus, TELTANORGridNET), -1, -1, True)
                    End If
                ' The vendor control is matched by type name, but focus goes to the form's own
                ' UcVendorDisplay1 vendor number field.
                Case "CybeLia.ucVendorDisplay"
                    'NOTE: don't post original vendor location.  Could not see it.

                    Me.UcVendorDisplay1.FocusVendorNumber()
            End Select
        Catch ex As Exception

        End Try
    End Sub

#End Region '=======================================================================================================================================

#Region "Duplicate Invoice Check"
    'TFS# 2489
    Private Function CancelSaveBecauseDuplicateInvoiceLine(ByVal row As Integer, ByRef sMsgOUT As String) As Boolean
        ' Checks one grid line's description as an invoice for the current vendor. It returns True
        ' when checkForDuplicateInvoice reports a duplicate and puts that message in sMsgOUT.
        Dim func As String = "PVPYMT"
        Dim Invoice As String = ""
        Dim ViVeFromDataBase As String = ""
        Dim InvoiceFromDatabase As String = ""
        Dim ViVeFromDataBaseForGrid As String = ""
        sMsgOUT = ""

        ' No check, and False, when the vendor number is not numeric, the row is outside the grid,
        ' or the description is missing or blank.
        If Not IsNumeric(Me.VendorNumber) Then Return False
        If row < 0 OrElse row >= qgPV.RowCount Then Return False
        If qgPV.Rows(row).Cells(qgPV.Columns(COLN_Description).Index).EditedFormattedValue Is Nothing Then Return False

        ' EditedFormattedValue is used so a description still being typed in the cell is checked,
        ' not just the committed value.
        Invoice = Trim(qgPV.Rows(row).Cells(qgPV.Columns(COLN_Description).Index).EditedFormattedValue.ToString)

        If Invoice = "" Then Return False
        If Mode = DATA_FORM_MODE.ActiveRecord Then
            If Me._originalPVRecord.HeaderRecord.Value.AphdViVe IsNot Nothing Then
                ViVeFromDataBase = Me._originalPVRecord.HeaderRecord.Value.AphdViVe
            End If
            ' Detail records are matched by position, grid row n against DetailRecords(n). Rows
            ' beyond the loaded details keep an empty baseline.
            If Me._originalPVRecord.DetailRecords IsNot Nothing AndAlso Me._originalPVRecord.DetailRecords.Length > row Then
                If Me._originalPVRecord.DetailRecords(row) IsNot Nothing Then
                    If Me._originalPVRecord.DetailRecords(row).Value.ApdtAddtlDesc IsNot Nothing Then
                        ' A detail with a sequence number above zero keeps an empty baseline. A
                        ' zero sequence number passes that detail's ApdtAddtlDesc as the ViVe
                        ' value to the duplicate check.
                        If Me._originalPVRecord.DetailRecords(row).Value.ApdtSeqNo > 0 Then
                            'this is old file
                            ViVeFromDataBaseForGrid = ""
                        Else
                            'for new records apdt number = 0
                            ViVeFromDataBaseForGrid = Me._originalPVRecord.DetailRecords(row).Value.ApdtAddtlDesc
                        End If

                    End If
                End If
            End If

        End If

        sMsgOUT = ""
        If IsNumeric(Me.VendorNumber) AndAlso Invoice <> "" AndAlso checkForDuplicateInvoice(func, Me.VendorNumber, Invoice, ViVeFromDataBaseForGrid, InvoiceFromDatabase, sMsgOUT, False) Then
            DisplayStatus("Line " & (row + 1).ToString & ": " & sMsgOUT)
            Return True
        End If

        Return False
    End Function

    'TFS# 2489
    Private Function CancelSaveBecauseDuplicateInvoice(ByVal ShowMessageBox As Boolean, Optional ByRef sMsg As String = "") As Boolean
        ' Returns True when saving should be blocked. In add mode it first checks the typed
        ' voucher number, then checks the header description as an invoice for the current vendor.
        ' Either hit is shown in the status bar.
        Dim func As String = "PVPYMT"
        Dim TypeDisp As String = "Pay Voucher"
        Dim Invoice As String = Me.qtbDescription.Text.Trim
        Dim ViVeFromDataBase As String = ""
        Dim InvoiceFromDatabase As String = ""
        sMsg = ""
        If Mode = DATA_FORM_MODE.NewAddMode Then
            ' The number is shown padded to six digits, so "45" is reported as "#000045 already
            ' exists". With autonumbering on, checkForDuplicateNum never reports a conflict.
            If Me.checkForDuplicateNum(sMsg) Then
                DisplayStatus(TypeDisp & " #" & Me.qtbPayvoucher.Text.PadLeft(6, "0"c) & " already exists")
                Return True
            Else
                'GOOD
            End If
        Else
            'THis is edit, have to ignore the vive/sequence we are editing.
            If Me._originalPVRecord IsNot Nothing Then
                ' In edit mode the original header's ViVe and invoice are passed to the check, so
                ' the stored record being edited can be told apart from a real duplicate.
                If Me._originalPVRecord.HeaderRecord.Value.AphdViVe IsNot Nothing Then
                    ViVeFromDataBase = Me._originalPVRecord.HeaderRecord.Value.AphdViVe
                End If

                If Me._originalPVRecord.HeaderRecord.Value.AphdViInv IsNot Nothing Then
                    InvoiceFromDatabase = Me._originalPVRecord.HeaderRecord.Value.AphdViInv
                End If

            End If
        End If
        sMsg = ""
        ' A non-numeric vendor or a blank description skips the invoice check and returns False
        ' without changing the status.
        If IsNumeric(Me.VendorNumber) AndAlso Invoice <> "" AndAlso checkForDuplicateInvoice(func, Me.VendorNumber, Invoice, ViVeFromDataBase, InvoiceFromDatabase, sMsg, ShowMessageBox) Then
            DisplayStatus(sMsg)
            Return True
        Else
            Return False
        End If
    End Function
    ' ======================================================================================================
    Private Function checkForDuplicateNum(ByRef sMsg As String) As Boolean
        ' ======================================================================================================
        Dim Dup As Boolean = True
        ' Autonumbered vouchers get their number later, so there is nothing to compare yet.
        If Me._AutonumberOn Then Return False
        'IF IT IS AN ADD THEN THERE IS NO VIVE OR APHD SEQ NUM YET.
        Dim vive As String = Me.qtbPayvoucher.Text.PadLeft(6, "0"c)
        ' Dup holds CheckTNXDoesNotExist's result, so the return value is inverted: True from that
        ' call (number free) returns False, and False (number found) returns True.
        Dup = CheckTNXDoesNotExist(EntryPoint._MySocketProxy, "PV", vive, sMsg, "", "")
        If Dup Then
            Return False
        Else
            Return True
        End If
    End Function

    ' ======================================================================================================
    Private Sub ConsoleWriteLine(ByVal msg As String)
        ' ======================================================================================================
        _ConsoleLineNumber = _ConsoleLineNumber + 1
        ' Each line is numbered by the running counter _ConsoleLineNumber to show event order.
        Console.WriteLine(_ConsoleLineNumber.ToString & ") " & msg)
    End Sub

#End Region

#Region "Control Events"
#Region "Batch Number"
    '===============================================================================================================================================::_TFS# 298
    'note:  well this code should not run was per cobol stuff not even in this routine ever.
    'note:  tfs# 3451 In the Revolving Batch scenario in Payable v2, when a date is changed in the Payment Due Date 
    '                 field and focus is moved from the payment due date control to the voucher number control, a popup message appears
    '                 caution need to allow the updating as well.
    Private Sub qcbBatchNumber_SelectedIndexChanged(sender As Object, e As EventArgs) Handles qcbBatchNumber.SelectedIndexChanged
        'note:  well this code should not run was per cobol stuff not even in this routine ever.
        '===============================================================================================================================================
        qdpPaymentDue.Enabled = False
        ' The payment due date is locked and removed from tab order first, on every call. Every
        ' early exit below therefore leaves it locked.
        qdpPaymentDue.Editable = False
        qdpPaymentDue.DateTextBox.TabStop = False

        If Not qcbBatchNumber.Visible Then Exit Sub
        If _mode = DATA_FORM_MODE.NothingMode Then Exit Sub
        If qcbBatchNumber.SelectedIndex < 0 Then Exit Sub
        Try
            ' The batch metadata comes from the selected item's tag. Another tag type gives
            ' Nothing and the date stays locked.
            Dim metadataIN As GlobalServerCalls.BatchMetaData = TryCast(qcbBatchNumber.ListItemTag(qcbBatchNumber.SelectedIndex), GlobalServerCalls.BatchMetaData)
            If metadataIN IsNot Nothing Then
                ' The date is unlocked only when all three hold: the form is in a data mode, the
                ' batch type is "X", and the user security flag allows a non-zero revolving batch.
                If ((Mode <> DATA_FORM_MODE.NothingMode) AndAlso (metadataIN.BatchType = "X")) And _APDCTLUserSec.Allow_a_Non_Zero_Batch_to_be_the_Revolving_Batch Then 'NOTE:  User wants to allow entry due date for ALL batches
                    qdpPaymentDue.Enabled = True
                    qdpPaymentDue.Editable = True
                    qdpPaymentDue.DateTextBox.TabStop = True
                End If
            End If

        Catch ex As Exception
        End Try


    End Sub

    ' ======================================================================================================
    Private Sub qcbBatchNumber_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles qcbBatchNumber.Validating
        ' ======================================================================================================
        If Mode = DATA_FORM_MODE.NothingMode Then Exit Sub
        ' Typed batch text is normalized before lookup. The first four characters are trimmed,
        ' only digits are kept, and the result is padded left with zeros to four. Example: "12A"
        ' becomes "12", then "0012"; "AB" becomes "0000".
        DisplayStatus("")

        Dim batch As String = Mid(qcbBatchNumber.Text, 1, 4).Trim
        If batch = "" Then Exit Sub

        'Zero-pad if possible
        Dim NewBatch As String = ""
        Dim lenb As Integer = batch.Length
        For i As Integer = 1 To lenb
            If IsNumeric(Mid(batch, i, 1)) Then NewBatch = NewBatch & Mid(batch, i, 1)
        Next

        If NewBatch.Length < 4 Then
            NewBatch = NewBatch.PadLeft(4, "0"c)
        End If
        ' After selecting the matching item, the selection handler is called directly so the
        ' payment-due rule follows the new batch.
        SelectItemByString(qcbBatchNumber, NewBatch, True, True, -1)
        qcbBatchNumber_SelectedIndexChanged(Nothing, New EventArgs)

        ' With no match the text is cleared and the normalized number is reported. Validation is
        ' not cancelled, so focus still moves on.
        If qcbBatchNumber.SelectedIndex = -1 Then
            qcbBatchNumber.Text = ""                 ' TFS# 8152
            DisplayStatus("Batch " & NewBatch & " not found")
        End If
    End Sub
#End Region
#Region "Cell Events"
    '*****************************************************COPIED FROM GROSS PAY*******************************************************************************************************************
    ' ======================================================================================================
    Private Sub qgPV_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles qgPV.CellValueChanged
        ' ======================================================================================================
        SetDirtyFlag()
        ' Every cell value change marks the form dirty. Only a use-tax flag change, outside
        ' NothingMode, also recalculates that row's use-tax amounts.
        Try
            If Me.Mode <> DATA_FORM_MODE.NothingMode AndAlso e.ColumnIndex = Me.COLI_USETAXFLAG Then
                UpdateUTAmounts(e.RowIndex)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ' ======================================================================================================
    Private Sub qgPV_CellMouseUp(sender As Object, e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles qgPV.CellMouseUp
        ' ======================================================================================================
        If e.RowIndex < 0 Then Exit Sub
        ' Acts only on the discount flag column of a grid with at least 12 columns; header clicks,
        ' where RowIndex < 0, are ignored.
        If qgPV.Columns.Count < 12 OrElse qgPV.Columns(COLN_DiscountFlag) Is Nothing OrElse e.ColumnIndex <> qgPV.Columns(COLN_DiscountFlag).Index Then Exit Sub

        ' EndEdit commits the checkbox toggle first, so the validated handler sees the new value.
        qgPV.EndEdit()
        Dim checkBoxCell As DataGridViewCheckBoxCell = CType(qgPV.Rows(e.RowIndex).Cells(e.ColumnIndex), DataGridViewCheckBoxCell)
        Dim cellArgs As New DataGridViewCellEventArgs(e.ColumnIndex, e.RowIndex)
        qgPV_CellValidated(sender, cellArgs)
    End Sub

    ' ======================================================================================================
    Private Sub qgPV_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles qgPV.KeyUp
        ' ======================================================================================================
        Try
            ' Only a plain Space press with no modifiers on the discount flag column counts;
            ' colDescriptionIndex holds that column's index. Validation is left to tmrCheckBox so
            ' it runs on a later tick, after the key has been handled.
            If qgPV.Columns.Count < 12 OrElse qgPV.Columns(COLN_DiscountFlag) Is Nothing OrElse qgPV.CurrentCell Is Nothing OrElse e.Alt OrElse e.Control OrElse e.Shift OrElse e.KeyData <> Keys.Space Then Exit Sub
            Dim colDescriptionIndex As Integer = qgPV.Columns(COLN_DiscountFlag).Index
            Dim ColIndex As Integer = qgPV.CurrentCell.ColumnIndex
            Dim RowIndex As Integer = qgPV.CurrentCell.RowIndex
            If ColIndex = colDescriptionIndex And RowIndex >= 0 Then
                qgPV.EndEdit()
                tmrCheckBox.Enabled = True
            End If
        Catch ex As Exception

        End Try
    End Sub

    ' ======================================================================================================
    Private Sub tmrCheckBox_Tick(sender As Object, e As EventArgs) Handles tmrCheckBox.Tick
        ' ======================================================================================================
        Try
            ' Disables itself first so each Space press validates once. The current cell is
            ' checked again because it may have moved since the key press.
            tmrCheckBox.Enabled = False
            If qgPV.Columns.Count < 12 OrElse qgPV.Columns(COLN_DiscountFlag) Is Nothing OrElse qgPV.CurrentCell Is Nothing Then Exit Sub
            Dim colDescriptionIndex As Integer = qgPV.Columns(COLN_DiscountFlag).Index
            Dim ColIndex As Integer = qgPV.CurrentCell.ColumnIndex
            Dim RowIndex As Integer = qgPV.CurrentCell.RowIndex
            If ColIndex = colDescriptionIndex And RowIndex >= 0 Then
                qgPV.EndEdit()
                Dim checkBoxCell As DataGridViewCheckBoxCell = CType(qgPV.Rows(RowIndex).Cells(ColIndex), DataGridViewCheckBoxCell)
                Dim cellArgs As New DataGridViewCellEventArgs(ColIndex, RowIndex)
                qgPV_CellValidated(sender, cellArgs)
            End If
        Catch ex As Exception

        End Try
    End Sub

#End Region '===================================================================================================================================================
    ' ======================================================================================================
    Private Sub tsbStopVendorLookup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbStopVendorLookup.Click
        ' ======================================================================================================

        tsbStopVendorLookup.Visible = False
        ' Hides the stop button right away and asks the vendor control to stop its lookup; the
        ' finished event hides the button as well.
        UcVendorDisplay1.StopVendorLookup()

    End Sub
#End Region '=================================================================================================================================================

#Region "frmPVInfo Control Events"

    '************************************************************************************************************************************************************************************************
    'NOTE:  Validating events must never be called to fire or go into an endless loop.  So therefore here is the deal:  Every control has its
    '       own validating sub.  These validating subs are the only ones that ever test to see if a value is valid or not.  So anytime you
    '       need to validate a control do this: Me.SelectNextControl -> Highlight that control; the control is then validated whereby firing the Validating event.
    '       This event of course then calls setupformvalidated.
    'manually if you have to validate a control put it somewhere on the form and call it.  (the Shared sub CancelSaveBecauseDuplicateInvoice(qtbPayvoucherOrDescription, True) calls the
    '            SetupFormValidated sub.

    '===============================================================================================================================================================
#Region "Vendor Display Events"
    ''' <summary>
    ''' Marks the form dirty and clears the duplicate warning colors only after the form is shown
    ''' and in a data mode. The current vendor is redisplayed in every case.
    ''' </summary>
    Private Sub UcVendorDisplay1__VendorNumberCleared() Handles UcVendorDisplay1._VendorNumberCleared
        '===============================================================================================================================================================
        If _loadFormDone AndAlso Mode <> DATA_FORM_MODE.NothingMode Then 'When form is done loading and if in edit mode
            SetDirtyFlag()                  'look for any changes except these four invoice fields
            ClearDuplicateInvoiceWarningColors()
        End If
        DisplayCurrentVendor()
    End Sub
    ' ======================================================================================================
    Private Sub UcVendorDisplay1__Message(ByVal Msg As String) Handles UcVendorDisplay1._Message
        ' ======================================================================================================
        If Msg <> "" OrElse UcVendorDisplay1.ShowWarningColor = False Then DisplayStatus(Msg)
    End Sub

    ' ======================================================================================================
    Private Sub UcVendorDisplay1__VendorAddressChanged(VendorAddress As String) Handles UcVendorDisplay1._VendorAddressChanged
        ' ======================================================================================================
        If _loadFormDone AndAlso Mode <> DATA_FORM_MODE.NothingMode Then SetDirtyFlag()
    End Sub

    ' ======================================================================================================
    Private Sub UcVendorDisplay1__VendorLookupFinished() Handles UcVendorDisplay1._VendorLookupFinished
        ' ======================================================================================================
        tsbStopVendorLookup.Visible = False
        ' Lookup end hides the stop button and clears the status line.
        DisplayStatus("")
    End Sub

    ' ======================================================================================================
    Private Sub UcVendorDisplay1__VendorLookupStarted() Handles UcVendorDisplay1._VendorLookupStarted
        ' ======================================================================================================
        tsbStopVendorLookup.Visible = True
        ' Lookup start shows the stop button so the user can cancel a long lookup.
        DisplayStatus("Looking up Vendor ...")

    End Sub

    ' ======================================================================================================
    Private Sub UcVendorDisplay1__VendorNumberChanged(ByVal VendorNumber As String, vendorType As String) Handles UcVendorDisplay1._VendorNumberChanged
        ' ======================================================================================================
        If _loadFormDone AndAlso Mode <> DATA_FORM_MODE.NothingMode Then 'When form is done loading and if in edit mode
            ' The vendor is part of the duplicate key, so a vendor change reruns the header check
            ' and every grid line check. It only runs once the form is shown and in a data mode.
            SetDirtyFlag()
            If IsNumeric(Me.VendorNumber) AndAlso Trim(Me.qtbDescription.Text) <> "" Then
                If Mode <> DATA_FORM_MODE.NothingMode Then
                    'Did vendor info not pass Duplicate invoice screen ex pay vouch 00045003  Invoice Any vendor.  If no then
                    Dim showmsgbox As Boolean = False
                    Dim sMsg As String = ""

                    ' A header duplicate turns the description gold and sets the vendor warning.
                    ' Otherwise both are reset, though a flagged line below can set the vendor
                    ' warning again.
                    If CancelSaveBecauseDuplicateInvoice(showmsgbox, sMsg) Then
                        UcVendorDisplay1.ShowWarningColor = True

                        Me.qtbDescription.BackColor = Color.Gold
                    Else

                        UcVendorDisplay1.ShowWarningColor = False

                        Me.qtbDescription.BackColor = Color.White

                    End If

                    Dim sMsgLine As String = ""
                    ' Each line's description cell turns gold when flagged and goes back to
                    ' Color.Empty otherwise. If several lines are flagged, the status shows the
                    ' last one's message.
                    For ix As Integer = 0 To Me.qgPV.RowCount - 1 'TFS# 12159
                        Dim ans As Boolean = CancelSaveBecauseDuplicateInvoiceLine(ix, sMsgLine)
                        Dim StyleOut As DataGridViewCellStyle = qgPV.Rows(ix).Cells(COLN_Description).Style
                        If ans Then
                            StyleOut.BackColor = Color.Gold
                            UcVendorDisplay1.ShowWarningColor = True
                            DisplayStatus(sMsgLine)

                        Else
                            StyleOut.BackColor = Color.Empty
                        End If
                        ' The style is read, changed and assigned back to the cell so the new back
                        ' color shows.
                        qgPV.Rows(ix).Cells(COLN_Description).Style = StyleOut
                    Next

                End If
            Else
                ' Without a numeric vendor or a description, only the header highlights are reset;
                ' grid line colors stay as they were.
                If Mode <> DATA_FORM_MODE.NothingMode Then   'Used to be:  Mode <> DATABASE_MODE
                    'This code turns off the highlights if vendor number is removed.
                    UcVendorDisplay1.ShowWarningColor = False
                    Me.qtbDescription.BackColor = Color.White

                End If
            End If
        End If
        DisplayCurrentVendor()
    End Sub

#End Region '=================================================================================================================================================

#Region "Payvoucher Description Events"
    ' ======================================================================================================
    Private Sub qtbDescription_TextChanged(sender As Object, e As EventArgs) Handles qtbDescription.TextChanged
        ' ======================================================================================================
        If (Me.Mode = DATA_FORM_MODE.NewAddMode AndAlso Me.qtbDescription.Text <> "") OrElse Me.Mode = DATA_FORM_MODE.ActiveRecord Then
            Me.SetDirtyFlag()
        End If

    End Sub


    ' ======================================================================================================
    Private Sub qtbDescription_Validating(sender As Object, e As CancelEventArgs) Handles qtbDescription.Validating
        ' ======================================================================================================

        If Trim(Me.qtbDescription.Text) <> "" Then
            ' A non-blank description is passed to ChangeReuseValues with the InvoiceDescription
            ' choice.
            ChangeReuseValues(ReuseChoices.InvoiceDescription)

        End If


        'Whether in edit mode or add mode need to test for duplicates
        If IsNumeric(Me.VendorNumber) AndAlso Trim(Me.qtbDescription.Text) <> "" Then
            If Mode <> DATA_FORM_MODE.NothingMode Then
                'Did vendor info not pass Duplicate invoice screen ex pay vouch 00045003  Invoice Any vendor.  If no then
                Dim showmsgbox As Boolean = False
                Dim sMsg As String = ""
                ' Same header check and coloring as on vendor change, but grid lines are not
                ' rechecked here. No message box is shown, and validation is never cancelled.
                If CancelSaveBecauseDuplicateInvoice(showmsgbox, sMsg) Then
                    UcVendorDisplay1.ShowWarningColor = True
                    Me.qtbDescription.BackColor = Color.Gold
                Else

                    UcVendorDisplay1.ShowWarningColor = False

                    Me.qtbDescription.BackColor = Color.White

                End If

            End If
        Else
            ' A non-numeric vendor or a blank description removes the header warning highlights.
            If Mode <> DATA_FORM_MODE.NothingMode Then   'Used to be:  Mode <> DATABASE_MODE
                'This code turns off the highlights if vendor number is removed.
                UcVendorDisplay1.ShowWarningColor = False

                Me.qtbDescription.BackColor = Color.White

            End If
        End If

    End Sub

#End Region '======================================================================================================================================================

#End Region

End Class
