' Handles the PV import command: it reads user-supplied rows through the qgPV grid's import
' support, turns each non-blank row into a PVImport, and echoes the values into the grid. Those
' objects are kept in _pvdic, keyed by source row index, and are then checked locally: lines per
' PV number, duplicate PV numbers per fiscal year, the account class, X-batch due dates, and
' vendor status and addresses, with vendors cached in _dicVenAdds. If colErrors then holds any
' entry, the grid is marked up, ShowErrors is called and the run stops. Otherwise ValidateData
' gates a verify-mode call to GetPVImport, whose returned array refills the grid. The Finally
' block restores cursors and clears leftover progress text from the status bar.
#Region "Imports"
Imports TELTANOR.Data
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORNetBase
Imports CybeLia.GlobalServerCalls
#End Region

Partial Public Class frmImportPV
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' One handler serves both the toolbar button and the menu item. It has many early Return
    ''' points; each still passes through the Finally block, which resets cursors and status text.
    ''' </summary>
    Private Sub tsmImport_Click(sender As Object, e As EventArgs) Handles tsbImport.Click, tsmImport.Click

        ' Only the first nine import columns are used to decide whether a row is blank. A row that
        ' is kept has all of its import columns read, including any past the ninth.
        Const COL_COUNT As Integer = 9

        ' True only when a batch environment exists and its type is not OffLineBatch. It decides
        ' whether a batch number is required and whether the X-batch check runs.
        Dim hasBatchControls As Boolean = False
        ' Set to True for each row checked for blankness and passed to ShowErrors when errors are
        ' shown.
        Dim validLine As Boolean
        ' Read only in the Finally block, where a False value lets progress messages be cleared
        ' from the status bar.
        Dim keepStatus As Boolean

        ' Working variable used to build new entries for the _dicVenAdds vendor cache.
        Dim vd As VenAdd

        Dim msg As String = ""

        Try

            ' With no batch environment at all, the run behaves like an offline batch: no batch
            ' number is needed and there is no X-batch due-date rule.
            If _currBatchEnvironment Is Nothing Then
                hasBatchControls = False
            Else
                hasBatchControls = _currBatchEnvironment.BatchType <> BatchTypeEnum.OffLineBatch
            End If

            Dim batchnumS As String

            ' Errors in this preparation step are swallowed, so a failure here never stops the
            ' import itself.
            Try

                ' The vendor cache is emptied on each run, so vendor status and addresses are
                ' looked up fresh once per run and then reused for later rows.
                _dicVenAdds.Clear()

                Me.Cursor = Cursors.WaitCursor
                DisplayStatus("Processing import ...")
                'Check and save the ReuseHeaderDescription change 
                If _PrefReuseInvoiceDescription AndAlso Trim(qtbHeaderDesc.Text) <> "" Then
                    ' Saves the header description for reuse only when that preference is on and
                    ' the text box is not blank.
                    ChangeReuseValues(ReuseChoices.InvoiceDescription, Nothing, Nothing, qtbHeaderDesc)
                End If
            Catch ex As Exception

            End Try

            AddValidationError("", "", "", True, False) 'clear the set of errors

            ' The grid starts empty; rows are added again later, one per source row index.
            qgPV.Rows.Clear()

            batchnumS = ""
            If hasBatchControls = True Then
                ' Called before GetCurrentBatchNumber. An empty batch number stops the import
                ' before any file is read.
                SelectBatchFromText()

                batchnumS = GetCurrentBatchNumber()
                If batchnumS = "" Then
                    msg = "Please select a batch"
                    DisplayStatus(msg)
                    MessageBox.Show(msg, "Import", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, "OK", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0)
                    Try
                        ' Focus is wrapped in its own Try so a focus failure cannot hide the
                        ' message already shown.
                        qcbBatchNumber.Focus()
                    Catch ex As Exception

                    End Try
                    Return
                End If
            End If

            Dim district As String
            Dim FiscalYear As String

            Dim pv As PVImport
            Dim pvNumS As String
            Dim vendS As String
            Dim pvAry As PVImport() 'for display with FillGrid

            ' Counts source rows per PV number string for the line-limit check that runs later.
            Dim dicPVLNum As Dictionary(Of String, Integer) 'key - pvNumS, value - number of lines

            Dim valResult As PVImportVerifyParms
            Dim retAry As PVImport()

            district = TELTANORClass.UserDiNo
            FiscalYear = TELTANORClass.UserYear

            pv = Nothing
            pvNumS = ""
            vendS = ""
            ' Placeholder only; it is ReDim'd to the number of kept rows before any checking.
            pvAry = New PVImport(0) {}
            dicPVLNum = New Dictionary(Of String, Integer)
            ' A new dictionary each run, keyed by the zero-based source row index as a string.
            _pvdic = New Dictionary(Of String, PVImport) 'set it to empty

            ' Both fiscal year and district must be numeric. They are later joined into the
            ' duplicate-check key and the vendor search key.
            If Not IsNumeric(FiscalYear) Then
                msg = "No Fiscal Year?"
                DisplayStatus(msg)
                MessageBox.Show(msg, "Import", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, "OK", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0)
                Return
            End If

            If Not IsNumeric(district) Then
                msg = "No District?"
                DisplayStatus(msg)
                MessageBox.Show(msg, "Import", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, "OK", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0)
                Return
            End If

            With qgPV

