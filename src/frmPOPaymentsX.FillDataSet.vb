' Rebuilds the dtPOPayments table behind the payment detail grid from the current account line's
' payment records, then adds totals, row highlighting and an account-line status. FillDataSet
' first resolves the account line, falling back to the first one. Its arguments then decide which
' records get written: all records or the last twenty, those from a given index on, or only
' trailing added records. One walk over the records keeps a running balance and column sums, and
' restarts with new rows if a row it meant to update in place cannot be matched by record number.
' Afterwards it binds the grid, picks the account status, reports unsaved adds or changes, appends
' a blank row and a totals row, and warns about payments with an empty status.
Option Strict On
Option Explicit On

Imports System.Linq.Enumerable
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.GUI.SupportingForms
Imports TELTANORSystem.Databases
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORNetShared
Imports TELTANORSystem.Security
Imports System.Data.SqlClient
Imports TELTANORSystem.TELTANORSupportingNet

Partial Public Class frmPOPaymentsX
    Inherits System.Windows.Forms.Form

    Implements IDataForm

#Region "PROCEDURES"

    ''' <summary>
    ''' With idxToChange at -1 and AddOne at 0 the table is rebuilt from scratch. With idxToChange
    ''' at zero or above, only records from that position on are written. With AddOne above zero,
    ''' only the trailing AddOne records tagged "A" are written. Every exit path returns an empty
    ''' string; the outcome is the table contents, the form fields and _sBADStatus.
    ''' </summary>
    Private Function FillDataSet(Optional ByVal idxToChange As Integer = -1, Optional ByVal AddOne As Integer = 0, Optional ByVal booSingleBalance As Boolean = False) As String

        'This routine needs to be optimized HPBUG-1268.
        'Recode so that a table row is not looked for but rather found thru the index of the array

        If booSingleBalance Then
            ' booSingleBalance can only switch booReadAllBalances off; nothing in this method sets
            ' it back to True.
            booReadAllBalances = False
        End If
        ' Reset so the warning at the end covers only this fill; the loop appends one "n, " entry
        ' per payment whose status is blank.
        _sBADStatus = ""
        Try
            'Retrieve payments and display them OnScreen
            Dim arrCurrActiveFromPaymentRecNum() As Integer = {} 'This array gets all active payments that are on the screen
            ' With the cap of 20 and, say, 25 records, only positions 5 to 24 are written on a
            ' full rebuild; zero means no cap when _ShowAllPayments is set.
            Dim iMaxPaymentDisplayMax As Integer = 20 'defines the max number of payments to display at one time on the screen
            If _ShowAllPayments Then
                iMaxPaymentDisplayMax = 0
            End If
            Dim accountclassInfo As New PurchaseOrderInfo.AccountClassInfo
            ' The added and changed counts choose between the singular and plural unsaved messages
            ' after the loop.
            Dim iAddedPayments As Integer = 0 '18262 v2 count total added rows for coloring purposes
            Dim iChangedPayments As Integer = 0 '18262 v2 count total changed rows for coloring purposes
            ' Rows are added to and updated in this table directly; the grid sees them through
            ' BindingSource1.
            Dim tblPayments As DataTable = _dsPOPayments.Tables("dtPOPayments")
            Dim row As DataRow
            Dim tmpqssBasePayment As POManager.POPaymentRecord
            Dim booProcessRow As Boolean
            Dim idx As Integer
            Dim bChangeFlag As Boolean 'breakout logic based on record modification
            ' The four accumulators feed the totals row: liquidation into column 4, payment into
            ' column 3, net into column 7 and UT amount into column 11. They sum every record, not
            ' only the rows written.
            Dim lPrDetlc As Decimal
            Dim lPrDetPc As Decimal
            Dim lPrDetNet As Decimal
            Dim lPrDetUtc As Decimal
#Region "Clear Table"
            'COMMENTS:	If parameters imply clear current, or current does not satisfy condition number of payments to be shown, then
            '			the underlying data table must be cleared.
            If ((idxToChange = -1 And AddOne = 0) OrElse CurrPOPaymentRecords Is Nothing) OrElse CurrPOPaymentRecords.POPayments Is Nothing OrElse CurrPOPaymentRecords.POPayments.Length = 0 Then
                ' A full rebuild, or a state with no payment records, empties the table before
                ' anything else; incremental calls keep existing rows so they can be updated in
                ' place.
                tblPayments.Clear()
            End If
#End Region
            ' Save buttons start disabled and are switched back on inside the loop as soon as a
            ' record reports ChangeFlag.
            EnableDisableSaveButtons(False)
            Try
