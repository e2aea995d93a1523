' Shows one purchase order's account lines in the qgPOPayments grid, together with vendor details
' and a status strip, and opens payment windows for the selected line. Toolbar buttons and menu
' items all pass through cmdCentral. Record navigation moves the main form's purchase order
' results grid and reloads payment records there; the results grid, not this form, owns the
' current record. One frmPOPaymentsX window is kept in _frmPOPaymentsX and reused while it is
' open. Invoice windows are created fresh on each request. Column widths and the window's
' placement are restored on Load and saved on FormClosing.
Imports QSSNETOLEDBData
Imports QSSNETSHARED
Imports QSSNETBPData
Imports QSSNETBase
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.TELTANORGlobal
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORNetBase.clsTELTANORObjectFormatting
Imports System.ComponentModel
Imports System.Windows.Forms

Partial Public Class frmPOInfo


    ''' <summary>
    ''' Created in Load through SetUpStatusStrips, or lazily by DisplayMode if that runs first; the
    ''' message panel handlers check it for Nothing before use.
    ''' </summary>
    Private _SSManager As TELTANORStatusStripManager
    ''' <summary>
    ''' The single payments window this form reuses; it stays assigned after the user closes it, so
    ''' callers must also check IsDisposed.
    ''' </summary>
    Dim _frmPOPaymentsX As frmPOPaymentsX
    ''' <summary>
    ''' Index into _POData._PurchaseOrder.AccountInfo of the selected row's account, set as a side
    ''' effect of SelectedLine; -1 when no entry matches.
    ''' </summary>
    Dim _AIIndex As Int32
    Dim _numpadPlusDown As Boolean
    Dim _TabDirectionBackward As Boolean
    Public _ReadyToProcessData As Boolean = False

    ''' <summary>
    ''' True only when a payments window has been created and has not been disposed since.
    ''' </summary>
    Public ReadOnly Property PaymentFormShowing() As Boolean
        Get
            If _frmPOPaymentsX Is Nothing Then
                Return False
            Else
                If _frmPOPaymentsX.IsDisposed Then
                    Return False
                Else
                    Return True
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Passes straight through to the vendor display control; this form stores no copy of the
    ''' vendor number.
    ''' </summary>
    Public Property VendorNumber() As String
        Get
            Return UcVendorDisplay1.VendorNumber

        End Get
        Set(value As String)
            UcVendorDisplay1.VendorNumber = value
        End Set
    End Property

    Public Property VendorAddress() As String
        Get
            Return UcVendorDisplay1.VendorAddress
        End Get
        Set(value As String)
            UcVendorDisplay1.VendorAddress = value
        End Set
    End Property


#Region "Form Level Routines"
    ''' <summary>
    ''' Writes the mode text plus any extra message into the mode panel. If the status strips are
    ''' missing it builds them first. That recursion ends because SetUpStatusStrips assigns
    ''' _SSManager before it calls back into DisplayMode.
    ''' </summary>
    Private Sub DisplayMode(ByVal theMode As DATA_FORM_MODE, Optional ByVal extraMessage As String = "")
        If _SSManager Is Nothing Then
            Try
                SetUpStatusStrips()
            Catch ex As Exception

            End Try
        End If
        Try
            _SSManager.DataAccessModePanel.Text = ModeString(theMode) & extraMessage
        Catch ex As Exception

        End Try
    End Sub
    Private Sub SetUpStatusStrips()
        _SSManager = New TELTANORStatusStripManager(Me)
        ' Sets up the strips in auto mode, starting in query mode. The mode panel is then hidden,
        ' so the mode text is kept but not shown.
        _SSManager.SetUpStatusStrips(True, True, True, True, True, True, True, True, True, TELTANORStatusStripMode.ShowModeAuto, DATA_FORM_MODE.QUERY_MODE)
        DisplayMode(DATA_FORM_MODE.QUERY_MODE)

        _SSManager.DataAccessModePanel.TextAlign = Drawing.ContentAlignment.TopLeft
        _SSManager.DataAccessModePanel.Visible = False
        AddMessagePanelHandlers()
    End Sub

    Private Sub AddMessagePanelHandlers()
        Try
            ' Wired by hand rather than with Handles, because the message panel only exists after
            ' the status strip manager builds it.
            AddHandler _SSManager.MessagePanel.Click, AddressOf MessagePanel_Click
            AddHandler _SSManager.MessagePanel.MouseUp, AddressOf MessagePanel_MouseUp
        Catch ex As Exception

        End Try
    End Sub
    Private Sub MessagePanel_Click(sender As Object, e As EventArgs)
        Try
            Dim sMessage As String = _SSManager.getStatusMessage

            If sMessage = "" Then
                Exit Sub
            Else
                ' Each period followed by two spaces becomes a line break, so "Saved.  Posted."
                ' shows as two lines. Nothing opens when there is no message.
                MessageBox.Show(Replace(sMessage, ".  ", vbCrLf), "Status Message (Press Ctrl+C to Copy)", MessageBoxButtons.OK, MessageBoxIcon.Information)

            End If




        Catch ex As Exception

        End Try
    End Sub

    Private Sub MessagePanel_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs)
        Try
            If e.Button = Windows.Forms.MouseButtons.Right Then
                ' The mouse position is relative to the panel, so the panel's bounds offset is
                ' added to place the menu at that point on the owning strip.
                ContextMenuStrip_MessagePanel.Show(_SSManager.MessagePanel.Owner, New Point(e.X + _SSManager.MessagePanel.Bounds.X, e.Y + _SSManager.MessagePanel.Bounds.Y))
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ContextMenuStrip_MessagePanel_Opening(ByVal sender As Object, ByVal e As CancelEventArgs) Handles ContextMenuStrip_MessagePanel.Opening
        Try
            ' Clear and Copy stay disabled whenever there is no manager or no message, so their
            ' click handlers rarely see an empty state.
            If _SSManager Is Nothing Then
                cmsMessagePanel_Clear.Enabled = False
                cmsMessagePanel_Copy.Enabled = False
                Exit Sub
            End If
            If _SSManager.getStatusMessage = "" Then
                cmsMessagePanel_Clear.Enabled = False
                cmsMessagePanel_Copy.Enabled = False
                Exit Sub
            End If
            cmsMessagePanel_Clear.Enabled = True
            cmsMessagePanel_Copy.Enabled = True
        Catch ex As Exception
        End Try
    End Sub

    Private Sub cmsMessagePanel_Clear_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmsMessagePanel_Clear.Click
        Try
            If _SSManager Is Nothing Then Exit Sub
            _SSManager.clearStatusMessage()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub cmsMessagePanel_Copy_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmsMessagePanel_Copy.Click
        Try
            If _SSManager Is Nothing Then Exit Sub
            Dim strText As String = _SSManager.getStatusMessage
            ' Clipboard.SetText raises an error on an empty string, so an empty message leaves the
            ' clipboard as it was.
            If strText = "" Then
                Exit Sub
            Else
                My.Computer.Clipboard.Clear()
                My.Computer.Clipboard.SetText(strText)
            End If

        Catch ex As Exception

        End Try
    End Sub
