' Windows Forms designer declarations for a form that imports lines into a grid, along with the
' form's working state. Dispose releases designer components before the base form cleans up.
' WithEvents fields let this class handle their events with Handles clauses. Shared fields hold
' one value for every instance of the form, while the others hold each instance's own state.
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.Databases.GLDSYS
Imports TELTANORSystem.Reporting
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.QSSNETBase.Extensions
Imports System.ComponentModel
Imports TELTANORSystem.UTILITY
Imports TELTANORSystem.Shared
Imports <xmlns:nsGLDSYS="http://www.teltanor.com/GLDSYS.xsd">


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmImportPV
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure MyBase.Dispose still runs if disposing the component container
        ' throws, so the form's handles are released either way.
        Try
            ' The container is only disposed on an explicit Dispose call (disposing True) and only
            ' if the designer created one; otherwise nothing is touched.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents qtbHeaderDesc As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents qacAccount As TELTANORSystem.GUI.Controls.TELTANORAccountClass
    Friend WithEvents grpAccountClass As System.Windows.Forms.GroupBox
    Friend WithEvents tsmVerbose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbVerbose As System.Windows.Forms.ToolStripButton
    Friend WithEvents qlFY As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qlDiNo As TELTANORSystem.GUI.Controls.TELTANORLabel
    ''' <summary>
    ''' Private WithEvents columns can be wired to handlers in this class, but code outside the
    ''' class cannot reach them.
    ''' </summary>
    Private WithEvents colLine As DataGridViewTextBoxColumn
    Private WithEvents colPV As DataGridViewTextBoxColumn
    Private WithEvents colAcctNumber As DataGridViewTextBoxColumn
    Private WithEvents colVendor As DataGridViewTextBoxColumn
    Private WithEvents colVenAddr As DataGridViewTextBoxColumn
    Private WithEvents colVenname As DataGridViewTextBoxColumn
    Private WithEvents colDescription As DataGridViewTextBoxColumn
    Private WithEvents colDescription2 As DataGridViewTextBoxColumn
    Private WithEvents col1099 As Global.System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents colUT As Global.System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents colInvDate As Global.System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents colAmt As Global.System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents colVenAcct As DataGridViewTextBoxColumn
    Private WithEvents colSeparateCheck As DataGridViewTextBoxColumn
    Private WithEvents colPaymentDueDate As DataGridViewTextBoxColumn
    Private WithEvents colDiscountFlag As DataGridViewTextBoxColumn
    Private WithEvents colError As DataGridViewTextBoxColumn

    ''' <summary>
    ''' Because it is Shared, every instance of the form reads and writes one flag.
    ''' </summary>
    Public Shared _IsLoaded As Boolean

    Private Const _PV_LINES_LIMIT As Integer = 80 'Don't access directly, use PVLinesLimit

    ''' <summary>
    ''' WithEvents lets this form handle the bulk-validation object's events through Handles clauses
    ''' while the field is assigned.
    ''' </summary>
    Private WithEvents _AccountsBulkValidation As AccountsBulkValidation

    Private WithEvents _MessageForm As frmMessage

    ''' <summary>
    ''' The three message-form flags start as False and keep that value until code sets them.
    ''' </summary>
    Private _MessageFormResponded As Boolean

    Private _MessageFormCancelled As Boolean

    Private _MessageFormOkayed As Boolean

    Private _ValidationTagChanged As Boolean

    Private _SSManager As TELTANORSystem.TELTANORNetBase.TELTANORStatusStripManager

    Private _Masterfile As LinkNode  '''Whatever is being dealt with  in a particular form

    ''' <summary>
    ''' Shared, so the batch environment is shared by every open instance of this form rather than
    ''' held per instance.
    ''' </summary>
    Private Shared _currBatchEnvironment As GlobalServerCalls.BatchEnvironment
    Private _ValidationFailedMsg As String
    Private _ControlToFocus As Control
    Private _GridCellToFocus As Point
    Private _Loading As Boolean

    ''' <summary>
    ''' Both dictionaries are Nothing until assigned, and their string keys use the default
    ''' case-sensitive comparer.
    ''' </summary>
    Private _pvdic As Dictionary(Of String, GlobalServerCalls.PVImport)

    Private _VendorNameDic As Dictionary(Of String, String)

    Private _CurrDistrict As DISTRICT

    ''' <summary>
    ''' The non-generic SortedList keeps its entries ordered by key as they are added.
    ''' </summary>
    Private _PVNumbersToAddToPVSearchResultsSL As SortedList
    Private _MySoftwareDate As Date

    ''' <summary>
    ''' A VB Collection uses 1-based indexes, unlike the zero-based Dictionary and SortedList fields
    ''' above.
    ''' </summary>
    Private colErrors As Collection


    Private _MySortCheck As Boolean
    Private _MyVerboseCheck As Boolean

End Class
