' Checks a purchase order payment invoice form before it is saved, stopping at the first failed
' check with a status message, a focus move and a False result. It first stores reuse values for
' the batch, description and date. It then checks the header fields: description, payment,
' duplicate invoice, 1099 setting, vendor, batch and the due date of an X batch. Next it walks
' each grid line whose status is not C or Max, filling in the calculated status, liquidate and
' payment defaults. For each such line it runs a server budget check with an optional override,
' enforces over-expenditure and PO cap limits, and asks once per call how the separate check flag
' should be aligned across unpaid payments on the same purchase order. The shared state it reads
' or writes includes the per-line arrays indexed by colLineNo, the override mode flag and the
' module-level separate check update flags.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

Imports QSSNETDatabases.DBINI

Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORNetBase.TELTANORClass
Imports TELTANORSystem.DB


Partial Public Class frmPOPaymentsInvoice
    Inherits System.Windows.Forms.Form
    Implements IDataForm

    ''' <summary>
    ''' Returns True only when every header check and every eligible grid line passes. Grid cells
    ''' (colCalcStatus, colLiquidate, colPayment) and the separate check flags are changed along the
    ''' way, and those changes stay in place even when a later line makes the method return False.
    ''' </summary>
    Public Function ValidateData() As Boolean Implements IDataForm.ValidateData
        Dim bReturnValue As Boolean = True

        Dim i As Integer
        Dim BatchRecord As GlobalServerCalls.BatchMetaData
        Dim BatchNumber As String
        Dim Is1099 As String
        Try
            ' ValidateChildren raises the Validating events of the child controls so that typed
            ' values, such as the batch combo text, are resolved before they are read below. Any
            ' exception it throws is swallowed so that validation carries on.
            Me.ValidateChildren()
        Catch ex As Exception

        End Try

        ' Arguments are evaluated left to right, so GetBatchNumber runs before strBatchNumber is
        ' read as the last argument of the reuse setter.
        Dim strBatchNumber As String = ""

        ' The reuse values are stored before any check runs, so they are kept even when validation
        ' fails further down. _PrefReuseIP picks the IP variant of the setter or the plain one.
        If _PrefReuseIP = True Then
            Select Case _PrefReuseIP
                Case True
                    SetReuseValuesIP(GetBatchNumber(qcbBatchNumber, strBatchNumber), _
                        qtbDescription.Text, qdpInvoiceDate.DateOnScreen, strBatchNumber)
            End Select
        Else
            SetReuseValues(GetBatchNumber(qcbBatchNumber, strBatchNumber), _
                qtbDescription.Text, qdpInvoiceDate.DateOnScreen, strBatchNumber)
        End If

        ' A description made only of spaces counts as empty.
        If qtbDescription.Text.Trim = "" Then
            DisplayStatus("Invoice number(description) is required")
            qtbDescription.Focus()
            Return False
        End If
        ' OrElse keeps CDec from being called on a blank string, and only a value of exactly zero
        ' is caught by the second test.
        If qtbPayment.Text.Trim = "" OrElse CDec(qtbPayment.Text) = 0 Then
            DisplayStatus("Payment must be greater than 0.00")
            qtbPayment.Focus()
            Return False
        End If

        'Duplicate invoice validation
        If GlobalServerCalls.GetGoDupInvCheck("POPYMT", 20) = True AndAlso CurrVendorRecord IsNot Nothing Then
            ' The duplicate check runs only when the GO setting for POPYMT is on and a vendor
            ' record is loaded. The server is given the user district, the vendor number and the
            ' description text, and answering Yes to the prompt lets the save go ahead despite a
            ' duplicate.
            Dim dupInvValidation As GlobalServerCalls.CheckDuplicateInvoiceResult = GlobalServerCalls.CheckDuplicateInvoice(_MySocketProxy, New GlobalServerCalls.CheckDuplicateInvoiceRequestParms(UserDiNo, CurrVendorRecord.Value.No, qtbDescription.Text))

            If dupInvValidation.IsDuplicateInvoice Then
                If (MsgBox(Trim(dupInvValidation.ErrMessage) & vbNewLine & "Do you want to add this PO record?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Duplicate Invoice detected") = MsgBoxResult.No) Then
                    DisplayStatus(Trim(dupInvValidation.ErrMessage))
                    qtbDescription.Focus()
                    Return False
                End If
            End If
        End If

        ' Is1099 holds the tag of the selected 1099 list item, where blank or N is treated as no
        ' 1099 reporting.
        Is1099 = GetSelectedListItemTag(qcb1099)

        ' The prompt appears only when the vendor record is not flagged Y for 1099 but a non-blank
        ' 1099 code other than N is chosen. Answering Yes overrides the vendor setting.
        If CurrVendorRecord IsNot Nothing AndAlso _
            CurrVendorRecord.Value.Ve1099Flag <> "Y" AndAlso _
            Is1099 <> "N" AndAlso _
            Not String.IsNullOrEmpty(Trim(Is1099)) Then
            If MsgBox("Vendor NOT set up for 1099s." & vbNewLine & _
                      "Override Vendor?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "1099 not set up") = MsgBoxResult.No Then
                DisplayStatus("Vendor NOT set up for 1099s.")
                qcb1099.Focus()
                Return False
            End If
        End If

        ' The vendor test comes after the duplicate and 1099 checks, which both guard on a loaded
        ' vendor, so with no vendor those prompts are skipped and validation fails here.
        If CurrVendorRecord Is Nothing Then
            DisplayStatus("Invalid Vendor record")
            Return False
        End If

        ' An inactive (deleted) vendor is allowed only when the user confirms the prompt.
        If HPYesNoToBoolean(CurrVendorRecord.Value.Deleted) AndAlso MsgBox("Inactive vendor selected. Continue?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "1099 not set up") = MsgBoxResult.No Then Return False

        ' The selected batch item's tag is expected to carry BatchMetaData. When no tag resolves
        ' but the typed text is numeric, the combo's Validating handler is called directly to look
        ' the batch up, and the tag is then read again.
        BatchRecord = TryCast(GetSelectedListItemTag(qcbBatchNumber), GlobalServerCalls.BatchMetaData)
        If BatchRecord Is Nothing AndAlso IsNumeric(qcbBatchNumber.Text) Then 'HPPER-2093
            qcbBatchNumber_Validating(Nothing, New System.ComponentModel.CancelEventArgs)
            BatchRecord = TryCast(GetSelectedListItemTag(qcbBatchNumber), GlobalServerCalls.BatchMetaData)
        End If

        BatchNumber = ""
        ' BatchNumber stays empty when no batch record resolved, so the next test catches both a
        ' missing record and a blank number. Past that test BatchRecord is therefore never
        ' Nothing.
        If BatchRecord IsNot Nothing Then BatchNumber = BatchRecord.BatchNumber

        If BatchNumber.Trim.Length = 0 Then
            DisplayStatus("Please select a batch")
            qcbBatchNumber.Focus()
            Return False
        End If

        ' For batches of type X, IsXBatchAndDueDateIsOk checks the payment due date. Focus is
        ' chosen by matching substrings of the returned message, so any change to those message
        ' texts must keep the substrings tested here.
        If BatchRecord.BatchType = "X" Then
            Dim errMsg As String = ""
            If Not IsXBatchAndDueDateIsOk(qcbBatchNumber, qdpPaymentDue.DateOnScreen, errMsg) Then
                DisplayStatus(errMsg)
                If errMsg.Contains(": a payment due date is required") Then
                    qdpPaymentDue.Focus()
                ElseIf errMsg.Contains(": Payment Due Date cannot be after ") Then
                    qdpPaymentDue.Focus()
                ElseIf errMsg.Contains(": already closed") Then
                    qcbBatchNumber.Focus()
                End If

                Return False
            End If
        End If

        ' separateCheckFlag is Y when the checkbox is ticked and blank otherwise, and it is
        ' compared with each stored payment's DescRfu further down. Resetting the update flag here
        ' lets the separate check dialog appear again on each call, but at most once per call
        ' after a choice is made.
        Dim separateCheckFlag As String = IIf(qchkSeparateCheck.Checked = True, "Y", "")
        frmChangePOPaymentsXUpdateAllSeparateCheck = False

        ' Rows whose status is C or Max skip every line check.
        For i = 0 To qgPOPayments.RowCount - 1
            'If Status = 'C' then do nothing
            'If Status = Max jump right to save
            If qgPOPayments("colStatus", i).Value.ToString <> "C" AndAlso qgPOPayments("colStatus", i).Value.ToString <> "Max" Then
                'print error and block save if adding another transaction would exceed the maximum
                If _NumPaymentlines(CInt(qgPOPayments("colLineNo", i).Value.ToString)) >= MAX_PAYMENT_LINES_PLUS_ONE Then
                    ' A hard stop when _NumPaymentlines for this PO line (indexed by colLineNo)
                    ' has already reached MAX_PAYMENT_LINES_PLUS_ONE.
                    Dim statusButtons As MessageBoxButtons = MessageBoxButtons.OK

                    MessageBox.Show("Cannot add transaction. You would exceed the maximum of " & MAX_PAYMENT_LINES_PLUS_ONE_CARDINAL & ".", "Save", statusButtons, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, "OK", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0)
                    Return False

                End If

                'Print warning if getting close to max
                If _NumPaymentlines(CInt(qgPOPayments("colLineNo", i).Value.ToString)) <> MAX_PAYMENT_LINES AndAlso _NumPaymentlines(CInt(qgPOPayments("colLineNo", i).Value.ToString)) >= MAX_PAYMENT_LINES_WARNING_LEVEL Then
                    ' This is only a warning and does not block the save. It is shown when the
                    ' count is at or above the warning level but not exactly MAX_PAYMENT_LINES.
                    Dim statusButtons As MessageBoxButtons = MessageBoxButtons.OK
                    MessageBox.Show("Warning: You are close to the maximum of " & MAX_PAYMENT_LINES_PLUS_ONE.ToString & " transactions.", "Save", statusButtons, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1, "Continue", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0)

                End If


                ' A blank colCalcStatus is derived here. When the header status tag is A, a
                ' payment equal to the balance makes the line F and forces liquidate to the
                ' balance, while any other non-blank payment makes it P. For example, with a
                ' balance of 500, a payment of 500 gives F and changes a liquidate of 450 to 500
                ' after a Continue/Cancel prompt, and a payment of 300 gives P. A blank payment
                ' leaves the status blank.
                If qgPOPayments("colCalcStatus", i).Value.ToString.Trim = "" Then
                    If CStr(GetSelectedListItemTag(qcbStatus)) = "A" Then
                        If qgPOPayments("colPayment", i).Value.ToString <> "" Then
                            If CDec(qgPOPayments("colPayment", i).Value.ToString) = CDec(qgPOPayments("colBalance", i).Value.ToString) Then
                                qgPOPayments("colCalcStatus", i).Value = "F"
                                If CDec(qgPOPayments("colLiquidate", i).Value.ToString) <> CDec(qgPOPayments("colBalance", i).Value.ToString) Then
                                    qgPOPayments("colLiquidate", i).Value = qgPOPayments("colBalance", i).Value.ToString

                                    If MessageBox.Show("Liquidate has been re-calculated and updated for line number " & qgPOPayments("colLineNo", i).Value.ToString & "." & vbNewLine & "Continue with Save?", "Saving Payment", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1, "Continue", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0) = Windows.Forms.DialogResult.Cancel Then
                                        DisplayStatus("Liquidate has been re-calculated and updated for line number " & qgPOPayments("colLineNo", i).Value.ToString & ".  Save has been cancelled.")
                                        Return False
                                    End If
                                End If
                            Else
                                qgPOPayments("colCalcStatus", i).Value = "P"
                            End If
                        End If
                    Else
                        ' Any header status other than A is copied to the line. When that status
                        ' is F, liquidate is forced to the balance behind the same Continue/Cancel
                        ' prompt.
                        qgPOPayments("colCalcStatus", i).Value = CStr(GetSelectedListItemTag(qcbStatus))
                        If qgPOPayments("colCalcStatus", i).Value.ToString = "F" AndAlso CDec(qgPOPayments("colLiquidate", i).Value.ToString) <> CDec(qgPOPayments("colBalance", i).Value.ToString) Then
                            qgPOPayments("colLiquidate", i).Value = qgPOPayments("colBalance", i).Value.ToString
                            If MessageBox.Show("Liquidate has been re-calculated and updated for line number " & qgPOPayments("colLineNo", i).Value.ToString & "." & vbNewLine & "Continue with Save?", "Saving Payment", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1, "Continue", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0) = Windows.Forms.DialogResult.Cancel Then
                                DisplayStatus("Liquidate has been re-calculated and updated for line number " & qgPOPayments("colLineNo", i).Value.ToString & ".  Save has been cancelled.")
                                Return False
                            End If
                        End If
                    End If
                ElseIf qgPOPayments("colLiquidate", i).Value Is Nothing OrElse qgPOPayments("colLiquidate", i).Value.ToString = "" Then
                    ' When the status is already set but liquidate is empty, liquidate defaults to
                    ' the smaller of payment and balance. For example, a payment of 700 against a
                    ' balance of 500 gives 500.
                    If CDec(qgPOPayments("colPayment", i).Value.ToString) <= CDec(qgPOPayments("colBalance", i).Value.ToString) Then
                        qgPOPayments("colLiquidate", i).Value = qgPOPayments("colPayment", i).Value.ToString
                    Else
                        qgPOPayments("colLiquidate", i).Value = qgPOPayments("colBalance", i).Value.ToString
                    End If
                End If

                ' Blank liquidate and payment cells become "0" so the CDec calls below never see
                ' an empty string.
                If qgPOPayments("colLiquidate", i).Value Is Nothing OrElse qgPOPayments("colLiquidate", i).Value.ToString = "" Then
                    qgPOPayments("colLiquidate", i).Value = "0"
                End If

                If qgPOPayments("colPayment", i).Value Is Nothing OrElse qgPOPayments("colPayment", i).Value.ToString = "" Then
                    qgPOPayments("colPayment", i).Value = "0"
                End If


                'make sure the liquidate value is less than the balance value for this line
                Dim OkToBudgetCheck As Boolean = False
                ' A line qualifies for the budget check when its status is O, F, P, E or Z and
                ' _ActBalFlag is not space, X, N or P. String.Contains returns True for an empty
                ' argument, so a blank status or a blank flag also matches its string.
                If "OFPEZ".Contains(qgPOPayments("colCalcStatus", i).Value.ToString) Then
                    If Not (" XNP").Contains(_ActBalFlag) Then
                        OkToBudgetCheck = True
                    End If
                End If

                ' A P line may not liquidate more than its balance.
                If qgPOPayments("colCalcStatus", i).Value.ToString = "P" AndAlso CDec(qgPOPayments("colLiquidate", i).Value.ToString) > CDec(qgPOPayments("colBalance", i).Value.ToString) Then
                    DisplayStatus("Cannot liquidate more than balance for line number " & qgPOPayments("colLineNo", i).Value.ToString & ".")
                    qgPOPayments.Focus()
                    Return False
                End If
                ' curObligation is the part of the payment not covered by the encumbrance: payment
                ' minus balance for F, and payment minus liquidate for P. For example, a P line
                ' paying 800 with liquidate 600 gives 200. Any other case leaves it at 0.
                Dim curObligation As Decimal = 0D

                If qgPOPayments("colCalcStatus", i).Value.ToString = "F" AndAlso CDec(qgPOPayments("colPayment", i).Value.ToString) > CDec(qgPOPayments("colBalance", i).Value.ToString) Then
                    curObligation = CDec(qgPOPayments("colPayment", i).Value.ToString) - CDec(qgPOPayments("colBalance", i).Value.ToString)
                ElseIf qgPOPayments("colCalcStatus", i).Value.ToString = "P" AndAlso CDec(qgPOPayments("colPayment", i).Value.ToString) > CDec(qgPOPayments("colLiquidate", i).Value.ToString) Then
                    curObligation = CDec(qgPOPayments("colPayment", i).Value.ToString) - CDec(qgPOPayments("colLiquidate", i).Value.ToString)
                End If
                ' The check is also enabled when _ActBalFlag is P and _BudCheckFlag is S or H. In
                ' every case it then runs only when curObligation is positive.
                OkToBudgetCheck = OkToBudgetCheck OrElse (_ActBalFlag = "P" AndAlso (_BudCheckFlag = "S" Or _BudCheckFlag = "H"))
                OkToBudgetCheck = OkToBudgetCheck And (curObligation > 0D)
                If OkToBudgetCheck Then
                    ' _OffsetPaymentAmounts for this line is added before the amount is sent to
                    ' the server.
                    curObligation += _OffsetPaymentAmounts(CInt(qgPOPayments("colLineNo", i).Value.ToString))
                    Try
                        Dim budgetCheckRequestBuffer As GlobalServerCalls.BudgetCheckRequestBuffer
                        Dim budgetCheckResult As GlobalServerCalls.BudgetCheckResultInfo

                        ' The loop lets the same check be sent again after an override password is
                        ' entered: Continue Do repeats the request, and the Exit Do at the bottom
                        ' ends it after a single pass otherwise.
                        Do
                            ' The account number passes through internalAcctControl so that its
                            ' ClipText form is what the server receives. BudgetCheckPostingType on
                            ' the main form is set to the budget check flag followed by POPYMT.
                            internalAcctControl.Text = qgPOPayments("colAcctNumber", i).Value.ToString
                            _mainForm.BudgetCheckPostingType = _BudCheckFlag & "POPYMT"
                            budgetCheckRequestBuffer = New GlobalServerCalls.BudgetCheckRequestBuffer(UserYear, UserDiNo, _
                                                                internalAcctControl.ClipText, CStr(curObligation), _
                                                                _BudgetTypeFlagPO, "POPYMT")

                            ' A warning lets the user choose Yes/No. A hard error with status code
                            ' SE goes to the override path, and any other hard error fails
                            ' validation.
                            budgetCheckResult = GlobalServerCalls.PerformBudgetCheck(_MySocketProxy, budgetCheckRequestBuffer, 0)

                            If (budgetCheckResult.IsWarning) Then
                                If (MsgBox(budgetCheckResult.ToString & vbNewLine & _
                                           "Do you want to save this record?", MsgBoxStyle.YesNo, "Budget check warning") = MsgBoxResult.No) Then
                                    Me.DisplayStatus(budgetCheckResult.ToString)
                                    Return False
                                End If
                            ElseIf (budgetCheckResult.IsHardError) Then
                                Select Case (budgetCheckResult.StatusCode)
                                    Case "SE"
                                        ' Outside override mode, OK clicks the override password
                                        ' menu item. If that turns override mode on, the loop
                                        ' resends the check, and this time the override branch
                                        ' handles SE. Cancel, or an override that does not take
                                        ' effect, ends at Return False.
                                        If Not _IsOverrideMode Then
                                            Me.DisplayStatus(budgetCheckResult.ToString)
                                            Select Case MessageBox.Show(budgetCheckResult.ToString & _
                                                                          "" & vbNewLine & vbNewLine & "To authorize this transaction, use the override password for your district.  ", _
                                                                          "Budget check error - Requires Override Password", _
                                                                          MessageBoxButtons.OKCancel, _
                                                                          MessageBoxIcon.Warning, _
                                                                          MessageBoxDefaultButton.Button1, _
                                                                          "Set the override password", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0)
                                                Case Windows.Forms.DialogResult.Cancel
                                                    Exit Select
                                                Case Windows.Forms.DialogResult.OK
                                                    OverridePWMenuItem.PerformClick()
                                                    If Not _IsOverrideMode Then Exit Select
                                                    Continue Do
                                            End Select

                                            Return False
                                        Else
                                            ' In override mode the user confirms the save, and the
                                            ' line is then marked in _OverridePaymentAmounts by
                                            ' its line number.
                                            If (MsgBox(budgetCheckResult.ToString & vbNewLine & _
                                                    "Do you want to save this record?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Budget check warning - Override Mode") = MsgBoxResult.No) Then

                                                Me.DisplayStatus(budgetCheckResult.ToString)
                                                Return False
                                            Else
                                                _OverridePaymentAmounts(CInt(qgPOPayments("colLineNo", i).Value.ToString)) = True
                                            End If
                                        End If
                                    Case Else
                                        MsgBox(budgetCheckResult.ToString, MsgBoxStyle.Critical, "Budget check error")
                                        Me.DisplayStatus(budgetCheckResult.ToString)
                                        Return False
                                End Select
                            End If
                            Exit Do
                        Loop
                    Catch ex As Exception
                        ' Any exception raised during the budget check fails validation, and the
                        ' message names the line.
                        Me.DisplayStatus("Budget check could not be completed for line number " & qgPOPayments("colLineNo", i).Value.ToString & ": " & ex.Message)
                        Return False
                    End Try
                End If

                'Check payment against POAmount and the max over expenditure percent of POAmount
                If "PFLR".Contains(qgPOPayments("colCalcStatus", i).Value.ToString) Then

                    ' The percent starts at zero, so it is always loaded from the GO percent for
                    ' POPYMT divided by 100. For example, a GO value of 10 gives 0.10.
                    Dim overexpenditurePercent As Decimal = New Decimal
                    If overexpenditurePercent = 0 Then
                        overexpenditurePercent = Decimal.Divide(New Decimal(GlobalServerCalls.GetGoPercent("POPYMT")), 100)
                    End If
                    Dim overexpenditureUsersecurity As Decimal = New Decimal

                    'PO Payment Users Security always overrides GO Parameters
                    Try
                        ' A user security value that does not start with "." gets one prefixed and
                        ' is parsed as a fraction, so "15" becomes 0.15. A value already starting
                        ' with "." is not parsed, and any exception leaves the value at 0. A
                        ' nonzero result replaces the GO percent.
                        If UserSecurityManager.USERSEC_POPYMT.PaymentOverEncumbranceOverride.Substring(0, 1) <> "." Then
                            Decimal.TryParse("." & UserSecurityManager.USERSEC_POPYMT.PaymentOverEncumbranceOverride, overexpenditureUsersecurity)
                        End If
                    Catch ex As Exception

                    End Try

                    If overexpenditureUsersecurity <> 0 Then
                        overexpenditurePercent = overexpenditureUsersecurity
                    End If

                    ' Limits apply only when a percent is set or a PO caps table exists. Amounts
                    ' come from the per-line arrays indexed by colLineNo, and the total payment
                    ' adds this line's payment to earlier payments.
                    If overexpenditurePercent <> 0 OrElse UserSecurityManager.USERSEC_POCAPS.IsFound Then
                        Dim pOAmount As Decimal = _EncPaymentAmounts(CInt(qgPOPayments("colLineNo", i).Value.ToString))
                        Dim paymentAmount As Decimal = _PaymentAmounts(CInt(qgPOPayments("colLineNo", i).Value.ToString))
                        Dim maxOverexpenditureAmount As Decimal = New Decimal
                        Dim linePOAmount As Decimal = _POAmounts(CInt(qgPOPayments("colLineNo", i).Value.ToString))
                        Dim currentMaxOver As Decimal = New Decimal
                        Dim overExpenditureOverrideMaxOver As Boolean = False

                        'If PO Cap table, adjust maxOverexpenditureAmount upwards to match the PO Cap values
                        maxOverexpenditureAmount = pOAmount + (overexpenditurePercent * pOAmount)
                        ' Worked example: an encumbrance of 1000 at 0.10 gives a maximum of 1100,
                        ' and earlier payments of 900 plus this 300 give a total of 1200.
                        paymentAmount += CDec(qgPOPayments("colPayment", i).Value.ToString)
                        currentMaxOver = pOAmount
                        'Loop for over expenditure override security
                        If (paymentAmount > maxOverexpenditureAmount) AndAlso UserSecurityManager.USERSEC_POCAPS.IsFound Then
                            ' When the total is over the maximum, the first cap row whose HighVals
                            ' is at or above the encumbrance adds its PaidVals to the maximum.
                            ' With the numbers above, a PaidVals of 200 raises the maximum to
                            ' 1300, so the payment is no longer over it.
                            For securityCapIndex As Integer = 0 To UserSecurityManager.USERSEC_POCAPS.ValsCount - 1
                                If (Convert.ToDouble(pOAmount) <= UserSecurityManager.USERSEC_POCAPS.HighVals(securityCapIndex)) Then
                                    maxOverexpenditureAmount += New Decimal(UserSecurityManager.USERSEC_POCAPS.PaidVals(securityCapIndex))
                                    Exit For
                                End If
                            Next
                        End If

                        'If PO Cap table, find the max over payment amount bound to the current POAmount
                        If UserSecurityManager.USERSEC_POCAPS.IsFound Then
                            ' The search again stops at the first matching cap row. Only on a QDBI
                            ' server with MaxOverPayFlag set for that row does currentMaxOver
                            ' (encumbrance plus MaxOverPay) become an extra limit.
                            For securityCapIndex As Integer = 0 To (UserSecurityManager.USERSEC_POCAPS.ValsCount - 1)
                                    If (Convert.ToDouble(pOAmount) <= UserSecurityManager.USERSEC_POCAPS.HighVals(securityCapIndex)) Then
                                        If (EntryPoint._MySocketProxy.ServerDataType = "QDBI") AndAlso UserSecurityManager.USERSEC_POCAPS.MaxOverPayFlag(securityCapIndex) Then
                                            currentMaxOver += New Decimal(UserSecurityManager.USERSEC_POCAPS.MaxOverPay(securityCapIndex))
                                            overExpenditureOverrideMaxOver = True
                                            Exit For
                                        Else
                                            Exit For
                                        End If
                                    End If
                            Next
                        End If
                        'If over expenditure percent is set and the payment is greater than the maximum allowance, reject payment
                        If ((overexpenditurePercent <> 0) AndAlso (paymentAmount > maxOverexpenditureAmount)) OrElse _
                           (overExpenditureOverrideMaxOver AndAlso paymentAmount > currentMaxOver) Then
                            ' The payment is rejected when the percent is set and the total
                            ' exceeds the maximum, or when the QDBI max-over limit applies and the
                            ' total exceeds it.
                            DisplayStatus("Payment exceeds maximum payment limit for line number " & qgPOPayments("colLineNo", i).Value.ToString & "." & vbNewLine & "This payment is *REJECTED*.")
                            qtbPayment.Focus()
                            Return False

                        End If

                        'Check if the payment exceeds the encumbrance amount
                        'If it does, there exists a payment cap greater than the encumbrance amount.
                        If paymentAmount > pOAmount Then
                            ' A total that is within the limits but above the encumbrance only
                            ' warns. The default button is Cancel Payment, and choosing it fails
                            ' validation.
                            If MessageBox.Show("WARNING:" & vbNewLine & "Payment will exceed encumbrance total for line number " & qgPOPayments("colLineNo", i).Value.ToString & ".", _
                                           "Payment exceeds encumbrance", _
                                           MessageBoxButtons.YesNo, _
                                           MessageBoxIcon.Exclamation, _
                                           MessageBoxDefaultButton.Button2, _
                                           "OK", "Accept Payment", "Cancel Payment", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0) = DialogResult.No Then
                                qtbPayment.Focus()
                                Return False
                            End If

                        End If
                    End If
                End If

                'HPPER-1067 Prompt agencies to change separate check flag for other payments that have the same PO number
                'We only run this modified logic when the user first clicks Save or Copy, and only once(!) -- 
                'subsequent loops through this portion will skip the Result.ShowDialog, and continue to the next if-statement
                Const MarkAllSeparate As frmCustomMessage.Result = frmCustomMessage.Result.Button1
                ' These constants map the three buttons of the custom dialog to the choices tested
                ' below.
                Const MarkAllNSeparate As frmCustomMessage.Result = frmCustomMessage.Result.Button2
                Const MarkCancel As frmCustomMessage.Result = frmCustomMessage.Result.Button3

                ' curPONumber holds the grid line number, which is used to fetch the stored
                ' payment records for this PO header and line.
                Dim curPONumber As Integer = CInt(qgPOPayments("colLineNo", i).Value.ToString)
                Dim overrideSave As POManager.POPaymentRecords = POManager.GetPOPaymentRecord(_MySocketProxy, New POManager.POPaymentRecordRequestParms(UserDiNo, CurrFY, CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxNo, curPONumber))
                ' Only unpaid payments (zero DatePaid) with status P or F whose DescRfu differs
                ' from this form's flag trigger the dialog, and only until a choice has been made
                ' in this call.
                If frmChangePOPaymentsXUpdateAllSeparateCheck = False AndAlso overrideSave.POPayments IsNot Nothing Then
                    '1.Step through each payment record and break from loop if we find a reocrd with different value
                    For Each payment As POManager.POPaymentRecord In overrideSave.POPayments
                        If IsZeroDate(payment.Value.DatePaid) Then
                            If payment.Value.Status = "P" OrElse payment.Value.Status = "F" Then
                                If payment.Value.DescRfu <> separateCheckFlag Then
                                    Try
                                        Dim custMsgHeader As String = "Select Separate Check Value"
                                        Dim custMsgText As String = "One or more payments on this purchase order are marked as Separate Check. All payments must have the same value."
                                        Dim rbtnText1 As String = "Mark all Separate"
                                        Dim rbtnText2 As String = "Mark all not Separate"
                                        Dim rbtnText3 As String = "Cancel"
                                        Dim separateCheckDialog As New frmCustomMessage(custMsgHeader, custMsgText, rbtnText1, rbtnText2, rbtnText3, 3, 0, False)
                                        Dim separateCheckResult As frmCustomMessage.Result

                                        Try
                                            ' If ShowDialog throws, the error is swallowed and the
                                            ' dialog is still disposed before the result is
                                            ' tested.
                                            separateCheckDialog.ShowDialog()
                                            separateCheckResult = separateCheckDialog.CustomResult
                                        Catch ex As Exception

                                        End Try
                                        separateCheckDialog.Dispose()

                                        ' Either marking choice records the update flag and the
                                        ' value (Y or blank) in module-level fields for the save
                                        ' code, then leaves the payments loop. Any other result
                                        ' fails validation.
                                        If separateCheckResult = MarkAllSeparate Then
                                            Try
                                                frmChangePOPaymentsXUpdateAllSeparateCheck = True
                                                frmChangePOPaymentsXSeparateCheckValue = "Y"
                                                Exit For
                                            Catch ex As Exception
                                                Exit Try
                                            End Try
                                        ElseIf separateCheckResult = MarkAllNSeparate Then
                                            Try
                                                frmChangePOPaymentsXUpdateAllSeparateCheck = True
                                                frmChangePOPaymentsXSeparateCheckValue = ""
                                                Exit For
                                            Catch ex As Exception
                                                Exit Try
                                            End Try
                                        Else
                                            Return (False)
                                        End If
                                    Catch ex As Exception

                                    End Try
                                End If
                            End If
                        End If
                    Next
                End If
            End If
        Next i
        ' bReturnValue is never changed, because each failure returns False directly, so reaching
        ' this line means every check passed.
        Return (bReturnValue)
    End Function
End Class
