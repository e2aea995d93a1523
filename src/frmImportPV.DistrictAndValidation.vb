' Keeps the import form in step with the user's district and fiscal year, and checks imported PV
' lines before they are saved. DiFyChanged reads the user's district and year, loads the district
' record into _CurrDistrict and sets up the account control, autonumbering and batch environment,
' then refreshes the batch controls. ValidateData checks the batch choice and the line count per
' PV. It then calls ValidateAccounts, which turns each imported line into a sorted list of account
' line items (GetSortedAccounts) and passes it to AccountsBulkValidation (GetMassValidations).
' State shared across these methods includes _CurrDistrict, _currBatchEnvironment, colErrors and
' _IsOverrideMode, and qacAccount doubles as the parser for account text. The override mode set by
' ValidateOverride is passed to the bulk validator, which can ask for it again through its
' OverrideRequired event.
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.ConstantsAndStructures.CommandButtonEnumerations
Imports TELTANORSystem.Databases.GLDSYS
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORNetBase.CoreRoutines
Imports TELTANORSystem.TELTANORNetBase.TELTANORClass
Imports TELTANORSystem.TELTANORNetBase.ErrorHandling
Imports TELTANORSystem.GUI.Controls
Imports QSSNETControlsAPI
Imports CybeLia.UserSecurityManager
Imports CybeLia.GlobalServerCalls

Partial Public Class frmImportPV
    Inherits System.Windows.Forms.Form

#Region "Constants and Properties"

#End Region

#Region "Variables"

#End Region

#Region "District and fiscal year change"
    Private Sub qcbFY_SelectionChangeCommitted(sender As System.Object, e As System.EventArgs) Handles qcbFY.SelectionChangeCommitted
    End Sub

    Private Sub qcbFY_Validated(sender As System.Object, e As System.EventArgs) Handles qcbFY.Validated
    End Sub

    Private Sub qcbDiNo_SelectionChangeCommitted(sender As System.Object, e As System.EventArgs) Handles qcbDiNo.SelectionChangeCommitted
    End Sub

    Private Sub qcbDiNo_Validated(sender As System.Object, e As System.EventArgs) Handles qcbDiNo.Validated
    End Sub

