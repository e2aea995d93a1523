' Declares the fields of a Windows Forms data-entry form that implements IDataForm: three sets of
' grid columns, a message-panel context menu, the IDataForm events, Win32 message and field-index
' constants, and the form's working state. The colCL and colPay columns form two sets, and the
' columns from colAcctLookup to colStatus form a third set, whose positions the FLDI constants
' number. The current batch, vendor, purchase-order and payables records, the form mode, and the
' loading, closing and validation flags are private fields shared by every member of the partial
' class. None is initialized here, so each starts at its type's default until assigned.
Option Explicit On

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmAPTMNT 'v2.0.575
    Inherits System.Windows.Forms.Form
    Implements IDataForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these are WithEvents fields, any Handles clause naming one is bound to whatever
    ''' object the field holds, so replacing a control at run time moves its handlers to the new
    ''' instance.
    ''' </summary>
    Friend WithEvents mnuAutoSizeColumn As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAutoSizeSelectedRow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip_MessagePanel As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmsMessagePanel_Copy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsMessagePanel_Clear As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UcBatchInfoLabel1 As ucBatchInfoLabel
    ''' <summary>
    ''' Every colCL column uses the plain text-box cell, so dates and amounts in this set are edited
    ''' as text, unlike colPayDate and colPayDatePaid below, which use the date-picker column type.
    ''' </summary>
    Friend WithEvents colCLStatus As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCLDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCLInvoiceDesc As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCLLiq As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCLPayment As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCLBalance As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCLPaid As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCLWar As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCLBatch As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCLHold As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCLVendorAddressNo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCLUT As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCLUTAmount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCLUTRate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCLUTPctChar As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCL1099 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCLDiscountFlag As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCLDiscountPct As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCLDiscountAmt As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCLNetPayment As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCLWarrantStatus As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPayStatus As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPayDate As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2Column
    Friend WithEvents colPayInvoiceDesc As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPayLiquidate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPayPayment As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPayBalance As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPayUT As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPay1099 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPayDatePaid As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2Column
    Friend WithEvents colPayWarrant As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPayBatch As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPayHoldFlag As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colWarrantStatus As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPayRecStat As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents tsbExit As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' Button cells raise CellClick and CellContentClick on the owning grid rather than click
    ''' events of their own, so a lookup from this column has to be handled at grid level.
    ''' </summary>
    Friend WithEvents colAcctLookup As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents colAcctNumber As TELTANORSystem.GUI.Controls.TELTANORAccountClassColumn
    Friend WithEvents colPayment As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDescription As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' Combo-box cells only accept values present in the column's items or data source; a value
    ''' outside them makes the DataGridView raise DataError, so colUseTax and col1099 values must
    ''' match those items exactly.
    ''' </summary>
    Friend WithEvents colUseTax As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents col1099 As System.Windows.Forms.DataGridViewComboBoxColumn
    ''' <summary>
    ''' Check-box cells hold Boolean values unless ThreeState is on, in which case they hold
    ''' CheckState values; colOverrideFlag follows the same rule.
    ''' </summary>
    Friend WithEvents colDiscount As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colNetPayment As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colBdgBal As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colOverdrawnAmt As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colRemainBal As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colFundStatus As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colOriginalAmount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colOverrideFlag As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colPOAcctLine As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colStatus As System.Windows.Forms.DataGridViewTextBoxColumn

#Region "Class Declarations and Constants"
    Private _SkipValidation As Boolean

    ''' <summary>
    ''' These four values are the Win32 message identifiers their names give, suitable for comparing
    ''' with Message.Msg when the form inspects window messages.
    ''' </summary>
    Private Const WM_CLOSE As Integer = &H10
    Private Const WM_QUERYENDSESSION As Integer = &H11
    Private Const WM_QUIT As Integer = &H12
    Private Const WM_ENDSESSION As Integer = &H16

    ''' <summary>
    ''' As a .NET custom numeric format, this keeps at least one integer digit, always one decimal
    ''' and an optional second: 3 formats as 3.0, 0.5 as 0.5, and 2.456 rounds to 2.46.
    ''' </summary>
    Private Const STR_00 As String = "0.0#"

#Region "DataFormEvents"
    ''' <summary>
    ''' Each event carries an Implements clause, so a caller holding the form only as IDataForm can
    ''' subscribe; raising them falls to the form, since an interface event has no body.
    ''' </summary>
    Public Event DataFormClosed As IDataForm.DataFormClosedEventHandler Implements IDataForm.DataFormClosed
    Public Event DataFormClosing As IDataForm.DataFormClosingEventHandler Implements IDataForm.DataFormClosing
    Public Event DataFormShown As IDataForm.DataFormShownEventHandler Implements IDataForm.DataFormShown
    Public Event DataObjectChanged As IDataForm.DataObjectChangedEventHandler Implements IDataForm.DataObjectChanged
