' Prepares the purchase-order payment form for one account line. PerformStartupChores stores the
' passed purchase order, payment, vendor and account data in the form's Curr* fields and fills the
' header labels. It then fills the batch, use-tax, vendor-address and payment-action combos, and
' sets which payment fields can be edited for the current Mode. PopulatePaymentActions narrows the
' user's allowed payment actions using the vendor, the account status, the statuses and paid dates
' of existing payment lines, and the payment-line limit. ComputeUTax works out the use-tax rate,
' amount and liability codes, and PopulateUseTaxFlags runs it on a scratch record to label the
' use-tax choices. The Curr* fields and _AIIndex must be set before the populate routines run,
' because those routines read them.
#Region "Imports"

Imports TELTANORSystem.Databases
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.GUI.Controls
Imports POQS.Lookups
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem
Imports TELTANORSystem.QDBI
Imports CybeLia.UserSecurityManager

#End Region

Partial Public Class frmChangePOPaymentX
    Inherits System.Windows.Forms.Form

#Region "UI Procedures"

    ''' <summary>
    ''' Each stage runs in its own Try block with an empty Catch, so a failure in one stage does not
    ''' stop the later stages. The order still matters: _AIIndex is set first, then the Curr*
    ''' fields, and only then are the combos filled, because the populate routines and
    ''' MaxLiquidatable read that state. The editability rules at the end use Mode and the status
    ''' combo, so they depend on PopulatePaymentActions having run first.
    ''' </summary>
    Private Sub PerformStartupChores(
                                    ByVal transactionLineIdx As Integer,
                                    ByVal formMode As TELTANOREnumerations.DATA_FORM_MODE,
                                    ByVal PurchaseOrderRec As PurchaseOrderInfo,
                                    ByVal lineNum As Integer,
                                    ByVal POPayments As POManager.POPaymentRecords,
                                    ByRef POPayment As POManager.POPaymentRecord,
                                    ByVal vendorRec As GlobalServerCalls.VendorRecord,
                                    ByVal vendorAddlAddresses As SortedDictionary(Of String, GlobalServerCalls.VendorAddtlAddressRecord),
                                    ByVal accountRecord As GlobalServerCalls.AccountRecord,
                                    ByVal accountBalance As Double,
                                    ByVal resetAmountsFlag As Boolean,
                                    ByVal defaultDiscount As Double,
                                    ByVal budgetBalance As Double,
                                    ByVal isLastPaymentLine As Boolean,
                                    ByVal IsPaymentLinePriorToCFX As Boolean)
        '
        ' Purpose  : This subroutine performs/facilitates startup chores - a setup routine.
        '            It is used to pass parameters from the creator form
        '            usually including a parent form reference and a datarecord of the triggering item.
        '            This can include set-up of object popoulations, loading the record to the screen,
        '            maintaining the "currency" of the data with the parent, etc.
        ' Inputs   : The purchase order, payment, vendor and account data of the selected line
        '
        '
        ' Outputs  : None

        Try
            ' Purpose  : This subroutine clears the display and performs constant/startup chores.
            CurrDefaultDiscountPct = defaultDiscount
            ' OriginalBudgetBalance is shown in qlBudgetBalance below. _IsPaymentLinePriorToCFX
            ' later makes PopulatePaymentActions lock the liquidation amount on lines that are not
            ' the last one.
            OriginalBudgetBalance = budgetBalance
            _IsLastPaymentLine = isLastPaymentLine
            _IsPaymentLinePriorToCFX = IsPaymentLinePriorToCFX
            ClearForm()
        Catch Exc As Exception
            '  No action to take
        End Try

        ' On a QDBI server the payment-line limits are raised: the last allowed line index is
        ' 1999, warnings start above 1994 lines, and 2000 lines is the hard stop. On any other
        ' server type the limits keep the values they already hold.
        If (_MySocketProxy.ServerDataType = "QDBI") Then
            MAX_PAYMENT_LINES = 1999
            MAX_PAYMENT_LINES_WARNING_LEVEL = 1994
            MAX_PAYMENT_LINES_PLUS_ONE = 2000
            MAX_PAYMENT_LINES_PLUS_ONE_CARDINAL = "Two Thousand"
            MAX_PAYMENT_LINES_PLUS_ONE_ORDINAL = "Two Thousandth"
        End If

        Try
            ' This index picks the AccountInfo entry for this line. It is used for the
            ' account-class label here, and PopulatePaymentActions uses it again when it reads the
            ' PO amount.
            _AIIndex = GetAccountInfoIndex(PurchaseOrderRec, lineNum)

            qlPONumber.Text = PurchaseOrderRec._PurchaseOrder.POHeaderRec.PohxNo & " - " & PurchaseOrderRec._PurchaseOrder.POHeaderRec.PohxDesc
            qlReqNum.Text = PurchaseOrderRec._PurchaseOrder.ReqNumber
            ' The line number is shown as a four-character string, filled with the '0' character.
            qlLineNum.Text = CoreRoutines.GetFixedLengthString(lineNum, 4, "0"c, False)
            qlAccountClass.Text = PurchaseOrderRec._PurchaseOrder.AccountInfo(_AIIndex).AcctNumber

            ' When no vendor record was found, the vendor number from the PO header is shown
            ' instead. PopulatePaymentActions then offers only the C, N and X actions.
            If vendorRec Is Nothing Then
                Dim vendorNum As String = PurchaseOrderRec._PurchaseOrder.POHeaderRec.PohxVeNo
                qlVendorID.Text = vendorNum & " - * Vendor not on file *"
                lblWithhold.Text = ""
                DisplayStatus("Vendor Information couldn't be obtained. Status choices will be limited.")
            Else

                qlVendorID.Text = vendorRec.Value.No & " - " & vendorRec.Value.Name
                lblWithhold.Text = vendorRec.HoldMessage
                ' The vendor's Deleted value is a yes/no field, so it is converted to Boolean
                ' before it drives the label's visibility.
                qlVendorDeleted.Visible = HPYesNoToBoolean(vendorRec.Value.Deleted)
            End If

            qlBudgetBalance.Text = FormatNumericString(OriginalBudgetBalance, "$#,##0.00")

        Catch Exc As Exception
            '  No action to take
        End Try

        Try
            ' These fields must be set before the populate calls below, because
            ' DisplayCurrentBalance, PopulateUseTaxFlags, PopulateVendorAddressNumbers and
            ' PopulatePaymentActions all read them.
            CurrTransactionLineIdx = transactionLineIdx
            CurrAccountLineNumber = lineNum
            CurrPurchaseOrderRecord = PurchaseOrderRec
            CurrPOPaymentRecords = POPayments
            CurrPOPaymentRecord = POPayment
            CurrVendorRecord = vendorRec
            CurrVendorAddtlAddresses = vendorAddlAddresses
            CurrAccountRecord = accountRecord
            CurrBalance = accountBalance

            DisplayCurrentBalance()
            PopulateBatchesDropDown()

            PopulateUseTaxFlags()
            ' The flag is raised so that refilling the address combo does not trigger its change
            ' handler. PopulateVendorAddressNumbers clears the flag itself just before it makes
            ' the selection it intends, so that one selection change is handled.
            _ignoreVendorAddressNoComboChange = True
            PopulateVendorAddressNumbers()
            _ignoreVendorAddressNoComboChange = False
            PopulatePaymentActions()

        Catch ex As Exception

        End Try

        Try
            ' The closed-account label appears only when an account record exists and its status
            ' is "C".
            qlAccountClosed.Visible = (CurrAccountRecord IsNot Nothing AndAlso CurrAccountRecord.Value.Status = "C")
            _maxliq = MaxLiquidatable()
            qlMaxLiq.Text = "Max liquidatable=" & Format$(_maxliq, "$#,##0.00")
        Catch ex As Exception

        End Try


        ' In add mode the number of existing payment lines is checked against the limits. On a
        ' QDBI server, 2000 or more lines gives "no more", exactly 1999 lines allows only Close or
        ' Final, and 1995 to 1998 lines gives a warning. For example, 1996 lines shows "4 to go!".
        If Mode = TELTANOREnumerations.DATA_FORM_MODE.ADD_MODE Then    ' view mode

            If CurrPOPaymentRecords IsNot Nothing AndAlso CurrPOPaymentRecords.POPayments IsNot Nothing Then

                If CurrPOPaymentRecords.POPayments.Length >= MAX_PAYMENT_LINES_PLUS_ONE Then

                    DisplayStatus("No more payments allowed on this account line")

                ElseIf CurrPOPaymentRecords.POPayments.Length = MAX_PAYMENT_LINES Then

                    DisplayStatus("This is the last payment - only 'C'lose or 'F'inal is allowed")

                ElseIf CurrPOPaymentRecords.POPayments.Length > MAX_PAYMENT_LINES_WARNING_LEVEL Then

                    DisplayStatus("Warning: You are close to the max of " &
                                  MAX_PAYMENT_LINES_PLUS_ONE.ToString() & " transactions (" &
                                   (MAX_PAYMENT_LINES_PLUS_ONE - CurrPOPaymentRecords.POPayments.Length).ToString & " to go!)")
                End If

            End If

        ElseIf Mode = TELTANOREnumerations.DATA_FORM_MODE.CHANGE_MODE Then

            ' A line can always be edited when it is the last payment line. Any earlier line is
            ' locked when AllowLastItemChangeOnly is set; otherwise it is locked only if some
            ' later line already has a paid date.
            If CurrTransactionLineIdx = CurrPOPaymentRecords.POPayments.Length - 1 Then 'Last PaymentLine
                AlwaysDisablePaymentFields = False
            Else
                If AllowLastItemChangeOnly Then
                    AlwaysDisablePaymentFields = True
                Else
                    AlwaysDisablePaymentFields = LaterPaymentPaid()
                End If
            End If

            ResetAmountsInChangeMode = resetAmountsFlag

            qcbStatus.Editable = Not AlwaysDisablePaymentFields
            ' The liquidation amount can be edited only when a status is selected, when
            ' PopulatePaymentActions did not set _cannotChangeLiq, and when the payment fields are
            ' not disabled.
            qtbLiquidate.Editable = (qcbStatus.SelectedIndex >= 0) AndAlso Not _cannotChangeLiq AndAlso Not AlwaysDisablePaymentFields

            qtbPayment.Editable = qcbStatus.SelectedIndex >= 0 AndAlso Not AlwaysDisablePaymentFields
            qcbUseTax.Editable = Not AlwaysDisablePaymentFields
            qtbDiscount.Editable = Not AlwaysDisablePaymentFields
            qcbDiscountFlag.Editable = Not AlwaysDisablePaymentFields

            ' If Change Mode is an editable request, then make sure they don't break the 'MAX' rule
            If CurrPOPaymentRecords IsNot Nothing AndAlso CurrPOPaymentRecords.POPayments IsNot Nothing Then


                ' The line index is zero-based, so an index equal to MAX_PAYMENT_LINES is the
                ' final line allowed on this account line.
                If CurrTransactionLineIdx = MAX_PAYMENT_LINES Then

                    DisplayStatus("This is the last payment - only 'C'lose or 'F'inal is allowed")
                End If
            End If

        End If


    End Sub

    ''' <summary>
    ''' Scans the lines after the current one and returns True at the first line whose DatePaid is
    ''' not a zero date. It returns False when the list is missing, or when the current line is the
    ''' last one, because the loop then has nothing to visit.
    ''' </summary>
    Private Function LaterPaymentPaid() As Boolean

        Dim retval As Boolean

        If CurrPOPaymentRecords Is Nothing OrElse CurrPOPaymentRecords.POPayments Is Nothing Then
            retval = False
        Else
            For idx As Integer = CurrTransactionLineIdx + 1 To CurrPOPaymentRecords.POPayments.Length - 1
                Dim rec As POManager.POPaymentRecord = CurrPOPaymentRecords.POPayments(idx)
                If Not isZeroDate(rec.Value.DatePaid) Then
                    Return True
                End If
            Next
            retval = False
        End If

        Return retval
    End Function

    Private Sub Instaprint()
        MsgBox("Under development", vbInformation)

    End Sub

    Private Sub SelectBatchNumber(theBatch As GlobalServerCalls.BatchRecord)

        ' The batch number is filled to four characters so it can be compared with the BatchNumber
        ' values stored in the combo item tags. When no tag matches, the selection is cleared.
        Dim batchNumber As String = CoreRoutines.GetFixedLengthString(theBatch.Value.No, 4, "0"c, False)

        If String.IsNullOrEmpty(batchNumber) Then
            qcbBatchNumber.SelectedIndex = -1
            Exit Sub
        End If

        With qcbBatchNumber
            For idx As Integer = 0 To .ListCount - 1
                Dim meta As GlobalServerCalls.BatchMetaData = TryCast(.ListItemTag(idx), GlobalServerCalls.BatchMetaData)
                If meta IsNot Nothing AndAlso batchNumber = meta.BatchNumber Then
                    .SelectedIndex = idx
                    Exit Sub
                End If
            Next
            .SelectedIndex = -1
        End With

    End Sub

    Private Sub DisplayCurrentBalance()

        Try
            qtbAcctBal.Text = FormatNumericString(CurrBalance, "$#,##0.00")
        Catch
        End Try

    End Sub

    Private Sub PopulatePaymentActions()

        Try
            ' The actions come from the user's security settings. Each action carries a code, a
            ' name and an IsAllowed flag.
            Dim paymentActions() As UserSecurityManager.PaymentAction = USERSEC_POPYMT.PaymentActions

            ' This lock is reset on every call. Only the change-mode branch sets it again, and it
            ' applies only to lines that are not the last one.
            _cannotChangeLiq = False

            With qcbStatus
                .Clear()

                ' The liquidation and payment boxes start out disabled and empty. The Finally
                ' block re-enables them only when a status ends up selected, and this also happens
                ' on the early Exit Sub just below.
                qtbLiquidate.Enabled = False
                qtbLiquidate.Clear()
                qtbPayment.Enabled = False
                qtbPayment.Clear()

                If paymentActions Is Nothing OrElse paymentActions.Length <= 0 Then
                    Exit Sub
                End If

                Dim isVendorNotOnFile As Boolean = (CurrVendorRecord Is Nothing)

                Dim poAmount As Double = 0.0
                Dim lastStatus As String = ""
                Dim hasOutstandingAmount As Boolean = False

                If (CurrPurchaseOrderRecord._PurchaseOrder.AccountInfo.Length > _AIIndex) Then
                    Double.TryParse(CurrPurchaseOrderRecord._PurchaseOrder.AccountInfo(_AIIndex).Amount, poAmount)
                End If

                If CurrPOPaymentRecords IsNot Nothing AndAlso CurrPOPaymentRecords.POPayments IsNot Nothing Then

                    ' After the loop, lastStatus holds the status of the last line whose status is
                    ' one of C, F, O, P, L or R. hasOutstandingAmount is set when any line with a
                    ' status has a zero paid date, meaning it is not yet paid.
                    For Each paymentLine As POManager.POPaymentRecord In CurrPOPaymentRecords.POPayments

                        Dim ss As String = paymentLine.Value.Status

                        If ss IsNot Nothing Then

                            If "CFOPLR".Contains(ss) Then
                                lastStatus = ss
                            End If

                            If isZeroDate(paymentLine.Value.DatePaid) Then
                                hasOutstandingAmount = True
                            End If
                        End If

                    Next

                End If

                ' In add mode an action is listed only when the user is allowed it, the vendor
                ' rule lets it through, and it is not "D". When the server checks account status
                ' and the account is closed, only C and X pass. After these tests come the history
                ' and limit rules below.
                If Mode = TELTANOREnumerations.DATA_FORM_MODE.ADD_MODE Then

                    ' We can select no change action only - or "F"inal or "C"lose according to the original POStatus?

                    For Each pa As UserSecurityManager.PaymentAction In paymentActions
                        If pa.IsAllowed Then
                            If (Not isVendorNotOnFile OrElse "CNX".Contains(pa.ActionCode)) Then
                                If pa.ActionCode <> "D" Then    ' May always "view" records regardless
                                    If Not USERSEC_POPYMT.CheckAcctStatus OrElse          ' Always success if server not validating account numbers
                                        Not (CurrAccountRecord IsNot Nothing AndAlso CurrAccountRecord.Value.Status = "C" AndAlso Not "CX".Contains(pa.ActionCode)) Then

                                        ' If the last status was C or F, the codes C, X, F, P, M,
                                        ' R, L, E and Z are dropped; for example, N stays and P
                                        ' goes. For any other recorded last status, O and Y are
                                        ' dropped instead.
                                        If Not String.IsNullOrEmpty(lastStatus) Then
                                            If "CF".Contains(lastStatus) Then
                                                If "CXFPMRLEZ".Contains(pa.ActionCode) Then
                                                    Continue For
                                                End If
                                            ElseIf "OY".Contains(pa.ActionCode) Then
                                                Continue For
                                            End If
                                        End If

                                        ' While any payment line is still unpaid, the X, Y and Z
                                        ' actions are not offered.
                                        If hasOutstandingAmount AndAlso
                                        "XYZ".Contains(pa.ActionCode) Then
                                            Continue For
                                        End If

                                        ' When the line count equals MAX_PAYMENT_LINES only C and
                                        ' F remain. At MAX_PAYMENT_LINES_PLUS_ONE or more lines,
                                        ' nothing is added at all.
                                        If CurrPOPaymentRecords.POPayments IsNot Nothing Then
                                            If _currPOPaymentRecords.POPayments.Length = MAX_PAYMENT_LINES Then
                                                If "CF".Contains(pa.ActionCode) = False Then
                                                    Continue For
                                                End If
                                            ElseIf _currPOPaymentRecords.POPayments.Length >= MAX_PAYMENT_LINES_PLUS_ONE Then
                                                Continue For
                                            End If
                                        End If

                                        Dim itemToAdd As String = pa.ActionCode & " - " & pa.ActionName
                                        .AddItem(itemToAdd, pa.ActionCode)
                                    End If
                                End If
                            End If
                        End If
                    Next

                ElseIf Mode = TELTANOREnumerations.DATA_FORM_MODE.CHANGE_MODE Then

                    For Each pa As UserSecurityManager.PaymentAction In paymentActions
                        If pa.IsAllowed Then
                            If (Not isVendorNotOnFile OrElse "CNX".Contains(pa.ActionCode)) Then

                                If pa.ActionCode <> "D" Then

                                    ' In change mode an action must be in
                                    ' STR_ACTIONCODES_FOR_CHANGE_MODE or be the same as the line's
                                    ' current status.
                                    If STR_ACTIONCODES_FOR_CHANGE_MODE.Contains(pa.ActionCode) OrElse pa.ActionCode = CurrPOPaymentRecord.Value.Status Then

                                        Try
                                            ' New logic for working with "change mode"

                                            If CurrTransactionLineIdx <> CurrPOPaymentRecords.POPayments.Length - 1 Then    ' Not the last PaymentLine

                                                ' Action - Determine if changing the record to the current status is permissable
                                                Dim cannotChangeTo As String = ""
                                                Dim mustChangeTo As String = ""

                                                ' This applies only to lines that are not the last
                                                ' one. A C, F or X line may change only within C, F
                                                ' and X, and an O or Y line only within O and Y;
                                                ' both also lock the liquidation amount. An N line
                                                ' stays N. A P, R or L line may not move to C, F or
                                                ' X; for example, a P line is not offered C but
                                                ' keeps P.
                                                Select Case CurrPOPaymentRecord.Value.Status
                                                    Case "C", "F", "X"
                                                        cannotChangeTo = "CFX"
                                                        _cannotChangeLiq = True
                                                    Case "O", "Y"
                                                        cannotChangeTo = "OY"
                                                        _cannotChangeLiq = True
                                                    Case "N"
                                                        cannotChangeTo = "N"

                                                    Case "P", "R", "L"
                                                        mustChangeTo = "CFX"

                                                End Select

                                                If _IsPaymentLinePriorToCFX Then
                                                    _cannotChangeLiq = True
                                                End If

                                                If cannotChangeTo <> "" AndAlso Not cannotChangeTo.Contains(pa.ActionCode) Then
                                                    Continue For
                                                End If

                                                If mustChangeTo <> "" AndAlso mustChangeTo.Contains(pa.ActionCode) Then
                                                    Continue For
                                                End If
                                            End If

                                        Catch ex As Exception
                                        End Try

                                        ' A line that is already C or F is never offered R or L.
                                        ' At the final allowed line index, only C and F are
                                        ' offered.
                                        If CurrPOPaymentRecord Is Nothing Then
                                        ElseIf "CF".Contains(CurrPOPaymentRecord.Value.Status) AndAlso "RL".Contains(pa.ActionCode) Then
                                            Continue For
                                        ElseIf CurrPOPaymentRecords IsNot Nothing AndAlso CurrPOPaymentRecords.POPayments IsNot Nothing AndAlso CurrTransactionLineIdx = MAX_PAYMENT_LINES AndAlso Not "CF".Contains(pa.ActionCode) Then
                                            Continue For
                                        End If


                                        Dim itemToAdd As String = pa.ActionCode & " - " & pa.ActionName
                                        .AddItem(itemToAdd, pa.ActionCode)

                                    End If
                                End If
                            End If
                        End If
                    Next

                ElseIf Mode = TELTANOREnumerations.DATA_FORM_MODE.VIEW_MODE Then

                    ' View mode shows only the action that matches the line's stored status, and
                    ' selects it. Nothing is listed when the status is missing.
                    If CurrPOPaymentRecord Is Nothing OrElse CurrPOPaymentRecord.Value.Status Is Nothing Then
                        Exit Sub
                    End If
                    Dim paymentActionCode As String = CurrPOPaymentRecord.Value.Status

                    For Each pa As UserSecurityManager.PaymentAction In paymentActions
                        If pa.ActionCode = paymentActionCode Then
                            Dim itemToAdd As String = pa.ActionCode & " - " & pa.ActionName
                            .AddItem(itemToAdd, pa.ActionCode)
                            .SelectedIndex = 0

                            Exit For
                        End If
                    Next

                End If

                ' When exactly one action survives the filters, it is selected automatically,
                ' which lets the Finally block enable the amount boxes.
                If .Items.Count = 1 Then
                    .SelectedIndex = 0
                End If

            End With

        Catch ex As Exception
        Finally
            ' Finally runs on every exit, including early exits and exceptions. The boxes are
            ' therefore enabled exactly when the form is not in view mode and a status is
            ' selected.
            qtbLiquidate.Enabled = Mode <> TELTANOREnumerations.DATA_FORM_MODE.VIEW_MODE AndAlso qcbStatus.SelectedIndex >= 0
            qtbPayment.Enabled = Mode <> TELTANOREnumerations.DATA_FORM_MODE.VIEW_MODE AndAlso qcbStatus.SelectedIndex >= 0
        End Try

    End Sub

    Private Function getVendorAddressFromVendorRecord() As String

        If (CurrVendorRecord Is Nothing) Then
            Return Nothing
        Else
            ' Returns Nothing when there is no vendor. Otherwise the address number is taken as
            ' the text before the first space of the combo entry, because entries have the form
            ' "NN  name", and that number is used to resolve the remit name and address.
            Return ResolvedRemitNameAndAddress(CurrVendorRecord.Value, CurrVendorAddtlAddresses, Split(qcbVendorAddress.Text, " ")(0), False, True)
        End If

    End Function


    Private Sub PopulateVendorAddressNumbers()

        _ignoreVendorAddressNoComboChange = True
        With qcbVendorAddress
            .Clear()

            If CurrVendorRecord IsNot Nothing Then

                If Trim$(CurrVendorRecord.Value.Rname) <> "" Then
                    ' The vendor's own address is entry "00". Its label uses the remit name, falls
                    ' back to the vendor name, and is the bare number when both are blank.
                    .AddItem("00  " & Trim$(CurrVendorRecord.Value.Rname), "00")
                ElseIf Trim$(CurrVendorRecord.Value.Name) <> "" Then
                    .AddItem("00  " & Trim$(CurrVendorRecord.Value.Name), "00")
                Else
                    .AddItem("00", "00")
                End If

            End If


            If Not VendorHasAddtlAddresses() Then
                _ignoreVendorAddressNoComboChange = False
                If (.ListCount > 0) Then
                    ' The selection is set to -1 and then to 0 so that a change event fires even
                    ' if item 0 was already selected. The ignore flag is cleared just before this
                    ' so that the handler acts on it.
                    .SelectedIndex = -1
                    .SelectedIndex = 0
                End If
                qlAddressCount.Text = If(.ListCount > 0, "1 Address", "No Addresses")


            Else
                Dim addressCount As Integer = 0

                ' The additional addresses are added in key order, because the dictionary is
                ' sorted. Each entry's tag is its key, just as "00" is the tag of the main
                ' address.
                For Each item As KeyValuePair(Of String, GlobalServerCalls.VendorAddtlAddressRecord) In CurrVendorAddtlAddresses
                    addressCount += 1
                    qcbVendorAddress.AddItem(item.Key & "  " & Trim$(item.Value.VendorName), item.Key)
                Next

                SetDroppedWidth(qcbVendorAddress, True)
                _ignoreVendorAddressNoComboChange = False
                PresetVendorAddress()
                ' The count includes the "00" main entry when a vendor exists. For example, a
                ' vendor with two additional addresses shows "3 Addresses".
                Select Case qcbVendorAddress.Items.Count
                    Case 0
                        qlAddressCount.Text = "No Addresses"
                    Case 1
                        qlAddressCount.Text = "1 Address"
                    Case Else
                        qlAddressCount.Text = qcbVendorAddress.Items.Count.ToString & " Addresses"
                End Select

            End If

        End With

    End Sub


    Private Function VendorHasAddtlAddresses() As Boolean
        ' Purpose  : This function checks whether or not the vendor has additional address records.
        ' Inputs   : None
        ' Outputs  : True if at least one additional address record is found

        If CurrVendorAddtlAddresses IsNot Nothing AndAlso CurrVendorAddtlAddresses.Count > 0 Then
            Return True
        Else
            Return False
        End If

    End Function

    Private Sub ComputeUTax(ByRef POPaymentRec As POManager.POPaymentRecord)

        ' The edits are made on paymentValue and stored back into POPaymentRec.Value at the end,
        ' so they reach the caller's record through ByRef.
        Dim paymentValue As GLDSYS.PO_PAYMENT = POPaymentRec.Value

        With paymentValue
            ' The record starts with a zero rate, a zero amount and all-zero liability codes, and
            ' flag "N" leaves it that way.
            .UTrate = FormatNumericString(0.0, "#0.000")
            .UAmount = 0.0
            .UOb2 = "00000000"
            .UOb4 = "00000000"

            If .Flag <> "N" Then
                '   Use tax indicated on the screen
                ' -- Create an order of precedence for the use tax
                '   1) vendor record
                '   2) cffcss option table
                Dim cfUtax As Double = GlobalServerCalls.GetDefaultTaxRate_PXENCM(_MySocketProxy, UserDiNo)

                ' Flag "Y" takes the default rate. The amount is rate times Amount divided by 100;
                ' for example, 6.000 on 200.00 gives 12.00. The liability codes come from the
                ' option record, and the zeros stay if reading that record fails.
                If .Flag = "Y" Then ' means use current CF rate
                    .UTrate = FormatNumericString(cfUtax, "#0.000")
                    .UAmount = .UTrate * .Amount / 100
                    Dim cfossRec As GlobalServerCalls.CSSFOptionRecord = GlobalServerCalls.GetCSSFOptionRecord(_MySocketProxy)
                    Try
                        .UOb4 = cfossRec.Value.UtLiabOb
                        .UOb2 = cfossRec.Value.UtLiabSo
                    Catch
                    End Try
                ' Flags "1" and "2" start with a zero rate and the option-record codes. The
                ' vendor's first or second use-tax rate, with its own liability codes, replaces
                ' them only when that vendor rate is not zero.
                ElseIf .Flag = "1" OrElse .Flag = "2" Then
                    '   Vendor record should exist with "1" or "2" Flag
                    .UTrate = FormatNumericString(0.0, "#0.000")

                    Dim cfossRec As GlobalServerCalls.CSSFOptionRecord = GlobalServerCalls.GetCSSFOptionRecord(_MySocketProxy)
                    Try
                        .UOb4 = cfossRec.Value.UtLiabOb
                        .UOb2 = cfossRec.Value.UtLiabSo
                    Catch
                    End Try

                    If Not CurrVendorRecord Is Nothing Then
                        If .Flag = "1" And _currVendorRecord.Value.UTaxRate(0) <> 0 Then
                            .UTrate = FormatNumericString(_currVendorRecord.Value.UTaxRate(0), "#0.000")
                            .UOb4 = _currVendorRecord.Value.UTOb1
                            .UOb2 = _currVendorRecord.Value.UTSo1
                        ElseIf .Flag = "2" And CurrVendorRecord.Value.UTaxRate(1) <> 0 Then
                            .UTrate = FormatNumericString(CurrVendorRecord.Value.UTaxRate(1), "#0.000")
                            .UOb4 = CurrVendorRecord.Value.UTOb2
                            .UOb2 = CurrVendorRecord.Value.UTSo2
                        End If
                    End If

                    ' When the switch is off, Amount is treated as including the gap between the
                    ' default rate and the chosen rate. For example, a default of 7 and a rate of
                    ' 5 on 102.00 gives 102 / 1.02 = 100, and 5% of that is 5.00.
                    If USERSEC_APYUTX.APYUTXSwitch Then
                        .UAmount = .UTrate * .Amount / 100
                    Else
                        .UAmount = (.UTrate / 100) * (.Amount / (1 + (cfUtax - .UTrate) / 100))
                    End If

                End If
            End If
        End With

        POPaymentRec.Value = paymentValue

    End Sub

    Private Sub PopulateUseTaxFlags()

        ' "N" is always listed first, without running any calculation. "Y" is always listed with
        ' its current default rate. "1" and "2" appear only when ComputeUTax gives them a rate
        ' above zero, which needs a vendor with that nonzero rate.
        Dim UTaxFlags() As String = {"N", "Y", "1", "2"}

        ' One scratch record is reused for every flag. Only its Flag value is changed between
        ' runs, and ComputeUTax resets the tax fields each time.
        Dim calcPmtRec As New POManager.POPaymentRecord

        Try

            qcbUseTax.Clear()
        Catch
        End Try


        For idx As Integer = 0 To UTaxFlags.Length - 1
            '    Any valid utax flag is allowed here (based upon application policy)
            If idx > 0 Then
                Dim flagValue As GLDSYS.PO_PAYMENT = calcPmtRec.Value
                flagValue.Flag = UTaxFlags(idx)
                calcPmtRec.Value = flagValue
                ComputeUTax(calcPmtRec)

                If UTaxFlags(idx) = "Y" Then
                    qcbUseTax.AddItem(calcPmtRec.Value.Flag & " - " & calcPmtRec.Value.UTrate.ToString, calcPmtRec.Value.Flag)
                Else
                    If calcPmtRec.Value.UTrate > 0.0 Then

                        qcbUseTax.AddItem(calcPmtRec.Value.Flag & " - " & FormatNumericString(calcPmtRec.Value.UTrate, "#0.000"), calcPmtRec.Value.Flag)
                    End If
                End If
            Else
                qcbUseTax.AddItem(UTaxFlags(idx), UTaxFlags(idx))
            End If

        Next

        ' "N" is selected first. Then the vendor's default use-tax flag is selected by tag when a
        ' vendor exists, and any failure of that lookup is ignored.
        qcbUseTax.SelectedIndex = 0

        If CurrVendorRecord IsNot Nothing Then
            Dim defaultUtflag As String = CurrVendorRecord.Value.UtDftFlag
            Try
                SelectItemByTag(qcbUseTax, defaultUtflag)
            Catch

            End Try
        End If

    End Sub

#End Region

End Class
