' Windows form for entering and changing payments against the account lines of a purchase order.
' The shared constructor resolves the batch environment, the budget-type flag and the software
' date once for the whole type. Each instance constructor chains down to the parameterless one,
' which sizes the payment-line limits, builds the grid and clears the form; the mode, PO record
' and account line are applied only after that. The payment code reads shared state:
' CurrPurchaseOrderRecord, CurrPOPaymentRecords, CurrVendorRecord and Mode. PopulatePaymentActions
' filters the user's permitted actions into the status combo, and ComputeUTax fills the tax fields
' of a payment record.
Imports CybeLia.GlobalServerCalls
Imports CybeLia.POManager
Imports CybeLia.UserSecurityManager
Imports CybeLia.Vendor_AuditManager
Imports CybeLia.VendorManager
Imports QSSNETBase
Imports QSSNETBase.ConstantsAndStructures
Imports QSSNETBASE.MSRptProcs
Imports TELTANORSystem.TELTANORNetBase.TELTANORClass
Imports QSSNETControls
Imports QSSNETControls.ConstantsEnumerations
Imports QSSNETPOReqLookup
Imports QSSNETPOReqLookup.TELTANOREnums
Imports TELTANORSystem
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.GUI.Controls
Imports CybeLia.WebClientManager
Imports QSSNETRestClients
Imports WCFServicesWrapper
Imports WCFServicesWrapper.qssnetwcfserviceswrapper
Partial Public Class frmPOPaymentsInvoice
    Inherits Form
    Implements IDataForm

    Friend WithEvents colCalcStatus As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPayment As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colLiquidate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents tsbSaveAndNext As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsmSaveAndNext As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuActionContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuActionViewHist As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents inpMain As TELTANORSystem.TELTANORInstaPrint
    Friend WithEvents lnkAttachments As System.Windows.Forms.LinkLabel
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents qlReqNumLabel As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qlReqNum As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qlVendorDeleted As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents lblWithhold As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel13 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel16 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qlPONumber As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qlVendorID As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qchkSeparateCheck As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents lblAudit As TELTANORSystem.GUI.Controls.TELTANORLabel

    ''' <summary>
    ''' _SkipValidation is set before the base class handles the close message, so it is already
    ''' true while the close is being processed.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        If m.Msg = 16 Then ' WM_CLOSE
            _SkipValidation = True
        End If
        MyBase.WndProc(m)
    End Sub

    ''' <summary>
    ''' Child windows held WithEvents so their events can be handled here; the properties below
    ''' decide whether an instance is reused.
    ''' </summary>
    Private WithEvents _VALookupForm As frmVendorAddresses
    Private WithEvents _dlgPOLookup As dlgPOLookup
    Private WithEvents _frmPOPaymentsInvoiceView As frmPOPaymentsInvoiceView
    Private WithEvents _frmPODetailView As frmPODetailView
    Private WithEvents _frmNotes As frmNotes

    Public Property CurrFY() As String
        Get
            Return _CurrFY
        End Get
        Set(value As String)
            _CurrFY = value
        End Set
    End Property

    ''' <summary>
    ''' Created on first access and reused afterwards, so lookup state survives between uses.
    ''' </summary>
    Friend ReadOnly Property POLookup() As dlgPOLookup
        Get
            If _dlgPOLookup Is Nothing Then
                _dlgPOLookup = New dlgPOLookup()
            End If
            Return _dlgPOLookup
        End Get
    End Property
    ''' <summary>
    ''' Unlike POLookup and PODisplayHist, every access builds a new view and replaces the stored
    ''' reference.
    ''' </summary>
    Friend ReadOnly Property PODisplay() As frmPOPaymentsInvoiceView
        Get
            _frmPOPaymentsInvoiceView = New frmPOPaymentsInvoiceView()
            Return _frmPOPaymentsInvoiceView
        End Get
    End Property
    ''' <summary>
    ''' Lazily created once and then reused.
    ''' </summary>
    Friend ReadOnly Property PODisplayHist() As frmPODetailView
        Get
            If _frmPODetailView Is Nothing Then
                _frmPODetailView = New frmPODetailView()
            End If
            Return _frmPODetailView
        End Get
    End Property

    ''' <summary>
    ''' Runs once before the type is first used. Taking element (0) means an empty or failed server
    ''' result leaves CurrBatchEnvironment as Nothing instead of throwing.
    ''' </summary>
    Shared Sub New()
        Try
            CurrBatchEnvironment = GetBatchEnvironments(_MySocketProxy, New GetBatchEnvironmentParms(UserDiNo, UserYear, False))(0)
        Catch ex As Exception
            CurrBatchEnvironment = Nothing
        End Try
        _BudgetTypeFlagPO = "W"
        Try
            ' The flag is the character at index 50 of the security value. For example "R" there
            ' gives "R", while "X" or blank keeps "W". A value shorter than 51 characters throws,
            ' and the empty Catch keeps "W".
            Dim budgetFlag As String = USERSEC_APYPMT.Value.Substring(50, 1)
            If Not String.IsNullOrEmpty(Trim(budgetFlag)) AndAlso "WRA".Contains(budgetFlag) Then
                _BudgetTypeFlagPO = budgetFlag
            End If
        Catch ex As Exception

        End Try
        ' A zero software date falls back to today, so date logic always has a real date.
        If isZeroDate(CurrSoftwareDate) Then
            CurrSoftwareDate = Date.Today
        End If
    End Sub

    Public Shared Property CurrBatchEnvironment() As BatchEnvironment
        Get
            Return _CurrBatchEnvironment
        End Get
        Set(value As BatchEnvironment)
            _CurrBatchEnvironment = value
        End Set
    End Property
    Public Shared Property FormShown() As Boolean
        Get
            Return _FormShown
        End Get
        Set(value As Boolean)
            _FormShown = value
        End Set
    End Property

    Private ReadOnly _minDouble As Double = Double.MinValue
    Public _POInfo_Dataset As New DataSet
    Public _PODetail_Dataset As New DataSet
    Public _RecordCount As Integer = 0
    Public _currBatch As GlobalServerCalls.BatchRecord = Nothing
    ''' <summary>
    ''' Evaluated once per type from the logon fiscal year.
    ''' </summary>
    Public Shared _currSoftwareDate As Date = GetSoftwareDateForLogonFY()
    Public Shared _IsOverrideMode As Boolean = False
    Private _currBalance As Double = 0
    Private _currDefaultDiscountPct As Double = 0
    Private _currBalanceAtChangePoint As Double = 0
    Private _mode As DATA_FORM_MODE = 0
    Private _hatchColor As Color = Color.White
    Private _callingForm As Form = Nothing
    ''' <summary>
    ''' Writability is read once per type; both change and delete need the application and the "PO"
    ''' node writable.
    ''' </summary>
    Public Shared ReadOnly _ApplicationWritable As Boolean = SystemSecurityManager.IsApplicationWritable
    Public Shared ReadOnly _NodeWritable As Boolean = SystemSecurityManager.IsNodeWritable("PO")
    Public Shared _BudgetTypeFlagPO As String = "W"
    Private _isChangeModeAllowed As Boolean = _ApplicationWritable And _NodeWritable
    Private _isDeleteAllowed As Boolean = _ApplicationWritable And _NodeWritable
    Private _fillOutLiq As Boolean = False  'determines whether to fill in payment amt or liquidate amt by default
    Private _fillOutAmt As Boolean = False
    Private _SaveEnabled As Boolean = False
    Private _FormCaption As String = "Change PO Payment "
    Private WithEvents _VFQ_PO As New frmViewFilesQuick
    Private WithEvents _VFQ_PM As New frmViewFilesQuick
    Private WithEvents _VFQ_REQ As New frmViewFilesQuick
    ''' <summary>
    ''' These are the default line limits, with the warning five lines below the maximum. The
    ''' spelled-out strings give the count one past the maximum, and the constructor raises all five
    ''' for a QDBI server.
    ''' </summary>
    Private MAX_PAYMENT_LINES As Integer = 899
    Private MAX_PAYMENT_LINES_WARNING_LEVEL As Integer = 894
    Private MAX_PAYMENT_LINES_PLUS_ONE As Integer = 900
    Private MAX_PAYMENT_LINES_PLUS_ONE_CARDINAL As String = "Nine Hundred"
    Private MAX_PAYMENT_LINES_PLUS_ONE_ORDINAL As String = "Nine Hundredth"

    Sub New()
        MyBase.New()
        'set the default account number width to support large accounts
        internalAcctControl = New TELTANORAccountClass()
        ' For QDBI, 899/894/900 become 1999/1994/2000 and the words change to match; this must
        ' happen before InitializeComponent.
        If _MySocketProxy.ServerDataType.Trim() = "QDBI" Then
            MAX_PAYMENT_LINES = 1999
            MAX_PAYMENT_LINES_WARNING_LEVEL = 1994
            MAX_PAYMENT_LINES_PLUS_ONE = 2000
            MAX_PAYMENT_LINES_PLUS_ONE_CARDINAL = "Two Thousand"
            MAX_PAYMENT_LINES_PLUS_ONE_ORDINAL = "Two Thousandth"
        End If
        InitializeComponent()

        SetupIcons()

        SetUpStatusStrips()

        ClearForm()     'must intialize Getdata proc or you get a nothing reference error (illegal state)

        ' The fiscal year comes from the loaded PO header when its year is numeric, otherwise from
        ' the logon year.
        If Not _POData Is Nothing AndAlso _POData._PurchaseOrder.POHeaderRec IsNot Nothing AndAlso IsNumeric(_POData._PurchaseOrder.POHeaderRec.PohxYear) Then
            CurrFY = _POData._PurchaseOrder.POHeaderRec.PohxYear
        Else
            CurrFY = UserYear
        End If

        'set to the correct account size
        With qgPOPayments
            ' Courier New is monospaced, so account segments line up under the header. A styling
            ' failure is ignored so the form still opens.
            Try
                .GlobalGLDSYSDistrict = objDistrict
                .Columns("colAcctNumber").HeaderText = objDistrict.AcctTitle.Trim()
                .Columns("colAcctNumber").HeaderCell.Style.Font = New Drawing.Font("Courier New", 9, FontStyle.Regular)
                .Columns("colAcctNumber").DefaultCellStyle.Font = New Drawing.Font("Courier New", 9, FontStyle.Regular)
                .Columns("colAcctNumber").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Columns("colAcctNumber").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            Catch ex As Exception

            End Try
        End With

        SetUpAccountDataEntry(internalAcctControl, CurrentDistRecord)    'fix for UD-163
        ' Every instance starts in modify mode before batch rules are enforced; the mode
        ' constructors override this afterwards.
        Mode = DATA_FORM_MODE.MODIFY_MODE
        EnforceBatchEnvironment()

    End Sub
    ''' <summary>
    ''' This sets _mode and reapplies the form mode on top of the modify-mode defaults set by the
    ''' parameterless constructor.
    ''' </summary>
    Sub New(ByVal mode As DATA_FORM_MODE)
        Me.New()
        _mode = mode
        SetFormMode(mode)
    End Sub
    ''' <summary>
    ''' SetFormMode runs once in New(mode) and again here after the record is assigned, so the mode
    ''' is reapplied with the record in place.
    ''' </summary>
    Sub New(ByVal mode As DATA_FORM_MODE, ByVal PurchaseOrderRec As PurchaseOrderInfo)
        Me.New(mode)
        CurrAccountLineNumber = 0
        CurrPurchaseOrderRecord = PurchaseOrderRec
        SetFormMode(mode)
    End Sub
    ''' <summary>
    ''' The chained constructor resets the account line to 0, and this line then overwrites it with
    ''' the given line.
    ''' </summary>
    Sub New(ByVal mode As DATA_FORM_MODE, ByVal PurchaseOrderRec As PurchaseOrderInfo, ByVal acctLineNumber As Integer)
        Me.New(mode, PurchaseOrderRec)
        CurrAccountLineNumber = acctLineNumber
    End Sub
    ''' <summary>
    ''' Only one split type, "P", is offered, and it is preselected.
    ''' </summary>
    Private Sub PopulateSplit()
        With cmbSplitType
            .Clear()
            .AddItem("% by Balance", "P")
            .SelectedIndex = 0
        End With

    End Sub
    ''' <summary>
    ''' Fixed A/F/P list with Auto preselected; the combo value is the single action code.
    ''' </summary>
    Private Sub PopulatePaymentActionsTemp()
        With qcbStatus
            .Clear()
            ''Status item will include actioncode and action name if full username is involved otherwise only actioncode
            .AddItem("A - Auto", "A")
            .AddItem("F - Final Payment", "F")
            .AddItem("P - Partial Payment", "P")

            .SelectedIndex = 0
        End With

    End Sub

    Dim _cannotChangeLiq As Boolean
    Private Sub PopulatePaymentActions()
        Try
            Dim myactions() As PaymentAction = USERSEC_POPYMT.PaymentActions
            ' Reset on every rebuild so a previous PO's setting does not carry over.
            _cannotChangeLiq = False

            With qcbStatus
                .Clear()
                ' The payment box is disabled and cleared during the rebuild. Finally re-enables
                ' it even on the early exits and on errors.
                qtbPayment.Enabled = False       'this was the control flag to turn the Payment Amount textbox ON
                qtbPayment.Clear()
                ' With no permitted actions the combo is left empty.
                If myactions Is Nothing Then Exit Sub
                If myactions.Length <= 0 Then Exit Sub

                Dim vendorIsDisabled As Boolean
                ' With no vendor loaded, only actions C, N and X can pass the filter below.
                If CurrVendorRecord Is Nothing Then vendorIsDisabled = True

                Dim POBal As Double = 0
                Dim pohBal As String = ""
                Dim paymentPostedExists As Boolean = False
                ' The PO balance is parsed from the current account line when _AIIndex is in
                ' range, and stays 0 otherwise.
                If CurrPurchaseOrderRecord._PurchaseOrder.AccountInfo.Length > _AIIndex Then Double.TryParse(CurrPurchaseOrderRecord._PurchaseOrder.AccountInfo(_AIIndex).Amount, POBal)
                ' pohBal ends up holding the status of the last payment in the list whose status
                ' is one of C, F, O, P, L or R, because later matches overwrite earlier ones.
                If CurrPOPaymentRecords IsNot Nothing AndAlso CurrPOPaymentRecords.POPayments IsNot Nothing Then
                    For Each pmt As POManager.POPaymentRecord In CurrPOPaymentRecords.POPayments
                        Dim pmtStatus As String = pmt.Value.Status
                        If pmtStatus IsNot Nothing Then
                            If "CFOPLR".Contains(pmtStatus) Then pohBal = pmtStatus
                            ' Any payment with a zero paid date sets the flag, which later
                            ' withholds actions X, Y and Z.
                            If isZeroDate(pmt.Value.DatePaid) Then paymentPostedExists = True   '2019.2.01
                        End If
                    Next
                End If

                ' Only modify mode adds items; other modes leave the combo empty.
                If Mode = DATA_FORM_MODE.MODIFY_MODE Then
                    For Each act In myactions
                        If act.IsAllowed AndAlso (vendorIsDisabled = False OrElse "CNX".Contains(act.ActionCode)) Then

                            If act.ActionCode <> "D" Then   'Removed as per 'A02 in spec
                                ' When the last status is C or F, codes C, X, F, P, M, R, L, E and
                                ' Z are skipped. When it is O, P, L or R, codes O and Y are
                                ' skipped. With no matching status, nothing is skipped here.
                                If Not String.IsNullOrEmpty(pohBal) Then
                                    If "CF".Contains(pohBal) Then
                                        If "CXFPMRLEZ".Contains(act.ActionCode) Then Continue For
                                    ElseIf "OY".Contains(act.ActionCode) Then
                                        Continue For
                                    End If
                                End If

                                If paymentPostedExists AndAlso "XYZ".Contains(act.ActionCode) Then
                                    'Do not allow
                                Else
                                    ' The display text is "code - name", for example "F - Final
                                    ' Payment", and the item value is the bare code.
                                    Dim itm As String = act.ActionCode & " - " & act.ActionName
                                    .AddItem(itm, act.ActionCode)
                                End If
                            End If
                        End If
                    Next
                End If
                ' A single remaining action is auto-selected; with several, the user must choose.
                If .Items.Count = 1 Then .SelectedIndex = 0
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            qtbPayment.Enabled = True   'really this should be called a ReadOnly, this flag toggles which columns to work with (ON=payment, OFF=liq)
        End Try

    End Sub

    ''' <summary>
    ''' Fills the utility-tax rate, amount and liability codes of a payment from its Flag. Changes
    ''' are made on a local and written back to POPaymentRec.Value at the end.
    ''' </summary>
    Private Sub ComputeUTax(ByRef POPaymentRec As POPaymentRecord)
        Dim paymentValue As TELTANORSystem.Databases.GLDSYS.PO_PAYMENT = POPaymentRec.Value
        With paymentValue
            ' The fields are reset first, so flag "N" or an unrecognized flag ends with rate
            ' 0.000, amount 0 and codes "00000000".
            .UTrate = FormatNumericString(0, "#0.000")
            .UAmount = 0
            .UOb2 = "00000000"
            .UOb4 = "00000000"
            If .Flag <> "N" Then
                Dim DefaultTaxRate As Double = GetDefaultTaxRate_PXENCM(_MySocketProxy, UserDiNo)
                ' Flag "Y" uses the default rate as a plain percentage. For example 6.000 on an
                ' amount of 200 gives 12. The liability codes come from the option record, and
                ' they stay zeros if it cannot be read.
                If .Flag = "Y" Then
                    .UTrate = FormatNumericString(DefaultTaxRate, "#0.000")
                    .UAmount = .UTrate * .Amount / 100
                    Dim objOptRec As CSSFOptionRecord = GetCSSFOptionRecord(_MySocketProxy)
                    Try
                        .UOb4 = objOptRec.Value.UtLiabOb
                        .UOb2 = objOptRec.Value.UtLiabSo
                    Catch ex As Exception

                    End Try
                ' Flags "1" and "2" start at rate 0 with the option-record codes. A nonzero first
                ' or second vendor rate replaces the rate and both codes.
                ElseIf .Flag = "1" OrElse .Flag = "2" Then
                    .UTrate = FormatNumericString(0, "#0.000")
                    Dim objOptRec As CSSFOptionRecord = GetCSSFOptionRecord(_MySocketProxy)
                    Try
                        .UOb4 = objOptRec.Value.UtLiabOb
                        .UOb2 = objOptRec.Value.UtLiabSo
                    Catch ex As Exception

                    End Try
                    If CurrVendorRecord IsNot Nothing Then
                        'if this is the first tax rate, then test tax rate 1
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
                    ' With the switch on, tax is a plain percentage of the amount. With it off,
                    ' the amount is first backed out by the difference between the default and
                    ' vendor rates. For example, default 8, rate 6 and amount 102 give 102/1.02 =
                    ' 100, then 100 × 6% = 6.
                    If USERSEC_APYUTX.APYUTXSwitch Then
                        .UAmount = .UTrate * .Amount / 100
                    Else
                        .UAmount = (.UTrate / 100) * ((.Amount / (1 + ((DefaultTaxRate - .UTrate) / 100))))

                    End If
                End If
            End If
        End With

        ' The computed fields reach the caller only through this assignment.
        POPaymentRec.Value = paymentValue
    End Sub

End Class
