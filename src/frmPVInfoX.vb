Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports CybeLia.APPayments
Imports CybeLia.APPayments.vendorManager
Imports CybeLia.VCSelector
Imports QSSNETCommonObjects.QCOGlobals
Imports QSSNETCommonObjects.QCOGlobals.AccountFilter
Imports QSSNETCommonObjects.QCOGlobals.Lookups
Imports TELTANORSystem
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORNetBase.Stopwatch
Imports TELTANORSystem.TELTANORNetBase.UserMessaging
Imports TELTANORSystem.TELTANORNetBase.Utilities.DebugDisposable
Imports TELTANORSystem.TELTANORNetBase.Utilities.Extensions
Imports TELTANORSystem.TELTANORNetBase.Utilities.FileManagement
Imports TELTANORSystem.TELTANORNetBase.Utilities.GridUtilities
Imports TELTANORSystem.TELTANORNetBase.Utilities.TextBoxUtilities
Imports TELTANORSystem.TELTANORNetBase.Utilities.Threads
Imports TELTANORSystem.SystemEnumerations
Imports CybeLia.FormManager
Imports TELTANORSystem.TELTANORNetBase.FormManagementBase
Imports CybeLia.APPayments.AccountManager
Imports CybeLia.ACLManager
Imports TELTANORSystem.TELTANORNetBase.UserAccessManager

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmPVInfoX
    Inherits System.Windows.Forms.Form
    Implements IDataForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents tsmInstaprint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents tsslTaxIDTitle As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tsslWarrantNoTitle As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tsslDatePaidTitle As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tsslTaxID As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tsslWarrantNo As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tsslDatePaid As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tsslHoldFlag As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbAddRow As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmsMessagePanel As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmsMessagePanel_Copy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsMessagePanel_Clear As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtTotalUseTax As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents mnuSelectRow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOpenNextRow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDeleteSelectedRow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbLoadTestAccounts As System.Windows.Forms.ToolStripButton
    Friend WithEvents UcBatchInfoLabel1 As ucBatchInfoLabel
    Friend WithEvents tsbImport As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmImport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents tsmExport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbExport As System.Windows.Forms.ToolStripButton
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents tslPseudoMode As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tsbOpenExportFolder As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsmOpenExportFolder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents qtbFY As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel5 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents tsbStopAccountLookup As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbAttachments As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsmAttachments As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' The Name of each grid column object must match its COLN_ string below, because columns are
    ''' looked up by that text and not by this field.
    ''' </summary>
    Friend WithEvents colAcctLookup As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents colAcctNumber As TELTANORSystem.GUI.Controls.TELTANORAccountClassColumn
    Friend WithEvents colPayment As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDescription As TELTANORSystem.GUI.Controls.TELTANORTextBoxColumn
    Friend WithEvents colDescription2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colUseTaxFlag As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents colUseTax As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col1099Flag As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents colDiscountFlag As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colNetPayment As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colBdgBal As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSeqNo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colWarrantNo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colRowNumber As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPaymentOld As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colAccountOld As TELTANORSystem.GUI.Controls.TELTANORAccountClassColumn
    Friend WithEvents lblAudit As TELTANORSystem.GUI.Controls.TELTANORLabel

    Private _SkipValidation As Boolean

    ''' <summary>
    ''' Re-entry guard of GoToRecord, and the running number of ConsoleWriteLine's lines.
    ''' </summary>
    Private _InGoToRecord As Boolean
    Private _ConsoleLineNumber As Integer

    'This window message shows up in the queue while the application
    'is minimized and a user is trying to shut down windows.
    'This is the message that is needed to overcome this problem
    Private Const WM_CLOSE As Integer = &H10
    ''' <summary>
    ''' These are the standard Win32 message IDs (WM_QUERYENDSESSION is 17 decimal), so the values
    ''' must stay equal to the Windows definitions to match incoming messages.
    ''' </summary>
    Private Const WM_QUERYENDSESSION As Integer = &H11
    Private Const WM_QUIT As Integer = &H12
    Private Const WM_ENDSESSION As Integer = &H16

    ''' <summary>
    ''' These three flags all start False, so a reply from the message form must set them before
    ''' they can tell a response, a cancel or an OK apart.
    ''' </summary>
    Private _MessageFormResponded As Boolean
    Private _MessageFormCancelled As Boolean
    Private _MessageFormOkayed As Boolean

    Private _ValidationTagChanged As Boolean

    Private attchinfo As AttachmentsManager.AttachmentAccess

    'Constant strings for the grid column names
    Private Const COLN_AcctLookup As String = "colAcctLookup"
    ''' <summary>
    ''' These strings have to stay equal to the designer column names. A column renamed in the
    ''' designer without updating its string here is no longer found by name.
    ''' </summary>
    Private Const COLN_AcctNumber As String = "colAcctNumber"
    Private Const COLN_Payment As String = "colPayment"
    Private Const COLN_Description As String = "colDescription"
    Private Const COLN_Description2 As String = "colDescription2"
    Private Const COLN_UseTaxFlag As String = "colUseTaxFlag"
    Private Const COLN_UseTax As String = "colUseTax"
    Private Const COLN_1099Flag As String = "col1099Flag"
    Private Const COLN_DiscountFlag As String = "colDiscountFlag"
    Private Const COLN_NetPayment As String = "colNetPayment"
    Private Const COLN_BdgBal As String = "colBdgBal"
    Private Const COLN_SeqNo As String = "colSeqNo"
    Private Const COLN_WarrantNo As String = "colWarrantNo"
    Private Const COLN_RowNumber As String = "colRowNumber"
    Private Const COLN_AccountOld As String = "colAccountOld"
    Private Const COLN_PaymentOld As String = "colPaymentOld"

    'Integers for the Grid column index
    Private COLI_ACCTLOOKUP As Integer
    ''' <summary>
    ''' These indices are not constants and all start at 0, which is also a real column index.
    ''' Reading one before it is assigned points at the first column rather than failing.
    ''' </summary>
    Private COLI_ACCTNUMBER As Integer
    Private COLI_PAYMENT As Integer
    Private COLI_DESCRIPTION As Integer
    Private COLI_DESCRIPTION2 As Integer
    Private COLI_USETAXFLAG As Integer
    Private COLI_USETAX As Integer
    Private COLI_1099FLAG As Integer
    Private COLI_DISCOUNTFLAG As Integer
    Private COLI_NETPAYMENT As Integer
    Private COLI_BDGBAL As Integer
    Private COLI_SEQNO As Integer
    Private COLI_WARRANTNO As Integer
    Private COLI_ROWNUMBER As Integer
    Private COLI_ACCOUNTOLD As Integer
    Private COLI_PAYMENTOLD As Integer

    'Events fired to the AP Payments main form to manage showing and closing of forms
    Public Event DataFormClosed As IDataForm.DataFormClosedEventHandler Implements IDataForm.DataFormClosed
    ''' <summary>
    ''' These events implement IDataForm, so their signatures must keep following the handler types
    ''' that interface declares.
    ''' </summary>
    Public Event DataFormClosing As IDataForm.DataFormClosingEventHandler Implements IDataForm.DataFormClosing
    Public Event DataFormShown As IDataForm.DataFormShownEventHandler Implements IDataForm.DataFormShown
    Public Event DataObjectChanged As IDataForm.DataObjectChangedEventHandler Implements IDataForm.DataObjectChanged

    'Constant strings for the toolstrip tooltip text
    ' (the tooltips are changed depending upon whether the form is in Pseudo mode, etc.)
    Private Const STR_CHANGE As String = "Change PV [Ctrl+F9]"
    ''' <summary>
    ''' The bracketed key text is display only. Nothing in this string binds a key, so it must be
    ''' kept in step with the real shortcuts by hand.
    ''' </summary>
    Private Const STR_ADD As String = "Add PV [Ctrl+F6]"
    Private Const STR_DELETE As String = "Delete PV [Ctrl+F8]"

    ''' <summary>
    ''' This format shows one to two decimal places: 3 gives "3.0", 12.5 gives "12.5" and 1.234
    ''' gives "1.23".
    ''' </summary>
    Private Const STR_00 As String = "0.0#"

    'Boolean to show if the window is in override mode
    '(not pseudo mode nor official mode)

    'Keeps the currently loaded batch environment coming from the main form
    Private Shared _currBatchEnvironment As GlobalServerCalls.BatchEnvironment

    'Boolean values controlling if the form is in a read only mode

    'Determines the Budget Type flag of the security module

    Private Const STR_Amount As String = "Amount"

    Private Const STR_Payment As String = "Payment"
    Private Const STR_Status As String = "Status"
    ''' <summary>
    ''' This value ends with a space, so any exact comparison or lookup against this header text has
    ''' to include that space.
    ''' </summary>
    Private Const STR_Description As String = "Inv Number "
    Private Const STR_Description2 As String = "Description"
    Private Const STR_UseTaxFlag As String = "Use Tax Flag"
    Private Const STR_UseTax As String = "Use Tax"
    Private Const STR_1099Flag As String = "1099 Flag"
    Private Const STR_DiscountFlag As String = "Discount Flag"
    Private Const STR_NetPayment As String = "Net Payment"
    Private Const STR_BudgetBalance As String = "Budget Balance"

    'Closing caller determines whether the close call has been caused by the closing of the parent
    ' (when this is filled with the form).  This allows the isFormClosing to be called once
    Private _closeCaller As Object

    ''' <summary>
    ''' The current and original records are separate fields. Whether they share one object depends
    ''' on how they are assigned, and that is not settled here.
    ''' </summary>
    Private _currPVRecord As PVManager.PVRecord
    Private _currBatch As GlobalServerCalls.BatchRecord
    Private _originalPVRecord As PVManager.PVRecord
    Private _origVendorNumber As String
    Private _origVendorAddress As String
    Private _origInvoice As String

    Private _SSManager As TELTANORStatusStripManager

    Private _mode As DATA_FORM_MODE
    Private _isDirty As Boolean

    'Fix for roguey combobox updating that's kinda sorta tough to figure out where it's coming from.
    Private _ignoreVendorAddressNoComboChange As Boolean
    Private _ignoreVendorNumberChanged As Boolean

    Private _displayingData As Boolean
    Private _currFY As String

    'Remembers the calling form to refresh the datagrid in the calling form.
    Private _callingForm As System.Windows.Forms.Form

    'Flag to determine whether user is attempting to close form
    Private _formClosing As Boolean

    ''' <summary>
    ''' This starts at 0, which is also the first grid row, so an unset value looks the same as row
    ''' zero.
    ''' </summary>
    Private _CurrentGridRow As Integer

    Private _loadFormDone As Boolean

    Private _numpadPlusDown As Boolean
    Private _TabDirectionBackward As Boolean
    Private _FormLoaded As Boolean

    Private _ControlToFocus As Control
    ''' <summary>
    ''' The default Point is (0,0), which cannot be told apart from a real top-left cell, so any use
    ''' needs its own check that a cell was actually recorded.
    ''' </summary>
    Private _GridCellToFocus As Point

    Private _ValidationFailedMsg As String

    ''' <summary>
    ''' This text is a display marker in place of a real value. Code that reads the field back must
    ''' not treat it as data.
    ''' </summary>
    Private Const STR_NotOnFile As String = "**Not on File**"

    ''' <summary>
    ''' A Visual Basic Collection is 1-based, so the first error is at index 1. Index 0 raises an
    ''' error instead of returning an item.
    ''' </summary>
    Private colErrors As Collection

    Private _LookupPseudo As String

    Private _AddingRow As Boolean

End Class
