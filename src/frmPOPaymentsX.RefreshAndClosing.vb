' Refreshes and closes the PO payments form. RefreshData and ActivateAccountLine find the current
' account line in the qgPOPayments grid. ActivateAccountRow then reloads that line's payment
' records and balances from the server. When asked, the last payment is sent to the
' accounts-payable audit evaluation endpoint, and lblAudit shows the result. Mouse and menu
' handlers on the detail grid open the change context menu or the maintenance and invoice screens,
' changing Mode while _DontReload is raised. On closing, the form asks for confirmation when data
' changed, detaches and closes its quick-view windows, and saves grid widths, splitter position
' and hide-checkbox settings.
Option Strict On
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports CybeLia.POManager
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORNetRestClients
Imports TELTANORNetRestClients.DTO.Finance.AccountsPayable

Partial Public Class frmPOPaymentsX
    Inherits System.Windows.Forms.Form
    Implements IDataForm

    ''' <summary>
    ''' Set True just around each Mode assignment in this file and cleared again on the same line,
    ''' so it is True only while the mode setter runs.
    ''' </summary>
    Private _DontReload As Boolean

    ''' <summary>
    ''' Re-selects the grid row for CurrAccountLineNumber and reloads its payments, doing nothing
    ''' when that line is not in the grid (-1). With apyauditneeded True and the audit feature on,
    ''' the last payment is evaluated for audit when its trimmed Status is F or P. The hide
    ''' checkboxes are applied last, so they act on the freshly loaded rows.
    ''' </summary>
    Public Sub RefreshData(Optional apyauditneeded As Boolean = False)


        Dim rowIDX As Integer
        rowIDX = GetAccountRowIndex(CurrAccountLineNumber)
        If rowIDX = -1 Then
            Exit Sub
        Else
            Call Me.ActivateAccountRow(rowIDX, True)
            If apyauditneeded Then
                If UserSecurityManager.USERSEC_APYAUDIT.APYAuditActivated Then
                    ' Only the last element of POPayments is examined, so the array must hold at
                    ' least one payment here; the last index is Length - 1.
                    If CurrPOPaymentRecords.POPayments(CurrPOPaymentRecords.POPayments.Length - 1).Value.Status.Trim = "F" OrElse CurrPOPaymentRecords.POPayments(CurrPOPaymentRecords.POPayments.Length - 1).Value.Status.Trim = "P" Then

                        Dim auditparms As New APAuditRequestDto()
                        Dim pono As String = CurrPOPaymentRecords.PONumber.Trim

                        'enter appropriate parm values for the TYPE of call being made...add/edit/delete
                        auditparms.DiNo = System.Convert.ToInt32(TELTANORClass.UserDiNo)
                        ' The trimmed PO number is converted to an integer, e.g. "0012" gives 12,
                        ' so it must contain only digits; any other text throws from
                        ' Convert.ToInt32.
                        auditparms.RefNo = System.Convert.ToInt32(pono)
                        auditparms.TransType = "PO"
                        auditparms.ValidateOnly = False
                        auditparms.YrNo = System.Convert.ToInt32(GetFullYear(TELTANORClass.UserYear))
                        auditparms.OverrideAmt = System.Convert.ToDecimal(CurrPOPaymentRecords.POPayments(CurrPOPaymentRecords.POPayments.Length - 1).Value.Amount)
                        auditparms.SeqNo = System.Convert.ToInt32(CurrPOPaymentRecords.POPayments(CurrPOPaymentRecords.POPayments.Length - 1).Value.SeqNo)

                        'Simplify the audit call to let it deal with the delete/no-longer-needed audit logic
                        Dim ErrMessage As String = ""
                        Dim audit As APAuditDto = Nothing
                        Dim mrest As New WebApiSyncCalls(Of APAuditDto)
                        ' UpDateSingleRecord posts auditparms to the endpoint and fills audit
                        ' through its reference argument. When it returns False, ErrMessage holds
                        ' the reason and only the status text changes, leaving lblAudit as it was.
                        If mrest.UpDateSingleRecord(Of APAuditRequestDto)("/accountspayable/APAuditEvaluate", audit, ErrMessage, auditparms) Then
                            ' A qualified result shows a status line and a message box and makes
                            ' lblAudit visible. Otherwise the label is hidden, so a flag from an
                            ' earlier payment does not stay on screen.
                            If audit.Qualified = True Then
                                DisplayStatus("Apy Audit required.")
                                MsgBox("Item flagged for audit.", MsgBoxStyle.Information, "APY Audit")
                                lblAudit.Visible = True
                            Else
                                lblAudit.Visible = False
                            End If
                        Else
                            Me.DisplayStatus(ErrMessage)
                        End If

                    End If
                End If
            End If
            Call Me.ProcessHideCheckBoxes()
        End If
    End Sub

    ''' <summary>
    ''' Runs the same audit evaluation as RefreshData without reloading the grid. It returns True on
    ''' every path, including a failed call or a non-qualifying status, so the outcome is visible
    ''' only through lblAudit and the status text.
    ''' </summary>
    Public Function CheckApyAudit() As Boolean
        If UserSecurityManager.USERSEC_APYAUDIT.APYAuditActivated Then
            If CurrPOPaymentRecords.POPayments(CurrPOPaymentRecords.POPayments.Length - 1).Value.Status.Trim = "F" OrElse CurrPOPaymentRecords.POPayments(CurrPOPaymentRecords.POPayments.Length - 1).Value.Status.Trim = "P" Then
                Dim auditparms As New APAuditRequestDto()
                Dim pono As String = CurrPOPaymentRecords.PONumber.Trim

                'enter appropriate parm values for the TYPE of call being made...add/edit/delete
                auditparms.DiNo = System.Convert.ToInt32(TELTANORClass.UserDiNo)
                auditparms.RefNo = System.Convert.ToInt32(pono)
                auditparms.TransType = "PO"
                auditparms.ValidateOnly = False
                auditparms.YrNo = System.Convert.ToInt32(GetFullYear(TELTANORClass.UserYear))
                auditparms.OverrideAmt = System.Convert.ToDecimal(CurrPOPaymentRecords.POPayments(CurrPOPaymentRecords.POPayments.Length - 1).Value.Amount)
                auditparms.SeqNo = System.Convert.ToInt32(CurrPOPaymentRecords.POPayments(CurrPOPaymentRecords.POPayments.Length - 1).Value.SeqNo)

                'Simplify the audit call to let it deal with the delete/no-longer-needed audit logic
                Dim ErrMessage As String = ""
                Dim audit As APAuditDto = Nothing
                Dim mrest As New WebApiSyncCalls(Of APAuditDto)
                If mrest.UpDateSingleRecord(Of APAuditRequestDto)("/accountspayable/APAuditEvaluate", audit, ErrMessage, auditparms) Then
                    If audit.Qualified = True Then
                        DisplayStatus("Apy Audit required.")
                        MsgBox("Item flagged for audit.", MsgBoxStyle.Information, "APY Audit")
                        lblAudit.Visible = True
                    Else
                        lblAudit.Visible = False
                    End If
                Else
                    Me.DisplayStatus(ErrMessage)
                End If


            End If
        End If

        Return True
    End Function


    ''' <summary>
    ''' Moves the form to the account line in grid row rowIDX. The form is disabled and kept on top
    ''' while this runs, and every exit path restores Enabled and TopMost. It returns early when the
    ''' current line is not in the grid, or when rowIDX is already the current row and
    ''' refreshPayments is False.
    ''' </summary>
    Public Sub ActivateAccountLine(rowIDX As Integer, _
                       Optional refreshPayments As Boolean = False)
        Me.Enabled = False
        Me.TopMost = True
        Dim idx As Integer = GetAccountRowIndex(CurrAccountLineNumber)
        If idx = -1 Then
            Me.Enabled = True
            Me.TopMost = False
            Exit Sub
        End If
        If rowIDX = idx AndAlso Not refreshPayments Then
            Me.Enabled = True
            Me.TopMost = False
            Exit Sub
        End If
        ' Moving to a different row outside a refresh or quick-pay puts the form into
        ' UnspecifiedAdd mode while _DontReload is raised.
        If rowIDX <> idx AndAlso Not refreshPayments AndAlso Not _QuickPayPO Then _DontReload = True : Me.Mode = DATA_FORM_MODE.UnspecifiedAdd : _DontReload = False   'needed for Autocomplete

        Dim accountLine As Integer
        ' accountLine stays 0 when the line-number cell is Nothing, and TryParse also yields 0 for
        ' non-numeric text. The next test treats both cases as no line.
        If qgPOPayments.GetCellValue(qgPOPayments.Columns("colLineNo").Index, rowIDX) IsNot Nothing Then Integer.TryParse(qgPOPayments.GetCellValue(qgPOPayments.Columns("colLineNo").Index, rowIDX).ToString, accountLine) 'value of nothing is cause problems
        ' With no line number, the grid returns to the current row idx and nothing is reloaded.
        If accountLine = 0 Then
            Me.qgPOPayments.GoToRow(idx)
            Me.Enabled = True
            Me.TopMost = False
            Exit Sub
        End If

        CurrAccountLineNumber = accountLine

        ' _DisplayCalledFromMe marks DisplayData as started from here. It is cleared after the
        ' Try, so even when DisplayData throws (the exception is swallowed) the flag ends up
        ' False.
        Try
            _DisplayCalledFromMe = True
            Call DisplayData()
        Catch ex As Exception
        End Try
        _DisplayCalledFromMe = False

        Me.Enabled = True
        Me.TopMost = False

    End Sub

    ''' <summary>
    ''' Selects rowIDX when it is within the grid and reads the account line from the row's Tag, a
    ''' PurchaseOrderInfo.AccountClassInfo. It then fetches that line's payment records, redraws
    ''' them and fills each row's Balance cell. An out-of-range index skips the selection but still
    ''' reloads payments for the value CurrAccountLineNumber already holds.
    ''' </summary>
    Private Sub ActivateAccountRow(rowIDX As Integer,
                                   Optional refreshPayments As Boolean = False)

        If rowIDX >= 0 AndAlso rowIDX < qgPOPayments.RowCount Then
            qgPOPayments.GoToRow(rowIDX)
            qgPOPayments.CurrentCell = qgPOPayments.Rows(rowIDX).Cells(0)
            If qgPOPayments.Rows(rowIDX).Tag IsNot Nothing Then
                ' If POAcctLine does not parse, TryParse sets CurrAccountLineNumber to 0.
                Integer.TryParse(CType(qgPOPayments.Rows(rowIDX).Tag, PurchaseOrderInfo.AccountClassInfo).POAcctLine, CurrAccountLineNumber)
            End If
        End If

        Try
            Me.DisplayStatus("getting payments ...")
            Dim reqParmsPayments As New POManager.POPaymentRecordRequestParms(TELTANORClass.UserDiNo, Me.CurrFY, CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxNo, Me.CurrAccountLineNumber)
            CurrPOPaymentRecords = POManager.GetPOPaymentRecord(EntryPoint._MySocketProxy, reqParmsPayments) 'assume the results are always good
            Me.DisplayStatus("")
            _DisplayCalledFromMe = True
            ' The elapsed wall-clock time of DisplayPOPayments is logged, e.g. a redraw of one and
            ' a half seconds logs "took 1.5 seconds".
            Dim neededTimeSpan As TimeSpan
            Dim neededStartDateTime As Date
            neededStartDateTime = Now
            Call DisplayPOPayments(-1, 0, False)
            neededTimeSpan = Now - neededStartDateTime
            ServerCallInProgressLogger("frmPOPaymentsX.DisplayData.DisplayPOPayments took " & neededTimeSpan.TotalSeconds.ToString & " seconds", False, True)

            Try
                Me.CurrPurchaseOrderRecord.GetPOPaymentBalances(EntryPoint._MySocketProxy, TELTANORClass.UserDiNo, qtbFY.Text, qtbPONumber.Text, CurrAccountLineNumber.ToString.PadLeft(4, "0"c), "0")
            Catch ex As Exception
                '
            End Try

            ' For each grid row, the padded line number is looked up as the primary key with
            ' Rows.Find. If no row matches, Find returns Nothing and reading colBalance throws
            ' inside the inner Try, which leaves that row's Balance cell unchanged.
            For I As Integer = 0 To qgPOPayments.RowCount - 1
                Try
                    Dim paymentbalancerowfilter As String = "colLineNumber = " & qgPOPayments.Item(AcctCols.LineNo, I).Value.ToString.PadLeft(4, "0"c)
                    Me.CurrPurchaseOrderRecord.POPaymentBalance.Select(paymentbalancerowfilter)
                    Dim paymentbalancerow As DataRow = CurrPurchaseOrderRecord.POPaymentBalance.Rows.Find(qgPOPayments.Item(AcctCols.LineNo, I).Value.ToString.PadLeft(4, "0"c))
                    qgPOPayments.Item(AcctCols.Balance, I).Value = paymentbalancerow.Item("colBalance").ToString
                Catch ex As Exception

                End Try
            Next
        Catch ex As Exception
            '
        End Try
        _DisplayCalledFromMe = False

    End Sub

    ''' <summary>
    ''' A double-click on a data row goes to HandleDetailGridCellDoubleClick; header cells have
    ''' RowIndex -1 and are ignored.
    ''' </summary>
    Private Sub qgPOPaymentDetail_CellDoubleClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles qgPOPaymentDetail.CellDoubleClick
        'changed to accept mouse click

        Dim myMode As DATA_FORM_MODE = Me.Mode

        Dim rowIDX As Integer = e.RowIndex
        If rowIDX >= 0 Then
            Call HandleDetailGridCellDoubleClick(sender, rowIDX, False)
        End If

    End Sub

    ''' <summary>
    ''' The context menu opens only on a right click over a cell, when no change form is showing and
    ''' either Change is enabled or the form is in Add mode. Reset Amounts is enabled only for the
    ''' last row. The menu is placed at the cell's top-left in grid coordinates plus the click
    ''' offset, which the event gives relative to the cell.
    ''' </summary>
    Private Sub qgPOPaymentDetail_CellMouseClick(sender As Object, e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles qgPOPaymentDetail.CellMouseClick


        If Not _ChangeFormShowing AndAlso (Me.tsbChange.Enabled OrElse Me.Mode = DATA_FORM_MODE.Add) Then

            If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 AndAlso e.Button = Windows.Forms.MouseButtons.Right Then

                Me.tsmResetAmounts.Enabled = (e.RowIndex = qgPOPaymentDetail.RowCount - 1)
                Dim r As Rectangle = qgPOPaymentDetail.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, True)
                cmsChange.Show(CType(sender, Control), r.Left + e.X, r.Top + e.Y)

            End If

        End If

    End Sub

    ''' <summary>
    ''' A press on a cell clears the grid's selection and then selects just that cell. Presses on
    ''' headers or empty space return before selecting anything.
    ''' </summary>
    Private Sub qgPOPaymentDetail_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles qgPOPaymentDetail.MouseDown
        Dim hti As DataGridView.HitTestInfo = qgPOPaymentDetail.HitTest(e.X, e.Y)
        If hti.Type = DataGridViewHitTestType.Cell Then qgPOPaymentDetail.ClearSelection()
        Try
            If hti.RowIndex = -1 OrElse hti.ColumnIndex = -1 Then Exit Sub
            qgPOPaymentDetail.Rows(hti.RowIndex).Cells(hti.ColumnIndex).Selected = True
        Catch ex As Exception
            '
        End Try
    End Sub

    Private Sub qgPOPaymentDetail_RowPostPaint(sender As Object, e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs) Handles qgPOPaymentDetail.RowPostPaint

    End Sub

    ''' <summary>
    ''' Adds a payment only while lines are visible and the payment count is below
    ''' MAX_PAYMENT_LINES_PLUS_ONE. At that count, the status reports
    ''' MAX_PAYMENT_LINES_PLUS_ONE_CARDINAL as the limit. A Nothing payment array passes this check.
    ''' </summary>
    Private Sub tsbAdd_Click(sender As System.Object, e As System.EventArgs) Handles tsbAdd.Click, AddRecordMenuItem.Click
        If Me.booVisibleLines Then
            Try
                If Me.CurrPOPaymentRecords.POPayments IsNot Nothing AndAlso Me.CurrPOPaymentRecords.POPayments.Length >= Me.MAX_PAYMENT_LINES_PLUS_ONE Then
                    Me.DisplayStatus("Cannot add more than " & Me.MAX_PAYMENT_LINES_PLUS_ONE_CARDINAL & " payments")
                    Exit Sub
                End If
            Catch ex As Exception '
            End Try
            Try
                _DontReload = True : Me.Mode = DATA_FORM_MODE.MaintAdd : _DontReload = False  'added to keep the Add button in the current position 
                Me.ShowPOPaymentMaintenanceScreen(False, True)
            Catch ex As Exception
                '
            End Try
        End If
    End Sub

    Private Sub tsbAddInvoice_Click(sender As System.Object, e As System.EventArgs) Handles tsbAddInvoice.Click, tsmAddInvoice.Click
        If Me.booVisibleLines Then
            Try
                _DontReload = True : Me.Mode = DATA_FORM_MODE.MaintAdd : _DontReload = False  'added to keep the Add button in the current position 
                ' The invoice form gets the same _POData and the current vendor record, fills
                ' itself before it appears, and opens modeless with this form set as CallingForm.
                Dim frmINV As New frmPOPaymentsInvoice(DATA_FORM_MODE.MaintAdd, _POData, 0) With {.CurrVendorRecord = CurrVendorRecord}
                frmINV.DisplayData()
                frmINV.CallingForm = Me
                frmINV.Show()
            Catch ex As Exception
                '
            End Try
        End If
    End Sub

    Private Sub OverridePWMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles OverridePWMenuItem.Click
        ValidateOverride(True)
    End Sub

