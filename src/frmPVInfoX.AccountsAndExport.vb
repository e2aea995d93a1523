' Covers the account side of the payment voucher grid qgPV and its CSV export. GetSortedAccounts
' turns each fully entered grid row into a balance-check line item keyed by account and row.
' GetMassValidations passes that list to a new AccountsBulkValidation instance and merges its
' errors into colErrors. UpdateBalances later reads line balances back from that same instance
' into the grid, so it does nothing until a validation has run, and the validator's events feed
' status text, override requests and row tags back into the form. tsmExport_Click writes the
' header fields and grid rows to a CSV file and stores the chosen folder and file name in
' modGlobal, which tsmOpenExportFolder_Click then reuses to open Explorer.
#Region "Imports"

Imports System.ComponentModel
Imports System.Drawing.Printing
Imports System.IO
Imports System.Text
Imports TELTANOR.Data
Imports TELTANORSystem
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORNetBase.GLLookupWrapper
Imports TELTANORSystem.Utilities
Imports TELTANORSystem.ConstantsAndStructures
Imports System.Drawing
Imports TELTANORSystem.AppModules
Imports TELTANORSystem.TELTANORNetControlsAPI.Classes
Imports TELTANORSystem.TELTANORNetControlsAPI.Modeling

#End Region

Partial Public Class frmPVInfoX
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds one line item per grid row whose account status is FullAccount and skips every other
    ''' row; the amount is sent as whole cents in text form. The key is the account's ClipText
    ''' padded to 50 characters plus the row index as four digits, so items sort by account and then
    ''' by row. Two rows on the same account stay distinct. Any exception discards the partial list
    ''' and returns Nothing, so callers must test for Nothing before using the result.
    ''' </summary>
    Private Function GetSortedAccounts() As SortedList(Of String, GlobalServerCalls.ACSBALCHK_CONTROL_LineItem)
        Dim accountText As String
        Dim ClipText As String
        Dim LI As GlobalServerCalls.ACSBALCHK_CONTROL_LineItem
        Dim TheSaveKey As String
        Dim nRecords As Integer = qgPV.RowCount
        Dim FY As String = modGlobal.GetFullYear(TELTANORClass.UserYear)
        Dim DistrictNo As String = TELTANORClass.UserDiNo
        Dim i As Integer
        Dim amt As Decimal
        Dim AmtOld As Decimal
        ' When AllowAddNew is on, the grid's last row is the empty new-row placeholder, so it is
        ' left out of the count.
        If qgPV.AllowAddNew = True Then
            nRecords -= 1
        End If
        GetSortedAccounts = New SortedList(Of String, GlobalServerCalls.ACSBALCHK_CONTROL_LineItem)
        Try
            For i = 0 To nRecords - 1
                If GetAccountRowStatus(i) <> AccountRowStatus.FullAccount Then Continue For
                accountText = qgPV.GetCellValue(Me.COLI_ACCTNUMBER, i).ToString
                ' The account text goes through the qacAccount control only to read back its
                ' ClipText, which becomes both the AcctClass sent for checking and the prefix of
                ' the sort key.
                qacAccount.Text = accountText
                ClipText = qacAccount.ClipText

                LI = New GlobalServerCalls.ACSBALCHK_CONTROL_LineItem

                With LI
                    ' LineNo holds the grid row index as text. The SetRowTag handler and
                    ' UpdateBalances turn it back into a row with CInt, so rows must not be
                    ' reordered or removed between building the list and applying the results.
                    .LineNo = i.ToString
                    .DistrictNo = DistrictNo
                    .YearNo = FY
                    .TransactionType = "PV"
                    .AcctClass = ClipText
                    If Me.qgPV.Rows(i).Cells(COLI_PAYMENT).Value Is Nothing OrElse Me.qgPV.Rows(i).Cells(COLI_PAYMENT).Value Is DBNull.Value Then
                        .Amount = "0"
                    Else
                        If Decimal.TryParse(Me.qgPV.Rows(i).Cells(COLI_PAYMENT).Value.ToString, amt) Then

                            ' When the row has an old account equal to its current account, only
                            ' the change in payment is checked: 125.50 over an old 100.00 gives
                            ' Floor(25.50 * 100) = 2550, and a lower new payment gives a negative
                            ' amount. Otherwise the full payment goes out, so 125.505 becomes
                            ' Floor(12550.5) = 12550 and fractions of a cent are dropped.
                            If Me.qgPV(COLN_AccountOld, i).Value IsNot Nothing AndAlso qgPV.GetCellValue(COLI_ACCTNUMBER, i).ToString = qgPV.GetCellValue(COLI_ACCOUNTOLD, i).ToString Then
                                'This row is from a PV entry that requires new approvals after an edit
                                Decimal.TryParse(Me.qgPV.Rows(i).Cells(COLI_PAYMENTOLD).Value.ToString, AmtOld)
                                .Amount = Format(Math.Floor((amt - AmtOld) * 100), "0")
                            Else
                                'if old accounts (account line changes), we need to re-verify it.
                                .Amount = Format(Math.Floor(amt * 100), "0")
                            End If
                        Else
                            ' A payment cell that does not parse as Decimal is sent as zero rather
                            ' than failing the row.
                            .Amount = "0"
                        End If
                    End If

                    .ProgramName = "PVPYMT"
                    .BudgetType = _BudgetTypeFlagPV
                End With
                'use pvinfo Key to allow finding the account row.
                TheSaveKey = ClipText.PadRight(50) & Format(i, "0000")
                ' SortedList.Add throws on a duplicate key, and the row suffix keeps keys apart
                ' when several rows share an account.
                GetSortedAccounts.Add(TheSaveKey, LI)
            Next

        Catch ex As Exception
            GetSortedAccounts = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Each call replaces _AccountsBulkValidation with a fresh instance for program PVPYMT, so
    ''' UpdateBalances afterwards reads the balances of this run. New errors are appended when
    ''' colErrors already holds entries; otherwise colErrors becomes the validator's own Errors
    ''' collection. Any exception turns the result into False.
    ''' </summary>
    Private Function GetMassValidations(ByRef sl As SortedList(Of String, GlobalServerCalls.ACSBALCHK_CONTROL_LineItem)) As Boolean

        Dim SuccessValue As Boolean = True
        Dim ValidationError As modGlobal.ValidationError
        Try
            ' The instance starts with the form's current override state, and because the field is
            ' handled with Handles clauses, its DisplayStatus, OverrideRequired and SetRowTag
            ' events reach the handlers below.
            _AccountsBulkValidation = New AccountsBulkValidation("PVPYMT", _IsOverrideMode)
            SuccessValue = _AccountsBulkValidation.GetMassValidations(sl, _BudgetTypeFlagPV)
            If colErrors IsNot Nothing AndAlso colErrors.Count > 0 Then
                For Each ValidationError In _AccountsBulkValidation.Errors
                    colErrors.Add(ValidationError)
                Next
            Else
                colErrors = _AccountsBulkValidation.Errors
            End If
        Catch ex As Exception
            SuccessValue = False
        End Try
        Return SuccessValue
    End Function
    ''' <summary>
    ''' Status messages from the validator, and from the batch info label further down, go to the
    ''' form's status display.
    ''' </summary>
    Private Sub _AccountsBulkValidation_DisplayStatus(msg As String) Handles _AccountsBulkValidation.DisplayStatus
        DisplayStatus(msg)
    End Sub
    ''' <summary>
    ''' Raised when an account needs an override. Clicking the override menu item runs its handler,
    ''' and whatever _IsOverrideMode holds afterwards is passed back through the ByRef argument, so
    ''' the validator continues with or without the override.
    ''' </summary>
    Private Sub _AccountsBulkValidation_OverrideRequired(ByRef IsOverrideMode As Boolean) Handles _AccountsBulkValidation.OverrideRequired
        Try
            OverridePWMenuItem.PerformClick()
            IsOverrideMode = _IsOverrideMode
        Catch ex As Exception
            'handled by EvalResult, let's process the next account.
        End Try
    End Sub
    ''' <summary>
    ''' Puts the validator's tag text on the grid row at index LineNo. A LineNo that is not numeric
    ''' or is out of range is dropped by the empty Catch.
    ''' </summary>
    Private Sub _AccountsBulkValidation_SetRowTag(LineNo As String, tagval As String) Handles _AccountsBulkValidation.SetRowTag
        Try
            qgPV.Rows(CInt(LineNo)).Tag = tagval
        Catch ex As Exception
            'handled by EvalResult, let's process the next account.
        End Try
    End Sub
    ''' <summary>
    ''' Clears the grid and fills 80 rows on one account made by FormatAcct from a fixed string,
    ''' with payments 1.00 to 80.00, descriptions "1 dollar", "2 dollars" and so on, and the same
    ''' use tax value on every row.
    ''' </summary>
    Private Sub LoadTestAccounts()
        Dim testAcct As String = qacAccount.FormatAcct("01000000000000000000043000000")
        qgPV.Focus()
        qgPV.Rows.Clear()
        qgPV.Rows.Add(80)
        For i As Integer = 1 To 80
            Dim lineNo As Integer = i - 1
            qgPV.Rows(lineNo).Cells(COLI_ACCTNUMBER).Value = testAcct
            qgPV.Rows(lineNo).Cells(COLI_PAYMENT).Value = Format(i, "0.00")
            ' IIf returns Object, so ToString is needed before joining the plural suffix to the
            ' text.
            qgPV.Rows(lineNo).Cells(COLI_DESCRIPTION).Value = i.ToString & " dollar" & IIf(i = 1, "", "s").ToString
            qgPV.Rows(lineNo).Cells(COLI_USETAXFLAG).Value = "Y - 7.25"
        Next
        ' Placing the current cell on the first payment lets the user arrow down through all rows,
        ' as the status message asks.
        qgPV.CurrentCell = qgPV.Rows(0).Cells(Me.COLI_PAYMENT)
        DisplayStatus("Arrow DOWN through all rows to Display Totals")
    End Sub
    Private Sub LoadTestAccounts_Click(sender As Object, e As EventArgs) Handles tsbLoadTestAccounts.Click
        LoadTestAccounts()
    End Sub
    ''' <summary>
    ''' Deletes every row whose account status is NoAccount. It walks from the last row up, so
    ''' removing a row never shifts the indexes still to be visited. The new-row placeholder is
    ''' skipped, and a failure on one row still lets the remaining rows be checked.
    ''' </summary>
    Private Sub RemoveBlankRows()
        Try
            Dim AR As Boolean = qgPV.AllowAddNew
            Dim nRecords As Integer = qgPV.RowCount
            If AR Then nRecords -= 1

            For i As Integer = nRecords - 1 To 0 Step -1
                Try
                    If GetAccountRowStatus(i) = AccountRowStatus.NoAccount Then
                        qgPV.RemoveRow(i)
                    End If
                Catch
                End Try
            Next
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Copies the budget balances from the last bulk validation into the balance column, and exits
    ''' quietly when no validation has run or none returned lines. A line with a nonzero error code
    ''' or error flag gets an empty balance. Otherwise the balance, which arrives in cents, is
    ''' divided by 100, so 1234567 shows as 12,345.67. Both branches write the line number into the
    ''' row-number column.
    ''' </summary>
    Private Sub UpdateBalances()
        Dim BudBal As Decimal

        Dim LI As GlobalServerCalls.ACSBALCHK_CONTROL_LineItem
        Dim slBalances As SortedList(Of String, GlobalServerCalls.ACSBALCHK_CONTROL_LineItem)

        Try

            If _AccountsBulkValidation Is Nothing Then Exit Sub
            slBalances = _AccountsBulkValidation.GetLineBalances
            If slBalances Is Nothing OrElse slBalances.Count = 0 Then Exit Sub

            For Each ListItem In slBalances
                LI = ListItem.Value
                Dim erCode As Integer
                Dim erFlag As Integer
                ' A code or flag that does not parse as an integer counts as no error.
                If (Integer.TryParse(LI.ResponseErrorCode, erCode) AndAlso erCode <> 0) OrElse (Integer.TryParse(LI.ResponseErrorFlag, erFlag) AndAlso erFlag <> 0) Then
                    qgPV.Rows(CInt(LI.LineNo)).Cells(COLI_BDGBAL).Value = ""
                    qgPV.Rows(CInt(LI.LineNo)).Cells(COLI_ROWNUMBER).Value = LI.LineNo
                Else
                    ' When the balance text does not parse, TryParse leaves BudBal at zero and
                    ' 0.00 is shown.
                    Decimal.TryParse(LI.ResponseAccountBalance, BudBal)
                    qgPV.Rows(CInt(LI.LineNo)).Cells(COLI_BDGBAL).Value = Format(BudBal / 100, "#,##0.00")
                    qgPV.Rows(CInt(LI.LineNo)).Cells(COLI_ROWNUMBER).Value = LI.LineNo
                End If
            Next
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Shows the sequence, warrant and row-number columns and paints their background orange. Any
    ''' failure is ignored.
    ''' </summary>
    Private Sub MakeMyColumnsVisible()
        Try
            With qgPV
                .Columns(COLI_SEQNO).Visible = True
                .Columns(COLI_WARRANTNO).Visible = True
                .Columns(COLI_ROWNUMBER).Visible = True
                .ChangeAColumnsBackColor(COLI_SEQNO, Color.Orange)
                .ChangeAColumnsBackColor(COLI_WARRANTNO, Color.Orange)
                .ChangeAColumnsBackColor(COLI_ROWNUMBER, Color.Orange)
            End With
        Catch
        End Try
    End Sub


    ''' <summary>
    ''' Grid focus changes are passed on to the shared TELTANORGridEnter and TELTANORGridLeave
    ''' handlers.
    ''' </summary>
    Private Sub qgPV_Enter(sender As Object, e As EventArgs) Handles qgPV.Enter
        TELTANORGridEnter(sender, e)
    End Sub

    Private Sub qgPV_Leave(sender As Object, e As EventArgs) Handles qgPV.Leave
        TELTANORGridLeave(sender, e)
    End Sub

    Private Sub UcBatchInfoLabel1_DisplayStatus(msg As String) Handles UcBatchInfoLabel1.DisplayStatus
        DisplayStatus(msg)
    End Sub

    ''' <summary>
    ''' Handles both the menu item and the toolbar button. Builds the whole CSV in memory, header
    ''' first, then one line per grid row that has account text with a nonempty ClipText. The user
    ''' then picks the target through SaveFileDialog1 and the file is written. The chosen folder and
    ''' file name are kept in modGlobal for the next export and the open-folder command. Any
    ''' exception is shown in an error box.
    ''' </summary>
    Private Sub tsmExport_Click(sender As Object, e As EventArgs) Handles tsmExport.Click, tsbExport.Click
        Try
            Dim sb As New StringBuilder()
            Dim Header As String = ""
            Dim data As String = ""
            Dim accountText As String = ""
            Dim columnKey As String = ""
            Dim strColonData As String = ""
            Dim csvFileName As String = "PV Export.csv"
            ' The grid's save location starts at the user's temp folder under the data path; a
            ' remembered export folder and file name from an earlier save take priority over it
            ' and over "PV Export.csv".
            qgPV.FileSaveLocation = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.TELTANORPathDataQCCUser & "\temp\"
            Dim folder As String = qgPV.FileSaveLocation
            Dim del As String = ","
            Dim hold As String = ""
            If folder = "" Then
                folder = qgPV.GetDefaultFileSaveLocation
            End If

            If _PVExportFolder <> "" Then
                folder = _PVExportFolder
            End If

            If _PVExportFilename <> "" Then
                csvFileName = _PVExportFilename
            End If

            ' The user may create a missing folder. If they decline or creation fails, the export
            ' still continues and the save dialog opens with that folder as its start.
            If My.Computer.FileSystem.DirectoryExists(folder) = False Then
                If MessageBox.Show("Folder" & vbCrLf & folder & vbCrLf & "not found",
                                "Export folder not found",
                                MessageBoxButtons.OKCancel,
                                MessageBoxIcon.Question,
                                MessageBoxDefaultButton.Button1,
                                "Create Folder", "Yes", "No", "Skip", "Abort", "Retry", "Ignore", 0, Nothing, Windows.Forms.HorizontalAlignment.Left, False, "OK", 0) = Windows.Forms.DialogResult.OK Then

                    Try
                        My.Computer.FileSystem.CreateDirectory(folder)
                    Catch ex As Exception
                        MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, "OK", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, Windows.Forms.HorizontalAlignment.Left, False, "OK", 0)
                    End Try
                End If
            End If

            ' A trailing backslash is added because the file name is joined to the folder by plain
            ' concatenation.
            If folder.EndsWith("\") = False Then
                folder = folder & "\"
            End If
            qgPV.FileSaveLocation = folder
            strColonData = folder & csvFileName

            ' The header has 17 fields and each data line appends values in this order. The fourth
            ' field, under Invoice Number, takes the row's Description cell, and Vendor Account
            ' and the three XAud fields are written empty.
            sb.Append("PV #").Append(del)
            sb.Append("Vendor").Append(del)
            sb.Append("Vendor Address").Append(del)
            sb.Append("Invoice Number").Append(del)
            sb.Append("Description2").Append(del)
            sb.Append("1099").Append(del)
            sb.Append(STR_UseTax).Append(del)
            sb.Append("Account").Append(del)
            sb.Append("Posted").Append(del)
            sb.Append(STR_Amount).Append(del)
            sb.Append("Vendor Account").Append(del)
            sb.Append("Separate Check").Append(del)
            sb.Append("Payment Due").Append(del)
            sb.Append(STR_DiscountFlag).Append(del)
            sb.Append("XAuditID").Append(del)
            sb.Append("XAudDate").Append(del)
            sb.Append("XAudTime")
            Header = sb.ToString()
            sb.Clear()

            Dim rowNumber As Integer

            For rowNumber = 0 To qgPV.Rows.Count - 1
                If Not qgPV.Rows(rowNumber).IsNewRow Then  ' Is Undefined, dont process
                    columnKey = Me.COLN_AcctNumber
                    accountText = modGlobal.GetCellValue_String(qgPV, rowNumber, -1, columnKey, "")
                    accountText = Trim(accountText)

                    'get the account no.

                    If Trim(accountText) <> "" Then
                        qacAccount.SetAccountText = accountText

                        If qacAccount.ClipText <> "" Then
                            ' A line break goes before every line but the first, so the body has
                            ' no trailing newline and is joined to the header with a single vbCrLf
                            ' when written.
                            If (sb.Length > 0) Then sb.AppendLine()
                            ' The PV number, vendor and vendor address come from the form header
                            ' and repeat on every line.
                            sb.Append(qtbPayvoucher.Text).Append(del)
                            sb.Append(VendorNumber).Append(del)
                            sb.Append(VendorAddress).Append(del)

                            columnKey = Me.COLN_Description
                            hold = modGlobal.GetCellValue_String(qgPV, rowNumber, -1, columnKey, "")
                            'Comma in the description shifts the columns of the PV. Data of next column is pushed into the description
                            'Double quotes were added to the beginning and end of the description field if it contains comma in it
                            'Created on : 05/12/2006
                            If hold.Contains(",") Then
                                hold = """" & hold & """"
                            End If
                            sb.Append(hold).Append(del)
                            columnKey = Me.COLN_Description2
                            hold = modGlobal.GetCellValue_String(qgPV, rowNumber, -1, columnKey, "")
                            'Comma in the description shifts the columns of the PV. Data of next column is pushed into the description
                            'Double quotes were added to the beginning and end of the description field if it contains comma in it
                            'Created on : 05/12/2006
                            If hold.Contains(",") Then
                                hold = """" & hold & """"
                            End If

                            sb.Append(hold).Append(del)

                            columnKey = Me.COLN_1099Flag
                            data = modGlobal.GetCellValue_String(qgPV, rowNumber, -1, columnKey, "")
                            sb.Append(data).Append(del)

                            columnKey = Me.COLN_UseTaxFlag
                            data = modGlobal.GetCellValue_String(qgPV, rowNumber, -1, columnKey, "")
                            ' Only the text before the first " - " is kept, so a cell holding "Y -
                            ' 7.25" exports as "Y".
                            If data.Contains(" - ") Then data = Trim(Mid(data, 1, InStr(data, " - ") - 1))

                            sb.Append(data).Append(del)
                            columnKey = Me.COLN_AcctNumber
                            If Trim(accountText) <> "" Then
                                qacAccount.SetAccountText = accountText
                                ' The account is written in qacAccount's formatted form and always
                                ' wrapped in double quotes.
                                accountText = """" & qacAccount.FormattedText & """"
                            End If
                            sb.Append(accountText).Append(del)
                            ' The Posted field takes the invoice date from the form header, the
                            ' same for every line.
                            sb.Append(FormatTELTANORDateString(qdpInvoiceDate.DateOnScreen)).Append(del)
                            columnKey = Me.COLN_NetPayment
                            hold = modGlobal.GetCellValue_String(qgPV, rowNumber, -1, columnKey, "")
                            'Comma in the description shifts the columns of the PV. Data of next column is pushed into the description
                            'Double quotes were added to the beginning and end of the description field if it contains comma in it
                            'Created on : 05/12/2006
                            If hold.Contains(",") Then
                                hold = """" & hold & """"
                            End If

                            sb.Append(hold).Append(del)
                            ' Empty Vendor Account field.
                            sb.Append(del & "")

                            If Me.qcbSeparateCheck.Checked Then
                                sb.Append("Y").Append(del)
                            Else
                                sb.Append("N").Append(del)
                            End If

                            ' A payment due date that converts to "00000000" is exported as an
                            ' empty field.
                            data = getCCYYMMDDStringFromDate(Me.qdpPaymentDue.DateOnScreen)
                            If data = "00000000" Then
                                data = ""
                            End If
                            sb.Append(data).Append(del)

                            columnKey = Me.COLN_DiscountFlag
                            ' Only a cell whose text equals Boolean.TrueString, "True", exports as
                            ' Y; any other text, including an empty cell, gives N.
                            Select Case modGlobal.GetCellValue_String(qgPV, rowNumber, -1, columnKey, "")
                                Case Boolean.TrueString
                                    sb.Append("Y").Append(del)
                                Case Else
                                    sb.Append("N").Append(del)
                            End Select

                            ' Empty XAuditID, XAudDate and XAudTime fields close the line.
                            sb.Append(del & "")
                            sb.Append(del & "")
                            sb.Append("")
                        End If
                    End If
                End If
            Next

            data = sb.ToString
            With SaveFileDialog1
                .CheckPathExists = True
                .DefaultExt = "csv"
                .DereferenceLinks = True
                .FileName = csvFileName
                .Filter = "Comma-separated files|*.csv|All files|*.*"
                .FilterIndex = 0
                .InitialDirectory = folder
                .OverwritePrompt = True
                .Title = "Save file"
                .ValidateNames = True

                ' Cancelling the dialog ends the export with nothing written and the remembered
                ' folder and file name unchanged.
                If .ShowDialog = Windows.Forms.DialogResult.Cancel Then
                    Exit Sub
                End If

                ' The path actually picked in the dialog is the one written and remembered.
                ' GetParentPath returns the folder without a trailing backslash, and the next
                ' export adds it back.
                strColonData = .FileName
                folder = My.Computer.FileSystem.GetParentPath(strColonData)
                modGlobal._PVExportFolder = folder
                modGlobal._PVExportFilename = My.Computer.FileSystem.GetFileInfo(strColonData).Name

            End With
            ' A StreamWriter opened on a path alone overwrites any existing file and writes UTF-8.
            Dim sw As New StreamWriter(strColonData)
            sw.Write(Header & vbCrLf & data)
            sw.Close()

            ' Yes opens Explorer with the new file selected, No passes the file path to Explorer,
            ' and any other answer only closes the box.
            Select Case MessageBox.Show("Data has been exported to " & vbCrLf & strColonData, "Export PV", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, "OK", "Open folder", "Open file with default application", "OK", "Abort", "Retry", "Ignore", 0, Nothing, Windows.Forms.HorizontalAlignment.Left, False, "OK", 0)
                Case Windows.Forms.DialogResult.Yes
                    Dim myProcess As New ProcessStartInfo()
                    myProcess.FileName = "Explorer.exe"
                    myProcess.Arguments = "/select,""" & strColonData & """"
                    myProcess.WorkingDirectory = folder
                    myProcess.WindowStyle = ProcessWindowStyle.Normal
                    Process.Start(myProcess)
                Case Windows.Forms.DialogResult.No
                    Process.Start("Explorer.exe", strColonData)
                Case Else
            End Select


        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, "OK", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, Windows.Forms.HorizontalAlignment.Left, False, "OK", 0)
        End Try
    End Sub
    ''' <summary>
    ''' Opens Explorer on the remembered export folder, falling back to the grid's save location or
    ''' its default location. The last exported file is selected when it still exists there. The
    ''' folder, with a trailing backslash, is stored back in the grid and in modGlobal. All errors
    ''' are ignored.
    ''' </summary>
    Private Sub tsmOpenExportFolder_Click(sender As Object, e As EventArgs) Handles tsbOpenExportFolder.Click, tsmOpenExportFolder.Click
        Try
            Dim strColonFileName As String = _PVExportFilename
            Dim folder As String = qgPV.FileSaveLocation

            If folder = "" Then
                folder = qgPV.GetDefaultFileSaveLocation
            End If

            If _PVExportFolder <> "" Then
                folder = _PVExportFolder
            End If

            If Not My.Computer.FileSystem.DirectoryExists(folder) Then
                If MessageBox.Show("Folder" & vbCrLf & folder & vbCrLf & "not found",
                                "Export folder not found",
                                MessageBoxButtons.OKCancel,
                                MessageBoxIcon.Question,
                                MessageBoxDefaultButton.Button1,
                                "Create Folder", "Yes", "No", "Skip", "Abort", "Retry", "Ignore", 0, Nothing, Windows.Forms.HorizontalAlignment.Left, False, "OK", 0) = Windows.Forms.DialogResult.OK Then

                    Try
                        My.Computer.FileSystem.CreateDirectory(folder)
                    Catch ex As Exception
                        MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, "OK", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, Windows.Forms.HorizontalAlignment.Left, False, "OK", 0)
                    End Try
                End If
            End If

            If Not folder.EndsWith("\") Then
                folder = folder & "\"
            End If
            qgPV.FileSaveLocation = folder
            modGlobal._PVExportFolder = folder

            'Select the file if we have one and it still exists
            If Trim(strColonFileName) <> "" Then
                If My.Computer.FileSystem.FileExists(folder & strColonFileName) Then
                    Dim myProcess As New ProcessStartInfo()
                    myProcess.FileName = "Explorer.exe"
                    ' Only the bare file name goes into the /select argument, with the folder set
                    ' as the working directory.
                    myProcess.Arguments = "/select,""" & strColonFileName & """"
                    myProcess.WorkingDirectory = folder
                    myProcess.WindowStyle = ProcessWindowStyle.Normal
                    Process.Start(myProcess)
                Else
                    Process.Start("Explorer.exe", folder)
                End If
            Else
                Process.Start("Explorer.exe", folder)
            End If

        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Shows the fiscal year in qtbFY. It uses the user's year by default, or the loaded record's
    ''' header year when the form is not adding a record and that year is numeric. The Finally block
    ''' writes qtbFY even when reading the record throws, so the user's year is shown then.
    ''' </summary>
    Private Sub SetFY()
        Try
            _currFY = TELTANORClass.UserYear

            If _mode <> TELTANOREnumerations.DATA_FORM_MODE.ADD_RECORD AndAlso CurrPVRecord IsNot Nothing AndAlso CurrPVRecord.HeaderRecord IsNot Nothing AndAlso IsNumeric(CurrPVRecord.HeaderRecord.Value.AphdYear) Then
                _currFY = CurrPVRecord.HeaderRecord.Value.AphdYear
            End If

        Catch
        Finally
            qtbFY.Text = _currFY
        End Try
    End Sub
    ''' <summary>
    ''' Places the batch info label, payment-due label and picker, discount label and box, and
    ''' percent label left to right after the batch number box. Each one starts exactly where the
    ''' previous one ends, with no gap.
    ''' </summary>
    Private Sub SetLefts()
        Try
            Dim nextLeft As Integer = qcbBatchNumber.Left + qcbBatchNumber.Width
            UcBatchInfoLabel1.Left = nextLeft
            nextLeft = nextLeft + UcBatchInfoLabel1.Width
            qlPaymentDue.Left = nextLeft
            nextLeft = nextLeft + qlPaymentDue.Width
            qdpPaymentDue.Left = nextLeft
            nextLeft = nextLeft + qdpPaymentDue.Width
            qlDiscount.Left = nextLeft
            nextLeft = nextLeft + qlDiscount.Width
            qtbDiscount.Left = nextLeft
            nextLeft = nextLeft + qtbDiscount.Width
            qlPercent.Left = nextLeft
        Catch ex As Exception
            'Left running off the toolstrip
        End Try
    End Sub
    ''' <summary>
    ''' Reads the GL begin and end values from the CSSF option record fetched through the socket
    ''' proxy. If reading the values fails, both ByRef arguments keep what the caller passed in. An
    ''' exception from the fetch itself is not caught here.
    ''' </summary>
    Private Sub GetGLBEGEND(ByRef GLBEG As String, ByRef GLEND As String)
        Dim CSSFOR As GlobalServerCalls.CSSFOptionRecord = GlobalServerCalls.GetCSSFOptionRecord(EntryPoint._MySocketProxy)
        Try
            GLBEG = CSSFOR.Value.GlBeg
            GLEND = CSSFOR.Value.GlEnd

        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Stops an account lookup. It closes the lookup and asks BackgroundWorker2 to cancel if it is
    ''' busy and not already cancelling. It then hides this button and restores the cursors and
    ''' status text. CancelAsync only sets CancellationPending; the worker stops only when its own
    ''' code checks that flag.
    ''' </summary>
    Private Sub tsbStopAccountLookup_Click(sender As Object, e As EventArgs) Handles tsbStopAccountLookup.Click
        Try
            CloseLookup()
            If BackgroundWorker2.IsBusy AndAlso BackgroundWorker2.CancellationPending = False Then
                ' CancelAsync throws InvalidOperationException when WorkerSupportsCancellation is
                ' False, so it is set first.
                BackgroundWorker2.WorkerSupportsCancellation = True
                BackgroundWorker2.CancelAsync()
            End If
            tsbStopAccountLookup.Visible = False
            Me.Cursor = System.Windows.Forms.Cursors.Default
            qgPV.Cursor = Cursors.Default
            tsPVInfo.Cursor = Me.Cursor
            DisplayStatus("")
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' The toolstrip shows a hand cursor over the stop button and goes back to the form's cursor
    ''' when the pointer leaves.
    ''' </summary>
    Private Sub tsbStopAccountLookup_MouseEnter(sender As Object, e As EventArgs) Handles tsbStopAccountLookup.MouseEnter
        tsPVInfo.Cursor = Cursors.Hand
    End Sub

    Private Sub tsbStopAccountLookup_MouseLeave(sender As Object, e As EventArgs) Handles tsbStopAccountLookup.MouseLeave
        tsPVInfo.Cursor = Me.Cursor
    End Sub

    Private Sub qgPV_KeyDown(sender As Object, e As KeyEventArgs) Handles qgPV.KeyDown

    End Sub

    ''' <summary>
    ''' Moves to the same column one row down or up with the arrow keys, but only while the current
    ''' cell is in the column at index 3. It opens the new cell for editing with its text selected.
    ''' Nothing happens with one row or fewer, and moves stop at the first and last rows.
    ''' </summary>
    Private Sub txtDesc_KeyDown(sender As Object, e As KeyEventArgs)
        Try
            If Me.qgPV.Rows.Count <= 1 Then Exit Sub

            ' Get row index and column index.
            Dim rowIndex As Integer = Me.qgPV.CurrentRow.Index
            Dim colIndex As Integer = Me.qgPV.CurrentCell.ColumnIndex

            ' Skip if not a valid row index.
            If rowIndex < 0 Then Exit Sub

            ' Process key-down.
            If colIndex <> 3 Then
                Exit Sub
            End If

            If e.KeyCode = Windows.Forms.Keys.Down Then
                If rowIndex < qgPV.Rows.Count - 1 Then

                    Me.qgPV.CurrentCell = qgPV.Rows(rowIndex + 1).Cells(colIndex)
                    Me.qgPV.BeginEdit(True)
                End If
            ElseIf e.KeyCode = Windows.Forms.Keys.Up Then
                If rowIndex > 0 Then

                    Me.qgPV.CurrentCell = qgPV.Rows(rowIndex - 1).Cells(colIndex)
                    Me.qgPV.BeginEdit(True)

                End If
            End If
        Catch

        End Try
    End Sub
End Class
