Imports App = TELTANORSystem.TELTANORNetBase.TELTANORApplicationEnvironment
Imports System.Runtime.InteropServices
Imports TELTANORSystem.CommonButtonRoutines
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.DataManagement
Imports TELTANORSystem.TELTANORNetBase.TELTANORStatusStripManager.CommandButtonName
Imports System.ComponentModel
Imports TELTANORSystem.TELTANORNetBase.TELTANORNetUtilities
Imports TELTANORSystem.ProviderError
Imports TELTANORSystem.TELTANORNetBase
Imports System.Threading.Thread

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmTCInfo
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents cmsMessagePanel_Copy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsMessagePanel_Clear As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UcBatchInfoLabel1 As ucBatchInfoLabel
    Friend WithEvents tslPseudoMode As System.Windows.Forms.ToolStripLabel
    Friend WithEvents colAcctLookup As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents colAcctNumber As TELTANORSystem.GUI.Controls.TELTANORAccountClassColumn
    Friend WithEvents colPayment As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDescription As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colUseTax As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents colUseTaxAmt As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col1099 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents colNetPayment As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colBdgBal As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colOverdrawnAmt As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colRemainBal As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colfundStatus As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents qtbFY As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel6 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorPanel1 As TELTANORSystem.GUI.Controls.TELTANORPanel
    Friend WithEvents tsbStopAccountLookup As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbAttachments As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsmAttachments As System.Windows.Forms.ToolStripMenuItem

    Private _SkipValidation As Boolean

    ''' <summary>
    ''' The open batches, fetched on first use by the batch selection and reused after.
    ''' </summary>
    Private _OpenBatches As GlobalServerCalls.BatchMetaData()

#Region "Private constants"
    ' Used to disable the "X"
    Private Const WM_CLOSE As Integer = &H10

    ' The following constants are used to detect
    ' if the user is shutting down the system.
    Private Const WM_QUERYENDSESSION As Integer = &H11
    ''' <summary>
    ''' WM_QUIT never reaches a window procedure. GetMessage returns zero when it takes this message
    ''' from the queue.
    ''' </summary>
    Private Const WM_QUIT As Integer = &H12
    ''' <summary>
    ''' WM_ENDSESSION follows WM_QUERYENDSESSION, and its wParam is nonzero only when the session is
    ''' really ending.
    ''' </summary>
    Private Const WM_ENDSESSION As Integer = &H16

    'Grid field index constants
    Private Const FLDI_ACCT_CLASS As Integer = 1
    ''' <summary>
    ''' These positions match the C_COL_ grid positions except at 5 and 6. Here 5 is the 1099 flag
    ''' and 6 is the discount flag, while the grid has use tax amount at 5 and 1099 at 6, so the two
    ''' sets can't stand in for each other.
    ''' </summary>
    Private Const FLDI_PAYMENT As Integer = 2
    Private Const FLDI_DESCRIPTION As Integer = 3
    Private Const FLDI_USETAXFLAG As Integer = 4
    Private Const FLDI_1099FLAG As Integer = 5
    Private Const FLDI_DISCOUNTFLAG As Integer = 6
    Private Const FLDI_NETPYMT As Integer = 7
    Private Const FLDI_BDGTBALANCE As Integer = 8

    'Grid field name constant
    Private Const FLDN_ACCT_CLASS As String = "Acct Class"
    Private Const FLDN_PAYMENT As String = "Payment"
    Private Const FLDN_DESCRIPTION As String = "Desc"
    Private Const FLDN_USETAXFLAG As String = "Use Tax Flag"
    Private Const FLDN_1099Flag As String = "1099 Flag"
    Private Const FLDN_DISCOUNTFLAG As String = "Discount Flag"
    Private Const FLDN_NETPYMT As String = "Net Payment"
    ''' <summary>
    ''' The leading space is part of the name. A lookup by this string matches " Budget Balance" but
    ''' not "Budget Balance".
    ''' </summary>
    Private Const FLDN_BDGTBALANCE As String = " Budget Balance"

    ' Extracting "*" sign from numpad key which is coming as 42.
    Private Const asteriskKeyCode As Integer = 42

    ''' <summary>
    ''' For an edit control, wParam is the code of the masking character, and 0 shows the text
    ''' plainly again.
    ''' </summary>
    Public Const EM_SETPASSWORDCHAR = &HCC
    Public Const WM_CREATE = &H1
    ''' <summary>
    ''' Passed to GetWindow, 5 returns the first child window in Z order, or 0 when there is none.
    ''' </summary>
    Public Const GW_CHILD = 5
    ''' <summary>
    ''' Positions within a search result row. They only hold while the result keeps its column
    ''' order: PV number 0, batch 4, date paid 7, hold flag 11.
    ''' </summary>
    Private Const RESULTSCOL_DATEPAID As Integer = 7
    Private Const RESULTSCOL_ONHOLDFLAG As Integer = 11
    Private Const RESULTSCOL_PVNO As Integer = 0
    Private Const RESULTSCOL_BATCHNO As Integer = 4
    ''' <summary>
    ''' Grid column positions, 0 through 11 with no gaps. A column inserted into qgTC shifts every
    ''' later index here.
    ''' </summary>
    Private Const C_COL_ACCTLOOKUP As Integer = 0
    Private Const C_COL_ACCTNUMBER As Integer = 1
    Private Const C_COL_PAYMENT As Integer = 2
    Private Const C_COL_DESCRIPTION As Integer = 3
    Private Const C_COL_USETAX As Integer = 4
    Private Const C_COL_USETAXAMT As Integer = 5
    Private Const C_COL_1099 As Integer = 6
    Private Const C_COL_NETPAYMENT As Integer = 7
    Private Const C_COL_BDGBAL As Integer = 8
    Private Const C_COL_OVERDRAWNAMT As Integer = 9
    Private Const C_COL_REMAINBAL As Integer = 10
    Private Const C_COL_FUNDSTATUS As Integer = 11
    ''' <summary>
    ''' The same grid positions by sequence: 0 lookup, 1 account, 2 payment, 4 use tax flag, 5 use
    ''' tax amount, 6 1099 flag.
    ''' </summary>
    Private Const COL_Seq_0 As Integer = C_COL_ACCTLOOKUP
    Private Const COL_Seq_1 As Integer = C_COL_ACCTNUMBER
    Private Const COL_Seq_2 As Integer = C_COL_PAYMENT
    Private Const COL_Seq_4 As Integer = C_COL_USETAX
    Private Const COL_Seq_5 As Integer = C_COL_USETAXAMT
    Private Const COL_Seq_6 As Integer = C_COL_1099
    ''' <summary>
    ''' .NET custom format: one decimal digit is always shown, and a second only when it is not
    ''' zero. 12 gives "12.0", 3.5 gives "3.5", 3.456 rounds to "3.46", and 1234.5 gives "1234.5"
    ''' with no group separator.
    ''' </summary>
    Private Const STR_00 As String = "0.0#"


