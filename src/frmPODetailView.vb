' Shows the payment records for one purchase-order account line as a read-only grid, with header
' labels, a running balance column and a totals row. The parameterised constructor makes sure the
' shared PO data holds the requested purchase order, then fetches that line's payments into
' CurrPOPaymentRecords. On Load, DisplayData fills the labels and grid from those two sources, and
' the saved form and grid layouts are then applied. Closing saves those layouts again. Sorting
' compares a hidden line-type column first, so the trailing total rows stay at one end; header
' clicks toggle the direction flag that SortCompare reads.
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORNetBase.TELTANORClass
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.Databases.GLDSYS

Public Class frmPODetailView

    Implements IDataForm

    Public Event DataFormClosed(ByVal sender As Object, ByVal e As System.EventArgs) Implements IDataForm.DataFormClosed
    Public Event DataFormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Implements IDataForm.DataFormClosing
    Public Event DataFormShown(ByVal sender As Object, ByVal e As System.EventArgs) Implements IDataForm.DataFormShown
    Public Event DataObjectChanged(ByVal sender As Object, ByVal e As System.EventArgs) Implements IDataForm.DataObjectChanged

    Private Const STR_CHANGE As String = "Change PV [Ctrl+F9]"
    Private Const STR_DELETE As String = "Delete PV [Ctrl+F8]"
    Private Const MAX_PAYMENT_LINES As Integer = 899
    Private Const MAX_PAYMENT_LINES_WARNING_LEVEL As Integer = 894
    Private Const MAX_PAYMENT_LINES_PLUS_ONE As Integer = 900
    Private Const MAX_PAYMENT_LINES_PLUS_ONE_CARDINAL As String = "Nine Hundred"
    Private Const MAX_PAYMENT_LINES_PLUS_ONE_ORDINAL As String = "Nine Hundredth"

    Private _closeCaller As Object
    Private _POPRecords() As PO_PAYMENT
    ''' <summary>
    ''' Set only by the parameterised constructor. The line number is kept as text and converted
    ''' with CInt when DisplayData needs it.
    ''' </summary>
    Private _PONumber As String
    Private _POLineNumber As String
    Private _POFY As String
    Private _VendorNum As String
    Private _currPOPaymentRecords As POManager.POPaymentRecords
    Private _sBADStatus As String
    Private _currPurchaseOrderRecord As PurchaseOrderInfo
    Private _currVendorRecord As GlobalServerCalls.VendorRecord

    Private Enum Paycols
        PayStatus
        PayDate
        PayInvoiceDesc
        PayPayment
        PayLiquidate
        DiscountFlag
        DiscountPCT
        NetAmount
        PayBalance
        PayUT
        Utrate
        UAmount
        UTObj
        Pay1099
        VenAdd
        PayDatePaid
        PayWarrant
        PayBatch
        PayHoldFlag
        WarrantStatus
        PayRecStat
        PayAuditID
        PayAuditDate
        PayAuditTime
        colRecnum
        colPaymentIndex
    End Enum
    ''' <summary>
    ''' Created lazily by SetUpStatusStrips. DisplayStatus silently does nothing while it is still
    ''' Nothing.
    ''' </summary>
    Private _ssManager As TELTANORStatusStripManager
    Private _hatchColor As Color = Color.White
    Private _isDirty As Boolean
    Private _mode As DATA_FORM_MODE

    ''' <summary>
    ''' Sort state for the grid. Starting at -1 means the first header click on any column always
    ''' counts as a new column and sorts ascending.
    ''' </summary>
    Private _booSortAsc As Boolean = False
    Private _sortcolumn As Integer = -1
    Private _callingForm As Form = Nothing
    Private _dsPOPayments As DataSet

    Public _ModeSetFromChangeForm As Boolean

    Public Property CurrVendorRecord() As GlobalServerCalls.VendorRecord
        Get
            Return _currVendorRecord
        End Get
        Set(ByVal value As GlobalServerCalls.VendorRecord)
            _currVendorRecord = value
        End Set
    End Property

    ''' <summary>
    ''' Assigning a non-Nothing array redraws the grid through DisplayData, which reads
    ''' CurrPOPaymentRecords rather than this array.
    ''' </summary>
    Public Property POPRecords() As PO_PAYMENT()
        Get
            Return _POPRecords
        End Get
        Set(ByVal value As PO_PAYMENT())
            _POPRecords = value
            If Not _POPRecords Is Nothing Then DisplayData()
        End Set
    End Property

    Public Property CurrPurchaseOrderRecord() As PurchaseOrderInfo
        Get
            Return _currPurchaseOrderRecord
        End Get
        Set(ByVal value As PurchaseOrderInfo)
            _currPurchaseOrderRecord = value
        End Set
    End Property

    Public Property CurrPOPaymentRecords() As POManager.POPaymentRecords
        Get
            Return _currPOPaymentRecords
        End Get
        Set(ByVal value As POManager.POPaymentRecords)
            _currPOPaymentRecords = value
        End Set
    End Property

    ''' <summary>
    ''' InitializeComponent must run first because the icon, status strip and header-alignment calls
    ''' all touch designer-created controls. A failure while aligning the headers is swallowed so
    ''' the form still opens.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        SetupIcons()
        SetUpStatusStrips()
        ClearForm()
        Try
            SetupGridColumnHeaderAlignments(qgPOPaymentDetail, -1)
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Calls Me.New() first so the controls exist before any data is loaded. The line parameter is
    ''' an Integer despite its prefix, and it is stored as text. The grid is not filled here; that
    ''' happens later in the Load handler.
    ''' </summary>
    Public Sub New(strPOnum As String, strPOLline As Integer, strPOFY As String, strVendorNum As String)
        Me.New()
        _PONumber = strPOnum
        _POLineNumber = strPOLline.ToString()
        _POFY = strPOFY
        ' The purchase order is fetched again only when the cached header holds a different
        ' number. If the first fetch returns Nothing, it is retried once with "Y" as the last
        ' argument.
        If strPOnum <> _POData._PurchaseOrder.POHeaderRec.PohxNo Then
            If _POData.PurchaseOrder(_MySocketProxy, UserDiNo, strPOFY, strPOnum, "") Is Nothing Then
                _POData.PurchaseOrder(_MySocketProxy, UserDiNo, strPOFY, strPOnum, "Y")
            End If
        End If
        ' The request takes its PO number from the shared header after any refetch, not from
        ' strPOnum directly.
        Dim PORreq As New POManager.POPaymentRecordRequestParms(UserDiNo, strPOFY, _POData._PurchaseOrder.POHeaderRec.PohxNo, strPOLline)
        CurrPOPaymentRecords = POManager.GetPOPaymentRecord(_MySocketProxy, PORreq)

    End Sub


    ''' <summary>
    ''' The manager is created only once, so DisplayMode can call this again without building a
    ''' second set of strips. The strips open in read-only mode.
    ''' </summary>
    Private Sub SetUpStatusStrips()
        If _ssManager Is Nothing Then
            _ssManager = New TELTANORStatusStripManager(Me)
        End If
        _ssManager.SetUpStatusStrips(True, True, True, True, True, True, True, True, True, TELTANOREnumerations.TELTANORStatusStripMode.TopLeft, DATA_FORM_MODE.READ_ONLY_MODE)
        _ssManager.DataAccessModePanel.TextAlign = ContentAlignment.TopLeft
    End Sub


    ''' <summary>
    ''' The close and grid-output items on the menu and on the toolbar get the same icon. Only the
    ''' toolbar button's tooltip names the Shift+F11 shortcut.
    ''' </summary>
    Private Sub SetupIcons()
        Me.Icon = TELTANORGlobal.GetTELTANORIcon("icoQSSACCOUNTSPAYABLE24")


        SetupMenuAndButtonAuto(PrintScreenMenuItem, tsbPrintScreen, "icoPRINTSCREEN24", Nothing, Nothing)
        tsmClose.Image = TELTANORGlobal.GetTELTANORIcon("icoEXITS24").ToBitmap
        tsbClose.Image = TELTANORGlobal.GetTELTANORIcon("icoEXITS24").ToBitmap
        tsmGridOutput.Image = TELTANORGlobal.GetTELTANORIcon("icoTABLE24").ToBitmap
        tsbGridOutput.Image = TELTANORGlobal.GetTELTANORIcon("icoTABLE24").ToBitmap
        tsbGridOutput.ToolTipText = "Grid Output - [Shift+F11]"
    End Sub


#Region "IDataForm Methods"

    Public Function DeleteData() As Boolean Implements IDataForm.DeleteData
    End Function

    Public Function DeleteData(ByVal data As Object) As Boolean Implements IDataForm.DeleteData
        DeleteData()
    End Function

    Public Sub GetData() Implements IDataForm.GetData
    End Sub

    Public Sub GetData(ByVal parms As Object) Implements IDataForm.GetData
    End Sub

    Public Sub ClearForm() Implements IDataForm.ClearForm
    End Sub

    ''' <summary>
    ''' Rebuilds the status strips if they are missing. Every failure is swallowed, so the worst
    ''' case is that the mode panel stays unchanged. extraMessage is appended with no separator.
    ''' </summary>
    Private Sub DisplayMode(ByVal theMode As TELTANOREnumerations.DATA_FORM_MODE, Optional ByVal extraMessage As String = "") Implements IDataForm.DisplayMode
        If _ssManager Is Nothing Then
            Try
                SetUpStatusStrips()
            Catch ex As Exception

            End Try
        End If
        Try
            _ssManager.DataAccessModePanel.Visible = True
            _ssManager.DataAccessModePanel.Text = ModeString(theMode) & extraMessage
        Catch
        End Try
    End Sub

    Public ReadOnly Property CurrDataObject() As Object
        Get
            Return Nothing
        End Get
    End Property

    Public Sub ClearDirtyFlag() Implements IDataForm.ClearDirtyFlag
        Me.IsDirty = False
    End Sub

    Public Sub CloseForm() Implements IDataForm.CloseForm
        Me.Close()
    End Sub

    ''' <summary>
    ''' Remembers the caller, then closes normally, so FormClosing still saves settings and raises
    ''' DataFormClosing.
    ''' </summary>
    Public Sub CloseForm(ByVal caller As Object) Implements IDataForm.CloseForm
        _closeCaller = caller
        CloseForm()
    End Sub

    Public Property CallingForm() As System.Windows.Forms.Form
        Get
            Return _callingForm
        End Get
        Set(ByVal value As System.Windows.Forms.Form)
            _callingForm = value
        End Set
    End Property

    ''' <summary>
    ''' Fills the header labels from the shared PO data and one grid row per payment in
    ''' CurrPOPaymentRecords. It then adds a blank separator row and a totals row. When the payment
    ''' list is Nothing or empty, only the labels change and the grid keeps its old contents.
    ''' </summary>
    Public Sub DisplayData() Implements IDataForm.DisplayData
        Dim index, linecount, linetotPay As Integer
        Dim d As Date
        Dim s As String
        Dim totamt, totliq, totutamount, NetAmount, totBalanceAmount As Decimal
        Dim amount, discount, discountPCT As Decimal

        Dim paymentstatus As String

        ' Trim(Nothing) is an empty string, so this clears the status strip without logging a
        ' message.
        DisplayStatus(Nothing)
        qlPONumber.Text = _POData._PurchaseOrder.POHeaderRec.PohxNo & " - " & _POData._PurchaseOrder.POHeaderRec.PohxDesc
        qlReqNum.Text = _POData._PurchaseOrder.ReqNumber

        Try
            ' Shows the line number as an integer, so a padded value such as "007" displays as
            ' "7". Text that is not numeric is shown as it is.
            qlLineNum.Text = CInt(_POLineNumber).ToString.Trim()

        Catch ex As Exception

            qlLineNum.Text = _POLineNumber
        End Try
        qlFY.Text = _POFY
        ' Finds the first account entry whose POAcctLine equals this line number. That entry
        ' supplies the account number, the original and current amounts, and the status.
        index = GetAccountInfoIndex(_POData, CInt(_POLineNumber))
        qlAccountClass.Text = _POData._PurchaseOrder.AccountInfo(index).AcctNumber

        If Not CurrPOPaymentRecords.POPayments Is Nothing Then
            ' A nonzero Length converts to True, so this means "at least one payment".
            If CurrPOPaymentRecords.POPayments.Length Then
                Dim curraccountclass As New PurchaseOrderInfo.AccountClassInfo
                curraccountclass = _POData._PurchaseOrder.AccountInfo(index)
                Try
                    qgPOPaymentDetail.Rows.Clear()

                Catch ex As Exception

                End Try

                ' Adds room for two extra rows after the payments. For example, three payments add
                ' five rows: rows 0 to 2 are details, row 3 is the blank separator and row 4 holds
                ' the totals.
                qgPOPaymentDetail.Rows.Add(CurrPOPaymentRecords.POPayments.Length + 2)
                linecount = 0
                totamt = 0
                totliq = 0
                totutamount = 0
                NetAmount = 0
                totBalanceAmount = 0
                ' The running balance starts from the line's original amount and is then changed
                ' row by row below.
                totBalanceAmount = curraccountclass.OrigAmount
                For Each popp As POManager.POPaymentRecord In CurrPOPaymentRecords.POPayments
                    With qgPOPaymentDetail
                        Try
                            ' Strips leading zeros from numeric sequence numbers and falls back to
                            ' the raw value when it is not numeric.
                            .Item("colSequence", linecount).Value = CInt(popp.Value.SeqNo).ToString
                        Catch ex As Exception
                            .Item("colSequence", linecount).Value = popp.Value.SeqNo
                        End Try
                        paymentstatus = popp.Value.Status
                        ' Each status is shown as its code followed by the description from the PO
                        ' payment security table, for example "O - " plus that text.
                        s = UserSecurityManager.USERSEC_POPYMT.GetActionDescription(paymentstatus, True)
                        .Item("colPayStatus", linecount).Value = paymentstatus & " - " & s

                        d = popp.Value.InvDate
                        ' Zero dates are shown as the picker's ZERO_DATE value instead of being
                        ' formatted.
                        If Not isZeroDate(d) Then
                            .Item("colPayDate", linecount).Value = FormatTELTANORDateString(d)
                        Else
                            .Item("colPayDate", linecount).Value = TELTANORDateTimePicker2.ZERO_DATE
                        End If
                        .Item("colPayInvoiceDesc", linecount).Value = popp.Value.InvNo
                        .Item("colPayPayment", linecount).Value = popp.Value.Amount
                        .Item("colPayLiquidate", linecount).Value = popp.Value.Liq
                        .Item("colDiscountFlag", linecount).Value = popp.Value.DiscountFlag
                        ' The percentage cell shows "0" unless the rate is positive. The same
                        ' pattern is used for the UT rate and amount further down.
                        .Item("colDiscountPCT", linecount).Value = "0"
                        discountPCT = CDec(popp.Value.DiscountPct)
                        If discountPCT > 0 Then
                            .Item("colDiscountPCT", linecount).Value = FormatNumericString(discountPCT, "#,##0.00")
                        End If
                        amount = CDec(popp.Value.Amount)

                        ' Net amount is the gross minus a discount rounded to cents, applied only
                        ' when the flag converts to true and the percentage is positive. Example:
                        ' 250.00 at 2 percent gives a discount of 5.00 and a net of 245.00.
                        ' Otherwise the net equals the gross.
                        If HPYesNoToBoolean(popp.Value.DiscountFlag) Then
                            If discountPCT > 0 Then
                                discount = Math.Round(amount * (discountPCT / 100), 2)
                                amount = amount - discount
                            End If
                        End If
                        .Item("colNetAmount", linecount).Value = FormatNumericString(amount, "#,##0.00")
                        ' Balance rules: status "O" resets the balance to this row's Liq, "C" or
                        ' "F" set it to zero, and any other status subtracts Liq. Because
                        ' String.Contains("") is True, an empty status also zeroes the balance.
                        ' Example: original 1000, a row with status "P" and Liq 300 gives 700,
                        ' then a "C" row gives 0.
                        If popp.Value.Status = "O" Then
                            totBalanceAmount = CDec(popp.Value.Liq)
                        ElseIf "CF".Contains(popp.Value.Status) Then
                            totBalanceAmount = Decimal.Zero
                        Else
                            totBalanceAmount -= CDec(popp.Value.Liq)
                        End If
                        .Item("colPayBalance", linecount).Value = FormatNumericString(totBalanceAmount, "#,##0.00")

                        .Item("colPayUT", linecount).Value = popp.Value.Flag
                        .Item("colUtrate", linecount).Value = "0"
                        .Item("colUAmount", linecount).Value = "0"
                        If popp.Value.UTrate > 0 Then
                            .Item("colUtrate", linecount).Value = FormatNumericString(popp.Value.UTrate, "#0.000")
                            .Item("colUAmount", linecount).Value = FormatNumericString(popp.Value.UAmount, "#,##0.00")
                        End If

                        qgPOPaymentDetail.Item("colPayUTObj", linecount).Value = ""
                        'NOTE:  Display UTOBJ only on the object/subobject level
                        'which must always go via the object/subobject.  (9/19/2007)
                        '<Currently no object/subobject distinction in PO.>
                        If objDistrict.ObjectLoc <> 0 AndAlso objDistrict.AcFieldLen(objDistrict.ObjectLoc - 1) <> 0 AndAlso CInt(popp.Value.UOb4) <> 0 Then
                            qgPOPaymentDetail.Item("colPayUTObj", linecount).Value = popp.Value.UOb4
                            If objDistrict.SubobjectLoc <> 0 AndAlso objDistrict.AcFieldLen(objDistrict.SubobjectLoc - 1) > 0 AndAlso CInt(popp.Value.UOb2) <> 0 Then
                                qgPOPaymentDetail.Item("colPayUTObj", linecount).Value = popp.Value.UOb2
                            End If
                        End If

                        .Item("colPay1099", linecount).Value = popp.Value.Pm1099
                        .Item("colVenAdd", linecount).Value = popp.Value.VeAddrNo
                        .Item("colPayDatePaid", linecount).Value = TELTANORDateTimePicker2.ZERO_DATE
                        If Not isZeroDate(popp.Value.DatePaid) Then .Item("colPayDatePaid", linecount).Value = FormatTELTANORDateString(popp.Value.DatePaid)
                        ' Leading zeros are trimmed from the warrant number, so an all-zero number
                        ' shows as blank.
                        .Item("colPayWarrant", linecount).Value = popp.Value.WrNo.TrimStart(New Char() {"0"c})

                        .Item("colPayBatch", linecount).Value = popp.Value.Batch
                        .Item("colPayHoldFlag", linecount).Value = ""
                        ' Only a hold flag of exactly "Y" shows as "Held"; every other value
                        ' leaves the cell blank.
                        If popp.HoldFlag = "Y" Then .Item("colPayHoldFlag", linecount).Value = "Held"
                        .Item("colWarrantStatus", linecount).Value = ""

                        If Not popp.WarrantStatusMessage Is Nothing Then .Item("colWarrantStatus", linecount).Value = Trim(popp.WarrantStatusMessage)
                        .Item("colPayRecStat", linecount).Value = BooleanToHPYesNo(popp.ChangeFlag, False)
                        ' The liquidation total subtracts Liq for statuses "O" and "Y" and adds it
                        ' for all others. An empty status also subtracts, for the same
                        ' Contains("") reason. Example: "P" with Liq 300 followed by "O" with Liq
                        ' 100 totals 200.
                        If "OY".Contains(popp.Value.Status) Then
                            totliq -= CDec(popp.Value.Liq)
                        Else
                            totliq += CDec(popp.Value.Liq)
                        End If

                        ' totamt sums the gross amounts, while NetAmount sums the post-discount
                        ' amount worked out above.
                        totamt += CDec(popp.Value.Amount)
                        NetAmount += amount
                        totutamount += CDec(popp.Value.UAmount)
                        .Item("colPayAuditID", linecount).Value = popp.Value.AuditId
                        .Item("colPayAuditDate", linecount).Value = FormatTELTANORDateString(popp.Value.AuditDate)
                        .Item("colPayAuditTime", linecount).Value = HPTimetoStrMulti(popp.Value.AuditTime, "HH:mm:ss")
                        .Item("colRecNum", linecount).Value = ""
                        If Not popp.RecNumber Is Nothing Then
                            .Item("colRecNum", linecount).Value = popp.RecNumber
                        End If

                        ' "D" marks a detail row. SortCompare orders rows on this column before
                        ' the clicked column.
                        .Item("colLineType", linecount).Value = "D"
                        linecount += 1

                    End With

                Next

                qlOriginalAmt.Text = CDec(curraccountclass.OrigAmount).ToString("N2")
                ' Shows the balance left after the last payment row, which is not a total of the
                ' balance column.
                qlBalance.Text = totBalanceAmount.ToString("N2")

                qlAmount.Text = CDec(curraccountclass.Amount).ToString("N2")
                Dim actiondesc As String = UserSecurityManager.USERSEC_POPYMT.GetActionDescription(curraccountclass.Status, True)
                qlStatus.Text = curraccountclass.Status & " - " & actiondesc
                ' The totals row index is taken before FillBlankLines runs. Because FillBlankLines
                ' also clears colLineType, both trailing rows are marked "T" again afterwards.
                linetotPay = qgPOPaymentDetail.RowCount - 1
                FillBlankLines()
                qgPOPaymentDetail.Item("colPayInvoiceDesc", linetotPay).Value = "Totals"
                qgPOPaymentDetail.Item("colPayPayment", linetotPay).Value = totamt
                qgPOPaymentDetail.Item("colPayLiquidate", linetotPay).Value = totliq
                qgPOPaymentDetail.Item("colNetAmount", linetotPay).Value = NetAmount
                qgPOPaymentDetail.Item("colUAmount", linetotPay).Value = totutamount
                qgPOPaymentDetail.Item("colLineType", linetotPay).Value = "T"
                qgPOPaymentDetail.Item("colLineType", linetotPay - 1).Value = "T"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Blanks every cell in the last two grid rows and always returns an empty string. DisplayData
    ''' calls it only after adding at least three rows, so both indexes are valid.
    ''' </summary>
    Private Function FillBlankLines() As String


        For iRow As Integer = (qgPOPaymentDetail.RowCount - 2) To (qgPOPaymentDetail.RowCount - 1)
            For iCol As Integer = 0 To (qgPOPaymentDetail.ColumnCount - 1)

                qgPOPaymentDetail.Item(iCol, iRow).Value = ""
            Next

        Next
        Return ""
    End Function

    ''' <summary>
    ''' Entries whose POAcctLine is not numeric are skipped. When several entries share a line
    ''' number, the first one wins. Any exception, for example a missing AccountInfo array, also
    ''' ends in -1.
    ''' </summary>
    Private Function GetAccountInfoIndex(ByVal PurchaseOrderRec As PurchaseOrderInfo, ByVal linenum As Integer) As Integer
        'Return the index only on a match, so that -1 is returned when no match is found
        'instead of the last record in the account info array.
        Try
            Dim i As Integer
            Dim acctinfo As PurchaseOrderInfo.AccountClassInfo

            For i = 0 To PurchaseOrderRec._PurchaseOrder.AccountInfo.Length - 1
                acctinfo = PurchaseOrderRec._PurchaseOrder.AccountInfo(i)
                If IsNumeric(acctinfo.POAcctLine) Then
                    If CInt(acctinfo.POAcctLine) = linenum Then
                        Return i
                    End If
                End If
            Next
        Catch ex As Exception

        End Try
        Return -1
    End Function
    ''' <summary>
    ''' Both overloads ignore data and always redraw from the form's own fields. The mode overload
    ''' sets Mode first, which also runs SetFormMode.
    ''' </summary>
    Public Sub DisplayData(ByVal data As Object) Implements IDataForm.DisplayData
        DisplayData()
    End Sub

    Public Sub DisplayData(ByVal data As Object, ByVal mode As TELTANOREnumerations.DATA_FORM_MODE) Implements IDataForm.DisplayData
        Me.Mode = mode
        DisplayData()
    End Sub

    ''' <summary>
    ''' The DisplayOnEntryFormAlso flag has no effect here.
    ''' </summary>
    Public Sub DisplayStatus(ByVal msg As String, ByVal DisplayOnEntryFormAlso As Boolean)
        DisplayStatus(msg)
    End Sub

    ''' <summary>
    ''' Non-blank messages are also logged under "PO Payments". The status strip is updated even for
    ''' a blank message, which clears it.
    ''' </summary>
    Public Sub DisplayStatus(ByVal msg As String) Implements IDataForm.DisplayStatus
        If Trim(msg) <> "" Then
            AddDisplayedMessage("PO Payments", msg)

        End If
        Try
            If _ssManager Is Nothing Then
                Exit Sub
            End If
            _ssManager.setStatusMessage(msg)

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The setter keeps nothing, so this always returns White.
    ''' </summary>
    Public Property HatchColor() As System.Drawing.Color
        Get
            Return _hatchColor
        End Get
        Set(ByVal value As System.Drawing.Color)

        End Set
    End Property

    ''' <summary>
    ''' Combines the form name with the current mode text, separated by a dot.
    ''' </summary>
    Public ReadOnly Property ID() As String
        Get
            Return Name & "." & ModeString(Mode)
        End Get
    End Property

    Public Property IsDirty() As Boolean
        Get
            Return _isDirty
        End Get
        Set(ByVal value As Boolean)
            _isDirty = value
        End Set
    End Property

    ''' <summary>
    ''' Every assignment runs SetFormMode, which resets the message panel colour and clears the
    ''' status text.
    ''' </summary>
    Public Property Mode() As TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE
        Get
            Return _mode
        End Get
        Set(ByVal value As TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE)
            _mode = value
            SetFormMode()
        End Set
    End Property

    Public Function SaveData() As Boolean Implements IDataForm.SaveData
    End Function

    Public Function SaveData(ByVal data As Object) As Boolean Implements IDataForm.SaveData
    End Function

    Public Sub SetDirtyFlag() Implements IDataForm.SetDirtyFlag
        IsDirty = True
    End Sub

    Public Sub SetFormMode() Implements IDataForm.SetFormMode
        SetFormMode(Me.Mode)
    End Sub

    ''' <summary>
    ''' Resets the message panel colour and clears the status through DisplayStatus(""). The mode
    ''' argument is not read.
    ''' </summary>
    Public Sub SetFormMode(ByVal mode As TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE) Implements IDataForm.SetFormMode
        SetMessagePanelColor(_ssManager, False)
        DisplayStatus("")
    End Sub

    ''' <summary>
    ''' Shows the form modelessly either way. A caller that is not a Form is recorded as no calling
    ''' form.
    ''' </summary>
    Public Sub ShowForm(ByVal caller As Object) Implements IDataForm.ShowForm
        Dim frm As Form = TryCast(caller, Form)
        If Not frm Is Nothing Then
            CallingForm = frm
            Me.Show()
        Else
            CallingForm = Nothing
            Me.Show()
        End If
    End Sub

    Public Sub ShowForm(ByVal caller As Object, ByVal mode As TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE) Implements IDataForm.ShowForm
        Me.Mode = mode
        ShowForm(caller)
    End Sub

    Public Function ValidateData() As Boolean Implements IDataForm.ValidateData
    End Function

    Public Function ValidateData(ByVal data As Object) As Boolean Implements IDataForm.ValidateData
        Return ValidateData()
    End Function

