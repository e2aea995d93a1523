' Handles the liability form's editing mode, its status-strip text, the server's replies to a save
' and to a duplicate-invoice check, and the toolbar commands. Commands enter through cmdCentral,
' which either moves the record cursor and switches to inspect mode through the Mode property, or
' starts a save, delete, print or close. A save reply arrives on the shared socket notification
' and is handled by ProcessLBInfo, which unhooks itself once it sees its own reply and then
' reports errors or success. The vendor properties pass straight through to the vendor display
' control. The flags _mode, _isDirty, _IsProcessing and _FormIsClosing are shared by these paths.
Imports System.Web
Imports System.Web.UI.WebControls

Imports TELTANOR.Data.Access

Imports teltanorNetWCFServicesWrapper
Imports Telerik.Web.UI
Imports TELTANOR.Services.Wrappers
Imports TELTANOR.Utilities
Imports TELTANOR.Global.Server.Models
Imports TELTANOR.Global.Server.StoreProcedures
Imports QSSNETStMaint.modStMaint
Imports CybeLia.General_Interface_Module
Imports CybeLiaAPI

Imports System.ComponentModel
Imports TELTANOR.Services.Preferences
Imports TELTANOR.Global.Server.Services
Imports TELTANOR.Interfaces.Services
Imports TELTANOR.Interfaces.ViewModels
Imports TELTANORNetRestClients
Imports CybeLia.modAPLBEditLoad
Imports QSSNETPOReqLookup
Imports QSSNETShared.GridAttachments
Imports QSSNETShared.General_Interface_Module
Imports QSSNETStUtil.General_Interface_Module
Imports QSSNETCoStatLookups.modCoStatLookups
Imports QSSNETStBankAdj.General_Interface_Module
Imports QSSNETAPVouchers.General_Interface_Module