#Region "Change Context Menu Items"

    Private Sub tsmChange_Click(sender As System.Object, e As System.EventArgs) Handles tsmChange.Click
        If Me.booVisibleLines Then Call HandleChangeContextMenuClick(sender, e, False)
    End Sub

    ''' <summary>
    ''' Unlike tsmChange, Reset Amounts is not gated by booVisibleLines, and it passes True as the
    ''' last argument.
    ''' </summary>
    Private Sub tsmResetAmounts_Click(sender As System.Object, e As System.EventArgs) Handles tsmResetAmounts.Click
        Call HandleChangeContextMenuClick(sender, e, True)
    End Sub

#End Region

#Region "refresh"
    'refreshes after a payment is exited

    Private _CurrentGridRow As Integer
    ''' <summary>
    ''' True from just before the display calls in ActivateAccountLine and ActivateAccountRow until
    ''' they have finished.
    ''' </summary>
    Private _DisplayCalledFromMe As Boolean

    ''' <summary>
    ''' Works as a one-shot timer: it disables itself first. When _CurrentGridRow is a valid row, it
    ''' focuses the grid and makes that row's account-number cell current. If the cell's editor is
    ''' the account-class editing control, the editor is shown with the cell's text fully selected.
    ''' Any failure, such as a Nothing cell value, is swallowed.
    ''' </summary>
    Private Sub tmrGridAcctFocus_Tick(sender As Object, e As System.EventArgs) Handles tmrGridAcctFocus.Tick
        With qgPOPayments
            Try
                Dim colAcct As Integer = .Columns("colAcctNumber").Index
                Me.tmrGridAcctFocus.Enabled = False
                If _CurrentGridRow >= 0 AndAlso _CurrentGridRow <= .RowCount - 1 Then
                    If .Focused = False Then .Focus()
                    .CurrentCell = .Rows(_CurrentGridRow).Cells(colAcct)
                    .CurrentCell.Selected = True
                    Dim ctl As TELTANORAccountClassEditingControl = TryCast(.EditingControl, TELTANORAccountClassEditingControl)
                    If ctl IsNot Nothing Then
                        ctl.Show()
                        ctl.Text = .CurrentCell.Value.ToString
                        ctl.SelectAll()
                    End If
                End If
            Catch ex As Exception
                '
            End Try
        End With
    End Sub

