Imports Q.TELTANORGenericServices
Imports CybeLia.boPOManagement
Imports TELTANORSystem.TELTANORNetBase.TELTANORClass
Imports QSSNETControls.API.Interfaces
Imports TELTANORNetDatabases
Imports QSSNETPOReqLookup
Imports QSSNETRestClient.Services
Imports QSSNETShared
Imports TELTANORSystem
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.GUI.Controls

Partial Public Class frmChangePOPaymentX
    Inherits System.Windows.Forms.Form
    Implements IDataForm

    Private WithEvents _VALookupForm As frmVendorAddresses

    Private AllowLastItemChangeOnly As Boolean = True

    ''' <summary>
    ''' These shared values are read once, when the type is first used. Later changes to the
    ''' software date or security during the session are not picked up by this form.
    ''' </summary>
    Private Shared _currSoftwareDate As DateTime = GlobalServerCalls.GetSoftwareDateForLogonFY()
    Private Shared _IsOverrideMode As Boolean = False
    Private Shared _ApplicationWritable As Boolean = SystemSecurityManager.IsApplicationWritable()
    Private Shared _NodeWritable As Boolean = SystemSecurityManager.IsNodeWritable("PO")
    Private Shared _BudgetTypeFlagPO As String = "W"

    Private ReadOnly _minDouble As Double = Double.MinValue

    Protected Overrides Sub WndProc(ByRef m As Message)
        ' Message 16 is WM_CLOSE. The flag is set before the base handler runs, because that
        ' handler raises the closing events, and they must already see it.
        If m.Msg = WM_CLOSE Then
            _SkipValidation = True
        End If
        MyBase.WndProc(m)
    End Sub

    Shared Sub New() 'APMXTEN-66

        Try

            ' If the batch environment lookup throws, or returns an empty list so that index 0
            ' fails, CurrBatchEnvironment is left as Nothing, and later code must allow for that.
            CurrBatchEnvironment = GlobalServerCalls.GetBatchEnvironments(EntryPoint._MySocketProxy, New GlobalServerCalls.GetBatchEnvironmentParms(UserDiNo, UserYear, False))(0) 'APMXTEN-66

        Catch ex As Exception

            CurrBatchEnvironment = Nothing

        End Try


        _BudgetTypeFlagPO = "W"

        Try
            ' This takes the 51st character of the security string. A shorter or missing value
            ' throws, and the catch keeps "W".
            Dim flag As String = UserSecurityManager.USERSEC_APYPMT.Value.Substring(50, 1)
            ' Only a single W, R or A replaces the default. A blank character keeps "W".
            If Not String.IsNullOrEmpty(Trim(flag)) AndAlso "WRA".Contains(flag) Then _BudgetTypeFlagPO = flag
        Catch ex As Exception

        End Try

        ' V6.3.2 (Issue II)
        If isZeroDate(CurrSoftwareDate) Then CurrSoftwareDate = Today

    End Sub


    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        _FormInitialized = True


        Call SetupIcons()

        ' Effective with Gemini we no longer display the client path location of the connected databases on most forms.
        ' Instead we have a status strip on the bottom.
        Call SetUpStatusStrips()

        ' Add any initialization after the InitializeComponent() call.
        ClearDatesOnForm(Me)

        CurrFY = UserYear

        Call EnforceBatchEnvironment() 'APMXTEN-66
        Call Populate1099Flags() 'APMXTEN-67
    End Sub

    Public Sub New(formMode As DATA_FORM_MODE)
        ' This chains to the default constructor so InitializeComponent and the batch and 1099
        ' setup always run first.
        Me.New() ' This is to make sure all the initialization code for Me in above Default constructor is run

        Me.Mode = formMode
        Call Me.SetFormMode(formMode)
    End Sub

    Public Sub New(ByVal transactionLineIdx As Integer, _
                    ByVal formMode As DATA_FORM_MODE, _
                    ByVal PurchaseOrderRec As PurchaseOrderInfo, _
                    ByVal lineNum As Integer, _
                    ByVal POPayments As POManager.POPaymentRecords, _
                    ByRef POPayment As POManager.POPaymentRecord, _
                    ByVal vendorRec As GlobalServerCalls.VendorRecord, _
                    ByVal vendorAddlAddresses As SortedDictionary(Of String, GlobalServerCalls.VendorAddtlAddressRecord), _
                    ByVal accountRecord As GlobalServerCalls.AccountRecord, _
                    ByVal accountBalance As Double, _
                    ByVal resetAmountsInChangeMode As Boolean, _
                    ByVal defaultDiscount As Double, _
                    ByVal AllowChangePriorToLastLine As Boolean, _
                    ByVal budgetBalance As Double, _
                    ByVal isLastPaymentLine As Boolean, _
                    ByVal IsPaymentLinePriorToCFX As Boolean)


        ' SetFormMode runs inside this call, before CurrVendorRecord is assigned, so it cannot
        ' rely on the vendor record.
        Me.New(formMode)

        CurrVendorRecord = vendorRec

        ' The caller passes permission to change earlier lines, and this stores the inverse.
        Me.AllowLastItemChangeOnly = Not AllowChangePriorToLastLine

        Call PerformStartupChores(transactionLineIdx, formMode, PurchaseOrderRec, lineNum, POPayments, POPayment, vendorRec, vendorAddlAddresses, accountRecord, accountBalance, resetAmountsInChangeMode, defaultDiscount, budgetBalance, isLastPaymentLine, IsPaymentLinePriorToCFX)

    End Sub


    ' This piece of code will allow us to fire a DataFormClosed event when this bad Boy Closes

    'V6.1 Event: NotesWereViewed

    Private WithEvents _frmNotes As frmNotes

    Private _currBalance As Double = 0.0#  ' The balance of the account being paid from
    Private _currDefaultDiscountPct As Double = 0.0
    Private _currAccountLineNumber As Integer = 0
    Private _mode As DATA_FORM_MODE = DATA_FORM_MODE.ENUM_NO_MODE
    Private _hatchColor As Drawing.Color = Drawing.Color.White

    Private _alwaysDisablePaymentFields As Boolean = False

    ''' <summary>
    ''' Change and delete are allowed only when both the application and the PO node are writable.
    ''' </summary>
    Private _isChangeModeAllowed As Boolean = _ApplicationWritable And _NodeWritable
    Private _isDeleteAllowed As Boolean = _ApplicationWritable And _NodeWritable
    ' V6.2  APY - 91 - Fill Out Liq/Amt
    ' so that the focus can be set to the Fill Out Liq button after this
    ' process is complete.
    Private _fillOutLiq As Boolean = False
    Private _fillOutAmt As Boolean = False
    Private _resetAmountsInChangeMode As Boolean = False

    Private _SaveEnabled As Boolean = False
    Private _FormCaption As String = "Change PO Payment "
    ''' <summary>
    ''' The warning level is five below the maximum (899 - 5 = 894). The plus-one value and its
    ''' cardinal and ordinal wordings must be kept in step with MAX_PAYMENT_LINES by hand.
    ''' </summary>
    Private MAX_PAYMENT_LINES As Integer = 899
    Private MAX_PAYMENT_LINES_WARNING_LEVEL As Integer = 894
    Private MAX_PAYMENT_LINES_PLUS_ONE As Integer = 900
    Private MAX_PAYMENT_LINES_PLUS_ONE_CARDINAL As String = "Nine Hundred"
    Private MAX_PAYMENT_LINES_PLUS_ONE_ORDINAL As String = "Nine Hundredth"

End Class
