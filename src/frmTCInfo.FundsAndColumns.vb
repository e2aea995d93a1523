Imports System.ComponentModel
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORNetBase.CoreRoutines
Imports TELTANORSystem.TELTANORNetBase.TELTANORClass
Imports TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy

Partial Public Class frmTCInfo
    Inherits System.Windows.Forms.Form
    REM - NOTE - This file should contain all forms events and functions

#Region "Form Events"


    Private Sub qcbBatchNumber_SelectedIndexChanged(sender As Object, e As EventArgs) Handles qcbBatchNumber.SelectedIndexChanged
        If _FormLoaded Then

            'Mark form data as changed
            If Mode = DATA_FORM_MODE.ADD_ONLY_MODE Then
                ' In add mode any selection change marks the form dirty; in edit mode a blank
                ' selection does not.
                SetDirtyFlag()  'V-6
            ElseIf Mode = DATA_FORM_MODE.EDIT_MODE Then
                'Mark the form data dirty if the value is not blank only
                If BlankStringValue(qcbBatchNumber.Text) = False Then
                    SetDirtyFlag()
                End If
            End If
        End If

        '05.23.2012 Plat-146 only enable the due date if this is an X type of batch. Disable in all other cases.
        '          Only allow the due date to be saved if this is an X type of batch.
        qdpPaymentDue.Enabled = False
        ' Disabled first so that any path not matching an X batch leaves the due date locked.
        qdpPaymentDue.Editable = False
        qdpPaymentDue.DateTextBox.TabStop = False

        '05.23.2012 - Plat-146 enable the due date for X type of batch only when adding/editing only
        If qcbBatchNumber.Visible = True AndAlso _mode = 0 Then
            'Do nothing. This form is being created.
        ElseIf qcbBatchNumber.SelectedIndex >= 0 Then
            Try
                ' TryCast yields Nothing when the tag is not batch metadata, which the check below
                ' treats as not an X batch.
                Dim batch As GlobalServerCalls.BatchMetaData = TryCast(qcbBatchNumber.ListItemTag(qcbBatchNumber.SelectedIndex), GlobalServerCalls.BatchMetaData)
                '01062021 PRG-15: Update check to allow a non-zero batch to be set as the revolving
                '                 batch number in a system option and us "X" instead of 0000 in this batch case
                If Not batch Is Nothing AndAlso Trim(batch.BatchType) = "X" And _APDCTLUserSec.Allow_a_Non_Zero_Batch_to_be_the_Revolving_Batch Then
                    '09.28.2021 For jira 1233 adding check for system option for allowing a non zero batch to be used as the revolving batch 'PRG-15
                    qdpPaymentDue.Enabled = True
                    qdpPaymentDue.Editable = True
                    qdpPaymentDue.DateTextBox.TabStop = True
                End If
            Catch ex As Exception

            End Try
        End If

        ' The open batch list is fetched only on first use, and later selections reuse it.
        If _OpenBatches Is Nothing Then
            _OpenBatches = GlobalServerCalls.GetOpenBatches(EntryPoint._MySocketProxy, New GlobalServerCalls.GetOpenBatchesParms(UserDiNo, UserYear))
        End If
        'Enable the payment due date column if this is an X batch
        qdpPaymentDue.Enabled = False
        qdpPaymentDue.Editable = False
        qdpPaymentDue.DateTextBox.TabStop = False
        If qcbBatchNumber.Visible = True And Mode = 0 Then
        ElseIf qcbBatchNumber.SelectedIndex >= 0 Then
                Try
                    Dim MyBatch As String = Trim(qcbBatchNumber.Text)
                    ' Only the first four characters are treated as the batch number, e.g. "0012 -
                    ' Supplies" gives "0012"; text like "12 - X" fails IsNumeric and exits with
                    ' the due date left disabled.
                    MyBatch = Mid(MyBatch, 1, 4)
                    If IsNumeric(MyBatch) = False Then Exit Sub
                    ' Normalised the same way as each batch number at 77 so the two compare equal.
                    MyBatch = GetFixedLengthString(MyBatch, 4, "0"c, False)

                    'Check for a revolving batch
                    For Each b As GlobalServerCalls.BatchMetaData In _OpenBatches
                    Dim BN As String = GetFixedLengthString(b.BatchNumber, 4, "0"c, False)
                    If MyBatch = BN Then
                        'Plat-146 Enable the revolving effective date if this is an X type of batch.
                        If b.BatchType = "X" AndAlso _APDCTLUserSec.Allow_a_Non_Zero_Batch_to_be_the_Revolving_Batch = True Then

                            '09.28.2021 For jira 1233 adding check for system option for allowing a non zero batch to be used as the revolving batch 'PRG-15
                            qdpPaymentDue.Enabled = True
                            qdpPaymentDue.Editable = True
                            qdpPaymentDue.DateTextBox.TabStop = True
                        End If
                        ' The first matching batch decides, and later entries are not checked.
                        Exit For
                    End If
                    Next
                Catch ae As System.ArgumentOutOfRangeException
                Catch ex As Exception

                End Try
        End If


    End Sub

    Private Sub qcbBatchRefresh_Click(sender As Object, e As EventArgs) Handles qcbBatchRefresh.Click
        _ReadyToProcessData = True
        GetAllOpenBatches()
        GetOpenBatches()
    End Sub

    Private Sub BackgroundWorker2_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles BackgroundWorker2.RunWorkerCompleted

        tsbStopAccountLookup.Visible = False
        Me.Cursor = Cursors.Default
        qgTC.Cursor = Cursors.Default
        tsPVInfo.Cursor = Me.Cursor
    End Sub

    Private Sub BackgroundWorker2_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker2.DoWork
        ' Do some time-consuming work on this thread.
        Dim clipText As String = ""
        ' Polls every 100 ms until the lookup returns non-blank text, and "Stop now" is the value
        ' that means the lookup was cancelled. The stop button's cancel also ends the loop.
        While clipText.Trim.Length <= 0
            If BackgroundWorker2.CancellationPending Then
                e.Cancel = True
                Exit Sub
            End If
            clipText = GLLookupWrapper.AccountReturned
            System.Threading.Thread.Sleep(100)
        End While
        UpdateAccountClass(clipText)
    End Sub

    Private Sub UpdateAccountClass(ByVal clipText As String)
        ' DoWork runs off the UI thread, so the grid update is marshalled back with BeginInvoke.
        Me.BeginInvoke(New UpdateAcctClassClipText(AddressOf UpdateClipText), clipText)
        Application.DoEvents()
    End Sub

    Private Sub UpdateClipText(ByVal clipText As String)
        If clipText = "Stop now" Then
            DisplayStatus("Account lookup canceled")
            tsbStopAccountLookup.Visible = False
            Me.Cursor = Cursors.Default
            qgTC.Cursor = Cursors.Default
            tsPVInfo.Cursor = Me.Cursor
        Else
            ' The binding source is moved to the grid's current row first so that the account is
            ' written to that row.
            Me._PVDetailBindingSource.Position = qgTC.GetCurrentRow
            CType(Me._PVDetailBindingSource.Current, DataRowView).Item("colAcctNumber") = qacAccount.FormatAcct(clipText)
            qgTC.Focus()
            qgTC.CurrentCell.Selected = True
            ' Passing True selects the whole cell text when editing starts.
            qgTC.BeginEdit(True)
            PopulateAccountClassCombo(qacAccount, clipText, False)
        End If
    End Sub

    Private Function ValidateAccount(ByVal RowIndex As Integer, ByRef sMsg As String) As Boolean
        Dim sMethod As String = "frmTCInfo.ValidateAccount[" & RowIndex.ToString & "]"
        Dim sFormattedAcct As String = ""
        Dim sAcctClass As String = GetUnformattedAcctClass(RowIndex)
        Dim sDINo As String = UserDiNo
        Dim sFiscalYear As String = UserYear
        Dim sModuleCode As String = "TC"
        Dim dblTransAmount As Double = 0
        Dim bRet As Boolean
        Dim ValidationResults As AccountClassValidator.AccountClassFullValidationInfo = Nothing

        'Determine if the account class is valid for this row
        sMsg = ""
        ' sMsg is cleared before this call, so on False the caller sees only this row's message.
        bRet = ValidateAccountClass(sDINo, sFiscalYear, sModuleCode, sAcctClass, sMsg, False, dblTransAmount, RowIndex.ToString, ValidationResults, sMethod)
        If bRet = False Then
            Return False
        End If

        'Set the account class and post type on the row
        sFormattedAcct = qacAccount.FormatAcct(sAcctClass)
        PopulateAccountClassCombo(qacAccount, sFormattedAcct, False)
        Return True

    End Function

    Protected Friend Sub CheckFundsAvailability(ByVal strAcctClass As String, ByVal lngPayment As Long, ByVal strBudgetType As String)

        'Display the funds available for the given account class
        Dim strOutput As String
        Dim sFiscalYear As String
        Dim strHold As String

        booPaymentChange = False

        'Workaround for vb bug where formatted (displayed text) holds unformatted text - formatted contains no characters
        'so the entire account class is unavailable. Set formatted text to the string extracted from the display grid, so that 
        'the control's clip text will contain the full account class
        sFiscalYear = GetFullYear(UserYear)
        ' This must be set before ClipText is read on the next line.
        qacAccount.FormattedText = strAcctClass 'Workaround for vb bug
        ' Padding with 50 spaces and then taking 50 characters makes the account field exactly 50
        ' wide, whether it started shorter or longer.
        strAcctClass = Strings.Left(qacAccount.ClipText & Space(50), 50)
        ' Left-pads the payment with zeros to exactly 16 characters, e.g. 1250 becomes
        ' "0000000000001250".
        strHold = Strings.Right(New String("0"c, 16) & lngPayment, 16)
        'ServerFunction	:	Checks to see whether the payment being requested
        '					is in fact available before blocking the funds.
        'Parm Delimited	:	0=DI#,3N   1=Fiscal Year,4N   2=Account,50C
        '					3=Payment,16N   4=Budget Type,3C

        strOutput = Strings.Right("000" & UserDiNo, 3) & sFiscalYear & strAcctClass & strHold & strBudgetType & "PVPYMT"

        Dim sProgressTitle As String = "frmTCInfo.CheckFundsAvailability GLD.GLD.GENERAL.32.03.00"
        If __ServerCallInProgress Then
            If DontWaitForServer = False AndAlso Not _IsProcessing Then
                ServerCallInProgressLogger(sProgressTitle & " waiting for an in-progress server call to complete", False, True)
                Do While __ServerCallInProgress
                    Application.DoEvents()
                    'Wait for existing server call to complete
                Loop
                ServerCallInProgressLogger(sProgressTitle & " is OK to continue", False, True)
            Else
                'do nothing
            End If
        End If
        ' When another call is still running and DontWaitForServer is set, or this form's own call
        ' is the one waiting, nothing is sent and the row's fund status stays unchanged.
        If Not __ServerCallInProgress Then
            __ServerCallInProgress = True
            ServerCallInProgressLogger(sProgressTitle, True, False)

            _SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
            _SCB.ResetRecords()
            AddHandler _SCB.NotifyReceiveComplete, AddressOf ProcessFundsAvailability
            AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
            ' Set before SendCommand so that a quick reply clearing the flag is not then
            ' overwritten.
            _IsProcessing = True
            Dim p As New ServerTaskInfo("GLD", "GLD", "GENERAL")
            _MySocketProxy.SendCommand(p, New ServerCommandInfo(p, "32", "03", "00", "Y", strOutput))

            ' The wait spins with DoEvents until ProcessFundsAvailability or HandleTimeout clears
            ' _IsProcessing, so other form events can run while it waits.
            Do While _IsProcessing
                Application.DoEvents()
            Loop

            __ServerCallInProgress = False
            ServerCallInProgressLogger(sProgressTitle, False, False)

        End If
    End Sub

    Private Sub HandleTimeout(sender As Object)
        Try
            ' Any of these receive handlers may be attached at the time of the timeout, so all of
            ' them are removed.
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessTCInfo
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessDuplicateInvoice
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessFundsAvailability
        Catch ex As Exception

        End Try

        Try
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch ex As Exception
        End Try
        ' Releases the wait loop in CheckFundsAvailability.
        _IsProcessing = False
        _mainForm.DisplayStatus("Server timed out", "", False, False)
    End Sub

    Protected Friend Sub ProcessFundsAvailability(sender As Object, ByRef MH As MessageHeaderNET, strInfo As String, ServerReqStatus As ServerRequestStatus)
        'Update the display according to the retrieved information
        Dim GLDTaskID As String
        Dim strAmount As String
        Dim strTransAmount As String

        GLDTaskID = "GLD.GLD.GENERAL.32.03"

        'Display the funds availability information
        If Trim(MH.strTask_App) & "." & Trim(MH.strTask_Module) & "." & Trim(MH.strTask_Task) & "." & _
           MH.strCmd & "." & MH.strOption = GLDTaskID Then
            If MH.strCmd = "32" Then
                RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessFundsAvailability
                RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
                ' Only a reply with command "32" detaches this handler and ends the wait at 326;
                ' replies for other tasks leave it attached and the loop waiting.
                _IsProcessing = True
                ' Replies with any other status leave the grid and buttons untouched but still end
                ' the wait.
                If MH.strStatus = "03" Then

                    'Display the information
                    'Plat-34
                    strAmount = Mid(strInfo, 87, 13) & "." & Mid(strInfo, 100, 2)
                    ' Characters 87-99 are the whole amount and 100-101 the cents (Mid is
                    ' 1-based), e.g. "0000000012345" and "67" give 12345.67 before currency
                    ' formatting.
                    strAmount = FormatCurrency(strAmount, 2)
                    'Platt-34
                    strTransAmount = Mid(strInfo, 71, 13) & "." & Mid(strInfo, 84, 2)
                    ' Characters 71-83 and 84-85 form the transaction amount the same way.
                    strTransAmount = FormatCurrency(strTransAmount, 2)
                    ' Characters 68-69 hold the two-letter fund status matched in the Select
                    ' below.
                    strFundStatus = Mid(strInfo, 68, 2)
                    strFundErrorMsg = ""
                    'checks to see if users have permission to save before enabling save buttons
                    tsbSaveandReturn.Enabled = _ApplicationWritable
                    tsbSaveandStay.Enabled = _ApplicationWritable

                    qgTC.Rows(qgTC.GetCurrentRow).Cells(C_COL_FUNDSTATUS).Value = strFundStatus
                    Select Case strFundStatus
                Case "OK"
                        qgTC.Rows(qgTC.GetCurrentRow).Cells(C_COL_OVERDRAWNAMT).Value = "" 'Plat-52
                        qgTC.Rows(qgTC.GetCurrentRow).Cells(C_COL_REMAINBAL).Value = strAmount
                        DisplayStatus("Your remaining balance is " & qgTC.Rows(qgTC.GetCurrentRow).Cells(C_COL_REMAINBAL).Value)
                        ' Even rows get the default colour and odd rows the alternating one, which
                        ' clears any earlier yellow or red on this cell.
                        If qgTC.GetCurrentRow Mod 2 = 0 Then
                            qgTC.Rows(qgTC.GetCurrentRow).Cells(qgTC.GetCurrentColumn).Style.BackColor = qgTC.DefaultCellStyle.BackColor
                        Else
                            qgTC.Rows(qgTC.GetCurrentRow).Cells(qgTC.GetCurrentColumn).Style.BackColor = qgTC.AlternatingRowsDefaultCellStyle.BackColor
                        End If
                        qgTC.Rows(qgTC.GetCurrentRow).Cells(C_COL_OVERDRAWNAMT).Style.BackColor = qgTC.Rows(qgTC.GetCurrentRow).Cells(qgTC.GetCurrentColumn).Style.BackColor

                Case "BW"
                        qgTC.Rows(qgTC.GetCurrentRow).Cells(C_COL_OVERDRAWNAMT).Value = strTransAmount
                        qgTC.Rows(qgTC.GetCurrentRow).Cells(C_COL_REMAINBAL).Value = strAmount
                        strFundErrorMsg = "Warning: insufficient funds, you are overdrawn by " &
                                        qgTC.Rows(qgTC.GetCurrentRow).Cells(C_COL_OVERDRAWNAMT).Value & ", your remaining balance is " &
                                        qgTC.Rows(qgTC.GetCurrentRow).Cells(C_COL_REMAINBAL).Value

                        qgTC.Rows(qgTC.GetCurrentRow).Cells(qgTC.GetCurrentColumn).Style.BackColor = Color.Yellow
                        DisplayStatus(strFundErrorMsg)

                Case "BE", "SE"
                        qgTC.Rows(qgTC.GetCurrentRow).Cells(C_COL_OVERDRAWNAMT).Value = strTransAmount
                        qgTC.Rows(qgTC.GetCurrentRow).Cells(C_COL_REMAINBAL).Value = strAmount
                        strFundErrorMsg = "Error: insufficient funds, you are overdrawn by " &
                                        qgTC.Rows(qgTC.GetCurrentRow).Cells(C_COL_OVERDRAWNAMT).Value & ", your remaining balance is " &
                                        qgTC.Rows(qgTC.GetCurrentRow).Cells(C_COL_REMAINBAL).Value
                        tsbSaveandReturn.Enabled = False
                        tsbSaveandStay.Enabled = False
                        ' Override mode shows pink instead of red, but saving is disabled either
                        ' way.
                        If _IsOverrideMode = True Then
                            qgTC.Rows(qgTC.GetCurrentRow).Cells(qgTC.GetCurrentColumn).Style.BackColor = Color.Pink
                        Else
                            qgTC.Rows(qgTC.GetCurrentRow).Cells(qgTC.GetCurrentColumn).Style.BackColor = Color.Red
                        End If
                        DisplayStatus(strFundErrorMsg)

                Case "LE"
                        strFundErrorMsg = "Lockout found for account class - cannot post"
                        ' "LE" and "NA" colour cell 9, not the current cell, and write no amounts.
                        qgTC.Rows(qgTC.GetCurrentRow).Cells(C_COL_OVERDRAWNAMT).Style.BackColor = Color.Red
                        DisplayStatus(strFundErrorMsg)

                Case "NA"
                        strFundErrorMsg = "Budget blocking not installed/active for this district " &
                        UserDiNo & ", and year " & UserYear
                        qgTC.Rows(qgTC.GetCurrentRow).Cells(C_COL_OVERDRAWNAMT).Style.BackColor = Color.Red
                        DisplayStatus(strFundErrorMsg)
                    End Select
                    booFirstMsg = True
                    '02.04.2009 Budget blocking check ends here

                End If
                _IsProcessing = False
            End If

        End If

    End Sub

