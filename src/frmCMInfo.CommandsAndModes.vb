' Routes toolbar and menu command strings through cmdCentral, which moves through the credit memo
' rows, switches the form mode, or hands off to save, delete, add, print and close routines.
' cmdPaymentInformation sets which controls can be edited for a DATA_FORM_MODE, driven by the
' _CMPYMTUserSec flags and the autonumber setting. EnableChange and EnableDelete then enable or
' disable the Change and Delete buttons. They read the fiscal year, security flags, cells of the
' results grid on EntryPoint._mainForm, and the cached _BatchData. cmdInspect reruns
' cmdPaymentInformation and then reloads the header fields and detail account numbers from
' _CMData. _FormIsClosing is shared: cmdCentral sets it before closing, and cmdPaymentInformation
' checks it.
#Region "Imports"

Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.GUI
Imports TELTANORSystem.GUI.Controls

#End Region

Partial Public Class frmCMInfo
    Inherits System.Windows.Forms.Form
#Region "Methods"
    ''' <summary>
    ''' True while cmdCentral runs a command.
    ''' </summary>
    Private _inCmdCentral As Boolean

    ''' <summary>
    ''' Each command string handles one button or menu action; an unknown string matches no case and
    ''' does nothing. The four navigation cases move the results cursor, return to Inspect mode and
    ''' then recompute the Delete button for the newly current row.
    ''' </summary>
    Private Sub cmdCentral(ByVal strCommand As String)
        ' The _inCmdCentral flag blocks re-entry while a command runs, for example when a mode change raises
        ' events that call back here. Exit Select still reaches the reset below, so the flag is
        ' released on every branch.
        If _inCmdCentral Then Exit Sub
        _inCmdCentral = True
        Select Case strCommand
            Case "First"
                Cursor = Cursors.WaitCursor
                ' The re-read of Mode on the next line confirms the mode setter actually ended in
                ' InspectMode before EnableDelete runs.
                MoveCursor("First")
                Mode = TELTANOREnumerations.DATA_FORM_MODE.InspectMode : If Mode <> TELTANOREnumerations.DATA_FORM_MODE.InspectMode Then Exit Select
                EnableDelete()
                Cursor = Cursors.Default
            Case "Previous"
                Cursor = Cursors.WaitCursor
                ' The cursor keyword here is "Prev", while the command string is "Previous".
                MoveCursor("Prev")
                Mode = TELTANOREnumerations.DATA_FORM_MODE.InspectMode : If Mode <> TELTANOREnumerations.DATA_FORM_MODE.InspectMode Then Exit Select
                EnableDelete()
                Cursor = Cursors.Default
            Case "Next"
                Cursor = Cursors.WaitCursor
                MoveCursor("Next")
                Mode = TELTANOREnumerations.DATA_FORM_MODE.InspectMode : If Mode <> TELTANOREnumerations.DATA_FORM_MODE.InspectMode Then Exit Select
                EnableDelete()
                Cursor = Cursors.Default
            Case "Last"
                Cursor = Cursors.WaitCursor
                MoveCursor("Last")
                Mode = TELTANOREnumerations.DATA_FORM_MODE.InspectMode : If Mode <> TELTANOREnumerations.DATA_FORM_MODE.InspectMode Then Exit Select
                EnableDelete()
                Cursor = Cursors.Default
            ' booCancel is set before the Mode assignment, so any code reached from the Mode
            ' setter already sees it as True.
            Case "Inspect" : booCancel = True : Mode = TELTANOREnumerations.DATA_FORM_MODE.InspectMode
            Case "Change" : Mode = TELTANOREnumerations.DATA_FORM_MODE.ChangeMode
            Case "SaveandReturn" : cmdSaveCMInfo("Return")
            Case "SaveandStay" : cmdSaveCMInfo("Stay")
            Case "Delete" : cmdDelete()
            Case "Add" : cmdAdd()
            Case "Add From"
                ' "Add From" is gated here by CanAdd, whereas "Add" calls cmdAdd with no check at
                ' this level.
                If Not CanAdd Then Exit Select
                cmdAddFrom(False)
            ' _FormIsClosing is raised before Close so cmdPaymentInformation returns at once if it
            ' is reached while the form shuts down.
            Case "Cancel" : _FormIsClosing = True : Me.Close()
            Case "PrintScreen" : PrintForm(Me)
            Case "GridOutput" : qgCM.OutputGrid()
            Case "Instaprint" : cmdInstaprint()
        End Select
        _inCmdCentral = False
    End Sub
    ''' <summary>
    ''' Three flags drive the control loop below. edit covers header controls, booAllowDetailChanges
    ''' the invoice number, and localEdit qtbLocalUse. Entry mode sets all three True. Change mode
    ''' sets edit from change_CM and leaves the other two False. Any other mode sets all three
    ''' False.
    ''' </summary>
    Private Sub cmdPaymentInformation(ByVal FormMode As TELTANOREnumerations.DATA_FORM_MODE)
        If _FormIsClosing Then Exit Sub
        Dim collCtrls As ArrayList = getAllControlsOnForm(Me)
        Dim edit As Boolean
        Dim booAllowDetailChanges As Boolean
        Dim localEdit As Boolean
        SetFY()
        If FormMode = TELTANOREnumerations.DATA_FORM_MODE.EntryMode Then
            Me.tsbAdd.Enabled = False : Me.tsmAdd.Enabled = False
            Me.tsbAddFrom.Enabled = False : Me.tsmAddFrom.Enabled = False
            ' The autonumber setting is queried only in Entry mode; in the other modes
            ' _AutonumberOn keeps whatever value it last had.
            _AutonumberOn = GlobalServerCalls.IsAutonumberOn(TELTANORClass.UserDiNo, TELTANORClass.UserYear, "CM", "CRMEMO")
            DisplayMode(TELTANOREnumerations.DATA_FORM_MODE.EntryMode, "")
            edit = True
            booAllowDetailChanges = True
            localEdit = True
            qgCM.Editable = True : qgCM.Enabled = True
            ToolTip1.SetToolTip(qgCM, "")
            If _PrefReuseBatch = True Then
                SelectItemByString(qcbBatchNumber, ReuseBatch, True, True, -1)
            Else
                qcbBatchNumber.SelectedIndex = -1
            End If
            ' The batch handler is called directly with a Nothing sender, so state that depends on
            ' the batch is refreshed as if the user had picked the reused batch or cleared it.
            qcbBatchNumber_SelectedIndexChanged(Nothing, New EventArgs())
            If _PrefReuseInvoiceDescription = True Then
                qtbDescription.Text = ReuseInvoice
            Else
                qtbDescription.Clear()
            End If
            If _PrefReuseInvoiceDate = True Then
                qdpInvoiceDate.Value = ReuseInvoiceDate
            Else
                UpdateSoftwareDate(qdpInvoiceDate, __GlobalSoftwareDate)
            End If
        ElseIf FormMode = TELTANOREnumerations.DATA_FORM_MODE.ChangeMode Then
            DisplayMode(TELTANOREnumerations.DATA_FORM_MODE.ChangeMode, "")
            Me.tsbAdd.Enabled = False : Me.tsmAdd.Enabled = False
            Me.tsbAddFrom.Enabled = False : Me.tsmAddFrom.Enabled = False
            booAllowDetailChanges = False
            ' Only the exact value "Y" lets the detail grid be edited; any other value, blank
            ' included, locks the grid and explains why in its tooltip.
            If _CMPYMTUserSec.change_detail_linesCM = "Y" Then
                qgCM.Editable = True : qgCM.Enabled = True
                qgCM.AllowUserToDeleteRows = True
                ToolTip1.SetToolTip(qgCM, "")
            Else
                tsbDeleteRow.Enabled = False : qgCM.Editable = False : qgCM.Enabled = False
                ToolTip1.SetToolTip(qgCM, "Usersec does not allow changes to payment lines")
            End If
            If _CMPYMTUserSec.change_CM = "Y" Then
                edit = True
            Else
                edit = False
            End If
        Else
            ' DisplayMode runs here only when _SSManager exists; the check after this If calls
            ' DisplayMode again in every mode.
            If Not _SSManager Is Nothing Then
                DisplayMode(TELTANOREnumerations.DATA_FORM_MODE.InspectMode, "")
            End If
            If HPYesNoToBoolean(_CMPYMTUserSec.add_CM, True) Then
                Me.tsbAdd.Enabled = True : Me.tsmAdd.Enabled = True
                Me.tsbAddFrom.Enabled = True : Me.tsmAddFrom.Enabled = True
            End If

            Me.tsbSaveandStay.Enabled = False : Me.tsbSaveandReturn.Enabled = False : Me.tsbInspect.Enabled = False
            Me.tsbFirst.Enabled = True : Me.tsbNext.Enabled = True
            Me.tsbPrevious.Enabled = True : Me.tsbLast.Enabled = True
            FirstRecordMenuItem.Enabled = tsbFirst.Enabled : NextRecordMenuItem.Enabled = tsbNext.Enabled
            PreviousRecordMenuItem.Enabled = tsbPrevious.Enabled : LastRecordMenuItem.Enabled = tsbLast.Enabled
            edit = False : booAllowDetailChanges = False
            qgCM.Editable = edit : qgCM.Enabled = edit
        End If
        ' The override suffix depends on the current Mode property, not on the FormMode argument,
        ' and is never shown in Inspect mode.
        If _IsOverrideMode AndAlso Mode() <> TELTANOREnumerations.DATA_FORM_MODE.InspectMode Then
            DisplayMode(Mode, " - Override Mode")
        Else
            DisplayMode(Mode, "")
        End If

        For Each ctl As Control In collCtrls
            ' Controls inside UcVendorDisplay1 are left alone. If reading Parent throws, the error
            ' is swallowed and the control is still processed below.
            Try
                If Not ctl.Parent Is Nothing Then
                    If ctl.Parent Is UcVendorDisplay1 Then Continue For
                End If
            Catch ex As Exception

            End Try

            ' The type tests use exact GetType equality, so a control of a derived type matches
            ' none of the branches and is left unchanged.
            If ctl.GetType Is GetType(TELTANORTextBox) Then
                If DirectCast(ctl, TELTANORTextBox).Name = "qtbVendorName" Then
                    DirectCast(ctl, TELTANORTextBox).Editable = False
                ElseIf DirectCast(ctl, TELTANORTextBox).Name = "qtbRemitName" Then
                    DirectCast(ctl, TELTANORTextBox).Editable = False
                ElseIf DirectCast(ctl, TELTANORTextBox).Name = "qtbBatchNumber" Then
                    DirectCast(ctl, TELTANORTextBox).Editable = False
                ElseIf DirectCast(ctl, TELTANORTextBox).Name = "qtbDiscount" Then
                    DirectCast(ctl, TELTANORTextBox).Editable = False
                ElseIf DirectCast(ctl, TELTANORTextBox).Name = "qtbInvoiceNo" Then
                    ' Example: in Entry mode with autonumber on, True And Not True gives False.
                    ' The box is then not editable, drops out of the tab order and shows "*AUTO*".
                    DirectCast(ctl, TELTANORTextBox).Editable = booAllowDetailChanges And Not _AutonumberOn
                    DirectCast(ctl, TELTANORTextBox).TabStop = DirectCast(ctl, TELTANORTextBox).Editable
                    If _AutonumberOn Then
                        qtbInvoiceNo.Text = "*AUTO*"
                    End If
                ElseIf DirectCast(ctl, TELTANORTextBox).Name = "qtbLocalUse" Then
                    DirectCast(ctl, TELTANORTextBox).Editable = localEdit
                Else
                    DirectCast(ctl, TELTANORTextBox).Editable = edit
                End If
                ctl.Enabled = True
            ElseIf ctl.GetType Is GetType(TELTANORDateTimePicker2) Then
                ' The payment due picker is always locked first. It is unlocked only when the
                ' first four characters of the batch text are numeric (for example "1234…") and
                ' IsXBatch accepts that batch.
                If DirectCast(ctl, TELTANORDateTimePicker2).Name = "qdpPaymentDue" Then
                    ctl.Enabled = False
                    DirectCast(ctl, TELTANORDateTimePicker2).Editable = False
                    If IsNumeric(Mid(qcbBatchNumber.Text(), 1, 4)) Then
                        Dim batchTypeStr As String = ""
                        If IsXBatch(qcbBatchNumber, batchTypeStr) Then
                            ctl.Enabled = True
                            DirectCast(ctl, TELTANORDateTimePicker2).Editable = True
                        End If
                    End If
                Else
                    DirectCast(ctl, TELTANORDateTimePicker2).Editable = edit
                    ctl.Enabled = True
                End If
            ElseIf ctl.GetType Is GetType(TELTANORComboBox) Then
                ' qcbWarrantNo is deliberately left with its current Editable and Enabled state.
                If DirectCast(ctl, TELTANORComboBox).Name = "qcbWarrantNo" Then
                Else
                    DirectCast(ctl, TELTANORComboBox).Editable = edit
                    ctl.Enabled = True
                End If
            ElseIf ctl.GetType Is GetType(TELTANORCheckBox) Then
                DirectCast(ctl, TELTANORCheckBox).Editable = edit
                ctl.Enabled = True
            ElseIf ctl.GetType Is GetType(TELTANORCommandButton) Then
                ' Command buttons are enabled, not made read-only, so in Inspect mode they cannot
                ' be clicked at all.
                ctl.Enabled = edit
            End If
        Next
        ' EnableChange runs after the loop, so the Change button reflects the fiscal year and
        ' security checks rather than the per-mode settings above.
        EnableChange()
        ' qcbBatchNumber.Editable was just set from edit in the loop. An editable form shows the
        ' combo, while a read-only one shows the plain text box in its place.
        If qcbBatchNumber.Editable Then
            qcbBatchNumber.Visible = True
            qtbBatchNumber.Visible = False
        Else
            qcbBatchNumber.Visible = False
            qtbBatchNumber.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' The checks run in order and the first one that fails wins: the fiscal year must equal the
    ''' user's year, change_CM must not be "N", the results list must allow updates, and finally
    ''' IsChangeModeAllowed decides. The menu item always mirrors the toolbar button.
    ''' </summary>
    Private Sub EnableChange()
        If EntryPoint._mainForm.ucCreditMemosResults.GetCurrentFY(False) = TELTANORClass.UserYear Then
            If _CMPYMTUserSec.change_CM = "N" Then
                Me.tsbChange.Enabled = False : ChangeMenuItem.Enabled = tsbChange.Enabled
                Me.tsbChange.ToolTipText = "You do not have permission to change a Credit Memo"
            ElseIf Not EntryPoint._mainForm.ucCreditMemosResults.openUpdate Then
                Me.tsbChange.Enabled = False : ChangeMenuItem.Enabled = tsbChange.Enabled
                Me.tsbChange.ToolTipText = "Cannot change because " & EntryPoint._mainForm.ucCreditMemosResults.OpenUpdateReason
            Else
                Me.tsbChange.Enabled = IsChangeModeAllowed() : ChangeMenuItem.Enabled = tsbChange.Enabled
            End If
        Else
            Me.tsbChange.Enabled = False
            ChangeMenuItem.Enabled = tsbChange.Enabled
            Me.tsbChange.ToolTipText = "Cannot change this Pay Voucher because it is not in " & GetFullYear(TELTANORClass.UserYear)
        End If
    End Sub
    ''' <summary>
    ''' Reads the current row of the results grid, using -1 when the grid is empty, then takes
    ''' values by fixed column index. Column 5 holds the batch number, 8 the paid value and 12 the
    ''' hold flag.
    ''' </summary>
    Private Sub EnableDelete()
        Try
            Dim lngCurRow As Integer = -1
            If EntryPoint._mainForm.ucCreditMemosResults.qgResults.RowCount > 0 Then
                lngCurRow = EntryPoint._mainForm.ucCreditMemosResults.qgResults.GetCurrentRow
            End If
            Dim cmBatchNo As String = EntryPoint._mainForm.ucCreditMemosResults.qgResults.GetCellValue(5, lngCurRow).ToString
            If Not CoreRoutines.BlankStringValue(cmBatchNo.Trim) Then
                ' Batch details are reloaded only when the row's batch differs from the one cached
                ' in _BatchData, so moving between rows of the same batch reuses the cached data.
                If _BatchData._batchNo <> cmBatchNo Then
                    GetBatchInfo(cmBatchNo)
                End If
            End If
            Console.WriteLine("CMDeleteButton: row " & lngCurRow.ToString & " column count " & EntryPoint._mainForm.ucCreditMemosResults.qgResults.Columns.Count.ToString)

            Dim try2delete As Boolean = True
            Dim reason As String = ""
            Dim lngSearchDataIDX As Integer = EntryPoint._mainForm.ucCreditMemosResults.GetSearchDataIndex(EntryPoint._mainForm.ucCreditMemosResults.qgResults.GetCellValue(1, lngCurRow))

            ' The conditions are tested in order and only the first match sets the reason that
            ' ends up in the tooltip.
            If EntryPoint._mainForm.ucCreditMemosResults.GetCurrentFY(False) <> TELTANORClass.UserYear Then
                try2delete = False
                reason = "Cannot delete this Pay Voucher because it is not in " & GetFullYear(TELTANORClass.UserYear)
            ElseIf _CMPYMTUserSec.delete_CM = "N" Then
                try2delete = False
                reason = "CRMEMO UserSec does not allow delete"
            ElseIf EntryPoint._mainForm.ucCreditMemosResults.qgResults.GetCellValue(8, lngCurRow) IsNot DBNull.Value Then
                try2delete = False
                reason = "Credit Memo has been paid"
            ElseIf EntryPoint._mainForm.ucCreditMemosResults.qgResults.GetCellValue(12, lngCurRow) = "Y" Then
                try2delete = False
                reason = "Credit Memo is on hold"
            ElseIf _BatchData.booEnvironmentSet = True And _BatchData._SearchData Is Nothing Then
                try2delete = False
            ElseIf _BatchData._SearchData IsNot Nothing AndAlso _BatchData._batchStatus = BatchInfo.BatchStatus.CLOSED Then
                try2delete = False
                reason = "Batch is closed"
            ElseIf Not CoreRoutines.BlankStringValue(cmBatchNo.Trim) AndAlso CInt(cmBatchNo) > 8999 AndAlso _BCUPDTUserSec.super_user_flag <> "Y" Then
                try2delete = False
                reason = "Cannot delete transactions using a batch in the 9000 range unless you are a 'SuperUser'"
            ElseIf Not CoreRoutines.BlankStringValue(cmBatchNo.Trim) Then
                ' When the district batch type is blank or "S", the row's batch type (if set) must
                ' also be "S" in either case. When the batch environment is set, the batch must
                ' also be open ("O"). If both checks fail, the later "not open" reason overwrites
                ' the first.
                If CoreRoutines.BlankStringValue(_BatchData._distBatchType) Or _BatchData._distBatchType = "S" Or _BatchData._distBatchType = "s" Then
                    'District 
                    If Not CoreRoutines.BlankStringValue(_BatchData._batchType) Then
                        If _BatchData._batchType <> "S" And _BatchData._batchType <> "s" Then
                            try2delete = False
                            reason = "Batch type '" & _BatchData._batchType & "' does not match district batch type '" & _BatchData._distBatchType & "'"
                        End If
                    End If

                    If _BatchData.booEnvironmentSet Then
                        If _BatchData._batchOpen <> "O" Then
                            try2delete = False
                            reason = "Batch is not open"
                        End If
                    End If

                End If

            End If
            If try2delete = False Then
                tsbDelete.Enabled = False
                tsbDelete.ToolTipText = reason
            Else
                ' Even after every check above passes, IsDeleteModeAllowed has the last word.
                If Not IsDeleteModeAllowed() Then
                    tsbDelete.Enabled = False
                    reason = tsbDelete.ToolTipText
                End If
            End If
            DeleteRecordMenuItem.Enabled = tsbDelete.Enabled
        Catch ex As Exception
            Console.WriteLine("CMDeleteButton error: " & ex.Message)
            tsbDelete.Enabled = False
            DeleteRecordMenuItem.Enabled = tsbDelete.Enabled
        End Try
    End Sub

    ''' <summary>
    ''' First applies the normal settings for the current _mode, then forces the read-only state:
    ''' payment due locked and out of the tab order, saving off, and navigation on, with each menu
    ''' item matching its button.
    ''' </summary>
    Private Sub cmdInspect()
        cmdPaymentInformation(_mode)
        qdpPaymentDue.Enabled = False : qdpPaymentDue.Editable = False : qdpPaymentDue.DateTextBox.TabStop = False
        tsbInspect.Enabled = False : EnableChange() : tsbSaveandReturn.Enabled = False : tsbSaveandStay.Enabled = False
        tsbFirst.Enabled = True : tsbNext.Enabled = True : tsbPrevious.Enabled = True : tsbLast.Enabled = True
        InspectMenuItem.Enabled = tsbInspect.Enabled : ChangeMenuItem.Enabled = tsbChange.Enabled
        FirstRecordMenuItem.Enabled = tsbFirst.Enabled : NextRecordMenuItem.Enabled = tsbNext.Enabled
        PreviousRecordMenuItem.Enabled = tsbPrevious.Enabled : LastRecordMenuItem.Enabled = tsbLast.Enabled
        ' The account lookup column is hidden only if the grid has one.
        If qgCM.Columns("colAcctLookup") IsNot Nothing Then qgCM.Columns("colAcctLookup").Visible = False
        tsbDeleteRow.Enabled = False
        ' A zero date in the header clears the picker rather than showing a placeholder date.
        If Not isZeroDate(_CMData._PVHeaderData.PVHeader.AphdInvDate) Then
            qdpInvoiceDate.Value = _CMData._PVHeaderData.PVHeader.AphdInvDate
        Else
            qdpInvoiceDate.ClearDate()
        End If
        If Not isZeroDate(_CMData._PVHeaderData.PVHeader.AphdPaymentDueDate) Then
            qdpPaymentDue.Value = _CMData._PVHeaderData.PVHeader.AphdPaymentDueDate
        Else
            qdpPaymentDue.ClearDate()
        End If
        qtbDescription.Text = _CMData._PVHeaderData.PVHeader.AphdViInv

        ' The vendor comes from the header first, but the saved vendor number and address below
        ' replace it whenever they are set.
        VendorNumber = _CMData._PVHeaderData.PVHeader.AphdViVe
        VendorAddress = _CMData._PVHeaderData.PVHeader.AphdVeAddrNo
        UcVendorDisplay1.Editable = False

        Try
            ' The original batch index is restored only when it is above 0, so index 0 is never
            ' reapplied. Any selection error is ignored.
            If lngOrigBatchIdx > 0 Then
                qcbBatchNumber.SelectedIndex = lngOrigBatchIdx
            End If
        Catch ex As Exception

        End Try
        If _SaveVendorNumber IsNot Nothing Then
            VendorNumber = _SaveVendorNumber
        End If
        If _SaveVendorAddr IsNot Nothing Then
            VendorAddress = _SaveVendorAddr
        End If
        ' EndEdit commits any cell still being edited before the rows are rewritten or removed.
        qgCM.EndEdit()
        If _CMData._PVDetailData IsNot Nothing Then
            ' RowCount - 2 is taken as the last data row, with the final grid row left out.
            ' Example: RowCount 6 and three details (UBound 2): 4 > 2, so the loop runs from l = 4
            ' down to 0, removing rows 4 and 3 and reformatting rows 2 to 0. Walking backwards
            ' keeps the row indexes still to be visited from shifting.
            If qgCM.RowCount - 2 > UBound(_CMData._PVDetailData) Then
                For l As Integer = qgCM.RowCount - 2 To 0 Step -1
                    If l <= UBound(_CMData._PVDetailData) Then
                        qgCM.Rows(l).Cells("colAcctNumber").Value = qacAccount.FormatAcct(_CMData._PVDetailData(l).PVDetail.ApdtAcctclass)
                    Else
                        qgCM.RemoveRow(l)

                    End If

                Next
            Else
                ' Otherwise, each detail that has a matching grid row gets its formatted account
                ' number, and details beyond the grid's rows are skipped.
                For l As Integer = 0 To UBound(_CMData._PVDetailData)
                    If qgCM.Rows.Count > l Then
                        qgCM.Rows(l).Cells("colAcctNumber").Value = qacAccount.FormatAcct(_CMData._PVDetailData(l).PVDetail.ApdtAcctclass)
                    End If
                Next
            End If
        End If
        ' Clearing _isDirty last means the values written above are not treated as user changes.
        _isDirty = False
    End Sub

#End Region


End Class
