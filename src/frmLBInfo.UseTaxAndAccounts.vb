' Drives the line-item grid on this form. New rows are seeded with defaults from the current
' vendor record. When a payment or discount cell is left, net payment is recomputed. Use tax for
' the current row is worked out by copying its flag and payment into a D_AP_DETAIL and passing
' that to ComputeUTax. Account numbers are checked row by row through ValidateAccount, and
' ValidateAccounts gathers the results into one status message and a pass/fail value held in
' booAcctError. An account lookup polls GLLookupWrapper on BackgroundWorker2 and marshals the text
' back to the UI thread with BeginInvoke, while the status-bar progress handlers attach and detach
' themselves in a Start, Progress, Close cycle.
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports System.Threading
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.Databases.GLDSYS
Imports TELTANORSystem.GUI.Controls
Imports System.Drawing

Partial Public Class frmLBInfo
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Reads the current row's use-tax flag and payment, runs them through ComputeUTax, keeps the
    ''' resulting amount and rate in _uAmount and _uTrate, and writes the amount back to
    ''' colUseTaxAmt with two decimals. On any exception the amount cell is blanked and the message
    ''' goes to the status bar.
    ''' </summary>
    Private Sub CalculateUseTaxAmt()
        Dim ldecTemp As Decimal, lintRowPointer As Integer, loApdtRecord As D_AP_DETAIL
        Dim ldPayment As Decimal = 0
        If qgLB.Rows(qgLB.CurrentRow.Index).Cells(qgLB.Columns("colPayment").Index).Value IsNot DBNull.Value Then ldPayment = qgLB.Rows(qgLB.CurrentRow.Index).Cells(qgLB.Columns("colPayment").Index).Value

        ' With no use-tax choice there is nothing to compute, so the amount cell, _uAmount and
        ' _uTrate all keep their previous values.
        If qgLB.Rows(qgLB.CurrentRow.Index).Cells(qgLB.Columns("colUseTax").Index).Value Is DBNull.Value Then Exit Sub
        loApdtRecord = New D_AP_DETAIL("")
        Try
            With loApdtRecord
                lintRowPointer = qgLB.CurrentRow.Index
                ' Only the first character of the cell text is the flag, so a display value such
                ' as "1 - 5.00" built in qgLB_CellEnter becomes "1". Empty text makes Substring
                ' throw, which lands in the Catch below.
                .ApdtUFlag = qgLB.Rows(lintRowPointer).Cells(qgLB.Columns("colUseTax").Index).Value.ToString.Substring(0, 1)
                If qgLB.Rows(lintRowPointer).Cells(qgLB.Columns("colPayment").Index).Value Is Nothing OrElse qgLB.Rows(lintRowPointer).Cells(qgLB.Columns("colPayment").Index).Value Is DBNull.Value Then ' ARE YOU SURE?
                    .ApdtAmount = 0
                Else
                    .ApdtAmount = CType(qgLB.Rows(lintRowPointer).Cells(qgLB.Columns("colPayment").Index).Value, Double)
                End If
                ' ComputeUTax takes the record ByRef and fills ApdtUTrate and ApdtUAmount in
                ' place, which is why they are read back on the next lines.
                ComputeUTax(loApdtRecord)
                _uAmount = .ApdtUAmount
                _uTrate = .ApdtUTrate
                ' The ##0.00 pattern gives two fixed decimals, e.g. 7.5 shows as "7.50" and 0 as
                ' "0.00".
                qgLB.Rows(lintRowPointer).Cells(qgLB.Columns("colUseTaxAmt").Index).Value = _
                    String.Format("{0:##0.00}", _uAmount)
            End With
        Catch ex As Exception
            ' Setting DBNull on failure means no earlier figure stays beside this row's payment.
            qgLB.Rows(lintRowPointer).Cells(qgLB.Columns("colUseTaxAmt").Index).Value = DBNull.Value
            DisplayStatus(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the APYUTX user-security setting, then recomputes colUseTaxAmt for the current row
    ''' from the stored _uTrate and the row's payment. With the setting "Y" the tax is a straight
    ''' percentage of the payment. Otherwise the payment is first divided by one plus the gap
    ''' between the default rate and _uTrate, the same split ComputeUTax uses.
    ''' </summary>
    Private Sub GetAPYUTXSecurity()
        _APYUTXUserSec.LoadUserSecAPYUTX(TELTANORClass.ProcessRequestForUSERSEC("APYUTX", 1, 70))
        APYUTXUserSec = _APYUTXUserSec.ToString()
        Dim ldecTemp As Decimal

        ' The payment cell is converted to Decimal directly, so a DBNull payment throws here and
        ' this method does not catch it.
        Dim ldPayment As Decimal = qgLB.Rows(qgLB.CurrentRow.Index).Cells(qgLB.Columns("colPayment").Index).Value


        If APYUTXUserSec = "Y" Then
            _uAmount = (_uTrate / 100) * ldPayment
        Else
            ' gDefaultTaxRate is handled as text: its first two characters, a dot and its last
            ' three form the rate, so "08250" gives 8.25. With _uTrate 5 and payment 100 this is
            ' 5/100 * 100 / (1 + 3.25/100), about 4.84.
            _uAmount = (_uTrate / 100) * ldPayment / (1.0 + ((CType(Microsoft.VisualBasic.Left(gDefaultTaxRate, 2) & "." & Microsoft.VisualBasic.Right(gDefaultTaxRate, 3), Decimal) - _uTrate) / 100))
        End If
        qgLB.Rows(qgLB.CurrentRow.Index).Cells(qgLB.Columns("colUseTaxAmt").Index).Value = _
            String.Format("{0:##0.00}", _uAmount)
    End Sub

    ''' <summary>
    ''' Sets DetailRec's use-tax rate, amount and both OB fields from its ApdtUFlag and ApdtAmount.
    ''' All four are reset first, so flag "N" or any flag other than Y, 1 or 2 leaves rate and
    ''' amount at zero and both OB fields at eight zeros.
    ''' </summary>
    Private Sub ComputeUTax(ByRef DetailRec As D_AP_DETAIL)
        Dim QRec As GlobalServerCalls.CSSFOptionRecord, WK_DFT_TRATE As Double

        With DetailRec
            .ApdtUTrate = 0
            .ApdtUAmount = 0
            .ApdtUOb2 = "00000000"
            .ApdtUOb4 = "00000000"

            ' Returning before the default-rate call means a row without use tax makes no server
            ' request.
            If DetailRec.ApdtUFlag = "N" Then Exit Sub

            ' GET THE DEFAULT TAX RATE
            WK_DFT_TRATE = GlobalServerCalls.GetDefaultTaxRate_PXENCM(_MySocketProxy, TELTANORClass.UserDiNo)

            ' Flag Y uses the default rate as a simple percentage, e.g. rate 8.25 on an amount of
            ' 200 gives 16.5.
            If DetailRec.ApdtUFlag = "Y" Then   ' SET TO USE DEFAULT TAX RATE
                .ApdtUTrate = WK_DFT_TRATE
                .ApdtUAmount = .ApdtUTrate * .ApdtAmount / 100
                ' GET THE OB LIAB FROM APSET SECTION OF CAPON
                QRec = GlobalServerCalls.GetCSSFOptionRecord(_MySocketProxy)
                ' Errors reading the option record are swallowed, and any OB field not yet
                ' assigned keeps its eight-zero value.
                Try
                    .ApdtUOb4 = QRec.Value.UtLiabOb
                    .ApdtUOb2 = QRec.Value.UtLiabSo
                Catch ex As Exception
                End Try

            ElseIf DetailRec.ApdtUFlag = "1" OrElse DetailRec.ApdtUFlag = "2" Then ' USE TAX USING B OR D RATE

                ' The rate starts at zero, so when no vendor rate applies, both formulas below
                ' give an amount of zero.
                .ApdtUTrate = 0
                QRec = GlobalServerCalls.GetCSSFOptionRecord(_MySocketProxy) ' GET USE OB2/4
                Try
                    .ApdtUOb4 = QRec.Value.UtLiabOb
                    .ApdtUOb2 = QRec.Value.UtLiabSo
                Catch ex As Exception
                End Try

                ' Flag 1 takes the vendor's rate at index 0 with UTOb1/UTSo1, and flag 2 the rate
                ' at index 1 with UTOb2/UTSo2. A zero rate in that slot keeps the option-record OB
                ' values and a zero rate.
                If Not CurrVendorRecord Is Nothing Then ' IF THERE IS A VENDOR RECORD ... USE ITS UTRATE
                    If DetailRec.ApdtUFlag = "1" And CurrVendorRecord.Value.UTaxRate(0) <> 0 Then ' SET TO USE VENDOR B RATE IF THERE
                        .ApdtUTrate = CurrVendorRecord.Value.UTaxRate(0)
                        .ApdtUOb4 = CurrVendorRecord.Value.UTOb1
                        .ApdtUOb2 = CurrVendorRecord.Value.UTSo1
                    ElseIf DetailRec.ApdtUFlag = "2" And CurrVendorRecord.Value.UTaxRate(1) <> 0 Then  ' SET TO USE VENDOR D RATE IF THERE
                        .ApdtUTrate = CurrVendorRecord.Value.UTaxRate(1)
                        .ApdtUOb4 = CurrVendorRecord.Value.UTOb2
                        .ApdtUOb2 = CurrVendorRecord.Value.UTSo2
                    End If
                End If

                ' With the switch on, the amount is a straight percentage. Otherwise ApdtAmount is
                ' first divided by 1 plus (default rate minus vendor rate)/100. Example: default
                ' 8, vendor 6, amount 102 gives 6/100 * 102/1.02 = 6.
                If UserSecurityManager.USERSEC_APYUTX.APYUTXSwitch Then
                    .ApdtUAmount = .ApdtUTrate * .ApdtAmount / 100
                Else
                    .ApdtUAmount = ((.ApdtUTrate) / 100) * ((.ApdtAmount) / (1 + (((WK_DFT_TRATE - .ApdtUTrate) / 100))))
                End If

            End If
        End With
    End Sub
    ''' <summary>
    ''' Draws the 1-based row number in the row header, 15 px right and 3 px down from the row's
    ''' top-left corner, so row index 0 shows "1".
    ''' </summary>
    Private Sub qgLB_RowPostPaint(ByVal sender As Object, _
ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs) Handles qgLB.RowPostPaint
        Dim strRowNumber As String

        strRowNumber = (e.RowIndex + 1).ToString()

        ' Using disposes the brush after each draw, since this handler runs on every row repaint.
        Using _
            b As SolidBrush = _
            New SolidBrush(qgLB.RowHeadersDefaultCellStyle.ForeColor)
            e.Graphics.DrawString(strRowNumber, e.InheritedRowStyle.Font, b, _
           e.RowBounds.Location.X + 15, e.RowBounds.Location.Y + 3)
        End Using
    End Sub
    ''' <summary>
    ''' _ReadyToProcessData is set before the batches reload so that later grid events such as
    ''' CellEnter process rows again.
    ''' </summary>
    Private Sub qcbBatchRefresh_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles qcbBatchRefresh.Click
        _ReadyToProcessData = True
        GetAllOpenBatches()

        GetOpenBatches()

    End Sub

    ''' <summary>
    ''' Keeps the binding source on the entered row. When the grid is ready and editable, it seeds a
    ''' new row with zero payment, no discount, an account preset (or blanks), the vendor's 1099
    ''' value and the vendor's use-tax default.
    ''' </summary>
    Private Sub qgLB_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) _
        Handles qgLB.CellEnter
        Dim lCurrentRowView As DataRowView
        ' Position must follow e.RowIndex first so that Current below is the row being entered.
        _PVDetailBindingSource.Position = e.RowIndex

        lCurrentRowView = CType(_PVDetailBindingSource.Current, DataRowView)

        If _ReadyToProcessData And qgLB.Editable Then
            ' Only uncommitted new rows get defaults; existing rows are left untouched.
            If Not lCurrentRowView Is Nothing AndAlso lCurrentRowView.IsNew Then

                lCurrentRowView("colPayment") = 0
                lCurrentRowView("colNetPayment") = 0
                lCurrentRowView("colDiscount") = False
                lCurrentRowView("colDescription") = ""
                lCurrentRowView("colAcctNumber") = ""
                Dim sBlankAcctnum As String = ""
                Dim iCount As Integer = objDistrict.AcctclassLen
                ' When the district has no preset, a run of AcctclassLen spaces is used, e.g. 12
                ' spaces for a length of 12.
                sBlankAcctnum = New String(" "c, iCount)
                If Not qacAccount.CurrGLDSYSDistrict.AcctPreset Is Nothing Then
                    sBlankAcctnum = qacAccount.CurrGLDSYSDistrict.AcctPreset
                End If
                lCurrentRowView("colAcctNumber") = qacAccount.FormatAcct(sBlankAcctnum)
                Dim s1099Flag As String = "N"
                Dim s1099Preset As String = ""
                Dim sUseTax As String = "N"
                If Not UcVendorDisplay1.CurrVendorRecord Is Nothing Then
                    s1099Flag = UcVendorDisplay1.CurrVendorRecord.Value.Ve1099Flag
                    s1099Preset = UcVendorDisplay1.CurrVendorRecord.Value.Ve1099Preset
                    sUseTax = UcVendorDisplay1.CurrVendorRecord.Value.UtDftFlag
                End If
                ' A 1099 flag of Y with a non-blank preset stores the preset instead of Y.
                ' Otherwise the flag itself is stored, which is "N" when there is no vendor.
                If s1099Flag = "Y" And Not String.IsNullOrEmpty(Trim(s1099Preset)) Then
                    lCurrentRowView("col1099") = s1099Preset
                Else
                    lCurrentRowView("col1099") = s1099Flag
                End If

                ' Each stored text starts with the flag character that CalculateUseTaxAmt later
                ' takes with Substring(0, 1), and the rest shows the rate. A vendor value other
                ' than N, Y, 1 or 2 leaves colUseTax unset.
                If sUseTax = "N" Then
                    lCurrentRowView("colUseTax") = "N"
                ElseIf sUseTax = "Y" Then
                    lCurrentRowView("colUseTax") = "Y - " & CType(Microsoft.VisualBasic.Left(gDefaultTaxRate, 2) & "." & Microsoft.VisualBasic.Right(gDefaultTaxRate, 3), Decimal)
                ElseIf sUseTax = "1" Then
                    lCurrentRowView("colUseTax") = "1 - " & Format(_UseTax1, STR_00)
                ElseIf sUseTax = "2" Then
                    lCurrentRowView("colUseTax") = "2 - " & Format(_UseTax2, STR_00)
                End If

                ' EndEdit commits the defaults, so the row stops reporting IsNew and is not seeded
                ' again on the next CellEnter.
                lCurrentRowView.EndEdit()
            End If
        End If


    End Sub

    Private Sub BackgroundWorker2_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker2.DoWork
        Dim sAcct As String = ""
        ' Polls every 100 ms until the lookup returns non-blank text. Whitespace counts as empty,
        ' and the worker finishes once such text arrives or the stop button cancels.
        While sAcct.Trim.Length <= 0
            ' Cancellation is checked before each read, so the stop button ends the loop within
            ' about one 100 ms sleep.
            If BackgroundWorker2.CancellationPending Then
                e.Cancel = True
                Exit Sub
            End If
            sAcct = GLLookupWrapper.AccountReturned
            System.Threading.Thread.Sleep(100)
        End While
        ' This runs on the worker thread, so the text goes through UpdateAccountClass, which hands
        ' it to the UI thread.
        UpdateAccountClass(sAcct)
    End Sub

    ''' <summary>
    ''' Restores the cursors and hides the stop button whether the worker finished or was canceled;
    ''' tsPVInfo takes the form's cursor, which is now Default.
    ''' </summary>
    Private Sub BackgroundWorker2_RunWorkerCompleted(ByVal sender As Object, _
                                                 ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) _
        Handles BackgroundWorker2.RunWorkerCompleted

        tsbStopAccountLookup.Visible = False
        Cursor = Cursors.Default
        qgLB.Cursor = Cursors.Default
        tsPVInfo.Cursor = Cursor
    End Sub
    ''' <summary>
    ''' This signature matches UpdateClipText so that method can be queued through BeginInvoke.
    ''' </summary>
    Private Delegate Sub UpdateAcctClassClipText(ByVal clipText As String)

    Private Sub UpdateAccountClass(ByVal clipText As String)
        ' BeginInvoke queues UpdateClipText on the form's UI thread and returns without waiting
        ' for it to run.
        BeginInvoke(New UpdateAcctClassClipText(AddressOf UpdateClipText), New Object() {clipText})
        Application.DoEvents()
    End Sub

    Private Sub UpdateClipText(ByVal clipText As String)
        ' The literal "Stop now" is handled as a cancel signal rather than an account. Any other
        ' text is written into the current row's account cell.
        If clipText = "Stop now" Then
            Me.DisplayStatus("Account lookup canceled")
            tsbStopAccountLookup.Visible = False
            Cursor = Cursors.Default
            qgLB.Cursor = Cursors.Default
            tsPVInfo.Cursor = Cursor
        Else
            ' Aligns the binding source with the grid's current row before writing, then opens the
            ' cell for editing and refreshes the account-class combo for the new account.
            _PVDetailBindingSource.Position = qgLB.GetCurrentRow
            CType(_PVDetailBindingSource.Current, DataRowView)("colAcctNumber") = qacAccount.FormatAcct(clipText)
            qgLB.Focus()
            qgLB.CurrentCell.Selected = True
            qgLB.BeginEdit(True)
            PopulateAccountClassCombo(qacAccount, clipText, False)
        End If

    End Sub

    Private Sub qg_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles qgLB.CellPainting
        ' Only the account lookup column gets the binoculars image on its button.
        If e.ColumnIndex = COLACCTLOOKUPINDEX Then
            PaintBinocsOnGridCellLookupButton(qgLB, e, "icoBINOCULR16")
        End If
    End Sub

    ''' <summary>
    ''' Checks that a payment entry converts to a Double between -99,999,999.99 and 99,999,999.99,
    ''' and sets ErrorText and shows a message when it does not. e.Cancel is not set to True, so the
    ''' entry is not held back, and an empty payment passes. Validation is skipped while the form
    ''' loads or closes and for the new-row placeholder.
    ''' </summary>
    Private Sub qgLB_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) _
        Handles qgLB.CellValidating
        If _FormIsClosing Or Not _loadFormDone Then Exit Sub

        Dim ldblValue As Double
        ' ErrorText is cleared first, so a corrected value removes an earlier error mark.
        qgLB.Rows(e.RowIndex).ErrorText = ""
        If qgLB.Rows(e.RowIndex).IsNewRow = False Then
            If qgLB.Columns(e.ColumnIndex).Name.Contains("colPayment") Then

                If e.FormattedValue.ToString.Length > 0 Then
                    Try
                        ' Text that does not convert, such as "abc", throws and receives the same
                        ' range message in the Catch.
                        ldblValue = CType(e.FormattedValue.ToString, Double)
                        If ldblValue < -99999999.99 Or ldblValue > 99999999.99 Then
                            qgLB.Rows(e.RowIndex).ErrorText = "The amount must be between -99,999,999.99 to 99,999,999.99"
                            MsgBox(qgLB.Rows(e.RowIndex).ErrorText, MsgBoxStyle.OkOnly, "Check value entered")
                        End If
                    Catch ex As Exception
                        qgLB.Rows(e.RowIndex).ErrorText = "The amount must be between -99,999,999.99 to 99,999,999.99"
                        MsgBox("The payment amount must be between -99,999,999.99 to 99,999,999.99", MsgBoxStyle.OkOnly, "Check value entered")
                    End Try

                Else
                    e.Cancel = False
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Validates the account on each grid row except pseudo-mode account cells, joining failure
    ''' messages into the status bar. Returns True and clears booAcctError when at least one row is
    ''' valid, even if other rows failed. With zero rows it shows "No account lines" and returns
    ''' False.
    ''' </summary>
    Private Function ValidateAccounts() As Boolean
        Dim RowIndex As Integer
        Dim sValidateAccountMsg As String = ""
        Dim s As String = ""
        Dim iValidCount As Integer = 0


        booAcctError = False

        If qgLB.RowCount = 0 Then
            s = "No account lines"
        Else
            For RowIndex = 0 To qgLB.RowCount - 1
                Dim acct As TELTANORAccountClassCell
                acct = TryCast(qgLB.Rows(RowIndex).Cells(qgLB.Columns("colAcctNumber").Index), TELTANORAccountClassCell)
                If acct IsNot Nothing AndAlso acct.IsPseudoMode Then
                    'do nothing'
                Else
                    sValidateAccountMsg = ""
                    ' sValidateAccountMsg is reset for each row, so each failure adds only its own
                    ' text; two failures give "msgA.  msgB".
                    If Not ValidateAccount(RowIndex, sValidateAccountMsg) Then
                        If s <> "" Then
                            s &= ".  "
                        End If
                        s &= sValidateAccountMsg
                    Else
                        'we have a valid acct so increment the count
                        iValidCount += 1
                    End If
                End If

            Next
        End If

        If iValidCount = 0 Then
            'we have no valid accts
            booAcctError = True

        Else
            'we have at least one valid account
            booAcctError = False
        End If
        DisplayStatus(s)
        Return Not booAcctError

    End Function

    ''' <summary>
    ''' Puts the row's account text into qacAccount, validates the control's ClipText against the
    ''' user's district, year and "LB", and on success refreshes the account-class combo. A DBNull
    ''' account is validated as an empty string, and on failure sMsg receives the validation
    ''' message.
    ''' </summary>
    Private Function ValidateAccount(ByVal RowIndex As Integer, ByRef sMsg As String) As Boolean
        Dim sClipText As String = ""
        Dim s As String = ""
        Dim sErrorSource As String = "frmLBInfo.ValidateAccount[" & RowIndex.ToString & "]"
        If qgLB.GetCellValue(qgLB.Columns("colAcctNumber").Index, RowIndex) IsNot DBNull.Value Then

            sClipText = qgLB.GetCellValue(qgLB.Columns("colAcctNumber").Index, RowIndex).ToString
            ' ClipText is read after Text is set, so validation sees the control's ClipText form
            ' of the cell value rather than the cell text itself.
            qacAccount.Text = sClipText
            s = qacAccount.ClipText

        End If

        Dim sValidationMsg As String = ""
        If Not ValidateAccountClass(TELTANORClass.UserDiNo, TELTANORClass.UserYear, "LB", s, sValidationMsg, False, 0, "-1", Nothing, sErrorSource) Then
            sMsg = sValidationMsg
            Return False
        End If


        PopulateAccountClassCombo(qacAccount, sClipText, False)
        Return True


    End Function
    ''' <summary>
    ''' Each record menu item passes a command name to cmdCentral; the delete item calls cmdDelete
    ''' instead.
    ''' </summary>
    Private Sub ChangeMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChangeMenuItem.Click
        cmdCentral("Change")
    End Sub

    Private Sub DeleteRecordMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DeleteRecordMenuItem.Click
        cmdDelete()
    End Sub

    Private Sub InspectMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles InspectMenuItem.Click
        cmdCentral("Inspect")
    End Sub

    Private Sub FirstRecordMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FirstRecordMenuItem.Click
        cmdCentral("First")
    End Sub

    Private Sub PreviousRecordMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PreviousRecordMenuItem.Click
        cmdCentral("Prev")
    End Sub

    Private Sub NextRecordMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles NextRecordMenuItem.Click
        cmdCentral("Next")
    End Sub

    Private Sub LastRecordMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LastRecordMenuItem.Click
        cmdCentral("Last")
    End Sub

    ''' <summary>
    ''' When the grid is editable, data errors are canceled; when it is read-only, e.Cancel is set
    ''' to False.
    ''' </summary>
    Private Sub qgLB_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles qgLB.DataError
        If Not qgLB.Editable Then
            e.Cancel = False
            Exit Sub
        End If

        e.Cancel = True
    End Sub


    ''' <summary>
    ''' When the payment or discount cell is left, commits the edit and recomputes colNetPayment.
    ''' Without a discount it copies the payment; with one it is payment minus payment times
    ''' qtbDiscount percent, so payment 200 with discount 5 gives 190. Any error is swallowed.
    ''' </summary>
    Private Sub qgLB_CellLeave(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) _
        Handles qgLB.CellLeave
        If _FormIsClosing Or Not _loadFormDone Then Exit Sub

        'TRAP ERRORS
        Try

            With qgLB
                If _ReadyToProcessData And qgLB.Enabled And qgLB.Editable Then
                    Select Case e.ColumnIndex
                        Case .Columns("colAcctNumber").Index
                            .EndEdit()

                        Case .Columns("colPayment").Index
                            qgLB.EndEdit()
                            ' An empty payment is copied across to net payment, and only when the
                            ' two differ.
                            If qgLB.Rows(e.RowIndex).Cells(qgLB.Columns("colPayment").Index).Value.ToString.Length < 1 Then
                                If qgLB.Rows(e.RowIndex).Cells("colNetPayment").Value.ToString <> qgLB.Rows(e.RowIndex).Cells("colPayment").Value.ToString Then
                                    qgLB.Rows(e.RowIndex).Cells("colNetPayment").Value = qgLB.Rows(e.RowIndex).Cells("colPayment").Value
                                End If
                            Else

                                If CBool(qgLB.Rows(e.RowIndex).Cells(qgLB.Columns("colDiscount").Index).Value) Then
                                    ' Val returns 0 for a blank or non-numeric discount box, so
                                    ' the net payment then equals the payment.
                                    qgLB.Rows(e.RowIndex).Cells("colNetPayment").Value = (Val(qgLB.Rows(e.RowIndex).Cells("colPayment").Value) - (Val(qgLB.Rows(e.RowIndex).Cells("colPayment").Value)) * (Val(qtbDiscount.Text) / 100))
                                Else
                                    qgLB.Rows(e.RowIndex).Cells("colNetPayment").Value = qgLB.Rows(e.RowIndex).Cells("colPayment").Value
                                End If
                            End If

                        ' Leaving the discount checkbox repeats the payment calculation, so net
                        ' payment follows the checkbox.
                        Case .Columns("colDiscount").Index
                            qgLB.EndEdit()
                            If qgLB.Rows(e.RowIndex).Cells(qgLB.Columns("colPayment").Index).Value.ToString.Length < 1 Then
                                If qgLB.Rows(e.RowIndex).Cells("colNetPayment").Value.ToString <> qgLB.Rows(e.RowIndex).Cells("colPayment").Value.ToString Then
                                    qgLB.Rows(e.RowIndex).Cells("colNetPayment").Value = qgLB.Rows(e.RowIndex).Cells("colPayment").Value
                                End If
                            Else

                                If CBool(qgLB.Rows(e.RowIndex).Cells(qgLB.Columns("colDiscount").Index).Value) Then
                                    qgLB.Rows(e.RowIndex).Cells("colNetPayment").Value = (Val(qgLB.Rows(e.RowIndex).Cells("colPayment").Value) - (Val(qgLB.Rows(e.RowIndex).Cells("colPayment").Value)) * (Val(qtbDiscount.Text) / 100))
                                Else
                                    qgLB.Rows(e.RowIndex).Cells("colNetPayment").Value = qgLB.Rows(e.RowIndex).Cells("colPayment").Value
                                End If
                            End If

                    End Select

                End If
            End With

        Catch Exception As Exception
            'NO NEED TO SLAM THE USER TO DEATH W/MESSAGE BOXES/ETC.
        End Try


    End Sub

    ''' <summary>
    ''' Only StartProgress is wired here; the Progress and CloseProgress handlers are attached and
    ''' detached by the handlers below.
    ''' </summary>
    Private Sub RegisterEventDelegates()

        AddHandler _SSCB.StartProgress, AddressOf StartProgressInStatusBar
    End Sub

    ''' <summary>
    ''' Removing before adding keeps CloseProgress subscribed exactly once, however many progress
    ''' events arrive.
    ''' </summary>
    Private Sub UpdateProgressinStatusBar(ByVal sender As System.Object, ByVal progress As Integer, ByVal MSG As String)
        RemoveHandler _SSCB.CloseProgress, AddressOf CloseProgressInStatusBar
        AddHandler _SSCB.CloseProgress, AddressOf CloseProgressInStatusBar
        _SSManager.setProgress(progress)
    End Sub

    ''' <summary>
    ''' Unsubscribing from StartProgress means a second start during a run cannot attach Progress
    ''' twice.
    ''' </summary>
    Private Sub StartProgressInStatusBar(ByVal sender As Object)
        RemoveHandler _SSCB.StartProgress, AddressOf StartProgressInStatusBar
        AddHandler _SSCB.Progress, AddressOf UpdateProgressinStatusBar
        _SSManager.ProgressbarPanel.Visible = True
    End Sub
    ''' <summary>
    ''' Returns the subscriptions to their starting state, with only StartProgress attached, and
    ''' hides the progress panel.
    ''' </summary>
    Private Sub CloseProgressInStatusBar(ByVal sender As Object)
        RemoveHandler _SSCB.CloseProgress, AddressOf CloseProgressInStatusBar
        RemoveHandler _SSCB.Progress, AddressOf UpdateProgressinStatusBar
        AddHandler _SSCB.StartProgress, AddressOf StartProgressInStatusBar
        _SSManager.ProgressbarPanel.Visible = False

    End Sub

    ''' <summary>
    ''' Warns and refocuses the box when a numeric discount is above 100. e.Cancel is not set, and
    ''' blank or non-numeric text passes without a warning.
    ''' </summary>
    Private Sub qtbDiscount_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles qtbDiscount.Validating
        If Not CoreRoutines.BlankStringValue(qtbDiscount.Text) AndAlso IsNumeric(Me.qtbDiscount.Text) AndAlso CDbl(Me.qtbDiscount.Text) > 100 Then
            MessageBox.Show("Discount Rate can not be greater than 100", "", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, "OK", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0)
            qtbDiscount.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Detaches the receive-complete handlers and this timeout handler, clears _IsProcessing and
    ''' reports the timeout on the main form. The separate Try blocks mean a failure removing the
    ''' receive handlers still lets the timeout handler be removed and the flag reset.
    ''' </summary>
    Private Sub HandleTimeout(ByVal sender As Object)
        'Server timed out - perform necessary cleanup chores from an interrupted Receive
        'for Processing the SSS Invoice
        Try
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessLBInfo
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessDuplicateInvoice

        Catch ex As Exception
            'do nothing'
        End Try

        Try
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch Exception As Exception
        End Try

        _IsProcessing = False
        _mainForm.DisplayStatus("Server timed out", "", False, False)
    End Sub

    ''' <summary>
    ''' Records which field changed by the current column: column 1 sets booAcctClassChange and
    ''' column 2 sets booPaymentChange. Other columns set neither flag, and this handler does not
    ''' clear them.
    ''' </summary>
    Private Sub qgLB_Dirty(ByVal Reason As String) Handles qgLB.Dirty
        'This routine will be called when the TELTANORGridNET is dirty
        Try
            If qgLB.GetCurrentColumn = 1 Then
                booAcctClassChange = True
            ElseIf qgLB.GetCurrentColumn = 2 Then
                booPaymentChange = True
            End If
        Catch ex As Exception
        End Try
    End Sub
End Class
