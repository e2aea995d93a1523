#Region " Imports Statements"

Imports System.IO
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.PublicConstants.ConstantsForSetListData
Imports TELTANORSystem.PublicConstants.LogHeaderGeneric
Imports TELTANORSystem.Utility.DateTimeManager
Imports TELTANORSystem.GUI.Forms

#End Region

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmChangePCL020
    Inherits System.Windows.Forms.Form
    Implements IDataForm

#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' components is Nothing when the designer placed no components. When disposing is
            ' False the call comes from finalization, and other managed objects must not be
            ' touched.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Kept in Finally so the base form still releases its window handle and child controls
            ' even if disposing the component container throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents UcVendorDisplay1 As CybeLia.ucVendorDisplay
    Friend WithEvents TeltanorLabel9 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qdpPaymentDue As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
    Friend WithEvents lblWithhold As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel13 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel16 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qlPayableNumber As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qlVendorID As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel20 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qlAccountClass As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qlPONumber As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qlPONumLabel As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qlVendorDeleted As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qlAccountClosed As TELTANORSystem.GUI.Controls.TELTANORLabel
    ''' <summary>
    ''' Windows Forms timers raise Tick on the UI thread and only while the message loop runs. Their
    ''' handlers may touch controls directly, but they will not fire while that thread is blocked.
    ''' </summary>
    Friend WithEvents tmrEnableSave As System.Windows.Forms.Timer
    Friend WithEvents tmrFlashNote As System.Windows.Forms.Timer
    Friend WithEvents qlFieldsReversed As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents SaveAllAndReturnMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmNextCLGet As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tslNextCL As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tstNextCL As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents tsbNextCLGet As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbSaveAllAndReturn As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents tsbExit As System.Windows.Forms.ToolStripButton
    Friend WithEvents picBlue As System.Windows.Forms.PictureBox
    Friend WithEvents picGreen As System.Windows.Forms.PictureBox
    Friend WithEvents tmrMove As System.Windows.Forms.Timer
    Friend WithEvents qlPicBackground As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qlOriginalDetails As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qlUseTaxAmount As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel17 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel11 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qlNetAmount As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qlDiscountAmount As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qlMaxLiq As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel21 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents ContextMenuStrip_MessagePanel As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmsMessagePanel_Copy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsMessagePanel_Clear As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UcBatchInfoLabel1 As CybeLia.ucBatchInfoLabel
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents tsmInheritAddressFromSetup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents qlBudgetBalance As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel14 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qlLineNum As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qlAddressCount As TELTANORSystem.GUI.Controls.TELTANORLabel

#End Region

#Region "Member Variables"

    Private _SkipValidation As Boolean

    ''' <summary>
    ''' Standard Win32 message numbers (WM_CLOSE is 0x10, WM_ENDSESSION is 0x16). Windows fixes
    ''' these values, so they must not be renumbered.
    ''' </summary>
    Private Const WM_CLOSE As Integer = &H10
    Private Const WM_QUERYENDSESSION As Integer = &H11
    Private Const WM_QUIT As Integer = &H12
    Private Const WM_ENDSESSION As Integer = &H16

#Region "IDataForm Members"

#End Region
    'used to prevent change of a transaction from either the "q-look" or the add vendors 
    Private Const STR_CHANGE As String = "Change [Ctrl+F9]"
    Private Const STR_DELETE As String = "Delete [Ctrl+F8]"
    Private Const STR_NotOnFile As String = "**Not on File**"

    Private Const STR_ACTIONCODES_FOR_CHANGE_MODE As String = "PFCRL" 'RPG Duplicate Action Code(s) F-Payroll, C-Conversion, L-Liquidate (LiquidateAutomatic, LiquidateManual) (APPayables)

    Private Const MAX_PAYMENT_LINES As Integer = 999
    Private Const MAX_PAYMENT_LINES_WARNING_LEVEL As Integer = 990
    ''' <summary>
    ''' Must stay MAX_PAYMENT_LINES + 1 (999 + 1 = 1000), and the two word forms below must name
    ''' that same number. If the limit changes, change all four together. The warning level of 990
    ''' leaves 9 lines of room below the 999 maximum.
    ''' </summary>
    Private Const MAX_PAYMENT_LINES_PLUS_ONE As Integer = 1000
    Private Const MAX_PAYMENT_LINES_PLUS_ONE_CARDINAL As String = "One Thousand"
    Private Const MAX_PAYMENT_LINES_PLUS_ONE_ORDINAL As String = "One Thousandth"
    'these will hold the current vendor record, budget object record for the screen
    'they are used for lookup of account class amd other info that should not change with
    'the opening of different accounts.

    Private Shared _currBatchEnvironment As GlobalServerCalls.BatchEnvironment

    'this form requires EMPaymentRecords from schon obejcts to work. Empaymentrecords will hold a sorted 
    'dictionary of empaymentrecords. These records will be loaded for each transaction based on 
    'their transaction batch key
    'Payments form needs acct balance, vendor record, payables record, balance due
    Private _closeCaller As Object

    ' Note: more info is stored in empaymentrecord for this app.
    Private _currAccountRecord As GlobalServerCalls.AccountRecord
    Private _currEMPaymentRecords As PCL020Manager.EMPaymentRecords
    Private _currPayablesRecord As PCL010Manager.PayablesDetail
    Private _currEMPaymentRecord As PCL020Manager.EMPaymentRecord
    Private _currVendorRecord As GlobalServerCalls.VendorRecord
    ''' <summary>
    ''' SortedDictionary with the default string comparer is culture-sensitive, and keys enumerate
    ''' in that order. Adding a key already present throws, while assigning through the indexer
    ''' replaces the entry.
    ''' </summary>
    Private _currVendorAddtlAddresses As SortedDictionary(Of String, GlobalServerCalls.VendorAddtlAddressRecord)
    Private _currBatch As GlobalServerCalls.BatchRecord
    Private _currTransactionLineIdx As Integer
    Private _currDefaultReconObject As String

    ' New status bar logic
    Private _SSManager As TELTANORSystem.TELTANORNetBase.TELTANORStatusStripManager

    ' This is set by the setting the FormMode property.
    Private _isDirty As Boolean

    Private _ignoreVendorAddressNoComboChange As Boolean
    Private _ignoreVendorNumberChanged As Boolean

    'Used to ignor change events when data is being formatted on a datarefresh.
    Private _displayingData As Boolean

    Private _currFY As String
    Private _lastFY As String
    Private _callingForm As System.Windows.Forms.Form
    Private _newEMRecord As PCL020Manager.EMPaymentRecord

    Private _numpadPlusDown As Boolean
    Private _TabDirectionBackward As Boolean

    Private _CtlToSelect As System.Windows.Forms.Control

    Private _FormLoaded As Boolean
    Private _FormInitialized As Boolean

    Private _FormIsClosing As Boolean
    Private tmrEnableSave_Done As Boolean
    Private _FormClosing As Boolean
    Private _F2 As Boolean
    Private _F9 As Boolean
    Private _maxliq As Double

#End Region

End Class