#End Region

#Region "Declares"

#Region "MessageForm Management"
    Private _MessageFormResponded As Boolean
    Private _MessageFormCancelled As Boolean
    Private _MessageFormOkayed As Boolean

#End Region

    Private _SSManager As TELTANORSystem.TELTANORNetBase.TELTANORStatusStripManager

    Private _VendorLookup As Object
    Private _GLLookUp As Object

    Private _booCheckVendorNumber As Boolean

    Private _UseTax1 As Decimal
    Private _UseTax2 As Decimal

    Private booValidAcctClass As Boolean
    Private strSaveOption As String
    Private booDuplicateInvoice As Boolean

    Private strFundStatus As String
    Private strFundErrorMsg As String
    Private booFirstMsg As Boolean
    Private booCancel As Boolean
    Private origVendor As String
    Private origInvoice As String
    Private SaveSucceeded As Boolean
    Private lngTotalRow As Long
    Private lngCurrentRow As Long

    Private strDeletePV As String

    'Comments box on Freeze/Hold
    Private _SavedMsg As String

    'used to set the range check

    Private lngOrigBatchIdx As Long

    'setting the current FY
    Private _currFY As String

    ''' <summary>
    ''' Shared, so every open frmTCInfo sees this one value. Setting it in one instance changes it
    ''' for all the others.
    ''' </summary>
    Private Shared _currBatchEnvironment As GlobalServerCalls.BatchEnvironment

    Private windowHandle As Integer

#Region "Declarations-- Variables to handle the form."
    'To set form load and is closing mode 
    Private _FormIsClosing As Boolean

    'To set form's caption

    'To set the form mode

    'To decide whether we want to show the message to the user

#End Region

#Region "Declarations for making the form dirty."
    'Object to store the original data
    ' It is declared as private so that no one can 
    ' change the data
    Private _originalTCData As TravelClaimsInfo

    'To see whether the grid row count is changed 
    Private _ignoreRowCountChange As Boolean

    ' To see whether the form is dirty 

#End Region

    Private _CurrentGridRow As Integer

    Private _CanAddChangeDelete As Boolean

    Private _CanDoXOption As Boolean

    Private _isGridMouseDown As Boolean

    Private _numpadPlusDown As Boolean

    Private _TabDirectionBackward As Boolean

    Private _GridFocused As Boolean

    'To keep the message
    Private _KeepDisplayedMsg As Boolean

    'To save the datatable based on the mode - Add/Change/Delete/First/Previous/Read/Next/Last
    Private STR_CHANGE As String
    Private STR_DELETE As String

    'To pass the selected TC 
#End Region

    Private attachmentinfo As AttachmentsManager.AttachmentAccess

    Public strBatchNumber As String

#Region "Accounts Validations Support"
#End Region


#Region "Pseudoaccount Support"
    Private _LookupPseudo As String

    ' Following code added for pseudoaccount support toggling
    Private _PseudoToggling As Boolean
#End Region

    ''' <summary>
    ''' SendMessage does not return until the target window has handled the message, so a blocked
    ''' target thread blocks the caller too.
    ''' </summary>
    Public Declare Ansi Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hwnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
    Private Declare Ansi Function GetWindow Lib "user32" Alias "GetWindow" (ByVal hwnd As Integer, ByVal wCmd As Integer) As Integer

End Class