#End Region


#Region "Grid Events"


    Private Sub mnuDefaultColumnOrder_Click(sender As Object, e As EventArgs) Handles mnuDefaultColumnOrder.Click
        'Restore the default column order on the grid
        Try
            With qgTC
                .SuspendLayout()
                For i As Integer = 0 To .ColumnCount - 1
                    ' Restores order by each column's position in the Columns collection.
                    .Columns(i).DisplayIndex = i
                Next
                .ResumeLayout()
            End With
        Catch ex As Exception

        End Try
    End Sub

    Private Sub mnuDefaultColumnWidths_Click(sender As Object, e As EventArgs) Handles mnuDefaultColumnWidths.Click
        'Restore the default column widths
        Try
            With qgTC
                .SuspendLayout()
                For Each c As DataGridViewColumn In .Columns
                    ' Widths come from the column name, so a renamed column falls back to 100.
                    c.Width = DefaultColumnWidth(c.Name)
                Next
                .ResumeLayout()
            End With
        Catch ex As Exception

        End Try
    End Sub

    Private Sub mnuAutoSizeColumns_Click(sender As Object, e As EventArgs) Handles mnuAutoSizeColumns.Click
        'Auto size all columns based on the size of the column's contents
        'Reset the heights so taht the widths will be autocalculated when displayed
        With qgTC
            Try
                For Each r As DataGridViewRow In .Rows
                    r.Height = .RowHeight
                Next
                ' The header height can only be set while the size mode is not AutoSize; AutoSize
                ' is restored at 388.
                .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.EnableResizing
                ' Header height is the grid's row height plus 3.
                .ColumnHeadersHeight = .RowHeight + 3
                .AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)
                If .Columns.Item("colAcctNumber") IsNot Nothing Then
                    Dim iCol As Integer = .Columns.Item("colAcctNumber").Index
                    Dim f As Font = .Columns.Item(iCol).InheritedStyle.Font
                    ' The account column is sized from its text width instead of auto-size,
                    ' overriding what AutoResizeColumns gave it.
                    Dim accountColumnWidth As Integer = GetGridColumnHeaderTextWidth(qgTC, "", iCol, f, 3, "X"c)
                    If .Columns.Item("colAcctNumber").Width <> accountColumnWidth Then
                        .Columns.Item("colAcctNumber").Width = accountColumnWidth
                    End If
                End If
                .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize

            Catch ex As Exception

            End Try
        End With
    End Sub

    Private Sub mnuAutoSizeColumn_Click(sender As Object, e As EventArgs) Handles mnuAutoSizeColumn.Click
        'Auto size the selected column width based on the size of the column's contents
        With qgTC
            If .CurrentCell Is Nothing Then
                Return
            End If
            Try
                If .CurrentCell.OwningColumn.Name = "colAcctNumber" Then
                    Dim iCol As Integer = .Columns.Item("colAcctNumber").Index
                    Dim f As Font = .Columns.Item(iCol).InheritedStyle.Font
                    Dim accountColumnWidth As Integer = GetGridColumnHeaderTextWidth(qgTC, "", iCol, f, 3, "X"c)
                    If .Columns.Item(iCol).Width <> accountColumnWidth Then
                        .Columns.Item(iCol).Width = accountColumnWidth
                    End If
                Else
                    .AutoResizeColumn(.CurrentCell.ColumnIndex, DataGridViewAutoSizeColumnMode.AllCells)
                End If
            Catch ex As Exception

            End Try
        End With
    End Sub

    Private Sub mnuAutoSizeRows_Click(sender As Object, e As EventArgs) Handles mnuAutoSizeRows.Click
        'Auto size all rows based on the height of the row's contents
        With qgTC
            Try
                .AutoResizeRows(DataGridViewAutoSizeRowsMode.AllCells)
            Catch ex As Exception
            End Try
        End With
    End Sub

    Private Sub mnuAutoSizeSelectedRow_Click(sender As Object, e As EventArgs) Handles mnuAutoSizeSelectedRow.Click
        'Auto size the selected row based on the height of the row's contents
        With qgTC
            Try
                ' Return here when no row is current or the current row has a negative index.
                If .CurrentRow Is Nothing OrElse .CurrentRow.Index < 0 Then
                    Return
                End If
                .AutoResizeRow(.CurrentRow.Index, DataGridViewAutoSizeRowMode.AllCells)
            Catch ex As Exception

            End Try
        End With
    End Sub


    'modGrid replacement
    Private Function DefaultColumnWidth(ByVal colname As String) As Integer
        'Return the default width for the given column name

        Select Case colname
            Case "colAcctLookup"
                Return WM_ENDSESSION
            Case "colAcctNumber"
                Return 300
            Case "colPayment"
                Return 80
            Case "colDescription"
                Return 190
            Case "colUseTax"
                Return 100
            Case "colUseTaxAmt"
                Return 80
            Case "col1099"
                Return 70
            Case "colNetPayment"
                Return 80
            Case "colBdgBal"
                Return 140
            Case "colOverdrawnAmt"
                Return 100
            Case "colRemainBal"
                Return 100
            Case "colfundStatus"
                Return 100
            Case Else
                Return 100
        End Select
    End Function

#End Region

End Class
