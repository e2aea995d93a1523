' Shows a purchase order's account lines in the payments grid and opens the payment change dialog
' for the selected line. DisplayPurchaseOrderRecord fills the header fields, builds one grid row
' per account line, stores each line's AccountClassInfo in the row's Tag, loads balances from the
' server and picks the current line. ShowPOPaymentMaintenanceScreen reads that Tag back, runs the
' change-mode checks on the vendor, PO and batch, and then creates or reuses _frmChangePOPaymentsX
' with the form's shared Curr* records. The grid must therefore be filled by
' DisplayPurchaseOrderRecord before the maintenance screen is opened. The smaller lookups map an
' account line number to a grid row index, an AccountInfo index or an AccountInfo entry.
#Region "Option Statements"
Option Compare Binary
Option Explicit On
#End Region
Imports CybeLia.POTransactionX
Imports CybeLia.modGlobal
Imports QSSNETPOReqLookup
Imports TELTANORNetRestClients
Imports TELTANORNetRestClients.DTO.Finance
Imports TELTANORNetRestClients.DTO.Finance.AccountsPayable
Imports QSSNETShared.Global_Variables
Imports QSSNETShared.frmSelectionForm
Imports TELTANORSystem
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORNetBase.TELTANORClass
Imports TELTANORSystem.Databases
Imports TELTANORSystem.GUI.Controls
Imports QSSNETControls
Imports CybeLia.POManager


