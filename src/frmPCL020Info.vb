' Declares one part of a Windows Forms data-entry form that implements IDataForm and keeps the
' parts below in one place. They are the designer's Dispose override and its component container,
' a set of grid columns and toolbar and menu controls, and private fields holding the records,
' batch, vendor and mode state in use. It also declares the four events the interface demands. All
' the logic that reads or raises these members lives in the class's other partial parts.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmPCL020Info
    Inherits System.Windows.Forms.Form
    Implements IDataForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes the base Dispose run even if disposing the component container
        ' throws.
        Try
            ' When disposing is False, the call comes from finalization, so managed components are
            ' left untouched.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' As Friend WithEvents fields, these controls can be reached from the whole assembly, and
    ''' handlers in any partial part can bind to them with Handles clauses.
    ''' </summary>
    Friend WithEvents colVendorAddressNo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colUt As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents coluamount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colutrate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colupctchar As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col1099 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDiscountFlag As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDiscountPCT As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDiscountAmount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNet As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colWrStatus As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colReconObject As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbAttachments As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsmAttachments As System.Windows.Forms.ToolStripMenuItem

#Region "Class variables"

    Private _closeCaller As Object

    ''' <summary>
    ''' There are two payment-record collections, one marked current and one marked cloned, so two
    ''' copies of the same type can be held side by side.
    ''' </summary>
    Private _currEMPaymentRecords As PCL020Manager.EMPaymentRecords
    Private _clonedEMPaymentRecords As PCL020Manager.EMPaymentRecords
    Private _currPayablesRecord As PCL010Manager.PayablesDetail
    Private _currEMPaymentRecord As PCL020Manager.EMPaymentRecord
    Private _currBatch As GlobalServerCalls.BatchRecord
    Private _currAccountRecord As GlobalServerCalls.AccountRecord

    Private _currVendorRecord As GlobalServerCalls.VendorRecord
    Private _currVendorAddtlAddresses As SortedDictionary(Of String, GlobalServerCalls.VendorAddtlAddressRecord)

    Private _currVendorHoldMessageInfo As GlobalServerCalls.VendorHoldMessageInfo
    Private _currTransactionLineIdx As Integer

    Private _SSManager As TELTANORSystem.TELTANORNetBase.TELTANORStatusStripManager

    ''' <summary>
    ''' Because this field is Shared, one value is used by every instance of this form, not one
    ''' value per window.
    ''' </summary>
    Private Shared _currBatchEnvironment As GlobalServerCalls.BatchEnvironment


    Private _mode As TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE
    Private _isDirty As Boolean
    ''' <summary>
    ''' These Boolean guard flags start as False until other code sets them.
    ''' </summary>
    Private _ignoreVendorAddressNoComboChange As Boolean
    Private _ignoreVendorNumberChanged As Boolean
    Private _currFY As String
    Private _lastFY As String

    Private _callingForm As Form

    ''' <summary>
    ''' Because the field is WithEvents, any Handles clause on its events follows whichever instance
    ''' is assigned here.
    ''' </summary>
    Private WithEvents _frmChangePCL020 As frmChangePCL020

    Private _SaveAndStay As Boolean
    Private _SaveInProgress As Boolean

    Private _numpadPlusDown As Boolean
    Private _TabDirectionBackward As Boolean

    ''' <summary>
    ''' This field is Public, so code outside the form can set it directly.
    ''' </summary>
    Public _StayInAddMode As Boolean

    Private attachmentinfo As AttachmentsManager.AttachmentAccess

    ''' <summary>
    ''' These captions only contain the shortcut text; the string by itself binds no key.
    ''' </summary>
    Private Const STR_CHANGE As String = "Change PV [Ctrl+F9]"
    Private Const STR_DELETE As String = "Delete PV [Ctrl+F8]"
    Private Const STR_NotOnFile As String = "**Not on File**"

#End Region

#Region " IDataForm Implementation "
    ' These events are required by "IDataForm" interface.

    Public Event DataFormClosed As IDataForm.DataFormClosedEventHandler Implements IDataForm.DataFormClosed
    ''' <summary>
    ''' Each Implements clause ties the event to its IDataForm member, and only code inside this
    ''' class can raise it.
    ''' </summary>
    Public Event DataFormClosing As IDataForm.DataFormClosingEventHandler Implements IDataForm.DataFormClosing
    Public Event DataFormShown As IDataForm.DataFormShownEventHandler Implements IDataForm.DataFormShown
    Public Event DataObjectChanged As IDataForm.DataObjectChangedEventHandler Implements IDataForm.DataObjectChanged

#End Region

    ''' <summary>
    ''' Like the add-mode flag above, this flag is public and can be written from other forms.
    ''' </summary>
    Public _ModeSetFromChangeForm As Boolean
    Private _DontReload As Boolean
    Private _ChangeFormShowing As Boolean
End Class
