' Handles the edit grid's server funds replies and its in-cell edits. A funds-availability reply
' writes status, balance and overdrawn amount into the current grid row, colors the edited cell
' and enables or blocks the save buttons. The grid's editing-control hooks attach combo and
' account-class handlers, so a pseudo code typed into an account cell is resolved through the
' server and written back as a formatted account number. The batch drop-down drives whether the
' grid and the payment-due date can be edited. The toolbar enable handler keeps the menu items in
' step with the buttons.
Option Strict Off
Option Explicit On

Imports TELTANORSystem.ConstantsAndStructures
Imports System.Collections.Generic

Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORNetBase

Partial Public Class frmCMInfo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles a socket receive notification and acts only on command "32"; it detaches itself
    ''' first, so later notifications don't reach it until it is attached again. _IsProcessing stays
    ''' True while the reply is applied. Only status "03" updates the grid; any other status just
    ''' clears the flag. All values go into the row returned by qgCM.GetCurrentRow, so that row must
    ''' still be the one the funds check was sent for.
    ''' </summary>
    Protected Friend Sub ProcessFundsAvailability(ByVal sender As Object, ByRef MH As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy.ServerRequestStatus)
        Dim strOverdrawn As String = String.Empty
        Dim strRemainBal As String = String.Empty
        If MH.strCmd = "32" Then
            RemoveHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf ProcessFundsAvailability
            _IsProcessing = True
            If MH.strStatus = "03" Then
                'ok, successful
                strRemainBal = Mid(strInfo, 87, 13) & "." & Mid(strInfo, 100, 2)
                strRemainBal = FormatCurrency(strRemainBal, 2) 'format remaining balance
                ' The overdrawn amount uses the same 13+2 layout at positions 71 and 84. The
                ' two-character fund status comes from position 68.
                strOverdrawn = Mid(strInfo, 71, 13) & "." & Mid(strInfo, 84, 2)
                strOverdrawn = FormatCurrency(strOverdrawn, 2)  'format overdrawn amt
                strFundStatus = Mid(strInfo, 68, 2)
                strFundErrorMsg = ""

                'ENABLE SAVE OPTIONS
                tsbSaveandReturn.Enabled = SystemSecurityManager.IsApplicationWritable()
                tsbSaveandStay.Enabled = SystemSecurityManager.IsApplicationWritable()

                ' The raw status code is kept in the hidden column on every reply, whatever the
                ' case below does.
                qgCM.Rows(qgCM.GetCurrentRow).Cells("colFundStatus").Value = strFundStatus

                Select Case strFundStatus
                    Case "OK"
                        qgCM.Rows(qgCM.GetCurrentRow).Cells("colOverdrawnAmt").Value = ""
                        qgCM.Rows(qgCM.GetCurrentRow).Cells("colRemainBal").Value = strRemainBal
                        DisplayStatus("Your remaining balance is " & qgCM.Rows(qgCM.GetCurrentRow).Cells("colRemainBal").Value)

                        ' Restores the normal stripe color on the edited cell: even row indexes
                        ' use the default back color and odd ones the alternating color. The
                        ' overdrawn cell then copies the same color, which clears any earlier
                        ' warning color.
                        If qgCM.GetCurrentRow Mod 2 = 0 Then
                            qgCM.Rows(qgCM.GetCurrentRow).Cells(qgCM.GetCurrentColumn).Style.BackColor = qgCM.DefaultCellStyle.BackColor 'recolor cells
                        Else
                            qgCM.Rows(qgCM.GetCurrentRow).Cells(qgCM.GetCurrentColumn).Style.BackColor = qgCM.AlternatingRowsDefaultCellStyle.BackColor 'recolor cells
                        End If
                        qgCM.Rows(qgCM.GetCurrentRow).Cells("colOverdrawnAmt").Style.BackColor = qgCM.Rows(qgCM.GetCurrentRow).Cells(qgCM.GetCurrentColumn).Style.BackColor
                    ' "BW" is a warning only: both amounts are shown and the cell turns yellow,
                    ' but save stays enabled.
                    Case "BW"
                        qgCM.Rows(qgCM.GetCurrentRow).Cells("colOverdrawnAmt").Value = strOverdrawn
                        qgCM.Rows(qgCM.GetCurrentRow).Cells("colRemainBal").Value = strRemainBal
                        strFundErrorMsg = ("Warning: insufficient funds, you are overdrawn by " & qgCM.Rows(qgCM.GetCurrentRow).Cells("colOverdrawnAmt").Value) & ", your remaining balance is " & qgCM.Rows(qgCM.GetCurrentRow).Cells("colRemainBal").Value
                        qgCM.Rows(qgCM.GetCurrentRow).Cells(qgCM.GetCurrentColumn).Style.BackColor = Color.Yellow 'color cell bkgrd
                        DisplayStatus(strFundErrorMsg)
                    ' "BE"/"SE" block saving. The cell is pink in override mode and red otherwise.
                    Case "BE", "SE"
                        qgCM.Rows(qgCM.GetCurrentRow).Cells("colOverdrawnAmt").Value = strOverdrawn
                        qgCM.Rows(qgCM.GetCurrentRow).Cells("colRemainBal").Value = strRemainBal
                        strFundErrorMsg = ("Error: insufficient funds, you are overdrawn by " & qgCM.Rows(qgCM.GetCurrentRow).Cells("colOverdrawnAmt").Value) & ", your remaining balance is " & qgCM.Rows(qgCM.GetCurrentRow).Cells("colRemainBal").Value
                        tsbSaveandReturn.Enabled = False
                        tsbSaveandStay.Enabled = False
                        If _IsOverrideMode Then
                            qgCM.Rows(qgCM.GetCurrentRow).Cells(qgCM.GetCurrentColumn).Style.BackColor = Color.Pink 'color cell bkgrd
                        Else
                            qgCM.Rows(qgCM.GetCurrentRow).Cells(qgCM.GetCurrentColumn).Style.BackColor = Color.Red 'color cell bkgrd
                        End If
                        DisplayStatus(strFundErrorMsg)
                    ' "LE" and "NA" leave the amount cells unchanged and only color the overdrawn
                    ' cell red and report the reason.
                    Case "LE"
                        strFundErrorMsg = "Lockout found for account class - cannot post"
                        qgCM.Rows(qgCM.GetCurrentRow).Cells("colOverdrawnAmt").Style.BackColor = Color.Red
                        DisplayStatus(strFundErrorMsg)
                    Case "NA"
                        strFundErrorMsg = "Budget blocking not installed/active for this district " & TELTANORClass.UserDiNo & ", and year " & TELTANORClass.UserYear
                        qgCM.Rows(qgCM.GetCurrentRow).Cells("colOverdrawnAmt").Style.BackColor = Color.Red 'color cell bkgrd
                        DisplayStatus(strFundErrorMsg)
                End Select
                ' Set on each "03" reply, whichever status case ran.
                booFirstMsg = True
            End If
            _IsProcessing = False
        End If
    End Sub

    ''' <summary>
    ''' Records which kind of value the user changed in the current cell, so later code knows
    ''' whether the account class or the payment changed. A Reason value is not used, and any error
    ''' is swallowed.
    ''' </summary>
    Private Sub qgCM_Dirty(ByVal Reason As String) Handles qgCM.Dirty
        Try
            If qgCM.CurrentCell Is Nothing Then Return
            If qgCM.GetCurrentColumn = COLI_ACCTNUMBER Then
                booAcctClassChange = True
            ElseIf qgCM.GetCurrentColumn = COLI_PAYMENT Then
                booPaymentChange = True
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub qgCM_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles qgCM.EditingControlShowing
        ' This code provides a way to notice events during in-edit cell-value changes
        ' from within the DataGridView, giving the form the opportunity to hear
        ' about those events and otherwise respond to them.
        Dim ctl As Control = e.Control

        ' DataGridView reuses its editing controls between cells, so the handler is removed before
        ' it is added. Without the removal, each edit would subscribe again and the handler would
        ' fire once per past edit.
        If ctl.GetType Is GetType(DataGridViewComboBoxEditingControl) Then
            Dim combo As ComboBox = CType(e.Control, ComboBox)
            If combo IsNot Nothing Then
                RemoveHandler combo.SelectedIndexChanged, AddressOf ComboBox_SelectedIndexChanged
                AddHandler combo.SelectedIndexChanged, AddressOf ComboBox_SelectedIndexChanged
            End If
        ElseIf ctl.GetType Is GetType(TELTANORAccountClassEditingControl) Then
            ' Each edit of an account cell starts in account (not pseudo) mode, and the pseudo
            ' label is hidden to match.
            Dim accountClass = TryCast(ctl, TELTANORAccountClass)
            If accountClass IsNot Nothing Then
                accountClass.PseudoMode = False
                tslPseudoMode.Visible = False
                Try
                    RemoveHandler accountClass.PseudoModeChanged, AddressOf HandlePseudoModeChanged
                Catch
                End Try
                Try
                    AddHandler accountClass.PseudoModeChanged, AddressOf HandlePseudoModeChanged
                Catch
                End Try
                Try
                    ' doing this prevents the sudden font change when one goes into edit mode. The fonts should match when populating
                    accountClass.Font = New System.Drawing.Font(Me.qgCM.Columns(COLI_ACCTNUMBER).DefaultCellStyle.Font.Name, Me.qgCM.Columns(COLI_ACCTNUMBER).DefaultCellStyle.Font.SizeInPoints)
                    With accountClass
                        ' The recently used account list is loaded only when it has entries.
                        If __mruAccounts IsNot Nothing AndAlso __mruAccounts.Length <> 0 Then .LoadList(__mruAccounts)
                    End With
                Catch
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Raised when the account-class editor switches in or out of pseudo mode; add mode ignores it.
    ''' Switching on just clears _LookupPseudo. Switching off resolves the typed text through the
    ''' server into an account class, formats it, and writes it to the account column of the editing
    ''' row. Empty text falls back to the control's unmasked account text, and then to the formatted
    ''' preset fields. The Finally block clears _LookupPseudo on every path, including the early
    ''' Exit Try.
    ''' </summary>
    Private Sub HandlePseudoModeChanged(ByVal sender As Object, ByVal pseudo As Boolean)
        Try
            If Me.Mode = TELTANOREnumerations.DATA_FORM_MODE.ADD_MODE Then Return
            tslPseudoMode.Visible = pseudo ' update label on main form
            Dim accountClass = TryCast(sender, TELTANORAccountClassEditingControl)
            If accountClass Is Nothing Then
                Return
            End If
            If pseudo Then
                _LookupPseudo = ""
            Else
                ' resolve the pseudo code into an account number and account class
                Dim acctClass As String = ""
                Dim acctNum = ""
                _LookupPseudo = Trim(accountClass.Text)
                If _LookupPseudo <> "" Then
                    acctClass = GlobalServerCalls.GetResolvedAcctClassFromPseudoCode(EntryPoint._MySocketProxy, TELTANORSystem.TELTANORNetBase.TELTANORClass.UserDiNo, TELTANORSystem.TELTANORNetBase.TELTANORClass.UserYear, _LookupPseudo)
                    If String.IsNullOrEmpty(acctClass) Then
                        DisplayStatus("Pseudo code '" & _LookupPseudo & "' could not be resolved")
                        MsgBox("Pseudo code '" & _LookupPseudo & "' could not be resolved", MsgBoxStyle.Critical, "Pseudo code resolution failed")
                        _LookupPseudo = "" 'reset
                        Try
                            ' On a failed lookup, _CurrentGridRow points back at the editing row,
                            ' so focus-related logic can return to the bad cell.
                            _CurrentGridRow = accountClass.EditingControlRowIndex
                        Catch : End Try
                        Exit Try
                    End If
                    acctNum = qacAccount.FormatAcct(acctClass)
                Else
                    acctNum = accountClass.GetAccountText(TELTANORAccountClass.AcctLayout.WithoutMask)
                End If

                Dim rowNum = accountClass.EditingControlRowIndex ' Will return the "current row"; 1 row at a time; need to verif. acct num/fund/budget
                Dim presetAllFields = qacAccount.FldPresetAllFields
                If Not String.IsNullOrEmpty(acctNum) Then
                    ' Per the existing comment, -1 turns the formatter off so the value written
                    ' next isn't reformatted.
                    _CurrentGridRow = -1 ' disable formatter
                    qgCM.SetCellValue(qgCM.Columns("colAcctNumber").Index, rowNum, acctNum)
                Else
                    qgCM.SetCellValue(qgCM.Columns("colAcctNumber").Index, rowNum, qacAccount.FormatAcct(presetAllFields))
                End If
            End If
        Catch
        Finally
            _LookupPseudo = ""
        End Try
    End Sub

    ''' <summary>
    ''' Trap the account-class cell and if appropriate (when it's in "pseudo" mode) then resolve
    ''' the account class from the pseudo number.  This is done here in case the user doesn't
    ''' press Enter (which would resolve it for us automatically)
    ''' </summary>
    Private Sub HandleAccountClassCellValidating(sender As Object, e As System.ComponentModel.CancelEventArgs)
        If Me.Mode = TELTANOREnumerations.DATA_FORM_MODE.ADD_MODE Then Return
        Dim accountClass = TryCast(sender, TELTANORAccountClassEditingControl)
        If accountClass Is Nothing OrElse Not accountClass.PseudoMode Then Return

        Dim pseudoCode = Trim(accountClass.Text)
        If String.IsNullOrEmpty(pseudoCode) Then
            Return
        End If

        Dim acctClass As String = ""
        Dim acctNum = ""
        acctClass = GlobalServerCalls.GetResolvedAcctClassFromPseudoCode(EntryPoint._MySocketProxy, TELTANORSystem.TELTANORNetBase.TELTANORClass.UserDiNo, TELTANORSystem.TELTANORNetBase.TELTANORClass.UserYear, pseudoCode)
        ' The formatter is turned off before the lookup result is checked. The failure path then
        ' restores _CurrentGridRow to the editing row.
        _CurrentGridRow = -1 ' disable formatter
        If String.IsNullOrEmpty(acctClass) Then
            MsgBox("Pseudo code '" & pseudoCode & "' could not be resolved", MsgBoxStyle.Critical, "Pseudo code resolution failed")
            Try
                _CurrentGridRow = accountClass.EditingControlRowIndex
            Catch : End Try
            Return
        End If
        acctNum = qacAccount.FormatAcct(acctClass)
        If String.IsNullOrEmpty(acctNum) Then Return

        Dim rowNum = accountClass.EditingControlRowIndex ' Will return the "current row"; 1 row at a time; need to verif. acct num/fund/budget

        ' The mode is toggled before SetCellValue, so the written value is treated as an account
        ' number and not as a pseudo code.
        accountClass.ToggleAccountMode()
        qgCM.SetCellValue(qgCM.Columns("colAcctNumber").Index, rowNum, acctNum)

        Try
            Dim errMessage = String.Empty
            ' On a failed validation, the message is shown and _CurrentGridRow is set to this row.
            If Not ValidateAccount(rowNum, errMessage) Then DisplayStatus(errMessage) : _CurrentGridRow = rowNum
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Applies only while the current column is the 1099 column. Any non-blank choice other than
    ''' "N" for a vendor whose Ve1099Flag isn't "Y" shows a warning; otherwise the status is
    ''' cleared. The conditions use And, so all of them are evaluated. A null SelectedItem or vendor
    ''' record throws into the empty Catch, which leaves the status as it was.
    ''' </summary>
    Private Sub ComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim comboBox As ComboBox = CType(sender, ComboBox)
            If qgCM.ColIndex <> qgCM.Columns("col1099").Index Then Exit Sub
            If Not CoreRoutines.BlankStringValue(comboBox.SelectedItem.ToString) And comboBox.SelectedItem.ToString <> "N" And UcVendorDisplay1.CurrVendorRecord.Value.Ve1099Flag <> "Y" Then
                DisplayStatus("Vendor NOT set up for 1099s")
            Else
                DisplayStatus("")
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Repaints every row with its stripe color, then turns it red if any entry in
    ''' EntryPoint._Records begins with a four-digit, 1-based row number. For example, an entry
    ''' starting "0003" marks the row at index 2. A non-numeric prefix makes CInt throw, which ends
    ''' the repaint for the remaining rows.
    ''' </summary>
    Private Sub ResetGridRowColors()
        Try
            Dim i As Integer
            If qgCM.RowCount > 0 Then
                For Each row As DataGridViewRow In qgCM.Rows
                    Dim iRowToCheck As Integer = row.Index + 1
                    If row.Index Mod 2 = 0 Then
                        row.DefaultCellStyle.BackColor = qgCM.DefaultCellStyle.BackColor
                        For i = 0 To UBound(EntryPoint._Records)
                            row.DefaultCellStyle.BackColor = qgCM.DefaultCellStyle.BackColor
                            If CInt(Microsoft.VisualBasic.Left(EntryPoint._Records(i), 4)) = iRowToCheck Then
                                row.DefaultCellStyle.BackColor = Color.Red
                                Exit For
                            End If
                        Next
                    Else
                        row.DefaultCellStyle.BackColor = qgCM.AlternatingRowsDefaultCellStyle.BackColor
                        For i = 0 To UBound(EntryPoint._Records)
                            row.DefaultCellStyle.BackColor = qgCM.AlternatingRowsDefaultCellStyle.BackColor
                            If CInt(Microsoft.VisualBasic.Left(EntryPoint._Records(i), 4)) = iRowToCheck Then
                                row.DefaultCellStyle.BackColor = Color.Red
                                Exit For
                            End If
                        Next
                    End If
                Next row
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The grid rules run first, then the dirty flag, then the payment-due date. In change mode the
    ''' grid is only ever enabled here. In add mode the grid is set to VendorValid only when the
    ''' batch is blank or the vendor invalid.
    ''' </summary>
    Private Sub qcbBatchNumber_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles qcbBatchNumber.SelectedIndexChanged
        DisplayStatus("")       ' clear old message if any... handles case for closed batch being selected
        ' The grid is enabled in change mode with a valid vendor and a non-blank batch.
        ' Otherwise, in add mode, it follows the vendor as UcVendorDisplay1__VendorNumberChanged sets it.
        If Me.VendorValid And Not CoreRoutines.BlankStringValue(qcbBatchNumber.Text) Then
            If Mode = TELTANOREnumerations.DATA_FORM_MODE.CHANGE_MODE Then
                qgCM.Enabled = True
                qgCM.Editable = True
                ToolTip1.SetToolTip(qgCM, "")
            End If
        Else ' this case marks the beginning of a NEW process, reset everything as in "cancel"
            If Mode = TELTANOREnumerations.DATA_FORM_MODE.ADD_MODE Then
                qgCM.Enabled = Me.VendorValid
                qgCM.Editable = Me.VendorValid
                ToolTip1.SetToolTip(qgCM, "")
            End If
        End If

        ' Only a non-blank batch chosen after loading, outside add mode, marks the form dirty.
        If _loadFormDone And Not CoreRoutines.BlankStringValue(qcbBatchNumber.Text) AndAlso Mode <> TELTANOREnumerations.DATA_FORM_MODE.ADD_MODE Then SetDirtyFlag()

        ' Default to disabled state
        qdpPaymentDue.Enabled = False
        qdpPaymentDue.Editable = False
        qdpPaymentDue.DateTextBox.TabStop = False
        ' The due date is unlocked only when the combo is editable, the selected batch's type is
        ' "X", and the user's security allows a non-zero revolving batch. A closed batch ("C")
        ' only produces a status message and doesn't block anything here.
        If qcbBatchNumber.Visible AndAlso _mode <> TELTANOREnumerations.DATA_FORM_MODE.ADD_MODE Then
            If qcbBatchNumber.SelectedIndex >= 0 Then
                Try
                    Dim batch = TryCast(qcbBatchNumber.ListItemTag(qcbBatchNumber.SelectedIndex), GlobalServerCalls.BatchMetaData)
                    If batch IsNot Nothing Then
                        If qcbBatchNumber.Editable And batch.BatchType = "X" And _APDCTLUserSec.Allow_a_Non_Zero_Batch_to_be_the_Revolving_Batch Then
                            ' It is valid to alter the due date if batch is revolving
                            qdpPaymentDue.Enabled = True
                            qdpPaymentDue.Editable = True
                            qdpPaymentDue.DateTextBox.TabStop = True
                        End If
                        If batch.BatchStatus = "C" Then
                            DisplayStatus("Batch " & batch.BatchNumber & " is closed")
                        End If
                    End If
                Catch
                End Try
            End If
        End If
    End Sub

    Private Sub tsbInspect_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbSaveandReturn.EnabledChanged, tsbSaveandStay.EnabledChanged, tsbChange.EnabledChanged, tsbInspect.EnabledChanged, tsbDelete.EnabledChanged
        ' Setting sb.Enabled below raises EnabledChanged again; the static flag makes that nested
        ' call do nothing. Only a button that has just been enabled is clamped to the application
        ' and node write flags. After that, all five menu items copy their buttons' states. A
        ' button being disabled doesn't update the menus here.
        Static doingit As Boolean = False
        If doingit = False Then
            doingit = True
            Dim sb = DirectCast(sender, ToolStripButton)
            If sb.Enabled Then
                sb.Enabled = _ApplicationWritable And _NodeWritable
                SaveAndStayMenuItem.Enabled = tsbSaveandStay.Enabled
                SaveAndReturnMenuItem.Enabled = tsbSaveandReturn.Enabled
                InspectMenuItem.Enabled = tsbInspect.Enabled
                ChangeMenuItem.Enabled = tsbChange.Enabled
                DeleteRecordMenuItem.Enabled = tsbDelete.Enabled
            End If
            doingit = False
        End If
    End Sub

    Private Sub PrintScreenMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintScreenMenuItem.Click
        cmdCentral("PrintScreen")
    End Sub

    Private Sub tsbDeleteRow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles tsbDeleteRow.Click
        ' Needs at least one selected row and a Yes answer. Only the first selected row is
        ' removed.
        If (qgCM.SelectedRows IsNot Nothing AndAlso qgCM.SelectedRows.Count >= 1) AndAlso MsgBox("Are you sure you want to delete this row?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Confirm Row Deletion") = MsgBoxResult.Yes Then
            qgCM.Rows.Remove(qgCM.SelectedRows(0))
        End If
    End Sub

    ''' <summary>
    ''' The steps run in order: fill the combo for the current batch environment and year, size its
    ''' drop-down, bind the info label, lay out, then select the stored batch number. The change
    ''' handler is called directly at the end, so the grid and due-date rules run even if the
    ''' selection raised no event.
    ''' </summary>
    Private Sub PopulateBatchesDropDown()
        modGlobal.PopulateBatchesDropDown(qcbBatchNumber, _currBatchEnvironment, TELTANORClass.UserYear, True, "")
        modGlobal.SetDroppedWidth(qcbBatchNumber, True)
        UcBatchInfoLabel1.SetBatchCombo(qcbBatchNumber, "CM", True)
        SetLefts()
        modGlobal.SelectItemByString(qcbBatchNumber, strBatchNumber, True, True, -1)
        qcbBatchNumber_SelectedIndexChanged(Nothing, New System.EventArgs)          ' generate event for refresh after batch number is populated/changes
    End Sub

    Private Sub PopulateWarrantNumbers()
        ' Warrants are requested for the user's district and year, type "CM", and the current
        ' header number.
        Dim warrantNumbers = GlobalServerCalls.GetWarrants(EntryPoint._MySocketProxy, New GlobalServerCalls.GetWarrantsRequestBuffer(TELTANORSystem.TELTANORNetBase.TELTANORClass.UserDiNo, TELTANORSystem.TELTANORNetBase.TELTANORClass.UserYear, "CM", _CMData._PVHeaderData.PVHeader.AphdNo))
        With qcbWarrantNo

            ' The combo is cleared and the display reset before filling, so an empty or missing
            ' result leaves no stale warrant showing.
            .Clear() ' reset state first
            DisplayExtraInfo("not supplied", qcbWarrantNo.Text, "not supplied", "not supplied") ' reset display as needed

            If warrantNumbers IsNot Nothing AndAlso warrantNumbers.Count > 0 Then
                For Each itm In warrantNumbers
                    Dim tkey = itm.Key
                    Dim value = itm.Value.ToString
                    ' Entries with a blank key or blank value are skipped. The value is the
                    ' display text and the key is the item tag.
                    If String.IsNullOrEmpty(Trim(tkey)) OrElse String.IsNullOrEmpty(Trim(value)) Then Continue For
                    .AddItem(itm.Value.ToString, itm.Key)
                Next
                If .ListCount > 0 Then qcbWarrantNo.SelectedIndex = 0

                ' Runs again after the first item is selected, so the display shows the chosen
                ' warrant's text.
                DisplayExtraInfo("not supplied", qcbWarrantNo.Text, "not supplied", "not supplied") ' reset display as needed
            End If
        End With
    End Sub

    Private Sub ExitMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ExitMenuItem.Click
        cmdCentral("Cancel")
    End Sub

    ''' <summary>
    ''' Nothing happens while the form is closing or still loading. After that,
    ''' _ignoreRowCountChange alternates: an event with the flag clear sets it, and an event with it
    ''' set clears it and returns. On a handled event with at least one row, AllowUserToAddRows is
    ''' turned off, so no further rows can be added by the user.
    ''' </summary>
    Private Sub qgCM_RowsAdded(sender As Object, e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles qgCM.RowsAdded
        If _FormIsClosing Or Not _loadFormDone Then Return ' if form is closing or load isn't complete then don't do anything
        If _loadFormDone Then
            Console.WriteLine("qgCM_RowsAdded: e.RowCount=" & e.RowCount.ToString() & ", e.RowIndex=" & e.RowIndex.ToString() & ", ColumnCount=" & qgCM.Columns.Count.ToString())
            Try

                ' Prevent users from adding rows
                If Not qgCM.AllowUserToAddRows Then Return
                If _ignoreRowCountChange Then
                    _ignoreRowCountChange = False
                    Return
                End If
                _ignoreRowCountChange = True
                If qgCM.RowCount >= 1 Then
                    qgCM.AllowUserToAddRows = False
                    Return
                End If
            Catch ex As Exception
            End Try
        End If
    End Sub
End Class
