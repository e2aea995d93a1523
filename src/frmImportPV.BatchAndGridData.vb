' Code for the PV import form that handles batch selection, loads records into the qgPV grid and
' reads them back, shows validation results, and keeps paired menu and toolbar toggles in step.
' FillGrid turns an array of PVImport records into grid rows, looking up vendor names through a
' cache and turning each record's error flags into red rows with messages. GetData does the
' reverse, rebuilding _pvdic from the grid rows keyed by row index. ShowErrors writes the entries
' of colErrors into the grid and opens a frmMessage. Its Cancelled and Okayed events set the
' _MessageForm* flags that ShowErrors waits on when only warnings were found.
Imports System.ComponentModel
Imports TELTANORSystem.Databases.GLDSYS
Imports TELTANORSystem.GUI.Controls.SharedClasses
Imports TELTANORSystem.Databases
Imports TELTANORSystem.GUI
Imports TELTANORSystem.GUI.Controls
Imports System.Runtime.InteropServices
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORNetClasses

Partial Public Class frmImportPV
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs when the user commits a batch choice. It exits quietly if the item is not a
    ''' TELTANORListItem or its tag is not BatchMetaData. For "X" batches it fetches the batch
    ''' record, shows its control, due-date and audit fields and warns that a due date is needed.
    ''' Any exception is swallowed.
    ''' </summary>
    Private Sub qcbBatchNumber_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles qcbBatchNumber.SelectionChangeCommitted
        Try
            Dim DiNo As String = TELTANORClass.UserDiNo
            Dim Year As String = TELTANORClass.UserYear

            ' Status and label are cleared before the early exits, so nothing about the previous
            ' batch stays on screen when the new choice cannot be resolved.
            DisplayStatus("")
            qlXBatchInfo.Text = ""

            Dim qli As TELTANORSystem.GUI.Controls.SharedClasses.TELTANORListItem = TryCast(qcbBatchNumber.SelectedItem, TELTANORSystem.GUI.Controls.SharedClasses.TELTANORListItem)
            If (qli Is Nothing) Then
                Exit Sub
            End If

            Dim bm As GlobalServerCalls.BatchMetaData = TryCast(qli.ListItemTag, GlobalServerCalls.BatchMetaData)
            If (bm Is Nothing) Then
                Exit Sub
            End If

            If bm.BatchType = "X" Then
                Dim xBatchRec As BATCH = GetXBatch(DiNo, Year, bm.BatchNumber)

                qlXBatchInfo.Text = "XDateCtl=" & xBatchRec.XDateCtl & ", XDueDateClosed=" & FormatTELTANORDateString(xBatchRec.XDueDateClosed) & ", XDueDateLast=" & FormatTELTANORDateString(xBatchRec.XDueDateLast) & ", Audit ID=" & xBatchRec.AuditId & ", Audit Time=" & FormatTimeString(xBatchRec.AuditTime.ToString())

                DisplayStatus("X-batch: a payment due date will be required")
            End If

            ' Every batch that gets this far is recorded as the reuse value, not just "X" batches.
            ChangeReuseValues(ReuseChoices.Batch, qcbBatchNumber, Nothing, Nothing)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' This never sets e.Cancel, so focus always leaves the combo box; typed text is only matched
    ''' to a list item on the way out.
    ''' </summary>
    Private Sub qcbBatchNumber_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles qcbBatchNumber.Validating
        SelectBatchFromText()
    End Sub
    ''' <summary>
    ''' Does nothing when _currBatchEnvironment.BatchType is 0 or when an item is already selected,
    ''' so only free-typed text is resolved.
    ''' </summary>
    Private Sub SelectBatchFromText()
        Try
            If (_currBatchEnvironment.BatchType = 0) Then Exit Sub

            Dim wqcb As TELTANORComboBox = qcbBatchNumber
            If (wqcb.SelectedIndex < 0) Then
                ' see if the user has typed in a batch number
                Dim wstr As String = ""
                Dim n As Integer

                Dim str As String = wqcb.Text.Trim()
                wstr = ""
                ' Takes up to four leading digits and stops at the first non-digit: "35A" gives
                ' "35" and "123456" gives "1234".
                For n = 1 To 4
                    If (str.Length < n) Then Exit For
                    If (Not IsNumeric(Mid(str, n, 1))) Then Exit For
                    wstr = wstr & Mid(str, n, 1)
                Next

                ' pad the number with 0's at the beginning
                If IsNumeric(wstr) Then
                    ' Widens the digits to four characters, so "7" becomes "0007" and lines up
                    ' with the batch numbers in the list.
                    wstr = CoreRoutines.GetFixedLengthString(CInt(wstr), 4, "0"c, False)
                End If

                If (wqcb.SelectedIndex >= 0) Then Exit Sub
                ' Text that starts with a non-digit collects no digits, so no lookup is tried.
                If (Not IsNumeric(wstr)) Then Exit Sub

                ' Check the string against items in the combo box
                '  this will select an item if it matches (i.e. "0035" if str="35")
                SelectItemByString(qcbBatchNumber, wstr, True, True, -1)

                ' A selection made in code does not raise SelectionChangeCommitted, so the handler
                ' is called directly. It also runs when nothing matched; it then just clears the
                ' label and exits at the null item.
                qcbBatchNumber_SelectionChangeCommitted(Nothing, New EventArgs())
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Returns True only when the user accepts. That happens when only warnings were counted and
    ''' the message form raises Okayed, or when nothing was counted and the modal dialog returns OK.
    ''' Hard errors show the form without waiting and return False, and so does an empty or missing
    ''' colErrors.
    ''' </summary>
    Private Function ShowErrors(saving As Boolean, IncrementLineNumbers As Boolean) As Boolean

        Dim ResultMsg As String = ""
        Dim ErrorCount As Integer
        Dim WarningCount As Integer
        Dim i As Integer
        Dim saveCursor As Cursor = Me.Cursor

        ' clear is value is hanging around
        Try
            ' The colError cells are emptied first because the loop below adds to whatever text a
            ' cell already holds.
            For i = 0 To qgPV.Rows.Count - 1
                qgPV.Rows(i).Cells("colError").Value = ""
            Next
        Catch ex As Exception

        End Try
        If colErrors IsNot Nothing AndAlso colErrors.Count > 0 Then

            ' show the errors in the grid
            WarningCount = 0
            For Each verr As ValidationError In colErrors
                ' Entries with both LineNo and Msg empty are neither shown nor counted.
                If verr.LineNo <> "" OrElse verr.Msg <> "" Then

                    Dim RowIndex As Integer
                    ' should be able to parse the List Index and error message
                    Try
                        ' LineNo is used directly as the grid row index. A value that is not an
                        ' integer, or is out of range, still counts below but is not placed in the
                        ' grid.
                        If Integer.TryParse(verr.LineNo, RowIndex) Then
                            If RowIndex >= 0 AndAlso RowIndex < qgPV.Rows.Count Then

                                Dim currErrorMsg As String = GetCellValue_String(qgPV, RowIndex, -1, "colError", "")
                                Dim newErrorMsg As String = ""
                                ' Several messages for the same row pile up in its colError cell,
                                ' one per line, for example "msg A" then a CRLF then "msg B".
                                If currErrorMsg = "" Then
                                    newErrorMsg = verr.Msg
                                Else
                                    newErrorMsg = currErrorMsg & vbCrLf & verr.Msg
                                End If
                                qgPV.Rows(RowIndex).Cells("colError").Value = newErrorMsg

                                qgPV.AutoResizeRow(RowIndex, DataGridViewAutoSizeRowMode.AllCells)
                                ' The message always goes on RowIndex, but the red colour goes on
                                ' RowIndex when IncrementLineNumbers is set and on RowIndex - 1
                                ' otherwise. In that second case a LineNo of 0 colours no row.
                                If verr.IsHardError Then
                                    If IncrementLineNumbers Then
                                        If RowIndex < qgPV.RowCount AndAlso RowIndex >= 0 Then
                                            qgPV.ChangeARowsBackColor(RowIndex, Color.Red)
                                        End If
                                    Else
                                        If RowIndex - 1 < qgPV.RowCount AndAlso RowIndex - 1 >= 0 Then
                                            qgPV.ChangeARowsBackColor(RowIndex - 1, Color.Red)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Catch ex As Exception

                    End Try

                    ' Counting is outside the inner Try, so an entry is counted even when putting
                    ' it in the grid failed.
                    If verr.IsHardError = True Then
                        ErrorCount = ErrorCount + 1
                    Else
                        WarningCount = WarningCount + 1
                    End If
                End If
            Next

            ' did the verification actually fail; but due to lack of errors to show (internal error)
            If _ValidationFailedMsg = "" Then

                ' report the number of errors/warnings to the user
                If Not (ErrorCount = 0 And WarningCount = 0) Then
                    ' With 2 errors and 1 warning the status reads "2 errors found.  1 warning
                    ' found".
                    If ErrorCount > 0 And WarningCount = 0 Then
                        ResultMsg = ErrorCount.ToString() & IIf(ErrorCount = 1, " error found", " errors found").ToString()
                        DisplayStatus(ResultMsg)
                    ElseIf ErrorCount = 0 And WarningCount > 0 Then
                        ResultMsg = WarningCount.ToString() & IIf(WarningCount = 1, " warning found", " warnings found").ToString()
                        DisplayStatus(ResultMsg)
                    ElseIf ErrorCount > 0 And WarningCount > 0 Then
                        ResultMsg = ErrorCount.ToString() & IIf(ErrorCount = 1, " error found", " errors found").ToString() & ".  " & WarningCount.ToString() & IIf(WarningCount = 1, " warning found", " warnings found").ToString()
                        DisplayStatus(ResultMsg)
                    End If
                End If
            Else
                ' A failure message recorded by validation takes the place of the counts in the
                ' status bar.
                DisplayStatus(_ValidationFailedMsg)
            End If

            Try
                ' Any earlier message form is closed first. Assigning the new form to _MessageForm
                ' moves the Handles event bindings onto it.
                If _MessageForm IsNot Nothing AndAlso _MessageForm.IsDisposed = False Then
                    _MessageForm.CloseForm()
                End If
            Catch ex As Exception

            End Try
            If saving Then
                _MessageForm = New frmMessage(colErrors, "Continue with Save", IncrementLineNumbers)
            Else
                _MessageForm = New frmMessage(colErrors, "Continue", IncrementLineNumbers)
            End If
            ' The flags are reset before showing the form, because a True left over from an
            ' earlier form would end the wait loop at once.
            _MessageFormResponded = False
            _MessageFormCancelled = False
            _MessageFormOkayed = False
            ' With hard errors the form is shown without a wait. The user can keep working in the
            ' grid and use SelectRow to jump to rows, and the method goes on to Resetting_Form and
            ' returns False.
            If ErrorCount > 0 Then
                Try
                    Me.Cursor = Cursors.Default
                    _MessageForm.Show()
                    _MessageForm.BringToFront()
                    _MessageForm.Focus()

                Catch ex As Exception

                End Try
            Else
                If WarningCount > 0 Then
                    Try
                        Me.Cursor = Cursors.Default
                        _MessageForm.Show()
                        _MessageForm.BringToFront()
                        _MessageForm.Focus()
                    Catch ex As Exception

                    End Try

                    ' Pumps window messages until the Cancelled or Okayed handler sets
                    ' _MessageFormResponded, so the method blocks while the form stays responsive.
                    While _MessageFormResponded = False
                        Application.DoEvents()
                    End While

                    If _MessageFormCancelled OrElse _MessageFormOkayed = False Then
                        GoTo Resetting_Form ' bad, but works
                    End If

                    Return True
                Else

                    ' This branch runs when colErrors had entries but none were counted, because
                    ' all had empty LineNo and Msg. In that case a modal dialog decides the
                    ' result.
                    Me.Cursor = Cursors.Default
                    If _MessageForm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        Me.Cursor = saveCursor
                        Return True
                    End If
                    Me.Cursor = saveCursor
                End If
            End If
