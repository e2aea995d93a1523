' Declares the controls of a designer-built preferences form, along with the events and fields
' that the rest of the class works with. Most options appear as a CheckBox paired with a
' TELTANORLabel that shares its suffix. The option groups cover local tabbing keys, the PO and CL
' auto-select choices, and the reuse of batch, invoice and invoice date. The class also exposes
' two events that other forms can subscribe to, and keeps fonts, colours and load-state flags as
' private or public fields.
Imports NDA.DataLayer

Imports System.Data.SqlClient
Imports TELTANORSystem.GUI

Imports TELTANORSystem.shared

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmPreferences
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring each control WithEvents lets methods in this partial class bind to its events
    ''' through Handles clauses instead of AddHandler.
    ''' </summary>
    Friend WithEvents chkLocalSetting_UseEnterKeyToTabForward As System.Windows.Forms.CheckBox
    Friend WithEvents chkLocalSetting_UsePlusShiftPlusToTabForwardBackward As System.Windows.Forms.CheckBox
    Friend WithEvents qlLocalSetting_AutoTabAtTheEndOfEntryFields As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qlLocalSetting_UseAsteriskToAddNewRow As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qlLocalSetting_UseSlashToTabBackward As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qlLocalSetting_UseEnterKeyToTabForward As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qlLocalSetting_UsePlusShiftPlusToTabForwardBackward As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents btnSetToIXSARIXGlobalTabbingSettings As System.Windows.Forms.Button
    ''' <summary>
    ''' Each chk box here has a ql label with the same suffix, so a handler can find the label that
    ''' belongs to a given box by its name.
    ''' </summary>
    Friend WithEvents chkPOAutoSelect As System.Windows.Forms.CheckBox
    Friend WithEvents qlPOAutoSelect As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents chkCLAutoSelect As System.Windows.Forms.CheckBox
    Friend WithEvents qlCLAutoSelect As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents chkPOAutoSelectSearch As System.Windows.Forms.CheckBox
    Friend WithEvents qlPOAutoSelectSearch As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents chkCLAutoSelectSearch As System.Windows.Forms.CheckBox
    Friend WithEvents qlCLAutoSelectSearch As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel1 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents picInvoiceDateTipIP As System.Windows.Forms.PictureBox
    Friend WithEvents TeltanorLabel4 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qlReuseBatchCurrentIP As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents chkReuseBatchIP As System.Windows.Forms.CheckBox
    Friend WithEvents chkReuseInvoiceIP As System.Windows.Forms.CheckBox
    Friend WithEvents chkReuseInvoiceDateIP As System.Windows.Forms.CheckBox
    Friend WithEvents qlReuseBatchIP As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qlReuseInvoiceDateIP As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qlReuseInvoiceIP As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qlReuseInvoiceDateCurrentIP As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qlReuseInvoiceCurrentIP As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel12 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qlBatchDescriptionIP As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qchkInvoicePayment As System.Windows.Forms.CheckBox
    Friend WithEvents TeltanorLabel5 As TELTANORSystem.GUI.Controls.TELTANORLabel

    ''' <summary>
    ''' Subscribers attach with AddHandler or through a WithEvents reference to the form; RaiseEvent
    ''' does nothing when no handler is attached.
    ''' </summary>
    Public Event PrefChangedPVImportSort As _PrefChangedPVImportSortEventHandler
    Public Event PrefChangedPVImportVerbose As _PrefChangedPVImportVerboseEventHandler

#Region "Properties/Variables"
#Region "Variables"

    ''' <summary>
    ''' These Font objects live as long as the form, so the same two instances can be reused
    ''' wherever a font is assigned.
    ''' </summary>
    Private _UnderlineFont As Font
    Private _RegularFont As Font

    'This is just in case the check boxes get the change event triggered early
    '  so we can set AffectedUnAffected after that.
    Private _forceBatchSearch As Boolean

    ''' <summary>
    ''' Starts False like any Boolean field; because it is Public, code outside the form can read or
    ''' set it.
    ''' </summary>
    Public _FormLoaded As Boolean

    ''' <summary>
    ''' Color is a structure, so both fields hold Color.Empty until they are assigned.
    ''' </summary>
    Private _TreeBackColor As Color
    Private _TreeForeColor As Color

#End Region
#End Region

End Class