#Region "Get Account Record and Status"
                ' With no current line, the first account's line number is adopted; if it does not
                ' parse, Int32.TryParse leaves iX at 0 and the current line becomes 0.
                If CurrAccountLineNumber <= 0 Then
                    accountclassInfo = GetFirstAccountInfo()
                    If accountclassInfo.POAcctLine IsNot Nothing Then
                        Dim iX As Integer = CurrAccountLineNumber
                        Int32.TryParse(accountclassInfo.POAcctLine, iX)
                        CurrAccountLineNumber = iX
                    End If
                Else
                    accountclassInfo = GetAccountInfo(CurrAccountLineNumber)
                End If
                ' Without an account line there is nothing to show, so the method leaves before
                ' touching the grid status or the table rows. An exception above is swallowed, and
                ' execution carries on with whatever accountclassInfo holds.
                If accountclassInfo.POAcctLine Is Nothing Then
                    Return ""
                End If
                ' CurrBalance starts at the original amount; the loop overwrites it with each
                ' record's running balance.
                CurrBalance = ExtractNumericAmountFromDollarAmount(accountclassInfo.OrigAmount)
            Catch ex As Exception
            End Try
            'Pad the string with spaces in order to pass a useless status to SetCellValue
            Dim paddedStatus As String = Space(1)
            ' The account row's status cell is blanked to a single space here and recomputed from
            ' the payment statuses after the loop.
            Dim accountRowIndex As Integer = GetAccountRowIndex(CurrAccountLineNumber)
            Try
                accountclassInfo.Status = paddedStatus
                qgPOPayments.SetCellValue(e_POColumns.colPoaStatus, accountRowIndex, paddedStatus)
            Catch ex As Exception
            End Try

            ' With no payment records the method returns early, so the account status cell keeps
            ' the single space written above.
            If CurrPOPaymentRecords Is Nothing Then
                Return ""
            End If
            If CurrPOPaymentRecords.POPayments Is Nothing Then
                Return ""
            End If
            ' colStatuses collects each record's status in order for the account-status pick.
            ' statusNum counts every non-null record walked, whether or not its row is written.
            ' first_Time makes the running balance reseed on the first record only.
            Dim colStatuses() As String = Nothing
            Dim statusNum As Integer = 0
            Dim first_Time As Boolean = True
#End Region
            ' Exceptions anywhere in the record walk are swallowed, and the method goes on to bind
            ' the grid and add totals with what was built so far.
            Try
                Dim rowTag As String = ""
                Dim bRetryLoop As Boolean

                Try
                    ' Incremental path: the target record's tag decides the mode. "C" turns on
                    ' in-place updating of existing rows. Any other string tag clears the table so
                    ' rows are rebuilt. An index past the end skips this block and leaves
                    ' bChangeFlag False.
                    If (idxToChange >= 0) Then
                        ' 18262 startVar
                        ' IF the incoming index is passed in it must be pointing to either a change or add. 
                        ' find the begining of that entry by looking backwards until we find "Add" or "Change" 

                        'these two values denote the beginning and end of the last record on the screen for the current pay proc 
                        If idxToChange >= CurrPOPaymentRecords.POPayments.Length Then Exit Try
                        tmpqssBasePayment = CurrPOPaymentRecords.POPayments(idxToChange)
                        If tmpqssBasePayment.Value.Tag IsNot Nothing Then
                            rowTag = ""
                            rowTag = TryCast(tmpqssBasePayment.Value.Tag, String)
                            If rowTag IsNot Nothing Then
                                If rowTag = "C" Then
                                    bChangeFlag = True
                                Else
                                    ' this row is not a change make sure the datatable cleared before the first row is added
                                    tblPayments.Clear()
                                End If
                            End If
                        End If
                    ElseIf AddOne > 0 Then
                        ' Add path: only the last record's tag is checked. "A" means the new rows
                        ' will be inserted ahead of the existing blank and totals rows instead of
                        ' rebuilding the table.
                        tmpqssBasePayment = CurrPOPaymentRecords.POPayments(CurrPOPaymentRecords.POPayments.Length - 1)
                        If tmpqssBasePayment.Value.Tag IsNot Nothing Then
                            rowTag = ""
                            rowTag = TryCast(tmpqssBasePayment.Value.Tag, String)
                            If rowTag IsNot Nothing Then
                                If rowTag = "A" Then
                                    bChangeFlag = True
                                Else
                                    ' this row is not a change make sure the datatable cleared before the first row is added
                                    tblPayments.Clear()
                                End If
                            End If
                        End If
                    End If
                Catch ex As Exception
                End Try

                ' The walk repeats only when in-place updating cannot find a matching row. By then
                ' bChangeFlag has been cleared, so the second pass creates rows with NewRow
                ' instead.
                Do
                    bRetryLoop = False
                    idx = 0
                    booProcessRow = True
                    ' Builds a tab-separated dump with a header line and then one line per record,
                    ' with the fields in the order of the header.
                    Dim sbTorubleShooting As New System.Text.StringBuilder
                    sbTorubleShooting.Append("counter" & vbTab)
                    sbTorubleShooting.Append("RecNumber" & vbTab)
                    sbTorubleShooting.Append("HoldFlag" & vbTab)
                    sbTorubleShooting.Append("vNo" & vbTab)
                    sbTorubleShooting.Append("vLine" & vbTab)
                    sbTorubleShooting.Append("vSeqNo" & vbTab)
                    sbTorubleShooting.Append("vStatus" & vbTab)
                    sbTorubleShooting.Append("vAmount" & vbTab)
                    sbTorubleShooting.Append("vLiq" & vbTab)
                    sbTorubleShooting.Append("vBatch" & vbTab)
                    sbTorubleShooting.Append("vDatePaid" & vbTab)
                    sbTorubleShooting.Append("vWrNo" & vbTab)
                    sbTorubleShooting.Append("vInvDate" & vbTab)
                    sbTorubleShooting.Append("vAuditDate" & vbTab)
                    sbTorubleShooting.AppendLine("vAuditTime")
                    ' Null records are skipped without advancing idx, so idx counts only non-null
                    ' records while the position tests below compare it against the full array
                    ' length.
                    For Each basePayment As POManager.POPaymentRecord In CurrPOPaymentRecords.POPayments
                        If basePayment Is Nothing Then Continue For

                        sbTorubleShooting.Append(statusNum.ToString & vbTab) 'counter
                        sbTorubleShooting.Append(basePayment.RecNumber & vbTab) 'RecNumber
                        sbTorubleShooting.Append(basePayment.HoldFlag & vbTab) 'HoldFlag
                        sbTorubleShooting.Append(basePayment.Value.No & vbTab) 'vNo
                        sbTorubleShooting.Append(basePayment.Value.Line & vbTab) 'vLine
                        sbTorubleShooting.Append(basePayment.Value.SeqNo & vbTab) 'vSeqNo
                        sbTorubleShooting.Append(basePayment.Value.Status & vbTab) 'vStatus
                        sbTorubleShooting.Append(basePayment.Value.Amount.ToString & vbTab) 'vAmount
                        sbTorubleShooting.Append(basePayment.Value.Liq.ToString & vbTab) 'vLiq
                        sbTorubleShooting.Append(basePayment.Value.Batch.ToString & vbTab) 'vBatch
                        sbTorubleShooting.Append(basePayment.Value.DatePaid.ToShortDateString & vbTab) 'vDatePaid
                        sbTorubleShooting.Append(basePayment.Value.WrNo & vbTab) 'vWrNo
                        sbTorubleShooting.Append(basePayment.Value.InvDate.ToShortDateString & vbTab) 'vInvDate
                        sbTorubleShooting.Append(basePayment.Value.AuditDate.ToShortDateString & vbTab) 'vAuditDate
                        sbTorubleShooting.AppendLine(basePayment.Value.AuditTime.ToString) 'vAuditTime

                        'First thing we need to find are all the status's that changed due to payments on this 
                        'account line.  If there are any persist them on screen.

                        rowTag = ""
                        If basePayment IsNot Nothing Then
