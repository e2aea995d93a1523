Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.DataSynchingManager
Imports TELTANORSystem.Databases.GLDSYS
Imports TELTANORSystem.Databases.POREQ
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORNetBase

Partial Public Class frmChangePOPaymentX
    Inherits System.Windows.Forms.Form
    Implements IDataForm


    ''' <summary>
    ''' Validates all the data on the screen
    ''' </summary>
    ''' <returns>True if validation passes</returns>
    Public Function ValidateData() As Boolean Implements IDataForm.ValidateData

        ' Each failure path below stores the control to highlight in _CtlToSelect, so it is
        ' cleared first; a failure that sets nothing leaves it Nothing.
        _CtlToSelect = Nothing

        ' Pending messages are processed first, so handlers still queued for the control being
        ' left (such as its Validating event) run before the record is checked.
        Application.DoEvents()  'Give any other events a chance to execute.

        ' Clears any earlier message from the status display, so a message shown after this comes
        ' from the current run.
        DisplayStatus(Nothing)

        'Before validation actually begins, set reuse values (object level variables that hold the last
        'Amount, Account, Subsidiary, and Batch entered on screen during this session of the form.).
        Dim batchNumber As String = ""
        ' Arguments are evaluated left to right, so batchNumber is passed to GetBatchNumber before
        ' it is read again as the last argument. The reuse values are set even when validation
        ' later fails.
        Call SetReuseValues(GetBatchNumber(qcbBatchNumber, batchNumber),
                            qtbDescription.Text,
                            qdpInvoiceDate.DateOnScreen, batchNumber)

        'Validate the status combobox 
        Dim statusCode As String = NewPOPaymentRecord.Value.Status
        ' The action code is read from NewPOPaymentRecord, not from the combobox text. Every later
        ' check branches on it as a single letter tested against strings of allowed codes.
        If String.IsNullOrEmpty(statusCode) Then
            Call DisplayStatus("Please select an action (Payment type) code")
            qcbStatus.Focus()
            _CtlToSelect = qcbStatus
            ValidateData = False
            Exit Function
        End If

        'Validate the current vendor record
        If CurrVendorRecord Is Nothing Then
            ' A missing vendor is accepted only when the status combobox text starts with "N". For
            ' any other action, the function exits below.
            If Mid(qcbStatus.Text, 1, 1) = "N" Then
                '... cool
            Else
                Call DisplayStatus("Invalid Vendor record")
                ' No return value has been assigned at this point, so the function returns the
                ' Boolean default, False, and no control is selected.
                Exit Function
            End If
        Else
            ' An inactive vendor is a soft stop: answering Yes goes on with validation, and
            ' answering No exits with the default False.
            If HPYesNoToBoolean(CurrVendorRecord.Value.Deleted) Then
                If MsgBox("Inactive vendor selected. Continue?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "1099 not set up") = MsgBoxResult.No Then
                    Exit Function
                End If
            End If
        End If

        ' -1 marks "no payment list loaded". The limit checks below then see a count that is below
        ' any non-negative limit.
        Dim CountOfTransactions As Integer = -1
        If (Not CurrPOPaymentRecords Is Nothing) AndAlso (Not CurrPOPaymentRecords.POPayments Is Nothing) Then
            CountOfTransactions = CurrPOPaymentRecords.POPayments.Length
        End If
        ' In add mode, the new line would be appended after the existing ones. The count is
        ' checked against three levels: hard maximum, last allowed slot, and warning level.
        If _mode = TELTANOREnumerations.DATA_FORM_MODE.ADD_MODE Then
            If CountOfTransactions >= MAX_PAYMENT_LINES_PLUS_ONE Then
                MessageBox.Show("Cannot add transaction." & " You would exceed the maximum of " & MAX_PAYMENT_LINES_PLUS_ONE_CARDINAL & ".", "Save",
                                MessageBoxButtons.OK, MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1,
                                "OK", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0)
                ValidateData = False
                Exit Function
            Else
                ' When the list already holds MAX_PAYMENT_LINES entries, the line being added
                ' takes the last allowed slot, and only a C or F action may go there.
                If CountOfTransactions = MAX_PAYMENT_LINES Then
                    If statusCode = "C" OrElse statusCode = "F" Then
                        '... it's OK
                    Else
                        MessageBox.Show("Cannot add transaction." & " The " & MAX_PAYMENT_LINES_PLUS_ONE_ORDINAL & " payment can only be 'C'lose or 'F'inal.", "Save",
                                        MessageBoxButtons.OK, MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1,
                                        "OK", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0)
                        ValidateData = False
                        Exit Function
                    End If
                Else
                    ' At or above the warning level, the user is only told how close the list is
                    ' to the limit. Validation goes on whichever button is pressed.
                    If CountOfTransactions >= MAX_PAYMENT_LINES_WARNING_LEVEL Then
                        MessageBox.Show("Warning: You are close to the maximum of " & MAX_PAYMENT_LINES_PLUS_ONE.ToString & " transactions.", "Save",
                                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1,
                                        "Continue", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0)
                    End If
                End If
            End If
        Else
            ' In edit mode, the same C/F rule applies, but only when the list is full and the line
            ' being edited is the one at index MAX_PAYMENT_LINES.
            If _mode = TELTANOREnumerations.DATA_FORM_MODE.EDIT_MODE Then
                If CountOfTransactions = MAX_PAYMENT_LINES_PLUS_ONE AndAlso
                         _currTransactionLineIdx = MAX_PAYMENT_LINES Then
                    If statusCode = "C" OrElse
                             statusCode = "F" Then
                        '... it's OK
                    Else
                        MessageBox.Show("Cannot add transaction." & " The " & MAX_PAYMENT_LINES_PLUS_ONE_ORDINAL & " payment can only be 'C'lose or 'F'inal.", "Save",
                                        MessageBoxButtons.OK, MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1,
                                        "OK", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0)
                        ValidateData = False
                        Exit Function
                    End If
                End If
            End If
        End If

        '   Make them select a batch, and for an X batch check the batch and the payment due date.
        If Not "XYZRL".Contains(statusCode) AndAlso CInt(CurrBatchEnvironment.BatchType) <> 0 Then
            ' Runs only for actions outside X, Y, Z, R and L, and only when the batch environment
            ' has a non-zero batch type. A batch must then be chosen.
            Dim selectedBatch As GlobalServerCalls.BatchMetaData
            Dim selectedBatchNumber As String
            selectedBatch = TryCast(GetSelectedListItemTag(qcbBatchNumber), GlobalServerCalls.BatchMetaData)
            ' If the user typed a numeric batch number without picking a list item, the combobox's
            ' own Validating handler is run directly to resolve the text to an item. The tag is
            ' then read again.
            If selectedBatch Is Nothing AndAlso IsNumeric(qcbBatchNumber.Text) Then
                qcbBatchNumber_Validating(Nothing, New System.ComponentModel.CancelEventArgs())
                selectedBatch = TryCast(GetSelectedListItemTag(qcbBatchNumber), GlobalServerCalls.BatchMetaData)
            End If
            selectedBatchNumber = ""
            If selectedBatch IsNot Nothing Then
                selectedBatchNumber = selectedBatch.BatchNumber
            End If
            ' A batch item without a number counts as no selection, the same as no item at all.
            If selectedBatchNumber.Trim().Length = 0 Then
                Call DisplayStatus("Please select a batch")
                qcbBatchNumber.Focus()
                _CtlToSelect = qcbBatchNumber
                ValidateData = False
                Exit Function
            End If
            ' D actions skip this check. For other actions on an X-type batch, the batch and the
            ' payment due date are checked together, and errorMsg is filled on failure.
            If statusCode <> "D" AndAlso selectedBatch.BatchType = "X" Then
                Dim errorMsg As String = ""
                If IsXBatchAndDueDateIsOk(qcbBatchNumber, qdpPaymentDue.DateOnScreen, errorMsg) Then
                    '... cool
                Else
                    Call DisplayStatus(errorMsg)
                    ' The control to select is chosen by matching fragments of the returned
                    ' message text. A message matching none of the three fragments leaves
                    ' _CtlToSelect as Nothing.
                    If errorMsg.Contains(": a payment due date is required") Then
                        _CtlToSelect = qdpPaymentDue
                    ElseIf errorMsg.Contains(": Payment Due Date cannot be after ") Then
                        _CtlToSelect = qdpPaymentDue
                    ElseIf errorMsg.Contains(": already closed") Then
                        _CtlToSelect = qcbBatchNumber
                    End If
                    ValidateData = False
                    Exit Function
                End If
            End If
        End If

        '   Validate the Liquidate field
        '------------------------------
        If NewPOPaymentRecord.Value.Liq = _minDouble AndAlso "OLRYEZ".Contains(statusCode) Then
            ' _minDouble marks an amount that was never entered. For actions O, L, R, Y, E and Z,
            ' a liquidate amount must be given.
            Call DisplayStatus("Liquidate amount is required")
            qtbLiquidate.Focus()
            _CtlToSelect = qtbLiquidate
            Return False
        End If

        ' In edit mode, changing an existing line's action to C or O is allowed only on the last
        ' line. For example, with three payments, editing index 1 is refused and editing index 2
        ' is allowed. Keeping the same code is always allowed.
        If Mode = TELTANOREnumerations.DATA_FORM_MODE.EDIT_MODE Then
            Dim currRecStatusCode As String = CurrPOPaymentRecord.Value.Status
            If "CO".Contains(statusCode) Then
                If Not currRecStatusCode = statusCode Then
                    If CurrTransactionLineIdx < (CurrPOPaymentRecords.POPayments.Length - 1) Then
                        Call DisplayStatus("Cannot change the payment type to " & statusCode & " except on the last transaction")
                        _CtlToSelect = qcbStatus
                        Return False
                    End If
                End If
            End If
        End If

        ' For payment actions F, M and P, the payment amount is required.
        If NewPOPaymentRecord.Value.Amount = _minDouble AndAlso "FMP".Contains(statusCode) Then
            Call DisplayStatus("Please specify the amount")

            qtbPayment.Focus()
            _CtlToSelect = qtbPayment
            Return False
        End If


        ' For a P payment with no liquidate amount, the liquidate amount defaults to the payment,
        ' capped at CurrBalance. For example, a payment of 300 against a balance of 250 gives a
        ' liquidate of 250.
        If statusCode = "P" Then
            '   Value the reduction amount with the payment amount if no liquidation amount was given
            If NewPOPaymentRecord.Value.Liq = _minDouble Then
                If CDec(ExtractNumericAmountFromDollarAmount(qtbPayment.Text)) <= CurrBalance Then
                    qtbLiquidate.Text = qtbPayment.Text
                Else
                    ' _fillOutLiq is raised only for the duration of this ValidateNumericFields
                    ' call, which handles the text written into qtbLiquidate here.
                    _fillOutLiq = True
                    qtbLiquidate.Text = CurrBalance.ToString
                    Call ValidateNumericFields(qtbLiquidate, New System.ComponentModel.CancelEventArgs())
                    _fillOutLiq = False
                End If
                ' The liquidate value is parsed back from the textbox and stored by reading Value
                ' into a local, changing it and assigning the whole Value back. The same pattern
                ' is used for every field change in this method.
                Dim liqPayment As PO_PAYMENT = NewPOPaymentRecord.Value
                liqPayment.Liq = ExtractNumericAmountFromDollarAmount(qtbLiquidate.Text)
                NewPOPaymentRecord.Value = liqPayment
            End If

        End If

        ' Actions L, R, E and Z carry no payment amount. The stored amount and the textbox are
        ' forced to 0, with _fillOutAmt raised around the field validation.
        If "LREZ".Contains(statusCode) Then
            Dim amountPayment As PO_PAYMENT = NewPOPaymentRecord.Value
            amountPayment.Amount = 0
            NewPOPaymentRecord.Value = amountPayment
            qtbPayment.Text = "0"
            _fillOutAmt = True
            Call ValidateNumericFields(qtbPayment, New System.ComponentModel.CancelEventArgs())
            _fillOutAmt = False
        End If

        ' Any amount still holding the _minDouble marker is turned into 0 here. The budget and
        ' limit arithmetic below therefore works only with real numbers.
        If NewPOPaymentRecord.Value.Liq = _minDouble Then
            Dim zeroLiqPayment As PO_PAYMENT = NewPOPaymentRecord.Value
            zeroLiqPayment.Liq = 0
            NewPOPaymentRecord.Value = zeroLiqPayment
        End If
        If NewPOPaymentRecord.Value.Amount = _minDouble Then
            Dim zeroAmountPayment As PO_PAYMENT = NewPOPaymentRecord.Value
            zeroAmountPayment.Amount = 0
            NewPOPaymentRecord.Value = zeroAmountPayment
        End If


        'Quick validate and fill out those fields whose validation behavior does
        'not depend on the values of other form fields.
        Call ValidateNumericFields(qtbLiquidate, New System.ComponentModel.CancelEventArgs())
        Dim budgetCheckRequired As Boolean = False

        ' The budget check is first marked as required for actions O, F, P, E and Z, unless the
        ' account balance flag is one of the listed letters.
        If "OFPEZ".Contains(statusCode) AndAlso Not " XNP".Contains(_ActBalFlag) Then
            budgetCheckRequired = True
        End If
        Dim currentRecValue As Decimal = 0
        Dim liqValue As Decimal = Decimal.Zero
        Dim payValue As Decimal = Decimal.Zero
        Dim budgetCheckValue As Decimal = Decimal.Zero

        Try
            ' The starting value is the encumbered amount of the PO account line at _AIIndex. Any
            ' failure reading or parsing it leaves the value at 0.
            currentRecValue = ExtractNumericAmountFromDollarAmount(CurrPurchaseOrderRecord._PurchaseOrder.AccountInfo(_AIIndex).Amount)
        Catch ex As Exception
            'Do nothing so currRecValue can stay 0
        End Try
        If (Not CurrPOPaymentRecords Is Nothing) Then
            If (Not CurrPOPaymentRecords.POPayments Is Nothing) Then
                ' Replays the existing payments in order to get the remaining encumbrance. An O
                ' record resets the value to its own Liq, and every other record subtracts its
                ' Liq. For example, 1000 with P (Liq 200) then L (Liq 100) gives 700. O (Liq 500)
                ' then P (Liq 200) gives 300.
                For Each paymentRecord As POManager.POPaymentRecord In CurrPOPaymentRecords.POPayments

                    Dim recStatus As String = paymentRecord.Value.Status
                    If Not recStatus Is Nothing Then
                        If Trim(recStatus) = "O" Then
                            currentRecValue = CDec(paymentRecord.Value.Liq)
                        Else
                            currentRecValue = currentRecValue - CDec(paymentRecord.Value.Liq)
                        End If
                    End If
                Next paymentRecord
            End If
        Else
            ' With no payment records object, the function exits with the default False.
            Call DisplayStatus("Purchase Order record missing")
            Exit Function
        End If


        '--Liquidate

        If "CFX".Contains(statusCode) Then
            ' C, F and X liquidate everything that is left. In add mode this is the replayed
            ' remaining value; in edit mode it is CurrBalance.
            If Mode = TELTANOREnumerations.DATA_FORM_MODE.ADD_MODE Then
                liqValue = currentRecValue
            Else
                liqValue = CDec(CurrBalance)
            End If
        ElseIf "OPLRMEYZ".Contains(statusCode) Then
            ' All other actions that liquidate use the amount entered on the record.
            liqValue = CDec(NewPOPaymentRecord.Value.Liq)

        End If


        ' For P, L and R, the liquidation may not exceed what remains. In edit mode this is
        ' checked only when the liquidate amount is being raised above the stored value, and then
        ' against CurrBalance.
        If "PLR".Contains(statusCode) Then
            If Mode = TELTANOREnumerations.DATA_FORM_MODE.ADD_MODE Then
                If liqValue > currentRecValue Then
                    Call DisplayStatus("Cannot liquidate more than balance")
                    qtbLiquidate.Focus()
                    _CtlToSelect = qtbLiquidate
                    Return False
                End If
            ElseIf Mode = TELTANOREnumerations.DATA_FORM_MODE.EDIT_MODE Then
                If CurrPOPaymentRecord.Value.Liq < CDbl(liqValue) Then
                    If CDbl(liqValue) > CurrBalance Then
                        Call DisplayStatus("Cannot liquidate more than balance")
                        qtbLiquidate.Focus()
                        _CtlToSelect = qtbLiquidate
                        Return False
                    End If
                End If
            End If
        End If


        '--Payment
        If "FMP".Contains(statusCode) Then
            ' Only F, M and P contribute a payment value. For all other actions it stays 0.
            payValue = CDec(NewPOPaymentRecord.Value.Amount)
        End If


        ' M is a minus payment, so both values are negated. For example, entering 50 gives -50 for
        ' both liquidate and payment.
        If statusCode = "M" Then
            '--Because it is a minus payment, the amount entered will be automatically negated.
            liqValue = liqValue * (-1)

            payValue = payValue * (-1)

        End If


        '--BudgetCheckValue is calculated last.
        If statusCode = "O" Then
            ' The amount to check against the budget depends on the action. O checks its whole
            ' liquidation. F checks what it pays beyond the remaining value (for example, pay 1200
            ' against 1000 remaining gives 200). P checks what it pays beyond its liquidation (pay
            ' 300, liquidate 250 gives 50). E and Z check liquidation minus the remaining value.
            budgetCheckValue = liqValue
        ElseIf statusCode = "F" AndAlso payValue > currentRecValue Then
            budgetCheckValue = payValue - currentRecValue
        ElseIf statusCode = "P" AndAlso payValue > liqValue Then
            budgetCheckValue = payValue - liqValue
        ElseIf "EZ".Contains(statusCode) Then
            budgetCheckValue = liqValue - currentRecValue

        End If

        'Budget posting type: 
        budgetCheckRequired =
                        (budgetCheckRequired) OrElse ((_ActBalFlag = "P") AndAlso
                    ((_BudCheckFlag = "S") Or (_BudCheckFlag = "H")))

        ' Whatever the flags say, no budget check is made unless the amount to check is positive.
        ' Every branch above can leave it at 0 or below.
        budgetCheckRequired = budgetCheckRequired And (budgetCheckValue > 0)

        If budgetCheckRequired Then
            Dim currentBuffer As Decimal = 0
            Dim newBuffer As Decimal = 0

            If (Not CurrPOPaymentRecords.POPayments Is Nothing) Then

                ' Builds an adjustment from earlier payments tagged A (added) or D (deleted). An O
                ' record counts its Liq, and F, P, C, L and R count Amount minus Liq. A-tagged
                ' amounts are added and D-tagged amounts are subtracted.
                For Each paymentRecord As POManager.POPaymentRecord In CurrPOPaymentRecords.POPayments
                    newBuffer = 0
                    If (Not paymentRecord.Value.Tag Is Nothing) Then
                        If paymentRecord.Value.Tag.ToString = "A" OrElse
                            paymentRecord.Value.Tag.ToString = "D" Then
                            'Payments that decrease the PO value.
                            If paymentRecord.Value.Status = "O" Then
                                newBuffer = CDec(paymentRecord.Value.Liq)
                            ElseIf "FPCLR".Contains(paymentRecord.Value.Status) Then
                                newBuffer = CDec(paymentRecord.Value.Amount) - CDec(paymentRecord.Value.Liq)
                            End If
                        End If
                    End If

                    ' For example, an A-tagged P with Amount 300 and Liq 250 adds 50, and a
                    ' D-tagged O with Liq 100 subtracts 100, for a net adjustment of -50.
                    If Not newBuffer = Decimal.Zero Then
                        If (Not paymentRecord.Value.Tag Is Nothing) AndAlso
                        paymentRecord.Value.Tag.ToString = "A" Then
                            currentBuffer = currentBuffer + newBuffer
                        Else
                            currentBuffer = currentBuffer - newBuffer
                        End If
                    End If
                Next paymentRecord

            End If

            ' The tagged-payment adjustment is added on top of this payment's own amount before
            ' the server is asked.
            budgetCheckValue = budgetCheckValue + currentBuffer

            Try
                Dim requestBuffer As GlobalServerCalls.BudgetCheckRequestBuffer
                Dim budgetCheckResult As GlobalServerCalls.BudgetCheckResultInfo
                ' The loop runs again only in one case: a hard SE error when not in override mode,
                ' where the user sets the override password and override mode is then on. Every
                ' other outcome leaves the loop or returns.
                Do
                    ' The posting type is set on the main form before each request, as the budget
                    ' flag followed by "POPYMT".
                    EntryPoint._mainForm.BudgetCheckPostingType = _BudCheckFlag & "POPYMT"
                    requestBuffer = New GlobalServerCalls.BudgetCheckRequestBuffer(TELTANORClass.UserYear, TELTANORClass.UserDiNo,
                        CurrAccountRecord.Value.Acctclass, CStr(budgetCheckValue),
                        _BudgetTypeFlagPO, "POPYMT")
                    budgetCheckResult = GlobalServerCalls.PerformBudgetCheck(EntryPoint._MySocketProxy, requestBuffer, 0)

                    With budgetCheckResult
                        ' For a warning, the user decides: No stops the save and shows the
                        ' message, and Yes accepts the payment.
                        If .IsWarning Then
                            Dim bcwMsg As MsgBoxResult
                            bcwMsg = MsgBox(.ToString & vbCrLf & "Do you want to save this record?", MsgBoxStyle.YesNo, "Budget check warning")
                            If bcwMsg = MsgBoxResult.No Then
                                Call DisplayStatus(.ToString)
                                Return False
                            End If
                            Exit Do
                        ElseIf .IsHardError Then
                            Select Case .StatusCode
                                ' SE is the only hard error that can be overridden. In override
                                ' mode, the user may accept it, and the record is then marked with
                                ' OverrideTrans = "Y".
                                Case "SE"
                                    If _IsOverrideMode Then
                                        Dim sebcMsg As MsgBoxResult
                                        sebcMsg = MsgBox(.ToString & vbCrLf & "Do you want to save this record?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question,
                                                  "Budget check warning - Override Mode")
                                        If sebcMsg = MsgBoxResult.No Then
                                            Call DisplayStatus(.ToString)
                                            Return False
                                        End If
                                        'Mark current purchase order record as overridden
                                        Dim overridePayment As PO_PAYMENT = NewPOPaymentRecord.Value
                                        overridePayment.OverrideTrans = "Y"
                                        NewPOPaymentRecord.Value = overridePayment
                                        Exit Do
                                    Else
                                        ' Outside override mode, OK opens the override password
                                        ' menu item. If that turns override mode on, the loop
                                        ' repeats the budget check so the override prompt above is
                                        ' shown.
                                        Call DisplayStatus(.ToString)
                                        Dim sebce As DialogResult = MessageBox.Show(.ToString() &
                                            vbCrLf & vbCrLf & "To authorize this transaction, use the override password for your district.  ", "Budget check error - Requires Override Password", MessageBoxButtons.OKCancel,
                                            MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1, "Set the override password",
                                            "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0)
                                        Select Case sebce
                                            Case System.Windows.Forms.DialogResult.OK
                                                OverridePWMenuItem.PerformClick()
                                                If _IsOverrideMode Then
                                                    '... go on and perform the budget check again in override mode
                                                Else
                                                    Return False
                                                End If
                                            Case Else
                                                Return False
                                        End Select
                                    End If
                                ' Any other hard error is final: it is shown and the save is
                                ' refused.
                                Case Else
                                    MsgBox(.ToString, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Budget check error")
                                    Call DisplayStatus(.ToString)
                                    Return False
                            End Select
                        Else
                            ' No warning and no hard error means the budget check passed.
                            Exit Do
                        End If
                    End With
                Loop
            Catch ex As Exception
                'Do not save when the budget check cannot be completed.
                Call DisplayStatus("Budget check could not be completed: " & ex.Message)
                ' Any exception from the server call or the dialogs refuses the save, so a record
                ' is never stored without a finished budget check.
                Return False
            End Try

        End If

        'Validate the total paid for the PO record doesn't exceed maximum
        '   If new total paid exceeds maximum vendor allowed, then the payment is rejected.
        '   Maximum payment limit is specified in the GO table (for the Payment Over Encumbrance Percent.)
        'Payment Exceeds Enc Total
        '   If the new total paid exceeds the encumbrance, then a warning is given.

        'Perform extra PO limit checking
        If "PFLR".Contains(statusCode) Then
            Dim poMaxLimit As Decimal = Decimal.Zero
            If poMaxLimit = Decimal.Zero Then
                ' The GO percentage for POPYMT is turned into a fraction. For example, 10 becomes
                ' 0.10.
                poMaxLimit = CDec(GlobalServerCalls.GetGoPercent("POPYMT")) / 100
            End If
            Dim overrideOverpayPercent As Decimal = Decimal.Zero
            Try
                ' A user-level override percentage replaces the GO value when it is non-zero. A
                ' value without a leading dot gets one, so "15" is read as 0.15. Any failure while
                ' reading or parsing leaves the override at 0.
                Dim overrideValue As String = UserSecurityManager.USERSEC_POPYMT.PaymentOverEncumbranceOverride
                If overrideValue.Substring(0, 1) <> "." Then
                    overrideValue = "." & overrideValue
                End If
                Decimal.TryParse(overrideValue, overrideOverpayPercent)
            Catch ex As Exception
            End Try
            If overrideOverpayPercent <> 0 Then
                poMaxLimit = overrideOverpayPercent
            End If

            ' The limit block runs when either a percentage limit or the user's tiered cap table
            ' (POCAPS) is present.
            If poMaxLimit <> 0 OrElse UserSecurityManager.USERSEC_POCAPS.IsFound Then
                Dim ActEncBudget As Decimal = Decimal.Zero
                Dim totalPaid As Decimal = Decimal.Zero
                Dim POCAPFExceedsTotal As Decimal = Decimal.Zero
                Dim vendorMaxPayment As Decimal = Decimal.Zero
                Dim exceedsVendorMaxPayment As Boolean = False

                'Calculate ActEncBudget (encumbrance limit) from the purchase order record.
                Try
                    ActEncBudget = ExtractNumericAmountFromDollarAmount(CurrPurchaseOrderRecord._PurchaseOrder.AccountInfo(_AIIndex).Amount)
                Catch ex As Exception
                    'Do nothing so ActEncBudget can stay 0
                End Try

                'Calculate total Paid from the other payments

                If (Not CurrPOPaymentRecords.POPayments Is Nothing) Then

                    For Each paymentRecord As POManager.POPaymentRecord In CurrPOPaymentRecords.POPayments

                        ' AndAlso binds tighter than OrElse. Outside edit mode, every existing
                        ' payment is counted. In edit mode, a payment is counted only if its
                        ' RecNumber differs from the line being edited and, when
                        ' AllowLastItemChangeOnly is set, it is not the last payment in the list.
                        If Mode <> TELTANOREnumerations.DATA_FORM_MODE.EDIT_MODE OrElse (Not AllowLastItemChangeOnly OrElse
                            Not paymentRecord.Equals(CurrPOPaymentRecords.POPayments(CurrPOPaymentRecords.POPayments.Length - 1))) AndAlso
                            paymentRecord.RecNumber <> CurrPOPaymentRecord.RecNumber Then

                            ' P adds its amount to the total paid. M with a liquidation lowers the
                            ' encumbrance, and M without one adds its amount to the total paid. O
                            ' restarts both figures from its own Liq, so only payments after the
                            ' latest O count. L and R only lower the encumbrance.
                            If paymentRecord.Value.Status = "P" Then
                                totalPaid = totalPaid + CDec(paymentRecord.Value.Amount)
                            ElseIf paymentRecord.Value.Status = "M" Then
                                If paymentRecord.Value.Liq <> 0 Then
                                    ActEncBudget = ActEncBudget - CDec(paymentRecord.Value.Liq)
                                End If
                                If paymentRecord.Value.Liq = 0 Then
                                    totalPaid = totalPaid + CDec(paymentRecord.Value.Amount)
                                End If
                            ElseIf paymentRecord.Value.Status = "O" Then
                                ActEncBudget = CDec(paymentRecord.Value.Liq)
                                totalPaid = 0
                            ElseIf "LR".Contains(paymentRecord.Value.Status) Then
                                ActEncBudget = ActEncBudget - CDec(paymentRecord.Value.Liq)
                            End If

                        End If
                    Next paymentRecord
                End If


                ' The percentage ceiling is the encumbrance plus its percentage. For example, 1000
                ' with 0.10 gives 1100. The payment being validated is then added to the total
                ' paid.
                POCAPFExceedsTotal = ActEncBudget + (poMaxLimit * ActEncBudget)
                totalPaid = totalPaid + payValue

                vendorMaxPayment = ActEncBudget

                ' Only when the percentage ceiling is exceeded, the first cap tier whose high
                ' value is at or above the encumbrance adds its allowance. For example, with tiers
                ' of 500 and 5000 allowing 50 and 200, an encumbrance of 1000 raises 1100 to 1300.
                If totalPaid > POCAPFExceedsTotal AndAlso UserSecurityManager.USERSEC_POCAPS.IsFound Then
                    For limitIndex As Integer = 0 To UserSecurityManager.USERSEC_POCAPS.ValsCount - 1
                        If CDbl(ActEncBudget) <= UserSecurityManager.USERSEC_POCAPS.HighVals(limitIndex) Then
                            POCAPFExceedsTotal = POCAPFExceedsTotal + CDec(UserSecurityManager.USERSEC_POCAPS.PaidVals(limitIndex))
                            Exit For
                        End If
                    Next limitIndex
                End If

                ' A separate vendor maximum applies only on a QDBI server, and only when the
                ' matching tier's over-pay flag is set. It is the encumbrance plus that tier's
                ' maximum over-payment.
                If UserSecurityManager.USERSEC_POCAPS.IsFound Then
                    For limitIndex As Integer = 0 To UserSecurityManager.USERSEC_POCAPS.ValsCount - 1
                        If CDbl(ActEncBudget) <= UserSecurityManager.USERSEC_POCAPS.HighVals(limitIndex) Then
                            If EntryPoint._MySocketProxy.ServerDataType = "QDBI" AndAlso UserSecurityManager.USERSEC_POCAPS.MaxOverPayFlag(limitIndex) Then
                                vendorMaxPayment = vendorMaxPayment + CDec(UserSecurityManager.USERSEC_POCAPS.MaxOverPay(limitIndex))
                                exceedsVendorMaxPayment = True
                            End If
                            Exit For
                        End If
                    Next limitIndex
                End If

                ' The payment is rejected outright when it exceeds the percentage ceiling (only if
                ' a percentage is in force) or the vendor maximum (only if one was set above).
                If (poMaxLimit <> 0 AndAlso totalPaid > POCAPFExceedsTotal) OrElse
                            (exceedsVendorMaxPayment AndAlso totalPaid > vendorMaxPayment) Then
                    'Payment exceeds maximum payment limit. *REJECTED* 
                    Call DisplayStatus("Payment exceeds maximum payment limit." & vbCrLf &
                        "This payment is *REJECTED*.")
                    _CtlToSelect = qtbPayment
                    ValidateData = False
                    Exit Function
                End If

                'Payment exceeds encumbrance total warning 
                If totalPaid > ActEncBudget Then
                    ' Going over the encumbrance itself, while staying within the ceilings, is
                    ' only a warning. The default button is the second one, so pressing Enter
                    ' cancels the payment.
                    Dim dlgResult As DialogResult
                    dlgResult = MessageBox.Show("WARNING:" & vbCrLf &
                                                "Payment will exceed encumbrance total.",
                                                    "Payment exceeds encumbrance",
                                                MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation,
                                                MessageBoxDefaultButton.Button2, "OK",
                                                "Accept Payment", "Cancel Payment", "Cancel", "Abort", "Retry", "Ignore",
                                                0, Nothing, HorizontalAlignment.Left, False, "OK", 0)
                    If dlgResult = DialogResult.No Then
                        _CtlToSelect = qtbPayment
                        Return False
                    End If
                End If
            End If

        End If

        'Validate the invoice date
        Dim rightNow As Date
        rightNow = Date.Today
        ' The invoice date default comes from the software date for the logon fiscal year, which
        ' replaces today's date assigned just before.
        rightNow = GlobalServerCalls.GetSoftwareDateForLogonFY()

        'If invoice date needs to be validated and it is blank...
        If "CNOLREXYZ".Contains(statusCode) AndAlso isZeroDate(NewPOPaymentRecord.Value.InvDate) Then
            '... then set it to the current date
            Dim invDatePayment As PO_PAYMENT = NewPOPaymentRecord.Value
            ' For these actions, a blank invoice date is filled in on both the record and the date
            ' picker, so the fiscal year check below always sees a date.
            invDatePayment.InvDate = rightNow
            NewPOPaymentRecord.Value = invDatePayment
            qdpInvoiceDate.Value = rightNow
        End If

        ' X, Y and Z actions must carry an invoice date inside the user's fiscal year.
        If "XYZ".Contains(statusCode) AndAlso Not IsDateInFiscalYear(TELTANORClass.UserYear, NewPOPaymentRecord.Value.InvDate) Then
            Call DisplayStatus("Invoice date must be withing Fiscal Year")
            qdpInvoiceDate.Focus()
            _CtlToSelect = qdpInvoiceDate
            ValidateData = False
            Exit Function
        End If
        ' The invoice number, entered in the description box, is required for every action listed
        ' here.
        If "CFMNOPXYEZ".Contains(statusCode) AndAlso String.IsNullOrEmpty(Trim(NewPOPaymentRecord.Value.InvNo)) Then
            Call DisplayStatus("Invoice number(description) is required")
            qtbDescription.Focus()
            _CtlToSelect = qtbDescription
            ValidateData = False
            Exit Function
        End If

        'Make the vendor / invno combination unique
        '   Only check for payment type statuses
        If "FMP".Contains(statusCode) AndAlso GlobalServerCalls.GetGoDupInvCheck("POPYMT", 20) Then
            ' The duplicate invoice check runs only for payment actions, only when the GO setting
            ' enables it, and only when there is a vendor. In edit mode, the vendor and invoice
            ' number of the record being edited are also sent with the request.
            If Not CurrVendorRecord Is Nothing Then
                Dim xCheckDupsResult As GlobalServerCalls.CheckDuplicateInvoiceResult
                If Mode = TELTANOREnumerations.DATA_FORM_MODE.ADD_MODE Then
                    xCheckDupsResult = GlobalServerCalls.CheckDuplicateInvoice(EntryPoint._MySocketProxy, New GlobalServerCalls.CheckDuplicateInvoiceRequestParms(TELTANORClass.UserDiNo, CurrVendorRecord.Value.No, NewPOPaymentRecord.Value.InvNo))
                Else
                    xCheckDupsResult = GlobalServerCalls.CheckDuplicateInvoice(EntryPoint._MySocketProxy, New GlobalServerCalls.CheckDuplicateInvoiceRequestParms(TELTANORClass.UserDiNo, CurrVendorRecord.Value.No, NewPOPaymentRecord.Value.InvNo,
                    CurrVendorRecord.Value.No, CurrPOPaymentRecord.Value.InvNo))
                End If
                ' A duplicate is a soft stop: Yes keeps the record, and No returns focus to the
                ' description box.
                If xCheckDupsResult.IsDuplicateInvoice Then
                    If MsgBox(Trim(xCheckDupsResult.ErrMessage) & vbCrLf &
                               "Do you want to add this PO record?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Duplicate Invoice detected") = MsgBoxResult.No Then
                        DisplayStatus(Trim(xCheckDupsResult.ErrMessage))
                        qtbDescription.Focus()
                        _CtlToSelect = qtbDescription
                        ValidateData = False
                        Exit Function
                    End If
                End If
            End If
        End If


        '   Create a 1099 populated to N's if blank
        If String.IsNullOrEmpty(Trim(NewPOPaymentRecord.Value.Pm1099)) AndAlso (Not "PFM".Contains(statusCode)) Then
            ' For actions other than P, F and M, a blank 1099 flag becomes "N". The combobox is
            ' moved to index 1 to match, and any error from doing so is ignored.
            Dim pm1099Payment As PO_PAYMENT = NewPOPaymentRecord.Value
            pm1099Payment.Pm1099 = "N"
            NewPOPaymentRecord.Value = pm1099Payment
            Try
                qcb1099.SelectedIndex = 1
            Catch ex As Exception
                'Just ignore the setting of a value to the combobox.
            End Try
        End If

        '   Populate a '1099 not set up' warning 
        If Not CurrVendorRecord Is Nothing AndAlso Not CurrVendorRecord.Value.Ve1099Flag = "Y" AndAlso
                    Not NewPOPaymentRecord.Value.Pm1099 = "N" AndAlso
                    Not String.IsNullOrEmpty(Trim(NewPOPaymentRecord.Value.Pm1099)) Then
            ' A 1099 value other than N on a vendor not flagged for 1099s needs the user's
            ' confirmation to go on.
            If MsgBox("Vendor NOT set up for 1099s." & vbCrLf &
                "Override Vendor?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "1099 not set up") = MsgBoxResult.No Then
                DisplayStatus("Vendor NOT set up for 1099s.")
                qcb1099.Focus()
                _CtlToSelect = qcb1099
                ValidateData = False
                Exit Function
            End If

        End If


        'Clear the checkbox value
        frmChangePOPaymentsXUpdateAllSeparateCheck = False

        ' When this form was opened from the payments list form, that form is asked whether the
        ' separate-check value agrees with its other payments. On disagreement, the user picks one
        ' value for all payments.
        Dim CallingFormAsPOPaymentsX As frmPOPaymentsX = TryCast(CallingForm, frmPOPaymentsX)
        If CallingFormAsPOPaymentsX IsNot Nothing Then
            If CallingFormAsPOPaymentsX.CheckSeparateFlag(CStr(IIf(qchkSeparateCheck.Checked,
                                                                   "Y", ""))) = False Then
                Try
                    Dim resultFromMsg As frmCustomMessage.Result
                    Dim customMessage As New frmCustomMessage("Select Separate Check Value",
                        "One or more payments on this purchase order are marked as Separate Check. All payments must have the same value.",
                        "Mark all Separate", "Mark all not Separate", "Cancel", 3, 0, False)
                    Try
                        customMessage.ShowDialog()
                        resultFromMsg = customMessage.CustomResult
                    Catch ex As Exception
                    End Try

                    ' Button1 selects "Y" for all, Button2 selects blank for all, and any other
                    ' result, including a failed dialog, cancels validation.
                    If resultFromMsg = frmCustomMessage.Result.Button1 Then
                        'Value of all other payments is to be set to the separate check value.
                        Try
                            frmChangePOPaymentsXUpdateAllSeparateCheck = True
                            frmChangePOPaymentsXSeparateCheckValue = "Y"
                        Catch ex As Exception
                        End Try

                    ElseIf resultFromMsg = frmCustomMessage.Result.Button2 Then
                        'Value of all other payments is to be set to the separate check value.
                        Try
                            frmChangePOPaymentsXUpdateAllSeparateCheck = True
                            frmChangePOPaymentsXSeparateCheckValue = ""
                        Catch ex As Exception
                        End Try
                    Else
                        Return False
                    End If
                Catch ex As Exception
                End Try

            End If

        End If



        'Set all the other unpaid payments to the separate check value.
        If Not frmChangePOPaymentsXUpdateAllSeparateCheck Then
            ' When no choice was made above, unpaid P and F payments are scanned for a
            ' separate-check value that differs from the checkbox. The user is asked only once,
            ' because each choice leaves the loop.
            If Not CurrPOPaymentRecords.POPayments Is Nothing Then
                For Each PaymentRecord As POManager.POPaymentRecord In CurrPOPaymentRecords.POPayments
                    If isZeroDate(PaymentRecord.Value.DatePaid) Then
                        If PaymentRecord.Value.Status = "P" OrElse
                            PaymentRecord.Value.Status = "F" Then
                            Dim separateCheckValue As String = CStr(IIf(qchkSeparateCheck.Checked, "Y", ""))
                            If Not PaymentRecord.Value.DescRfu = separateCheckValue Then
                                'Display a warning that this value is different from the
                                'rest of the payments on screen.
                                'Only display it once.
                                Try
                                    Dim resultFromMsg As frmCustomMessage.Result
                                    Dim customMessage As New frmCustomMessage("Select Separate Check Value",
                                        "One or more payments on this purchase order are marked as Separate Check. All payments must have the same value.",
                                        "Mark all Separate", "Mark all not Separate", "Cancel", 3, 0, False)
                                    Try
                                        customMessage.ShowDialog()
                                        resultFromMsg = customMessage.CustomResult
                                    Catch ex As Exception
                                    End Try
                                    ' Here the choice is also written to the record being saved,
                                    ' and the loop is left at once.
                                    If resultFromMsg = frmCustomMessage.Result.Button1 Then
                                        Try
                                            frmChangePOPaymentsXUpdateAllSeparateCheck = True
                                            frmChangePOPaymentsXSeparateCheckValue = "Y"
                                            Dim separatePayment As PO_PAYMENT = NewPOPaymentRecord.Value
                                            separatePayment.DescRfu = "Y"
                                            NewPOPaymentRecord.Value = separatePayment
                                            Exit For
                                        Catch ex As Exception
                                        End Try
                                    ElseIf resultFromMsg = frmCustomMessage.Result.Button2 Then
                                        Try
                                            frmChangePOPaymentsXUpdateAllSeparateCheck = True
                                            frmChangePOPaymentsXSeparateCheckValue = ""
                                            Dim notSeparatePayment As PO_PAYMENT = NewPOPaymentRecord.Value
                                            notSeparatePayment.DescRfu = ""
                                            NewPOPaymentRecord.Value = notSeparatePayment
                                            Exit For
                                        Catch ex As Exception

                                        End Try
                                    Else
                                        ' Cancel, or a dialog result that is not one of the two
                                        ' buttons, refuses the save.
                                        Return False
                                    End If
                                Catch ex As Exception
                                End Try
                            End If

                        End If
                    End If
                Next PaymentRecord
            End If


        End If

        ' Once a value has been chosen for all payments, the save-all flag is raised, and every
        ' unpaid P or F payment in the list gets the chosen separate-check value.
        If frmChangePOPaymentsXUpdateAllSeparateCheck Then
            frmChangePOPaymentsXClosingWithSaveALL = True

            For Each PaymentRecord As POManager.POPaymentRecord In CurrPOPaymentRecords.POPayments
                If isZeroDate(PaymentRecord.Value.DatePaid) Then
                    If PaymentRecord.Value.Status = "P" OrElse
                            PaymentRecord.Value.Status = "F" Then
                        Dim paymentValue As PO_PAYMENT = PaymentRecord.Value
                        paymentValue.DescRfu = frmChangePOPaymentsXSeparateCheckValue
                        PaymentRecord.Value = paymentValue
                    End If
                End If
            Next PaymentRecord
        End If

        ' Reaching this point means every check passed or was accepted by the user.
        Return True
    End Function


End Class
