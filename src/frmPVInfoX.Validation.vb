' Checks the pay voucher screen before a save. It checks the header fields first (pay voucher
' number, invoice date, vendor, batch), then makes a local pass over the account grid, then runs
' server-side account and budget checks, and checks the local-use field last. Each problem is
' appended to the running _ValidationFailedMsg text and also recorded through AddValidationError
' into colErrors, while _ControlToFocus and _GridCellToFocus remember where to send the user. Any
' hard entry after the local grid pass skips the server checks. Otherwise GetMassValidations
' checks all accounts in one call, and only if that call fails is each line checked with
' ValidateAccountClass and a budget check that can ask for the override password. At
' ExitValidation the collected entries are counted and shown in a frmMessage, and the user's
' response there decides whether the save goes ahead.
Imports TELTANORSystem
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.AccessoryFunctions
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.QSSNETPOReqLookup

Partial Public Class frmPVInfoX
    Inherits System.Windows.Forms.Form
    Implements IDataForm

#Region "Data Form Interface Code"
    ''' <summary>
    ''' Returns True when colErrors is Nothing or empty, when only warnings were counted and the
    ''' user okays the message form, or when the modal message form returns OK. Returns False when
    ''' any hard entry was counted, when the message form is cancelled or not okayed, or when the
    ''' override password prompt is declined or fails.
    ''' </summary>
    Public Function ValidateData() As Boolean Implements IDataForm.ValidateData
        '*****************************************************************************************************
        ' This function validates the data on the screen.
        
        ' It returns True if the data is valid and False if it is invalid.
        
        ' If the data is invalid, a message is set to _ValidationFailedMsg with a message that identifies the 
        ' first invalid field encountered.  The screen may then display the message via the code that checks for
        ' a false status here.
        '*****************************************************************************************************

        Dim sPrior As String = Nothing
        Dim sAccount As String
        Dim sCurrentAcct As String = ""
        Dim sProcName As String = "frmPVInfoX.ValidateData[]"  'MUST BE SET TO THE PROCEDURE NAME BEFORE ANY CHECKS.CHECKFIELD CALLS!!!
        Dim sFunction As String = "PV"
        Dim sClass As String
        Dim sValidatedAcct As String = ""
        Dim bCheckAvailFunds As Boolean = False
        Dim bEnforcementSuccess As Double = 0.0
        Dim sOverride As String = "-1"   '"-1" means don't allow an override to be requested by a called routine.
        ' Filled by ValidateAccountClass; its ToString text becomes the line's error message when
        ' that call returns False.
        Dim vacv_error_message As TELTANORSystem.TELTANORNetBase.AccountClassValidator.AccountClassFullValidationInfo = Nothing
        ' The district and year are passed to ValidateAccountClass, while the budget check request
        ' reads the same values from TELTANORClass directly.
        Dim sUserDi As String = TELTANORClass.UserDiNo
        Dim sUserYear As String = TELTANORClass.UserYear
        Dim sMinBS As String = ""
        Dim sMaxBS As String = ""
        Dim sStaticValidationFailedMsg As String = ""
        ' GetGLBEGEND fills sMinBS and sMaxBS. The budget check loop later skips any line whose
        ' object segment falls numerically between these two values.
        GetGLBEGEND(sMinBS, sMaxBS)
        ' Focus state is reset on each run so that a target left over from an earlier run is not
        ' reused; Point(-1, -1) stands for no grid cell.
        _ValidationTagChanged = False
        _ControlToFocus = Nothing
        _GridCellToFocus = New Point(-1, -1)
        Dim batchText As String = ""


        'REUSE VALUE SETUP
        modGlobal.SetReuseValues(modGlobal.GetBatchNumber(Me.qcbBatchNumber, batchText), qtbDescription.Text, qdpInvoiceDate.DateOnScreen, batchText)

        ' Starts at -1 so the first budget warning does ReDim Preserve sValidationErrors(0) and
        ' lands at index 0. It is reset to 0 at ExitValidation and reused there as the warning
        ' count.
        Dim nErrorCount As Integer = -1
        Dim sValidationErrors() As String = Nothing

        _ValidationFailedMsg = ""
        ' Added before any field check. ExitValidation skips entries whose line number and message
        ' are both blank, so this entry is never counted as an error or a warning.
        Me.AddValidationError("", "", "", True, False)

        'Payvoucher
        Dim pv As String = Trim(qtbPayvoucher.Text)
        ' The pay voucher number is required except when adding a new record with autonumbering
        ' on.
        If Not (Me.Mode = TELTANOREnumerations.DATA_FORM_MODE.ADD_NEW_MODE And Me.AutonumberOn = True) Then
            If String.IsNullOrEmpty(pv) Then
                _ValidationFailedMsg &= "Please enter the Pay Voucher number.  "
                Me.AddValidationError("", "Please enter the Pay Voucher number.", "", False, True)
                _ControlToFocus = qtbPayvoucher
            Else
                FormatPVNumber()
            End If
        End If

        ' A zero date counts as no date entered.
        If modGlobal.isZeroDate(qdpInvoiceDate.DateOnScreen) Then
            _ValidationFailedMsg &= "Please enter the Invoice date.  "
            Me.AddValidationError("", "Please enter the Invoice date", "", False, True)
            _ControlToFocus = qdpInvoiceDate
        End If

        ' Because this is an ElseIf chain, only the first vendor problem found is reported.
        If CurrVendorRecord Is Nothing Then
            _ValidationFailedMsg &= "Please specify the Vendor.  "
            Me.AddValidationError("", "Please specify the Vendor", "", False, True)
            _ControlToFocus = UcVendorDisplay1
        ElseIf CurrVendorRecord.Value.VendorType = "RC" Then
            _ValidationFailedMsg &= "Revolving cash vendor selected. Please select another vendor.  "
            Me.AddValidationError("", "Revolving cash vendor selected. Please select another vendor", "", False, True)
            _ControlToFocus = UcVendorDisplay1
        ElseIf HPYesNoToBoolean(CurrVendorRecord.Value.Deleted) Then
            _ValidationFailedMsg &= "Can't use an inactive vendor.  "
            Me.AddValidationError("", "Can't use an inactive vendor", "", False, True)
            _ControlToFocus = UcVendorDisplay1
        ElseIf CurrVendorRecord.Value.VendorType = UserSecurityManager.USERSEC_GETVND.EmployeeVendorType AndAlso Not String.IsNullOrEmpty(Trim(UserSecurityManager.USERSEC_GETVND.EmployeeVendorType)) Then
            If UserSecurityManager.USERSEC_GETVND.AllowEmployeeVendorFlag = False Then
                _ValidationFailedMsg &= "Employee Vendors not allowed.  "
                Me.AddValidationError("", "Employee Vendors not allowed", "", False, True)
                _ControlToFocus = UcVendorDisplay1
            End If
        End If

        'BATCH NUMBER
        Dim oBatchNumberControl As TELTANORSystem.GUI.Controls.TELTANORComboBox = Nothing
        Dim sBatchNumberControlText As String
        ' Batch checks are skipped entirely for NO_VALUE_BATCH_TYPE. A visible combo gets the full
        ' lookup, while the text box alternative is only checked for being non-blank.
        If _currBatchEnvironment.BatchType <> TELTANOREnumerations.BATCH_TYPE.NO_VALUE_BATCH_TYPE Then
            If qcbBatchNumber.Visible Then
                If CoreRoutines.BlankStringValue(qcbBatchNumber.Text) Then
                    _ValidationFailedMsg &= "Batch number cannot be blank.  "
                    Me.AddValidationError("", "Batch number cannot be blank", "", False, True)
                    _ControlToFocus = Me.qcbBatchNumber
                Else
                    oBatchNumberControl = Me.qcbBatchNumber
                    sBatchNumberControlText = oBatchNumberControl.Text
                    ' A negative SelectedIndex means the typed text did not match any item in the
                    ' list.
                    If oBatchNumberControl.SelectedIndex < 0 Then
                        'Only if a value is found has a record been added to the gl cache.
                        If IsNumeric(sBatchNumberControlText) Then
                            ' Numeric text is zero-padded to four characters before the lookup, so
                            ' "7" becomes "0007" and is then selected by string.
                            sBatchNumberControlText = CoreRoutines.GetFixedLengthString(CInt(sBatchNumberControlText), 4, "0"c, False)
                            SelectItemByString(Me.qcbBatchNumber, sBatchNumberControlText, True, True, -1)
                            If oBatchNumberControl.SelectedIndex < 0 Then
                                _ValidationFailedMsg &= "Batch '" & sBatchNumberControlText & "' not found.  "
                                Me.AddValidationError("", "Batch '" & sBatchNumberControlText & "' not found.  ", "", False, True)
                                _ControlToFocus = Me.qcbBatchNumber
                                ' Jumping ahead also skips the due date check below, since that
                                ' check needs a selected batch.
                                GoTo CheckAccountGrid
                            End If
                        Else
                            _ValidationFailedMsg &= "Batch '" & sBatchNumberControlText & "' not found.  "
                            Me.AddValidationError("", "Batch '" & sBatchNumberControlText & "' not found.  ", "", False, True)
                            _ControlToFocus = Me.qcbBatchNumber
                            GoTo CheckAccountGrid
                        End If
                    End If
                    oBatchNumberControl = Nothing

                    Dim sBatchErrorMsg As String = ""
                    ' IsXBatchAndDueDateIsOk returns its reason in sBatchErrorMsg, and focus is
                    ' then sent to the payment due date field rather than the batch.
                    If Not modGlobal.IsXBatchAndDueDateIsOk(Me.qcbBatchNumber, qdpPaymentDue.DateOnScreen, sBatchErrorMsg) Then
                        _ValidationFailedMsg &= sBatchErrorMsg & ".  "
                        Me.AddValidationError("", sBatchErrorMsg, "", False, True)
                        _ControlToFocus = Me.qdpPaymentDue
                    End If
                End If
            Else
                If CoreRoutines.BlankStringValue(Me.qtbBatchNumber.Text) Then
                    _ValidationFailedMsg &= "Batch number cannot be blank.  "
                    Me.AddValidationError("", "Batch number cannot be blank", "", False, True)
                    _ControlToFocus = Me.qtbBatchNumber
                End If
            End If
        End If
