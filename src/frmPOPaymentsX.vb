Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.GUI
Imports TELTANORSystem
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORNetDatabases
Imports TELTANORNetDatabases.clsTableBrowser

Partial Public Class frmPOPaymentsX
    Inherits System.Windows.Forms.Form
    Implements IDataForm

    Friend WithEvents colPayAuditTime As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colRecNum As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPaymentIndex As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents qchkHideC As System.Windows.Forms.CheckBox
    Friend WithEvents qchkHideF As System.Windows.Forms.CheckBox
    Friend WithEvents qchkHideP As System.Windows.Forms.CheckBox
    Friend WithEvents qchkHideL As System.Windows.Forms.CheckBox
    Friend WithEvents qchkHideR As System.Windows.Forms.CheckBox
    Friend WithEvents qchkHideO As System.Windows.Forms.CheckBox
    Friend WithEvents qchkHideN As System.Windows.Forms.CheckBox
    Friend WithEvents lblAudit As TELTANORSystem.GUI.Controls.TELTANORLabel

#Region "InstanceProperties"
    Private _currFY As String
    ''' <summary>
    ''' Shared by every open instance of this form. A successful or failed override check in one
    ''' window changes the mode for all of them.
    ''' </summary>
    Private Shared _IsOverrideMode As Boolean = False ' all instances of the form share one instance of this.

    ''' <summary>
    ''' Read once when the type initializes, so later permission changes are not seen by this form
    ''' until the application restarts.
    ''' </summary>
    Private Shared _ApplicationWritable As Boolean = SystemSecurityManager.IsApplicationWritable

    Private Shared _NodeWritable As Boolean = SystemSecurityManager.IsNodeWritable("PO")

    ' these will help us decide whether to enable the Override PW menu item
#End Region

#Region "IDataFormEvents"
    Public Event DataFormClosed As IDataForm.DataFormClosedEventHandler Implements IDataForm.DataFormClosed
    Public Event DataFormClosing As IDataForm.DataFormClosingEventHandler Implements IDataForm.DataFormClosing
    Public Event DataFormShown As IDataForm.DataFormShownEventHandler Implements IDataForm.DataFormShown
    Public Event DataObjectChanged As IDataForm.DataObjectChangedEventHandler Implements IDataForm.DataObjectChanged
#End Region


#Region "Constructors_and_Destructors"

    Shared Sub New() ' used to init instance props that initialize via a function
        Try

            ' A shared constructor runs once, before the type is first used, and only the first
            ' returned environment is kept. Any exception, including an empty result that makes
            ' the index fail, leaves the environment as Nothing, so callers must check for it.
            CurrBatchEnvironment = GlobalServerCalls.GetBatchEnvironments(EntryPoint._MySocketProxy, New GlobalServerCalls.GetBatchEnvironmentParms(TELTANORClass.UserDiNo, TELTANORClass.UserYear, False))(0)

        Catch ex As Exception
            CurrBatchEnvironment = Nothing
        End Try
    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        SetupIcons()
        SetUpStatusStrips()
        ClearForm()


        ' the business of setting the FY should be ok since the Purchase Order for which this window collects data can't be edited
        '   if it is not in the current FY. I am copying this to the note, too
        If _POData IsNot Nothing AndAlso _POData._PurchaseOrder.POHeaderRec IsNot Nothing AndAlso IsNumeric(_POData._PurchaseOrder.POHeaderRec.PohxYear) Then
            CurrFY = _POData._PurchaseOrder.POHeaderRec.PohxYear
        Else
            CurrFY = TELTANORNetBase.TELTANORClass.UserYear
        End If

        ' Add any initialization after the InitializeComponent() call.
        With qgPOPayments
            ' Column setup failures are swallowed so the form still opens with default headers.
            Try
                .GlobalGLDSYSDistrict = objDistrict
                .Columns("colAcctNumber").HeaderText = objDistrict.AcctTitle.Trim
                .Columns("colAcctNumber").HeaderCell.Style.Font = New Font("Courier New", 9, FontStyle.Regular)
                .Columns("colAcctNumber").DefaultCellStyle.Font = New Font("Courier New", 9, FontStyle.Regular)
                .Columns("colAcctNumber").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Columns("colAcctNumber").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            Catch ex As Exception
                ' do nothing
            End Try
        End With
        Try
            SetupGridColumnHeaderAlignments(qgPOPaymentDetail, -1)
        Catch ex As Exception

        End Try

    End Sub

    Public Sub New(mode As TELTANOREnumerations.DATA_FORM_MODE)
        Me.New()
        _mode = mode
        SetFormMode(mode)
    End Sub

    Public Sub New(mode As TELTANOREnumerations.DATA_FORM_MODE, PurchaseOrderRec As PurchaseOrderInfo)
        Me.New(mode)
        CurrAccountLineNumber = 0
        CurrPurchaseOrderRecord = PurchaseOrderRec
        SetFormMode(mode)

    End Sub

    Public Sub New(mode As TELTANOREnumerations.DATA_FORM_MODE, PurchaseOrderRec As PurchaseOrderInfo, acctLineNumber As Integer)
        Me.New(mode, PurchaseOrderRec)
        ' This runs after the chained constructors, so the given line number replaces the 0 they
        ' assign.
        CurrAccountLineNumber = acctLineNumber

    End Sub

