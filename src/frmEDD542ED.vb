Imports TELTANORSystem.ConstantsAndStructures
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmEDD542ED
    Inherits System.Windows.Forms.Form
    Implements IDataForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' InitializeComponent must run before any other code touches the controls, since every control
    ''' field above is Nothing until it does.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes the base Dispose run even when disposing the components throws, so
        ' the form's window handle is still released.
        Try
            ' When disposing is False the call comes from the finalizer, and other managed objects
            ' such as components must not be touched then.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
    Friend WithEvents qtbAddress2 As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents qtbAddress1 As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents qtbCity As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel9 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel11 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel10 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel8 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel13 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qlAuditID As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qlAuditDate As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qlAuditTime As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qlVendorNotIn542ReportingFile As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents tsmSearch As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbSearch As System.Windows.Forms.ToolStripButton
    Friend WithEvents qcbDiNo As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmResetVendorName As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmResetVendorAddress As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmResetVendorSSn As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmResetVendorAll3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbResetVendorName As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbResetVendorAddress As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbResetVendorSSN As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbResetVendorAll3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents qchkEDD542Flag As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents qlEmployeeSSN As System.Windows.Forms.Label
    Friend WithEvents qlVendorTIN As System.Windows.Forms.Label
    Friend WithEvents UcVendorDisplayLite1 As ucVendorDisplayLite
    Friend WithEvents tsbStopVendorLookup As System.Windows.Forms.ToolStripButton

    Private _SkipValidation As Boolean

#Region "WINDOWS EVENTS"
    ''' <summary>
    ''' These values are the Win32 message IDs and must stay equal to them, or a comparison against
    ''' a message number will never match.
    ''' </summary>
    Private Const WM_CLOSE As Integer = &H10
    Private Const WM_QUERYENDSESSION As Integer = &H11
    Private Const WM_QUIT As Integer = &H12
    Private Const WM_ENDSESSION As Integer = &H16

    ''' <summary>
    ''' Each event is tied to its IDataForm member by the Implements clause, so the event can be
    ''' renamed here, but changing its delegate type breaks the interface.
    ''' </summary>
    Public Event DataFormClosed As IDataForm.DataFormClosedEventHandler Implements IDataForm.DataFormClosed
    Public Event DataFormClosing As IDataForm.DataFormClosingEventHandler Implements IDataForm.DataFormClosing
    Public Event DataFormShown As IDataForm.DataFormShownEventHandler Implements IDataForm.DataFormShown
    Public Event DataObjectChanged As IDataForm.DataObjectChangedEventHandler Implements IDataForm.DataObjectChanged

#End Region
#Region "IDATAFORM DEFINED PROPERTIES"
    Private _MyDescription As String = "EDD 542 - Independent Contractor Maintenance (ED)"
    Private _Mode As TELTANOREnumerations.DATA_FORM_MODE
    Private _ID As String = "EDD542ED" 'Put a unique identifier for your form here
    Private _CurrDataObject As Object
    Private _HatchColor As Color 'Unknown at this time
    Private _IsDirty As Boolean
    Private _MyCaller As Object
    Private _IsShown As Boolean
    Private _IsDeleting As Boolean

    ''' <summary>
    ''' Both buffers share one type, so assigning one to the other needs no conversion.
    ''' </summary>
    Private _WS_E542ED_OUTPUT_BUFFER As GlobalServerCalls.WS_E542ED_OUTPUT_BUFFER
    Private _TempWS_E542ED_OUTPUT_BUFFER As GlobalServerCalls.WS_E542ED_OUTPUT_BUFFER
    'This gets set to false when the audit is loaded on the form
    'and control is transferred programatically to the DINo combo
    'Sub combo box events are tripped at that time and when control
    'returns to the form.  Naturally this causes some unwanted
    'loading actions to occur.
    Private _MyVennumChange As Boolean

    Private _SaveSucceeded As Boolean
    Private _CloseAfterSave As Boolean
    Private _CanDelete As Boolean
    Private _qcbDiNo_KeyDown As Boolean 'used when deleting technot

    'Sub vars for this form
    Private _CurrentDINo As String
    Private _InspectOnly As Boolean

    Private _InValidReason As String
#End Region
#Region "FORM VARIABLES AND CONTROLS"
    Private _FormClosing As Boolean

    'Controls on the form
    Dim _EditableControls(15) As System.Windows.Forms.Control
    Dim _SSManager As TELTANORSystem.TELTANORNetBase.TELTANORStatusStripManager
    ''' <summary>
    ''' This is declared without WithEvents, so no Handles clause can attach to this progress bar
    ''' and its events need AddHandler.
    ''' </summary>
    Private tspProgress As ToolStripProgressBar
#End Region
End Class
