' Declares the design-time fields of a Windows Form that implements IDataForm and edits payment
' lines in a grid: header date, total and fiscal-year boxes, toolbar and menu items, status-strip
' labels, and typed grid columns. The form tracks each grid column twice, by name in the COLN_
' constants and by position in the COLI_ variables. The FLDI_ and FLDN_ constants pair a field
' position with a display name. Flags such as _LoadingValues, _SettingQGPVDataSource, _FormLoaded
' and _FormIsClosing share the form's state across its event handlers, and the IDataForm events
' report that state to callers.
Imports TELTANORSystem
Imports TELTANORSystem.GUI.Controls.TELTANORGridNET
Imports qssnetbase
Imports CybeLia.AccountsBulkValidation
Imports System.ComponentModel
Imports System.Threading

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmRevCash
    Inherits System.Windows.Forms.Form
    Implements IDataForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each control is declared WithEvents so methods can attach to its events with a Handles
    ''' clause. Assigning a new instance to one of these fields moves those handlers to the new
    ''' instance.
    ''' </summary>
    Friend WithEvents qlPaymentDue As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qdpPaymentDue As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuAutoSizeColumns As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAutoSizeRows As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAutoSizeColumn As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAutoSizeSelectedRow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents qtbPaymentTotal As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents qlPaymentTotal As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents tsslTaxIDTitle As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tsslTaxID As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tsslDatePaidTitle As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tsslDatePaid As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tsslHoldFlag As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tsslWarrantNoTitle As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tsslWarrantNo As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ContextMenuStrip_MessagePanel As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmsMessagePanel_Copy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsMessagePanel_Clear As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbLoadTestAccounts As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuOptions_AddFromRC As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbAddFromRC As System.Windows.Forms.ToolStripButton
    Friend WithEvents UcBatchInfoLabel1 As ucBatchInfoLabel
    Friend WithEvents tslPseudoMode As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tsbExit As System.Windows.Forms.ToolStripButton
    Friend WithEvents qtbFY As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel7 As TELTANORSystem.GUI.Controls.TELTANORLabel
    ''' <summary>
    ''' These typed grid columns define which cell editor each column uses: button cells for the two
    ''' lookups, a date picker for the transaction date, a combo box for the 1099 value and a check
    ''' box for the discount.
    ''' </summary>
    Friend WithEvents colAcctLookup As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents colAcctNumber As TELTANORSystem.GUI.Controls.TELTANORAccountClassColumn
    Friend WithEvents colVendorLookup As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents colVendorNumber As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colVendorName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPayment As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCheckNo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colTransDate As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2Column
    Friend WithEvents col1099 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents colDiscount As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colNetPayment As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colBdgBal As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colOverdrawnAmt As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colRemainBal As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colFundStatus As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colFY As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TeltanorPanel1 As TELTANORSystem.GUI.Controls.TELTANORPanel
    Friend WithEvents mnuOptions_GridImport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbGridImport As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbAttachments As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsmAttachments As System.Windows.Forms.ToolStripMenuItem


#Region "Private Constants"
    ''' <summary>
    ''' This is a plain Integer field, not a Const, despite its region. It holds 0 until code
    ''' assigns it.
    ''' </summary>
    Private RC_LINES_LIMIT As Integer
#End Region

#Region "Private Structures"

#End Region

#Region "MessageForm Responses"

    ''' <summary>
    ''' Declared WithEvents so the bulk account-validation object's events can be handled with
    ''' Handles clauses. Replacing the instance moves those handlers to the new one.
    ''' </summary>
    Friend WithEvents _AccountsBulkValidation As AccountsBulkValidation

    ''' <summary>
    ''' Together with the two flags below, this records how a message form was answered. All three
    ''' start as False.
    ''' </summary>
    Private _MessageFormResponded As Boolean
    Private _MessageFormCancelled As Boolean
    Private _MessageFormOkayed As Boolean

    Private _SkipValidation As Boolean

#End Region

#Region "Message Handling"
    ''' <summary>
    ''' These are standard Win32 window-message numbers, written in decimal with the hex form beside
    ''' each one.
    ''' </summary>
    Private Const WM_CLOSE As Integer = 16 ' = &H10
    Private Const WM_QUERYENDSESSION As Integer = 17 ' = &H11
    Private Const WM_QUIT As Integer = 18 ' = &H12
    Private Const WM_ENDSESSION As Integer = 22 ' = &H16
