' Holds the travel claim form's state and its display plumbing. Security flags and counters live
' in fields. Vendor properties pass through to the vendor display control. The constructor sets up
' the account grid, fiscal year and budget type flag. Three status-bar handlers hand a progress
' subscription from one to the next in a cycle: start, then progress, then close. The Mode
' property blocks a switch when there are unsaved changes and the user declines, or when the
' record belongs to another fiscal year; otherwise it updates the status bar and runs the matching
' command.
#Region "Option Statements"
option explicit on
option strict on
#End Region

#Region "Imports"

Imports System.Security
Imports CybeLia.Constants
Imports TELTANORNetDatabases.VendorMasterfile
Imports TELTANORSystem.TELTANORDictionaries
Imports TELTANORSystem.clsErrorHandling
Imports TELTANORSystem.clsStringExtensions
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORInputBox
Imports TELTANORSystem.TELTANORMsgBox
Imports TELTANORSystem.QSSNETForms
Imports TELTANORSystem.QSSNETBase.TELTANORClass
Imports TELTANORSystem.TELTANORNetBase

#End Region

Partial Class frmTCInfo
    Inherits System.Windows.Forms.Form

#Region "Controls"

#End Region

#Region "Fields"

   Private _NeedASearch As Boolean = False
   ''' <summary>
   ''' Both security flags are read once, when the form instance is built, so a rights change made
   ''' while the form is open is not seen here.
   ''' </summary>
   Private _ApplicationWritable As Boolean = SystemSecurityManager.IsApplicationWritable()
   Private _NodeWritable As Boolean = SystemSecurityManager.IsNodeWritable("TC")

   Private WithEvents _AccountsValidator As AccountsValidator
   Private WithEvents _MessageForm As frmMessage

   Private _PVTable As New DataTable
   Private _IsProcessing As Boolean = false

   Private booAcctClassChange As Boolean = False
   Private booPaymentChange As Boolean = False
   Private booAcctError As Boolean = False
   Private booAcctCheck As Boolean = False
   Private booFormLoaded As Boolean = False

   ''' <summary>
   ''' Each of the three range groups has a Boolean flag and three min/max string pairs, all
   ''' starting empty.
   ''' </summary>
   Private booRange1 As Boolean = False
   Private minRange11 As String = ""
   Private maxRange11 As String = ""
   Private minRange12 As String = ""
   Private maxRange12 As String = ""
   Private minRange13 As String = ""
   Private maxRange13 As String = ""

   Private booRange2 As Boolean = False
   Private minRange21 As String = ""
   Private maxRange21 As String = ""
   Private minRange22 As String = ""
   Private maxRange22 As String = ""
   Private minRange23 As String = ""
   Private maxRange23 As String = ""

   Private booRange3 As Boolean = False
   Private minRange31 As String = ""
   Private maxRange31 As String = ""
   Private minRange32 As String = ""
   Private maxRange32 As String = ""
   Private minRange33 As String = ""
   Private maxRange33 As String = ""

   Private booLocalUseValidation As Boolean = False


   Private _FormLoaded As Boolean = False
   Private _FormCaption As String = "Travel Claim "
   Private _mode As DATA_FORM_MODE = _TCMode

    Private _KeepMsg As Boolean = False
    Private _isDirty As Boolean = False
    Private _SelectedVendorAddressIndex As Integer = -1
    Private _SaveEnabled As Boolean = True
    Private _SavedTCNo As String = ""
    ''' <summary>
    ''' Starts as W; the constructor may replace it with a letter taken from the user's security
    ''' string.
    ''' </summary>
    Private _BudgetTypeFlagTC As String = "W"

   Public _ReadyToProcessData As Boolean = False
   Public _AutonumberOn As Boolean = False


   Private _ValidAcctBals As New Dictionary(Of String, Double)

   Private COLACCTLOOKUPINDEX As Integer = 0

#End Region

#Region "Properties"
   Private ReadOnly Property VendorValid As Boolean
      Get
         Return UcVendorDisplay1.IsVendorValid
      End Get
   End Property

   Public Property VendorAddress As String
      Get
         Return UcVendorDisplay1.VendorAddress
      End Get
      Set(value As String)
         UcVendorDisplay1.VendorAddress = value
      End Set
   End Property

   Public Property VendorNumber As String
      Get
         Return UcVendorDisplay1.VendorNumber
      End Get
      Set(value As String)
         UcVendorDisplay1.VendorNumber = value
      End Set
   End Property
#End Region

#Region "Methods"
    ''' <summary>
    ''' The setter copies only the record's No into the display control; a Nothing record, or one
    ''' whose No is Nothing, clears the vendor number to an empty string.
    ''' </summary>
    Friend Property CurrVendorRecord As GlobalServerCalls.VendorRecord
        Get
            Return UcVendorDisplay1.CurrVendorRecord
        End Get
        Set(value As GlobalServerCalls.VendorRecord)
            If value IsNot Nothing AndAlso value.Value.No IsNot Nothing Then
                UcVendorDisplay1.VendorNumber = value.Value.No
            Else
                UcVendorDisplay1.VendorNumber = ""
            End If

        End Set
    End Property