#Region "Read from grid"
                Try

                    DisplayStatus("Importing ...")
                    ' ImportUserData returning False is treated as the user cancelling, and the
                    ' run ends here.
                    If Not .ImportUserData Then
                        DisplayStatus("Import cancelled")
                        Return
                    End If
                    Me.Cursor = Cursors.WaitCursor
                    DisplayStatus("Checking records ...")

                    ' Remembers where the file came from, for use elsewhere in the form.
                    _PVImportFolder = .ImportFileLocation

                    If .ImportRows = 0 Then
                        DisplayStatus("no records imported")
                        Return
                    End If

                    Dim colNameS As String
                    Dim cellDataS As String

                    ' DoEvents on every row lets the progress text repaint during long imports.
                    For myRow As Integer = 0 To .ImportRows - 1
                        DisplayStatus("Importing " & (myRow + 1).ToString & " of " & .ImportRows.ToString & " ...")
                        Application.DoEvents()

                        pvNumS = ""
                        vendS = ""
                        pv = New PVImport

                        ' LineNum stays the zero-based source row. It is reused as the error line
                        ' number and as the grid row index when errors are painted, while colLine
                        ' shows it plus one (row 0 shows "1").
                        pv.LineNum = myRow
                        ' A row is skipped when colPV and colAmt are empty or "0" and every other
                        ' column among the first COL_COUNT is empty. Skipped rows get no _pvdic
                        ' entry; a later row adds blank grid rows so its grid row stays myRow.
                        Dim canCheckforEmptyLine As Boolean = True
                        validLine = True
                        For myCol As Integer = 0 To .ImportColumns - 1
                            If myCol >= COL_COUNT Then Exit For
                            colNameS = .ImportColumnDataName(myCol)
                            cellDataS = Trim(.ImportGetCellData(myRow, colNameS))
                            ' For the PV and amount columns, "0" counts as empty just like a blank
                            ' cell. Any other column ends the blank test as soon as it holds any
                            ' text.
                            If colNameS = "colPV" Or colNameS = "colAmt" Then
                                If cellDataS <> "" AndAlso cellDataS <> "0" Then
                                    canCheckforEmptyLine = False
                                    Exit For
                                End If
                            ElseIf cellDataS <> "" Then
                                canCheckforEmptyLine = False
                                Exit For
                            End If
                        Next

                        If Not canCheckforEmptyLine Then
                            ' Pads the grid so row index myRow exists. For example, if source rows
                            ' 0 and 1 are blank and row 2 has data, three grid rows are created
                            ' and only row 2 is filled.
                            Do While .Rows.Count <= myRow
                                .AddRow()
                            Loop
                            .Rows(myRow).Cells("colLine").Value = (myRow + 1).ToString

                            For myCol As Integer = 0 To .ImportColumns - 1
                                colNameS = .ImportColumnDataName(myCol)
                                cellDataS = Trim(.ImportGetCellData(myRow, colNameS))
                                ' Traces every cell read to the console for diagnostics.
                                Console.WriteLine("(row " & myRow.ToString & ", col " & myCol.ToString & ") " & colNameS & "=[" & cellDataS & "]")
                                Select Case colNameS
                                    Case "colPV"

                                        If IsNumeric(cellDataS) Then
                                            ' A numeric PV number is padded to six characters with
                                            ' '0'. A non-numeric value leaves Pv_no at whatever
                                            ' the new PVImport holds, and that is what the grid
                                            ' shows.
                                            pvNumS = CoreRoutines.GetFixedLengthString(cellDataS, 6, "0"c, False)
                                            pv.Pv_no = pvNumS
                                        End If
                                        .Rows(myRow).Cells("colPV").Value = pv.Pv_no

                                    Case "colAcctNumber"

                                        pv.Acctclass = cellDataS
                                        .Rows(myRow).Cells("colAcctNumber").Value = pv.Acctclass.TrimEnd

                                    Case "colVendor"

                                        ' A non-numeric vendor number is ignored, so the vendor
                                        ' lookup later runs with the object's existing value.
                                        If IsNumeric(cellDataS) Then
                                            pv.Vendor_number = cellDataS
                                        End If
                                        .Rows(myRow).Cells("colVendor").Value = pv.Vendor_number

                                    Case "colVenAddr"

                                        ' A missing or non-numeric vendor address becomes "00"
                                        ' before it is stored through pv(False).
                                        If Not IsNumeric(cellDataS) Then
                                            cellDataS = "00"
                                        End If
                                        pv(False) = cellDataS
                                        .Rows(myRow).Cells("colVenAddr").Value = pv(False)

                                    Case "colDescription"

                                        pv.Description = cellDataS
                                        .Rows(myRow).Cells("colDescription").Value = pv.Description

                                    Case "colDescription2"

                                        pv.Description2 = cellDataS
                                        .Rows(myRow).Cells("colDescription2").Value = pv.Description2

                                    Case "col1099"

                                        ' Upper-casing lets the later 1099 check compare against
                                        ' "N" whatever case was typed. The use-tax flag is treated
                                        ' the same way.
                                        pv.Ten99_flag = cellDataS.ToUpper
                                        .Rows(myRow).Cells("col1099").Value = pv.Ten99_flag

                                    Case "colUT"

                                        pv.Use_tax_flag = cellDataS.ToUpper
                                        .Rows(myRow).Cells("colUT").Value = pv.Use_tax_flag

                                    Case "colInvDate"

                                        ' The raw text is kept on the PV. The grid shows it
                                        ' formatted when it parses as a date, treats a numeric
                                        ' value as CCYYMMDD, and leaves the cell unset for
                                        ' anything else.
                                        pv.Date_Posted = cellDataS
                                        If Trim(pv.Date_Posted) = "" Then
                                            .Rows(myRow).Cells("colInvDate").Value = ""
                                        ElseIf IsDate(pv.Date_Posted) Then
                                            .Rows(myRow).Cells("colInvDate").Value = FormatTELTANORDateString(CDate(pv.Date_Posted))
                                        ElseIf IsNumeric(pv.Date_Posted) Then
                                            .Rows(myRow).Cells("colInvDate").Value = FormatTELTANORDateString(getDateFromCCYYMMDDString(pv.Date_Posted))
                                        End If

                                    Case "colAmt"

                                        ' The amount is kept exactly as read. Nothing here checks
                                        ' that it is numeric.
                                        pv.Amount = cellDataS
                                        .Rows(myRow).Cells("colAmt").Value = cellDataS

                                    Case "colVenAcct"

                                        pv.Ve_acct_no = cellDataS
                                        .Rows(myRow).Cells("colVenAcct").Value = pv.Ve_acct_no

                                    Case "colSeparateCheck"

                                        pv.Separate_check = cellDataS
                                        .Rows(myRow).Cells("colSeparateCheck").Value = pv.Separate_check

                                    Case "colPaymentDueDate"

                                        ' The payment due date follows the same display rules as
                                        ' the invoice date. The raw value is what the X-batch
                                        ' check tests later.
                                        pv.Pay_due_date = cellDataS
                                        If Trim(pv.Pay_due_date) = "" Then
                                            .Rows(myRow).Cells("colPaymentDueDate").Value = ""
                                        ElseIf IsDate(pv.Pay_due_date) Then
                                            .Rows(myRow).Cells("colPaymentDueDate").Value = FormatTELTANORDateString(CDate(pv.Pay_due_date))
                                        ElseIf IsNumeric(pv.Pay_due_date) Then
                                            .Rows(myRow).Cells("colPaymentDueDate").Value = FormatTELTANORDateString(getDateFromCCYYMMDDString(pv.Pay_due_date))
                                        End If

                                    Case "colDiscountFlag"

                                        pv.Discount_Flag = cellDataS
                                        .Rows(myRow).Cells("colDiscountFlag").Value = pv.Discount_Flag

                                End Select
                            Next

                            '10-15-13 save these items into a Dictionary; the batch and district are the same for these items
                            _pvdic.Add(myRow.ToString, pv)

                            ' Rows with no usable PV number are counted under whatever Pv_no they
                            ' kept.
                            If dicPVLNum.ContainsKey(pv.Pv_no) Then 'count the number of lines for each pvnum
                                dicPVLNum(pv.Pv_no) += 1
                            Else
                                dicPVLNum.Add(pv.Pv_no, 1)
                            End If
                        End If
                    Next

                Catch ex As Exception
                    msg = "Import failed: " & ex.Message
                    DisplayStatus(msg)
                    MessageBox.Show(msg, "Import", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, "OK", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0)
                    Return
                End Try