1:                          If basePayment.Value.Tag IsNot Nothing Then
                                rowTag = ""
                                rowTag = TryCast(basePayment.Value.Tag, String)
                                If rowTag IsNot Nothing Then
                                    If rowTag = "A" Then

                                        ' The stored value is the record position idx, not a
                                        ' record number; the highlighting step later turns it into
                                        ' a grid row.
                                        iAddedPayments += 1 'update the added line counter
                                        ReDim Preserve arrCurrActiveFromPaymentRecNum(arrCurrActiveFromPaymentRecNum.Length) 'make the array bigger for another value
                                        arrCurrActiveFromPaymentRecNum(arrCurrActiveFromPaymentRecNum.Length - 1) = idx  'add the record to the array
                                    ElseIf rowTag = "C" Then
                                        iChangedPayments += 1
                                        ReDim Preserve arrCurrActiveFromPaymentRecNum(arrCurrActiveFromPaymentRecNum.Length) 'make the array bigger for another value
                                        arrCurrActiveFromPaymentRecNum(arrCurrActiveFromPaymentRecNum.Length - 1) = idx  'add the record to the array
                                    End If
                                End If
                            End If

                            ' Row selection: in add mode only "A" records in the last AddOne
                            ' positions are written. For example, with 10 records and AddOne 1,
                            ' only position 9. In change mode every position from idxToChange on
                            ' is written; otherwise the display cap applies.
                            If AddOne > 0 Then
                                If rowTag = "A" AndAlso idx >= (CurrPOPaymentRecords.POPayments.Length - AddOne) Then
                                    booProcessRow = True
                                Else
                                    booProcessRow = False
                                End If
                            ElseIf idxToChange >= 0 Then
                                If idx >= idxToChange Then
                                    booProcessRow = True
                                Else
                                    booProcessRow = False
                                End If
                            Else
                                If iMaxPaymentDisplayMax = 0 Then
                                    booProcessRow = True
                                ElseIf idx >= (CurrPOPaymentRecords.POPayments.Length - iMaxPaymentDisplayMax) Then
                                    booProcessRow = True
                                Else
                                    booProcessRow = False
                                End If
                            End If

                            ' In-place mode reuses rows already in the table, except for added
                            ' records. AddOne of 2 creates a row at the second-to-last position
                            ' and drops AddOne to 1, so the last record also gets a new row. Every
                            ' other record gets no row.
                            If bChangeFlag = True Then
                                ' was this record the one that was modified determine if we need to create a new row or use and existing
                                If AddOne = 2 Then
                                    If idx = CurrPOPaymentRecords.POPayments.Length - 2 Then
                                        row = tblPayments.NewRow()
                                        AddOne = 1
                                    Else
                                        row = Nothing

                                    End If
                                ElseIf AddOne = 1 Then
                                    If idx = CurrPOPaymentRecords.POPayments.Length - 1 Then
                                        row = tblPayments.NewRow()
                                    Else
                                        row = Nothing
                                    End If
                                Else

                                    ' With no display cap, table row idx must hold this record's
                                    ' number in column 25. Any mismatch abandons the pass and
                                    ' triggers the retry with new rows.
                                    If iMaxPaymentDisplayMax = 0 Then
                                        row = tblPayments.Rows(idx)
                                        If row(25) IsNot Nothing AndAlso row(25) IsNot DBNull.Value AndAlso basePayment.RecNumber = row(25).ToString Then
                                            'go on its found
                                        Else
                                            ' can't find the row make a new one
                                            bChangeFlag = False
                                            bRetryLoop = True
                                            Exit For
                                        End If
                                    Else
                                        ' With a cap, the row is looked up by record number
                                        ' instead of by position. The walk continues when the
                                        ' lookup gives nothing or a row whose column 25 matches;
                                        ' otherwise it retries with new rows. Positions before the
                                        ' window get no row.
                                        If idx >= CurrPOPaymentRecords.POPayments.Length - iMaxPaymentDisplayMax Then


                                            Dim sRecNumber As String = CurrPOPaymentRecords.POPayments(idx).RecNumber
                                            row = GetTableRow(sRecNumber)

                                            If row Is Nothing OrElse row(25) IsNot Nothing AndAlso row(25) IsNot DBNull.Value AndAlso basePayment.RecNumber = row(25).ToString Then
                                            Else
                                                ' can't find the row make a new one
                                                bChangeFlag = False
                                                bRetryLoop = True
                                                Exit For
                                            End If
                                        Else
                                            row = Nothing
                                        End If

                                    End If
                                End If
                            Else
                                ' Normal mode makes a fresh row for every record, but only rows
                                ' marked for processing are added to the table further down.
                                row = tblPayments.NewRow()
                            End If

                            Dim dCurrDefaultDiscountPct As Double = basePayment.Value.DiscountPct
                            ' The first record's discount percentage becomes the form's default
                            ' and is shown in the discount box.
                            If statusNum = 0 Then
                                CurrDefaultDiscountPct = dCurrDefaultDiscountPct
                                qtbDiscount.Text = FormatNumericString(CurrDefaultDiscountPct, "#,##0.00")
                            End If

                            'Load status values into array -- the array of statuses for the current payment order is used
                            'to set the status of the current account line