#End Region

    ''' <summary>
    ''' The district's name for a district and year (a blank year means the user's year). Replaces the shared
    ''' CurrentDistRecord as a side effect; "" when the record found does not match the district and year.
    ''' </summary>
    Private Function GetDistrictName(ByVal District As String, ByVal Year As String) As String
        Dim vTR As String = ""
        ' A blank year is swapped for the user's year before the lookup so that the match test
        ' below compares against the year actually searched. For example, District "12" and Year
        ' "" with user year "24" looks up ("12","24") and returns a name only if the record's No
        ' is "12" and YrNo is "24".
        If Trim(Year) = "" Then Year = TELTANORClass.UserYear
        CurrentDistRecord = GetDistrict(District, Year)
        If CurrentDistRecord.No = District AndAlso CurrentDistRecord.YrNo = Year Then
            vTR = CurrentDistRecord.Name
        End If
        Return vTR
    End Function

    ''' <summary>
    ''' Rebuilds everything that depends on the user's district and year. The inner Try lets the
    ''' batch controls below still be refreshed even when the district lookup or setup throws.
    ''' </summary>
    Private Sub DiFyChanged()
        Dim DiNo As String, YrNo As String
        Try
            Me.Cursor = Cursors.WaitCursor

            Try

                DiNo = TELTANORClass.UserDiNo
                YrNo = TELTANORClass.UserYear
                ' These cached values record which district and year the form was last set up for.
                _CurrDiNo = DiNo
                _CurrYrNo = YrNo

                '**Get the district name to display in the label**
                If IsNumeric(DiNo) Then
                    qlDiName.Text = GetDistrictName(DiNo, YrNo)

                    'Set up the account number control
                    If IsNumeric(YrNo) Then
                        _MySoftwareDate = GlobalServerCalls.GetSoftwareDate(YrNo)
                        ' _CurrDistrict must be loaded before CheckDistrict runs, because
                        ' CheckDistrict decides whether saving is allowed from
                        ' _CurrDistrict.GlDiNo and AcctTitle.
                        _CurrDistrict = GetDistrict(DiNo, YrNo)

                        SetUpAccountClass(qacAccount, _CurrDistrict, True)
                        ' Because CheckAutoOnly is True, this only refreshes AutonumberOn for the
                        ' new district and year. It then returns False without any server check
                        ' for an existing PV number.
                        checkForDuplicateNum(YrNo, "", "", DiNo, True)

                        CheckDistrict()

                        ' Both batch fields are cleared because a batch chosen earlier belongs to
                        ' the previous district and year.
                        qtbBatchNumber.Text = ""
                        qcbBatchNumber.Text = ""

                        '*** Determine if this district/year requires batching ***
                        GetBatchEnvironment(DiNo, YrNo)

                    End If
                End If
            Catch ex As Exception
                'Just eat the exception
            End Try

            ' This runs even when the district or year is not numeric or setup failed. In that
            ' case it uses whatever _currBatchEnvironment held before.
            EnforceBatchEnvironment()

            PopulateBatchesDropDown()

        Catch ex As Exception
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Save buttons and menu items are disabled only when both district and year are numeric and
    ''' the loaded record's GlDiNo differs from the user's district. Otherwise they are enabled. The
    ''' message built up here is shown in Finally, so it still appears if a later step throws.
    ''' </summary>
    Private Sub CheckDistrict()
        Dim DiNo As String, YrNo As String
        Dim sMsg As String = ""

        Try
            DiNo = TELTANORClass.UserDiNo
            YrNo = TELTANORClass.UserYear

            If IsNumeric(DiNo) AndAlso IsNumeric(YrNo) Then
                If _CurrDistrict.GlDiNo <> DiNo Then
                    ' For example, district "5" and year "24" with no matching record, and no
                    ' AcctTitle either, give the status "District record for Di 5, year 24 not
                    ' found.  Account class not defined.  ".
                    sMsg = "District record for Di " & DiNo & ", year " & YrNo & " not found.  "
                    tsbSaveandReturn.Enabled = False
                    tsbSaveandStay.Enabled = False
                    SaveAndReturnMenuItem.Enabled = False
                    SaveAndStayMenuItem.Enabled = False
                Else
                    tsbSaveandReturn.Enabled = True
                    tsbSaveandStay.Enabled = True
                    SaveAndReturnMenuItem.Enabled = True
                    SaveAndStayMenuItem.Enabled = True

                    Dim sLast As String = _SSManager.getStatusMessage
                    If InStr(sLast, "District record for Di ") = 1 AndAlso InStr(sLast, "not found") > 0 Then
                    End If
                End If
            Else
                tsbSaveandReturn.Enabled = True
                tsbSaveandStay.Enabled = True
                SaveAndReturnMenuItem.Enabled = True
                SaveAndStayMenuItem.Enabled = True
            End If

            'check for valid account class in district record
            If _CurrDistrict.AcctTitle Is Nothing Then
                qacAccount.ClearAcctInfo()
                qgPV.Columns("colAcctNumber").HeaderText = "Account"
                sMsg &= "Account class not defined.  "
            Else
                qgPV.Columns("colAcctNumber").HeaderText = _CurrDistrict.AcctTitle
            End If

        Catch ex As System.Exception
        Finally
            DisplayStatus(sMsg)

        End Try

    End Sub

    ''' <summary>
    ''' The entered password is compared with the override password held in objDistrict, not in
    ''' _CurrDistrict. A match turns on override mode and a mismatch turns it off, so a wrong entry
    ''' also drops an override that was already active.
    ''' </summary>
    Private Sub ValidateOverride(ByVal alert As Boolean)

        frmOverridePassword.PromptForPassword(Me)

        'Get the password that was just entered
        Dim mpPassword As String = frmOverridePassword.Password

        'Retrieve the override password from the district record stored
        'as a global variable in the startup
        Dim mpOverridePWord As String = objDistrict.OveridePwd
        'See if the password is a valid password
        _IsOverrideMode = (mpPassword = mpOverridePWord)
        ' Once override succeeds, the menu item is disabled so it cannot be entered again. On
        ' failure EnableOverrideMenu recomputes whether the item may be used.
        If _IsOverrideMode Then
            OverridePWMenuItem.Enabled = False
        Else
            EnableOverrideMenu()
        End If

        'display mode
        If _IsOverrideMode AndAlso (_mode <> DATA_FORM_MODE.ENTRY_NOT_INIT) Then
            DisplayMode(_mode, " - Override Mode")
        Else
            DisplayMode(_mode, "")
        End If

        'Alert if the password is wrong.
        If alert AndAlso Not _IsOverrideMode Then
            MsgBox("Incorrect override password", MsgBoxStyle.Critical, "Override Failed")
        End If

    End Sub

    ''' <summary>
    ''' The override item is enabled only when every condition holds: the form is initialised, not
    ''' already in override, the user has access plus add and account-change rights, and both the
    ''' application and the node are writable.
    ''' </summary>
    Private Sub EnableOverrideMenu()
        OverridePWMenuItem.Enabled =
        _mode <> DATA_FORM_MODE.ENTRY_NOT_INIT AndAlso
        Not _IsOverrideMode AndAlso
        USERSEC_PVPYMT.AllowAccess AndAlso
        USERSEC_PVPYMT.CanAdd AndAlso USERSEC_PVPYMT.CanAddChangeDeleteAccount AndAlso
        ApplicationWritable AndAlso NodeWritable
    End Sub

    ''' <summary>
    ''' The status strip is created on first use. If that fails, _SSManager stays Nothing and the
    ''' second Try absorbs the resulting exception, so the mode text is simply not shown.
    ''' </summary>
    Private Sub DisplayMode(ByVal theMode As DATA_FORM_MODE, Optional extraMessage As String = "")
        If _SSManager Is Nothing Then
            Try
                'sets up the panels for the status strip
                SetUpStatusStrips()
            Catch ex As Exception
            End Try
        End If

        Try
            _SSManager.DataAccessModePanel.Visible = True
            _SSManager.DataAccessModePanel.Text = modGlobal.ModeString(theMode) & extraMessage
        Catch ex As Exception
            'eat the exception
        End Try
    End Sub

    ''' <summary>
    ''' Messages sent before the status strip exists are dropped rather than queued.
    ''' </summary>
    Sub DisplayStatus(ByVal msg As String)
        If _SSManager IsNot Nothing Then
            _SSManager.setStatusMessage(msg)
        End If
    End Sub