CheckAccountGrid:
        '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        '************************************************************************************************************
        'ACCOUNT GRID
        '************************************************************************************************************
        Dim nRowCount As Integer = Me.qgPV.RowCount
        Dim nValidLineCount As Integer
        Dim nValidLineFlag As Boolean
        Dim anumValues As Decimal
        Dim nAcctLen As Integer
        ' An empty grid is a hard error, and the per-row checks below are not run.
        If nRowCount < 1 Then
            _ValidationFailedMsg &= "You have no valid Accounts.  "
            Me.AddValidationError("", "You have no valid Accounts", "", False, True)
            _ControlToFocus = Me.qgPV
        Else
            Dim i As Integer
            nValidLineFlag = False
            ' In edit mode, a user without account add/change/delete rights cannot alter lines.
            ' The grid is treated as valid, and the jump skips all line, bulk and budget checks
            ' along with the first duplicate invoice check.
            If Me.Mode = TELTANOREnumerations.DATA_FORM_MODE.EDIT_MODE AndAlso Not UserSecurityManager.USERSEC_PVPYMT.CanAddChangeDeleteAccount Then
                nValidLineFlag = True
                GoTo CheckValidLineCount
            End If
            Dim forced_add_rows As Integer
            nAcctLen = objDistrict.AcctclassLen
            Dim nFundLoc As Integer = objDistrict.FundLoc
            ' AcFieldLen is zero-based while FundLoc is one-based, hence the - 1.
            Dim nFundLen As Integer = objDistrict.AcFieldLen(nFundLoc - 1)
            Dim sFund As String = ""

            ' The account control is loaded with its preset for all fields, and that preset's
            ' ClipText is kept as sCurrentAcct. The per-line pass later uses it to recognise rows
            ' that hold only the preset.
            qacAccount.Text = qacAccount.FldPresetAllFields
            sCurrentAcct = Me.qacAccount.ClipText
            ' Blank rows are removed before recounting, so the loops below index only the rows
            ' that remain.
            Me.RemoveBlankRows()
            nRowCount = Me.qgPV.RowCount
            If Me.qgPV.AllowAddNew Then forced_add_rows = 1

            ' The add-new placeholder row is excluded from the count; with 3 rows and AllowAddNew
            ' on, rows 0 and 1 are checked.
            If nRowCount - forced_add_rows <= 0 Then
                _ValidationFailedMsg &= "You have no valid Accounts.  "
                Me.AddValidationError("", "You have no valid Accounts", "", False, True)
                _ControlToFocus = Me.qgPV
            Else
                For i = 0 To nRowCount - 1 - forced_add_rows
                    If UserSecurityManager.USERSEC_PVPYMT.ForceSameFund Then
                        If Not qgPV.Rows.Item(i).Cells.Item(COLI_ACCTNUMBER).Value Is Nothing Then
                            qacAccount.Text = qacAccount.FormatAcct(qgPV.Rows(i).Cells(COLI_ACCTNUMBER).Value.ToString())
                            Dim sClipText As String = qacAccount.ClipText
                            ' The first row that has an account sets the reference fund; each
                            ' later row whose fund segment differs logs a hard error for that
                            ' line.
                            If sFund = "" Then
                                sFund = Mid(sClipText, nFundLoc, nFundLen)
                            End If
                            If sFund <> Mid(sClipText, nFundLoc, nFundLen) Then
                                AddValidationError((i + 1).ToString, "Funds must all be the same", "", False, True)
                            End If
                        End If
                    End If

                    Dim sIs1099Flag = ""
                    If Not qgPV.Rows(i).Cells(COLI_1099FLAG).Value Is Nothing Then
                        sIs1099Flag = qgPV.Rows.Item(i).Cells.Item(COLI_1099FLAG).Value.ToString
                        ' A blank or "N" flag needs nothing. Any other value requires the vendor's
                        ' Ve1099Flag to be "Y", otherwise a warning (last argument False) is
                        ' logged.
                        If Trim(sIs1099Flag) <> "" Then
                            If sIs1099Flag <> "N" Then
                                If CurrVendorRecord IsNot Nothing AndAlso CurrVendorRecord.Value.Ve1099Flag <> "Y" Then
                                    AddValidationError((i + 1).ToString, "Vendor NOT set up for 1099s.", "", False, False)
                                End If
                            End If
                        End If
                    End If
                    'Is the line incomplete?
                    Dim eRowStatus As AccountRowStatus = Me.GetAccountRowStatus(i)
                    ' Partial rows are reported here but still go through the per-line pass later.
                    If eRowStatus = frmPVInfoX.AccountRowStatus.PartialAccount Then
                        'Incomplete Account details
                        AddValidationError((i + 1).ToString, "Incomplete Account", "", False, True)
                    End If

                    Dim sDupDesc As String = ""
                    ' The duplicate description comes back in sDupDesc. The style is cleared when
                    ' the row is not a duplicate, so a gold highlight from an earlier run does not
                    ' stay, and it is reassigned so the grid applies the change.
                    Dim bDuplicate As Boolean = Me.CancelSaveBecauseDuplicateInvoiceLine(i, sDupDesc)
                    Dim descriptionStyle As System.Windows.Forms.DataGridViewCellStyle = qgPV.Rows(i).Cells(COLN_Description).Style
                    If bDuplicate Then
                        descriptionStyle.BackColor = Color.Gold
                        AddValidationError((i + 1).ToString, sDupDesc, "Duplicate Invoice", False, False)
                    Else
                        descriptionStyle.BackColor = Color.Empty
                    End If
                    qgPV.Rows(i).Cells(COLN_Description).Style = descriptionStyle
                    ' Only negative payments block a separate check. A missing or non-numeric
                    ' payment is ignored here because the exception is swallowed.
                    If qcbSeparateCheck.Visible And qcbSeparateCheck.Checked Then
                        Try
                            Dim payment_check As Decimal = CDec(qgPV.Rows.Item(i).Cells(COLI_PAYMENT).Value.ToString)
                            If payment_check < 0 Then
                                AddValidationError((i + 1).ToString, "Separate Check cannot be selected when there are lines with negative values.", "", False, True)
                            End If
                        Catch ex As Exception

                        End Try
                    End If
                Next 'Loop
            End If
        End If
        Dim bDuplicateInvoiceChecked As Boolean
        '****************************************
        'NEW CODE TO SEE IF DUPLICATE INVOICE PROMPT OCCURRES.
        If Not bDuplicateInvoiceChecked Then
            bDuplicateInvoiceChecked = True
            If CancelSaveBecauseDuplicateInvoice(False, sStaticValidationFailedMsg) Then
                Me.AddValidationError("", sStaticValidationFailedMsg, "", False, False)
            End If
        End If
        'Exit loop if we have any errors
        If Not Me.colErrors Is Nothing Then
            If colErrors.Count > 0 Then
                For Each err As ValidationError In colErrors
                    If err.IsHardError = True Then
                        GoTo ExitValidation
                    End If
                Next
            End If
        End If

        Dim b_bulk_bal_validation_errors As Boolean = False
        Dim colAccounts As SortedList(Of String, GlobalServerCalls.ACSBALCHK_CONTROL_LineItem)
        ' Nothing means the account list could not be built and an empty list means no usable
        ' accounts; in both cases validation ends without a further entry.
        colAccounts = GetSortedAccounts()
        If colAccounts Is Nothing Then 'an errr occurred
            DisplayStatus("an error occurred getting the accounts.")
            GoTo ExitValidation
        End If
        If colAccounts.Count = 0 Then
            DisplayStatus("No valid accounts found")
            GoTo ExitValidation
        End If
        ' The posting type is set before the bulk call and set again inside the per-line budget
        ' loop.
        EntryPoint._mainForm.BudgetCheckPostingType = _BudCheckFlag & "PVPYMT"
        ' On success b_bulk_bal_validation_errors becomes True and the balances are refreshed,
        ' which turns off the per-line ValidateAccountClass and budget checks below. On failure a
        ' warning is logged and each line is checked on its own.
        If GetMassValidations(colAccounts) Then
            b_bulk_bal_validation_errors = True
            UpdateBalances()
        Else
            DisplayStatus("an error occurred while bulk-validating the accounts: " & Trim(GlobalServerCalls._GetACSBALCHK_CONTROLResultErrorMsg))
            Me.AddValidationError("", "an error occurred while bulk-validating the accounts: " & Trim(GlobalServerCalls._GetACSBALCHK_CONTROLResultErrorMsg) & vbCrLf & "validation will proceed one Account at a time ...", "", False, False)
        End If

        nRowCount = qgPV.RowCount
        ' RowCount is reread because earlier steps may have changed the grid.
        For i As Integer = 0 To nRowCount - 1
            If Me.qgPV.Rows.Item(i).IsNewRow Then
                Continue For
            End If

            ' Row tags are cleared only in per-line mode, so a "W" mark from an earlier run is
            ' removed before this run's budget checks can set it again.
            If Not b_bulk_bal_validation_errors Then
                Me.qgPV.Rows.Item(i).Tag = Nothing
            End If

            Dim nValidationFailed As Boolean = False

            'DISPLAY VALIDATION STATUS
            DisplayStatus("Validating Line " & (i + 1).ToString)

            ' Assigning the account to qacAccount and reading ClipText gives the class text used
            ' by every check below.
            sAccount = CStr(qgPV.GetCellValue(qgPV.Columns(COLN_AcctNumber).Index, i))
            If Not String.IsNullOrEmpty(Trim(sAccount)) Then
                qacAccount.Text = sAccount
                sClass = qacAccount.ClipText
                'PARTIAL ACCOUNTS BEING PROCESSED HERE
                If Not String.IsNullOrEmpty(Trim(sClass)) Then
                    ' A partial account is flagged unless it equals the formatted preset. A row
                    ' holding only the preset is handled by the sCurrentAcct check instead.
                    If qacAccount.IsPartialAccountNumber Then
                        Dim sAcctNum As String = qacAccount.FormatAcct(qacAccount.FldPresetAllFields)
                        If sAccount <> sAcctNum Then
                            _ValidationFailedMsg &= "Line " & (i + 1).ToString & ": Incomplete Account.  "
                            Me._ControlToFocus = Me.qgPV
                            _GridCellToFocus = New Point(1, i)
                            Me.FocusGrid(qgPV, i, 1, True)
                            Me.AddValidationError((i + 1).ToString, "Incomplete Account", "", False, True)
                            nValidationFailed = True
                        End If
                    End If
                    'VERIFY THAT THERE IS AN AMOUNT IN THE COLUMN TOTAL WHEN NO GLTOTAL IS FOUND FOR TH CLASS
                    If sCurrentAcct <> "" Then
                        ' A row whose class equals the preset is skipped when its length is not
                        ' the full class length, or when its payment parses to zero.
                        If sCurrentAcct = sClass Then
                            If sClass.Length <> nAcctLen Then
                                Continue For
                            End If
                            If Not qgPV.GetCellValue(qgPV.Columns(COLN_Payment).Index, i) Is Nothing Then
                                If IsNumeric(qgPV.GetCellValue(qgPV.Columns(COLN_Payment).Index, i).ToString) Then
                                    Decimal.TryParse(qgPV.GetCellValue(qgPV.Columns(COLN_Payment).Index, i).ToString, anumValues)
                                End If
                            End If
                            If anumValues = 0 Then
                                Continue For
                            End If
                        End If
                    End If
                    'PERFORM VALIDATION TESTING
                    'DON'T PERFORM BUDCHECK IF NO AMOUNT ENTERED FOR ASSOCIATED LINE
                    'DON'T PERFORM BUDCHECK IF NOT CHECKING AVAILABLE FUNDS
                    'DON'T PERFORM BUDCHECK IF NO ACCOUNT CLASS TO VALIDATE
                    If Not String.IsNullOrEmpty(Trim(sClass)) Then
                        ' bCheckAvailFunds is only recomputed in per-line mode for lines not
                        ' already failed. It is True only when _ActBalFlag is "P" and the budget
                        ' check flag is "S" or "H".
                        If Not nValidationFailed AndAlso Not b_bulk_bal_validation_errors Then bCheckAvailFunds = (_ActBalFlag = "P" AndAlso (_BudCheckFlag.Trim = "S" OrElse _BudCheckFlag.Trim = "H"))
                        Try
                            'PRIOR CANNOT BE A NON_NUMERIC STRING
                            If qgPV.GetCellValue(qgPV.Columns(COLN_Payment).Index, i) IsNot DBNull.Value Then
                                sPrior = qgPV.GetCellValue(qgPV.Columns(COLN_Payment).Index, i).ToString
                            End If
                            Dim nTempNumericAmount As Double = ExtractNumericAmountFromDollarAmount(sPrior)
                            ' A zero amount is a hard error that focuses the amount column (column
                            ' 2) of this row.
                            If nTempNumericAmount = 0.0 Then
                                _ValidationFailedMsg &= "Line " & (i + 1).ToString & ": Please enter an amount.  "
                                Me._ControlToFocus = Me.qgPV
                                _GridCellToFocus = New Point(2, i)
                                Me.FocusGrid(qgPV, i, 2, True)
                                AddValidationError((i + 1).ToString, "Please enter an amount", "", False, True)
                            Else
                                bCheckAvailFunds = False
                            End If
                        Catch ex As Exception
                            _ValidationFailedMsg &= "Line " & (i + 1).ToString & ": Invalid/Non-numeric amount.  "
                            Try
                                Me._ControlToFocus = Me.qgPV
                                _GridCellToFocus = New Point(1, i)
                                Me.FocusGrid(qgPV, i, 2, True)
                            Catch ex2 As Exception
                            End Try
                            AddValidationError((i + 1).ToString, "Invalid/Non-numeric amount", "", False, True)
                        End Try
                        'CHECK ACCOUNT CLASS FOR HARD AND SOFT ERRORS
                        If Not nValidationFailed AndAlso Not b_bulk_bal_validation_errors Then
                            If Not ValidateAccountClass(sUserDi, sUserYear, sFunction, sClass, sValidatedAcct, bCheckAvailFunds, bEnforcementSuccess, sOverride, vacv_error_message, sProcName) Then
                                _ValidationFailedMsg &= "Line " & (i + 1).ToString & ": " & vacv_error_message.ToString & ".  "
                                _ControlToFocus = Me.qgPV
                                _GridCellToFocus = New Point(1, i)
                                Me.FocusGrid(qgPV, i, 1, True)
                                Me.AddValidationError((i + 1).ToString, vacv_error_message.ToString, "", False, True)
                            End If
                        End If
                        ' Lines that failed above skip the budget check and are not counted as
                        ' valid.
                        If Not b_bulk_bal_validation_errors Then
                            If nValidationFailed Then
                                Continue For
                            End If
                            If _ActBalFlag = "P" Then
                                If _BudCheckFlag.Trim = "S" OrElse _BudCheckFlag.Trim = "H" Then
                                    ' The While True loop acts as a block that Exit While leaves
                                    ' early. It also repeats the budget check once after a
                                    ' successful override password entry.
                                    While True
                                        EntryPoint._mainForm.BudgetCheckPostingType = _BudCheckFlag & "PVPYMT"

                                        Dim j As Integer = objDistrict.ObjectLoc
                                        ' Lines whose object segment lies within the sMinBS to
                                        ' sMaxBS range skip the budget check. For example, with
                                        ' 1000 and 1999 as the bounds, an object segment of 1500
                                        ' exits here, while 2500 goes on to the server call.
                                        If j > 0 Then
                                            Dim sLineObjectValue As String = Mid(sClass, objDistrict.AcFieldStart(j - 1), objDistrict.AcFieldLen(j - 1))
                                            If IsNumeric(sMinBS) AndAlso IsNumeric(sMaxBS) AndAlso IsNumeric(sLineObjectValue) Then
                                                If CLng(sLineObjectValue) >= CLng(sMinBS) AndAlso CLng(sLineObjectValue) <= CLng(sMaxBS) Then
                                                    Exit While
                                                End If
                                            End If
                                        End If
                                        Dim oBudgetCheckRequest As New GlobalServerCalls.BudgetCheckRequestBuffer(TELTANORClass.UserYear, _
                                                                           TELTANORClass.UserDiNo, _
                                                                           sClass, _
                                                                           sPrior, _
                                                                           _BudgetTypeFlagPV, _
                                                                           "PVPYMT")
                                        ' The line number i + 1 is passed to PerformBudgetCheck
                                        ' along with the class, the payment text in sPrior,
                                        ' _BudgetTypeFlagPV and "PVPYMT".
                                        Dim oBudgetCheckResult As GlobalServerCalls.BudgetCheckResultInfo = GlobalServerCalls.PerformBudgetCheck(EntryPoint._MySocketProxy, oBudgetCheckRequest, i + 1)
                                        ' A warning is kept in sValidationErrors and logged as a
                                        ' non-blocking entry for the line, and the loop ends.
                                        If oBudgetCheckResult.IsWarning Then
                                            nErrorCount += 1
                                            ReDim Preserve sValidationErrors(nErrorCount)
                                            sValidationErrors(nErrorCount) = oBudgetCheckResult.ToString
                                            AddValidationError((i + 1).ToString, oBudgetCheckResult.ToString, "", False, False)
                                            Exit While
                                        End If
                                        ' A result that is neither a warning nor a hard error
                                        ' passes, and the line counts as valid.
                                        If Not oBudgetCheckResult.IsHardError Then
                                            Exit While
                                        End If
                                        Select Case oBudgetCheckResult.StatusCode
                                            Case "SE"
                                                ' In override mode, an "SE" result becomes a
                                                ' warning. The row is tagged "W" and
                                                ' _ValidationTagChanged is set for the display code.
                                                If _IsOverrideMode Then
                                                    Me.AddValidationError((i + 1).ToString, oBudgetCheckResult.ToString, "", False, False)
                                                    _ValidationFailedMsg &= "Line " & (i + 1).ToString & ": " & oBudgetCheckResult.ToString & ".  "
                                                    Me.qgPV.Rows.Item(i).Tag = "W"
                                                    _ValidationTagChanged = True  'NOTIFY DISPLAY ROUTINE TO ADD CHANGE BACKCOLOR OF VALIDATION TAG COLUMN
                                                    GoTo SkipBudCheck
                                                End If
                                                _ValidationFailedMsg &= "Line " & (i + 1).ToString & ": " & oBudgetCheckResult.ToString & ".  "
                                                Dim nAuthorizerDialogResult As DialogResult
                                                ' Choosing OK runs the override password menu item.
                                                ' If that leaves the form in override mode, the loop
                                                ' repeats the budget check and the override branch
                                                ' above then accepts the line; any other outcome
                                                ' ends validation with False.
                                                nAuthorizerDialogResult = MessageBox.Show(oBudgetCheckResult.ToString & vbCrLf & vbCrLf & "To authorize this transaction, use the override password for your district.  ", "Budget check error - Requires Override Password", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, "Set the override password", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0)
                                                Select Case nAuthorizerDialogResult
                                                    Case Windows.Forms.DialogResult.Cancel
                                                        GoTo InvalidOverridePW
                                                    Case Windows.Forms.DialogResult.OK
                                                        OverridePWMenuItem.PerformClick()
                                                        If Not _IsOverrideMode Then
                                                            GoTo InvalidOverridePW
                                                        End If
                                                    Case Else
                                                        GoTo InvalidOverridePW
                                                End Select
                                            Case Else
                                                ' Any other hard status is a blocking error on this
                                                ' line, and the line still jumps to SkipBudCheck.
                                                _ValidationFailedMsg &= "Line " & (i + 1).ToString & ": " & oBudgetCheckResult.ToString & ".  "
                                                'SET FOCUS TO 
                                                'UNLESS IT OCCURS IN BULK-VALIDATION
                                                _ControlToFocus = Me.qgPV
                                                _GridCellToFocus = New Point(1, i)
                                                Me.FocusGrid(qgPV, i, 1, True)
                                                Me.AddValidationError((i + 1).ToString, oBudgetCheckResult.ToString, "", False, True)
                                                GoTo SkipBudCheck
                                        End Select
                                    End While
                                End If
                            End If
                        End If
