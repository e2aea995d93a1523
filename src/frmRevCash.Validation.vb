' Validates a revolving cash entry before it is saved, in two stages. The header is checked first
' (transaction number, invoice date, batch and vendor), and then each grid line's account, vendor,
' amount, budget, transaction date, check number and 1099 value. Most header failures post a
' status message and return False at once. Line problems are gathered through AddValidationError
' into colErrors, with each row tagged "E" or "W". The ShowErrors section counts those entries,
' opens a frmMessage listing them, and returns True only when nothing was recorded or the user
' accepts a list that holds no hard errors; otherwise focus moves to the offending control or grid
' cell.
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports qssnetwcfserviceswrapper

Partial Public Class frmRevCash
    Inherits System.Windows.Forms.Form
    Implements IDataForm
#Region "Data Integrity Subs"

#Region "Validate"

    ''' <summary>
    ''' Returns True when the entry may be saved. Several early checks return False with only a
    ''' status bar message and no message list. The line checks end in the ShowErrors reporting
    ''' section.
    ''' </summary>
    Private Function ValidateRC() As Boolean
        'validates all data before saving to database

        'WARNING!  changes to this subroutine affect overall program behavior
        'Proceed with CAUTION!

        Dim strReturnedMsg As String = ""     'strReturnedMsg will hold all error messages encountered
        Dim strRetMsgTemp As String = ""      'strRetMsgTemp will hold error message returned from calling a function or sub
        ' Starts as the form's autonumber setting but is overwritten with the transaction-number
        ' lookup result. The gate after the vendor check therefore treats it as a pass flag.
        Dim booAutonumberOn As Boolean = _AutonumberOn
        Const VALIDATED As Boolean = True     'VALIDATED indicates the data is validated

        Dim TempVendorRecord As GlobalServerCalls.VendorRecord
        ' The control to focus at FocusFirstError. Later assignments overwrite earlier ones, so
        ' the last flagged control wins. The grid is the exception: for it, iLineError and
        ' iColError pick the cell.
        Dim cTextBox As Control = Nothing
        ' Zero-based row and column of the first flagged grid cell; -1 means none yet. Each check
        ' sets them only while they are still -1, so the first problem found keeps the focus.
        Dim iLineError As Integer = -1
        Dim iColError As Integer = -1

        ' Passed to ValidateAccountClass as the caller's location label.
        Const objLocationName As String = "frmRevCash.ValidateRC[]"

        Try
            ' A failure to refresh the total only shows a status note, and validation carries on.
            DisplayTotalPayment()
        Catch ex As Exception
            DisplayStatus("Validation error displaying total payment (id:1001)")
        End Try

        'Highest Level Logic Layer
        Try
            ' This call passes empty line and message with True as the fourth argument, which no
            ' other call in this method does. Entries whose line number and message are both empty
            ' are left out of the counts at ShowErrors.
            AddValidationError("", "", "", True, False)

            If Not booAutonumberOn And _mode = DATA_FORM_MODE.ADD_MODE Then
                'when autonumber is set to false, a transaction number is required
                'and when in add mode (or Final Check Mode), the transaction number
                'has to be validated.  This check is here to make sure it is obtained 
                'before the 2nd validation when the records are... 
                'checked for existence in the database.  Kinda fuzzy (misty) about
                'this, but for the time being it will have to work.

                Dim strTnxNo As String = CType(qtbTNXNo, Control).Text
                ' IsNumeric rejects an empty box, so a blank number fails here and the server
                ' lookup below is skipped.
                If Not IsNumeric(strTnxNo) Then
                    strRetMsgTemp = "Transaction number is required when Autonumbering is off. "
                    strReturnedMsg += strRetMsgTemp
                    AddValidationError("", "Transaction number is required when Autonumbering is off.", "", False, True)
                    cTextBox = qtbTNXNo
                ElseIf (strTnxNo.Length < 6) Then
                    ' Short numbers are zero-padded to six digits and written back, e.g. 42
                    ' becomes 000042. The existence check and the control then both hold the
                    ' padded form.
                    strTnxNo = strTnxNo.PadLeft(6, "0"c)
                    CType(qtbTNXNo, Control).Text = strTnxNo

                End If 'If Not O.K.

                'When in Add Mode, the typed transaction number must be checked 
                ' If it is a-ok, then allow to continue with save!
                If strReturnedMsg = "" Then
                    ' The lookup runs only if the number passed the test above. Its result
                    ' replaces booAutonumberOn, so a False here makes the gate below return False
                    ' even when strReturnedMsg stays empty.
                    booAutonumberOn = GlobalServerCalls.CheckTNXDoesNotExist(_MySocketProxy, "RC", strTnxNo, strReturnedMsg, "", "")
                End If 'finished 2nd check 
            End If

        Catch ex As Exception
            ' Any exception in the transaction-number step stops validation.
            DisplayStatus("Validation error (id:1002)")
            Return False
        End Try

        'high level logic layer
        Try
            ' Dates before the year 1900 count as no date entered. The check only records the
            ' error and focuses the picker; the return happens at the gate below.
            If (CDate(qdpInvoiceDate.DateOnScreen)) < #1/1/1900# Then
                strRetMsgTemp = "Invoice Date must be a valid date.  "
                strReturnedMsg += strRetMsgTemp
                AddValidationError("", "Invoice Date must be a valid date.", "", False, True)
                FocusDateControl(qdpInvoiceDate)
            End If

            ' Batch checks apply only when batch environment data has been set.
            If _BatchData.booEnvironmentSet Then
                'no batch data set, and the size of the item 
                'in the combo box is numeric 
                If qcbBatchNumber.SelectedIndex < 1 Then
                    ' When no entry past the first is selected and the typed text is numeric, the
                    ' text is zero-padded to four digits and selected by string, e.g. 7 becomes
                    ' 0007. Index 0 is retried too, because the test is < 1.
                    If IsNumeric(qcbBatchNumber.Text) Then
                        Dim varIn As Integer
                        Integer.TryParse(qcbBatchNumber.Text, varIn)
                        SelectItemByString(qcbBatchNumber, CoreRoutines.GetFixedLengthString(varIn, 4, "0"c, False), True, True, -1)

                    End If
                End If
                'final catch:  No batch item selected (a-ok) 
                If qcbBatchNumber.SelectedIndex < 0 Then
                    ' Reached only when no item is selected after the lookup. A retained index 0
                    ' is accepted.
                    strRetMsgTemp = "Batch must be selected.  "
                    strReturnedMsg += strRetMsgTemp
                    AddValidationError("", "Batch must be selected.", "", False, True)
                    FocusComboBox(qcbBatchNumber, True)
                End If
            End If

            'Ensure that the RC vendor is active

            'validate the control on screen
            If Not UcVendorDisplay1.IsVendorValid Then
                ' Each header failure appends its text to strReturnedMsg and carries on, so all
                ' header problems appear together in the status bar before the gate returns.
                strRetMsgTemp = "An active Revolving Cash (RC) vendor must be selected.  "
                strReturnedMsg += strRetMsgTemp
                AddValidationError("", "An active Revolving Cash (RC) vendor must be selected.", "", False, True)
                cTextBox = UcVendorDisplay1
                UcVendorDisplay1.FocusVendorNumber()
            End If
            ' Not applies to the whole comparison, so this reads: any message so far, or
            ' autonumber off in add mode with booAutonumberOn still False. A non-numeric number
            ' keeps it False, and so does a False from CheckTNXDoesNotExist.
            If Not strReturnedMsg = "" Or Not booAutonumberOn And _mode = DATA_FORM_MODE.ADD_MODE Then
                ' Returning here skips ShowErrors, so header problems appear only in the status
                ' bar and no message list opens.
                DisplayStatus(strReturnedMsg)
                Return (Not VALIDATED)
            End If

        Catch ex As Exception
            DisplayStatus("Validation error (id:1003)")
            Return (Not VALIDATED)
        End Try

        'mid level logic
        Try
            ' The fiscal-year test runs only after the header gate passes. On failure it jumps to
            ' FocusFirstError, which focuses the picker and returns False without building a
            ' message list.
            If Not IsDateInFiscalYear(TELTANORClass.UserYear, qdpInvoiceDate.DateOnScreen) Then
                strRetMsgTemp = "Invoice Date must be in fiscal year.  "
                strReturnedMsg += strRetMsgTemp
                AddValidationError("", "Invoice Date must be in fiscal year.", "", False, True)
                cTextBox = qdpInvoiceDate
                DisplayStatus(strReturnedMsg)
                GoTo FocusFirstError
            End If

        Catch ex As Exception
            DisplayStatus("Validation error (id:1004)")
            Return (Not VALIDATED)
        End Try

        'mid level utility
        Try
            ' Arguments are evaluated left to right, so GetBatchNumber receives tmp before tmp is
            ' passed as the last argument of SetReuseValues. These values are stored even if a
            ' later check fails.
            Dim tmp As String = ""
            'put current TRDesc, etc in their respective backing vars
            SetReuseValues(GetBatchNumber(qcbBatchNumber, tmp), qtbDescription.Text, (CDate(qdpInvoiceDate.DateOnScreen)), tmp)

        Catch ex As Exception
            DisplayStatus("Validation error (id:1005)")
            Return (Not VALIDATED)
        End Try

        Try

            ' Reached only after the earlier vendor check passed, since an invalid vendor returned
            ' at the gate. A failure here stops validation with a status message.
            If Not UcVendorDisplay1.IsVendorValid Then
                strRetMsgTemp = UcVendorDisplay1.InValidReason
                strReturnedMsg += strRetMsgTemp
                AddValidationError("", "Me.UcVendorDisplay1.InValidReason", "", False, True)
                cTextBox = UcVendorDisplay1
                Me.UcVendorDisplay1.FocusVendorNumber()
                DisplayStatus(strReturnedMsg)
                Return False
            End If

        Catch ex As Exception
            DisplayStatus("Validation error (id:1006)")
            Return False
        End Try

        'lower level logic
        If modGlobal._BatchData.booEnvironmentSet Then
            If qcbBatchNumber.Visible Then
                If CoreRoutines.BlankStringValue(qcbBatchNumber.Text) Then
                    DisplayStatus("Batch number cannot be blank")
                    Return False
                End If

                Dim strMsg As String = ""

                If Not IsXBatchAndDueDateIsOk(qcbBatchNumber, qdpPaymentDue.DateOnScreen, strMsg) Then
                    DisplayStatus(strMsg)
                    FocusDate(qdpPaymentDue)
                    Return False
                End If
            Else 'qtbBatchNumber.Visible
                ' When the combo box is hidden, the batch text box is the one checked instead.
                If CoreRoutines.BlankStringValue(qtbBatchNumber.Text) Then
                    DisplayStatus("Batch number cannot be blank")
                    Return False
                End If
            End If
        End If

        'now that batch data array is filled out and a batch item is selected from the combo box
        'it is time to validate the grid
        Dim booLineItemsExist As Boolean = False

        Dim intMaxRowIndex As Integer
        ' RowCount still includes blank rows and any new-row placeholder here, so this catches
        ' only a grid with no rows at all. It returns without opening the message list.
        intMaxRowIndex = qgPV.RowCount

        If intMaxRowIndex < 1 Then
            strReturnedMsg += "You have no valid Account lines"
            AddValidationError("", "You have no valid Account lines", "", False, True)
            DisplayStatus(strReturnedMsg)
            Return False
        End If

        Dim strTempAcct As String
        Dim strClipTextBuf As String = ""

        strTempAcct = ""
        strClipTextBuf = ""
        ' Blank rows are dropped before counting, so the line limits and the loops below see only
        ' filled rows.
        RemoveBlankRows()
        intMaxRowIndex = qgPV.RowCount

        ' With AllowAddNew the trailing placeholder row is excluded, e.g. 4 grid rows including
        ' the placeholder give 3 lines.
        If qgPV.AllowAddNew Then intMaxRowIndex -= 1
        Try
            ' TransType "B" (increase RC balance) allows a single account line; other types allow
            ' up to RC_LINES_LIMIT lines.
            If TransType = "B" Then
                If intMaxRowIndex > 1 Then
                    DisplayStatus("Only one Account line is allowed for Increase RC Balance")
                    Return False
                End If
            Else
                If intMaxRowIndex > RC_LINES_LIMIT Then
                    DisplayStatus("Only " & RC_LINES_LIMIT.ToString & " Account lines are allowed for RC")
                    Return False
                End If
            End If
        Catch ex As Exception
            DisplayStatus("Validation error (id:1008)")
            Return False

        End Try

        'logic layer
        For d As Integer = 0 To intMaxRowIndex - 1
            ' A partial account is not an error when its only content is the district's preset
            ' prefix. The preset and the row's account are each put through qacAccount to compare
            ' their ClipText, and equal values mean the user typed nothing more.
            If GetAccountRowStatus(d) = AccountRowStatus.PartialAccount Then
                If objDistrict.AcctPreset <> "" Then
                    qacAccount.Text = objDistrict.AcctPreset
                    Dim strDistrictLeading As String = qacAccount.ClipText

                    ' qacAccount serves as a scratch formatter here and in the line loop, and its
                    ' Text is overwritten each time.
                    qacAccount.Text = qgPV.GetCellValue(COLI_ACCTNUMBER, d).ToString
                    strTempAcct = qacAccount.ClipText
                    'there is content input by the user, not only the district's dept prefix
                    If strTempAcct = strDistrictLeading Then
                        Continue For 'no content has been input by the user (incomplete row) discard
                    End If
                End If

                'incomplete acct
                Dim intLineNum As Integer
                ' Line numbers in messages are one-based, while d and y index rows from zero.
                intLineNum = d + 1
                AddValidationError(intLineNum.ToString, "Incomplete Account", "", False, True)
            End If
        Next

        ' The line-by-line checks run only when nothing has been recorded in colErrors so far. Any
        ' Incomplete Account entry sends control straight to the reporting below.
        If colErrors Is Nothing OrElse colErrors.Count <= 0 Then
            Dim blnBulkValidated As Boolean = False
            Dim sortedAccounts As SortedList(Of String, GlobalServerCalls.ACSBALCHK_CONTROL_LineItem)
            ' "B" entries skip bulk validation, so blnBulkValidated stays False and each account
            ' is validated singly; their budget loop exits at once.
            If TransType <> "B" Then
                sortedAccounts = GetSortedAccounts()
                If sortedAccounts Is Nothing Then
                    DisplayStatus("an error occurred getting the accounts.")
                    AddValidationError("", "an error occurred getting the accounts.", "", False, True)
                    GoTo ShowErrors
                End If
                If sortedAccounts.Count = 0 Then
                    DisplayStatus("No valid accounts found")
                    AddValidationError("", "No valid accounts found", "", False, True)
                    GoTo ShowErrors
                End If
                ' The posting type is set on the main form before the bulk call, and again before
                ' each single budget check.
                EntryPoint._mainForm.BudgetCheckPostingType = _BudCheckFlag & "RCPYMT"
                ' Bulk success skips both the per-line account validation and the per-line budget
                ' check. Failure records a warning and falls back to doing both line by line.
                If GetMassValidations(sortedAccounts) Then
                    blnBulkValidated = True
                    UpdateBalances()
                Else
                    DisplayStatus("an error occurred while bulk-validating the accounts: " & Trim(GlobalServerCalls._GetACSBALCHK_CONTROLResultErrorMsg))
                    AddValidationError("", "an error occurred while bulk-validating the accounts: " & Trim(GlobalServerCalls._GetACSBALCHK_CONTROLResultErrorMsg) & vbCrLf & "validation will proceed one Account at a time ...", "", False, False)
                End If
            End If

            ' Caches that last for this call only, keyed by account ClipText and by padded vendor
            ' number. Repeated accounts or vendors across lines cost one server call each, and a
            ' Nothing vendor result is cached as well.
            Dim acctValidations As New Dictionary(Of String, AccountClassValidator.AccountClassFullValidationInfo)
            Dim vendorRecords As New Dictionary(Of String, GlobalServerCalls.VendorRecord)
            Dim y As Integer

            Try
                For y = 0 To intMaxRowIndex - 1
                    ' The new-row placeholder is skipped and does not count as a line item.
                    If Not qgPV.Rows(y).IsNewRow Then
                        Dim strLinePrefix As String = "Line " & (y + 1).ToString & ": "
                        If Not blnBulkValidated Then
                            ' Tag is cleared only on this path. Rows flagged below get "E" for
                            ' errors or "W" for warnings.
                            qgPV.Rows(y).Tag = Nothing
                            strTempAcct = CStr(qgPV.GetCellValue(COLI_ACCTNUMBER, y))
                            ' A row with no account is passed over entirely, including its vendor,
                            ' amount and date checks, and does not count toward booLineItemsExist.
                            If String.IsNullOrEmpty(Trim(strTempAcct)) Then
                                Continue For
                            End If
                            qacAccount.Text = strTempAcct
                            strClipTextBuf = qacAccount.ClipText
                            If CoreRoutines.BlankStringValue(strClipTextBuf) Then
                                Continue For
                            End If
                            ' A ? or a space in the ClipText marks the account invalid. The row
                            ' then skips all its remaining checks through Continue For.
                            If strClipTextBuf.Contains("?") Or strClipTextBuf.Contains(" ") Then
                                strRetMsgTemp = strLinePrefix & "Invalid Account.  "
                                strReturnedMsg += strRetMsgTemp
                                AddValidationError((y + 1).ToString, "Invalid Account", "", False, True)
                                qgPV.Rows(y).Tag = "E"
                                DisplayStatus(strRetMsgTemp)
                                cTextBox = qgPV
                                If iLineError = -1 Then
                                    iLineError = y
                                    iColError = COLI_ACCTNUMBER
                                End If
                                Continue For
                            End If
                            ' Unlike the check above, a short account is flagged but still goes on
                            ' to server validation and the other checks.
                            If strClipTextBuf.Length < objDistrict.AcctclassLen Then
                                strRetMsgTemp = strLinePrefix & "Account length must be " & objDistrict.AcctclassLen.ToString & ".  "
                                strReturnedMsg += strRetMsgTemp
                                AddValidationError((y + 1).ToString, "Account length must be " & objDistrict.AcctclassLen.ToString, "", False, True)
                                qgPV.Rows(y).Tag = "E"
                                DisplayStatus(strRetMsgTemp)
                                cTextBox = qgPV
                                If iLineError = -1 Then
                                    iLineError = y
                                    iColError = COLI_ACCTNUMBER
                                End If
                            End If
                            If Not blnBulkValidated Then
                                Dim strDiNo As String = TELTANORClass.UserDiNo
                                Dim strYear As String = TELTANORClass.UserYear
                                Dim strSource As String = "RC"
                                Dim strAcctDesc As String = ""
                                Dim booFlag As Boolean = False
                                Dim dblBalance As Double = 0
                                Dim strLineRef As String = "-1"
                                Dim acctInfo As AccountClassValidator.AccountClassFullValidationInfo = Nothing
                                ' Each distinct ClipText is validated once per call, and later
                                ' lines reuse the cached result.
                                If acctValidations.ContainsKey(strClipTextBuf) Then
                                    acctInfo = acctValidations(strClipTextBuf)
                                Else
                                    ValidateAccountClass(strDiNo, strYear, strSource, strClipTextBuf, strAcctDesc, booFlag, dblBalance, strLineRef, acctInfo, objLocationName)
                                    acctValidations.Add(strClipTextBuf, acctInfo)
                                End If
                                If Not acctInfo.IsValidAccount Then
                                    ' Multi-line reasons from acctInfo are flattened by replacing
                                    ' line breaks with ". ".
                                    strRetMsgTemp = strLinePrefix & "Invalid Account (" & Replace(acctInfo.ToString, vbCrLf, ". ") & ").  "
                                    strReturnedMsg += strRetMsgTemp
                                    AddValidationError((y + 1).ToString, "Invalid Account (" & Replace(acctInfo.ToString, vbCrLf, ". ") & ").", "", False, True)
                                    qgPV.Rows(y).Tag = "E"
                                    DisplayStatus(strRetMsgTemp)
                                    cTextBox = qgPV
                                    If iLineError = -1 Then
                                        iLineError = y
                                        iColError = COLI_ACCTNUMBER
                                    End If
                                End If
                            End If
                        End If

                        Dim strVendorNo As String = ""
                        Dim strVendorName As String = ""
                        ' Vendor fields apply to every type except "B", and each line then needs a
                        ' vendor number or a name.
                        If TransType <> "B" Then
                            If qgPV.GetCellValue(COLI_VENDORNAME, y) IsNot Nothing Then
                                strVendorName = qgPV.GetCellValue(COLI_VENDORNAME, y).ToString.Trim
                            End If
                            If qgPV.GetCellValue(COLI_VENDORNUMBER, y) IsNot Nothing Then
                                strVendorNo = qgPV.GetCellValue(COLI_VENDORNUMBER, y).ToString.Trim
                                If strVendorNo <> "" Then
                                    ' Numbers are zero-padded to six characters before the numeric
                                    ' test, e.g. 123 becomes 000123. When the padded value differs
                                    ' from the cell, it is written back.
                                    If strVendorNo.Length < 6 Then
                                        strVendorNo = strVendorNo.PadLeft(6, "0"c)
                                    End If
                                    If Not IsNumeric(strVendorNo) Then
                                        strRetMsgTemp = strLinePrefix & "Invalid Vendor Number.  "
                                        strReturnedMsg += strRetMsgTemp
                                        AddValidationError((y + 1).ToString, "Invalid Vendor Number.", "", False, True)
                                        qgPV.Rows(y).Tag = "E"
                                        DisplayStatus(strRetMsgTemp)
                                        cTextBox = qgPV
                                        If iLineError = -1 Then
                                            iLineError = y
                                            iColError = COLI_VENDORNUMBER
                                        End If
                                    ElseIf strVendorNo = "000000" And strVendorName = "" And TransType <> "B" Then
                                        strRetMsgTemp = strLinePrefix & "Invalid Vendor Number.  "
                                        strReturnedMsg += strRetMsgTemp
                                        AddValidationError((y + 1).ToString, "Invalid Vendor Number.", "", False, True)
                                        qgPV.Rows(y).Tag = "E"
                                        DisplayStatus(strRetMsgTemp)
                                        cTextBox = qgPV
                                        If iLineError = -1 Then
                                            iLineError = y
                                            iColError = COLI_VENDORNUMBER
                                        End If
                                    ElseIf qgPV.GetCellValue(COLI_VENDORNUMBER, y).ToString <> strVendorNo Then
                                        qgPV.SetCellValue(COLI_VENDORNUMBER, y, strVendorNo)
                                    End If
                                ElseIf qgPV.GetCellValue(COLI_VENDORNUMBER, y).ToString <> strVendorNo Then
                                    qgPV.SetCellValue(COLI_VENDORNUMBER, y, strVendorNo)
                                End If
                            End If
                            If TransType <> "B" AndAlso strVendorNo = "" AndAlso strVendorName = "" Then
                                strRetMsgTemp = strLinePrefix & "A Vendor number or name must be entered.  "
                                strReturnedMsg += strRetMsgTemp
                                AddValidationError((y + 1).ToString, "A Vendor number or name must be entered.", "", False, True)
                                qgPV.Rows(y).Tag = "E"
                                DisplayStatus(strRetMsgTemp)
                                cTextBox = qgPV
                                If iLineError = -1 Then
                                    iLineError = y
                                    iColError = COLI_VENDORNUMBER
                                End If
                            End If
                        End If

                        Dim strAmount As String = Nothing
                        Try
                            ' Null, DBNull, blank and non-numeric amounts all get the same message
                            ' and focus the payment cell.
                            If qgPV.GetCellValue(COLI_PAYMENT, y) Is Nothing OrElse qgPV.GetCellValue(COLI_PAYMENT, y) Is DBNull.Value OrElse CoreRoutines.BlankStringValue(qgPV.GetCellValue(COLI_PAYMENT, y).ToString) OrElse Not IsNumeric(qgPV.GetCellValue(COLI_PAYMENT, y).ToString) Then
                                strRetMsgTemp = strLinePrefix & "Please enter an amount.  "
                                strReturnedMsg += strRetMsgTemp
                                AddValidationError((y + 1).ToString, "Please enter an amount.", "", False, True)
                                qgPV.Rows(y).Tag = "E"
                                DisplayStatus(strRetMsgTemp)
                                cTextBox = qgPV
                                If iLineError = -1 Then
                                    iLineError = y
                                    iColError = COLI_PAYMENT
                                End If
                            Else
                                strAmount = qgPV.GetCellValue(COLI_PAYMENT, y).ToString
                                Dim dblAmount As Double = ExtractNumericAmountFromDollarAmount(strAmount)
                                ' Amounts must lie within plus or minus 999,999,999.99. A value
                                ' below the lower bound reuses the enter-an-amount message, and
                                ' 1,000,000,000.00 fails the upper test.
                                If dblAmount < -999999999.99 Then
                                    strRetMsgTemp = strLinePrefix & "Please enter an amount.  "
                                    strReturnedMsg += strRetMsgTemp
                                    AddValidationError((y + 1).ToString, "Please enter an amount.", "", False, True)
                                    qgPV.Rows(y).Tag = "E"
                                    DisplayStatus(strRetMsgTemp)
                                    cTextBox = qgPV
                                    If iLineError = -1 Then
                                        iLineError = y
                                        iColError = COLI_PAYMENT
                                    End If
                                ElseIf dblAmount > 999999999.99 Then
                                    strRetMsgTemp = strLinePrefix & "Please enter an amount less than one billion dollars.  "
                                    strReturnedMsg += strRetMsgTemp
                                    AddValidationError((y + 1).ToString, "Please enter an amount less than one billion dollars.", "", False, True)
                                    qgPV.Rows(y).Tag = "E"
                                    DisplayStatus(strRetMsgTemp)
                                    cTextBox = qgPV
                                    If iLineError = -1 Then
                                        iLineError = y
                                        iColError = COLI_PAYMENT
                                    End If
                                End If
                            End If
                        Catch ex As Exception
                            ' Any exception while reading or converting the amount is reported as
                            ' a non-numeric amount for this line.
                            strRetMsgTemp = strLinePrefix & "Invalid/Non-numeric amount.  "
                            strReturnedMsg += strRetMsgTemp
                            AddValidationError((y + 1).ToString, "Invalid/Non-numeric amount.", "", False, True)
                            qgPV.Rows(y).Tag = "E"
                            DisplayStatus(strRetMsgTemp)
                            cTextBox = qgPV
                            If iLineError = -1 Then
                                iLineError = y
                                iColError = COLI_PAYMENT
                            End If
                        End Try

                        If Not blnBulkValidated Then
                            Dim budgetRequest As GlobalServerCalls.BudgetCheckRequestBuffer
                            Dim budgetResult As GlobalServerCalls.BudgetCheckResultInfo
                            Dim strBudgetMsg As String
                            ' The Do loop lets a budget check be retried after an override
                            ' password is set. Every other outcome leaves it through Exit Do or
                            ' GoTo ShowErrors.
                            Do
                                If TransType = "B" Then Exit Do
                                EntryPoint._mainForm.BudgetCheckPostingType = _BudCheckFlag & "RCPYMT"
                                budgetRequest = New GlobalServerCalls.BudgetCheckRequestBuffer(TELTANORClass.UserYear, TELTANORClass.UserDiNo, strClipTextBuf, strAmount, _BudgetTypeFlagRC, "RCPYMT")
                                budgetResult = GlobalServerCalls.PerformBudgetCheck(_MySocketProxy, budgetRequest, y + 1)
                                strBudgetMsg = ""
                                ' A warning is recorded, the row is tagged "W", and checking
                                ' continues. A result that is neither a warning nor a hard error
                                ' passes.
                                If budgetResult.IsWarning Then
                                    strBudgetMsg = Replace(budgetResult.ToString, vbCrLf, ". ") & ".  "
                                    AddValidationError((y + 1).ToString, Trim(strBudgetMsg), "", False, False)
                                    qgPV.Rows(y).Tag = "W"
                                    DisplayStatus(strLinePrefix & strBudgetMsg)
                                    Exit Do
                                End If
                                If Not budgetResult.IsHardError Then Exit Do

                                Select Case budgetResult.StatusCode
                                    ' "SE" can be overridden: in override mode it is downgraded to
                                    ' a warning.
                                    Case "SE"
                                        If _IsOverrideMode Then
                                            strBudgetMsg = budgetResult.ToString
                                            AddValidationError((y + 1).ToString, Trim(strBudgetMsg), "", False, False)
                                            qgPV.Rows(y).Tag = "W"
                                            DisplayStatus(strLinePrefix & strBudgetMsg)
                                            Exit Do
                                        End If
                                        strBudgetMsg = budgetResult.ToString
                                        DisplayStatus(strLinePrefix & strBudgetMsg)
                                        ' The prompt closes the gap after each "$ " and starts
                                        ' each "-$" amount on a new line. OK runs the override
                                        ' password menu item; if that turns override mode on,
                                        ' Continue Do repeats the check for this line, which then
                                        ' takes the override branch.
                                        Select Case MessageBox.Show(Replace(Replace(budgetResult.ToString, "$ ", "$"), "-$", vbCrLf & "-$") & vbCrLf & vbCrLf & "To authorize this transaction, use the override password for your district.  ", "Budget check error - Requires Override Password", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, "Set the override password", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0)
                                            Case DialogResult.OK
                                                mnuFile_OverridePW.PerformClick()
                                                If _IsOverrideMode Then Continue Do
                                        End Select
                                        ' Without an override the line gets a hard error, and the
                                        ' remaining lines are not checked.
                                        AddValidationError((y + 1).ToString, strBudgetMsg, "", False, True)
                                        qgPV.Rows(y).Tag = "E"
                                        GoTo ShowErrors
                                    Case Else
                                        ' Other hard status codes cannot be overridden. BE and LE
                                        ' get an added explanation, and the line loop stops at
                                        ' once.
                                        Dim strStatusMsg As String = "Budget Check Status code = " & budgetResult.StatusCode
                                        If budgetResult.StatusCode = "BE" Then
                                            strStatusMsg += ": insufficient funds on BB summary record."
                                        ElseIf budgetResult.StatusCode = "LE" Then
                                            strStatusMsg += ": lockout found for acct class - cannot post"
                                        End If
                                        strBudgetMsg = Replace(budgetResult.ToString, "$ ", "$")
                                        AddValidationError((y + 1).ToString, strStatusMsg & vbCrLf & strBudgetMsg, "", False, True)
                                        qgPV.Rows(y).Tag = "E"
                                        DisplayStatus(strLinePrefix & strBudgetMsg)
                                        GoTo ShowErrors
                                End Select
                            Loop
                        End If

                        ' The line's transaction date must be a date inside the user's fiscal
                        ' year, and both failures give the same message.
                        If Not IsDate(qgPV.GetCellValue(COLI_TRANSDATE, y)) Then
                            strRetMsgTemp = strLinePrefix & "Trans Date in Fiscal Year is required.  "
                            strReturnedMsg += strRetMsgTemp
                            AddValidationError((y + 1).ToString, "Trans Date in Fiscal Year is required.", "", False, True)
                            qgPV.Rows(y).Tag = "E"
                            DisplayStatus(strRetMsgTemp)
                            cTextBox = qgPV
                            If iLineError = -1 Then
                                iLineError = y
                                iColError = COLI_TRANSDATE
                            End If
                        ElseIf Not IsDateInFiscalYear(TELTANORClass.UserYear, CDate(qgPV.GetCellValue(COLI_TRANSDATE, y))) Then
                            strRetMsgTemp = strLinePrefix & "Trans Date in Fiscal Year is required.  "
                            strReturnedMsg += strRetMsgTemp
                            AddValidationError((y + 1).ToString, "Trans Date in Fiscal Year is required", "", False, True)
                            qgPV.Rows(y).Tag = "E"
                            DisplayStatus(strRetMsgTemp)
                            cTextBox = qgPV
                            If iLineError = -1 Then
                                iLineError = y
                                iColError = COLI_TRANSDATE
                            End If
                        End If

                        ' The check number must be present, non-blank and numeric. The three
                        ' branches differ only in message, and focus goes to the check number
                        ' cell.
                        If qgPV.GetCellValue(COLI_CHECKNO, y) Is Nothing OrElse CoreRoutines.BlankStringValue(qgPV.GetCellValue(COLI_CHECKNO, y).ToString) OrElse Not IsNumeric(qgPV.GetCellValue(COLI_CHECKNO, y).ToString) Then
                            If qgPV.GetCellValue(COLI_CHECKNO, y) Is Nothing Then
                                strRetMsgTemp = strLinePrefix & "A check # is required.  "
                                strReturnedMsg += strRetMsgTemp
                                AddValidationError((y + 1).ToString, "A check # is required.", "", False, True)
                                qgPV.Rows(y).Tag = "E"
                            ElseIf CoreRoutines.BlankStringValue(qgPV.GetCellValue(COLI_CHECKNO, y).ToString) Then
                                strRetMsgTemp = strLinePrefix & "A check # is required.  "
                                strReturnedMsg += strRetMsgTemp
                                AddValidationError((y + 1).ToString, "A check # is required.", "", False, True)
                                qgPV.Rows(y).Tag = "E"
                            ElseIf Not IsNumeric(qgPV.GetCellValue(COLI_CHECKNO, y).ToString) Then
                                strRetMsgTemp = strLinePrefix & "The check # (" & qgPV.GetCellValue(COLI_CHECKNO, y).ToString & ") must be numeric.  "
                                strReturnedMsg += strRetMsgTemp
                                AddValidationError((y + 1).ToString, "The check # (" & qgPV.GetCellValue(COLI_CHECKNO, y).ToString & ") must be numeric.", "", False, True)
                                qgPV.Rows(y).Tag = "E"
                            End If
                            DisplayStatus(strRetMsgTemp)
                            cTextBox = qgPV
                            If iLineError = -1 Then
                                iLineError = y
                                iColError = COLI_CHECKNO
                            End If
                        End If

                        ' Runs for any non-empty vendor number on non-"B" lines. A found record
                        ' replaces the name cell with the vendor's name.
                        If TransType <> "B" AndAlso strVendorNo <> "" Then
                            If vendorRecords.ContainsKey(strVendorNo) Then
                                TempVendorRecord = vendorRecords(strVendorNo)
                            Else
                                TempVendorRecord = GlobalServerCalls.GetVendorRecord(_MySocketProxy, New GlobalServerCalls.GetVendorRecordParms(TELTANORClass.UserDiNo, strVendorNo))
                                vendorRecords.Add(strVendorNo, TempVendorRecord)
                            End If
                            ' A missing vendor is a hard error, and the name cell is overwritten
                            ' with a placeholder text.
                            If TempVendorRecord Is Nothing Then
                                strRetMsgTemp = strLinePrefix & "Vendor (" & strVendorNo & ") not found.  "
                                strReturnedMsg += strRetMsgTemp
                                AddValidationError((y + 1).ToString, "Vendor (" & strVendorNo & ") not found.", "", False, True)
                                qgPV.Rows(y).Tag = "E"
                                DisplayStatus(strRetMsgTemp)
                                qgPV.SetCellValue(COLI_VENDORNAME, y, "(vendor not found)")
                            Else
                                strVendorName = TempVendorRecord.Value.Name
                                qgPV.SetCellValue(COLI_VENDORNAME, y, strVendorName)
                                ' A 1099 value other than blank or N, on a vendor whose 1099 flag
                                ' is not Y, is only a warning.
                                If TempVendorRecord.Value.Ve1099Flag <> "Y" AndAlso qgPV.GetCellValue(COLI_1099, y) IsNot Nothing AndAlso Not CoreRoutines.BlankStringValue(qgPV.GetCellValue(COLI_1099, y).ToString) AndAlso qgPV.GetCellValue(COLI_1099, y).ToString <> "N" Then
                                    strRetMsgTemp = strLinePrefix & "Vendor NOT set up for 1099s.  "
                                    strReturnedMsg += strRetMsgTemp
                                    AddValidationError((y + 1).ToString, "Vendor NOT set up for 1099s.", "", False, False)
                                    qgPV.Rows(y).Tag = "W"
                                    DisplayStatus(strRetMsgTemp)
                                    cTextBox = qgPV
                                    If iLineError = -1 Then
                                        iLineError = y
                                        iColError = COLI_1099
                                    End If
                                End If
                                ' A blank 1099 cell is filled for 1099 vendors, with the vendor's
                                ' preset when it has one and otherwise with the flag value Y.
                                If qgPV.GetCellValue(COLI_1099, y) Is Nothing OrElse CoreRoutines.BlankStringValue(qgPV.GetCellValue(COLI_1099, y).ToString) Then
                                    If TempVendorRecord.Value.Ve1099Flag = "Y" Then
                                        If Trim(TempVendorRecord.Value.Ve1099Preset) <> "" Then
                                            qgPV.SetCellValue(COLI_1099, y, TempVendorRecord.Value.Ve1099Preset)
                                        Else
                                            qgPV.SetCellValue(COLI_1099, y, TempVendorRecord.Value.Ve1099Flag)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                        ' A row counts as a line item once it reaches here, even if it was flagged
                        ' with errors.
                        booLineItemsExist = True
                    End If
                Next
            Catch ex As Exception
                ' y still holds the row being checked when the exception arose, so the message
                ' names that line. The loop does not resume after it.
                DisplayStatus("A validation error occurred while checking line " & (y + 1).ToString & " (id:1009)")
                AddValidationError((y + 1).ToString, "A validation error occurred while checking this line (id:1009).", "", False, True)
            End Try

            If Not booLineItemsExist Then
                ' Prepended so that the lack of lines leads the status text.
                strReturnedMsg = "You have no valid Account lines.  " & strReturnedMsg
                AddValidationError("", "You have no valid Account lines", "", False, True)
            End If
        End If

ShowErrors:
        ' With nothing recorded, validation passes without showing the message list.
        If colErrors Is Nothing OrElse colErrors.Count <= 0 Then
            Return VALIDATED
        End If

        Dim intErrorCount As Integer
        Dim intWarningCount As Integer
        ' Entries whose line number and message are both empty are not counted. A Nothing entry is
        ' replaced by a new ValidationError before the test. Hard entries count as errors and the
        ' rest as warnings.
        For Each err As Object In colErrors
            Dim err1 As ValidationError
            If err Is Nothing Then
                Dim err2 As New ValidationError
                err1 = err2
            Else
                err1 = CType(err, ValidationError)
            End If
            With err1
                If Not (.LineNo = "" And .Msg = "") Then
                    If .IsHardError Then
                        intErrorCount += 1
                    Else
                        intWarningCount += 1
                    End If
                End If
            End With
        Next

        ' The count summary shows only when no message text was accumulated, e.g. 2 errors and 1
        ' warning give "2 errors found.  1 warning found".
        If strReturnedMsg = "" Then
            If Not (intErrorCount = 0 And intWarningCount = 0) Then
                If (intErrorCount > 0 And intWarningCount = 0) Then
                    DisplayStatus(intErrorCount.ToString & IIf(intErrorCount = 1, " error found", " errors found").ToString)

                ElseIf (intErrorCount = 0 And intWarningCount > 0) Then
                    DisplayStatus(intWarningCount.ToString & IIf(intWarningCount = 1, " warning found", " warnings found").ToString)

                ElseIf (intErrorCount > 0 And intWarningCount > 0) Then
                    DisplayStatus(intErrorCount.ToString & IIf(intErrorCount = 1, " error found", " errors found").ToString & ".  " &
                                  intWarningCount.ToString & IIf(intWarningCount = 1, " warning found", " warnings found").ToString)
                End If
            End If

        Else
            DisplayStatus(strReturnedMsg)

        End If
        ' Any previous message list is closed first, and failures while closing it are ignored.
        Try
            If Not _MessageForm Is Nothing Then
                If Not _MessageForm.IsDisposed Then _MessageForm.CloseForm()
            End If
        Catch ex As Exception

        End Try

        ' The three response flags are reset here. Nothing in this method sets them afterward, so
        ' the wait below ends only when the form's handling sets _MessageFormResponded.
        _MessageForm = New frmMessage(colErrors, "Continue with Save", False)
        _MessageFormResponded = False
        _MessageFormCancelled = False
        _MessageFormOkayed = False
        ' With hard errors the list is shown modeless and the method falls through to return
        ' False, leaving the list open for the user.
        If intErrorCount > 0 Then 'If it has any error then show and exit
            _MessageForm.Show()
        Else
            If intWarningCount > 0 Then
                _MessageForm.Show()
                ' DoEvents keeps the UI running while this call waits for an answer on the
                ' modeless list. True is returned only when the user okayed rather than cancelled.
                Do Until _MessageFormResponded
                    Application.DoEvents()
                Loop
                If Not _MessageFormCancelled Then
                    If _MessageFormOkayed Then
                        Return True
                    End If
                End If
            Else
                ' When every recorded entry is empty, the list is shown modally, and OK lets the
                ' save go ahead.
                If _MessageForm.ShowDialog() = DialogResult.OK Then
                    Return True
                End If
            End If
        End If

' Reached by every reporting path that does not return True, and by the fiscal-year jump.
FocusFirstError:
        Try
            If Not cTextBox Is Nothing Then
                ' A grid error focuses the first flagged cell when one was recorded; any other
                ' control gets plain focus.
                If cTextBox Is qgPV Then
                    If iLineError >= 0 AndAlso iColError >= 0 Then
                        FocusGridCell(iLineError, iColError)
                    Else
                        FocusControl(cTextBox)
                    End If
                Else
                    FocusControl(cTextBox)

                End If
            End If
            If Not strReturnedMsg = "" Then DisplayStatus(strReturnedMsg)
            ' An unanswered list is brought back to the front. Once it has been answered, or when
            ' none exists, the reference is dropped.
            If Not _MessageForm Is Nothing AndAlso Not _MessageFormResponded Then
                _MessageForm.BringToFront()
                _MessageForm.Focus()
            Else
                _MessageForm = Nothing
            End If
        Catch ex As Exception

        End Try
        Return (Not VALIDATED)

    End Function

#End Region 'finished

#End Region 'finished


End Class
