' Shows a set of purchase order payment (invoice) records in a grid, with one line per record and
' a totals line at the bottom. Callers pass the records to the New overload or assign POPRecords.
' Assigning a non-Nothing array runs DisplayData, which rebuilds the grid, adds up the totals, and
' adjusts one line's net amount so the net column agrees with the discount worked out on the whole
' total. Setting Mode runs SetFormMode, which resets the status strip. The save, delete, validate
' and get members of IDataForm do no work here, and closing the form stores the grid and form
' layout before raising the close events to the caller.
#Region "Imports..."
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.Databases
Imports TELTANORSystem.ConstantsAndStructures
#End Region

Public Class frmPOPaymentsInvoiceView
    Implements IDataForm

#Region "Private Enumerations"
    Private Enum Paycols
        PayStatus = 0
        PayDate = 1
        PayInvoiceDesc = 2
        PayPayment = 3
        PayLiquidate = 4
        DiscountFlag = 5
        DiscountPCT = 6
        NetAmount = 7
        PayBalance = 8
        PayUT = 9
        Utrate = 10
        UAmount = 11
        UTObj = 12
        Pay1099 = 13
        VenAdd = 14
        PayDatePaid = 15
        PayWarrant = 16
        PayBatch = 17
        PayHoldFlag = 18
        WarrantStatus = 19
        PayRecStat = 20
        PayAuditID = 21
        PayAuditDate = 22
        PayAuditTime = 23
        colRecnum = 24
        colPaymentIndex = 25
    End Enum

#End Region

#Region "Implementation of IDataForm"
    Public Event DataFormClosed As IDataForm.DataFormClosedEventHandler Implements IDataForm.DataFormClosed
    Public Event DataFormClosing As IDataForm.DataFormClosingEventHandler Implements IDataForm.DataFormClosing
    Public Event DataFormShown As IDataForm.DataFormShownEventHandler Implements IDataForm.DataFormShown
    Public Event DataObjectChanged As IDataForm.DataObjectChangedEventHandler Implements IDataForm.DataObjectChanged

#End Region
#Region "Constants"
    Private Const STR_CHANGE As String = "Change PV [Ctrl+F9]"
    Private Const STR_DELETE As String = "Delete PV [Ctrl+F8]"
    ''' <summary>
    ''' MAX_PAYMENT_LINES_WARNING_LEVEL is five below MAX_PAYMENT_LINES, and
    ''' MAX_PAYMENT_LINES_PLUS_ONE is one above it; the two strings spell out that 900 as a cardinal
    ''' and an ordinal for message text.
    ''' </summary>
    Private Const MAX_PAYMENT_LINES As Integer = 899
    Private Const MAX_PAYMENT_LINES_WARNING_LEVEL As Integer = 894
    Private Const MAX_PAYMENT_LINES_PLUS_ONE As Integer = 900
    Private Const MAX_PAYMENT_LINES_PLUS_ONE_CARDINAL As String = "Nine Hundred"
    Private Const MAX_PAYMENT_LINES_PLUS_ONE_ORDINAL As String = "Nine Hundredth"

#End Region 'Constants
#Region "Private data"
    ''' <summary>
    ''' Stored by CloseForm(caller) just before the form closes.
    ''' </summary>
    Private _closeCaller As Object
    ''' <summary>
    ''' Backing array for POPRecords; DisplayData reads it through the property, one grid line per
    ''' element in array order.
    ''' </summary>
    Private _POPRecords() As GLDSYS.PO_PAYMENT
    Private _currPurchaseOrderRecord As PurchaseOrderInfo
    Private _currVendorRecord As GlobalServerCalls.VendorRecord

    ''' <summary>
    ''' Built on demand by SetUpStatusStrips; DisplayStatus and DisplayMode check it for Nothing
    ''' before using it.
    ''' </summary>
    Private _SSManager As TELTANORStatusStripManager
    Private _hatchColor As Color = Color.White

    Private _isDirty As Boolean
    Private _mode As TELTANOREnumerations.DATA_FORM_MODE
    Private _callingForm As Form = Nothing
    Public _ModeSetFromChangeForm As Boolean

#End Region