' Reached by every row with a non-blank class that no Continue For skipped, including rows that
' logged an amount or class error. nValidLineCount therefore counts processed lines.
SkipBudCheck:
                        nValidLineFlag = True
                        nValidLineCount += 1
                    End If
                End If
            End If
        Next

CheckValidLineCount:
        ' No processed line at all is a hard error. More than 80 is also a hard error, reported
        ' against line "81".
        If Not nValidLineFlag Then
            _ValidationFailedMsg &= "You have no valid Accounts.  "
            Me._ControlToFocus = Me.qgPV
            _GridCellToFocus = New Point(1, 0)
            Me.FocusGrid(qgPV, 0, 1, True)
            Me.AddValidationError("", "You have no valid Accounts", "", False, True)
        ElseIf nValidLineCount > 80 Then
            _ValidationFailedMsg &= "You have exceeded the maximum of 80 valid Accounts.  "
            Me._ControlToFocus = Me.qgPV
            _GridCellToFocus = New Point(1, 0)
            Me.FocusGrid(qgPV, 0, 1, True)
            Me.AddValidationError("81", "You have exceeded the maximum of 80 valid Accounts", "", False, True)
        End If

        ' Runs only when the edit-mode rights jump skipped the first duplicate invoice check, so
        ' the check runs once on either path.
        If Not bDuplicateInvoiceChecked Then
            bDuplicateInvoiceChecked = True
            If CancelSaveBecauseDuplicateInvoice(False, sStaticValidationFailedMsg) Then
                Me.AddValidationError("", sStaticValidationFailedMsg, "", False, False)
            End If
        End If
        ' The required check reads the header record's AphdLocalUse rather than the screen
        ' control. Focus goes to whichever local-use control, combo or text box, is visible.
        If UserSecurityManager.USERSEC_PVLU.Required Then
            If String.IsNullOrEmpty(Trim(CurrPVRecord.HeaderRecord.Value.AphdLocalUse)) Then
                _ValidationFailedMsg &= "Local Use field is required.  "
                If qcbLocalUse.Visible = True Then
                    _ControlToFocus = qcbLocalUse
                    Me.FocusCombo(qcbLocalUse)
                Else
                    _ControlToFocus = qtbLocalUse
                    Me.FocusText(qtbLocalUse)
                End If
                Me.AddValidationError("", "Local Use field is required", "", False, True)
            End If
        End If

        ' The value check runs whether or not the field is required, so a value the PVLU setting
        ' rejects is a hard error even when the field is optional.
        If UserSecurityManager.USERSEC_PVLU.ValidateValue(CurrPVRecord.HeaderRecord.Value.AphdLocalUse) = False Then
            _ValidationFailedMsg &= "Invalid Local Use field. Please refer to PVLU usersec.  "
            If qcbLocalUse.Visible = True Then
                _ControlToFocus = qcbLocalUse
                Me.FocusCombo(qcbLocalUse)
            Else
                _ControlToFocus = qtbLocalUse
                Me.FocusText(qtbLocalUse)
            End If
            Me.AddValidationError("", "Invalid Local Use field. Please refer to PVLU usersec", "", False, True)
        End If


