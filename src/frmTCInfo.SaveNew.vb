' Checks a travel claim entered on the form and, when it passes, sends it to the server as one
' header command, detail commands of up to 28 records each and an "End of Data" commit, then
' updates the screen. Errors found while checking go into a new _AccountsValidator and are shown
' together in a frmMessage before anything is sent. The send phase marks
' EntryPoint.__ServerCallInProgress and _IsProcessing and hooks ProcessTCInfo and HandleTimeout to
' EntryPoint._SCB; it then spins until _IsProcessing is cleared outside this method and reads
' SaveSucceeded. EndCancelledSave undoes that setup when a save stops after the header has gone
' out.
#Region "Imports statements"
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORNetBase.CoreRoutines
Imports TELTANORSystem.TELTANORNetBase.TELTANORClass
Imports TELTANORSystem.GUI.Controls.TELTANORGridNET
Imports TELTANORSystem.GUI.Controls.TELTANORAccountClass
Imports TELTANORSystem.Databases.GLDSYS.Tables
Imports TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports CybeLia.GlobalServerCalls
Imports TELTANORSystem.GUI.Reporting
#End Region

Partial Public Class frmTCInfo
    Inherits System.Windows.Forms.Form

#Region "Declarations"

    ''' <summary>
    ''' Runs in two phases. The checks come first and mostly record errors rather than stop, so one
    ''' pass can report them all. The send phase starts only if no hard error is left and the user
    ''' did not cancel a prompt. SaveOption is kept in strSaveOption and compared with "Return" and
    ''' "Stay" after the server answers.
    ''' </summary>
    Private Sub cmdSaveTCInfoNEW(ByVal SaveOption As String)
        Dim dr As DataRowView
        ' Buffer for one batch of detail records; it is refilled from index 0 after each detail
        ' command is sent.
        Dim AP_DETAIL() As TELTANORSystem.Databases.GLDSYS.D_AP_DETAIL
        ' Set once the user agrees to go on with a 1099 line for a vendor without the 1099 flag,
        ' so the question is asked at most once per save.
        Dim booOverrided1099 As Boolean
        ' Always 1 here; the row loops run from 0 to RowCount - 1 and stop at the grid's new row.
        ' With RowCount 4 and the new row at index 3, rows 0 to 2 are handled.
        Dim rownumber As Integer
        ' Filled only after the server has answered: booSaveSucceeded for an update kept open,
        ' booDone for an add.
        Dim booSaveSucceeded As Boolean, booDone As Boolean

        ' Counted from the combined validator list; together they choose between stopping, asking,
        ' or going on to save.
        Dim intErrorCount As Integer, intWarningCount As Integer

        ' Any exception from committing the grid edit, moving the cell or the duplicate check is
        ' swallowed and the checks go on. A duplicate number in add mode ends the save here,
        ' before the validator exists, so it shows only as a status message.
        Try
            'save changes in progress in the grid
            qgTC.EndEdit()
            qgTC.GotoCell(0, C_COL_ACCTNUMBER, False)

            If Mode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.DATA_FORM_ADD_MODE Then
                ' check for duplicate record num is the edited num = one stored in a Warrants
                If checkForDuplicateNum() Then
                    qtbInvoiceNo.Focus()
                    DisplayStatus("Travel Claim #" & String.Format("{0:000000}", DirectCast(qtbInvoiceNo, TextBox).Text) & " already exists")
                    Exit Sub
                End If
            End If
        Catch ex As Exception
        End Try
        ' Created before the checks so the TC number check can already store the padded number;
        ' the rest of the header is filled after all checks pass.
        Dim tcitem As New TELTANORSystem.Databases.GLDSYS.D_AP_HEADER(Nothing)
        Dim DetStr As String
        Dim APDetailCount As Integer
        ' Cleared so the status shown after a successful add is only text set during this save.
        _SavedMsg = ""
        ' A new validator on every call, so the error lists read further down hold only this
        ' save's findings. It is given the grid, the account control and the indexes of the
        ' account, payment, budget balance and overdrawn columns.
        _AccountsValidator = New AccountsValidator("TCPYMT", qgTC, qacAccount, qgTC.Columns("colAcctNumber").Index, qgTC.Columns("colPayment").Index, qgTC.Columns("colBdgBal").Index, qgTC.Columns("colOverdrawnAmt").Index)

        ' clean up any blank lines
        RemoveBlankLines()
        _NeedASearch = True
        ' Clears the old status text before this save's messages start.
        _SSManager.clearStatusMessage()

        DetStr = ""
        rownumber = 1

        DisplayStatus("validating data ...")

        'validate data

        'check date

        If isZeroDate(qdpInvoiceDate.DateOnScreen) Then
            DisplayStatus("Please enter the Invoice date")
            ' A missing date is recorded and checking goes on; like the other header errors, it
            ' stops the save only when the error count is checked after all validation.
            _AccountsValidator.AddValidationErrorNonAccount("", "Invoice date required", "Header error", False, True)
        End If

        ' verify TC number
        If Not _AutonumberOn Then

            'append and pad the 0's before the check for numeric
            If BlankStringValue(qtbInvoiceNo.Text) Then
                DisplayStatus("Travel Claim number cannot be blank")
                _AccountsValidator.AddValidationErrorNonAccount("", "Travel Claim number cannot be blank", "Header error", False, True)
            Else
                Try
                    If IsNumeric(qtbInvoiceNo.Text) Then
                        ' Padded to six digits, so "42" becomes "000042". IsNumeric also accepts
                        ' "12.7", which CInt rounds to 13 and stores as "000013".
                        tcitem.AphdNo = String.Format("{0:000000}", CInt(qtbInvoiceNo.Text))
                    Else
                        qtbInvoiceNo.Focus()
                        DisplayStatus("Invalid TC #")
                        _AccountsValidator.AddValidationErrorNonAccount("", "Invalid TC #", "Header error", False, True)
                    End If
                Catch e As Exception
                    ' Reached when the text passes IsNumeric but CInt cannot convert it, for
                    ' example a number too large for an Integer such as "9999999999".
                    qtbInvoiceNo.Focus()
                    DisplayStatus("Invalid TC #")
                    _AccountsValidator.AddValidationErrorNonAccount("", "Invalid TC #", "Header error", False, True)
                End Try
            End If
        End If

        ' check for blank batch number entered only if batch is being used
        If _BatchData.booEnvironmentSet Then
            If qcbBatchNumber.Visible Then
                If BlankStringValue(qcbBatchNumber.Text) Then
                    qcbBatchNumber.Focus()
                    DisplayStatus("Batch number cannot be blank")
                    _AccountsValidator.AddValidationErrorNonAccount("", "Batch number cannot be blank", "Header error", False, True)
                Else
                    ' The combo text is typed rather than picked from the list, which the code
                    ' expects only when adding. Only digits from its first four characters are
                    ' kept: "12a4 text" gives "124", which is brought to four characters with "0"
                    ' before searching the list.
                    If qcbBatchNumber.SelectedIndex = -1 Then 'get here only for the Add case
                        'included filtering the text of the combobox to allow for
                        'the KFS decription with the batch for these environments
                        Dim justtheNumberTextFromCombo As String = Mid(qcbBatchNumber.Text, 1, 4) 'make sure we only have the left 4 possitions
                        Dim ntext As String = ""
                        For idx As Integer = 1 To justtheNumberTextFromCombo.Length
                            'we make sure only numbers in this string
                            If IsNumeric(Mid(justtheNumberTextFromCombo, idx, 1)) Then
                                ntext = ntext + Mid(justtheNumberTextFromCombo, idx, 1)
                            End If
                        Next
                        ' If none of the first four characters is a digit, ntext is empty and
                        ' IsNumeric("") is False, so this branch reports a blank batch.
                        If IsNumeric(ntext) Then 'make sure that we have something before searching for it.
                            'need to zero pad the search arguement to link up with the set beideing searched so that we can find it
                            ntext = GetFixedLengthString(ntext, 4, "0"c, False)
                        Else
                            qcbBatchNumber.Focus()
                            DisplayStatus("Batch number cannot be blank")
                            _AccountsValidator.AddValidationErrorNonAccount("", "Batch number cannot be blank", "Header error", False, True)
                            ' Returns at once, unlike the checks above, so the error is added to
                            ' the validator but the message form is never shown for it.
                            Return
                        End If
                        If IsItemStringInCombo(qcbBatchNumber, ntext, True, True) Then
                            'set the proper item as selected since we are only setting the front part of the item from the image
                            SelectItemByString(qcbBatchNumber, ntext, True, True, -1)

                        Else
                            ' A batch that is not in the open list stops the save with a status
                            ' message only; nothing is added to the validator.
                            qcbBatchNumber.Focus()
                            DisplayStatus("Batch " & ntext & " is not in the open batches list")
                            Return
                        End If
                    End If
                    Dim dueDateMsg As String = ""
                    ' The due date is checked against the chosen batch; on failure, the text shown
                    ' and recorded is whatever dueDateMsg holds after the call, and the save stops
                    ' here.
                    If Not IsXBatchAndDueDateIsOk(qcbBatchNumber, qdpPaymentDue.DateOnScreen, dueDateMsg) Then
                        FocusDate(qdpPaymentDue)
                        DisplayStatus(dueDateMsg)
                        _AccountsValidator.AddValidationErrorNonAccount("", dueDateMsg, "Header error", False, True)
                        Exit Sub
                    End If
                End If
            Else
                ' With the combo hidden, the batch comes from the text box instead. A blank box
                ' stops the save with a status message and no validator entry.
                If BlankStringValue(qtbBatchNumber.Text) Then
                    If qtbBatchNumber.CanFocus Then
                        qtbBatchNumber.Focus()
                    End If
                    DisplayStatus("Batch number cannot be blank")
                    Exit Sub
                End If
            End If

        End If

        Dim sbatchnum As String = ""
        ' Runs even when errors have been recorded above, so the batch number, description and
        ' invoice date are passed to SetReuseValues before the save is known to go ahead.
        SetReuseValues(GetBatchNumber(qcbBatchNumber, sbatchnum), qtbDescription.Text, qdpInvoiceDate.DateOnScreen, sbatchnum)

        'check that a vendor number has been entered
        If Not IsNumeric(VendorNumber) Then
            If UcVendorDisplay1.CanFocus Then
                UcVendorDisplay1.Focus()
                UcVendorDisplay1.FocusVendorNumber()
            End If
            DisplayStatus("A vendor number is required")
            _AccountsValidator.AddValidationErrorNonAccount("", "A vendor number is required", "Header error", False, True)
        Else
            ' Only a numeric vendor number reaches here. IsVendorValid is tested again after the
            ' assignment, and the save stops only if it is still false; the reason comes from
            ' InValidReason.
            If Not UcVendorDisplay1.IsVendorValid And IsNumeric(VendorNumber) Then
                VendorNumber = VendorNumber
                If Not UcVendorDisplay1.IsVendorValid Then
                    Dim message As String = UcVendorDisplay1.InValidReason
                    If UcVendorDisplay1.CanFocus Then
                        UcVendorDisplay1.Focus()
                        UcVendorDisplay1.FocusVendorNumber()
                    End If
                    DisplayStatus(message)
                    _AccountsValidator.AddValidationErrorNonAccount("", message, "Header error", False, True)
                    Exit Sub
                Else
                    ' When the vendor has other than exactly one additional address, the user must
                    ' confirm the address shown; Cancel stops the save with focus on the vendor
                    ' number if it can take focus.
                    If UcVendorDisplay1.CurrVendorAddtlAddresses.Count <> 1 Then
                        Dim mResult As System.Windows.Forms.DialogResult
                        mResult =
                            MessageBox.Show("The vendor number has been changed.  Do you want to save with address " & UcVendorDisplay1.VendorAddress & "?",
                                            "Verify the vendor's additional address number",
                                            MessageBoxButtons.OKCancel,
                                            MessageBoxIcon.Question, MessageBoxDefaultButton.Button1,
                                            "OK",
                                            "Yes",
                                            "No",
                                            "Cancel",
                                            "Abort",
                                            "Retry",
                                            "Ignore",
                                            0,
                                            Nothing,
                                            HorizontalAlignment.Left,
                                            False,
                                            "OK",
                                            0)
                        If mResult = DialogResult.Cancel Then
                            If UcVendorDisplay1.CanFocus Then
                                UcVendorDisplay1.Focus()
                                UcVendorDisplay1.FocusVendorNumber()
                                Exit Sub
                            Else
                                Exit Sub
                            End If
                        End If
                    End If
                    'Responding Yes to above question is treated the same as sVendorValidStatus = OK
                End If
            End If
            ' Checked separately from IsVendorValid above, so a vendor that passed that test can
            ' still be rejected here and recorded as a header error.
            If Not VendorValid Then
                If UcVendorDisplay1.CanFocus Then
                    UcVendorDisplay1.Focus()
                    UcVendorDisplay1.FocusVendorNumber()
                End If
                Dim message As String = "Must have a valid vendor"
                DisplayStatus(message)
                _AccountsValidator.AddValidationErrorNonAccount("", message, "Header error", False, True)
            End If
        End If

        'check if any lines have been entered
        If qgTC.RowCount <= 1 OrElse (qgTC.RowCount = 1 AndAlso qgTC.Rows(0).IsNewRow) Then
            Dim Message As String = "You have no valid account lines"
            DisplayStatus(Message)
            If qgTC.RowCount = 0 Then
                _AccountsValidator.AddValidationErrorNonAccount("", Message, "Account error", False, True)
            Else
                _AccountsValidator.AddValidationErrorNonAccount("1", Message, "Account error", False, True)
            End If
        End If

        ' The Then branch is empty: when any header or non-account error exists, the account
        ' checks are skipped entirely and the method goes straight to showing errors.
        If _AccountsValidator.ErrorsNonAccount IsNot Nothing AndAlso _AccountsValidator.ErrorsNonAccount.Count > 0 Then

            'check if any more errors exist before attempting to validate accounts...this should call a masslook for all
            'valid accounts on the screen into a collection

        Else 'if there exists non account errors, we do not bother to look any further at the accounts

            With _AccountsValidator
                'remove all rows completely without an account (even a blank account).
                .RemoveBlankRows()
                'get all the rows (if any) with partial accounts.This is for ALL budgets
                Dim rowswithpartialaccount() As Integer
                rowswithpartialaccount = .GetRowsWithPartialAccounts()

                'report however many rows with incomplete accounts are missing
                If rowswithpartialaccount IsNot Nothing Then
                    If rowswithpartialaccount.Length > 0 Then
                        For Each i As Integer In rowswithpartialaccount
                            ' Grid rows are 0-based and messages 1-based, so a partial account in
                            ' row index 2 is reported on line "3".
                            .AddValidationErrorNonAccount((i + 1).ToString, "Incomplete Account", "Incomplete Account", False, True)
                        Next
                    End If
                End If

                ' Accounts are gathered per _BudgetTypeFlagTC; an empty result means no line has a
                ' usable account and is recorded as an account error.
                Dim lineOfAccount As SortedList(Of String, ACSBALCHK_CONTROL_LineItem) = .GetSortedAccounts(_BudgetTypeFlagTC)

                If lineOfAccount.Count = 0 Then
                    Dim message As String = "You have no valid account lines"
                    DisplayStatus(message)
                    _AccountsValidator.AddValidationErrorNonAccount("", message, "Account error", False, True)
                Else

                    'mass validation
                    Dim massValidDone As Boolean = .GetMassValidations(lineOfAccount, _BudgetTypeFlagTC)
                    'singles validation
                    ' need an mtv plus option call (like a budget check)
                    If (Not massValidDone) Then
                        If Not ValidateAccounts() Then
                            Exit Sub
                        End If
                    End If

                    Dim acctline As String = ""
                    Dim acctonly As String = ""
                    Dim lineitemprofile As String = Nothing
                    'there is no single budget check: it is only a mass here (whether at a single line level or the group of lines)
                    'Was the mass done?
                    'Was there an error?
                    'Was there a warning
                    For Line As Integer = 0 To qgTC.RowCount - rownumber  'minus one is necessary cause blank row is added automatically
                        ' Stops at the grid's new row, so only entered rows are checked.
                        If qgTC.Rows(Line).IsNewRow Then                       'if pointing at a blank line, then exit the for loop
                            Exit For
                        End If

                        ' Tags are cleared on every pass so an override mark "W" from an earlier
                        ' save never carries over; the tag is set again only by the budget check
                        ' below.
                        qgTC.Rows(Line).Tag = Nothing

                        If Not massValidDone Then 'This HAS to be an else
                            'Account number
                            qacAccount.Text = qgTC.GetCellValue(C_COL_ACCTNUMBER, Line)
                            If BlankStringValue(qacAccount.ClipText) Then
                                Continue For                                    ' go to next loop iteration if no account
                            Else
                                ' The account without its formatting (ClipText) must be exactly
                                ' objDistrict.AcctclassLen characters. A wrong length stops the
                                ' save at once, focused on that row's account cell.
                                If qacAccount.ClipText.Length <> objDistrict.AcctclassLen Then
                                    DisplayStatus("Invalid account class in line " & (Line + 1).ToString())
                                    ' The flag is true only while moving to the bad cell and is
                                    ' cleared right after.
                                    _KeepDisplayedMsg = True
                                    Try
                                        qgTC.GotoCell(Line, C_COL_ACCTNUMBER, True)
                                    Catch ex As Exception

                                    End Try

                                    _KeepDisplayedMsg = False
                                    Exit Sub
                                Else
                                    acctline = CStr(qgTC.GetCellValue(C_COL_ACCTNUMBER, Line))
                                End If
                            End If
                        End If

                        ' Check Payment amount
                        If qgTC.GetCellValue(C_COL_PAYMENT, Line) Is Nothing OrElse qgTC.GetCellValue(C_COL_PAYMENT, Line) Is System.DBNull.Value OrElse
                                     Not (IsNumeric(qgTC.GetCellValue(C_COL_PAYMENT, Line).ToString)) Then
                            ' Runs for every row whether or not the mass validation ran. An empty,
                            ' DBNull or non-numeric payment gives "Payment required". A number
                            ' such as 0 or -5 gives the second message. Both are recorded and the
                            ' loop goes on.
                            Dim Message As String = "Payment required"
                            DisplayStatus(Message & " in line " & (Line + 1).ToString())
                            _AccountsValidator.AddValidationErrorNonAccount((Line + 1).ToString, Message, "payment error", False, True)
                        ElseIf CDbl(qgTC.GetCellValue(C_COL_PAYMENT, Line)) <= 0 Then
                            Dim Message As String = "Payment amount must be greater than 0"
                            DisplayStatus(Message & " in line " & (Line + 1).ToString())
                            _AccountsValidator.AddValidationErrorNonAccount((Line + 1).ToString, Message, "payment error", False, True)
                        End If


                        If Not massValidDone Then
                            With qacAccount
                                ' The loop body runs once and leaves at Exit Do. Continue Do
                                ' repeats it for the same line only after the user has switched on
                                ' override mode, so the budget check is asked again under
                                ' override.
                                Do

                                    ' acctline was set for this row in the non-mass branch above,
                                    ' which runs under the same condition as this block.
                                    .Text = acctline
                                    acctonly = .ClipText

                                    ' The FormatForDisplay() function always formats the account in
                                    ' Budget-Check format with a BT/FY: use variables
                                    EntryPoint._mainForm.BudgetCheckPostingType = _BudCheckFlag & "PVPYMT"
                                    'get new request message
                                    Dim bcrq As New BudgetCheckRequestBuffer(UserYear, UserDiNo, acctonly, lineitemprofile, _BudgetTypeFlagTC, "TCPYMT")
                                    'get result
                                    Dim bcres As BudgetCheckResultInfo = PerformBudgetCheck(EntryPoint._MySocketProxy, bcrq, Line + 1)
                                    ' The budget check is run for this single account with line
                                    ' number Line + 1; its text form is what the warning and error
                                    ' prompts show.
                                    Dim outmsg As String = bcres.ToString

                                    ' call code in MySocketCallBack to see if an override is possible and to make the call

                                    If bcres.IsWarning Then
                                        ' A warning lets the user choose: No stops the save with
                                        ' the warning as status, Yes goes on to the next line with
                                        ' nothing recorded.
                                        If MsgBox("Line " & (Line + 1).ToString() & vbCrLf & acctline & vbCrLf & vbCrLf & outmsg & vbCrLf & "Do you want to save this record?", MsgBoxStyle.YesNo, "Budget check warning") = MsgBoxResult.No Then
                                            DisplayStatus(outmsg)
                                            Exit Sub
                                        End If
                                    ElseIf bcres.IsHardError Then
                                        Select Case bcres.StatusCode
                                            Case "SE" 'can be overridden
                                                'if we are not already in override mode, dislay message to press or entre password, if
                                                If Not _IsOverrideMode Then
                                                    ' Status "SE" can be overridden. Outside override
                                                    ' mode, the user may set the override password
                                                    ' through OverridePWMenuItem; if override mode is
                                                    ' still off afterwards, or the user cancels, the
                                                    ' save stops. In override mode, Yes keeps the line
                                                    ' and tags its row "W", which later makes that
                                                    ' detail record's ApdtOverrideTrans "Y".
                                                    DisplayStatus(outmsg)
                                                    Dim response As DialogResult = MessageBox.Show(outmsg & vbCrLf & vbCrLf & "To authorize this transaction, use the override password for your district.  ",
                                                                                                   "Budget check error - Requires Override Password",
                                                                                                   MessageBoxButtons.OKCancel,
                                                                                                   MessageBoxIcon.Exclamation,
                                                                                                   MessageBoxDefaultButton.Button1,
                                                                                                   "Set the override password",
                                                                                                   "Yes",
                                                                                                   "No",
                                                                                                   "Cancel",
                                                                                                   "Abort",
                                                                                                   "Retry",
                                                                                                   "Ignore",
                                                                                                   0,
                                                                                                   Nothing,
                                                                                                   HorizontalAlignment.Left,
                                                                                                   False,
                                                                                                   "OK",
                                                                                                   0)
                                                    If response = DialogResult.OK Then
                                                        OverridePWMenuItem.PerformClick()
                                                    Else
                                                        Exit Sub
                                                    End If
                                                    If Not _IsOverrideMode Then
                                                        Exit Sub
                                                    End If
                                                    Continue Do
                                                Else
                                                    'declare this line as a warning
                                                    If MsgBox("Line " & (Line + 1).ToString() & vbCrLf & acctline & vbCrLf & vbCrLf & outmsg & vbCrLf & "Do you want to save this record?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Budget check warning - Override Mode") = MsgBoxResult.No Then
                                                        DisplayStatus(outmsg)
                                                        Exit Sub
                                                    End If
                                                    ' flag row as a warning
                                                    qgTC.Rows(Line).Tag = "W"
                                                End If
                                            Case Else 'cannot be overridden
                                                ' Any other hard error status cannot be overridden
                                                ' and stops the save.
                                                MsgBox(outmsg, MsgBoxStyle.Critical, "Budget check error")
                                                DisplayStatus(outmsg)
                                                Exit Sub
                                        End Select
                                    End If
                                    ' Leaves after one pass unless Continue Do was reached above.
                                    Exit Do
                                Loop
                            End With
                        End If
                    Next

                End If

            End With

        End If


        ' Reset before a new message form may be shown, so the flags reflect only this save's
        ' answers.
        _MessageFormResponded = False
        _MessageFormCancelled = False
        _MessageFormOkayed = False
        'Close error/warning display form so that view includes accurate set of errors, if it exists
        Try
            ' A message form left open from an earlier attempt is closed so the one built below
            ' shows only the current errors and warnings.
            If _MessageForm IsNot Nothing Then
                If Not _MessageForm.IsDisposed Then
                    _MessageForm.CloseForm()
                End If
            End If
        Catch ex As Exception

        End Try

        ' before combining, check the validationerrors list to see if there were no line numbers please give message:
        '
        ' there are some invalid data errors on the screen.  Proceed with saving the good data?
        _AccountsValidator.CombineErrors()

        '' check if there are any errors and prevent save or warnings and ask for continue


        If _AccountsValidator.Errors IsNot Nothing AndAlso _AccountsValidator.Errors.Count > 0 Then
            ' Built from the combined list; its mode depends on the counts below: shown modeless
            ' when any hard error exists, or modal when there are only warnings.
            _MessageForm = New frmMessage(_AccountsValidator.Errors, "Continue with Save", False)
            ' need to look at the severity here before writing message: only errors stop everything,
            ' warning messages display as well BUT users can proceed to save after clsing the form.
            For Each e As ValidationError In _AccountsValidator.Errors
                ' Entries with both an empty line number and an empty message are not counted. If
                ' every entry is like that, both counts stay zero, none of the branches below runs
                ' and the save goes on.
                If e.LineNo <> "" OrElse e.Msg <> "" Then
                    If e.IsHardError Then
                        intErrorCount += 1
                    Else
                        intWarningCount += 1
                    End If
                End If
            Next

            ' Any hard error stops the save and leaves the form open beside this one, so the user
            ' can correct the grid while reading it.
            If intErrorCount > 0 And intWarningCount = 0 Then
                DisplayStatus(intErrorCount.ToString() & IIf(intErrorCount = 1, " error found", " errors found").ToString())
                Try
                    _MessageForm.Show()
                    _MessageForm.BringToFront()
                    _MessageForm.Focus()
                Catch ex As Exception

                End Try
                Exit Sub
            ElseIf intErrorCount = 0 And intWarningCount > 0 Then
                DisplayStatus(intWarningCount.ToString() & IIf(intWarningCount = 1, " warning found", " warnings found").ToString())
                ' With warnings only, the modal form decides: Cancel stops the save, any other
                ' result goes on to send.
                If _MessageForm.ShowDialog() = DialogResult.Cancel Then
                    Exit Sub
                End If
            ElseIf intErrorCount > 0 And intWarningCount > 0 Then
                DisplayStatus(intErrorCount.ToString() & IIf(intErrorCount = 1, " error found", " errors found").ToString() & ".  " & intWarningCount.ToString() & IIf(intWarningCount = 1, " warning found", " warnings found").ToString())
                Try
                    _MessageForm.Show()
                    _MessageForm.BringToFront()
                    _MessageForm.Focus()
                Catch ex As Exception

                End Try
                Exit Sub
            End If
        End If

        ' Last check before the send phase; nothing has been sent yet, so returning here needs no
        ' cleanup.
        If CancelSaveBecauseDuplicateInvoice() Then
            Return
        End If

        'save changes in progress in the grid
        qgTC.EndEdit()

        ' Kept in fields; strSaveOption is read again once the server has answered.
        lngOrigBatchIdx = qcbBatchNumber.SelectedIndex
        strSaveOption = SaveOption

        tcitem.AphdRefDist = TELTANORSystem.TELTANORNetBase.TELTANORClass.UserDiNo
        tcitem.AphdRefYear = TELTANORSystem.TELTANORNetBase.TELTANORClass.UserYear
        tcitem.AphdRefType = "TC"
        ' With autonumbering on, the number is taken from the form only in update mode; an add
        ' leaves AphdNo as the new header object had it.
        If Not _AutonumberOn Then
            tcitem.AphdNo = String.Format("{0:000000}", CInt(qtbInvoiceNo.Text))
        Else
            If Mode = DATA_FORM_MODE.DATA_FORM_UPDATE_MODE Then
                tcitem.AphdNo = String.Format("{0:000000}", CInt(qtbInvoiceNo.Text))
            End If
        End If
        tcitem.AphdDist = TELTANORSystem.TELTANORNetBase.TELTANORClass.UserDiNo
        tcitem.AphdYear = TELTANORSystem.TELTANORNetBase.TELTANORClass.UserYear
        tcitem.AphdType = "TC"
        tcitem.AphdDiNo = TELTANORSystem.TELTANORNetBase.TELTANORClass.UserDiNo
        tcitem.AphdYrNo = TELTANORSystem.TELTANORNetBase.TELTANORClass.UserYear
        tcitem.AphdViDi = TELTANORSystem.TELTANORNetBase.TELTANORClass.UserDiNo
        tcitem.AphdViVe = UcVendorDisplay1.VendorNumber
        tcitem.AphdViInv = qtbDescription.Text
        tcitem.AphdVeAddrNo = UcVendorDisplay1.VendorAddress
        tcitem.AphdDateEnt = __GlobalSoftwareDate
        If Mode = DATA_FORM_MODE.DATA_FORM_ADD_MODE Then
            ' Only a new claim gets ZERO_DATE as its paid date; an update leaves this field unset
            ' here.
            tcitem.AphdDatePaid = ZERO_DATE
        End If

        tcitem.AphdInvDate = qdpInvoiceDate.DateOnScreen
        tcitem.AphdPaymentDueDate = qdpPaymentDue.DateOnScreen

        'added to stop if batch is not set
        If _BatchData.booEnvironmentSet Then
            If Not qcbBatchNumber.Visible Then
                ' The batch is the first four characters as a number: "0124 text" gives 124, and
                ' the part kept in AphdAddtlDesc is the last 30 characters of the same text.
                tcitem.AphdBatch = CInt(String.Format("{0:0000}", CInt(Strings.Left(qtbBatchNumber.Text, 4))))
                tcitem.AphdAddtlDesc = Strings.Right(qtbBatchNumber.Text, 30)
            Else
                tcitem.AphdBatch = CInt(String.Format("{0:0000}", CInt(Strings.Left(qcbBatchNumber.Text, 4))))
                tcitem.AphdAddtlDesc = Strings.Right(qcbBatchNumber.Text, 30)
            End If
        Else
            ' Without a batch environment every claim goes out with batch 0 and this fixed
            ' description.
            tcitem.AphdBatch = CInt("0000")
            tcitem.AphdAddtlDesc = "Batch Environment Not Set"
        End If

        tcitem.AphdHoldFlag = " "
        If qcbMileage.Checked Then
            tcitem.AphdMileageFlag = "Y"
        Else
            tcitem.AphdMileageFlag = "N"
        End If
        If _mode = DATA_FORM_MODE.DATA_FORM_UPDATE_MODE Then
            ' The audit fields are carried over from the loaded header only when the number on
            ' screen still matches it.
            If _TCData._PVHeaderData.PVHeader.AphdNo = tcitem.AphdNo Then
                tcitem.AphdXDdAuditDate = _TCData._PVHeaderData.PVHeader.AphdXDdAuditDate
                tcitem.AphdXDdAuditId = _TCData._PVHeaderData.PVHeader.AphdXDdAuditId
                tcitem.AphdXDdAuditTime = _TCData._PVHeaderData.PVHeader.AphdXDdAuditTime
                tcitem.AphdXDdStatus = _TCData._PVHeaderData.PVHeader.AphdXDdStatus
            End If
        End If

        ' Filled with spaces rather than left empty.
        tcitem.AphdRfuFlags = Space(8)
        tcitem.AphdRfu = Space(49)

        Dim msg As String
        ' Label for the server-call log only; it carries the same codes as the header command sent
        ' below, update first and add replacing it.
        msg = "frmTCInfo.cmdSaveTCInfo GLD.AP.GENERAL.04.03.01"
        If _mode = DATA_FORM_MODE.DATA_FORM_ADD_MODE Then
            msg = "frmTCInfo.cmdSaveTCInfo GLD.AP.GENERAL.04.02.01"
        End If

        ' Only one server call runs at a time. If one is running, the save either returns silently
        ' when DontWaitForServer is set, or spins with DoEvents until the other call clears the
        ' flag.
        If EntryPoint.__ServerCallInProgress Then
            If DontWaitForServer Then Exit Sub
            ServerCallInProgressLogger(msg & " waiting for an in-progress server call to complete", False, True)
            Do While EntryPoint.__ServerCallInProgress
                Application.DoEvents()
            Loop
            ServerCallInProgressLogger(msg & " is OK to continue", False, True)
        End If

        ' From here the flag stays set until the commit has been answered, or until
        ' EndCancelledSave clears it when a save stops after the header was sent.
        EntryPoint.__ServerCallInProgress = True
        ServerCallInProgressLogger(msg, True, False)

        ' Record caching is switched on and old records dropped before the handlers are attached,
        ' so the responses read belong to this save.
        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
        EntryPoint._SCB.ResetRecords()

        ' These handlers stay attached after this method returns; EndCancelledSave removes them
        ' when the save is stopped mid-way.
        AddHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf ProcessTCInfo
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

        ' Cleared outside this method; the wait loop after the commit spins until then.
        _IsProcessing = True

        ' Reset so the outcome read after the wait comes only from this save's responses.
        SaveSucceeded = False
        DisplayStatus("Saving the header ...")

        Dim ServerTaskInfo As New TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures.ServerTaskInfo("GLD", "AP", "GENERAL")

        If Mode = DATA_FORM_MODE.DATA_FORM_UPDATE_MODE Then
            ' The header goes first, as its string followed by a space and "Y" or "N" for override
            ' mode. Update mode uses the "03" command and add mode "02"; the detail and commit
            ' commands below follow the same pattern.
            EntryPoint._MySocketProxy.SendCommand(ServerTaskInfo, New TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures.ServerCommandInfo(ServerTaskInfo, "04", "03", "01", "N", tcitem.AsString(EntryPoint._MySocketProxy.ServerDataType) + " " + IIf(_IsOverrideMode, "Y", "N")))
        Else
            EntryPoint._MySocketProxy.SendCommand(ServerTaskInfo, New TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures.ServerCommandInfo(ServerTaskInfo, "04", "02", "01", "N", tcitem.AsString(EntryPoint._MySocketProxy.ServerDataType) + " " + IIf(_IsOverrideMode, "Y", "N")))
        End If

        APDetailCount = 0
        DisplayStatus("Saving the details ...")

        'build the item and save it

        ReDim Preserve AP_DETAIL(APDetailCount)

        'tote up the size of the items getting put in one pass
        Dim itmsize As Integer = TELTANORSystem.Databases.GLDSYS.D_AP_DETAIL.GetSize(EntryPoint._MySocketProxy.ServerDataType)
        ' Rows are read again from the grid, not from the validated list, and the loop stops at
        ' the new row.
        For Line As Integer = 0 To qgTC.RowCount - rownumber  'minus one is necessary cause blank row is added automatically
            If qgTC.Rows(Line).IsNewRow Then                       'if pointing at a blank line, then exit the for loop
                Exit For
            End If

            ' At most 28 detail records (APDetailCount 0 to 27) go into one buffer. A line without
            ' an account, or one arriving when the buffer is full, goes to the Else branch instead
            ' of being added; a full buffer is sent there and the line is read again.
            If APDetailCount <= 27 And Not String.IsNullOrEmpty(CStr(qgTC.GetCellValue(C_COL_ACCTNUMBER, Line))) Then
                ' The array grows one slot at a time and keeps earlier records, so index
                ' APDetailCount is always the record being built.
                ReDim Preserve AP_DETAIL(APDetailCount)
                AP_DETAIL(APDetailCount) = New TELTANORSystem.Databases.GLDSYS.D_AP_DETAIL(Nothing)
                AP_DETAIL(APDetailCount).ApdtRefDist = TELTANORSystem.TELTANORNetBase.TELTANORClass.UserDiNo
                AP_DETAIL(APDetailCount).ApdtRefYear = TELTANORSystem.TELTANORNetBase.TELTANORClass.UserYear
                AP_DETAIL(APDetailCount).ApdtRefType = "TC"

                ' The claim number goes on each detail only when it is typed; with autonumbering
                ' on, ApdtNo stays as the new object had it.
                If Not _AutonumberOn Then
                    'add "0" characters to front of _warrentNo before filling item.krNo
                    Try
                        AP_DETAIL(APDetailCount).ApdtNo = String.Format("{0:000000}", CInt(qtbInvoiceNo.Text))
                    Catch
                        ' handle exception here
                    End Try
                End If
                AP_DETAIL(APDetailCount).ApdtDist = TELTANORSystem.TELTANORNetBase.TELTANORClass.UserDiNo
                AP_DETAIL(APDetailCount).ApdtYear = TELTANORSystem.TELTANORNetBase.TELTANORClass.UserYear
                AP_DETAIL(APDetailCount).ApdtType = "TC"
                AP_DETAIL(APDetailCount).ApdtDiNo = TELTANORSystem.TELTANORNetBase.TELTANORClass.UserDiNo
                AP_DETAIL(APDetailCount).ApdtYrNo = TELTANORSystem.TELTANORNetBase.TELTANORClass.UserYear
                AP_DETAIL(APDetailCount).ApdtViDi = TELTANORSystem.TELTANORNetBase.TELTANORClass.UserDiNo
                Try
                    AP_DETAIL(APDetailCount).ApdtViVe = UcVendorDisplay1.VendorNumber
                Catch ex As Exception
                    'handle exception here
                End Try

                'Build DetailStr
                ' the following lines were inserted to update the sequence numbers
                ' previously they were zeros
                Dim sqnumber As Integer
                Try
                    ' The binding source is moved to the grid row so its DataRowView can tell new
                    ' rows from loaded ones: a row added since loading gets sequence 0, a loaded
                    ' row at index 4 gets 5.
                    _PVDetailBindingSource.Position = Line
                    dr = TryCast(_PVDetailBindingSource.Current, DataRowView)
                    If dr IsNot Nothing Then
                        If dr.Row.RowState = DataRowState.Added Then
                            sqnumber = 0
                        Else
                            sqnumber = Line + 1 '(must one base the line number)
                        End If
                    End If
                Catch ex As Exception
                End Try

                AP_DETAIL(APDetailCount).ApdtViInv = qtbDescription.Text
                AP_DETAIL(APDetailCount).ApdtSeqNo = sqnumber
                'insert code to cope with the new paid date
                If Mode = DATA_FORM_MODE.DATA_FORM_ADD_MODE Then
                    ' Every detail of a new claim gets this fixed paid date.
                    AP_DETAIL(APDetailCount).ApdtDatePaid = CDate("12/31/1899")
                End If
                If Mode = DATA_FORM_MODE.DATA_FORM_UPDATE_MODE Then
                    ' In update mode a blank stored warrant number is sent as eight zeros.
                    If BlankStringValue(_TCData.strWarrentNo) Then
                        AP_DETAIL(APDetailCount).ApdtWrNo = "00000000"
                    Else
                        AP_DETAIL(APDetailCount).ApdtWrNo = _TCData.strWarrentNo
                    End If
                End If
                Try
                    ' The grid's account text is passed through the account control so ClipText
                    ' gives it without formatting.
                    qacAccount.FormattedText = qgTC.GetCellValue(C_COL_ACCTNUMBER, Line)
                Catch ex As Exception
                End Try

                AP_DETAIL(APDetailCount).ApdtAcctclass = qacAccount.ClipText
                ' A use-tax flag starting with "Y" needs a use-tax amount; without one the save is
                ' stopped even though the header has gone out, so EndCancelledSave releases the
                ' server call first. Without the flag a missing amount becomes 0.
                If qgTC.GetCellValue(C_COL_USETAXAMT, Line) Is Nothing OrElse qgTC.GetCellValue(C_COL_USETAXAMT, Line).Equals(DBNull.Value) Then
                    If Strings.Left(Convert.ToString(qgTC.GetCellValue(C_COL_USETAX, Line)), 1) = "Y" Then
                        MsgBox("UseTax value needed on line " & (Line + 1).ToString(), MsgBoxStyle.Exclamation, "Save")
                        EndCancelledSave()
                        Exit Sub
                    Else
                        AP_DETAIL(APDetailCount).ApdtUAmount = 0
                    End If
                Else
                    Try
                        AP_DETAIL(APDetailCount).ApdtUAmount = CDbl(qgTC.GetCellValue(C_COL_USETAXAMT, Line))
                    Catch ex As Exception
                        AP_DETAIL(APDetailCount).ApdtUAmount = 0
                        'handle exception here
                    End Try
                End If

                Try
                    AP_DETAIL(APDetailCount).ApdtAmount = CDec(qgTC.GetCellValue(C_COL_PAYMENT, Line))
                    AP_DETAIL(APDetailCount).ApdtAddtlDesc = Convert.ToString(qgTC.GetCellValue(C_COL_DESCRIPTION, Line))
                    AP_DETAIL(APDetailCount).ApdtCustomerAcct = Space(30)

                    ' An empty or DBNull 1099 cell is sent as "N".
                    If qgTC.GetCellValue(C_COL_1099, Line) Is DBNull.Value OrElse
                        String.IsNullOrEmpty(qgTC.GetCellValue(C_COL_1099, Line)) Then
                        AP_DETAIL(APDetailCount).Apdt1099 = "N"
                    Else
                        AP_DETAIL(APDetailCount).Apdt1099 = qgTC.GetCellValue(C_COL_1099, Line)
                    End If

                    ' Any non-"N" 1099 value on a vendor whose Ve1099Flag is not "Y" asks once per
                    ' save. No stops the save through EndCancelledSave, since the header is
                    ' already sent.
                    If AP_DETAIL(APDetailCount).Apdt1099 <> "N" AndAlso CurrVendorRecord.Value.Ve1099Flag <> "Y" Then
                        If Not booOverrided1099 Then
                            If MsgBox("Vendor NOT set up for 1099s." & vbNewLine &
                            "Override Vendor?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "1099 not set up") = MsgBoxResult.No Then
                                DisplayStatus("Vendor NOT set up for 1099s.")
                                EndCancelledSave()
                                Exit Sub
                            Else
                                booOverrided1099 = True
                            End If
                        End If
                    End If

                    ' The use-tax flag is the first character of the use-tax cell, or a space when
                    ' the cell is DBNull.
                    If qgTC.GetCellValue(C_COL_USETAX, Line) Is DBNull.Value Then
                        AP_DETAIL(APDetailCount).ApdtUFlag = " "
                    Else
                        AP_DETAIL(APDetailCount).ApdtUFlag = Strings.Left(CStr(qgTC.GetCellValue(C_COL_USETAX, Line)), 1)
                    End If
                    Try
                        If qgTC.GetCellValue(C_COL_USETAX, Line) Is DBNull.Value Then
                            AP_DETAIL(APDetailCount).ApdtUTrate = 0
                        Else
                            ' The rate is first read from the last five characters of the use-tax
                            ' cell; a cell of just "N" or one that fails to convert gives 0.
                            If Strings.Right(CStr(qgTC.GetCellValue(C_COL_USETAX, Line)), 5) = "N" Then
                                AP_DETAIL(APDetailCount).ApdtUTrate = 0
                            Else
                                AP_DETAIL(APDetailCount).ApdtUTrate = CDec(Strings.Right(CStr(qgTC.GetCellValue(C_COL_USETAX, Line)), 5))
                            End If
                        End If
                    Catch ex As Exception
                        AP_DETAIL(APDetailCount).ApdtUTrate = 0
                        'handle exception
                    End Try
                Catch eee As Exception
                    'hnadle exception here
                End Try
                AP_DETAIL(APDetailCount).ApdtOverrideTrans = "N"
                ' Only rows tagged "W" by an override during the budget check are sent as override
                ' transactions. Tags are set only when the mass validation did not run, so
                ' otherwise every line is "N".
                If _IsOverrideMode AndAlso Microsoft.VisualBasic.Format(qgTC.Rows(Line).Tag, "") = "W" Then
                    AP_DETAIL(APDetailCount).ApdtOverrideTrans = "Y"
                End If

                AP_DETAIL(APDetailCount).ApdtRfuFlags = Space(6)
                Try
                    ' The rate is read again from the fifth character on and replaces the value
                    ' above: non-numeric text gives 0, numeric text is parsed into ApdtUTrate. An
                    ' exception here leaves the earlier rate.
                    If Not IsNumeric(Mid(qgTC.GetCellValue(C_COL_USETAX, Line).ToString, 5)) Then
                        AP_DETAIL(APDetailCount).ApdtUTrate = 0 'in case there is no percentage of use tax in line
                    Else
                        Try
                            Decimal.TryParse(Mid(qgTC.GetCellValue(C_COL_USETAX, Line).ToString, 5), AP_DETAIL(APDetailCount).ApdtUTrate)
                        Catch exxxx As Exception
                        End Try
                    End If
                Catch ex As Exception
                    'handle exception
                End Try

                'calculate the use tax amount for the add case
                ComputeUTax(AP_DETAIL(APDetailCount))
                AP_DETAIL(APDetailCount).ApdtRfu = Space(50)

                ' Records are joined into one string; itmsize tells the server how long each one
                ' is.
                DetStr = DetStr & AP_DETAIL(APDetailCount).AsString(EntryPoint._MySocketProxy.ServerDataType)

                APDetailCount += 1
            Else
                ' Buffered records are sent only from this branch, and only when the buffer holds
                ' 28 records or DetStr at least 7952 characters. The remainder goes out after the loop.
                If APDetailCount > 27 OrElse DetStr.Length >= 7952 Then
                    Dim servcmd As TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures.ServerCommandInfo
                    If Mode = DATA_FORM_MODE.DATA_FORM_UPDATE_MODE Then
                        servcmd = New TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures.ServerCommandInfo(ServerTaskInfo, "04", "03", "02", "N", DetStr)
                    Else
                        servcmd = New TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures.ServerCommandInfo(ServerTaskInfo, "04", "02", "02", "N", DetStr)
                    End If

                    servcmd.RecordSize = itmsize.ToString()
                    servcmd.NumberOfRecords = CStr(APDetailCount)

                    EntryPoint._MySocketProxy.SendCommand(ServerTaskInfo, servcmd)
                    DetStr = ""
                    APDetailCount = 0
                    'read this line again into the new buffer
                    Line -= 1
                End If
            End If
        Next

        ' Sends whatever is left in the buffer, with its own record count; nothing is sent when no
        ' record is pending.
        If DetStr.Length > 0 Then
            Dim servcmd As TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures.ServerCommandInfo
            If Mode = DATA_FORM_MODE.DATA_FORM_UPDATE_MODE Then
                servcmd = New TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures.ServerCommandInfo(ServerTaskInfo, "04", "03", "02", "N", DetStr)
            Else
                servcmd = New TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures.ServerCommandInfo(ServerTaskInfo, "04", "02", "02", "N", DetStr)
            End If

            servcmd.RecordSize = itmsize.ToString()
            servcmd.NumberOfRecords = CStr(APDetailCount)

            EntryPoint._MySocketProxy.SendCommand(ServerTaskInfo, servcmd)
            DetStr = ""
        End If

        DisplayStatus("Sending commit ...")

        If Mode = DATA_FORM_MODE.DATA_FORM_UPDATE_MODE Then
            ' The commit goes only after the header and all detail commands have been sent, in
            ' that order.
            EntryPoint._MySocketProxy.SendCommand(ServerTaskInfo, New TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures.ServerCommandInfo(ServerTaskInfo, "04", "03", "03", "N", "End of Data"))
        Else
            EntryPoint._MySocketProxy.SendCommand(ServerTaskInfo, New TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures.ServerCommandInfo(ServerTaskInfo, "04", "02", "03", "N", "End of Data"))
        End If

        ' Keeps the form responsive while waiting for the server's answer to the commit;
        ' _IsProcessing must be cleared elsewhere for this loop to end.
        Do While _IsProcessing
            Application.DoEvents()
        Loop

        ' Released only after the wait, so another caller waiting at the check above cannot start
        ' its call until this save has its answer.
        EntryPoint.__ServerCallInProgress = False
        ServerCallInProgressLogger(msg, False, False)

        ' ----- End building the record -----!

        If Mode = DATA_FORM_MODE.DATA_FORM_UPDATE_MODE Then
            ' A successful update with any option other than "Return" sets Mode to 0 and flags
            ' booSaveSucceeded for the status shown below.
            If SaveSucceeded Then
                DisplayStatus("Save succeeded")
            End If
            If SaveSucceeded AndAlso Not strSaveOption = "Return" Then
                booSaveSucceeded = True
                Mode = 0
            End If
        Else
            ' In add mode, a successful save shows _SavedMsg and, when the preference is on and a
            ' number was saved, adds that number to the main form's grid; errors from that are
            ' swallowed.
            booDone = SaveSucceeded
            If SaveSucceeded Then
                DisplayStatus(_SavedMsg)
                Try
                    If _PrefAppendToGridTC AndAlso Not _SavedTCNo = "" Then
                        EntryPoint._mainForm.AppendRecordToGrid("TC", _SavedTCNo)
                    End If
                Catch exxx As Exception

                End Try
            End If

            ' Called for every option other than "Return", whether or not the save succeeded.
            If Not strSaveOption = "Return" Then
                cmdPaymentInformation(Mode)
            End If

        End If

        If SaveSucceeded Then
            ClearDirtyFlag()
        End If

        ' The flag is set and cleared again before TCDeleteButton runs, so TCDeleteButton sees it
        ' False.
        EntryPoint._mainForm.searchAfterDelete = True

        EntryPoint._mainForm.searchAfterDelete = False
        EntryPoint._mainForm.TCDeleteButton("")

        ' "Stay" refreshes account balances and clears the change flags after a successful save,
        ' then brings this form to the front whatever the outcome.
        If strSaveOption = "Stay" Then
            If SaveSucceeded Then
                DoAccountBalances()
                ClearDirtyFlag()
                booPaymentChange = False
                booAcctClassChange = False
                If booSaveSucceeded Then
                    DisplayStatus("Save succeeded")
                ElseIf booDone Then
                    If Not strSaveOption = "Return" Then
                        cmdPaymentInformation(Mode)
                    End If
                    DisplayStatus(_SavedMsg)
                End If
                ClearDirtyFlag()
            End If
            Me.BringToFront()
        Else    'Return or Entry salves
            If SaveSucceeded Then
                ClearDirtyFlag()
            End If
        End If

        'added to get focus on Description
        If SaveSucceeded Then
            ' After a successful save focus goes to the description, ready for the next entry.
            qtbDescription.Focus()
            ClearDirtyFlag()
        End If

    End Sub

    ''' <summary>
    ''' A save stopped after its header was sent lets go of the server call it started, as the end of the save
    ''' does, so the next save does not wait for it.
    ''' </summary>
    Private Sub EndCancelledSave()
        ' Detaches the same handlers the save attached, so a later save does not add a second copy
        ' of each.
        RemoveHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf ProcessTCInfo
        RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        ' Clearing both flags ends the wait loop's condition and lets the next server call start
        ' at once; no commit command is sent on this path.
        _IsProcessing = False
        EntryPoint.__ServerCallInProgress = False
    End Sub

#End Region

End Class
