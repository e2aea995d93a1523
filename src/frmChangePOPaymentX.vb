' Declares the designer-managed half of a Windows Forms dialog: its toolbar, menu, label and
' checkbox controls, its constants, the events it raises, and the fields that hold the records and
' status flags its other methods work on. The form meets the IDataForm contract by implementing
' that interface's four events, and declares two more events outside that contract. Dispose
' releases the designer's component container before handing off to the base form's cleanup.
Imports TELTANORSystem.APICommon.OperationsV1
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.GUI

Imports Microsoft.VisualBasic.CompilerServices
Imports System.Threading
Imports QSSNETPayments.JSONObjects

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmChangePOPaymentX
    Inherits System.Windows.Forms.Form
    Implements IDataForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes MyBase.Dispose run even if releasing the component container
        ' throws, so the form's window handle is still released.
        Try
            ' When disposing is False, the call comes from the finalizer, and managed objects must
            ' not be touched then. The Nothing check covers a form whose designer code never
            ' created a container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents tsmDEVAddP As ToolStripMenuItem
    Friend WithEvents UcBatchInfoLabel1 As ucBatchInfoLabel
    Friend WithEvents tsbNotes As ToolStripDropDownButton
    Friend WithEvents mnuPONote As ToolStripMenuItem
    Friend WithEvents mnuRQNote As ToolStripMenuItem
    Friend WithEvents mnuPMNote As ToolStripMenuItem
    Friend WithEvents tsmNotes As ToolStripMenuItem
    Friend WithEvents tsmInheritAddressFromPO As ToolStripMenuItem
    Friend WithEvents qlReqNumLabel As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qlReqNum As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents tsbSaveAndNext As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsmSaveAndNext As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents qchkSeparateCheck As TELTANORSystem.GUI.Controls.TELTANORCheckBox

#Region "Constants"
    Private Const STR_NotOnFile As String = "**Not on File**"
    Private Const STR_ACTIONCODES_FOR_CHANGE_MODE As String = "PFCMNRDL"
#End Region

#Region "Modular Variables"
#End Region
    Private _SkipValidation As Boolean

    ''' <summary>
    ''' These four constants hold the standard Win32 numbers for WM_CLOSE, WM_QUERYENDSESSION,
    ''' WM_QUIT and WM_ENDSESSION.
    ''' </summary>
    Private Const WM_CLOSE As Integer = &H10
    Private Const WM_QUERYENDSESSION As Integer = &H11
    Private Const WM_QUIT As Integer = &H12
    Private Const WM_ENDSESSION As Integer = &H16
#Region "Event Implementations"
    ''' <summary>
    ''' Only DataFormClosed is Friend, so code in the same assembly can attach to it directly. The
    ''' other three events are Private, so outside code can reach them only through an IDataForm
    ''' reference.
    ''' </summary>
    Friend Event DataFormClosed As IDataForm.DataFormClosedEventHandler Implements IDataForm.DataFormClosed
    Private Event DataFormClosing As IDataForm.DataFormClosingEventHandler Implements IDataForm.DataFormClosing
    Private Event DataFormShown As IDataForm.DataFormShownEventHandler Implements IDataForm.DataFormShown
    Private Event DataObjectChanged As IDataForm.DataObjectChangedEventHandler Implements IDataForm.DataObjectChanged
#End Region

    ''' <summary>
    ''' These two events are not part of IDataForm. The calling frmPOPaymentsX handles them.
    ''' </summary>
    Friend Event OverrideModeChanged As frmPOPaymentsInvoice.OverrideModeChangedEventHandler
    Friend Event NotesWereViewed As frmPOPaymentsInvoice.NotesWereViewedEventHandler

#Region "Private Properties"
    ''' <summary>
    ''' Because this field is Shared, every instance of this form reads and writes the same batch
    ''' environment value.
    ''' </summary>
    Private Shared _currBatchEnvironment As GlobalServerCalls.BatchEnvironment

#End Region

    Private _closeCaller As Object

#Region "Private Variables"

    Private _currPurchaseOrderRecord As PurchaseOrderInfo
    Private _currPOPaymentRecords As POManager.POPaymentRecords
    Private _currPOPaymentRecord As POManager.POPaymentRecord
    Private _currAccountRecord As GlobalServerCalls.AccountRecord

    Private _currVendorRecord As GlobalServerCalls.VendorRecord
    ''' <summary>
    ''' The SortedDictionary enumerates its entries in key order under the default string comparer,
    ''' and adding a key that is already present throws.
    ''' </summary>
    Private _currVendorAddtlAddresses As SortedDictionary(Of String, GlobalServerCalls.VendorAddtlAddressRecord)
    Private _currBatch As GlobalServerCalls.BatchRecord

    Private _currTransactionLineIdx As Integer

    Private _SSManager As TELTANORSystem.TELTANORNetBase.TELTANORStatusStripManager

    Private _isDirty As Boolean
    Private _ignoreVendorAddressNoComboChange As Boolean
    Private _ignoreVendorNumberChanged As Boolean

    Private _displayingData As Boolean
    Private _currFY As String
    Private _callingForm As Form

    Private _IsLastPaymentLine As Boolean
    Private _cannotChangeLiq As Boolean
    Private _IsPaymentLinePriorToCFX As Boolean


    Private _newPOPaymentRecord As POManager.POPaymentRecord

    ''' <summary>
    ''' Set once the user dismisses the reversed-fields note; the note then stays hidden.
    ''' </summary>
    Private _SettingDontShowMsg1 As Boolean

    ''' <summary>
    ''' Ticks counted by tmrFlashNote while the note flashes.
    ''' </summary>
    Private cb As Integer

    Private _AIIndex As Integer

    Private _OriginalBudgetBalance As Double

    Private _CtlToSelect As Control

    Private _FormLoaded As Boolean
    Private _FormInitialized As Boolean
    Private _FormIsClosing As Boolean

    Private _maxliq As Double


    Private _FormClosing As Boolean
    Private _NextPOGetInProgress As Boolean

    Private _SaveInProgress As Boolean
    Private _LiqCanChangeDuringSave As Boolean
    Private _LiqChangedDuringSave As Boolean

    Private _F2 As Boolean
    Private _F9 As Boolean

#End Region

End Class