#End Region

#Region "DataFormInterface"
    ''' <summary>
    ''' These declarations satisfy IDataForm. In VB, RaiseEvent on an event that has no subscribers
    ''' does nothing, so raising any of these before a caller attaches is harmless.
    ''' </summary>
    Public Event DataFormClosed As IDataForm.DataFormClosedEventHandler Implements IDataForm.DataFormClosed
    Public Event DataFormClosing As IDataForm.DataFormClosingEventHandler Implements IDataForm.DataFormClosing
    Public Event DataFormShown As IDataForm.DataFormShownEventHandler Implements IDataForm.DataFormShown
    Public Event DataObjectChanged As IDataForm.DataObjectChangedEventHandler Implements IDataForm.DataObjectChanged

#End Region

#Region "Form Variable Declarations"
    Private _numpadPlusDown As Boolean

    Private _TabDirectionBackward As Boolean

    Private _currFY As String

    Private _ExitAfterSave As Boolean

    ''' <summary>
    ''' A class-level Dim is Private, the same as the Private fields around it.
    ''' </summary>
    Dim _SavedMsg As String

#End Region

#Region "Form Constants"
    'Grid Constants

    Const STR_00 As String = "0.0#"
    'Grid Column Name Constants
    ''' <summary>
    ''' Each name must match the Name of its grid column. Renaming a column without updating its
    ''' string here breaks lookups by name.
    ''' </summary>
    Const COLN_ACCTLOOKUP As String = "colAcctLookup"
    Const COLN_VENDORLOOKUP As String = "colVendorLookup"
    Const COLN_DISCOUNT As String = "colDiscount"
    Const COLN_NETPAYMENT As String = "colNetPayment"
    Const COLN_BDGBAL As String = "colBdgBal"
    Const COLN_OVERDRAWNAMT As String = "colOverdrawnAmt"
    Const COLN_REMAINBAL As String = "colRemainBal"
    Const COLN_FUNDSTATUS As String = "colFundStatus"
    Const COLN_USETAX As String = "colUseTax"

    'Grid Column Index Constants
    Dim COLI_FY As Integer
    ''' <summary>
    ''' Unlike the COLN_ names, these indexes are variables that start at 0. Until they are
    ''' assigned, every one of them refers to the first column.
    ''' </summary>
    Dim COLI_ACCTLOOKUP As Integer
    Dim COLI_ACCTNUMBER As Integer
    Dim COLI_VENDORLOOKUP As Integer
    Dim COLI_VENDORNUMBER As Integer
    Dim COLI_VENDORNAME As Integer
    Dim COLI_PAYMENT As Integer
    Dim COLI_CHECKNO As Integer
    Dim COLI_TRANSDATE As Integer
    Dim COLI_1099 As Integer
    Dim COLI_DISCOUNT As Integer
    Dim COLI_NETPAYMENT As Integer
    Dim COLI_BDGBAL As Integer
    Dim COLI_OVERDRAWNAMT As Integer
    Dim COLI_REMAINBAL As Integer
    Dim COLI_FUNDSTATUS As Integer
    Dim COLI_USETAX As Integer

    ''' <summary>
    ''' Each FLDI_ position pairs with the FLDN_ name below it; for example, FLDI_PAYMENT = 2 goes
    ''' with "Payment". Positions 4 and anything above 8 have no constant here.
    ''' </summary>
    Const FLDI_ACCT_CLASS As Integer = 1
    Const FLDI_PAYMENT As Integer = 2
    Const FLDI_DESCRIPTION As Integer = 3
    Const FLDI_1099FLAG As Integer = 5
    Const FLDI_DISCOUNTFLAG As Integer = 6
    Const FLDI_NETPYMT As Integer = 7
    Const FLDI_BDGTBALANCE As Integer = 8
    Const FLDN_ACCT_CLASS As String = "Acct Class"
    Const FLDN_PAYMENT As String = "Payment"
    Const FLDN_DESCRIPTION As String = "Desc"
    Const FLDN_1099Flag As String = "1099 Flag"
    Const FLDN_DISCOUNTFLAG As String = "Discount Flag"
    Const FLDN_NETPYMT As String = "Net Payment"
    ''' <summary>
    ''' The text begins with a space. Any exact comparison or lookup against this name must include
    ''' that space.
    ''' </summary>
    Const FLDN_BDGTBALANCE As String = " Budget Balance"

    ''' <summary>
    ''' 42 is the character code of '*'. The next three are Win32 values: the edit-control message
    ''' that sets the password character, the message sent when a window is created, and the
    ''' GetWindow flag that returns the first child window.
    ''' </summary>
    Private Const asteriskKeyCode As Integer = 42
    Private Const EM_SETPASSWORDCHAR As Integer = 204
    Private Const WM_CREATE As Integer = 1
    Private Const GW_CHILD As Integer = 5

