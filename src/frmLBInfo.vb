' Declares the designer half of the frmLBInfo window: the controls it hosts, two user32 entry
' points with Win32 message constants, paired numeric and text grid field constants, and the
' class-level state shared by the form's code. Dispose is the only method. It frees the designer's
' component container and then always hands off to the base form. Option Strict Off permits
' late-bound calls, such as on the Object-typed lookup fields.
Option Strict Off
Option Explicit On
Imports System.ComponentModel
Imports System.Threading
Imports TELTANORSystem
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.EntityNET
Imports TELTANORSystem.GUI
Imports TELTANORSystem.Client
Imports TELTANORSystem.Server
Imports TELTANORSystem.RestClients
Imports TELTANORSystem.TELTANORDataProcess
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORNetShared.GlobalServices

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmLBInfo
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only on an explicit Dispose call, not during finalization, and
        ' components stays Nothing when the designer created no non-visual components, so both
        ' checks guard the call.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs whether or not components existed, so the base Form still releases its window
        ' handle and child controls.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these fields, and assigning a new object to a field
    ''' moves those handlers to the new instance.
    ''' </summary>
    Friend WithEvents TeltanorLabel4 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents ccPVLines As TELTANORSystem.GUI.Controls.TELTANORControlContainer
    ''' <summary>
    ''' Each worker runs DoWork on a thread-pool thread but raises ProgressChanged and
    ''' RunWorkerCompleted on the synchronization context it started from, so UI updates belong in
    ''' those handlers.
    ''' </summary>
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents BackgroundWorker2 As System.ComponentModel.BackgroundWorker
    Friend WithEvents DeleteRecordMenuItem As ToolStripMenuItem
    Friend WithEvents tsbDelete As ToolStripButton
    Friend WithEvents _PVDetailBindingSource As BindingSource
    Friend WithEvents qgLB As TELTANORSystem.GUI.Controls.TELTANORGridNET
    Friend WithEvents lblAuditInfo As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents tsGrid As ToolStrip
    Friend WithEvents tsbDeleteRow As ToolStripButton
    Friend WithEvents Label2 As Label
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents mnuOptions_GridOutput As ToolStripMenuItem
    Friend WithEvents mnuOptions_Instaprint As ToolStripMenuItem
    ''' <summary>
    ''' A Windows Forms timer raises Tick on the UI thread, so its handler can touch grid focus
    ''' directly without Invoke.
    ''' </summary>
    Friend WithEvents tmrGridAcctFocus As System.Windows.Forms.Timer
    Friend WithEvents UcVendorDisplay1 As ucVendorDisplay
    Friend WithEvents tsbStopVendorLookup As ToolStripButton
    Friend WithEvents qlPaymentDue As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qdpPaymentDue As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents mnuDefaultColumnOrder As ToolStripMenuItem
    Friend WithEvents mnuDefaultColumnWidths As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents mnuAutoSizeColumns As ToolStripMenuItem
    Friend WithEvents mnuAutoSizeRows As ToolStripMenuItem
    Friend WithEvents mnuAutoSizeColumn As ToolStripMenuItem
    Friend WithEvents mnuAutoSizeSelectedRow As ToolStripMenuItem
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents tsslTaxIDTitle As ToolStripStatusLabel
    Friend WithEvents tsslTaxID As ToolStripStatusLabel
    Friend WithEvents tsslDatePaidTitle As ToolStripStatusLabel
    Friend WithEvents tsslDatePaid As ToolStripStatusLabel
    Friend WithEvents tsslHoldFlag As ToolStripStatusLabel
    Friend WithEvents tsslWarrantNoTitle As ToolStripStatusLabel
    Friend WithEvents tsslWarrantNo As ToolStripStatusLabel
    Friend WithEvents ContextMenuStrip_MessagePanel As ContextMenuStrip
    Friend WithEvents cmsMessagePanel_Copy As ToolStripMenuItem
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
    Friend WithEvents colDiscount As DataGridViewCheckBoxColumn
    Friend WithEvents colNetPayment As DataGridViewTextBoxColumn
    Friend WithEvents colOverdrawnAmt As DataGridViewTextBoxColumn
    Friend WithEvents colRemainBal As DataGridViewTextBoxColumn
    Friend WithEvents colFundStatus As DataGridViewTextBoxColumn
    Friend WithEvents tsbStopAccountLookup As ToolStripButton
    Friend WithEvents ToolStripSeparator8 As ToolStripSeparator
    Friend WithEvents tsbAttachments As ToolStripButton
    Friend WithEvents tsmAttachments As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator

    ''' <summary>
    ''' A Declare inside a class compiles to a Shared method bound to the ANSI SendMessageA export,
    ''' with every argument marshalled as a 32-bit integer.
    ''' </summary>
    Public Declare Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hwnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
    ''' <summary>
    ''' Dim at class level is Private, like the other Dim fields below.
    ''' </summary>
    Dim _SkipValidation As Boolean

    ''' <summary>
    ''' The S suffix makes these Short literals, widened to Integer on assignment; the values are
    ''' the standard Win32 close, query-end-session, quit and end-session message numbers.
    ''' </summary>
    Private Const WM_CLOSE As Integer = &H10S
    Private Const WM_QUERYENDSESSION As Integer = &H11S
    Private Const WM_QUIT As Integer = &H12S
    Private Const WM_ENDSESSION As Integer = &H16S

    ''' <summary>
    ''' Indices start at 1, and each one pairs by name suffix with a text constant below, for
    ''' example FLDI_PAYMENT 2 with FLDN_PAYMENT "Payment".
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

    Private Const asteriskKeyCode As Integer = 42 '*key on the numeric keypad

    ''' <summary>
    ''' Standard Win32 values: EM_SETPASSWORDCHAR is 0xCC, WM_CREATE is 1 and GW_CHILD asks
    ''' GetWindow for the first child window.
    ''' </summary>
    Public Const EM_SETPASSWORDCHAR As Integer = 204
    Public Const WM_CREATE As Integer = 1
    Public Const GW_CHILD As Integer = 5
    ''' <summary>
    ''' Returns a window handle as an Integer, or 0 when the requested window, such as a child under
    ''' GW_CHILD, does not exist.
    ''' </summary>
    Private Declare Function GetWindow Lib "user32" (ByVal hwnd As Integer, ByVal wCmd As Integer) As Integer
    ''' <summary>
    ''' A .NET custom numeric format that always shows one decimal and at most two, so 5 formats as
    ''' "5.0", 5.25 as "5.25" and 5.256 rounds to "5.26".
    ''' </summary>
    Private Const STR_00 As String = "0.0#"

    Private _mode As TELTANOREnumerations.DATA_FORM_MODE
    Dim _SSManager As TELTANORStatusStripManager
    ''' <summary>
    ''' Typed as Object, so any member used on these fields is resolved at run time under Option
    ''' Strict Off.
    ''' </summary>
    Private _VendorLookup As Object
    Private _GLLookUp As Object
    Private _booCheckVendorNumber As Boolean
    ''' <summary>
    ''' Decimal holds these amounts in base ten, so they avoid the binary rounding a Double would
    ''' introduce.
    ''' </summary>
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
    ''' <summary>
    ''' VB Long is 64-bit, wider than the Integer _CurrentGridRow declared below.
    ''' </summary>
    Private lngTotalRow As Long
    Private lngCurrentRow As Long
    Private strDeletePV As String

    Dim lngOrigBatchIdx As Long

    Dim _SaveVendorNumber As String
    Dim _SaveVendorAddr As String

    ''' <summary>
    ''' Held as a 32-bit Integer to match the hwnd parameters of the two Declare functions.
    ''' </summary>
    Dim windowHandle As Integer
    Dim _ignoreRowCountChange As Boolean


    Private _originalLBData As LiabilitesInfo

    Private _CurrentGridRow As Integer
    Private _currBatchEnvironment As GlobalServerCalls.BatchEnvironment
    Private _currFY As String

    Private _numpadPlusDown As Boolean
    Private _TabDirectionBackward As Boolean 'added because pressing Shift-Tab was taking user immediately to the account class column of the next row

    Private _FormLoaded As Boolean  'added to prevent procss of ValueChanged event of the DeviceGroupListBoxes from running before the form is done with LoadForm.

    'QSSFW-540 adding module variables to handle deletion of records based on the original OpenDeleteReason called when the dialog opens
    ''' <summary>
    ''' Fields with constant-style names. They hold Nothing until assigned at run time.
    ''' </summary>
    Private STR_CHANGE As String
    ''' <summary>
    ''' Like STR_CHANGE, a plain String field and not a Const, so it holds Nothing until code
    ''' assigns it.
    ''' </summary>
    Private STR_DELETE As String

    ''' <summary>
    ''' A Public field, so any caller holding the form can read or overwrite it directly, with no
    ''' property logic in between.
    ''' </summary>
    Public strBatchNumber As String

    Private _LookupPseudo As String

End Class
