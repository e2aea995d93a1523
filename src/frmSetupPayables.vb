' Declares the designer-side part of a Windows Forms form that implements IDataForm and works with
' a payables record, vendor address and hold-message data, and a grid whose columns include
' account lookup, account number, payment and status. The WithEvents control fields let Handles
' clauses elsewhere in the partial class attach event handlers to these controls. Private fields
' hold shared state for the other parts of the class: the form mode, a dirty flag, the current
' record, reentrancy guards, close and load flags, and focus targets. Dispose releases the
' designer component container before the base form is disposed.
Imports TELTANORSystem

Imports System.ComponentModel
Imports TELTANORSystem.BC.ValidationHelper
Imports TELTANORSystem.BC.Account.AccountHelper
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.Databases
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.QSSNET.ValidationRules
Imports TELTANORSystem.ConstantsAndStructures.LITERALS

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmSetupPayables
    Inherits Form
    Implements IDataForm


#Region "Private class variables"

#Region " Class Level Variables"

    ' ICR 8146 - Declared the AttachmentAccess object 
    Private attachmentinfo As AttachmentsManager.AttachmentAccess

    ''' <summary>
    ''' Destroy all resources
    ''' </summary>
    ''' <param name="disposing"></param>
    ''' <remarks></remarks>
    <DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes MyBase.Dispose run even if releasing the components throws.
        Try
            ' Components are released only on an explicit Dispose, not on the finalizer path
            ' (disposing False); the Nothing check covers forms with no container-held components.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
#End Region

#Region " Controls"

    ''' <summary>
    ''' Container for designer-created components; Dispose releases everything it holds.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses on these fields wire up handlers, which re-attach
    ''' automatically if a field is reassigned.
    ''' </summary>
    Friend WithEvents qgPV As TELTANORSystem.GUI.Controls.TELTANORGridNET
    Friend WithEvents ccPVLines As TELTANORSystem.GUI.Controls.TELTANORControlContainer
    Friend WithEvents BackgroundWorker2 As System.ComponentModel.BackgroundWorker
    Friend WithEvents tsmGridOutput As ToolStripMenuItem
    Friend WithEvents txtPONumber As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel2 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents tcbFY As ToolStripComboBox
    Friend WithEvents lblAuditInfo As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents tsmInstaprint As ToolStripMenuItem
    Friend WithEvents UcVendorDisplay1 As ucVendorDisplay
    Friend WithEvents tsbStopVendorLookup As ToolStripButton
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents mnuDefaultColumnOrder As ToolStripMenuItem
    Friend WithEvents mnuDefaultColumnWidths As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents mnuAutoSizeColumns As ToolStripMenuItem
    Friend WithEvents mnuAutoSizeRows As ToolStripMenuItem
    Friend WithEvents mnuAutoSizeColumn As ToolStripMenuItem
    Friend WithEvents mnuAutoSizeSelectedRow As ToolStripMenuItem
    Friend WithEvents qlAddingInYear As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents ContextMenuStrip_MessagePanel As ContextMenuStrip
    Friend WithEvents cmsMessagePanel_Copy As ToolStripMenuItem
    Friend WithEvents cmsMessagePanel_Clear As ToolStripMenuItem
    Friend WithEvents tsbExit As ToolStripButton
    Friend WithEvents colAcctLookup As DataGridViewButtonColumn
    Friend WithEvents colAcctNumber As TELTANORSystem.GUI.Controls.TELTANORAccountClassColumn
    Friend WithEvents colPayment As DataGridViewTextBoxColumn
    Friend WithEvents colStatus As DataGridViewTextBoxColumn
    Friend WithEvents tsbStopAccountLookup As ToolStripButton
    Friend WithEvents ToolStripSeparator5 As ToolStripSeparator
    Friend WithEvents tsbAttachments As ToolStripButton
    Friend WithEvents tsmAttachments As ToolStripMenuItem

#End Region

#Region " Class Level Variables"

    ''' <summary>
    ''' Standard Win32 message identifiers for window close, session-end query, quit and session
    ''' end.
    ''' </summary>
    Private Const WM_CLOSE As Integer = &H10
    Private Const WM_QUERYENDSESSION As Integer = &H11
    Private Const WM_QUIT As Integer = &H12
    Private Const WM_ENDSESSION As Integer = &H16

    ''' <summary>
    ''' Fixed text kept as constants so every use shares one spelling.
    ''' </summary>
    Private Const STR_Amount As String = "Amount"
    Private Const STR_Status As String = "Status"
    Private Const STR_NotOnFile As String = "**Not on File**"

    '      DB Flags

    '      Data Variables
    Private _closeCaller As Object
    ''' <summary>
    ''' The payables detail currently loaded in the form.
    ''' </summary>
    Private _currPayablesRecord As PCL010Manager.PayablesDetail
    ''' <summary>
    ''' Additional vendor addresses keyed by string; a SortedDictionary keeps them in key order
    ''' under the default string comparer.
    ''' </summary>
    Private _currVendorAddtlAddresses As SortedDictionary(Of String, GlobalServerCalls.VendorAddtlAddressRecord)
    Private _currVendorHoldMessageInfo As GlobalServerCalls.VendorHoldMessageInfo
    Private _MyDistrict As New GLDSYS.DISTRICT
    Private _SkipValidation As Boolean


    '      Form Flags
    Private _SSManager As TELTANORStatusStripManager
    ''' <summary>
    ''' Current mode of the data form, using the shared DATA_FORM_MODE enumeration.
    ''' </summary>
    Private _mode As DATA_FORM_MODE
    Private _isDirty As Boolean

    'Flags to minimize reentrancy
    Private _ignoreVendorAddressNoComboChange As Boolean
    Private _ignoreVendorNumberChanged As Boolean
    ''' <summary>
    ''' Fiscal year currently in effect, held as a string.
    ''' </summary>
    Private _currFY As String

    ''' <summary>
    ''' Reference to the form that opened this one.
    ''' </summary>
    Private _callingForm As Form
    Private _loadFormDone As Boolean
    Private _FormIsClosing As Boolean
    Private _numpadPlusDown As Boolean
    Private _TabDirectionBackward As Boolean

    '      Variables to hold the state of the Grid View context menu checked state
    Private _CurrentGridRow As Integer

    ''' <summary>
    ''' Flags naming which entry field should receive focus.
    ''' </summary>
    Private _focusVendor As Boolean
    Private _focusAccount As Boolean
    Private _focusAmount As Boolean
    Private _focusCLNumber As Boolean
    Private _focusPONumber As Boolean
    Private _focusInvoiceDate As Boolean
    Private _SaveResultMsg As String


#End Region


#End Region


#Region "Conduit events"

    ''' <summary>
    ''' The events are Private but still satisfy IDataForm through Implements, so callers can
    ''' subscribe only through an IDataForm reference.
    ''' </summary>
    Private Event DataFormClosed As IDataForm.DataFormClosedEventHandler Implements IDataForm.DataFormClosed
    Private Event DataFormClosing As IDataForm.DataFormClosingEventHandler Implements IDataForm.DataFormClosing
    Private Event DataFormShown As IDataForm.DataFormShownEventHandler Implements IDataForm.DataFormShown
    Private Event DataObjectChanged As IDataForm.DataObjectChangedEventHandler Implements IDataForm.DataObjectChanged

#End Region

End Class
