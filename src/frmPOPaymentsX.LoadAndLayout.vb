' Prepares the payment form when it loads and keeps its layout steady afterwards. Load wires
' record-change handlers for three quick views and sets the payment-line limits and attachment
' controls for one server data type. It also restores splitter positions, grid header styles and
' hide check boxes from saved settings. Resize handlers reapply the stored upper-pane splitter
' distance when the window maximizes and restores, and they fix that pane while a drag-resize
' runs. A shared context menu records the grid it opened over in _contextgrid, and its sizing
' items act only on that grid, with DefaultColumnWidth supplying reset widths.
Imports core = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports Controls = TELTANORSystem.GUI.Controls
Imports CybeLia.ApyPOs

Partial Public Class frmPOPaymentsX
    Inherits System.Windows.Forms.Form
    Implements IDataForm


    ''' <summary>
    ''' Runs when the form first loads. Steps inside Try blocks swallow their exceptions, so the
    ''' setup that follows each block still runs.
    ''' </summary>
    Private Sub frmPOPaymentsX_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load


        ' Each of the three quick views gets its own RecordsChanged handler.
        AddHandler _VFQ_PO.RecordsChanged, AddressOf QuickViewRecordsChangedPO
        AddHandler _VFQ_PM.RecordsChanged, AddressOf QuickViewRecordsChangedPM
        AddHandler _VFQ_REQ.RecordsChanged, AddressOf QuickViewRecordsChangedREQ
        'PINN-262
        If EntryPoint._MySocketProxy.ServerDataType.Trim = "QDBI" Then
            ' These limits are set only for this server data type; otherwise they keep the values
            ' assigned elsewhere. The warning level sits five lines below the maximum (1999 - 5 =
            ' 1994), and PLUS_ONE is 1999 + 1 = 2000, which the two strings spell out in words.
            MAX_PAYMENT_LINES = 1999
            MAX_PAYMENT_LINES_WARNING_LEVEL = 1994
            MAX_PAYMENT_LINES_PLUS_ONE = 2000
            MAX_PAYMENT_LINES_PLUS_ONE_CARDINAL = "Two Thousand"
            MAX_PAYMENT_LINES_PLUS_ONE_ORDINAL = "Two Thousandth"
            Try
                ToolTip1.SetToolTip(lnkAttachments, "View Attachments")
                ' Each flag comes from _USERSEC_ATTACH for one document type. If one lookup
                ' throws, the lookups after it are skipped and those flags keep their earlier
                ' values.
                _ATTCHPO = _USERSEC_ATTACH(DocumentTypeAsValue(DocumentType.PurchaseOrder, True))
                _ATTCHRQ = _USERSEC_ATTACH(DocumentTypeAsValue(DocumentType.Requisition, True))
                _ATTCHPM = _USERSEC_ATTACH(DocumentTypeAsValue(DocumentType.POPayments, True))

            Catch ex As Exception
            End Try
            ' The link and both attachment tool items are turned on if the user has attachment
            ' access for at least one of the three document types, and turned off otherwise.
            If _ATTCHPO OrElse _ATTCHPM OrElse _ATTCHRQ Then
                lnkAttachments.Visible = True
                tsbAttachments.Enabled = True
                tsmAttachments.Enabled = True
            Else
                lnkAttachments.Visible = False
                tsbAttachments.Enabled = False
                tsmAttachments.Enabled = False
            End If
        End If 'PINN-262

        Try
            ' If MakeDataSet throws, the two column-hiding lines below are skipped as well,
            ' because they share this Try block.
            If _UsePOPaymentsDataset Then
                MakeDataSet()
            End If
            ' These columns are hidden by position, so the step depends on the column order of the
            ' detail grid.
            qgPOPaymentDetail.Columns(25).Visible = False
            qgPOPaymentDetail.Columns(26).Visible = False 'qcr 40440  added columns
        Catch ex As Exception
        End Try
        _ClosingAfterSave = False

        ' The option allowing changes to earlier payment lines starts checked on every load.
        tsmAllowChangeToPaymentLinesPriorToTheLastLine.CheckState = CheckState.Checked

        tsmSpecial.Visible = False

        If UserSecurityManager.USERSEC_APYSEPCK.POSepCheckVisible = False Then
            qgPOPaymentDetail.Columns.Item(Paycols.SepCheck).Visible = False
        End If
        WindowMenu_Add(Me, "PO Payment", False)

        ' SetupColumnsLocSize receives both grids along with their saved column widths and the
        ' form's saved location and size.
        SetupColumnsLocSize(Me, qgPOPayments, frmPOPaymentsXPaymentsColumnWidths, frmPOPaymentsXLocSize, qgPOPaymentDetail, frmPOPaymentsXDetailColumnWidths)

        ' The header/accounts splitter is pinned at the bottom edge of the vendor display. For
        ' example, Top 10 and Height 90 give a minimum size and distance of 100, and the splitter
        ' cannot be moved.
        scHeaderAccounts.FixedPanel = FixedPanel.Panel1
        scHeaderAccounts.Panel1MinSize = _
            UcVendorDisplay1.Top + _
            UcVendorDisplay1.Height
        scHeaderAccounts.SplitterDistance = _
            UcVendorDisplay1.Top + _
            UcVendorDisplay1.Height
        scHeaderAccounts.IsSplitterFixed = True

        ' The minimum leaves room for the vendor display, the payments header row and one data
        ' row, plus 7 pixels. For example, a display ending at 100 with a 23-pixel header and
        ' 22-pixel rows gives 152.
        POPayments.Panel1MinSize = _
            UcVendorDisplay1.Top + _
            UcVendorDisplay1.Height + _
            qgPOPayments.ColumnHeadersHeight + _
            qgPOPayments.RowHeight + 7
        ' The saved distance is used only if it is strictly greater than the minimum; otherwise
        ' the current distance stays. Either way, the result is stored for the resize handler.
        If frmPOPaymentsXPaymentsSplitters(0) > POPayments.Panel1MinSize Then
            POPayments.SplitterDistance = frmPOPaymentsXPaymentsSplitters(0)
        End If
        _currSplitterDistance1 = POPayments.SplitterDistance


        Try
            With qgPOPayments
                ' The header style is cloned, so right alignment applies only to the two amount
                ' headers and not to every header that shares the default style.
                Dim s As DataGridViewCellStyle = .ColumnHeadersDefaultCellStyle.Clone
                s.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("colOrigAmount").HeaderCell.Style = s
                .Columns("colCurrent").HeaderCell.Style = s
                SetupGridColumnHeaderAlignments(qgPOPayments, qgPOPayments.Columns("colAcctNumber").Index)
            End With
        Catch ex As Exception
        End Try

        EnableNextPOButtons()

        ' The override password item is disabled while override mode is already on, the same rule
        ' that OverrideModeChanged applies later.
        If Me._IsOverrideMode Then
            OverridePWMenuItem.Enabled = False
        End If

        'use new code to add keyup handler
        Try
            Call AddHandlersForTELTANORTextBoxKeyup(Me)
        Catch ex As Exception
            'ignore any errors
        End Try

        'hide columns based on parameters
        Try
            ' The hide boxes are restored from saved settings. If one assignment throws, the boxes
            ' after it keep their designer state.
            qchkHideC.Checked = SettingsPOPaymentHideC
            qchkHideF.Checked = SettingsPOPaymentHideF
            qchkHideL.Checked = SettingsPOPaymentHideL
            qchkHideN.Checked = SettingsPOPaymentHideN
            qchkHideO.Checked = SettingsPOPaymentHideO
            qchkHideP.Checked = SettingsPOPaymentHideP
            qchkHideR.Checked = SettingsPOPaymentHideR
        Catch ex As Exception
            'ignore error
        End Try


    End Sub

    ''' <summary>
    ''' _Maxed records that the last resize was a maximize. The stored distance is reapplied both
    ''' when the window maximizes and on the next resize after that, which clears the flag. A
    ''' distance of zero or less is never applied.
    ''' </summary>
    Private Sub frmPOPaymentsX_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            If _Maxed Then
                If _currSplitterDistance1 > 0 Then
                    POPayments.SplitterDistance = _currSplitterDistance1
                End If
                _Maxed = False
            Else
                If WindowState = FormWindowState.Maximized Then
                    If _currSplitterDistance1 > 0 Then
                        POPayments.SplitterDistance = _currSplitterDistance1
                    End If
                    _Maxed = True
                End If
            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' While the user drags a border, the upper pane stays fixed so only the lower pane changes
    ''' size. ResizeEnd releases it again.
    ''' </summary>
    Private Sub frmPOPaymentsX_ResizeBegin(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeBegin
        Me.POPayments.FixedPanel = FixedPanel.Panel1
        Me.POPayments.IsSplitterFixed = True
    End Sub

    Private Sub frmPOPaymentsX_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
        Me.POPayments.FixedPanel = FixedPanel.None
        Me.POPayments.IsSplitterFixed = False
    End Sub

    ''' <summary>
    ''' The wait form is closed first, then DataFormShown is raised, and only then is the last
    ''' payment row selected.
    ''' </summary>
    Private Sub frmPOPaymentsX_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            frmWait.Close()
        Catch ex As Exception
        End Try
        RaiseEvent DataFormShown(sender, e)

        SelectLastPaymentRow()

    End Sub

    Private Sub frmPOPaymentsX_MaximizedBoundsChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MaximizedBoundsChanged

    End Sub

    Private Sub _frmChangePOPaymentsX_DataFormClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles _frmChangePOPaymentsX.DataFormClosed
        Try
            _ChangeFormShowing = False
            ' In add mode with nothing dirty, closing the change form counts as a cancel and the
            ' form drops back to read-only mode. _DontReload is raised only around the Mode
            ' assignment, and only when Save All was not chosen.
            If Mode = core.DATA_FORM_MODE.ADD_MODE AndAlso Not IsDirty Then
                'user elected to cancel
                'however, make sure we do not do a reload if gone out to another form
                If Not frmChangePOPaymentsXClosingWithSaveALL Then _DontReload = True ' PINN-1115
                Mode = core.DATA_FORM_MODE.READ_ONLY_MODE
                _DontReload = False
            End If
            Activate()
            qgPOPayments.Enabled = True
            ' The re-enable-save timer runs only when the form is not read-only after the change
            ' above.
            tmrReenableSave.Enabled = Mode <> core.DATA_FORM_MODE.READ_ONLY_MODE

            ' Save All triggers SaveData here with the audit flag set, and the flag is cleared
            ' first so this close handler does not run the save twice.
            If frmChangePOPaymentsXClosingWithSaveALL Then
                ' The audit flag must be set before SaveData. The Save All flag is cleared
                ' first so the save runs only once, even if it fails.
                _ApyAuditCallNeeded = True 'to force audit updateing
                frmChangePOPaymentsXClosingWithSaveALL = False
                SaveData()
            End If
        Catch ex As Exception
        End Try
        ' _DontReload is cleared again outside the Try block, so an exception cannot leave it set.
        ' The hide boxes are then reapplied to the grid.
        _DontReload = False
        ProcessHideCheckBoxes()
    End Sub

    Private Sub _frmChangePOPaymentsX_NotesWereViewed() Handles _frmChangePOPaymentsX.NotesWereViewed
        CheckForNotes()
    End Sub

    Private Sub _frmChangePOPaymentsX_OverrideModeChanged(ByVal OverrideStatus As Boolean) Handles _frmChangePOPaymentsX.OverrideModeChanged
        _IsOverrideMode = OverrideStatus
        OverridePWMenuItem.Enabled = Not _IsOverrideMode
        ' The " - Override Mode" suffix is shown only when override is on and the form is not
        ' read-only; otherwise the mode is shown with no suffix.
        If _IsOverrideMode AndAlso Mode <> TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.READ_ONLY_MODE Then
            DisplayMode(Mode, " - Override Mode")
        Else
            DisplayMode(Mode, "")
        End If

    End Sub
    ''' <summary>
    ''' Does nothing unless the Add button is enabled. In quick-pay mode with a line above 0, it
    ''' moves to that account's row and runs the row's click handler on column 0 before clicking
    ''' Add. A row index below 0 means the line was not found, so that step is skipped.
    ''' </summary>
    Public Sub AddPayment()

        If tsbAdd.Enabled Then
            If _QuickPayPO AndAlso _QuickPayPOLine > 0 Then
                Dim r As Integer = GetAccountRowIndex(_QuickPayPOLine)
                If r >= 0 Then
                    qgPOPayments.GoToRow(r)
                    Try
                        'perform a click event on the selected row
                        Dim cea As New DataGridViewCellEventArgs(0, r)
                        qgPOPayments_CellClick(qgPOPayments, cea)
                    Catch ex As Exception
                    End Try
                End If
            End If
            tsbAdd.PerformClick()
        End If

    End Sub

    ''' <summary>
    ''' Each column's display position is reset to its index in the Columns collection; for example,
    ''' column 3 is shown fourth. Layout is suspended around the loop.
    ''' </summary>
    Private Sub mnuDefaultColumnOrder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDefaultColumnOrder.Click
        Try
            If _contextgrid Is Nothing Then Exit Sub
            With _contextgrid
                .SuspendLayout()
                Dim i As Integer
                Dim c As Integer = _contextgrid.ColumnCount - 1
                For i = 0 To c
                    _contextgrid.Columns(i).DisplayIndex = i
                Next
                .ResumeLayout()
            End With
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Widths come from DefaultColumnWidth, so any column without a listed name gets 100.
    ''' </summary>
    Private Sub mnuDefaultColumnWidths_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDefaultColumnWidths.Click
        Try
            If _contextgrid Is Nothing Then Exit Sub
            With _contextgrid
                .SuspendLayout()
                Dim c As DataGridViewColumn
                For Each c In .Columns
                    c.Width = DefaultColumnWidth(_contextgrid, c.Name)
                Next
                .ResumeLayout()
            End With
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Rows are reset to the grid's RowHeight, and the header height is set to RowHeight + 3 before
    ''' columns are fitted to all cells. On the payments grid, the account column is then given the
    ''' width computed by GetGridColumnHeaderTextWidth. The header mode is switched back to AutoSize
    ''' last.
    ''' </summary>
    Private Sub mnuAutoSizeColumns_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAutoSizeColumns.Click
        If _contextgrid Is Nothing Then Exit Sub
        With _contextgrid
            Try
                Dim r As DataGridViewRow
                For Each r In _contextgrid.Rows
                    r.Height = .RowHeight
                Next
                .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.EnableResizing
                .ColumnHeadersHeight = .RowHeight + 3
                .AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)

                If .Name = qgPOPayments.Name AndAlso Not .Columns("colAcctNumber") Is Nothing Then

                    Dim colindex As Integer = .Columns("colAcctNumber").Index

                    Dim fnt As Font = .Columns(colindex).InheritedStyle.Font
                    Dim sz As Integer = GetGridColumnHeaderTextWidth(qgPOPayments, "", colindex, fnt, 3, "X"c)
                    If .Columns("colAcctNumber").Width = sz Then

                    Else
                        .Columns("colAcctNumber").Width = sz
                    End If
                End If


                .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
            Catch ex As Exception
            End Try
        End With
    End Sub

    ''' <summary>
    ''' The payments grid's account column gets the computed header-text width and returns early;
    ''' any other current column is fitted to all its cells.
    ''' </summary>
    Private Sub mnuAutoSizeColumn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAutoSizeColumn.Click
        If _contextgrid Is Nothing Then Exit Sub
        With _contextgrid
            If .CurrentCell Is Nothing Then Exit Sub
            Try
                If .Name = qgPOPayments.Name AndAlso .CurrentCell.OwningColumn.Name = "colAcctNumber" Then

                    Dim colindex As Integer = .Columns("colAcctNumber").Index
                    Dim fnt As Font = .Columns(colindex).InheritedStyle.Font
                    Dim sz As Integer = GetGridColumnHeaderTextWidth(qgPOPayments, "", colindex, fnt, 3, "X"c)
                    If .Columns(colindex).Width = sz Then
                        Exit Sub
                    Else
                        .Columns(colindex).Width = sz
                        Exit Sub
                    End If


                End If
                .AutoResizeColumn(.CurrentCell.ColumnIndex, DataGridViewAutoSizeColumnMode.AllCells)
            Catch ex As Exception
            End Try
        End With
    End Sub

    Private Sub mnuAutoSizeRows_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAutoSizeRows.Click
        If _contextgrid Is Nothing Then Exit Sub
        With _contextgrid
            Try
                .AutoResizeRows(DataGridViewAutoSizeRowsMode.AllCells)
            Catch ex As Exception
            End Try
        End With
    End Sub

    ''' <summary>
    ''' The current row must exist and have an index of 0 or more before it is resized.
    ''' </summary>
    Private Sub mnuAutoSizeSelectedRow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAutoSizeSelectedRow.Click
        If _contextgrid Is Nothing Then Exit Sub
        With _contextgrid
            Try
                If .CurrentRow Is Nothing Then Exit Sub
                If .CurrentRow.Index < 0 Then Exit Sub
                .AutoResizeRow(.CurrentRow.Index, DataGridViewAutoSizeRowMode.AllCells)
            Catch ex As Exception
            End Try
        End With
    End Sub

    Private Sub ContextMenuStrip1_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        ' The grid is cleared first so menu actions never act on a grid from an earlier opening.
        ' The menu is cancelled unless it was opened over a TELTANORGridNET.
        _contextgrid = Nothing
        Dim cms As ContextMenuStrip = TryCast(sender, ContextMenuStrip)
        If cms Is Nothing Then
            e.Cancel = True
            Exit Sub
        End If
        Dim qgd As Controls.TELTANORGridNET = TryCast(cms.SourceControl, Controls.TELTANORGridNET)
        If qgd Is Nothing Then
            e.Cancel = True
            Exit Sub
        End If
        _contextgrid = qgd

        ' The menu items mirror the toolbar buttons, except Change, which is also enabled in
        ' change mode even if its button is disabled.
        mnuChangeLine.Enabled = tsbChange.Enabled OrElse Mode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.CHANGE_MODE
        mnuDeleteLine.Enabled = tsbDelete.Enabled
        mnuInspect.Enabled = tsbInspect.Enabled
        mnuAddLine.Enabled = tsbAdd.Enabled


    End Sub
    ''' <summary>
    ''' Looks up widths by grid name first and then by column name. Unlisted columns get 100 on
    ''' either grid, and any other grid gets 0.
    ''' </summary>
    Private Function DefaultColumnWidth(ByVal qg As Controls.TELTANORGridNET, ByVal colname As String) As Integer
        Select Case qg.Name
            Case qgPOPayments.Name
                Select Case colname
                    Case "colAcctNumber"
                        Return 301
                    Case "colOrigAmount"
                        Return 100
                    Case "colCurrent"
                        Return 100
                    Case "colStatus"
                        Return 40
                    Case "colLineNo"
                        Return 100
                    Case Else
                        Return 100
                End Select

            Case qgPOPaymentDetail.Name
                Select Case colname
                    Case "colPayStatus"
                        Return 50
                    Case "colPayDate"
                        Return 65
                    Case "colPayInvoiceDesc"
                        Return 200
                    Case "colPayLiquidate"
                        Return 100
                    Case "colPayPayment"
                        Return 100
                    Case "colDiscountFlag"
                        Return 55
                    Case "colDiscountPCT"
                        Return 70
                    Case "colNetAmount"
                        Return 100
                    Case "colPayBalance"
                        Return 100
                    Case "colPayUT"
                        Return 30
                    Case "colUtrate"
                        Return 50
                    Case "colUAmount"
                        Return 60
                    Case "colPayUTObj"
                        Return 35
                    Case "colPay1099"
                        Return 35
                    Case "colVenAdd"
                        Return 100
                    Case "colPayDatePaid"
                        Return 65
                    Case "colPayWarrant"
                        Return 60
                    Case "colPayBatch"
                        Return 40
                    Case "colPayHoldFlag"
                        Return 50
                    Case "colSepCheck"
                        Return 50
                    Case "colWarrantStatus"
                        Return 200
                    Case "colPayRecStat"
                        Return 100
                    Case "colPayAuditID"
                        Return 65
                    Case "colPayAuditDate"
                        Return 75
                    Case "colPayAuditTime"
                        Return 65
                    Case Else
                        Return 100
                End Select
        End Select
        Return 0
    End Function

End Class
