' Handles the editable detail grid qgCM and the form's lookup, menu, key and progress events.
' Entering a cell fills defaults into a new row, and entering a payment cell under budget checking
' turns the row's fund status into a message and cell colours that can disable both save buttons.
' Leaving an account or payment cell commits the edit, and validating checks payment ranges and
' account classes through ValidateAccounts and ValidateAccount, which share booAcctError and the
' qacAccount control. An account lookup is polled on BackgroundWorker2 and its result is passed
' back to the UI thread to fill the current row. Status-bar progress handlers re-subscribe one
' another so that only one stage of start, progress and close is listened to at a time.
Imports TELTANORSystem.TELTANORNetBase

Partial Public Class frmCMInfo
    Inherits System.Windows.Forms.Form

#Region " Declare Variables"

#End Region

#Region "Datagrid Events"
    ''' <summary>
    ''' Fills defaults into a new row, or shows fund-status feedback when a payment cell of an
    ''' existing row is entered. The binding source is moved first so that Current is the row that
    ''' was entered.
    ''' </summary>
    Private Sub qgCM_CellEnter(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles qgCM.CellEnter

        Me._PVDetailBindingSource.Position = e.RowIndex
        Dim dgRow As DataRowView = CType(Me._PVDetailBindingSource.Current, DataRowView)

        ' Both conditions are always evaluated because And does not short-circuit, and nothing
        ' happens until data is ready and the grid is editable.
        If _ReadyToProcessData And qgCM.Editable Then
            If (dgRow IsNot Nothing) Then
                If dgRow.IsNew = True Then
                    dgRow("colPayment") = 0
                    dgRow("colNetPayment") = 0
                    dgRow("colDescription") = ""
                    'CI5640 - 2017-08-30 (UAT) - DEFAULT ACCOUNT CLASS FROM PRESET
                    dgRow("colAcctNumber") = ""
                    ' The placeholder is a blank string as long as the district's account-class
                    ' length, and a non-Nothing preset replaces it before formatting.
                    Dim acctnum As String = ""
                    Dim acctlen As Integer = modGlobal.objDistrict.AcctclassLen
                    acctnum = New String(" "c, acctlen)
                    If CStr(qacAccount.CurrGLDSYSDistrict.AcctPreset) IsNot Nothing Then acctnum = CStr(qacAccount.CurrGLDSYSDistrict.AcctPreset)
                    '258 12/20/2016 TELTANORAccountClassNET Update
                    dgRow("colAcctNumber") = qacAccount.FormatAcct(acctnum)

                    ' With no vendor loaded, the row keeps only the payment, description and
                    ' account defaults, and EndEdit commits them before leaving.
                    If CurrVendorRecord Is Nothing Then
                        dgRow.EndEdit()
                        Exit Sub
                    End If

                    ' The 1099 preset is used only when the vendor flag is "Y" and the trimmed
                    ' preset is not empty. Otherwise the flag itself is stored, for example "N".
                    If (CurrVendorRecord.Value.Ve1099Flag = "Y") And (Not String.IsNullOrEmpty(Trim(CurrVendorRecord.Value.Ve1099Preset))) Then
                        dgRow("col1099") = CStr(CurrVendorRecord.Value.Ve1099Preset)
                    Else
                        dgRow("col1099") = CurrVendorRecord.Value.Ve1099Flag
                    End If

                    ' Any flag other than N, Y, 1 or 2 leaves colUseTax unset. For "Y" the rate
                    ' string is split into two integer and three fraction characters, so "07250"
                    ' becomes "07.250" and the cell reads "Y - 7.250".
                    If CurrVendorRecord.Value.UtDftFlag = "N" Then
                        dgRow("colUseTax") = "N"
                    ElseIf CurrVendorRecord.Value.UtDftFlag = "Y" Then
                        dgRow("colUseTax") = "Y - " & CType(Strings.Left(gDefaultTaxRate, 2) & "." & Strings.Right(gDefaultTaxRate, 3), Decimal)
                    ElseIf CurrVendorRecord.Value.UtDftFlag = "1" Then
                        dgRow("colUseTax") = "1 - " & Format(_UseTax1, STR_00)
                    ElseIf CurrVendorRecord.Value.UtDftFlag = "2" Then
                        dgRow("colUseTax") = "2 - " & Format(_UseTax2, STR_00)
                    End If

                    dgRow.EndEdit()

                Else
                    ' A message is kept only on the first entry after booFirstMsg has been set, so
                    ' each later entry starts from an empty message.
                    If Not booFirstMsg Then
                        strFundErrorMsg = ""
                    End If
                    booFirstMsg = False
                    ' The buttons are reset from writability on every entry to an existing row,
                    ' and the red-cell scan below may turn them off again.
                    tsbSaveandReturn.Enabled = SystemSecurityManager.IsApplicationWritable
                    tsbSaveandStay.Enabled = SystemSecurityManager.IsApplicationWritable


                    ' Fund feedback applies only to the payment column when _ActBalFlag is "P" and
                    ' the trimmed _BudCheckFlag is "S" or "H".
                    If e.ColumnIndex = COLI_PAYMENT Then
                        'CI5102 3/9/2017

                        If _ActBalFlag = "P" Then
                            If _BudCheckFlag.Trim = "S" Or _BudCheckFlag.Trim = "H" Then
                                Try
                                    If (qgCM.Rows(qgCM.GetCurrentRow).Cells(qgCM.Columns("colFundStatus").Index).Value IsNot Nothing) Then
                                        If qgCM.Rows(qgCM.GetCurrentRow).Cells(qgCM.Columns("colFundStatus").Index).Value IsNot DBNull.Value Then
                                            Dim FundStatus As Object = qgCM.Rows(qgCM.GetCurrentRow).Cells(qgCM.Columns("colFundStatus").Index).Value
                                            ' OK gives the remaining balance. BW turns the payment
                                            ' cell yellow only when an overdrawn amount exists. BE
                                            ' and SE colour the overdrawn cell pink in override
                                            ' mode and red otherwise, but only for a non-zero
                                            ' payment. LE and NA always colour it red.
                                            If FundStatus = "OK" Then
                                                strFundErrorMsg = "Your remaining balance is " & qgCM.Rows(qgCM.GetCurrentRow).Cells(qgCM.Columns("colRemainBal").Index).Value
                                            ElseIf FundStatus = "BW" Then

                                                If qgCM.Rows(qgCM.GetCurrentRow).Cells(qgCM.Columns("colOverdrawnAmt").Index).Value <> 0 Then
                                                    qgCM.Rows(qgCM.GetCurrentRow).Cells(qgCM.Columns("colPayment").Index).Style.BackColor = Color.Yellow  'Warning 
                                                    strFundErrorMsg = "Warning: insufficient funds, you are overdrawn by " & qgCM.Rows(qgCM.GetCurrentRow).Cells(qgCM.Columns("colOverdrawnAmt").Index).Value & ", your remaining balance is " & qgCM.Rows(qgCM.GetCurrentRow).Cells(qgCM.Columns("colRemainBal").Index).Value
                                                End If
                                            ElseIf (FundStatus = "BE") Or (FundStatus = "SE") Then
                                                If qgCM.Rows(qgCM.GetCurrentRow).Cells(qgCM.Columns("colPayment").Index).Value <> 0 Then
                                                    If _IsOverrideMode = True Then
                                                        qgCM.Rows(qgCM.GetCurrentRow).Cells(qgCM.Columns("colOverdrawnAmt").Index).Style.BackColor = Color.Pink 'Warning 
                                                    Else
                                                        qgCM.Rows(qgCM.GetCurrentRow).Cells(qgCM.Columns("colOverdrawnAmt").Index).Style.BackColor = Color.Red 'Error 
                                                    End If
                                                    strFundErrorMsg = "Error: insufficient funds, you are overdrawn by " & qgCM.Rows(qgCM.GetCurrentRow).Cells(qgCM.Columns("colOverdrawnAmt").Index).Value & ", your remaining balance is " & qgCM.Rows(qgCM.GetCurrentRow).Cells(qgCM.Columns("colRemainBal").Index).Value
                                                End If
                                            ElseIf FundStatus = "LE" Then
                                                strFundErrorMsg = "Lockout found for account class - cannot post"
                                                qgCM.Rows(qgCM.GetCurrentRow).Cells(qgCM.Columns("colOverdrawnAmt").Index).Style.BackColor = Color.Red 'Error 
                                            ElseIf FundStatus = "NA" Then
                                                strFundErrorMsg = "Budget blocking not installed/active for this district " & TELTANORClass.UserDiNo & ", and year " & TELTANORClass.UserYear

                                                qgCM.Rows(qgCM.GetCurrentRow).Cells(qgCM.Columns("colOverdrawnAmt").Index).Style.BackColor = Color.Red 'Error 
                                            End If
                                        End If
                                    End If

                                    ' Any row whose payment or overdrawn cell is red disables both save
                                    ' buttons. The same scan runs in the Catch, so a failed status
                                    ' read still applies it.
                                    For L As Integer = 0 To qgCM.RowCount - 1
                                        If qgCM.Rows(L).Cells(qgCM.Columns("colPayment").Index).Style.BackColor = Color.Red OrElse qgCM.Rows(L).Cells(qgCM.Columns("colOverdrawnAmt").Index).Style.BackColor = Color.Red Then
                                            tsbSaveandReturn.Enabled = False
                                            tsbSaveandStay.Enabled = False
                                            Exit For
                                        End If
                                    Next
                                Catch
                                    For L As Integer = 0 To qgCM.RowCount - 1
                                        If qgCM.Rows(L).Cells(qgCM.Columns("colPayment").Index).Style.BackColor = Color.Red OrElse qgCM.Rows(L).Cells(qgCM.Columns("colOverdrawnAmt").Index).Style.BackColor = Color.Red Then
                                            tsbSaveandReturn.Enabled = False
                                            tsbSaveandStay.Enabled = False
                                            Exit For
                                        End If
                                    Next
                                End Try
                                ' A message kept from an earlier entry is shown here even when
                                ' this status check set nothing.
                                If strFundErrorMsg <> "" Then
                                    DisplayStatus(strFundErrorMsg)
                                End If
                            End If
                        End If
                    End If

                End If
            End If
        End If
    End Sub

    'cm10387 - 1/5/2017
    'cm11172 - 4/18/2017
    Private Sub BackgroundWorker2_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker2.DoWork
        ' Runs on the worker thread and never touches controls directly. The result goes through
        ' UpdateAccountClass.
        Dim ClipText As String = ""
        ' Polls every 100 ms with no time limit. The loop ends when the lookup returns
        ' non-blank text or the stop button cancels, and a cancel may also arrive as the text
        ' "Stop now", which UpdateClipText handles.
        Do While ClipText.Trim.Length <= 0
            ' Cancellation is checked before each read, so a stop request takes effect within
            ' about one 100 ms sleep.
            If BackgroundWorker2.CancellationPending Then
                e.Cancel = True
                Exit Sub
            End If
            ClipText = GLLookupWrapper.AccountReturned
            System.Threading.Thread.Sleep(100)
        Loop
        ' Reached only with non-blank text, which is either an account or the "Stop now" text.
        UpdateAccountClass(ClipText)
    End Sub

    ''' <summary>
    ''' Restores the UI on both completion and cancellation, because DoWork exits before
    ''' UpdateAccountClass when cancelled.
    ''' </summary>
    Private Sub BackgroundWorker2_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker2.RunWorkerCompleted
        Me.tsbStopAccountLookup.Visible = False
        Me.Cursor = Cursors.Default
        qgCM.Cursor = Cursors.Default
        tsPVInfo.Cursor = Me.Cursor
    End Sub

    Private Delegate Sub UpdateAcctClassClipText(ByVal clipText As String)
    ''' <summary>
    ''' BeginInvoke queues UpdateClipText on the form's UI thread and returns without waiting, so
    ''' the worker can finish before the grid is updated.
    ''' </summary>
    Private Sub UpdateAccountClass(ByVal clipText As String)
        Me.BeginInvoke(New UpdateAcctClassClipText(AddressOf UpdateClipText), clipText)
        Application.DoEvents()
    End Sub

    Private Sub UpdateClipText(ByVal clipText As String)
        ' The cancel text restores the same UI state as RunWorkerCompleted and leaves the row
        ' unchanged.
        If clipText = "Stop now" Then
            DisplayStatus("Account lookup canceled")
            Me.tsbStopAccountLookup.Visible = False
            Me.Cursor = Cursors.Default
            qgCM.Cursor = Cursors.Default
            tsPVInfo.Cursor = Me.Cursor
        Else
            'cm11172 - clip text has to be formatted for save data
            Me._PVDetailBindingSource.Position = qgCM.GetCurrentRow()
            Dim mydgRow As DataRowView = CType(Me._PVDetailBindingSource.Current, DataRowView)
            '258 12/20/2016 TELTANORAccountClassNET Update
            mydgRow.Item("colAcctNumber") = qacAccount.FormatAcct(clipText)
            qgCM.Focus()
            qgCM.CurrentCell.Selected = True
            qgCM.BeginEdit(True)
            ' The combo is filled from the raw lookup text, while the bound cell receives the
            ' formatted form.
            PopulateAccountClassCombo(qacAccount, clipText, False)
        End If
    End Sub

    ''' <summary>
    ''' Reports problems without cancelling: e.Cancel is never set True, so focus can still leave a
    ''' cell whose value is bad.
    ''' </summary>
    Private Sub qgCM_CellValidating(sender As Object, e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles qgCM.CellValidating

        If _FormIsClosing Or Not _loadFormDone Then Exit Sub

        ' Clearing the text first means the row shows only errors found by this check.
        qgCM.Rows(e.RowIndex).ErrorText = ""

        ' Skip validation for the row for new records.
        If qgCM.Rows(e.RowIndex).IsNewRow Then Exit Sub

        ' For example, "100000000" is above the limit and sets the row error, while "abc" makes
        ' CDbl throw and lands in the Catch with the same text. An empty value is accepted.
        If qgCM.Columns(e.ColumnIndex).Name.Contains("colPayment") Then
            If e.FormattedValue.ToString.Length > 0 Then
                Dim newAmount As Double

                Try
                    newAmount = CDbl(e.FormattedValue.ToString)
                    If newAmount < -99999999.99 Or newAmount > 99999999.99 Then
                        qgCM.Rows(e.RowIndex).ErrorText = "The amount must be from -99,999,999.99 to 99,999,999.99"
                        MsgBox(qgCM.Rows(e.RowIndex).ErrorText, MsgBoxStyle.OkOnly, "Check value entered")
                    End If
                Catch ex As Exception
                    qgCM.Rows(e.RowIndex).ErrorText = "The amount must be from -99,999,999.99 to 99,999,999.99"
                    MsgBox("The payment amount must be from -99,999,999.99 to 99,999,999.99", MsgBoxStyle.OkOnly, "Check value entered")
                End Try
            Else
                e.Cancel = False
                Exit Sub
            End If

        ElseIf qgCM.Columns(e.ColumnIndex).Name.Contains("colAcctNumber") Then
            ' The Boolean result is ignored here. The row check only sets booAcctError and the
            ' status text.
            Call ValidateAccounts(e.RowIndex)
        End If
    End Sub

    ''' <summary>
    ''' Validates one row, or every row when rowindex is -1. It returns True only when no checked
    ''' row failed and at least one row passed.
    ''' </summary>
    Private Function ValidateAccounts(Optional rowindex As Integer = -1) As Boolean

        Dim sAcctMsg As String = ""
        Dim sMsg As String = ""
        Dim iCountAcct As Integer = 0
        booAcctError = False

        ' An index past the last row falls back to checking all rows instead of failing.
        If rowindex >= qgCM.RowCount Then rowindex = -1

        Dim oAcctCell As TELTANORSystem.GUI.Controls.TELTANORAccountClassCell

        If qgCM.RowCount = 0 Then sMsg = "No account lines"
        Dim intStart As Integer = 0
        Dim intEnd As Integer = qgCM.RowCount - 1
        If rowindex >= 0 Then
            intStart = rowindex
            intEnd = rowindex
        End If

        For i As Integer = intStart To intEnd
            oAcctCell = Nothing
            oAcctCell = TryCast(qgCM.Rows(i).Cells(qgCM.Columns("colAcctNumber").Index), TELTANORSystem.GUI.Controls.TELTANORAccountClassCell)
            ' Cells in pseudo mode are skipped and count neither as passed nor as failed. If the
            ' one requested row is in pseudo mode, the result is therefore False with an empty
            ' message.
            If oAcctCell Is Nothing OrElse Not oAcctCell.IsPseudoMode Then
                sAcctMsg = ""
                If Not ValidateAccount(i, sAcctMsg) Then
                    booAcctError = True
                    ' Messages are joined with a period and two spaces, for example "msgA.  msgB".
                    If sMsg <> "" Then sMsg += ".  "
                    sMsg += sAcctMsg
                Else
                    iCountAcct += 1
                End If
            End If
        Next

        ' The result is False when any row fails or no row validated. With three rows where one
        ' passes and two fail, it returns False and the two failure texts are shown. An empty grid
        ' gives "No account lines" and False.
        booAcctError = booAcctError OrElse iCountAcct = 0
        DisplayStatus(sMsg)
        Return Not booAcctError

    End Function


    ''' <summary>
    ''' Checks the account class of one row and then its payment range, and returns False at the
    ''' first failure. The text placed in sMsg is what ValidateAccounts collects.
    ''' </summary>
    Private Function ValidateAccount(ByVal RowIndex As Integer, ByRef sMsg As String) As Boolean
        ' The procedure name includes the row, for example frmCMInfo.ValidateAccount[3], and is
        ' passed to ValidateAccountClass.
        Dim _curProcName As String = "frmCMInfo.ValidateAccount[" & RowIndex.ToString & "]"
        Dim sAcctNumberFormatted As String = ""
        Dim sAcctClipText As String = ""
        If qgCM.GetCellValue(qgCM.Columns("colAcctNumber").Index, RowIndex) IsNot DBNull.Value Then
            sAcctNumberFormatted = qgCM.Rows(RowIndex).Cells("colAcctNumber").EditedFormattedValue.ToString
            qacAccount.Text = sAcctNumberFormatted
            ' The cell holds the formatted account (as typed, while edited). ClipText gives the unformatted value passed to
            ' ValidateAccountClass, and a DBNull cell passes an empty string.
            sAcctClipText = qacAccount.ClipText()
        End If

        ' Validation uses the user's district and year, the "CM" type and the row index as text.
        If Not ValidateAccountClass(TELTANORClass.UserDiNo, TELTANORClass.UserYear, "CM", sAcctClipText, sMsg, False, 0, RowIndex.ToString, Nothing, _curProcName) Then
            Return False
        End If

        'cm11548 - quick fix of making sure that the cell value that's displayed is the value from the database.
        PopulateAccountClassCombo(qacAccount, sAcctNumberFormatted, False)

        Try
            ' A Nothing payment skips the range check and the row passes. Text that does not
            ' convert to Decimal, such as an empty string, throws and fails the row in the Catch.
            If qgCM.GetCellValue(COLI_PAYMENT, RowIndex) Is Nothing Then
                Exit Try
            End If
            Dim amttopost As Decimal = CType(qgCM.GetCellValue(COLI_PAYMENT, RowIndex).ToString, Decimal)
            If System.Convert.ToDouble(amttopost) < -99999999.99 Or System.Convert.ToDouble(amttopost) > 99999999.99 Then
                qgCM.Rows(RowIndex).ErrorText = "The amount must be from -99,999,999.99 to 99,999,999.99"
                MsgBox(qgCM.Rows(RowIndex).ErrorText, MsgBoxStyle.OkOnly, "Check value entered")
                Return False
            End If
        Catch ex As Exception
            qgCM.Rows(RowIndex).ErrorText = "The amount must be between -99,999,999.99 to 99,999,999.99"
            MsgBox(qgCM.Rows(RowIndex).ErrorText, MsgBoxStyle.OkOnly, "Check value entered")
            Return False
        End Try

        Return True
    End Function
#End Region

#Region "Toolstrip Events"
    ''' <summary>
    ''' Each navigation and record menu item only passes its command name to cmdCentral, which
    ''' decides what happens.
    ''' </summary>
    Private Sub ChangeMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChangeMenuItem.Click
        cmdCentral("Change")
    End Sub

    Private Sub DeleteRecordMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteRecordMenuItem.Click
        cmdCentral("Delete")
    End Sub

    Private Sub InspectMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InspectMenuItem.Click
        cmdCentral("Inspect")
    End Sub

    Private Sub FirstRecordMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FirstRecordMenuItem.Click
        cmdCentral("First")
    End Sub

    Private Sub PreviousRecordMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PreviousRecordMenuItem.Click
        cmdCentral("Previous")
    End Sub

    Private Sub NextRecordMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NextRecordMenuItem.Click
        cmdCentral("Next")
    End Sub

    Private Sub LastRecordMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LastRecordMenuItem.Click
        cmdCentral("Last")
    End Sub
#End Region

#Region "Keypress Events"
    ''' <summary>
    ''' Only backspace and characters that IsNumeric accepts get through. Every other key is marked
    ''' handled and never reaches the text box.
    ''' </summary>
    Private Sub qtbDiscount_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        If e.KeyChar = vbBack OrElse IsNumeric(e.KeyChar) Then
            e.Handled = False
        Else
            e.Handled = True
        End If

    End Sub
#End Region

    ''' <summary>
    ''' Handling DataError replaces the grid's default error dialog, and Cancel is set differently
    ''' depending on whether the grid is editable.
    ''' </summary>
    Private Sub qgCM_DataError(sender As Object, e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles qgCM.DataError
        If qgCM.Editable = False Then
            e.Cancel = False
            Exit Sub
        Else
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Commits edits when an account or payment cell is left. A payment that differs from the net
    ''' payment as text is copied into it, so a payment of 150 with a net of 0 makes the net 150.
    ''' </summary>
    Private Sub qgCM_CellLeave(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles qgCM.CellLeave
        If _FormIsClosing Or Not _loadFormDone Then Exit Sub


        ' Errors are caught and dropped, for example a cell whose Value is Nothing, and then no
        ' copy takes place.
        Try
            If _ReadyToProcessData And qgCM.Enabled And qgCM.Editable = True Then
                Select Case e.ColumnIndex
                    Case qgCM.Columns("colAcctNumber").Index
                        qgCM.EndEdit()

                    Case qgCM.Columns("colPayment").Index
                        qgCM.EndEdit()

                        If qgCM.Rows(e.RowIndex).Cells("colNetPayment").Value.ToString <> qgCM.Rows(e.RowIndex).Cells("colPayment").Value.ToString Then
                            qgCM.Rows(e.RowIndex).Cells("colNetPayment").Value = qgCM.Rows(e.RowIndex).Cells("colPayment").Value
                        End If
                End Select
            End If
        Catch
        End Try

    End Sub

#Region "Post Voucher Events"

    ''' <summary>
    ''' Starts the progress cycle by listening only for StartProgress.
    ''' </summary>
    Private Sub RegisterEventDelegates()
        AddHandler EntryPoint._SSCB.StartProgress, AddressOf StartProgressInStatusBar
    End Sub

    'Socket received "StartProgress"
    Private Sub UpdateProgressinStatusBar(ByVal sender As Object, ByVal progress As Integer, ByVal MSG As String)
        ' Removing the handler before adding it keeps exactly one CloseProgress subscription, no
        ' matter how many progress events arrive.
        RemoveHandler EntryPoint._SSCB.CloseProgress, AddressOf CloseProgressInStatusBar
        AddHandler EntryPoint._SSCB.CloseProgress, AddressOf CloseProgressInStatusBar
        _SSManager.setProgress(progress)
    End Sub
    ''' <summary>
    ''' Stops listening for StartProgress while a progress run is active and begins listening for
    ''' progress updates.
    ''' </summary>
    Private Sub StartProgressInStatusBar(ByVal sender As Object)
        RemoveHandler EntryPoint._SSCB.StartProgress, AddressOf StartProgressInStatusBar
        AddHandler EntryPoint._SSCB.Progress, AddressOf UpdateProgressinStatusBar
        _SSManager.ProgressbarPanel.Visible = True
    End Sub

    'Socket received "CloseProgress"
    Private Sub CloseProgressInStatusBar(ByVal sender As Object)
        RemoveHandler EntryPoint._SSCB.Progress, AddressOf UpdateProgressinStatusBar
        RemoveHandler EntryPoint._SSCB.CloseProgress, AddressOf CloseProgressInStatusBar
        AddHandler EntryPoint._SSCB.StartProgress, AddressOf StartProgressInStatusBar
        _SSManager.ProgressbarPanel.Visible = False
    End Sub

    ''' <summary>
    ''' On a server timeout, detaches the three receive handlers and then the timeout handler
    ''' itself, each in its own Try so a failure in the first does not stop the second.
    ''' </summary>
    Private Sub HandleTimeout(ByVal sender As Object)
        Try
            RemoveHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf ProcessCMInfo
            RemoveHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf ProcessDuplicateInvoice
            RemoveHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf ProcessFundsAvailability

        Catch ex As Exception

        End Try
        Try
            RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch ex As Exception

        End Try
        ' Clearing the flag lets another request start, and the timeout is reported through the
        ' main form's status.
        _IsProcessing = False
        EntryPoint._mainForm.DisplayStatus("Server timed out", "", False, False)
    End Sub

#End Region
End Class