2:                          ReDim Preserve colStatuses(statusNum)
                            ' Statuses are stored by statusNum, so colStatuses lines up with
                            ' record order among non-null records.
                            colStatuses(statusNum) = basePayment.Value.Status
                            'The statuses of the individual account lines are set after the loop is completed

                            'Cause a warning if the payment type is empty (hopefully this cannot happen) - if that is true set bad status flag to true
                            If Trim(basePayment.Value.Status) = "" Then
                                ' Payment numbers are reported 1-based; an empty status on the
                                ' third record appends "3, " to _sBADStatus for the popup at the
                                ' end.
                                DisplayStatus("Payment " & (statusNum + 1).ToString & " has no Payment Type!")
                                _sBADStatus &= (statusNum + 1).ToString & ", "
                            End If
                            'SPC-1961 -------------  get the new status here and rip out the last part of the string -----------------
                            Dim Status As String = basePayment.Value.Status
                            ' The status column shows the code followed by its description from
                            ' the payment security actions, as in "code - description".
                            Dim sDescriptionStatus As String = UserSecurityManager.USERSEC_POPYMT.GetActionDescription(Status, True)
                            sDescriptionStatus = Status & " - " & sDescriptionStatus
                            '--------------- end here -------------------------------------------------------------------------------------------------
                            'Loads the table - could be flag to see if the row in datatable can be changed
                            'Load fix column with date value i.e. t_asta.
                            If booProcessRow = True Then
                                row("colPayStatus") = sDescriptionStatus
                            End If
                            Dim strTemp As Date = basePayment.Value.InvDate
                            ' A zero date leaves the invoice date cell empty instead of printing a
                            ' placeholder date.
                            If Not isZeroDate(strTemp) Then
                                If booProcessRow = True Then
                                    row("colPayDate") = FormatTELTANORDateString(strTemp)
                                End If
                            End If

                            If booProcessRow = True Then row("colPayInvoiceDesc") = basePayment.Value.InvNo
                            Dim paymentString As String = FormatNumericString(basePayment.Value.Amount, "#,##0.00")
                            If booProcessRow = True Then row("colPayPayment") = paymentString

                            ' Liquidation is left blank for status "O" rows.
                            If booProcessRow = True AndAlso basePayment.Value.Status <> "O" Then
                                Dim liqString As String = FormatNumericString(basePayment.Value.Liq, "#,##0.00")
                                row("colPayLiquidate") = liqString
                            End If

                            ' Static keeps the balance between calls on this form instance. The
                            ' first record of each call reseeds it from the original amount, and a
                            ' failed conversion there is swallowed, leaving the old value.
                            Static curBalance As Double = 0
3:                          Try
                                If first_Time Then
                                    first_Time = False
                                    curBalance = CType(accountclassInfo.OrigAmount, Double)
                                    CurrBalanceAtChangePoint = curBalance 'potentially set incorrectly if account status is 'O'
                                End If
                            Catch ex As Exception
                            End Try

                            'Calculate the balances if not O (orignal) status
                            If basePayment.Value.Status = "O" Then
                                ' Balance rules: status "O" sets the balance to its own
                                ' liquidation, "C" or "F" zero it, and any other status subtracts
                                ' its liquidation. For example, O with 1,000.00 gives 1,000.00,
                                ' then P with 250.00 gives 750.00, then C gives 0. An empty status
                                ' also zeroes it, since Contains of an empty string is true.
                                curBalance = basePayment.Value.Liq
                            ElseIf "CF".Contains(basePayment.Value.Status) Then
                                curBalance = 0
                            Else
                                curBalance = curBalance - basePayment.Value.Liq
                            End If
                            ' Round-tripping through Decimal keeps at most 15 significant digits,
                            ' which trims binary noise such as 749.99999999999989 back to 750
                            ' before formatting and summing.
                            curBalance = CDbl(CType(curBalance, Decimal))

