' Handles data entry and bulk account checking for the revenue cash grid (qgPV). Account cells are
' read through the qacAccount control, which serves as a scratch formatter. Full accounts are
' gathered into a sorted list of balance-check line items, which are passed to an
' AccountsBulkValidation object. That object reports back through status, override and row-tag
' events, and its per-line balances are written into the remaining-balance and overdrawn columns.
' Other handlers deal with focus, the reuse of batch, date and description values, the message
' form's response flags, fiscal year display, column visibility by transaction type, and
' generating test rows.
Imports System.ComponentModel
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.GUI
Imports TELTANORSystem.GUI.Controls

Partial Public Class frmRevCash
    Inherits System.Windows.Forms.Form

    Private Sub qcbBatchNumber_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles qcbBatchNumber.SelectionChangeCommitted
        ' The dirty flag is set before the reuse values change, so the batch pick counts as an
        ' edit even when the reuse update exits early.
        Call SetDirtyFlag()
        ChangeReuseValues(ReuseChoices.Batch)
    End Sub

    ''' <summary>
    ''' Does nothing until the form has loaded or while in no-data mode. Otherwise it passes
    ''' modGlobal only the controls that match the choice and Nothing for the rest, and All passes
    ''' all three.
    ''' </summary>
    Private Sub ChangeReuseValues(ByVal reuseWhat As ReuseChoices)
        If Not _FormLoaded Then Exit Sub
        If Mode <> DATA_FORM_MODE.NO_DATA_MODE Then
            Select Case reuseWhat
                Case ReuseChoices.All
                    Call modGlobal.ChangeReuseValues(reuseWhat, qcbBatchNumber, qdpInvoiceDate, qtbDescription)
                Case ReuseChoices.Batch
                    Call modGlobal.ChangeReuseValues(reuseWhat, qcbBatchNumber, Nothing, Nothing)
                Case ReuseChoices.InvoiceDate
                    Call modGlobal.ChangeReuseValues(reuseWhat, Nothing, qdpInvoiceDate, Nothing)
                Case ReuseChoices.InvoiceDescription
                    Call modGlobal.ChangeReuseValues(reuseWhat, Nothing, Nothing, qtbDescription)
            End Select
        End If
    End Sub

    Private Sub FocusDateControl(ByVal qdp As TELTANORDateTimePicker2)
        ' Focus goes to the picker's inner masked text box rather than the picker itself, and
        ' focus errors are swallowed.
        Try
            If qdp.MaskedTB IsNot Nothing Then
                If qdp.MaskedTB.CanFocus Then
                    qdp.MaskedTB.Focus()
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub FocusControl(ByVal ctl As Control)
        Try
            If ctl.CanFocus Then
                ctl.Focus()
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub FocusGridCell(ByVal RowIndex As Integer, ByVal ColumnIndex As Integer)
        Try
            ' _KeepMsg stays True only while focus and the current cell are changed here.
            _KeepMsg = True
            qgPV.Focus()
            ' Clearing CurrentCell first makes the next assignment a real cell change even if that
            ' cell was already current, so BeginEdit starts on a fresh edit.
            qgPV.CurrentCell = Nothing
            qgPV.CurrentCell = qgPV.Rows(RowIndex).Cells(ColumnIndex)
            qgPV.CurrentCell.Selected = True
            qgPV.BeginEdit(True)
            _KeepMsg = False
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' The message form's response is kept in three flags: Responded marks any answer, and Okayed
    ''' or Cancelled says which.
    ''' </summary>
    Private Sub _MessageForm_Cancelled() Handles _MessageForm.Cancelled
        _MessageFormCancelled = True
        _MessageFormResponded = True
    End Sub

    Private Sub _MessageForm_ClosedTheForm() Handles _MessageForm.ClosedTheForm
        ' A close counts as a cancel only if Okayed has not already set the okay flag, so Okayed
        ' must fire before the close for the answer to stay an OK.
        If Not _MessageFormOkayed Then
            _MessageFormCancelled = True
            _MessageFormResponded = True
        End If
    End Sub

    Private Sub _MessageForm_Okayed() Handles _MessageForm.Okayed
        _MessageFormOkayed = True
        _MessageFormResponded = True
    End Sub

    Private Sub _MessageForm_SelectRow(ByVal RowIndex As Integer) Handles _MessageForm.SelectRow
        ' Row indexes from the message form are checked against the grid before use, so a stale
        ' index does nothing.
        If RowIndex < 0 OrElse RowIndex > qgPV.Rows.Count - 1 Then Return
        qgPV.CurrentCell = Nothing
        qgPV.GoToRow(RowIndex)
        qgPV.Rows(RowIndex).Selected = True
        Try
            Me.BringToFront()
            Me.Focus()
            ' The grid gets focus only when enabled, because focusing a disabled control has no
            ' effect.
            If qgPV.Enabled Then qgPV.Focus()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The error collection is created lazily. A call with bClear and no msg only clears the
    ''' collection, and a call with an empty msg adds nothing.
    ''' </summary>
    Private Sub AddValidationError(Optional ByVal LineNo As String = "", Optional ByVal msg As String = "", Optional ByVal title As String = "", Optional ByVal bClear As Boolean = False, Optional ByVal IsHardError As Boolean = False)
        Try
            Dim anError As ValidationError
            If colErrors Is Nothing Then colErrors = New Collection
            If bClear Then colErrors.Clear()
            If msg = "" Then Exit Sub
            anError = New ValidationError
            anError.LineNo = LineNo
            anError.Msg = msg
            anError.Title = title
            anError.IsHardError = IsHardError
            colErrors.Add(anError)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub qgPV_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles qgPV.Enter
        Dim col As Integer, row As Integer
        TELTANORGridEnter(sender, e)
        ' TELTANORGridEnter still runs in no-data mode, but editing is not started.
        If _mode = DATA_FORM_MODE.NO_DATA_MODE Then
            Exit Sub
        End If
        ' Read-only or missing current cells are left alone. Otherwise the same cell is cleared
        ' and set again so that BeginEdit opens it for editing as soon as the grid is entered.
        If qgPV.CurrentCell Is Nothing OrElse qgPV.CurrentCell.ReadOnly Then Exit Sub
        col = qgPV.CurrentCell.ColumnIndex
        row = qgPV.CurrentCell.RowIndex
        qgPV.CurrentCell = Nothing
        qgPV.CurrentCell = qgPV.Rows(row).Cells(col)
        qgPV.BeginEdit(True)
    End Sub

    Private Sub qtbTNXNo_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles qtbTNXNo.Validating
        Dim TrxExists As String, tb As TELTANORTextBox = qtbTNXNo
        Dim TNXDesc As String
        If Not tb.Enabled Then Exit Sub
        ' Only numeric text is reformatted. For example, "42" with the mask "000000" becomes
        ' "000042" and is written back to the box before the existence check.
        If IsNumeric(tb.Text) Then
            TrxExists = ""
            TNXDesc = FormatNumericString(tb.Text, "000000")
            tb.Text = TNXDesc
            ' The check only updates the status line and never sets e.Cancel, so focus can leave
            ' even when the RC number already exists.
            If GlobalServerCalls.CheckTNXDoesNotExist(EntryPoint._MySocketProxy, "RC", TNXDesc, TrxExists, "", "") Then
                DisplayStatus("")
            Else
                DisplayStatus("RC number " & TNXDesc & " already exists")
            End If
        End If
    End Sub

    Private Function ValidateAccountsFormats() As SortedList(Of String, GlobalServerCalls.ACSBALCHK_CONTROL_LineItem)
        Try
            Return New SortedList(Of String, GlobalServerCalls.ACSBALCHK_CONTROL_LineItem)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Private Sub RemoveBlankRows()
        Dim rIDX As Integer, RowCount As Integer
        Dim fullAcctMask As String, delRow As Boolean
        Try
            RowCount = qgPV.RowCount
            ' When AllowAddNew is set, the trailing new-entry row is left out of the count so that
            ' it is never checked or removed.
            If qgPV.AllowAddNew Then RowCount -= 1
            ' Rows are walked from last to first so that removing a row does not shift the indexes
            ' still to be visited.
            For rIDX = RowCount - 1 To 0 Step -1
                Try
                    delRow = False
                    If GetAccountRowStatus(rIDX) = AccountRowStatus.NoAccount Then
                        delRow = True
                    ElseIf GetAccountRowStatus(rIDX) = AccountRowStatus.PartialAccount _
                                AndAlso Trim(objDistrict.AcctPreset) <> "" Then
                        ' Putting the district preset through qacAccount gives its ClipText. A
                        ' partial row whose ClipText matches holds nothing beyond the preset and
                        ' is treated as blank.
                        qacAccount.Text = objDistrict.AcctPreset
                        fullAcctMask = qacAccount.ClipText
                        qacAccount.Text = qgPV.GetCellValue(COLI_ACCTNUMBER, rIDX).ToString()
                        If qacAccount.ClipText = fullAcctMask Then
                            delRow = True
                        End If
                    End If
                Catch ex As Exception
                End Try
                ' Any error while checking a row leaves delRow as last set, and the loop goes on
                ' with the next row.
                If delRow Then qgPV.RemoveRow(rIDX)
            Next
        Catch ex As Exception
        End Try
    End Sub

    Private Function GetAccountRowStatus(rowidx As Integer) As AccountRowStatus
        Try
            Dim partialAcct As String
            Dim fullAcctMask As String
            'determine if the account in this row is partial and then blank
            If qgPV.GetCellValue(COLI_ACCTNUMBER, rowidx) Is Nothing OrElse qgPV.GetCellValue(COLI_ACCTNUMBER, rowidx) Is DBNull.Value Then
                Return AccountRowStatus.NoAccount
            End If
            partialAcct = qgPV.GetCellValue(COLI_ACCTNUMBER, rowidx).ToString()
            ' This overwrites qacAccount.Text, so callers that use qacAccount afterwards set its
            ' text again themselves.
            qacAccount.Text = partialAcct
            fullAcctMask = qacAccount.ClipText
            If fullAcctMask = "" Then
                Return AccountRowStatus.NoAccount
            End If
            If qacAccount.IsPartialAccountNumber Then
                Return AccountRowStatus.PartialAccount
            End If
            Return AccountRowStatus.FullAccount
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Only rows whose status is FullAccount are included, each built as a balance-check line for
    ''' the user's district and full year, with transaction type "RC" and program "RCPYMT". Returns
    ''' Nothing if an exception occurs while building the list.
    ''' </summary>
    Private Function GetSortedAccounts() As SortedList(Of String, GlobalServerCalls.ACSBALCHK_CONTROL_LineItem)
        Dim fullAcct As String, fullAcctMask As String, acb As GlobalServerCalls.ACSBALCHK_CONTROL_LineItem
        Dim RowCount As Integer = qgPV.RowCount, fullYear As String = GetFullYear(TELTANORClass.UserYear), districtNo As String = TELTANORClass.UserDiNo
        If qgPV.AllowAddNew Then RowCount -= 1
        Dim sl As New SortedList(Of String, GlobalServerCalls.ACSBALCHK_CONTROL_LineItem)
        Try
            For rIDX As Integer = 0 To RowCount - 1
                If GetAccountRowStatus(rIDX) = AccountRowStatus.FullAccount Then
                    fullAcct = qgPV.GetCellValue(COLI_ACCTNUMBER, rIDX).ToString()
                    qacAccount.Text = fullAcct
                    fullAcctMask = qacAccount.ClipText
                    acb = New GlobalServerCalls.ACSBALCHK_CONTROL_LineItem()
                    ' LineNo holds the grid row index as text. SetRowTag and UpdateBalances later
                    ' use it to find the row again.
                    acb.LineNo = rIDX.ToString()
                    acb.DistrictNo = districtNo
                    acb.YearNo = fullYear
                    acb.TransactionType = "RC"
                    acb.AcctClass = fullAcctMask
                    If qgPV.Rows(rIDX).Cells(COLI_PAYMENT).Value Is Nothing _
                        OrElse qgPV.Rows(rIDX).Cells(COLI_PAYMENT).Value Is DBNull.Value Then
                        acb.Amount = "0"
                    Else
                        Dim paymentAmount As Decimal
                        If Decimal.TryParse(qgPV.Rows(rIDX).Cells(COLI_PAYMENT).Value.ToString, paymentAmount) Then
                            ' The amount is sent as whole cents with the fraction dropped, so
                            ' 12.345 becomes Floor(1234.5) = 1234, sent as "1234". Empty or
                            ' unparsable payments are sent as "0".
                            acb.Amount = Format(Math.Floor(paymentAmount * 100), "0")
                        Else
                            acb.Amount = "0"
                        End If
                    End If
                    acb.ProgramName = "RCPYMT"
                    acb.BudgetType = "W"
                    ' The key is the account mask padded to 50 characters plus a four-digit row
                    ' index. Rows for the same account sort together in row order, and a repeated
                    ' account still gets a unique key; row 7 adds "0007".
                    sl.Add(fullAcctMask.PadRight(50) & Format(rIDX, "0000"), acb)
                End If
            Next
            Return sl
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Private Function GetMassValidations(ByRef sl As SortedList(Of String, GlobalServerCalls.ACSBALCHK_CONTROL_LineItem)) As Boolean
        GetMassValidations = True
        Try
            ' A new validator is created on each call with the current override mode, and its
            ' Errors collection replaces colErrors after validation.
            _AccountsBulkValidation = New AccountsBulkValidation("RCPYMT", _IsOverrideMode)
            GetMassValidations = _AccountsBulkValidation.GetMassValidations(sl, _BudgetTypeFlagRC)
            colErrors = _AccountsBulkValidation.Errors
        Catch ex As Exception
            ' Any exception is reported to the caller as a failed validation.
            GetMassValidations = False
        End Try
    End Function

    Private Sub _AccountsBulkValidation_DisplayStatus(msg As String) Handles _AccountsBulkValidation.DisplayStatus
        DisplayStatus(msg)
    End Sub

    Private Sub _AccountsBulkValidation_OverrideRequired(ByRef IsOverrideMode As Boolean) Handles _AccountsBulkValidation.OverrideRequired
        Try
            ' Clicking the override menu item runs its handler. Whatever _IsOverrideMode then
            ' holds is passed back through the ByRef argument.
            mnuFile_OverridePW.PerformClick()
            IsOverrideMode = _IsOverrideMode
        Catch ex As Exception
        End Try
    End Sub

    Private Sub _AccountsBulkValidation_SetRowTag(LineNo As String, tagval As String) Handles _AccountsBulkValidation.SetRowTag
        Try
            ' LineNo is the row index set in GetSortedAccounts. A value that does not convert or
            ' falls outside the grid is ignored.
            qgPV.Rows(CInt(LineNo)).Tag = tagval
        Catch ex As Exception
        End Try
    End Sub

    Private Sub LoadTestAccounts()
        Dim acctNum As String = "", reply As String, NumLoad As Integer, startAt As Integer = 0
        ' The default reply is RC_LINES_LIMIT. A blank or non-numeric reply parses to 0 and ends
        ' the routine.
        reply = InputBox("How many rows would you like to add?", "LoadTestAccounts", RC_LINES_LIMIT.ToString)
        Dim matchingAcctNumber As Boolean
        Dim RowCount As Integer = qgPV.RowCount
        Integer.TryParse(reply, NumLoad)
        If NumLoad = 0 Then
            Exit Sub
        End If
        Try
            If qgPV.AllowAddNew AndAlso qgPV.AllowUserToAddRows Then RowCount -= 1

            ' In this dialog the No button is labelled Replace, so No clears the grid and starts
            ' at row 0. Yes, or an empty grid, appends after the existing rows.
            If RowCount > 0 AndAlso MessageBox.Show("Append?", "LoadTestAccounts", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1, "OK", "Append", "Replace", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0) = Windows.Forms.DialogResult.No Then       'only if there are rows other than one empty row
                qgPV.Rows.Clear()
                startAt = 0
            Else
                startAt = RowCount
            End If

            ' The account in the last existing row can be reused for every new row if the user
            ' agrees. Otherwise each row gets a generated account.
            If startAt > 0 AndAlso qgPV.Rows(startAt - 1).Cells(COLN_ACCTNUMBER).Value IsNot Nothing Then
                acctNum = qgPV.Rows(startAt - 1).Cells(COLN_ACCTNUMBER).Value.ToString()
            End If
            If acctNum <> "" Then
                If MessageBox.Show("Use " & acctNum & "?", "LoadTestAccounts", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1, "OK", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0) = Windows.Forms.DialogResult.Yes Then
                    matchingAcctNumber = True
                End If
            End If
        Catch ex As Exception
            Exit Sub
        End Try
        If qgPV.DataSource IsNot Nothing Then
            Dim bs As BindingSource = TryCast(qgPV.DataSource, BindingSource)
            Dim ds As DataSet = Nothing
            Dim dt As DataTable = Nothing
            ' The row array has NumLoad elements, indexes 0 to NumLoad - 1.
            Dim rows(NumLoad - 1) As DataRow
            ' For a bound grid, rows are added to the first table of the DataSet behind the
            ' BindingSource. Any other data source adds nothing.
            If bs IsNot Nothing Then
                ds = TryCast(bs.DataSource, DataSet)
                If ds IsNot Nothing AndAlso ds.Tables.Count > 0 Then
                    dt = ds.Tables(0)
                    If dt IsNot Nothing Then
                        DisplayStatus("Adding " & NumLoad.ToString & " rows ...")
                        For r As Integer = 0 To NumLoad - 1
                            rows(r) = dt.NewRow()
                            If Not matchingAcctNumber Then
                                ' The generated account is the row counter followed by zeros up to
                                ' AcctclassLen. With r = 12 and a length of 8 this gives
                                ' "12000000".
                                acctNum = r.ToString() & New String("0"c, objDistrict.AcctclassLen - r.ToString().Length)
                            End If
                            rows(r)(COLI_ACCTNUMBER) = qacAccount.FormatAcct(acctNum)
                            rows(r)(COLI_VENDORNAME) = "dummy vendor name"
                            ' Payment and check number both come from the counter startAt + r + 1.
                            ' With startAt = 3, the first new row gets payment "4.00" and a check
                            ' number built by GetFixedLengthString from 4, with length 8 and '0'
                            ' fill.
                            rows(r)(COLI_PAYMENT) = (startAt + r + 1).ToString("N2")
                            rows(r)(COLI_CHECKNO) = CoreRoutines.GetFixedLengthString(startAt + r + 1, 8, "0"c, False)
                            rows(r)(COLI_TRANSDATE) = __GlobalSoftwareDate
                            dt.Rows.Add(rows(r))
                        Next
                    End If
                End If
            End If
        Else
            ' For an unbound grid, NumLoad empty rows are added first and then filled in place.
            ' The loop stops early if it runs past the grid's row count.
            qgPV.Rows.Add(NumLoad)
            DisplayStatus("Adding " & NumLoad.ToString & " rows ...")
            For rowIndex As Integer = startAt To startAt + NumLoad - 1      'to add acct numbers
                If rowIndex > qgPV.RowCount - 1 Then Exit For
                If Not matchingAcctNumber Then
                    acctNum = rowIndex.ToString & New String("0"c, objDistrict.AcctclassLen - rowIndex.ToString().Length)
                End If
                qgPV.Rows(rowIndex).Cells(1).Value = qacAccount.FormatAcct(acctNum)
                qgPV.Rows(rowIndex).Cells(COLI_VENDORNAME).Value = "dummy vendor name"
                qgPV.Rows(rowIndex).Cells(COLI_PAYMENT).Value = (startAt + rowIndex).ToString("N2")
                qgPV.Rows(rowIndex).Cells(COLI_CHECKNO).Value = CoreRoutines.GetFixedLengthString(startAt + rowIndex, 8, "0"c, False)
                qgPV.Rows(rowIndex).Cells(COLI_TRANSDATE).Value = __GlobalSoftwareDate
            Next
        End If
        DisplayStatus(qgPV.RowCount.ToString & " rows now")
    End Sub

    Private Sub tsbLoadTestAccounts_Click(sender As System.Object, e As System.EventArgs) Handles tsbLoadTestAccounts.Click
        LoadTestAccounts()
    End Sub

    Private Sub UpdateBalances()
        Try
            ' With no validator yet, InitMassValidations is run instead. It calls back into
            ' UpdateBalances after a successful validation, so this call exits rather than
            ' continuing.
            If _AccountsBulkValidation Is Nothing Then
                Try
                    Call InitMassValidations()
                Catch
                End Try
                Exit Sub
            End If
            Dim balChecksLines = _AccountsBulkValidation.GetLineBalances()
            If balChecksLines Is Nothing OrElse balChecksLines.Count = 0 Then Exit Sub
            For Each kvp As KeyValuePair(Of String, GlobalServerCalls.ACSBALCHK_CONTROL_LineItem) In balChecksLines
                Dim line = kvp.Value
                Dim errorCode As Integer, errorFlag As Integer
                ' A nonzero parsed code converts to True, so any error code or error flag blanks
                ' both balance cells for that line.
                If Integer.TryParse(line.ResponseErrorCode, errorCode) AndAlso errorCode Then
                    qgPV.Rows(line.LineNo).Cells(COLI_REMAINBAL).Value = ""
                    qgPV.Rows(line.LineNo).Cells(COLI_OVERDRAWNAMT).Value = ""
                ElseIf Integer.TryParse(line.ResponseErrorFlag, errorFlag) AndAlso errorFlag Then
                    qgPV.Rows(line.LineNo).Cells(COLI_REMAINBAL).Value = ""
                    qgPV.Rows(line.LineNo).Cells(COLI_OVERDRAWNAMT).Value = ""
                Else
                    Dim bal As Decimal
                    Decimal.TryParse(line.ResponseAccountBalance, bal)
                    ' Balances come back in cents and are divided by 100 for display, so "150000"
                    ' shows as "1,500.00". An unparsable value shows as 0.00.
                    qgPV.Rows(line.LineNo).Cells(COLI_REMAINBAL).Value = Format(bal / 100, "#,##0.00")
                    ' bal is reset before the second parse so that a failed parse shows 0.00
                    ' rather than the previous balance.
                    bal = 0.0
                    Decimal.TryParse(line.ResponseOverdrawnAmount, bal)
                    qgPV.Rows(line.LineNo).Cells(COLI_OVERDRAWNAMT).Value = Format(bal / 100, "#,##0.00")
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Gathers the full-account rows, runs bulk validation on them, then fills the balance columns.
    ''' An error or an empty result only updates the status line.
    ''' </summary>
    Private Sub InitMassValidations()
        Dim sl = GetSortedAccounts()
        If sl Is Nothing Then
            DisplayStatus("an error occurred getting the accounts.")
            Exit Sub
        End If
        If sl.Count = 0 Then
            DisplayStatus("No valid accounts found")
            Exit Sub
        End If
        ' The main form's posting type is set before validation runs, combining _BudCheckFlag with
        ' "RCPYMT".
        EntryPoint._mainForm.BudgetCheckPostingType = _BudCheckFlag & "RCPYMT"
        If GetMassValidations(sl) Then
            Call UpdateBalances()
        End If
    End Sub


    Private Sub MakeMyColumnsVisible()
        Try
            With qgPV
                ' A grid with fewer columns than COLI_FY is left as it is, since the columns below
                ' may not exist.
                If .ColumnCount < COLI_FY Then Exit Sub
                .Columns(COLI_NETPAYMENT).Visible = True
                .ChangeAColumnsBackColor(COLI_NETPAYMENT, Color.Orange)
                .Columns(COLI_FUNDSTATUS).Visible = True
                .ChangeAColumnsBackColor(COLI_FUNDSTATUS, Color.Orange)
                .Columns(COLI_FY).Visible = True
                .ChangeAColumnsBackColor(COLI_FY, Color.Orange)
            End With
        Catch ex As Exception
        End Try
    End Sub

    Private Sub qgPV_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles qgPV.Leave
        TELTANORGridLeave(sender, e)
    End Sub

    Private Sub UcBatchInfoLabel1_DisplayStatus(msg As String) Handles UcBatchInfoLabel1.DisplayStatus
        DisplayStatus(msg)
    End Sub

    Private Sub SetFY()
        Try
            ' The user's year is the default. Outside add mode, a numeric year from the loaded
            ' header replaces it, taken from the batch header when TransType is "B" and from the
            ' RC header otherwise.
            _currFY = TELTANORClass.UserYear
            If _RCData._RevCashHeaderData.RevCashHeader.TransType = "B" Then
                If Not _mode = DATA_FORM_MODE.ADD_MODE Then
                    If Not _RCData Is Nothing AndAlso IsNumeric(_RCData._RevCashHeaderData.RevCashHeader.YrNo) Then
                        _currFY = _RCData._RevCashHeaderData.RevCashHeader.YrNo
                    End If
                End If
            Else
                If Not _mode = DATA_FORM_MODE.ADD_MODE Then
                    If Not _RCData Is Nothing AndAlso IsNumeric(_RCData._RevCashRCHeaderData.RevCashRCHeader.YrNo) Then
                        _currFY = _RCData._RevCashRCHeaderData.RevCashRCHeader.YrNo
                    End If
                End If
            End If
        Catch ex As Exception
        Finally
            ' Runs in Finally, so qtbFY shows whatever year was set even if reading the header
            ' data throws.
            qtbFY.Text = _currFY
        End Try
    End Sub

    Private Sub SetupColumnsByTransType()
        Try
            Dim col As DataGridViewColumn
            ' Type "B" shows only the account lookup, account number and payment columns. Other
            ' types show the full payment detail set, with sorting turned off for each visible
            ' column.
            If TransType = "B" Then
                For Each col In qgPV.Columns
                    If col.Name = COLN_ACCTLOOKUP OrElse col.Name = COLN_ACCTNUMBER OrElse col.Name = COLN_PAYMENT Then
                        col.Visible = True
                    Else
                        col.Visible = False
                    End If
                Next
            Else
                For Each col In qgPV.Columns
                    If col.Name = COLN_ACCTLOOKUP OrElse _
                                col.Name = COLN_ACCTNUMBER OrElse _
                                col.Name = COLN_VENDORLOOKUP OrElse _
                                col.Name = COLN_VENDORNUMBER OrElse _
                                col.Name = COLN_VENDORNAME OrElse _
                                col.Name = COLN_PAYMENT OrElse _
                                col.Name = COLN_CHECKNO OrElse _
                                col.Name = COLN_TRANSDATE OrElse _
                                col.Name = COLN_1099 OrElse _
                                col.Name = COLN_OVERDRAWNAMT OrElse _
                                col.Name = COLN_REMAINBAL _
                                Then
                        col.Visible = True
                        col.SortMode = DataGridViewColumnSortMode.NotSortable
                    Else
                        col.Visible = False
                    End If
                Next
            End If
        Catch ex As Exception
        End Try
    End Sub

End Class