#Region "Properties"
    Public Property CurrVendorRecord() As GlobalServerCalls.VendorRecord
        Get

            Return _currVendorRecord
        End Get
        Set(ByVal Value As GlobalServerCalls.VendorRecord)
            _currVendorRecord = Value
        End Set
    End Property ' CurrVendorRecord as GlobalServerCalls.VendorRecord

    Public Property POPRecords() As GLDSYS.PO_PAYMENT()
        Get
            Return _POPRecords

        End Get
        Set(ByVal Value As GLDSYS.PO_PAYMENT())
            _POPRecords = Value
            ' Assigning Nothing clears the field but leaves the grid showing the previous records.
            If Not _POPRecords Is Nothing Then
                DisplayData()
            End If
        End Set
    End Property ' POPRecords as Databases.GLDSYS.PO_PAYMENT()

    Public Property CurrPurchaseOrderRecord() As PurchaseOrderInfo
        Get
            Return _currPurchaseOrderRecord
        End Get
        Set(ByVal Value As PurchaseOrderInfo)
            _currPurchaseOrderRecord = Value
        End Set
    End Property ' CurrPurchaseOrderRecord as PurchaseOrderInfo

#End Region

#Region "Public Methods"
    ' Public Method 1 - A form New that allows the data to be passed if desired
    Public Sub New(ByVal data() As GLDSYS.PO_PAYMENT)
        ' The parameterless constructor runs first, so the grid controls and the status strip
        ' manager exist before the POPRecords setter calls DisplayData.
        Me.New()
        POPRecords = data
    End Sub ' New (data as Databases.PO_PAYMENT())

    ''' <summary>
    ''' Builds a totals line from running amounts that all stay at zero, so any totals it writes
    ''' read 0.00. Its second block reads the discount flag and percent from the first grid line.
    ''' Any exception, such as an empty grid or a percent that is not a number, is swallowed.
    ''' </summary>
    Friend Sub DisplayPOPayments(Optional ByVal idxToChange As Integer = -1, Optional ByVal AddOne As Integer = 0, Optional ByVal booSingleBalances As Boolean = False)
        'clear rows
        With qgPOPaymentDetail
            Dim runningAmount As Decimal = 0
            Dim runningNetAmount As Decimal = 0
            Dim runningTaxAmount As Decimal = 0
            Dim runningLiquidate As Decimal = 0
            Dim runningAmountewithDiscount As Decimal = 0

            ' The totals line is added only if the grid still reports rows after this Clear.
            .Rows.Clear()
            'add total row
            Try
                If .RowCount > 0 Then
                    If Not Mode = TELTANOREnumerations.DATA_FORM_MODE.ViewDataMode Then
                        ' In every mode except view mode, the current cell moves to the first cell
                        ' of the last row before the new rows are appended.
                        .CurrentCell = .Rows(.RowCount - 1).Cells(0)
                    End If

                    ' Two rows are appended, and the totals go into the last of them.
                    .AddRow(2)
                    .Rows(.RowCount - 1).Cells(2).Value = "Totals:"
                    .Rows(.RowCount - 1).Cells(4).Value = FormatNumericString(runningAmount, "#,##0.00")
                    .Rows(.RowCount - 1).Cells(3).Value = FormatNumericString(runningNetAmount, "#,##0.00")
                    .Rows(.RowCount - 1).Cells(7).Value = FormatNumericString(runningAmountewithDiscount, "#,##0.00")
                    .Rows(.RowCount - 1).Cells(11).Value = FormatNumericString(runningTaxAmount, "#,##0.00")

                    ' The "Totals:" label cell is drawn bold and aligned bottom-right.
                    Dim style As DataGridViewCellStyle = .Rows(.RowCount - 1).Cells(2).Style
                    style.Alignment = DataGridViewContentAlignment.BottomRight
                    Dim fnt As New Font(.DefaultCellStyle.Font, FontStyle.Bold)
                    style.Font = fnt
                    .Rows(.RowCount - 1).Cells(2).Style = style
                End If

            Catch ex As Exception

            End Try

            Try
                If (Trim(qgPOPaymentDetail("colDiscountFlag", 0).Value.ToString()) = "Y" AndAlso (runningAmountewithDiscount <> (runningNetAmount * CDec(qgPOPaymentDetail("colDiscountPCT", 0).Value.ToString())))) Then
                    Dim tamt As Decimal = 0
                    Dim netAmt As Decimal = 0

                    tamt = runningAmountewithDiscount - (runningNetAmount * CDec(qgPOPaymentDetail("colDiscountPCT", 0).Value.ToString()))
                End If
            Catch ex As Exception

            End Try


        End With
    End Sub

#End Region

#Region "Private Methods"
    ''' <summary>
    ''' InitializeComponent must run first, because SetupIcons and SetUpStatusStrips both touch
    ''' controls created by the designer.
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        SetupIcons()

        ' Setup the status strip manager - Add any extra panels you want here (so they can be reused in other methods).
        SetUpStatusStrips()

        ClearForm()
    End Sub
    ''' <summary>
    ''' The manager is created only once, but its panels are set up again on each call. The strip
    ''' starts in NoDisplayMode until DisplayMode or SetFormMode changes it.
    ''' </summary>
    Private Sub SetUpStatusStrips()
        ' Setup the status strip manager - Add any extra panels you want here (so they can be reused in other methods).
        If (_SSManager Is Nothing) Then
            _SSManager = New TELTANORStatusStripManager(Me)
        End If
        _SSManager.SetUpStatusStrips(True, True, True, True, True, _
                                     True, True, True, True, _
                                     TELTANOREnumerations.TELTANORStatusStripMode.ThreePanelSplit, _
                                     TELTANOREnumerations.DATA_FORM_MODE.NoDisplayMode)
        _SSManager.DataAccessModePanel.TextAlign = ContentAlignment.TopLeft

    End Sub

    Private Sub SetupIcons()
        ' Toolbar buttons and their matching menu items get the same images, looked up by resource
        ' key.
        Icon = TELTANORGlobal.GetTELTANORIcon("icoQSSACCOUNTSPAYABLE24")
        modGlobal.SetupMenuAndButtonAuto(PrintScreenMenuItem, tsbPrintScreen, "icoPRINTSCREEN24", Nothing, Nothing)
        tsmClose.Image = TELTANORGlobal.GetTELTANORIcon("icoEXITS24").ToBitmap
        tsbClose.Image = TELTANORGlobal.GetTELTANORIcon("icoEXITS24").ToBitmap
        tsmGridOutput.Image = TELTANORGlobal.GetTELTANORIcon("icoTABLE24").ToBitmap
        tsbGridOutput.Image = TELTANORGlobal.GetTELTANORIcon("icoTABLE24").ToBitmap
        tsbGridOutput.ToolTipText = "Grid Output - [Shift+F11]"
    End Sub

    ''' <summary>
    ''' Ignores the argument and returns False, because Nothing converts to False for a Boolean.
    ''' </summary>
    Public Function DeleteData(ByVal data As Object) As Boolean Implements IDataForm.DeleteData
        DeleteData()
        Return Nothing
    End Function
    Public Function DeleteData() As Boolean Implements IDataForm.DeleteData
        Return False
    End Function

    Public Sub GetData(ByVal parms As Object) Implements IDataForm.GetData

    End Sub
    Public Sub GetData() Implements IDataForm.GetData

    End Sub
    Public Sub ClearForm() Implements IDataForm.ClearForm

    End Sub

    ''' <summary>
    ''' Builds the status strips if they are missing. Errors in either step are swallowed, so
    ''' showing the mode never throws. The panel text is the mode's text followed directly by
    ''' extraMessage, with nothing added between them.
    ''' </summary>
    Private Sub DisplayModeIDataForm_DisplayMode(ByVal theMode As TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE, Optional ByVal extraMessage As String = "") Implements IDataForm.DisplayMode
        If (_SSManager Is Nothing) Then
            Try
                SetUpStatusStrips()
            Catch
            End Try
        End If
        Try
            _SSManager.DataAccessModePanel.Visible = True
            _SSManager.DataAccessModePanel.Text = ModeString(theMode) & extraMessage
        Catch
        End Try
    End Sub
    Public ReadOnly Property CurrDataObject() As Object
        Get
            Return Nothing
        End Get
    End Property
    Sub ClearDirtyFlag() Implements IDataForm.ClearDirtyFlag
        IsDirty = False
    End Sub
    Public Sub CloseForm() Implements IDataForm.CloseForm
        Me.Close()
    End Sub
    Public Sub CloseForm(ByVal caller As Object) Implements IDataForm.CloseForm
        _closeCaller = caller
        CloseForm()
    End Sub
    Public Property CallingForm() As Form
        Get
            Return _callingForm
        End Get
        Set(ByVal Value As Form)
            _callingForm = Value
        End Set
    End Property
    ''' <summary>
    ''' Rebuilds the whole grid from POPRecords. It fills one line per record and adds up the gross,
    ''' liquidation and tax totals. It nets out discounts line by line, then makes the rounded net
    ''' figures agree with the discount worked out on the total.
    ''' </summary>
    Public Sub DisplayData() Implements IDataForm.DisplayData
        ' Trim(Nothing) is an empty string in VB, so nothing is logged; only the status strip
        ' message is reset.
        DisplayStatus(Nothing)
        Dim Idx As Integer
        Dim runningTotalAmount As Decimal = 0
        Dim runningTotalNetAmount As Decimal = 0
        Dim runningTotalTaxAmount As Decimal = 0
        Dim runningLiquidate As Decimal = 0
        Dim lastRowIndex As Integer
        ' Because the starting value is -1, the first non-blank amount of zero or more becomes the
        ' largest. If no amount qualifies, lastRowIndex stays at 0.
        Dim maxAmount As Decimal = -1

        ' Holds the fraction (percent / 100) from the last discounted record seen, or zero if no
        ' record has a discount. The totals line's net amount is worked out with this single rate.
        Dim discountPct As Decimal

        Try
            qgPOPaymentDetail.Rows.Clear()

        Catch ex As Exception

        End Try


        ' Adds one line per record plus two more. The last line is the totals line, leaving one
        ' blank line between the details and the totals.
        qgPOPaymentDetail.AddRow(POPRecords.Length + 2)

        With qgPOPaymentDetail
            Try
                ' The account column takes its header from the district's account title and uses a
                ' fixed-width font, so account segments line up.
                .GlobalGLDSYSDistrict = objDistrict
                .Columns("colAccount").HeaderText = objDistrict.AcctTitle.Trim
                .Columns("colAccount").HeaderCell.Style.Font = New Font("Courier New", 9, FontStyle.Regular)
                .Columns("colAccount").DefaultCellStyle.Font = New Font("Courier New", 9, FontStyle.Regular)
                .Columns("colAccount").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Columns("colAccount").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            Catch ex As Exception

            End Try

        End With

        For Idx = 0 To POPRecords.Length - 1
            ' Set the column contents for this line.
            With POPRecords(Idx)
                qgPOPaymentDetail("colLineNo", Idx).Value = .Line
                qgPOPaymentDetail("colSeq", Idx).Value = .SeqNo
                Dim actionCode As String = .Status
                ' The status cell shows the action code, a dash, then that code's description from
                ' the PO payment security table.
                Dim desc As String = UserSecurityManager.USERSEC_POPYMT.GetActionDescription(actionCode, True)
                qgPOPaymentDetail("colPayStatus", Idx).Value = actionCode & " - " & desc
                ' A zero invoice date leaves the cell blank; any other date is shown as
                ' MM/dd/yyyy.
                If Not isZeroDate(.InvDate) Then
                    qgPOPaymentDetail("colPayDate", Idx).Value = .InvDate.ToString("MM/dd/yyyy")
                End If

                qgPOPaymentDetail("colPayInvoiceDesc", Idx).Value = .InvNo
                ' A payment or liquidate cell left blank on the invoice screen comes as Double.MinValue:
                ' its cells here stay blank and it adds nothing to the totals.
                If .Amount <> Double.MinValue Then
                    qgPOPaymentDetail("colPayPayment", Idx).Value = CDec(.Amount)
                    runningTotalAmount = runningTotalAmount + CDec(.Amount)
                    'Finds the largest Invoice amount and saves the value and its index in the grid.
                    If (maxAmount < CDec(.Amount)) Then
                        maxAmount = CDec(.Amount)
                        lastRowIndex = Idx
                    End If
                End If

                If .Liq <> Double.MinValue Then
                    qgPOPaymentDetail("colPayLiquidate", Idx).Value = CDec(.Liq)
                    runningLiquidate = runningLiquidate + CDec(.Liq)
                End If

                qgPOPaymentDetail("colDiscountFlag", Idx).Value = .DiscountFlag
                qgPOPaymentDetail("colDiscountPCT", Idx).Value = .DiscountPct
                Dim liveDiscountPct As Decimal = CDec(.DiscountPct)
                ' A blank amount counts as 0 for the net figure, so it adds nothing to the net
                ' total either.
                Dim liveGrossAmount As Decimal = If(.Amount = Double.MinValue, 0D, CDec(.Amount))
                Dim liveDiscountAmount As Decimal
                ' A discount applies only when the flag is yes and the percent is above zero. The
                ' percent is a whole number: 1,234.56 at 2 gives a discount of 24.69 and a net of
                ' 1,209.87. Math.Round rounds halves to even.
                If HPYesNoToBoolean(.DiscountFlag) AndAlso (liveDiscountPct > 0) Then
                    discountPct = liveDiscountPct / 100
                    liveDiscountAmount = Math.Round(liveGrossAmount * (liveDiscountPct / 100), 2)
                    liveGrossAmount -= liveDiscountAmount
                End If

                ' The net cell stays blank for a blank amount but is still counted (as 0) in the
                ' net total; it is stored as formatted text.
                If .Amount <> Double.MinValue Then qgPOPaymentDetail("colNetAmount", Idx).Value = liveGrossAmount.ToString("N2")
                'Finding the Total Net Amount
                runningTotalNetAmount = runningTotalNetAmount + liveGrossAmount

                qgPOPaymentDetail("colPayUT", Idx).Value = .Flag
                ' Any flag other than "N" shows the rate and tax amount and adds the amount to the
                ' tax total; "N" shows zeros and adds nothing.
                If (.Flag <> "N") Then
                    qgPOPaymentDetail("colUtrate", Idx).Value = .UTrate
                    qgPOPaymentDetail("colUAmount", Idx).Value = .UAmount
                    runningTotalTaxAmount = runningTotalTaxAmount + CDec(.UAmount)
                    ' The object code is shown only when the district defines an object segment of
                    ' nonzero length and UOb4 is nonzero. A subobject (UOb2) that passes the same
                    ' kind of test replaces it.
                    If (objDistrict.ObjectLoc <> 0 AndAlso objDistrict.AcFieldLen(objDistrict.ObjectLoc - 1) <> 0 AndAlso CInt(.UOb4) <> 0) Then
                        qgPOPaymentDetail("colPayUTObj", Idx).Value = .UOb4

                        If (objDistrict.SubobjectLoc <> 0 AndAlso objDistrict.AcFieldLen(objDistrict.SubobjectLoc - 1) > 0 AndAlso CInt(.UOb2) <> 0) Then
                            qgPOPaymentDetail("colPayUTObj", Idx).Value = .UOb2

                        End If
                    End If
                Else
                    qgPOPaymentDetail("colUtrate", Idx).Value = "0"
                    qgPOPaymentDetail("colUAmount", Idx).Value = "0"
                End If

                qgPOPaymentDetail("colPay1099", Idx).Value = .Pm1099
                qgPOPaymentDetail("colVenAdd", Idx).Value = .VeAddrNo
                If Not isZeroDate(.PaymentDueDate) Then
                    qgPOPaymentDetail("colPaymentDue", Idx).Value = .PaymentDueDate.ToString("MM/dd/yyyy")
                End If

                qgPOPaymentDetail("colPayBatch", Idx).Value = .Batch

                ' Takes the account number from the first purchase order account line whose line
                ' number matches this record's line; if none matches, the cell stays blank.
                For Each acctInfo As PurchaseOrderInfo.AccountClassInfo In _POData._PurchaseOrder.AccountInfo
                    If acctInfo.POAcctLine = .Line Then
                        qgPOPaymentDetail("colAccount", Idx).Value = acctInfo.AcctNumber
                        Exit For
                    End If
                Next

            End With
        Next Idx

        ' The last grid row, the second of the two extra rows added above.
        Dim totLine As Integer = qgPOPaymentDetail.RowCount - 1

        qgPOPaymentDetail("colPayInvoiceDesc", totLine).Value = "Totals"
        qgPOPaymentDetail("colPayPayment", totLine).Value = runningTotalAmount
        qgPOPaymentDetail("colPayLiquidate", totLine).Value = runningLiquidate
        qgPOPaymentDetail("colUAmount", totLine).Value = runningTotalTaxAmount

        Try

            'For PO with Discount
            If ((runningTotalNetAmount) <> (runningTotalAmount - (Math.Round(runningTotalAmount * discountPct, 2)))) Then
                qgPOPaymentDetail("colNetAmount", lastRowIndex).Value = CDec(qgPOPaymentDetail("colNetAmount", lastRowIndex).Value.ToString()) - ((runningTotalNetAmount) - (runningTotalAmount - (Math.Round(runningTotalAmount * discountPct, 2))))


            End If
        Catch

        End Try

        ' The totals line's net figure is the gross total minus the discount rounded on the whole
        ' total, using the single rate kept in discountPct.
        qgPOPaymentDetail("colNetAmount", totLine).Value = runningTotalAmount - (Math.Round(runningTotalAmount * discountPct, 2))

    End Sub

    ''' <summary>
    ''' The argument is ignored; the grid is redrawn from POPRecords.
    ''' </summary>
    Public Sub DisplayData(ByVal data As Object) Implements IDataForm.DisplayData
        DisplayData()
    End Sub
    Public Sub DisplayData(ByVal data As Object, ByVal mode As TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE) Implements IDataForm.DisplayData
        ' Setting Mode also runs SetFormMode before the redraw; the data argument is ignored.
        Me.Mode = mode
        DisplayData()
    End Sub
    ''' <summary>
    ''' The second argument has no effect; the message follows the same path as the one-argument
    ''' overload.
    ''' </summary>
    Public Sub DisplayStatus(ByVal msg As String, ByVal DisplayOnEntryFormAlso As Boolean)
        DisplayStatus(msg)

    End Sub
    Public Sub DisplayStatus(ByVal msg As String) Implements IDataForm.DisplayStatus
        ' Only non-blank messages are recorded under "PO Payments". Every message, blank included,
        ' goes to the status strip once the manager exists.
        If Trim(msg) <> "" Then
            AddDisplayedMessage("PO Payments", msg)

        End If

        Try
            If _SSManager Is Nothing Then Return
            _SSManager.setStatusMessage(msg)

        Catch ex As Exception
        End Try
    End Sub
    Public Property HatchColor() As System.Drawing.Color
        Get
            ' The getter returns Color's default value, and the setter discards whatever it is
            ' given.
            Return Nothing
        End Get
        Set(ByVal Value As System.Drawing.Color)
        End Set
    End Property

    Public ReadOnly Property ID() As String
        Get
            ' The form name plus the current mode's text, so the same form in two modes gives two
            ' different IDs.
            Return Name & "." & ModeString(Mode)
        End Get
    End Property

    Public Property IsDirty() As Boolean
        Get
            Return _isDirty
        End Get
        Set(value As Boolean)
            _isDirty = value
        End Set
    End Property

    Public Property Mode() As TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE
        Get
            Return _mode
        End Get
        Set(ByVal Value As TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE)
            ' Each assignment immediately reapplies the form mode, even if the value has not
            ' changed.
            _mode = Value
            SetFormMode()
        End Set
    End Property

    Public Function SaveData() As Boolean Implements IDataForm.SaveData
        Return Nothing
    End Function
    Public Function SaveData(ByVal data As Object) As Boolean Implements IDataForm.SaveData
        Return Nothing
    End Function
    Public Sub SetDirtyFlag() Implements IDataForm.SetDirtyFlag
        IsDirty = True
    End Sub

    Public Sub SetFormMode() Implements IDataForm.SetFormMode
        SetFormMode(Mode)
    End Sub

    ''' <summary>
    ''' The mode argument is not used. The method only resets the message panel colour and clears
    ''' the status text.
    ''' </summary>
    Public Sub SetFormMode(ByVal mode As TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE) Implements IDataForm.SetFormMode
        SetMessagePanelColor(_SSManager, False)
        DisplayStatus("")
    End Sub

    ''' <summary>
    ''' A caller that is not a Form is recorded as Nothing. The form is shown modeless either way.
    ''' </summary>
    Public Sub ShowForm(ByVal caller As Object) Implements IDataForm.ShowForm
        ' Set the calling form
        Dim callerForm As Form = TryCast(caller, Form)
        If callerForm IsNot Nothing Then
            Me.CallingForm = callerForm
            Me.Show()
        Else
            Me.CallingForm = Nothing
            Me.Show()
        End If
    End Sub
    Public Sub ShowForm(ByVal caller As Object, ByVal mode As TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE) Implements IDataForm.ShowForm
        Me.Mode = mode
        ShowForm(caller)
    End Sub
    ''' <summary>
    ''' Always returns False, and the overload taking data passes that result on.
    ''' </summary>
    Public Function ValidateData() As Boolean Implements IDataForm.ValidateData
        Return False
    End Function
    Public Function ValidateData(ByVal data As Object) As Boolean Implements IDataForm.ValidateData
        Return ValidateData()
    End Function
    Private Sub tsbPrintScreen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbPrintScreen.Click, PrintScreenMenuItem.Click
        PrintForm(Me)
        Exit Sub


    End Sub

    Private Sub tsbGridOutput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbGridOutput.Click
        qgPOPaymentDetail.OutputGrid()
    End Sub
    Private Sub frmPOPaymentsX_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
    End Sub

    ''' <summary>
    ''' The wait form is closed here as well as in Shown; any error from that close is swallowed.
    ''' </summary>
    Private Sub frmPOPaymentsX_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' When this form is closed, make sure the Wait form closes
        Try
            frmWait.Close()
        Catch ex As Exception
        End Try

        ' Pass this event to the calling form
        RaiseEvent DataFormClosed(sender, e)
    End Sub

    ''' <summary>
    ''' Settings are saved before the closing event is raised, so they are stored even if a handler
    ''' then cancels the close.
    ''' </summary>
    Private Sub frmPOPaymentsX_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        SaveSettings()
        ' Pass this event to the calling form
        RaiseEvent DataFormClosing(sender, e)
    End Sub

    Private Sub frmPOPaymentsX_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        SaveCustomSettings.LoadFormSettings(Me, 957, 554, "")
        ' The grid layout is loaded under the key "POPaymentView", the same key SaveSettings
        ' writes, so column layout carries over between sessions.
        SaveCustomSettings.LoadGridSettings(qgPOPaymentDetail, True, False, False, "POPaymentView")
    End Sub
    Private Sub frmPOPaymentsX_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' When this form is shown, make sure the Wait form closes
        Try
            frmWait.Close()
        Catch ex As Exception
        End Try

        ' Pass this event to the calling form
        RaiseEvent DataFormShown(sender, e)

        ' Activating after raising DataFormShown brings this form to the front once the caller's
        ' handlers have run.
        Activate()
    End Sub


    Private Sub mnuGridOutput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmGridOutput.Click
        ' The menu item simply clicks the toolbar button, so both take the same grid output path.
        tsbGridOutput.PerformClick()
    End Sub

    Private Sub tsbExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbClose.Click
        Me.Close()
    End Sub
    Private Sub SaveSettings()
        ' When ClearSettingsOnExit is set, the form queues a request to clear all of its stored
        ' settings and commits it instead of saving. Otherwise it saves the grid and form layout,
        ' swallowing any error, and still commits everything queued in one call.
        If ClearSettingsOnExit Then
            QSSXDSProxy.AddSettingsUpdate("", "", "", CStr(True), False) ' This clears all settings for this form.
            QSSXDSProxy.UpdateSettings()
        Else
            Try
                SaveCustomSettings.SaveGridSettings(qgPOPaymentDetail, True, False, False, "POPaymentView")
                SaveCustomSettings.SaveFormSettings(Me, "")
            Catch ex As Exception
            End Try
            QSSXDSProxy.UpdateSettings() ' Go ahead and call to save all grid and form data in one call.
        End If
    End Sub
#End Region
End Class