#End Region

#Region "Events"

    Private Sub tsbPrintScreen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbPrintScreen.Click, PrintScreenMenuItem.Click
        PrintForm(Me)
    End Sub

    Private Sub tsbGridOutput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmGridOutput.Click, tsbGridOutput.Click
        qgPOPaymentDetail.OutputGrid()
    End Sub

    Private Sub frmPOPaymentsX_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
    End Sub

    ''' <summary>
    ''' Closes the shared wait form if it is still open, ignoring any error, before telling
    ''' listeners that this form has closed.
    ''' </summary>
    Private Sub frmPOPaymentsX_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            My.Forms.frmWait.Close()
        Catch ex As Exception

        End Try


        RaiseEvent DataFormClosed(sender, e)
    End Sub

    ''' <summary>
    ''' Settings are saved before DataFormClosing is raised, so they are written even if a handler
    ''' cancels the close.
    ''' </summary>
    Private Sub frmPOPaymentsX_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        SaveSettings()
        RaiseEvent DataFormClosing(sender, e)


    End Sub

    ''' <summary>
    ''' The grid is filled before the saved form and grid layouts are applied. The "gridDetailView"
    ''' key matches the one SaveSettings writes.
    ''' </summary>
    Private Sub frmPOPaymentsX_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        DisplayData()

        SaveCustomSettings.LoadFormSettings(Me, 957, 554, "")

        SaveCustomSettings.LoadGridSettings(qgPOPaymentDetail, True, False, False, "gridDetailView")

    End Sub

    ''' <summary>
    ''' The wait form is closed again here in case it was shown while loading, and then this form
    ''' takes focus.
    ''' </summary>
    Private Sub frmPOPaymentsX_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            My.Forms.frmWait.Close()
        Catch ex As Exception

        End Try

        RaiseEvent DataFormShown(sender, e)
        Me.Activate()

    End Sub

    Private Sub tsbExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmClose.Click, tsbClose.Click
        Me.Close()

    End Sub