4:                          If booProcessRow = True Then row("colDiscountFlag") = basePayment.Value.DiscountFlag

                            ' The percentage is only shown when above zero; a zero or negative
                            ' value leaves the cell blank.
                            Dim dscntPct As Decimal = CType(basePayment.Value.DiscountPct, Decimal)
                            If dscntPct > 0D Then
                                If booProcessRow = True Then row("colDiscountPCT") = FormatNumericString(dscntPct, "#,##0.00")
                            End If

                            Dim netAmount As Decimal = CType(basePayment.Value.Amount, Decimal)

                            ' The net amount is the payment less the discount rounded to cents,
                            ' applied only when the flag is yes and the percentage is positive.
                            ' For example, 1,000.00 at 2.5 percent gives a discount of 25.00 and a
                            ' net of 975.00. The running balance still uses liquidation, so it is
                            ' not affected.
                            If HPYesNoToBoolean(basePayment.Value.DiscountFlag) AndAlso dscntPct > 0D Then
                                Dim discountAmount As Decimal = Math.Round(netAmount * (dscntPct / 100), 2)
                                'If there is a discount for this payment, the amount on the screen will be the net amount...
                                ' but we want the behind-the-scenes balances to reflect the full amounts
                                netAmount -= discountAmount
                            End If
                            If booProcessRow = True Then row("colNetAmount") = FormatNumericString(netAmount, "#,##0.00")
                            Dim balance As String = FormatNumericString(curBalance, "#,##0.00")
                            If booProcessRow = True Then row("colPayBalance") = balance

                            ' Captures the running balance right after the record that comes
                            ' before the selected transaction line. For example,
                            ' CurrTransactionLineIdx 3 takes the balance after the record with
                            ' statusNum 2.
                            If CurrTransactionLineIdx > 0 Then
                                If statusNum = CurrTransactionLineIdx - 1 Then
                                    CurrBalanceAtChangePoint = curBalance
                                End If
                            End If
                            If booProcessRow = True Then row("colPayUT") = basePayment.Value.Flag

                            ' The UT rate and amount are only filled when the rate is positive;
                            ' the rate uses three decimals.
                            If basePayment.Value.UTrate > 0 Then
                                If booProcessRow = True Then row("colUtrate") = FormatNumericString(basePayment.Value.UTrate, "#0.000")
                                If booProcessRow = True Then row("colUAmount") = FormatNumericString(basePayment.Value.UAmount, "#,##0.00")
                            End If

                            Dim Obj As String = basePayment.Value.UOb4
                            Dim subObj As String = basePayment.Value.UOb2

                            ' ObjectLoc and SubobjectLoc are 1-based positions into the district's
                            ' field-length list. A zero location or zero length skips formatting,
                            ' and a zero or non-numeric object leaves the column empty.
                            If objDistrict.ObjectLoc <> 0 Then
                                Dim objLen As Integer = objDistrict.AcFieldLen(objDistrict.ObjectLoc - 1)
                                If objLen <> 0 Then
                                    Dim number As Integer
                                    Dim subNumber As Integer
                                    Int32.TryParse(Obj, number)
                                    If number <> 0 Then
                                        ' A nonzero object is padded with '0' to the district
                                        ' field length and then cut to its rightmost characters.
                                        ' With length 4, "123456" becomes "3456".
                                        If Obj.Length < objLen Then
                                            Obj = CoreRoutines.GetFixedLengthString(Obj, objLen, "0"c, False)
                                        End If
                                        Obj = Microsoft.VisualBasic.Right(Obj, objLen)
                                        If objDistrict.SubobjectLoc <> 0 Then
                                            Dim subObjLen As Integer = objDistrict.AcFieldLen(objDistrict.SubobjectLoc - 1)
                                            If subObjLen <> 0 Then
                                                Int32.TryParse(subObj, subNumber)
                                                If subNumber <> 0 Then
                                                    If subObj.Length < subObjLen Then
                                                        subObj = CoreRoutines.GetFixedLengthString(subObj, subObjLen, "0"c, False)
                                                    End If
                                                    subObj = Microsoft.VisualBasic.Right(subObj, subObjLen)
                                                End If
                                            End If
                                        End If
                                        ' The column gets the sub-object when it parsed to a
                                        ' nonzero number; otherwise it gets the formatted object.
                                        If subNumber = 0 Then
                                            If booProcessRow = True Then row("colPayUTObj") = Obj
                                        Else
                                            If booProcessRow = True Then row("colPayUTObj") = subObj
                                        End If
                                    End If
                                End If
                            End If
                            If booProcessRow = True Then row("colPay1099") = basePayment.Value.Pm1099

                            If booProcessRow = True Then row("colVenAdd") = basePayment.Value.VeAddrNo

                            Dim strTempDt As Date = basePayment.Value.DatePaid
5:                          If Not isZeroDate(strTempDt) Then
                                If booProcessRow = True Then row("colPayDatePaid") = FormatTELTANORDateString(strTempDt)
                            End If
                            If (basePayment.Value.WrNo IsNot Nothing) Then
                                ' Leading zeros are stripped from the warrant number, so "000123"
                                ' shows as "123".
                                If booProcessRow = True Then row("colPayWarrant") = basePayment.Value.WrNo.TrimStart("0"c)
                            End If
                            If booProcessRow = True Then row("colPayBatch") = basePayment.Value.Batch
                            If basePayment.HoldFlag IsNot Nothing Then
                                ' Only a hold flag of exactly "Y" marks the row as Held; any other
                                ' value leaves the cell as it was.
                                If basePayment.HoldFlag = "Y" Then
                                    If booProcessRow = True Then row("colPayHoldFlag") = "Held"
                                End If
                            End If
                            If basePayment.WarrantStatusMessage IsNot Nothing Then
                                If booProcessRow = True Then row("colWarrantStatus") = Trim(basePayment.WarrantStatusMessage)
                            End If
                            Try
                                If booProcessRow = True Then row("colSepCheck") = Trim(basePayment.Value.DescRfu)
                            Catch ex As Exception
                            End Try
                            ' Any one record with ChangeFlag set re-enables the save buttons for
                            ' the whole form; the flag is also stored as yes/no in the row.
                            Dim bPayState As Boolean = basePayment.ChangeFlag