Partial Public Class frmPOPaymentsX
    Inherits Form
    Implements IDataForm

    ''' <summary>
    ''' Opens the payment maintenance dialog for the selected account line. Change mode must first
    ''' pass every check below: approved PO, usable vendor, PO not cancelled, printed if required,
    ''' payment unpaid, and batch rules. Any failing check shows a status message and returns before
    ''' the dialog is touched. Delete and add modes skip straight to the dialog.
    ''' </summary>
    Private Sub ShowPOPaymentMaintenanceScreen(ByVal resetAmountsInChangeMode As Boolean, ByVal isLastPaymentLine As Boolean)
        Dim ex As Exception
        If Mode = TELTANOREnumerations.DATA_FORM_MODE.TRANSACTION_MODE_CHANGE Then
            If IsThisPOApproved(True) Then
                Try
                    If CurrVendorRecord IsNot Nothing Then
                        ' A deleted vendor only produces a warning when the user's
                        ' DeletedVendorFlag right is set; without that right the change is
                        ' refused.
                        If HPYesNoToBoolean(CurrVendorRecord.Value.Deleted) Then
                            If UserSecurityManager.USERSEC_POPYMT.DeletedVendorFlag Then
                                MsgBox("WARNING!" & vbNewLine & "The Vendor associated with this PO has been deleted.", MsgBoxStyle.Exclamation, "Vendor Deleted Warning")
                            Else
                                DisplayStatus("Vendor has been deleted. Option not allowed")
                                Exit Sub
                            End If
                        End If
                    Else
                        ' A missing vendor record does not stop the change; it only limits the
                        ' payment types offered later.
                        DisplayStatus("Vendor Information couldn't be obtained. Payment type choices will be limited.")
                    End If
                Catch ex
                End Try

                If CurrPOReqHeaderRecord IsNot Nothing Then
                    If CurrPOReqHeaderRecord.Value.Status = POReqHeaderRecord.POR_STATUS_CANCELLED Then
                        DisplayStatus("PO has been cancelled. Cannot enter payments")
                        Exit Sub
                    End If
                End If
                If CurrPOReqHeaderRecord IsNot Nothing Then
                    If UserSecurityManager.USERSEC_POPYMT.POMustBePrinted Then
                        ' A zero DatePrinted means the PO was never printed, which blocks the
                        ' change only when the POMustBePrinted right is on.
                        If isZeroDate(CurrPOReqHeaderRecord.Value.DatePrinted) Then
                            DisplayStatus("This purchase order has not been printed. Cannot continue.")
                            Exit Sub
                        End If
                    End If
                End If
            Else
                ' Not approved: nothing else runs, not even the dialog.
                Exit Sub
            End If
        End If

        If Mode = TELTANOREnumerations.DATA_FORM_MODE.TRANSACTION_MODE_CHANGE Then
            ' A non-zero DatePaid marks the payment as paid, and paid lines are never editable.
            If Not isZeroDate(CurrPOPaymentRecord.Value.DatePaid) Then
                DisplayStatus("Can't change a paid transaction")
                Exit Sub
            End If

            ' Batch checks apply only outside a manual batch environment.
            If CurrBatchEnvironment.BatchType <> GlobalServerCalls.BatchEnvironment.BatchTypes.BatchType_Manual Then
                If CurrPOPaymentRecord IsNot Nothing Then
                    ' Reloads the payment's batch from the server by its batch number so the
                    ' open/kind checks below use current batch state.
                    CurrPOPaymentRecord.Batch = GlobalServerCalls.GetBatchRecord(EntryPoint._MySocketProxy, New GlobalServerCalls.GetBatchRecordParms(UserDiNo, UserYear, CurrPOPaymentRecord.Value.Batch.ToString))
                End If

                ' Liquidated and down-payment lines bypass all batch-state checks.
                If CurrPOPaymentRecord.Value.Status <> POPaymentRecord.POP_STATUS_LIQUIDATED _
                AndAlso CurrPOPaymentRecord.Value.Status <> POPaymentRecord.POP_STATUS_DOWNPAYMENT Then
                    If CurrPOPaymentRecord.Batch IsNot Nothing Then
                        If CurrPOPaymentRecord.Batch.BatchType = GlobalServerCalls.BatchEnvironment.BatchTypes.Standard Then
                            ' Standard batches must still be open to change a line in them;
                            ' expense batches are not checked.
                            If CurrPOPaymentRecord.Batch.Status <> GlobalServerCalls.BatchRecord.BatchStatus.OPEN Then
                                DisplayStatus("Can't change transaction line since the batch is not open")
                                Exit Sub
                            End If
                        ElseIf CurrPOPaymentRecord.Batch.BatchType = GlobalServerCalls.BatchEnvironment.BatchTypes.Expense Then
                            'no need to check for this type of batch.
                        End If
                        ' Batches numbered 9000 and above need both super_user_flag "Y" and the
                        ' CanUse9xxx right. For example, batch 9001 with a super user who lacks
                        ' CanUse9xxx is refused.
                        If CurrPOPaymentRecord.Value.Batch > 8999 Then
                            If _BCUPDTUserSec.super_user_flag <> "Y" OrElse (Not UserSecurityManager.USERSEC_POPYMT.CanUse9xxx) Then
                                DisplayStatus("Can't change from a batch over 8999")
                                Exit Sub
                            End If
                        End If
                        ' For X-kind batches under due-date control, only a blank, to-be-scheduled
                        ' or released due-date status lets the change go on. Any other status is
                        ' refused and shown by its description.
                        If CurrPOPaymentRecord.Batch.Value.Kind = GlobalServerCalls.BatchRecord.XBAT_KIND Then
                            If CurrPOPaymentRecord.Batch.Value.XDateCtl = QSSNETShared.Global_Variables.BCTL_YES Then
                                Dim XDD As String = Trim(CurrPOPaymentRecord.Value.XDdStatus).ToUpper
                                If XDD <> "" _
                                AndAlso XDD <> POPaymentRecord.XDD_TO_BE_SCHEDULED _
                                AndAlso XDD <> POPaymentRecord.XDD_RELEASED Then
                                    Dim xddText As String = APPTCDInfo.DueDateStatusDesc(Trim(CurrPOPaymentRecord.Value.XDdStatus).ToUpper)
                                    DisplayStatus("Can't change this payment because the 'X' batch status is " & xddText)
                                    Exit Sub
                                End If
                            End If
                        End If
                    End If
                End If

            End If

            Try
                ' A future PO date only warns; any error while reading the date is ignored so the
                ' dialog still opens.
                If CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxDate > Date.Today Then
                    MsgBox("WARNING!!" & vbNewLine & "This P.O. has a future date of " &
                           FormatTELTANORDateString(CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxDate),
                           MsgBoxStyle.Exclamation, "Future P.O. Date")
                End If
            Catch ex
                'Just continue
            End Try
        End If

        ' GetCurrentRow gives -1 when no row is current, so the visible line index is used
        ' instead. A negative result skips the dialog entirely.
        Dim ar As Integer = qgPOPayments.GetCurrentRow
        If ar = -1 Then ar = intVisibleLineIndes
        If ar >= 0 Then
            ' Rows built by DisplayPurchaseOrderRecord carry their AccountClassInfo in Tag; that
            ' entry supplies the line number and account.
            Dim AI As PurchaseOrderInfo.AccountClassInfo = CType(qgPOPayments.Rows(ar).Tag, PurchaseOrderInfo.AccountClassInfo)
            If AI.POAcctLine Is Nothing Then Exit Sub
            Dim tmp As String = AI.POAcctLine
            ' An unparsable line number leaves CurrAccountLineNumber at 0, because TryParse writes
            ' 0 on failure.
            Integer.TryParse(tmp, CurrAccountLineNumber)
            Dim accountClass As String = AI.AcctNumber
            ' The account is passed through qacAccount and read back as ClipText, the form used
            ' for the server account lookup; GetBudgetBalance and DisplayPurchaseOrderRecord use
            ' the same round trip.
            qacAccount.Text = accountClass
            accountClass = qacAccount.ClipText
            Dim budgetAmount As Double = GetBudgetBalance(AI)
            CurrAccountRecord = GlobalServerCalls.GetAccountRecord(EntryPoint._MySocketProxy, New GlobalServerCalls.GetAccountRecordParms(UserDiNo, CurrFY, accountClass))
            ' Only checked when a transaction line index is set; otherwise the line counts as not
            ' preceding a CFX status.
            Dim isPaymentLinePriorToCFX As Boolean = (CurrTransactionLineIdx >= 0 _
                                                 AndAlso DoesStatusCFXFollowCurrentRow(CurrTransactionLineIdx))
            ' A new dialog is built only when none exists or the old one was disposed; otherwise
            ' the open instance is refreshed through its properties.
            If _frmChangePOPaymentsX Is Nothing OrElse _frmChangePOPaymentsX.IsDisposed Then
                Dim priorLineBalance As Double = GetLastBalanceFromPaymentsGrid()
                Dim ucBalance As Double = CurrBalance
                ' Delete and add pass CurrBalance, while change passes CurrBalanceAtChangePoint.
                ' The allow-prior-lines menu setting is passed only in delete and change; other
                ' modes always get False.
                If Mode = TELTANOREnumerations.DATA_FORM_MODE.TRANSACTION_MODE_DELETE Then
                    _frmChangePOPaymentsX =
                        New frmChangePOPaymentX(CurrTransactionLineIdx,
                                                Mode, CurrPurchaseOrderRecord,
                                                CurrAccountLineNumber, CurrPOPaymentRecords, CurrPOPaymentRecord,
                                                CurrVendorRecord, CurrVendorAddtlAddresses, CurrAccountRecord,
                                                CurrBalance, resetAmountsInChangeMode,
                                                CurrDefaultDiscountPct, tsmAllowChangeToPaymentLinesPriorToTheLastLine.CheckState = CheckState.Checked, budgetAmount, isLastPaymentLine, isPaymentLinePriorToCFX)
                ElseIf Mode = TELTANOREnumerations.DATA_FORM_MODE.TRANSACTION_MODE_CHANGE Then
                    _frmChangePOPaymentsX =
                        New frmChangePOPaymentX(CurrTransactionLineIdx,
                                                Mode, CurrPurchaseOrderRecord,
                                                CurrAccountLineNumber, CurrPOPaymentRecords, CurrPOPaymentRecord,
                                                CurrVendorRecord, CurrVendorAddtlAddresses, CurrAccountRecord,
                                                CurrBalanceAtChangePoint, resetAmountsInChangeMode,
                                                CurrDefaultDiscountPct, tsmAllowChangeToPaymentLinesPriorToTheLastLine.CheckState = CheckState.Checked, budgetAmount, isLastPaymentLine, isPaymentLinePriorToCFX)
                Else
                    _frmChangePOPaymentsX =
                       New frmChangePOPaymentX(CurrTransactionLineIdx,
                                               Mode, CurrPurchaseOrderRecord,
                                               CurrAccountLineNumber, CurrPOPaymentRecords, CurrPOPaymentRecord,
                                               CurrVendorRecord, CurrVendorAddtlAddresses, CurrAccountRecord,
                                               CurrBalance, resetAmountsInChangeMode,
                                               CurrDefaultDiscountPct, False, budgetAmount, isLastPaymentLine, isPaymentLinePriorToCFX)
                End If
            Else
                ' Refreshes the same values the constructor takes, choosing the balance by mode
                ' the same way. The allow-prior-lines setting is not among them and keeps its
                ' constructor value.
                With _frmChangePOPaymentsX
                    .Mode = Mode
                    If .Mode = TELTANOREnumerations.DATA_FORM_MODE.TRANSACTION_MODE_DELETE Then
                        .CurrBalance = CurrBalance
                    ElseIf .Mode = TELTANOREnumerations.DATA_FORM_MODE.TRANSACTION_MODE_CHANGE Then
                        .CurrBalance = CurrBalanceAtChangePoint
                    Else
                        .CurrBalance = CurrBalance
                    End If
                    .CurrTransactionLineIdx = CurrTransactionLineIdx
                    .CurrAccountLineNumber = CurrAccountLineNumber
                    .OriginalBudgetBalance = budgetAmount
                    .CurrAccountRecord = CurrAccountRecord
                    .CurrPurchaseOrderRecord = CurrPurchaseOrderRecord
                    .CurrPOPaymentRecords = CurrPOPaymentRecords
                    .CurrPOPaymentRecord = CurrPOPaymentRecord
                    .CurrVendorRecord = CurrVendorRecord
                    .CurrVendorAddtlAddresses = CurrVendorAddtlAddresses
                    .ResetAmountsInChangeMode = resetAmountsInChangeMode
                    .CurrDefaultDiscountPct = CurrDefaultDiscountPct
                    .OriginalBudgetBalance = budgetAmount
                    .IsLastPaymentLine = isLastPaymentLine
                    .IsPaymentLinePriorToCFX = isPaymentLinePriorToCFX
                End With
            End If
            ' Override mode and DisplayData apply to both new and reused dialogs, and DisplayData
            ' runs before the form is shown.
            _frmChangePOPaymentsX.OverrideMode = _IsOverrideMode
            _frmChangePOPaymentsX.DisplayData(True)
            Try
                ' The save buttons and grid are disabled while the dialog is up, and
                ' _ChangeFormShowing records that it is showing. The flag is set only if every
                ' dialog step succeeds.
                EnableDisableSaveButtons(False)
                qgPOPayments.Enabled = False
                _frmChangePOPaymentsX.ShowForm(Me)
                _frmChangePOPaymentsX.PresetVendorAddress()
                _frmChangePOPaymentsX.ClearDirtyFlag()
                _ChangeFormShowing = True
            Catch ex1 As InvalidOperationException
                'just catch this error. this error happens when the modal dialog on _frmPOInfo 
                'is still rendering and the modeless dialog check for modality and responds with an error. 
                'It is impossible to catch this properly in _frmPOInfo because this is one of those timing errors.
            Catch ex2 As Exception
                'Just catch all other errors so that the user doesn't see them.
            End Try
        End If
    End Sub


    ''' <summary>
    ''' Change is allowed only when the application and node are both writable and the user holds
    ''' ChangeAllowed. The toolbar tooltip is updated to match the result either way.
    ''' </summary>
    Private Function IsChangeModeAllowed(ByVal PurchaseOrderRec As PurchaseOrderInfo) As Boolean
        If (Not (_ApplicationWritable And _NodeWritable And UserSecurityManager.USERSEC_POPYMT.ChangeAllowed)) Then
            tsbChange.ToolTipText = "Can't change PO Payment because you don't have appropriate rights."
            Return False
        Else
            tsbChange.ToolTipText = STR_CHANGE
            Return True
        End If
    End Function

    ''' <summary>
    ''' DispalyPurchaseOrderRecord
    ''' </summary>
    ''' <remarks>
    ''' Moved the areas of the code that setup the control array qtbAmount for the first column
    ''' to the SetupGrid() function, it seems more appropriate there.
    ''' </remarks>
    Private Sub DisplayPurchaseOrderRecord()
        Dim hasNoAccountInfo As Boolean
        ' Clears the form first so nothing from a previously displayed PO remains in the fields or
        ' grid.
        ClearForm()
        SetUpAccountClass(qacAccount, objDistrict, True)
        Dim FormattedCurrPurchaseOrderRecAcctNumber As String
        qtbReqNumber.Text = CurrPurchaseOrderRecord._PurchaseOrder.ReqNumber
        qtbPONumber.Text = CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxNo
        qtbFY.Text = CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxYear

        ' The audit label is set only when AP audit is active: shown when the PO's audit status is
        ' "N", hidden otherwise, including when the call fails.
        If UserSecurityManager.USERSEC_APYAUDIT.APYAuditActivated Then
            ' get the audit detail for the po
            Dim apAuditDetailsRequestDto As New APAuditDetailsRequestDto()
            apAuditDetailsRequestDto.DiNo = Convert.ToInt16(UserDiNo)
            apAuditDetailsRequestDto.Reference = CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxNo
            ' The audit query uses the full year from GetFullYear, not the stored UserYear as it
            ' stands.
            apAuditDetailsRequestDto.YrNo = Convert.ToInt32(GetFullYear(UserYear))

            Dim whereClauseDummy As String = "" ' there is no need to add any more conditions to the search besides the one in apAuditDetailsRequestDto 
            Dim apAuditDetailsDto As APAuditDetailsDto = Nothing


            Dim response As Boolean = (New WebApiSyncCalls(Of APAuditDetailsDto)()).GetRecordFromQuery(Of APAuditDetailsRequestDto)("/accountspayable/GetAPAuditDetails", apAuditDetailsDto, whereClauseDummy, apAuditDetailsRequestDto)
            If response AndAlso apAuditDetailsDto.AuditStatus = "N" Then
                lblAudit.Visible = True
            Else
                lblAudit.Visible = False
            End If

        End If


        qtbDescription.Text = CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxDesc
        UcVendorDisplay1.VendorNumber = CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxVeNo
        UcVendorDisplay1.VendorAddress = CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxVeAddrNo
        ' The default discount comes from the vendor's terms percent and is 0 with no vendor. For
        ' example, 2 is shown as "2.00".
        If CurrVendorRecord IsNot Nothing Then
            CurrDefaultDiscountPct = CurrVendorRecord.Value.TermsPcnt
            qtbDiscount.Text = FormatNumericString(CurrDefaultDiscountPct, "#,##0.00")
        Else
            CurrDefaultDiscountPct = 0.0
            qtbDiscount.Text = FormatNumericString(CurrDefaultDiscountPct, "#,##0.00")
        End If

        Dim grid As TELTANORGridNET = qgPOPayments

        ' With no PO number the method stops before the grid, balances and approval check.
        If CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxNo Is Nothing Then
            DisplayStatus("Purchase Order not found")
            Exit Sub
        ElseIf CurrPurchaseOrderRecord._PurchaseOrder.AccountInfo Is Nothing _
        OrElse CurrPurchaseOrderRecord._PurchaseOrder.AccountInfo.Length = 0 Then
            ' Missing account lines are not fatal; the approval check still runs, and its status
            ' is combined with this message at the end.
            DisplayStatus("no account information")
            hasNoAccountInfo = True
        Else
            Dim CurrAccountLine As Integer = 0
            Dim accountRow As Integer = 0
            Dim rowNumber As Integer

            For Each AI As PurchaseOrderInfo.AccountClassInfo In CurrPurchaseOrderRecord._PurchaseOrder.AccountInfo
                Integer.TryParse(AI.POAcctLine, CurrAccountLine)
                If CurrAccountLine = 0 Then
                    Continue For
                End If
                ' Blank filler rows have empty header and amount cells and no Tag, so the
                ' row-index lookups skip them.
                While CurrAccountLine - accountRow > 1
                    grid.AddRow()
                    grid.Rows(accountRow).HeaderCell.Value = ""
                    grid.Rows(accountRow).Cells("colOrigAmount").Value = ""
                    grid.Rows(accountRow).Cells("colCurrent").Value = ""
                    accountRow += 1
                End While
                grid.AddRow()
                Integer.TryParse(AI.POAcctLine, rowNumber)
                grid.Rows(accountRow).HeaderCell.Value = rowNumber.ToString
                FormattedCurrPurchaseOrderRecAcctNumber = AI.AcctNumber
                qacAccount.Text = FormattedCurrPurchaseOrderRecAcctNumber
                FormattedCurrPurchaseOrderRecAcctNumber = qacAccount.ClipText
                Try
                    Dim thisAmount As Double = ExtractNumericAmountFromDollarAmount(AI.OrigAmount)
                Catch ex As Exception
                    'do nothing here - just trying to get the error out of the way
                End Try
                FormattedCurrPurchaseOrderRecAcctNumber = qacAccount.FormatAcct(FormattedCurrPurchaseOrderRecAcctNumber)
                ' Cells are filled by position: 0 is the formatted account, 1 the original amount,
                ' 2 the current amount, 3 the status and 5 the raw line number.
                grid.SetCellValue(0, accountRow, FormattedCurrPurchaseOrderRecAcctNumber)
                Dim formattedAmount As String = FormatNumericString(AI.Amount, "#,##0.00")
                grid.SetCellValue(2, accountRow, formattedAmount)
                formattedAmount = FormatNumericString(AI.OrigAmount, "#,##0.00")
                grid.SetCellValue(1, accountRow, formattedAmount)
                grid.SetCellValue(3, accountRow, AI.Status)
                grid.SetCellValue(5, accountRow, AI.POAcctLine)
                ' The Tag is what ShowPOPaymentMaintenanceScreen and GetAccountRowIndex read back
                ' for this row.
                grid.Rows(accountRow).Tag = AI
                accountRow += 1
            Next

            Try
                ' True fetches balances for every line ("0000"). False limits the fetch to the
                ' current account line for this one display, and the flag is set back to True once
                ' the balances are applied.
                If booReadAllBalances = True Then
                    'if not true, then get only balances for this account.


                    CurrPurchaseOrderRecord.GetPOPaymentBalances(EntryPoint._MySocketProxy, UserDiNo, qtbFY.Text, qtbPONumber.Text,
                    "0000", "0")
                Else
                    ' The line number is zero-padded to four digits, e.g. 3 becomes "0003".
                    CurrPurchaseOrderRecord.GetPOPaymentBalances(EntryPoint._MySocketProxy, UserDiNo, qtbFY.Text, qtbPONumber.Text,
                     CurrAccountLineNumber.ToString.PadLeft(4, "0"c), "0")
                End If

            Catch ex As Exception
            End Try

            ' Each row's balance is found by its line number padded to four digits as the key of
            ' POPaymentBalance. Rows.Find returns Nothing for a missing key, and the resulting
            ' exception is caught, so such rows (including filler rows) keep their balance cell
            ' unchanged.
            For i As Integer = 0 To qgPOPayments.RowCount - 1
                Try
                    Dim line As String = "colLineNumber = " & qgPOPayments.Item(AcctCols.LineNo, i).Value.ToString.PadLeft(4, "0"c)
                    CurrPurchaseOrderRecord.POPaymentBalance.Select(line)
                    Dim BalRow As DataRow
                    BalRow = CurrPurchaseOrderRecord.POPaymentBalance.Rows.Find(qgPOPayments.Item(AcctCols.LineNo, i).Value.ToString.PadLeft(4, "0"c))
                    qgPOPayments.Item(AcctCols.Balance, i).Value = BalRow.Item("colBalance").ToString
                Catch ex As Exception
                End Try
            Next

            booReadAllBalances = True

            Try
                ' A quick-pay line number replaces the current line only if it is at least 1 and
                ' exists in AccountInfo.
                If _QuickPayPO AndAlso _QuickPayPOLine >= 1 AndAlso GetAccountInfoIndex(_QuickPayPOLine) >= 0 Then
                    'here we check if this was called during the 'processing stream;
                    'no actual change to Mode happens here.

                    CurrAccountLineNumber = _QuickPayPOLine
                End If
                ' Because row index equals line number minus one, a line above RowCount or at or
                ' below 0 is out of range. In that case the first AccountInfo entry's line is
                ' used.
                If CurrAccountLineNumber <= 0 OrElse CurrAccountLineNumber > grid.RowCount Then
                    'If the current account line number is not set (or is out of bounds of the rows) then lets try setting it to the 
                    'first line. 
                    'This part of the code is executed when the pay form first pops up... i.e. after the password check 
                    'If there are multiple account lines on the PO, then the first account line number is zero (0), thus we set
                    'it to the first account/line in the purchase order.
                    If grid.RowCount > 0 Then
                        Integer.TryParse(CurrPurchaseOrderRecord._PurchaseOrder.AccountInfo(0).POAcctLine, CurrAccountLineNumber)
                    End If

                End If
                ' When the line has a row, the grid and frmPOInfo both move to it, and
                ' CurrAccountRecord is reloaded for that row's account.
                Dim currentRowIndex As Integer = GetAccountRowIndex(CurrAccountLineNumber)
                If currentRowIndex <> -1 Then
                    grid.GoToRow(currentRowIndex)
                    My.Forms.frmPOInfo.SelectPaymentLine(CurrAccountLineNumber)
                    Dim AI As PurchaseOrderInfo.AccountClassInfo = CType(grid.Rows(currentRowIndex).Tag, PurchaseOrderInfo.AccountClassInfo)
                    Dim accountClass As String = AI.AcctNumber
                    qacAccount.Text = accountClass
                    accountClass = qacAccount.ClipText
                    CurrAccountRecord = GlobalServerCalls.GetAccountRecord(EntryPoint._MySocketProxy, New GlobalServerCalls.GetAccountRecordParms(UserDiNo, CurrFY, accountClass))
                End If

            Catch ex As Exception
            End Try


        End If

        ' Status text is captured before and after the approval check. It is combined only when
        ' the PO has no account lines and both messages are non-blank and different, e.g. "no
        ' account information.  " followed by the approval message.
        Dim status1 As String = ""
        Dim status2 As String = ""

        If _SSManager IsNot Nothing Then
            status1 = _SSManager.getStatusMessage
        End If

        Call IsThisPOApproved(True)

        If _SSManager IsNot Nothing Then
            status2 = _SSManager.getStatusMessage
        End If

        If hasNoAccountInfo = True Then
            If Trim(status1) <> "" AndAlso Trim(status2) <> "" AndAlso Trim(status1) <> Trim(status2) Then
                DisplayStatus(Trim(status1) & ".  " & Trim(status2))
            End If
        End If

    End Sub
    ''' <summary>
    ''' Requests the "PV" balance for the single account class and parses the first value returned.
    ''' No data or an unparsable value gives 0.
    ''' </summary>
    Private Function GetBudgetBalance(AI As PurchaseOrderInfo.AccountClassInfo) As Double
        Dim accountClass As String
        Dim acctClasses(0) As String
        accountClass = AI.AcctNumber
        qacAccount.Text = accountClass
        accountClass = qacAccount.ClipText
        acctClasses(0) = accountClass
        Dim balanceinfo() As String = GlobalServerCalls.BalanceAmt.GetBalance("PV", UserDiNo, UserYear, acctClasses)
        Dim balance As Double
        Dim budgetAmount As Double

        If balanceinfo Is Nothing OrElse balanceinfo.Length = 0 Then
            budgetAmount = 0.0
        Else
            Try
                Double.TryParse(balanceinfo(0), balance)
            Catch ex As Exception
            End Try
            budgetAmount = balance
        End If
        Return budgetAmount
    End Function

    Public Function GetAccountRowIndex(accountLineNum As Integer) As Integer
        If accountLineNum = 0 Then
            Return -1
        End If

        For Each row As DataGridViewRow In qgPOPayments.Rows
            If row.Tag IsNot Nothing Then
                Dim AI As PurchaseOrderInfo.AccountClassInfo = CType(row.Tag, PurchaseOrderInfo.AccountClassInfo)
                If IsNumeric(AI.POAcctLine) AndAlso CInt(AI.POAcctLine) = accountLineNum Then
                    Return row.Index
                End If
            End If
        Next

        Return -1
    End Function

    ''' <summary>
    ''' Returns the position in AccountInfo, not the grid row, of the first entry with a non-empty
    ''' account and a matching numeric line; -1 when none matches.
    ''' </summary>
    Private Function GetAccountInfoIndex(ByVal accountLineNumber As Integer) As Integer
        Dim accountRow As Integer = -1
        For Each AI As PurchaseOrderInfo.AccountClassInfo In CurrPurchaseOrderRecord._PurchaseOrder.AccountInfo
            accountRow += 1
            If AI.AcctNumber <> "" AndAlso IsNumeric(AI.POAcctLine) _
            AndAlso CInt(AI.POAcctLine) = accountLineNumber Then
                'Here we have a valid account line
                Return accountRow
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Uses the same matching rule as GetAccountInfoIndex but returns the entry itself. It returns
    ''' Nothing when the PO record, its account array or a match is missing.
    ''' </summary>
    Private Function GetAccountInfo(ByVal accountLineNumber As Integer) As PurchaseOrderInfo.AccountClassInfo
        If CurrPurchaseOrderRecord Is Nothing _
        OrElse CurrPurchaseOrderRecord._PurchaseOrder.AccountInfo Is Nothing Then
            Return Nothing
        End If
        For Each AI As PurchaseOrderInfo.AccountClassInfo In CurrPurchaseOrderRecord._PurchaseOrder.AccountInfo
            If AI.AcctNumber <> "" AndAlso IsNumeric(AI.POAcctLine) _
            AndAlso CInt(AI.POAcctLine) = accountLineNumber Then
                'Here we have a valid account line
                Return AI
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns the first AccountInfo entry that has an account number and a numeric line,
    ''' regardless of the line's value, or Nothing when none qualifies.
    ''' </summary>
    Private Function GetFirstAccountInfo() As PurchaseOrderInfo.AccountClassInfo
        For Each AI As PurchaseOrderInfo.AccountClassInfo In CurrPurchaseOrderRecord._PurchaseOrder.AccountInfo
            If AI.AcctNumber <> "" AndAlso IsNumeric(AI.POAcctLine) Then
                'Here we have a valid account line
                Return AI
            End If
        Next
        Return Nothing
    End Function

End Class