#End Region
    Private Sub SetupIcons()
        Me.Icon = TELTANORGlobal.GetTELTANORIcon("icoQSSACCOUNTSPAYABLE24")
        ' Each menu item and its matching toolbar button get the same icon by name.
        SetupMenuAndButtonAuto(tsmCancel, tsbCancel, "icoKILLAPP24")
        SetupMenuAndButtonAuto(tsmPrintScreen, tsbPrintScreen, "icoPRINTSCREEN24")
        SetupMenuAndButtonAuto(tsmGridOutput, tsbGridOutput, "icoTABLE24")
        SetupMenuAndButtonAuto(tsmInstaprint, tsbInstaprint, "icoWRITE24")
        SetupMenuAndButtonAuto(tsmFirstRecord, tsbFirstRecord, "icoFIRST24")
        SetupMenuAndButtonAuto(tsmPreviousRecord, tsbPreviousRecord, "icoPREVIOUS24")
        SetupMenuAndButtonAuto(tsmNextRecord, tsbNextRecord, "icoNEXT24")
        SetupMenuAndButtonAuto(tsmLastRecord, tsbLastRecord, "icoLAST24")

        cmsMessagePanel_Clear.Image = TELTANORGlobal.GetTELTANORIcon("icoERASE16").ToBitmap

        cmsMessagePanel_Copy.Image = TELTANORGlobal.GetTELTANORIcon("icoCOPY116").ToBitmap


    End Sub
    ''' <summary>
    ''' Moves the main form's results grid by one command and wraps at both ends. With 5 rows,
    ''' "Next" on row 4 goes to row 0 and "Prev" on row 0 goes to row 4. "First" goes to row 0, and
    ''' any other text goes to the last row. After the move it reloads payment records for the new
    ''' row.
    ''' </summary>
    Private Sub MoveCursor(ByRef StrDir As String)
        Dim iRowMoveTo As Integer
        Dim iCurrRow As Integer = EntryPoint._mainForm.ucPurchaseOrderResults.qgPOResults.GetCurrentRow
        Dim iLastRow As Integer = EntryPoint._mainForm.ucPurchaseOrderResults.qgPOResults.GetTotalRows - 1
        If StrDir = "First" Then
            iRowMoveTo = 0
        ElseIf StrDir = "Prev" Then
            If iCurrRow = 0 Then
                iRowMoveTo = iLastRow
            Else
                iRowMoveTo = iCurrRow - 1
            End If
        ElseIf StrDir = "Next" Then
            If iCurrRow = iLastRow Then
                iRowMoveTo = 0
            Else
                iRowMoveTo = iCurrRow + 1
            End If
        Else
            iRowMoveTo = iLastRow
        End If
        EntryPoint._mainForm.ucPurchaseOrderResults.qgPOResults.GoToRow(iRowMoveTo)


        ' Without this reload the results grid would point at the new purchase order while its
        ' payment records still belonged to the old one.
        EntryPoint._mainForm.ucPurchaseOrderResults.GetPaymentRecords()

    End Sub
    ''' <summary>
    ''' Central dispatcher for all toolbar and menu commands. The Static flag blocks a second
    ''' command from starting while one is still running, and Finally clears it even if a command
    ''' throws.
    ''' </summary>
    Private Shadows Sub cmdCentral(ByVal strCommand As String)
        Static txPrt As Boolean
        If txPrt = True Then
            Exit Sub
        End If
        txPrt = True
        Try
        Dim StrDir As String
        Select Case strCommand
            Case "First"
                StrDir = "First"
                MoveCursor(StrDir)
            Case "Previous"
                StrDir = "Prev"
                MoveCursor(StrDir)
            Case "Next"
                StrDir = "Next"
                MoveCursor(StrDir)
            Case "Last"
                StrDir = "Last"
                MoveCursor(StrDir)
            Case "Cancel"
                Close()
            Case "GridOutput"
                qgPOPayments.OutputGrid()
            Case "Instaprint"
            Case "PrintScreen"
                PrintForm(Me)
        End Select
        Finally
            txPrt = False
        End Try
    End Sub
    ''' <summary>
    ''' Header clicks (row -1) are ignored. A double-click on any non-empty cell opens the payments
    ''' window for the current row.
    ''' </summary>
    Private Sub qgPOPayments_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles qgPOPayments.CellDoubleClick
        If e.RowIndex = -1 Then Exit Sub
        Dim sAcctNo As String = GetCellValue_String(qgPOPayments, e.RowIndex, e.ColumnIndex, "", "")
        If sAcctNo <> "" Then
            ShowPOPayments()
        End If
    End Sub
    ''' <summary>
    ''' Finds the grid row whose colLineNo equals LineNumber and makes it current. Rows with an
    ''' empty account or line number are skipped. The search stops at the last AccountInfo index
    ''' even if the grid has more rows. For LineNumber 3 and rows numbered 1, 2, 3, the loop exits
    ''' with i = 2 and row 2 is selected. Zero or negative input does nothing.
    ''' </summary>
    Friend Sub SelectPaymentLine(ByVal LineNumber As Integer)
        Dim iCurrValue As Integer = 0
        If LineNumber <= 0 Then
            Exit Sub
        End If
        Dim i As Integer
        Try
            Try
                For i = 0 To qgPOPayments.RowCount - 1
                    ' Exit Try leaves both the loop and the inner Try, so the match test below
                    ' sees the last parsed value, which does not equal LineNumber.
                    If i > _POData._PurchaseOrder.AccountInfo.GetUpperBound(0) Then Exit Try
                    If qgPOPayments.GetCellValue(qgPOPayments.Columns("colAcctNumber").Index, i) Is Nothing Then Continue For
                    If String.IsNullOrEmpty(qgPOPayments.GetCellValue(qgPOPayments.Columns("colAcctNumber").Index, i).ToString) Then Continue For
                    If qgPOPayments.GetCellValue(qgPOPayments.Columns("colLineNo").Index, i) Is Nothing Then Continue For
                    If String.IsNullOrEmpty(qgPOPayments.GetCellValue(qgPOPayments.Columns("colLineNo").Index, i).ToString) Then Continue For
                    Integer.TryParse(qgPOPayments.GetCellValue(qgPOPayments.Columns("colLineNo").Index, i).ToString, iCurrValue)
                    If iCurrValue = LineNumber Then
                        Exit For
                    End If
                Next
            Catch ex As Exception

            End Try

        Catch ex As Exception

        End Try
        ' Only a loop that exited on a match leaves iCurrValue equal to LineNumber, so i is then
        ' that row's index.
        If iCurrValue = LineNumber Then
            qgPOPayments.GoToRow(i)
        End If

    End Sub
    ''' <summary>
    ''' Returns the current row's line number, or 0 when there is no current row, the row is past
    ''' the AccountInfo entries, the account is empty, or the line number does not parse. It also
    ''' updates _AIIndex from the row's account number.
    ''' </summary>
    Friend Function SelectedLine() As Integer
        Dim iLineNo As Integer = 0
        Dim polineno As String

        Try
            Dim iCurrRow As Integer = qgPOPayments.GetCurrentRow
            If iCurrRow = -1 Then Exit Try
            If iCurrRow > _POData._PurchaseOrder.AccountInfo.GetUpperBound(0) Then Exit Try
            If qgPOPayments.GetCellValue(qgPOPayments.Columns("colAcctNumber").Index, iCurrRow) Is Nothing Then Exit Try
            If String.IsNullOrEmpty(qgPOPayments.GetCellValue(qgPOPayments.Columns("colAcctNumber").Index, iCurrRow).ToString) Then Exit Try

            polineno = GetCellValue_String(qgPOPayments, iCurrRow, -1, "colLineNo", "")
            Dim sAcctNo As String = GetCellValue_String(qgPOPayments, iCurrRow, -1, "colAcctNumber", "")
            ' sAcctNo is a String, so this calls the overload that matches by account number, not
            ' by line number.
            _AIIndex = GetAccountInfoIndex(_POData, sAcctNo)
            Integer.TryParse(polineno, iLineNo)
        Catch ex As Exception

        End Try
        Return iLineNo
    End Function
    ''' <summary>
    ''' Does nothing unless a live payments window exists; the add itself is done by that window.
    ''' </summary>
    Public Sub AddPayment()
        If _frmPOPaymentsX Is Nothing Then Exit Sub
        If _frmPOPaymentsX.IsDisposed Then Exit Sub
        _frmPOPaymentsX.AddPayment()
    End Sub

    ''' <summary>
    ''' Opens or refreshes the payments window for the current row's account line. With no usable
    ''' row, it falls back to the first AccountInfo entry's POAcctLine, and it stays 0 if there are
    ''' no entries.
    ''' </summary>
    Friend Sub ShowPOPayments()

        If _POData Is Nothing Then Exit Sub
        Dim iCurrAcctLine As Integer = 0
        Try
            Dim iCurrRow As Integer = qgPOPayments.GetCurrentRow
            If iCurrRow = -1 Then Exit Try
            If qgPOPayments.GetCellValue(qgPOPayments.Columns("colAcctNumber").Index, iCurrRow) Is Nothing Then Exit Try
            If String.IsNullOrEmpty(qgPOPayments.GetCellValue(qgPOPayments.Columns("colAcctNumber").Index, iCurrRow).ToString) Then Exit Try
            Integer.TryParse(qgPOPayments.GetCellValue(qgPOPayments.Columns("colLineNo").Index, iCurrRow).ToString, iCurrAcctLine)
        Catch ex As Exception

        End Try
        Dim bIsNew As Boolean
        Try
            If iCurrAcctLine = 0 Then
                If _POData._PurchaseOrder.AccountInfo.Length > 0 Then
                    Integer.TryParse(_POData._PurchaseOrder.AccountInfo(0).POAcctLine, iCurrAcctLine)
                End If
            End If
        Catch ex As Exception

        End Try
        ' A disposed window cannot be shown again, so a closed window is replaced just as if none
        ' had existed. A live window only gets its mode, record and line updated.
        If _frmPOPaymentsX Is Nothing Then  'hasn't been activated yet.
            bIsNew = True
            _frmPOPaymentsX = New frmPOPaymentsX(DATA_FORM_MODE.READ_ONLY_BROWSE_MODE, _POData, iCurrAcctLine)
        Else
            If _frmPOPaymentsX.IsDisposed() Then
                bIsNew = True
                _frmPOPaymentsX = New frmPOPaymentsX(DATA_FORM_MODE.READ_ONLY_BROWSE_MODE, _POData, iCurrAcctLine)
            Else
                bIsNew = False
                _frmPOPaymentsX.Mode = DATA_FORM_MODE.READ_ONLY_BROWSE_MODE
                _frmPOPaymentsX.CurrPurchaseOrderRecord = _POData
                _frmPOPaymentsX.CurrAccountLineNumber = iCurrAcctLine

            End If
        End If
        ' Runs for both new and reused windows, so an open window shows the newly chosen line.
        _frmPOPaymentsX.DisplayData()

        Try
            If bIsNew Then
                _frmPOPaymentsX.ShowForm(Me)
            Else
                _frmPOPaymentsX.BringToFront()
                _frmPOPaymentsX.Focus()
            End If

        Catch ex0 As InvalidOperationException
            'should be closing
            Try
                _frmPOPaymentsX.BringToFront()
                _frmPOPaymentsX.Focus()

            Catch
            End Try

        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Picks the account line the same way ShowPOPayments does. It is not kept in a field, so each
    ''' call opens a separate invoice window.
    ''' </summary>
    Friend Sub ShowPOPaymentsInvoice()

        If _POData Is Nothing Then Exit Sub
        Dim iCurrAcctLine As Integer = 0
        Try
            Dim iCurrRow As Integer = qgPOPayments.GetCurrentRow
            If iCurrRow = -1 Then Exit Try
            If qgPOPayments.GetCellValue(qgPOPayments.Columns("colAcctNumber").Index, iCurrRow) Is Nothing Then Exit Try
            If String.IsNullOrEmpty(qgPOPayments.GetCellValue(qgPOPayments.Columns("colAcctNumber").Index, iCurrRow).ToString) Then Exit Try
            Integer.TryParse(qgPOPayments.GetCellValue(qgPOPayments.Columns("colLineNo").Index, iCurrRow).ToString, iCurrAcctLine)
        Catch ex As Exception

        End Try
        Try
            If iCurrAcctLine = 0 Then
                If _POData._PurchaseOrder.AccountInfo.Length > 0 Then
                    Integer.TryParse(_POData._PurchaseOrder.AccountInfo(0).POAcctLine, iCurrAcctLine)
                End If
            End If
        Catch ex As Exception

        End Try
        Dim frm As frmPOPaymentsInvoice = New frmPOPaymentsInvoice(DATA_FORM_MODE.READ_ONLY_BROWSE_MODE, _POData, iCurrAcctLine)
        frm.DisplayData()
        frm.Show()

    End Sub

    ''' <summary>
    ''' Puts each row's line number in its row header. A value that does not parse shows as "0".
    ''' </summary>
    Private Sub qgPOPayments_DataBindingComplete(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles qgPOPayments.DataBindingComplete
        For Each dr As System.Windows.Forms.DataGridViewRow In qgPOPayments.Rows
            Dim iLineNo As Integer
            Integer.TryParse(dr.Cells("colLineNo").Value.ToString, iLineNo)
            Dim sStr As String = iLineNo.ToString
            dr.HeaderCell.Value = sStr
        Next
    End Sub

    Private Sub qgPOPayments_RowPostPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs) Handles qgPOPayments.RowPostPaint
    End Sub

    Private Sub frmPOInfo_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Pairs with the WindowMenu_Add call in Load; the last argument is True here and False
        ' there.
        WindowMenu_Add(Me, "", True)
        Try
            RemoveHandlersForTELTANORTextBoxKeyup(Me)

        Catch ex As Exception

        End Try

    End Sub

    Private Sub frmPOInfo_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' The window's location and size are passed only when it is in the Normal state, so bounds
        ' from a maximized or minimized window are never handed over. Column widths are passed in
        ' both cases.
        If Me.WindowState = Windows.Forms.FormWindowState.Normal Then
            Try
                SaveColumnWidthsLocSize(Me, qgPOPayments, frmPOInfoPaymentsColumnWidths, frmPOInfoLocSize)
            Catch ex As Exception

            End Try
        Else
            Try
                SaveColumnWidthsLocSize(Me, qgPOPayments, frmPOInfoPaymentsColumnWidths, "")
            Catch ex As Exception

            End Try
        End If


    End Sub

    Private Sub frmPOInfo_Load(sender As Object, e As EventArgs) Handles Me.Load

        Dim c As Integer
        For c = 0 To qgPOPayments.Columns.Count - 1
        Next
        ' Status strips are built before SetupIcons, which sets images on the message panel's
        ' context menu items.
        SetUpStatusStrips()

        SetupIcons()

        Try

            Dim dg As DataGridView = qgPOPayments
            ' The default header style is cloned so that right- and center-aligning these three
            ' headers leaves the other headers unchanged.
            Dim cs As DataGridViewCellStyle = dg.ColumnHeadersDefaultCellStyle.Clone
            cs.Alignment = DataGridViewContentAlignment.MiddleRight
            dg.Columns("colOrigAmount").HeaderCell.Style = cs
            dg.Columns("colCurrent").HeaderCell.Style = cs
            Dim cs1 As DataGridViewCellStyle = dg.ColumnHeadersDefaultCellStyle.Clone
            cs1.Alignment = DataGridViewContentAlignment.MiddleCenter
            dg.Columns("colStatus").HeaderCell.Style = cs1

            ' Saved widths and placement are restored after the header styles are set, from the
            ' same settings that FormClosing writes.
            SetupColumnsLocSize(Me, qgPOPayments, frmPOInfoPaymentsColumnWidths, frmPOInfoLocSize)
        Catch ex As Exception
        End Try
        Try
            AddHandlersForTELTANORTextBoxKeyup(Me)
        Catch ex As Exception

        End Try


        WindowMenu_Add(Me, "PO Payment", False)
    End Sub

    Private Sub tsPOPayments_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles tsPOPayments.ItemClicked
        ' The clicked item's caption is the command, so toolbar captions must match the case
        ' labels in cmdCentral exactly. Any other caption matches no case and does nothing.
        cmdCentral(e.ClickedItem.Text)
    End Sub

    Private Sub tsmCancel_Click(sender As Object, e As EventArgs) Handles tsmCancel.Click
        cmdCentral("Cancel")
    End Sub

    Private Sub tsmPrintScreen_Click(sender As Object, e As EventArgs) Handles tsmPrintScreen.Click
        cmdCentral("PrintScreen")
    End Sub

    Private Sub tsmGridOutput_Click(sender As Object, e As EventArgs) Handles tsmGridOutput.Click
        cmdCentral("GridOutput")
    End Sub

    Private Sub tsmInstaprint_Click(sender As Object, e As EventArgs) Handles tsmInstaprint.Click
        cmdCentral("Instaprint")
    End Sub

    Private Sub tsmFirstRecord_Click(sender As Object, e As EventArgs) Handles tsmFirstRecord.Click
        cmdCentral("First")
    End Sub

    Private Sub tsmPreviousRecord_Click(sender As Object, e As EventArgs) Handles tsmPreviousRecord.Click
        cmdCentral("Previous")
    End Sub

    Private Sub tsmNextRecord_Click(sender As Object, e As EventArgs) Handles tsmNextRecord.Click
        cmdCentral("Next")
    End Sub

    Private Sub tsmLastRecord_Click(sender As Object, e As EventArgs) Handles tsmLastRecord.Click
        cmdCentral("Last")
    End Sub

    Private Sub mnuDefaultColumnOrder_Click(sender As Object, e As EventArgs) Handles mnuDefaultColumnOrder.Click
        Try
            With qgPOPayments
                .SuspendLayout()
                Dim i As Integer
                For i = 0 To .ColumnCount - 1
                    ' Setting each DisplayIndex to its column index puts the columns back in their
                    ' designer order after the user has dragged them.
                    .Columns(i).DisplayIndex = i
                Next
                .ResumeLayout()
            End With
        Catch ex As Exception
        End Try
    End Sub

    Private Sub mnuDefaultColumnWidths_Click(sender As Object, e As EventArgs) Handles mnuDefaultColumnWidths.Click
        Try
            With qgPOPayments
                .SuspendLayout()
                Dim col As DataGridViewColumn
                For Each col In .Columns
                    ' Widths come from DefaultColumnWidth, so any column not listed there gets
                    ' 100.
                    col.Width = DefaultColumnWidth(col.Name)
                Next
                .ResumeLayout()
            End With
        Catch ex As Exception
        End Try
    End Sub

    Private Sub mnuAutoSizeColumns_Click(sender As Object, e As EventArgs) Handles mnuAutoSizeColumns.Click
        With qgPOPayments

            Try
                Dim drv As DataGridViewRow
                For Each drv In .Rows
                    ' Row heights are reset to the grid's RowHeight first, so the autosize works
                    ' from a uniform base. The header height is set while resizing is enabled,
                    ' then switched to AutoSize at the end.
                    drv.Height = .RowHeight
                Next
                .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.EnableResizing
                .ColumnHeadersHeight = .RowHeight + 3
                .AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)

                ' The account column is kept out of the content-based autosize and set to the
                ' width from GetGridColumnHeaderTextWidth instead, so long account text does not
                ' widen it.
                If .Columns("colAcctNumber") IsNot Nothing Then
                    Dim iCol As Integer = (.Columns("colAcctNumber").Index)
                    Dim fColFont As Font = .Columns(iCol).InheritedStyle.Font
                    Dim iMinHeaderColWidth As Integer = GetGridColumnHeaderTextWidth(qgPOPayments, "", iCol, fColFont, 3, "X"c)
                    If .Columns("colAcctNumber").Width <> iMinHeaderColWidth Then .Columns("colAcctNumber").Width = iMinHeaderColWidth

                End If


                .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
            Catch ex As Exception
            End Try
        End With
    End Sub

    Private Sub mnuAutoSizeColumn_Click(sender As Object, e As EventArgs) Handles mnuAutoSizeColumn.Click, mnuAutoSizeColumn.Click
        With qgPOPayments
            If .CurrentCell Is Nothing = False Then

                Try
                    ' Same account-column rule as the whole-grid autosize. Other columns are sized
                    ' to fit all their cells.
                    If .CurrentCell.OwningColumn.Name = "colAcctNumber" Then
                        Dim iCol As Integer = (.Columns("colAcctNumber").Index)
                        Dim fColFont As Font = .Columns(iCol).InheritedStyle.Font
                        Dim iMinHeaderColWidth As Integer = GetGridColumnHeaderTextWidth(qgPOPayments, "", iCol, fColFont, 3, "X"c)
                        If .Columns(iCol).Width <> iMinHeaderColWidth Then .Columns(iCol).Width = iMinHeaderColWidth
                        Exit Try
                    End If

                    .AutoResizeColumn(.CurrentCell.ColumnIndex, DataGridViewAutoSizeColumnMode.AllCells)
                Catch ex As Exception
                End Try
            End If

        End With
    End Sub

    Private Sub mnuAutoSizeRows_Click(sender As Object, e As EventArgs) Handles mnuAutoSizeRows.Click
        With qgPOPayments
            Try
                .AutoResizeRows(DataGridViewAutoSizeRowsMode.AllCells)
            Catch ex As Exception
            End Try
        End With
    End Sub

    Private Sub mnuAutoSizeSelectedRow_Click(sender As Object, e As EventArgs) Handles mnuAutoSizeSelectedRow.Click
        With qgPOPayments
            Try
                ' Without a current row, or with a negative row index, there is nothing to resize.
                If .CurrentRow Is Nothing Then Exit Sub
                If .CurrentRow.Index < 0 Then Exit Sub
                .AutoResizeRow(.CurrentRow.Index, DataGridViewAutoSizeRowMode.AllCells)
            Catch ex As Exception
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Default pixel widths by column name; names not listed get 100.
    ''' </summary>
    Private Function DefaultColumnWidth(ByVal colname As String) As Integer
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
    End Function

    Private Sub qgPOPayments_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles qgPOPayments.RowsAdded

    End Sub
    ''' <summary>
    ''' Finds the first AccountInfo entry whose POAcctLine is numeric and equals linenum.
    ''' Non-numeric lines are skipped. For lines "1", "x", "3" and linenum 3 it returns 2. It
    ''' returns -1 when nothing matches or on any error.
    ''' </summary>
    Private Function GetAccountInfoIndex(ByVal PurchaseOrderRec As PurchaseOrderInfo, ByVal linenum As Integer) As Integer
        'returns -1 if failed
        Try
            Dim i As Integer
            For i = 0 To PurchaseOrderRec._PurchaseOrder.AccountInfo.Length - 1
                Dim cel As PurchaseOrderInfo.AccountClassInfo = PurchaseOrderRec._PurchaseOrder.AccountInfo(i)
                If IsNumeric(cel.POAcctLine) Then
                    If CInt(cel.POAcctLine) = linenum Then
                        Return i
                    End If
                End If

            Next

        Catch ex As Exception

        End Try
        Return -1 'error

    End Function
    Private Function GetAccountInfoIndex(ByVal PurchaseOrderRec As PurchaseOrderInfo, ByVal acctno As String) As Integer
        'returns -1 if failed
        Try
            Dim i As Integer
            For i = 0 To PurchaseOrderRec._PurchaseOrder.AccountInfo.Length - 1
                ' Only the stored number is trimmed, so stored "1000-01   " matches "1000-01", but
                ' trailing spaces in acctno prevent a match.
                If PurchaseOrderRec._PurchaseOrder.AccountInfo(i).AcctNumber.TrimEnd = acctno Then
                    Return i
                End If
            Next

        Catch ex As Exception

        End Try
        Return -1 'error

    End Function

    Private Sub form_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Form-wide key handling goes to HandleFormKeyDown, which receives every key first.
        Call HandleFormKeyDown(sender, e)
        If e.SuppressKeyPress = True Then Exit Sub
    End Sub

    Private Sub qgPOPayments_Enter(sender As Object, e As EventArgs) Handles qgPOPayments.Enter
        ' Grid focus enter and leave are handled by the shared TELTANORGridEnter and
        ' TELTANORGridLeave routines.
        Call TELTANORGridEnter(sender, e)
    End Sub

    Private Sub qgPOPayments_Leave(sender As Object, e As EventArgs) Handles qgPOPayments.Leave
        Call TELTANORGridLeave(sender, e)
    End Sub
End Class