#End Region
#Region "PVDetail"
    ''' <summary>
    ''' Counting colAcctLookup as 0, the FLDI values line up with the third column set in
    ''' declaration order: 1 is colAcctNumber and 8 is colBdgBal. Values 9 to 11 are skipped exactly
    ''' where colOverdrawnAmt, colRemainBal and colFundStatus sit before colOriginalAmount at 12.
    ''' The match holds only while the grid's columns stay in that order, and inserting a column
    ''' there shifts every index after it.
    ''' </summary>
    Private Const FLDI_ACCT_CLASS As Integer = 1
    Private Const FLDI_PAYMENT As Integer = 2
    Private Const FLDI_DESCRIPTION As Integer = 3
    Private Const FLDI_USETAXFLAG As Integer = 4
    Private Const FLDI_1099FLAG As Integer = 5
    Private Const FLDI_DISCOUNTFLAG As Integer = 6
    Private Const FLDI_NETPYMT As Integer = 7
    Private Const FLDI_BDGTBALANCE As Integer = 8
    Private Const FLDI_ORIGINALAMOUNT = 12
    Private Const FLDI_OVERRIDEFLAG = 13
    Private Const FLDI_POACCTLINE = 14

    ''' <summary>
    ''' These are field names rather than column positions; payment has no FLDN name here, and
    ''' FLDN_STATUS has no FLDI index.
    ''' </summary>
    Private Const FLDN_ACCT_CLASS = "Acct Class"
    Private Const FLDN_DESCRIPTION = "Desc"
    Private Const FLDN_USETAXFLAG = "Use Tax Flag"
    Private Const FLDN_1099Flag = "1099 Flag"
    Private Const FLDN_DISCOUNTFLAG = "Discount Flag"
    Private Const FLDN_NETPYMT = "Net Payment"
    Private Const FLDN_BDGTBALANCE = " Budget Balance"
    Private Const FLDN_ORIGINALAMOUNT = "Original Amount"
    Private Const FLDN_OVERRIDEFLAG = "Override Flag"
    Private Const FLDN_POACCTLINE = "POAcctLine"
    Private Const FLDN_STATUS = "Status"

    ''' <summary>
    ''' EM_SETPASSWORDCHAR and WM_CREATE take the Win32 values of their names, and GW_CHILD is the
    ''' GetWindow command that returns a window's first child.
    ''' </summary>
    Private Const EM_SETPASSWORDCHAR = &HCC

    Private Const WM_CREATE = &H1

    ' to get child control of pv information grid
    Private Const GW_CHILD = 5

    Private Const STR_Status = "Status"
#End Region 'PVDetail


#End Region 'Class Declarations and Constants

    'new status strip
    Dim _SSManager As TELTANORSystem.TELTANORNetBase.TELTANORStatusStripManager
    ''' <summary>
    ''' Until assigned, _mode holds the DATA_FORM_MODE value 0.
    ''' </summary>
    Private _mode As TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE
#Region " Variables "
    ''' <summary>
    ''' Both use-tax amounts start at 0D.
    ''' </summary>
    Private _UseTax1 As Decimal
    Private _UseTax2 As Decimal
    Private _OverrideMode As Boolean
    Private _FirstMsg As Boolean
    Private _FundErrorMsg As String
    ''' <summary>
    ''' A Visual Basic Collection is 1-based and stays Nothing until created with New, so indexing
    ''' starts at 1 and fails before assignment.
    ''' </summary>
    Private _Addresses As Collection

    Private _InititalBatchNo As String
    Private _LoadingValues As Boolean
    ' Defaults to not checked if vendor has hold messages
#End Region

    ' Year changes occur on June 1st so when we check for the cooperative type we need to use FY-
    Private _currBatchEnvironment As GlobalServerCalls.BatchEnvironment
    Private _currBatch As GlobalServerCalls.BatchRecord
    Private _CurrPurchaseOrderRecord As PurchaseOrderInfo
    Private _currPayablesRecord As PCL010Manager.PayablesDetail
    Private _currEMPaymentRecords As PCL020Manager.EMPaymentRecords
    Private _currEMPaymentRecord As PCL020Manager.EMPaymentRecord

    Private MyDistrict As TELTANORSystem.Databases.GLDSYS.DISTRICT

    Private _currVendorRecord As GlobalServerCalls.VendorRecord
    ''' <summary>
    ''' SortedDictionary enumerates addresses in key order under the default string comparer; Add
    ''' throws on a duplicate key, while assigning through the indexer overwrites the existing
    ''' entry.
    ''' </summary>
    Private _currVendorAddtlAddresses As System.Collections.Generic.SortedDictionary(Of String, GlobalServerCalls.VendorAddtlAddressRecord)
    Private _currVendorHoldMessageInfo As GlobalServerCalls.VendorHoldMessageInfo


    ''' <summary>
    ''' Before any assignment this is 0, which is also the index of a grid's first row.
    ''' </summary>
    Private _currTransactionLineIdx As Integer
    ' ability to split out transfer/post to held PVs
    Private _ShowPOPaymentsCalledFromRowEnter As Boolean

    Private _contextgrid As TELTANORSystem.GUI.Controls.TELTANORGridNET

    Private _numpadPlusDown As Boolean

    Private _TabDirectionBackward As Boolean


    ''' <summary>
    ''' Both closing-related flags start False, so any check made before they are set treats the
    ''' form as not yet loaded and not closing.
    ''' </summary>
    Private _FormLoaded As Boolean

    Private _FormIsClosing As Boolean

End Class
