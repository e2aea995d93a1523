' Shows credit memo search results in a grid and drives what the user can do with the selected
' row: open it in the credit memo form, start an add copied from it, or delete it on the server.
' Opening the memo goes through GetCMInfo. GetCMInfo looks up the vendor, fetches the record into
' the shared _CMData and fills frmCMInfo. It then narrows the form's Change and Delete buttons by
' year, security, batch, hold and paid state. A delete sends one request over the shared socket
' and pumps messages until ProcessCMDelete or HandleTimeout clears _IsProcessing, holding the
' global server-call flag meanwhile. The context menu asks CanDelete, which reads a CMInfo
' snapshot of the current row from GetCurData, while column widths are kept in _CMData when the
' control leaves its parent and put back when it returns.
Imports TELTANORSystem
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORNetBase.TELTANORClass
Imports TELTANORSystem.TELTANORNetBase.CoreRoutines
Imports TELTANORSystem.TELTANORNetBase.TELTANORGlobal
Imports TELTANORSystem.Databases.GLDSYS
Imports CybeLia.GlobalServerCalls

Public Class ucCreditMemosResults
    ''' <summary>
    ''' Command and option codes sent with each server request; ProcessCMDelete recognises the
    ''' delete reply by command "06" and option "04", matching C_CMD_CM and C_OPTION_DELETE.
    ''' </summary>
    Private Const C_CMD_CM = "06"    'AP Credit Memo Data
    Private Const C_OPTION_SEARCH = "05"
    Private Const C_OPTION_RECORD = "01"
    Private Const C_OPTION_DELETE = "04"

    ''' <summary>
    ''' DeleteCM sets this before sending, and ProcessCMDelete or HandleTimeout clears it. DeleteCM
    ''' waits on it, and a second delete that arrives while it is set is dropped.
    ''' </summary>
    Private _IsProcessing As Boolean = False   'need a reentrant flag so we do not leave program too early and skip executing code.

    ''' <summary>
    ''' Row position and last row index captured by DeleteCM; lngTotalRow is the row count minus
    ''' one, so it is -1 for an empty grid.
    ''' </summary>
    Private lngCurrentRow As Long
    Private lngTotalRow As Long
    ''' <summary>
    ''' Six-digit, zero-padded number of the memo being deleted; ProcessCMDelete puts it into the
    ''' success message, so it must stay set until the reply arrives.
    ''' </summary>
    Private strDeletedPV As String

    ''' <summary>
    ''' Result of OpenUpdateButton: True when the selected memo may be changed, otherwise False with
    ''' the first failing reason in OpenUpdateReason.
    ''' </summary>
    Public openUpdate As Boolean
    Public OpenUpdateReason As String = ""

    ''' <summary>
    ''' Becomes True only at the end of Load, and SaveColumnWidths does nothing before then, so
    ''' widths from a grid that has not loaded are not copied into _CMData.
    ''' </summary>
    Private _CMLoaded As Boolean = False


    ''' <summary>
    ''' Guards GetCMInfo against being entered again while a load is running; the double-click,
    ''' Ctrl+Enter and ShowCMInAddMode paths set it and clear it in Finally.
    ''' </summary>
    Private _Busy As Boolean = False

    ''' <summary>
    ''' Column positions in the grid's default order; mnuDefaultColumnOrder restores the first
    ''' thirteen columns to these DisplayIndex values, while the rest of the code finds columns by
    ''' name.
    ''' </summary>
    Enum ECOL
        colFY = 0
        colPVNumber = 1
        colDesc = 2
        colVendor = 3
        colVendorName = 4
        colBatch = 5
        colDate = 6
        colDateEntered = 7
        colDatePaid = 8
        colWRNumber = 9
        colAuditID = 10
        colAuditDate = 11
        colHoldFlag = 12
        colPaymentDue = 13
    End Enum

    ''' <summary>
    ''' Setting this replaces the qgResults reference, and because the handlers here use Handles,
    ''' Visual Basic moves them to the new grid.
    ''' </summary>
    Public Property ResultsGrid() As TELTANORSystem.GUI.Controls.TELTANORGridNET
        Get
            Return qgResults
        End Get
        Set(ByVal value As TELTANORSystem.GUI.Controls.TELTANORGridNET)
            qgResults = value
        End Set
    End Property

    Public Property PVBindingSource() As System.Windows.Forms.BindingSource
        Get
            Return _PVBindingSource
        End Get
        Set(ByVal value As System.Windows.Forms.BindingSource)
            _PVBindingSource = value
        End Set
    End Property

    Private Sub qgResults_BindingContextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles qgResults.BindingContextChanged
    End Sub

    ''' <summary>
    ''' Opens the memo only for a real cell, since header hits report -1. It does nothing while a
    ''' selection change or another load is in progress.
    ''' </summary>
    Private Sub qgResults_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles qgResults.CellDoubleClick
        If e.ColumnIndex <> -1 AndAlso e.RowIndex <> -1 AndAlso Not _ChangingSelection AndAlso Not _Busy Then
            _Busy = True
            Try
                GetCMInfo()
            Finally
                _Busy = False
            End Try
        End If
    End Sub

    ''' <summary>
    ''' After each rebind the header alignment, the 1-based row numbers and the row heights are
    ''' redone, because the new rows carry none of them.
    ''' </summary>
    Private Sub qgResults_DataBindingComplete(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles qgResults.DataBindingComplete

        SetupGridColumnHeaderAlignments(qgResults)
        NumberRows()
        qgResults.AutoResizeRows(DataGridViewAutoSizeRowsMode.AllCells)
    End Sub


    ''' <summary>
    ''' Ctrl+Enter opens the current row like a double-click. e.Handled is set even when a load is
    ''' already running, so the key press is consumed either way, and errors go to the status line
    ''' instead of a dialog.
    ''' </summary>
    Private Sub qgResults_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles qgResults.KeyUp
        Try
            If e.Control And e.KeyCode = Keys.Enter Then
                Dim c As Integer = qgResults.GetCurrentRow

                If Not c < 0 Then
                    e.Handled = True
                    If Not _Busy Then
                        _Busy = True
                        Try
                            GetCMInfo()
                        Finally
                            _Busy = False
                        End Try
                    End If
                End If
            End If
        Catch ex As Exception
            _mainForm.DisplayStatus(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Right-click moves the current row to the row under the pointer, so that
    ''' ContextMenuStrip1_Opening builds its labels for the clicked row. In full-row mode, or with
    ''' no column, the whole row is selected; otherwise the clicked cell becomes current, and a
    ''' failed move is ignored.
    ''' </summary>
    Private Sub qgResults_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles qgResults.MouseDown
        With qgResults
            If e.Button = MouseButtons.Right Then
                Dim hti As DataGridView.HitTestInfo = .HitTest(e.X, e.Y)
                If hti.Type = DataGridViewHitTestType.Cell AndAlso hti.RowIndex >= 0 Then

                    Try
                        If .SelectionMode = DataGridViewSelectionMode.FullRowSelect OrElse hti.ColumnIndex < 0 Then
                            .GoToRow(hti.RowIndex)
                        Else
                            .CurrentCell = .Rows(hti.RowIndex).Cells(hti.ColumnIndex)
                        End If
                    Catch ex As Exception

                    End Try
                ElseIf hti.Type = DataGridViewHitTestType.RowHeader AndAlso hti.RowIndex >= 0 Then
                    Try
                        If .SelectionMode = DataGridViewSelectionMode.FullRowSelect OrElse hti.ColumnIndex < 0 Then
                            .GoToRow(hti.RowIndex)
                        Else
                            .CurrentCell = .Rows(hti.RowIndex).Cells(hti.ColumnIndex)
                        End If
                    Catch ex As Exception

                    End Try
                End If
            End If

        End With
    End Sub


    ''' <summary>
    ''' Loads the current row's memo into frmCMInfo. The vendor lookup runs first and the record
    ''' search then fills _CMData. OpenUpdateButton then computes openUpdate from the grid row, and
    ''' only after that are the form's fields and buttons set.
    ''' </summary>
    Public Sub GetCMInfo()
        Dim strFY As String

        _mainForm.DisplayStatus("Getting Vendor data ...")

        ' The fiscal year comes from the grid row, not from UserYear, so memos from other years
        ' are fetched with their own year.
        strFY = GetCurrentFY()
        ' The vendor key is UserDiNo plus the first six characters of the vendor cell;
        ' Substring(0, 6) throws if that cell is shorter than six characters.
        Call DoVendorSearch(UserDiNo & qgResults.GetCellValue(qgResults.Columns("colVendor").Index, qgResults.GetCurrentRow).ToString.Substring(0, 6))
        Dim booHaveOpenBatches As Boolean = True
        _mainForm.DisplayStatus("Getting CM data ...")

        ' The record key is UserDiNo, the row's fiscal year and the memo number as shown, joined
        ' with no separators; for example, FY "24" and number "000123" give UserDiNo & "24000123".
        _CMData._CMParms = UserDiNo & strFY & qgResults.GetCellValue(qgResults.Columns("colPVNumber").Index, qgResults.GetCurrentRow)
        _CMData.Search(_MySocketProxy, C_CMD_CM, C_OPTION_RECORD)

        If Not _CMData Is Nothing Then
            Try
                _CMMode = TELTANOREnumerations.DATA_FORM_MODE.Display  'in Modechange, the real mode will be computed and set
                OpenUpdateButton()
                With frmCMInfo
                    'initialize data form properties
                    .Mode = _CMMode

                    ' The form can refuse the mode change. When it does, the load stops here and
                    ' the form keeps its current contents.
                    If frmCMInfo.Mode <> _CMMode Then
                        _mainForm.DisplayStatus("")
                        Exit Sub
                    End If
                    _mainForm.DisplayStatus("Loading CM data ...")

                    ._ReadyToProcessData = True
                    ' Here the date paid goes in the third argument, and the hold flag goes in the
                    ' fourth in the later call; the remaining arguments are passed as "not
                    ' supplied" each time.
                    .DisplayExtraInfo("not supplied", "not supplied", FormatTELTANORDateString(_CMData._PVHeaderData.PVHeader.AphdDatePaid), "not supplied")

                    'misc stuff, things not set up for databinding
                    If Not isZeroDate(_CMData._PVHeaderData.PVHeader.AphdInvDate) Then
                        .qdpInvoiceDate.Value = _CMData._PVHeaderData.PVHeader.AphdInvDate
                    Else
                        .qdpInvoiceDate.ClearDate()
                    End If

                    .qtbFY.Text = _CMData._PVHeaderData.PVHeader.AphdYear
                    .qtbInvoiceNo.Text = _CMData._PVHeaderData.PVHeader.AphdNo

                    ' Left-pads the batch to four digits: batch 12 becomes "000012" and then
                    ' "0012", and a batch of more than four digits keeps only its last four.
                    .strBatchNumber = Strings.Right("0000" & _CMData._PVHeaderData.PVHeader.AphdBatch, 4)
                    .VendorNumber = _CMData._PVHeaderData.PVHeader.AphdViVe
                    .VendorAddress = _CMData._PVHeaderData.PVHeader.AphdVeAddrNo
                    ' The vendor address is copied to _VendorData too, before GetVendorSecurity is
                    ' called on it.
                    _VendorData.VendorAddress = _CMData._PVHeaderData.PVHeader.AphdVeAddrNo
                    _VendorData.GetVendorSecurity()

                    .qtbDescription.Text = _CMData._PVHeaderData.PVHeader.AphdViInv

                    .ShowCMDetailResults()

                    Call .InvokeVendorSearch(True)

                    ' With a batch environment, Change and Delete start from whether open batches
                    ' exist. Without one, the batch controls are hidden, the buttons keep whatever
                    ' Enabled state they already had, and the environment label is shown.
                    If _BatchData.booEnvironmentSet Then
                        booHaveOpenBatches = .GetOpenBatches()
                        .tsbChange.Enabled = booHaveOpenBatches
                        .tsbDelete.Enabled = booHaveOpenBatches
                    Else
                        .qcbBatchRefresh.Visible = _BatchData.booEnvironmentSet
                        .qcbBatchNumber.Visible = _BatchData.booEnvironmentSet
                        .qtbBatchNumber.Visible = _BatchData.booEnvironmentSet
                    End If

                    .lblBatchEnvironment.Visible = Not (_BatchData.booEnvironmentSet)

                    ' Change is turned off when positions 4, 5 and 6 of CMPYMTUserSec are all "N";
                    ' any one of them not "N" leaves it on.
                    If .tsbChange.Enabled AndAlso Mid(CMPYMTUserSec, 4, 1) = "N" AndAlso Mid(CMPYMTUserSec, 5, 1) = "N" AndAlso Mid(CMPYMTUserSec, 6, 1) = "N" Then
                        .tsbChange.Enabled = False
                    End If

                    ' Each check from here on can only turn a button off, so the rules add up. For
                    ' example, a memo from another year that is on hold ends with both Change and
                    ' Delete disabled.
                    If .tsbChange.Enabled Then
                        If _CMData._PVHeaderData.PVHeader.AphdYear <> UserYear Then
                            .tsbChange.Enabled = False
                        End If
                    End If

                    If .tsbDelete.Enabled Then
                        .tsbDelete.Enabled = (_CMData._PVHeaderData.PVHeader.AphdYear = UserYear)
                    End If

                    If .tsbDelete.Enabled Then
                        ' IIf returns an Object; a hold flag of exactly "Y" turns Delete off, and
                        ' any other value leaves it as it was.
                        .tsbDelete.Enabled = IIf(qgResults.GetCellValue(qgResults.Columns("colHoldFlag").Index, qgResults.GetCurrentRow) = "Y", False, True)
                    End If

                    If .tsbDelete.Enabled Then
                        ' A non-zero paid date means the memo is paid, which also blocks Delete.
                        .tsbDelete.Enabled = IIf(Not isZeroDate(_CMData._PVHeaderData.PVHeader.AphdDatePaid), False, True)
                    End If

                    Dim strAuditInfo As String = ""
                    With _CMData._PVHeaderData.PVHeader
                        strAuditInfo = FormatAuditInfo("CM", .AphdAuditDate, .AphdAuditTime, .AphdAuditId, .AphdBatch.ToString, .AphdXDdStatus, HPYesNoToBoolean(.AphdHoldFlag))
                    End With
                    .lblAuditInfo.Text = strAuditInfo
                    .DisplayExtraInfo("not supplied", "not supplied", "not supplied", _CMData._PVHeaderData.PVHeader.AphdHoldFlag)

                    .Show()
                    .BringToFront()

                    Dim iRow As Integer
                    ' Detail records are matched to the form's grid rows by position. Only rows
                    ' that exist in that grid are written, so extra detail records are skipped,
                    ' and a blank 1099 code is shown as "N".
                    For iRow = 0 To UBound(_CMData._PVDetailData) Step 1
                        If .qgCM.RowCount > iRow Then
                            If BlankStringValue(_CMData._PVDetailData(iRow).PVDetail.Apdt1099) Then
                                .qgCM.Rows(iRow).Cells(.qgCM.Columns("col1099").Index).Value = "N"
                            Else
                                .qgCM.Rows(iRow).Cells(.qgCM.Columns("col1099").Index).Value = _CMData._PVDetailData(iRow).PVDetail.Apdt1099
                            End If
                        End If
                    Next
                    ' Putting the memo's own 1099 codes back is part of the load, not an edit.
                    .ClearDirtyFlag()
                    ' The progress display is closed here on success and in the Catch on failure,
                    ' so it does not stay open either way.
                    CloseProgress()
                End With
            Catch ex As Exception
                CloseProgress()
                MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            End Try
            ' Any exception while filling the form is reported; the status line is still cleared.
            _mainForm.DisplayStatus("")
        Else
            ' When no record is found, the message goes to three places: the form's audit label, a
            ' message box and the status line.
            frmCMInfo.lblAuditInfo.Text = "***No Payment record found***"
            MsgBox("No payment record found", MsgBoxStyle.Exclamation)
            _mainForm.DisplayStatus("No payment record found")
            CloseProgress()

        End If
        ' Lets queued painting and input run before control returns to the caller.
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Builds a one-line audit summary. GetBatchInfo runs first so that _BatchData holds the named
    ''' batch's status. For example, a zero date, ID "AB12" and batch "0012" with a closed batch
    ''' give "CM last updated &lt;unknown date&gt; by  AB12.  [Batch: 0012; Status: CLOSED]".
    ''' </summary>
    Private Function GetAuditInfo(ByVal auditDate As Date, ByVal auditID As String, ByVal batchNumber As String) As String
        Dim sbAudit As New System.Text.StringBuilder

        Call GetBatchInfo(batchNumber)
        With sbAudit
            .Append("CM last updated ")
            If Not isZeroDate(auditDate) Then
                .Append(FormatTELTANORDateString(auditDate))
            Else
                .Append("<unknown date>")
            End If
            .Append(" by  ")
            .Append(auditID)
            .Append(".  [Batch: ")
            .Append(batchNumber)
            .Append("; Status: ")
            ' If reading the batch status throws, UNKNOWN is shown and the rest of the text is
            ' still built.
            Dim statuschk As BatchInfo.BatchStatus = BatchInfo.BatchStatus.UNKNOWN
            Try
                statuschk = _BatchData._batchStatus
            Catch ex As Exception

            End Try
            .Append(statuschk.ToString)
            .Append("]")
        End With
        Return sbAudit.ToString
    End Function

    ''' <summary>
    ''' Deletes either the memo named by CMNumber or, when that is empty, the current grid row. The
    ''' caller is blocked while messages are pumped until a reply or a timeout arrives. On a reply,
    ''' ProcessCMDelete leaves the outcome in strStatusMessage; on a timeout, the status line
    ''' reports it.
    ''' </summary>
    Public Sub DeleteCM(Optional ByVal CMNumber As String = "")
        Dim lngRow As Integer

        lngCurrentRow = qgResults.GetCurrentRow()
        lngTotalRow = qgResults.GetTotalRows() - 1

        ' Nothing happens only when the grid is empty and no number was given; a number is
        ' accepted even with an empty grid.
        If Not (lngTotalRow < 0 And CMNumber = "") Then
            If CMNumber <> "" Then
                ' A passed number is zero-padded to six digits, so "42" becomes "000042" and
                ' compares equal to padded search data. lngCurrentRow then becomes the matching
                ' grid row, or -1.
                strDeletedPV = CMNumber.PadLeft(6, CChar("0"))
                lngRow = GetSearchDataIndex(strDeletedPV)
                lngCurrentRow = GetRowIndex(strDeletedPV)
            Else
                ' Without a number, the grid cell is used as it is, without padding.
                strDeletedPV = qgResults.GetCellValue(qgResults.Columns("colPVNumber").Index, lngCurrentRow).ToString
                lngRow = GetSearchDataIndex(strDeletedPV)
            End If

            Const C_ProcedureName As String = "ucCreditMemosResults.DeleteCM GLD.AP.GENERAL.06.04.01"
            Dim ServerTaskInfo As ConstantsAndStructures.TELTANORDataStructures.ServerTaskInfo
            ' The server key is UserDiNo, UserYear, the literal "CM" and the six-digit number,
            ' joined with no separators; it uses UserYear, not the row's fiscal year.
            Dim str As String = UserDiNo & UserYear & "CM" & strDeletedPV

            ' Only one server call may run at a time. With DontWaitForServer set, or while this
            ' control's own delete waits, the delete is dropped without a message; otherwise this
            ' pumps messages until the other call finishes.
            If __ServerCallInProgress Then
                If DontWaitForServer OrElse _IsProcessing Then
                    Exit Sub
                Else
                    ServerCallInProgressLogger(C_ProcedureName & " waiting for an in-progress server call to complete", False, True)
                    Do While __ServerCallInProgress
                        Application.DoEvents()
                    Loop
                    ServerCallInProgressLogger(C_ProcedureName & " is OK to continue", False, True)
                End If
            End If
            ' Claims the shared server channel before changing the callback's caching and
            ' handlers, and releases it after the wait loop whether the reply or the timeout ended
            ' it.
            __ServerCallInProgress = True
            ServerCallInProgressLogger(C_ProcedureName, True)

            ' Record caching is set and ResetRecords runs before the handlers are attached, so the
            ' reply is collected into an emptied cache.
            _SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
            _SCB.ResetRecords()
            ' Both the receive handler and the timeout handler are detached by ProcessCMDelete or
            ' HandleTimeout.
            AddHandler _SCB.NotifyReceiveComplete, AddressOf ProcessCMDelete
            AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
            ' Set before SendCommand, since the wait loop below and ProcessCMDelete both depend on
            ' it.
            _IsProcessing = True
            ServerTaskInfo = New ConstantsAndStructures.TELTANORDataStructures.ServerTaskInfo("GLD", "AP", "GENERAL")
            _MySocketProxy.SendCommand(ServerTaskInfo, New ConstantsAndStructures.TELTANORDataStructures.ServerCommandInfo(ServerTaskInfo, C_CMD_CM, C_OPTION_DELETE, C_OPTION_RECORD, "N", str))

            ' Pumps the message loop until ProcessCMDelete or HandleTimeout clears _IsProcessing.
            While _IsProcessing
                Application.DoEvents()
            End While

            __ServerCallInProgress = False
            ServerCallInProgressLogger(C_ProcedureName, False)
        End If
    End Sub

    ''' <summary>
    ''' Set only inside the SelectionChanged handler, and double-click ignores cells while it is
    ''' set; assigning Nothing to a Boolean makes it False.
    ''' </summary>
    Private _ChangingSelection As Boolean
    Private Sub qgResults_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles qgResults.SelectionChanged
        _ChangingSelection = True


        _ChangingSelection = Nothing
    End Sub

    ''' <summary>
    ''' Timeout path of DeleteCM. Each handler is removed in its own Try, so a failure on one still
    ''' lets the other be removed, and then _IsProcessing is cleared to release DeleteCM's wait.
    ''' </summary>
    Private Sub HandleTimeout(ByVal sender As Object)
        Try
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessCMDelete
        Catch ex As Exception

        End Try
        Try
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch ex As Exception

        End Try
        _IsProcessing = False
        _mainForm.DisplayStatus("Server timed out")
    End Sub

    ''' <summary>
    ''' Receives every reply on _SCB while attached, but acts only on the reply for GLD.AP.GENERAL
    ''' with command 06 and option 04. Other replies leave the handlers in place, and DeleteCM keeps
    ''' waiting.
    ''' </summary>
    Protected Friend Sub ProcessCMDelete(ByVal sender As Object, ByRef MH As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy.ServerRequestStatus)
        Const C_Proc = "GLD.AP.GENERAL.06.04"

        Const C_CMD = "06", C_OPT = "04"
        ' The header is joined as trimmed app, module and task, then command and option; for
        ' example "GLD", "AP", "GENERAL", "06" and "04" give "GLD.AP.GENERAL.06.04".
        If Trim(MH.strTask_App) & "." & Trim(MH.strTask_Module) & "." & Trim(MH.strTask_Task) & "." & MH.strCmd & "." & MH.strOption = C_Proc AndAlso MH.strCmd = C_CMD And MH.strOption = C_OPT Then
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessCMDelete
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
            _IsProcessing = True
            ' A return status of 3 is treated as success. Otherwise the first cached record's
            ' trimmed text is the message, and the server's return message is used only when there
            ' is no first record.
            If lngReturnStat = 3 Then
                strStatusMessage = "Deleted CM " & strDeletedPV & " successfully"
            ElseIf Not _Records(0) Is Nothing Then
                strStatusMessage = _Records(0).Trim
            Else
                strStatusMessage = strServerReturnMsg
            End If

            ' Clearing the flag ends DeleteCM's wait loop, and this happens after strStatusMessage
            ' has been set.
            _IsProcessing = False
        End If
    End Sub

    ''' <summary>
    ''' Decides whether the selected memo may be updated. Most checks stop at the first failure, so
    ''' OpenUpdateReason names that one. The batch type and batch open checks at the end do not
    ''' stop, so when both fail the later "Batch is not open" reason is the one kept.
    ''' </summary>
    Public Sub OpenUpdateButton()
        openUpdate = True
        OpenUpdateReason = ""

        '    *****verify the Credit Memo
        If GetCurrentFY() <> UserYear Then
            openUpdate = False          'CRMEMO YEAR
            OpenUpdateReason = "Credit Memo is not in " & GetFullYear(UserYear)
            Exit Sub
        End If
        ' Only position 4 of CMPYMTUserSec is checked here, whereas GetCMInfo disables Change only
        ' when positions 4 to 6 are all "N".
        If Mid(CMPYMTUserSec, 4, 1) = "N" Then
            openUpdate = False          'CRMEMO UserSec
            OpenUpdateReason = "CRMEMO UserSec does not allow update"
            Exit Sub
        End If
        ' Any non-null paid date cell counts as paid here, while GetCurData also requires the date
        ' to be parseable and non-zero.
        If qgResults.GetCellValue(qgResults.Columns("colDatePaid").Index, qgResults.GetCurrentRow) IsNot DBNull.Value Then      'CRMEMO PAID
            openUpdate = False
            OpenUpdateReason = "Credit Memo has been Paid"
            Exit Sub
        End If
        If qgResults.GetCellValue(qgResults.Columns("colHoldFlag").Index, qgResults.GetCurrentRow) = "Y" Then
            openUpdate = False          'CRMEMO ON HOLD
            OpenUpdateReason = "Credit Memo is on hold"
            Exit Sub
        End If

        'verify Batch information
        If _BatchData.booEnvironmentSet And _BatchData._SearchData Is Nothing Then
            openUpdate = False
            OpenUpdateReason = "Batch not found"
            Exit Sub
        End If

        'now we need to check if batch is open
        If Not (_BatchData._SearchData Is Nothing) AndAlso (_BatchData._batchStatus = BatchInfo.BatchStatus.CLOSED) Then                   'CMBATCH CLOSED
            openUpdate = False
            OpenUpdateReason = "Batch is closed"
            Exit Sub
        End If

        'verify super user
        If CInt(qgResults.GetCellValue(qgResults.Columns("colBatch").Index, qgResults.GetCurrentRow).ToString) > 8999 And _BCUPDTUserSec.super_user_flag <> "Y" Then
            openUpdate = False
            OpenUpdateReason = "Only a 'SuperUser' and change a transaction using a batch in the 9000 range"    'CRMEMO SUPERUSER
            Exit Sub
        Else
            ' Batch data for the row's batch is fetched only here, so the two checks below read
            ' it, while the earlier batch checks read _BatchData as it stood before this call.
            GetBatchInfo(qgResults.GetCellValue(qgResults.Columns("colBatch").Index, qgResults.GetCurrentRow).ToString)

            ' In Visual Basic, comparing a String with Nothing gives the same result as comparing
            ' it with an empty string, so a blank district type counts like "S". The type and open
            ' checks below run only for a blank or S district type.
            If _BatchData._distBatchType = Nothing Or _BatchData._distBatchType = "S" Or _BatchData._distBatchType = "s" Then
                ' A non-blank batch type other than S or s conflicts with the district's type.
                If _BatchData._batchType <> Nothing And _BatchData._batchType <> "S" And _BatchData._batchType <> "s" Then      'CMBATCH TYPE?
                    openUpdate = False
                    OpenUpdateReason = "Batch type does not match district batch type of '" & _BatchData._distBatchType & "'"
                End If
                If _BatchData.booEnvironmentSet And _BatchData._batchOpen <> "O" Then        'CMBATCH OPEN
                    openUpdate = False
                    OpenUpdateReason = "Batch is not open"
                End If
            End If
        End If
    End Sub


    Public Function GetSearchDataIndex(ByVal PVNumber As String) As Integer
        'return the position of the record in the data containing CM information that matches
        'the given PV Number, or -1 if there is no such record.
        Dim index As Integer

        ' Stored numbers are zero-padded before the comparison, so the argument must already be
        ' six digits: "42" in the data matches "000042" but not "42".
        If Not _CMData._SearchData Is Nothing Then
            For index = 0 To _CMData._SearchData.Length - 1
                If _CMData._SearchData(index).PVNumber.PadLeft(6, CChar("0")) = PVNumber Then
                    Return index

                End If
            Next
        End If

        Return -1
    End Function

    ''' <summary>
    ''' Compares grid cells with CMNumber exactly, without padding, and returns the first matching
    ''' row or -1. DeleteCM passes the padded number, so a row is found only if the grid shows
    ''' padded numbers.
    ''' </summary>
    Public Function GetRowIndex(ByVal CMNumber As String) As Integer
        With qgResults
            For intRow As Integer = 0 To .GetTotalRows - 1
                If .GetCellValue(.Columns("colPVNumber").Index, intRow) = CMNumber Then
                    Return intRow
                End If
            Next
        End With

        Return -1
    End Function

    Private Sub ucCreditMemosResults_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Saved widths are applied only when their count equals the grid's column count, so a list
        ' saved for another column layout is ignored entirely; zero entries keep the designer
        ' width.
        Dim intWidths As Integer() = GetColWidths()

        If intWidths.Length = qgResults.Columns.Count Then
            For intCol As Integer = 0 To intWidths.Length - 1
                If intWidths(intCol) <> 0 Then
                    qgResults.Columns(intCol).Width = intWidths(intCol)
                End If
            Next
        End If

        _CMLoaded = True
    End Sub

    ''' <summary>
    ''' Reads the comma-separated width list from the GENERAL setting, and each entry that is not
    ''' numeric becomes 0; for example, "30,55,,x" gives {30, 55, 0, 0}.
    ''' </summary>
    Public Function GetColWidths() As Integer()
        Dim strWidths As String() = QSSXDSProxy.SettingValue("GENERAL", "UCCMRESULTSCOLUMNWIDTHS").Split(CChar(","))
        Dim intWidths(strWidths.GetUpperBound(0)) As Integer

        For intCol As Integer = 0 To strWidths.GetUpperBound(0)
            If IsNumeric(strWidths(intCol)) Then
                intWidths(intCol) = CInt(strWidths(intCol))
            Else
                intWidths(intCol) = 0
            End If
        Next

        Return intWidths
    End Function

    ''' <summary>
    ''' Copies the current widths into _CMData, resizing its array to the column count first so that
    ''' CopyTo fits exactly.
    ''' </summary>
    Public Sub SaveColumnWidths()
        If _CMLoaded AndAlso Not _CMData Is Nothing AndAlso qgResults.Columns.Count > 0 Then
            ReDim _CMData.ucCMResultsColumnWidths(qgResults.Columns.Count - 1)
            qgResults.GetColumnWidths.CopyTo(_CMData.ucCMResultsColumnWidths, 0)
        End If
    End Sub

    ''' <summary>
    ''' Zero entries and entries past the last column are skipped, so a shorter or longer saved list
    ''' is applied as far as it fits.
    ''' </summary>
    Public Sub RestoreColumnWidths()
        If Not _CMData Is Nothing AndAlso Not _CMData.ucCMResultsColumnWidths Is Nothing Then
            For intCol As Integer = 0 To _CMData.ucCMResultsColumnWidths.Length - 1
                If _CMData.ucCMResultsColumnWidths(intCol) <> 0 AndAlso qgResults.Columns.Count > intCol Then
                    qgResults.Columns(intCol).Width = _CMData.ucCMResultsColumnWidths(intCol)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Leaving a parent saves the widths into _CMData, and gaining one restores them, so the widths
    ''' survive moving the control between containers.
    ''' </summary>
    Private Sub ucCreditMemosResults_ParentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ParentChanged
        If Me.Parent Is Nothing Then
            Call SaveColumnWidths()
        Else
            Call RestoreColumnWidths()
        End If
    End Sub

    ''' <summary>
    ''' Starts an add copied from the selected memo. A grid that cannot take focus is treated as
    ''' having nothing selected. Otherwise the record is loaded first, and then the invoice number
    ''' is set to "*AUTO*" or blanked according to autonumbering.
    ''' </summary>
    Public Sub ShowCMInAddMode()
        If Not qgResults.CanFocus Then
            MsgBox("Please search and select a record in the results grid first.", MsgBoxStyle.Exclamation, "AddFrom")
        ElseIf Not _Busy Then
            _Busy = True
            Try
                GetCMInfo()
            Finally
                _Busy = False
            End Try
            frmCMInfo._AutonumberOn = IsAutonumberOn(UserDiNo, UserYear, "CM", "CRMEMO")
            If frmCMInfo._AutonumberOn Then
                frmCMInfo.qtbInvoiceNo.Text = "*AUTO*"
            Else
                frmCMInfo.qtbInvoiceNo.Text = ""
            End If

            ' For a current-year memo the form is first put in Change mode, and the add is
            ' abandoned if the form refuses; for other years this step is skipped and Add is set
            ' directly.
            If GetCurrentFY() = UserYear Then
                frmCMInfo.Mode = TELTANOREnumerations.DATA_FORM_MODE.Change
                If frmCMInfo.Mode <> TELTANOREnumerations.DATA_FORM_MODE.Change Then
                    Exit Sub
                End If
            End If

            'last minute wiggle room if get cmdAddFrom stops me from doing it, again reinitialize it to Add mode
            frmCMInfo.Mode = TELTANOREnumerations.DATA_FORM_MODE.Add
            ' cmdAddFrom runs only if the form accepted Add mode.
            If frmCMInfo.Mode = TELTANOREnumerations.DATA_FORM_MODE.Add Then
                frmCMInfo.cmdAddFrom(True)
                _mainForm.DisplayStatus("Busy ...")
            End If
        End If
    End Sub


    ''' <summary>
    ''' Maps grid column names to header text and returns any other name unchanged;
    ''' GetCurrentTNXNumber uses the "CM #" text as a prefix.
    ''' </summary>
    Public Function GetHeaderText(ByVal ColumnName As String) As String
        'select column names for which we create new header text
        Select Case ColumnName
            Case "colFY"
                Return "FY"
            Case "colPVNumber"
                Return "CM #"
            Case "colDesc"
                Return "Description"
            Case "colVendor"
                Return "Vendor #"
            Case "colVendorName"
                Return "Vendor Name"
            Case "colBatch"
                Return "Batch #"
            Case "colDate"
                Return "Invoice Date"
            Case "colDateEntered"
                Return "Date Entered"
            Case "colDatePaid"
                Return "Date Paid"
            Case "colWRNumber"
                Return "Warrant #"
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

    ''' <summary>
    ''' Returns the fiscal year cell of the current row as text, or "" when there is no current row;
    ''' SkipHeader does not change the result.
    ''' </summary>
    Public Function GetCurrentFY(Optional ByVal SkipHeader As Boolean = False) As String
        With qgResults
            If .CurrentRow Is Nothing OrElse .CurrentRow.Index = -1 Then
                Return ""
            Else
                Return .GetCellValue(.Columns("colFY").Index, .CurrentRow.Index).ToString
            End If
        End With

    End Function

    ''' <summary>
    ''' With SkipHeader the bare number is returned. Otherwise the number is prefixed with "CM #"
    ''' and no space, as in "CM #000123", which is the form the context menu uses in its item texts.
    ''' </summary>
    Public Function GetCurrentTNXNumber(Optional ByVal SkipHeader As Boolean = False) As String
        With qgResults
            If .CurrentRow Is Nothing OrElse .CurrentRow.Index = -1 Then
                Return ""
            ElseIf SkipHeader Then
                Return .GetCellValue(.Columns("colPVNumber").Index, .CurrentRow.Index).ToString
            Else
                Return GetHeaderText("colPVNumber") & .GetCellValue(.Columns("colPVNumber").Index, .CurrentRow.Index).ToString

            End If
        End With

    End Function

    ''' <summary>
    ''' Returns the trimmed batch cell of the current row, or "" when there is no row or reading the
    ''' cell throws.
    ''' </summary>
    Public Function GetCurrentBatchNumber() As String
        Dim oResults As String = ""

        Try
            With qgResults
                If .CurrentRow Is Nothing OrElse .CurrentRow.Index = -1 Then
                    Exit Try

                Else
                    oResults = Trim(.GetCellValue(.Columns("colBatch").Index, .CurrentRow.Index).ToString)
                End If
            End With
        Catch ex As Exception

        End Try
        Return oResults
    End Function

    ''' <summary>
    ''' Returns False when the user lacks CM access or when no row is selected, and True otherwise.
    ''' </summary>
    Friend Function CanOpenItem() As Boolean
        Dim bResults As Boolean = True

        Try
            With _CMPYMTUserSec
                If .access_flagCM <> "Y" Then
                    Return False
                End If
            End With

            'make sure we have a transaction number
            If GetCurrentTNXNumber(True) = "" Then
                Return False
            End If

        Catch ex As Exception

        End Try

        Return bResults

    End Function

    ''' <summary>
    ''' Decides whether the selected memo may be deleted and, if not, writes a reason into
    ''' DeleteReasonOUT. Checks run in order and stop at the first refusal. Reaching an Exit Try
    ''' with oReturnVal still True means the delete is allowed. That happens with no batch data, no
    ''' batch environment, no batch number, an X-batch without date control, or an acceptable
    ''' due-date status; any exception refuses with its message.
    ''' </summary>
    Friend Function CanDelete(ByRef DeleteReasonOUT As String) As Boolean
        Dim oReturnVal As Boolean = True

        Try
            If Not SystemSecurityManager.IsApplicationWritable Then
                oReturnVal = False
                DeleteReasonOUT = "THIS MODULE IS NOT ENABLED FOR CHANGING DATA"
                Exit Try
            End If

            If _CMPYMTUserSec.delete_CM <> "Y" Then
                DeleteReasonOUT = "You do not have permission to delete Credit Memos"
                Return False
            End If

            ' The checks read a snapshot of the current grid row from GetCurData; only the X-batch
            ' due-date check reads a fetched record.
            With GetCurData()
                'make sure we have a transaction number
                Dim s As String = .TnxNo

                ' TnxNo stays Nothing when there is no row or the cell is not numeric, and
                ' IsNumeric(Nothing) is False, so this also covers the case of no selection.
                If Not IsNumeric(.TnxNo) Then
                    DeleteReasonOUT = "No Credit Memo selected"
                    Return False
                End If
                If .FiscalYear <> UserYear Then
                    DeleteReasonOUT = "Credit Memo is not in " & GetFullYear(UserYear)
                    Return False
                End If

                'see if the transaction has been paid
                If .IsPaid = True Then
                    oReturnVal = False
                    DeleteReasonOUT = "the transaction has been paid"
                    Exit Try
                End If

                'see if the transaction is on hold
                If .OnHold Then
                    oReturnVal = False
                    DeleteReasonOUT = "the transaction is on hold"
                    Exit Try
                End If
                If _BatchData Is Nothing Then
                    Exit Try
                End If

                If _BatchData.booEnvironmentSet Then
                    If .BatchNo = "" Then
                        Exit Try
                    End If

                    'Call alp to get batch data
                    GetBatchInfo(.BatchNo)

                    'check if batch number is the same
                    If _BatchData._batchNo <> .BatchNo Then
                        DeleteReasonOUT = "Batch " & .BatchNo & " not found"
                        Return False
                    End If

                    'check if batch is open
                    If _BatchData._batchOpen <> "O" Then
                        DeleteReasonOUT = "Batch " & .BatchNo & " is not open"
                        Return False
                    End If

                    'now we need to check if batch is x-dated   
                    If _BatchData._batchType = "X" Then
                        Dim xb As BATCH = GetXBatch(UserDiNo, UserYear, .BatchNo)

                        If xb.No <> .BatchNo Then
                            DeleteReasonOUT = "X-Batch " & .BatchNo & " not found"
                            Return False
                        End If

                        'check if batch is open
                        If xb.Status <> "O" Then
                            DeleteReasonOUT = "X-Batch " & .BatchNo & " is not open"
                            Return False
                        Else
                            'comment - don't bother edit on x-dated batch number if not not Xdte control
                            If xb.XDateCtl <> "Y" Then
                                Exit Try
                            Else
                                'get data for this transaction
                                _mainForm.DisplayStatus("Getting CM data ...")

                                ' Refetches the memo into the shared _CMData using UserYear and
                                ' the row's number, replacing whatever GetCMInfo loaded before.
                                _CMData._CMParms = UserDiNo & UserYear & s
                                _CMData.Search(_MySocketProxy, C_CMD_CM, C_OPTION_RECORD)

                                ' A blank, "T" or "R" due-date status allows the delete, and any
                                ' other status is refused with its description.
                                If Trim(_CMData._PVHeaderData.PVHeader.AphdXDdStatus) = "" _
    OrElse _CMData._PVHeaderData.PVHeader.AphdXDdStatus = "T" _
    OrElse _CMData._PVHeaderData.PVHeader.AphdXDdStatus = "R" Then
                                    Exit Try
                                Else
                                    DeleteReasonOUT = "X-Batch Due-Date status is " & APPTCDInfo.DueDateStatusDesc(_CMData._PVHeaderData.PVHeader.AphdXDdStatus)
                                    Return False
                                End If
                            End If
                        End If
                    End If
                End If
            End With

        Catch ex As Exception
            oReturnVal = False
            DeleteReasonOUT = ex.Message
        End Try

        Return oReturnVal

    End Function

    ''' <summary>
    ''' Rebuilds the menu from the current row each time it opens; MouseDown has already moved to a
    ''' right-clicked row. With a row, Delete's state and text come from CanDelete, for example
    ''' "Cannot Delete CM #000123: the transaction is on hold". Without a row, only Add New can be
    ''' enabled and the labels revert to their plain forms.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        Dim strKey As String = GetCurrentTNXNumber()
        Dim reasonMsg As String = ""

        If strKey <> "" Then
            'Open CM Item
            mnuOpenCM.Enabled = (_CMPYMTUserSec.access_flagCM = "Y")

            'Delete CM Item
            If Not CanDelete(reasonMsg) Then
                mnuDeleteCM.Enabled = False
                mnuDeleteCM.Text = "Cannot Delete " & strKey & ": " & reasonMsg
            Else
                mnuDeleteCM.Enabled = True
                mnuDeleteCM.Text = "Delete " & strKey
            End If

            'Add New
            mnuAddNewCM.Enabled = _CMPYMTUserSec.add_CM = "Y" AndAlso _mainForm.tsbAdd.Enabled

            'Add From CM Record
            mnuAddFromCM.Enabled = _CMPYMTUserSec.add_CM = "Y" AndAlso _mainForm.tsbAddFrom.Enabled
            mnuAddFromCM.Text = "Add From " & strKey

            mnuOpenCM.Text = "Open " & strKey
        Else
            'Open CM
            mnuOpenCM.Enabled = False

            'Delete CM
            mnuDeleteCM.Enabled = False

            'Add New
            mnuAddNewCM.Enabled = _CMPYMTUserSec.add_CM = "Y" AndAlso _mainForm.tsbAdd.Enabled

            'Add From 
            mnuAddFromCM.Enabled = False

            mnuAddFromCM.Text = "Add From"
            mnuOpenCM.Text = "Open"
            mnuDeleteCM.Text = "Delete"
        End If
    End Sub

    Private Sub mnuOpenCM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOpenCM.Click
        If GetCurrentTNXNumber(True) <> "" Then GetCMInfo()
    End Sub

    ''' <summary>
    ''' Delete goes through the main form's DeleteRecord instead of calling DeleteCM here.
    ''' </summary>
    Private Sub mnuDeleteCM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDeleteCM.Click
        _mainForm.DeleteRecord()
    End Sub

    Private Sub mnuAddNewCM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddNewCM.Click
        _mainForm.tsbAdd.PerformClick()
    End Sub

    Private Sub mnuAddFromCM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddFromCM.Click
        _mainForm.tsbAddFrom.PerformClick()
    End Sub

    ''' <summary>
    ''' Puts the first thirteen columns back in ECOL order, and colPaymentDue keeps its current
    ''' position. Errors such as a missing column name are ignored.
    ''' </summary>
    Private Sub mnuDefaultColumnOrder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDefaultColumnOrder.Click
        Try
            qgResults.SuspendLayout()
            qgResults.Columns("colFY").DisplayIndex = 0
            qgResults.Columns("colPVNumber").DisplayIndex = 1
            qgResults.Columns("colDesc").DisplayIndex = 2
            qgResults.Columns("colVendor").DisplayIndex = 3
            qgResults.Columns("colVendorName").DisplayIndex = 4
            qgResults.Columns("colBatch").DisplayIndex = 5
            qgResults.Columns("colDate").DisplayIndex = 6
            qgResults.Columns("colDateEntered").DisplayIndex = 7
            qgResults.Columns("colDatePaid").DisplayIndex = 8
            qgResults.Columns("colWRNumber").DisplayIndex = 9
            qgResults.Columns("colAuditID").DisplayIndex = 10
            qgResults.Columns("colAuditDate").DisplayIndex = 11
            qgResults.Columns("colHoldFlag").DisplayIndex = 12
            qgResults.ResumeLayout()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Default widths, in pixels, for the same thirteen columns; colPaymentDue keeps its current
    ''' width.
    ''' </summary>
    Private Sub mnuDefaultColumnWidths_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDefaultColumnWidths.Click

        Try
            qgResults.SuspendLayout()
            qgResults.Columns("colFY").Width = 30
            qgResults.Columns("colPVNumber").Width = 55
            qgResults.Columns("colDesc").Width = 150
            qgResults.Columns("colVendor").Width = 72
            qgResults.Columns("colVendorName").Width = 150
            qgResults.Columns("colBatch").Width = 52
            qgResults.Columns("colDate").Width = 78
            qgResults.Columns("colDateEntered").Width = 77
            qgResults.Columns("colDatePaid").Width = 78
            qgResults.Columns("colWRNumber").Width = 72
            qgResults.Columns("colAuditID").Width = 52
            qgResults.Columns("colAuditDate").Width = 78
            qgResults.Columns("colHoldFlag").Width = 61
            qgResults.ResumeLayout()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub mnuAutoSizeColumns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAutoSizeColumns.Click
        With qgResults
            Try
                .AutoResizeColumns()
            Catch ex As Exception

            End Try
        End With

    End Sub

    ''' <summary>
    ''' Sizes only the current cell's column to fit all its cells, and does nothing when there is no
    ''' current cell.
    ''' </summary>
    Private Sub mnuAutoSizeColumn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAutoSizeColumn.Click, mnuAutoSizeColumn.Click
        With qgResults
            If Not .CurrentCell Is Nothing Then
                Try
                    .AutoResizeColumn(.CurrentCell.ColumnIndex, DataGridViewAutoSizeColumnMode.AllCells)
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

    ''' <summary>
    ''' Fits the current row's height to its contents, and does nothing without a current row.
    ''' </summary>
    Private Sub mnuAutoSizeSelectedRow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAutoSizeSelectedRow.Click
        With qgResults
            Try
                If .CurrentRow Is Nothing OrElse .CurrentRow.Index < 0 Then
                    Exit Try
                End If

                .AutoResizeRow(.CurrentRow.Index, DataGridViewAutoSizeRowMode.AllCells)
            Catch ex As Exception

            End Try
        End With

    End Sub


    ''' <summary>
    ''' Writes 1-based numbers into each row header, so the first row shows "1"; this is rerun after
    ''' each binding because the header values belong to the rows.
    ''' </summary>
    Private Sub NumberRows()
        Try
            With Me.qgResults
                For Each item As DataGridViewRow In .Rows
                    item.HeaderCell.Value = (item.Index + 1).ToString()
                Next
            End With

        Catch ex As Exception

        End Try

    End Sub

    Private Sub qgResults_Enter(sender As Object, e As EventArgs) Handles qgResults.Enter
        TELTANORGridEnter(sender, e)
    End Sub

    Private Sub qgResults_Leave(sender As Object, e As EventArgs) Handles qgResults.Leave
        TELTANORGridLeave(sender, e)
    End Sub

    ''' <summary>
    ''' Snapshot of the current grid row used by CanDelete. Text fields stay Nothing when a cell is
    ''' not numeric, the flags stay False and the dates keep their default when a cell is missing or
    ''' unusable.
    ''' </summary>
    Private Structure CMInfo
        Dim TnxNo As String
        Dim RowIndex As Integer
        Dim BatchNo As String
        Dim OnHold As Boolean
        Dim IsPaid As Boolean
        Dim DatePaid As Date
        Dim DueDate As Date
        Dim FiscalYear As String
    End Structure

    Public Event GridSelectionChanged(sender As Object, e As EventArgs)

    ''' <summary>
    ''' Reads the current row into a CMInfo. RowIndex is -1 when there is no current row, and an
    ''' exception returns whatever fields were filled so far.
    ''' </summary>
    Private Function GetCurData() As CMInfo
        'begin with an empty record
        Dim oResults As New CMInfo
        Dim oValue As Object
        Dim iFYcol As Integer, iTnxCol As Integer, iBatchCol As Integer
        Dim iPaidCol As Integer, iHoldCol As Integer, iDueCol As Integer

        Try
            With qgResults
                If .CurrentRow Is Nothing Then
                    oResults.RowIndex = -1
                    Exit Try
                End If

                iFYcol = .Columns("colFY").Index
                iTnxCol = .Columns("colPVNumber").Index
                iBatchCol = .Columns("colBatch").Index
                iPaidCol = .Columns("colDatePaid").Index
                iHoldCol = .Columns("colHoldFlag").Index
                iDueCol = .Columns("colPaymentDue").Index

                oResults.RowIndex = .RowIndex
                oValue = .GetCellValue(iFYcol, oResults.RowIndex)
                If Not oValue Is Nothing AndAlso IsNumeric(oValue.ToString) Then
                    oResults.FiscalYear = oValue.ToString
                End If

                oValue = .GetCellValue(iTnxCol, oResults.RowIndex)
                If Not oValue Is Nothing AndAlso IsNumeric(oValue.ToString) Then
                    oResults.TnxNo = oValue.ToString
                End If

                oValue = .GetCellValue(iBatchCol, .RowIndex)
                If Not oValue Is Nothing AndAlso IsNumeric(oValue.ToString) Then
                    oResults.BatchNo = oValue.ToString
                End If

                oValue = .GetCellValue(iPaidCol, .RowIndex)
                ' A row counts as paid only if its paid date parses and is not a zero date, and
                ' DatePaid then holds that date.
                If Not oValue Is Nothing AndAlso IsDate(oValue.ToString) AndAlso Not isZeroDate(oValue.ToString) Then
                    oResults.IsPaid = True
                    oResults.DatePaid = CDate(oValue.ToString)
                End If

                oValue = .GetCellValue(iHoldCol, .RowIndex)
                ' Only an exact "Y" counts as on hold, matching the rule in GetCMInfo and
                ' OpenUpdateButton.
                If Not oValue Is Nothing AndAlso oValue.ToString = "Y" Then
                    oResults.OnHold = True
                End If

                oValue = .GetCellValue(iDueCol, .RowIndex)
                If Not oValue Is Nothing AndAlso IsDate(oValue.ToString) AndAlso Not isZeroDate(oValue.ToString) Then
                    oResults.DueDate = CDate(oValue.ToString)
                End If
            End With
        Catch ex As Exception

        End Try

        Return oResults
    End Function

End Class
