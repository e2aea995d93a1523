' Windows Forms dialog class, declared partial, holding the form's component teardown, grid column
' and toolbar item fields, numeric constants, and per-instance working state. Dispose releases the
' designer component container before the base form cleans up. Win32 message numbers and a user32
' GetWindow import let the class work with native windows, and the constant tables name entry
' fields and grid column positions by number.
Imports TELTANORSystem
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.Controls
Imports TELTANORSystem.Shared
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.Security
Imports TELTANORSystem.GUI.Model
Imports TELTANORSystem.DAL

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCMInfo
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is released only when disposing is True, meaning Dispose was called from
        ' code; on the finalizer path, managed objects may already be gone and are left alone. If
        ' the container was never created, it is skipped.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs whether or not the container existed, so the form's own window and
        ' handles are always released.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets other parts of this partial class attach handlers to these items with
    ''' Handles clauses.
    ''' </summary>
    Friend WithEvents cmsMessagePanel_Clear As ToolStripMenuItem
    Friend WithEvents UcBatchInfoLabel1 As ucBatchInfoLabel
    Friend WithEvents tslPseudoMode As ToolStripLabel
    Friend WithEvents qtbFY As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel6 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents colAcctLookup As DataGridViewButtonColumn
    Friend WithEvents colAcctNumber As TELTANORSystem.GUI.Controls.TELTANORAccountClassColumn
    Friend WithEvents colPayment As DataGridViewTextBoxColumn
    Friend WithEvents colDescription As DataGridViewTextBoxColumn
    Friend WithEvents colUseTax As DataGridViewComboBoxColumn
    Friend WithEvents colUseTaxAmt As DataGridViewTextBoxColumn
    Friend WithEvents col1099 As DataGridViewComboBoxColumn
    Friend WithEvents colNetPayment As DataGridViewTextBoxColumn
    Friend WithEvents colOverdrawnAmt As DataGridViewTextBoxColumn
    Friend WithEvents colRemainBal As DataGridViewTextBoxColumn
    Friend WithEvents colFundStatus As DataGridViewTextBoxColumn
    Friend WithEvents tsbStopAccountLookup As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbAttachments As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsmAttachments As System.Windows.Forms.ToolStripMenuItem

    Private _SkipValidation As Boolean

#Region " Constants & Windows Message Commands & attributes & properties "

    'System Control Messages
    Private Const WM_CLOSE As Integer = &H10 'Meaning the X was pressed; Shutdown has already begun.
    Private Const WM_QUERYENDSESSION As Integer = &H11 'So we can cancel a shutdown.
    Private Const WM_QUIT As Integer = &H12 'Meaning we can't cancel the close, but can prepare for it.
    Private Const WM_ENDSESSION As Integer = &H16 'We'll know if we can close or not. 

    ''' <summary>
    ''' Each FLDI_ index from 1 to 8 has an FLDN_ display name constant below with the same suffix.
    ''' </summary>
    Private Const FLDI_ACCT_CLASS As Integer = 1
    Private Const FLDI_PAYMENT As Integer = 2
    Private Const FLDI_DESCRIPTION As Integer = 3
    Private Const FLDI_USETAXFLAG As Integer = 4
    Private Const FLDI_1099FLAG As Integer = 5
    Private Const FLDI_DISCOUNTFLAG As Integer = 6
    Private Const FLDI_NETPYMT As Integer = 7
    Private Const FLDI_BDGTBALANCE As Integer = 8

    Private Const FLDN_ACCT_CLASS As String = "Acct Class"
    Private Const FLDN_PAYMENT As String = "Payment"
    Private Const FLDN_DESCRIPTION As String = "Desc"
    Private Const FLDN_USETAXFLAG As String = "Use Tax Flag"
    Private Const FLDN_1099Flag As String = "1099 Flag"
    Private Const FLDN_DISCOUNTFLAG As String = "Discount Flag"
    Private Const FLDN_NETPYMT As String = "Net Payment"
    Private Const FLDN_BDGTBALANCE As String = " Budget Balance"

    ''' <summary>
    ''' Counting the column fields above in declaration order from colAcctLookup at 0, these values
    ''' land on colAcctNumber (1), colPayment (2), colOverdrawnAmt (8) and colRemainBal (9), with
    ''' colFundStatus at 10.
    ''' </summary>
    Private Const COLI_ACCTNUMBER As Integer = 1
    Private Const COLI_PAYMENT As Integer = 2
    Private Const COLI_OVERDRAWNAMT As Integer = 8
    Private Const COLI_REMAINBAL As Integer = 9

    ''' <summary>
    ''' Asc returns the character code of the asterisk, 42, so it can be compared with key codes.
    ''' </summary>
    Private Const asteriskKeyCode As Integer = Asc("*")
    ''' <summary>
    ''' These are the standard Win32 values: EM_SETPASSWORDCHAR sets an edit control's masking
    ''' character, WM_CREATE is sent when a window is created, and GW_CHILD asks GetWindow for the
    ''' first child window.
    ''' </summary>
    Public Const EM_SETPASSWORDCHAR As Integer = 204
    Public Const WM_CREATE As Integer = &H1
    Public Const GW_CHILD As Integer = 5