' Reached by the hard-error path, by cancelled or not-okayed warnings, and by a dialog that did
' not return OK.
Resetting_Form:
            Try
                DisplayStatus(_ValidationFailedMsg & "  " & ResultMsg)

                ' The form is kept and brought forward while it is still waiting for an answer, as
                ' in the hard-error case, so its events still reach this form. Otherwise the
                ' reference is dropped.
                If _MessageForm IsNot Nothing AndAlso _MessageFormResponded = False Then
                    _MessageForm.BringToFront()
                    _MessageForm.Focus()
                Else
                    _MessageForm = Nothing
                End If
            Catch ex As Exception

            End Try
        End If
        ' Also the result when colErrors is Nothing or empty, after the colError cells have been
        ' cleared.
        Return False
    End Function
    ''' <summary>
    ''' Setting both flags ends the wait loop in ShowErrors and makes it skip Return True.
    ''' </summary>
    Private Sub _MessageForm_Cancelled() Handles _MessageForm.Cancelled
        _MessageFormResponded = True
        _MessageFormCancelled = True
    End Sub
    ''' <summary>
    ''' Ends the wait loop in ShowErrors. With _MessageFormCancelled still False this leads to
    ''' Return True.
    ''' </summary>
    Private Sub _MessageForm_Okayed() Handles _MessageForm.Okayed
        _MessageFormResponded = True
        _MessageFormOkayed = True
    End Sub
    ''' <summary>
    ''' Moves the grid's current cell to the PV cell of the requested row; an index outside the grid
    ''' is ignored.
    ''' </summary>
    Private Sub _MessageForm_SelectRow(ByVal RowIndex As Integer) Handles _MessageForm.SelectRow
        Try
            With qgPV
                If RowIndex >= 0 AndAlso RowIndex < qgPV.Rows.Count Then
                    .CurrentCell = Nothing
                    .CurrentCell = .Rows(RowIndex).Cells("colPV")
                End If
            End With
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Fills the ByRef arguments from the record of the selected "X" batch. When there is no usable
    ''' selection, or the batch is not "X", the arguments keep the values the caller passed. It
    ''' clears qlXBatchInfo but does not fill it again.
    ''' </summary>
    Public Sub GetXBatchInfo(ByRef XDateCtl As String, ByRef XDueDateClosed As Date, ByRef XDueDateLast As Date, ByRef AuditId As String, ByRef AuditTime As Integer)

        Try

            Dim DiNo As String = TELTANORClass.UserDiNo
            Dim Year As String = TELTANORClass.UserYear

            With qcbBatchNumber
                qlXBatchInfo.Text = ""

                Dim qli As TELTANORSystem.GUI.Controls.SharedClasses.TELTANORListItem = TryCast(.SelectedItem, TELTANORSystem.GUI.Controls.SharedClasses.TELTANORListItem)
                If (qli Is Nothing) Then
                    Exit Sub
                End If

                Dim bm As GlobalServerCalls.BatchMetaData = TryCast(qli.ListItemTag, GlobalServerCalls.BatchMetaData)
                If (bm Is Nothing) Then
                    Exit Sub
                End If

                If bm.BatchType = "X" Then
                    Dim xBatchRec As BATCH = GetXBatch(DiNo, Year, bm.BatchNumber)

                    XDateCtl = xBatchRec.XDateCtl
                    XDueDateClosed = xBatchRec.XDueDateClosed
                    XDueDateLast = xBatchRec.XDueDateLast
                    AuditId = xBatchRec.AuditId
                    AuditTime = xBatchRec.AuditTime
                End If
            End With

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from PVRecs, one row per non-Nothing record. Rows with any error flag are
    ''' coloured red and their descriptions are put in colError.
    ''' </summary>
    Private Sub FillGrid(ByVal PVRecs As GlobalServerCalls.PVImport())
        Try
            Dim DiNo As String = TELTANORClass.UserDiNo
            Dim Year As String = GetFullYear(TELTANORClass.UserYear)
            Dim ErrorsFound As Boolean
            qgPV.Rows.Clear()

            ' The grid is already cleared at this point, so empty input or a Nothing first record
            ' leaves an empty grid.
            If PVRecs Is Nothing OrElse PVRecs.Length = 0 OrElse PVRecs(0) Is Nothing Then Exit Sub

            Dim LineNumInc As Integer
            ' Only the first record decides the offset. If its LineNum is 0, records 0, 1, 2 show
            ' as lines "1", "2", "3"; if it is 1, line numbers show unchanged.
            If PVRecs(0).LineNum = 0 Then
                LineNumInc = 1
            Else
                LineNumInc = 0
            End If
            ' "PV#,Acct#,Vendor#,1099Flag,UTFlag,Date,Amount,Ve Acct,Ven Addr,Separate Check,Pay Due Date,DI"
            For Each rec As GlobalServerCalls.PVImport In PVRecs
                With qgPV
                    If rec IsNot Nothing Then
                        ' RowCount is read before the row is added, so the first message reads "0
                        ' of N".
                        DisplayStatus("Loading grid: " & .RowCount.ToString() & " of " & PVRecs.Length.ToString())
                        Dim nextRow As Integer = .Rows.Add()

                        .Rows(nextRow).Cells("colLine").Value = (rec.LineNum + LineNumInc).ToString()
                        If rec.Pv_no = "000000" Then
                            .Rows(nextRow).Cells("colPV").Value = ""
                        Else
                            .Rows(nextRow).Cells("colPV").Value = rec.Pv_no
                        End If
                        ' The account goes through qacAccount.FormatAcct only when its trimmed
                        ' length equals the district's AcctclassLen. Accounts of any other length
                        ' show as raw text with trailing spaces removed.
                        If _CurrDistrict.AcctclassLen = Trim(rec.Acctclass).Length Then
                            .Rows(nextRow).Cells("colAcctNumber").Value = qacAccount.FormatAcct(rec.Acctclass.TrimEnd())
                        Else
                            .Rows(nextRow).Cells("colAcctNumber").Value = rec.Acctclass.TrimEnd()
                        End If

                        If rec.Vendor_number = "000000" Then
                            .Rows(nextRow).Cells("colVendor").Value = ""
                        Else
                            .Rows(nextRow).Cells("colVendor").Value = rec.Vendor_number
                        End If
                        .Rows(nextRow).Cells("colVenAddr").Value = rec.Ve_Addr_no
                        .Rows(nextRow).Cells("colVenname").Value = GetVendorName(DiNo, rec.Vendor_number)
                        .Rows(nextRow).Cells("colDescription").Value = rec.Description
                        .Rows(nextRow).Cells("colDescription2").Value = rec.Description2
                        .Rows(nextRow).Cells("col1099").Value = rec.Ten99_flag
                        .Rows(nextRow).Cells("colUT").Value = rec.Use_tax_flag
                        ' A date is taken as a parsable date string or as a numeric CCYYMMDD
                        ' string. When it is neither, the cell is left unset.
                        If IsDate(rec.Date_Posted) Then
                            .Rows(nextRow).Cells("colInvDate").Value = FormatTELTANORDateString(CDate(rec.Date_Posted))
                        ElseIf IsNumeric(rec.Date_Posted) Then
                            .Rows(nextRow).Cells("colInvDate").Value = FormatTELTANORDateString(getDateFromCCYYMMDDString(rec.Date_Posted))
                        End If
                        Dim decAmt As Decimal
                        ' An amount that will not parse becomes 0 and shows as "0.00"; "1234.5"
                        ' shows as "1,234.50".
                        Decimal.TryParse(rec.Amount, decAmt)

                        .Rows(nextRow).Cells("colAmt").Value = Format(decAmt, "#,##0.00")
                        .Rows(nextRow).Cells("colVenAcct").Value = rec.Ve_acct_no
                        .Rows(nextRow).Cells("colSeparateCheck").Value = rec.Separate_check
                        If Trim(rec.Pay_due_date) = "" Then
                            .Rows(nextRow).Cells("colPaymentDueDate").Value = ""
                        ElseIf IsDate(rec.Pay_due_date) Then
                            .Rows(nextRow).Cells("colPaymentDueDate").Value = FormatTELTANORDateString(CDate(rec.Pay_due_date))
                        ElseIf IsNumeric(rec.Pay_due_date) Then
                            .Rows(nextRow).Cells("colPaymentDueDate").Value = FormatTELTANORDateString(getDateFromCCYYMMDDString(rec.Pay_due_date))
                        End If
                        .Rows(nextRow).Cells("colDiscountFlag").Value = rec.Discount_Flag

                        Dim warnErr As String = ""
                        Dim numError As Integer = 0
                        ' Checks error-flag slots 0 through 19 and joins the descriptions of
                        ' non-blank flags with CRLF.
                        Do
                            If Trim(rec.GetPv_error_flag(numError)) <> "" Then
                                If warnErr = "" Then
                                    warnErr = rec.GetErrorFlagDescription(Trim(rec.GetPv_error_flag(numError)))
                                Else
                                    warnErr = warnErr & vbCrLf & rec.GetErrorFlagDescription(Trim(rec.GetPv_error_flag(numError)))
                                End If
                            End If
                            numError = numError + 1
                        Loop While numError <= 19
                        .Rows(nextRow).Cells("colError").Value = warnErr
                        If warnErr <> "" Then
                            ErrorsFound = True
                            .ChangeARowsBackColor(nextRow, Color.Red)
                        End If
                    End If
                End With
            Next
            ' Rows are resized once after loading, so multi-line error text shows in full.
            qgPV.AutoResizeRows(DataGridViewAutoSizeRowsMode.AllCellsExceptHeaders)

            If ErrorsFound Then
                DisplayStatus("Errors found; please see the error column in the grid")
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Returns "" for a non-numeric vendor number without calling the server. Otherwise it pads the
    ''' number to six digits ("123" becomes "000123") and looks up DiNo plus that number in
    ''' _VendorNameDic. Only lookups that return a record are cached, so misses and failures go back
    ''' to the server on every call.
    ''' </summary>
    Private Function GetVendorName(ByVal DiNo As String, ByVal VendorNumber As String) As String
        Dim VendorName As String = ""
        Try

            If IsNumeric(VendorNumber) = False Then
                VendorName = ""
                Return VendorName
            End If
            ' The cache is created on first use and lasts as long as the form.
            If _VendorNameDic Is Nothing Then _VendorNameDic = New System.Collections.Generic.Dictionary(Of String, String)
            If VendorNumber.Length < 6 Then
                VendorNumber = VendorNumber.PadLeft(6, "0"c)
            End If

            Dim VendorKey As String = DiNo & VendorNumber
            With _VendorNameDic
                If .ContainsKey(VendorKey) Then
                    Return .Item(VendorKey)
                End If
            End With

            Try
                Dim vend As GlobalServerCalls.VendorRecord
                Dim parms As New GlobalServerCalls.GetVendorRecordParms(DiNo, VendorNumber)
                vend = GlobalServerCalls.GetVendorRecord(EntryPoint._MySocketProxy, parms)
                If Not vend Is Nothing Then
                    VendorName = vend.Value.Name
                    _VendorNameDic.Add(VendorKey, VendorName)
                Else
                    VendorName = ""
                End If
            Catch ex As Exception
                Console.WriteLine("GetVendorName error " & ex.Message)
                VendorName = ""
            End Try
        Catch ex As Exception

        End Try
        Return VendorName
    End Function

    ''' <summary>
    ''' Rebuilds _pvdic from scratch with one PVImport per grid row, keyed by row index as a string.
    ''' LineNum is the zero-based row index, not the value shown in colLine.
    ''' </summary>
    Private Sub GetData()
        _pvdic = New Dictionary(Of String, GlobalServerCalls.PVImport)
        If qgPV.Rows.Count = 0 Then Exit Sub


        Dim recPv As GlobalServerCalls.PVImport
        Try
            With qgPV
                For Each row As DataGridViewRow In .Rows
                    recPv = New GlobalServerCalls.PVImport

                    Dim Acct As String = Trim(row.Cells("colAcctNumber").Value.ToString())
                    ' The displayed account is passed back through qacAccount to get its
                    ' unformatted ClipText. When that comes out blank but the cell holds text,
                    ' such as an account FillGrid left unformatted, the raw text is kept.
                    qacAccount.FormattedText = row.Cells("colAcctNumber").Value.ToString()
                    If Trim(qacAccount.ClipText) = "" AndAlso Acct <> "" Then
                        recPv.Acctclass = Acct
                    Else
                        recPv.Acctclass = qacAccount.ClipText
                    End If

                    Dim decAmt As Decimal
                    ' Reads back the "#,##0.00" text. Decimal.TryParse accepts the thousands
                    ' separator, so "1,234.50" is stored as "1234.50".
                    Decimal.TryParse(row.Cells("colAmt").Value.ToString(), decAmt)
                    recPv.Amount = decAmt.ToString()
                    recPv.Date_Posted = Convert.ToString(row.Cells("colInvDate").Value)
                    recPv.Description = row.Cells("colDescription").Value.ToString()
                    recPv.Description2 = row.Cells("colDescription2").Value.ToString()
                    recPv.LineNum = row.Index()
                    ' Only the payment due date is checked for Nothing. The other cells are read
                    ' with ToString, and any exception ends the whole loop in the Catch with
                    ' _pvdic holding only the rows read so far.
                    If row.Cells("colPaymentDueDate").Value IsNot Nothing Then
                        recPv.Pay_due_date = row.Cells("colPaymentDueDate").Value.ToString()
                    End If
                    recPv.Pv_no = row.Cells("colPV").Value.ToString()
                    recPv.Separate_check = row.Cells("colSeparateCheck").Value.ToString()
                    recPv.Ten99_flag = row.Cells("col1099").Value.ToString()
                    recPv.Use_tax_flag = row.Cells("colUT").Value.ToString()
                    recPv.Ve_acct_no = row.Cells("colVenAcct").Value.ToString()
                    recPv.Ve_Addr_no = row.Cells("colVenAddr").Value.ToString()
                    recPv.Discount_Flag = row.Cells("colDiscountFlag").Value.ToString()
                    recPv.Vendor_number = row.Cells("colVendor").Value.ToString()


                    Dim lineNum As Integer = row.Index
                    ' Add because a row cannot be blank
                    _pvdic.Add(row.Index.ToString(), recPv)
                Next
            End With
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Returns the result of VerifyData(True); an exception gives False.
    ''' </summary>
    Private Function SaveData() As Boolean
        Try
            ' double check
            If Not VerifyData(True) Then
                Return False
            End If
            Return True
        Catch ex As Exception

        End Try
        Return False
    End Function
    ''' <summary>
    ''' The menu item and the toolbar button mirror each other. _MySortCheck stops the Checked
    ''' change made here from running the twin handler, and the preference is saved and passed on to
    ''' the preferences form only if it has loaded.
    ''' </summary>
    Private Sub tsmSortRecords_CheckedChanged(sender As Object, e As EventArgs) Handles tsmSortRecords.CheckedChanged
        If _MySortCheck = True Then
            Return
        End If
        _MySortCheck = True
        tsbSortRecords.Checked = tsmSortRecords.Checked
        If tsmSortRecords.Checked = True Then
            tsbSortRecords.Text = ("Sorting is ON")
        Else
            tsbSortRecords.Text = ("Sorting is OFF")
        End If
        _MySortCheck = False
        _PrefPVImportSort = tsmSortRecords.Checked
        If EntryPoint.PreferencesForm._FormLoaded Then
            EntryPoint.PreferencesForm.PrefImportPVSortChanged()
        End If
    End Sub

    ''' <summary>
    ''' The toolbar side of the sort toggle, with the same guard and preference update as the menu
    ''' handler.
    ''' </summary>
    Private Sub tsbSortRecords_CheckedChanged(sender As Object, e As EventArgs) Handles tsbSortRecords.CheckedChanged
        If _MySortCheck = True Then
            Return
        End If
        _MySortCheck = True
        tsmSortRecords.Checked = tsbSortRecords.Checked
        If tsmSortRecords.Checked = True Then
            tsbSortRecords.Text = ("Sorting is ON")
        Else
            tsbSortRecords.Text = ("Sorting is OFF")
        End If
        _MySortCheck = False
        _PrefPVImportSort = tsbSortRecords.Checked
        If EntryPoint.PreferencesForm._FormLoaded Then
            EntryPoint.PreferencesForm.PrefImportPVSortChanged()
        End If
    End Sub
    ''' <summary>
    ''' The verbose toggle follows the same pattern, using _MyVerboseCheck as the guard and
    ''' _PrefPVImportVerbose as the stored preference.
    ''' </summary>
    Private Sub tsmVerboseRecords_CheckedChanged(sender As Object, e As EventArgs) Handles tsmVerbose.CheckedChanged
        If _MyVerboseCheck = True Then
            Return
        End If
        _MyVerboseCheck = True
        tsbVerbose.Checked = tsmVerbose.Checked
        If tsmVerbose.Checked = True Then
            tsbVerbose.Text = ("Verbose is ON")
        Else
            tsbVerbose.Text = ("Verbose is OFF")
        End If
        _MyVerboseCheck = False
        _PrefPVImportVerbose = tsmVerbose.Checked
        If EntryPoint.PreferencesForm._FormLoaded Then
            EntryPoint.PreferencesForm.PrefImportPVVerboseChanged()
        End If
    End Sub

    ''' <summary>
    ''' The toolbar side of the verbose toggle, kept in step with tsmVerbose.
    ''' </summary>
    Private Sub tsbVerbose_CheckedChanged(sender As Object, e As EventArgs) Handles tsbVerbose.CheckedChanged
        If _MyVerboseCheck = True Then
            Return
        End If
        _MyVerboseCheck = True
        tsmVerbose.Checked = tsbVerbose.Checked
        If tsmVerbose.Checked = True Then
            tsbVerbose.Text = ("Verbose is ON")
        Else
            tsbVerbose.Text = ("Verbose is OFF")
        End If
        _MyVerboseCheck = False
        _PrefPVImportVerbose = tsbVerbose.Checked
        If EntryPoint.PreferencesForm._FormLoaded Then
            EntryPoint.PreferencesForm.PrefImportPVVerboseChanged()
        End If
    End Sub

    ''' <summary>
    ''' Serves both the menu item and the toolbar button. It stores the header description as a
    ''' reuse value when that preference is on and the text is not blank, then runs
    ''' VerifyData(False). The Finally block always restores the default cursor.
    ''' </summary>
    Private Sub tsbVerifyData_Click(sender As Object, e As EventArgs) Handles tsmVerifyData.Click, tsbVerifyData.Click
        Try
            Try
                Me.Cursor = Cursors.WaitCursor
                DisplayStatus("Verifying ...")

                ' A failure in this step is caught by the inner Try, so verification still runs.
                If _PrefReuseInvoiceDescription AndAlso Trim(qtbHeaderDesc.Text) <> "" Then
                    ChangeReuseValues(ReuseChoices.InvoiceDescription, Nothing, Nothing, qtbHeaderDesc)
                End If
            Catch ex As Exception

            End Try
            If (VerifyData(False)) Then

                DisplayStatus("Validation succeeded")
            Else
                DisplayValidationErrorCounts()
            End If
        Catch ex As Exception

        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

End Class