#Region "Autonumbering"
    ''' <summary>
    ''' Holds the district and year text joined together, for example "5" &amp; "24" gives "524".
    ''' The autonumber setting is fetched from the server only when this key changes.
    ''' </summary>
    Dim dd As String
    ''' <summary>
    ''' Returns True when the PV number already exists on the server for the district and year. It
    ''' returns False when only autonumbering is being refreshed or autonumbering is on, since the
    ''' server assigns numbers in that case. A blank DiNo falls back to the user's district.
    ''' </summary>
    Private Function checkForDuplicateNum(ByVal FY As String, ByVal PVNum As String, ByRef sMsg As String, Optional ByVal DiNo As String = "", Optional ByVal CheckAutoOnly As Boolean = False) As Boolean
        If DiNo = "" Then
            DiNo = TELTANORClass.UserDiNo
        End If

        If dd <> DiNo & FY Then
            dd = DiNo & FY
            Me.AutonumberOn = GlobalServerCalls.IsAutonumberOn(DiNo, FY, "PV", "PVPYMT")
            DisplayAutoNumbering()
        End If

        'If it is an add then we will need to update the NextPVno in the dbo.District table.  Therefore lets
        'return false so that there will not be an update in the CheckForDuplicateNumHelper
        If CheckAutoOnly OrElse Me.AutonumberOn Then
            Return False '  No Max() check needed
        End If

        'Pad the PVno with zeros
        Dim strPVNum As String = GetFixedLengthString(PVNum, 6, "0"c, False)

        'Check if the form was expecting a number, if the number was an existing number, sMsg will contain
        sMsg = ""
        ' For example, PVNum "42" is padded to six characters with "0" before the lookup, and sMsg
        ' is cleared first so it holds only the server's message for this call.
        Return Not GlobalServerCalls.CheckTNXDoesNotExist(EntryPoint._MySocketProxy, "PV", strPVNum, sMsg, DiNo, FY)

    End Function

#End Region

#Region "Populate Combos"

    ''' <summary>
    ''' The fiscal-year combo lists the years from USERSEC_CHGFY.GetValidYears and preselects the
    ''' logon year. The user can change it only when USERSEC_CHGFY.AllowChange is True. Any failure
    ''' leaves the combo partly filled.
    ''' </summary>
    Private Sub PopulateFiscalYears()
        Try
            Dim sa() As String = USERSEC_CHGFY.GetValidYears()
            With qcbFY
                .Items.Clear()
                Dim intNdx As Integer = 0
                For Each s As String In sa
                    .Items.Add(s)
                    intNdx += 1
                Next

                SelectItemByString(qcbFY, USERSEC_CHGFY.LogonYear.ToString, True, True, -1)
                .Enabled = USERSEC_CHGFY.AllowChange   ' true to always allow selection of any year for which a district record exists
            End With
            SetDroppedWidth(qcbFY, True)
        Catch ex As System.Exception
        End Try

    End Sub
