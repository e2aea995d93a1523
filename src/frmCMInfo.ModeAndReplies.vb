' Manages the credit memo form's data mode, its vendor-related properties, its status-bar text and
' its handling of server replies. Setting Mode can ask the user to confirm when there are unsaved
' edits, then clears the dirty flag and runs the setup for the new mode. ProcessCMInfo and
' ProcessDuplicateInvoice handle EntryPoint._SCB.NotifyReceiveComplete, and each removes itself
' from that event once it takes a reply. Both read the shared reply state in lngReturnStat and
' EntryPoint._Records, and both set _IsProcessing while they work.
Option Explicit On

Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.TELTANORNetBase

Partial Public Class frmCMInfo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' _SkipValidation is set before the base class processes WM_CLOSE, so the flag is already true
    ''' when Windows Forms raises the form's closing events for that message.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As Message)
        If m.Msg = WM_CLOSE Then
            _SkipValidation = True
        End If
        MyBase.WndProc(m)
    End Sub

#Disable Warning IDE0044 ' Add readonly modifier
#Enable Warning IDE0044 ' Add readonly modifier

    Public Property Mode As TELTANOREnumerations.DATA_FORM_MODE
        Get
            Return _mode
        End Get
        Set(value As TELTANOREnumerations.DATA_FORM_MODE)
            ' Confirmation is asked only when the mode actually changes, the current mode is not
            ' inspect and there are unsaved edits. If the user declines, Exit Property leaves
            ' _mode and _isDirty unchanged and runs no setup.
            If (value <> _mode) AndAlso (_mode <> TELTANOREnumerations.DATA_FORM_MODE.INSPECT_MODE) AndAlso (_isDirty) Then
                ModeString(_mode)
                ModeString(value)
                If ConfirmChangeOfMode(_mode, value) = False Then
                    Exit Property
                End If
            End If

            ' This point is reached even when value equals the current mode, so assigning the same
            ' mode again still clears the dirty flag and reruns the mode setup.
            _mode = value
            _isDirty = False

            Me.SetFY()

            ' Modes other than the three listed get no setup call here, though SetFY has already
            ' run.
            Select Case _mode
                Case TELTANOREnumerations.DATA_FORM_MODE.COPY_FROM_MODE
                    Me.cmdAddFrom(False)
                Case TELTANOREnumerations.DATA_FORM_MODE.CHANGE_MODE
                    Me.cmdChange()
                Case TELTANOREnumerations.DATA_FORM_MODE.INSPECT_MODE
                    Me.cmdInspect()
            End Select
        End Set
    End Property

    Friend Property CurrVendorRecord() As GlobalServerCalls.VendorRecord
        Get
            Return Me.UcVendorDisplay1.CurrVendorRecord
        End Get
        Set(Value As GlobalServerCalls.VendorRecord)
            ' Only the vendor number is written back to the display control. A Nothing record or a
            ' record with no number clears it to an empty string.
            If Value Is Nothing OrElse Value.Value.No Is Nothing Then
                Me.UcVendorDisplay1.VendorNumber = ""
            Else
                Me.UcVendorDisplay1.VendorNumber = Value.Value.No
            End If

        End Set
    End Property

    ''' <summary>
    ''' Stores and returns the caller's dictionary instance as is.
    ''' </summary>
    Friend Property CurrVendorAddtlAddresses() As SortedDictionary(Of String, GlobalServerCalls.VendorAddtlAddressRecord)
        Get
            Return Me._currVendorAddtlAddresses
        End Get
        Set(Value As SortedDictionary(Of String, GlobalServerCalls.VendorAddtlAddressRecord))
            Me._currVendorAddtlAddresses = Value
        End Set
    End Property

    Protected Friend Sub DisplayStatus(message As String)
        ' Blank or whitespace-only messages are kept out of the displayed-message list but are
        ' still passed to the status manager, so passing "" clears the status text.
        If Trim(message) <> "" Then
            AddDisplayedMessage("Credit Memos", message)
        End If
        If _SSManager IsNot Nothing Then
            Try
                _SSManager.setStatusMessage(message)
            Catch ex As Exception
                'just try and put something there
            End Try
        End If
    End Sub

    ''' <summary>
    ''' The string "not supplied" marks an argument the caller left out, so only the labels whose
    ''' arguments were passed are updated. Passing "" blanks a label. HoldFlag controls only whether
    ''' the hold label is visible.
    ''' </summary>
    Public Sub DisplayExtraInfo(Optional ByVal taxid As String = "not supplied", Optional ByVal WrNo As String = "not supplied", Optional ByVal DatePaid As String = "not supplied", Optional ByVal HoldFlag As String = "not supplied")
        Try
            If taxid <> "not supplied" Then
                Me.tsslTaxID.Text = taxid
            End If

            If WrNo <> "not supplied" Then
                Me.tsslWarrantNo.Text = WrNo
            End If

            If DatePaid <> "not supplied" Then
                Me.tsslDatePaid.Text = DatePaid
            End If

            If HoldFlag <> "not supplied" Then
                Me.tsslHoldFlag.Visible = HPYesNoToBoolean(HoldFlag)
            End If


        Catch ex As Exception

        End Try
    End Sub
    Private Sub DisplayMode(theMode As TELTANOREnumerations.DATA_FORM_MODE, Optional ByVal extraMessage As String = "")

        If Me._SSManager IsNot Nothing Then
            Try
                Me._SSManager.DataAccessModePanel.Visible = True
                ' extraMessage is appended directly after the mode text with no separator, so
                ' callers must supply their own leading space.
                Me._SSManager.DataAccessModePanel.Text = ModeString(theMode) + extraMessage
            Catch ex As Exception
                'just try and put something there
            End Try
        End If
    End Sub

    Protected Friend Sub ProcessCMInfo(sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, strInfo As String, ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
        ' The expected reply id depends on the mode: copy-from expects 06.02 and every other mode
        ' expects 06.03.
        Dim CMExpectedSocketResponseID = "GLD.AP.GENERAL.06.03"
        If Me._mode = TELTANOREnumerations.DATA_FORM_MODE.COPY_FROM_MODE Then
            CMExpectedSocketResponseID = "GLD.AP.GENERAL.06.02"
        End If
        ' Only app, module and task are trimmed. For example, "GLD ", "AP", "GENERAL", "06" and
        ' "03" build "GLD.AP.GENERAL.06.03".
        Dim header = $"{Trim(MH.strTask_App)}.{Trim(MH.strTask_Module)}.{Trim(MH.strTask_Task)}.{MH.strCmd}.{MH.strOption}"

        ' A reply with another header returns before RemoveHandler runs, so the handler stays
        ' attached and keeps waiting for its own reply.
        If header <> CMExpectedSocketResponseID Then
            Exit Sub
        End If
        ' remove notify complete from handles
        RemoveHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf ProcessCMInfo

        Try
            _IsProcessing = True

            ' A return status of 4 takes the error path. Every other value is treated as a
            ' successful save.
            If lngReturnStat = 4 Then

                If EntryPoint._Records Is Nothing Then
                    EntryPoint.strRetMsg = "Unexpected error occurred"
                ElseIf IsNumeric(Strings.Left(EntryPoint._Records(0), 4)) = True Then
                    Dim RecordArry As String()
                    ' it is the line number and error message
                    RecordArry = EntryPoint.SplitRecords(EntryPoint._Records, 86, False)
                    Dim desc As String = ""
                    EntryPoint.strRetMsg = ""
                    Dim bOverdrawn As Boolean
                    desc = "The following error occurred: "

                    If UBound(RecordArry) > 0 Then
                        desc = "The following errors occurred: "
                    End If
                    For ind As Integer = 0 To UBound(RecordArry)
                        If RecordArry(ind).ToString().ToUpper().Contains("ACCOUNT OVERDRAWN") Then
                            bOverdrawn = True
                        End If
                        If IsNumeric(Mid(RecordArry(ind), 1, 4).Trim.TrimStart("0"c)) Then
                            EntryPoint.strRetMsg &= vbCrLf + "Line " + Mid(RecordArry(ind), 1, 4).Trim.TrimStart("0"c) + ": " + Mid(RecordArry(ind), 7).Trim + ", "
                        Else
                            EntryPoint.strRetMsg &= vbCrLf + Mid(RecordArry(ind), 7).Trim + ", "
                        End If
                    Next

                    ' Strips the trailing separator left by the last loop pass.
                    Do While EntryPoint.strRetMsg.EndsWith(", ")
                        EntryPoint.strRetMsg = EntryPoint.strRetMsg.TrimEnd(Nothing).TrimEnd(CChar(", "))

                    Loop
                    Dim messageOverDraw As String = ""
                    If (bOverdrawn = True) Then
                        messageOverDraw = vbCrLf + vbCrLf + "To authorize this transaction, use the override password for your district.  "
                    End If
                    MsgBox(desc + vbCrLf + Replace(EntryPoint.strRetMsg, ",", "") + messageOverDraw, MsgBoxStyle.Critical, "Error saving data")
                    ' The prefix is added after the dialog is shown, so only the status line
                    ' carries it.
                    If Me.Mode = TELTANOREnumerations.DATA_FORM_MODE.COPY_FROM_MODE Then
                        EntryPoint.strRetMsg = "Cannot add Credit Memo because " & EntryPoint.strRetMsg
                    ElseIf Me.Mode = TELTANOREnumerations.DATA_FORM_MODE.CHANGE_MODE Then
                        EntryPoint.strRetMsg = "Cannot change this Credit Memo because " & EntryPoint.strRetMsg
                    End If
                    Me.ResetGridRowColors()
                Else
                    EntryPoint.strRetMsg = "Cannot add Credit Memo because errors occurred while adding detail lines"
                    Me.ResetGridRowColors()
                End If
                ' Line breaks become two spaces so the whole message fits on a single status line.
                Me.DisplayStatus(Replace(EntryPoint.strRetMsg, vbCrLf, "  "))
            Else
                Select Case lngReturnStat
                    Case Else
                        ' When strSaveOption is "Return", the form closes after the save. The last
                        ' record holds the memo number. _isDirty and _FormIsClosing are set before
                        ' Close, so the close runs with no pending-change state.
                        If strSaveOption = "Return" Then
                            If Me.Mode = TELTANOREnumerations.DATA_FORM_MODE.CHANGE_MODE Then
                                MsgBox("Credit Memo " + Trim(EntryPoint._Records(UBound(EntryPoint._Records))) + " successfully updated", MsgBoxStyle.Information, "CM update successful")
                            Else
                                Me._LastAddedTnxNumber = Trim(EntryPoint._Records(UBound(EntryPoint._Records)))
                                MsgBox("Credit Memo " + Trim(EntryPoint._Records(UBound(EntryPoint._Records))) + " successfully added", MsgBoxStyle.Information, "CM add successful")
                            End If
                            _isDirty = False
                            _FormIsClosing = True
                            Me.Close()
                        Else
                            Try
                                If Me.Mode = TELTANOREnumerations.DATA_FORM_MODE.CHANGE_MODE Then
                                    ' On the change path the memo number comes from record 0. The
                                    ' cached header is then updated from the screen so it matches
                                    ' what was just saved.
                                    MsgBox("Credit Memo " + Trim(EntryPoint._Records(0)) + " successfully updated")
                                    _CMData._PVHeaderData.PVHeader.AphdInvDate = Me.qdpInvoiceDate.DateOnScreen
                                    _CMData._PVHeaderData.PVHeader.AphdPaymentDueDate = Me.qdpPaymentDue.DateOnScreen
                                    _CMData._PVHeaderData.PVHeader.AphdViInv = qtbDescription.Text
                                    _CMData._PVHeaderData.PVHeader.AphdViVe = VendorNumber
                                Else
                                    ' The add path keeps the form open for more entry. It hides
                                    ' the record navigation and the change and inspect buttons,
                                    ' and it re-enables row editing.
                                    strFundErrorMsg = ""
                                    _LastAddedTnxNumber = Trim(EntryPoint._Records(UBound(EntryPoint._Records)))
                                    MsgBox("Credit Memo " + _LastAddedTnxNumber + " successfully added")
                                    tsSeparator1.Visible = False
                                    tsbFirst.Visible = False
                                    tsbPrevious.Visible = False
                                    tsbNext.Visible = False
                                    tsbLast.Visible = False
                                    Me.qgCM.Columns("colAcctLookup").Visible = True
                                    tsbDeleteRow.Enabled = True
                                    tsbChange.Visible = False
                                    Me.ChangeMenuItem.Visible = Me.tsbChange.Visible
                                    tsbInspect.Visible = False

                                    ' A grid with exactly one row blocks new rows. Any other count
                                    ' allows them.
                                    If Me.qgCM.RowCount = 1 Then
                                        Me.qgCM.AllowAddNew = False
                                        Me.qgCM.AllowUserToAddRows = False
                                    Else
                                        Me.qgCM.AllowAddNew = True
                                        Me.qgCM.AllowUserToAddRows = True
                                    End If
                                    Me.DisplayStatus(EntryPoint.strRetMsg & "")
                                End If

                            Catch ex As Exception
                                ' Reaching this handler means the server already accepted the save
                                ' and only the screen update failed, so the wording differs from
                                ' the outer handler's message.
                                MsgBox("The Credit Memo was saved, but the screen could not be fully updated: " + ex.Message, MsgBoxStyle.Exclamation, "Credit Memos")
                            End Try
                        End If
                End Select
            End If

        Catch ex As Exception
            MsgBox("An error occurred while processing the save result: " + ex.Message, MsgBoxStyle.Critical, "Error saving data")
        Finally
            ' Runs whatever path the reply takes, including one that raised an exception.
            _IsProcessing = False
        End Try

    End Sub


    ''' <summary>
    ''' There is no header check here, so the first reply received is handled and the handler
    ''' detaches at once.
    ''' </summary>
    Protected Friend Sub ProcessDuplicateInvoice(sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, strInfo As String, ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)

        RemoveHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf ProcessDuplicateInvoice

        _IsProcessing = True


        ' On status 4 the user decides. Yes sets booDuplicateInvoice to False and any other answer
        ' sets it to True. Any other status leaves the flag as it was.
        If lngReturnStat = 4 Then

            If MessageBox.Show("Duplication: " + Trim(strInfo) + System.Environment.NewLine + " Do you still want to add it?", "Confirm Adding",
            MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1, "OK",
            "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0) = Windows.Forms.DialogResult.Yes Then

                booDuplicateInvoice = False
            Else
                booDuplicateInvoice = True
            End If
        End If
        _IsProcessing = False

    End Sub

    ''' <summary>
    ''' This property and the two below forward directly to UcVendorDisplay1 and keep no copy, so
    ''' they always reflect the control's current state.
    ''' </summary>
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


    Public ReadOnly Property VendorValid As Boolean
        Get
            Return UcVendorDisplay1.IsVendorValid
        End Get
    End Property

End Class
