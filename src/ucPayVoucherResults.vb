' Drives a grid of pay voucher search results. It opens the selected voucher in a detail form,
' either read-only or in add mode seeded from that voucher. It deletes a voucher through a server
' command and persists column widths and order. Mouse and key handlers set cmsok, which decides
' whether the context menu may open. DeletePV blocks on a message-pumping loop that ends only when
' ProcessPVDelete or HandleTimeout clears _IsProcessing, and it shares __ServerCallInProgress with
' other server calls. Column widths come from a setting on Load, are saved into _PVData when the
' control leaves its parent, and are restored when it gets a parent again.
#Region "Imports statements"
Imports System.Text
Imports TELTANORSystem
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORNetBase.CoreRoutines
Imports TELTANORSystem.TELTANORNetBase.CoreHelperRoutines
Imports TELTANORSystem.GUI.Controls.TELTANORGridNET
Imports System.Windows.Forms

Imports CybeLia.modGlobal
Imports TELTANORSystem.ConstantsAndStructures
Imports CybeLia.GlobalServerCalls
#End Region

Partial Public Class ucPayVoucherResults

    ''' <summary>
    ''' C_CMD_PV and C_OPTION_DELETE are sent by DeletePV and must match the reply header that
    ''' ProcessPVDelete checks, including its "03.04" procedure text. Changing one without the other
    ''' makes the reply go unrecognised, and DeletePV then waits until a timeout.
    ''' </summary>
    Private Const C_CMD_PV As String = "03"
    Private Const C_OPTION_RECORD As String = "01"
    Private Const C_OPTION_DELETE As String = "04"
    ''' <summary>
    ''' SaveColumnWidths copies widths only when the grid has exactly this many columns. That count
    ''' matches the 15 ECOL members and the 15 columns handled by the default order and default
    ''' width menus.
    ''' </summary>
    Private Const C_COLCOUNT As Integer = 15
    ''' <summary>
    ''' The member order matches the DisplayIndex values 0 to 14 set by mnuDefaultColumnOrder_Click.
    ''' The code here finds columns by name strings, not by these values.
    ''' </summary>
    Enum ECOL
        colFY
        colPVNumber
        colDesc
        colVendor
        colVendorName
        colBatch
        colAmount
        colDate
        colDateEntered
        colDatePaid
        colWRNumber
        colAuditID
        colAuditDate
        colHoldFlag
        colPaymentDue
    End Enum


    ''' <summary>
    ''' qgResults is bound with Handles, so assigning a new grid through this setter moves all the
    ''' handlers in this class to the new grid.
    ''' </summary>
    Public Property ResultsGrid() As TELTANORSystem.GUI.Controls.TELTANORGridNET
        Get
            Return qgResults
        End Get
        Set(ByVal value As TELTANORSystem.GUI.Controls.TELTANORGridNET)
            qgResults = value

        End Set
    End Property
    Public Property PVBindingSource() As Windows.Forms.BindingSource
        Get
            Return _PVBindingSource
        End Get
        Set(value As Windows.Forms.BindingSource)
            _PVBindingSource = value
        End Set
    End Property

    ' Whether Delete is in progress
    Private _IsProcessing As Boolean = False

    ' Variables for delete
    Dim lngCurrentRow, lngTotalRow As Long
    ''' <summary>
    ''' Six-digit, zero-padded PV number set by DeletePV. ProcessPVDelete reads it for the status
    ''' text and for GetRowIndex.
    ''' </summary>
    Private strDeletedPV As String
    Public Event GridSelectionChanged(ByVal sender As Object, ByVal e As EventArgs)

    ''' <summary>
    ''' These events shadow the control's own focus events and are raised from the grid's GotFocus
    ''' and LostFocus, so listeners see focus changes of the grid itself.
    ''' </summary>
    Public Event GotFocus(ByVal sender As Object, ByVal e As EventArgs)

    Public Event LostFocus(ByVal sender As Object, ByVal e As EventArgs)

    ''' <summary>
    ''' Ends the wait state that MouseDown starts when a header click triggers a sort: the cursor is
    ''' restored and the status line cleared.
    ''' </summary>
    Private Sub qgResults_AfterColumnSort() Handles qgResults.AfterColumnSort
        Me.Cursor = Cursors.Default
        _mainForm.DisplayStatus("", "", False, False)
    End Sub


    ''' <summary>
    ''' Only the Apps (menu) key allows the keyboard-opened context menu. Any other key clears
    ''' cmsok, so the menu cannot open from a stale right-click.
    ''' </summary>
    Private Sub qgResults_KeyDown(sender As Object, e As KeyEventArgs) Handles qgResults.KeyDown
        cmsok = e.KeyCode = Keys.Apps

    End Sub

    ''' <summary>
    ''' A left or middle click on a sortable header shows a wait cursor and status until
    ''' AfterColumnSort. A right click first moves the selection to the row under the pointer, so
    ''' the context menu acts on that row, and sets cmsok only over cells or row headers.
    ''' </summary>
    Private Sub qgResults_MouseDown(sender As Object, e As MouseEventArgs) Handles qgResults.MouseDown

        If e.Button <> MouseButtons.Right Then
            Dim info As DataGridView.HitTestInfo = qgResults.HitTest(e.X, e.Y)
            If info.Type = DataGridViewHitTestType.ColumnHeader AndAlso info.ColumnIndex >= 0 Then
                ' Whether mouse pointer of delimiter is on the boundary
                Dim left As Integer = info.ColumnX + 7
                ' A 7-pixel margin on each side keeps clicks on the column-resize grip out of the
                ' sort feedback. For example, a column at ColumnX 100 with width 80 gets the wait
                ' cursor only for X from 107 to 173.
                Dim right As Integer = info.ColumnX + qgResults.Columns(info.ColumnIndex).Width - 7

                ' Only columns in Automatic sort mode sort on a header click, so only they get the
                ' wait cursor. It stays until qgResults_AfterColumnSort resets it.
                If e.X >= left AndAlso e.X <= right AndAlso qgResults.Columns(info.ColumnIndex).SortMode = DataGridViewColumnSortMode.Automatic Then
                    Me.Cursor = Cursors.WaitCursor
                    _mainForm.DisplayStatus("Column sort is in progress.  Please wait ...", "", False, False)

                    Return
                End If
            End If
        Else
            Dim hti As DataGridView.HitTestInfo = qgResults.HitTest(e.X, e.Y)
            ' Cleared first so a right click outside any row leaves the gate closed and
            ' ContextMenuStrip1_Opening cancels the menu.
            cmsok = False
            If hti.Type = DataGridViewHitTestType.Cell AndAlso hti.RowIndex >= 0 Then
                cmsok = True

                Try
                    ' In full-row-select mode, or with no column under the pointer, the whole row
                    ' is selected. Otherwise the clicked cell becomes current, so
                    ' GetCurrentTNXNumber reads this row when the menu opens. Failures only leave
                    ' the selection where it was.
                    If qgResults.SelectionMode = DataGridViewSelectionMode.FullRowSelect OrElse hti.ColumnIndex < 0 Then
                        qgResults.GoToRow(hti.RowIndex)
                    Else
                        qgResults.CurrentCell = qgResults.Rows(hti.RowIndex).Cells(hti.ColumnIndex)
                    End If

                Catch ex As Exception

                End Try


            ElseIf hti.Type = DataGridViewHitTestType.RowHeader AndAlso hti.RowIndex >= 0 Then
                ' A row-header hit has no column index (-1), so it takes the GoToRow branch below.
                cmsok = True
                Try
                    If qgResults.SelectionMode = DataGridViewSelectionMode.FullRowSelect OrElse hti.ColumnIndex < 0 Then
                        qgResults.GoToRow(hti.RowIndex)
                    Else
                        qgResults.CurrentCell = qgResults.Rows(hti.RowIndex).Cells(hti.ColumnIndex)
                    End If
                Catch ex As Exception

                End Try
            End If
        End If
    End Sub

    Private Sub qgResults_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles qgResults.CellDoubleClick
        ' Index -1 means a header was double-clicked, which opens nothing. The detail also stays
        ' closed while _ChangingSelection is set.
        If e.ColumnIndex <> -1 AndAlso e.RowIndex <> -1 AndAlso Not _ChangingSelection Then
            ShowPVDetail()
        End If
    End Sub

    Private Sub qgResults_KeyUp(sender As Object, e As KeyEventArgs) Handles qgResults.KeyUp

        Try
            ' Ctrl+Enter opens the detail of the current row; plain Enter is left to the grid. Any
            ' error only goes to the status line.
            If e.Control And e.KeyCode = Keys.Enter Then
                If qgResults.GetCurrentRow() >= 0 Then
                    e.Handled = True

                    ShowPVDetail()
                End If

            End If
        Catch ex As Exception
            _mainForm.DisplayStatus(ex.Message, "", False, False)
        End Try

    End Sub

    ''' <summary>
    ''' Reads PV number and FY from the current row, fetches the record from the server, and shows
    ''' it in the shared _frmPVInfoX form in read-only mode. frmWait is shown before the fetch, and
    ''' every exit after that point closes it; the early exits above the fetch never show it.
    ''' </summary>
    Friend Sub ShowPVDetail()
        Dim strPVNumber As String = Nothing
        Dim strFY As String = Nothing
        Try
            ' A missing column or no current row makes the cell read throw, and the method returns
            ' without any message. An empty PV number also returns at once.
            strPVNumber = CStr(qgResults.GetCellValue(qgResults.Columns("colPVNumber").Index, qgResults.GetCurrentRow))

        Catch ex As Exception
            Exit Sub
        End Try

        If String.IsNullOrEmpty(strPVNumber) Then Exit Sub

        Try
            ' FY is passed as read. Unlike ShowPVDetailInAddMode, there is no fallback to the
            ' user's year here.
            strFY = CStr(qgResults.GetCellValue(qgResults.Columns("colFY").Index, qgResults.GetCurrentRow))

        Catch ex As Exception
            Exit Sub
        End Try


        _mainForm.DisplayStatus("Getting PV data ...", "", False, False)

        ' The request key is the user's district, the row's FY and the PV number.
        Dim PVRequestParms As PVManager.PVRecordRequestParms = New PVManager.PVRecordRequestParms(TELTANORClass.UserDiNo, strFY, strPVNumber)

        frmWait.WaitMessage = "Retrieving PV information..."

        Try
            ' Shown only when hidden, so a repeated call does not re-show it. Errors from showing
            ' the wait form are ignored and the fetch goes ahead.
            If Not frmWait.Visible Then
                frmWait.Show()
            End If

        Catch ex As Exception

        End Try


        ' Synchronous server call; Nothing means no record, which is reported both by message box
        ' and on the status line.
        Dim PVRecord As PVManager.PVRecord = PVManager.GetPVRecord(_MySocketProxy, PVRequestParms)

        If PVRecord Is Nothing Then
            Try
                frmWait.Close()
            Catch ex As Exception

            End Try

            MsgBox("PV Detail record could not be obtained", vbExclamation, "PV Detail couldn't be obtained")
            _mainForm.DisplayStatus("PV Detail record could not be obtained", "", False, False)
            Exit Sub
        End If

        ' The first open creates the form in read-only mode with the record. If the form did not
        ' end up read-only, the method stops without showing it.
        If _frmPVInfoX Is Nothing Then
            _frmPVInfoX = _PVData(DATA_FORM_MODE.DFM_READ_ONLY, PVRecord)

            If _frmPVInfoX.Mode <> DATA_FORM_MODE.DFM_READ_ONLY Then
                _mainForm.DisplayStatus("", "", False, False)
                Try
                    frmWait.Close()
                Catch ex As Exception

                End Try
                Exit Sub
            End If
        Else
            Try
                ' A reused form is switched to read-only. The check after the assignment covers a
                ' setter that leaves Mode unchanged, and an exception from the setter also aborts.
                ' Both paths close frmWait.
                _frmPVInfoX.Mode = DATA_FORM_MODE.DFM_READ_ONLY

                If _frmPVInfoX.Mode <> DATA_FORM_MODE.DFM_READ_ONLY Then
                    _mainForm.DisplayStatus("", "", False, False)
                    Try
                        frmWait.Close()
                    Catch ex As Exception

                    End Try
                    Exit Sub
                End If

            Catch ex As Exception
                Try
                    frmWait.Close()
                Catch ex1 As Exception

                End Try
                Exit Sub
            End Try

        End If


        _mainForm.DisplayStatus("Loading PV data ...", "", False, False)
        ' The record has to be assigned before DisplayData, which runs after the vendor fields are
        ' filled in.
        _frmPVInfoX.CurrPVRecord = PVRecord


        _frmPVInfoX.VendorNumber = PVRecord.HeaderRecord.Value.AphdViVe

        Dim strVendorAddress As String = ""

        Try
            ' A failure reading the address number leaves "", which the Finally block turns into
            ' "00".
            strVendorAddress = PVRecord.HeaderRecord.Value.AphdVeAddrNo
        Catch ex As Exception

        Finally

            ' Non-numeric input such as "" or "AB" becomes "00". Numeric text is trimmed and
            ' brought to two characters with "0" fill.
            If Not IsNumeric(strVendorAddress) Then
                strVendorAddress = "00"
            Else
                strVendorAddress = GetFixedLengthString(Trim(strVendorAddress), 2, "0", True)
            End If



        End Try

        _frmPVInfoX.VendorAddress = strVendorAddress

        _frmPVInfoX.DisplayData()

        Try
            ' Errors from Show, BringToFront or Focus are ignored, so the status and wait form
            ' below are still cleared.
            _frmPVInfoX.Show()
            _frmPVInfoX.BringToFront()
            _frmPVInfoX.Focus()
        Catch ex As System.InvalidOperationException

        Catch ex As Exception

        End Try

        _mainForm.DisplayStatus("", "", False, False)
        Try
            frmWait.Close()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Starts a new voucher seeded from the selected row's voucher: the record is fetched and
    ''' loaded into _frmPVInfoX in add mode. It needs at least one row, and no wait form is shown
    ''' here.
    ''' </summary>
    Friend Sub ShowPVDetailInAddMode()
        Dim strPVNumber As String = Nothing
        Dim strFY As String = Nothing

        If qgResults.RowCount = 0 Then
            MsgBox("Please search and select a record in the results grid first.", vbExclamation, "AddFrom")
            Exit Sub
        End If

        Try
            strPVNumber = CStr(qgResults.GetCellValue(qgResults.Columns("colPVNumber").Index, qgResults.GetCurrentRow))
            strFY = CStr(qgResults.GetCellValue(qgResults.Columns("colFY").Index, qgResults.GetCurrentRow))
            ' A blank or non-numeric FY cell, such as "", falls back to the user's current year.
            If Not IsNumeric(strFY) Then strFY = TELTANORClass.UserYear
        Catch ex As Exception
            MsgBox("Please search and select a record in the results grid first.", vbExclamation, "AddFrom")
            Exit Sub
        End Try

        If String.IsNullOrEmpty(strPVNumber) Then Exit Sub

        Dim PVRequestParms As PVManager.PVRecordRequestParms = New PVManager.PVRecordRequestParms(TELTANORClass.UserDiNo, strFY, strPVNumber)

        Dim PVRecord As PVManager.PVRecord = PVManager.GetPVRecord(_MySocketProxy, PVRequestParms)

        If PVRecord Is Nothing Then
            MsgBox("PV Detail record could not be obtained", vbExclamation, "PV Detail couldn't be obtained")
            Exit Sub
        End If

        If _frmPVInfoX Is Nothing Then
            ' A new form is created without a record. The Mode assignment below also switches a
            ' reused read-only form to add mode.
            _frmPVInfoX = _PVData(DATA_FORM_MODE.DFM_ADD, Nothing)
        End If

        _frmPVInfoX.Mode = DATA_FORM_MODE.DFM_ADD

        ' If the form refuses the mode change, nothing is loaded or shown.
        If _frmPVInfoX.Mode <> DATA_FORM_MODE.DFM_ADD Then
            Exit Sub
        End If

        ' The fetched record fills the form so its values become the starting point of the new
        ' voucher. DisplayData errors are ignored.
        _frmPVInfoX.CurrPVRecord = PVRecord

        _frmPVInfoX.VendorNumber = PVRecord.HeaderRecord.Value.AphdViVe

        Try
            _frmPVInfoX.DisplayData()
        Catch ex As Exception

        End Try

        ' AutonumberOn property may change between runs
        Try
            ' With autonumbering on, the voucher number box shows "*AUTO*"; otherwise it is blank
            ' for entry. Either way, the copied voucher's own number does not remain in the box
            ' after DisplayData.
            _frmPVInfoX.AutonumberOn = IsAutonumberOn(TELTANORClass.UserDiNo, TELTANORClass.UserYear, "PV", "PVPYMT")
            If _frmPVInfoX.AutonumberOn Then
                _frmPVInfoX.qtbPayvoucher.Text = "*AUTO*"
            Else
                _frmPVInfoX.qtbPayvoucher.Text = ""
            End If
            _frmPVInfoX.DisplayExtraInfo("not supplied", "not supplied", "", "not supplied") ' page 2
            _frmPVInfoX.DisplayExtraInfo("not supplied", "", "not supplied", "not supplied") ' page 3
            _frmPVInfoX.Show()
            ' Mode is set again after Show, in case showing the form changed it.
            _frmPVInfoX.Mode = DATA_FORM_MODE.DFM_ADD
        Catch ex As System.InvalidOperationException
            ' If Show throws InvalidOperationException, the form is hidden and shown once more.
            ' Other errors are ignored.
            _frmPVInfoX.Visible = False
            _frmPVInfoX.Show()
        Catch ex As Exception

        End Try
    End Sub


    Private Sub qgResults_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles qgResults.DataError
        ' Handling DataError keeps the grid from raising its default error dialog for cells whose
        ' values fail to format or parse.
        Return
    End Sub

    ''' <summary>
    ''' Builds a one-line audit summary such as "PV last updated &lt;date&gt; at &lt;time&gt; by
    ''' &lt;auditID&gt;.  [Batch: &lt;batch&gt;; Status: OPEN]". GetBatchInfo runs first so
    ''' _BatchData holds this batch's status.
    ''' </summary>
    Private Function GetAuditInfo(ByVal auditDate As Date, ByVal auditTime As Integer, _
            ByVal auditID As String, ByVal batchNumber As String) As String

        Dim sb As New Text.StringBuilder
        GetBatchInfo(batchNumber)

        With sb
            .Append("PV last updated ")

            ' A zero date is shown as "<unknown date>" instead of being formatted.
            If Not isZeroDate(auditDate) Then
                .Append(FormatTELTANORDateString(auditDate))
            Else
                .Append("<unknown date>")
            End If

            .Append(" at ")
            .Append(MakeTime(auditTime))
            .Append(" by  ")
            .Append(auditID)
            .Append(".  [Batch: ")
            .Append(batchNumber)
            .Append("; Status: ")

            Dim batchStatus As BatchInfo.BatchStatus = BatchInfo.BatchStatus.UNKNOWN
            Try
                ' If the status cannot be read, the text falls back to UNKNOWN.
                batchStatus = _BatchData._batchStatus
            Catch ex As Exception

            End Try

            .Append(batchStatus.ToString)
            .Append("]")
        End With

        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Deletes the current row's voucher on the server and blocks until the reply or a timeout
    ''' arrives. While it waits, Application.DoEvents keeps the UI responsive, so any handler can
    ''' run during the wait, including a second DeletePV, which exits at the guard below.
    ''' </summary>
    Public Sub DeletePV()
        lngCurrentRow = qgResults.GetCurrentRow
        lngTotalRow = qgResults.GetTotalRows - 1

        ' The cell is converted with CInt and formatted as six digits, for example 123 becomes
        ' "000123". This matches the padding in GetSearchDataIndex. A non-numeric cell throws
        ' here, before any flag is set.
        strDeletedPV = Format(CInt(qgResults.GetCellValue(qgResults.Columns("colPVNumber").Index, CInt(lngCurrentRow))), "000000")

        ' Finds the search entry whose district and FY form the server key at the strPVKey line.
        Dim intIndex As Integer = GetSearchDataIndex(strDeletedPV)

        Const ksProcedure As String = "ucPayVoucherResults.DeletePV GLD.AP.GENERAL.03.04.01"

        ' Only one server call runs at a time. With DontWaitForServer set, or while this control's
        ' own delete waits, the delete is dropped. Otherwise messages keep pumping until the other
        ' call clears __ServerCallInProgress.
        If __ServerCallInProgress Then
            If DontWaitForServer OrElse _IsProcessing Then
                Exit Sub
            End If
            ServerCallInProgressLogger(ksProcedure & " waiting for an in-progress server call to complete", False, True)

            Do While __ServerCallInProgress
                Application.DoEvents()
            Loop

            ServerCallInProgressLogger(ksProcedure & " is OK to continue", False, True)
        End If

        ' Claimed before anything is sent, so other server-call paths wait on this delete.
        __ServerCallInProgress = True

        ServerCallInProgressLogger(ksProcedure, True, False)

        ' Cached records are cleared so this reply does not mix with an earlier one.
        _SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
        _SCB.ResetRecords()
        ' Both handlers are attached before the send so the reply cannot arrive unhandled.
        ' Whichever of ProcessPVDelete or HandleTimeout runs detaches both.
        AddHandler _SCB.NotifyReceiveComplete, AddressOf ProcessPVDelete

        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

        ' While this is true, a re-entrant DeletePV that reaches the guard exits instead of
        ' waiting, and the loop below keeps pumping.
        _IsProcessing = True

        ' The key is district, FY, "PV" and the six-digit number joined. For example, district
        ' "01" and FY "24" with PV 123 give "0124PV000123".
        Dim strPVKey As String = _PVData._SearchData(intIndex).District & _PVData._SearchData(intIndex).FiscalYear & "PV" & strDeletedPV
        Dim stiAP As New ServerTaskInfo("GLD", "AP", "GENERAL")
        ' Sends the PV command with the delete and record options, "Y", and the key. The result is
        ' handled only through the callbacks.
        Dim rc As Integer = _MySocketProxy.SendCommand(stiAP, New ServerCommandInfo(stiAP, _
                    C_CMD_PV, _
                    C_OPTION_DELETE, _
                    C_OPTION_RECORD, _
                    "Y", _
                    strPVKey))

        ' The only ways out are _IsProcessing being cleared by ProcessPVDelete on a matching
        ' reply, or by HandleTimeout.
        Do While _IsProcessing
            Application.DoEvents()
        Loop

        ' Released only after the wait ends, so any other call queued on the flag runs after this
        ' delete.
        __ServerCallInProgress = False

        ServerCallInProgressLogger(ksProcedure, False, False)
    End Sub

    ''' <summary>
    ''' True only while qgResults_SelectionChanged runs; CellDoubleClick skips the detail during
    ''' that window.
    ''' </summary>
    Private _ChangingSelection As Boolean

    Private Sub qgResults_SelectionChanged(sender As Object, e As EventArgs) Handles qgResults.SelectionChanged
        _ChangingSelection = True
        _ChangingSelection = False
    End Sub

    ''' <summary>
    ''' Detaches both delete callbacks so a late reply is ignored, then ends DeletePV's wait loop
    ''' and reports the timeout.
    ''' </summary>
    Private Sub HandleTimeout(ByVal sender As Object)
        Try
            ' A new delegate for the same instance method compares equal to the one added, so
            ' RemoveHandler removes the original. Failures are ignored so the loop is always
            ' released.
            RemoveHandler _SCB.NotifyReceiveComplete, New MySocketCallBack.NotifyReceiveCompleteEventHandler(AddressOf ProcessPVDelete)
        Catch ex As Exception

        End Try
        Try
            RemoveHandler _SCB.NotifyServerTimeout, New MySocketCallBack.NotifyServerTimeoutEventHandler(AddressOf HandleTimeout)
        Catch ex As Exception

        End Try
        _IsProcessing = False
        _mainForm.DisplayStatus("Server timed out", "", False, False)
    End Sub

    ''' <summary>
    ''' Reacts only to a reply whose trimmed app, module and task plus command and option read
    ''' "GLD.AP.GENERAL.03.04". Any other reply leaves the handlers attached and DeletePV keeps
    ''' waiting.
    ''' </summary>
    Protected Friend Sub ProcessPVDelete(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
        ' Parameters:
        '   MH (for Message Header):  contains the server's original command header
        '   strInfo:  contains any data returned from the server
        '   ServerReqStatus:  values returned from the server reading status

        Const ksProcedure As String = "GLD.AP.GENERAL.03.04"

        ' App, module and task are trimmed, for example "GLD " matches, but the command and option
        ' are compared untrimmed.
        If (Trim(MH.strTask_App) & "." & Trim(MH.strTask_Module) & "." & Trim(MH.strTask_Task) & "." & MH.strCmd & "." & MH.strOption) = ksProcedure AndAlso (MH.strCmd = C_CMD_PV And MH.strOption = C_OPTION_DELETE) Then
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessPVDelete
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

            _IsProcessing = True

            ' lngReturnStat and strServerReturnMsg are set outside this method. Status 3 is the
            ' case reported as a successful delete; any other value shows the server's message.
            If lngReturnStat = 3 Then
                strStatusMessage = "Deleted PV " & strDeletedPV & " successfully"
                ' GetRowIndex returns -1 when no row's PV cell equals the padded number. In that
                ' case the grid is left as it is.
                Dim TargetRowIndex As Integer = GetRowIndex(strDeletedPV)

                If TargetRowIndex <> -1 Then
                    qgResults.RemoveRow(TargetRowIndex)
                End If
            Else
                strStatusMessage = strServerReturnMsg
            End If

            ' Clearing this ends the wait loop in DeletePV.
            _IsProcessing = False
        End If
    End Sub
    Private Sub qgResults_GotFocus(sender As Object, e As EventArgs) Handles qgResults.GotFocus
        RaiseEvent GotFocus(sender, e)
    End Sub

    Private Sub qgResults_LostFocus(sender As Object, e As EventArgs) Handles qgResults.LostFocus
        RaiseEvent LostFocus(sender, e)
    End Sub

    ''' <summary>
    ''' Linear scan that returns the first row whose PV cell equals the text, or -1. The comparison
    ''' is on the cell's Object value, so formatting must match exactly; for example, "123" does not
    ''' match "000123".
    ''' </summary>
    Public Function GetRowIndex(ByVal PVNumber As String) As Integer
        For intIndex As Integer = 0 To qgResults.GetTotalRows - 1
            If qgResults.GetCellValue(qgResults.Columns("colPVNumber").Index, intIndex) = PVNumber Then Return intIndex
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Pads each entry to six digits before comparing, so entry "123" matches "000123". Returns -1
    ''' when no search data is loaded or nothing matches.
    ''' </summary>
    Public Function GetSearchDataIndex(ByVal PVNumber As String) As Integer
        If _PVData._SearchData Is Nothing Then Return -1

        For i As Integer = 0 To _PVData._SearchData.Length - 1
            If _PVData._SearchData(i).PVNumber.PadLeft(6, "0"c) = PVNumber Then
                Return i
            End If
        Next i

        Return -1
    End Function

    Private _PVLoaded As Boolean = False

    ''' <summary>
    ''' Returns "" when no row is current, otherwise "PV #123", or "123" with SkipHeader. Callers
    ''' treat "" as "nothing selected".
    ''' </summary>
    Public Function GetCurrentTNXNumber(Optional ByVal SkipHeader As Boolean = False) As String
        With Me.qgResults
            If .CurrentRow Is Nothing OrElse .CurrentRow.Index = -1 Then
                Return ""
            ElseIf SkipHeader Then
                Return .GetCellValue(.Columns("colPVNumber").Index, .CurrentRow.Index).ToString
            Else
                Return "PV #" & .GetCellValue(.Columns("colPVNumber").Index, .CurrentRow.Index).ToString
            End If
        End With
    End Function

    ''' <summary>
    ''' FY text of the current row, or "" with no current row; canDelete compares it with the user's
    ''' year.
    ''' </summary>
    Public Function GetCurrentFY() As String
        With Me.qgResults
            If .CurrentRow Is Nothing OrElse .CurrentRow.Index = -1 Then
                Return ""
            Else
                Return .GetCellValue(.Columns("colFY").Index, .CurrentRow.Index).ToString
            End If
        End With
    End Function

    ''' <summary>
    ''' Saved widths are applied only when the setting holds one entry per column. Zero entries,
    ''' which include non-numeric ones, keep the designer width. For example, "30,abc,150" on a
    ''' 3-column grid sets 30 and 150 and leaves column 1 unchanged.
    ''' </summary>
    Private Sub ucPayVoucherResults_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim intColIndex As Integer = -1

        Dim intWidths() As Integer = GetColWidths()

        If intWidths.Length = Me.qgResults.Columns.Count Then
            Dim intMaxCol As Integer = intWidths.Length - 1

            For intColIndex = 0 To intMaxCol
                If intWidths(intColIndex) Then
                    Me.qgResults.Columns(intColIndex).Width = intWidths(intColIndex)
                End If
            Next
        End If

        SetupGridColumnHeaderAlignments(Me.qgResults, -1)
        ' From here on, SaveColumnWidths is allowed to store widths.
        _PVLoaded = True
    End Sub

    ''' <summary>
    ''' Detaching saves widths into _PVData and attaching restores them, so widths survive moving
    ''' the control between containers.
    ''' </summary>
    Private Sub ucPayVoucherResults_ParentChanged(sender As Object, e As EventArgs) Handles Me.ParentChanged
        If Me.Parent Is Nothing Then
            SaveColumnWidths()
        Else
            RestoreColumnWidths()

        End If
    End Sub

    ''' <summary>
    ''' colAuditTime has a header here but is not one of the ECOL columns. Unknown names come back
    ''' unchanged.
    ''' </summary>
    Public Function GetHeaderText(ByVal ColumnName As String) As String
        ' Returns the report-ready readable header from the col name;

        Select Case ColumnName
            Case "colFY"
                Return "FY"
            Case "colPVNumber"
                Return "PV#"
            Case "colDesc"
                Return "Description"
            Case "colVendor"
                Return "Vendor#"
            Case "colVendorName"
                Return "Vendor Name"
            Case "colBatch"
                Return "Batch#"
            Case "colAmount"
                Return "Amount"
            Case "colDate"
                Return "Invoice Date"
            Case "colDateEntered"
                Return "Date Entered"
            Case "colDatePaid"
                Return "Date Paid"
            Case "colWRNumber"
                Return "Warrant#"
            Case "colAuditID"
                Return "Audit ID"
            Case "colAuditDate"
                Return "Audit Date"
            Case "colHoldFlag"
                Return "Hold Flag"
            Case "colAuditTime"
                Return "Audit Time"
            Case "colPaymentDue"
                Return "Payment Due"
            Case Else
                Return ColumnName

        End Select
    End Function

    Private Sub _frmPVInfoX_DataFormClosed(ByVal sender As Object, ByVal e As EventArgs) Handles _frmPVInfoX.DataFormClosed
        ' Dropping the reference makes the next ShowPVDetail or ShowPVDetailInAddMode create a
        ' fresh form.
        _frmPVInfoX = Nothing
    End Sub


    Private Sub qgResults_ColumnWidthChanged(sender As Object, e As DataGridViewColumnEventArgs) Handles qgResults.ColumnWidthChanged
        ' Width changes made by RestoreColumnWidths are ignored.
        If _RestoringColumnWidths Then
            Return

        End If
    End Sub
    Private WithEvents _frmPVInfoX As frmPVInfoX
    Private _RestoringColumnWidths As Boolean

    Public Function GetColWidths() As Integer()
        ' An empty setting splits into one empty entry, which becomes [0]. Its length 1 then
        ' differs from the column count, so Load applies nothing.
        Dim aryColWidths As String() = QSSXDSProxy.SettingValue("GENERAL", "UCPVRESULTSCOLUMNWIDTHS", "").Split(",")

        Dim intMaxCol As Integer = aryColWidths.GetUpperBound(0)
        Dim aryOut(intMaxCol) As Integer

        For intCol As Integer = 0 To intMaxCol
            If Not IsNumeric(aryColWidths(intCol)) Then
                aryOut(intCol) = 0
            Else
                aryOut(intCol) = CInt(aryColWidths(intCol))
            End If
        Next

        Return aryOut


    End Function

    Public Sub SaveColumnWidths()
        ' Nothing is stored before Load finishes, when _PVData is Nothing, or when the column
        ' count is not C_COLCOUNT. The array is resized to the column count before the copy.
        If Not _PVLoaded Then Exit Sub

        If Not _PVData Is Nothing AndAlso Me.qgResults.Columns.Count = C_COLCOUNT Then
            ReDim _PVData.ucPVResultsColumnWidths(Me.qgResults.Columns.Count - 1)
            Me.qgResults.GetColumnWidths.CopyTo(_PVData.ucPVResultsColumnWidths, 0)
        End If
    End Sub


    ''' <summary>
    ''' Zero entries are skipped and entries past the last column are ignored. i counts every entry,
    ''' so each width stays on its own column index. The flag is set for the whole loop so
    ''' ColumnWidthChanged ignores these changes.
    ''' </summary>
    Public Sub RestoreColumnWidths()

        If Not _PVData Is Nothing Then
            If Not _PVData.ucPVResultsColumnWidths Is Nothing Then
                _RestoringColumnWidths = True
                Dim i As Integer

                For Each aWidth In _PVData.ucPVResultsColumnWidths
                    If aWidth <> 0 Then
                        If Me.qgResults.Columns.Count > i Then
                            Me.qgResults.Columns(i).Width = aWidth
                        End If
                    End If
                    i += 1
                Next aWidth
            End If

        End If

        _RestoringColumnWidths = False
    End Sub

    Friend Function CanOpenItem() As Boolean

        Dim ok As Boolean = True

        Try
            ' Opening needs access flag "Y" and a current row.
            If _PVPYMTUserSec.access_flag <> "Y" Then Return False

            If GetCurrentTNXNumber() = "" Then Return False
        Catch ex As Exception

        End Try
        Return ok


    End Function
    ''' <summary>
    ''' Gate set by qgResults_MouseDown and qgResults_KeyDown and read when the context menu opens.
    ''' </summary>
    Private cmsok As Boolean

    Private Sub ContextMenuStrip1_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening

        ' Cancels menus not opened by a right click on a row or the Apps key.
        If Not cmsok Then
            e.Cancel = True
            Return

        End If
        Dim strCurrentPV As String = GetCurrentTNXNumber()

        If strCurrentPV = "" OrElse strCurrentPV = "" Then

            ' With no current voucher, only Add New can be used, and it follows the toolbar Add
            ' button. The labels drop the voucher number.
            mnuOpen.Enabled = False
            mnuDelete.Enabled = False
            mnuAddNew.Enabled = _mainForm.tsbAdd.Enabled
            mnuAddFrom.Enabled = False
            mnuAddFrom.Text = "Add From"
            mnuOpen.Text = "Open"
            mnuDelete.Text = "Delete"

        Else
            mnuOpen.Enabled = _PVPYMTUserSec.access_flag = "Y"
            Dim strMSG As String = ""
            ' canDelete both enables Delete and supplies the reason, which becomes the disabled
            ' item's text.
            mnuDelete.Enabled = canDelete(strMSG)

            If mnuDelete.Enabled Then
                mnuDelete.Text = "Delete " & strCurrentPV

            Else
                ' For example, the item reads "Cannot delete PV #123  because it has been paid".
                mnuDelete.Text = strMSG

            End If
            mnuAddNew.Enabled = _mainForm.tsbAdd.Enabled
            mnuAddFrom.Enabled = _mainForm.tsbAddFrom.Enabled
            mnuAddFrom.Text = "Add From " & strCurrentPV
            mnuOpen.Text = "Open " & strCurrentPV

        End If
    End Sub

    Private Sub mnuOpen_Click(sender As Object, e As EventArgs) Handles mnuOpen.Click
        If GetCurrentTNXNumber() <> "" Then
            Me.ShowPVDetail()
        End If
    End Sub

    Private Sub mnuDelete_Click(sender As Object, e As EventArgs) Handles mnuDelete.Click

        ' The delete goes through the main form rather than through DeletePV directly.
        _mainForm.DeleteRecord()
    End Sub

    Private Sub mnuAddNew_Click(sender As Object, e As EventArgs) Handles mnuAddNew.Click
        ' Add and Add From click the toolbar buttons so the menu follows the same logic and
        ' enabled state.
        _mainForm.tsbAdd.PerformClick()
    End Sub

    Private Sub mnuAddFrom_Click(sender As Object, e As EventArgs) Handles mnuAddFrom.Click
        _mainForm.tsbAddFrom.PerformClick()
    End Sub

    Private Sub mnuDefaultColumnOrder_Click(sender As Object, e As EventArgs) Handles mnuDefaultColumnOrder.Click

        Try
            Me.qgResults.SuspendLayout()

            ' Restores the display order that matches ECOL. If any named column is missing, the
            ' rest are skipped.
            Me.qgResults.Columns("colFY").DisplayIndex = 0
            Me.qgResults.Columns("colPVNumber").DisplayIndex = 1
            Me.qgResults.Columns("colDesc").DisplayIndex = 2
            Me.qgResults.Columns("colVendor").DisplayIndex = 3
            Me.qgResults.Columns("colVendorName").DisplayIndex = 4
            Me.qgResults.Columns("colBatch").DisplayIndex = 5
            Me.qgResults.Columns("colAmount").DisplayIndex = 6
            Me.qgResults.Columns("colDate").DisplayIndex = 7
            Me.qgResults.Columns("colDateEntered").DisplayIndex = 8
            Me.qgResults.Columns("colDatePaid").DisplayIndex = 9
            Me.qgResults.Columns("colWRNumber").DisplayIndex = 10
            Me.qgResults.Columns("colAuditID").DisplayIndex = 11
            Me.qgResults.Columns("colAuditDate").DisplayIndex = 12
            Me.qgResults.Columns("colHoldFlag").DisplayIndex = 13
            Me.qgResults.Columns("colPaymentDue").DisplayIndex = 14


            Me.qgResults.ResumeLayout()
        Catch ex As Exception

        End Try


    End Sub

    Private Sub mnuDefaultColumnWidths_Click(sender As Object, e As EventArgs) Handles mnuDefaultColumnWidths.Click
        Try

            Me.qgResults.SuspendLayout()

            ' Default widths, which SaveColumnWidths then stores so they survive the next detach
            ' and attach.
            Me.qgResults.Columns("colFY").Width = 30
            Me.qgResults.Columns("colPVNumber").Width = 55
            Me.qgResults.Columns("colDesc").Width = 150
            Me.qgResults.Columns("colVendor").Width = 72
            Me.qgResults.Columns("colVendorName").Width = 150
            Me.qgResults.Columns("colBatch").Width = 52
            Me.qgResults.Columns("colAmount").Width = 78
            Me.qgResults.Columns("colDate").Width = 78
            Me.qgResults.Columns("colDateEntered").Width = 78
            Me.qgResults.Columns("colDatePaid").Width = 78
            Me.qgResults.Columns("colWRNumber").Width = 70
            Me.qgResults.Columns("colAuditID").Width = 52
            Me.qgResults.Columns("colAuditDate").Width = 78
            Me.qgResults.Columns("colHoldFlag").Width = 61
            Me.qgResults.Columns("colPaymentDue").Width = 78

            SaveColumnWidths()

            Me.qgResults.ResumeLayout()
        Catch ex As Exception

        End Try

    End Sub

    Private Sub mnuAutoSizeColumns_Click(sender As Object, e As EventArgs) Handles mnuAutoSizeColumns.Click
        With qgResults
            Try
                .AutoResizeColumns()
            Catch ex As Exception

            End Try

        End With

    End Sub

    Private Sub mnuAutoSizeColumn_Click(sender As Object, e As EventArgs) Handles mnuAutoSizeColumn.Click, mnuAutoSizeColumn.Click
        With qgResults

            ' Sizes only the column of the current cell to fit all of its cells.
            If .CurrentCell Is Nothing Then Exit Sub

            Try
                .AutoResizeColumn(.CurrentCell.ColumnIndex, DataGridViewAutoSizeColumnMode.AllCells)

            Catch ex As Exception

            End Try

        End With

    End Sub

    Private Sub mnuAutoSizeRows_Click(sender As Object, e As EventArgs) Handles mnuAutoSizeRows.Click
        With qgResults
            Try
                .AutoResizeRows(DataGridViewAutoSizeRowsMode.AllCells)
            Catch ex As Exception

            End Try

        End With
    End Sub

    Private Sub mnuAutoSizeSelectedRow_Click(sender As Object, e As EventArgs) Handles mnuAutoSizeSelectedRow.Click
        With qgResults
            Try
                If .CurrentRow Is Nothing OrElse .CurrentRow.Index < 0 Then Exit Sub
                .AutoResizeRow(.CurrentRow.Index, DataGridViewAutoSizeRowMode.AllCells)
            Catch ex As Exception

            End Try

        End With
    End Sub

    Private Sub qgResults_DataBindingComplete(sender As Object, e As DataGridViewBindingCompleteEventArgs) Handles qgResults.DataBindingComplete
        ' After each bind, header alignment is reapplied, rows are numbered 1 to n in their
        ' headers, heights are fitted, and the cursor is reset.
        modGlobal.SetupGridColumnHeaderAlignments(Me.qgResults, -1)
        NumberRows()
        Me.qgResults.AutoResizeRows(DataGridViewAutoSizeRowsMode.AllCells)

        Me.qgResults.Cursor = Cursors.Default
    End Sub


    Private Sub qgResults_Enter(sender As Object, e As EventArgs) Handles qgResults.Enter
        modGlobal.TELTANORGridEnter(sender, e)
    End Sub

    Private Sub qgResults_Leave(sender As Object, e As EventArgs) Handles qgResults.Leave
        modGlobal.TELTANORGridLeave(sender, e)
    End Sub



    Private Sub NumberRows()
        Try
            For Each r As DataGridViewRow In qgResults.Rows
                ' Row headers show 1-based positions, so the first row reads "1".
                r.HeaderCell.Value = (r.Index + 1).ToString
            Next
        Catch ex As Exception

        End Try


    End Sub
    ''' <summary>
    ''' Runs the delete checks in order; the first failure sets msgOUT and returns False. Any
    ''' exception gives a generic message. The wait cursor set here is always reset in Finally.
    ''' </summary>
    Private Function canDelete(ByRef msgOUT As String) As Boolean
        _mainForm.Cursor = Cursors.WaitCursor

        Try
            ' Delete needs the application and the "PV" node to be writable, and delete rights for
            ' PVPYMT.
            If Not SystemSecurityManager.IsApplicationWritable OrElse
            Not SystemSecurityManager.IsNodeWritable("PV") OrElse
            Not UserSecurityManager.USERSEC_PVPYMT.CanDelete Then
                msgOUT = "You don't have permission to delete Pay Vouchers"
                Return False
            End If

            ' Make sure there is an item to delete
            Dim PVNumber As String = GetCurrentTNXNumber(True)

            If PVNumber = "" Then
                msgOUT = "No Invoice number"
                Return False
            End If

            Dim currentRow As Windows.Forms.DataGridViewRow = qgResults.CurrentRow

            ' Only vouchers in the user's current year can be deleted.
            If GetCurrentFY() <> TELTANORClass.UserYear Then
                msgOUT = "Cannot delete PV #" & PVNumber & "  because it is not in " & GetFullYear(TELTANORClass.UserYear)
                Return False
            End If

            ' Counts as paid when colDatePaid holds a real, non-zero date.
            If Not currentRow.Cells("colDatePaid") Is Nothing AndAlso IsDate(currentRow.Cells("colDatePaid").Value.ToString) AndAlso Not isZeroDate(currentRow.Cells("colDatePaid").Value.ToString) Then
                msgOUT = "Cannot delete PV #" & PVNumber & "  because it has been paid"
                Return False
            End If

            ' Only a description of exactly "VOID" blocks the delete.
            If Not currentRow.Cells("colDesc") Is Nothing AndAlso currentRow.Cells("colDesc").Value.ToString = "VOID" Then
                msgOUT = "Cannot delete PV #" & PVNumber & "  because it has been VOIDED"
                Return False
            End If

            If Not currentRow.Cells("colHoldFlag") Is Nothing AndAlso currentRow.Cells("colHoldFlag").Value.ToString = "Y" Then
                msgOUT = "Cannot delete PV #" & PVNumber & "  because it has been HELD"
                Return False
            End If


            ' Get the batch number
            ' Make sure that the batch is open or exists if entering
            If Not _BatchData.booEnvironmentSet Then
                ' Without a batch environment, all batch checks, including the 9000-range rule,
                ' are skipped.
                Return True
            End If

            Dim currentBE As BatchEnvironment = GetBatchEnvironments(_MySocketProxy, New GetBatchEnvironmentParms(TELTANORClass.UserDiNo, TELTANORClass.UserYear, False))(0)

            Dim intBatchType As Integer = currentBE.BatchType()

            ' An unassigned batch type allows the delete without batch checks.
            If intBatchType = BATCH_TYPE.Unassigned Then
                Return True
            End If

            If currentRow.Cells("colBatch") Is Nothing Then
                msgOUT = "Cannot delete because the batch number is missing"
                Return False
            End If

            Dim strBatchNo As String = currentRow.Cells("colBatch").Value.ToString
            ' For example, "12" passes and becomes intBatchNo 12, written as a four-character
            ' batch number with "0" fill. Non-numeric text is rejected.
            If Not IsNumeric(strBatchNo) Then
                msgOUT = "Cannot delete because the batch number is missing"
                Return False
            End If

            Dim intBatchNo As Integer
            Integer.TryParse(strBatchNo, intBatchNo)
            strBatchNo = GetFixedLengthString(intBatchNo, 4, "0", False)

            Dim intBCUPDTHiBatch As Integer
            Dim intBCUPDTLoBatch As Integer

            ' Only non-super users with the hi/lo flag are limited. A bound of 0, or one that does
            ' not parse, turns off that side. For example, with Lo 100 and Hi 199, batch 250 is
            ' rejected; with Hi 0, there is no upper limit.
            If _BCUPDTUserSec.super_user_flag <> "Y" Then
                If _BCUPDTUserSec.UseHiLoBatch_flag = "Y" Then
                    Integer.TryParse(_BCUPDTUserSec.HiBatch, intBCUPDTHiBatch)
                    Integer.TryParse(_BCUPDTUserSec.LoBatch, intBCUPDTLoBatch)
                    If (intBCUPDTHiBatch > 0 AndAlso intBatchNo > intBCUPDTHiBatch) OrElse _
                    (intBCUPDTLoBatch > 0 AndAlso intBatchNo < intBCUPDTLoBatch) Then
                        msgOUT = "Cannot delete because batch " & strBatchNo & " is out of BCUPDT permission range"
                        Return False
                    End If
                End If
            End If

            ' Loads _BatchData; a different _batchNo afterwards means the batch was not found.
            GetBatchInfo(strBatchNo)

            If _BatchData._batchNo <> strBatchNo Then
                msgOUT = "Cannot delete because batch " & strBatchNo & " was not found"
                Return False

            End If

            ' Types "" and "S" need an open batch. "R" passes without a check. "X" looks up the
            ' due-date status and allows only blank, "R" or "T"; the message shows the text
            ' returned through strAmount.
            Select Case Trim(_BatchData._batchType).ToUpper

                Case "", "S"
                    If _BatchData._batchStatus <> BatchInfo.BatchStatus.OPEN Then
                        msgOUT = "Cannot delete because batch " & strBatchNo & " is not open"
                        Return False
                    End If

                Case "R"
                Case "X"
                    Dim strAmount As String = ""
                    Dim strStatus As String = Trim(GetAPPTCDStatusOfTransaction(strBatchNo, "PV", PVNumber, strAmount))
                    If strStatus <> "" AndAlso strStatus <> "R" AndAlso strStatus <> "T" Then
                        msgOUT = "Cannot delete because the due date status is " & strAmount

                        Return False
                    End If


            End Select

            ' Batches 9000 and above need super user rights. This check runs only after all the
            ' batch lookups pass.
            If intBatchNo > 8999 And _BCUPDTUserSec.super_user_flag <> "Y" Then
                msgOUT = "Cannot delete from batches in the 9000 range"
                Return False
            End If

        Catch ex As Exception
            ' Any failure during the checks disables Delete with this message.
            msgOUT = "Cannot delete because the delete checks could not be completed"
            Return False
        Finally
            _mainForm.Cursor = Cursors.Default
        End Try
        Return True


    End Function
End Class
