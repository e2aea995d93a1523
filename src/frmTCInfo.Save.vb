' Validates a travel-claim entry on the form and, when every check passes, writes it to the server
' as one header record, detail records in chunks, and a closing commit command. Validation runs in
' a fixed order: invoice date, claim number, batch, vendor, then each grid line's account, payment
' and budget check. A failure in that phase returns before anything is sent, usually with a status
' message. The send phase claims the shared __ServerCallInProgress flag and attaches ProcessTCInfo
' and HandleTimeout to the socket callback. It then spins on _IsProcessing, which nothing in this
' method clears, after which SaveSucceeded, Mode and the SaveOption argument decide the follow-up
' screen work.
#Region "Imports statements"

Imports System.Runtime.InteropServices

Imports TELTANORSystem.GUI
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.DataAccess.Server.Global_Router

Imports TELTANORSystem.Databases.GLDSYS
Imports TELTANORSystem.Databases.Shared
Imports CybeLia.GlobalServerCalls
Imports TELTANORSystem.TELTANORNetBase

#End Region

Partial Public Class frmTCInfo
    Inherits System.Windows.Forms.Form

#Region "Private Structures and Classes"

#End Region

#Region "Private Instance variables"

#End Region

#Region "Private Methods"

#Region "Save/Delete"


    ''' <summary>
    ''' SaveOption is stored in strSaveOption and compared only with "Return" and "Stay". In add
    ''' mode any value other than "Return" opens payment information afterwards, and only "Stay"
    ''' refreshes account balances and brings the form to the front.
    ''' </summary>
    Private Sub cmdSaveTCInfo(ByVal SaveOption As String)
        'called when the user clicks save

        Dim objHeaderRecord As TELTANORSystem.Databases.GLDSYS.D_AP_HEADER

        ' lngCtr is the grid row index in both loops; the detail loop also steps it back by one to
        ' read a row again after sending a chunk.
        Dim lngCtr As Integer
        Dim strDetailData As String
        ' Position of the next record inside the current detail chunk, 0 to 27; it also becomes
        ' the record count sent with each chunk.
        Dim lngSequenceIndex As Integer
        ' Sequence number for each detail record: 0 for rows in the Added state, otherwise the
        ' grid row index plus one. It is not reset between rows, so a row whose binding lookup
        ' fails keeps the previous row's value.
        Dim lngSeqNo As Integer
        Dim arrTCDetail() As TELTANORSystem.Databases.GLDSYS.D_AP_DETAIL
        ' Both loops run from 0 to RowCount minus this value: 2 when the grid shows a new-row
        ' placeholder, 1 otherwise.
        Dim intStartingDataRow As Integer

        ' Set only in edit mode after a successful save with an option other than "Return"; in the
        ' "Stay" path it selects the plain "Save succeeded" message.
        Dim booReturnFlag As Boolean
        ' Copy of SaveSucceeded taken in add mode; in the "Stay" path it selects the
        ' payment-information call and the _SavedMsg display.
        Dim booSaveInfoFlag As Boolean

        Dim strCurrAcctClass As String
        Dim strNewAcctClass As String
        Dim strAmount As String

        Dim sciDetail As TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures.ServerCommandInfo

        ' One task descriptor (GLD, AP, GENERAL) is shared by the header, every detail chunk and
        ' the commit, so all commands of one save go to the same task.
        Dim ssiAP As TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures.ServerTaskInfo

        Dim dResult As System.Windows.Forms.DialogResult

        Dim strLogger As String

        ' Cleared so that after a successful add the status line shows only a message produced
        ' during this save.
        _SavedMsg = ""
        strDetailData = ""
        ' Built fresh for every save; in edit mode only the audit fields are copied from the
        ' loaded header later, so nothing else carries over from a previous record.
        objHeaderRecord = New TELTANORSystem.Databases.GLDSYS.D_AP_HEADER(Nothing)

        RemoveBlankLines()

        _NeedASearch = True

        _SSManager.clearStatusMessage()

        ' Commits any cell still being edited so the values read from the grid below include it;
        ' the same call is repeated just before the send.
        qgTC.EndEdit()

        ' The cursor is parked on the first account cell while validation runs; failing line
        ' checks later move it to the offending cell.
        qgTC.GotoCell(0, C_COL_ACCTNUMBER, True)
        DisplayStatus("validating data ...")

        ' Each header check below shows one message and returns; no server call has been made at
        ' this point.
        If modGlobal.isZeroDate(qdpInvoiceDate.DateOnScreen) Then
            DisplayStatus("Please enter the Invoice date")
            Exit Sub
        End If

        If TELTANORSystem.TELTANORNetBase.CoreRoutines.BlankStringValue(qtbInvoiceNo.Text) Then
            DisplayStatus("Travel Claim number cannot be blank")
            Exit Sub
        End If

        'continue with other validations
        If _AutonumberOn = False Then
            ' With autonumbering off, the claim number must convert to an Integer and is formatted
            ' to six digits, so "42" becomes "000042". Text such as "4A" throws and is reported as
            ' an invalid number.
            Try
                objHeaderRecord.AphdNo = String.Format("{0:000000}", CType(Me.qtbInvoiceNo.Text, Integer))
            Catch E As Exception
                qtbInvoiceNo.Focus()
                DisplayStatus("Invalid TC #")
                Exit Sub
            End Try
        End If

        ' Batch rules apply only when the batch environment is set. A visible combo box means the
        ' batch comes from the open-batch list and must also pass IsXBatchAndDueDateIsOk;
        ' otherwise the batch text box must simply be non-blank.
        If _BatchData.booEnvironmentSet Then
            If qcbBatchNumber.Visible Then 'x batch mode
                If TELTANORSystem.TELTANORNetBase.CoreRoutines.BlankStringValue(qcbBatchNumber.Text) Then
                    qcbBatchNumber.Focus()
                    DisplayStatus("Batch number cannot be blank")
                    Exit Sub
                End If

                'handle the case of a blank entr in an empty combobox
                If qcbBatchNumber.SelectedIndex = -1 Then
                    'get the first 4 chars and verify that they are numeric
                    Dim strWrk As String = Mid(qcbBatchNumber.Text, 1, 4)

                    ' Typed text that matches no list entry is reduced to the digits among its
                    ' first four characters, then padded to four with '0' by GetFixedLengthString.
                    ' For "12a3" the digits are "123". Text with no digits leaves an empty string,
                    ' which IsNumeric rejects.
                    Dim strComboValue As String = ""
                    For I As Integer = 1 To strWrk.Length
                        If IsNumeric(Mid(strWrk, I, 1)) Then
                            strComboValue = strComboValue & Mid(strWrk, I, 1)
                        End If
                    Next

                    If IsNumeric(strComboValue) Then
                        strComboValue = TELTANORSystem.TELTANORNetBase.CoreRoutines.GetFixedLengthString(strComboValue, 4, "0"c, False)
                    Else
                        qcbBatchNumber.Focus()
                        DisplayStatus("Batch number cannot be blank")
                        Exit Sub
                    End If

                    ' The padded value must match an entry in the open-batches list; when it does,
                    ' that entry is selected, so later reads of the combo's text see the list
                    ' entry.
                    If IsItemStringInCombo(qcbBatchNumber, strComboValue, True, True) Then
                        SelectItemByString(qcbBatchNumber, strComboValue, True, True, -1)
                    Else
                        'not found in dropdown list
                        qcbBatchNumber.Focus()
                        DisplayStatus("Batch " & strComboValue & " is not in the open batches list")
                        Exit Sub
                    End If
                End If

                Dim strError As String = ""
                ' strError is filled by the helper and shown unchanged; focus goes to the
                ' payment-due date, the value the helper receives alongside the batch combo.
                If Not IsXBatchAndDueDateIsOk(qcbBatchNumber, qdpPaymentDue.DateOnScreen, strError) Then
                    modGlobal.FocusDate(qdpPaymentDue)
                    DisplayStatus(strError)
                    Exit Sub
                End If
            Else
                If TELTANORSystem.TELTANORNetBase.CoreRoutines.BlankStringValue(qtbBatchNumber.Text) Then
                    If qtbBatchNumber.CanFocus Then
                        qtbBatchNumber.Focus()
                    End If
                    DisplayStatus("Batch number cannot be blank")
                    Exit Sub
                End If
            End If
        Else
            'don't care about the batch number
            'just save the rec
        End If

        Dim strBatch2Save As String = ""
        ' Reuse values are recorded here, before the vendor and grid checks, so they are kept even
        ' when a later check stops the save.
        SetReuseValues(GetBatchNumber(qcbBatchNumber, strBatch2Save), qtbDescription.Text, qdpInvoiceDate.DateOnScreen, strBatch2Save) 'set the reuse values for later

        ' is the vendor number numeric?
        If Not (IsNumeric(VendorNumber)) Then
            ' Vendor checks run in order. The number must be numeric. An unconfirmed vendor is
            ' looked up again by reassigning VendorNumber. A freshly looked-up vendor must have
            ' exactly one additional address, or the save stops so the address can be verified.
            If UcVendorDisplay1.CanFocus Then
                UcVendorDisplay1.Focus()
                UcVendorDisplay1.FocusVendorNumber()
            End If

            DisplayStatus("A vendor number is required")
            Exit Sub
        ElseIf UcVendorDisplay1.IsVendorValid = False And IsNumeric(VendorNumber) Then
            'run the lookup with the forced new vendor number
            'This should refire the change event on the UC
            VendorNumber = VendorNumber 'will find the vendor in the db AND the grid will be reset (intentional) 
            If UcVendorDisplay1.IsVendorValid = False Then  'bogus vendor #
                ' The failed lookup leaves its own text in the status manager; it is read before
                ' the focus change and shown again afterwards.
                Dim strMsg As String = _SSManager.getStatusMessage
                If UcVendorDisplay1.CanFocus Then
                    UcVendorDisplay1.Focus()
                    UcVendorDisplay1.FocusVendorNumber()
                End If

                DisplayStatus(strMsg)
                Exit Sub
            Else
                'have a good vendor # so check # of multiple addresses
                If Not UcVendorDisplay1.CurrVendorAddtlAddresses.Count = 1 Then
                    If UcVendorDisplay1.CanFocus Then
                        UcVendorDisplay1.Focus()
                        UcVendorDisplay1.FocusVendorNumber()
                    End If

                    DisplayStatus("The vendor number has been changed.  Please verify the address before saving")
                    Exit Sub
                End If
            End If
        End If

        ' Final vendor gate after any re-lookup above; it leaves through BadReturn, which behaves
        ' the same as Exit Sub.
        If Not VendorValid Then
            If UcVendorDisplay1.CanFocus Then
                UcVendorDisplay1.Focus()
                UcVendorDisplay1.FocusVendorNumber()
            End If

            DisplayStatus("Must have a valid vendor")
            GoTo BadReturn
        End If

        'check and make sure there are valid account lines
        If qgTC.AllowAddNew Then
            ' With AllowAddNew the last grid row is the empty new-row placeholder, not data.
            ' Example: RowCount 1 with AllowAddNew means only the placeholder exists, so the
            ' no-lines message is shown.
            intStartingDataRow = 2
        Else
            intStartingDataRow = 1
        End If
        If qgTC.RowCount = intStartingDataRow - 1 Then
            DisplayStatus("You have no valid account lines")
            GoTo BadReturn
        End If

        'Check all the lines ("rows") Added:
        If ValidateAccounts() Then
            ' This block runs only when ValidateAccounts returns True; otherwise control falls to
            ' BadReturn and the method leaves without a message of its own.
            strCurrAcctClass = ""
            strNewAcctClass = ""
            strAmount = Nothing

            For lngCtr = 0 To qgTC.RowCount - intStartingDataRow
                ' Row tags are cleared on every pass so a "W" override mark from an earlier
                ' attempt does not carry into this save; the budget check below sets it again
                ' where needed.
                qgTC.Rows(lngCtr).Tag = Nothing

                Me.qacAccount.Text = CType(qgTC.GetCellValue(C_COL_ACCTNUMBER, lngCtr), String)
                ' The account cell is loaded into the qacAccount control so ClipText yields the
                ' account without display formatting. Blank lines are skipped entirely; a
                ' non-blank one must have exactly objDistrict.AcctclassLen characters.
                If TELTANORSystem.TELTANORNetBase.CoreRoutines.BlankStringValue(Me.qacAccount.ClipText) Then
                Else
                    'okay verify that the data is good
                    If qacAccount.ClipText.Length <> objDistrict.AcctclassLen Then
                        DisplayStatus("Invalid account class in line " & (lngCtr + 1).ToString)
                        ' _KeepDisplayedMsg is raised only around the cell move and lowered before
                        ' returning. A failure to move is ignored, so the message and the exit
                        ' still happen.
                        _KeepDisplayedMsg = True
                        Try
                            qgTC.GotoCell(lngCtr, C_COL_ACCTNUMBER, True)
                        Catch ex As Exception

                        End Try
                        _KeepDisplayedMsg = False
                        Exit Sub
                    End If

                    strCurrAcctClass = CType(qgTC.GetCellValue(C_COL_ACCTNUMBER, lngCtr), String)

                    ' Payment checks stop at the first failure: DBNull, then empty text, then a
                    ' value of zero or below. Each one puts the payment cell into edit mode so the
                    ' user can correct it.
                    If qgTC.GetCellValue(C_COL_PAYMENT, lngCtr) Is DBNull.Value Then
                        DisplayStatus("Invalid payment in line " & (lngCtr + 1).ToString)
                        _KeepDisplayedMsg = True

                        Try
                            qgTC.Focus()
                            qgTC.CurrentCell = Nothing
                            qgTC.CurrentCell = qgTC.Rows(lngCtr).Cells(C_COL_PAYMENT)
                            qgTC.BeginEdit(True)
                        Catch ex As Exception

                        End Try
                        _KeepDisplayedMsg = False

                        Exit Sub
                    ElseIf String.IsNullOrEmpty(CType(qgTC.GetCellValue(C_COL_PAYMENT, lngCtr), String)) Then
                        DisplayStatus("Invalid payment in line " & (lngCtr + 1).ToString)
                        _KeepDisplayedMsg = True

                        Try
                            qgTC.Focus()
                            qgTC.CurrentCell = Nothing
                            qgTC.CurrentCell = qgTC.Rows(lngCtr).Cells(C_COL_PAYMENT)
                            qgTC.BeginEdit(True)
                        Catch ex As Exception

                        End Try
                        _KeepDisplayedMsg = False

                        Exit Sub
                    ElseIf CType(qgTC.GetCellValue(C_COL_PAYMENT, lngCtr), Double) <= 0.0 Then
                        DisplayStatus("Payment amount must be greater than 0 in line " & (lngCtr + 1).ToString)
                        _KeepDisplayedMsg = True

                        Try
                            qgTC.Focus()
                            qgTC.CurrentCell = Nothing
                            qgTC.CurrentCell = qgTC.Rows(lngCtr).Cells(C_COL_PAYMENT)
                            qgTC.BeginEdit(True)
                        Catch ex As Exception

                        End Try
                        _KeepDisplayedMsg = False

                        Exit Sub
                    Else

                    End If


                    'Merge budcheck into posting -----------------
                    Try
                        ' A second numeric test on the payment's text; if ToString or IsNumeric
                        ' throws, the outer catch reports a non-numeric amount. The text kept in
                        ' strAmount is what the budget check sends.
                        strAmount = qgTC.GetCellValue(C_COL_PAYMENT, lngCtr).ToString
                        If Not IsNumeric(strAmount) Then
                            DisplayStatus("Amount must be numeric")
                            _KeepDisplayedMsg = True
                            Try
                                qgTC.Focus()
                                qgTC.CurrentCell = Nothing
                                qgTC.CurrentCell = qgTC.Rows(lngCtr).Cells(C_COL_PAYMENT)
                                qgTC.BeginEdit(True)
                            Catch ex As Exception

                            End Try
                            _KeepDisplayedMsg = False
                            Exit Sub
                        End If

                    Catch ex As Exception
                        DisplayStatus("Invalid/Non-numeric amount")
                        _KeepDisplayedMsg = True
                        Try
                            qgTC.Focus()
                            qgTC.CurrentCell = Nothing
                            qgTC.CurrentCell = qgTC.Rows(lngCtr).Cells(C_COL_PAYMENT)
                            qgTC.BeginEdit(True)
                        Catch ex2 As Exception

                        End Try
                        _KeepDisplayedMsg = False
                        Exit Sub
                    End Try

                    'write a budcheck
                    With Me.qacAccount
' Target of the retry after an override password is set; the check below runs again for the same
' line with the same account and amount.
RetryBudgetCheck:
                        ' Assigning the stored cell text and reading ClipText strips the
                        ' formatting, giving the account number passed to the budget check.
                        .Text = strCurrAcctClass 'oddball qssclass trick
                        strNewAcctClass = .ClipText
                        ' The main form receives the posting type before each check: _BudCheckFlag
                        ' followed by "PVPYMT".
                        _mainForm.BudgetCheckPostingType = _BudCheckFlag & "PVPYMT"
                        'passing the budget type to the next posting to be checked against dd
                        Dim BCInfo = New BudgetCheckRequestBuffer(TELTANORClass.UserYear, TELTANORClass.UserDiNo, strNewAcctClass, strAmount, _BudgetTypeFlagTC, "TCPYMT")
                        Dim Bcresult As BudgetCheckResultInfo = PerformBudgetCheck(_MySocketProxy, BCInfo, lngCtr + 1) 'log indxmin is 0 just like array
                        Dim strResult As String = Bcresult.ToString
                        ' A warning lets the user decide per line: Yes moves on to the next line,
                        ' while No shows the result and stops with nothing sent.
                        If Bcresult.IsWarning Then
                            If MsgBox("Line " & (lngCtr + 1).ToString & vbCrLf & strCurrAcctClass & vbCrLf & vbCrLf & strResult & vbCrLf & "Do you want to save this record?", MsgBoxStyle.YesNo, "Budget check warning") = MsgBoxResult.No Then
                                DisplayStatus(strResult)
                                Exit Sub
                            Else
                                'go on
                            End If

                        ElseIf Bcresult.IsHardError = True Then
                            ' Only status code "SE" can be overridden; every other hard error
                            ' shows a critical box and stops the save.
                            Select Case Bcresult.StatusCode
                                Case "SE"
                                    'can't post but can Adjust here
                                    If Not _IsOverrideMode Then
                                        DisplayStatus(strResult)
                                        ' Outside override mode, OK leads to setting the override
                                        ' password; any other button ends the save.
                                        dResult = MessageBox.Show(strResult & vbCrLf & vbCrLf & "To authorize this transaction, use the override password for your district.  ", "Budget check error - Requires Override Password", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1, "Set the override password", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0)
                                        If dResult <> System.Windows.Forms.DialogResult.OK Then
                                            Exit Sub
                                        Else
                                            ' After the menu item's click runs, _IsOverrideMode is
                                            ' tested again. If it is still off, the save ends
                                            ' through BadReturn; if it is on, the check repeats
                                            ' from RetryBudgetCheck.
                                            Me.OverridePWMenuItem.PerformClick()

                                            'bail if no override pw
                                            If Not _IsOverrideMode Then
                                                GoTo BadReturn
                                            End If

                                            'check again with override mode in effect
                                            GoTo RetryBudgetCheck
                                        End If
                                    Else
                                        If MsgBox("Line " & (lngCtr + 1).ToString & vbCrLf & strCurrAcctClass & vbCrLf & vbCrLf & strResult & vbCrLf & "Do you want to save this record?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Budget check warning - Override Mode") = MsgBoxResult.No Then
                                            DisplayStatus(strResult)
                                            Exit Sub
                                        Else
                                            ' In override mode an accepted "SE" line is tagged
                                            ' "W"; the detail loop turns that tag into
                                            ' ApdtOverrideTrans "Y" for this row only.
                                            qgTC.Rows(lngCtr).Tag = "W"
                                        End If
                                    End If

                                Case Else
                                    MsgBox(strResult, MsgBoxStyle.Critical, "Budget check error")
                                    DisplayStatus(strResult)
                                    Exit Sub
                            End Select
                        End If
                    End With 'end budcheck
                    'end budcheck merge -----------------------


                End If
            Next lngCtr

            ' The duplicate claim-number check runs only when adding;
            ' CancelSaveBecauseDuplicateInvoice below runs in both modes.
            If Mode <> TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.DATA_ENTRY_MODE_ADD_RECORD Then
            Else
                'check for duplicate entries

                If checkForDuplicateNum() Then
                    DisplayStatus("Travel Claim #" & String.Format("{0:000000}", Me.qtbInvoiceNo.Text) & " already exists")
                    GoTo BadReturn
                End If
            End If

            If CancelSaveBecauseDuplicateInvoice() Then
                GoTo BadReturn
            End If

            'Okay we are ready to save the information now.
            '-----------------------------------------------
            qgTC.EndEdit()

            'Save the table index in effect at the moment Save
            'is clicked on
            lngOrigBatchIdx = qcbBatchNumber.SelectedIndex

            'Set the gbitSaveOption variable which tells frmmain what to 
            'do once the Save has completed
            strSaveOption = SaveOption


            ' backset for the monies -
            ' this is the savemoneychange portion of it for new =
            'copy all d/b info to the control members =
            objHeaderRecord.AphdRefDist = TELTANORClass.UserDiNo
            ' Header fields come from the user's district and year, the vendor control and the
            ' form fields; the reference type and the type are both "TC".
            objHeaderRecord.AphdRefYear = TELTANORClass.UserYear
            objHeaderRecord.AphdRefType = "TC"
            ' In add mode with autonumbering, AphdNo is left as the constructor set it. In edit
            ' mode the claim number is always formatted to six digits.
            If _AutonumberOn = False Then
                objHeaderRecord.AphdNo = String.Format("{0:000000}", CType(Me.qtbInvoiceNo.Text, Integer))
            Else 'Autonumber environ
                If Mode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.DATA_ENTRY_MODE_EDIT_RECORD Then
                    'do not overlay the aphd# which was asgned for adds
                    objHeaderRecord.AphdNo = String.Format("{0:000000}", CType(Me.qtbInvoiceNo.Text, Integer))
                End If

            End If
            objHeaderRecord.AphdDist = TELTANORClass.UserDiNo
            objHeaderRecord.AphdYear = TELTANORClass.UserYear
            objHeaderRecord.AphdType = "TC"
            objHeaderRecord.AphdDiNo = TELTANORClass.UserDiNo
            objHeaderRecord.AphdYrNo = TELTANORClass.UserYear
            objHeaderRecord.AphdViDi = TELTANORClass.UserDiNo
            objHeaderRecord.AphdViVe = UcVendorDisplay1.VendorNumber
            objHeaderRecord.AphdViInv = qtbDescription.Text
            objHeaderRecord.AphdVeAddrNo = UcVendorDisplay1.VendorAddress
            objHeaderRecord.AphdDateEnt = __GlobalSoftwareDate
            If Mode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.DATA_ENTRY_MODE_ADD_RECORD Then
                ' Only a new header gets the zero paid date; in edit mode the field is left as the
                ' constructor set it.
                objHeaderRecord.AphdDatePaid = TELTANORDateTimePicker2.ZERO_DATE
            End If
            objHeaderRecord.AphdInvDate = qdpInvoiceDate.DateOnScreen
            objHeaderRecord.AphdPaymentDueDate = qdpPaymentDue.DateOnScreen
            If _BatchData.booEnvironmentSet Then
                If qcbBatchNumber.Visible = False Then
                    ' The first four characters of the batch text give the batch number, and the
                    ' four-digit format round trip leaves the integer unchanged. For example,
                    ' "0012 Office" gives 12. The last 30 characters become the additional
                    ' description.
                    objHeaderRecord.AphdBatch = CType(String.Format("{0:0000}", CType(Microsoft.VisualBasic.Left(qtbBatchNumber.Text, 4), Integer)), Integer)
                    objHeaderRecord.AphdAddtlDesc = Microsoft.VisualBasic.Right(qtbBatchNumber.Text, 30)
                Else
                    objHeaderRecord.AphdBatch = CType(String.Format("{0:0000}", CType(Microsoft.VisualBasic.Left(qcbBatchNumber.Text, 4), Integer)), Integer)
                    objHeaderRecord.AphdAddtlDesc = Microsoft.VisualBasic.Right(qcbBatchNumber.Text, 30)
                End If
            Else
                ' don't interact with the server if not available
                objHeaderRecord.AphdBatch = CType("0000", Integer)
                ' Without a batch environment the header is saved with batch 0 and a fixed
                ' description, ignoring any batch input.
                objHeaderRecord.AphdAddtlDesc = "Batch Environment Not Set"
            End If


            objHeaderRecord.AphdHoldFlag = " "
            If qcbMileage.Checked = True Then
                objHeaderRecord.AphdMileageFlag = "Y"
            Else
                objHeaderRecord.AphdMileageFlag = "N"
            End If
            'Get the record into the file.
            If _mode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.DATA_ENTRY_MODE_EDIT_RECORD Then
                ' The four audit fields are copied only when the claim number is unchanged; a
                ' renumbered claim keeps the defaults of the new header object.
                If _TCData._PVHeaderData.PVHeader.AphdNo = objHeaderRecord.AphdNo Then 'bugwrk 95296 it's included in the where clause when updating on d/b
                    objHeaderRecord.AphdXDdAuditDate = _TCData._PVHeaderData.PVHeader.AphdXDdAuditDate
                    objHeaderRecord.AphdXDdAuditId = _TCData._PVHeaderData.PVHeader.AphdXDdAuditId
                    objHeaderRecord.AphdXDdAuditTime = _TCData._PVHeaderData.PVHeader.AphdXDdAuditTime
                    objHeaderRecord.AphdXDdStatus = _TCData._PVHeaderData.PVHeader.AphdXDdStatus
                End If

            End If
            objHeaderRecord.AphdRfuFlags = Space(8)
            objHeaderRecord.AphdRfu = Space(49)


            ' The logger tag names the command path: 04.03.01 by default, switched to 04.02.01
            ' when adding, matching the header command codes sent below.
            strLogger = "frmTCInfo.cmdSaveTCInfo GLD.AP.GENERAL.04.03.01"
            If _mode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.DATA_ENTRY_MODE_ADD_RECORD Then
                strLogger = "frmTCInfo.cmdSaveTCInfo GLD.AP.GENERAL.04.02.01"
            End If
            'wait for an in-progress server call here
            If __ServerCallInProgress Then
                ' Another call may hold __ServerCallInProgress. With DontWaitForServer set, the
                ' save simply returns. Otherwise DoEvents keeps the UI responsive until the flag
                ' drops.
                If DontWaitForServer Then
                    Exit Sub
                End If
                ServerCallInProgressLogger(strLogger & " waiting for an in-progress server call to complete", False, True)
                While __ServerCallInProgress
                    System.Windows.Forms.Application.DoEvents()
                End While
                ServerCallInProgressLogger(strLogger & " is OK to continue", False, True)
            End If
            ' The flag is claimed before any handler is attached or command sent, and released
            ' only after the wait on _IsProcessing ends.
            __ServerCallInProgress = True
            ServerCallInProgressLogger(strLogger, True, False)

            'set up WCF callback procedure
            _SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
            ' Records cached from an earlier call are cleared, and both handlers are attached
            ' before the first command goes out.
            _SCB.ResetRecords()
            AddHandler _SCB.NotifyReceiveComplete, AddressOf ProcessTCInfo
            AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

            ' _IsProcessing is the condition the wait loop after the commit spins on; nothing in
            ' this method sets it back to False. SaveSucceeded starts False and is read only after
            ' that loop.
            _IsProcessing = True
            SaveSucceeded = False
            DisplayStatus("Saving the header ...")

            ssiAP = New TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures.ServerTaskInfo("GLD", "AP", "GENERAL")
            If Mode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.DATA_ENTRY_MODE_EDIT_RECORD Then
                ' Header command codes are 04/03/01 for edit and 04/02/01 for add. The payload is
                ' the serialized header, one space, then "Y" or "N" for override mode. Detail and
                ' commit commands reuse the same second code with third codes 02 and 03.
                _MySocketProxy.SendCommand(ssiAP, New TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures.ServerCommandInfo(ssiAP, "04", "03", "01", "N", objHeaderRecord.AsString(_MySocketProxy.ServerDataType) + " " + IIf(_IsOverrideMode, "Y", "N")))
            Else
                _MySocketProxy.SendCommand(ssiAP, New TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures.ServerCommandInfo(ssiAP, "04", "02", "01", "N", objHeaderRecord.AsString(_MySocketProxy.ServerDataType) + " " + IIf(_IsOverrideMode, "Y", "N")))
            End If

            lngSequenceIndex = 0
            DisplayStatus("Saving the details ...")

            ' The array starts with one element; each chunk reuses indices from 0, and ReDim
            ' Preserve grows it to at most 28 elements.
            ReDim Preserve arrTCDetail(lngSequenceIndex)
            ' Fixed length of one serialized detail record for the server's data type, sent as
            ' RecordSize with every chunk.
            Dim detailLen As Integer = TELTANORSystem.Databases.GLDSYS.D_AP_DETAIL.GetSize(_MySocketProxy.ServerDataType)

            For lngCtr = 0 To qgTC.RowCount - intStartingDataRow
                ' Each detail chunk holds at most 28 records (sequence index 0 to 27), and rows
                ' with a blank account cell are never added. Once the chunk is full or the buffer
                ' has reached 7952 characters, the next row sends the chunk, the index restarts
                ' at 0 and that row is read again.
                If (lngSequenceIndex <= 27) And Not (String.IsNullOrEmpty(CType(qgTC.GetCellValue(C_COL_ACCTNUMBER, lngCtr), String))) Then
                    ReDim Preserve arrTCDetail(lngSequenceIndex)
                    arrTCDetail(lngSequenceIndex).ApdtRefDist = TELTANORClass.UserDiNo
                    arrTCDetail(lngSequenceIndex).ApdtRefYear = TELTANORClass.UserYear
                    arrTCDetail(lngSequenceIndex).ApdtRefType = "TC"
                    If _AutonumberOn = False Then
                        Try
                            ' A claim number that fails to convert leaves ApdtNo unset for this
                            ' record without stopping the save.
                            arrTCDetail(lngSequenceIndex).ApdtNo = String.Format("{0:000000}", CType(Me.qtbInvoiceNo.Text, Integer))
                        Catch ee As Exception
                        End Try
                    End If
                    arrTCDetail(lngSequenceIndex).ApdtDist = TELTANORClass.UserDiNo
                    arrTCDetail(lngSequenceIndex).ApdtYear = TELTANORClass.UserYear
                    arrTCDetail(lngSequenceIndex).ApdtType = "TC"
                    arrTCDetail(lngSequenceIndex).ApdtDiNo = TELTANORClass.UserDiNo
                    arrTCDetail(lngSequenceIndex).ApdtYrNo = TELTANORClass.UserYear
                    arrTCDetail(lngSequenceIndex).ApdtViDi = TELTANORClass.UserDiNo
                    Try
                        arrTCDetail(lngSequenceIndex).ApdtViVe = UcVendorDisplay1.VendorNumber
                    Catch ex As Exception
                        'unkown vendor
                    End Try

                    '  the ukeys possible here due to maxrows - must change the order of the datafiels 
                    '  don't touch the invt# or desc
                    Try
                        ' Relies on the binding source's rows following the grid order. A row
                        ' still in the Added state gets sequence number 0; an existing row at
                        ' index 1 gets 2.
                        _PVDetailBindingSource.Position = lngCtr
                        Dim rowView As System.Data.DataRowView = TryCast(_PVDetailBindingSource.Current, System.Data.DataRowView)

                        If rowView IsNot Nothing Then
                            If rowView.Row.RowState = DataRowState.Added Then
                                lngSeqNo = 0 'same insert rec
                            Else
                                lngSeqNo = lngCtr + 1 'diff insert rec
                            End If
                        End If
                    Catch ex As Exception
                    End Try
                    arrTCDetail(lngSequenceIndex).ApdtViInv = qtbDescription.Text
                    arrTCDetail(lngSequenceIndex).ApdtSeqNo = lngSeqNo
                    If Mode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.DATA_ENTRY_MODE_ADD_RECORD Then
                        arrTCDetail(lngSequenceIndex).ApdtDatePaid = CDate("12/31/1899") 'This is NOT a zerodate for the DB
                    End If
                    ' In edit mode (Mode = 1) each detail carries the loaded warrant number, or
                    ' "00000000" when it is blank.
                    If Mode = 1 Then
                        If TELTANORSystem.TELTANORNetBase.CoreRoutines.BlankStringValue((_TCData.strWarrentNo)) Then
                            arrTCDetail(lngSequenceIndex).ApdtWrNo = "00000000"
                        Else
                            arrTCDetail(lngSequenceIndex).ApdtWrNo = _TCData.strWarrentNo
                        End If
                    End If

                    Try
                        ' The account cell is pushed into qacAccount so ClipText gives the
                        ' unformatted account class; a failed assignment leaves the previous row's
                        ' text in the control.
                        qacAccount.FormattedText = CType(qgTC.GetCellValue(C_COL_ACCTNUMBER, lngCtr), String)
                    Catch ex As Exception

                    End Try
                    arrTCDetail(lngSequenceIndex).ApdtAcctclass = qacAccount.ClipText
                    ' A use-tax flag starting with "Y" requires a use-tax amount. The header has
                    ' already been sent by now, so this exit calls EndCancelledSave and the logger
                    ' instead of returning directly.
                    If CType(qgTC.GetCellValue(C_COL_USETAXAMT, lngCtr), Object).Equals(DBNull.Value) Then
                        If Not (qgTC.GetCellValue(C_COL_USETAX, lngCtr) Is DBNull.Value) AndAlso Microsoft.VisualBasic.Left(CType(qgTC.GetCellValue(C_COL_USETAX, lngCtr), String), 1) = "Y" Then
                            Dim intLineNumber As Integer = lngCtr + 1
                            MsgBox("UseTax value needed on line " & intLineNumber.ToString, MsgBoxStyle.Exclamation, "Save")
                            EndCancelledSave()
                            ServerCallInProgressLogger(strLogger, False, False)
                            Return
                        Else
                            arrTCDetail(lngSequenceIndex).ApdtUAmount = 0.0
                        End If
                    Else
                        Try
                            arrTCDetail(lngSequenceIndex).ApdtUAmount = CType(qgTC.GetCellValue(C_COL_USETAXAMT, lngCtr), Double)
                        Catch ex As Exception
                            arrTCDetail(lngSequenceIndex).ApdtUAmount = 0.0
                        End Try
                    End If
                    ' A conversion failure anywhere inside this block skips the remaining
                    ' assignments for the row, but the row is still sent.
                    Try
                        arrTCDetail(lngSequenceIndex).ApdtAmount = CType(qgTC.GetCellValue(C_COL_PAYMENT, lngCtr), Decimal)

                        ' Convert.ToString returns an empty string for DBNull, so an empty
                        ' description cell needs no separate check.
                        arrTCDetail(lngSequenceIndex).ApdtAddtlDesc = Convert.ToString(qgTC.GetCellValue(C_COL_DESCRIPTION, lngCtr))
                        arrTCDetail(lngSequenceIndex).ApdtCustomerAcct = Space(30)
                        ' The 1099 flag defaults to "N" when the cell is DBNull or empty;
                        ' otherwise the cell text is copied as is.
                        If CType(qgTC.GetCellValue(C_COL_1099, lngCtr), Object) Is DBNull.Value Then
                            arrTCDetail(lngSequenceIndex).Apdt1099 = "N"
                        Else
                            If String.IsNullOrEmpty(CType(qgTC.GetCellValue(C_COL_1099, lngCtr), String)) Then
                                arrTCDetail(lngSequenceIndex).Apdt1099 = "N"
                            Else
                                arrTCDetail(lngSequenceIndex).Apdt1099 = CType(qgTC.GetCellValue(C_COL_1099, lngCtr), String)
                            End If
                        End If
                        If CType(qgTC.GetCellValue(C_COL_USETAX, lngCtr), Object) Is DBNull.Value Then
                            arrTCDetail(lngSequenceIndex).ApdtUFlag = " "
                        Else
                            ' Only the first character of the use-tax cell becomes the use-tax
                            ' flag; DBNull gives a single space.
                            arrTCDetail(lngSequenceIndex).ApdtUFlag = Microsoft.VisualBasic.Left(CType(qgTC.GetCellValue(C_COL_USETAX, lngCtr), String), 1)
                        End If

                        Try
                            If CType(qgTC.GetCellValue(C_COL_USETAX, lngCtr), Object) Is DBNull.Value Then
                                arrTCDetail(lngSequenceIndex).ApdtUTrate = 0.0
                            Else
                                ' The rate is the last five characters of the use-tax cell
                                ' converted to Decimal. DBNull, a value of exactly "N", or a
                                ' failed conversion all give 0.
                                If Microsoft.VisualBasic.Right(CType(qgTC.GetCellValue(C_COL_USETAX, lngCtr), String), 5) = "N" Then
                                    'fix for 142866
                                    arrTCDetail(lngSequenceIndex).ApdtUTrate = 0.0
                                Else
                                    arrTCDetail(lngSequenceIndex).ApdtUTrate = CType(Microsoft.VisualBasic.Right(CType(qgTC.GetCellValue(C_COL_USETAX, lngCtr), String), 5), Decimal)
                                End If
                            End If

                        Catch ex As Exception
                            arrTCDetail(lngSequenceIndex).ApdtUTrate = 0.0
                        End Try

                    Catch ex As Exception

                    End Try

                    ' Defaults to "N" and becomes "Y" only in override mode, on rows the budget
                    ' check tagged "W".
                    arrTCDetail(lngSequenceIndex).ApdtOverrideTrans = "N"
                    If _IsOverrideMode Then
                        If Format(qgTC.Rows(lngCtr).Tag, "") = "W" Then
                            arrTCDetail(lngSequenceIndex).ApdtOverrideTrans = "Y"
                        End If
                    End If

                    arrTCDetail(lngSequenceIndex).ApdtRfuFlags = Space(6)

                    Try
                        ' The rate is read again from the use-tax text starting at its fifth
                        ' character. Non-numeric text sets it to 0; numeric text is parsed by
                        ' Decimal.TryParse and replaces the value set above.
                        If Not IsNumeric(Mid(qgTC.GetCellValue(C_COL_USETAX, lngCtr).ToString, 5)) Then
                            arrTCDetail(lngSequenceIndex).ApdtUTrate = 0.0
                        Else
                            Try
                                Decimal.TryParse(Mid(qgTC.GetCellValue(C_COL_USETAX, lngCtr).ToString, 5), arrTCDetail(lngSequenceIndex).ApdtUTrate)
                            Catch ex As Exception
                            End Try
                        End If
                    Catch ex As Exception

                    End Try

                    ' ComputeUTax receives the finished record before it is serialized; the
                    ' reserved field is blanked to 50 spaces after it.
                    ComputeUTax(arrTCDetail(lngSequenceIndex)) 'validate the Utax

                    arrTCDetail(lngSequenceIndex).ApdtRfu = Space(50)

                    ' Records are concatenated with no separator; each chunk sent carries the
                    ' fixed record size and the record count alongside the text.
                    strDetailData = strDetailData & arrTCDetail(lngSequenceIndex).AsString(_MySocketProxy.ServerDataType)
                    lngSequenceIndex = lngSequenceIndex + 1
                ElseIf lngSequenceIndex > 27 OrElse strDetailData.Length >= 7952 Then
                    ' a blank account line may be present
                    If Mode = 1 Then
                        ' This branch is reached only when the first test fails, so a non-blank
                        ' row at index 27 or lower is always appended, and the 7952-character test
                        ' only matters on a blank-account row. Example with 30 filled rows: rows
                        ' 0–27 fill the chunk, and row 28 sends 28 records before being read again
                        ' as index 0. The final send then carries rows 28 and 29.
                        sciDetail = New TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures.ServerCommandInfo(ssiAP, "04", "03", "02", "N", strDetailData)
                    Else
                        sciDetail = New TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures.ServerCommandInfo(ssiAP, "04", "02", "02", "N", strDetailData)
                    End If
                    sciDetail.RecordSize = detailLen.ToString
                    sciDetail.NumberOfRecords = CStr(lngSequenceIndex)
                    _MySocketProxy.SendCommand(ssiAP, sciDetail)
                    strDetailData = ""
                    ' Resetting the index and stepping lngCtr back keeps the triggering row. A
                    ' blank row stepped back this way falls into the empty else branch on its
                    ' second pass.
                    lngSequenceIndex = 0
                    'read this row again into the new chunk
                    lngCtr = lngCtr - 1
                Else 'line is full but empty so we have completed the datafat at the lngctr-1 line
                    'do nothing
                End If
            Next lngCtr

            'Send the last part of the strDetailData string to the server
            If strDetailData.Length > 0 Then
                ' Whatever is left after the loop, at most 28 records, goes out as the last chunk;
                ' nothing is sent when every row was blank.
                If Mode = 1 Then
                    sciDetail = New TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures.ServerCommandInfo(ssiAP, "04", "03", "02", "N", strDetailData)
                Else
                    sciDetail = New TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures.ServerCommandInfo(ssiAP, "04", "02", "02", "N", strDetailData)
                End If
                sciDetail.RecordSize = detailLen.ToString
                sciDetail.NumberOfRecords = CStr(lngSequenceIndex)
                _MySocketProxy.SendCommand(ssiAP, sciDetail)
                strDetailData = ""
            End If

            ' The commit ("End of Data", third code 03) is the last command; the loop below then
            ' pumps messages until _IsProcessing is cleared.
            DisplayStatus("Sending commit ...")
            If Mode = 1 Then
                _MySocketProxy.SendCommand(ssiAP, New TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures.ServerCommandInfo(ssiAP, "04", "03", "03", "N", "End of Data"))
            Else
                _MySocketProxy.SendCommand(ssiAP, New TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures.ServerCommandInfo(ssiAP, "04", "02", "03", "N", "End of Data"))
            End If
            While _IsProcessing 'bugwrk 95117 during shutdown when socket drops this never exits
                Application.DoEvents()
            End While

            ' Releasing the flag here lets any save waiting in the loop above continue.
            __ServerCallInProgress = False
            ServerCallInProgressLogger(strLogger, False, False)

            ' In edit mode, a successful save with any option but "Return" sets booReturnFlag and
            ' turns the data-entry mode off. In add mode, cmdPaymentInformation runs for any
            ' option but "Return", whether or not the save succeeded.
            If Mode = 1 Then 'edit mode
                If SaveSucceeded Then
                    DisplayStatus("Save succeeded")
                End If

                If SaveSucceeded Then
                    If strSaveOption = "Return" Then

                    Else
                        booReturnFlag = True
                        Mode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.DATA_ENTRY_MODE_OFF
                    End If
                End If
            Else 'add mode
                booSaveInfoFlag = SaveSucceeded
                If SaveSucceeded Then
                    DisplayStatus(_SavedMsg)
                End If
                If strSaveOption = "Return" Then
                    'put the code here for future needs

                Else
                    cmdPaymentInformation(Mode)
                End If
            End If
            If SaveSucceeded Then
                ClearDirtyFlag() 'zero out this flag for a succesfull pass thru save mode

            End If
            ' The main form is notified the same way after every save attempt that reaches this
            ' point, successful or not.
            _mainForm.searchAfterDelete = True
            _mainForm.searchAfterDelete = False
            _mainForm.TCDeleteButton("") 'ttsk#134965

            ' With "Stay", a successful save refreshes account balances and clears the change
            ' flags. In add mode this path calls cmdPaymentInformation a second time and shows
            ' _SavedMsg again.
            If strSaveOption = "Stay" Then
                If SaveSucceeded Then
                    DoAccountBalances()
                    ClearDirtyFlag() 'zero out this flag for a succesfull pass thru save mode
                    booPaymentChange = False
                    booAcctClassChange = False
                    If booReturnFlag Then
                        DisplayStatus("Save succeeded")
                    ElseIf booSaveInfoFlag Then
                        If strSaveOption = "Return" Then
                            'Do nothing

                        Else
                            cmdPaymentInformation(Mode)
                        End If
                        DisplayStatus(_SavedMsg)
                    End If
                    ClearDirtyFlag() 'zero out this flag for a succesfull pass thru save mode
                End If
                Me.BringToFront()
            Else
                'SAVE "Return"
                If SaveSucceeded Then ClearDirtyFlag() 'zero out this flag for a succesfull pass thru save mode
            End If

            ' After any successful save, focus returns to the description box.
            If SaveSucceeded Then

                qtbDescription.Focus()
                ClearDirtyFlag()
            End If
            Exit Sub

        End If ' if validateAccounts() 
' Shared exit for failed checks. Every jump here happens before the first command is sent, so
' there is nothing to undo.
BadReturn:
        Exit Sub
    End Sub

#End Region

#End Region

End Class