#End Region

#Region "Form Level Variables"

    'Form-level variable declarations


    ' DESIGN ATTRIBUTES AND STATES 
    Private MyRCData As RCPYMTInfo
    ''' <summary>
    ''' The header record and the detail array belong to the RCPYMTInfo type. The array is Nothing
    ''' until it is created or ReDim'd, so code that reads it must allow for that.
    ''' </summary>
    Private MyRCHeader As RCPYMTInfo.RevCashHeaderRecord
    Private MyRCDetails() As RCPYMTInfo.RevCashDetailRecord


    Dim _SSManager As TELTANORSystem.TELTANORNetBase.TELTANORStatusStripManager

    Dim _IsOverrideMode As Boolean


    Dim _FirstMsg As Boolean                        'Had first message flag
    ''' <summary>
    ''' Stays Nothing until a message is assigned. String concatenation in VB treats Nothing as an
    ''' empty string.
    ''' </summary>
    Dim _FundErrorMsg As String

    Dim _InititalBatchNo As String


    Dim _LoadingValues As Boolean                       'Flag set to indicate records are at the starting point

    Dim _SettingQGPVDataSource As Boolean               'Flag set to indicate the Rev cash grid datasource is being setup

    ''' <summary>
    ''' These three fields hold values of types declared in GlobalServerCalls and keep their default
    ''' values until they are assigned.
    ''' </summary>
    Dim _currVendorHoldMessageInfo As GlobalServerCalls.VendorHoldMessageInfo
    Dim _currBatchEnvironment As GlobalServerCalls.BatchEnvironment
    Dim _currBatch As GlobalServerCalls.BatchRecord

    'Grid variables
    ''' <summary>
    ''' VB Collection indexes start at 1, unlike grid row indexes, which start at 0. The field is
    ''' Nothing until a New Collection is assigned.
    ''' </summary>
    Dim RowVendorNumber As Microsoft.VisualBasic.Collection            'Collection of current row's vendor number.


    ''' <summary>
    ''' These row and column positions default to 0, which is also a valid index. A value of 0
    ''' therefore cannot tell "not set" apart from the first row or column.
    ''' </summary>
    Dim eRowIndex As Integer
    Dim eColumnIndex As Integer
    Dim _CurrentGridRow As Integer


    ''' <summary>
    ''' Holds a ReturnVendorEventHandler delegate. It is Nothing until assigned, and invoking it
    ''' while it is Nothing would throw.
    ''' </summary>
    Private RETVEN As TELTANORSystem.TELTANORNetBase.VendorLookupWrapper.ReturnVendorEventHandler

    Private _FormIsClosing As Boolean

    Dim _FormLoaded As Boolean                      'Flag indicating that the form completed the form load event
    Private attachmentinfo As AttachmentsManager.AttachmentAccess

    ''' <summary>
    ''' Remains Nothing until set. Comparing it with = "" in VB is True while it is Nothing.
    ''' </summary>
    Private _LookupPseudo As String

    ''' <summary>
    ''' A DateTime field defaults to DateTime.MinValue. Comparisons against the previous invoice
    ''' date see that value until one is stored.
    ''' </summary>
    Private _PreviousInvoiceDate As DateTime

    ''' <summary>
    ''' Like RowVendorNumber, this collection is Nothing until New Collection is assigned. Its keys
    ''' and indexes follow VB Collection rules, where indexes start at 1.
    ''' </summary>
    Dim colErrors As Microsoft.VisualBasic.Collection

#End Region

End Class
