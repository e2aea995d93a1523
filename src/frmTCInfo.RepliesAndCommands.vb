Option Strict Off
Option Explicit On
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORNetDatabases
Imports CybeLia.modGlobal
Imports CybeLia.frmMain
Imports TELTANORSystem.TELTANORNetBase.TELTANORLogging
Imports TELTANORSystem.GUI

Partial Public Class frmTCInfo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles the server reply to a travel claim save. On failure it lists the errors by line and
    ''' keeps SaveSucceeded False. On success it reports the claim number and any fund warnings,
    ''' then closes or stays, based on strSaveOption.
    ''' </summary>
    Protected Friend Sub ProcessTCInfo(ByVal sender As Object, ByRef MH As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy.ServerRequestStatus)

        '**************************************************************************
        'DESCRIPTION:  Routine responsible for handling AP TC communications from the server. 
        'PARAMETERS:   sender - the source which generated the event. 
        '              MH - Message Header received from the server.
        '              strInfo - Information contained within the message.
        '              ServerReqStatus - Response code received with the message.
        'RETURNS:      
        '**************************************************************************
        Dim Records() As String

        Dim booOverdraw As Boolean
        Dim strMessage As String

        Dim strTCMode As String

        '********************************************************************************************
        strTCMode = "GLD.AP.GENERAL.04.03" 'Change mode
        ' The header key built below must equal this string exactly. Change mode expects option 03
        ' and add mode expects option 02.
        If _mode = TELTANOREnumerations.DATA_FORM_MODE.dfAdd Then strTCMode = "GLD.AP.GENERAL.04.02" 'Add mode

        '************************************************************************************************************************
        'NOTE: added strTCMode parameter to this comparison
        If Trim(MH.strTask_App) & "." & Trim(MH.strTask_Module) & "." & Trim(MH.strTask_Task) & "." & MH.strCmd & "." & MH.strOption = strTCMode Then
            If MH.strCmd = "04" Then
                ' The handler removes itself once the header matches, so it runs once per save.
                ' Messages with other keys leave it attached.
                RemoveHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf ProcessTCInfo
                RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
                _IsProcessing = True
                EntryPoint.strRetMsg = "" 'Global variable used for any error information returned from server
                ' A return status of 4 is handled as a failed save. Every other status, including
                ' 5 (saved with warnings), is handled as saved.
                If lngReturnStat = 4 Then
                    'if save gives an error, set SaveSucceed to FALSE so that Override
                    'will try again.
                    SaveSucceeded = False
                    ' With no records returned, only a generic message is shown.
                    If EntryPoint._Records Is Nothing Then
                        EntryPoint.strRetMsg = "Unexpected error occurred"
                    ElseIf IsNumeric(Strings.Left(EntryPoint._Records(0), 4)) Then

                        Records = SplitRecords(EntryPoint._Records, 86, False)
                        strMessage = ""
                        EntryPoint.strRetMsg = ""

                        strMessage = "The following error occurred: "
                        ' The heading turns plural when more than one error record is returned.
                        If UBound(Records) > 0 Then
                            strMessage = "The following errors occurred: "
                        End If

                        Dim i As Integer
                        For i = 0 To UBound(Records)

                            'If the invoice needs to be approved because the account is over budget and they
                            'do not have permission to save invoices that do cause an account overdraft then
                            'add a message to the message string displayed to the user that let's them know
                            'that they need the override permission.
                            If Records(i).ToString.ToUpper.Contains("ACCOUNT OVERDRAWN") Then
                                ' Any record containing the overdraft text adds the override hint
                                ' below the error list.
                                booOverdraw = True
                            End If
                            EntryPoint.strRetMsg = EntryPoint.strRetMsg & vbNewLine & "Line " & Mid(Records(i), 1, 4).Trim.TrimStart("0"c) & ": " & Mid(Records(i), 7).Trim & ", "
                        Next i

                        'trim OFF trailing ", "
                        While EntryPoint.strRetMsg.EndsWith(", ")
                            ' TrimEnd() drops the trailing space, then TrimEnd(",") drops the
                            ' comma. The loop repeats while the text still ends in ", ".
                            EntryPoint.strRetMsg = EntryPoint.strRetMsg.TrimEnd().TrimEnd(","c)
                        End While

                        Dim strTopMsg As String 'Travel Order 8504
                        strTopMsg = ""
                        If (booOverdraw = True) Then
                            strTopMsg = vbCrLf & vbCrLf & _
                            "To authorize this transaction, use the override password for your district.  "
                        End If

                        DisplayStatus("Cannot add Travel Claim because " & EntryPoint.strRetMsg)
                        EntryPoint._mainForm.DisplayStatus("Cannot add Travel Claim because " & EntryPoint.strRetMsg, "", False, False)

                        ' Every comma is removed here, including any inside the server's own text,
                        ' so the dialog lists one error per line without separators.
                        MsgBox(strMessage & vbNewLine & Replace(EntryPoint.strRetMsg, ",", "") & strTopMsg, MsgBoxStyle.Critical, "Error saving data")

                        ' strRetMsg keeps the full sentence for callers reading it after this
                        ' handler.
                        EntryPoint.strRetMsg = "Cannot add Travel Claim because " & EntryPoint.strRetMsg

                        ResetGridRowColors()

                    Else
                        ' When the first record does not start with a line number, the raw message
                        ' text is reported instead.
                        EntryPoint.strRetMsg = "Cannot add Travel Claim because " & strInfo
                        ResetGridRowColors()
                    End If

                    ' Line breaks are removed so the status bars show a single line.
                    _SavedMsg = Replace(EntryPoint.strRetMsg, vbNewLine, "")

                    DisplayStatus(_SavedMsg)
                    EntryPoint._mainForm.DisplayStatus(_SavedMsg, "", False, False)

                Else
                    'if it saved successfully, set SaveSucceed to TRUE
                    SaveSucceeded = True
                    ClearDirtyFlag()

                    Dim warningStr As String
                    Dim RetArray() As String

                    'Check for return values regarding insufficient funds
                    RetArray = SplitRecords(EntryPoint._Records, 86, False)
                    strFundErrorMsg = ""
                    Dim strSaveDescription As String


                    If Mode = TELTANOREnumerations.DATA_FORM_MODE.dfChange Then
                        strSaveDescription = "TC update successful"
                    Else
                        strSaveDescription = "TC add successful"
                    End If

                    warningStr = ""
                    If lngReturnStat = 5 Then
                        warningStr = " with warning"
                        strSaveDescription = strSaveDescription & warningStr
                        strFundErrorMsg = vbNewLine & vbNewLine & " Warning: insufficient funds: " & vbNewLine
                        Dim i As Integer
                        ' The last record is skipped here because it carries the saved claim
                        ' number read below; only the records before it are fund warnings.
                        For i = 0 To UBound(RetArray) - 1
                            strFundErrorMsg = strFundErrorMsg & vbNewLine & "Line " & Mid(RetArray(i), 1, 4).Trim.TrimStart("0"c) & ": " & Mid(RetArray(i), 7).Trim & ", "
                        Next
                        'trim OFF trailing ", "
                        While strFundErrorMsg.EndsWith(", ")
                            strFundErrorMsg = strFundErrorMsg.TrimEnd().TrimEnd(","c)
                        End While
                    End If

                    ' The last returned record holds the number of the saved claim, whether or not
                    ' warnings precede it.
                    _SavedTCNo = Trim(EntryPoint._Records(UBound(EntryPoint._Records)))

                    If strSaveOption = "Return" Then
                        'returns to previous screen after saving
                        If Mode = TELTANOREnumerations.DATA_FORM_MODE.dfChange Then
                            _SavedMsg = "Travel Claim " & _SavedTCNo & " successfully updated" & strFundErrorMsg
                            DisplayStatus(_SavedMsg)
                            EntryPoint._mainForm.DisplayStatus(_SavedMsg, "", False, False)
                            MsgBox("Travel Claim " & _SavedTCNo & " successfully updated" & strFundErrorMsg, MsgBoxStyle.Information, strSaveDescription)
                        Else
                            ' The status bar gets only the short " with warning" suffix. The
                            ' dialog gets the full fund warning list.
                            _SavedMsg = "Travel Claim " & _SavedTCNo & " successfully added" & warningStr
                            DisplayStatus(_SavedMsg)
                            EntryPoint._mainForm.DisplayStatus(_SavedMsg, "", False, False)
                            MsgBox("Travel Claim " & _SavedTCNo & " successfully added" & strFundErrorMsg, MsgBoxStyle.Information, strSaveDescription)
                        End If
                        ' _FormIsClosing is set before Close so cmdPaymentInformation exits at
                        ' once during shutdown.
                        _FormIsClosing = True
                        Me.Close()
                    Else
                        'Removed Call bottom routine since it basically did everything the single bottom line of code did.
                        Try
                            If Mode = TELTANOREnumerations.DATA_FORM_MODE.dfChange Then
                                _SavedMsg = "Travel Claim " & _SavedTCNo & " successfully updated" & warningStr
                                DisplayStatus(_SavedMsg)
                                EntryPoint._mainForm.DisplayStatus(_SavedMsg, "", False, False)
                                MsgBox("Travel Claim " & _SavedTCNo & " successfully updated" & strFundErrorMsg, MsgBoxStyle.OkOnly, strSaveDescription)

                                'added to keep grid up to date
                                _TCData._PVHeaderData.PVHeader.AphdInvDate = qdpInvoiceDate.DateOnScreen
                                _TCData._PVHeaderData.PVHeader.AphdViInv = CType(qtbDescription, System.Windows.Forms.TextBox).Text
                                _TCData._PVHeaderData.PVHeader.AphdViVe = UcVendorDisplay1.VendorNumber
                            Else
                                ' In add-and-stay the fund list is cleared, so the warning shows
                                ' only through the dialog title and the status suffix.
                                strFundErrorMsg = ""
                                _SavedMsg = "Travel Claim " & _SavedTCNo & " successfully added" & warningStr
                                DisplayStatus(_SavedMsg)
                                EntryPoint._mainForm.DisplayStatus("Travel Claim " & _SavedTCNo & " successfully added" & strFundErrorMsg, "", False, False)
                                MsgBox("Travel Claim " & _SavedTCNo & " successfully added" & strFundErrorMsg, MsgBoxStyle.OkOnly, strSaveDescription)
                                ' After an add the screen stays in add mode for the next claim, so
                                ' record navigation and Change/Inspect are hidden.
                                tsSeparator1.Visible = False
                                tsbFirst.Visible = False
                                tsbPrevious.Visible = False
                                tsbNext.Visible = False
                                tsbLast.Visible = False
                                qgTC.Columns(C_COL_ACCTLOOKUP).Visible = True
                                tsbDeleteRow.Enabled = (Mode = TELTANOREnumerations.DATA_FORM_MODE.dfAdd) AndAlso _ApplicationWritable
                                tsbChange.Visible = False
                                tsbInspect.Visible = False

                                'Allows no more than 40 entries in the grid [defect #5221]
                                If qgTC.RowCount = 40 Then
                                    qgTC.AllowAddNew = False
                                    qgTC.AllowUserToAddRows = False
                                Else
                                    qgTC.AllowAddNew = True
                                    qgTC.AllowUserToAddRows = True
                                End If
                            End If
                        Catch ex As Exception
                            ' To be able to continue to bottom line below.
                        End Try

                    End If
                End If
                _IsProcessing = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' Handles the duplicate invoice check reply. Answering Yes clears booDuplicateInvoice so the
    ''' add can go ahead. A status other than 4 leaves the flag unchanged.
    ''' </summary>
    Protected Friend Sub ProcessDuplicateInvoice(ByVal sender As Object, ByRef MH As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy.ServerRequestStatus)

        '**************************************************************************
        'DESCRIPTION:  Routine responsible for handling AP TC communications from the server.  
        'PARAMETERS:   sender - the source which generated the event. 
        '              MH - Message Header received from the server.
        '              strInfo - Information contained within the message.
        '              ServerReqStatus - Response code received with the message.
        'RETURNS:      
        '**************************************************************************
        Dim DuplicationResponse As DialogResult
        Dim strTCMode As String

        '********************************************************************************************
        strTCMode = "GLD.AP.GENERAL.10.02"

        '************************************************************************************************************************
        'NOTE: added strTCMode parameter to this comparison
        If Trim(MH.strTask_App) & "." & Trim(MH.strTask_Module) & "." & Trim(MH.strTask_Task) & "." & MH.strCmd & "." & MH.strOption = strTCMode Then

            RemoveHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf ProcessDuplicateInvoice
            _IsProcessing = True
            If lngReturnStat = 4 Then
                'display the message to the user, if 'YES' pressed, call check duplicate back with message line set to ignore
                'if 'NO' pressed, go about normal business
                DuplicationResponse = MessageBox.Show("Duplication: " & Trim(strInfo) & Environment.NewLine & " Do you still want to add it?", "Confirm Adding", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1, "OK", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0)
                If DuplicationResponse = System.Windows.Forms.DialogResult.Yes Then
                    booDuplicateInvoice = False
                Else
                    booDuplicateInvoice = True
                End If
            End If
            _IsProcessing = False
        End If

    End Sub

    ''' <summary>
    ''' True while cmdCentral runs a command.
    ''' </summary>
    Private _RunningCommand As Boolean

    ''' <summary>
    ''' Runs one toolbar or menu command by name. Unknown names do nothing.
    ''' </summary>
    Private Sub cmdCentral(ByVal strCommand As String)

        '**************************************************************************
        'DESCRIPTION:  Routine managing central point of calls to initiate command processing.
        'PARAMETERS:   strCommand - command to be executed.
        'RETURNS:      
        '**************************************************************************

        If _RunningCommand Then Exit Sub

        ' _RunningCommand blocks re-entry while a command runs. It is cleared in Finally, so every
        ' path that leaves, including an exception, allows later commands again.
        _RunningCommand = True

        Try
        Select Case strCommand
            Case "First"
                Me.Cursor = Cursors.WaitCursor
                MoveCursor("First")
                Mode = TELTANOREnumerations.DATA_FORM_MODE.dfInquire
                If Mode = TELTANOREnumerations.DATA_FORM_MODE.dfInquire Then
                    EnableDelete()
                    Me.Cursor = Cursors.Default
                Else
                    Exit Sub
                End If
            Case "Previous"
                Me.Cursor = Cursors.WaitCursor

                MoveCursor("Prev")
                Mode = TELTANOREnumerations.DATA_FORM_MODE.dfInquire
                If Mode = TELTANOREnumerations.DATA_FORM_MODE.dfInquire Then
                    EnableDelete()
                    Me.Cursor = Cursors.Default
                Else
                    Exit Sub
                End If
            Case "Next"
                Me.Cursor = Cursors.WaitCursor

                MoveCursor("Next")
                Mode = TELTANOREnumerations.DATA_FORM_MODE.dfInquire
                If Mode = TELTANOREnumerations.DATA_FORM_MODE.dfInquire Then
                    EnableDelete()
                    Me.Cursor = Cursors.Default
                Else
                    Exit Sub
                End If

            Case "Last"
                Me.Cursor = Cursors.WaitCursor

                MoveCursor("Last")
                Mode = TELTANOREnumerations.DATA_FORM_MODE.dfInquire
                If Mode = TELTANOREnumerations.DATA_FORM_MODE.dfInquire Then
                    EnableDelete()
                    Me.Cursor = Cursors.Default
                Else
                    Exit Sub
                End If

            Case "Inspect"
                booCancel = True
                Mode = 0
            Case "Change"
                Mode = TELTANOREnumerations.DATA_FORM_MODE.dfChange
            Case "SaveandReturn"
                cmdSaveTCInfoNEW("Return")
            Case "SaveandStay"
                cmdSaveTCInfoNEW("Stay")
            Case "Delete"
                cmdDelete()
            Case "Cancel"
                ' The closing flag is set before Close for the same reason as after a save.
                _FormIsClosing = True
                Me.Close()
            Case "GridOutput"
                qgTC.OutputGrid()
            Case "Instaprint"
                cmdInstaprint()
        End Select

        Finally
            _RunningCommand = False
        End Try

    End Sub

    ''' <summary>
    ''' Sets which fields can be edited for the given mode and the user's TC permissions. Returns at
    ''' once while the form is closing.
    ''' </summary>
    Private Sub cmdPaymentInformation(ByVal FormMode As TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE)

        '**************************************************************************
        'DESCRIPTION:  Routine responsible for setting screen inspect, change, delete
        '              modes, based upon current user's security settings.
        'PARAMETERS:   FormMode - the current mode the payment information screen is 
        '                         set into.
        'RETURNS:      
        '**************************************************************************
        Dim ctlEdt As System.Collections.ArrayList
        Dim booCanEdtTaxInfo As Boolean
        Dim booCanEdtInvoice As Boolean
        Dim booCanEdtReference As Boolean
        Dim ctlItem As System.Windows.Forms.Control

        If _FormIsClosing Then Exit Sub

        ' The controls are collected once. The loop below applies the mode flags to each of them.
        ctlEdt = getAllControlsOnForm(Me) 'Get all of the controls on the form.

        If FormMode = TELTANOREnumerations.DATA_FORM_MODE.dfAdd Then '(2) then
            'Field settings when this screen is in Add mode.
            Try
                DisplayMode(TELTANOREnumerations.DATA_FORM_MODE.dfAdd, "")

                'Allow the user to modify the vendor information, even though
                'the vendor information is not a part of the TC, itself.
                UcVendorDisplay1.Editable = True

                booCanEdtTaxInfo = True
                booCanEdtReference = True


                booCanEdtInvoice = True

                'We are adding a record, set add values.
                qgTC.Editable = VendorValid
                qgTC.AllowAddNew = True
                qgTC.AllowUserToAddRows = True
                qgTC.AllowUserToDeleteRows = True
                ToolTip1.SetToolTip(qgTC, "")

                If _PrefReuseBatch Then
                    ' When batch reuse is on, the last batch is preselected. Otherwise the
                    ' selection is cleared.
                    SelectItemByString(qcbBatchNumber, ReuseBatch, True, True, -1)
                Else
                    qcbBatchNumber.SelectedIndex = -1
                End If
                'CSC 7386-this code causes the batch number values to reload for the original or copied invoice clear.  Resetting the combo box index does not trigger the change event.
                qcbBatchNumber_SelectedIndexChanged(Nothing, (New System.EventArgs()))

                If _PrefReuseInvoiceDescription Then
                    qtbDescription.Text = ReuseInvoice
                Else
                    qtbDescription.Clear()
                End If

            Catch ex As Exception
            End Try
            ' A separate Try lets the invoice date still be set when the block above fails.
            Try
                If _PrefReuseInvoiceDate Then
                    qdpInvoiceDate.Value = ReuseInvoiceDate
                Else
                    UpdateSoftwareDate(qdpInvoiceDate, __GlobalSoftwareDate)
                End If

            Catch ex As Exception
            End Try

        ElseIf FormMode = TELTANOREnumerations.DATA_FORM_MODE.dfChange Then '(1) then
            'Field settings when this screen is in Change mode.
            Try
                DisplayMode(TELTANOREnumerations.DATA_FORM_MODE.dfChange, "")

                'Allow the user to modify the vendor information, even though
                'the vendor information is not a part of the TC, itself.
                UcVendorDisplay1.Editable = True

                ' The invoice number cannot be changed on an existing claim.
                booCanEdtInvoice = False

                'Are we allowed to change the payment lines?
                If _TCPYMTUserSec.change_detail_linesTC = "Y" Then
                    'We can change payment lines
                    qgTC.Editable = VendorValid
                    ToolTip1.SetToolTip(qgTC, "")

                    qgTC.AllowAddNew = True
                    qgTC.AllowUserToAddRows = True
                    qgTC.AllowUserToDeleteRows = True
                Else
                    'We cannot change payment lines
                    qgTC.Editable = False
                    ToolTip1.SetToolTip(qgTC, "Usersec does not allow changes to payment lines")
                End If

                If _TCPYMTUserSec.change_TC = "Y" Then
                    booCanEdtTaxInfo = True
                Else
                    booCanEdtTaxInfo = False
                End If

                ' The dirty flag is cleared after the fields are set up, so entering change mode
                ' alone does not count as an unsaved edit.
                ClearDirtyFlag()

            Catch ex As Exception
            End Try

        Else 'in all other cases, mode is inspect & delete
            'Field settings when this screen is in Delete or Inspect mode.
            Try

                DisplayMode(TELTANOREnumerations.DATA_FORM_MODE.dfInquire, "")

                'DO NOT allow the user to modify the vendor information.
                UcVendorDisplay1.Editable = False

                tsbSaveandStay.Enabled = False
                tsbSaveandReturn.Enabled = False
                tsbInspect.Enabled = False
                InspectMenuItem.Enabled = tsbInspect.Enabled

                booCanEdtTaxInfo = False
                booCanEdtInvoice = False

                qgTC.Editable = False
                ToolTip1.SetToolTip(qgTC, "")

            Catch ex As Exception
            End Try
        End If

        ' DisplayMode is called again with the Mode property, replacing the caption set in the
        ' branch above. The override suffix appears only outside inquire mode.
        If _IsOverrideMode Then
            If Mode <> TELTANOREnumerations.DATA_FORM_MODE.dfInquire Then
                DisplayMode((Mode), " - Override Mode")
            Else
                DisplayMode((Mode), "")
            End If
        Else
            DisplayMode((Mode), "")
        End If
        '***************************************


        'Set controls to editable
        'This needs to be first, loops and it overwrites settings        
        Try
            For Each ctlItem In ctlEdt

                'Check for control on UserControl.  It's left to the UserControl to decide how
                'to set the controls
                Try
                    ' Direct children of the vendor display are left to that control. The Try
                    ' keeps a failing Parent lookup from stopping the loop.
                    If Not ctlItem.Parent Is Nothing _
                        AndAlso ctlItem.Parent Is UcVendorDisplay1 Then Continue For
                Catch ex As Exception

                End Try

                ' GetType Is matches the exact type only, so controls derived from these classes
                ' are skipped by each branch.
                If ctlItem.GetType Is GetType(TELTANORTextBox) Then
                    If CType(ctlItem, TELTANORTextBox).Name = "qtbBatchNumber" Then
                        CType(ctlItem, TELTANORTextBox).Editable = False
                    ElseIf CType(ctlItem, TELTANORTextBox).Name = qtbInvoiceNo.Name Then
                        ' The invoice number can be typed only in add mode with autonumbering off.
                        CType(ctlItem, TELTANORTextBox).Editable = booCanEdtInvoice And (Not _AutonumberOn)
                        CType(ctlItem, TELTANORTextBox).TabStop = CType(ctlItem, TELTANORTextBox).Editable
                        ' With autonumbering on in add mode, the placeholder "*AUTO*" is shown
                        ' instead of a typed number.
                        If booCanEdtInvoice AndAlso _AutonumberOn Then qtbInvoiceNo.Text = "*AUTO*"

                    ElseIf CType(ctlItem, TELTANORTextBox).Name = "qtbLocalUse" Then
                        CType(ctlItem, TELTANORTextBox).Editable = booCanEdtReference
                    ElseIf CType(ctlItem, TELTANORTextBox).Parent IsNot UcVendorDisplay1 Then
                        'This field is turned off while in change mode, but when batch type of X selected,
                        'Invoice Date changed from the form load value is saved to the database, so QBASIC TC update works
                        'in VB.  Travel Order 8504
                        CType(ctlItem, TELTANORTextBox).Editable = booCanEdtTaxInfo
                    End If

                    ' Text boxes always stay enabled. Whether they accept input is set through
                    ' Editable.
                    CType(ctlItem, TELTANORTextBox).Enabled = True
                End If

                If ctlItem.GetType Is GetType(TELTANORDateTimePicker2) Then
                    ' The payment due date stays disabled and out of the tab order unless the
                    ' selected batch is an X batch.
                    If CType(ctlItem, TELTANORDateTimePicker2).Name = "qdpPaymentDue" Then
                        'Travel Order 8504
                        'The approach to setting the date field fails to display the date, but displays the day of month and AM or PM
                        'The logic stills need to remain different from the other date fields.  This ensures that the day field does not show up

                        ctlItem.Enabled = False
                        CType(ctlItem, TELTANORDateTimePicker2).Editable = False
                        CType(CType(ctlItem, TELTANORDateTimePicker2).DateTextBox, System.Windows.Forms.Control).TabStop = False
                        Dim batchtype As String = ""
                        If IsXBatch(qcbBatchNumber, batchtype) Then
                            ctlItem.Enabled = True
                            CType(ctlItem, TELTANORDateTimePicker2).Editable = True
                            CType(CType(ctlItem, TELTANORDateTimePicker2).DateTextBox, System.Windows.Forms.Control).TabStop = True
                        End If
                    Else
                        'Changes for keyboard navigation.
                        CType(ctlItem, TELTANORDateTimePicker2).Editable = booCanEdtTaxInfo
                        ctlItem.Enabled = True
                    End If
                End If

                ' qcbWarrantNo is excluded and keeps whatever state it already has.
                If ctlItem.GetType Is GetType(TELTANORComboBox) AndAlso CType(ctlItem, TELTANORComboBox).Name <> "qcbWarrantNo" Then
                    'Set every combo on the form to editable or not.
                    CType(ctlItem, TELTANORComboBox).Editable = booCanEdtTaxInfo
                    ctlItem.Enabled = True
                End If

                If ctlItem.GetType Is GetType(TELTANORCheckBox) Then
                    'Set every checkbox on the form to editable or not.
                    CType(ctlItem, TELTANORCheckBox).Editable = booCanEdtTaxInfo
                    CType(ctlItem, TELTANORCheckBox).Enabled = True
                End If

                ' Command buttons follow the tax-info permission through Enabled, since no
                ' Editable setting is used for them.
                If ctlItem.GetType Is GetType(TELTANORCommandButton) Then
                    ctlItem.Enabled = booCanEdtTaxInfo
                End If
            Next ctlItem
        Catch ex As Exception

        End Try

        Try
            'With the flag for changing TC information, if the new TC button is set be visible, then
            'the flag for change should be false, it is a new TC, which should be set in the FORM_LOAD routine.
            If FormMode = 2 Then
                ' Change is off while adding a new claim.
                tsbChange.Enabled = False
                tsbChange.ToolTipText = "Change TC [Ctrl+F9]"
            Else
                EnableChange()
            End If
            ChangeMenuItem.Enabled = tsbChange.Enabled

            ' The total, use tax and net boxes are read-only in every mode.
            Me.qtbpymTotal.ReadOnly = True
            Me.qtbUseTax.ReadOnly = True
            Me.qtbpymNet.ReadOnly = True

        Catch ex As Exception
            'do nothing, assume no change permission
        End Try


    End Sub

    ''' <summary>
    ''' The change button is enabled only with change_TC permission, a writable application, an
    ''' open-for-update result and IsChangeModeAllowed.
    ''' </summary>
    Private Sub EnableChange()
        'This button must be here as the OpenUpdateButton does a comparison and creates relevent tooltiptext
        If _TCPYMTUserSec.change_TC <> "Y" OrElse Not _ApplicationWritable Then
            tsbChange.Enabled = False
            ChangeMenuItem.Enabled = tsbChange.Enabled
            tsbChange.ToolTipText = "You do not have permission to change a Travel Claim"
            Exit Sub
        End If

        'Make sure that OpenUpdateButton is called to initiate checking
        'both open and update (if necessary)  Travel Order 8504
        If Not EntryPoint._mainForm.utlTravelClaimsResults.openUpdate AndAlso EntryPoint._mainForm.utlTravelClaimsResults.OpenUpdateReason = "" Then
            EntryPoint._mainForm.utlTravelClaimsResults.OpenUpdateButton()
        End If

        tsbChange.Enabled = EntryPoint._mainForm.utlTravelClaimsResults.openUpdate

        If tsbChange.Enabled = False Then
            ' A blank reason leaves the previous tooltip in place.
            If Not TELTANORSystem.TELTANORNetBase.CoreRoutines.BlankStringValue(EntryPoint._mainForm.utlTravelClaimsResults.OpenUpdateReason) Then
                tsbChange.ToolTipText = "Cannot change because " & EntryPoint._mainForm.utlTravelClaimsResults.OpenUpdateReason
            End If
        Else
            If Not IsChangeModeAllowed() Then
                'make sure not editing how travel claim tax information is handled
                tsbChange.Enabled = False
            Else
                tsbChange.ToolTipText = STR_CHANGE
            End If
        End If

        ' The menu item always mirrors the toolbar button.
        ChangeMenuItem.Enabled = tsbChange.Enabled

    End Sub

End Class