#End Region

#Region "Subs"

    ''' <summary>
    ''' On WM_CLOSE, _SkipValidation is set before the base class handles the message, so code that
    ''' checks it during the close already sees it as True.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        If m.Msg = WM_CLOSE Then
            _SkipValidation = True
        End If
        MyBase.WndProc(m)
    End Sub

    Public Sub New()
        InitializeComponent()
        ' The account class is set up for the district that matches the user's district number and
        ' year.
        SetUpAccountClass(qacAccount, GetDistrict(UserDiNo, UserYear), True)

        With qgTC
            'Account2
            Try
                .GlobalGLDSYSDistrict = DirectCast(objDistrict, IMasterfileRetriever)
                .Columns.Item("colAcctNumber").HeaderText = objDistrict.AcctTitle.Trim
                .Columns.Item("colAcctNumber").HeaderCell.Style.Font = New Font("Courier New", 9.0!, FontStyle.Regular)
                .Columns.Item("colAcctNumber").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            Catch ex As Exception
            End Try
        End With

        ' ClearForm runs before SetFY and before the budget flag is reset.
        ClearForm()
        SetFY()
        _BudgetTypeFlagTC = "W"
        Try
            ' The budget flag is the 50th character (index 49) of the security string, and the
            ' length check keeps Substring from throwing. For example, an R at that position sets
            ' the flag to R, while a blank or any letter other than W, R or A leaves it as W.
            If UserSecurityManager.USERSEC_APYPMT.Value IsNot Nothing AndAlso UserSecurityManager.USERSEC_APYPMT.Value.Length >= 50 Then
                Dim BudF As String = UserSecurityManager.USERSEC_APYPMT.Value.Substring(49, 1)
                If Not String.IsNullOrEmpty(Trim(BudF)) AndAlso "WRA".Contains(BudF) Then
                    _BudgetTypeFlagTC = BudF
                End If
            End If
        Catch ex As Exception
        End Try

        ' Both attachment controls, the toolbar button and the menu item, follow the module's
        ' access result.
        attachmentinfo = AttachmentsManager.GetAttachmentAccessForModule("TC")
        tsbAttachments.Enabled = attachmentinfo.HasAccess
        tsmAttachments.Enabled = attachmentinfo.HasAccess

    End Sub

   ''' <summary>
   ''' Only StartProgress is hooked at first; the other two handlers attach themselves as the cycle
   ''' moves on.
   ''' </summary>
   Private Sub RegisterEventDelegates()
      AddHandler EntryPoint._SSCB.StartProgress, AddressOf StartProgressInStatusBar
   End Sub

   Private Sub UpdateProgressinStatusBar(ByVal sender As Object, ByVal progress As Integer, ByVal MSG As String)
      ' Removing the handler before adding it keeps exactly one CloseProgress subscription,
      ' however many progress events arrive.
      RemoveHandler EntryPoint._SSCB.CloseProgress, AddressOf CloseProgressInStatusBar
      AddHandler EntryPoint._SSCB.CloseProgress, AddressOf CloseProgressInStatusBar
      _SSManager.setProgress(progress)

   End Sub

   Private Sub StartProgressInStatusBar(ByVal sender As Object)
      ' The handler unhooks itself so that a second StartProgress before a close does not add a
      ' second Progress subscription.
      RemoveHandler EntryPoint._SSCB.StartProgress, AddressOf StartProgressInStatusBar
      AddHandler EntryPoint._SSCB.Progress, AddressOf UpdateProgressinStatusBar
      _SSManager.ProgressbarPanel.Visible = True
   End Sub

   Private Sub CloseProgressInStatusBar(ByVal sender As Object)
      ' Closing removes the close and progress handlers and re-arms StartProgress, so the next run
      ' starts the cycle again.
      RemoveHandler EntryPoint._SSCB.CloseProgress, AddressOf CloseProgressInStatusBar
      RemoveHandler EntryPoint._SSCB.Progress, AddressOf UpdateProgressinStatusBar
      AddHandler EntryPoint._SSCB.StartProgress, AddressOf StartProgressInStatusBar
      _SSManager.ProgressbarPanel.Visible = False
   End Sub

   Public Overloads Property Mode As DATA_FORM_MODE
      Get
         Return _mode
      End Get
      Set(value As DATA_FORM_MODE)
            Dim AllowChange As Boolean

            ' Confirmation is asked only when the mode really changes, the current mode is not
            ' inspect, and there are unsaved edits. If the user declines, nothing changes.
            If value <> _mode AndAlso _mode <> DATA_FORM_MODE.INSPECT_MODE Then
                If _isDirty Then
                    AllowChange = modGlobal.ConfirmChangeOfMode(_mode, value)
                    If Not AllowChange Then
                        Exit Property
                    End If
                End If
            End If

            ' A change request for a PV whose year differs from UserYear is refused: a status
            ' message is shown and the method returns before _mode is assigned, so the current
            ' mode stays.
            If value = DATA_FORM_MODE.CHANGE_MODE AndAlso _TCData IsNot Nothing AndAlso _TCData._PVHeaderData.PVHeader.AphdYear IsNot Nothing AndAlso _TCData._PVHeaderData.PVHeader.AphdYear <> UserYear Then
                value = DATA_FORM_MODE.INSPECT_MODE
                DisplayStatus("the PV not in FY " & GetFullYear(UserYear) & " so it cannot be changed")
                Return
            End If

            ' The mode is stored and shown, and the dirty flag is cleared, before the mode command
            ' runs, so the command starts from a clean state.
            _mode = value
            DisplayMode(value)
            ClearDirtyFlag()

            Select Case value
                Case DATA_FORM_MODE.ADD_MODE
                    ' Add mode fills the fiscal year with the user's year before cmdAdd runs.
                    qtbFY.Text = UserYear
                    cmdAdd()
                Case DATA_FORM_MODE.CHANGE_MODE
                    cmdChange()

                Case DATA_FORM_MODE.INSPECT_MODE
                    cmdInspect()

            End Select
      End Set
   End Property

   Public Sub cmdAddFrom()
      'dunno that it makes sense to have an add from here...seeing as how we are not going to be
      'assigning numbers here
      If Mode = DATA_FORM_MODE.ADD_MODE Then
         cmdPaymentInformation(Mode)
            tsbSaveandStay.Enabled = _ApplicationWritable
            tsbSaveandStay.Visible = True

            tsbSaveandReturn.Enabled = _ApplicationWritable
            tsbSaveandReturn.Visible = True

            tsbDelete.Enabled = False
            tsbChange.Enabled = False
            tsbInspect.Enabled = False

            tsbFirst.Enabled = False
            tsbPrevious.Enabled = False
            tsbNext.Enabled = False
            tsbLast.Enabled = False

            ' The menu items copy the toolbar states, so they must be set after the toolbar
            ' buttons.
            SaveAndReturnMenuItem.Enabled = tsbSaveandReturn.Enabled
            SaveAndStayMenuItem.Enabled = tsbSaveandStay.Enabled
            DeleteRecordMenuItem.Enabled = tsbDelete.Enabled
            ChangeMenuItem.Enabled = tsbChange.Enabled
            InspectMenuItem.Enabled = tsbInspect.Enabled

            FirstRecordMenuItem.Enabled = tsbFirst.Enabled
            PreviousRecordMenuItem.Enabled = tsbPrevious.Enabled
            NextRecordMenuItem.Enabled = tsbNext.Enabled
            LastRecordMenuItem.Enabled = tsbLast.Enabled

         qgTC.Columns(C_COL_ACCTLOOKUP).Visible = True
      End If
   End Sub

    Protected Friend Sub DisplayStatus(ByVal message As String)
        ' While _KeepDisplayedMsg is set, new messages are dropped entirely and are not logged
        ' either.
        If _KeepDisplayedMsg Then Return
        If Trim(message) <> "" Then modGlobal.AddDisplayedMessage("Travel Claims", message)
        If _SSManager IsNot Nothing Then
            Try
                ' The status panel shows a single line, so each CRLF becomes a period and two
                ' spaces; for example "Saved" CRLF "TC 12" becomes "Saved.  TC 12".
                If message.Contains(vbCrLf) Then message = Replace(message, vbCrLf, ".  ")
                _SSManager.setStatusMessage(message)
            Catch

            End Try

        End If
    End Sub

    ''' <summary>
    ''' The literal "not supplied" is a sentinel that leaves a label unchanged. Any other value,
    ''' even an empty string, overwrites it. The hold flag only toggles the indicator's visibility.
    ''' </summary>
    Public Sub DisplayExtraInfo(Optional ByVal taxid As String = "not supplied", Optional ByVal WrNo As String = "not supplied", Optional ByVal DatePaid As String = "not supplied",
   Optional ByVal HoldFlag As String = "not supplied")
        Try
            If taxid <> "not supplied" Then
                tsslTaxID.Text = taxid
            End If
            If WrNo <> "not supplied" Then
                tsslWarrantNo.Text = WrNo
            End If
            If DatePaid <> "not supplied" Then
                tsslDatePaid.Text = DatePaid
            End If
            If HoldFlag <> "not supplied" Then
                tsslHoldFlag.Visible = HPYesNoToBoolean(HoldFlag)
            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub DisplayMode(theMode As DATA_FORM_MODE, Optional extraMessage As String = "")
        If _SSManager IsNot Nothing Then
            Try
                _SSManager.DataAccessModePanel.Visible = True
                ' The mode text and any extra message are joined with nothing between them, so a
                ' caller must supply its own separator.
                _SSManager.DataAccessModePanel.Text = modGlobal.ModeString(theMode) & extraMessage
            Catch

            End Try

        End If
    End Sub

#End Region 'Subs

End Class
