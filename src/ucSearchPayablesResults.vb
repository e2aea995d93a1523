#Region " Option Statements "

Option Explicit On
Option Strict On

#End Region

Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.ConstantsAndStructures

Partial Public Class ucSearchPayablesResults

#Region " Constants "

    ''' <summary>
    ''' Must equal the number of columns added in the designer.
    ''' </summary>
    Const C_COLCOUNT As Integer = 14

#End Region

#Region " Private variables "

    Private _IsProcessing As Boolean = False
    Private lngCurrentRow As Long ' Holds current row, starting at zero
    Private lngTotalRow As Long ' Holds total rows, starting at zero
    Private strDeletedPV As String ' Holds payable # deleted
    Private _frmSetupPayables As frmSetupPayables
    Private _frmPCL020Info As frmPCL020Info

    Private _currFY As String
    Private _lastFY As String

    Private _ucLoaded As Boolean = False

#End Region

#Region " Public properties "

    ''' <summary>
    ''' While True, ColumnWidthChanged ignores width changes made by RestoreColumnWidths.
    ''' </summary>
    Private _RestoringColumnWidths As Boolean

    ''' <summary>
    ''' The results grid's column widths, read from the GENERAL setting UCCLRESULTSCOLUMNWIDTHS at
    ''' load and kept for the session.
    ''' </summary>
    Friend Shared ucSearchPayablesResultsColumnWidths() As Integer

    ''' <summary>
    ''' When set, opening a payable goes straight to adding a payment on it.
    ''' </summary>
    Friend Shared _QuickPayCL As Boolean

    Public Event GridSelectionChanged(ByVal sender As Object, ByVal e As EventArgs)

    Property CurrFY() As String
        Get
            Return _currFY
        End Get
        Set(ByVal Value As String)
            _currFY = Value
        End Set
    End Property

    Property LastFY() As String
        Get
            Return _lastFY
        End Get
        Set(ByVal Value As String)
            _lastFY = Value
        End Set
    End Property

    Property ResultsGrid() As TELTANORSystem.GUI.Controls.TELTANORGridNET
        Get
            Return Me.qgResults
        End Get
        Set(ByVal Value As TELTANORSystem.GUI.Controls.TELTANORGridNET)
            Me.qgResults = Value
        End Set
    End Property

    Property PVBindingSource() As BindingSource
        Get
            Return Me._PVBindingSource
        End Get
        Set(ByVal Value As BindingSource)
            Me._PVBindingSource = Value
        End Set
    End Property

#End Region

#Region " Private Functions "

    ''' <summary>
    ''' User double-clicked cell in qgResults.
    ''' </summary>
    ''' <remarks>ShowEMDetail() if mode is CL, ShowPayablesDetail() if mode is EP</remarks>
    Private Sub qgResults_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles qgResults.CellDoubleClick
        ' Header clicks (index -1) and clicks made while the right-click handler moves the current
        ' cell are ignored.
        If e.ColumnIndex <> -1 AndAlso e.RowIndex <> -1 AndAlso Not _ChangingSelection Then
            If frmMain.SelectNode = "EP" Then
                ShowPayablesDetail()
            ElseIf frmMain.SelectNode = "CL" Then
                ShowEMDetail()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Ctrl-Enter: perform ShowEMDetail() if mode is CL, ShowPayablesDetail() if mode is EP.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub qgResults_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles qgResults.KeyUp
        Try
            ' Both operands are Boolean, so And acts as a logical And: Ctrl must be held as Enter
            ' is released.
            If e.Control And e.KeyCode = Keys.Enter Then
                If qgResults.GetCurrentRow >= 0 Then
                    ' Marked handled so the grid does not also process the key.
                    e.Handled = True
                    If frmMain.SelectNode = "EP" Then
                        ShowPayablesDetail()
                    ElseIf frmMain.SelectNode = "CL" Then
                        ShowEMDetail()
                    End If
                End If
            End If
        Catch ex As Exception
            _mainForm.DisplayStatus(ex.Message, "", False, False)
        End Try
    End Sub

    ''' <summary>
    ''' Show Payables Detail entry point
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub ShowPayablesDetail()
        Dim strPVNo As String = Nothing
        Try
            ' Column 0 is colPVNumber in the designer's AddRange order. If no row is current the
            ' read throws and the method exits silently.
            strPVNo = CType(qgResults.GetCellValue(0, qgResults.GetCurrentRow()), String)
        Catch ex As Exception
            Exit Sub
        End Try
        If Not String.IsNullOrEmpty(strPVNo) Then
            Dim getparms As PCL010Manager.GetPayablesDetailParms
            Dim ep As PCL010Manager.PayablesDetail
            _mainForm.DisplayStatus("Getting EP Detail ...", "", False, False)
            ' The EP detail is fetched for the current fiscal year.
            getparms = New PCL010Manager.GetPayablesDetailParms(TELTANORClass.UserDiNo, _currFY, strPVNo)
            ep = PCL010Manager.GetPayablesDetail(_MySocketProxy, getparms)
            If ep Is Nothing Then
                _mainForm.DisplayStatus("EP Detail record could not be obtained", "", False, False)
                MsgBox("EP Detail record could not be obtained", MsgBoxStyle.Exclamation, "EP Detail couldn't be obtained")
                Exit Sub
            End If
            _mainForm.DisplayStatus("Loading Estimated Payable ...", "", False, False)
            ' A closed form is disposed, so it is rebuilt. A live form is reused and switched back
            ' to display mode with the new record.
            If _frmSetupPayables Is Nothing OrElse _frmSetupPayables.IsDisposed Then
                Try
                    _frmSetupPayables = New frmSetupPayables(TELTANOREnumerations.DATA_FORM_MODE.DISPLAY_MODE, ep, _currFY)
                Catch ex As Exception
                End Try
            Else
                _frmSetupPayables.Mode = TELTANOREnumerations.DATA_FORM_MODE.DISPLAY_MODE
                _frmSetupPayables.CurrPayablesRecord = ep
            End If
            _frmSetupPayables.DisplayData()
            Try
                _frmSetupPayables.Show()
                _frmSetupPayables.BringToFront()
                _frmSetupPayables.Focus()
            Catch ex As InvalidOperationException
                _frmSetupPayables.Visible = False
                _frmSetupPayables.Show()
                _frmSetupPayables.BringToFront()
                _frmSetupPayables.Focus()
            Catch ex As Exception
            End Try
            ' Clears the progress text shown while loading.
            _mainForm.DisplayStatus("", "", False, False)
        End If
    End Sub

    ''' <summary>
    ''' Show a new EP detail in add mode.
    ''' </summary>
    ''' <remarks>Needed for the VERY special case when adding an EP via Add From in EM (qbe on contract list)</remarks>
    Friend Sub ShowPayablesDetailInAddMode()
        Dim strPVNo As String = Nothing
        Dim strVendorNumber As String
        ' An empty grid is reported before any cell is read.
        If qgResults.RowCount = 0 Then
            MsgBox("Please search and select a record in the results grid first.", MsgBoxStyle.Exclamation, "AddFrom")
            Exit Sub
        End If
        Try
            strPVNo = CType(qgResults.GetCellValue(0, qgResults.GetCurrentRow()), String)
        Catch ex As Exception
            MsgBox("Please search and select a record in the results grid first.", MsgBoxStyle.Exclamation, "AddFrom")
            Exit Sub
        End Try
        If Not String.IsNullOrEmpty(strPVNo) Then
            Dim getparms As New PCL010Manager.GetPayablesDetailParms(TELTANORClass.UserDiNo, _currFY, strPVNo)
            Dim ep As PCL010Manager.PayablesDetail = PCL010Manager.GetPayablesDetail(_MySocketProxy, getparms)
            If ep Is Nothing Then
                MsgBox("EP Detail record could not be obtained", MsgBoxStyle.Exclamation, "EP Detail couldn't be obtained")
                Exit Sub
            End If
            ' A live form is switched to add mode and its record replaced, whereas a new one
            ' starts in add mode.
            If _frmSetupPayables Is Nothing Then
                _frmSetupPayables = New frmSetupPayables(TELTANOREnumerations.DATA_FORM_MODE.ADD_MODE, ep, _currFY)
            Else
                If _frmSetupPayables.IsDisposed Then
                    _frmSetupPayables = New frmSetupPayables(TELTANOREnumerations.DATA_FORM_MODE.ADD_MODE, ep, _currFY)
                Else
                    _frmSetupPayables.Mode = TELTANOREnumerations.DATA_FORM_MODE.ADD_MODE
                    _frmSetupPayables.CurrPayablesRecord = ep
                End If
            End If
            ' The vendor number is copied from the fetched record onto the form before
            ' DisplayData.
            strVendorNumber = ep.Value.VeNo
            _frmSetupPayables.VendorNumber = strVendorNumber
            _frmSetupPayables.DisplayData()
            Try
                _frmSetupPayables.Show()
            Catch ex As InvalidOperationException
                _frmSetupPayables.Visible = False
                _frmSetupPayables.Show()
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Show a EM detail.
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub ShowEMDetail()
        Dim strVendorNumber As String
        Dim strPVNo As String = Nothing
        Dim getparms As PCL010Manager.GetPayablesDetailParms
        Dim ep As PCL010Manager.PayablesDetail
        Try
            strPVNo = CType(qgResults.GetCellValue(0, qgResults.GetCurrentRow()), String)
        Catch ex As Exception
            Exit Sub
        End Try
        If Not String.IsNullOrEmpty(strPVNo) Then
            _mainForm.DisplayStatus("Getting EP Detail ...", "", False, False)
            ' In CL mode the detail and its EM payment records are fetched for _lastFY. The form
            ' still receives both CurrFY and LastFY.
            getparms = New PCL010Manager.GetPayablesDetailParms(TELTANORClass.UserDiNo, _lastFY, strPVNo)
            ep = PCL010Manager.GetPayablesDetail(_MySocketProxy, getparms)
            If ep Is Nothing Then
                _mainForm.DisplayStatus("EP Detail record could not be obtained", "", False, False)
                MsgBox("EP Detail record could not be obtained", MsgBoxStyle.Exclamation, "EP Detail couldn't be obtained")
                Exit Sub
            End If
            _mainForm.DisplayStatus("Getting EM records ...", "", False, False)
            ' Payment records are requested by the number returned in the detail, not by the grid
            ' text.
            Dim emCOnly As PCL020Manager.EMPaymentRecords = PCL020Manager.GetEMPaymentRecords(_MySocketProxy, New PCL020Manager.GetEMPaymentsParms(ep.Value.No, _lastFY))

            _mainForm.DisplayStatus("Loading EP Payment ...", "", False, False)
            If _frmPCL020Info Is Nothing Then
                _frmPCL020Info = New frmPCL020Info(TELTANOREnumerations.DATA_FORM_MODE.DISPLAY_MODE, ep, emCOnly, CurrFY, LastFY)
            Else
                If _frmPCL020Info.IsDisposed Then
                    _frmPCL020Info = New frmPCL020Info(TELTANOREnumerations.DATA_FORM_MODE.DISPLAY_MODE, ep, emCOnly, CurrFY, LastFY)
                Else
                    _frmPCL020Info.Mode = TELTANOREnumerations.DATA_FORM_MODE.DISPLAY_MODE
                    _frmPCL020Info.CurrPayablesRecord = ep
                    _frmPCL020Info.CurrEMPaymentRecords = emCOnly
                End If
            End If

            'get the vendor number
            strVendorNumber = ep.Value.VeNo
            _frmPCL020Info.VendorNumber = strVendorNumber

            _frmPCL020Info.DisplayData()
            Try
                _frmPCL020Info.Show()
                ' With _QuickPayCL set, the form's Add button is clicked right away instead of
                ' bringing the form to the front.
                If _QuickPayCL Then
                    _frmPCL020Info.tsbAdd.PerformClick()
                Else
                    _frmPCL020Info.BringToFront()
                    _frmPCL020Info.Focus()
                End If
            Catch ex As InvalidOperationException
                _frmPCL020Info.Visible = False
                _frmPCL020Info.Show()
                _frmPCL020Info.BringToFront()
                _frmPCL020Info.Focus()
            Catch ex As Exception
            End Try

            _mainForm.DisplayStatus("", "", False, False)
        End If

    End Sub

    Private _ChangingSelection As Boolean
    Private Sub qgResults_SelectionChanged(sender As Object, e As EventArgs) Handles qgResults.SelectionChanged
        ' Re-entry guard. A call arriving while the flag is set returns at once.
        If _ChangingSelection Then Exit Sub
        _ChangingSelection = True
        _ChangingSelection = False
    End Sub

#End Region

#Region " Public Functions "

    ''' <summary>
    ''' Returns the current TMS TNX Number from the grid, or empty string if none
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetCurrentTNXNumber() As String
        With qgResults
            ' An empty string means "no row". The context menu, CanOpenItem and mnuOpen_Click all
            ' rely on it.
            If .CurrentRow Is Nothing OrElse .CurrentRow.Index = -1 Then
                Return ""
            End If
            If frmMain.SelectNode = "EP" Then
                ' Prefix follows the main form's mode, e.g. payable 123 gives "EP #123". Any other
                ' mode returns "".
                Return "EP #" & (.GetCellValue(.Columns("colPVNumber").Index, .CurrentRow.Index).ToString())
            ElseIf frmMain.SelectNode = "CL" Then
                Return "CL #" & (.GetCellValue(.Columns("colPVNumber").Index, .CurrentRow.Index).ToString())
            Else
                Return ""
            End If
        End With
    End Function

    ''' <summary>
    ''' Locate a record in the grid based on the Payment Voucher Number
    ''' </summary>
    ''' <param name="TNXNo">TNX number to locate (e.g. "EP #123" or "CL #123")</param>
    ''' <returns>Index of row if found, -1 if not found</returns>
    ''' <remarks></remarks>
    Public Function GetGridRow(ByVal TNXNo As String) As Integer
        Dim i As Integer
        Dim PVCol As Integer = qgResults.Columns("colPVNumber").Index
        For i = 0 To qgResults.RowCount - 1
            If qgResults.GetCellValue(PVCol, i) IsNot Nothing Then
                ' Exact, case-sensitive comparison with the cell text, bare or with its "EP #" or
                ' "CL #" prefix. With duplicates the first matching row wins.
                If qgResults.GetCellValue(PVCol, i).ToString() = TNXNo OrElse "EP #" & qgResults.GetCellValue(PVCol, i).ToString() = TNXNo OrElse "CL #" & qgResults.GetCellValue(PVCol, i).ToString() = TNXNo Then
                    Return i
                End If
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Returns the record count for this uc
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function RecordCount() As Integer
        Return qgResults.RowCount
    End Function

    ''' <summary>
    ''' Checks the results if the grid has been formatted for search results. Will take action based on grid results:
    ''' </summary>
    ''' <param name="TNXNo">Optional TNX number to locate in the grid; if passed, will highlight and open that record if matched.</param>
    ''' <remarks></remarks>
    Public Sub CheckResultsForAutoOpen(Optional TNXNo As String = "")

        ' With no TNX number, a record is opened only when the grid holds exactly one row. Zero or
        ' several rows open nothing.
        If TNXNo = "" Then
            'Check for non-specific TNX
            If qgResults.RowCount = 1 Then
                'If there's only one row in the grid, then highlight and 'open' the record
                qgResults.Rows(0).Selected = True
                ' Opening runs through mnuOpen_Click, which acts only when GetCurrentTNXNumber
                ' returns a non-empty value.
                mnuOpen.PerformClick()
            End If
        Else
            'Check for specific TNX
            Dim row As Integer = GetGridRow(TNXNo)
            If row >= 0 Then
                'We have a matched row; select and open it
                qgResults.Rows(row).Selected = True
                mnuOpen.PerformClick()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Update (or add) a TNX to the grid display when the TNX is saved or deleted from another screen.
    ''' </summary>
    ''' <param name="TNXNo">The TNX number (passed back from the server), formatted as in the grid (e.g. "EP #123")</param>
    ''' <param name="EPDetail">EP Detail record of the adjusted/saved record</param>
    ''' <param name="venname">Vendor name as retrieved from the server</param>
    ''' <param name="AddRowIfNotFound">If True, and there is no row in the TMS grid containing this TNX, then add a row.</param>
    ''' <param name="HighlightRow">Default True, and if True, then will highlight updated row after update.</param>
    ''' <remarks></remarks>
    Public Sub UpdateTnx(ByVal TNXNo As String, ByVal EPDetail As PCL010Manager.PayablesDetail, venname As String, Optional ByVal AddRowIfNotFound As Boolean = False, Optional ByVal HighlightRow As Boolean = True)
        Const NULL_VENDOR_VALUE As String = "000000 - 00"

        Try
            'Search grid for TNX row
            Dim rownum As Integer = GetGridRow(TNXNo)
            ' Without AddRowIfNotFound, an unknown TNX leaves the grid unchanged.
            If rownum < 0 Then
                'If not found, add a row (if requested to) before refreshing data
                If AddRowIfNotFound Then
                    ' The new row is appended at the end, so its index is RowCount - 1.
                    qgResults.RowCount += 1
                    rownum = qgResults.RowCount - 1
                Else
                    Exit Sub
                End If
            End If

            'Just in case
            If rownum < 0 Then
                Exit Sub
            End If

            'Update row with data from the server
            With qgResults
                ' These indices are the designer's AddRange order (0 = colPVNumber ... 13 =
                ' colAuditTime), not the display order. Users reordering columns does not move the
                ' data, but adding or removing a designer column shifts every index below.
                .Item(0, rownum).Value = EPDetail.Value.No ' Payable number column
                .Item(1, rownum).Value = EPDetail.Value.Desc ' Description column
                .Item(2, rownum).Value = EPDetail.Value.PoNo ' PO number
                ' A blank or whitespace-only vendor number shows NULL_VENDOR_VALUE. Otherwise
                ' number and address number are joined, e.g. "1234" and "01" give "1234 - 01".
                If Not String.IsNullOrEmpty(Trim(EPDetail.Value.VeNo)) Then
                    .Item(3, rownum).Value = EPDetail.Value.VeNo & " - " & EPDetail.Value.VeAddrNo
                Else
                    .Item(3, rownum).Value = NULL_VENDOR_VALUE
                End If
                'VENO PAT-609
                .Item(4, rownum).Value = venname

                'Updates used to be done using ppayables!vedesc. Now assuming EPDetail for ppayables is updated
                'in the grid as well, and values below match:
                If Not isZeroDate(EPDetail.Value.DateStamp) Then .Item(5, rownum).Value = Format(EPDetail.Value.DateStamp, "MM/dd/yyyy")
                If Not isZeroDate(EPDetail.Value.DatePaid) Then .Item(6, rownum).Value = Format(EPDetail.Value.DatePaid, "MM/dd/yyyy")
                .Item(7, rownum).Value = EPDetail.Value.Acctclass
                ' "#0.00" always gives two decimals and no thousands separator, e.g. 5 gives
                ' "5.00" and 1234.5 gives "1234.50".
                .Item(8, rownum).Value = Format(EPDetail.Value.Amount, "#0.00")
                .Item(9, rownum).Value = EPDetail.Value.Status
                .Item(10, rownum).Value = Format(EPDetail.Value.PaidAmt, "#0.00")
                .Item(11, rownum).Value = EPDetail.Value.AuditId
                ' Audit date and time are written without a zero-date check.
                .Item(12, rownum).Value = Format(EPDetail.Value.AuditDate, "MM/dd/yyyy")
                .Item(13, rownum).Value = HPTimetoStrMulti(EPDetail.Value.AuditTime, "HH:mm:ss")

                If HighlightRow = True Then
                    'Deselect all rows before setting current row, selected cell and selected row
                    While .SelectedCells.Count > 0
                        .SelectedCells(.SelectedCells.Count - 1).Selected = False
                    End While
                    While .SelectedColumns.Count > 0
                        .SelectedColumns(.SelectedColumns.Count - 1).Selected = False
                    End While
                    While .SelectedRows.Count > 0
                        .SelectedRows(.SelectedRows.Count - 1).Selected = False
                    End While

                    '' Set current row
                    'Now position to current row and set the current cell still keeping the Primary Key as the current row
                    .GoToRow(rownum)
                    ' Select complete row
                    .Rows(rownum).Selected = True
                End If
            End With
        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region " Grid management "

    Private Sub qgResults_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles qgResults.ColumnWidthChanged
        If _RestoringColumnWidths Then Exit Sub

    End Sub


    ''' <summary>
    ''' Returns an array of ints for the column width setting
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetColWidths() As Integer()
        Dim strparts As String()
        Dim intwidths() As Integer
        Dim i As Integer

        ' The setting is a comma-separated list in column order, e.g. "55,150,x,72" gives
        ' {55,150,0,72}. Non-numeric parts become 0, which Load treats as "keep the designer
        ' width".
        strparts = QSSXDSProxy.SettingValue("GENERAL", "UCCLRESULTSCOLUMNWIDTHS", "").Split(","c)
        ReDim intwidths(strparts.GetUpperBound(0))
        For i = 0 To strparts.GetUpperBound(0)
            If IsNumeric(strparts(i)) Then
                ' CInt rounds numeric text with banker's rounding, e.g. "72.6" gives 73 and "72.5"
                ' gives 72.
                intwidths(i) = CInt(strparts(i))
            Else
                intwidths(i) = 0
            End If
        Next

        Return intwidths
    End Function

    ''' <summary>
    ''' Saves the column widths to global settings
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SaveColumnWidths()
        ' Widths are not copied before Load has run. This keeps a ParentChanged during
        ' construction from overwriting the stored widths with designer defaults.
        If _ucLoaded = False Then Exit Sub

        ' The stored array must line up one-to-one with the 14 designer columns. Any other column
        ' count leaves it untouched.
        If qgResults.Columns.Count <> C_COLCOUNT Then Exit Sub

        ' Only the in-memory array is updated here. Load reads QSSXDSProxy settings into the same
        ' array, and RestoreColumnWidths reads it back.
        ReDim ucSearchPayablesResultsColumnWidths(qgResults.Columns.Count - 1)
        Call qgResults.GetColumnWidths.CopyTo(ucSearchPayablesResultsColumnWidths, 0)
    End Sub

    ''' <summary>
    ''' Restores the column widths from global settings
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub RestoreColumnWidths()
        If ucSearchPayablesResultsColumnWidths IsNot Nothing Then

            ' Set before any width is assigned, so ColumnWidthChanged ignores the changes made
            ' here.
            _RestoringColumnWidths = True

            Dim i As Integer
            For Each width As Integer In ucSearchPayablesResultsColumnWidths
                ' Zero entries keep the current width. Entries beyond the grid's column count are
                ' ignored.
                If width <> 0 AndAlso qgResults.Columns.Count > i Then
                    qgResults.Columns(i).Width = width
                End If
                i += 1
            Next
        End If

        ' Cleared outside the If, so the flag is reset even when there was nothing to restore.
        _RestoringColumnWidths = False

    End Sub

#End Region

#Region " Context menu "

    Friend Function CanOpenItem() As Boolean
        Try
            ' Returns False only when GetCurrentTNXNumber returns "". An exception from it still
            ' ends in True.
            If GetCurrentTNXNumber() = "" Then Return False
        Catch ex As Exception
        End Try
        Return True
    End Function


    ''' <summary>
    ''' Set state based on current selected row
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ContextMenuStrip1_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        Dim CurrentTNXNo As String

        CurrentTNXNo = GetCurrentTNXNumber()
        If CurrentTNXNo <> "" Then
            mnuOpen.Enabled = True
            ' Delete mirrors the main toolbar's delete button. In EP mode the item is always
            ' shown. In CL mode it is hidden whenever that button is disabled.
            mnuDelete.Enabled = _mainForm.tsbDelete.Enabled
            If frmMain.SelectNode = "EP" Then
                mnuDelete.Visible = True
            ElseIf frmMain.SelectNode = "CL" Then
                mnuDelete.Visible = _mainForm.tsbDelete.Enabled
            End If
            ' Menu text carries the current number, e.g. "Open EP #123".
            mnuOpen.Text = "Open " & CurrentTNXNo
            mnuDelete.Text = "Delete " & CurrentTNXNo
        Else
            mnuOpen.Enabled = False
            mnuDelete.Enabled = False
            mnuOpen.Text = "Open"
            mnuDelete.Text = "Delete"
        End If

    End Sub

    Private Sub mnuOpen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuOpen.Click
        If GetCurrentTNXNumber() <> "" Then
            If frmMain.SelectNode = "EP" Then
                ShowPayablesDetail()
            ElseIf frmMain.SelectNode = "CL" Then
                ShowEMDetail()
            End If
        End If

    End Sub

    Private Sub mnuDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDelete.Click
        ' Deletion is carried out by the main form, not by this control.
        _mainForm.DeleteRecord()
    End Sub

    Private Sub mnuDefaultColumnOrder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDefaultColumnOrder.Click
        Try
            qgResults.SuspendLayout()

            ' Display positions 0 to 13 follow the designer's AddRange order.
            qgResults.Columns.Item("colPVNumber").DisplayIndex = 0
            qgResults.Columns.Item("colDesc").DisplayIndex = 1
            qgResults.Columns.Item("colReferenceNumber").DisplayIndex = 2
            qgResults.Columns.Item("colVendor").DisplayIndex = 3
            qgResults.Columns.Item("colVendorName").DisplayIndex = 4
            qgResults.Columns.Item("colDateEntered").DisplayIndex = 5
            qgResults.Columns.Item("colDatePaid").DisplayIndex = 6
            qgResults.Columns.Item("colAcctClass").DisplayIndex = 7
            qgResults.Columns.Item("colAmount").DisplayIndex = 8
            qgResults.Columns.Item("colStatus").DisplayIndex = 9
            qgResults.Columns.Item("colPaidAmount").DisplayIndex = 10
            qgResults.Columns.Item("colAuditID").DisplayIndex = 11
            qgResults.Columns.Item("colAuditDate").DisplayIndex = 12
            qgResults.Columns.Item("colAuditTime").DisplayIndex = 13

            qgResults.ResumeLayout()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub mnuDefaultColumnWidths_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDefaultColumnWidths.Click
        Try
            qgResults.SuspendLayout()

            qgResults.Columns.Item("colPVNumber").Width = 55
            qgResults.Columns.Item("colDesc").Width = 150
            qgResults.Columns.Item("colReferenceNumber").Width = 55
            qgResults.Columns.Item("colVendor").Width = 72
            qgResults.Columns.Item("colVendorName").Width = 150
            qgResults.Columns.Item("colDateEntered").Width = 78
            qgResults.Columns.Item("colDatePaid").Width = 78
            qgResults.Columns.Item("colAcctClass").Width = 230
            ' These three columns have no designer width, so they use the DataGridView default of
            ' 100.
            qgResults.Columns.Item("colAmount").Width = 100
            qgResults.Columns.Item("colStatus").Width = 100
            qgResults.Columns.Item("colPaidAmount").Width = 100
            qgResults.Columns.Item("colAuditID").Width = 52
            qgResults.Columns.Item("colAuditDate").Width = 78
            qgResults.Columns.Item("colAuditTime").Width = 68

            ' Each width set above raises ColumnWidthChanged. The widths are copied after all
            ' fourteen are set.
            SaveColumnWidths()

            qgResults.ResumeLayout()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub mnuAutoSizeColumns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAutoSizeColumns.Click
        With (qgResults)
            Try
                .AutoResizeColumns()
            Catch ex As Exception

            End Try
        End With
    End Sub

    Private Sub mnuAutoSizeColumn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAutoSizeColumn.Click, mnuAutoSizeColumn.Click
        Dim CurrentColumn As Integer
        With qgResults
            If Not .CurrentCell Is Nothing Then
                CurrentColumn = .CurrentCell.ColumnIndex
                Try
                    .AutoResizeColumn(CurrentColumn, DataGridViewAutoSizeColumnMode.AllCells)
                Catch ex As Exception

                End Try
            End If
        End With
    End Sub

    Private Sub mnuAutoSizeRows_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAutoSizeRows.Click
        With qgResults
            Try
                .AutoResizeRows(DataGridViewAutoSizeRowsMode.AllCells)
            Catch ex As Exception

            End Try
        End With
    End Sub

    Private Sub mnuAutoSizeSelectedRow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAutoSizeSelectedRow.Click

        With qgResults

            Try
                If .CurrentRow Is Nothing OrElse .CurrentRow.Index < 0 Then Exit Sub
                .AutoResizeRow(.CurrentRow.Index, DataGridViewAutoSizeRowMode.AllCells)
            Catch ex As Exception

            End Try
        End With
    End Sub

#End Region

    Private Sub ucSearchPayablesResults_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim i As Integer

        ' Header alignment is applied at load and again after every data bind.
        Call SetupGridColumnHeaderAlignments(qgResults, -1)

        ucSearchPayablesResultsColumnWidths = GetColWidths()
        ' Stored widths are applied only when their count matches the grid's columns exactly.
        ' Otherwise all designer widths stay.
        If ucSearchPayablesResultsColumnWidths.Length = qgResults.Columns.Count Then
            For i = 0 To ucSearchPayablesResultsColumnWidths.Length - 1
                If ucSearchPayablesResultsColumnWidths(i) <> 0 Then qgResults.Columns(i).Width = ucSearchPayablesResultsColumnWidths(i)
            Next
        End If

        ' From here on SaveColumnWidths is allowed to copy widths.
        _ucLoaded = True
    End Sub

    Private Sub qgResults_DataBindingComplete(sender As Object, e As DataGridViewBindingCompleteEventArgs) Handles qgResults.DataBindingComplete
        Call SetupGridColumnHeaderAlignments(qgResults, -1)
        ' Display row numbers in the row headers
        NumberRows()
        qgResults.AutoResizeRows(DataGridViewAutoSizeRowsMode.AllCells)
    End Sub

    Private Sub ucSearchPayablesResults_ParentChanged(sender As Object, e As EventArgs) Handles MyBase.ParentChanged
        ' A Parent of Nothing means the control has been removed from its container, so widths are
        ' saved. Being placed into a container restores them from the in-memory array.
        If Me.Parent Is Nothing Then 'is unloading
            'store column widths
            SaveColumnWidths()
        Else 'is loading
            RestoreColumnWidths()
        End If
    End Sub


#Region "Flowing Logic Across tabs and when Tab and Return keys are pressed"
    Private Sub qgResults_Enter(sender As Object, e As EventArgs) Handles qgResults.Enter
        TELTANORGridEnter(sender, e)
    End Sub
    Private Sub qgResults_Leave(sender As Object, e As EventArgs) Handles qgResults.Leave
        TELTANORGridLeave(sender, e)
    End Sub

#End Region

    Friend Sub NumberRows()
        Try
            For Each row As DataGridViewRow In qgResults.Rows
                row.HeaderCell.Value = (row.Index + 1).ToString()
            Next
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' SETNG FOCUS ROW PAT-324
    ''' </summary>
    Private Sub qgResults_MouseDown(sender As Object, e As MouseEventArgs) Handles qgResults.MouseDown
        Try
            Select Case e.Button
                Case Windows.Forms.MouseButtons.Right
                    'PAT-324 get current row in the grid clicked
                    Dim hti As DataGridView.HitTestInfo = qgResults.HitTest(e.X, e.Y)
                    ' Only hits on a data cell count. Headers and empty space (row index -1) leave
                    ' the current row unchanged.
                    If hti.Type = DataGridViewHitTestType.Cell AndAlso hti.RowIndex >= 0 Then
                        Try
                            ' The current row is written to the console before and after the move.
                            System.Console.WriteLine(qgResults.GetCurrentRow().ToString)
                            _ChangingSelection = True
                            ' A right-click moves the current cell to the clicked cell before the
                            ' context menu opens, so Opening and the Open and Delete items act on
                            ' that row. The flag is raised around the move so the SelectionChanged
                            ' and CellDoubleClick handlers ignore it. SelectionChanged is then
                            ' called once by hand.
                            qgResults.CurrentCell = qgResults.Rows(hti.RowIndex).Cells(hti.ColumnIndex)
                            _ChangingSelection = False
                            qgResults_SelectionChanged(sender, New EventArgs())
                        Catch ex As Exception
                        End Try
                        System.Console.WriteLine(qgResults.GetCurrentRow().ToString)
                    End If
            End Select
        Catch ex As Exception
        End Try
    End Sub
End Class
