' Shows purchase order search results in a grid and opens the selected order for payment work.
' Opening a row runs GetPaymentRecords, which asks _POData to load the order by district, fiscal
' year and PO number taken from the current row. Opening can come from a double-click, Ctrl+Enter,
' the context menu, or auto-open of a single result. The loaded order then goes to POPaymentsXForm
' or fills frmPOInfo, and the shared quick-pay fields decide which line gets a new payment. The
' invoice menu item uses the same lookup but hands off to frmPOInfo.ShowPOPaymentsInvoice. Column
' widths and display order are copied into _POData on save and applied back on restore, while a
' stored setting supplies widths when the control loads.
Imports System.ComponentModel
Imports TELTANORSystem.GUI
Imports Teltanor.Pur
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.ConstantsAndStructures

''' <summary>
''' Holds the results grid qgPOResults, its context menu and the column layout handling; it reads
''' and changes shared state such as _POData, _mainForm, frmPOInfo, POPaymentsXForm and the
''' quick-pay fields.
''' </summary>
Public Class ucPurchaseOrderResults
    ''' <summary>
    ''' Minimum number of grid columns needed before SaveColumnWidths copies the layout or the
    ''' default-order menu rearranges columns; with fewer columns both do nothing.
    ''' </summary>
    Private Const C_COLCOUNT As Integer = 11

    ''' <summary>
    ''' Becomes True at the end of the Load handler, after stored widths are applied;
    ''' SaveColumnWidths checks it, so nothing is copied into _POData before the control has loaded.
    ''' </summary>
    Private _POLoaded As Boolean = False
    ''' <summary>
    ''' True only while RestoreColumnWidths is assigning widths, so the width-changed handler can
    ''' tell restored widths from user resizing; RestoreColumnWidths clears it at its end on every
    ''' path.
    ''' </summary>
    Private _RestoringColumnWidths As Boolean

    ''' <summary>
    ''' Applies widths from the stored setting only when the setting has exactly one entry per grid
    ''' column, and keeps the designer width wherever the entry is 0. For example, on a grid of 12
    ''' columns a setting with 11 values is ignored entirely, while 12 values whose third is 0
    ''' resize every column except the third.
    ''' </summary>
    Private Sub ucPurchaseOrderResults_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer
        Dim colWidths As Integer() = GetColWidths()

        If colWidths.Length = qgPOResults.Columns.Count Then
            For i = 0 To colWidths.Length - 1
                If colWidths(i) <> 0 Then
                    qgPOResults.Columns(i).Width = colWidths(i)
                End If
            Next
        End If

        SetupGridColumnHeaderAlignments(qgPOResults, -1)
        _POLoaded = True
    End Sub

    ''' <summary>
    ''' Runs after every bind of the results: re-aligns headers, writes 1-based row numbers into the
    ''' row headers, sizes rows to their content and resets the grid cursor to the default.
    ''' </summary>
    Private Sub qgPOResults_DataBindingComplete(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles qgPOResults.DataBindingComplete
        SetupGridColumnHeaderAlignments(qgPOResults, -1)
        NumberRows()
        qgPOResults.AutoResizeRows(DataGridViewAutoSizeRowsMode.AllCells)
        qgPOResults.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' An index of -1 means the column header or the row header was double-clicked; only a
    ''' double-click on a data cell opens the order.
    ''' </summary>
    Private Sub qgPOResults_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles qgPOResults.CellDoubleClick
        If e.ColumnIndex <> -1 AndAlso e.RowIndex <> -1 Then
            GetPaymentRecords()
        End If
    End Sub

    Private Sub qgPOResults_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles qgPOResults.KeyUp
        Try
            ' Ctrl+Enter opens the current row's order, and marking the key handled stops further
            ' processing of that keystroke. Any error goes to the main form's status area instead
            ' of escaping the event.
            If e.Control And e.KeyCode = Keys.Enter Then
                If qgPOResults.GetCurrentRow >= 0 Then
                    e.Handled = True
                    GetPaymentRecords()
                End If
            End If
        Catch ex As Exception
            _mainForm.DisplayStatus(ex.Message, "", False, False)
        End Try
    End Sub

    Public Function RecordCount() As Integer
        Return qgPOResults.RowCount
    End Function

    ''' <summary>
    ''' With exactly one result, selects it and clicks the Open menu item, which runs mnuOpen_Click
    ''' and so GetPaymentRecords; zero or several results leave the choice to the user.
    ''' </summary>
    Public Sub CheckResultsForAutoOpen()
        If qgPOResults.RowCount = 1 Then
            qgPOResults.Rows(0).Selected = True
            mnuOpen.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Shows POPaymentsXForm for the loaded order. It returns False only when the form refuses
    ''' lookup mode, which tells GetPaymentRecords to close its wait form and stop. poLines is the
    ''' order's line count, checked against the stored quick-pay line. Exceptions anywhere in here
    ''' are swallowed and the result stays True.
    ''' </summary>
    Private Function ShowPOPaymentsX(ByVal poLines As Integer) As Boolean
        Dim retVal As Boolean = True

        Try
            With POPaymentsXForm
                .CurrAccountLineNumber = -1
                .Mode = TELTANOREnumerations.DATA_FORM_MODE.enumLookupMode
                ' Reading Mode back straight after assigning it shows whether the assignment took
                ' effect; if it did not, the method returns False without showing the form.
                If .Mode <> TELTANOREnumerations.DATA_FORM_MODE.enumLookupMode Then 'The user chose to cancel an override
                    retVal = False
                    Exit Try
                End If
                .Show()
                .BringToFront()
                If _QuickPayPO And poLines >= _QuickPayPOLine Then
                    If _QuickPayPOLine > 0 Then
                        frmPOInfo.SelectPaymentLine(_QuickPayPOLine)
                        If frmPOInfo.SelectedLine = _QuickPayPOLine Then
                            frmPOInfo.ShowPOPayments()
                            If frmPOInfo.PaymentFormShowing Then
                                frmPOInfo.AddPayment()
                            End If
                        End If
                    End If
                Else
                    Try
                        ' Re-aligns the payments grid with the remembered account line. The first
                        ' row's header text is parsed as a line number, and if TryParse fails it
                        ' gives 0. When that number is below the remembered line and the grid's
                        ' current row is not that account's row, the current cell is cleared and
                        ' moved to the account row's first cell, and that line is activated.
                        If Not POPaymentsXForm Is Nothing AndAlso .CurrAccountLineNumber > 0 AndAlso .qgPOPayments.RowCount > 0 Then
                            Dim intIdx As Integer = .qgPOPayments.RowIndex
                            If intIdx >= 0 AndAlso .qgPOPayments.Rows(0).HeaderCell.Value IsNot Nothing Then
                                Dim intLineNumb As Integer
                                Integer.TryParse(.qgPOPayments.Rows(0).HeaderCell.Value.ToString, intLineNumb)
                                If intLineNumb < .CurrAccountLineNumber Then
                                    Dim intAcctIdx As Integer = .GetAccountRowIndex(.CurrAccountLineNumber)
                                    If intAcctIdx <> intIdx Then
                                        .qgPOPayments.CurrentCell = Nothing
                                        .qgPOPayments.CurrentCell = .qgPOPayments.Rows(intAcctIdx).Cells(0)
                                        .ActivateAccountLine(intAcctIdx, True)
                                    End If
                                End If
                            End If
                        End If
                    Catch ex As Exception
                    End Try
                End If
            End With
        Catch ex As Exception
        End Try

        Return retVal
    End Function

    ''' <summary>
    ''' Loads the vendor record for the order held in _POData, keyed by the user's district number
    ''' followed directly by the order's vendor number. The vendor's additional addresses are then
    ''' searched only when the vendor search returned at least one record.
    ''' </summary>
    Private Sub GetVendorInfo()
        Dim strCriteria As String

        strCriteria = TELTANORClass.UserDiNo & _POData._PurchaseOrder.POHeaderRec.PohxVeNo
        _VendorData.Search(strCriteria, "52", "01")

        If _VendorData._RecordCount > 0 Then
            Try  'If this fails, AP Payments falls back to the default addresses.
                _VendorData.SearchAddlAddresses(_POData._PurchaseOrder.POHeaderRec.PohxVeNo)
            Catch ex As Exception

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Returns "" when the grid has no current row. Otherwise it returns the row's PO number,
    ''' prefixed with "PO #" unless NumberOnly is set. FY is ByRef: whenever a row exists it is
    ''' overwritten with that row's fiscal year, and with no row the caller's value is kept.
    ''' Example: a row with PO 1042 gives "PO #1042", or "1042" with NumberOnly.
    ''' </summary>
    Public Function GetCurrentTNXNumber(Optional ByVal NumberOnly As Boolean = False, Optional ByRef FY As String = "") As String
        With qgPOResults
            If .CurrentRow Is Nothing OrElse .CurrentRow.Index = -1 Then
                Return ""
            End If

            FY = .GetCellValue(qgPOResults.Columns("colFiscalYear").Index, qgPOResults.CurrentRow.Index).ToString
            If NumberOnly Then
                Return .GetCellValue(qgPOResults.Columns("colPONumber").Index, qgPOResults.CurrentRow.Index).ToString
            End If
            Return "PO #" & .GetCellValue(qgPOResults.Columns("colPONumber").Index, qgPOResults.CurrentRow.Index).ToString
        End With
    End Function

    ''' <summary>
    ''' Makes the first row whose PO number text equals PONumber exactly the current row, by setting
    ''' its PO cell current, and returns True. Rows with an empty PO cell are skipped. False means
    ''' no row matched and the selection is unchanged.
    ''' </summary>
    Public Function SelectTnx(ByVal PONumber As String) As Boolean
        With qgPOResults
            For Each row As DataGridViewRow In .Rows
                If row.Cells("colPONumber").Value IsNot Nothing AndAlso row.Cells("colPONumber").Value.ToString = PONumber Then
                    .CurrentCell = row.Cells("colPONumber")
                    Return True
                End If
            Next
        End With
        Return False
    End Function

    Private Sub qgPOResults_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles qgPOResults.ColumnWidthChanged
        If _RestoringColumnWidths Then Return
    End Sub

#Region "Column Widths"
    ''' <summary>
    ''' Parses the stored width setting, a comma-separated list, into one integer per entry; any
    ''' non-numeric or empty entry becomes 0, which callers treat as keeping the current width. For
    ''' example "90,,abc,78" becomes {90, 0, 0, 78}.
    ''' </summary>
    Public Function GetColWidths() As Integer()
        Dim tmpWidths As String = QSSXDSProxy.SettingValue("GENERAL", "UCPORESULTSCOLUMNWIDTHS", "")
        Dim strArray As String() = tmpWidths.Split(","c)
        Dim i As Integer
        Dim retArray As Integer()

        ReDim retArray(strArray.GetUpperBound(0))
        For i = 0 To strArray.GetUpperBound(0)
            If IsNumeric(strArray(i)) Then
                retArray(i) = CInt(strArray(i))
            Else
                retArray(i) = 0
            End If
        Next

        Return retArray
    End Function

    ''' <summary>
    ''' Copies the grid's current widths and then its display order into _POData, sizing both arrays
    ''' to the column count. It does nothing before Load has finished, when _POData is Nothing, or
    ''' when the grid has fewer than C_COLCOUNT columns.
    ''' </summary>
    Public Sub SaveColumnWidths()
        If _POLoaded AndAlso _POData IsNot Nothing AndAlso qgPOResults.Columns.Count >= C_COLCOUNT Then
            ReDim _POData.ucPOResultsColumnWidths(qgPOResults.Columns.Count - 1)
            qgPOResults.GetColumnWidths.CopyTo(_POData.ucPOResultsColumnWidths, 0)
            SaveColumnOrders()
        End If
    End Sub

    ''' <summary>
    ''' Stores each column's DisplayIndex at that column's own index, so entry i says where column i
    ''' is shown; RestoreColumnOrders reads the array back the same way.
    ''' </summary>
    Private Sub SaveColumnOrders()
        ReDim _POData.ucPOResultsColumnOrders(qgPOResults.Columns.Count - 1)
        With qgPOResults
            For i As Integer = 0 To .Columns.Count - 1
                _POData.ucPOResultsColumnOrders(i) = .Columns(i).DisplayIndex
            Next
        End With
    End Sub

    ''' <summary>
    ''' Resets header captions by column name; columns not named here keep their current captions.
    ''' </summary>
    Public Sub RestoreColumnHeaders()
        With qgPOResults
            For Each c As DataGridViewColumn In .Columns
                Select Case c.Name
                    Case "colPONumber"
                        c.HeaderText = "PO Number"
                    Case "colReqNumber"
                        c.HeaderText = "Req Number"
                    Case "colDateEntered"
                        c.HeaderText = "Date Entered"
                    Case "colVendorNo"
                        c.HeaderText = "Vendor Number"
                    Case "colVendorName"
                        c.HeaderText = "Vendor Name"
                    Case "colAmt"
                        c.HeaderText = "$ Amount"
                    Case "colRemoteReq"
                        c.HeaderText = "Remote Req"
                    Case "colDatePrinted"
                        c.HeaderText = "Date Printed"
                    Case "colSiteNo"
                        c.HeaderText = "Site No"
                    Case "colSiteDesc"
                        c.HeaderText = "Site Description"
                    Case "colNoLines"
                        c.HeaderText = "Items"
                    Case "colFiscalYear"
                        c.HeaderText = "FY"
                    Case "colNotes"
                        c.HeaderText = "Notes"
                End Select
            Next
        End With
    End Sub

    ''' <summary>
    ''' Falls back to the default column order when no order was saved or the saved array is shorter
    ''' than the column count. Each DisplayIndex is set separately and a rejected value is skipped,
    ''' so one bad entry does not stop the rest.
    ''' </summary>
    Private Sub RestoreColumnOrders()
        With qgPOResults
            If _POData.ucPOResultsColumnOrders Is Nothing OrElse _POData.ucPOResultsColumnOrders.Length < .Columns.Count Then
                mnuDefaultColumnOrder.PerformClick()
                Exit Sub
            End If
            For i As Integer = 0 To .Columns.Count - 1
                Try
                    .Columns(i).DisplayIndex = _POData.ucPOResultsColumnOrders(i)
                Catch ex As Exception
                    'May not be handled correctly but it shouldn't cause any issues if it doesn't.
                End Try
            Next
        End With
    End Sub

    ''' <summary>
    ''' Applies saved widths by column index, skipping entries of 0 and entries beyond the grid's
    ''' columns, then restores the display order. Example: saved {90, 0, 150} sets column 0 to 90,
    ''' leaves column 1 alone and sets column 2 to 150. With no saved widths, neither widths nor
    ''' order change, but the restoring flag is still cleared.
    ''' </summary>
    Public Sub RestoreColumnWidths()
        If _POData IsNot Nothing AndAlso _POData.ucPOResultsColumnWidths IsNot Nothing Then
            _RestoringColumnWidths = True
            Dim i As Integer
            For i = 0 To _POData.ucPOResultsColumnWidths.Length - 1
                Try
                    If _POData.ucPOResultsColumnWidths(i) <> 0 AndAlso qgPOResults.Columns.Count > i Then
                        qgPOResults.Columns(i).Width = _POData.ucPOResultsColumnWidths(i)
                    End If
                Catch ex As Exception
                    'Failed to restore column widths so lets just allow the current values to be used.
                End Try
            Next
            RestoreColumnOrders()
        End If
        _RestoringColumnWidths = False
    End Sub
#End Region

#Region "Context Menu"
    ''' <summary>
    ''' Reports whether a current row exists by checking for the empty string that
    ''' GetCurrentTNXNumber returns without one; an exception leaves the result True.
    ''' </summary>
    Friend Function CanOpenItem() As Boolean
        Dim retVal As Boolean = True
        Try
            If (GetCurrentTNXNumber) = "" Then
                retVal = False
                Exit Try
            End If
        Catch ex As Exception
        End Try
        Return retVal
    End Function

    ''' <summary>
    ''' Rebuilds the menu each time it opens. With a current row, Open, Quick View and Invoice
    ''' Payment are enabled, and Delete, Add New and Add From are shown only when the matching
    ''' main-form toolbar button is enabled. Their captions end with the row's label, e.g. "Open PO
    ''' #1042". Without a row, row-specific items are disabled or hidden and their captions revert,
    ''' while Add New still follows the toolbar.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        Dim strTnx As String = GetCurrentTNXNumber()
        If strTnx <> "" Then
            mnuOpen.Enabled = True
            mnuDelete.Visible = _mainForm.tsbDelete.Enabled
            mnuAddNew.Visible = _mainForm.tsbAdd.Enabled
            mnuAddFrom.Visible = _mainForm.tsbAddFrom.Enabled
            mnuAddFrom.Text = "Add From " & strTnx
            mnuOpen.Text = "Open " & strTnx
            mnuDelete.Text = "Delete " & strTnx
            mnuPOQuickView.Enabled = True
            mnuPOQuickView.Text = "PO Quick View " & strTnx
            mnuInvoicePayment.Enabled = True
            mnuInvoicePayment.Text = "Add PO Invoice Payment " & strTnx
        Else
            mnuOpen.Enabled = False
            mnuDelete.Visible = False
            mnuAddNew.Visible = _mainForm.tsbAdd.Enabled
            mnuAddFrom.Visible = False
            mnuAddFrom.Text = "Add From"
            mnuOpen.Text = "Open"
            mnuDelete.Text = "Delete"
            mnuPOQuickView.Enabled = False
            mnuPOQuickView.Text = "PO Quick View"
            mnuInvoicePayment.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Rechecks for a current row because this item can also be clicked from code, as
    ''' CheckResultsForAutoOpen does.
    ''' </summary>
    Private Sub mnuOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOpen.Click
        If GetCurrentTNXNumber() <> "" Then
            GetPaymentRecords()
        End If
    End Sub

    ''' <summary>
    ''' Loads the current row's purchase order into _POData and shows it for payment entry, either
    ''' through POPaymentsXForm or by filling frmPOInfo. Nothing happens when POPaymentsXForm
    ''' reports it cannot take a new order.
    ''' </summary>
    Public Sub GetPaymentRecords()
        Dim diNo As String
        Dim fy As String
        Dim poNum As String
        Dim strTNXLines() As String
        Dim intLines As Integer

        ' Checked before the wait form appears, so a refused order never opens the wait form.
        Dim isOk As Boolean = POPaymentsXForm.CanAcceptNewPO()

        If Not isOk Then Exit Sub

        frmWait.WaitMessage = "Retrieving Purchase Order Records..."
        Try
            If Not frmWait.Visible Then
                frmWait.Show()
            End If
        Catch
        End Try

        diNo = TELTANORClass.UserDiNo
        fy = TELTANORClass.UserYear
        ' fy starts as the user's year but is replaced by the row's fiscal year when a row is
        ' current, so the order is fetched for the year shown in the grid.
        poNum = GetCurrentTNXNumber(True, fy)
        strTNXLines = Nothing
        ' The order is fetched with an empty final argument first, and again with "Y" only if that
        ' call returns a non-Nothing array. A Nothing result is treated as success, with the order
        ' then read from _POData. An array is treated as messages for the status area.
        strTNXLines = _POData.PurchaseOrder(_MySocketProxy, diNo, fy, poNum, "")
        If strTNXLines Is Nothing Then
            strTNXLines = _POData.PurchaseOrder(_MySocketProxy, diNo, fy, poNum, "Y")
        End If

        ' Success path: intLines starts at 0 and is then set from the header's PohxAtiMax, which
        ' is used as the order's line count by the quick-pay checks.
        If strTNXLines Is Nothing Then
            intLines = 0
            If Not _POData Is Nothing Then
                Try
                    frmWait.WaitMessage = "Processing Purchase Order Records..."
                    ' The form is given the loaded order, and its account lines are put into the
                    ' grid before ShowPOPaymentsX shows the form and may select a line in it.
                    POPaymentsXForm.CurrPurchaseOrderRecord = _POData
                    intLines = _POData._PurchaseOrder.POHeaderRec.PohxAtiMax
                    _POData.AddAccountInfoToGrid()
                    ' When the form would not enter lookup mode, progress and the wait form are
                    ' closed here because Exit Sub skips the common cleanup further down.
                    If Not ShowPOPaymentsX(intLines) Then
                        TELTANORGlobal.CloseProgress()
                        Try
                            frmWait.Close()
                        Catch
                        End Try
                        Exit Sub
                    End If
                    If _QuickPayPO AndAlso _QuickPayPOLine > 0 AndAlso intLines >= _QuickPayPOLine Then
                        POPaymentsXForm.AddPayment()
                    ElseIf _QuickPayPO AndAlso intLines = 1 AndAlso _QuickPayPOLine = 0 Then
                        'If multiple paymeny lines on the po and none of the lines have assigned account numbers
                        If _POData._PurchaseOrder.AccountInfo.Length > 1 Then
                            Dim Info As PurchaseOrderInfo.AccountClassInfo
                            For Each Info In _POData._PurchaseOrder.AccountInfo
                                If Not Info.AcctNumber Is Nothing Then
                                    Integer.TryParse(Info.POAcctLine, _QuickPayPOLine)
                                End If
                            Next
                        End If
                        POPaymentsXForm.AddPayment()
                    End If
                Catch ex As Exception
                End Try
            Else
                If Not frmPOInfo.Visible And intLines = 1 Then
                    Exit Sub
                End If
                _POData.AddAccountInfoToGrid()
                If _POData IsNot Nothing Then
                    Try
                        _POMode = TELTANOREnumerations.DATA_FORM_MODE.enumLookupMode
                        frmPOInfo._ReadyToProcessData = True
                        'FILL IN THE HEADER INFORMATION FOR THE REQ
                        frmPOInfo.qtbPONumber.Text = _POData._PurchaseOrder.POHeaderRec.PohxNo
                        frmPOInfo.qtbFY.Text = _POData._PurchaseOrder.POHeaderRec.PohxYear
                        frmPOInfo.qtbDescription.Text = _POData._PurchaseOrder.POHeaderRec.PohxDesc
                        frmPOInfo.qtbReqNumber.Text = _POData._PurchaseOrder.ReqNumber
                        frmPOInfo.VendorNumber = _POData._PurchaseOrder.POHeaderRec.PohxVeNo
                        frmPOInfo.VendorAddress = _POData._PurchaseOrder.POHeaderRec.PohxVeAddrNo
                        If Not isZeroDate(_POData._PurchaseOrder.POHeaderRec.PohxDatePaid) Then
                            frmPOInfo.qtbDatePaid.Text = getMMDDYYYYDateFromDate(_POData._PurchaseOrder.POHeaderRec.PohxDatePaid)
                        Else
                            frmPOInfo.qtbDatePaid.Clear()
                        End If

                        If Not isZeroDate(_POData._PurchaseOrder.POHeaderRec.PohxDateEnt) Then
                            frmPOInfo.qtbDateEntered.Text = getMMDDYYYYDateFromDate(_POData._PurchaseOrder.POHeaderRec.PohxDateEnt)
                        Else
                            frmPOInfo.qtbDateEntered.Clear()
                        End If
                        If Not isZeroDate(_POData._PurchaseOrder.POHeaderRec.PohxDate) Then
                            frmPOInfo.qtbDate.Text = getMMDDYYYYDateFromDate(_POData._PurchaseOrder.POHeaderRec.PohxDate)
                        Else
                            frmPOInfo.qtbDate.Clear()
                        End If
                        frmPOInfo.qtbTotalPOAmount.Text = _POData._PurchaseOrder.TotalPOAmount

                        frmPOInfo._POPaymentsBindingSource.DataSource = _POData.PODetailAsDataset
                        If _POData.PODetailAsDataset.Tables.Count > 0 Then
                            frmPOInfo._POPaymentsBindingSource.DataMember = "Table1"
                            frmPOInfo.qgPOPayments.DataSource = frmPOInfo._POPaymentsBindingSource
                        End If

                        frmPOInfo.qgPOPayments.Columns("colAcctNumber").HeaderText = objDistrict.AcctTitle.Trim
                        frmPOInfo.qgPOPayments.Columns("colAcctNumber").HeaderCell.Style.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular)
                        frmPOInfo.qgPOPayments.Columns("colAcctNumber").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                        frmPOInfo.qgPOPayments.Columns("colAcctNumber").DefaultCellStyle.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular)
                        frmPOInfo.qgPOPayments.Visible = True
                        If Not frmPOInfo.PaymentFormShowing Then
                            frmPOInfo.Show()
                            frmPOInfo.BringToFront()
                        End If
                        If _QuickPayPO And intLines >= _QuickPayPOLine AndAlso _QuickPayPOLine > 0 Then
                            frmPOInfo.SelectPaymentLine(_QuickPayPOLine)
                            If frmPOInfo.SelectedLine = _QuickPayPOLine Then
                                frmPOInfo.ShowPOPayments()
                                If frmPOInfo.PaymentFormShowing Then
                                    frmPOInfo.AddPayment()
                                End If
                            End If
                        End If
                    Catch ex As Exception
                    End Try
                Else
                    MsgBox("No PO records found", MsgBoxStyle.Exclamation)
                    _mainForm.DisplayStatus("No PO records found", "", False, False)
                End If
            End If
            ' Common cleanup: closes progress and the wait form, ignoring any error from Close,
            ' then lets pending window messages run before returning.
            TELTANORGlobal.CloseProgress()
            Try
                frmWait.Close()
            Catch
            End Try

            Application.DoEvents()
        Else
            Try
                frmWait.Close()
            Catch
            End Try
            ' The fetch returned messages rather than Nothing, so they are joined with spaces and
            ' shown in the status area instead of opening the order.
            _mainForm.DisplayStatus(Join(strTNXLines, " "), "", False, False)
        End If
    End Sub

    ''' <summary>
    ''' Invoice variant of GetPaymentRecords: it does nothing without a current row and does not ask
    ''' POPaymentsXForm whether it can take a new order. After the same two-step fetch it normally
    ''' hands off to frmPOInfo.ShowPOPaymentsInvoice. showPOInfo is cleared only when that call
    ''' returns normally; otherwise frmPOInfo is filled directly below.
    ''' </summary>
    Public Sub GetPaymentRecordsInvoice()
        Dim diNo As String
        Dim fy As String
        Dim poNum As String
        Dim strTNXLines() As String
        Dim intLines As Integer
        Dim showPOInfo As Boolean = True
        If GetCurrentTNXNumber() <> "" Then
            frmWait.WaitMessage = "Retrieving Purchase Order Records..."
            Try
                If Not frmWait.Visible Then
                    frmWait.Show()
                End If
            Catch
            End Try

            diNo = TELTANORClass.UserDiNo
            fy = TELTANORClass.UserYear
            poNum = GetCurrentTNXNumber(True, fy)
            strTNXLines = Nothing
            strTNXLines = _POData.PurchaseOrder(_MySocketProxy, diNo, fy, poNum, "")
            If strTNXLines Is Nothing Then
                strTNXLines = _POData.PurchaseOrder(_MySocketProxy, diNo, fy, poNum, "Y")
            End If

            If strTNXLines Is Nothing Then
                intLines = 0
                If Not _POData Is Nothing Then
                    Try
                        frmWait.WaitMessage = "Processing Purchase Order Records..."
                        intLines = _POData._PurchaseOrder.POHeaderRec.PohxAtiMax
                        frmPOInfo.ShowPOPaymentsInvoice()
                        showPOInfo = False
                    Catch ex As Exception
                    End Try
                End If

                If showPOInfo Then
                    ' A hidden frmPOInfo with a one-line order ends the method here without
                    ' showing anything.
                    If Not frmPOInfo.Visible And intLines = 1 Then
                        Exit Sub
                    End If
                    _POData.AddAccountInfoToGrid()
                    If _POData IsNot Nothing Then
                        Try
                            _POMode = TELTANOREnumerations.DATA_FORM_MODE.enumLookupMode
                            frmPOInfo._ReadyToProcessData = True
                            'FILL IN THE HEADER INFORMATION FOR THE REQ
                            frmPOInfo.qtbPONumber.Text = _POData._PurchaseOrder.POHeaderRec.PohxNo
                            frmPOInfo.qtbFY.Text = _POData._PurchaseOrder.POHeaderRec.PohxYear
                            frmPOInfo.qtbDescription.Text = _POData._PurchaseOrder.POHeaderRec.PohxDesc
                            frmPOInfo.qtbReqNumber.Text = _POData._PurchaseOrder.ReqNumber
                            frmPOInfo.VendorNumber = _POData._PurchaseOrder.POHeaderRec.PohxVeNo
                            frmPOInfo.VendorAddress = _POData._PurchaseOrder.POHeaderRec.PohxVeAddrNo
                            If Not isZeroDate(_POData._PurchaseOrder.POHeaderRec.PohxDatePaid) Then
                                frmPOInfo.qtbDatePaid.Text = getMMDDYYYYDateFromDate(_POData._PurchaseOrder.POHeaderRec.PohxDatePaid)
                            Else
                                frmPOInfo.qtbDatePaid.Clear()
                            End If

                            If Not isZeroDate(_POData._PurchaseOrder.POHeaderRec.PohxDateEnt) Then
                                frmPOInfo.qtbDateEntered.Text = getMMDDYYYYDateFromDate(_POData._PurchaseOrder.POHeaderRec.PohxDateEnt)
                            Else
                                frmPOInfo.qtbDateEntered.Clear()
                            End If
                            If Not isZeroDate(_POData._PurchaseOrder.POHeaderRec.PohxDate) Then
                                frmPOInfo.qtbDate.Text = getMMDDYYYYDateFromDate(_POData._PurchaseOrder.POHeaderRec.PohxDate)
                            Else
                                frmPOInfo.qtbDate.Clear()
                            End If
                            frmPOInfo.qtbTotalPOAmount.Text = _POData._PurchaseOrder.TotalPOAmount

                            ' The payments grid binds to the order's detail dataset through the
                            ' binding source, using table "Table1" only when the dataset has at
                            ' least one table; with no tables the grid keeps its previous data
                            ' source.
                            frmPOInfo._POPaymentsBindingSource.DataSource = _POData.PODetailAsDataset
                            If _POData.PODetailAsDataset.Tables.Count > 0 Then
                                frmPOInfo._POPaymentsBindingSource.DataMember = "Table1"
                                frmPOInfo.qgPOPayments.DataSource = frmPOInfo._POPaymentsBindingSource
                            End If

                            ' The account column's caption is the district's account title, and
                            ' header and cells use Courier New, a fixed-width font, so account
                            ' numbers of equal length line up.
                            frmPOInfo.qgPOPayments.Columns("colAcctNumber").HeaderText = objDistrict.AcctTitle.Trim
                            frmPOInfo.qgPOPayments.Columns("colAcctNumber").HeaderCell.Style.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular)
                            frmPOInfo.qgPOPayments.Columns("colAcctNumber").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                            frmPOInfo.qgPOPayments.Columns("colAcctNumber").DefaultCellStyle.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular)
                            frmPOInfo.qgPOPayments.Visible = True
                            ' frmPOInfo is shown and brought to the front only when its payment
                            ' form is not already showing.
                            If Not frmPOInfo.PaymentFormShowing Then
                                frmPOInfo.Show()
                                frmPOInfo.BringToFront()
                            End If
                            ' Same quick-pay rule as in ShowPOPaymentsX: with a stored line within
                            ' the order's line count, select it, and add a payment only if the
                            ' selection took and the payment form opened.
                            If _QuickPayPO And intLines >= _QuickPayPOLine AndAlso _QuickPayPOLine > 0 Then
                                frmPOInfo.SelectPaymentLine(_QuickPayPOLine)
                                If frmPOInfo.SelectedLine = _QuickPayPOLine Then
                                    frmPOInfo.ShowPOPayments()
                                    If frmPOInfo.PaymentFormShowing Then
                                        frmPOInfo.AddPayment()
                                    End If
                                End If
                            End If
                            ' Progress and the wait form are closed inside this Try and again
                            ' after it, so they are also closed when an exception skips this
                            ' point.
                            TELTANORGlobal.CloseProgress()
                            Try
                                frmWait.Close()
                            Catch
                            End Try
                        Catch ex As Exception
                        End Try
                    Else
                        MsgBox("No PO records found", MsgBoxStyle.Exclamation)
                        _mainForm.DisplayStatus("No PO records found", "", False, False)
                    End If
                End If
                TELTANORGlobal.CloseProgress()
                Try
                    frmWait.Close()
                Catch
                End Try

                Application.DoEvents()
            Else
                Try
                    frmWait.Close()
                Catch
                End Try
                _mainForm.DisplayStatus(Join(strTNXLines, " "), "", False, False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Delete, Add New and Add From reuse the main form's delete routine and toolbar buttons, so
    ''' these menu items behave exactly like the toolbar.
    ''' </summary>
    Private Sub mnuDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDelete.Click
        _mainForm.DeleteRecord()
    End Sub

    Private Sub mnuAddNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddNew.Click
        _mainForm.tsbAdd.PerformClick()
    End Sub

    Private Sub mnuAddFrom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddFrom.Click
        _mainForm.tsbAddFrom.PerformClick()
    End Sub

    ''' <summary>
    ''' Restores the designed column order, fiscal year first and item count last, when the grid has
    ''' at least C_COLCOUNT columns. The inner Try lets ResumeLayout still run if a column name is
    ''' missing. RestoreColumnOrders also reaches this through PerformClick when no usable saved
    ''' order exists.
    ''' </summary>
    Private Sub mnuDefaultColumnOrder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDefaultColumnOrder.Click
        Try
            If qgPOResults.Columns.Count < C_COLCOUNT Then Exit Sub
            qgPOResults.SuspendLayout()
            Try
                qgPOResults.Columns("colFiscalYear").DisplayIndex = 0
                qgPOResults.Columns("colPONumber").DisplayIndex = 1
                qgPOResults.Columns("colReqNumber").DisplayIndex = 2
                qgPOResults.Columns("colDateEntered").DisplayIndex = 3
                qgPOResults.Columns("colVendorNo").DisplayIndex = 4
                qgPOResults.Columns("colVendorName").DisplayIndex = 5
                qgPOResults.Columns("colAmt").DisplayIndex = 6
                qgPOResults.Columns("colRemoteReq").DisplayIndex = 7
                qgPOResults.Columns("colDatePrinted").DisplayIndex = 8
                qgPOResults.Columns("colSiteNo").DisplayIndex = 9
                qgPOResults.Columns("colSiteDesc").DisplayIndex = 10
                qgPOResults.Columns("colNoLines").DisplayIndex = 11
            Catch ex As Exception

            End Try
            qgPOResults.ResumeLayout()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Sets fixed pixel widths for each column by name; the fiscal year column is the narrowest at
    ''' 30.
    ''' </summary>
    Private Sub mnuDefaultColumnWidths_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDefaultColumnWidths.Click
        Try
            qgPOResults.SuspendLayout()
            qgPOResults.Columns("colPONumber").Width = 90
            qgPOResults.Columns("colReqNumber").Width = 90
            qgPOResults.Columns("colDateEntered").Width = 78
            qgPOResults.Columns("colVendorNo").Width = 72
            qgPOResults.Columns("colVendorName").Width = 150
            qgPOResults.Columns("colAmt").Width = 100
            qgPOResults.Columns("colRemoteReq").Width = 100
            qgPOResults.Columns("colDatePrinted").Width = 78
            qgPOResults.Columns("colSiteNo").Width = 100
            qgPOResults.Columns("colSiteDesc").Width = 100
            qgPOResults.Columns("colNoLines").Width = 100
            qgPOResults.Columns("colFiscalYear").Width = 30
            qgPOResults.ResumeLayout()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Sizes every column to its content; any error is ignored and widths stay as they were.
    ''' </summary>
    Private Sub mnuAutoSizeColumns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAutoSizeColumns.Click
        With qgPOResults
            Try
                .AutoResizeColumns()
            Catch ex As Exception
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Sizes only the column that holds the current cell, counting all its cells; without a current
    ''' cell nothing changes.
    ''' </summary>
    Private Sub mnuAutoSizeColumn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAutoSizeColumn.Click, mnuAutoSizeColumn.Click
        With qgPOResults
            If Not .CurrentCell Is Nothing Then
                Try
                    .AutoResizeColumn(.CurrentCell.ColumnIndex, DataGridViewAutoSizeColumnMode.AllCells)
                Catch ex As Exception
                End Try
            End If
        End With
    End Sub

    Private Sub mnuAutoSizeRows_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAutoSizeRows.Click
        With qgPOResults
            Try
                .AutoResizeRows(DataGridViewAutoSizeRowsMode.AllCells)
            Catch ex As Exception
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Resizes only the current row's height to fit its cells, and only when there is a current
    ''' row.
    ''' </summary>
    Private Sub mnuAutoSizeSelectedRow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAutoSizeSelectedRow.Click
        With qgPOResults
            Try
                If Not .CurrentRow Is Nothing AndAlso .CurrentRow.Index >= 0 Then
                    .AutoResizeRow(.CurrentRow.Index, DataGridViewAutoSizeRowMode.AllCells)
                End If
            Catch ex As Exception
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Builds the quick view for the current row's PO number, using the user's district and year
    ''' rather than the row's fiscal year; without a current row nothing happens.
    ''' </summary>
    Private Sub tsmPOQuickView_Click(sender As System.Object, e As System.EventArgs) Handles mnuPOQuickView.Click
        Dim strTNXNumber As String = GetCurrentTNXNumber(True)
        If strTNXNumber <> "" Then
            Dim strOutputFileName As String = ""
            CreatePOQuickView(_mainForm.inpMain, strTNXNumber, TELTANORClass.UserDiNo, TELTANORClass.UserYear, "", strOutputFileName)
        End If
    End Sub

    ''' <summary>
    ''' Focus entering and leaving the grid is passed on to the shared grid handlers.
    ''' </summary>
    Private Sub qgPOResults_Enter(sender As Object, e As System.EventArgs) Handles qgPOResults.Enter
        TELTANORGridEnter(sender, e)
    End Sub

    Private Sub qgPOResults_Leave(sender As Object, e As System.EventArgs) Handles qgPOResults.Leave
        TELTANORGridLeave(sender, e)
    End Sub

    ''' <summary>
    ''' Writes 1-based row numbers into the row headers, so row index 0 shows "1" and index 41 shows
    ''' "42"; an error stops numbering at that row.
    ''' </summary>
    Private Sub NumberRows()
        Try
            For Each r As DataGridViewRow In qgPOResults.Rows
                r.HeaderCell.Value = (r.Index + 1).ToString
            Next
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' A right-click on a data cell makes that cell current, so the context menu's Opening handler
    ''' and its actions work on the clicked row rather than the previous one. Right-clicks on
    ''' headers or empty space leave the selection alone, and left clicks do nothing here.
    ''' </summary>
    Private Sub qgPOResults_MouseDown(sender As Object, e As MouseEventArgs) Handles qgPOResults.MouseDown
        Try
            Select Case e.Button
                Case MouseButtons.Left
                Case MouseButtons.Right
                    Dim hti As DataGridView.HitTestInfo = qgPOResults.HitTest(e.X, e.Y)
                    If hti.RowIndex >= 0 AndAlso hti.ColumnIndex >= 0 Then
                        Try
                            Console.WriteLine(qgPOResults.GetCurrentRow.ToString)
                            qgPOResults.CurrentCell = qgPOResults.Rows(hti.RowIndex).Cells(hti.ColumnIndex)
                        Catch ex As Exception
                        End Try
                        Console.WriteLine(qgPOResults.GetCurrentRow.ToString)
                    End If
            End Select
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The Invoice Payment menu item runs the invoice variant of the order lookup.
    ''' </summary>
    Private Sub mnuInvoicePayment_Click(sender As Object, e As EventArgs) Handles mnuInvoicePayment.Click
        GetPaymentRecordsInvoice()
    End Sub

#End Region


End Class