#End Region

#Region " Form Processing Variables and Attributes "
    ''' <summary>
    ''' The format string gives at least one decimal and at most two, so 5 shows as "5.0" and 5.256
    ''' rounds to "5.26".
    ''' </summary>
    Private Const STR_00 As String = "0.0#"
    Private _mode As ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE
    Private _SSManager As TELTANORStatusStripManager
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
    Private _IsOverrideMode As Boolean
    Private lngTotalRow As Long
    Private lngCurrentRow As Long
    Private strDeletePV As String
    Private lngOrigBatchIdx As Long
    Private _SaveVendorNumber As String
    Private _SaveVendorAddr As String
    Private windowHandle As Integer
    Private _loadFormDone As Boolean
    Private _FormIsClosing As Boolean
    Private _ignoreRowCountChange As Boolean
    Private _KeepMsg As Boolean
    ''' <summary>
    ''' A VB Collection is 1-based, so its first item is at index 1, not 0.
    ''' </summary>
    Private _Addresses As Collection
    Private _currVendorRecord As GlobalServerCalls.VendorRecord
    ''' <summary>
    ''' SortedDictionary keeps the additional addresses ordered by their string key, and each key
    ''' can appear only once.
    ''' </summary>
    Private _currVendorAddtlAddresses As SortedDictionary(Of String, GlobalServerCalls.VendorAddtlAddressRecord)
    Private _originalCMData As CreditMemosInfo
    Private _MyVendor As VendorInfo 'This represents the vendor record that holds the collection of addtl Addrs.
    Private _isDirty As Boolean  'determines when the form settings are changed
    Private _SelectedVendorAddressIndex As Integer
    Private _CurrentGridRow As Integer

    ''' <summary>
    ''' Shared, so one batch environment value is seen by every open instance of this form, not one
    ''' per window.
    ''' </summary>
    Private Shared _currBatchEnvironment As GlobalServerCalls.BatchEnvironment
    Private _currFY As String
    Private _SaveEnabled As Boolean

    Private _numpadPlusDown As Boolean
    Private _TabDirectionBackward As Boolean
    Private _FormLoaded As Boolean
    Private _FormCaption As String
    Private _LastAddedTnxNumber As String

    Private STR_CHANGE As String
    Private STR_DELETE As String

    ''' <summary>
    ''' These fields are Public, so code outside the form can read and set them directly.
    ''' </summary>
    Public _ReadyToProcessData As Boolean
    Public strBatchNumber As String
    Public _AutonumberOn As Boolean

    Private _LookupPseudo As String
    ''' <summary>
    ''' Not a constant, so it starts at 0 until code assigns it.
    ''' </summary>
    Private COLACCTLOOKUPINDEX As Integer

    Private _MessageFormResponded As Boolean
    Private _MessageFormCancelled As Boolean
    Private _MessageFormOkayed As Boolean
    Private colErrors As Collection
#End Region

    ''' <summary>
    ''' Declared with Integer handles; passing GW_CHILD returns the first child of hwnd, or 0 when
    ''' there is none.
    ''' </summary>
    Private Declare Ansi Function GetWindow Lib "user32" (ByVal hwnd As Integer, ByVal wCmd As Integer) As Integer

End Class
