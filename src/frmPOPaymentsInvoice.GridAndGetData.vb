' Builds the account-line grid for paying a purchase order and turns the edited grid back into
' payment records. AddAccountInfoToGrid copies the order's account lines into a DataTable and adds
' blank rows for any skipped line numbers. It binds that table to qgPOPayments. It then fetches
' each row's existing payments from the server and fills per-line arrays (_POAmounts,
' _EncPaymentAmounts, _PaymentAmounts, _OffsetPaymentAmounts, _NumPaymentlines) indexed by line
' number, plus the highest sequence number in _LastSeqNum. GetData runs after the grid is loaded
' and filled in. It reads every row not marked "C", together with the header controls, into
' _POPRecords.
#Region "Imports"
Imports TELTANORSystem
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.Databases
Imports System.ComponentModel
Imports WcfServiceWrapper
Imports CybeLia.GlobalServerCalls
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.GUI.Controls
#End Region

Partial Public Class frmPOPaymentsInvoice
    Inherits Form
    Implements IDataForm

#Region "Properties"

    Public Property OriginalBudgetBalance() As Double

    ''' <summary>
    ''' Color is a structure, so returning Nothing yields its default value (Color.Empty), and
    ''' assigned values are discarded.
    ''' </summary>
    Public Property HatchColor() As Color
        Get
            Return Nothing
        End Get
        Set(ByVal value As Color)
        End Set
    End Property

    ''' <summary>
    ''' Combines the form's Name with the text ModeString gives for the current Mode, so the key
    ''' changes whenever Mode changes.
    ''' </summary>
    Public ReadOnly Property ID() As String
        Get
            Return Me.Name & "." & ModeString(Mode)
        End Get
    End Property

    Public Property IsDirty() As Boolean
        Get
            Return _isDirty
        End Get
        Private Set(ByVal value As Boolean)
            ' DataObjectChanged is raised only when the flag becomes True; clearing the flag
            ' raises nothing.
            _isDirty = value
            If value Then
                RaiseEvent DataObjectChanged(Me, EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Mode() As TELTANOREnumerations.DATA_FORM_MODE
        Get
            Return _mode
        End Get
        Set(ByVal value As TELTANOREnumerations.DATA_FORM_MODE)
            ' SetFormMode runs on every assignment, even when the new mode equals the old one.
            _mode = value
            SetFormMode()
        End Set
    End Property

#End Region

#Region "Methods"

#Region "Protected and Friend Methods"

    ''' <summary>
    ''' Rebuilds the grid from _POData._PurchaseOrder.AccountInfo, then in the Finally block resizes
    ''' the form and loads per-line payment totals from the server for every grid row, even when
    ''' building the table failed.
    ''' </summary>
    Protected Friend Sub AddAccountInfoToGrid()
        qgPOPayments.AutoTabInReadOnlyCell = True

        'This Sub is basically a copy of POReq's routine "AddAllAccountInfoToGrid"
        'Reworking code to handle fix to Work Item 94336

        'FYI -- We need the Descriptions, Acct Numbers, and Orig Amounts for both Payments and POReq

        Dim tmpDt As DataTable = New DataTable, tmpDr As DataRow
        Dim tmpCol As DataColumn


        ' Holds each account item's parsed line number; it drives how many blank rows the backfill
        ' loop adds before that item.
        Dim tmpAcctLine As Integer
        tmpAcctLine = 0

        ' Any exception while building the table only clears _PODetail_Dataset; the Finally block
        ' still runs against whatever the grid is bound to.
        Try
            '* Grid table attributes
            _PODetail_Dataset = New DataSet  'This portion is apparently needed to get things to display on the GRID
            tmpCol = New DataColumn
            tmpCol.ColumnName = "colLineNo"
            tmpCol.DataType = Type.GetType("System.String")
            tmpDt.Columns.Add(tmpCol)
            tmpCol = New DataColumn
            tmpCol.ColumnName = "colAcctNumber"
            tmpCol.DataType = Type.GetType("System.String")
            tmpDt.Columns.Add(tmpCol)
            tmpCol = New DataColumn
            tmpCol.ColumnName = "colOrigAmount"
            tmpCol.DataType = Type.GetType("System.Decimal")
            tmpDt.Columns.Add(tmpCol)
            tmpCol = New DataColumn
            tmpCol.ColumnName = "colCurrent"
            tmpCol.DataType = Type.GetType("System.Decimal")
            tmpDt.Columns.Add(tmpCol)
            tmpCol = New DataColumn
            tmpCol.ColumnName = "colStatus"
            tmpCol.DataType = Type.GetType("System.String")
            tmpDt.Columns.Add(tmpCol)
            '*** Add Balance Column ***
            tmpCol = New DataColumn
            tmpCol.ColumnName = "colBalance"
            tmpCol.DataType = Type.GetType("System.Decimal")
            tmpDt.Columns.Add(tmpCol)

            tmpCol = New DataColumn 'Status Description value for Grid display
            tmpCol.ColumnName = "colCalcStatus"
            tmpCol.DataType = Type.GetType("System.String")
            tmpDt.Columns.Add(tmpCol)
            ' colCalcStatus, colPayment and colLiquidate get no values here and stay DBNull until
            ' the user or other code fills them.
            tmpCol = New DataColumn 'Payment value for Grid display
            tmpCol.ColumnName = "colPayment"
            tmpCol.DataType = Type.GetType("System.Decimal")
            tmpDt.Columns.Add(tmpCol)
            tmpCol = New DataColumn 'Liquidate value for Grid display
            tmpCol.ColumnName = "colLiquidate"
            tmpCol.DataType = Type.GetType("System.Decimal")
            tmpDt.Columns.Add(tmpCol)

            '*** Populate Temp Table With Field Data ***
            With _POData._PurchaseOrder

                ' When PohxAtiMax is zero or negative no rows are added, and the grid is bound to
                ' an empty table.
                If .POHeaderRec.PohxAtiMax > 0 Then

                    ' _RecordCount takes the header's maximum, not the number of rows actually
                    ' added.
                    _RecordCount = .POHeaderRec.PohxAtiMax

                    '************* Handling Fix to Work Item 94336 ******************


                    'Here we have to "backfill" the grid with lines that were added in POReq but were not assigned prior values

                    Dim tmpLinesFound As Integer

                    'Initializing these values
                    tmpAcctLine = 0
                    tmpLinesFound = 0  'Number of Account Lines we actually populate (after backfill)

                    tmpDt.Rows.Clear()
                    For Each item In .AccountInfo

                        ' A non-numeric POAcctLine parses to 0, so no blank rows are inserted
                        ' before that item.
                        Integer.TryParse(item.POAcctLine, tmpAcctLine)

                        Do While (tmpAcctLine - tmpLinesFound) > 1

                            tmpDr = tmpDt.NewRow
                            tmpDr("colAcctNumber") = ""
                            tmpDr("colOrigAmount") = 0 'Amount
                            tmpDr("colCurrent") = 0
                            tmpDr("colStatus") = ""
                            tmpDr("colBalance") = 0
                            ' Blank rows get their number from GetFixedLengthString, the same call
                            ' that builds the balance lookup key below.
                            tmpDr("colLineNo") = TELTANORNetBase.CoreRoutines.GetFixedLengthString(tmpLinesFound + 1, 4, "0"c, False)
                            tmpDt.Rows.Add(tmpDr)

                            tmpLinesFound = tmpLinesFound + 1

                        Loop

                        'Once we've filled in the blanks, fill in the actual values

                        tmpDr = tmpDt.NewRow
                        tmpDr("colAcctNumber") = item.AcctNumber
                        tmpDr("colOrigAmount") = ExtractNumericAmountFromDollarAmount(item.OrigAmount)    'This is the Payment Amount (in ACCTS table)
                        tmpDr("colCurrent") = ExtractNumericAmountFromDollarAmount(item.Amount)      'This is the Encumbered Amount (in ACCTS table)
                        tmpDr("colStatus") = item.Status
                        ' Stays 0 if the balance lookup below fails.
                        tmpDr("colBalance") = 0

                        Dim tmpDrB As DataRow

                        Try

                            'Using Current PurchaseOrderRecord (Which contains POPaymentBalance)
                            tmpDrB = CurrPurchaseOrderRecord.POPaymentBalance.Rows.Find(TELTANORNetBase.CoreRoutines.GetFixedLengthString(tmpLinesFound + 1, 4, "0"c, False))

                            ' Stored as text; the Decimal column converts it on assignment.
                            tmpDr("colBalance") = tmpDrB("colBalance").ToString


                        Catch tex As Exception

                        End Try

                        Try

                            ' CInt drops leading zeros, so "0004" becomes "4". Non-numeric text
                            ' falls back to the raw value in the Catch.
                            tmpDr("colLineNo") = CInt(item.POAcctLine).ToString

                        Catch tex As Exception

                            tmpDr("colLineNo") = item.POAcctLine

                        End Try

                        tmpDt.Rows.Add(tmpDr)

                        tmpLinesFound = tmpLinesFound + 1


                    Next

                    '************* END Handling Fix to Work Item 94336 ******************

                End If
                ' Marks every row Unchanged, so later grid edits show up as modifications against
                ' this loaded state.
                tmpDt.AcceptChanges()
            End With

            _PODetail_Dataset.Tables.Add(tmpDt)
            ' The table is bound to the grid directly, and the dataset keeps a reference to the
            ' same table.
            qgPOPayments.DataSource = tmpDt

        Catch ex As Exception

            _PODetail_Dataset = Nothing
        Finally

            '*** Set Grid Height ***
            If qgPOPayments.RowCount < 4 Then
                ' Up to three rows the form keeps a fixed height. Example: 6 rows with RowHeight
                ' 22 gives 725 + 3*22 = 791.
                Me.Height = 725
            Else

                Me.Height = 725 + ((qgPOPayments.RowCount - 3) * qgPOPayments.RowHeight)

            End If
            ' _LastSeqNum is rebuilt from scratch as the highest SeqNo found across all rows'
            ' payment records.
            _LastSeqNum = 0
            ' ReDim takes an upper bound, so each array has RowCount+1 slots and is indexed by
            ' line number; slot 0 is unused when lines start at 1.
            ReDim _NumPaymentlines(qgPOPayments.RowCount)
            ReDim _OffsetPaymentAmounts(qgPOPayments.RowCount)
            ReDim _OverridePaymentAmounts(qgPOPayments.RowCount)
            ReDim _EncPaymentAmounts(qgPOPayments.RowCount)
            ReDim _PaymentAmounts(qgPOPayments.RowCount)
            ReDim _POAmounts(qgPOPayments.RowCount)
            Dim i As Integer
            ' Each row costs one server call, and CurrPOPaymentRecords is overwritten every time,
            ' so after the loop it holds only the last row's payments.
            For i = 0 To qgPOPayments.RowCount - 1
                ' Rows with status "C" are locked against payment and liquidation entry.
                If (Not qgPOPayments.Item("colStatus", i).Value Is Nothing) AndAlso qgPOPayments.Item("colStatus", i).Value.ToString = "C" Then
                    qgPOPayments.Item("colPayment", i).ReadOnly = True
                    qgPOPayments.Item("colLiquidate", i).ReadOnly = True
                End If
                '* Get Payment Information
                Dim tmpPOPayments As POManager.POPaymentRecordRequestParms
                ' The request uses the user's district, current fiscal year, PO number and the
                ' row's line number. A non-numeric line number throws from CInt here, outside any
                ' Catch.
                tmpPOPayments = New POManager.POPaymentRecordRequestParms(UserDiNo, CurrFY, CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxNo, CInt(qgPOPayments.Item("colLineNo", i).Value.ToString))
                CurrPOPaymentRecords = POManager.GetPOPaymentRecord(_MySocketProxy, tmpPOPayments)
                '* Sort Through Payments For Last Sequence Number
                If (Not qgPOPayments.Item("colStatus", i).Value Is Nothing) AndAlso qgPOPayments.Item("colStatus", i).Value.ToString = "C" Then
                    ' Rows marked "C" only contribute to _LastSeqNum; their per-line totals stay
                    ' at default.
                    For Each tmpPOPRecord As POManager.POPaymentRecord In CurrPOPaymentRecords.POPayments

                        If _LastSeqNum < CInt(tmpPOPRecord.Value.SeqNo) Then
                            _LastSeqNum = CInt(tmpPOPRecord.Value.SeqNo)
                        End If
                    Next
                Else
                    ' Line numbers index the arrays directly, so the arrays grow, with their
                    ' contents kept, when a line number passes their length.
                    If _NumPaymentlines.Length < CInt(qgPOPayments.Item("colLineNo", i).Value.ToString) Then
                        ReDim Preserve _NumPaymentlines(CInt(qgPOPayments.Item("colLineNo", i).Value.ToString))
                        ReDim Preserve _OffsetPaymentAmounts(CInt(qgPOPayments.Item("colLineNo", i).Value.ToString))
                        ReDim Preserve _OverridePaymentAmounts(CInt(qgPOPayments.Item("colLineNo", i).Value.ToString))
                        ReDim Preserve _EncPaymentAmounts(CInt(qgPOPayments.Item("colLineNo", i).Value.ToString))
                        ReDim Preserve _PaymentAmounts(CInt(qgPOPayments.Item("colLineNo", i).Value.ToString))
                        ReDim Preserve _POAmounts(CInt(qgPOPayments.Item("colLineNo", i).Value.ToString))
                    End If
                    ' Both arrays start from the account's Amount at position line-1 of
                    ' AccountInfo, so account position and line number must match. The encumbrance
                    ' value is replaced at 335 when payments exist.
                    _POAmounts(CInt(qgPOPayments.Item("colLineNo", i).Value.ToString)) = CDec(CurrPurchaseOrderRecord._PurchaseOrder.AccountInfo(CInt(qgPOPayments.Item("colLineNo", i).Value.ToString) - 1).Amount)
                    _EncPaymentAmounts(CInt(qgPOPayments.Item("colLineNo", i).Value.ToString)) = CDec(CurrPurchaseOrderRecord._PurchaseOrder.AccountInfo(CInt(qgPOPayments.Item("colLineNo", i).Value.ToString) - 1).Amount)
                    '16653 Check For GOM Value
                    Dim pyOverEncLimit As Decimal = 0D
                    ' pyOverEncLimit is always 0 here, so the GO percentage for "POPYMT" is always
                    ' read and turned into a fraction, e.g. 10 becomes 0.1.
                    If pyOverEncLimit = 0 Then pyOverEncLimit = CDec(GetGoPercent("POPYMT")) / 100
                    Dim OverrideLimitOverEnc As Decimal = 0
                    Try
                        ' A value without a leading period gets one, so "15" is read as .15. An
                        ' empty value throws on Substring, which leaves the override at 0.
                        Dim tmpStr As String = UserSecurityManager.USERSEC_POPYMT.PaymentOverEncumbranceOverride
                        If tmpStr.Substring(0, 1) <> "." Then tmpStr = "." & tmpStr
                        Decimal.TryParse(tmpStr, OverrideLimitOverEnc)
                    Catch ex As Exception

                    End Try

                    ' A nonzero user override replaces the GO percentage entirely.
                    If OverrideLimitOverEnc <> 0 Then pyOverEncLimit = OverrideLimitOverEnc

                    ' With no payment records, the per-line totals keep the defaults set above and
                    ' the count stays 0.
                    If CurrPOPaymentRecords.POPayments IsNot Nothing Then
                        Dim offSetPaymentAmount As Decimal = 0
                        Dim paymentTotal As Decimal = 0, EncTotal As Decimal = 0
                        ' The starting encumbrance comes from AccountInfo(_AIIndex), not from the
                        ' row's own line. If that conversion fails, it starts at 0.
                        Try
                            'Placing a call to fn with appropriate param rather than passing in a Double
                            EncTotal = CDec(ExtractNumericAmountFromDollarAmount(CurrPurchaseOrderRecord._PurchaseOrder.AccountInfo(_AIIndex).Amount))
                        Catch ex As Exception

                        End Try


                        ' Every record updates _LastSeqNum. Records tagged "A" or "D" also feed
                        ' the offset, and when the limit or security check passes every record
                        ' feeds the totals.
                        For Each tmpPOPRecord As POManager.POPaymentRecord In CurrPOPaymentRecords.POPayments


                            If _LastSeqNum < CInt(tmpPOPRecord.Value.SeqNo) Then
                                _LastSeqNum = CInt(tmpPOPRecord.Value.SeqNo)
                            End If

                            'Using "A" instead of "I" to handle Static POs'
                            If Not tmpPOPRecord.Value.Tag Is Nothing AndAlso (tmpPOPRecord.Value.Tag.ToString = "A" Or tmpPOPRecord.Value.Tag.ToString = "D") Then
                                '*** Revised to make sure balance liq on other statuses does not subtract from balance On Order ***
                                Dim tmpBalance As Decimal = 0D
                                ' An open record counts its liquidation; statuses F, P, C, L and R
                                ' count Amount minus Liq (e.g. 100 - 40 = 60). Other statuses
                                ' count nothing.
                                If tmpPOPRecord.Value.Status = "O" Then
                                    tmpBalance = CDec(tmpPOPRecord.Value.Liq)
                                ElseIf "FPCLR".Contains(tmpPOPRecord.Value.Status) Then
                                    ' String.Contains returns True for an empty status, so an
                                    ' empty status also takes the Amount minus Liq branch.
                                    tmpBalance = CDec(tmpPOPRecord.Value.Amount) - CDec(tmpPOPRecord.Value.Liq)
                                End If
                                ' An "A"-tagged balance adds to the offset and a "D"-tagged one
                                ' subtracts. Example: A with 60 and D with 25 gives an offset of
                                ' 35.
                                If tmpBalance <> 0 Then
                                    'THE FOLLWING IF ADDED TO HANDLE STATIC POs
                                    'Using "A" instead of "I" to handle Static POs'
                                    If Not tmpPOPRecord.Value.Tag Is Nothing AndAlso tmpPOPRecord.Value.Tag.ToString = "A" Then

                                        offSetPaymentAmount = offSetPaymentAmount + tmpBalance
                                    Else
                                        offSetPaymentAmount = offSetPaymentAmount - tmpBalance
                                    End If
                                End If
                            End If
                            ' Payment and encumbrance totals are only accumulated when a nonzero
                            ' over-encumbrance limit applies or the user has the POCAPS security
                            ' record.
                            If pyOverEncLimit <> 0 Or UserSecurityManager.USERSEC_POCAPS.IsFound Then
                                If tmpPOPRecord.Value.Status = "P" Then
                                    ' Only statuses P, M, O, L and R (and an empty status, through
                                    ' the "LR" check) change the totals.
                                    paymentTotal = paymentTotal + CDec(tmpPOPRecord.Value.Amount)
                                ElseIf tmpPOPRecord.Value.Status = "M" Then
                                    If tmpPOPRecord.Value.Liq <> 0 Then 'this is only true for added
                                        'It is usually a negative liq amount which makes the 
                                        'result bigger (depleting the encumbrance available).
                                        'when you add a Liq against a held PO payment, it is 
                                        'that positive amount which increases the available 
                                        'balance.  If that is the only change that was made 
                                        'for any given payment record, then the calculation 
                                        'below takes into consideration that (CPSTS-7).
                                        EncTotal = EncTotal - CDec(tmpPOPRecord.Value.Liq)
                                    End If
                                    ' An "M" record with no liquidation counts its amount as a
                                    ' payment instead.
                                    If tmpPOPRecord.Value.Liq = 0 Then
                                        paymentTotal = paymentTotal + CDec(tmpPOPRecord.Value.Amount)
                                    End If
                                ElseIf tmpPOPRecord.Value.Status = "O" Then 'original record had an Open status
                                    'for balance on order we only want the latest liq amount (was
                                    'previously adding the sum of all the liqs! (CPSTS-48)
                                    EncTotal = CDec(tmpPOPRecord.Value.Liq)
                                    ' An open record resets both totals, so records listed before
                                    ' it stop counting and the order of POPayments matters.
                                    paymentTotal = 0D
                                ElseIf "LR".Contains(tmpPOPRecord.Value.Status) Then
                                    ' Liquidation on L and R records reduces the available
                                    ' encumbrance.
                                    EncTotal = EncTotal - CDec(tmpPOPRecord.Value.Liq)
                                End If
                            End If
                        Next
                        ' These per-line totals are what the array entries hold after loading. The
                        ' indexes use the row's line number, not its grid position.
                        _EncPaymentAmounts(CInt(qgPOPayments.Item("colLineNo", i).Value.ToString)) = EncTotal
                        _PaymentAmounts(CInt(qgPOPayments.Item("colLineNo", i).Value.ToString)) = paymentTotal
                        _OffsetPaymentAmounts(CInt(qgPOPayments.Item("colLineNo", i).Value.ToString)) = offSetPaymentAmount
                        _NumPaymentlines(CInt(qgPOPayments.Item("colLineNo", i).Value.ToString)) = CurrPOPaymentRecords.POPayments.Length
                        ' When a line reaches the payment-count limit, its status cell is changed
                        ' to "Max" and locked. Because it no longer reads "C", GetData still
                        ' includes the row.
                        If CurrPOPaymentRecords.POPayments.Length = MAX_PAYMENT_LINES_PLUS_ONE Then
                            qgPOPayments.Item("colStatus", i).Value = "Max"
                            qgPOPayments.Item("colPayment", i).ReadOnly = True
                            qgPOPayments.Item("colLiquidate", i).ReadOnly = True
                        End If
                    End If
                End If
            Next
        End Try
        'Changing this to the currently used procedure, whose name now matches the other forms
        Call LoadGridSettings(qgPOPayments, True, False, False, "qgPOPayments")
    End Sub

#End Region

#End Region

#Region "IDataForm Members"

    ''' <summary>
    ''' Ignores data and calls the parameterless DisplayData overload.
    ''' </summary>
    Public Sub DisplayData(ByVal data As Object) Implements IDataForm.DisplayData

        DisplayData()

    End Sub

    Public Sub DisplayData(ByVal data As Object, ByVal mode As TELTANOREnumerations.DATA_FORM_MODE) Implements IDataForm.DisplayData
    End Sub

    ''' <summary>
    ''' Non-blank messages are logged under "Change PO Payment". Every message, blank or not, is
    ''' forwarded to _SSManager when one exists, and failures there are ignored.
    ''' </summary>
    Public Sub DisplayStatus(ByVal msg As String) Implements IDataForm.DisplayStatus

        'If it's a system error message we record it
        If Trim(msg) <> "" Then
            AddDisplayedMessage("Change PO Payment", msg)
        End If

        Try
            If _SSManager Is Nothing Then Exit Sub
            _SSManager.setStatusMessage(msg)
        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Rebuilds _POPRecords with one record per grid row not marked "C". Each record is filled from
    ''' that row's cells and from the header controls shared by all rows.
    ''' </summary>
    Public Sub GetData() Implements IDataForm.GetData

        Dim tmpPOP As POManager.POPaymentRecord

        ' Starts with one default element. If every row is skipped, the array still holds that
        ' single default record.
        ReDim _POPRecords(0)
        Dim tmpIndex As Integer = 0
        Dim i As Integer

        For i = 0 To qgPOPayments.RowCount - 1


            ' Skipped rows do not advance tmpIndex, so records are packed with no gaps.
            If qgPOPayments.Item("colStatus", i).Value.ToString = "C" Then Continue For
            ReDim Preserve _POPRecords(tmpIndex)
            tmpPOP = New POManager.POPaymentRecord
            With _POPRecords(tmpIndex)
                ' The element is replaced with the Value of a fresh POPaymentRecord before any
                ' field is set. tmpPOP is the object later passed to ComputeUTax.
                _POPRecords(tmpIndex) = tmpPOP.Value
                .No = CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxNo
                .RefDist = UserDiNo
                .RefYear = UserYear
                .ViDi = .RefDist
                .No = CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxNo
                ' Pads the line number to four digits, e.g. "4" becomes "0004", matching the
                ' padded form of stored lines.
                .Line = qgPOPayments.Item("colLineNo", i).Value.ToString.PadLeft(4, "0"c)
                ' ViVe is set only when a vendor record is loaded.
                If Not CurrVendorRecord Is Nothing Then .ViVe = CurrVendorRecord.Value.No
                '*** Get Last Sequence Number Used ***
                .SeqNo = CStr(0)
                Dim tmpDate As Date
                tmpDate = qdpInvoiceDate.DateOnScreen
                ' A zero invoice date from the picker is stored as
                ' TELTANORDateTimePicker2.ZERO_DATE.
                If isZeroDate(tmpDate) Then
                    .InvDate = TELTANORDateTimePicker2.ZERO_DATE
                Else
                    .InvDate = tmpDate
                End If

                ' Reset so that, when the due-date picker is not editable, the default Date is
                ' tested rather than the invoice date left over from above.
                tmpDate = Nothing
                If qdpPaymentDue.Editable Then
                    tmpDate = qdpPaymentDue.DateOnScreen
                Else
                    'avoid invoice currency error -
                    qdpPaymentDue.ClearDate()
                End If
                If isZeroDate(tmpDate) Then
                    .PaymentDueDate = TELTANORDateTimePicker2.ZERO_DATE
                Else
                    .PaymentDueDate = tmpDate
                End If

                ' Status is only derived when the status combo's tag is "A". A payment equal to
                ' the balance (e.g. 250 against 250) gives "F", any other amount gives "P", and an
                ' empty payment keeps "A". With any other tag, .Status keeps the new record's
                ' default.
                If CStr(GetSelectedListItemTag(qcbStatus)) = "A" Then
                    If qgPOPayments.Item("colPayment", i).Value IsNot Nothing AndAlso qgPOPayments.Item("colPayment", i).Value.ToString <> "" Then
                        If CDec(qgPOPayments.Item("colPayment", i).Value.ToString) = CDec(qgPOPayments.Item("colBalance", i).Value.ToString) Then
                            .Status = "F"
                        Else
                            .Status = "P"   'When Status becomes "P" -- multiple payments are no longer allowed
                        End If
                    Else
                        .Status = CStr(GetSelectedListItemTag(qcbStatus))
                    End If
                End If
                ' The entry date comes from the software date for the logon fiscal year, with zero
                ' dates normalized as above.
                tmpDate = GetSoftwareDateForLogonFY()
                If isZeroDate(tmpDate) Then
                    .DateEnt = TELTANORDateTimePicker2.ZERO_DATE
                Else
                    .DateEnt = tmpDate
                End If
                ' The description text box supplies the invoice number, and ViInv receives the
                ' same value.
                .InvNo = qtbDescription.Text
                .ViInv = .InvNo
                Dim tmpBatchNumber As Integer = 0
                '** Batch Number
                If qcbBatchNumber.Editable AndAlso qcbBatchNumber.Visible Then
                    Try
                        ' Text typed into the batch box but not picked from the list is run
                        ' through the Validating handler first, so a matching list item can be
                        ' selected.
                        If qcbBatchNumber.SelectedIndex = -1 AndAlso IsNumeric(qcbBatchNumber.Text) Then
                            Dim cea As New CancelEventArgs
                            qcbBatchNumber_Validating(Nothing, cea)
                        End If

                        'only if batches not included do we take the default 00000 value
                        If CurrBatchEnvironment.BatchType <> GlobalServerCalls.BatchTypeEnum.None Then
                            Dim tmpBMD As GlobalServerCalls.BatchMetaData
                            ' The batch number is read from the selected item's BatchMetaData tag.
                            ' No tag, a parse failure or an exception leaves 0.
                            tmpBMD = TryCast(GetSelectedListItemTag(qcbBatchNumber), GlobalServerCalls.BatchMetaData)
                            If Not tmpBMD Is Nothing Then Int32.TryParse(tmpBMD.BatchNumber, tmpBatchNumber)
                        End If
                    Catch ex As Exception

                    End Try
                End If
                .Batch = tmpBatchNumber
                If Trim(qgPOPayments.Item("colLiquidate", i).Value.ToString) = String.Empty Then
                    ' Blank cells store _minDouble rather than being parsed. The same rule applies
                    ' to the payment amount below.
                    .Liq = _minDouble
                Else
                    .Liq = ExtractNumericAmountFromDollarAmount(qgPOPayments.Item("colLiquidate", i).Value.ToString)
                End If
                If Trim(qgPOPayments.Item("colPayment", i).Value.ToString) = String.Empty Then
                    .Amount = _minDouble
                Else
                    .Amount = ExtractNumericAmountFromDollarAmount(qgPOPayments.Item("colPayment", i).Value.ToString)
                End If
                ' "M".Contains is also True for an empty status. Positive values are negated, e.g.
                ' 50 becomes -50, while values already negative stay as they are.
                If .Status IsNot Nothing AndAlso "M".Contains(.Status) Then
                    '*** Revised 11Mar2013 -- Make sure to convert on screen balance for mass change to negative 
                    If .Liq > 0 Then .Liq = .Liq * -1
                    If .Amount > 0 Then .Amount = .Amount * -1
                End If
                .Flag = CStr(GetSelectedListItemTag(qcbUseTax))
                .Pm1099 = CStr(GetSelectedListItemTag(qcb1099))
                '*** Check For Final Check ***
                If Mid(.DescRfu, 1, 1) = "Y" Then
                    ' The check box is set from the first character of the record's DescRfu, not
                    ' read into the record.
                    qchkSeparateCheck.Checked = True
                Else
                    qchkSeparateCheck.Checked = False
                End If
                .DiscountFlag = BooleanToHPYesNo(qcbDiscountFlag.Checked, False)
                ' The discount text is parsed with the same dollar-amount helper used for the grid
                ' amounts.
                .DiscountPct = ExtractNumericAmountFromDollarAmount(qtbDiscount.Text)
                .VeAddrNo = CStr(GetSelectedListItemTag(qcbVendorAddress))
                '16693 Make sure we have address, some of our agencies/SLGs don't
                '      register a 'primary' remittance address...no need to put out
                '      mission critical item to fix this data, just default to "00"
                If String.IsNullOrEmpty(Trim(.VeAddrNo)) Then .VeAddrNo = "00"
                '*** Check Payment Type ****
                If .Status IsNot Nothing AndAlso Not "FMP".Contains(.Status) Then
                    '    '*** Added 9Apr2013 ***
                    .Flag = "N"
                    ' For statuses other than F, M and P, the use-tax fields are zeroed and the
                    ' flag set to "N". Both object codes become eight zeros.
                    .UAmount = 0
                    .UTrate = 0
                    .UOb2 = New String("0"c, 8)
                    .UOb4 = .UOb2
                End If

                ' Every record is tagged "A", the tag AddAccountInfoToGrid adds to the line's
                ' offset, and gets an all-zero work-request number.
                .Tag = "A"
                .WrNo = "00000000"
                If .Status IsNot Nothing AndAlso "FMP".Contains(.Status) Then
                    ' Use tax is computed only for F, M and P records (or an empty status, since
                    ' Contains matches it) and never when Status is Nothing.
                    ComputeUTax(tmpPOP)
                End If
            End With
            ' Advances only after a record has been filled, keeping _POPRecords aligned with the
            ' included rows.
            tmpIndex = tmpIndex + 1
        Next


    End Sub

    Public Sub GetData(ByVal parms As Object) Implements IDataForm.GetData

    End Sub

#End Region

End Class
