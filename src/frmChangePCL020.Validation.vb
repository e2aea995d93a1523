' Validates a payment line entered on this form before it is saved, and exposes the form's working
' state through simple properties. ValidateData runs checks in a fixed order: line-count limits,
' payment type, batch, vendor, amounts against the remaining balance, a server budget check, a
' look-ahead payment cap, the invoice number and the 1099 setting. It stops at the first failing
' check, which shows a status message, may focus a control and records it in _CtlToSelect before
' returning False. Along the way it writes normalized values back into NewEMRecord.Value, such as
' the default liquidate amount, a zero batch, the override flag and the 1099 flag.
Imports TELTANORSystem.Databases
Imports TELTANORSystem.GUI
Imports System.Data.SqlClient
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.TELTANORNetBase.TELTANORClass
Imports System.ComponentModel
Imports System.Windows.Forms

Partial Public Class frmChangePCL020
    Inherits System.Windows.Forms.Form
    Implements IDataForm

    Public Function ValidateData() As Boolean Implements IDataForm.ValidateData
        ' Cleared so that a failing check can name the control that needs attention; a successful
        ' run leaves it Nothing.
        _CtlToSelect = Nothing
        ' Lets pending window messages be processed before the status text is shown and the slower
        ' checks begin.
        Application.DoEvents()
        DisplayStatus("Validating Data ...")

        ' In AddNew mode a full payment list is rejected here before any other check. The message
        ' goes to the status bar and focus moves to the next-contract control.
        If _mode = TELTANOREnumerations.DATA_FORM_MODE.AddNew AndAlso CurrEMPaymentRecords IsNot Nothing _
           AndAlso CurrEMPaymentRecords.EMPayments IsNot Nothing _
           AndAlso CurrEMPaymentRecords.EMPayments.Length >= MAX_PAYMENT_LINES_PLUS_ONE Then
            DisplayStatus("No more payments allowed.")
            If tstNextCL.CanSelect Then tstNextCL.Focus()
            _CtlToSelect = Nothing
            Return False
        End If

        ' The payment type is the status code of the line being saved, and every later branch keys
        ' off it. Strings such as "FPR".Contains(paymentType) test whether the type is one of
        ' those letters.
        Dim paymentType = NewEMRecord.Value.Status
        If String.IsNullOrEmpty(paymentType) Then
            DisplayStatus("Please select a payment type")
            If qcbStatus.CanFocus Then qcbStatus.Focus()
            _CtlToSelect = qcbStatus
            Return False
        End If

        ' Stays -1 when there is no payment list, so none of the count thresholds below match.
        Dim numTrans = -1
        If CurrEMPaymentRecords IsNot Nothing AndAlso CurrEMPaymentRecords.EMPayments IsNot Nothing Then
            numTrans = CurrEMPaymentRecords.EMPayments.Length
        End If
        ' When adding, the count of existing lines decides the outcome: an error at the hard
        ' limit, a restriction on the type of the last allowed line, or a warning that the limit
        ' is near.
        If _mode = TELTANOREnumerations.DATA_FORM_MODE.AddNew Then
            If numTrans >= MAX_PAYMENT_LINES_PLUS_ONE Then
                MessageBox.Show("Cannot add transaction. You would exceed the maximum of One Thousand.",
                                "Save", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1,
                                "OK", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0)
                Return False
            ElseIf numTrans = MAX_PAYMENT_LINES Then
                ' At the last allowed slot, only a closing type (C, F or L) may be added.
                If paymentType <> "C" AndAlso paymentType <> "F" AndAlso paymentType <> "L" Then
                    MessageBox.Show("Cannot add transaction. The One Thousandth payment can only be " &
                                    "'C'lose, 'F'inal, or 'L'iquidate.",
                                    "Save", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1,
                                    "OK", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0)
                    Return False
                End If
            ElseIf numTrans >= MAX_PAYMENT_LINES_WARNING_LEVEL Then
                ' This only warns; validation continues after the user dismisses it.
                MessageBox.Show("Warning: You are close to the maximum of " &
                                MAX_PAYMENT_LINES.ToString() & " transactions.",
                                "Save", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1,
                                "Continue", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0)
            End If
        ElseIf _mode = TELTANOREnumerations.DATA_FORM_MODE.Editing Then
            ' When numTrans equals MAX_PAYMENT_LINES_PLUS_ONE, index MAX_PAYMENT_LINES is the last
            ' zero-based element. The status tested is the new payment type being saved on
            ' that line.
            If numTrans = MAX_PAYMENT_LINES_PLUS_ONE AndAlso
                _currTransactionLineIdx = MAX_PAYMENT_LINES AndAlso
                paymentType <> "C" AndAlso
                paymentType <> "F" AndAlso
                paymentType <> "L" Then
                MessageBox.Show("Cannot add transaction. The One Thousandth payment can only be " &
                                "'C'lose, 'F'inal, or 'L'iquidate.",
                                "Save", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1,
                                "OK", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0)
                Return False
            End If
        End If

        'Batch check
        If qcbBatchNumber.Editable AndAlso qcbBatchNumber.Visible AndAlso CurrBatchEnvironment.BatchType <> GlobalServerCalls.BatchEnvironment.BatchTypes.None Then
            ' Two separate failures: nothing is selected in the list, or the selection shows blank
            ' text.
            If qcbBatchNumber.SelectedIndex = -1 Then
                DisplayStatus("Batch Number missing")
                If qcbBatchNumber.CanFocus Then qcbBatchNumber.Focus()
                _CtlToSelect = qcbBatchNumber
                Return False
            ElseIf Trim(qcbBatchNumber.Text) = "" Then
                DisplayStatus("Batch No. missing")
                If qcbBatchNumber.CanFocus Then qcbBatchNumber.Focus()
                _CtlToSelect = qcbBatchNumber
                Return False
            Else
                'check if batch no. is provided
                Dim tmpBatchMetaData As GlobalServerCalls.BatchMetaData = TryCast(GetSelectedListItemTag(qcbBatchNumber), GlobalServerCalls.BatchMetaData)

                ' The selected list item must carry batch metadata in its tag; without it the
                ' batch cannot be checked any further.
                If tmpBatchMetaData Is Nothing Then
                    'If BatchEnvironment is Standard or Standard Revolving, we require BatchRecord to have verified the completeness and status of the batch
                    DisplayStatus("Batch not found")
                    If qcbBatchNumber.CanFocus Then qcbBatchNumber.Focus()
                    _CtlToSelect = qcbBatchNumber
                    Return False
                End If

                ' Date-controlled batches also need the payment due date to fit the batch. The
                ' helper returns the reason in errMsg.
                If tmpBatchMetaData.BatchType = "X" Then
                    'need extra validation on the relationship betw batch no. and posting due date
                    Dim errMsg As String = ""

                    If Not IsXBatchAndDueDateIsOk(qcbBatchNumber, qdpPaymentDue.DateOnScreen, errMsg) Then
                        DisplayStatus(errMsg)
                        ' The control to select is chosen by matching text in the returned
                        ' message. A message that matches none of these leaves _CtlToSelect as
                        ' Nothing.
                        If errMsg.Contains(": a payment due date is required") Then
                            _CtlToSelect = qdpPaymentDue
                        ElseIf errMsg.Contains(": Payment Due Date cannot be after ") Then
                            _CtlToSelect = qdpPaymentDue
                        ElseIf errMsg.Contains(": already closed") Then
                            _CtlToSelect = qcbBatchNumber
                        End If
                        Return False
                    End If
                End If
            End If
        End If
        'Save the batch no., description and invoice date for reuse
        Dim batchText As String = ""
        ' Runs before the vendor and amount checks, so the batch, description and invoice date are
        ' kept for reuse even if validation fails later.
        SetReuseValues(GetBatchNumber(qcbBatchNumber, batchText), qtbDescription.Text, qdpInvoiceDate.DateOnScreen, batchText)

        If CurrVendorRecord Is Nothing Then
            DisplayStatus("Invalid Vendor record")
            Return False
        ElseIf HPYesNoToBoolean(CurrVendorRecord.Value.Deleted) AndAlso
            MsgBox("Inactive vendor selected. Continue?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "1099 not set up") = MsgBoxResult.No Then
            Return False
        End If

        ' Every type except R needs a batch. R lines have their batch cleared to 0 in the Else
        ' branch.
        If "R".Contains(paymentType) = False Then
            If CurrBatchEnvironment.BatchType <> GlobalServerCalls.BatchEnvironment.BatchTypes.None Then
                ' The batch record is fetched again from the server using the batch number stored
                ' on the payment, and it replaces NewEMRecord.Batch.
                NewEMRecord.Batch = GlobalServerCalls.GetBatchRecord(EntryPoint._MySocketProxy, New GlobalServerCalls.GetBatchRecordParms(UserDiNo, CurrFY, NewEMRecord.Value.Batch.ToString))
                If NewEMRecord.Batch IsNot Nothing Then
                    'check if batch status=closed or revolving type
                    'Validity already established
                    If CurrBatchEnvironment.BatchType = GlobalServerCalls.BatchEnvironment.BatchTypes.Standard Then
                        ' In a Standard environment, a revolving batch is allowed only when its
                        ' XDateCtl flag is yes, and the batch must be open.
                        If NewEMRecord.Batch.BatchType = GlobalServerCalls.BatchEnvironment.BatchTypes.StandardRevolving AndAlso HPYesNoToBoolean(NewEMRecord.Batch.Value.XDateCtl) = False Then
                            DisplayStatus("Cannot use a revolving batch")
                            qcbBatchNumber.Focus()
                            _CtlToSelect = qcbBatchNumber
                            Return False
                        End If
                        If NewEMRecord.Batch.Status <> GlobalServerCalls.BatchRecord.BatchStatus.OPEN Then
                            DisplayStatus("Batch is not open")
                            qcbBatchNumber.Focus()
                            _CtlToSelect = qcbBatchNumber
                            Return False
                        End If
                    ElseIf CurrBatchEnvironment.BatchType = GlobalServerCalls.BatchEnvironment.BatchTypes.StandardRevolving Then
                        ' In a revolving environment, the batch fails only if it is both
                        ' non-revolving and not open.
                        If NewEMRecord.Batch.BatchType <> GlobalServerCalls.BatchEnvironment.BatchTypes.StandardRevolving AndAlso NewEMRecord.Batch.Status <> GlobalServerCalls.BatchRecord.BatchStatus.OPEN Then
                            DisplayStatus("Batch is not open or revolving")
                            qcbBatchNumber.Focus()
                            _CtlToSelect = qcbBatchNumber
                            Return False
                        End If
                    End If
                    ' The server's batch kind is checked again here, so a date-controlled batch
                    ' still needs a due date.
                    If NewEMRecord.Batch.Value.Kind = "X" AndAlso isZeroDate(NewEMRecord.Value.PaymentDueDate) Then
                        DisplayStatus("Date-controlled batch " & Mid(NewEMRecord.Batch.Value.No, 1, 4) & ": a payment due date is required")
                        _CtlToSelect = qdpPaymentDue
                        Return False
                    End If
                Else
                    DisplayStatus("Batch information could not be obtained")
                    qcbBatchNumber.Focus()
                    _CtlToSelect = qcbBatchNumber
                    Return False
                End If
            End If
        Else
            ' Value is copied to a local, changed and written back, so the change reaches the
            ' record's Value property. The same pattern is used for each field update below.
            Dim paymentValue = NewEMRecord.Value
            paymentValue.Batch = 0
            NewEMRecord.Value = paymentValue
        End If

        ' _minDouble marks a numeric field left blank. A blank liquidate amount is an error only
        ' for type L, and a blank amount is an error for types F, P and R.
        If NewEMRecord.Value.Liq = _minDouble AndAlso "L".Contains(paymentType) Then
            DisplayStatus("Liquidate amount is required")
            qtbLiquidate.Focus()
            _CtlToSelect = qtbLiquidate
            Return False
        End If
        If "FPR".Contains(paymentType) AndAlso NewEMRecord.Value.Amount = _minDouble Then
            DisplayStatus("Please specify the amount")
            qtbPayment.Focus()
            _CtlToSelect = qtbPayment
            Return False
        End If
        ' For a partial payment with no liquidate amount, the payment amount is used for both the
        ' liquidate textbox and Liq.
        If paymentType = "P" AndAlso NewEMRecord.Value.Liq = _minDouble Then
            qtbLiquidate.Text = qtbPayment.Text
            Dim paymentValue = NewEMRecord.Value
            paymentValue.Liq = NewEMRecord.Value.Amount
            NewEMRecord.Value = paymentValue
        End If
        ' Only P and F lines may carry a negative amount.
        If NewEMRecord.Value.Amount < 0 AndAlso Not (paymentType = "P" Or paymentType = "F") Then
            DisplayStatus("Please enter a non-negative amount")
            qtbPayment.Focus()
            _CtlToSelect = qtbPayment
            Return False
        End If
        'If the liquidate amount was omitted and the field was left blank, set to zero. It must contain a numeric value for the calculations to work properly throughout the rest of the code.
        If NewEMRecord.Value.Liq = _minDouble Then
            Dim paymentValue = NewEMRecord.Value
            paymentValue.Liq = 0
            NewEMRecord.Value = paymentValue
        End If
        ' Called with a new CancelEventArgs; its Cancel result is not read here.
        ValidateNumericFields(qtbLiquidate, New System.ComponentModel.CancelEventArgs)

        Dim _pSBudgetCheckReqd As Boolean = False
        ' A budget check can be needed only for F or P lines with an accepted balance flag. Even
        ' then, it runs only if an overage is found below.
        If " XNP".Contains(_ActBalFlag) AndAlso "FP".Contains(paymentType) Then
            _pSBudgetCheckReqd = PCL020Manager.BudgetCheckReqd
        End If

        ' Decimal variables set to Nothing start at 0.
        Dim contractAmt As Decimal = Nothing
        Dim balanceDue As Decimal = Nothing
        Dim payAmount As Decimal = Nothing
        Dim budCheckAmt As Decimal = Nothing
        Dim encumbBuffer As Decimal = Nothing

        ' If the payables record is missing or unreadable, the exception is swallowed and the
        ' contract amount stays 0.
        Try
            contractAmt = CurrPayablesRecord.Value.Amount
        Catch ex As Exception
        End Try

        If CurrEMPaymentRecords IsNot Nothing Then
            If CurrEMPaymentRecords.EMPayments IsNot Nothing AndAlso
            CurrEMPaymentRecords.EMPayments.Length > 0 Then
                ' Walks the existing lines to get the remaining balance. Each line subtracts its
                ' Liq, but an O line resets the balance to its own Liq. For example, a contract of
                ' 1000 followed by P (Liq 200), O (Liq 900) and P (Liq 100) goes 800, 900, 800.
                For Each emPaymentRecord In CurrEMPaymentRecords.EMPayments
                    Dim curStatus = emPaymentRecord.Value.Status
                    If curStatus IsNot Nothing Then
                        'If statement added to account for canceled already paid payment record that had been added through the AddP command
                        If Mode = TELTANOREnumerations.DATA_FORM_MODE.Editing AndAlso emPaymentRecord.Equals(CurrEMPaymentRecords.EMPayments(CurrEMPaymentRecords.EMPayments.Length - 1)) Then
                        ElseIf Trim(curStatus) = "O" Then
                            contractAmt = emPaymentRecord.Value.Liq
                        Else
                            contractAmt = contractAmt - CDec(emPaymentRecord.Value.Liq)
                        End If
                    End If
                Next
            End If
        Else
            ' With no payment-list object at all, validation fails before any amounts are
            ' compared.
            DisplayStatus("Payables record missing")
            Return False
        End If
        If "FPR".Contains(paymentType) Then payAmount = NewEMRecord.Value.Amount
        ' C and F settle the whole remaining balance; L, P and R settle only their own liquidate
        ' amount.
        If "CF".Contains(paymentType) Then
            balanceDue = contractAmt
        ElseIf "LPR".Contains(paymentType) Then
            balanceDue = NewEMRecord.Value.Liq
        End If

        ' For P, L and R, the liquidate amount cannot exceed the remaining balance.
        If "PLR".Contains(paymentType) AndAlso balanceDue > contractAmt Then

            DisplayStatus("Cannot liquidate more than balance")
            qtbLiquidate.Focus()
            _CtlToSelect = qtbLiquidate
            Return False
        End If

        ' An R line with no liquidate amount uses its payment amount as the balance due.
        If paymentType = "R" And balanceDue = 0 Then balanceDue = payAmount
        If paymentType = "M" Then
            balanceDue *= -1
            payAmount *= -1
        End If

        ' Only an overpayment is budget-checked. An F payment of 600 against a balance of 500
        ' gives a check amount of 100, and a P line is measured against its own liquidate amount.
        If paymentType = "F" AndAlso payAmount > contractAmt Then
            budCheckAmt = payAmount - contractAmt
        ElseIf paymentType = "P" AndAlso payAmount > balanceDue Then
            budCheckAmt = payAmount - balanceDue
        End If

        ' Combines the earlier flag with a positive overage, so no check is made when nothing
        ' exceeds the balance.
        _pSBudgetCheckReqd = _pSBudgetCheckReqd And budCheckAmt > 0

        If _pSBudgetCheckReqd Then
            Dim encumbPayment As Decimal = 0
            ' Add Open and Not-Open payment amounts back to available encumbrance. We have to add the 
            ' amount to the request since the open payments do not affect budget checking.
            ' The reason why we have to add the non-open payments is that they HAVE been charged to the
            ' budget check (unless the Pay PCC is the same as the Encumb PCC1 and district uses encumbrance
            ' budget checking).
            If CurrEMPaymentRecords IsNot Nothing AndAlso CurrEMPaymentRecords.EMPayments IsNot Nothing Then
                ' Rebuilds the encumbrance buffer from all lines. An O line adds its Liq, while F,
                ' P, C, L and R lines add their Amount minus Liq. The total is added to the
                ' requested amount.
                For Each emPayment In CurrEMPaymentRecords.EMPayments
                    encumbPayment = 0
                    If emPayment.Value.Status = "O" Then
                        encumbPayment = emPayment.Value.Liq
                    ElseIf emPayment.Value.Status IsNot Nothing AndAlso "FPCLR".Contains(emPayment.Value.Status) Then
                        encumbPayment = CDec(emPayment.Value.Amount) - CDec(emPayment.Value.Liq)
                    End If
                    If encumbPayment <> 0 Then encumbBuffer += encumbPayment
                Next
            End If
            budCheckAmt += encumbBuffer
            If CallingForm IsNot Nothing Then
                ' CallingForm must be a frmPCL020Info. Any other form type throws
                ' InvalidCastException here, which is outside the Try below.
                _IsOverrideMode = DirectCast(CallingForm, frmPCL020Info).IsOverrideMode
            End If
            ' An exception anywhere in the budget check is caught, and validation stops as
            ' though the check had failed.
            Try
                ' The posting type is set on the main form before the request is sent.
                EntryPoint._mainForm.BudgetCheckPostingType = _BudCheckFlag & "PVPYMT"
                Dim budgetCheckInput = New GlobalServerCalls.BudgetCheckRequestBuffer(CurrFY, UserDiNo, CurrAccountRecord.Value.Acctclass, budCheckAmt, _BudgetTypeFlagCL, "PCL020")
                Dim budgetCheckResult = GlobalServerCalls.PerformBudgetCheck(EntryPoint._MySocketProxy, budgetCheckInput, 0)
                ' A warning lets the user choose whether to save. A hard error is handled case by
                ' case below.
                If budgetCheckResult.IsWarning Then
                    If MsgBox(budgetCheckResult.ToString & vbNewLine & "Do you want to save this record?", MsgBoxStyle.YesNo,
                    "Budget check warning") = MsgBoxResult.No Then
                        DisplayStatus(budgetCheckResult.ToString())
                        Return False
                    End If
                ElseIf budgetCheckResult.IsHardError Then
                    Select Case budgetCheckResult.StatusCode
                        ' A soft error ("SE") blocks the save unless the form is in override mode.
                        ' In override mode the user may confirm, and the line is then marked with
                        ' OverrideTrans "Y".
                        Case "SE"
                            'method returns true if the error is a soft error and the user is not in "override" mode)
                            If _IsOverrideMode = False Then
                                DisplayStatus(budgetCheckResult.ToString())
                                MsgBox(budgetCheckResult.ToString & vbNewLine & vbNewLine & "To authorize this transaction, use the override password for your district.  ",
                                        MsgBoxStyle.Exclamation, "Budget check error - Requires Override Password")
                                Return False
                            Else 'user IS in override mode and can force the save by overriding this soft error
                                If MsgBox(budgetCheckResult.ToString & vbNewLine & "Do you want to save this record?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question,
                                "Budget check warning - Override Mode") = MsgBoxResult.No Then
                                    DisplayStatus(budgetCheckResult.ToString())
                                    Return False
                                Else
                                    Dim paymentValue = NewEMRecord.Value
                                    paymentValue.OverrideTrans = "Y"
                                    NewEMRecord.Value = paymentValue
                                End If
                            End If
                        ' Every other status code blocks the save with a critical message.
                        Case Else 'This includes Budget Check command failed for some reason and budget check failed with hard errors
                            MsgBox(budgetCheckResult.ToString(), MsgBoxStyle.Critical, "Budget check error")
                            DisplayStatus(budgetCheckResult.ToString)
                            Return False
                    End Select
                End If
            Catch ex As Exception
                DisplayStatus("Budget check could not be performed")
                Return False
            End Try
        End If

        'Perform Look Ahead processing
        If "PFLR".Contains(paymentType) Then
            Dim _goLookAheadPercent As Decimal = Nothing
            ' The local was just set to 0, so the percent is always fetched from the server and
            ' divided by 100 (10 becomes 0.10).
            If _goLookAheadPercent = Nothing Then _goLookAheadPercent = CDec(GlobalServerCalls.GetGoPercent("PCL020")) / 100
            Dim oldContractAmt As Decimal = Nothing
            Dim paymentAndLiquidateAmount As Decimal = Nothing
            Dim newContractAmt As Decimal = Nothing
            Dim maximumLimit As Decimal = Nothing
            Dim limitAmount As Decimal = Nothing
            Try
                oldContractAmt = CurrPayablesRecord.Value.Amount
            Catch ex As Exception
            End Try
            If CurrEMPaymentRecords IsNot Nothing AndAlso CurrEMPaymentRecords.EMPayments IsNot Nothing Then
                ' Skips the line being edited, as in the balance loop. Prior P amounts are summed;
                ' for L and R saves, other lines' Liq are taken off the old contract amount.
                For Each emPaymentRecord In CurrEMPaymentRecords.EMPayments
                    'Alteration added
                    If Mode = TELTANOREnumerations.DATA_FORM_MODE.Editing AndAlso emPaymentRecord.Equals(CurrEMPaymentRecords.EMPayments(CurrEMPaymentRecords.EMPayments.Length - 1)) Then
                    Else
                        If emPaymentRecord.Value.Status = "P" Then
                            'Alteration added
                            paymentAndLiquidateAmount = paymentAndLiquidateAmount + CDec(emPaymentRecord.Value.Amount)
                        ElseIf "LR".Contains(paymentType) Then
                            oldContractAmt = oldContractAmt - CDec(emPaymentRecord.Value.Liq)
                        End If
                    End If
                Next
            End If
            ' Adds the amount being saved to the total of prior partial payments.
            paymentAndLiquidateAmount = paymentAndLiquidateAmount + payAmount

            ' With no percent configured, the ceiling is the fixed amount 9,999,999.99. Otherwise
            ' it is the contract plus that percent, so 1000 at 10% gives 1100.
            If _goLookAheadPercent = Nothing Then
                maximumLimit = New Decimal(999999999, 0, 0, False, CByte(2))
            Else
                maximumLimit = oldContractAmt + (_goLookAheadPercent * oldContractAmt)
            End If
            ' User caps are tiers. The first tier whose high value covers the old contract adds
            ' its paid value to the ceiling and sets limitAmount to contract plus paid. With 1000
            ' and a tier of 5000/50, the ceiling becomes 1150 and the limit 1050.
            If UserSecurityManager.USERSEC_POCAPS.IsFound Then
                For cnt As Integer = 0 To UserSecurityManager.USERSEC_POCAPS.ValsCount - 1
                    If (oldContractAmt <= UserSecurityManager.USERSEC_POCAPS.HighVals(cnt)) Then
                        maximumLimit = maximumLimit + CDec(UserSecurityManager.USERSEC_POCAPS.PaidVals(cnt))
                        limitAmount = oldContractAmt + CDec(UserSecurityManager.USERSEC_POCAPS.PaidVals(cnt))
                        Exit For
                    End If
                Next
                ' If no tier matched, limitAmount falls back to the ceiling.
                If limitAmount = Nothing Then limitAmount = maximumLimit
            Else
                limitAmount = maximumLimit
            End If
            If _goLookAheadPercent = Nothing AndAlso UserSecurityManager.USERSEC_POCAPS.IsFound AndAlso maximumLimit = oldContractAmt Then
                maximumLimit = limitAmount
            End If

            ' The new contract amount is the lower of a positive ceiling and limitAmount; with the
            ' figures above it is 1050.
            If (maximumLimit > Nothing AndAlso maximumLimit < limitAmount) Then
                newContractAmt = maximumLimit
            Else
                newContractAmt = limitAmount
            End If

            ' A payment total of 1060 against 1050 is rejected. A total of 1020 passes with a
            ' warning because it exceeds the old contract of 1000.
            If paymentAndLiquidateAmount > Nothing And paymentAndLiquidateAmount > newContractAmt Then
                DisplayStatus("**ERROR** Payment exceeds maximum payment limit. This payment is *REJECTED*.")
                Return False
            ElseIf paymentAndLiquidateAmount > oldContractAmt Then
                MsgBox("WARNING:" & vbNewLine & "Payment will exceed encumbrance total. Payment will be accepted.", MsgBoxStyle.Exclamation, Nothing)
            End If
        End If

        'check the invoice number (description)
        If String.IsNullOrEmpty(Trim(NewEMRecord.Value.InvNo)) Then
            DisplayStatus("Invoice number (description) is required")
            qtbDescription.Focus()
            _CtlToSelect = qtbDescription
            Return False
        End If

        ' The duplicate-invoice check runs only for F, M and P lines, and only when the server
        ' setting enables it and a vendor is loaded.
        If "FMP".Contains(paymentType) AndAlso GlobalServerCalls.GetGoDupInvCheck("PCL020", 20) = True AndAlso Not CurrVendorRecord Is Nothing Then
            Dim duplicateInvoiceCheckResults = GlobalServerCalls.CheckDuplicateInvoice(EntryPoint._MySocketProxy, New GlobalServerCalls.CheckDuplicateInvoiceRequestParms(UserDiNo, CurrVendorRecord.Value.No, NewEMRecord.Value.InvNo))
            If duplicateInvoiceCheckResults.IsDuplicateInvoice Then
                ' Cancel stops the save at the description box. Continuing only tries to refocus
                ' the form, and any focus error is ignored.
                If MessageBox.Show(Trim(duplicateInvoiceCheckResults.ErrMessage) & vbNewLine & "Do you want to continue?", "Duplicate Invoice detected", MessageBoxButtons.OKCancel,
                                   MessageBoxIcon.Question, MessageBoxDefaultButton.Button1, "Continue", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0) = DialogResult.Cancel Then
                    DisplayStatus(Trim(duplicateInvoiceCheckResults.ErrMessage))
                    qtbDescription.Focus()
                    _CtlToSelect = qtbDescription
                    Return False
                Else
                    Try
                    Me.Focus()
                    Catch ex As Exception

                    End Try
                End If
            End If
        End If

        Dim status = NewEMRecord.Value.Status      ' Instantiate property value of status field

        '978. Added new check on the 1099 field for vendor set up for 1099 payments
        If "PF".Contains(paymentType) = False Then
            Dim paymentValue = NewEMRecord.Value
            paymentValue.Em1099 = "N"
            NewEMRecord.Value = paymentValue
            Try
                qcb1099.SelectedIndex = 1
            Catch ex As Exception
            End Try
        End If

        '978. Check every typesave except for where Vendor is set up for 1099 payments (Flag = Y) and Em1099 is either blank, N, or if the user wants to save it anyways using the input override window
        If CurrVendorRecord.Value.Ve1099Flag <> "Y" AndAlso NewEMRecord.Value.Em1099 <> "N" AndAlso Not String.IsNullOrEmpty(Trim(NewEMRecord.Value.Em1099)) AndAlso MsgBox("Vendor NOT set up for 1099s." & vbNewLine & "Override Vendor?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "1099 not set up") = MsgBoxResult.No Then
            DisplayStatus("Vendor NOT set up for 1099s.")
            qcb1099.Focus()
            _CtlToSelect = qcb1099
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Ignores data and runs the parameterless validation.
    ''' </summary>
    Public Function ValidateData(ByVal data As Object) As Boolean Implements IDataForm.ValidateData
        Return ValidateData()
    End Function

    ''' <summary>
    ''' The setter also shows the one-based line number on the form, so index 0 appears as 1.
    ''' </summary>
    Public Property CurrTransactionLineIdx() As Integer
        Set(ByVal value As Integer)
            _currTransactionLineIdx = value
            qlLineNum.Text = (value + 1).ToString
        End Set
        Get
            Return _currTransactionLineIdx
        End Get
    End Property

    Public Property CurrBalance() As Double
        Get
            Return _currBalance
        End Get
        Set(ByVal value As Double)
            _currBalance = value
        End Set
    End Property

    Public Property CallingForm() As Form
        Get
            Return _callingForm
        End Get
        Set(ByVal value As Form)
            _callingForm = value
        End Set
    End Property

    ''' <summary>
    ''' Only code inside this class can assign this property.
    ''' </summary>
    Public Property CloseCaller() As Object
        Get
            Return _closeCaller
        End Get
        Private Set(value As Object)
            _closeCaller = value
        End Set
    End Property

    Public Property CurrBatch() As GlobalServerCalls.BatchRecord
        Get
            Return _currBatch
        End Get
        Set(ByVal value As GlobalServerCalls.BatchRecord)
            _currBatch = value
        End Set
    End Property

    ''' <summary>
    ''' Shared, so one batch environment is seen by every instance of this form and by the batch
    ''' checks in ValidateData.
    ''' </summary>
    Public Shared Property CurrBatchEnvironment() As GlobalServerCalls.BatchEnvironment
        Get
            Return _currBatchEnvironment
        End Get
        Set(ByVal value As GlobalServerCalls.BatchEnvironment)
            _currBatchEnvironment = value
        End Set
    End Property

    Public Property CurrFY() As String
        Get
            Return _currFY
        End Get
        Set(ByVal value As String)
            _currFY = value
        End Set
    End Property

    Public Property CurrVendorAddtlAddresses() As SortedDictionary(Of String, GlobalServerCalls.VendorAddtlAddressRecord)
        Get
            Return _currVendorAddtlAddresses
        End Get
        Set(ByVal value As SortedDictionary(Of String, GlobalServerCalls.VendorAddtlAddressRecord))
            _currVendorAddtlAddresses = value
        End Set
    End Property

End Class
