' A user control that lists RC search results in a grid and lets the user open, delete or add from
' the selected row. Double-click or Ctrl+Enter on a row calls GenerateRCInfo, which loads vendor
' data, searches the shared _RCData for that row's FY and item number, and shows its RevCashForm.
' Moving to another row runs CellEnter, which records the current item number and enables the main
' form's delete controls only for an unpaid, unheld row. Column widths, display order and sort
' column are saved into _RCData when the control loses its parent. Widths are restored on load,
' and SortByColumn restores the sort and display order. The _IsProcessing flag stops a second open
' request from starting while one is running.
Imports TELTANORSystem
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.GUI.Controls

Public Class ucRevCashPaymentsResults
    ''' <summary>
    ''' Set while GenerateRCInfo runs from a double-click or Ctrl+Enter, and cleared in their
    ''' Finally blocks and by HandleTimeout, so repeated requests are ignored rather than queued.
    ''' </summary>
    Private _IsProcessing As Boolean = False
    Private lngCurrentRow As Long
    Private lngTotalRow As Long
    ''' <summary>
    ''' Fetched on the first GetAuditInfo call and reused afterwards; if the fetch fails it stays
    ''' Nothing and is tried again on the next call.
    ''' </summary>
    Private _currBatchEnvironment As GlobalServerCalls.BatchEnvironment
    ''' <summary>
    ''' Read by GetAuditInfo for the batch status; while it is Nothing the status is shown as
    ''' UNKNOWN.
    ''' </summary>
    Private _currBatch As GlobalServerCalls.BatchRecord = Nothing
    Private _TNXType As String
    ''' <summary>
    ''' Item number of the row last entered, kept so qgResults_AfterColumnSort can find and reselect
    ''' that row after the grid is re-sorted; an empty string means there is nothing to reselect.
    ''' </summary>
    Private _currTNX As String
    ''' <summary>
    ''' Column of the last entered cell, restored together with the row after a sort; a negative
    ''' value makes AfterColumnSort fall back to the colItemNo column.
    ''' </summary>
    Private _currColIndex As Integer
    ''' <summary>
    ''' Set only at the end of Load; SaveColumnWidths and SaveDisplayIndices do nothing until then,
    ''' so the designer layout cannot overwrite a saved one before it has been restored.
    ''' </summary>
    Private _MeLoaded As Boolean = False
    ''' <summary>
    ''' -1 means no remembered sort; SortByColumn ignores any column number outside the grid's
    ''' range.
    ''' </summary>
    Private _SortColumn As Integer = -1
    Private _SortOrder As SortOrder
    Public Event GridSelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    ''' <summary>
    ''' These values are passed as column positions to GetCellValue, so their order has to follow
    ''' the grid's column order: colFY is 0, colItemNo 1 and colVendor 3.
    ''' </summary>
    Enum ECOL
        colFY
        colItemNo
        colDesc
        colVendor
        colVendorName
        colBatch
        colInvoiceDate
        colDateEntered
        colDatePaid
        colWarrantNo
        colHoldFlag
        colAuditID
        colAuditDate
        colAuditTime
        colTransType
        colPaymentDue
    End Enum

    ''' <summary>
    ''' Always returns "RC"; the _TNXType field is not consulted.
    ''' </summary>
    Public ReadOnly Property TNXType() As String
        Get
            Return "RC"
        End Get
    End Property

    ''' <summary>
    ''' Load sets this header to "RC #", so after loading this returns that text.
    ''' </summary>
    Public ReadOnly Property FirstColumnText() As String
        Get
            Return qgResults.Columns("colItemNo").HeaderText
        End Get
    End Property

    Public Property ResultsGrid() As TELTANORGridNET
        Get
            Return qgResults
        End Get
        Set(ByVal value As TELTANORGridNET)

            qgResults = value
        End Set
    End Property

    Public Property RCBindingSource() As BindingSource
        Get
            Return _RCBindingSource
        End Get
        Set(ByVal value As BindingSource)
            _RCBindingSource = value
        End Set
    End Property

    Private Sub qgResults_CellDoubleClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles qgResults.CellDoubleClick
        ' Clicks on the row or column headers report an index of -1 and are ignored.
        If e.ColumnIndex <> -1 AndAlso e.RowIndex <> -1 Then
            If Not _IsProcessing Then
                _IsProcessing = True
                Try
                    GenerateRCInfo()
                Catch ex As Exception
                    ' Errors are only written to the console, and the Finally block still releases
                    ' the flag so the next double-click works.
                    Console.WriteLine("qgResults_CellDoubleClick: " & ex.Message)
                Finally
                    _IsProcessing = False
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' True from a grid KeyDown until the following KeyUp.
    ''' </summary>
    Private _qgResults_KeyIsDown As Boolean

    Private Sub qgResults_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles qgResults.KeyDown
        _qgResults_KeyIsDown = True
    End Sub

    Private Sub qgResults_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles qgResults.KeyUp
        Try
            _qgResults_KeyIsDown = False
            ' Ctrl+Enter opens the current row exactly as a double-click does, under the same
            ' _IsProcessing guard.
            If e.Control And e.KeyCode = Keys.Enter Then
                If qgResults.GetCurrentRow() >= 0 Then
                    e.Handled = True
                    If Not _IsProcessing Then
                        _IsProcessing = True
                        Try
                            GenerateRCInfo()
                        Catch ex As Exception
                            Console.WriteLine("qgResults_KeyUp: " & ex.Message)
                        Finally
                            _IsProcessing = False
                        End Try
                    End If
                End If
            Else
                ' Any other Alt or Ctrl combination is left alone, so shortcuts are not mistaken
                ' for navigation.
                If e.Alt OrElse e.Control Then
                    Exit Sub
                End If
                ' Keyboard moves replay CellEnter for the new current cell so the delete controls
                ' follow the selection. CellEnter's own row check makes this do nothing when the
                ' move stayed on the same row, such as Left or Right.
                If e.KeyCode = Keys.Down OrElse e.KeyCode = Keys.Up OrElse e.KeyCode = Keys.Left OrElse e.KeyCode = Keys.Right OrElse e.KeyCode = Keys.Tab Then
                    If qgResults.CurrentCell Is Nothing Then
                        Exit Sub
                    End If
                    Dim e2 As New DataGridViewCellEventArgs(qgResults.CurrentCell.ColumnIndex, qgResults.CurrentCell.RowIndex)
                    qgResults_CellEnter(sender, e2)
                End If
            End If
        Catch ex As Exception
            ' Failures here are shown on the main form's status bar instead of being raised to the
            ' grid.
            _mainForm.DisplayStatus(ex.Message)
        End Try
    End Sub

    Private Sub qgResults_CellEnter(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles qgResults.CellEnter
        ' While _RCData is binding, rows are transient, so the delete state and current item are
        ' not recomputed.
        If _RCData._IsBinding Then
            Exit Sub
        End If
        If qgResults.CurrentCell IsNot Nothing Then
            Dim colrowstring As String = ", qgresults.CurrentCell=col " & qgResults.CurrentCell.ColumnIndex.ToString & " row " & qgResults.CurrentCell.RowIndex.ToString
        End If
        Console.WriteLine("huh?")
        ' Entering a header row resets the remembered row, so the next real row entered is always
        ' processed, even if it has the same index as before.
        If e.RowIndex = -1 Then
            _PrevRowIndex = -1
            Exit Sub
        End If
        ' Only a change of row is handled; moving across columns within a row leaves _currTNX and
        ' _currColIndex unchanged.
        If e.RowIndex = _PrevRowIndex Then
            Exit Sub
        End If
        ' Guards against CellEnter re-entering itself while it is still setting state.
        If _myIsHandling Then
            Exit Sub
        End If
        _PrevRowIndex = e.RowIndex
        _myIsHandling = True
        ' Defaults to False. It stays False when the application is not writable, when the user
        ' lacks allowDeleteRC, when there is no current row, or when the row fails the paid or
        ' hold test.
        Dim isDelAllowed As Boolean
        Try
            If SystemSecurityManager.IsApplicationWritable AndAlso _RCPYMTUserSec.allowDeleteRC Then
                If qgResults.CurrentRow IsNot Nothing Then
                    ' A row counts as unpaid when Date Paid is DBNull, is not a date, or is a zero
                    ' date. Only then is the hold flag consulted: DBNull or "N" allows delete, and
                    ' "Y" blocks it. A row with a real paid date, such as 01/15/2020, is never
                    ' deletable.
                    If qgResults.CurrentRow.Cells("colDatePaid").Value Is DBNull.Value OrElse Not IsDate(qgResults.CurrentRow.Cells("colDatePaid").Value) OrElse isZeroDate(qgResults.CurrentRow.Cells("colDatePaid").Value.ToString) Then
                        If qgResults.CurrentRow.Cells("colHoldFlag").Value IsNot DBNull.Value Then
                            isDelAllowed = qgResults.CurrentRow.Cells("colHoldFlag").Value.ToString <> "Y"
                        Else
                            isDelAllowed = True
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
        End Try
        Try
            ' Cleared first so that a row whose item number is DBNull leaves an empty value rather
            ' than the previous row's number.
            _currTNX = ""
            _currColIndex = e.ColumnIndex
            If e.RowIndex >= 0 Then
                If qgResults.Rows(e.RowIndex).Cells("colItemNo").Value IsNot DBNull.Value Then
                    _currTNX = qgResults.Rows(e.RowIndex).Cells("colItemNo").Value.ToString
                End If
            End If
        Catch ex As Exception
        End Try
        ' The menu item and toolbar button on the main form are kept in step;
        ' ContextMenuStrip1_Opening later reads tsbDelete.Enabled to decide whether Delete is
        ' offered.
        _mainForm.tsmDelete.Enabled = isDelAllowed
        _mainForm.tsbDelete.Enabled = isDelAllowed
        _myIsHandling = False
    End Sub
    ''' <summary>
    ''' Works on the grid's current row, so a row must be current before this is called. Its
    ''' exceptions reach the caller, which decides whether to catch them.
    ''' </summary>
    Friend Sub GenerateRCInfo()
        _mainForm.DisplayStatus("Getting Vendor Data ...")
        ' The vendor key is the user's district number followed by the first six characters of the
        ' Vendor cell. For example, district "12" and vendor "004512A" give "12004512". Vendor
        ' text shorter than six characters makes Substring throw.
        DoVendorSearch(TELTANORClass.UserDiNo & qgResults.GetCellValue(ECOL.colVendor, qgResults.GetCurrentRow).ToString.Substring(0, 6))
        _mainForm.DisplayStatus("Getting RC Data ...")
        ' Only the district, fiscal year and low item number are set before the "01" search, so
        ' any other search parameters keep their earlier values.
        _RCData.SearchParms.District = TELTANORClass.UserDiNo
        _RCData.SearchParms.FiscalYear = qgResults.GetCellValue(ECOL.colFY, qgResults.GetCurrentRow)
        _RCData.SearchParms.TNXLoNumber = qgResults.GetCellValue(ECOL.colItemNo, qgResults.GetCurrentRow)
        _RCData.Search(_MySocketProxy, _RCData.GetTypeCmd(), "01")
        If _RCData IsNot Nothing Then
            Try
                ' The mode is set before the form is shown, so the form already sees search mode
                ' while it loads.
                _RCMode = DATA_FORM_MODE.SEARCH_MODE_ON
                _RCData.RevCashForm.Show()
                ' If the form reports it is not ready, the status is cleared and nothing is
                ' displayed.
                If Not _RCData.RevCashForm.ReadyToProcessData Then
                    _mainForm.DisplayStatus("")
                    Exit Sub
                End If
                _mainForm.DisplayStatus("Loading RC Data ...")
                _RCData.RevCashForm.DisplayData()
                _RCData.RevCashForm.BringToFront()
                ' The progress display is closed on both the success path and the error path.
                TELTANORGlobal.CloseProgress()
                _mainForm.DisplayStatus("")
            Catch ex As Exception
                TELTANORGlobal.CloseProgress()
                MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            End Try
            _mainForm.DisplayStatus("")
        Else
            _RCData.RevCashForm.AuditInfo = "***No Payment record found***"
            MsgBox("No payment record found", MsgBoxStyle.Exclamation)
            _mainForm.DisplayStatus("No payment record found")
            TELTANORGlobal.CloseProgress()
        End If
        ' Lets pending window messages run before returning, so the shown form has painted before
        ' a caller such as ShowRCinAddMode clicks buttons on it.
        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Builds a one-line audit summary such as "RC last updated &lt;date&gt; at &lt;time&gt; by
    ''' &lt;id&gt;.  [Batch: 123; Status: UNKNOWN] &lt;RC Held&gt;". The batch part appears only
    ''' when a batch environment is known and its BatchType is non-zero. The Held suffix comes from
    ''' the header data currently loaded in _RCData, not from a grid row.
    ''' </summary>
    Private Function GetAuditInfo(ByVal auditDate As Date, ByVal auditTime As Integer, ByVal auditID As String, ByVal batchNumber As String) As String
        Dim sb As New Text.StringBuilder
        GetBatchInfo(batchNumber)
        If _currBatchEnvironment Is Nothing Then
            Try
                ' The first environment returned for the user's district and year is used. Any
                ' failure, including an empty result where index 0 throws, leaves the field
                ' Nothing, and the batch part is then left out.
                _currBatchEnvironment = GlobalServerCalls.GetBatchEnvironments(_MySocketProxy, New GlobalServerCalls.GetBatchEnvironmentParms(TELTANORClass.UserDiNo, TELTANORClass.UserYear, False))(0) ' determine if BCH is used
            Catch ex As Exception
                _currBatchEnvironment = Nothing
            End Try
        End If
        Dim dispType As String
        dispType = "RC"
        With sb
            .Append(dispType & " last updated ")
            ' A zero audit date is printed as "<unknown date>" rather than formatted.
            If Not isZeroDate(auditDate) Then
                .Append(FormatTELTANORDateString(auditDate))
            Else
                .Append("<unknown date>")
            End If
            .Append(" at ")
            .Append(MakeTime(auditTime))
            .Append(" by  ")
            .Append(auditID)
            If _currBatchEnvironment IsNot Nothing AndAlso _currBatchEnvironment.BatchType <> 0 Then
                .Append(".  [Batch: ")
                .Append(batchNumber)
                .Append("; Status: ")
                Dim batchStatus As GlobalServerCalls.BatchRecord.BatchStatus
                batchStatus = GlobalServerCalls.BatchRecord.BatchStatus.UNKNOWN
                Try
                    If _currBatch IsNot Nothing Then
                        batchStatus = _currBatch.Status
                    End If
                Catch ex As Exception

                End Try
                .Append(batchStatus.ToString())
                .Append("]")
            End If
            If HPYesNoToBoolean(_RCData._RevCashHeaderData.RevCashHeader.Hold) Then
                .Append(" <" & dispType & " Held>")
            End If
        End With
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Detaches itself from NotifyServerTimeout first, so later timeouts do not reach it until it
    ''' is attached again. It then releases _IsProcessing so the user can retry the request.
    ''' </summary>
    Private Sub HandleTimeout(ByVal sender As Object)
        Try
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch ex As Exception
        End Try
        _IsProcessing = False
        _mainForm.DisplayStatus("Server timed out")
    End Sub

    ''' <summary>
    ''' Row index that CellEnter last handled, or -1 for none. It is reset after a delete and on
    ''' header entry so that the next CellEnter always recomputes the row state.
    ''' </summary>
    Private _PrevRowIndex As Integer = -1
    Dim _myIsHandling As Boolean

    ''' <summary>
    ''' The item-number header is renamed and saved widths are restored before _MeLoaded is set, so
    ''' nothing can be saved until the restored layout is in place.
    ''' </summary>
    Private Sub ucRevCashPaymentsResults_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        qgResults.Columns("colItemNo").HeaderText = "RC #"
        RestoreColumnWidths()
        SetupGridColumnHeaderAlignments(qgResults)
        _MeLoaded = True

    End Sub

    ''' <summary>
    ''' Runs only when the control is removed from its parent. It then stores widths, display order
    ''' and the current sort column into _RCData for later restoring; the sort is stored only when a
    ''' column is actually sorted.
    ''' </summary>
    Private Sub ucRevCashPaymentsResults_ParentChanged(sender As Object, e As System.EventArgs) Handles Me.ParentChanged
        Try
            With qgResults
                If Me.Parent Is Nothing Then
                    'hiding
                    SaveColumnWidths()
                    SaveDisplayIndices()
                    If .SortedColumn IsNot Nothing Then
                        _SortColumn = .SortedColumn.Index
                        _SortOrder = .SortOrder
                    End If
                End If
            End With
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' The saved array is resized to the current column count and filled in column index order from
    ''' GetColumnWidths.
    ''' </summary>
    Public Sub SaveColumnWidths()
        If _MeLoaded Then '** don't save widths if we're not loaded yet
            If _RCData IsNot Nothing AndAlso qgResults.Columns.Count > 0 Then
                ReDim _RCData.ucRevCashResultsColumnWidths(qgResults.Columns.Count - 1)
                qgResults.GetColumnWidths().CopyTo(_RCData.ucRevCashResultsColumnWidths, 0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Applies saved widths by column index. Zero entries, entries beyond the grid's column count,
    ''' and widths that already match are skipped. For example, {55, 0, 70} sets column 0 to 55,
    ''' leaves column 1 alone and sets column 2 to 70.
    ''' </summary>
    Public Sub RestoreColumnWidths()
        If _RCData IsNot Nothing AndAlso qgResults.Columns.Count > 0 Then

            If _RCData.ucRevCashResultsColumnWidths IsNot Nothing Then
                For w As Integer = 0 To _RCData.ucRevCashResultsColumnWidths.Length - 1
                    If _RCData.ucRevCashResultsColumnWidths(w) <> 0 AndAlso qgResults.Columns.Count > w AndAlso qgResults.Columns(w).Width <> _RCData.ucRevCashResultsColumnWidths(w) Then
                        qgResults.Columns(w).Width = _RCData.ucRevCashResultsColumnWidths(w)
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Given a TNX number, return the index of the item in the RC search data, or -1 if it is not there.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetSearchDataIndex(ByVal TNXNumber As String) As Integer
        ' Search data item numbers are zero-padded to six characters before comparing, so
        ' TNXNumber must already be padded: "000123" matches an ItemNo of "123", but "123" does
        ' not.
        If _RCData._SearchData IsNot Nothing Then
            For i As Integer = 0 To _RCData._SearchData.Length - 1
                If _RCData._SearchData(i).ItemNo.PadLeft(6, "0"c) = TNXNumber Then
                    Return i
                End If
            Next
        End If
        Return -1
    End Function

    ''' <summary>
    ''' Looks back through the grid results for an RC number and returns its row index, or -1 if it is not found.
    ''' </summary>
    ''' <param name="RCNumber"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetRowIndex(ByVal RCNumber As String) As Integer
        ' A linear scan that returns the first row whose item-number cell equals RCNumber exactly;
        ' no padding is applied here, unlike GetSearchDataIndex.
        With qgResults
            For i As Integer = 0 To .GetTotalRows - 1
                If .GetCellValue(ECOL.colItemNo, i) = RCNumber Then
                    Return i
                End If
            Next
        End With
        Return -1
    End Function

    ''' <summary>
    ''' Works on the current row and does nothing when there is none. Batch checks that may refuse
    ''' the delete run before the server call. Every exit resets the main form cursor, and the
    ''' outcome is reported through strStatusMessage.
    ''' </summary>
    Public Sub DeleteRC()
        If qgResults.GetCurrentRow >= 0 Then
            '**Get the values we'll need: RC Number, FY
            _mainForm.Cursor = Cursors.WaitCursor
            Dim RCNumber As String = qgResults.GetCellValue(ECOL.colItemNo, qgResults.GetCurrentRow)
            Dim FY As String = qgResults.GetCellValue(ECOL.colFY, qgResults.GetCurrentRow)
            Dim BatchNumber As String = qgResults.GetCellValue(ECOL.colBatch, qgResults.GetCurrentRow)
            Dim batchtype As String
            ' A row with a blank batch number skips all batch checks and goes straight to the
            ' delete.
            If Not String.IsNullOrEmpty(BatchNumber.Trim()) Then
                GetBatchInfo(BatchNumber)
                ' Batch checks run only when the district batch type is empty or "S". For other
                ' district types the delete proceeds without them.
                If String.IsNullOrEmpty(_BatchData._distBatchType) OrElse _BatchData._distBatchType = "S" OrElse _BatchData._distBatchType = "s" Then
                    batchtype = _BatchData._batchType
                    Select Case batchtype
                        ' For a blank or "S" batch, the delete is refused only when the batch
                        ' environment is set and the batch is not open ("O").
                        Case "", " ", "s", "S"
                            If _BatchData.booEnvironmentSet AndAlso (_BatchData._batchOpen <> "O") Then
                                MessageBox.Show("Cannot delete #" & RCNumber & vbCrLf & _
                                                "because batch " & BatchNumber & " is not open", _
                                                "Delete RC", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                                _mainForm.Cursor = Cursors.Default
                                Exit Sub
                            End If
                        ' Rows in an "R" batch are never deleted.
                        Case "R"
                            MessageBox.Show("Cannot delete #" & RCNumber & vbCrLf & _
                                            "because the batch type is '" & _BatchData._batchType & "'", _
                                            "Delete RC", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                            _mainForm.Cursor = Cursors.Default
                            Exit Sub
                        ' For an "X" batch, the RC is fetched on its own: the low and high numbers
                        ' are both RCNumber and every other criterion is blank or MinDate. Its
                        ' x-batch status then decides whether the delete may go ahead.
                        Case "X"
                            GetXBatch(TELTANORClass.UserDiNo, TELTANORClass.UserYear, BatchNumber)
                            Dim rcdata As New RCPYMTInfo
                            rcdata.SearchParms.TNXLoNumber = RCNumber
                            rcdata.SearchParms.TNXHiNumber = RCNumber
                            rcdata.SearchParms.District = TELTANORClass.UserDiNo
                            rcdata.SearchParms.FiscalYear = TELTANORClass.UserYear
                            rcdata.SearchParms.TransType = ""
                            rcdata.SearchParms.AuditDateHi = rcdata.SearchParms.MinDate
                            rcdata.SearchParms.AuditDateLo = rcdata.SearchParms.MinDate
                            rcdata.SearchParms.AuditID = ""
                            rcdata.SearchParms.BatchHiNumber = ""
                            rcdata.SearchParms.BatchLoNumber = ""
                            rcdata.SearchParms.DateEnteredHi = rcdata.SearchParms.MinDate
                            rcdata.SearchParms.DateEnteredLo = rcdata.SearchParms.MinDate
                            rcdata.SearchParms.DatePaidHi = rcdata.SearchParms.MinDate
                            rcdata.SearchParms.DatePaidLo = rcdata.SearchParms.MinDate
                            rcdata.SearchParms.Description = ""
                            rcdata.SearchParms.Filler = ""
                            rcdata.SearchParms.InvDateHi = rcdata.SearchParms.MinDate
                            rcdata.SearchParms.InvDateLo = rcdata.SearchParms.MinDate
                            rcdata.SearchParms.UnpaidOnlyFlag = ""
                            rcdata.SearchParms.VendorHiNumber = ""
                            rcdata.SearchParms.VendorLoNumber = ""
                            rcdata.SearchParms.VendorName = ""
                            rcdata.SearchParms.PaymentDueHi = rcdata.SearchParms.MinDate
                            rcdata.SearchParms.PaymentDueLo = rcdata.SearchParms.MinDate
                            rcdata.Search(_MySocketProxy, rcdata.GetTypeCmd, "01")
                            ' The status check applies only when the returned header is the same
                            ' RC; if another number comes back, nothing blocks the delete.
                            If rcdata IsNot Nothing AndAlso rcdata._RevCashRCHeaderData.RevCashRCHeader.No = RCNumber Then
                                Dim xStatus As String = rcdata._RevCashRCHeaderData.RevCashRCHeader.XDdStatus
                                Dim statusdesc As String = ""
                                If Not IsOKToDeleteOrChangeConsideringXBatchStatus(xStatus, statusdesc) Then
                                    MessageBox.Show("Cannot delete #" & RCNumber & vbCrLf & _
                                                    "because the x-batch status is '" & statusdesc, _
                                                    "Delete RC", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                                    _mainForm.Cursor = Cursors.Default
                                    Exit Sub
                                End If
                            End If
                    End Select
                End If
            End If
            Dim szDeleteMessage As String = ""
            ' DeleteRC reports success through its return value and fills szDeleteMessage with the
            ' reason on failure.
            If _RCData.DeleteRC(_MySocketProxy, FY, RCNumber, szDeleteMessage) Then
                strStatusMessage = RCNumber & " deleted"
                ' Reset before the row is removed, so CellEnter treats the row that moves into
                ' this index as a new row.
                _PrevRowIndex = -1
                qgResults.RemoveRow(qgResults.GetCurrentRow())
                ' An open RC form in search mode is told about the delete so it can respond to the
                ' removed record.
                If _RCData.RevCashForm IsNot Nothing AndAlso _RCData.RevCashForm.Mode <> DATA_FORM_MODE.SEARCH_MODE_OFF Then
                    _RCData.RevCashForm.CheckDeletedRC(FY, RCNumber)
                End If
            Else
                strStatusMessage = "Failed to delete " & RCNumber & ": " & szDeleteMessage
            End If
            _mainForm.Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Maps column names to display labels, and returns any unknown name unchanged. The item label
    ''' here is "RC#", without the space that Load puts in the grid header.
    ''' </summary>
    Public Function GetHeaderText(ByVal ColumnName As String) As String
        Select Case ColumnName
            Case "colFY"
                Return "FY"
            Case "colItemNo"
                Return "RC#"
            Case "colDesc"
                Return "Description"
            Case "colVendor"
                Return "Vendor#"
            Case "colVendorName"
                Return "Vendor Name"
            Case "colBatch"
                Return "Batch#"
            Case "colInvoiceDate"
                Return "Invoice Date"
            Case "colDateEntered"
                Return "Date Entered"
            Case "colDatePaid"
                Return "Date Paid"
            Case "colWarrantNo"
                Return "Warrant#"
            Case "colAuditID"
                Return "Audit ID"
            Case "colAuditDate"
                Return "Audit Date"
            Case "colHoldFlag"
                Return "Hold Flag"
            Case "colAuditTime"
                Return "Audit Time"
            Case "colTransType"
                Return "Trans Type"
            Case "colPaymentDue"
                Return "Payment Due"
            Case Else
                Return ColumnName
        End Select
    End Function

    ''' <summary>
    ''' Returns the current TNX number and a text name for the column from which it came
    ''' </summary>
    ''' <param name="FY"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetCurrentTNXNumber(ByRef FY As String) As String
        ' Returns the label and the number together, such as "RC#" and "000123" giving
        ' "RC#000123", or an empty string when there is no current row. FY is left as the caller
        ' passed it if reading the cell fails.
        With qgResults
            If .CurrentRow Is Nothing OrElse .CurrentRow.Index = -1 Then
                Return ""
            End If
            Try
                FY = .GetCellValue(ECOL.colFY, .CurrentRow.Index).ToString()
            Catch ex As Exception

            End Try
            Return GetHeaderText("colItemNo") & .GetCellValue(ECOL.colItemNo, .CurrentRow.Index).ToString()
        End With
    End Function

    ''' <summary>
    ''' After a sort the same item has usually moved, so its new row is found by number and made
    ''' current again, in the column last used.
    ''' </summary>
    Private Sub qgResults_AfterColumnSort() Handles qgResults.AfterColumnSort
        '** given an RC Number, find that row and put it right
        If _currTNX <> "" Then
            Dim rownum As Integer = GetRowIndex(_currTNX)
            If rownum <> -1 Then
                Try
                    If _currColIndex < 0 Then
                        _currColIndex = qgResults.Columns("colItemNo").Index
                    End If
                    ' Clearing the current cell first makes the grid leave the old cell before
                    ' entering the new one.
                    qgResults.CurrentCell = Nothing
                    qgResults.CurrentCell = qgResults.Rows(rownum).Cells(_currColIndex)
                Catch ex As Exception
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Stores the column being sorted and the grid's sort order as it stands before this sort.
    ''' </summary>
    Private Sub qgResults_BeforeColumSort(ColumnNumber As Integer, Cancel As Boolean) Handles qgResults.BeforeColumSort
        _SortColumn = ColumnNumber
        _SortOrder = qgResults.SortOrder
    End Sub
    Public Function GetSortColumn() As Integer
        Return _SortColumn
    End Function
    ''' <summary>
    ''' Replays the remembered sort and then reapplies the saved column order.
    ''' </summary>
    Public Sub SortByColumn()
        SortByColumn(_SortColumn, _SortOrder)
        RestoreDisplayIndices()
    End Sub
    Public Sub SortByColumn(ByVal ColumnNumber As Integer, ByVal SortOrder As System.Windows.Forms.SortOrder)
        Try
            ' Out-of-range columns and SortOrder.None leave the grid unsorted; any error from the
            ' sort is swallowed.
            If ColumnNumber >= 0 AndAlso ColumnNumber < qgResults.GetTotalColumns AndAlso SortOrder <> SortOrder.None Then
                If SortOrder = Windows.Forms.SortOrder.Ascending Then
                    qgResults.Sort(qgResults.Columns(ColumnNumber), System.ComponentModel.ListSortDirection.Ascending)
                ElseIf SortOrder = Windows.Forms.SortOrder.Descending Then
                    qgResults.Sort(qgResults.Columns(ColumnNumber), System.ComponentModel.ListSortDirection.Descending)
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' indices(i) holds the display position of column i, saved in the same column index order as
    ''' the widths.
    ''' </summary>
    Private Sub SaveDisplayIndices()
        Try
            If _MeLoaded Then  '** don't save indices if we're not loaded yet
                If _RCData IsNot Nothing AndAlso qgResults.Columns.Count > 0 Then
                    Dim indices() As Integer
                    With qgResults
                        ReDim indices(.Columns.Count - 1)
                        For i As Integer = 0 To .Columns.Count - 1
                            indices(i) = .Columns(i).DisplayIndex
                        Next
                    End With
                    ReDim _RCData.ucRevCashResultsColumnDisplayIndices(indices.Length - 1)
                    indices.CopyTo(_RCData.ucRevCashResultsColumnDisplayIndices, 0)
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Goes through display positions n = 0, 1, 2 and so on, and gives position n to the column
    ''' whose saved value is n. Assigning in ascending order keeps earlier placements fixed as later
    ''' columns are moved. For example, saved {2, 0, 1} puts column 1 first, then column 2, then
    ''' column 0.
    ''' </summary>
    Public Sub RestoreDisplayIndices()
        '** ugh this is complicated.  Think.  A DisplayIndices array of integers, length= # of columns.  I need to find index of value 0, set the 
        '** index of its corresponding column to 0.  No value in the array is < 0 or >= # of columns.
        '** NOTE: the problem with even allowing users to change column order is that if the column order is modified we cannot tell by
        '** looking at the list alone whether the defaults have been reset and a column add (because the profile version is changed) requires
        '** a shift.  A different displayindex is not enough to detect the difference
        Dim indices() As Integer = {}
        With qgResults
            If _RCData IsNot Nothing AndAlso .Columns.Count > 0 AndAlso _RCData.ucRevCashResultsColumnDisplayIndices IsNot Nothing Then
                Dim n As Integer = 0
                ReDim indices(_RCData.ucRevCashResultsColumnDisplayIndices.Length - 1)
                _RCData.ucRevCashResultsColumnDisplayIndices.CopyTo(indices, 0)
                While n <= indices.Length
                    For i As Integer = 0 To indices.Length - 1
                        ' If the saved data covers more columns than the grid has, the whole
                        ' restore stops at that point instead of applying a partial order.
                        If .Columns.Count <= i OrElse .Columns.Count <= n Then   '** our profile is corrupt or something
                            GoTo exitlbl ' rather than saving each level of fixes, just bail
                        End If
                        If indices(i) = n Then
                            qgResults.Columns(i).DisplayIndex = n
                            Exit For
                        End If
                    Next
                    n = n + 1
                End While
            End If
        End With
exitlbl:
    End Sub

    ''' <summary>
    ''' Returns False without RC access or without a current row. An exception in either check
    ''' leaves the result True.
    ''' </summary>
    Friend Function CanOpenItem() As Boolean
        Dim ret As Boolean = True
        Dim tnx As String = ""
        Try
            If Not _RCPYMTUserSec.access_flagRC Then
                Return False
            End If
            If GetCurrentTNXNumber(tnx) = "" Then
                Return False
            End If
        Catch ex As Exception
        End Try
        Return ret
    End Function
    ''' <summary>
    ''' Labels and enables the context menu for the row under the cursor. When no row is current,
    ''' only Add New can be enabled.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        Dim fy As String = ""
        Dim rc As String = GetCurrentTNXNumber(fy)
        If rc <> "" Then
            mnuOpenRC.Enabled = _RCPYMTUserSec.access_flagRC
            ' The row's FY must equal the user's year for deletion; the message shows the year in
            ' full through GetFullYear.
            If fy <> TELTANORClass.UserYear Then
                mnuDeleteRC.Text = "Cannot delete " & rc & ": it is not in " & GetFullYear(TELTANORClass.UserYear)
                mnuDeleteRC.Enabled = False
            ElseIf Not _RCPYMTUserSec.allowDeleteRC Then
                mnuDeleteRC.Text = "Cannot delete " & rc & ": you do not have permission to delete an RC"
                mnuDeleteRC.Enabled = False
            ElseIf Not _mainForm.tsbDelete.Enabled Then
                mnuDeleteRC.Text = "Delete " & rc
                mnuDeleteRC.Enabled = False
            Else
                mnuDeleteRC.Enabled = True
                mnuDeleteRC.Text = "Delete " & rc
            End If
            ' The final Enabled value requires all three conditions: the same year, delete
            ' permission and an enabled toolbar Delete. The branches above supply the text shown.
            mnuDeleteRC.Enabled = fy = TELTANORClass.UserYear AndAlso _RCPYMTUserSec.allowDeleteRC AndAlso _mainForm.tsbDelete.Enabled
            mnuAddNewRC.Enabled = _RCPYMTUserSec.allowAddRC AndAlso _mainForm.tsbAdd.Enabled
            mnuAddFromRC.Enabled = _RCPYMTUserSec.allowAddRC AndAlso _mainForm.tsbAddFrom.Enabled
            mnuAddFromRC.Text = "Add From " & rc
            mnuOpenRC.Text = "Open " & rc
        Else
            mnuOpenRC.Enabled = False
            mnuDeleteRC.Enabled = False
            mnuAddNewRC.Enabled = _RCPYMTUserSec.allowAddRC AndAlso _mainForm.tsbAdd.Enabled
            mnuAddFromRC.Enabled = False
            mnuAddFromRC.Text = "Add From"
            mnuOpenRC.Text = "Open"
            mnuDeleteRC.Text = "Delete"
        End If
    End Sub

    ''' <summary>
    ''' _AddFrom is true only while the selected RC loads and its Add From button is clicked. The
    ''' Finally block clears it even when loading fails, and errors are swallowed.
    ''' </summary>
    Public Sub ShowRCinAddMode()
        Try
            If _RCData Is Nothing Then
                Exit Sub
            End If
            Dim fy As String = ""
            Dim rc As String = GetCurrentTNXNumber(fy)
            If rc = "" Then
                Exit Sub
            End If
            _RCData._AddFrom = True
            GenerateRCInfo()
            _RCData.RevCashForm.tsbAddFromRC.PerformClick()
        Catch ex As Exception
        Finally
            If _RCData IsNot Nothing Then
                _RCData._AddFrom = False
            End If
        End Try
    End Sub
    Private Sub mnuOpenRC_Click(sender As System.Object, e As System.EventArgs) Handles mnuOpenRC.Click
        Dim fy As String = ""
        Dim rc As String = GetCurrentTNXNumber(fy)
        If rc <> "" Then
            GenerateRCInfo()
        End If
    End Sub

    ''' <summary>
    ''' Delete goes through the main form's DeleteRecord path rather than calling DeleteRC directly.
    ''' </summary>
    Private Sub mnuDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDeleteRC.Click
        _mainForm.DeleteRecord()
    End Sub

    Private Sub mnuAddNewRC_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAddNewRC.Click
        _mainForm.tsbAdd.PerformClick()
    End Sub

    Private Sub mnuAddFromRC_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAddFromRC.Click
        _mainForm.tsbAddFrom.PerformClick()
    End Sub

    ''' <summary>
    ''' Assigning each DisplayIndex in ascending order moves columns into the listed default
    ''' positions; any column not listed keeps whatever position is left to it.
    ''' </summary>
    Private Sub mnuDefaultColumnOrder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDefaultColumnOrder.Click
        Try
            qgResults.SuspendLayout()
            qgResults.Columns("colItemNo").DisplayIndex = 0
            qgResults.Columns("colDesc").DisplayIndex = 1
            qgResults.Columns("colVendor").DisplayIndex = 2
            qgResults.Columns("colVendorName").DisplayIndex = 3
            qgResults.Columns("colBatch").DisplayIndex = 4
            qgResults.Columns("colInvoiceDate").DisplayIndex = 5
            qgResults.Columns("colDateEntered").DisplayIndex = 6
            qgResults.Columns("colDatePaid").DisplayIndex = 7
            qgResults.Columns("colWarrantNo").DisplayIndex = 8
            qgResults.Columns("colHoldFlag").DisplayIndex = 9
            qgResults.Columns("colAuditID").DisplayIndex = 10
            qgResults.Columns("colAuditDate").DisplayIndex = 11
            qgResults.Columns("colAuditTime").DisplayIndex = 12
            qgResults.Columns("colTransType").DisplayIndex = 13
            qgResults.ResumeLayout()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Default widths in pixels for the listed columns; columns not listed keep their current
    ''' width.
    ''' </summary>
    Private Sub mnuDefaultColumnWidths_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDefaultColumnWidths.Click
        Try
            qgResults.SuspendLayout()
            qgResults.Columns("colItemNo").Width = 55
            qgResults.Columns("colDesc").Width = 138
            qgResults.Columns("colVendor").Width = 70
            qgResults.Columns("colVendorName").Width = 161
            qgResults.Columns("colBatch").Width = 51
            qgResults.Columns("colInvoiceDate").Width = 75
            qgResults.Columns("colDateEntered").Width = 77
            qgResults.Columns("colDatePaid").Width = 66
            qgResults.Columns("colWarrantNo").Width = 65
            qgResults.Columns("colHoldFlag").Width = 58
            qgResults.Columns("colAuditID").Width = 52
            qgResults.Columns("colAuditDate").Width = 64
            qgResults.Columns("colAuditTime").Width = 68
            qgResults.Columns("colTransType").Width = 67
            qgResults.ResumeLayout()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub mnuAutoSizeColumns_Click(sender As Object, e As System.EventArgs) Handles mnuAutoSizeColumns.Click
        With qgResults
            Try
                .AutoResizeColumns()
            Catch ex As Exception
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Sizes only the column of the current cell to fit all of its cells, header included.
    ''' </summary>
    Private Sub mnuAutoSizeColumn_Click(sender As Object, e As System.EventArgs) Handles mnuAutoSizeColumn.Click, mnuAutoSizeColumn.Click
        With qgResults
            If .CurrentCell IsNot Nothing Then
                Try
                    .AutoResizeColumn(.CurrentCell.ColumnIndex, DataGridViewAutoSizeColumnMode.AllCells)
                Catch ex As Exception
                End Try
            End If
        End With
    End Sub

    Private Sub mnuAutoSizeRows_Click(sender As Object, e As System.EventArgs) Handles mnuAutoSizeRows.Click
        With qgResults
            Try
                .AutoResizeRows(DataGridViewAutoSizeRowsMode.AllCells)
            Catch ex As Exception

            End Try
        End With
    End Sub

    Private Sub mnuAutoSizeSelectedRow_Click(sender As Object, e As System.EventArgs) Handles mnuAutoSizeSelectedRow.Click
        With qgResults
            Try
                If .CurrentRow Is Nothing OrElse .CurrentRow.Index < 0 Then
                    Exit Sub
                End If
                .AutoResizeRow(.CurrentRow.Index, DataGridViewAutoSizeRowMode.AllCells)
            Catch ex As Exception

            End Try
        End With
    End Sub

    ''' <summary>
    ''' Runs after every bind: it realigns headers, renumbers the row headers, fits row heights and
    ''' restores the default cursor.
    ''' </summary>
    Private Sub qgResults_DataBindingComplete(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles qgResults.DataBindingComplete

        SetupGridColumnHeaderAlignments(qgResults)
        NumberRows()
        qgResults.AutoResizeRows(DataGridViewAutoSizeRowsMode.AllCells)
        qgResults.Cursor = Cursors.Default

    End Sub

    Private Sub qgResults_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles qgResults.Enter
        TELTANORGridEnter(sender, e)
    End Sub

    Private Sub qgResults_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles qgResults.Leave
        TELTANORGridLeave(sender, e)
    End Sub

    Private Sub NumberRows()
        Try
            For Each row As DataGridViewRow In qgResults.Rows
                ' Row headers show 1-based positions, so the row at index 0 is labelled "1".
                row.HeaderCell.Value = (row.Index + 1).ToString()
            Next
        Catch ex As Exception

        End Try

    End Sub

#Region "Grid Right Click"

    ''' <summary>
    ''' A right-click makes the clicked row current, so the context menu opened afterwards acts on
    ''' that row. Clicks on a header return a negative index; a negative row is skipped, and a
    ''' negative column makes the assignment throw, which is swallowed.
    ''' </summary>
    Private Sub qgResults_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles qgResults.MouseDown
        Try
            Select Case e.Button
                Case Windows.Forms.MouseButtons.Right
                    Dim info As DataGridView.HitTestInfo = qgResults.HitTest(e.X, e.Y)
                    If info.RowIndex >= 0 Then
                        Try
                            Console.WriteLine(qgResults.GetCurrentRow.ToString())
                            qgResults.CurrentCell = qgResults.Rows(info.RowIndex).Cells(info.ColumnIndex)
                        Catch ex As Exception
                        End Try
                        Console.WriteLine(qgResults.GetCurrentRow.ToString())
                    End If

            End Select
        Catch ex As Exception

        End Try
    End Sub


#End Region
End Class