#End Region

    ''' <summary>
    ''' When ClearSettingsOnExit is set, a settings update is queued and sent instead of saving the
    ''' layouts, and the method returns early. Otherwise, layout errors are swallowed and
    ''' UpdateSettings still runs, sending whatever was queued.
    ''' </summary>
    Private Sub SaveSettings()
        If ClearSettingsOnExit Then
            QSSXDSProxy.AddSettingsUpdate("", "", "", True, False)
            QSSXDSProxy.UpdateSettings()
            Exit Sub
        End If
        Try
            SaveCustomSettings.SaveGridSettings(qgPOPaymentDetail, True, False, False, "gridDetailView")
            SaveCustomSettings.SaveFormSettings(Me, "")

        Catch ex As Exception

        End Try
        QSSXDSProxy.UpdateSettings()


    End Sub

    Private Function GetAccountInfo(accountLineNumber As Integer) As PurchaseOrderInfo.AccountClassInfo
        If CurrPurchaseOrderRecord Is Nothing OrElse CurrPurchaseOrderRecord._PurchaseOrder.AccountInfo Is Nothing Then
            Return Nothing
        Else
            For Each acctinfo As PurchaseOrderInfo.AccountClassInfo In CurrPurchaseOrderRecord._PurchaseOrder.AccountInfo
                If acctinfo.AcctNumber <> "" AndAlso IsNumeric(acctinfo.POAcctLine) AndAlso CInt(acctinfo.POAcctLine) = accountLineNumber Then
                    Return acctinfo
                End If
            Next
        End If
        Return Nothing
    End Function

    Private Sub qgPOPaymentDetail_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles qgPOPaymentDetail.CellContentClick

    End Sub

    ''' <summary>
    ''' The line-type comparison uses the form's own direction flag, so with _booSortAsc False the
    ''' "T" rows sort ahead of the "D" rows.
    ''' </summary>
    Private Sub qgPOPaymentDetail_SortCompare(ByVal sender As Object, _
                                   ByVal e As System.Windows.Forms.DataGridViewSortCompareEventArgs) _
                                    Handles qgPOPaymentDetail.SortCompare


        'Sort on the line type first, so the totals lines stay together.
        If _booSortAsc = True Then
            e.SortResult = String.Compare(qgPOPaymentDetail.Item("colLineType", e.RowIndex1).Value.ToString, qgPOPaymentDetail.Item("colLineType", e.RowIndex2).Value.ToString)

        Else
            e.SortResult = String.Compare(qgPOPaymentDetail.Item("colLineType", e.RowIndex2).Value.ToString, qgPOPaymentDetail.Item("colLineType", e.RowIndex1).Value.ToString)

        End If

        ' This is the column's own class, so only columns created as TELTANORDateTimePicker2Column
        ' compare their cells as dates.
        Dim columnType As System.Type = qgPOPaymentDetail.Columns(e.Column.Index).[GetType]()
        'If the line types are equal, sort on the clicked column.
        If (e.SortResult = 0) Then
            ' Two total rows are left equal. Other columns compare as strings, so formatted
            ' amounts sort as text: for example "1,000.00" sorts before "250.00".
            If qgPOPaymentDetail.Item("colLineType", e.RowIndex1).Value.ToString <> "T" Then
                If columnType Is GetType(TELTANORDateTimePicker2Column) Then
                    e.SortResult = Date.Compare(CDate(qgPOPaymentDetail.Item(e.Column.Index, e.RowIndex1).Value.ToString), _
                   CDate(qgPOPaymentDetail.Item(e.Column.Index, e.RowIndex2).Value.ToString))
                Else
                    e.SortResult = String.Compare(qgPOPaymentDetail.Item(e.Column.Index, e.RowIndex1).Value.ToString, _
                                qgPOPaymentDetail.Item(e.Column.Index, e.RowIndex2).Value.ToString)
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Only header clicks, where RowIndex is -1, change the sort state. A new column always starts
    ''' ascending, and a repeat click on the same column flips the direction.
    ''' </summary>
    Private Sub qgPOPaymentDetail_CellMouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles qgPOPaymentDetail.CellMouseClick

        If e.RowIndex = -1 Then

            If _sortcolumn <> e.ColumnIndex Then
                _booSortAsc = True
            Else
                If _booSortAsc = False Then
                    _booSortAsc = True
                Else
                    _booSortAsc = False
                End If
            End If

            _sortcolumn = e.ColumnIndex

        End If

    End Sub

End Class