#End Region

                Dim ck_1099 As Boolean = False
                ' IsXBatch decides whether every row needs a payment due date. It may also write
                ' text into msg.
                If hasBatchControls AndAlso _currBatchEnvironment.BatchType <> BatchTypeEnum.OffLineBatch Then
                    ck_1099 = IsXBatch(qcbBatchNumber, msg)
                End If

                Try

                    ' Skipped under auto-numbering, because every imported PV number is replaced
                    ' with "0" then.
                    If AutonumberOn = False Then
                        '***** Line Count Check *****
                        With dicPVLNum
                            Dim lineS As String
                            Dim chgnumS As Integer
                            Dim linePv As PVImport
                            For Each key As KeyValuePair(Of String, Integer) In dicPVLNum
                                ' Only rows past the limit are flagged. For example, with a limit
                                ' of 3 and a PV number on 5 rows, the 4th and 5th rows met in
                                ' _pvdic order each get "PV #n has 5 lines". PV number 0 is
                                ' exempt. Any exception here is swallowed, so the remaining checks
                                ' still run.
                                If key.Value > _PV_LINES_LIMIT Then

                                    lineS = ""
                                    chgnumS = 0
                                    linePv = Nothing

                                    For Each kvp As KeyValuePair(Of String, PVImport) In _pvdic
                                        linePv = kvp.Value
                                        If linePv.Pv_no = key.Key AndAlso CInt(linePv.Pv_no) <> 0 Then
                                            chgnumS += 1
                                            If chgnumS > _PV_LINES_LIMIT Then
                                                lineS = linePv.LineNum
                                                AddValidationError(lineS,
                                                                   "PV #" & key.Key & " has " & key.Value.ToString & " lines", "", False, True)

                                            End If
                                        End If
                                    Next
                                End If

                            Next

                        End With
                    End If

                Catch ex As Exception

                End Try

                ' ct fills pvAry in _pvdic order, so pvAry lines up with the dictionary's
                ' enumeration.
                Dim ct As Integer = 0
                Try
                    ' If every source row was blank, the count is 0 and this yields an empty
                    ' array.
                    ReDim pvAry(_pvdic.Count - 1)
                    Dim PVSTR As String = ""
                    ' Keyed by fiscal year and PV number joined with no separator. Each number is
                    ' checked against existing PVs once per run; later rows with the same key
                    ' repeat only the stored message, and only when it is non-empty.
                    Dim PVNUMDIC As New SortedList(Of String, String) 'PVNum/Fiscal yr, error (error)
                    For Each kvp As KeyValuePair(Of String, PVImport) In _pvdic

                        pv = kvp.Value
                        pvAry(ct) = pv 'save the pv for later
                        ct = ct + 1
                        DisplayStatus("Checking records: " & ct.ToString & " of " & _pvdic.Count.ToString & " ...")


                        pvNumS = pv.Pv_no
                        If IsNumeric(pvNumS) Then

                            ' Under auto-numbering, any non-zero imported PV number is cleared to
                            ' "0". The notice is recorded with a final False argument, as the 1099
                            ' notice is, while the other checks pass True.
                            If AutonumberOn Then
                                If CType(pvNumS, Integer) <> 0 Then
                                    pv.Pv_no = "0"
                                    pvNumS = "0"
                                    AddValidationError(pv.LineNum.ToString, "Auto-Numbering is being used; the imported PV Number will not be used ", "", False, False)
                                End If
                            End If

                            ' PV number 0, whether imported or forced by auto-numbering, skips the
                            ' duplicate check entirely.
                            If CType(pvNumS, Integer) <> 0 Then
                                PVSTR = FiscalYear & pvNumS
                                If PVNUMDIC.ContainsKey(PVSTR) Then
                                    If PVNUMDIC(PVSTR) <> "" Then
                                        AddValidationError(pv.LineNum.ToString, PVNUMDIC(PVSTR), "", False, True)
                                    End If

                                Else
                                    msg = ""
                                    ' On the first sighting of a duplicate, the fixed "already
                                    ' exists" text is recorded. Later rows with the same number
                                    ' get whatever message checkForDuplicateNum put in msg.
                                    If checkForDuplicateNum(FiscalYear, pvNumS, msg, district, False) Then
                                        AddValidationError(pv.LineNum.ToString, "PV Number " & pvNumS & " already exists in Fiscal Year " & FiscalYear, "", False, True)
                                        PVNUMDIC.Add(PVSTR, msg)
                                    Else
                                        PVNUMDIC.Add(PVSTR, msg)
                                    End If
                                End If
                            End If

                            ' A blank posting date defaults to the software date in CCYYMMDD form.
                            ' This happens after the grid cell was already set to blank.
                            If Trim(pv.Date_Posted) = "" Then
                                pv.Date_Posted = getCCYYMMDDStringFromDate(_MySoftwareDate)
                            End If

                            If Trim(pv.Acctclass) = "" Then
                                AddValidationError(pv.LineNum.ToString, "Account Class is missing", "", False, True)
                            Else

                                Dim acctMsg As String = ""
                                ' ResolveAccount receives the whole PV and reports failure text
                                ' through acctMsg.
                                If Not ResolveAccount(pv, acctMsg) Then
                                    AddValidationError(pv.LineNum.ToString, acctMsg, "", False, True)
                                End If
                            End If

                            If ck_1099 = True Then
                                ' For an X-batch, a due date that is blank or resolves to a zero
                                ' date is a hard error.
                                If Trim(pv.Pay_due_date) = "" OrElse isZeroDate(getDateFromCCYYMMDDString(pv.Pay_due_date)) Then
                                    AddValidationError(pv.LineNum.ToString, "X-Batch requires a payment due date", "", False, True)
                                End If
                            End If

                            'check vendor num and address
                            '3-26-13

                            If _USERSEC_APPVIMP.useVendorAcctNo AndAlso Trim(pv.Ve_acct_no) <> "" Then
                                'when using Vendor acct number, do not check for vendor number and address
                            Else
                                ' The cache key is district followed by vendor number. For
                                ' example, district "12" and vendor "345" give "12345".
                                vendS = pv.Vendor_number

                                Dim vendorSearch As New VendorInfo

                                ' A cached vendor skips the remote search entirely. So the 1099
                                ' notice below can only come from the row that first looks up a
                                ' vendor in this run.
                                If _dicVenAdds.ContainsKey(district & vendS) Then
                                    If _dicVenAdds(district & vendS).VendorDeleted = True Then
                                        AddValidationError(pv.LineNum.ToString, "Vendor " & vendS & " is not active", "", False, True)
                                        Continue For
                                    End If
                                Else

                                    ' Waits for any search already running before starting one.
                                    ' The done flag is then reset, the search is issued, and the
                                    ' loop spins on DoEvents until the result arrives.
                                    While Not vendorSearch._SearchIsDone
                                        System.Windows.Forms.Application.DoEvents()
                                    End While

                                    vendorSearch._SearchIsDone = False
                                    vendorSearch.Search(district & vendS, "52", "01")
                                    While Not vendorSearch._SearchIsDone
                                        System.Windows.Forms.Application.DoEvents()
                                    End While

                                    ' A returned vendor number that differs from the one requested
                                    ' means not found. Continue For skips the address check, but
                                    ' the PV is already in pvAry.
                                    If vendorSearch._SearchData.VendorNumber <> vendS Then
                                        AddValidationError(pv.LineNum.ToString, "Vendor " & vendS & " not found", "", False, True)
                                        Continue For
                                    Else
                                        ' An inactive vendor is cached with VendorDeleted set, so
                                        ' later rows for it are rejected at the cache check
                                        ' without another search.
                                        If vendorSearch._SearchData.Deleted = "Y" Then
                                            AddValidationError(pv.LineNum.ToString, "Vendor " & vendS & " is not active", "", False, True)
                                            If _dicVenAdds.ContainsKey(district & vendS) Then
                                                _dicVenAdds(district & vendS).VendorDeleted = True
                                            Else
                                                vd = New VenAdd
                                                vd.di = district
                                                vd.vennum = vendS
                                                vd.VendorDeleted = True
                                                _dicVenAdds.Add(district & vendS, vd)
                                            End If

                                            Continue For
                                        End If

                                        ' This only warns: the vendor is not marked for 1099 while
                                        ' the row carries a 1099 flag other than blank or "N".
                                        If vendorSearch._SearchData.Flag1099 <> "Y" AndAlso Trim(pv.Ten99_flag) <> "" AndAlso pv.Ten99_flag <> "N" Then
                                            AddValidationError(pv.LineNum.ToString, "Vendor " & vendS & " is NOT set up for 1099s", "", False, False)
                                        End If

                                    End If
                                End If

                                ' A cached vendor answers from its stored addresses. Otherwise all
                                ' additional addresses are fetched once, the vendor gets a cache
                                ' entry, and each address is recorded as the match is looked for.
                                Dim foundAddr As Boolean = False

                                If _dicVenAdds.ContainsKey(district & vendS) Then
                                    If (_dicVenAdds(district & vendS).HasAddress(pv(False))) Then
                                        foundAddr = True
                                    Else
                                        foundAddr = False
                                    End If
                                Else
                                    vendorSearch.SearchAddlAddresses(district & vendS)
                                    If _dicVenAdds.ContainsKey(district & vendS) Then
                                        vd = _dicVenAdds(district & vendS)
                                    Else
                                        vd = New VenAdd
                                        vd.di = district
                                        vd.vennum = vendS
                                        ' This entry has VendorDeleted unset, so later rows for
                                        ' this vendor take the cache path at the vendor check and
                                        ' at the address check.
                                        _dicVenAdds.Add(district & vendS, vd)
                                    End If

                                    For Each addrInfo In vendorSearch._AddlAddressData
                                        _dicVenAdds(district & vendS).AddAddress(addrInfo.AddrNumber)
                                        If addrInfo.AddrNumber = pv(False) Then
                                            foundAddr = True
                                        End If
                                    Next

                                End If

                                If foundAddr = False Then
                                    ' A missing address is a hard error, and the vendor's
                                    ' addresses stay cached for later rows.
                                    AddValidationError(pv.LineNum.ToString, "Vendor address " & pv(False) & " not found", "", False, True)
                                End If

                            End If
                        End If
                    Next
                Catch ex As Exception
                    ' This status text begins with "Checking", so the Finally block clears it once
                    ' the message box is closed.
                    msg = "Checking records failed: " & ex.Message
                    DisplayStatus(msg)
                    MessageBox.Show(msg, "Import", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, "OK", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0)
                    Return
                End Try

            End With

            DisplayStatus("")

            ' Any entry in colErrors, hard or not, routes here and ends the run before server
            ' validation.
            If Not (colErrors Is Nothing) AndAlso colErrors.Count > 0 Then
                'show the data entered with error messages

                Try

                    Try
                        ' The grid is rebuilt from the local array before the error markup is
                        ' applied to it.
                        FillGrid(pvAry) 'presumes no error messages
                    Catch ex As Exception

                    End Try

                    For Each valErr As ValidationError In colErrors
                        ' Entries with no line number and no message carry nothing to show and are
                        ' skipped.
                        If valErr.LineNo = "" AndAlso valErr.Msg = "" Then
                            Continue For
                        Else

                            If valErr.IsHardError Then
                                If IsNumeric(valErr.LineNo) Then
                                    ' Only hard errors colour a row. Because LineNo is the
                                    ' zero-based source row and the grid was padded to match, the
                                    ' index lands on the right row.
                                    qgPV.ChangeARowsBackColor(CInt(valErr.LineNo), Color.Red)
                                End If
                                Dim errMsg As String = ""
                                If IsNumeric(valErr.LineNo) Then
                                    If qgPV.Rows(CInt(valErr.LineNo)).Cells("colError").Value IsNot Nothing AndAlso Trim(qgPV.Rows(CInt(valErr.LineNo)).Cells("colError").Value.ToString) <> "" Then
                                        'add to the existing message
                                        errMsg = qgPV.Rows(CInt(valErr.LineNo)).Cells("colError").Value.ToString
                                        ' Several errors on one row are joined with CRLF in the
                                        ' error cell, and AutoResizeRows then makes them all
                                        ' visible.
                                        errMsg = errMsg & vbCrLf & valErr.Msg
                                        qgPV.Rows(CInt(valErr.LineNo)).Cells("colError").Value = errMsg
                                    Else
                                        qgPV.Rows(CInt(valErr.LineNo)).Cells("colError").Value = valErr.Msg
                                    End If

                                End If
                            End If

                        End If
                    Next
                    qgPV.AutoResizeRows(DataGridViewAutoSizeRowsMode.AllCellsExceptHeaders)
                Catch ex As Exception

                End Try

                ' Hands control to ShowErrors and ends the run.
                ShowErrors(False, validLine)
                Return

            End If

            ' A second gate. When it fails, the run stops before anything is sent to the server.
            If ValidateData(False) = False Then
                Return
            End If

            DisplayStatus("Validating records ...")

            ' The verify request carries batch, district, fiscal year and header description. It
            ' sends mode "V", the record count as a string and the sort menu's checked state
            ' converted by BooleanToHPYesNo.
            valResult = New PVImportVerifyParms
            valResult.BatchNo = batchnumS
            valResult.DiNo = district
            valResult.ImportMode = "V"
            valResult.RecordCount = _pvdic.Count.ToString
            valResult.SortOption = BooleanToHPYesNo(tsmSortRecords.Checked, False)
            valResult.HeaderDesc = Trim(qtbHeaderDesc.Text)
            valResult.Year = FiscalYear

            ' The local array is sent through the socket proxy, and whatever comes back, even
            ' Nothing, is passed to FillGrid.
            retAry = GetPVImport(_MySocketProxy, valResult, pvAry)
            FillGrid(retAry)

            ' An empty result shows the server's verify error text when there is one, else "no
            ' records".
            If retAry Is Nothing OrElse retAry.Length = 0 OrElse retAry(0) Is Nothing Then
                If _GetPVImportVerifyResultErrorMsg <> "" Then
                    DisplayStatus(_GetPVImportVerifyResultErrorMsg.Trim)
                Else
                    DisplayStatus("no records")
                End If
            Else
                If retAry.Length = 1 Then
                    DisplayStatus("1 record")
                Else
                    DisplayStatus(retAry.Length.ToString & " records")
                End If
            End If
        Catch ex As Exception

        Finally

            Me.Cursor = Cursors.Default

            qgPV.Cursor = Cursors.Default

            ' Only progress texts starting with Processing, Importing, Verifying, Validating or
            ' Checking are cleared. Results such as "1 record", "Import cancelled" or "Import
            ' failed: ..." stay visible.
            Dim ssmsg As String = _SSManager.getStatusMessage
            If Not (ssmsg Is Nothing) AndAlso ssmsg <> "" AndAlso Not keepStatus Then
                If ssmsg.StartsWith("Processing") OrElse ssmsg.StartsWith("Importing") OrElse
                    ssmsg.StartsWith("Verifying") OrElse ssmsg.StartsWith("Validating") OrElse
                    ssmsg.StartsWith("Checking") Then

                    DisplayStatus("")

                End If
            End If
        End Try

    End Sub

End Class
