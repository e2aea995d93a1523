' Constructors and the maintenance launcher for a payment-record form. The parameterless
' constructor builds the controls, lays out the account picker and its neighbouring labels, and
' enables attachments from module access. The other two constructors chain onto it: the first sets
' the mode, and the second then stores the fiscal years, the batch environment and the payment
' records. ShowEMPaymentMaintenanceScreen checks the batch state and rights in change mode, then
' creates or reuses a single change dialog, refreshes it and shows it. Shared flags hold the
' application and node writability, and each instance's permission fields are derived from them.
#Region "Imports"

Imports System.ComponentModel
Imports TELTANORSystem
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.Databases
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORNetControlsAPI
Imports TELTANORSystem.TELTANORNetShared
Imports TELTANORSystem.TELTANORRestClients

#End Region 'Imports

Partial Public Class frmPCL020Info
    Inherits System.Windows.Forms.Form
    Implements IDataForm

#Region "Controls"

#End Region 'Controls

#Region "Public Events"

#End Region 'Public Events

#Region "Public Constructors"

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        SetupIcons()
        SetUpStatusStrips()

        ' The form is cleared before the account picker is configured, so the picker setup below
        ' works on an empty form.
        ClearForm()

        With qacAccount
            SetUpAccountClass(qacAccount, objDistrict, False)

            'set the text of the qac label to the district description
            .AssociateLabelText = objDistrict.AcctTitle.Trim
            SetDroppedWidthQAC(qacAccount)

            ' Labels move only when the picker's right edge passes 490. For example, Left 300 and
            ' Width 250 give 550, so lblEstablished moves to 560, and lblStatus moves to 560 plus
            ' lblEstablished's width plus 10.
            If .Left + .Width > 490 Then
                lblEstablished.Left = .Left + .Width + 10
                TeltanorLabel5.Left = lblEstablished.Left
                lblStatus.Left = lblEstablished.Left + lblEstablished.Width + 10
                ' TeltanorLabel8 sits 3 pixels left of lblStatus rather than flush with it.
                TeltanorLabel8.Left = lblStatus.Left - 3
            End If
        End With

        ' _IsOverrideMode is Shared, so the override menu item's state is decided by one value
        ' common to every instance of this form.
        OverridePWMenuItem.Enabled = Not _IsOverrideMode

        ' The toolbar button and the menu item both follow the same HasAccess result for the "CL"
        ' module.
        attachmentinfo = AttachmentsManager.GetAttachmentAccessForModule("CL")
        tsbAttachments.Enabled = attachmentinfo.HasAccess
        tsmAttachments.Enabled = attachmentinfo.HasAccess

    End Sub

    Public Sub New(ByVal mode As DATA_FORM_MODE)

        ' Chaining runs the full control setup first, so SetFormMode acts on an initialised form,
        ' and _mode is set before it runs.
        Me.New()
        Me._mode = mode

        SetFormMode(mode)

    End Sub

    Public Sub New(ByVal mode As DATA_FORM_MODE, ByVal PayablesRecord As PCL010Manager.PayablesDetail, ByVal emRecords As PCL020Manager.EMPaymentRecords,
        ByVal ipFY As String, ByVal ipLastFY As String)
        ' Because of this chaining, SetFormMode runs before the fiscal years and records below are
        ' assigned.
        Me.New(mode)

        CurrFY = ipFY
        LastFY = ipLastFY

        Try
            ' Only the first environment returned is used. If the call fails, or returns no
            ' element so that index 0 throws, the environment becomes Nothing, and change mode
            ' later refuses with a status message.
            CurrBatchEnvironment = GlobalServerCalls.GetBatchEnvironments(_MySocketProxy, New GlobalServerCalls.GetBatchEnvironmentParms(TELTANORClass.UserDiNo, CurrFY,
            False))(0)
        Catch ex As Exception
            CurrBatchEnvironment = Nothing
        End Try

        CurrPayablesRecord = PayablesRecord
        CurrEMPaymentRecords = emRecords

    End Sub

    ''' <summary>
    ''' In change mode this refuses to open the dialog when the batch is not open, when the batch
    ''' number is over 8999 without rights, or when the X batch due-date status forbids it. In
    ''' delete mode a deleted vendor only gives a warning. Any exception is reported in the status
    ''' line and leaves the dialog unshown.
    ''' </summary>
    Private Sub ShowEMPaymentMaintenanceScreen()

        Try

            ' If the clone is not an EMPaymentRecords, TryCast yields Nothing and the method
            ' leaves without any message.
            ClonedEMPaymentRecords = TryCast(CurrEMPaymentRecords.Clone, PCL020Manager.EMPaymentRecords)

            If ClonedEMPaymentRecords Is Nothing Then Exit Sub


            If Mode = DATA_FORM_MODE.CHANGE_MODE Then

                If CurrBatchEnvironment Is Nothing Then
                    DisplayStatus("Can't change transaction line since the batch environment could not be read")
                    Exit Sub
                End If

                ' A batch type of NONE skips every batch check below.
                If CurrBatchEnvironment.BatchType <> BATCH_TYPE.NONE Then

                    If CurrEMPaymentRecord IsNot Nothing Then
                        ' The batch record is read from the server each time, so the open-status
                        ' and number checks use its current state.
                        CurrEMPaymentRecord.Batch = GlobalServerCalls.GetBatchRecord(_MySocketProxy, New GlobalServerCalls.GetBatchRecordParms(TELTANORClass.UserDiNo, CurrFY, CurrEMPaymentRecord.Value.Batch.ToString))
                    End If

                    ' With no payment record or no batch, the remaining checks are skipped and the
                    ' dialog opens.
                    If CurrEMPaymentRecord Is Nothing OrElse CurrEMPaymentRecord.Batch Is Nothing Then
                    Else

                        Dim bolException As Boolean = False
                        Try
                            ' A payables status containing "R" bypasses the open-batch check. Any
                            ' exception while reading it leaves the flag False, so the check still
                            ' applies.
                            bolException = CurrPayablesRecord.Value.Status.Contains("R")
                        Catch ex As Exception
                        End Try

                        If bolException = False Then
                            If CurrEMPaymentRecord.Batch.Status <> GlobalServerCalls.BatchRecord.BatchStatus.OPEN Then
                                DisplayStatus("Can't change transaction line since the batch is not open")
                                Exit Sub
                            End If
                        End If

                        Dim currbatchno As Integer
                        ' A batch number that is not numeric parses as 0 and passes the limit. For
                        ' "9001", opening is allowed only when the super-user flag is "Y" and
                        ' CanUse9xxx is set.
                        Integer.TryParse(CurrEMPaymentRecord.Batch.Value.No, currbatchno)
                        If currbatchno > 8999 Then
                            If _BCUPDTUserSec.super_user_flag <> "Y" OrElse UserSecurityManager.USERSEC_POPYMT.CanUse9xxx = False Then
                                DisplayStatus("Can't change from a batch over 8999")
                                Exit Sub
                            End If
                        End If

                        ' For an X batch with date control, only a blank, "T" or "R" due-date
                        ' status lets the change go ahead. Any other status is reported with its
                        ' description.
                        If CurrEMPaymentRecord.Batch.Value.Kind = "X" AndAlso CurrEMPaymentRecord.Batch.Value.XDateCtl = "Y" Then
                            Dim curDDStatus As String = Trim(CurrEMPaymentRecord.Value.XDdStatus).ToUpper
                            If curDDStatus <> "" AndAlso curDDStatus <> "T" AndAlso curDDStatus <> "R" Then
                                Dim tempStatus As String = APPTCDInfo.DueDateStatusDesc(Trim(CurrEMPaymentRecord.Value.XDdStatus).ToUpper)
                                DisplayStatus("Can't change this payment because the 'X' batch status is " & tempStatus)
                                Exit Sub
                            End If
                        End If

                    End If

                End If

            End If

            ' In delete mode, a deleted vendor only produces a warning box, and the dialog still
            ' opens afterwards.
            If Mode = DATA_FORM_MODE.DELETE_MODE AndAlso CurrVendorRecord IsNot Nothing AndAlso HPYesNoToBoolean(CurrVendorRecord.Value.Deleted) Then

                MsgBox("WARNING!" + vbNewLine + "The Vendor associated with this PO has been deleted.", MsgBoxStyle.Exclamation, "Vendor Deleted Warning")

            End If

            ' Only one change dialog is kept. A new one is built when none exists yet or the
            ' previous one was disposed, and constructor errors go to the outer handler's status
            ' line.
            If _frmChangePCL020 Is Nothing Then
                Try
                    _frmChangePCL020 = New frmChangePCL020(CurrTransactionLineIdx, Mode, CurrPayablesRecord, CurrEMPaymentRecords,
                        CurrEMPaymentRecord, CurrVendorRecord, CurrVendorAddtlAddresses, CurrAccountRecord, CurrBalance, CurrFY,
                        LastFY, qacAccount.FormattedText, UcVendorDisplay1.VendorHoldMessage, VendorNumber)
                Catch ex As Exception
                    Throw
                End Try

            ElseIf _frmChangePCL020.IsDisposed Then
                Try
                    _frmChangePCL020 = New frmChangePCL020(CurrTransactionLineIdx, Mode, CurrPayablesRecord, CurrEMPaymentRecords,
                        CurrEMPaymentRecord, CurrVendorRecord, CurrVendorAddtlAddresses, CurrAccountRecord, CurrBalance, CurrFY,
                        LastFY, qacAccount.FormattedText, UcVendorDisplay1.VendorHoldMessage, VendorNumber)
                Catch ex As Exception
                    Throw
                End Try
            Else
                ' A live dialog is reused by copying this form's current records, fiscal years,
                ' line index and texts into it. Any error while copying is ignored, and the dialog
                ' is still refreshed and shown.
                Try
                    _frmChangePCL020.Mode = Mode
                    With _frmChangePCL020
                        .CurrPayablesRecord = CurrPayablesRecord
                        .CurrEMPaymentRecords = CurrEMPaymentRecords
                        .CurrEMPaymentRecord = CurrEMPaymentRecord
                        .CurrVendorRecord = CurrVendorRecord
                        .CurrVendorAddtlAddresses = CurrVendorAddtlAddresses
                        .CurrAccountRecord = CurrAccountRecord
                        .CurrBalance = CurrBalance
                        .CurrFY = CurrFY
                        .LastFY = LastFY
                        .CurrTransactionLineIdx = CurrTransactionLineIdx
                        .FormattedAcctClass = qacAccount.FormattedText
                        .VendorMessage = UcVendorDisplay1.VendorHoldMessage
                        .Mode = Mode
                    End With
                Catch ex As Exception
                End Try
            End If
            ' A reused dialog keeps the lists of the mode it was opened in, so its lists and balance are
            ' read again for this line's mode before it is shown.
            _frmChangePCL020.DisplayData(True)

            Try
                ' The flag is set before ShowForm. If ShowForm throws, it stays set only while the
                ' dialog is visible, and the error is shown in the status line.
                _ChangeFormShowing = True
                _frmChangePCL020.ShowForm(Me)
            Catch exp1 As InvalidOperationException
                _ChangeFormShowing = _frmChangePCL020.Visible
                DisplayStatus(exp1.Message)
            Catch ex1 As Exception
                _ChangeFormShowing = _frmChangePCL020.Visible
                DisplayStatus(ex1.Message)
            End Try

        Catch ex As Exception
            ' Any other failure, including a rethrown constructor error, ends up as a status-line
            ' message.
            DisplayStatus(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Returns True only when the application and the "CL" node are writable and PCL020 change
    ''' rights are granted. As a side effect it sets the change button's tooltip to either the
    ''' refusal reason or the standard text.
    ''' </summary>
    Private Function IsChangeModeAllowed(ByVal PurchaseOrderRec As PurchaseOrderInfo) As Boolean

        If Not (_ApplicationWritable And _NodeWritable And UserSecurityManager.USERSEC_PCL020.ChangeAllowed) Then
            Me.tsbChange.ToolTipText = "Can't change EM Payment because you don't have appropriate rights."
            IsChangeModeAllowed = False
        Else
            Me.tsbChange.ToolTipText = STR_CHANGE 'want standard tips for the rest of the form
            IsChangeModeAllowed = True
        End If

    End Function

#End Region 'Public Constructors

#Region "Private Variables"

    ''' <summary>
    ''' These Shared initialisers are evaluated once, when the class is first used, so later changes
    ''' in writability are not picked up by new instances.
    ''' </summary>
    Private Shared _IsOverrideMode As Boolean = False
    Private Shared _ApplicationWritable As Boolean = SystemSecurityManager.IsApplicationWritable
    Private Shared _NodeWritable As Boolean = SystemSecurityManager.IsNodeWritable("CL")

#End Region 'Private Variables

#Region "Private Fields"

    Private _AutonumberOn As Boolean = False
    Private _currBalance As Double = 0.0
    Private _hatchColor As Color = Color.White
    ''' <summary>
    ''' Change and delete permission start from writability alone. The PCL020 security right is
    ''' checked separately, in IsChangeModeAllowed.
    ''' </summary>
    Private _isChangeModeAllowed As Boolean = _ApplicationWritable And _NodeWritable
    Private _isDeleteAllowed As Boolean = _ApplicationWritable And _NodeWritable
    Private _SaveEnabled As Boolean = True
    ''' <summary>
    ''' Starts at -1, outside the range of valid row indexes.
    ''' </summary>
    Private _CurrentRow As Integer = -1

#End Region 'Private Fields

#Region "Private Constants"

#End Region 'Private Constants

End Class
