' Shows liability (LB) search results in a grid and drives opening, adding from and deleting the
' selected record. Opening goes through GetLBInfo. It searches _LBData with the row's district,
' fiscal year and LB number, fills frmLBInfo from the returned header and detail data, and then
' applies OpenUpdateButton, the batch data and the user-security strings to enable or disable
' change and delete. DeleteLB claims the application-wide __ServerCallInProgress flag, sends a
' delete command through _MySocketProxy and pumps messages until ProcessLBDelete or HandleTimeout
' clears _IsProcessing. Column widths come from a saved setting on load, are kept in _LBData while
' the control is detached from its parent, and are put back when it is attached again.
Imports System.ComponentModel
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures
Imports CybeLia.GlobalServerCalls

Public Class ucLiabilitesResults
    ''' <summary>
    ''' Member values 0 to 13 are used directly as grid column indexes and display indexes, so this
    ''' order must match the grid's column order.
    ''' </summary>
    Enum ECOL
        colFY
        colTNXNumber
        colDesc
        colVendor
        colVendorName
        colBatch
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
    ''' These codes are joined into server commands; ProcessLBDelete accepts a reply only when its
    ''' command equals C_CMD_LB and its option equals C_OPTION_DELETE.
    ''' </summary>
    Private Const C_CMD_LB = "05"
    Private Const C_OPTION_SEARCH As String = "05"
    Private Const C_OPTION_RECORD As String = "01"
    Private Const C_OPTION_DELETE As String = "04"

    ''' <summary>
    ''' Set by DeleteLB just before the command is sent and cleared by ProcessLBDelete or
    ''' HandleTimeout; DeleteLB loops on it, and a second delete is dropped while it is set.
    ''' </summary>
    Dim _IsProcessing As Boolean = False 'Flag for server call processing

    ''' <summary>
    ''' Row state for the delete in progress; lngTotalRow is the last row index, so an empty grid
    ''' gives -1.
    ''' </summary>
    Dim lngCurrentRow As Integer
    Dim lngTotalRow As Integer
    Dim strDeletedPV As String

    'Flag to allow update if record is current
    Public openUpdate As Boolean
    Public OpenUpdateReason As String = ""
    Public OpenDeleteReason As String = ""

    ' indicates whether the column widths have been restored
    ' after the LB Payments form is loaded
    Dim _LBLoaded As Boolean = False

    Public Event GridSelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    ' flag indicating whether the SelectionChanged event handler is processing
    Dim _ChangingSelection As Boolean

    'Display selected LB in the info form
    Private Sub qgResults_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles qgResults.CellDoubleClick
        'Disregard clicks in the header
        If e.ColumnIndex <> -1 AndAlso e.RowIndex <> -1 Then
            'Display the LB
            If Not _ChangingSelection Then GetLBInfo()
        End If
    End Sub

    'Fires when a new data source has been set for the grid AND all the data has been
    'loaded into the grid.
    Private Sub qgResults_DataBindingComplete(ByVal sender As Object,
                                              ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) _
            Handles qgResults.DataBindingComplete
        'set column header alignment for ALL columns
        SetupGridColumnHeaderAlignments(qgResults, -1)
        ' Numbering runs after every binding, so the row headers always follow the rows of the
        ' latest data load.
        NumberRows()
        ' Rows are resized to fit all cells, so wrapped descriptions are shown in full.
        qgResults.AutoResizeRows(DataGridViewAutoSizeRowsMode.AllCells)

    End Sub
    'Select LB for maintenance form
    Private Sub qgResults_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles qgResults.KeyUp
        Try
            ' In VB the comparison binds tighter than And, so this means Ctrl held together with
            ' Enter, the keyboard route to the same record form that a double-click opens.
            If e.Control And e.KeyCode = System.Windows.Forms.Keys.Enter Then
                ' A negative current row means nothing is selected, and the key is then left
                ' unhandled.
                If qgResults.GetCurrentRow >= 0 Then
                    e.Handled = True
                    GetLBInfo()

                End If
            End If
        Catch ex As Exception
            ' Errors raised while the record is being opened are shown in the main form's status
            ' bar, not in a dialog.
            _mainForm.DisplayStatus(ex.Message, "", False, False)
        End Try
    End Sub
    'Get LB data for selected LB
    Public Sub GetLBInfo()
        Dim blnAllowed As Boolean
        Const GotLBData As String = "Loading LB data ..."

        ' The status text is set before the server search so the user sees progress while it runs.
        _mainForm.DisplayStatus("Getting LB data ...", "", False, False)

        Dim tempControl As String = TELTANORClass.UserDiNo & qgResults.GetCellValue(3, qgResults.GetCurrentRow).ToString.Substring(0, 6)

        blnAllowed = True

        ' The record key joins the user's district number, column 0 (fiscal year) and column 1 (LB
        ' number) of the current row, in that order.
        _LBData._LBParms = TELTANORClass.UserDiNo & qgResults.GetCellValue(0, qgResults.GetCurrentRow).ToString & qgResults.GetCellValue(1, qgResults.GetCurrentRow)
        ' The search fills _LBData's header and detail data, which every step below reads.
        _LBData.Search(_MySocketProxy, "05", C_OPTION_RECORD)


        If _LBData IsNot Nothing Then
            Try
                _LBMode = TELTANOREnumerations.DATA_FORM_MODE.DATA_FORM_MODE_OPEN

                ' The form may refuse a mode change, so the mode is read back; a different value
                ' is taken as a cancel, and the status is cleared before leaving.
                frmLBInfo.Mode = _LBMode

                If frmLBInfo.Mode <> _LBMode Then
                    'Cancelled
                    _mainForm.DisplayStatus("", "", False, False)
                    Exit Sub
                End If

                _mainForm.DisplayStatus(GotLBData, "", False, False)
                ' Marks the form ready before its fields are filled below.
                frmLBInfo._ReadyToProcessData = True

                'Extra info from the LB fields instead of the
                '1 integer used by PV
                frmLBInfo.DisplayExtraInfo("not supplied", "not supplied", FormatTELTANORDateString(_LBData._PVHeaderData.PVHeader.AphdDatePaid), "not supplied")
                'extra fields
                If Not isZeroDate(_LBData._PVHeaderData.PVHeader.AphdInvDate) Then
                    frmLBInfo.qdpInvoiceDate.Value = _LBData._PVHeaderData.PVHeader.AphdInvDate
                Else
                    frmLBInfo.qdpInvoiceDate.ClearDate()
                End If

                ' As with the invoice date above, a zero payment-due date clears the picker rather
                ' than showing the zero value.
                If Not isZeroDate(_LBData._PVHeaderData.PVHeader.AphdPaymentDueDate) Then
                    frmLBInfo.qdpPaymentDue.Value = _LBData._PVHeaderData.PVHeader.AphdPaymentDueDate
                Else
                    frmLBInfo.qdpPaymentDue.ClearDate()
                End If

                frmLBInfo.qtbPayvoucher.Text = _LBData._PVHeaderData.PVHeader.AphdNo
                ' The batch is left-padded to four characters and cut to the last four: batch 7
                ' gives "0007", and 123456 gives "3456".
                frmLBInfo.strBatchNumber = Strings.Right("0000" & _LBData._PVHeaderData.PVHeader.AphdBatch, 4)
                frmLBInfo.VendorNumber = _LBData._PVHeaderData.PVHeader.AphdViVe
                frmLBInfo.VendorAddress = _LBData._PVHeaderData.PVHeader.AphdVeAddrNo


                frmLBInfo.qtbDiscount.Text = _LBData._PVHeaderData.PVHeader.AphdDiscountPct.ToString

                frmLBInfo.qtbDescription.Text = _LBData._PVHeaderData.PVHeader.AphdViInv

                ' A failure while loading the detail grid is swallowed, so the header fields,
                ' batch state and audit text are still filled.
                Try
                    frmLBInfo.ShowLBDetailResults()
                Catch exx As Exception

                End Try
                'Do Vendor search.  If set to suppliate find first
                'record, 1st Vendor Number is populated on the LB info form
                'by the call to populate
                frmLBInfo.InvokeVendorSearch(True)

                'BatchInfo Section
                If _BatchData.booEnvironmentSet Then
                    'Determine batch status after running through the logic above
                    blnAllowed = frmLBInfo.GetOpenBatches()

                    ' Change and delete both start from the open-batch result; the security and
                    ' hold checks below can only turn them off, never back on.
                    frmLBInfo.tsbChange.Enabled = blnAllowed
                    frmLBInfo.tsbDelete.Enabled = blnAllowed

                    ' In a batch environment the batch combo and its refresh button are shown;
                    ' otherwise only the environment label is visible.
                    frmLBInfo.qcbBatchRefresh.Visible = True
                    frmLBInfo.qcbBatchNumber.Visible = True
                    frmLBInfo.qtbBatchNumber.Visible = False
                    frmLBInfo.lblBatchEnvironment.Visible = False
                Else
                    frmLBInfo.qcbBatchRefresh.Visible = False
                    frmLBInfo.qcbBatchNumber.Visible = False
                    frmLBInfo.qtbBatchNumber.Visible = False
                    frmLBInfo.lblBatchEnvironment.Visible = True
                End If
                'Exception tolerance.  If LB payments user sec is not allowed
                'to change then disable change capability
                If frmLBInfo.tsbChange.Enabled AndAlso (Mid(LBPYMTUserSec, 4, 1) = "N" And Mid(LBPYMTUserSec, 5, 1) = "N" And Mid(LBPYMTUserSec, 6, 1) = "N") Then
                    frmLBInfo.tsbChange.Enabled = False
                End If

                'Stricter than normal RB Rules for deleting PV
                '** Deleting a Liability Check
                '   Liability must not be on hold.
                If frmLBInfo.tsbDelete.Enabled Then frmLBInfo.tsbDelete.Enabled = IIf(qgResults.GetCellValue(12, qgResults.GetCurrentRow()) = "Y", False, True)
                '   Warrant # must be blank.
                If frmLBInfo.tsbDelete.Enabled Then frmLBInfo.tsbDelete.Enabled = IIf(_LBData._PVHeaderData.PVHeader.AphdDatePaid <> CDate("12:00:00 AM"), False, True)

                'Get Audit Info
                Dim bPayments As String = ""
                ' The audit text is built from the header's audit date, time, user, batch, status
                ' and hold flag, with the hold flag converted to Boolean first.
                With _LBData._PVHeaderData.PVHeader
                    bPayments = FormatAuditInfo("LB",
                                                .AphdAuditDate,
                                                .AphdAuditTime,
                                                .AphdAuditId,
                                                .AphdBatch.ToString,
                                                .AphdXDdStatus,
                                                HPYesNoToBoolean(.AphdHoldFlag))
                End With

                frmLBInfo.lblAuditInfo.Text = bPayments

                ' This second call fills the fourth slot with the hold flag; the earlier call
                ' filled the third slot with the date paid.
                frmLBInfo.DisplayExtraInfo("not supplied", "not supplied", "not supplied", _LBData._PVHeaderData.PVHeader.AphdHoldFlag)

                ' Runs after the batch data has been loaded above, because several of its checks
                ' read _BatchData.
                OpenUpdateButton()

                frmLBInfo.Show()
                frmLBInfo.BringToFront()


                ' Detail row x is written into grid row x, so the detail grid must already hold
                ' one row per detail entry, as filled by ShowLBDetailResults.
                If _LBData._PVDetailData IsNot Nothing Then
                    For x As Integer = 0 To UBound(_LBData._PVDetailData, 1)
                        ' A blank 1099 code is shown as "N" instead of an empty cell.
                        If CoreRoutines.BlankStringValue(_LBData._PVDetailData(x).PVDetail.Apdt1099) Then
                            frmLBInfo.qgLB.Rows(x).Cells(frmLBInfo.qgLB.Columns("col1099").Index).Value = "N"
                        Else
                            frmLBInfo.qgLB.Rows(x).Cells(frmLBInfo.qgLB.Columns("col1099").Index).Value = _LBData._PVDetailData(x).PVDetail.Apdt1099
                        End If
                    Next x
                End If

                ' The progress display is closed on success, in the catch below, and in the
                ' no-record branch, so every path through the method closes it.
                TELTANORGlobal.CloseProgress()


            Catch ex As Exception
                TELTANORGlobal.CloseProgress()
                MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            End Try
            ' Runs whether or not the block above threw, so a stale "Loading" message never stays
            ' in the status bar.
            _mainForm.DisplayStatus("", "", False, False)
        Else
            frmLBInfo.lblAuditInfo.Text = "***No Payment record found***"
            MsgBox("No payment record found", MsgBoxStyle.Exclamation)
            _mainForm.DisplayStatus("No payment record found", "", False, False)
            TELTANORGlobal.CloseProgress()
        End If

        ' Lets pending paint and input messages run before control returns to the caller.
        System.Windows.Forms.Application.DoEvents()
    End Sub


    ''' <summary>
    ''' Example: a zero audit date, audit ID "AB1" and batch "0012" give "LB last updated
    ''' &lt;unknown date&gt; by  AB1.  [Batch: 0012; Status: X]", where X is the batch status enum
    ''' name.
    ''' </summary>
    Private Function GetAuditInfo(ByVal auditDate As Date, ByVal auditID As String, ByVal batchNumber As String) As String
        Dim sbAudit As New Text.StringBuilder

        ' Called first because the status appended below is read from _BatchData after this call.
        GetBatchInfo(batchNumber)

        With sbAudit
            .Append("LB last updated ")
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
            Dim BatchStatus = BatchInfo.BatchStatus.UNKNOWN
            ' If reading the status throws, the UNKNOWN default stays in the text instead of the
            ' error propagating.
            Try
                BatchStatus = _BatchData._batchStatus
            Catch ex As Exception
            End Try
            .Append(BatchStatus.ToString)
            .Append("]")
        End With

        Return sbAudit.ToString
    End Function

    '********Delete routine
    Public Sub DeleteLB(Optional LBNumber As String = "")
        ' Start from the grid's current row; when an LB number is passed in, the row is replaced
        ' by that number's grid row.
        lngCurrentRow = qgResults.GetCurrentRow()
        lngTotalRow = qgResults.GetTotalRows() - 1

        GetSearchDataIndex(qgResults.GetCellValue(1, lngCurrentRow))

        'Exit if there are no records and the parameter is blank
        If lngTotalRow < 0 And LBNumber = "" Then Exit Sub

        If LBNumber <> "" Then
            ' Numbers are left-padded to six digits to match the grid and search data: "123"
            ' becomes "000123". GetRowIndex returns -1 when no grid row matches.
            strDeletedPV = LBNumber.PadLeft(6, "0"c)
            GetSearchDataIndex(strDeletedPV)
            lngCurrentRow = GetRowIndex(strDeletedPV)
        Else
            ' With no argument, the number to delete comes from column 1 of the current row.
            strDeletedPV = qgResults.GetCellValue(1, lngCurrentRow).ToString
            GetSearchDataIndex(strDeletedPV)
        End If

        '******* Start ProcessPVDelete
        Dim func As String = "ucLiabilitesResults.DeleteLB GLD.AP.GENERAL.05.04.01"

        ' Only one server call runs at a time across the application. With DontWaitForServer set,
        ' or while this control's own delete waits, the delete is dropped without a message.
        ' Otherwise messages are pumped until the other call releases the flag.
        If __ServerCallInProgress Then
            If DontWaitForServer OrElse _IsProcessing Then
                Exit Sub
            End If
            ServerCallInProgressLogger(func & " waiting for an in-progress server call to complete", False, True)
            Do While __ServerCallInProgress
                System.Windows.Forms.Application.DoEvents()
            Loop
            ServerCallInProgressLogger(func & " is OK to continue", False, True)
        End If
        ' Claimed before the handlers are attached and the command is sent, so any other server
        ' call waits until this delete finishes.
        __ServerCallInProgress = True

        ServerCallInProgressLogger(func, True, False)

        ' Replies are cached and the previous records are cleared before the callbacks are
        ' attached, so the delete reply is processed on its own.
        _SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
        _SCB.ResetRecords()
        ' Both handlers are attached before SendCommand, so a fast reply or timeout is not missed;
        ' whichever callback fires detaches both.
        AddHandler _SCB.NotifyReceiveComplete, AddressOf ProcessLBDelete
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

        _IsProcessing = True

        ' The delete parameter joins the district, the user's year, the literal "LB" and the
        ' six-digit number.
        Dim strLBParam = TELTANORClass.UserDiNo & TELTANORClass.UserYear & "LB" & strDeletedPV
        Dim LBTaskCmd As New ServerTaskInfo("GLD", "AP", "GENERAL")
        ' With the task "GLD.AP.GENERAL", command C_CMD_LB and option C_OPTION_DELETE, the reply's
        ' header reads "GLD.AP.GENERAL.05.04", which is exactly what ProcessLBDelete filters on.
        _MySocketProxy.SendCommand(LBTaskCmd,
                                   New ServerCommandInfo(LBTaskCmd, C_CMD_LB, C_OPTION_DELETE,
                                                         C_OPTION_RECORD, "N", strLBParam))


        'In general, never wait on the server, but need to here
        Do While _IsProcessing
            '*** Force an idle period, to enable buttons and allow the server time to do its job ***
            System.Windows.Forms.Application.DoEvents()
        Loop

        ' Released only after _IsProcessing is cleared; only ProcessLBDelete and HandleTimeout
        ' clear it, so one of them must be raised for this method to return.
        __ServerCallInProgress = False
        ServerCallInProgressLogger(func, False, False)


    End Sub


    Private Sub qgResults_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles qgResults.SelectionChanged
        ' The flag is raised and lowered with nothing between, so outside this handler
        ' CellDoubleClick always sees it as False.
        _ChangingSelection = True

        _ChangingSelection = False
    End Sub


    '******************************* Start Delete PV Routine *********************************************
    Private Sub HandleTimeout(ByVal sender As Object)
        ' Each removal is wrapped separately, so a failure on one still lets the other run and the
        ' processing flag still be cleared.
        Try
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessLBDelete
        Catch
        End Try
        Try
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch
        End Try
        ' Clearing the flag ends DeleteLB's wait loop; the status bar tells the user the server
        ' timed out.
        _IsProcessing = False
        _mainForm.DisplayStatus("Server timed out", "", False, False)
    End Sub

    Protected Friend Sub ProcessLBDelete(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
        Dim func As String = "GLD.AP.GENERAL.05.04"

        ' The reply's task parts are trimmed and joined with its command and option; any reply
        ' that is not "GLD.AP.GENERAL.05.04" belongs to another request and is ignored without
        ' detaching the handlers.
        If Trim(MH.strTask_App) & "." & Trim(MH.strTask_Module) & "." & Trim(MH.strTask_Task) & "." & MH.strCmd & "." & MH.strOption <> func Then Exit Sub
        If MH.strCmd <> C_CMD_LB OrElse MH.strOption <> C_OPTION_DELETE Then Exit Sub

        ' The handlers are detached only after a matching reply, so unrelated replies that arrive
        ' earlier do not end the wait.
        RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessLBDelete
        RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

        _IsProcessing = False

        ' A return status of 3 produces the success text with the deleted number; any other status
        ' passes the server's own message through.
        If lngReturnStat = 3 Then
            strStatusMessage = "Deleted LB " & strDeletedPV & " successfully"
        Else
            strStatusMessage = strServerReturnMsg
        End If
        System.Windows.Forms.Application.DoEvents()

        _IsProcessing = False

    End Sub
    ''' <summary>
    ''' The checks run in order and the first that fails sets openUpdate to False and records its
    ''' reason; the final batch-type branch can overwrite its own reason with "Batch is not open".
    ''' </summary>
    Public Sub OpenUpdateButton()
        'The base form can pass-back the condition.  This condition affects
        'which buttons are enabled
        openUpdate = True
        OpenUpdateReason = ""

        Dim currFY As String = ""
        ' currFY is taken from the current row's FY column and is "" when no row is current.
        GetCurrentTNXNumber(currFY)

        ' Character 4 of the security string alone controls update here; "N" blocks it.
        If Mid(LBPYMTUserSec, 4, 1) = "N" Then
            openUpdate = False
            OpenUpdateReason = "LBPYMT UserSec does not allow update"
        ElseIf currFY <> TELTANORClass.UserYear Then
            openUpdate = False
            OpenUpdateReason = "Liability is not in " & GetFullYear(TELTANORClass.UserYear)
        ElseIf qgResults.GetCellValue(8, qgResults.GetCurrentRow) IsNot DBNull.Value Then
            openUpdate = False
            OpenUpdateReason = "Liability has been Paid"
        ElseIf qgResults.GetCellValue(12, qgResults.GetCurrentRow()) = "Y" Then
            openUpdate = False
            OpenUpdateReason = "Liability is on hold"
        ElseIf (_BatchData.booEnvironmentSet And _BatchData._SearchData Is Nothing) Then
            openUpdate = False
            OpenUpdateReason = "Batch not found"
        ElseIf ((_BatchData._SearchData IsNot Nothing) AndAlso _BatchData._batchStatus = BatchInfo.BatchStatus.CLOSED) Then
            openUpdate = False
            OpenUpdateReason = "Batch is closed"
        ElseIf CInt(_LBData._SearchData(GetSearchDataIndex(qgResults.GetCellValue(1, qgResults.GetCurrentRow).ToString)).BatchNumber) > 8999 And _BCUPDTUserSec.super_user_flag <> "Y" Then
            'The SuperUser Flag is set only when a SuperUser logs into the GLD
            'until the user logs out.
            openUpdate = False
            OpenUpdateReason = "Only a 'SuperUser' can change a transaction using a batch in the 9000 range"
        Else
            'Walk the type flags to see if they are compatible
            GetBatchInfo(qgResults.GetCellValue(5, qgResults.GetCurrentRow).ToString)

            ' When the district batch type is empty or "S" in either case, the batch's own type
            ' must also be empty or "S"; for example, district "S" with batch type "R" blocks
            ' update.
            If String.IsNullOrEmpty(_BatchData._distBatchType) Or _BatchData._distBatchType = "S" Or _BatchData._distBatchType = "s" Then
                If (Not String.IsNullOrEmpty(_BatchData._batchType)) And _BatchData._batchType <> "S" And _BatchData._batchType <> "s" Then
                    openUpdate = False
                    OpenUpdateReason = "Batch type does not match district batch type of '" & _BatchData._distBatchType & "'"

                End If
                ' In a batch environment only a batch whose open flag is exactly "O" allows
                ' update.
                If _BatchData.booEnvironmentSet And _BatchData._batchOpen <> "O" Then
                    openUpdate = False
                    OpenUpdateReason = "Batch is not open"
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Stored numbers are padded to six characters before the compare, but the argument is not, so
    ''' callers must pass the padded form: "42" is stored as "000042" and is found only by "000042".
    ''' Returns -1 when there is no match or no search data.
    ''' </summary>
    Public Function GetSearchDataIndex(ByVal PVNumber As String) As Integer
        If _LBData._SearchData IsNot Nothing Then
            For x As Integer = 0 To _LBData._SearchData.Length - 1
                If _LBData._SearchData(x).PVNumber.PadLeft(6, CChar("0")) = PVNumber Then
                    Return x
                End If
            Next
        End If
        Return -1
    End Function

    'This function retrieves the grid row index
    'of the given LB number
    Public Function GetRowIndex(ByVal LBNumber As String) As Integer
        ' Compares column 1 of each row to the string exactly and returns the first match, or -1
        ' when none matches.
        With qgResults
            For x As Integer = 0 To .GetTotalRows() - 1
                If .GetCellValue(1, x) = LBNumber Then
                    Return x
                End If
            Next
        End With
        Return -1
    End Function


    ''' <summary>
    ''' Exposes the results grid so the owning form can read it or replace it.
    ''' </summary>
    Public Property ResultsGrid() As TELTANORSystem.GUI.Controls.TELTANORGridNET
        Get
            Return qgResults
        End Get
        Set(ByVal Value As TELTANORSystem.GUI.Controls.TELTANORGridNET)
            qgResults = Value
        End Set
    End Property

    ''' <summary>
    ''' Backs onto _PVBindingSource, which this property gets and sets without further checks.
    ''' </summary>
    Public Property PVBindingSource() As BindingSource
        Get
            Return _PVBindingSource
        End Get
        Set(ByVal Value As BindingSource)
            _PVBindingSource = Value

        End Set
    End Property
    Private Sub ucLiabilitesResults_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' restore the column widths
        Dim savedColumnWidths = GetColWidths()
        ' Saved widths are used only when their count equals the grid's column count; a zero entry
        ' keeps the designer width for that column.
        If savedColumnWidths.Length = qgResults.Columns.Count Then
            For colIndex = 0 To savedColumnWidths.Length - 1
                If savedColumnWidths(colIndex) <> 0 Then
                    qgResults.Columns(colIndex).Width = savedColumnWidths(colIndex)
                End If
            Next colIndex
        End If
        SetupGridColumnHeaderAlignments(qgResults, -1)
        ' Allows SaveColumnWidths to copy widths from now on, so designer widths are not saved
        ' before the load has restored them.
        _LBLoaded = True
    End Sub

    Public Function GetColWidths() As Integer()
        ' The setting is a comma-separated list: "40,x,150" gives {40, 0, 150}. An empty setting
        ' splits into one empty entry, giving {0}.
        Dim colWidthsString = QSSXDSProxy.SettingValue("GENERAL", "UCLBRESULTSCOLUMNWIDTHS", "")
        Dim colWidthsAsString As String() = colWidthsString.Split(CChar(","))
        Dim colWidths(colWidthsAsString.GetUpperBound(0)) As Integer
        For colIndex = 0 To colWidthsAsString.GetUpperBound(0)
            If IsNumeric(colWidthsAsString(colIndex)) Then
                colWidths(colIndex) = CInt(colWidthsAsString(colIndex))
            Else
                colWidths(colIndex) = 0
            End If
        Next colIndex

        Return colWidths
    End Function

    Public Sub SaveColumnWidths()
        ' Widths are copied into _LBData, which outlives this control's attachment to its parent,
        ' and only after the load has run.
        If _LBLoaded AndAlso _LBData IsNot Nothing AndAlso qgResults.Columns.Count > 0 Then
            ReDim _LBData.ucLBResultsColumnWidths(qgResults.Columns.Count - 1)
            qgResults.GetColumnWidths().CopyTo(_LBData.ucLBResultsColumnWidths, 0)
        End If
    End Sub

    Public Sub RestoreColumnWidths()
        ' Unlike the load, a count mismatch is tolerated: zero entries and indexes beyond the
        ' grid's columns are skipped.
        If _LBData IsNot Nothing AndAlso _LBData.ucLBResultsColumnWidths IsNot Nothing Then
            Dim savedColumnWidths = _LBData.ucLBResultsColumnWidths
            For colIndex = 0 To savedColumnWidths.Length - 1
                If savedColumnWidths(colIndex) <> 0 _
                AndAlso qgResults.Columns.Count > colIndex Then
                    qgResults.Columns(colIndex).Width = savedColumnWidths(colIndex)
                End If
            Next colIndex
        End If
    End Sub


    Public Sub ShowLBInAddMode()
        ' A grid that cannot take focus is treated as having no usable selection.
        If Not (qgResults.CanFocus) Then
            MsgBox("Please search and select a record in the results grid first.", MsgBoxStyle.Exclamation, "AddFrom")
        Else
            ' The current record is loaded first so that the add copies its field values.
            GetLBInfo()
            ' With autonumbering on, the number field shows "*AUTO*" and is locked; otherwise it
            ' is cleared and left editable.
            frmLBInfo._AutonumberOn = IsAutonumberOn(TELTANORClass.UserDiNo, TELTANORClass.UserYear, _
                                                    "LB", "LBPYMT")
            frmLBInfo.Mode = TELTANOREnumerations.DATA_FORM_MODE.DATA_FORM_MODE_ADD

            ' The mode is read back because the form may refuse the switch to add mode, in which
            ' case nothing else is changed.
            If frmLBInfo.Mode = TELTANOREnumerations.DATA_FORM_MODE.DATA_FORM_MODE_ADD Then

                If frmLBInfo._AutonumberOn Then
                    frmLBInfo.qtbPayvoucher.Text = "*AUTO*"
                    frmLBInfo.qtbPayvoucher.Editable = False
                Else
                    frmLBInfo.qtbPayvoucher.Text = ""
                    frmLBInfo.qtbPayvoucher.Editable = True
                End If

                frmLBInfo.cmdAddFrom()
            End If

        End If
    End Sub

    Private Sub ucLiabilitesResults_ParentChanged(sender As Object, e As EventArgs) Handles Me.ParentChanged
        ' Detaching from the parent saves the widths and re-attaching restores them, so the user's
        ' layout survives a move between containers.
        If Parent Is Nothing Then
            SaveColumnWidths()
        Else
            RestoreColumnWidths()
        End If
    End Sub

    ''' <summary>
    ''' Maps grid column names to header captions; any unknown name is returned unchanged.
    ''' </summary>
    Public Function GetHeaderText(ColumnName As String) As String
        Select Case ColumnName
            Case "colFY"
                Return "FY"
            Case "colTNXNumber"
                Return "LB #"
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
        End Select
        Return ColumnName
    End Function

    ''' <summary>
    ''' Returns "" with CurrFY "" when no row is current. Otherwise it returns "LB #" followed by
    ''' the number, e.g. "LB #123", which the menu texts reuse. Cells are read by ECOL position.
    ''' </summary>
    Public Function GetCurrentTNXNumber(ByRef CurrFY As String) As String
        With qgResults
            If (.CurrentRow Is Nothing) OrElse (.CurrentRow.Index = -1) Then
                CurrFY = ""
                Return ""
            Else
                CurrFY = .GetCellValue(ECOL.colFY, .CurrentRow.Index).ToString
                Return GetHeaderText("colTNXNumber") & .GetCellValue(ECOL.colTNXNumber, .CurrentRow.Index).ToString
            End If
        End With
    End Function

    ''' <summary>
    ''' Returns False only when access is not "Y" or no row is current. If either check throws, the
    ''' exception is swallowed and canOpen stays True.
    ''' </summary>
    Friend Function CanOpenItem() As Boolean
        'exceptions are ignored here
        Dim canOpen = True
        Try
            If _LBPYMTUserSec.access_flagLB <> "Y" Then Return False

            Dim currFY As String = ""
            If GetCurrentTNXNumber(currFY) = "" Then Return False
        Catch
        End Try


        Return canOpen
    End Function

    ' <summary>
    ' This handler sets menu item enabled values and texts as appropriate
    ' <summary>
    Private Sub ContextMenuStrip1_Opening(sender As Object, e As CancelEventArgs) Handles ContextMenuStrip1.Opening
        Dim FY As String = ""
        Dim LBTNX = GetCurrentTNXNumber(FY)
        ' A non-empty result means a row is current, so the item menus show the number, e.g. "Open
        ' LB #123".
        If LBTNX <> "" Then
            mnuOpenLB.Enabled = (_LBPYMTUserSec.access_flagLB = "Y")
            Dim disablingReason As String = ""
            ' The main form decides whether delete is allowed and passes back the reason when it
            ' is not.
            mnuDeleteLB.Enabled = _mainForm.LBDeleteButton(disablingReason)
            If mnuDeleteLB.Enabled Then
                mnuDeleteLB.Text = "Delete " & LBTNX
            ElseIf disablingReason.Contains("LB #") Then
                mnuDeleteLB.Text = "Cannot delete: " & disablingReason
            Else
                mnuDeleteLB.Text = "Cannot delete " & LBTNX & ": " & disablingReason
            End If
            mnuAddNewLB.Enabled = (_LBPYMTUserSec.add_LB = "Y") AndAlso _mainForm.tsbAdd.Enabled
            mnuAddFromLB.Enabled = (_LBPYMTUserSec.add_LB = "Y") AndAlso _mainForm.tsbAddFrom.Enabled
            mnuAddFromLB.Text = "Add From " & LBTNX
            mnuOpenLB.Text = "Open " & LBTNX
        Else
            mnuOpenLB.Enabled = False
            mnuDeleteLB.Enabled = False
            mnuDeleteLB.Text = "Delete "
            mnuAddNewLB.Enabled = (_LBPYMTUserSec.add_LB = "Y") AndAlso _mainForm.tsbAddFrom.Enabled
            mnuAddFromLB.Enabled = False
            mnuAddFromLB.Text = "Add From"
            mnuOpenLB.Text = "Open"
            mnuDeleteLB.Text = "Delete"
        End If
    End Sub

    Private Sub mnuOpenLB_Click(sender As Object, e As EventArgs) Handles mnuOpenLB.Click
        Dim FY As String = ""
        ' Opening needs a current row; without one the click does nothing.
        If GetCurrentTNXNumber(FY) = "" Then Exit Sub
        GetLBInfo()
    End Sub

    Private Sub mnuDeleteLB_Click(sender As Object, e As EventArgs) Handles mnuDeleteLB.Click
        ' The main form performs the delete, keeping its own checks and messages in one place.
        _mainForm.DeleteRecord()
    End Sub

    Private Sub mnuAddNewLB_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuAddNewLB.Click
        ' Clicking the toolbar button reuses the main form's add logic, so menu and toolbar behave
        ' the same.
        _mainForm.tsbAdd.PerformClick()
    End Sub

    Private Sub mnuAddFromLB_Click(sender As Object, e As EventArgs) Handles mnuAddFromLB.Click
        _mainForm.tsbAddFrom.PerformClick()
    End Sub


    Private Sub mnuDefaultColumnOrder_Click(sender As Object, e As EventArgs) Handles mnuDefaultColumnOrder.Click
        Try
            qgResults.SuspendLayout()
            ' Display order is reset to the ECOL positions, so the first column shown is FY, then
            ' the LB number, and so on.
            qgResults.Columns("colFY").DisplayIndex = ECOL.colFY
            qgResults.Columns("colTNXNumber").DisplayIndex = ECOL.colTNXNumber
            qgResults.Columns("colDesc").DisplayIndex = ECOL.colDesc
            qgResults.Columns("colVendor").DisplayIndex = ECOL.colVendor
            qgResults.Columns("colVendorName").DisplayIndex = ECOL.colVendorName
            qgResults.Columns("colBatch").DisplayIndex = ECOL.colBatch
            qgResults.Columns("colDate").DisplayIndex = ECOL.colDate
            qgResults.Columns("colDateEntered").DisplayIndex = ECOL.colDateEntered
            qgResults.Columns("colDatePaid").DisplayIndex = ECOL.colDatePaid
            qgResults.Columns("colWRNumber").DisplayIndex = ECOL.colWRNumber
            qgResults.Columns("colAuditID").DisplayIndex = ECOL.colAuditID
            qgResults.Columns("colAuditDate").DisplayIndex = ECOL.colAuditDate
            qgResults.Columns("colHoldFlag").DisplayIndex = ECOL.colHoldFlag
            qgResults.ResumeLayout()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub mnuDefaultColumnWidths_Click(sender As Object, e As EventArgs) Handles mnuDefaultColumnWidths.Click
        Try
            qgResults.SuspendLayout()
            ' Fixed default widths in pixels; columns not named here keep their current width.
            qgResults.Columns("colFY").Width = 40
            qgResults.Columns("colTNXNumber").Width = 55
            qgResults.Columns("colDesc").Width = 150
            qgResults.Columns("colVendor").Width = 72
            qgResults.Columns("colVendorName").Width = 150
            qgResults.Columns("colBatch").Width = 52
            qgResults.Columns("colDate").Width = 75
            qgResults.Columns("colDateEntered").Width = 77
            qgResults.Columns("colDatePaid").Width = 69
            qgResults.Columns("colWRNumber").Width = 72
            qgResults.Columns("colAuditID").Width = 52
            qgResults.Columns("colAuditDate").Width = 69
            qgResults.Columns("colHoldFlag").Width = 61
            qgResults.ResumeLayout()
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
            ' Resizes only the column of the current cell, to fit all of its cells.
            If (.CurrentCell IsNot Nothing) Then
                Try
                    .AutoResizeColumn(.CurrentCell.ColumnIndex, DataGridViewAutoSizeColumnMode.AllCells)
                Catch ex As Exception
                End Try
            End If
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
                ' Without a current row there is nothing to resize, so the handler returns early.
                If (.CurrentRow Is Nothing) OrElse
                    (.CurrentRow.Index < 0) Then Return
                .AutoResizeRow(.CurrentRow.Index, DataGridViewAutoSizeRowMode.AllCells)

            Catch ex As Exception
            End Try
        End With
    End Sub

    Private Sub qgResults_Enter(sender As Object, e As EventArgs) Handles qgResults.Enter
        ' Grid focus handling is shared with other grids through TELTANORGridEnter.
        TELTANORGridEnter(sender, e)
    End Sub
    Private Sub qgResults_Leave(sender As Object, e As EventArgs) Handles qgResults.Leave
        TELTANORGridLeave(sender, e)
    End Sub
    Private Sub NumberRows()
        Try
            Dim r As DataGridViewRow
            For Each r In qgResults.Rows
                ' Row headers are numbered from 1: the row at index 0 shows "1".
                r.HeaderCell.Value = (r.Index + 1).ToString
            Next
        Catch ex As Exception

        End Try
    End Sub

    Private Sub qgResults_MouseDown(sender As Object, e As MouseEventArgs) Handles qgResults.MouseDown
        With qgResults
            ' A right-click moves the current row or cell to the clicked position first, so the
            ' context menu then acts on the clicked record.
            If e.Button = Windows.Forms.MouseButtons.Right Then
                Dim htt = .HitTest(e.X, e.Y)
                If htt.Type = DataGridViewHitTestType.Cell AndAlso htt.RowIndex >= 0 Then
                    Try
                        ' In full-row selection mode, or when no column was hit, the whole row is
                        ' made current; otherwise the clicked cell is.
                        If (.SelectionMode = DataGridViewSelectionMode.FullRowSelect) _
                        OrElse
                        (htt.ColumnIndex < 0) Then
                            .GoToRow(htt.RowIndex)
                        Else
                            .CurrentCell = .Rows(htt.RowIndex).Cells(htt.ColumnIndex)
                        End If
                    Catch ex As Exception
                    End Try

                ElseIf htt.Type = DataGridViewHitTestType.RowHeader AndAlso htt.RowIndex >= 0 Then
                    Try
                        If (.SelectionMode = DataGridViewSelectionMode.FullRowSelect) _
                        OrElse
                        (htt.ColumnIndex < 0) Then
                            .GoToRow(htt.RowIndex)
                        Else
                            .CurrentCell = .Rows(htt.RowIndex).Cells(htt.ColumnIndex)
                        End If
                    Catch ex As Exception
                    End Try
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Returns "" when no row is current, when the cell holds Nothing or DBNull, or when reading
    ''' the cell throws; otherwise it returns the cell's text.
    ''' </summary>
    Public Function GetCurrentValue(columnIndex As ECOL) As String
        Dim CurrentValue = ""
        Try
            With qgResults
                Dim currentRow = .GetCurrentRow()
                If currentRow < 0 Then Return ""
                If .GetCellValue(columnIndex, currentRow) Is Nothing OrElse .GetCellValue(columnIndex, currentRow) Is DBNull.Value Then Exit Try
                CurrentValue = .GetCellValue(columnIndex, currentRow).ToString
            End With
        Catch ex As Exception
        End Try
        Return CurrentValue
    End Function
End Class