6:                          If bPayState = True Then
                                EnableDisableSaveButtons(bPayState)
                            End If
                            'Warrant and acknowledgment toggling is now disabled
                            If booProcessRow = True Then row("colPayRecStat") = BooleanToHPYesNo(bPayState, False)

                            ' The liquidation total subtracts "Y" records, skips "O" records and
                            ' adds all others. An empty status falls into the subtracting branch,
                            ' because "Y".Contains of an empty string is true.
                            If "Y".Contains(basePayment.Value.Status) Then
                                lPrDetlc = lPrDetlc - CType(basePayment.Value.Liq, Decimal)
                            ElseIf Not "O".Contains(basePayment.Value.Status) Then
                                lPrDetlc += CType(basePayment.Value.Liq, Decimal)
                            End If
                            lPrDetPc = lPrDetPc + CType(basePayment.Value.Amount, Decimal)
                            lPrDetNet += netAmount
                            lPrDetUtc = lPrDetUtc + CType(basePayment.Value.UAmount, Decimal)

                            ' Audit fields are best-effort; a failure here skips the remaining
                            ' audit cells for this record without stopping the walk.
                            Try
                                If booProcessRow = True Then row("colPayAuditID") = Trim(basePayment.Value.AuditId)
                                If Not isZeroDate(basePayment.Value.AuditDate) Then
                                    If booProcessRow = True Then row("colPayAuditDate") = FormatTELTANORDateString(basePayment.Value.AuditDate)
                                    If booProcessRow = True Then row("colPayAuditTime") = HPTimetoStrMulti(basePayment.Value.AuditTime, "HH:mm:ss")
                                End If
                            Catch ex As Exception
                            End Try

                            ' Column 25 carries the record number, which in-place updates compare
                            ' against to match rows. Column 26 carries the walk sequence number.
                            If basePayment.RecNumber IsNot Nothing Then If booProcessRow = True Then row(25) = basePayment.RecNumber
                            If booProcessRow = True Then row(26) = statusNum.ToString 'temporary line to troubleshoot a bug. has to stay in HPBUG-1268 
7:                          statusNum += 1
                            ' When the walk ends, CurrBalance holds the last record's running
                            ' balance.
                            CurrBalance = curBalance

                            ' In-place updates mark the row text in column 0. Changed rows are
                            ' already in the table and only get the marker. Added rows are
                            ' inserted two positions from the end, ahead of the blank and totals
                            ' rows. For example, rows p1, p2, blank, Totals take the new row at
                            ' index 2.
                            If bChangeFlag = True Then
                                Select Case rowTag
                                    Case "C"
                                        If booProcessRow = True Then row(0) = row(0).ToString & ControlChars.NewLine & " <change pending>"
                                    Case "A"
                                        If booProcessRow = True Then row(0) = row(0).ToString & ControlChars.NewLine & " <add pending>"
                                        If tblPayments.Rows.Count = 0 Then
                                            tblPayments.Rows.Add(row)
                                        Else
                                            tblPayments.Rows.InsertAt(row, tblPayments.Rows.Count - 2)
                                        End If
                                End Select
                            Else
                                ' In normal mode, processed rows are appended in record order and
                                ' unprocessed ones are dropped.
                                If booProcessRow = True Then tblPayments.Rows.Add(row)
                            End If
                            idx += 1
                        End If
                    Next 'basePayment HPBUG-1268
                Loop While bRetryLoop

            Catch Ex As Exception
            End Try

#Region "Display"

            Try
                'Don't assign the binding source a DataSource if one already exists.
                'If the existing data source is assigned to the underlying DataMember
                'then we get invalid binding exceptions.
                If BindingSource1.DataSource Is Nothing Then
                    BindingSource1.DataSource = _dsPOPayments
                End If
                If qgPOPaymentDetail.DataSource Is Nothing Then
                    qgPOPaymentDetail.DataSource = BindingSource1
                End If
                If qgPOPaymentDetail.DataMember = "" Then
                    qgPOPaymentDetail.DataMember = "dtPOPayments"
                End If
            Catch ex As Exception
            End Try

            Try
                ' With no statuses collected, the account cell gets accountclassInfo.Status, which
                ' was set to a single space above. The same value goes to the current account row
                ' of a calling frmPOInfo form.
                If colStatuses Is Nothing Then
                    Dim stat As String = " "
                    If accountclassInfo.Status IsNot Nothing Then
                        stat = accountclassInfo.Status
                    End If

                    qgPOPayments.SetCellValue(e_POColumns.colPoaStatus, accountRowIndex, stat)
                    Dim poInfoForm As frmPOInfo = Nothing
                    If CallingForm IsNot Nothing Then
                        poInfoForm = TryCast(CallingForm, frmPOInfo)
                        If poInfoForm IsNot Nothing Then
                            Dim accountRow As Integer = poInfoForm.qgPOPayments.GetCurrentRow()
                            If accountRow >= 0 Then
                                poInfoForm.qgPOPayments.SetCellValue(e_POColumns.colPoaStatus, accountRow, stat)
                            End If
                        End If
                    End If
                Else
                    'Loop through and figure out what status to use...
                    'Use the most important or last one
                    For index As Integer = colStatuses.Length - 1 To 0 Step -1
                        ' Scans from the last record backwards and takes the first status found
                        ' among C, F, O, P, L and R, so the latest such payment decides the
                        ' account status. For example, statuses O, P, X give P.
                        If "CFOPLR".Contains(colStatuses(index)) Then
                            Try
                                accountclassInfo.Status = colStatuses(index)
                                qgPOPayments.SetCellValue(e_POColumns.colPoaStatus, accountRowIndex, colStatuses(index))
                                Dim poInfoForm As frmPOInfo = Nothing
                                If CallingForm IsNot Nothing Then
                                    poInfoForm = TryCast(CallingForm, frmPOInfo)
                                    If poInfoForm IsNot Nothing Then
                                        Dim accountRow As Integer = poInfoForm.qgPOPayments.GetCurrentRow()
                                        If accountRow >= 0 Then
                                            poInfoForm.qgPOPayments.SetCellValue(e_POColumns.colPoaStatus, accountRow, colStatuses(index))
                                        End If
                                    End If
                                End If
                                Exit For
                            Catch ex As Exception
                                ' A failure while writing the status also ends the scan, so no
                                ' earlier status is tried.
                                Exit For
                            End Try
                        End If
                    Next
                End If
            Catch ex As Exception
            End Try