#End Region

    ''' <summary>
    ''' Each viewer is created with the form, so the PO, payment and requisition files each get
    ''' their own window.
    ''' </summary>
    Private WithEvents _VFQ_PO As New frmViewFilesQuick
    Private WithEvents _VFQ_PM As New frmViewFilesQuick
    Private WithEvents _VFQ_REQ As New frmViewFilesQuick
    Private WithEvents _frmNotes As frmNotes

    Private Sub Instaprint() ' we do this in a small number of forms
        MsgBox("Under development", MsgBoxStyle.Information + MsgBoxStyle.OkOnly)

    End Sub

    ''' <summary>
    ''' Returns False when there are no records. Nothing entries are skipped, and it stops at the
    ''' first changed record.
    ''' </summary>
    Private Function HasDataChanged() As Boolean
        If CurrPOPaymentRecords Is Nothing Then
            Return False
        ElseIf CurrPOPaymentRecords.POPayments Is Nothing Then
            Return False
        ElseIf CurrPOPaymentRecords.POPayments.Length <= 0 Then
            Return False
        Else
            For Each paymentRec As POManager.POPaymentRecord In CurrPOPaymentRecords.POPayments
                If paymentRec IsNot Nothing AndAlso paymentRec.ChangeFlag Then
                    Return True
                End If
            Next
            Return False
        End If
    End Function


    Private _booPONotesExist As Boolean = False
    Private _currBatch As GlobalServerCalls.BatchRecord = Nothing
    Private _currBalance As Double = 0.0
    Private _currDefaultDiscountPct As Double = 0.0
    Private _currBalanceAtChangePoint As Double = 0.0

    Private _currAccountLineNumber As Integer = 0

    Private _mode As TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE = TELTANOREnumerations.DATA_FORM_MODE.UNSPECIFIED

    Private _hatchColor As Color = Color.White

    Private _callingForm As Form = Nothing

    Private _currPOReqHeaderRecord As POManager.POReqHeaderRecord

    ''' <summary>
    ''' False: the payments grid is filled row by row; True: through MakeDataSet/FillDataSet.
    ''' </summary>
    Private _UsePOPaymentsDataset As Boolean = False

    ''' <summary>
    ''' True only while a save-and-close is in progress.
    ''' </summary>
    Private _ClosingAfterSave As Boolean

    ''' <summary>
    ''' Set when a change needs the AP audit call at the next save.
    ''' </summary>
    Private _ApyAuditCallNeeded As Boolean

    ''' <summary>
    ''' Splitter position to restore after a maximize or restore, and whether the last resize
    ''' maximized the window.
    ''' </summary>
    Private _currSplitterDistance1 As Integer
    Private _Maxed As Boolean

    ''' <summary>
    ''' The payments splitter position saved at closing, used by the next opening of the form.
    ''' </summary>
    Private Shared frmPOPaymentsXPaymentsSplitters() As Integer = {0}

    ''' <summary>
    ''' Re-entry guard of DeleteData.
    ''' </summary>
    Private _isDeleting As Boolean

    Private Const STR_CHANGE As String = "Change PO Payment [Ctrl+F9]"

    Private _isDirty As Boolean
    Private _displayingData As Boolean
    Private _currVendorAddtlAddresses As SortedDictionary(Of String, GlobalServerCalls.VendorAddtlAddressRecord)

    ''' <summary>
    ''' Numbers of the payment lines with a bad status, joined by ", ", built while the payments
    ''' are checked.
    ''' </summary>
    Private _sBADStatus As String = ""

    ''' <summary>
    ''' The grid whose context menu is open.
    ''' </summary>
    Private _contextgrid As TELTANORSystem.GUI.Controls.TELTANORGridNET

    ''' <summary>
    ''' Set by the change form: keep add mode after a save, and the mode was set from there.
    ''' </summary>
    Public _StayInAddMode As Boolean
    Public _ModeSetFromChangeForm As Boolean

    Private WithEvents _frmChangePOPaymentsX As frmChangePOPaymentX

    Private booReadAllBalances As Boolean = True

    ''' <summary>
    ''' These values must be kept in step by hand. The warning starts five lines below the 899
    ''' maximum, and the two text fields spell out 900.
    ''' </summary>
    Private MAX_PAYMENT_LINES As Integer = 899
    Private MAX_PAYMENT_LINES_WARNING_LEVEL As Integer = 894
    Private MAX_PAYMENT_LINES_PLUS_ONE As Integer = 900
    Private MAX_PAYMENT_LINES_PLUS_ONE_CARDINAL As String = "Nine Hundred" ' MAX_PAYMENT_LINES_PLUS_ONE.CardinalText 
    Private MAX_PAYMENT_LINES_PLUS_ONE_ORDINAL As String = "Nine Hundredth" ' MAX_PAYMENT_LINES_PLUS_ONE.OrdinalText

    Private booVisibleLines As Boolean = True
    Private intVisibleLineIndes As Integer = -1

    Private Sub EnableDisableSaveButtons(enable As Boolean)
        tsbSaveandReturn.Enabled = enable
        tsbSaveandStay.Enabled = enable
        SaveAndReturnMenuItem.Enabled = enable
        SaveAndStayMenuItem.Enabled = enable
    End Sub

    ''' <summary>
    ''' Same body as EnableDisableSaveButtons, but Friend so other classes in the assembly can
    ''' toggle saving.
    ''' </summary>
    Friend Sub ReEnableDisableSaveButtons(enable As Boolean)
        tsbSaveandReturn.Enabled = enable
        tsbSaveandStay.Enabled = enable
        SaveAndReturnMenuItem.Enabled = enable
        SaveAndStayMenuItem.Enabled = enable
    End Sub

    Private Sub ValidateOverride(alert As Boolean)
        frmOverridePassword.PromptForPassword(Me)
        Dim testPW As String = frmOverridePassword.Password
        Dim currPW As String = objDistrict.OveridePwd
        ' A failed attempt sets override mode back to False for every instance. The menu item is
        ' disabled only on success and is not re-enabled here.
        _IsOverrideMode = (testPW = currPW)
        If _IsOverrideMode Then
            OverridePWMenuItem.Enabled = False
        End If
        ' The override suffix is shown only when a mode has been set.
        If _IsOverrideMode AndAlso Mode <> TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.UNSPECIFIED Then
            DisplayMode(Mode, " - Override Mode")
        Else
            DisplayMode(Mode)
        End If
        If alert AndAlso Not _IsOverrideMode Then
            MsgBox("Incorrect override password", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Override Failed")
        End If
        ' Pushes the new override state to an open change form so both windows agree.
        If _frmChangePOPaymentsX IsNot Nothing AndAlso Not _frmChangePOPaymentsX.IsDisposed Then
            _frmChangePOPaymentsX.OverrideMode = _IsOverrideMode
        End If


    End Sub

    Private Function IsThisPOApproved(Optional displayIfFalse As Boolean = False) As Boolean
        ' By default, this is true. We return false if we have an assigned record, the flag is set,
        '   and it is an alpha code not in (0, unnapproved, maybe). The default flag is a blank which
        '   we read as null.
        Dim output As Boolean = True
        ' Any exception leaves output at its default True, so the order is treated as approved
        ' when the header cannot be read.
        Try
            ' The labels are reset first so a status shown by an earlier call does not linger when
            ' no flag is present.
            qlPOStatusNeedsApproval.Visible = False
            qlPOStatus1.Text = ""
            If CurrPurchaseOrderRecord IsNot Nothing AndAlso CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxApprovedFlag IsNot Nothing Then
                ' String.Contains tests whether the flag is a substring of "UNM". So "U", "N", "M"
                ' and also "UN" or "NM" all count as not approved, while any other non-null flag
                ' counts as approved.
                output = Not "UNM".Contains(CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxApprovedFlag)
                qlPOStatus1.Text = CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxApprovedFlag
                qlPOStatusNeedsApproval.Visible = Not output
            Else
                output = True
            End If
        Catch ex As Exception
            ' do nothing
        End Try

        If output = False Then
            If displayIfFalse Then
                DisplayStatus("PO not approved. cannot make payments")
            End If
        End If
        Return output
    End Function

End Class
