' Shows travel claim search results in a grid and turns the selected row into actions: opening the
' claim in the shared detail form, preparing that form for an add-from, and deleting the claim
' through a server command. The shared _TCData, _BatchData and _VendorData objects carry search
' results, header and detail records and batch state between the grid, the detail form and the
' permission checks. A row is identified by the six-digit TC number in colPVNumber, which
' GetRowIndex and GetSearchDataIndex match against the grid and the search results. DeleteTC hooks
' socket callbacks, sends the command and pumps messages until ProcessTCDelete or HandleTimeout
' clears _IsProcessing. Column widths are saved when the control leaves its parent and restored
' when it is attached again.
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.Databases
Imports TELTANORSystem.TELTANORNetBase.CoreRoutines
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures
Imports GLDSYS = TELTANORSystem.Databases.GLDSYS
Imports System.Text

Public Class ucTravelClaimResults
#Region "Declarations"
    ''' <summary>
    ''' True while a delete command waits for its reply. DeleteTC loops on it, and ProcessTCDelete
    ''' or HandleTimeout sets it back to False. DeleteTC also returns at once if this is already set
    ''' while another server call is running.
    ''' </summary>
    Private _IsProcessing As Boolean = False

    ''' <summary>
    ''' Each value is a column index passed to GetCellValue, so the order must match the grid's
    ''' Columns collection: colFY is 0, colPVNumber 1, colVendor 3, colBatch 5, colDatePaid 8,
    ''' colHoldFlag 13 and colPaymentDue 14. GetTCInfo uses the literals 0 and 1, which are the same
    ''' columns as colFY and colPVNumber.
    ''' </summary>
    Public Enum ECOL
        colFY
        colPVNumber
        colDesc
        colVendor
        colVendorName
        colBatch
        colDate
        colDateEntered
        colDatePaid
        colWRNumber
        colMileage
        colAuditID
        colAuditDate
        colHoldFlag
        colPaymentDue
    End Enum

    ''' <summary>
    ''' Row of the claim being deleted. It is the current grid row, or the row GetRowIndex finds
    ''' when DeleteTC is given a TC number, which is -1 if that claim is not in the grid.
    ''' </summary>
    Private lngCurrentRow As Long
    ''' <summary>
    ''' Grid row count captured by DeleteTC and lowered by one as soon as the delete command is
    ''' sent, whatever the reply turns out to be.
    ''' </summary>
    Public lngTotalRow As Long
    ''' <summary>
    ''' Six-character TC number being deleted. ProcessTCDelete uses it in the success message.
    ''' </summary>
    Private strDeletedPV As String

    ''' <summary>
    ''' Written only by OpenUpdateButton. It is False whenever the current row fails one of the
    ''' update checks, and OpenUpdateReason then holds the reason text.
    ''' </summary>
    Public openUpdate As Boolean
    Public OpenUpdateReason As String = ""

    ''' <summary>
    ''' Stays False until Load has run, so SaveColumnWidths cannot copy widths from a grid whose
    ''' saved widths have not been applied yet.
    ''' </summary>
    Private _TCLoaded As Boolean = False

    ''' <summary>
    ''' TC number that was current when a column header was clicked. MouseDown writes it and
    ''' AfterColumnSort reads it and clears it.
    ''' </summary>
    Private _TCNoBeforeSort As String
    ''' <summary>
    ''' Re-entrancy guard. It is True while a right-click moves the current cell and while
    ''' GridSelectionChanged is being raised. While it is set, SelectionChanged does not raise the
    ''' event again and CellDoubleClick ignores clicks.
    ''' </summary>
    Private _ChangingSelection As Boolean
#End Region

#Region "Events"
    ''' <summary>
    ''' Raised once for each selection change that passes the _ChangingSelection guard. It is also
    ''' raised directly after a right-click moves the current cell.
    ''' </summary>
    Public Event GridSelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
#End Region

#Region "Properties"
    ''' <summary>
    ''' The event handlers in this class use Handles qgResults, so assigning a different grid here
    ''' moves those handlers to the new grid.
    ''' </summary>
    Public Property ResultsGrid() As TELTANORSystem.GUI.Controls.TELTANORGridNET
        Get
            Return qgResults
        End Get
        Set(ByVal value As TELTANORSystem.GUI.Controls.TELTANORGridNET)
            qgResults = value
        End Set
    End Property

    Public Property PVBindingSource() As BindingSource
        Get
            Return _PVBindingSource
        End Get
        Set(ByVal value As BindingSource)
            _PVBindingSource = value
        End Set
    End Property
#End Region

#Region "Methods"
    ''' <summary>
    ''' Puts the highlight back on the claim that was current before the header click. For example,
    ''' TC 000123 is in row 3 before the sort and ends up in row 7, while row 3 now holds another
    ''' claim. GetRowIndex("000123") then returns 7 and GoToRow(7) moves the highlight there. If the
    ''' highlighted TC did not change, or the old TC is not found, the highlight stays where the
    ''' sort left it. Errors are ignored, and the Finally block always clears the stored TC.
    ''' </summary>
    Private Sub qgResults_AfterColumnSort() Handles qgResults.AfterColumnSort
        Try

            'Get the current TC currently highlighted
            Dim strCurrentHighlightedTC As String = GetCurrentTNXNumber(False)

            'Check if there was a previous highlighted TC
            If Not Me._TCNoBeforeSort = "" Then

                'If the current highlighted TC after sorting has changed, highlight the previous clicked TC after the grid is sorted
                If Not (strCurrentHighlightedTC = Me._TCNoBeforeSort) Then

                    'Get the row index of the TC before any sort was clicked to put highlight around this row
                    Dim intHighlightRow As Integer = Me.GetRowIndex(Me._TCNoBeforeSort)

                    'Check that a row was returned (this should be returned)
                    If intHighlightRow = -1 Then

                        'No row returned so exit sub, highlight will remain where it was when the grid sort was called
                        Exit Sub
                    End If

                    'Highlight the row where the user was before they did the sort on the columns headers 
                    qgResults.GoToRow(intHighlightRow)
                End If
            End If

        Catch ex As Exception
            'Do nothing
        Finally
            'Finally make sure we clear the previous TC value so previous highlighting is not wiped out
            'when the user selects a TC, sorts, selects a new TC, sorts - and then reverts back
            'to the TC selected before very first sort

            'Clear the value of the previous TC before any sort
            Me._TCNoBeforeSort = ""
        End Try

    End Sub

    ''' <summary>
    ''' A left click records the current TC before the grid sorts. A right click on a data row makes
    ''' that row current first, so the context menu that opens next acts on the row under the mouse.
    ''' Errors are ignored.
    ''' </summary>
    Private Sub qgResults_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles qgResults.MouseDown

        Try
            Select Case e.Button
                Case MouseButtons.Left

                    'Check if the user has clicked the left mouse button on a column header --> means we order the grid
                    Dim objHitTest As DataGridView.HitTestInfo = qgResults.HitTest(e.X, e.Y)
                    ' RowIndex is -1 for the header row and also for any area outside the rows. In
                    ' both cases the TC is stored, and it stays stored until the next
                    ' AfterColumnSort clears it.
                    If objHitTest.RowIndex = -1 Then

                        'Get the TC number currently selected so it can be checked after the sort
                        Try
                            Me._TCNoBeforeSort = Me.GetCurrentTNXNumber(False)
                        Catch ex As Exception
                            'Do nothing

                        End Try
                    End If

                Case MouseButtons.Right

                    Dim objHitTest As DataGridView.HitTestInfo = qgResults.HitTest(e.X, e.Y)
                    If objHitTest.RowIndex >= 0 Then
                        Try
                            Console.WriteLine(Me.qgResults.GetCurrentRow.ToString)
                            ' The flag makes the SelectionChanged fired by the CurrentCell move
                            ' skip raising GridSelectionChanged. The direct call two lines down
                            ' then raises it exactly once.
                            _ChangingSelection = True
                            ' A hit on the row header gives ColumnIndex -1, so indexing Cells
                            ' throws. In that case the catch resets the flag and the current row
                            ' does not move.
                            Me.qgResults.CurrentCell = Me.qgResults.Rows(objHitTest.RowIndex).Cells(objHitTest.ColumnIndex)
                            _ChangingSelection = False
                            Me.qgResults_SelectionChanged(sender, New EventArgs)
                        Catch ex As Exception
                            ' Resets the guard so that later selection changes are not suppressed
                            ' after a failed move.
                            _ChangingSelection = False
                        End Try
                        Console.WriteLine(Me.qgResults.GetCurrentRow.ToString)
                    End If
            End Select
        Catch ex As Exception
            'Do nothing
        End Try
    End Sub

    ''' <summary>
    ''' Double-clicking a data cell opens the claim. Header cells (index -1) are ignored, and so are
    ''' clicks that arrive while a right-click is moving the selection.
    ''' </summary>
    Private Sub qgResults_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles qgResults.CellDoubleClick
        If Not e.ColumnIndex = -1 AndAlso Not e.RowIndex = -1 AndAlso Not _ChangingSelection Then
            Me.GetTCInfo()
        End If
    End Sub


    Private Sub qgResults_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles qgResults.KeyUp
        Try
            ' In VB the comparison binds tighter than And, so this reads as Control And (KeyCode =
            ' Enter): only Ctrl+Enter opens the claim. Marking the key handled keeps the grid from
            ' also processing it.
            If e.Control And e.KeyCode = Keys.Enter Then
                If Me.qgResults.GetCurrentRow >= 0 Then
                    e.Handled = True
                    Me.GetTCInfo()
                End If
            End If
        Catch ex As Exception

            ' Any error from opening the claim is reported in the main form's status bar and is
            ' not thrown further.
            EntryPoint._mainForm.DisplayStatus(ex.Message, "", False, False)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the selected claim into the shared detail form in inspect mode and shows it. The steps
    ''' are: a vendor lookup, a server search for the claim, filling the form's fields, enabling
    ''' Change and Delete by batch, security, hold and paid checks, showing the form, and finally
    ''' filling the 1099 and budget balance columns of the form's detail grid. If there is no
    ''' current row, or the vendor cell is empty or shorter than six characters, nothing runs after
    ''' the first status message, and that message stays on screen.
    ''' </summary>
    Public Sub GetTCInfo()
        Dim strDiNo As String

        Dim strVendorNumber As String

        EntryPoint._mainForm.DisplayStatus("Getting Vendor data ...", "", False, False)
        If (Me.qgResults.GetCurrentRow >= 0) Then
            If Not Me.qgResults.GetCellValue(ECOL.colVendor, Me.qgResults.GetCurrentRow) Is Nothing Then
                If Me.qgResults.GetCellValue(ECOL.colVendor, Me.qgResults.GetCurrentRow).ToString.Length >= 6 Then
                    ' Only the first six characters identify the vendor; for example, a cell
                    ' holding "012345-01" gives "012345".
                    strVendorNumber = Me.qgResults.GetCellValue(ECOL.colVendor, Me.qgResults.GetCurrentRow).ToString.Substring(0, 6)

                    Dim frmTC As frmTCInfo = _TCData.TCForm
                    frmTC.VendorNumber = strVendorNumber

                    ' The vendor search key is the user's district number followed by the
                    ' six-character vendor number.
                    DoVendorSearch(TELTANORClass.UserDiNo & strVendorNumber)

                    Dim booCanAdd As Boolean = True

                    EntryPoint._mainForm.DisplayStatus("Getting TC data ...", "", False, False)

                    strDiNo = Me.qgResults.GetCellValue(0, Me.qgResults.GetCurrentRow)
                    ' The search key is the district number, then the fiscal year cell, then the
                    ' TC number cell. For example, district "D1", year "24" and TC "000123" give
                    ' "D124000123".
                    _TCData._TCParms = TELTANORClass.UserDiNo & strDiNo _
                        & Me.qgResults.GetCellValue(1, Me.qgResults.GetCurrentRow)

                    _TCData.Search(EntryPoint._MySocketProxy, "04", "01", False)
                    If Not _TCData Is Nothing Then
                        Try
                            _TCMode = DATA_FORM_MODE.INSPECT_MODE
                            frmTC.Mode = _TCMode
                            ' Mode is read back after it is set. If the form did not take inspect
                            ' mode, the status is cleared and nothing is loaded into it.
                            If frmTC.Mode <> DATA_FORM_MODE.INSPECT_MODE Then
                                EntryPoint._mainForm.DisplayStatus("", "", False, False)
                                Exit Sub
                            Else
                                EntryPoint._mainForm.DisplayStatus("Loading TC data ...", "", False, False)
                                frmTC._ReadyToProcessData = True

                                ' The third argument carries the formatted paid date. A second
                                ' call near the end of this block passes the hold flag in the
                                ' fourth position.
                                frmTC.DisplayExtraInfo(
                                    "not supplied",
                                    "not supplied",
                                FormatTELTANORDateString(_TCData._PVHeaderData.PVHeader.AphdDatePaid),
                                    "not supplied")

                                ' A zero invoice date clears the date picker instead of showing a
                                ' zero date.
                                If Not isZeroDate(_TCData._PVHeaderData.PVHeader.AphdInvDate) Then
                                    frmTC.qdpInvoiceDate.Value = _TCData._PVHeaderData.PVHeader.AphdInvDate
                                Else
                                    frmTC.qdpInvoiceDate.ClearDate()
                                End If
                                frmTC.qtbInvoiceNo.Text = _TCData._PVHeaderData.PVHeader.AphdNo
                                ' Pads the batch number to four characters: batch 42 becomes
                                ' "000042", and its right four characters are "0042".
                                frmTC.strBatchNumber = Microsoft.VisualBasic.Right("0000" & _TCData._PVHeaderData.PVHeader.AphdBatch, 4)

                                ' Replaces the vendor number taken from the grid cell with the
                                ' vendor stored on the claim header.
                                frmTC.VendorNumber = _TCData._PVHeaderData.PVHeader.AphdViVe

                                ' A mileage flag of "M" checks the box. Any other value goes
                                ' through the yes/no conversion.
                                If _TCData._PVHeaderData.PVHeader.AphdMileageFlag = "M" Then
                                    frmTC.qcbMileage.Checked = True
                                Else
                                    frmTC.qcbMileage.Checked = HPYesNoToBoolean(_TCData._PVHeaderData.PVHeader.AphdMileageFlag)
                                End If
                                ' The claim's vendor address must be set before the security
                                ' lookup and the form's vendor search, because both run against
                                ' this address.
                                _VendorData.VendorAddress = _TCData._PVHeaderData.PVHeader.AphdVeAddrNo

                                _VendorData.GetVendorSecurity()

                                frmTC.InvokeVendorSearch(True)
                                frmTC.qtbDescription.Text = _TCData._PVHeaderData.PVHeader.AphdViInv

                                frmTC.ShowTCDetailResults()

                                ' With a batch environment, Change and Delete are enabled only
                                ' when GetOpenBatches reports success. Without one, the batch
                                ' controls are hidden and the batch environment label is shown
                                ' instead.
                                If _BatchData.booEnvironmentSet Then
                                    booCanAdd = frmTC.GetOpenBatches()
                                    frmTC.tsbChange.Enabled = booCanAdd
                                    frmTC.tsbDelete.Enabled = booCanAdd
                                Else
                                    frmTC.qcbBatchRefresh.Visible = _BatchData.booEnvironmentSet
                                    frmTC.qcbBatchNumber.Visible = _BatchData.booEnvironmentSet
                                    frmTC.qtbBatchNumber.Visible = _BatchData.booEnvironmentSet
                                End If
                                frmTC.lblBatchEnvironment.Visible = Not _BatchData.booEnvironmentSet

                                ' Mid is 1-based, so this reads the 4th and 5th characters of the
                                ' security string. Change is disabled when both are "N".
                                If frmTC.tsbChange.Enabled _
                                        AndAlso Mid(EntryPoint.TCPYMTUserSec, 4, 1) = "N" And Mid(EntryPoint.TCPYMTUserSec, 5, 1) = "N" Then
                                    frmTC.tsbChange.Enabled = False
                                End If

                                If frmTC.tsbDelete.Enabled Then
                                    ' Delete is disabled when the grid's hold flag cell is "Y".
                                    frmTC.tsbDelete.Enabled = IIf(qgResults.GetCellValue(ECOL.colHoldFlag, Me.qgResults.GetCurrentRow) = "Y", False, True)
                                End If

                                If frmTC.tsbDelete.Enabled Then
                                    ' CDate("12:00:00 AM") is midnight of the default date, which
                                    ' is the value of an unset paid date. Any other value means
                                    ' the claim was paid, so Delete is disabled.
                                    frmTC.tsbDelete.Enabled = IIf(_TCData._PVHeaderData.PVHeader.AphdDatePaid <> CDate("12:00:00 AM"), False, True)
                                End If

                                Dim strAuditInfo As String = ""
                                With _TCData._PVHeaderData.PVHeader
                                    ' The audit line combines the header's audit date, time and id
                                    ' with the batch, the status and the hold flag.
                                    strAuditInfo = FormatAuditInfo("TC", .AphdAuditDate, .AphdAuditTime,
                                        .AphdAuditId, .AphdBatch.ToString, .AphdXDdStatus, HPYesNoToBoolean(.AphdHoldFlag))
                                End With

                                frmTC.lblAuditInfo.Text = strAuditInfo
                                frmTC.DisplayExtraInfo(
                                    "not supplied",
                                    "not supplied",
                                    "not supplied",
                                    _TCData._PVHeaderData.PVHeader.AphdHoldFlag)

                                ' Recomputes openUpdate and OpenUpdateReason for the current row
                                ' before the form is shown.
                                OpenUpdateButton()

                                frmTC.Show()
                                frmTC.BringToFront()

                                ' Collects one account class per detail line so the balance lookup
                                ' below returns values in the same order.
                                Dim asAccounts(UBound(_TCData._PVDetailData)) As String
                                For ii As Integer = 0 To UBound(_TCData._PVDetailData)
                                    asAccounts(ii) = _TCData._PVDetailData(ii).PVDetail.ApdtAcctclass
                                Next ii

                                ' Balances are requested for all accounts in one call. Entry ii is
                                ' assumed to belong to detail line ii and to row ii of the form's
                                ' detail grid.
                                Dim astrBalances() As String = GlobalServerCalls.BalanceAmt.GetBalance("TC", TELTANORClass.UserDiNo, TELTANORClass.UserYear, asAccounts)

                                Try
                                    If Not astrBalances Is Nothing Then
                                        If Not astrBalances(0) Is Nothing Then

                                            For ii As Integer = 0 To UBound(_TCData._PVDetailData)
                                                ' A blank 1099 value is shown as "N". Otherwise the
                                                ' stored value is written to the cell.
                                                If BlankStringValue(_TCData._PVDetailData(ii).PVDetail.Apdt1099) Then
                                                    frmTC.qgTC.Rows(ii).Cells(frmTC.qgTC.Columns("col1099").Index).Value = "N"
                                                Else
                                                    frmTC.qgTC.Rows(ii).Cells(frmTC.qgTC.Columns("col1099").Index).Value = _TCData._PVDetailData(ii).PVDetail.Apdt1099

                                                    frmTC.qgTC.SetCellValue(frmTC.qgTC.Columns("col1099").Index, ii, _TCData._PVDetailData(ii).PVDetail.Apdt1099)

                                                End If

                                                ' Formats each balance with "#,###.00": "1234.5"
                                                ' becomes "$1,234.50", and "0.5" becomes "$.50". A
                                                ' value that is not numeric throws, and the catch
                                                ' then skips all remaining rows.
                                                frmTC.qgTC.Rows(ii).Cells(frmTC.qgTC.Columns("colBdgBal").Index).Value = "$" & String.Format("{0:#,###.00}", CDec(astrBalances(ii).Trim))
                                            Next ii
                                        End If
                                    End If
                                Catch ex As Exception
                                    'Do nothing
                                End Try

                                ' The progress display is closed on the success path here and in
                                ' the catch below, so it never stays open after a load.
                                TELTANORSystem.TELTANORNetBase.TELTANORGlobal.CloseProgress()
                            End If

                        Catch ex As Exception
                            TELTANORSystem.TELTANORNetBase.TELTANORGlobal.CloseProgress()
                            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
                        End Try
                        EntryPoint._mainForm.DisplayStatus("", "", False, False)
                    Else
                        frmTC.lblAuditInfo.Text = "***No Payment record found***"

                        MsgBox("No payment record found", MsgBoxStyle.Exclamation)
                        EntryPoint._mainForm.DisplayStatus("No payment record found", "", False, False)
                        TELTANORSystem.TELTANORNetBase.TELTANORGlobal.CloseProgress()
                    End If

                    ' Drops only the local reference; the form stays open. DoEvents then lets
                    ' pending messages, such as the form's painting, run before returning.
                    frmTC = Nothing

                    Application.DoEvents()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds an add-from: GetTCInfo first loads the selected claim into the shared form, then the
    ''' form is switched to insert mode and cmdAddFrom copies the loaded claim. If the grid cannot
    ''' take focus, the user is asked to search and select a record first.
    ''' </summary>
    Public Sub ShowTCInAddMode()
        Dim frmTC As frmTCInfo


        If Me.qgResults.CanFocus = False Then
            MsgBox("Please search and select a record in the results grid first.", MsgBoxStyle.Exclamation, "AddFrom")
            Exit Sub
        End If
        GetTCInfo()

        frmTC = _TCData.TCForm
        _TCData.TCForm.Mode = DATA_FORM_MODE.INSERT_MODE


        If frmTC.Mode = DATA_FORM_MODE.INSERT_MODE Then
            ' When autonumbering is on for this district, year and task, the invoice number shows
            ' the "*AUTO*" placeholder. Otherwise it is cleared for the user to type.
            frmTC._AutonumberOn = GlobalServerCalls.IsAutonumberOn(TELTANORClass.UserDiNo, TELTANORClass.UserYear, "TC", "TCPYMT")
            If frmTC._AutonumberOn Then
                frmTC.qtbInvoiceNo.Text = "*AUTO*"
            Else
                frmTC.qtbInvoiceNo.Text = ""
            End If

            frmTC.DisplayExtraInfo(
                  "not supplied",
                  "not supplied",
                  "",
                  "not supplied")
            frmTC.DisplayExtraInfo(
                  "not supplied",
                  "",
                  "not supplied",
                  "not supplied")
            frmTC.cmdAddFrom()

            frmTC = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Runs GetBatchInfo first so that _BatchData._batchStatus describes this batch. Example
    ''' output: "TC last updated &lt;unknown date&gt; by  ABC.  [Batch: 0042; Status: OPEN]", with
    ''' the double space after "by" kept as written. If reading the status throws, UNKNOWN is shown.
    ''' </summary>
    Private Function GetAuditInfo(ByVal auditDate As Date, ByVal auditID As String, ByVal batchNumber As String) As String
        Dim sb As New StringBuilder

        GetBatchInfo(batchNumber)

        With sb
            .Append("TC last updated ")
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
            Dim batchStatus As BatchInfo.BatchStatus = BatchInfo.BatchStatus.UNKNOWN
            Try
                batchStatus = _BatchData._batchStatus
            Catch ex As Exception
                ' do nothing
            End Try
            .Append(batchStatus.ToString)
            .Append("]")

        End With

        Return sb.ToString
    End Function

    ''' <summary>
    ''' Deletes one claim: it resolves the TC number, checks it with CanDelete including the batch
    ''' lookup, and then sends the delete command and blocks the caller until the reply or a timeout
    ''' arrives. It does nothing when the grid is empty and no TC number is given.
    ''' </summary>
    Public Sub DeleteTC(Optional ByVal TCNumber As String = "")
        Dim strVal As String
        Dim tsi As ServerTaskInfo

        lngCurrentRow = Me.qgResults.GetCurrentRow
        lngTotalRow = Me.qgResults.GetTotalRows

        If lngTotalRow = 0 And TCNumber = "" Then
            Exit Sub
        End If

        If TCNumber <> "" Then
            ' A short number is padded to six digits, so "123" becomes "000123" before the
            ' lookups.
            strDeletedPV = TCNumber.PadLeft(6, "0")
            GetSearchDataIndex(strDeletedPV)
            ' This becomes -1 when the claim is in the search results but not shown in the grid.
            lngCurrentRow = GetRowIndex(strDeletedPV)
        Else
            ' Without an argument, the TC number comes from the current grid row.
            strDeletedPV = qgResults.GetCellValue(ECOL.colPVNumber, CInt(lngCurrentRow)).ToString
            GetSearchDataIndex(strDeletedPV)
        End If

        Dim openDeleteReason As String = ""
        If Not CanDelete(strDeletedPV, True, openDeleteReason) Then
            ' Shows the reason CanDelete gave and stops before any server call is made.
            MessageBox.Show(openDeleteReason, "Delete Travel Claim",
                MessageBoxButtons.OK, MessageBoxIcon.Exclamation,
                MessageBoxDefaultButton.Button1,
                "OK", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0)
            Exit Sub
        End If

        Dim s_LogMsgPrefix As String = "ucTravelClaimResults.DeleteTC "

        Dim s_SrvrCall As String = "GLD.AP.GENERAL.04.04.01"
        ' Only one server call runs at a time. If another is in progress, this returns at once
        ' when DontWaitForServer is set or this control's own delete waits; otherwise it pumps
        ' messages until that call ends, then claims the flag for this call.
        If EntryPoint.__ServerCallInProgress Then
            If DontWaitForServer OrElse _IsProcessing Then Exit Sub
            ServerCallInProgressLogger(s_LogMsgPrefix & s_SrvrCall & " waiting for an in-progress server call to complete", False, True)

            Do While EntryPoint.__ServerCallInProgress
                Application.DoEvents()
            Loop

            ServerCallInProgressLogger(s_LogMsgPrefix & s_SrvrCall & " is OK to continue", False, True)

        End If
        ' Claims the application-wide server-call flag for this delete until the reply or the
        ' timeout.
        EntryPoint.__ServerCallInProgress = True

        ServerCallInProgressLogger(s_LogMsgPrefix & s_SrvrCall, True, False)


        ' Record caching is turned on and old records are cleared, so the records read in
        ' ProcessTCDelete come only from this delete's reply.
        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
        EntryPoint._SCB.ResetRecords()

        ' Both handlers are attached before the command is sent, so the reply cannot arrive
        ' unobserved. Whichever of them fires removes both.
        AddHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf ProcessTCDelete
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

        _IsProcessing = True

        'Call the delete for travel claims
        lngTotalRow -= 1
        ' The delete key is district, fiscal year, "TC" and the six-character number; for example
        ' "D1" + "24" + "TC" + "000123".
        strVal = TELTANORClass.UserDiNo & TELTANORClass.UserYear & "TC" & strDeletedPV
        tsi = New ServerTaskInfo("GLD", "AP", "GENERAL")
        EntryPoint._MySocketProxy.SendCommand(tsi, New ServerCommandInfo(tsi, "04", "04", "01", "N", strVal))


        ' Keeps the UI responsive while waiting. Other event handlers can run inside this loop
        ' until _IsProcessing turns False.
        Do While _IsProcessing
            Application.DoEvents()
        Loop

        ' Releases the shared flag so that the next server call can proceed.
        EntryPoint.__ServerCallInProgress = False
        ServerCallInProgressLogger(s_LogMsgPrefix & s_SrvrCall, False, False)
    End Sub


    ''' <summary>
    ''' The guard stops a GridSelectionChanged handler that changes the selection from raising the
    ''' event again recursively.
    ''' </summary>
    Private Sub qgResults_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles qgResults.SelectionChanged
        If Not _ChangingSelection Then
            _ChangingSelection = True
            RaiseEvent GridSelectionChanged(sender, e)
            _ChangingSelection = False
        End If
    End Sub

    ''' <summary>
    ''' Ends a delete whose reply never arrived. Each handler is removed in its own Try, so a
    ''' failure removing the first still removes the second. Clearing _IsProcessing ends the waiting
    ''' loop in DeleteTC.
    ''' </summary>
    Private Sub HandleTimeout(ByVal sender As Object)
        Try
            RemoveHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf ProcessTCDelete
        Catch ex As Exception
            'Do nothing
        End Try
        Try
            RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch ex As Exception
            'Do nothing
        End Try

        _IsProcessing = False
        EntryPoint._mainForm.DisplayStatus("Server timed out", "", False, False)
    End Sub

    ''' <summary>
    ''' Handles every reply on the shared callback, so it first builds App.Module.Task.Cmd.Option
    ''' from the header and ignores anything that is not "GLD.AP.GENERAL.04.04". Only the task parts
    ''' are trimmed; a padded command or option value does not match.
    ''' </summary>
    Protected Friend Sub ProcessTCDelete(ByVal sender As Object, ByRef MH As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, _
        ByVal ServerReqStatus As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy.ServerRequestStatus)

        Dim s_Identifier As String = "GLD.AP.GENERAL.04.04"
        If Trim(MH.strTask_App) & "." _
                    & Trim(MH.strTask_Module) & "." _
                    & Trim(MH.strTask_Task) & "." _
                    & MH.strCmd & "." _
                    & MH.strOption <> s_Identifier Then Exit Sub


        If MH.strCmd = "04" Then

            RemoveHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf ProcessTCDelete
            RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

            _IsProcessing = True

            ' A return status of 3 gives the success message. Any other value builds the message
            ' from the cached reply records.
            If lngReturnStat = 3 Then
                strStatusMessage = "Deleted TC #" & strDeletedPV & " successfully"
            Else
                ' Splits the reply into 86-character records and takes each record's text from the
                ' 7th character on. For example, records "msgA" and "msgB" give "msgA, msgB, ".
                ' The loop then trims this to "msgA, msgB," and strips the comma, leaving "msgA,
                ' msgB".
                Dim sa_ErrMsgs() As String = SplitRecords(EntryPoint._SCB.Records, 86, False)
                strStatusMessage = ""
                For ii As Integer = 0 To UBound(sa_ErrMsgs)
                    strStatusMessage = strStatusMessage & Mid(sa_ErrMsgs(ii), 7).Trim & ", "
                Next ii
                Do While strStatusMessage.EndsWith(", ")
                    strStatusMessage = strStatusMessage.Trim.TrimEnd(CChar(","))
                Loop

            End If 'lngreturnstat

            ' Ends the waiting loop in DeleteTC.
            _IsProcessing = False
        End If
    End Sub

    Private Sub qgResults_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles qgResults.CellContentClick

    End Sub


    ''' <summary>
    ''' Decides whether the current row's claim may be updated, in this order: security, fiscal
    ''' year, paid date, hold flag, batch found, batch closed, batch range, and batch type or open
    ''' state. Each of the earlier checks exits at the first failure. The last two in the final
    ''' branch do not exit, so when both fail the second reason is the one kept.
    ''' </summary>
    Public Sub OpenUpdateButton()
        openUpdate = True 'Initial value to allow update
        OpenUpdateReason = ""

        'Determine if TC can be updated based on grid info.
        If Mid(EntryPoint.TCPYMTUserSec, 4, 1) = "N" Then  'No Update
            openUpdate = False
            OpenUpdateReason = "TCPYMT UserSec does not allow update"
            Exit Sub
        End If

        ' The fiscal year cell is compared as a string with the user's year, so both must use the
        ' same format.
        If Me.qgResults.GetCellValue(ECOL.colFY, qgResults.GetCurrentRow).ToString <> TELTANORClass.UserYear Then
            openUpdate = False
            Dim tcNumber As String = Me.GetCurrentTNXNumber(False)
            OpenUpdateReason = "Travel Claim #" & tcNumber & " is not in " & GetFullYear(TELTANORClass.UserYear)
            Exit Sub
        End If
        ' Any paid date cell that is not DBNull blocks the update.
        If Me.qgResults.GetCellValue(ECOL.colDatePaid, qgResults.GetCurrentRow) IsNot System.DBNull.Value Then
            openUpdate = False
            OpenUpdateReason = "Travel Claim has been Paid"
            Exit Sub
        End If
        If Me.qgResults.GetCellValue(ECOL.colHoldFlag, Me.qgResults.GetCurrentRow) = "Y" Then
            openUpdate = False
            OpenUpdateReason = "Travel Claim is on hold"
            Exit Sub
        End If
        ' With a batch environment, having no batch search data at all means the batch was not
        ' found.
        If _BatchData.booEnvironmentSet And _BatchData._SearchData Is Nothing Then
            openUpdate = False
            OpenUpdateReason = "Batch not found"
            Exit Sub
        End If
        If Not _BatchData._SearchData Is Nothing Then
            If _BatchData._batchStatus = BatchInfo.BatchStatus.CLOSED Then
                openUpdate = False
                OpenUpdateReason = "Batch is closed"
                Exit Sub
            End If
        End If
        'is BatchNumber out of BCUPDT permission range
        If CInt(_TCData._SearchData(GetSearchDataIndex(Me.GetCurrentTNXNumber(False))).BatchNumber) > 8999 _
          And _BCUPDTUserSec.super_user_flag <> "Y" Then
            openUpdate = False
            OpenUpdateReason = "Cannot change a transaction using a batch in the 9000 range"
            Exit Sub
        ElseIf _BCUPDTUserSec.super_user_flag <> "Y" AndAlso _BCUPDTUserSec.UseHiLoBatch_flag = "Y" Then
            Dim batchNumber As String = Me.qgResults.GetCellValue(ECOL.colBatch, Me.qgResults.GetCurrentRow).ToString
            Dim batchNumberInt As Integer
            Integer.TryParse(batchNumber, batchNumberInt)
            Dim hiBatchInt As Integer
            Integer.TryParse(_BCUPDTUserSec.HiBatch, hiBatchInt)
            Dim loBatchInt As Integer
            Integer.TryParse(_BCUPDTUserSec.LoBatch, loBatchInt)

            If (hiBatchInt > 0 AndAlso (batchNumberInt > hiBatchInt)) OrElse _
                (loBatchInt > 0 AndAlso (batchNumberInt < loBatchInt)) Then
                openUpdate = False
                OpenUpdateReason = "batch " & batchNumber & " is out of BCUPDT permission range"
                Exit Sub
            End If
        Else
            ' Runs for super users and for users without a hi/lo range. It loads this row's batch
            ' so that its type and open state can be checked.
            GetBatchInfo(Me.qgResults.GetCellValue(ECOL.colBatch, Me.qgResults.GetCurrentRow).ToString)
            ' The check applies only when the district batch type is blank or "S". A batch whose
            ' own type is neither blank nor "S" then fails.
            If String.IsNullOrEmpty(Trim(_BatchData._distBatchType)) OrElse
                _BatchData._distBatchType = "S" OrElse
                _BatchData._distBatchType = "s" Then

                'If batch type is not the same as the district batch type then
                If Not String.IsNullOrEmpty(Trim(_BatchData._batchType)) And
                    _BatchData._batchType <> "S" And _BatchData._batchType <> "s" Then
                    openUpdate = False
                    OpenUpdateReason = "Batch type does not match district batch type of '" & _
                        _BatchData._distBatchType & "'"
                End If
                ' In a batch environment the batch must be marked "O".
                If _BatchData.booEnvironmentSet And _BatchData._batchOpen <> "O" Then
                    openUpdate = False
                    OpenUpdateReason = "Batch is not open"
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Pads the input and each stored number to six digits before comparing, so "123" matches a
    ''' stored "123" or "000123". Returns -1 when nothing matches or when there are no search
    ''' results.
    ''' </summary>
    Public Function GetSearchDataIndex(ByVal PVNumber As String) As Integer
        Dim ii As Integer

        If PVNumber.Length < 6 Then
            PVNumber = PVNumber.PadLeft(6, "0")
        End If
        If Not _TCData._SearchData Is Nothing Then
            For ii = 0 To _TCData._SearchData.Length - 1
                If _TCData._SearchData(ii).PVNumber.PadLeft(6, "0") = PVNumber Then
                    Return ii
                End If
            Next
        End If
        Return -1
    End Function

    ''' <summary>
    ''' Only the input is padded, and grid cells are compared as they are. A match therefore needs
    ''' the grid to hold the six-digit form. Returns the first matching row, or -1.
    ''' </summary>
    Public Function GetRowIndex(ByVal TCNumber As String) As Integer
        Dim ii As Integer
        If TCNumber.Length < 6 Then
            TCNumber = TCNumber.PadLeft(6, "0")
        End If

        With Me.qgResults
            For ii = 0 To .GetTotalRows - 1
                If .GetCellValue(ECOL.colPVNumber, ii) = TCNumber Then
                    Return ii
                End If
            Next
        End With
        Return -1
    End Function


    ''' <summary>
    ''' The saved widths are applied only when their count equals the grid's column count. Entries
    ''' of 0 keep the width set in the designer.
    ''' </summary>
    Private Sub ucTravelClaimsResults_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim ii As Integer

        'Set the column widths
        Dim col_widths() As Integer = GetColWidths()

        If col_widths.Length = Me.qgResults.Columns.Count Then
            For ii = 0 To col_widths.Length - 1
                If Not col_widths(ii) = 0 Then
                    Me.qgResults.Columns(ii).Width = col_widths(ii)
                End If
            Next ii
        End If

        ' center the Header column headers
        SetupGridColumnHeaderAlignments(Me.qgResults, -1)

        _TCLoaded = True 'in case SaveColumn gets fired before Load

    End Sub

    ''' <summary>
    ''' Reads a comma-separated width list from settings. Entries that are not numeric become 0, so
    ''' "40,55,x" gives {40, 55, 0}. An empty setting yields a single 0, which the length check in
    ''' Load then rejects unless the grid has one column.
    ''' </summary>
    Function GetColWidths() As Integer()

        Dim as_Val() As String = TELTANORSystem.TELTANORNetBase.QSSXDSProxy.SettingValue("GENERAL", "UCTCRESULTSCOLUMNWIDTHS", "").Split(",")
        Dim ai_RetVal(as_Val.GetUpperBound(0)) As Integer
        For ii As Integer = 0 To as_Val.GetUpperBound(0)
            If IsNumeric(as_Val(ii)) Then
                ai_RetVal(ii) = CInt(as_Val(ii))
            Else
                ai_RetVal(ii) = 0
            End If
        Next ii

        Return ai_RetVal
    End Function

    ''' <summary>
    ''' Copies the current widths into _TCData so they outlive this control's removal. It needs Load
    ''' to have run, _TCData to exist and the grid to have columns.
    ''' </summary>
    Sub SaveColumnWidths()
        If _TCLoaded Then
            If Not _TCData Is Nothing Then
                If Me.qgResults.Columns.Count > 0 Then

                    _TCData.ucTCResultsColumnWidths = New Integer(Me.qgResults.Columns.Count - 1) {}

                    'Get the column widths
                    qgResults.GetColumnWidths.CopyTo(_TCData.ucTCResultsColumnWidths, 0)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Entries of 0 are skipped, and entries beyond the grid's column count are ignored.
    ''' </summary>
    Sub RestoreColumnWidths()
        If Not _TCData Is Nothing Then
            If Not _TCData.ucTCResultsColumnWidths Is Nothing Then
                Dim ii As Integer
                Dim widths() As Integer = _TCData.ucTCResultsColumnWidths
                For ii = 0 To widths.Length - 1
                    If Not widths(ii) = 0 AndAlso Me.qgResults.Columns.Count > ii Then
                        Me.qgResults.Columns(ii).Width = widths(ii)
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Removing the control from its parent saves the widths, and attaching it again restores them.
    ''' Column widths therefore persist while the control moves between containers.
    ''' </summary>
    Private Sub ucTravelClaimResults_ParentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ParentChanged
        If Me.Parent Is Nothing Then

            'Save the column widths
            SaveColumnWidths()
        Else

            'Restore the column widths
            RestoreColumnWidths()
        End If
    End Sub


    Private Sub qgResults_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles qgResults.ColumnWidthChanged

    End Sub

    ''' <summary>
    ''' Maps a column name to its header caption. Unknown names are returned as they are.
    ''' "colAuditTime" has a caption here but no ECOL entry.
    ''' </summary>
    Function GetHeaderText(ByVal ColumnName As String) As String
        Dim as_RetVal As String

        Select Case ColumnName
            Case "colFY"            'Fiscal Year
                as_RetVal = "FY"
            Case "colPVNumber"      'TC Number
                as_RetVal = "TC#"
            Case "colDesc"          'Description
                as_RetVal = "Description"
            Case "colVendor"        'Vendor ID
                as_RetVal = "Vendor#"
            Case "colVendorName"    'Vendor Name
                as_RetVal = "Vendor Name"
            Case "colBatch"         'Batch Number
                as_RetVal = "Batch#"
            Case "colDate"          'Invoice Date
                as_RetVal = "Invoice Date"
            Case "colDateEntered"   'Date Entered
                as_RetVal = "Date Entered"
            Case "colDatePaid"      'Date Paid
                as_RetVal = "Date Paid"
            Case "colWRNumber"      'Warrant Number
                as_RetVal = "Warrant#"
            Case "colAuditID"       'Audit ID
                as_RetVal = "Audit ID"
            Case "colAuditDate"     'Audit Date
                as_RetVal = "Audit Date"
            Case "colHoldFlag"      'Hold Flag
                as_RetVal = "Hold Flag"
            Case "colAuditTime"     'Audit Time
                as_RetVal = "Audit Time"
            Case "colMileage"       'Is Mileage
                as_RetVal = "Mileage"
            Case "colPaymentDue"    'Payment Due
                as_RetVal = "Payment Due"

            Case Else
                as_RetVal = ColumnName
        End Select

        Return as_RetVal

    End Function

    ''' <summary>
    ''' With the header, this returns text such as "TC#000123"; without it, "000123". It returns ""
    ''' when there is no current row. CanDelete strips the "TC#" prefix.
    ''' </summary>
    Function GetCurrentTNXNumber(Optional ByVal includeHeader As Boolean = True) As String

        With Me.qgResults
            If .CurrentRow Is Nothing OrElse .CurrentRow.Index = -1 Then
                Return ""
            End If

            Dim TCColName As String = ""
            If includeHeader Then
                TCColName = GetHeaderText("colPVNumber")
            End If

            Return TCColName & .GetCellValue(ECOL.colPVNumber, .CurrentRow.Index).ToString
        End With

    End Function

    ''' <summary>
    ''' Returns False only when no current TC number is found. Exceptions are ignored and leave the
    ''' result True.
    ''' </summary>
    Friend Function CanOpenItem() As Boolean
        Dim lb_RetVal As Boolean = True

        Try
            If GetCurrentTNXNumber() = "" Then
                Return False
            End If

        Catch
            'Do nothing
        End Try

        Return lb_RetVal
    End Function

    ''' <summary>
    ''' Menu texts use the "TC#" form, such as "Open TC#000123". CanDelete runs without the batch
    ''' lookup here, so opening the menu makes no batch query.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening

        Dim s_TC As String = GetCurrentTNXNumber()
        Dim s_Reason As String

        If s_TC <> "" Then
            mnuOpenTC.Enabled = True
            mnuDeleteTC.Enabled = EntryPoint._mainForm.tsbDelete.Enabled
            mnuAddNewTC.Enabled = EntryPoint._mainForm.tsbAdd.Enabled
            mnuAddFromTC.Enabled = EntryPoint._mainForm.tsbAddFrom.Enabled

            mnuAddFromTC.Text = "Add From " & s_TC
            mnuOpenTC.Text = "Open " & s_TC
            mnuDeleteTC.Text = "Delete " & s_TC

            s_Reason = ""
            ' When CanDelete refuses, the delete item is disabled and its text becomes the refusal
            ' reason. Its final Enabled state comes from CanDelete rather than from the toolbar.
            If Not CanDelete(s_TC, False, s_Reason) Then
                mnuDeleteTC.Enabled = False
                mnuDeleteTC.Text = s_Reason
            Else
                mnuDeleteTC.Enabled = True
            End If

        Else
            mnuOpenTC.Enabled = False
            mnuDeleteTC.Enabled = False
            mnuAddNewTC.Enabled = EntryPoint._mainForm.tsbAdd.Enabled
            mnuAddFromTC.Enabled = False
            mnuAddFromTC.Text = "Add From"
            mnuOpenTC.Text = "Open"
            mnuDeleteTC.Text = "Delete"
        End If


    End Sub

    Private Sub mnuCancelMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCancelMenu.Click

    End Sub

    Private Sub mnuOpenTC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOpenTC.Click
        ' Opens a claim only when a row is current.
        If Not GetCurrentTNXNumber(False) = "" Then
            Me.GetTCInfo()
        End If
    End Sub

    Private Sub mnuDeleteTC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDeleteTC.Click
        ' Deletion goes through the main form, which owns the delete flow.
        EntryPoint._mainForm.DeleteRecord()
    End Sub

    Private Sub mnuAddNewTC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddNewTC.Click
        ' Clicking the toolbar buttons runs the same handlers as the toolbar does.
        EntryPoint._mainForm.tsbAdd.PerformClick()
    End Sub

    Private Sub mnuAddFromTC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddFromTC.Click
        EntryPoint._mainForm.tsbAddFrom.PerformClick()
    End Sub

    ''' <summary>
    ''' Restores display positions 0 to 13 in ECOL order. colPaymentDue's position is not changed.
    ''' Errors are ignored.
    ''' </summary>
    Private Sub mnuDefaultColumnOrder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDefaultColumnOrder.Click
        Try
            Me.qgResults.SuspendLayout()

            Me.qgResults.Columns("colFY").DisplayIndex = 0
            Me.qgResults.Columns("colPVNumber").DisplayIndex = 1
            Me.qgResults.Columns("colDesc").DisplayIndex = 2
            Me.qgResults.Columns("colVendor").DisplayIndex = 3
            Me.qgResults.Columns("colVendorName").DisplayIndex = 4
            Me.qgResults.Columns("colBatch").DisplayIndex = 5
            Me.qgResults.Columns("colDate").DisplayIndex = 6
            Me.qgResults.Columns("colDateEntered").DisplayIndex = 7
            Me.qgResults.Columns("colDatePaid").DisplayIndex = 8
            Me.qgResults.Columns("colWRNumber").DisplayIndex = 9
            Me.qgResults.Columns("colMileage").DisplayIndex = 10
            Me.qgResults.Columns("colAuditID").DisplayIndex = 11
            Me.qgResults.Columns("colAuditDate").DisplayIndex = 12
            Me.qgResults.Columns("colHoldFlag").DisplayIndex = 13

            Me.qgResults.ResumeLayout()
        Catch ex As Exception
            'Do nothing
        End Try
    End Sub

    ''' <summary>
    ''' Default pixel widths for the same fourteen columns. Errors are ignored.
    ''' </summary>
    Private Sub mnuDefaultColumnWidths_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDefaultColumnWidths.Click
        Try
            Me.qgResults.SuspendLayout()

            Me.qgResults.Columns("colFY").Width = 40
            Me.qgResults.Columns("colPVNumber").Width = 55
            Me.qgResults.Columns("colDesc").Width = 150
            Me.qgResults.Columns("colVendor").Width = 72
            Me.qgResults.Columns("colVendorName").Width = 150
            Me.qgResults.Columns("colBatch").Width = 52
            Me.qgResults.Columns("colDate").Width = 75
            Me.qgResults.Columns("colDateEntered").Width = 77
            Me.qgResults.Columns("colDatePaid").Width = 69
            Me.qgResults.Columns("colWRNumber").Width = 72
            Me.qgResults.Columns("colMileage").Width = 50
            Me.qgResults.Columns("colAuditID").Width = 52
            Me.qgResults.Columns("colAuditDate").Width = 69
            Me.qgResults.Columns("colHoldFlag").Width = 61

            Me.qgResults.ResumeLayout()
        Catch ex As Exception
            'Do nothing
        End Try
    End Sub

    Private Sub mnuAutoSizeColumns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAutoSizeColumns.Click
        With Me.qgResults
            Try
                .AutoResizeColumns()
            Catch ex As Exception
                'do nothing
            End Try
        End With
    End Sub

    Private Sub mnuAutoSizeColumn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAutoSizeColumn.Click, mnuAutoSizeColumn.Click

        'If the grid has a 'CurrentCell', widen the column that 'CurrentCell' resides in
        'to fit the largest value in all the cells of the column
        With Me.qgResults
            If Not .CurrentCell Is Nothing Then
                Try
                    .AutoResizeColumn(.CurrentCell.ColumnIndex, DataGridViewAutoSizeColumnMode.AllCells)
                Catch ex As Exception
                    'Do nothing
                End Try
            End If
        End With
    End Sub

    Private Sub mnuAutoSizeRows_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAutoSizeRows.Click
        With Me.qgResults
            Try
                .AutoResizeRows(DataGridViewAutoSizeRowsMode.AllCells)
            Catch ex As Exception
                'do nothing
            End Try
        End With
    End Sub

    Private Sub mnuAutoSizeSelectedRow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAutoSizeSelectedRow.Click
        With Me.qgResults
            Try
                If .CurrentRow Is Nothing Then Exit Sub
                If .CurrentRow.Index < 0 Then Exit Sub
                .AutoResizeRow(.CurrentRow.Index, DataGridViewAutoSizeRowMode.AllCells)
            Catch ex As Exception
                'do nothing
            End Try
        End With
    End Sub

    ''' <summary>
    ''' After each rebind the header alignment is set again, the rows are renumbered and the row
    ''' heights are fitted to their content.
    ''' </summary>
    Private Sub qgResults_DataBindingComplete(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles qgResults.DataBindingComplete
        ' center the Header column headers
        SetupGridColumnHeaderAlignments(Me.qgResults, -1)

        'Re-Number the rows
        NumberRows()

        Me.qgResults.AutoResizeRows(DataGridViewAutoSizeRowsMode.AllCells)
    End Sub

    Private Sub qgResults_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles qgResults.Enter
        TELTANORGridEnter(sender, e)
    End Sub

    Private Sub qgResults_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles qgResults.Leave
        TELTANORGridLeave(sender, e)
    End Sub

    ''' <summary>
    ''' Row header labels are 1-based, so row index 0 shows "1". Errors are ignored.
    ''' </summary>
    Private Sub NumberRows()
        Try
            Dim rw As DataGridViewRow
            For Each rw In Me.qgResults.Rows
                rw.HeaderCell.Value = (rw.Index + 1).ToString
            Next
        Catch ex As Exception
            'Do nothing
        End Try

    End Sub
 
    ''' <summary>
    ''' Checks run in a fixed order and most return at the first failure. A missing delete
    ''' permission or an out-of-range batch only clears booOK, so a later failing check can replace
    ''' the reason while the result stays False. An exception is written to the console and
    ''' refuses the delete, with its message as the reason.
    ''' </summary>
    Friend Function CanDelete(ByVal TCNo As String, ByVal DoBatchLookup As Boolean, Optional ByRef openDeleteReason As String = "") As Boolean
        Dim booOK As Boolean = True

        Try
            ' A blank number is refused before any other check runs.
            If Trim(TCNo) = "" Then
                openDeleteReason = "no invoice #"
                Return False
            End If

            'TCNo may come from GetCurrentTNXNumber
            'in the form 'TC#' & TCNumber
            'Need to remove the 'TC#' portion
            TCNo = TCNo.Replace("TC#", "")

            ' A module that is not writable refuses every delete.
            If Not SystemSecurityManager.IsApplicationWritable Then
                openDeleteReason = "THIS MODULE IS NOT ENABLED FOR CHANGING DATA"
                Return False
            End If

            ' Missing permission only clears booOK. Later checks still run, so a more specific
            ' reason can replace this one.
            If _TCPYMTUserSec.delete_TC = "N" Then
                booOK = False
                openDeleteReason = "You do not have permission to delete a Travel Claim"
            End If

            'Get index for Payment data in search results
            Dim ii As Integer = GetSearchDataIndex(TCNo)
            If ii = -1 Then
                openDeleteReason = "Travel Claim #" & TCNo & " is not in the search results"
                Return False
            End If

            ' All later checks read this search result, not the grid cells.
            Dim PV As TravelClaimsInfo.PVSearchResults = _TCData._SearchData(ii)

            'Is the TC in the current fiscal year--no - skip
            If PV.FiscalYear <> TELTANORClass.UserYear Then
                openDeleteReason = "Cannot delete because Travel Claim #" & TCNo & " is not in " & GetFullYear(TELTANORClass.UserYear)
                Return False
            End If

            Dim datePaid As Date
            ' datePaid stays at its default unless DatePaid holds a date, so only a real date can
            ' reach the paid check.
            If IsDate(PV.DatePaid) Then
                datePaid = PV.DatePaid
            End If

            'Is the TC unpaid -- yes -- continue
            If Not isZeroDate(datePaid) Then
                openDeleteReason = "Cannot delete because this Travel Claim has been paid"
                Return False
            End If

            'Is the TC on hold--no -- continue
            If HPYesNoToBoolean(PV.OnHoldFlag, False) Then
                booOK = False
                openDeleteReason = "Cannot delete because this Travel Claim is on hold"
                Return False
            End If

            Dim batch_number As String = Trim(PV.BatchNumber)

            Dim batchData As BatchInfo = _BatchData
            ' Batch checks run only when a batch environment is set.
            If batchData.booEnvironmentSet Then
                'Invoice is not on hold -- yes -- test batch numbers and batch status
                If Not IsNumeric(batch_number) Then
                    booOK = False
                    openDeleteReason = "Cannot delete because the batch number is missing"
                    Return False
                End If

                Dim BatchNumberInt As Integer
                Integer.TryParse(batch_number, BatchNumberInt)
                ' The parsed number is rebuilt with GetFixedLengthString to four characters with
                ' "0" fill, so it can be compared with _batchNo after the lookup.
                batch_number = GetFixedLengthString(BatchNumberInt, 4, "0", False)
                ' 9000 and above is the same limit as OpenUpdateButton's "greater than 8999".
                If BatchNumberInt >= 9000 AndAlso _BCUPDTUserSec.super_user_flag <> "Y" Then
                    booOK = False
                    openDeleteReason = "Cannot delete a transaction using a batch in the 9000 range"
                    Return False
                ElseIf _BCUPDTUserSec.super_user_flag <> "Y" AndAlso _BCUPDTUserSec.UseHiLoBatch_flag = "Y" Then
                    Dim hiBatchInt As Integer
                    Integer.TryParse(_BCUPDTUserSec.HiBatch, hiBatchInt)
                    Dim loBatchInt As Integer
                    Integer.TryParse(_BCUPDTUserSec.LoBatch, loBatchInt)

                    ' An out-of-range batch only clears booOK. With lo 100 and hi 199, batch 250
                    ' is refused.
                    If (hiBatchInt > 0 AndAlso (BatchNumberInt > hiBatchInt)) OrElse
                                                (loBatchInt > 0 AndAlso (BatchNumberInt < loBatchInt)) Then
                        booOK = False
                        openDeleteReason = "Cannot delete because batch " & batch_number & " is out of BCUPDT permission range"
                    End If
                End If

                ' DeleteTC asks for the lookup and the context menu does not. A _batchNo different
                ' from the requested number means the batch was not found.
                If DoBatchLookup Then
                    GetBatchInfo(batch_number)
                    If Not batchData._batchNo = batch_number Then
                        booOK = False
                        openDeleteReason = "Cannot delete because the batch was not found"
                        Return False
                    Else

                        Dim strBatchType As String = Trim(_BatchData._batchType).ToUpper
                        ' Blank or "S" batches must be OPEN. "R" and any other unlisted type are
                        ' allowed. For "X" batches, the transaction's due-date status must be
                        ' blank, "R" or "T".
                        Select Case strBatchType
                            Case "", "S"
                                If Not batchData._batchStatus = BatchInfo.BatchStatus.OPEN Then
                                    booOK = False
                                    openDeleteReason = "Cannot delete because the batch is not open"
                                    Return False
                                End If
                            Case "R"
                                'OK
                            Case "X"

                                'Can a voucher be deleted from an X batch?
                                Dim s_Reason As String = ""
                                Dim s_Status As String = GetAPPTCDStatusOfTransaction(batch_number, "TC", TCNo, s_Reason)
                                If s_Status <> "" AndAlso s_Status <> "R" AndAlso s_Status <> "T" Then
                                    booOK = False
                                    openDeleteReason = "Cannot delete because the due date status is " & s_Reason
                                    Return False
                                End If
                            Case Else
                                'OK
                        End Select
                    End If
                End If
            End If

        Catch ex As Exception
            ' The error goes to the console, the delete is refused, and the exception message is
            ' returned as the reason.
            Console.WriteLine("TCDeleteButton error: " & ex.Message)
            booOK = False
            openDeleteReason = ex.Message
        End Try

        Return booOK
    End Function

#End Region

End Class