Partial Public Class frmLBInfo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The flag is set before the base handler runs, so it is already true when the base processing
    ''' of WM_CLOSE starts the form's closing sequence.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        If m.Msg = WM_CLOSE Then   'This is being done in reaction to the ALT+F4 key press.
            _SkipValidation = True
        End If
        MyBase.WndProc(m)
    End Sub

    ''' <summary>
    ''' The setter asks for confirmation only when the value differs, the current mode is not
    ''' inspect mode and there are unsaved edits; otherwise the change counts as confirmed. For
    ''' example, going from change mode with edits to inspect mode calls ConfirmChangeOfMode, and if
    ''' that returns False, _mode stays in change mode. Assigning the current mode again still runs
    ''' that mode's command.
    ''' </summary>
    Public Property Mode() As TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE
        Get
            Return _mode
        End Get
        Set(ByVal Value As TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE)
            Dim modeChangeConfirmed As Boolean
            modeChangeConfirmed = True
            If Value <> _mode Then
                If (_mode <> TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.INSPECT_MODE) Then
                    If _isDirty Then
                        ModeString(_mode)
                        ModeString(Value)
                        modeChangeConfirmed = ConfirmChangeOfMode(_mode, Value)
                    End If
                End If
            End If

            If modeChangeConfirmed Then
                _mode = Value
                ' The dirty flag is cleared before the mode's command runs, so the new mode starts
                ' with no pending edits recorded.
                _isDirty = False

                Select Case Value

                    Case TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.ADD_MODE
                        cmdAddFrom()
                    Case TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.CHANGE_MODE
                        cmdChange()
                    Case TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.INSPECT_MODE
                        cmdInspect()
                    ' Any other mode is stored, but no command runs for it.
                    Case Else
                End Select
            End If
        End Set
    End Property
    ''' <summary>
    ''' Reading comes from the vendor display control, but setting only passes the record's number
    ''' through VendorNumber; Nothing clears the number to an empty string.
    ''' </summary>
    Friend Property CurrVendorRecord() As GlobalServerCalls.VendorRecord
        Get
            Return UcVendorDisplay1.CurrVendorRecord
        End Get
        Set(ByVal value As GlobalServerCalls.VendorRecord)
            If value IsNot Nothing Then VendorNumber = value.Value.No Else VendorNumber = ""
        End Set
    End Property
    ''' <summary>
    ''' A message that is blank after trimming is still sent to the status panel but is not added to
    ''' the "Liabilities" message list. The status strip is created lazily here, and failures in
    ''' either step are ignored.
    ''' </summary>
    Protected Friend Sub DisplayStatus(ByVal message As String)
        If Trim(message) <> "" Then
            AddDisplayedMessage("Liabilities", message)
        End If
        '- Make sure we have created the status strip items before trying to 
        '-     get information from them 
        If (_SSManager Is Nothing) Then
            Try
                SetUpStatusStrips()
            Catch ex As Exception

            End Try
        End If

        '-- Display the message in the message panel 
        Try
            _SSManager.setStatusMessage(message)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' The "not supplied" default acts as a marker, so callers can update only the fields they
    ''' pass. An empty string is a real value and blanks the label. HoldFlag does not set text: it
    ''' is converted to a Boolean that shows or hides the hold label.
    ''' </summary>
    Public Sub DisplayExtraInfo(Optional ByVal taxid As String = "not supplied",
                   Optional ByVal WrNo As String = "not supplied",
                   Optional ByVal DatePaid As String = "not supplied",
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
    ''' <summary>
    ''' The mode text and extraMessage are joined with no separator, so callers must include any
    ''' spacing in extraMessage.
    ''' </summary>
    Private Sub DisplayMode(ByVal theMode As TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE, Optional ByVal extraMessage As String = "")
        '- Make sure we have created the status strip items before trying to 
        '-     get information from them
        If (_SSManager Is Nothing) Then
            Try
                SetUpStatusStrips()
            Catch ex As Exception

            End Try
        End If

        Try

            _SSManager.DataAccessModePanel.Visible = True
            _SSManager.DataAccessModePanel.Text = ModeString(theMode) & extraMessage
        Catch ex As Exception
        End Try

    End Sub


    ''' <summary>
    ''' Handles a save reply from the socket notification. Replies whose header does not match the
    ''' expected save task are ignored, and the handler stays attached for later replies.
    ''' </summary>
    Protected Friend Sub ProcessLBInfo(ByVal sender As System.Object, ByRef MH As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy.ServerRequestStatus)
        Dim strErrors As String
        Dim intLine As Integer
        Dim strCompare As String
        Dim saReturn() As String
        Dim bOverdrawn As Boolean

        ' The expected key ends in "05.02" for a save in add mode and in "05.03" for a save in
        ' change mode.
        strCompare = "GLD.AP.GENERAL.05.02"
        If Mode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.CHANGE_MODE Then
            strCompare = "GLD.AP.GENERAL.05.03"
        End If

        '- Check to see that the information is what we expect. If so, process.
        '- Else, pay no attention
        If Trim(MH.strTask_App) & "." & Trim(MH.strTask_Module) & "." & Trim(MH.strTask_Task) & "." & MH.strCmd & "." & MH.strOption = strCompare AndAlso MH.strCmd = "05" Then
            ' The handler detaches only after a matching reply, so one save is answered at most
            ' once.
            RemoveHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf ProcessLBInfo


            '-- Set some globals
            _IsProcessing = True
            ' The outcome comes from lngReturnStat, which is checked against the error status; any
            ' other status is treated as success.
            Select Case lngReturnStat
                Case TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy.enmServerReturnStatus.SvRetStatErrors
                    If EntryPoint._Records Is Nothing Then
                        'An unexpected error has occurred
                        EntryPoint.strRetMsg = "Unexpected error occurred"
                    ElseIf IsNumeric(Microsoft.VisualBasic.Left(EntryPoint._Records(0), 4)) Then

                        saReturn = SplitRecords(EntryPoint._Records, 86, False)
                        strErrors = ""
                        EntryPoint.strRetMsg = ""

                        strErrors = "The following error occurred: "
                        ' The heading becomes plural when the split leaves more than one record
                        ' (UBound greater than 0).
                        If UBound(saReturn) > 0 Then
                            strErrors = "The following errors occurred: "
                        End If

                        For intLine = 0 To UBound(saReturn)
                            If saReturn(intLine).ToString.ToUpper.Contains("ACCOUNT OVERDRAWN") Then
                                bOverdrawn = True
                            End If
                            If Mid(saReturn(intLine), 1, 4).Trim.TrimStart("0"c) = "" Then
                                EntryPoint.strRetMsg = EntryPoint.strRetMsg & Mid(saReturn(intLine), 7).Trim & ", "
                            Else
                                EntryPoint.strRetMsg = EntryPoint.strRetMsg & "Line " & Mid(saReturn(intLine), 1, 4).Trim.TrimStart("0"c) & ": " & Mid(saReturn(intLine), 7).Trim & ", "
                            End If
                        Next

                        ' Trim removes the trailing space and TrimEnd removes the comma, and the
                        ' loop repeats while another ", " is left at the end.
                        Do While EntryPoint.strRetMsg.EndsWith(", ")
                            EntryPoint.strRetMsg = EntryPoint.strRetMsg.Trim.TrimEnd(","c)
                        Loop
                        Dim strOverridePassword As String = ""
                        If bOverdrawn Then
                            strOverridePassword = vbCrLf & vbCrLf & "To authorize this transaction, use the override password for your district.  "
                        End If
                        ' Replace removes every comma from the text shown in the box, including
                        ' any inside the server's messages. strRetMsg keeps its separators for the
                        ' status line.
                        MsgBox(strErrors & vbCrLf & Replace(EntryPoint.strRetMsg, ",", "") & strOverridePassword, MsgBoxStyle.Critical, "Error saving data")
                        EntryPoint.strRetMsg = "Cannot add Liability because " & EntryPoint.strRetMsg
                        ResetGridRowColors()
                    Else
                        ' Without numbered records, the server's raw strInfo, if any, is added in
                        ' parentheses so that some detail still reaches the status line.
                        EntryPoint.strRetMsg = "Cannot add Liability because errors occurred while adding detail lines"
                        If Not String.IsNullOrEmpty(strInfo) Then
                            EntryPoint.strRetMsg += ": (" & strInfo & ")"
                        End If
                        ResetGridRowColors()
                    End If
                    DisplayStatus(EntryPoint.strRetMsg)

                Case Else
                    ' For a save-and-return, the liability number shown is the last returned
                    ' record in both modes.
                    If strSaveOption = "Return" Then
                        'CLOSE THE FORM
                        If _mode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.CHANGE_MODE Then
                            MsgBox("Liability " & Trim(EntryPoint._Records(UBound(EntryPoint._Records))) & " successfully updated", MsgBoxStyle.Information, "LB update successful")
                            EntryPoint._mainForm.DisplayStatus("Liability " & Trim(EntryPoint._Records(UBound(EntryPoint._Records))) & " successfully updated", "", False, False)
                        Else
                            MsgBox("Liability " & Trim(EntryPoint._Records(UBound(EntryPoint._Records))) & " successfully added", MsgBoxStyle.Information, "LB add successful")
                            EntryPoint._mainForm.DisplayStatus("Liability " & Trim(EntryPoint._Records(UBound(EntryPoint._Records))) & " successfully added", "", False, False)
                        End If
                        ' Closed by cmdSaveLBInfo once its wait for this reply has ended.
                        _FormIsClosing = True
                    Else
                        ' For a save-and-stay, change mode reads the liability number from the
                        ' first record, while add mode reads it from the last. Any exception skips
                        ' the remaining steps without a message.
                        Try
                            If _mode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.CHANGE_MODE Then
                                MsgBox("Liability " & Trim(EntryPoint._Records(0)) & " successfully updated")
                                EntryPoint._mainForm.DisplayStatus("Liability " & Trim(EntryPoint._Records(0)) & " successfully updated", "", False, False)
                                ' In change mode the saved screen values are copied into the
                                ' cached header, so the cache matches what was just sent.
                                _LBData._PVHeaderData.PVHeader.AphdInvDate = qdpInvoiceDate.DateOnScreen
                                _LBData._PVHeaderData.PVHeader.AphdPaymentDueDate = qdpPaymentDue.DateOnScreen
                                _LBData._PVHeaderData.PVHeader.AphdViInv = qtbDescription.Text
                                _LBData._PVHeaderData.PVHeader.AphdDiscountPct = qtbDiscount.Text
                                _LBData._PVHeaderData.PVHeader.AphdViVe = VendorNumber
                            Else
                                strFundErrorMsg = ""
                                MsgBox("Liability " & Trim(EntryPoint._Records(UBound(EntryPoint._Records))) & " successfully added", MsgBoxStyle.Information, "LB add successful")
                                EntryPoint.strRetMsg = "Liability " & Trim(EntryPoint._Records(UBound(EntryPoint._Records))) & " successfully added"
                                EntryPoint._mainForm.DisplayStatus(EntryPoint.strRetMsg, "", False, False)
                                ' After an add in stay mode, record navigation and the change and
                                ' inspect buttons are hidden, and grid column 0 is shown.
                                tsSeparator1.Visible = False
                                tsbFirst.Visible = False
                                tsbPrevious.Visible = False
                                tsbNext.Visible = False
                                tsbLast.Visible = False
                                qgLB.Columns(0).Visible = True
                                ' Enabled only if the form is still in add mode when this line is
                                ' evaluated.
                                tsbDeleteRow.Enabled = (Mode() = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.ADD_MODE)
                                tsbChange.Visible = False
                                tsbInspect.Visible = False
                                ' A grid holding exactly one row stops new rows from being added;
                                ' a grid with any other row count allows them.
                                If qgLB.RowCount = 1 Then
                                    qgLB.AllowAddNew = False
                                    qgLB.AllowUserToAddRows = False
                                Else
                                    qgLB.AllowAddNew = True
                                    qgLB.AllowUserToAddRows = True
                                End If

                                DisplayStatus(EntryPoint.strRetMsg)
                            End If
                        Catch ex As Exception

                        End Try
                    End If

            End Select
            ' _IsProcessing is raised and cleared only on the matched path, so an ignored reply
            ' never changes it.
            _IsProcessing = False
        End If
    End Sub

    ''' <summary>
    ''' Unlike ProcessLBInfo, this handler detaches on the first reply it receives without checking
    ''' the header. On an error status the user decides whether to keep the duplicate: Yes sets
    ''' booDuplicateInvoice to False and No sets it to True. On any other status booDuplicateInvoice
    ''' is left as it was.
    ''' </summary>
    Protected Friend Sub ProcessDuplicateInvoice(ByVal sender As System.Object, ByRef MH As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy.ServerRequestStatus)

        RemoveHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf ProcessDuplicateInvoice
        _IsProcessing = True
        Select Case lngReturnStat
            Case TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy.enmServerReturnStatus.SvRetStatErrors
                Dim answer As New DialogResult
                ' The question uses Yes/No buttons with the first button, Yes, as the default, and
                ' the server's trimmed text is shown after "Duplication: ".
                answer = MessageBox.Show("Duplication: " + Trim(strInfo) + System.Environment.NewLine + " Do you still want to add it?", "Confirm Adding", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1, "OK", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, System.Windows.Forms.HorizontalAlignment.Left, False, "OK", 0)
                If answer = DialogResult.Yes Then booDuplicateInvoice = False Else booDuplicateInvoice = True
        End Select
        _IsProcessing = False
    End Sub


    ''' <summary>
    ''' The vendor properties below store nothing on the form; every read and write goes to
    ''' UcVendorDisplay1.
    ''' </summary>
    Public Property VendorAddress() As String
        Set(value As String)
            UcVendorDisplay1.VendorAddress = value
        End Set
        Get
            Return UcVendorDisplay1.VendorAddress
        End Get
    End Property
    Public Property VendorNumber() As String
        Set(value As String)
            UcVendorDisplay1.VendorNumber = value
        End Set
        Get
            Return UcVendorDisplay1.VendorNumber
        End Get
    End Property
    ''' <summary>
    ''' The control's IsVendorValid result is returned through a String-typed property.
    ''' </summary>
    Public ReadOnly Property VendorValid() As String
        Get
            Return UcVendorDisplay1.IsVendorValid

        End Get
    End Property

    ''' <summary>
    ''' True while cmdCentral runs a command.
    ''' </summary>
    Private _inCmdCentral As Boolean

    ''' <summary>
    ''' Sends each toolbar command to its handler. Exit Select and normal completion both reach the
    ''' line that clears _inCmdCentral, so the guard is released on every path that does not throw.
    ''' </summary>
    Private Sub cmdCentral(ByVal strCommand As String)
        ' _inCmdCentral guards against re-entry. Any command arriving while another is still running is
        ' ignored.
        If _inCmdCentral Then Exit Sub
        _inCmdCentral = True
        Select Case strCommand
            Case "First"
                Me.Cursor = Cursors.WaitCursor
                MoveCursor("First")
                ' Setting inspect mode may be refused by the user; the check that follows reads
                ' Mode again to see whether the switch happened.
                Mode() = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.INSPECT_MODE
                ' Mode stays unchanged when the user declines to discard changes, so the
                ' delete-button refresh is skipped.
                If Mode <> TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.INSPECT_MODE Then Me.Cursor = Cursors.Default : Exit Select
                EnableDelete()
                Me.Cursor = Cursors.Default
            Case "Previous"
                Me.Cursor = Cursors.WaitCursor
                MoveCursor("Prev")
                Mode() = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.INSPECT_MODE
                If Mode <> TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.INSPECT_MODE Then Me.Cursor = Cursors.Default : Exit Select
                EnableDelete()
                Me.Cursor = Cursors.Default
            Case "Next"
                Me.Cursor = Cursors.WaitCursor
                MoveCursor("Next")
                Mode() = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.INSPECT_MODE
                If Mode <> TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.INSPECT_MODE Then Me.Cursor = Cursors.Default : Exit Select
                EnableDelete()
                Me.Cursor = Cursors.Default
            Case "Last"
                Me.Cursor = Cursors.WaitCursor
                MoveCursor("Last")
                Mode() = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.INSPECT_MODE
                If Mode <> TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.INSPECT_MODE Then Me.Cursor = Cursors.Default : Exit Select
                EnableDelete()
                Me.Cursor = Cursors.Default
            Case "Inspect"
                ' booCancel is set before the mode switch, so it is already true while cmdInspect
                ' runs.
                booCancel = True
                Mode() = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.INSPECT_MODE
            Case "Change"
                Mode() = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.CHANGE_MODE
            Case "SaveandReturn"
                ' "Return" and "Stay" are the same words ProcessLBInfo compares strSaveOption with
                ' to decide whether to close after a successful save.
                cmdSaveLBInfo("Return")
            Case "SaveandStay"
                cmdSaveLBInfo("Stay")
            Case "Delete"
                cmdDelete()
            Case "Cancel"
                ' _FormIsClosing is raised before Close so that the closing sequence already sees
                ' it.
                _FormIsClosing = True
                Me.Close()
            Case "GridOutput"
                qgLB.OutputGrid()
            Case "Instaprint"
                cmdInstaprint()
        End Select
        _inCmdCentral = False

    End Sub
End Class
