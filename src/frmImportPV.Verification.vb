' Checks the PV records loaded into _pvdic before import, then has the server verify them and,
' when saving, apply them. VerifyData runs in this order: batch and year/district checks, GetData,
' per-record checks that add entries to colErrors, then ValidateData, then the server calls. Any
' entry in colErrors stops it early, and the grid marks the failing rows. The grid row index is
' taken from each record's LineNum, and _dicVenAdds, colErrors and the status strip are shared
' with the rest of the form. Smaller helpers resolve account classes, show the auto-numbering
' flag, format the batch number, lay out the header and count errors.
Imports System.Reflection
Imports TELTANORSystem.Databases
Imports TELTANORSystem.GUI
Imports TELTANORSystem.GUI.ControlExtenders
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORNetBase
Imports CybeLia.GlobalServerCalls.PVImportVerifyParms
Imports CybeLia.GlobalServerCalls

Partial Public Class frmImportPV
    Inherits Form

#Region " Member Variables "

#End Region

#Region " Functions and Subroutines "

#Region " Validation Functions and Subs "

    ''' <summary>
    ''' Returns True only when every client check and the server verification pass. The saving flag
    ''' decides whether the server update runs. Each failed step sets retval to False and uses Exit
    ''' Try, so the Finally block and DisplayValidationErrorCounts still run.
    ''' </summary>
    Private Function VerifyData(ByVal saving As Boolean) As Boolean

        Dim xBatch As Boolean

        Dim retval As Boolean = True

        Dim ErrorMsg As String = ""

        Try

            ' Seeds the error list with an entry whose line number and message are both empty. The
            ' grid loop and DisplayValidationErrorCounts skip such entries.
            AddValidationError("", "", "", True, False)

            '~~ check for batch selection
            If _currBatchEnvironment IsNot Nothing AndAlso _currBatchEnvironment.BatchType <> BatchTypeEnum.UnBatched Then
                SelectBatchFromText()
                ' An index of 0 or -1 counts as no batch, so the first list entry is never
                ' accepted as a selection.
                If qcbBatchNumber.SelectedIndex <= 0 Then
                    retval = False
                    ErrorMsg = "Please select a batch"
                    DisplayStatus(ErrorMsg)
                    MessageBox.Show(ErrorMsg, "Import", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, "OK", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0)
                    qcbBatchNumber.Focus()
                    Exit Try
                End If
            End If

            Dim newVenAdd As VenAdd


            Dim district As String = TELTANORClass.UserDiNo
            Dim year As String = TELTANORClass.UserYear
            ' Takes the first four characters of the combo text and trims them. For example, text
            ' starting "0012 " gives "0012".
            Dim batchNumber As String = Trim(Mid(qcbBatchNumber.Text, 1, 4))

            Dim i As Integer ' counter in file

            Dim pvrec As PVImport = Nothing
            Dim pvn As String = ""
            Dim ven As String = ""

            Dim vra(0) As PVImport

            ' A new empty dictionary is created before GetData fills it, so a count of 0
            ' afterwards means no records were loaded.
            _pvdic = New Dictionary(Of String, PVImport)

            If Not IsNumeric(year) Then
                retval = False
                ErrorMsg = "No Fiscal Year?"
                DisplayStatus(ErrorMsg)
                MessageBox.Show(ErrorMsg, "Import", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, "OK", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0)
                Exit Try
            End If

            If Not IsNumeric(district) Then
                retval = False
                ErrorMsg = "No District?"
                DisplayStatus(ErrorMsg)
                MessageBox.Show(ErrorMsg, "Import", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, "OK", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0)
                Exit Try
            End If

            ' xBatch is only set inside this branch, so an unbatched environment always verifies
            ' with xBatch False.
            If _currBatchEnvironment IsNot Nothing AndAlso _currBatchEnvironment.BatchType <> BatchTypeEnum.UnBatched Then
                If Not IsNumeric(batchNumber) Then
                    retval = False
                    ErrorMsg = "Please select a batch"
                    DisplayStatus(ErrorMsg)
                    MessageBox.Show(ErrorMsg, "Import", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, "OK", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0)
                    qcbBatchNumber.Focus()
                    Exit Try
                End If

                ' Enhancement 21063
                ' allow xBatch override if user has access

                xBatch = IsXBatch(qcbBatchNumber, ErrorMsg)


            End If


            ' An Exit Try inside this inner block skips both the server steps and the final
            ' FillGrid. Control then goes to the outer Finally.
            Try

                GetData()

                ' Having no records sets only the status text; no message box is shown.
                If _pvdic.Count = 0 Then
                    retval = False
                    ErrorMsg = "no records"
                    DisplayStatus(ErrorMsg)
                    Exit Try
                End If

                ' The array is sized to the record count and filled in dictionary order. For
                ' example, 3 records use indices 0 to 2.
                ReDim vra(_pvdic.Count - 1)
                i = 0

                Dim strKey As String = ""
                ' Caches the duplicate-number result per year-and-number key, so
                ' checkForDuplicateNum runs once per distinct number. A later record with the same
                ' key gets the cached message as a hard error only when that message is non-empty.
                Dim dupPVMsgsSL As New SortedList(Of String, String)

                ' i is incremented before the status text is built, so the progress reads 1 of n
                ' up to n of n.
                For Each pair As KeyValuePair(Of String, PVImport) In _pvdic
                    pvrec = pair.Value
                    vra(i) = pvrec
                    i = i + 1
                    '***do not resolve account

                    If _PrefPVImportVerbose Then
                        If AutonumberOn Then
                            DisplayStatus("Verifying PV number is blank or 0, Account format, Vendor/Address existence " & i.ToString & " of " & _pvdic.Count.ToString & " ...")
                        Else
                            DisplayStatus("Verifying PV doesn't exist, Account format, Vendor/Address existence " & i.ToString & " of " & _pvdic.Count.ToString & " ...")
                        End If
                    End If

                    ' Only numeric PV numbers are checked here. A numeric value too large for
                    ' Integer makes CInt throw, which the inner Catch reports in a message box.
                    pvn = pvrec.Pv_no
                    'PV Number needed, must not already exist
                    If IsNumeric(pvn) Then
                        'Auto-number if blank or 0
                        If AutonumberOn AndAlso CInt(pvn) <> 0 Then
                            pvn = "0"
                            pvrec.Pv_no = "0"
                            ' The final argument is False here, while the rejections below pass
                            ' True.
                            AddValidationError(pvrec.LineNum.ToString, "Auto-Numbering is being used; the imported PV Number will not be used ", "", False, False)
                        End If
                        ' A number of 0, including one just reset by auto-numbering, skips the
                        ' duplicate lookup. For example, year "2024" and number "105" give the key
                        ' "2024105".
                        If CInt(pvn) <> 0 Then
                            ErrorMsg = ""
                            strKey = year & pvn
                            If dupPVMsgsSL.ContainsKey(strKey) Then
                                If dupPVMsgsSL.Item(strKey) <> "" Then
                                    AddValidationError(pvrec.LineNum.ToString, dupPVMsgsSL.Item(strKey), "", False, True)
                                    Continue For
                                End If
                            Else
                                If checkForDuplicateNum(year, pvn, ErrorMsg, district, False) Then
                                    AddValidationError(pvrec.LineNum.ToString, "PV Number " & pvn & " already exists in Fiscal Year " & year, "", False, True)
                                    dupPVMsgsSL.Add(strKey, ErrorMsg)
                                    ' Continue For skips the account and vendor checks, so a
                                    ' duplicate number is the only error raised for that record.
                                    Continue For
                                Else
                                    dupPVMsgsSL.Add(strKey, ErrorMsg)
                                End If
                            End If
                        End If

                    End If

                    ' Only the presence of an account class is checked here. A blank class is a
                    ' hard error and skips the vendor checks.
                    If Trim(pvrec.Acctclass) = "" Then
                        AddValidationError(pvrec.LineNum.ToString, "Account Class is missing", "", False, True)
                    Else

                        ' In an xBatch batch, a blank due date or one that converts to a zero date
                        ' is rejected before any vendor lookup.
                        If xBatch AndAlso (Trim(pvrec.Pay_due_date) = "" OrElse isZeroDate(getDateFromCCYYMMDDString(pvrec.Pay_due_date))) Then

                            AddValidationError(pvrec.LineNum.ToString, "X-Batch requires a payment due date", "", False, True)

                        Else

                            ' The vendor lookup runs only when the vendor account number option is
                            ' off or the record's Ve_acct_no is blank. Otherwise vendor and
                            ' address are not checked here.
                            If Not _USERSEC_APPVIMP.useVendorAcctNo OrElse Trim(pvrec.Ve_acct_no) = "" Then
                                ven = pvrec.Vendor_number
                                Dim vendorSearch As New VendorInfo
                                ' Waits, while pumping UI messages, until the new VendorInfo
                                ' reports no search in progress. The flag is then cleared so the
                                ' wait after Search blocks until that search finishes; without the
                                ' reset, the second loop would exit at once.
                                Do Until vendorSearch._SearchIsDone
                                    Application.DoEvents()
                                Loop
                                vendorSearch._SearchIsDone = False
                                vendorSearch.Search(district & ven, "52", "01")
                                Do Until vendorSearch._SearchIsDone
                                    Application.DoEvents()
                                Loop

                                ' A vendor counts as not found when the returned VendorNumber
                                ' differs from the imported one.
                                If vendorSearch._SearchData.VendorNumber <> ven Then
                                    AddValidationError(pvrec.LineNum.ToString, "Vendor " & ven & " not found", "", False, True)
                                Else
                                    ' A deleted vendor is marked in _dicVenAdds under district
                                    ' plus vendor number, creating the entry when it is absent.
                                    ' Its address is not checked.
                                    If vendorSearch._SearchData.Deleted = "Y" Then 'vendor deleted
                                        AddValidationError(pvrec.LineNum.ToString, "Vendor " & ven & " is not active", "", False, True)
                                        If _dicVenAdds.ContainsKey(district & ven) Then
                                            _dicVenAdds(district & ven).VendorDeleted = True
                                        Else
                                            newVenAdd = New VenAdd
                                            newVenAdd.di = district
                                            newVenAdd.vennum = ven
                                            newVenAdd.VendorDeleted = True
                                            _dicVenAdds.Add(district & ven, newVenAdd)
                                        End If

                                    Else
                                        Dim found As Boolean = False
                                        ' Addresses are compared as strings. For example, an
                                        ' Address of 2 matches AddrNumber "2" but not "02".
                                        vendorSearch.SearchAddlAddresses(district & ven)
                                        Dim dataAddl As VendorInfo.AddlAddressRecord() = vendorSearch._AddlAddressData
                                        Dim addrIdx As Integer
                                        For addrIdx = 0 To dataAddl.Length - 1
                                            If dataAddl(addrIdx).AddrNumber = pvrec.Address.ToString Then
                                                found = True
                                                Exit For
                                            End If
                                        Next
                                        If Not found Then
                                            AddValidationError(pvrec.LineNum.ToString, "Vendor address " & pvrec.Address.ToString & " not found", "", False, True)
                                        End If

                                    End If
                                End If

                            End If
                        End If
                    End If
                Next

                ' Any entry in colErrors, warnings included, stops verification here, before
                ' ValidateData and the server.
                If Not colErrors Is Nothing AndAlso colErrors.Count > 0 Then
                    retval = False

                    ' FillGrid must run first so rows exist to color. Each row index is
                    ' CInt(LineNo), so LineNum must match the grid row. The empty Catch means a
                    ' failure part-way leaves later rows unmarked, but ShowErrors still runs.
                    Try
                        'fillgrid MUST occur before SHOW errors
                        FillGrid(vra)

                        For Each vr As ValidationError In colErrors

                            If vr.LineNo <> "" OrElse vr.Msg <> "" Then
                                If vr.IsHardError Then
                                    qgPV.ChangeARowsBackColor(CInt(vr.LineNo), Color.Red)
                                    Dim msg2Display As String = ""
                                    ' When a row already shows a message, the new one is appended
                                    ' on its own line, so several hard errors stack in one cell.
                                    If qgPV.Rows(CInt(vr.LineNo)).Cells("colError").Value IsNot Nothing AndAlso Trim(qgPV.Rows(CInt(vr.LineNo)).Cells("colError").Value.ToString) <> "" Then
                                        msg2Display = qgPV.Rows(CInt(vr.LineNo)).Cells("colError").Value.ToString
                                        msg2Display = msg2Display & vbCrLf & vr.Msg
                                        qgPV.Rows(CInt(vr.LineNo)).Cells("colError").Value = msg2Display
                                    Else
                                        qgPV.Rows(CInt(vr.LineNo)).Cells("colError").Value = vr.Msg
                                    End If
                                End If
                            End If
                        Next
                        ' Rows are resized so stacked multi-line messages are fully visible.
                        qgPV.AutoResizeRows(DataGridViewAutoSizeRowsMode.AllCellsExceptHeaders)

                    Catch ex As Exception

                    End Try


                    retval = False
                    Dim xBatchOverridden As Boolean = True
                    ' Exit Try then skips the server steps and the final FillGrid, so the grid
                    ' built above stays on screen.
                    ShowErrors(saving, xBatchOverridden)
                    Exit Try
                End If


                ' ValidateData runs only after the per-record checks have produced no entries.
                If Not ValidateData(saving) Then
                    retval = False
                    Exit Try
                End If


#Region " Begin Server-side Processing "

                Dim verifyIn As New PVImportVerifyParms

                With verifyIn
                    .BatchNo = batchNumber
                    .DiNo = district
                    .ImportMode = "V"
                    .RecordCount = _pvdic.Count.ToString
                    ' The sort menu's checked state is converted by BooleanToHPYesNo before it is
                    ' sent to the server.
                    .SortOption = BooleanToHPYesNo(tsmSortRecords.Checked, False)
                    .HeaderDesc = Trim(qtbHeaderDesc.Text)
                    .Year = year

                End With

                If _PrefPVImportVerbose Then
                    ' At this point i equals the record count, so the status reads "n of n".
                    DisplayStatus("Verifying via Server " & i.ToString & " of " & _pvdic.Count.ToString & " ...")
                End If

                Dim pvra() As PVImport = Nothing

                ' Sends all records in vra; the returned array carries each record's server error
                ' flags.
                pvra = GlobalServerCalls.GetPVImport(EntryPoint._MySocketProxy, verifyIn, vra)

                ' When not saving, the result is only displayed and retval stays True. When
                ' saving, an empty result or any non-blank flag among indices 0 to 19 blocks the
                ' update.
                If saving Then
                    If pvra Is Nothing OrElse pvra.Length = 0 Then
                        retval = False
                    Else
                        For Each pvrec In pvra
                            ' The inner Exit For leaves the flag scan; the check below then leaves
                            ' the record loop at the first flagged record.
                            For errIdx As Integer = 0 To 19
                                If Trim(pvrec.Pv_error_flag(errIdx)) <> "" Then
                                    retval = False


                                    Exit For
                                End If
                            Next
                            If Not retval Then
                                Exit For
                            End If
                        Next
                    End If
                End If

                If retval AndAlso saving Then
                    ' Passes no records, so it depends on the GetPVImport call above. It runs only
                    ' when that call returned records with no flags.
                    pvra = GlobalServerCalls.UpdatePVImport(EntryPoint._MySocketProxy)

                    If pvra Is Nothing OrElse pvra.Length = 0 Then
                        retval = False
                    Else

                        Dim lineNo As Integer = 0
                        ' The list is rebuilt on each save and keyed by Pv_no; the Contains check
                        ' keeps repeated numbers from raising on Add.
                        _PVNumbersToAddToPVSearchResultsSL = New SortedList

                        If _PrefPVImportVerbose Then
                            DisplayStatus("Verifying errors " & i.ToString & " of " & _pvdic.Count.ToString & " ...")
                        End If

                        For Each pvrec In pvra
                            If pvrec IsNot Nothing Then
                                'Enhancement 3284
                                pvrec.LineNum = lineNo
                                lineNo = lineNo + 1
                                For errIdx As Integer = 0 To 19
                                    If Trim(pvrec.Pv_error_flag(errIdx)) <> "" Then
                                        retval = False


                                        Exit For
                                    End If
                                Next
                                ' On the first flagged record retval becomes False and the loop
                                ' stops. Numbers collected before it stay in the list, and later
                                ' records keep their old LineNum.
                                If Not retval Then
                                    Exit For
                                End If
                                'need to create a list of pv numbers to send back to pv search
                                If Not _PVNumbersToAddToPVSearchResultsSL.Contains(pvrec.Pv_no) Then
                                    _PVNumbersToAddToPVSearchResultsSL.Add(pvrec.Pv_no, pvrec.Pv_no)
                                End If

                            End If
                        Next
                    End If
                End If

#End Region

                ' Shows the verify result when not saving, or the update result when saving.
                FillGrid(pvra)

            Catch ex As Exception
                retval = False
                MessageBox.Show(ex.Message, "Import", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, "OK", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0)


            End Try

        Catch ex As Exception
            retval = False
            MessageBox.Show(ex.Message, "Import", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, "OK", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0)

        Finally
            ' The status is cleared only while it still shows a progress message. A message such
            ' as "Please select a batch" therefore stays visible.
            Dim status As String = _SSManager.getStatusMessage
            If Not status Is Nothing AndAlso (status.StartsWith("Verifying") OrElse status.StartsWith("Validating") OrElse status.StartsWith("Loading")) Then
                DisplayStatus("")
            End If
        End Try

        ' Runs on every path. It replaces the status text with counts whenever colErrors has
        ' entries that are not blank.
        DisplayValidationErrorCounts()

        Return retval

    End Function

    ''' <summary>
    ''' Brings pvrec.Acctclass to the district's account class length. An over-long value goes
    ''' through the account control's ClipText. A shorter value is treated as a pseudocode and
    ''' resolved on the server. Returns False when the format is wrong, the pseudocode is not found
    ''' or resolving fails.
    ''' </summary>
    Private Function ResolveAccount(ByRef pvrec As PVImport, ByRef errmsgOUT As String) As Boolean
        Dim retval As Boolean = True

        Try
            Dim district As String = TELTANORClass.UserDiNo
            Dim year As String = GetFullYear(TELTANORClass.UserYear)
            Dim acctclassLen As Integer = _CurrDistrict.AcctclassLen
            Dim pseudoCodeLen As Integer = _CurrDistrict.PseudocodeLen
            Dim acct As String = ""
            Dim emsg As String = ""

            acct = Trim(pvrec.Acctclass)
            ' An account already at the district length is left unchanged and the function returns
            ' True.
            If acct.Length <> acctclassLen Then
                If acct.Length > acctclassLen Then
                    ' The over-long value goes through the account control. The result is kept
                    ' only when its trimmed length equals the district length. If ClipText is
                    ' still too long, no branch sets emsg, so the function returns True with
                    ' Acctclass unchanged.
                    qacAccount.Text = acct
                    acct = qacAccount.ClipText
                    If Trim(acct).Length = acctclassLen Then
                        pvrec.Acctclass = acct
                    End If
                    If acct.Length < acctclassLen Then
                        If pseudoCodeLen = 0 OrElse acct.Length <= pseudoCodeLen Then
                            ' A pseudocode longer than 12 characters is rejected as a format error
                            ' before any server call.
                            If acct.Length > 12 Then
                                emsg = "F"
                                errmsgOUT = "Account incorrect format"
                            End If
                            If emsg = "" Then
                                Dim oldacct As String = acct
                                acct = GlobalServerCalls.GetResolvedAcctClassFromPseudoCode(EntryPoint._MySocketProxy, district, year, oldacct)
                                If Trim(acct).Length = acctclassLen Then
                                    pvrec.Acctclass = acct
                                Else
                                    emsg = "S"
                                    errmsgOUT = "Account pseudocode not found"
                                End If
                            End If
                        Else
                            emsg = "F"
                            errmsgOUT = "Account incorrect format"
                        End If
                    End If

                Else 'too short account

                    ' A pseudoCodeLen of 0 puts no limit on the length. For example, with
                    ' pseudoCodeLen 6, "ABC" is resolved on the server and "ABCDEFG" is an
                    ' incorrect format.
                    If pseudoCodeLen = 0 OrElse acct.Length <= pseudoCodeLen Then
                        Dim oldacct As String = acct
                        acct = GlobalServerCalls.GetResolvedAcctClassFromPseudoCode(EntryPoint._MySocketProxy, district, year, oldacct)
                        If Trim(acct).Length = acctclassLen Then
                            pvrec.Acctclass = acct
                        Else
                            emsg = "S"
                            errmsgOUT = "Account pseudocode not found"
                        End If
                    Else
                        emsg = "F"
                        errmsgOUT = "Account incorrect format"
                    End If

                End If

            End If

            ' "S" and "F" only tell the failure kinds apart; both return False, and the text is in
            ' errmsgOUT.
            If emsg = "S" OrElse emsg = "F" Then
                retval = False
            End If

        Catch ex As Exception
            retval = False
            ' Any exception, including a failed server call, is reported with its message added to
            ' the error text.
            errmsgOUT = "Account could not be resolved: " & ex.Message

        End Try


        Return retval
    End Function

#End Region

#Region "Auto-numbering Functions and Subs"

    ''' <summary>
    ''' Shows "*AUTO*" in the upper status strip item while _AutonumberOn is set and hides it
    ''' otherwise. It does nothing when there is no manager or the item is missing.
    ''' </summary>
    Private Sub DisplayAutoNumbering()
        If _SSManager IsNot Nothing Then
            If _SSManager.UpperStatusStrip.Items.ContainsKey("tsiAutoNumbering") Then
                If _AutonumberOn Then
                    _SSManager.UpperStatusStrip.Items("tsiAutoNumbering").Text = "*AUTO*"
                    _SSManager.UpperStatusStrip.Items("tsiAutoNumbering").Visible = True
                Else
                    _SSManager.UpperStatusStrip.Items("tsiAutoNumbering").Text = ""
                    _SSManager.UpperStatusStrip.Items("tsiAutoNumbering").Visible = False
                End If
            End If
        End If
    End Sub


#End Region

#End Region

#Region "Private Helper Methods"

    ''' <summary>
    ''' Returns the selected batch's number padded with "0" to four characters, or "". The empty
    ''' result covers an unbatched environment, no selection (index 0 counts as none), a tag that is
    ''' not BatchMetaData, a non-integer number, or any exception, such as a missing batch
    ''' environment.
    ''' </summary>
    Private Function GetCurrentBatchNumber() As String
        Dim exBatchNumber As String = ""
        Try

            If Not _currBatchEnvironment.BatchType = BatchTypeEnum.UnBatched AndAlso qcbBatchNumber.SelectedIndex > 0 AndAlso qcbBatchNumber.SelectedItem IsNot Nothing Then

                Dim theItem As TELTANORSystem.GUI.Controls.SharedClasses.TELTANORListItem
                theItem = TryCast(qcbBatchNumber.SelectedItem, TELTANORSystem.GUI.Controls.SharedClasses.TELTANORListItem)
                If theItem IsNot Nothing Then
                    Dim batchMetaData As GlobalServerCalls.BatchMetaData
                    batchMetaData = TryCast(theItem.ListItemTag, GlobalServerCalls.BatchMetaData)
                    If batchMetaData Is Nothing Then
                        Return exBatchNumber
                    End If
                    Dim batchNumber As Integer

                    If Integer.TryParse(batchMetaData.BatchNumber, batchNumber) Then
                        exBatchNumber = TELTANORSystem.TELTANORNetBase.CoreRoutines.GetFixedLengthString(batchNumber, 4, "0"c, False)
                    End If
                End If


                Return exBatchNumber
            End If

        Catch ex As Exception

        End Try

        Return exBatchNumber
    End Function

#Region " Control Handlers "

    Private Sub qgPV_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles qgPV.Enter
        ' Hands grid focus changes to the shared TELTANOR grid handlers.
        TELTANORGridEnter(sender, e)
    End Sub

    Private Sub qgPV_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles qgPV.Leave
        TELTANORGridLeave(sender, e)
    End Sub

    ''' <summary>
    ''' A non-blank header description, once validated, is passed to ChangeReuseValues as the
    ''' invoice description; a blank one is ignored.
    ''' </summary>
    Private Sub qtbHeaderDesc_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles qtbHeaderDesc.Validated

        If Trim(qtbHeaderDesc.Text) <> "" Then
            ChangeReuseValues(ReuseChoices.InvoiceDescription, Nothing, Nothing, qtbHeaderDesc)
        End If

    End Sub

#End Region

#Region " Helper Methods "

    ''' <summary>
    ''' Places the batch info label, header label and header text box edge to edge, left to right,
    ''' starting at the right edge of the batch combo.
    ''' </summary>
    Private Sub SetLefts()
        Try
            Dim nextleft As Integer

            '***batch
            nextleft = qcbBatchNumber.Left + qcbBatchNumber.Width
            UcBatchInfoLabel1.Left = nextleft

            nextleft = nextleft + UcBatchInfoLabel1.Width
            qlHeaderDesc.Left = nextleft

            nextleft = nextleft + qlHeaderDesc.Width
            qtbHeaderDesc.Left = nextleft

            nextleft = nextleft + qtbHeaderDesc.Width

        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Counts the entries that are not blank: hard errors as errors, everything else as warnings.
    ''' It writes the status only when at least one is found.
    ''' </summary>
    Private Sub DisplayValidationErrorCounts()

        Dim warningCount As Integer
        Dim errorCount As Integer

        Try
            If colErrors Is Nothing OrElse colErrors.Count = 0 Then
                Exit Try
            End If

            For Each vr As ValidationError In colErrors

                If vr.LineNo <> "" OrElse vr.Msg <> "" Then
                    If vr.IsHardError Then
                        errorCount = errorCount + 1
                    Else
                        warningCount = warningCount + 1
                    End If
                End If
            Next

            If errorCount > 0 OrElse warningCount > 0 Then
                DisplayStatus("Errors: " & errorCount.ToString & "  Warnings: " & warningCount.ToString)
            End If

        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' On hover, copies the column's tooltip onto the cell; header cells (row index -1) are
    ''' skipped.
    ''' </summary>
    Private Sub qgPV_CellMouseEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles qgPV.CellMouseEnter
        Dim col As Integer
        Dim row As Integer

        If e.RowIndex <> -1 Then
            Try
                col = e.ColumnIndex
                row = e.RowIndex
                qgPV.Rows(e.RowIndex).Cells(col).ToolTipText = qgPV.Columns(col).ToolTipText
            Catch ex As Exception

            End Try
        End If
    End Sub

    ''' <summary>
    ''' One vendor entry in _dicVenAdds, keyed by district plus vendor number, holding a deleted
    ''' flag and a list of addresses.
    ''' </summary>
    Private Class VenAdd
        Public di As String
        Public vennum As String
        Public VendorDeleted As Boolean
        Public Addresses(0) As String

        Public Sub New()
            ' The array starts with one empty entry, so HasAddress("") is True on a new object and
            ' AddAddress("") never adds anything.
            Addresses(0) = ""
        End Sub

        Public Function HasAddress(ByVal value As String) As Boolean
            Dim retval As Boolean
            Dim i As Integer

            For i = 0 To Addresses.Length - 1
                If Addresses(i) = value Then
                    retval = True
                    Exit For
                End If
            Next

            Return retval

        End Function

        ''' <summary>
        ''' Grows the array by one and stores the value at the end; values already present are
        ''' ignored. For example, after AddAddress("1"), Addresses holds "" and "1".
        ''' </summary>
        Public Sub AddAddress(ByVal value As String)
            If Not HasAddress(value) Then
                ReDim Preserve Addresses(Addresses.Length)
                Addresses(Addresses.Length - 1) = value
            End If
        End Sub
    End Class

#End Region

#End Region

End Class