#End Region

            ' Add mode marks the form dirty, turns the message panel to the warning colour and
            ' reports unsaved adds by count. Save buttons are enabled only while the change form
            ' is not showing. With no added rows, the panel colour and message are reset.
            If Mode = DATA_FORM_MODE.AddMode Then
                If iAddedPayments = 1 Then
                    SetDirtyFlag()
                    If _ChangeFormShowing = False Then
                        EnableDisableSaveButtons(True)
                    End If
                    SetMessagePanelColor(_SSManager, True)
                    DisplayStatus("Added payment line has not been saved")
                    DisplayUsersec("Added payment line has not been saved")
                ElseIf iAddedPayments > 1 Then
                    SetDirtyFlag()
                    If _ChangeFormShowing = False Then
                        EnableDisableSaveButtons(True)
                    End If
                    SetMessagePanelColor(_SSManager, True)
                    DisplayStatus("Added payment lines have not been saved")
                    DisplayUsersec("Added payment lines have not been saved")
                Else
                    SetMessagePanelColor(_SSManager, False)
                    DisplayUsersec("")
                End If
            ElseIf Mode = DATA_FORM_MODE.ChangeMode Then
                If iChangedPayments = 1 Then
                    SetDirtyFlag()
                    SetMessagePanelColor(_SSManager, True)
                    DisplayStatus("Changed payment line has not been saved")
                    DisplayUsersec("Changed payment line has not been saved")
                ElseIf iChangedPayments > 1 Then
                    SetDirtyFlag()
                    SetMessagePanelColor(_SSManager, True)
                    DisplayStatus("Changed payment lines have not been saved")
                    DisplayUsersec("Changed payment lines have not been saved")
                Else
                    SetMessagePanelColor(_SSManager, False)
                    DisplayUsersec("")
                End If
            End If

            Try
                Dim Total As DataGridViewCellStyle

                If tblPayments.Rows.Count > 0 Then
                    ' 18262 v2 If the changed row was modified by the add payment function the row will have "<add pending> on 
                    ' the last row the previous row must add a line with the totals data.
                    If (bChangeFlag AndAlso tblPayments.Rows(tblPayments.Rows.Count - 1)(0).ToString = "" AndAlso tblPayments.Rows(tblPayments.Rows.Count - 1)(2).ToString = "Totals:") Then
                        ' When in-place updating left an existing Totals row at the end,
                        ' recognised by an empty column 0 and "Totals:" in column 2, only its sums
                        ' are rewritten; otherwise a new blank row and totals row are appended.
                        row = tblPayments.Rows(tblPayments.Rows.Count - 1)
                        row(4) = FormatNumericString(lPrDetlc, "#,##0.00")
                        row(3) = FormatNumericString(lPrDetPc, "#,##0.00")
                        row(7) = FormatNumericString(lPrDetNet, "#,##0.00")
                        row(11) = FormatNumericString(lPrDetUtc, "#,##0.00")
                    Else
                        ' put the totals line on the screen
                        If Mode <> DATA_FORM_MODE.ChangeMode Then
                            ' The current cell moves to the last grid row before the separator and
                            ' totals rows are added.
                            qgPOPaymentDetail.CurrentCell = qgPOPaymentDetail.Rows(qgPOPaymentDetail.RowCount - 1).Cells(0)
                        End If


                        ' The all-blank row separates payments from totals; in-place inserts count
                        ' it when they insert two rows from the end.
                        row = tblPayments.NewRow()
                        For j As Integer = 0 To tblPayments.Columns.Count - 1
                            row(j) = ""
                        Next j

                        tblPayments.Rows.Add(row)
                        row = tblPayments.NewRow()
                        For j As Integer = 0 To tblPayments.Columns.Count - 1
                            row(j) = ""
                        Next j
                        row(2) = "Totals:"
                        row(4) = FormatNumericString(lPrDetlc, "#,##0.00")
                        row(3) = FormatNumericString(lPrDetPc, "#,##0.00")
                        row(7) = FormatNumericString(lPrDetNet, "#,##0.00")
                        row(11) = FormatNumericString(lPrDetUtc, "#,##0.00")


                        tblPayments.Rows.Add(row)
                    End If
                    ' Outside change mode the last payment row is selected. In change mode, the
                    ' row at CurrTransactionLineIdx is selected when the table has that many rows,
                    ' with the current cell cleared first.
                    If Mode <> DATA_FORM_MODE.ChangeMode Then
                        SelectLastPaymentRow()
                    Else
                        'When in change mode, select the current row, if any
                        If CurrPOPaymentRecord IsNot Nothing AndAlso CurrTransactionLineIdx >= 0 AndAlso tblPayments.Rows.Count > CurrTransactionLineIdx Then
                            qgPOPaymentDetail.CurrentCell = Nothing
                            qgPOPaymentDetail.CurrentCell = qgPOPaymentDetail.Rows(CurrTransactionLineIdx).Cells(0) 'First column in grid, arbitrary
                            qgPOPaymentDetail.CurrentRow.Selected = True
                        End If
                    End If
                    If Mode = DATA_FORM_MODE.ChangeMode AndAlso qgPOPaymentDetail.CurrentRow IsNot Nothing Then
                        Try
                            ' Scrolls the grid so the selected row becomes the top displayed row;
                            ' failures are ignored.
                            qgPOPaymentDetail.TopDisplayRow(qgPOPaymentDetail.CurrentRow.Index)
                        Catch ex As Exception
                        End Try
                    End If

                    'Set totals alignment
                    Total = qgPOPaymentDetail.Rows(qgPOPaymentDetail.RowCount - 1).Cells(2).Style
                    ' The totals label cell, column 2 of the last grid row, is aligned
                    ' bottom-right and made bold with the grid's default font.
                    Total.Alignment = DataGridViewContentAlignment.BottomRight

                    'Set to bold font
                    Dim fnt As New System.Drawing.Font(qgPOPaymentDetail.DefaultCellStyle.Font, FontStyle.Bold)
                    Total.Font = fnt
                    qgPOPaymentDetail.Rows(qgPOPaymentDetail.RowCount - 1).Cells(2).Style = Total

                    ' Added and changed records are shaded with the warning colour. Without a cap,
                    ' their stored positions equal table row positions. With a cap,
                    ' GetTableRowIndex maps each stored value to its table row.
                    If arrCurrActiveFromPaymentRecNum IsNot Nothing AndAlso arrCurrActiveFromPaymentRecNum.Length > 0 Then   'display delimiters
                        For cnt As Integer = 0 To arrCurrActiveFromPaymentRecNum.Length - 1 Step 1  'loop through the active rows either added or changed
                            Dim deletedPmtNum As Integer = arrCurrActiveFromPaymentRecNum(cnt)  'HPBUG-1268 New logic this value is our recnumber now  
                            If iMaxPaymentDisplayMax = 0 Then
                                ChangeAGridRowsBackColor(qgPOPaymentDetail, arrCurrActiveFromPaymentRecNum(cnt), _StatusMessageWarningColor)
                            Else
                                Dim iDeleteCnt As Integer = GetTableRowIndex(deletedPmtNum)      'HPBUG-1268 Get the table row number 
                                ChangeAGridRowsBackColor(qgPOPaymentDetail, iDeleteCnt, _StatusMessageWarningColor)
                            End If
                        Next
                        ' After shading, no cell is left current, which also undoes the row
                        ' selection made above.
                        qgPOPaymentDetail.CurrentCell = Nothing
                    End If
                End If
            Catch Ex As Exception
            End Try

