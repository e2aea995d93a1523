' Holds the designer-managed half of a Windows Forms user control. It declares the hosted labels,
' text boxes, date pickers, panel and group box as fields, and it publishes three events for a
' host to subscribe to. When the control is disposed, it tears down the component container.
' Disposal follows the standard pattern: managed components are freed only on an explicit dispose,
' and control always passes to the base class afterwards.
Imports TELTANORSystem.INIT
Imports TELTANORSystem.DataFactory
Imports TELTANORSystem.GUI
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.GUI.Controls.Grid
Imports TELTANORSystem.GUI.ImageResources
Imports TELTANORSystem.GUI.Libraries
Imports TELTANORSystem.GUI.Libraries.POReqLookup
Imports TELTANORSystem.GUI.Graphics
Imports TELTANORSystem.SharedData
Imports TELTANORSystem.SharedData.TELTANORMisc
Imports TELTANORSystem.UserMessaging
Imports TELTANORSystem.Validation

Imports System.Data.SqlClient
Imports System.Drawing.Imaging
Imports System.Security.Cryptography
Imports OLAPDataObjects
Imports OfficeOpenXml


Imports TELTANORSystem.DataConnection
Imports System.Data.SqlClient.SqlParameter
Imports ZalmeViaServicesWrapper
Imports TELTANORSystem.GUI.Libraries.POReqLookup.QSSPOReqLookup


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucTMMoveHoldPayments
    Inherits System.Windows.Forms.UserControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring these WithEvents lets Handles clauses stay bound when a field is reassigned, and
    ''' Friend makes each control reachable from anywhere in the same assembly.
    ''' </summary>
    Friend WithEvents TeltanorTextBox19 As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents TeltanorLabel21 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel22 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorDateTimePicker23 As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
    Friend WithEvents TeltanorTextBox14 As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel23 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorTextBox15 As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorDateTimePicker24 As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
    Friend WithEvents TeltanorLabel24 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel25 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorTextBox16 As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents TeltanorTextBox9 As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel16 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel17 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel18 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorTextBox10 As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorTextBox11 As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel19 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorTextBox12 As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorTextBox13 As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel20 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qlSize1 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qlSize2 As TELTANORSystem.GUI.Controls.TELTANORLabel

    ''' <summary>
    ''' Each event's signature comes from its named delegate type. Raising one with no subscribers
    ''' does nothing, so a host may attach only the events it needs.
    ''' </summary>
    Public Event NotifyComplete As NotifyCompleteEventHandler
    Public Event NotifyCompleteCL As NotifyCompleteCLEventHandler
    Public Event AccomodateMe As AccomodateMeEventHandler

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base class releases the window handle and child
        ' controls even if disposing the container throws.
        Try
            ' When disposing is False the call comes from the finalizer, where other managed
            ' objects may already be gone, so the container is skipped. The container is also
            ' Nothing if no component required one.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