ExitValidation:
        If Not Me.colErrors Is Nothing Then
            If colErrors.Count > 0 Then
                ' nErrorCount is reused from here on as the warning count; nHardErrorCount counts
                ' blocking entries.
                nErrorCount = 0
                Dim nHardErrorCount As Integer
                For Each err As ValidationError In colErrors
                    ' Entries with both a blank line number and a blank message are not counted.
                    If err.LineNo <> "" OrElse err.Msg <> "" Then
                        If err.IsHardError Then
                            nHardErrorCount += 1
                        Else
                            nErrorCount += 1
                        End If
                    End If
                Next
                ' The summary of counts is shown only when no failure text was built. For example,
                ' 2 hard entries and 1 warning show "2 errors found.  1 warning found".
                If _ValidationFailedMsg = "" Then
                    If (Not (nHardErrorCount = 0 And nErrorCount = 0)) Then
                        If nHardErrorCount > 0 And nErrorCount = 0 Then
                            DisplayStatus(nHardErrorCount.ToString & IIf(nHardErrorCount = 1, " error found", " errors found").ToString)
                        ElseIf nHardErrorCount = 0 And nErrorCount > 0 Then
                            DisplayStatus(nErrorCount.ToString & IIf(nErrorCount = 1, " warning found", " warnings found").ToString)
                        ElseIf nHardErrorCount > 0 And nErrorCount > 0 Then
                            DisplayStatus(nHardErrorCount.ToString & IIf(nHardErrorCount = 1, " error found", " errors found").ToString & ".  " & nErrorCount.ToString & IIf(nErrorCount = 1, " warning found", " warnings found").ToString)
                        End If
                    End If
                Else
                    DisplayStatus(_ValidationFailedMsg)
                End If
                ' Any earlier message form is closed before a new one is built; failures while
                ' closing are ignored.
                Try
                    If Not _MessageForm Is Nothing Then
                        If Not _MessageForm.IsDisposed Then
                            _MessageForm.CloseForm()
                        End If
                    End If
                Catch ex As Exception
                End Try
                ' The three response flags are cleared so that the wait loop below sees only the
                ' new form's answer.
                _MessageForm = New frmMessage(colErrors, "Continue with Save", False)
                _MessageFormResponded = False
                _MessageFormCancelled = False
                _MessageFormOkayed = False
                ' With hard errors, focus goes to the invalid control and the message form is
                ' shown modeless. The method then falls through to return False without waiting.
                If nHardErrorCount > 0 Then 'Force focusing to appropriate control
                    Try
                        If Not _ControlToFocus Is Nothing Then
                            Me.FocusInvalidControl()
                        End If
                    Catch ex As Exception
                    End Try
                    Try
                        _MessageForm.Show()
                        _MessageForm.BringToFront()
                        _MessageForm.Focus()
                    Catch ex As Exception
                    End Try
                Else
                    If nErrorCount > 0 Then
                        Try
                            _MessageForm.Show()
                            _MessageForm.BringToFront()
                            _MessageForm.Focus()
                        Catch ex As Exception
                        End Try
                        ' Application.DoEvents keeps the modeless form working until it sets
                        ' _MessageFormResponded. Save continues only if it was okayed and not
                        ' cancelled.
                        Do While _MessageFormResponded = False  'Wait for user response to form
                            Application.DoEvents()
                        Loop
                        If _MessageFormCancelled OrElse Not _MessageFormOkayed Then
                            GoTo FocusInvalidControlLabel
                        Else
                            Return True
                        End If
                    End If
                    ' Reached only when both counts are zero, because the warnings branch above
                    ' always returns or jumps to the label. Here the form is shown modally, and OK
                    ' lets the save go on.
                    Dim dResult As DialogResult = _MessageForm.ShowDialog()
                    If dResult = Windows.Forms.DialogResult.OK Then
                        Return True
                    End If
FocusInvalidControlLabel:
                    Try
                        If Not _ControlToFocus Is Nothing Then
                            Me.FocusInvalidControl()
                        End If
                    Catch ex As Exception
                    End Try
                End If
                Try
                    Me.DisplayStatus(_ValidationFailedMsg)
                    ' If the user has not yet answered, the form is brought forward; otherwise the
                    ' reference is dropped.
                    If Not _MessageForm Is Nothing AndAlso Not _MessageFormResponded Then
                        _MessageForm.BringToFront()
                        _MessageForm.Focus()
                    Else
                        _MessageForm = Nothing  'May help garbage collection free up memory
                    End If
                Catch ex As Exception
                End Try
                Return False
            Else
                ' No entries were collected, so the data is valid.
                Return True
            End If
        Else
            Return True
        End If
' Reached only from the override password prompt in the budget check, when it is cancelled or does
' not leave the form in override mode.
InvalidOverridePW:
        Return False
    End Function
#End Region
End Class