#Region "Table Cleanup"
            ' Only the local references are released; the table itself stays in _dsPOPayments and
            ' stays bound to the grid.
            row = Nothing
            tblPayments = Nothing
#End Region

        Catch Ex As Exception
        End Try

        Try
            ' Trailing ", " pairs are trimmed, so "2, 5, " becomes "2, 5". A comma in the result
            ' picks the plural wording, "Payments 2, 5 have no Payment Type"; without one it reads
            ' "Payment 2 has no Payment Type".
            If _sBADStatus.Trim <> "" Then
                'Removing the last comma and space so the message looks nice
                While _sBADStatus.EndsWith(", ")
                    _sBADStatus = _sBADStatus.Substring(0, _sBADStatus.Length - 2)
                End While

                'If the message is empty don't force a popup.
                If _sBADStatus.Trim <> "" Then
                    Dim statusOfPayment As String = ""
                    'Forcing the pop-up to warn the user that there is somthing unusual about the payment
                    If _sBADStatus.Contains(",") Then
                        statusOfPayment = "Payments " & _sBADStatus & " have no Payment Type"
                    Else
                        statusOfPayment = "Payment " & _sBADStatus & " has no Payment Type"
                    End If
                    Dim line As String = " Line " & CurrAccountLineNumber.ToString
                    ' The PO number and account line are put in front when the purchase order
                    ' header has a number.
                    If CurrPurchaseOrderRecord IsNot Nothing AndAlso CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxNo IsNot Nothing Then
                        statusOfPayment = " PO " & CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxNo & line & " " & statusOfPayment
                    End If
                    ' _sBADStatus keeps the final message text after the fill; it is shown on this
                    ' form, on the main form's status and in a popup.
                    _sBADStatus = statusOfPayment
                    DisplayStatus(statusOfPayment)
                    EntryPoint._mainForm.DisplayStatus(statusOfPayment, "", False, False)
                    MessageBox.Show(statusOfPayment, "PO Payments", MessageBoxButtons.OK, MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1, "OK", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0)
                End If
            End If
        Catch ex As Exception
        End Try
        ' The return value carries no information; the results are the table contents, the form
        ' fields and _sBADStatus.
        Return ""
    End Function


#End Region

End Class