#End Region

#Region "Activate screen"

    Private _lnkEnterPressed As Boolean

    Private Sub frmPOPaymentsX_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated


    End Sub

#End Region

#Region "Form closing/closed"

    ''' <summary>
    ''' After the form closes, the wait form is closed if possible and listeners receive
    ''' DataFormClosed. Key-up handlers on the form's text boxes are then removed before
    ''' WindowMenu_Add is called for this form.
    ''' </summary>
    Private Sub frmPOPaymentsX_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            My.Forms.frmWait.Close()
        Catch ex As Exception
            'do nothing
        End Try
        RaiseEvent DataFormClosed(sender, e)
        Try
            RemoveHandlersForTELTANORTextBoxKeyup(Me)
        Catch ex As Exception
            '
        End Try
        WindowMenu_Add(Me, "", True)
    End Sub

    ''' <summary>
    ''' When changed data is not confirmed for closing, the close is cancelled and the method
    ''' returns before DataFormClosing is raised or anything is saved. Otherwise each quick-view
    ''' window is unhooked and closed in its own Try, so a failure on one does not stop the others.
    ''' </summary>
    Private Sub frmPOPaymentsX_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        If HasDataChanged() AndAlso Not ConfirmClose("PO Payments (PO)") Then
            e.Cancel = True
            Exit Sub
        Else
            Try
                RemoveHandler _VFQ_PO.RecordsChanged, AddressOf QuickViewRecordsChangedPO
                If _VFQ_PO IsNot Nothing AndAlso Not _VFQ_PO.IsDisposed Then _VFQ_PO.Close()
            Catch ex As Exception
                '
            End Try
            Try
                RemoveHandler _VFQ_PM.RecordsChanged, AddressOf QuickViewRecordsChangedPM
                If _VFQ_PM IsNot Nothing AndAlso Not _VFQ_PM.IsDisposed Then _VFQ_PM.Close()
            Catch ex As Exception
                '
            End Try
            Try
                RemoveHandler _VFQ_REQ.RecordsChanged, AddressOf QuickViewRecordsChangedREQ
                If _VFQ_REQ IsNot Nothing AndAlso Not _VFQ_REQ.IsDisposed Then _VFQ_REQ.Close()
            Catch ex As Exception
                '
            End Try
        End If
        RaiseEvent DataFormClosing(sender, e)
        ' Location and size are passed only when the window is in Normal state; in any other
        ' state, an empty string takes the place of frmPOPaymentsXLocSize.
        If Me.WindowState = FormWindowState.Normal Then
            Try
                SaveColumnWidthsLocSize(Me, qgPOPayments, frmPOPaymentsXPaymentsColumnWidths, frmPOPaymentsXLocSize, qgPOPaymentDetail, frmPOPaymentsXDetailColumnWidths)
            Catch ex As Exception
                'do nothing
            End Try
        Else
            Try
                SaveColumnWidthsLocSize(Me, qgPOPayments, frmPOPaymentsXPaymentsColumnWidths, "", qgPOPaymentDetail, frmPOPaymentsXDetailColumnWidths)
            Catch ex As Exception
                'do nothing
            End Try
        End If
        ' Each hide checkbox is stored as the text of its Boolean, "True" or "False".
        SettingsPOPaymentHideC = qchkHideC.Checked.ToString
        SettingsPOPaymentHideF = qchkHideF.Checked.ToString
        SettingsPOPaymentHideL = qchkHideL.Checked.ToString
        SettingsPOPaymentHideN = qchkHideN.Checked.ToString
        SettingsPOPaymentHideO = qchkHideO.Checked.ToString
        SettingsPOPaymentHideP = qchkHideP.Checked.ToString
        SettingsPOPaymentHideR = qchkHideR.Checked.ToString
        ' The splitter array is resized to one element, dropping earlier values, and then holds
        ' the POPayments splitter distance.
        ReDim frmPOPaymentsXPaymentsSplitters(0)
        frmPOPaymentsXPaymentsSplitters(0) = POPayments.SplitterDistance

    End Sub

    ''' <summary>
    ''' Only the numeric keypad plus key is forwarded to HandleFormKeyDown.
    ''' </summary>
    Private Sub frmPOPaymentsX_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Add
                HandleFormKeyDown(sender, e)
                If e.SuppressKeyPress Then Exit Sub
        End Select
    End Sub
#End Region

    Private Sub lnkAttachments_PreviewKeyDown(sender As Object, e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles lnkAttachments.PreviewKeyDown
        ' True only when the last key previewed on lnkAttachments has key value 13 (Enter); a
        ' mouse click on the link resets it to False.
        _lnkEnterPressed = e.KeyValue = 13
    End Sub

    Private Sub lnkAttachments_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles lnkAttachments.MouseClick
        _lnkEnterPressed = False
    End Sub

End Class
