<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmEMInfo
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The base Dispose sits in Finally so it still runs if disposing the component list
        ' throws. components stays Nothing when the designer adds no components, so it is checked
        ' before use.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents LiabilityPosted As DataGridViewTextBoxColumn
    Friend WithEvents colLiabilityPending As DataGridViewTextBoxColumn
    Friend WithEvents colAccountToRoll As DataGridViewTextBoxColumn
    Friend WithEvents colLiability As DataGridViewTextBoxColumn
    Friend WithEvents colRoll As DataGridViewTextBoxColumn
    Friend WithEvents colInvoiceDateL As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2Column
    Friend WithEvents colInvoiceDescL As DataGridViewTextBoxColumn
    Friend WithEvents colInvoiceDateR As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2Column
    Friend WithEvents colInvoiceDescR As DataGridViewTextBoxColumn

#Region " Class Variables and Constructor "

    Private _SSManager As TELTANORSystem.TELTANORNetBase.TELTANORStatusStripManager

    ''' <summary>
    ''' Shared, so this one reference is shared by all instances of the form rather than held by
    ''' each one.
    ''' </summary>
    Private Shared _emForm As frmEMInfo

    Private _model As EndOfYearMassTransactionsManager.POAccountRecordsViewModel

    ''' <summary>
    ''' Being ReadOnly, this can be set only here or in a constructor.
    ''' </summary>
    Private ReadOnly DefaultHederBackColor As System.Drawing.Color
    Private _ATTCHPO As Boolean
    Private _ATTCHPM As Boolean
    Private _ATTCHRQ As Boolean
    Private _formLoading As Boolean

    ''' <summary>
    ''' Shared field initializers run once, in the order they are written, the first time the class
    ''' is used. currFY must stay above DateRanges: if it came after, DateRanges would be built with
    ''' currFY still 0, New Date would throw for year 0, and the class could not load. The value is
    ''' also read only once, so a later change of UserYear does not reach it.
    ''' </summary>
    Private Shared currFY As Integer = CInt(modGlobal.GetFullYear(TELTANORSystem.TELTANORNetBase.TELTANORClass.UserYear))
    ''' <summary>
    ''' ReadOnly only stops the field from being pointed at another object. Because the field is
    ''' Shared, this single POAttachmentInfo is shared by every instance of the form, and its
    ''' members can still change.
    ''' </summary>
    Private Shared ReadOnly CurrentAttachmentInfo As New EndOfYearMassTransactionsManager.POAttachmentInfo()
    ''' <summary>
    ''' Four three-month spans in list order Jul–Sep, Oct–Dec, Jan–Mar, Apr–Jun of fiscal year
    ''' currFY, which runs from July 1 of the year before to June 30 of currFY. For example, the
    ''' first entry runs from July 1 to September 30 of currFY - 1. End dates have no time part, so a value
    ''' later in the day on the last date is greater than the end date if the two are compared
    ''' directly.
    ''' </summary>
    Private Shared DateRanges As Tuple(Of Date, Date)() = {
        New Tuple(Of Date, Date)(New Date(currFY - 1, 07, 01), New Date(currFY - 1, 09, 30)),
        New Tuple(Of Date, Date)(New Date(currFY - 1, 10, 01), New Date(currFY - 1, 12, 31)),
        New Tuple(Of Date, Date)(New Date(currFY, 01, 01), New Date(currFY, 03, 31)),
        New Tuple(Of Date, Date)(New Date(currFY, 04, 01), New Date(currFY, 06, 30))
    }
#End Region

End Class