#End Region

    ''' <summary>
    ''' A Date that was never set has year 1, so the software date for the logon fiscal year is
    ''' fetched once and reused afterwards.
    ''' </summary>
    Private Sub InitGlobalSoftwareDate()
        ' this is a global in modGlobal
        If __GlobalSoftwareDate.Year = 1 Then
            __GlobalSoftwareDate = GlobalServerCalls.GetSoftwareDateForLogonFY()
        End If
        Return
    End Sub

#Region "Batches"

    ''' <summary>
    ''' Only the first environment the server returns is used. Any exception, including one from an
    ''' empty result, leaves _currBatchEnvironment as Nothing, which hides the batch combo and makes
    ''' ValidateData skip its batch checks.
    ''' </summary>
    Public Sub GetBatchEnvironment(ByVal DiNo As String, ByVal FY As String)
        Try
            _currBatchEnvironment = GlobalServerCalls.GetBatchEnvironments(EntryPoint._MySocketProxy, New GlobalServerCalls.GetBatchEnvironmentParms(DiNo, FY, False))(0)
        Catch ex As Exception
            _currBatchEnvironment = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' The list is rebuilt from _currBatchEnvironment for the user's district and year, so it must
    ''' run after GetBatchEnvironment.
    ''' </summary>
    Private Sub PopulateBatchesDropDown()
        Dim di As String = TELTANORClass.UserDiNo
        Dim FY As String = TELTANORClass.UserYear

        modGlobal.PopulateBatchesDropDown(qcbBatchNumber, _currBatchEnvironment, FY, True, di)
        ' The first entry is "no batch chosen": the import and the verification take entries from the second on.
        qcbBatchNumber.Items.Insert(0, New TELTANORSystem.GUI.Controls.SharedClasses.TELTANORListItem("", Nothing))
        SetDroppedWidth(qcbBatchNumber, True)

        ' The header description label and box are positioned from UcBatchInfoLabel1's final
        ' width. They must therefore be placed after SetBatchCombo and SetLefts have sized and
        ' moved the batch info label.
        UcBatchInfoLabel1.SetBatchCombo(qcbBatchNumber, "PVImport", True)

        SetLefts()

        qlHeaderDesc.Left = UcBatchInfoLabel1.Left + UcBatchInfoLabel1.Width
        qtbHeaderDesc.Left = qlHeaderDesc.Left + qlHeaderDesc.Width

    End Sub

    ''' <summary>
    ''' With no environment at all, the batch label is shown and the combo and refresh button are
    ''' hidden. Otherwise the label appears only for NoBatching, and the combo and refresh button
    ''' appear only when batching is on.
    ''' </summary>
    Private Sub EnforceBatchEnvironment()
        If _currBatchEnvironment Is Nothing Then
            lblBatchEnvironment.Visible = True

            qcbBatchNumber.Visible = False
            qcbBatchRefresh.Visible = False

            Exit Sub
        End If

        lblBatchEnvironment.Visible = _currBatchEnvironment.BatchType = GlobalServerCalls.BatchEnvironment.BatchTypes.NoBatching
        qcbBatchNumber.Visible = _currBatchEnvironment.BatchType <> GlobalServerCalls.BatchEnvironment.BatchTypes.NoBatching
        qcbBatchRefresh.Visible = qcbBatchNumber.Visible

    End Sub


