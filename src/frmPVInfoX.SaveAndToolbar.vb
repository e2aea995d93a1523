' Handles the pay voucher form's grid edits, row checks, saving, toolbar and menu commands, and
' closing. Grid edits run account checks, server balance lookups and payment arithmetic, and row
' results are kept in the row Tag and the balance and net payment cells. Both save commands share
' the _SaveEnabled flag, which blocks a second save until the first one fails or a mouse-up over a
' save item sets it again. Save and stay then switches to read-only, reloads the record from the
' server and sets focus. _formClosing is set before the form closes so the validation handlers do
' nothing while the form shuts down.
Imports System.ComponentModel
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.GUI.Controls
Imports System.Threading

Partial Public Class frmPVInfoX
    Inherits System.Windows.Forms.Form
    Implements IDataForm

#Region "TELTANORGridNET"

#Region "Events"

    ''' <summary>
    ''' Runs after a grid cell is validated and acts only on the account, payment and discount flag
    ''' columns, and only while the grid is enabled and editable.
    ''' </summary>
    Private Sub qgPV_CellValidated(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles qgPV.CellValidated

        ' The Static flag stops re-entry. Calls such as EndEdit and SetCellValue can fire this
        ' event again from inside the handler, and the nested call leaves at once.
        Static SubAlreadyRunning As Boolean
        Dim AlreadyRunning As Boolean

        ' This exit comes before the Try, so the Finally block does not run and the outer call
        ' still owns the flag.
        If SubAlreadyRunning = True Then
            AlreadyRunning = True
            Exit Sub
        End If

        If _formClosing = True Then Exit Sub

        SubAlreadyRunning = True

        Try

            ' And is used instead of AndAlso, so both operands are evaluated. The result is the
            ' same because each side is a Boolean.
            If qgPV.Enabled And qgPV.Editable = True Then

                Select Case e.ColumnIndex
                    Case qgPV.Columns(COLN_AcctNumber).Index

                        If _mode = TELTANOREnumerations.DATA_FORM_MODE.READONLY_MODE Then Exit Sub
                        With qgPV
                            .EndEdit()
                            ' The last grid row is skipped. A negative index, such as a header
                            ' cell, is skipped as well.
                            If e.RowIndex >= 0 AndAlso e.RowIndex < .RowCount - 1 Then
                                'Collecting the Account from the grid
                                If .Rows(e.RowIndex).Cells(COLN_AcctNumber).Value IsNot Nothing Then

                                    Dim sAcct As String = .Rows(e.RowIndex).Cells(COLN_AcctNumber).Value.ToString
                                    If Trim(sAcct) <> "" Then

                                        ' Loading the account control turns the raw cell text into
                                        ' the control's ClipText, which is what the checks and the
                                        ' balance lookup use.
                                        qacAccount.Text = sAcct

                                        'Updating Account Class Number
                                        sAcct = qacAccount.ClipText

                                        ' An empty or partial account clears the cached Tag, so
                                        ' the full check runs again once the account is complete.
                                        ' Leaving through Exit Sub inside the Try still runs the
                                        ' Finally block and releases the flag.
                                        If sAcct = "" OrElse qacAccount.IsPartialAccountNumber Then
                                            .Rows(e.RowIndex).Tag = Nothing
                                            Exit Sub
                                        Else
                                            'Verifying if the account is the same previously validated on the tag property
                                            Dim sTagAcct As String = TryCast(.Rows(e.RowIndex).Tag, String)
                                            ' The row Tag holds the last account that passed both
                                            ' checks. Validating the same account again skips the
                                            ' checks and the server balance call.
                                            If IsNumeric(sTagAcct) AndAlso sTagAcct = sAcct Then
                                                Exit Sub
                                            Else
                                                .Rows(e.RowIndex).Tag = Nothing
                                            End If
                                        End If

                                        Dim sMsg As String = ""
                                        ' ValidateAccount runs first with True and then with
                                        ' False. AndAlso means the second call only runs when the
                                        ' first passes, and both calls write into the same sMsg.
                                        If ValidateAccount(e.RowIndex, sMsg, True) AndAlso _
                                           ValidateAccount(e.RowIndex, sMsg, False) Then
                                            .Rows(e.RowIndex).Tag = sAcct
                                            DisplayStatus("Getting the Account balance ...")
                                            ' Any exception from this call or from sBal(0) is
                                            ' shown in the status bar by the Catch below, and the
                                            ' balance cell keeps its previous value.
                                            Dim sBal() As String = GlobalServerCalls.BalanceAmt.GetBalance("PV", TELTANORSystem.TELTANORNetBase.TELTANORClass.UserDiNo, TELTANORSystem.TELTANORNetBase.TELTANORClass.UserYear, New String() {sAcct})
                                            ' The first balance returned is written as "#,##0.00".
                                            ' For example, a returned 1234.5 is shown as 1,234.50.
                                            qgPV.SetCellValue(qgPV.Columns(COLN_BdgBal).Index, e.RowIndex, FormatNumericString(sBal(0), "#,##0.00"))
                                            DisplayStatus("")
                                        Else
                                            DisplayStatus("Line " & (e.RowIndex + 1).ToString() & ": " & sMsg)
                                        End If
                                    End If
                                Else
                                    .Rows(e.RowIndex).Tag = Nothing
                                End If
                            End If
                        End With
                    Case qgPV.Columns(COLN_Payment).Index
                        qgPV.EndEdit()
                        ' The payment cell is read as a plain number and then written back in the
                        ' "#,##0.00" format.
                        Dim dblAmt As Double = ExtractNumericAmountFromDollarAmount(qgPV.Rows(e.RowIndex).Cells(qgPV.Columns(COLN_Payment).Index).Value)
                        Dim dblNetPayment As Double = 0

                        qgPV.SetCellValue(qgPV.Columns(COLN_Payment).Index, e.RowIndex, FormatNumericString(dblAmt, "#,##0.00"))

                        ' A discount applies only when the flag cell has a value that
                        ' HPYesNoToBoolean reads as yes.
                        Dim blnUseDisc As Boolean = qgPV.Rows(e.RowIndex).Cells(qgPV.Columns(COLN_DiscountFlag).Index).Value IsNot Nothing AndAlso HPYesNoToBoolean(qgPV.Rows(e.RowIndex).Cells(qgPV.Columns(COLN_DiscountFlag).Index).Value.ToString())

                        Dim dcmDiscPct As Decimal
                        dcmDiscPct = 0
                        If blnUseDisc Then
                            ' If the discount text does not parse, dcmDiscPct stays 0 and the net
                            ' payment equals the payment.
                            Decimal.TryParse(qtbDiscount.Text, dcmDiscPct)
                            ' The net is worked out in Decimal and stored as Double. For example,
                            ' a payment of 1000 with a discount of 2 gives 1000 * 98 / 100 =
                            ' 980.00.
                            dblNetPayment = CDec(dblAmt) * (100 - dcmDiscPct) / 100
                        Else
                            dblNetPayment = dblAmt
                        End If

                        qgPV.SetCellValue(qgPV.Columns(COLN_NetPayment).Index, e.RowIndex, FormatNumericString(dblNetPayment.ToString(), "#,##0.00"))
                        ' After a payment edit the row's UT amounts are updated. The discount flag
                        ' branch below calls DisplayTotals instead.
                        UpdateUTAmounts(e.RowIndex)
                    Case qgPV.Columns(COLN_DiscountFlag).Index
                        qgPV.EndEdit()
                        Dim dblPayment As Double = ExtractNumericAmountFromDollarAmount(qgPV.Rows(e.RowIndex).Cells(qgPV.Columns(COLN_Payment).Index).Value)

                        qgPV.SetCellValue(qgPV.Columns(COLN_Payment).Index, e.RowIndex, FormatNumericString(dblPayment, "#,##0.00"))

                        If qgPV.Rows(e.RowIndex).Cells(qgPV.Columns(COLN_DiscountFlag).Index).Value IsNot Nothing AndAlso HPYesNoToBoolean(qgPV.Rows(e.RowIndex).Cells(qgPV.Columns(COLN_DiscountFlag).Index).Value.ToString()) Then
                            ' The discount box is formatted before its text is parsed, so the
                            ' percent is read from the formatted value.
                            FormatDiscountPct()
                            Dim dcmDiscPct As Decimal
                            dcmDiscPct = 0
                            Decimal.TryParse(qtbDiscount.Text, dcmDiscPct)
                            dblPayment = CDec(dblPayment) * (100 - dcmDiscPct) / 100
                        End If

                        qgPV.SetCellValue(qgPV.Columns(COLN_NetPayment).Index, e.RowIndex, FormatNumericString(dblPayment.ToString(), "#,##0.00"))

                        qgPV.EndEdit()
                        DisplayTotals()

                    Case qgPV.Columns(COLN_UseTaxFlag).Index
                End Select
            End If
        Catch ex As Exception
            ' Any error in the handler, including a failed balance call, is shown in the status
            ' bar. In that case the balance cell keeps its earlier value.
            DisplayStatus("Error: " & ex.Message)
        Finally
            ' Only the call that set the flag clears it, so a nested call can never release the
            ' outer call's lock.
            If Not AlreadyRunning Then SubAlreadyRunning = False
        End Try
    End Sub


    Private Sub qgPV_DataError(sender As Object, e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles qgPV.DataError

    End Sub
#End Region

#Region "Functions"
    ''' <summary>
    ''' Checks one row's account and refreshes its budget balance cell. It returns True only when
    ''' every step passes, and sMsg holds the reason when a step sets one.
    ''' </summary>
    Private Function ValidateRow(ByVal RowIndex As Integer, ByRef sMsg As String) As Boolean

        ' The function result starts as True. Each failure path sets it to False and jumps to
        ' UpdateTotals, so the totals are redrawn after every outcome except the blank-account
        ' return.
        ValidateRow = True

        sMsg = ""

        ' Unlike the cell handler, this range check accepts the last grid row.
        If (RowIndex < 0) OrElse (RowIndex > qgPV.RowCount - 1) Then
            ValidateRow = False
            GoTo UpdateTotals
        End If

        '   validate the account class and total fields, then update the balance fields

        Dim sAccts() As String
        Dim iAcctLen As Integer
        Dim sBal() As String

        Try
            'Clearing the Balance Column
            qgPV.SetCellValue(qgPV.Columns(COLN_BdgBal).Index, RowIndex, "")

            ' The balance cell is cleared first, so a row that fails a check is left with no stale
            ' balance.
            qacAccount.FormattedText = qgPV.GetCellValue(qgPV.Columns(COLN_AcctNumber).Index, RowIndex)
        Catch ex As Exception
            sMsg = "error reading account number"
            ValidateRow = False
            GoTo UpdateTotals
        End Try

        If String.IsNullOrEmpty(Trim(qacAccount.FormattedText)) Then
            ' A blank account returns False with no message and skips DisplayTotals.
            Return False
        End If

        ReDim sAccts(0)
        sAccts(0) = qacAccount.ClipText

        Dim Flds = qacAccount.FldCount

        ' The required length comes from the district setting. For example, with a length of 10,
        ' an 8-digit ClipText or any non-numeric ClipText gives "the account is incomplete".
        iAcctLen = objDistrict.AcctclassLen

        Try

            If sAccts(0).Length = 0 Then
                ValidateRow = False
                GoTo UpdateTotals
            ElseIf (sAccts(0).Length < iAcctLen OrElse Not IsNumeric(sAccts(0))) Then
                sMsg = "the account is incomplete"
                ValidateRow = False
                GoTo UpdateTotals
            End If

        Catch ex As Exception
            sMsg = "error reading account number"
            ValidateRow = False
            GoTo UpdateTotals
        End Try

        Try

            ' Only the False form of ValidateAccount runs here. Its message is shown in the status
            ' bar and also returned in sMsg.
            If Not (ValidateAccount(RowIndex, sMsg, False)) Then
                DisplayStatus(sMsg)
                ValidateRow = False
                GoTo UpdateTotals
            End If

        Catch ex As Exception
            sMsg = "error validating account"
            ValidateRow = False
            GoTo UpdateTotals
        End Try

        DisplayStatus("Getting budget balance ...")
        ' The lookup is sent as an array with one account, and only the first entry returned is
        ' used. It is written trimmed, without the number format the cell handler applies.
        sBal = GlobalServerCalls.BalanceAmt.GetBalance("PV", TELTANORSystem.TELTANORNetBase.TELTANORClass.UserDiNo, TELTANORSystem.TELTANORNetBase.TELTANORClass.UserYear, sAccts)
        If Not sBal Is Nothing AndAlso sBal.Length > 0 Then
            qgPV.SetCellValue(qgPV.Columns(COLN_BdgBal).Index, RowIndex, Trim(sBal(0)))
        End If

        DisplayStatus("")

UpdateTotals:
        DisplayTotals()
    End Function

#End Region
#End Region

#Region "Background Workers"
    ''' <summary>
    ''' Polls the lookup every 100 ms on the worker thread. The loop ends when a non-blank
    ''' account comes back or when cancellation is requested.
    ''' </summary>
    Private Sub BackgroundWorker2_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker2.DoWork
        ' The loop runs until the lookup returns an account that is not blank. Cancellation is
        ' checked on each pass, at least every 100 ms.
        Dim AccountReturned As String = ""
        'wait for the gllookupwrapper to give us an account
        Do While AccountReturned.Trim.Length <= 0
            If BackgroundWorker2.CancellationPending Then
                e.Cancel = True
                Exit Sub
            End If
            ' AccountReturned is read from a shared value on the lookup wrapper, not from any
            ' event. The loop keeps polling for as long as that value stays blank.
            AccountReturned = GLLookupWrapper.AccountReturned
            Thread.Sleep(100)
        Loop

        'we need to format our account to what we use for our formattext property
        UpdateAccountClass(AccountReturned)

    End Sub

    ''' <summary>
    ''' BackgroundWorker raises this on the thread that started the worker. It hides the stop button
    ''' and restores the cursors whether the lookup finished or was cancelled.
    ''' </summary>
    Private Sub BackgroundWorker2_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker2.RunWorkerCompleted
        tsbStopAccountLookup.Visible = False
        Me.Cursor = Cursors.Default
        qgPV.Cursor = Cursors.Default
        tsPVInfo.Cursor = Me.Cursor

    End Sub

#End Region

#Region "Control Events"

    Private Sub qtbPayVoucher_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles qtbPayvoucher.Validating
        'This is a command button and does not carry data
        If Mode = TELTANOREnumerations.DATA_FORM_MODE.READONLY_MODE Then Return

        ' Every early return below lets focus leave, because e.Cancel is never set to True in this
        ' handler.
        ConsoleWriteLine("qtbPayVoucher_Validating")

        ' Nothing runs during form load, in read-only mode, while closing, or while validation is
        ' being skipped.
        If Not (_FormLoaded) Then Return
        If _mode = TELTANOREnumerations.DATA_FORM_MODE.READONLY_MODE Then Return
        If _formClosing Then Return

        If _SkipValidation = True Then Return

        ' A blank number is accepted as it is, and neither the formatting nor the duplicate check
        ' runs.
        If CoreRoutines.BlankStringValue(qtbPayvoucher.Text) = True Then
            e.Cancel = False
            Return
        End If

        ' The number is formatted before the duplicate check, so the check sees the formatted
        ' value.
        FormatPVNumber()

        'Verifying duplicated pay Voucher number
        'If the Autonumber function is turn ON, the system will not check for duplicate pay voucher number. 
        If Mode = TELTANOREnumerations.DATA_FORM_MODE.QSSDF_ADD AndAlso AutonumberOn = False Then
            Dim errMsg As String = ""
            ' A duplicate does not block leaving the field. The text is selected and the message
            ' is shown in the status bar.
            If checkForDuplicateNum(errMsg) Then
                qtbPayvoucher.SelectAll()
                DisplayStatus(Trim(errMsg))
            End If
        End If
    End Sub


#End Region


#Region "Save"
    ''' <summary>
    ''' Save and then close
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tsbSaveandReturn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveAndReturnMenuItem.Click, tsbSaveandReturn.Click

        DisplayStatus("Validating and saving Pay Voucher. Please wait...")

        ' The flag stops a second save from starting while one is already running. A failed save
        ' sets it again so the user can retry.
        If _SaveEnabled Then
            _SaveEnabled = False
            If SaveData() Then
                ' The dirty flag is cleared before Close, so the form closes with no unsaved
                ' changes recorded.
                ClearDirtyFlag()
                Me.Close()
            Else
                _SaveEnabled = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Save and stay.
    ''' </summary>
    Private Sub tsbSaveandStay_Click(sender As Object, e As EventArgs) Handles tsbSaveandStay.Click, SaveAndStayMenuItem.Click
        If _SaveEnabled Then

            Dim successmsg As String = ""

            _SaveEnabled = False
            DisplayStatus("Validating and saving Pay Voucher. Please wait...")
            ' This is cleared so that after a save in add mode the number read below comes from
            ' the save just made.
            _NewPVNumber = ""

            If SaveData() Then

                'retrieve the new pv number for the current in add mode

                Dim newPayVoucherNumber As String = ""

                ClearDirtyFlag()

                ClearDuplicateInvoiceWarningColors()

                ' The in-memory record becomes the new baseline. It is replaced by the server copy
                ' below if the reload succeeds.
                _originalPVRecord = CurrPVRecord

                successmsg = _successmsg
                If successmsg Is Nothing Then
                    successmsg = ""
                End If

                If _mode = TELTANOREnumerations.DATA_FORM_MODE.QSSDF_ADD Then
                    newPayVoucherNumber = _NewPVNumber
                    ' In add mode the new number is shown through GetFixedLengthString with a
                    ' length of 6 and a fill character of "0".
                    Me.qtbPayvoucher.Text = CoreRoutines.GetFixedLengthString(_NewPVNumber, 6, "0"c, False)
                Else
                    If CurrPVRecord IsNot Nothing AndAlso CurrPVRecord.HeaderRecord IsNot Nothing Then
                        newPayVoucherNumber = CoreRoutines.GetFixedLengthString(CurrPVRecord.HeaderRecord.Value.AphdNo, 6, "0"c, False)
                        Me.qtbPayvoucher.Text = newPayVoucherNumber
                    End If
                End If

                ' After saving, the form goes to read-only. The user must choose Change to edit
                ' the record again.
                _mode = TELTANOREnumerations.DATA_FORM_MODE.READONLY_MODE
                SetFormMode()

                ' If no number was found above, the header number from the current record is used,
                ' trimmed.
                If newPayVoucherNumber = "" Then
                    If Not CurrPVRecord Is Nothing AndAlso Not CurrPVRecord.HeaderRecord Is Nothing Then
                        newPayVoucherNumber = Trim(CurrPVRecord.HeaderRecord.Value.AphdNo)
                    End If
                End If

                ' The reload request is built from the user's district, the user's year and the
                ' saved voucher number.
                Dim PVRec As New PVManager.PVRecordRequestParms(CInt(TELTANORSystem.TELTANORNetBase.TELTANORClass.UserDiNo), CInt(TELTANORSystem.TELTANORNetBase.TELTANORClass.UserYear), newPayVoucherNumber)

                frmWait.WaitMessage = "Retrieving PV information..."
                Try
                    ' The wait form is opened only if it is not already showing. Any error while
                    ' showing it is ignored.
                    If Not frmWait.Visible Then
                        frmWait.Show()
                    End If
                Catch ex As Exception

                End Try

                ' The saved record is fetched from the server. DoEvents then lets the form repaint
                ' while the wait form is up.
                Dim PVRecord As PVManager.PVRecord = PVManager.GetPVRecord(EntryPoint._MySocketProxy, PVRec)
                Application.DoEvents()

                ' A failed reload keeps the record from before the save and adds the failure text
                ' to the status message.
                If PVRecord Is Nothing Then
                    Try
                        frmWait.Close()
                    Catch ex As Exception
                    End Try
                    successmsg &= "PV Detail record could not be obtained"
                    MsgBox("PV Detail record could not be obtained", MsgBoxStyle.Exclamation, "PV Detail could not be obtained")
                Else
                    ' The server copy replaces both the current and the original record, so later
                    ' change checks compare against what was saved.
                    CurrPVRecord = PVRecord
                    _originalPVRecord = PVRecord
                    VendorNumber = PVRecord.HeaderRecord.Value.AphdViVe

                    VendorAddress = PVRecord.HeaderRecord.Value.AphdVeAddrNo

                    DisplayAuditInfo()
                    Try
                        Me.BringToFront()
                        Me.Focus()
                    Catch ex As Exception

                    End Try
                    Application.DoEvents()

                    Try
                        frmWait.Close()
                    Catch ex As Exception
                    End Try
                End If
            Else
                ' On a failed save the flag is set again and the wait form is closed, if one is
                ' open.
                _SaveEnabled = True

                Try
                    frmWait.Close()
                Catch ex As Exception
                End Try
            End If

            Try
                Me.BringToFront()
                Me.Focus()
            Catch ex As Exception

            End Try

            Try

                ' _ControlToFocus is used here as the control to return to when it has a value.
                ' Otherwise focus goes to the invoice date when auto numbering is on, or to the
                ' voucher number when it is off.
                If _ControlToFocus IsNot Nothing Then
                    FocusInvalidControl()
                Else
                    If AutonumberOn Then
                        If qdpInvoiceDate.CanFocus Then qdpInvoiceDate.Focus()
                    Else
                        If qtbPayvoucher.CanFocus Then qtbPayvoucher.Focus()
                    End If

                End If

            Catch ex As Exception

            End Try

            Try
                ' The success text, including any reload failure note, is shown on this form and
                ' on the main form.
                If successmsg <> "" Then
                    DisplayStatus(successmsg)

                    EntryPoint._mainForm.DisplayStatus(successmsg, "", False, False)

                End If
            Catch ex As Exception

            End Try

            Try
                ' A message form that is still open is brought in front of this form after the
                ' focus changes above.
                If Not _MessageForm Is Nothing AndAlso Not _MessageForm.IsDisposed AndAlso _MessageForm.Visible Then
                    If _MessageForm.CanFocus Then
                        _MessageForm.BringToFront()
                        _MessageForm.Focus()
                    End If
                End If

            Catch ex As Exception

            End Try


            Application.DoEvents()

        End If

    End Sub

    Private Sub Save_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles tsbSaveandReturn.MouseUp, SaveAndReturnMenuItem.MouseUp, _
       tsbSaveandStay.MouseUp, SaveAndStayMenuItem.MouseUp
        ' Any mouse-up over a save button or save menu item sets the flag again, so a later Click
        ' can start a save.
        _SaveEnabled = True

    End Sub

#End Region

#Region "Menu Click"

    Private Sub tsbPrintScreen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbPrintScreen.Click, PrintScreenMenuItem.Click

        PrintForm(Me)

    End Sub

    Private Sub tsbGridOutput_Click(sender As Object, e As EventArgs) Handles tsbGridOutput.Click, tsmGridOutput.Click

        qgPV.OutputGrid()

    End Sub

    Private Sub OverridePWMenuItem_Click(sender As Object, e As EventArgs) Handles OverridePWMenuItem.Click
        ValidateOverride(True)
    End Sub

#End Region

#Region "Toolstrip"
    ''' <summary>
    ''' Place the form's controls into editable state for modification.
    ''' </summary>
    Private Sub tsbChange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbChange.Click, ChangeMenuItem.Click

        ' The Mode property is assigned here rather than the _mode field.
        Mode = TELTANOREnumerations.DATA_FORM_MODE.QSSDF_UPDATE

    End Sub

    Private Sub tsbInspect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbInspect.Click, InspectMenuItem.Click
        Mode = TELTANOREnumerations.DATA_FORM_MODE.READONLY_MODE
    End Sub

    Private Sub ExitMenuItem_Click(sender As Object, e As EventArgs) Handles ExitMenuItem.Click, tsbExit.Click

        ConsoleWriteLine("ExitMenuItem_Click")

        ' The flag is set before Close, so the validation handlers that check _formClosing return
        ' at once during shutdown.
        _formClosing = True

        Me.Close()
    End Sub

    Private Sub tsbDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbDelete.Click, DeleteRecordMenuItem.Click

        ' After a delete succeeds, the matching row is removed from the main form's results grid,
        ' if that grid is showing. The form then closes even if that step fails.
        If DeleteData() = True Then

            Try
                If EntryPoint._mainForm.ucPayVoucherResults.Visible Then
                    With EntryPoint._mainForm.ucPayVoucherResults.qgResults
                        If .RowCount > 0 Then
                            For Each row As DataGridViewRow In .Rows

                                ' The match is made on column 1 of the results grid against the
                                ' header number. Only the first matching row is removed.
                                If CType(.Item(1, row.Index).Value, String) = CurrPVRecord.HeaderRecord.Value.AphdNo Then
                                    .RemoveRow(row)
                                    Exit For
                                End If
                            Next
                        End If
                    End With
                End If
            Catch ex As Exception

            End Try

            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Deletes a row from the grid.
    ''' </summary>
    ''' <param name="sender">The reference to the sender object.</param>
    ''' <param name="e">The reference to the event arguments.</param>
    Private Sub tsbDeleteRow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbDeleteRow.Click

        ' Rows can be deleted only when the form is not read-only. One selected row or several
        ' selected rows each get their own confirmation.
        If _mode = TELTANOREnumerations.DATA_FORM_MODE.READONLY_MODE Then Exit Sub

        If qgPV.SelectedRows Is Nothing Then
            Exit Sub
        End If

        If qgPV.SelectedRows.Count() = 1 Then
            qgPV.EndEdit()
            If MsgBox("Are you sure you want to delete this row?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm Row Deletion") = MsgBoxResult.Yes Then
                Try
                    ' The last grid row is never removed. Its account is reset to the formatted
                    ' empty account and every cell from column 2 onward is blanked.
                    If qgPV.SelectedRows(0).Index = (qgPV.RowCount - 1) Then
                        qgPV.SelectedRows(0).Cells(COLN_AcctNumber).Value = qacAccount.FormatAcct("")
                        For iCol As Integer = 2 To qgPV.Columns.Count - 1
                            qgPV.SelectedRows(0).Cells(iCol).Value = ""
                        Next
                    Else
                        qgPV.Rows.Remove(qgPV.SelectedRows(0))
                    End If
                    SetDirtyFlag()
                Catch exNoContext As InvalidOperationException
                    'Thrown if cell value is set in a 'read only' column

                Catch ex As Exception
                    'just ignore   
                End Try


                Try
                    DisplayTotals()

                Catch ex As Exception
                    'just ignore 
                End Try
            End If

        ElseIf qgPV.SelectedRows.Count() > 1 Then
            qgPV.EndEdit()
            If MsgBox("Are you sure you want to delete these " + qgPV.SelectedRows.Count().ToString() + " rows?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm Row Deletion") = MsgBoxResult.Yes Then
                Try
                    ' Each pass removes or clears the first selected row. The last row is
                    ' deselected after it is cleared, so the selection keeps shrinking. For
                    ' example, if row 2 and the last row are selected, row 2 is removed and the
                    ' last row is cleared and deselected, which ends the loop.
                    While qgPV.SelectedRows.Count() > 0
                        If qgPV.SelectedRows(0).Index = (qgPV.RowCount - 1) Then
                            qgPV.SelectedRows(0).Cells(COLN_AcctNumber).Value = qacAccount.FormatAcct("")
                            For iCol As Integer = 2 To qgPV.Columns.Count - 1
                                qgPV.SelectedRows(0).Cells(iCol).Value = ""
                            Next
                            qgPV.SelectedRows(0).Selected = False
                        Else
                            qgPV.Rows.Remove(qgPV.SelectedRows(0))
                        End If

                    End While
                    SetDirtyFlag()

                Catch exNoContext As InvalidOperationException
                    ' When an invalid-operation error occurs and the first selected row is the
                    ' last row, "Cannot remove the last row" is shown.
                    If qgPV.SelectedRows(0).Index = (qgPV.RowCount - 1) Then
                        DisplayStatus("Cannot remove the last row")
                    End If
                Catch ex As Exception
                    'just ignore 
                End Try

                Try
                    DisplayTotals()
                Catch ex As Exception
                    'just ignore 
                End Try
            End If
        End If
    End Sub

    Private Sub tsbInstaprint_Click(sender As Object, e As EventArgs) Handles tsbInstaprint.Click, tsmInstaprint.Click
        Instaprint()
    End Sub

    Private Sub qcbBatchRefresh_Click(sender As Object, e As EventArgs) Handles qcbBatchRefresh.Click

        ' Open batches are loaded before the drop-down is filled, because the drop-down is built
        ' from them.
        GetAllOpenBatches()
        PopulateBatchesDropDown()
    End Sub

#End Region

    ''' <summary>
    ''' Updates the NetPayment column
    ''' </summary>
    ''' <param name="sender">The reference to the sender object.</param>
    ''' <param name="e">The reference to the event arguments.</param>
    Private Sub qtbDiscount_Validating(sender As Object, e As CancelEventArgs) Handles qtbDiscount.Validating

        ' The discount is formatted before the net payments are recalculated, so the recalculation
        ' reads the formatted percent.
        If _mode <> TELTANOREnumerations.DATA_FORM_MODE.READONLY_MODE Then
            FormatDiscountPct()
            UpdateNetPayments()
        End If
    End Sub

#Region "Buttons"

    Private Sub tsbAdd_EnabledChanged(sender As Object, e As EventArgs) Handles tsbAdd.EnabledChanged
        ' The menu item's Enabled state follows the toolbar button's, so both are enabled or
        ' disabled together.
        tsmAdd.Enabled = tsbAdd.Enabled
    End Sub


    Private Sub tsbAdd_Click(sender As Object, e As EventArgs) Handles tsbAdd.Click, tsmAdd.Click
        ShowAddAgain()
    End Sub

#End Region


    Private Sub frmPVInfoX_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ConsoleWriteLine("frmPVInfoX_FormClosed")
        ' WorkerSupportsCancellation is turned on before CancelAsync, because
        ' BackgroundWorker.CancelAsync throws when cancellation is not supported. The polling loop
        ' sees the request on its next pass.
        If BackgroundWorker2.IsBusy AndAlso Not BackgroundWorker2.CancellationPending Then
            BackgroundWorker2.WorkerSupportsCancellation = True
            BackgroundWorker2.CancelAsync()
        End If

        Try
            RemoveHandlersForTELTANORTextBoxKeyup(Me)
        Catch ex As Exception

        End Try

        Try
            frmWait.Close()
        Catch ex As Exception

        End Try

        ' Listeners get DataFormClosed only after the worker has been asked to cancel and the
        ' key-up handlers and the wait form have been released.
        RaiseEvent DataFormClosed(sender, e)

        WindowMenu_Add(Me, "", True)
    End Sub

End Class