#End Region


#Region "Validate Data"

    ''' <summary>
    ''' Returns True only when no errors were collected and the server accepted every account, or
    ''' when the error form was okayed. An early exit for a missing batch returns False without
    ''' showing the error form.
    ''' </summary>
    Private Function ValidateData(ByVal saving As Boolean) As Boolean
        Dim retval As Boolean
        Try

            If _currBatchEnvironment IsNot Nothing AndAlso _currBatchEnvironment.BatchType <> GlobalServerCalls.BatchEnvironment.BatchTypes.NoBatching Then
                ' A visible combo means a batch must be picked from the list. A hidden combo falls
                ' back to the typed batch number in qtbBatchNumber.
                If qcbBatchNumber.Visible Then
                    'check if user selected the Batch Number from the list
                    If qcbBatchNumber.SelectedIndex <= 0 Then
                        MessageBox.Show("Please select a batch", "", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, "OK", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0)
                        GoTo ExitFunction
                    End If

                    'check if the Batch Number is blank
                    If BlankStringValue(qcbBatchNumber.Text) Then
                        _ValidationFailedMsg &= "Batch number cannot be blank.  "
                        AddValidationError("", "Batch number cannot be blank", "", False, True)
                        _ControlToFocus = qcbBatchNumber
                    Else    ' batch number is not blank



                        Dim BatchNo As Integer
                        Dim bmd As GlobalServerCalls.BatchMetaData
                        bmd = CType(qcbBatchNumber.SelectedItem, TELTANORSystem.GUI.Controls.SharedClasses.TELTANORListItem).ListItemTag
                        ' The list item carries its batch data in ListItemTag. A visible entry
                        ' with no tag, such as the blank first entry, is rejected the same way as
                        ' no selection.
                        If bmd Is Nothing Then
                            _ControlToFocus = qcbBatchNumber
                            MessageBox.Show("Please select a batch", "", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, "OK", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0)
                            FocusCombo(qcbBatchNumber)
                            GoTo ExitFunction
                        End If

                        BatchNo = bmd.BatchNumber

                    End If 'batchnumber blank

                Else
                    If BlankStringValue(Me.qtbBatchNumber.Text) Then
                        _ValidationFailedMsg &= "Batch number cannot be blank.  "
                        AddValidationError("", "Batch number cannot be blank", "", False, True)
                        _ControlToFocus = qtbBatchNumber
                    End If

                End If
            End If

            'check number of lines
            Try
                ' Lines are counted per PV number, but only for numeric, non-zero numbers. Because
                ' the key is the raw text, "17" and "0017" are counted separately. Three imported
                ' entries with Pv_no "17" give a count of 3, which is reported only if it exceeds
                ' _PV_LINES_LIMIT.
                Dim linesPerPV As New Dictionary(Of String, Integer)
                Dim cnt As Integer
                If _pvdic IsNot Nothing AndAlso _pvdic.Count > 0 Then
                    cnt = 0
                    For Each q As KeyValuePair(Of String, GlobalServerCalls.PVImport) In _pvdic
                        cnt += 1
                        If _PrefPVImportVerbose Then DisplayStatus("Validating " & cnt.ToString & " of " & _pvdic.Count.ToString)
                        Dim pv As GlobalServerCalls.PVImport
                        pv = q.Value
                        If IsNumeric(pv.Pv_no) AndAlso CInt(pv.Pv_no) <> 0 Then
                            If linesPerPV.ContainsKey(pv.Pv_no) Then
                                linesPerPV.Item(pv.Pv_no) += 1
                            Else
                                linesPerPV.Add(pv.Pv_no, 1)
                            End If
                        End If
                    Next

                    For Each kvpi As KeyValuePair(Of String, Integer) In linesPerPV
                        If kvpi.Value > _PV_LINES_LIMIT Then
                            AddValidationError("", "PV #" & kvpi.Key & " has " & kvpi.Value.ToString & " lines", "", False, True)
                        End If

                    Next


                End If

            Catch ex As Exception

            End Try

            Dim BalancesOk As Boolean
            ' ValidateAccounts first adds its own per-line account errors, then skips the server
            ' call if colErrors already holds any error, whether from the batch checks, the line
            ' counts or those account checks.
            BalancesOk = ValidateAccounts()

            Dim ShowErrorsReturn As Boolean = True

            ' colErrors here may be the new collection that GetMassValidations built from the
            ' server's results, so server errors also lead to the error form.
            If Not colErrors Is Nothing AndAlso colErrors.Count > 0 Then
                BalancesOk = False
                'We will show the errors.
                DisplayValidationErrorCounts()
                Application.DoEvents()
                ShowErrors(saving, ShowErrorsReturn)
                ' The outcome rests on _MessageFormOkayed after ShowErrors returns, rather than on
                ' BalancesOk.
                retval = _MessageFormOkayed
            Else
                'No errors were found before the account validation.
                retval = BalancesOk
                If Not BalancesOk Then
                    DisplayStatus("Account not valid")
                    Application.DoEvents()
                End If
            End If

        Catch ex As Exception
        End Try
ExitFunction:
        Return retval
    End Function


    ''' <summary>
    ''' Returns False when there are no account lines, when any error has been collected, or when an
    ''' exception occurs. Only when all of these pass does it return the bulk validator's result.
    ''' </summary>
    Private Function ValidateAccounts() As Boolean

        If _PrefPVImportVerbose Then
            DisplayStatus("Validating Accounts via Server ...")
            Application.DoEvents()
        End If

        Try

            Dim sortedAccounts As SortedList(Of String, GlobalServerCalls.ACSBALCHK_CONTROL_LineItem) = GetSortedAccounts()
            If sortedAccounts Is Nothing OrElse sortedAccounts.Count = 0 Then
                'nothing to validate
                Return False
            End If

            'check if errors were already collected
            If Not colErrors Is Nothing AndAlso colErrors.Count > 0 Then
                Return False
            End If

            Return GetMassValidations(sortedAccounts)

        Catch ex As Exception
        End Try

    End Function
    Private Enum AccountStatus
        NoAccount
        PartialAccount
        FullAccount
    End Enum

    ''' <summary>
    ''' Setting qacAccount.Text is how the text is parsed, so the control is left holding the last
    ''' account tested. Text that is blank, or that gives an empty ClipText, counts as no account.
    ''' </summary>
    Private Function GetAccountStatus(theAcctNumber As String) As AccountStatus
        Try
            If Trim(theAcctNumber) = "" Then
                Return AccountStatus.NoAccount
            End If

            qacAccount.Text = theAcctNumber

            If qacAccount.ClipText = "" Then
                Return AccountStatus.NoAccount
            End If

            If qacAccount.IsPartialAccountNumber Then
                Return AccountStatus.PartialAccount
            Else
                Return AccountStatus.FullAccount
            End If

        Catch ex As Exception

        End Try
    End Function


    ''' <summary>
    ''' Builds one server line item per imported line that has a full account. Lines with a missing,
    ''' overlong or short partial account are reported as errors and left out. A partial account
    ''' whose length equals AcctclassLen is also left out, but without an error. Any exception
    ''' returns Nothing.
    ''' </summary>
    Private Function GetSortedAccounts() As SortedList(Of String, GlobalServerCalls.ACSBALCHK_CONTROL_LineItem)
        Dim sortedAccounts As SortedList(Of String, GlobalServerCalls.ACSBALCHK_CONTROL_LineItem)
        Try
            Dim AcctNo As String = ""
            Dim colKey As String
            Dim GlAcct As GlobalServerCalls.ACSBALCHK_CONTROL_LineItem
            Dim fy As String = GetFullYear(TELTANORClass.UserYear)
            Dim DiNo As String = TELTANORClass.UserDiNo
            sortedAccounts = New SortedList(Of String, GlobalServerCalls.ACSBALCHK_CONTROL_LineItem)


            If _pvdic Is Nothing OrElse _pvdic.Count = 0 Then
                GoTo ExitFunction
            End If

            For Each kvp As KeyValuePair(Of String, GlobalServerCalls.PVImport) In _pvdic
                AcctNo = kvp.Value.Acctclass
                Select Case GetAccountStatus(AcctNo)
                    Case AccountStatus.NoAccount
                        AddValidationError(kvp.Value.LineNum.ToString, "No Account", "Account Invalid", False, True)
                        Continue For
                    Case AccountStatus.PartialAccount
                        If _CurrDistrict.AcctclassLen < qacAccount.ClipText.Length Then
                            AddValidationError(kvp.Value.LineNum.ToString, "Overlong Account", "Account Invalid", False, True)
                            Continue For
                        ElseIf _CurrDistrict.AcctclassLen > qacAccount.ClipText.Length Then
                            AddValidationError(kvp.Value.LineNum.ToString, "Partial Account", "Account Invalid", False, True)
                            Continue For
                        Else
                            Continue For
                        End If
                    Case AccountStatus.FullAccount

                End Select


                qacAccount.Text = AcctNo

                ' ClipText is the account as the control reads it, and it serves both as the
                ' account class sent to the server and as the start of the sort key.
                colKey = qacAccount.ClipText
                GlAcct = New GlobalServerCalls.ACSBALCHK_CONTROL_LineItem
                GlAcct.LineNo = Format(kvp.Value.LineNum, "0000")
                GlAcct.DistrictNo = DiNo
                GlAcct.YearNo = fy
                GlAcct.TransactionType = "PV"
                GlAcct.AcctClass = colKey
                Dim theamount As Decimal
                ' The amount goes to the server as whole pennies, rounded down. For example,
                ' "12.345" gives 1234.5, floored to "1234", and "-1.005" gives -100.5, floored to
                ' "-101". Text that cannot be parsed is sent as "0".
                If Decimal.TryParse(kvp.Value.Amount, theamount) Then  ' multiply by 100 to put in pennies
                    GlAcct.Amount = Format(Math.Floor(theamount * 100), "0")
                Else : GlAcct.Amount = "0"
                End If

                GlAcct.ProgramName = "PVPYMT"
                GlAcct.BudgetType = "W"

                sortedAccounts.Add(colKey.PadRight(50) & Format(kvp.Value.LineNum, "0000"), GlAcct)

            Next

        Catch ex As System.Exception
            sortedAccounts = Nothing
        End Try

ExitFunction:
        Return sortedAccounts

    End Function

    ''' <summary>
    ''' Override mode is captured when the validator is created, and colErrors is replaced wholesale
    ''' by the validator's errors. Any exception makes the result False.
    ''' </summary>
    Private Function GetMassValidations(ByRef sl As SortedList(Of String, GlobalServerCalls.ACSBALCHK_CONTROL_LineItem)) As Boolean

        Dim mpGood As Boolean = True
        Try

            'create a new bulk validation object
            _AccountsBulkValidation = New AccountsBulkValidation("PVPYMT", _IsOverrideMode)

            'Get the mass validation messages
            mpGood = _AccountsBulkValidation.GetMassValidations(sl, _BudgetTypeFlagPV)
            'add errors to the local collection
            colErrors = New Collection
            For Each errItem As Object In _AccountsBulkValidation.Errors
                'change the line number to be compliant with
                'expectations of the show errors form
                Dim ve As ValidationError = CType(errItem, ValidationError)
                Dim lineno As Integer
                If Integer.TryParse(ve.LineNo, lineno) Then
                    ' For example, a server LineNo of "0007" parses to 7 and is stored as "6".
                    ' Text that is not numeric is kept unchanged.
                    ve.LineNo = (lineno - 1).ToString
                End If

                colErrors.Add(ve)
            Next
        Catch ex As Exception
            mpGood = False
        End Try
        Return mpGood
    End Function

    Private Sub _AccountsBulkValidation_DisplayStatus(msg As String) Handles _AccountsBulkValidation.DisplayStatus
        DisplayStatus(msg)
    End Sub

    ''' <summary>
    ''' Clicking the menu item runs the override prompt. Whatever _IsOverrideMode is afterwards is
    ''' passed back to the validator through the ByRef argument.
    ''' </summary>
    Private Sub _AccountsBulkValidation_OverrideRequired(ByRef IsOverrideMode As Boolean) Handles _AccountsBulkValidation.OverrideRequired
        Try
            OverridePWMenuItem.PerformClick()
            IsOverrideMode = _IsOverrideMode
        Catch ex As Exception

        End Try
    End Sub

    Private Sub _AccountsBulkValidation_SetRowTag(LineNo As String, tagval As String) Handles _AccountsBulkValidation.SetRowTag
        Try
            ' LineNo is used directly as the grid row index. A value that is not numeric or has no
            ' matching row throws, and the tag is then not set.
            qgPV.Rows.Item(CInt(LineNo)).Tag = tagval
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The collection is created on first use. bClear empties it before anything is added, and an
    ''' empty msg only creates or clears it without adding an error.
    ''' </summary>
    Private Sub AddValidationError(Optional ByVal LineNo As String = "", Optional ByVal msg As String = "", Optional ByVal title As String = "", Optional ByVal bClear As Boolean = False, Optional ByVal IsHardError As Boolean = False)
        Dim e As ValidationError
        Try
            If colErrors Is Nothing Then
                colErrors = New Collection
            End If
            If bClear Then
                colErrors.Clear()
            End If
            If msg = "" Then
                Exit Sub
            End If
            e = New ValidationError
            e.LineNo = LineNo
            e.Msg = msg
            e.Title = title
            e.IsHardError = IsHardError
            colErrors.Add(e)
        Catch ex As Exception
        End Try
    End Sub
#End Region


#Region "Focus"
    Private Sub FocusText(ByVal qtb As TELTANORTextBox)
        Try
            qtb.Focus()

            ' Selecting all the text lets the user type over the old value straight away.
            qtb.SelectAll()

        Catch ex As Exception
        End Try

    End Sub

    Private Sub FocusDate(ByVal qdp As TELTANORDateTimePicker2)
        Try
            qdp.Focus()
        Catch ex As Exception
        End Try

    End Sub

    Private Sub FocusCombo(ByVal qcb As TELTANORComboBox)
        Try
            qcb.Focus()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' A row of -1 only focuses the grid, and a column of -1 moves to the row without choosing a
    ''' cell. Otherwise the row selection is cleared and the cell made current.
    ''' </summary>
    Private Sub FocusGrid(ByVal qg As TELTANORGridNET, Optional rowindex As Integer = -1, Optional colindex As Integer = -1, Optional focuscell As Boolean = True)
        Try
            qg.Focus()

            If rowindex = -1 Then Exit Sub
            If colindex = -1 Then
                qg.GoToRow(rowindex)
            Else
                qg.CurrentCell = Nothing   ' this line added 3/11/11

                qg.GotoCell(rowindex, colindex, focuscell)
                'unselect all the cells 
                Do While qg.SelectedRows IsNot Nothing AndAlso qg.SelectedRows.Count > 0
                    ' Each pass unselects the first selected row, which removes it from
                    ' SelectedRows, so the loop ends once no rows remain selected.
                    qg.SelectedRows.Item(0).Selected = False
                Loop

                'series of setting of properties necessary to induce focus into the cell without clicking on the cell portion in the grid
                qg.CurrentCell = qg.Rows.Item(rowindex).Cells(colindex)
            End If
        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "Events"

#Region "Form Shown"
    Private Sub frmImportPV_Shown(sender As Object, e As EventArgs) Handles Me.Shown

    End Sub
#End Region


#End Region

    ''' <summary>
    ''' After the open batches are reloaded, the drop-down is rebuilt, which also puts back the
    ''' blank first entry that ValidateData relies on.
    ''' </summary>
    Private Sub qcbBatchRefresh_Click(sender As Object, e As EventArgs) Handles qcbBatchRefresh.Click
        Try
            DisplayStatus("")
            GetAllOpenBatches()
            PopulateBatchesDropDown()

            DisplayStatus("the Batch drop-down has been refreshed")

        Catch ex As Exception
        End Try


    End Sub



End Class
