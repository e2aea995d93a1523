' Lists transactions of one type in a grid and opens the chosen row's full record in a shared data
' form. A double-click, Ctrl+Enter and the context menu's Open item all lead to GenerateAPInfo.
' That method loads vendor and batch data and then fetches the record by type (PO, CL or any
' other) before showing the form. Column widths live in an array on the shared _APTMNTData object:
' they are restored on Load and when the control gets a parent, and saved when it loses one, but
' only after Load has run. Other code can push hold-flag and batch changes into a matching row,
' found by GetRowByTnxNo.
Imports TELTANORSystem.TELTANORNetBase.TELTANORGlobal
Imports TELTANORSystem.ConstantsAndStructures.TELTANORConstants
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.GUI.Controls.TELTANORGridNET
Imports TELTANORSystem.TELTANORNetBase
Imports System.Data.SqlClient
Imports TELTANORSystem.TELTANORDatabases
Imports TELTANORSystem.Utility
Public Class ucTMMoveHoldPaymentsResults
    ''' <summary>
    ''' Column positions in the grid; the values run 0 to 15 and are passed straight to GetCellValue
    ''' as column indexes, so this order must match the grid's column order.
    ''' </summary>
    Public Enum ECOL
        colItemNo = 0
        colDesc
        colVendor
        colVendorName
        colBatch
        colInvoiceDate
        colDateEntered
        colHoldFlag
        colAuditID
        colAuditDate
        colAmount
        colRemoteReq
        colDatePrinted
        colSiteNo
        colSiteDescription
        colItems
    End Enum

    ''' <summary>
    ''' Cleared by HandleTimeout when the server times out.
    ''' </summary>
    Dim _IsProcessing As Boolean = False
    Dim lngCurrentRow As Long
    Dim lngTotalRow As Long
    ''' <summary>
    ''' Fetched once by GetAuditInfo on first use; it stays Nothing if the fetch fails, so the next
    ''' call tries again.
    ''' </summary>
    Private _currBatchEnvironment As GlobalServerCalls.BatchEnvironment
    ''' <summary>
    ''' Read by GetAuditInfo for the batch status; while Nothing, the status shows as UNKNOWN.
    ''' </summary>
    Private _currBatch As GlobalServerCalls.BatchRecord = Nothing
    ''' <summary>
    ''' Held in upper case by the TNXType setter, so the "PO" and "CL" comparisons elsewhere match
    ''' whatever case callers pass in.
    ''' </summary>
    Private _TNXType As String = ""
    ''' <summary>
    ''' Set at the end of Load; SaveColumnWidthsArray does nothing until then.
    ''' </summary>
    Private _MeLoaded As Boolean = False
    Private _CLSearchYear As String = ""

    Public Event GridSelectionChanged(ByVal sender As Object, ByVal e As EventArgs)

    Property CLSearchYear() As String
        Get
            Return (_CLSearchYear)
        End Get
        Set(ByVal Value As String)
            _CLSearchYear = Value
        End Set
    End Property

    ''' <summary>
    ''' Setting "po" stores "PO" and relabels the first column "PO #", the same text GetHeaderText
    ''' gives for colItemNo.
    ''' </summary>
    Property TNXType() As String
        Get
            Return (_TNXType)
        End Get
        Set(ByVal Value As String)
            _TNXType = Value.ToUpper
            Me.FirstColumnText = _TNXType & " #"
        End Set
    End Property

    ''' <summary>
    ''' The setter does nothing when the grid has no colItemNo column; the getter has no such check.
    ''' </summary>
    Property FirstColumnText() As String
        Get
            Return Me.qgResults.Columns("colItemNo").HeaderText
        End Get
        Set(ByVal Value As String)
            If Me.qgResults.Columns("colItemNo") IsNot Nothing Then
                Me.qgResults.Columns("colItemNo").HeaderText = Value
            End If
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

    Property APBindingSource() As BindingSource
        Get
            Return Me._APBindingSource
        End Get
        Set(ByVal Value As BindingSource)
            Me._APBindingSource = Value
        End Set
    End Property

    Private Sub qgResults_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) _
    Handles qgResults.CellDoubleClick
        ' An index of -1 means a header cell was clicked, so double-clicking a header does not
        ' open a record.
        If (e.ColumnIndex <> -1) AndAlso (e.RowIndex <> -1) Then
            If _ChangingSelection = True Then
                Exit Sub
            End If
            GenerateAPInfo()
        End If
    End Sub

    Private Sub qgResults_KeyUp(sender As Object, e As KeyEventArgs) Handles qgResults.KeyUp
        Try
            ' Only Ctrl+Enter opens the current row; marking the key handled keeps the grid from
            ' also acting on it, and any error goes to the status bar.
            If e.Control And e.KeyCode = Keys.Enter Then
                If qgResults.GetCurrentRow >= 0 Then
                    e.Handled = True
                    GenerateAPInfo()
                End If
            End If
        Catch ex As Exception
            _mainForm.DisplayStatus(ex.Message)
        End Try
    End Sub

    Private _ChangingSelection As Boolean
    Private Sub qgResults_SelectionChanged(sender As Object, e As EventArgs) Handles qgResults.SelectionChanged
        _ChangingSelection = True
        _ChangingSelection = False
    End Sub

    ''' <summary>
    ''' Steps run in a fixed order: vendor data, batch data, then the transaction by type, and
    ''' finally the form is shown. Each step reads the grid's current row, so the row must not
    ''' change during the call.
    ''' </summary>
    Friend Sub GenerateAPInfo()

        _mainForm.DisplayStatus("Loading Vendor Data ...")
        ' The vendor key is the user's district followed by the first six characters of the vendor
        ' cell, so the cell must hold at least six characters. For example, district "05" and cell
        ' "123456A" give "05123456".
        DoVendorSearch(TELTANORClass.UserDiNo & qgResults.GetCellValue(ECOL.colVendor, qgResults.GetCurrentRow).ToString.Substring(0, 6))

        _mainForm.DisplayStatus("Loading Transaction Data ...")
        ' The form offers batches once the district's batch environment is known (read once); with batching on,
        ' the open batches the data forms check a transaction's batch against are loaded with it.
        _BatchData.Search(CoreRoutines.GetFixedLengthString(TELTANORClass.UserDiNo, 2, "0"c, False) & CoreRoutines.GetFixedLengthString(TELTANORClass.UserYear, 2, "0"c, False), "02", "08")
        If _BatchData.booEnvironmentSet Then GetAllOpenBatches()

        '* default the search parameters to user's district and year.
        _APTMNTData.SearchParms.District = TELTANORClass.UserDiNo
        _APTMNTData.SearchParms.FiscalYear = TELTANORClass.UserYear

        ' Low and high numbers are equal, so the search covers only the one transaction on the
        ' current row.
        _APTMNTData.SearchParms.TNXLoNumber = qgResults.GetCellValue(ECOL.colItemNo, qgResults.GetCurrentRow)
        _APTMNTData.SearchParms.TNXHiNumber = _APTMNTData.SearchParms.TNXLoNumber

        If (TNXType = "PO") Then
            Dim poDistrict As String = TELTANORClass.UserDiNo
            Dim poFiscalYear As String = TELTANORClass.UserYear
            Dim poNumber As String = qgResults.GetCellValue(ECOL.colItemNo, qgResults.GetCurrentRow)
            Dim errorParams() As String = Nothing

            errorParams = _APTMNTData.APTMNTForm.PurchaseOrderRecord.PurchaseOrder(_MySocketProxy, poDistrict, poFiscalYear, poNumber)

            'Retry with no accounting and without deactivated records if record is not found
            If (errorParams Is Nothing) Then
                errorParams = _APTMNTData.APTMNTForm.PurchaseOrderRecord.PurchaseOrder(_MySocketProxy, poDistrict, poFiscalYear, poNumber, "Y")
            End If

            ' Any error strings returned are joined into the status bar, and the form is not
            ' opened.
            If (errorParams IsNot Nothing) Then
                _mainForm.DisplayStatus(Join(errorParams))
                Exit Sub
            End If

            _APTMNTData.ProcessAPTMNTPORecord()
        ElseIf (TNXType = "CL") Then
            Dim ClaimNo As String = qgResults.GetCellValue(ECOL.colItemNo, qgResults.GetCurrentRow)
            Dim OriginalYear As String = Nothing
            Dim ClaimYear As String = Nothing
            Dim fiscalYear As Integer = _mainForm.tcbFY.SelectedItem
            Dim priorFiscalYear As Integer = fiscalYear - 1
            ClaimYear = fiscalYear.ToString.Substring(2)
            OriginalYear = priorFiscalYear.ToString.Substring(2)

            ' When ShowEMDetail returns False, the method stops before the form is shown.
            If (Not _APTMNTData.ShowEMDetail(ClaimNo, ClaimYear, OriginalYear)) Then
                Exit Sub
            End If
        Else
            ' Any type other than PO or CL goes through the generic search, using the command
            ' GetTypeCmd maps from the type code.
            _APTMNTData.Search(_MySocketProxy, _APTMNTData.GetTypeCmd(TNXType), "01")
        End If

        If _APTMNTData IsNot Nothing Then
            Try
                '*  set mode
                _APTMNTMode = DATA_FORM_MODE.PROCESSING_MODE_NONE

                ' If the form reports it is not ready, the status is cleared and nothing is shown.
                If _APTMNTData.APTMNTForm.ReadyToProcessData = False Then
                    _mainForm.DisplayStatus("")
                    Exit Sub
                End If
                _mainForm.DisplayStatus("Opening detail ...")
                ' Data is put on the form before Show, so the form never appears empty.
                _APTMNTData.APTMNTForm.DisplayData()

                _APTMNTData.APTMNTForm.Show()
                _APTMNTData.APTMNTForm.BringToFront()

                CloseProgress()
                _mainForm.DisplayStatus("")
            Catch ex As Exception
                _mainForm.DisplayStatus(ex.Message)
            End Try
        Else
            _APTMNTData.APTMNTForm.AuditInfo = "***No Payment record found***"
            MsgBox("No payment record found", MsgBoxStyle.Exclamation)
            _mainForm.DisplayStatus("No payment record found")
            CloseProgress()
        End If
        ' Lets pending status and form painting run before control goes back to the caller.
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Builds one line such as "PO last updated &lt;date&gt; at &lt;time&gt; by  JDOE.  [Batch: 12;
    ''' Status: UNKNOWN] &lt;PO Held&gt;". The type comes from the loaded header record, not from
    ''' TNXType, and the batch part is added only when batching is in use.
    ''' </summary>
    Private Function GetAuditInfo(auditDate As Date, auditTime As Integer, auditID As String,
                                  batchNumber As String) As String

        Dim sb As New System.Text.StringBuilder

        ' get batch information
        GetBatchInfo(batchNumber)

        ' get batch environment

        If _currBatchEnvironment Is Nothing Then
            Try
                ' Only the first environment returned for the user's district and year is kept.
                _currBatchEnvironment = GlobalServerCalls.GetBatchEnvironments(_MySocketProxy,
                    New GlobalServerCalls.GetBatchEnvironmentParms(TELTANORClass.UserDiNo, TELTANORClass.UserYear, False))(0)

            Catch ex As Exception
                _currBatchEnvironment = Nothing
            End Try
        End If

        With sb
            Dim strTransactionType As String = _APTMNTData._APTMNTHeaderData.APTMNTHeader.AphdType
            .Append(strTransactionType & " last updated ")
            ' A zero date prints "<unknown date>" instead of a formatted date.
            If Not isZeroDate(auditDate) Then
                .Append(FormatTELTANORDateString(auditDate))
            Else
                .Append("<unknown date>")
            End If

            .Append(" at ")
            .Append(MakeTime(auditTime))

            .Append(" by  ")
            .Append(auditID)

            ' only show batch information if it exists
            If (_currBatchEnvironment IsNot Nothing AndAlso
                _currBatchEnvironment.BatchType <> GlobalServerCalls.BatchEnvironment.BatchTypes.NoBatching) Then

                .Append(".  [Batch: ")
                .Append(batchNumber)

                .Append("; Status: ")
                Dim batchStatus As GlobalServerCalls.BatchRecord.BatchStatus =
                    GlobalServerCalls.BatchRecord.BatchStatus.UNKNOWN
                Try
                    If _currBatch IsNot Nothing Then
                        batchStatus = _currBatch.Status
                    End If
                Catch ex As Exception
                    ' assume unknown batch status
                End Try
                .Append(batchStatus.ToString)

                .Append("]")
            End If

            ' The hold marker comes from the header's Y/N hold flag as read by HPYesNoToBoolean.
            If HPYesNoToBoolean(_APTMNTData._APTMNTHeaderData.APTMNTHeader.AphdHoldFlag) Then
                .Append(" <" & strTransactionType & " Held>")
            End If

        End With

        Return sb.ToString
    End Function

    ''' <summary>
    ''' Removes itself from the server-timeout notice, so it reacts to only one timeout per
    ''' subscription, then clears the processing flag and reports the timeout.
    ''' </summary>
    Private Sub HandleTimeout(ByVal sender As Object)
        Try
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch ex As Exception
            ' ignore any error, since most likely the code was already removed 
        End Try
        _IsProcessing = False
        _mainForm.DisplayStatus("Server timed out")
    End Sub


    ''' <summary>
    ''' Do this on a load event instead of in our 'public new' latter
    ''' </summary>
    Private Sub ucTMMoveHoldPaymentsResults_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Widths are restored before _MeLoaded is set, so a save cannot overwrite the stored
        ' widths with the designer defaults first.
        Me.RestoreColumnWidths()
        SetupGridColumnHeaderAlignments(Me.qgResults)
        _MeLoaded = True
    End Sub

    ''' <summary>
    ''' The array is sized to the column count and filled by column index, not display order, so
    ''' each width stays with its column even after columns are reordered.
    ''' </summary>
    Public Sub SaveColumnWidthsArray()
        If Not _MeLoaded Then
            Exit Sub
        End If

        If _APTMNTData Is Nothing Then
            Exit Sub
        End If

        If Me.qgResults.Columns.Count > 0 Then
            ReDim _APTMNTData.ucTMMoveHoldPaymentsResultsColumnWidths(Me.qgResults.Columns.Count - 1)
            Me.qgResults.GetColumnWidths().CopyTo(_APTMNTData.ucTMMoveHoldPaymentsResultsColumnWidths, 0)
        End If
    End Sub

    ''' <summary>
    ''' A zero entry keeps that column's current width, and entries beyond the grid's columns are
    ''' skipped. For example, {49, 0, 76} sets columns 0 and 2 and leaves column 1 as it is.
    ''' </summary>
    Public Sub RestoreColumnWidths()
        If _APTMNTData Is Nothing Then
            Exit Sub
        End If

        If Me.qgResults.Columns.Count = 0 Then
            Exit Sub
        End If

        If (_APTMNTData.ucTMMoveHoldPaymentsResultsColumnWidths Is Nothing) Then
            Exit Sub
        End If

        Dim ix As Integer = 0
        For Each columnwidth As Integer In _APTMNTData.ucTMMoveHoldPaymentsResultsColumnWidths
            If (columnwidth <> 0) Then
                If Me.qgResults.Columns.Count > ix Then
                    Me.qgResults.Columns(ix).Width = columnwidth
                End If
            End If
            ix += 1
        Next
    End Sub

    ''' <summary>
    ''' Gives the display header for a grid column name; colItemNo follows the current type (for
    ''' example "CL #"), and any unknown name is returned unchanged.
    ''' </summary>
    Public Function GetHeaderText(ByVal ColumnName As String) As String
        Select Case ColumnName
            Case "colItemNo"
                Return _TNXType & " #"
            Case "colDesc"
                Return "Description"
            Case "colVendor"
                Return "Vendor #"
            Case "colVendorName"
                Return "Vendor Name"
            Case "colBatch"
                Return "Batch #"
            Case "colInvoiceDate"
                Return "Invoice Date"
            Case "colDateEntered"
                Return "Date Entered"
            Case "colAuditID"
                Return "Audit ID"
            Case "colAuditDate"
                Return "Audit Date"
            Case "colHoldFlag"
                Return "Hold Flag"
            Case "colAmount"
                Return "$ Amount"
            Case "colRemoteReq"
                Return "RemoteReq"
            Case "colDatePrinted"
                Return "DatePrinted"
            Case "colSiteNo"
                Return "SiteNo"
            Case "colSiteDescription"
                Return "SiteDescription"
            Case "colItems"
                Return "Items"
            Case Else
                Return ColumnName
        End Select
    End Function

    ''' <summary>
    ''' Returns the type label plus the item number, for example "PO #" and "1234" give "PO #1234".
    ''' It returns "" when no row is current, and callers use that empty string as the test for
    ''' "nothing selected".
    ''' </summary>
    Public Function GetCurrentTNXNumber() As String

        With qgResults
            If (.CurrentRow Is Nothing OrElse .CurrentRow.Index = -1) Then
                Return ""
            End If

            Return GetHeaderText("colItemNo") & .GetCellValue(.Columns("colItemNo").Index, .CurrentRow.Index).ToString

        End With
    End Function

    ''' <summary>
    ''' Removing the control from its parent saves widths; attaching it to a parent restores them.
    ''' This keeps widths across moves between containers.
    ''' </summary>
    Private Sub ucTMMoveHoldPaymentsResults_ParentChanged(sender As Object, e As EventArgs) Handles MyBase.ParentChanged
        If Me.Parent Is Nothing Then
            Me.SaveColumnWidthsArray()
        Else
            Me.RestoreColumnWidths()
        End If
    End Sub


    ''' <summary>
    ''' Picks the visible columns for the current type. PO and CL show a right-aligned amount with
    ''' two decimals, and PO also shows its print and site columns. Any other type shows batch,
    ''' audit and hold columns and hides the amount.
    ''' </summary>
    Public Sub SetColumnsVisible()
        If (TNXType = "PO") Then
            Me.qgResults.Columns("colItemNo").Visible = True
            Me.qgResults.Columns("colDesc").Visible = False
            Me.qgResults.Columns("colVendor").Visible = True
            Me.qgResults.Columns("colVendorName").Visible = True
            Me.qgResults.Columns("colBatch").Visible = False
            Me.qgResults.Columns("colInvoiceDate").Visible = True
            Me.qgResults.Columns("colDateEntered").Visible = True
            Me.qgResults.Columns("colAuditID").Visible = False
            Me.qgResults.Columns("colAuditDate").Visible = False
            Me.qgResults.Columns("colHoldFlag").Visible = False
            Try
                Me.qgResults.Columns("colAmount").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                Me.qgResults.Columns("colAmount").DefaultCellStyle.Format = "N2"
            Catch ex As Exception
            End Try
            Me.qgResults.Columns("colAmount").Visible = True
            Me.qgResults.Columns("colRemoteReq").Visible = True
            Me.qgResults.Columns("colDatePrinted").Visible = True
            Me.qgResults.Columns("colSiteNo").Visible = True
            Me.qgResults.Columns("colSiteDescription").Visible = True
            Me.qgResults.Columns("colItems").Visible = True
        ElseIf (TNXType = "CL") Then
            Me.qgResults.Columns("colItemNo").Visible = True
            Me.qgResults.Columns("colDesc").Visible = True
            Me.qgResults.Columns("colVendor").Visible = True
            Me.qgResults.Columns("colVendorName").Visible = True
            Me.qgResults.Columns("colBatch").Visible = False
            Me.qgResults.Columns("colInvoiceDate").Visible = True
            Me.qgResults.Columns("colDateEntered").Visible = True
            Me.qgResults.Columns("colAuditID").Visible = False
            Me.qgResults.Columns("colAuditDate").Visible = False
            Me.qgResults.Columns("colHoldFlag").Visible = False
            Try
                Me.qgResults.Columns("colAmount").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                Me.qgResults.Columns("colAmount").DefaultCellStyle.Format = "N2"
            Catch ex As Exception
            End Try
            Me.qgResults.Columns("colAmount").Visible = True
            Me.qgResults.Columns("colRemoteReq").Visible = False
            Me.qgResults.Columns("colDatePrinted").Visible = False
            Me.qgResults.Columns("colSiteNo").Visible = False
            Me.qgResults.Columns("colSiteDescription").Visible = False
            Me.qgResults.Columns("colItems").Visible = False
        Else
            Me.qgResults.Columns("colItemNo").Visible = True
            Me.qgResults.Columns("colDesc").Visible = True
            Me.qgResults.Columns("colVendor").Visible = True
            Me.qgResults.Columns("colVendorName").Visible = True
            Me.qgResults.Columns("colBatch").Visible = True
            Me.qgResults.Columns("colInvoiceDate").Visible = True
            Me.qgResults.Columns("colDateEntered").Visible = True
            Me.qgResults.Columns("colAuditID").Visible = True
            Me.qgResults.Columns("colAuditDate").Visible = True
            Me.qgResults.Columns("colHoldFlag").Visible = True
            Me.qgResults.Columns("colAmount").Visible = False
            Me.qgResults.Columns("colRemoteReq").Visible = False
            Me.qgResults.Columns("colDatePrinted").Visible = False
            Me.qgResults.Columns("colSiteNo").Visible = False
            Me.qgResults.Columns("colSiteDescription").Visible = False
            Me.qgResults.Columns("colItems").Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Returns False when the user lacks AP access or no row is current; if either check throws,
    ''' the result is True.
    ''' </summary>
    Friend Function CanOpenItem() As Boolean
        Dim bRet As Boolean = True

        Try
            If _APTMNTUserSec.access_flagAP = False Then Return False
            If GetCurrentTNXNumber() = "" Then Return False
        Catch
        End Try

        Return bRet
    End Function

    ''' <summary>
    ''' The item's text and enabled state are rebuilt on each opening, so they always describe the
    ''' row current at that moment.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opened(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles ContextMenuStrip1.Opened
        Dim strTNXNumber As String = GetCurrentTNXNumber()

        If strTNXNumber <> "" Then
            Me.mnuOpenItem.Enabled = _APTMNTUserSec.access_flagAP
            Me.mnuOpenItem.Text = "Open " + strTNXNumber
        Else
            Me.mnuOpenItem.Enabled = False
            Me.mnuOpenItem.Text = "Open"
        End If
    End Sub


    ''' <summary>
    ''' Uses the same path as a double-click, but only when a row is current.
    ''' </summary>
    Private Sub mnuOpenItem_Click(sender As Object, e As EventArgs) Handles mnuOpenItem.Click
        If GetCurrentTNXNumber() <> "" Then
            GenerateAPInfo()
        End If
    End Sub


    ''' <summary>
    ''' Puts columns back in ECOL order; layout is suspended so the grid redraws once rather than
    ''' after each move.
    ''' </summary>
    Private Sub mnuDefaultColumnOrder_Click(sender As System.Object, e As System.EventArgs) Handles mnuDefaultColumnOrder.Click
        Try
            Me.qgResults.SuspendLayout()
            Me.qgResults.Columns("colItemNo").DisplayIndex = 0
            Me.qgResults.Columns("colDesc").DisplayIndex = 1
            Me.qgResults.Columns("colVendor").DisplayIndex = 2
            Me.qgResults.Columns("colVendorName").DisplayIndex = 3
            Me.qgResults.Columns("colBatch").DisplayIndex = 4
            Me.qgResults.Columns("colInvoiceDate").DisplayIndex = 5
            Me.qgResults.Columns("colDateEntered").DisplayIndex = 6
            Me.qgResults.Columns("colHoldFlag").DisplayIndex = 7
            Me.qgResults.Columns("colAuditID").DisplayIndex = 8
            Me.qgResults.Columns("colAuditDate").DisplayIndex = 9
            Me.qgResults.Columns("colAmount").DisplayIndex = 10
            Me.qgResults.Columns("colRemoteReq").DisplayIndex = 11
            Me.qgResults.Columns("colDatePrinted").DisplayIndex = 12
            Me.qgResults.Columns("colSiteNo").DisplayIndex = 13
            Me.qgResults.Columns("colSiteDescription").DisplayIndex = 14
            Me.qgResults.Columns("colItems").DisplayIndex = 15
            Me.qgResults.ResumeLayout()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Fixed default pixel widths for each column; widths are applied by column name, so column
    ''' order does not matter.
    ''' </summary>
    Private Sub mnuDefaultColumnWidths_Click(sender As System.Object, e As System.EventArgs) Handles mnuDefaultColumnWidths.Click
        Try
            Me.qgResults.SuspendLayout()
            Me.qgResults.Columns("colItemNo").Width = 49
            Me.qgResults.Columns("colDesc").Width = 250
            Me.qgResults.Columns("colVendor").Width = 76
            Me.qgResults.Columns("colVendorName").Width = 150
            Me.qgResults.Columns("colBatch").Width = 53
            Me.qgResults.Columns("colInvoiceDate").Width = 77
            Me.qgResults.Columns("colDateEntered").Width = 77
            Me.qgResults.Columns("colHoldFlag").Width = 58
            Me.qgResults.Columns("colAuditID").Width = 54
            Me.qgResults.Columns("colAuditDate").Width = 77
            Me.qgResults.Columns("colAmount").Width = 100
            Me.qgResults.Columns("colRemoteReq").Width = 73
            Me.qgResults.Columns("colDatePrinted").Width = 77
            Me.qgResults.Columns("colSiteNo").Width = 47
            Me.qgResults.Columns("colSiteDescription").Width = 150
            Me.qgResults.Columns("colItems").Width = 39
            Me.qgResults.ResumeLayout()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Sizes every column to fit its content; any grid error is ignored.
    ''' </summary>
    Private Sub mnuAutoSizeColumns_Click(sender As Object, e As EventArgs) Handles mnuAutoSizeColumns.Click
        With qgResults
            Try

                .AutoResizeColumns()
            Catch ex As Exception
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Sizes only the current cell's column to fit all of its cells; nothing happens when no cell
    ''' is current.
    ''' </summary>
    Private Sub mnuAutoSizeColumn_Click(sender As Object, e As EventArgs) Handles mnuAutoSizeColumn.Click, mnuAutoSizeColumn.Click
        With qgResults
            If .CurrentCell IsNot Nothing Then
                Try
                    .AutoResizeColumn(.CurrentCell.ColumnIndex, DataGridViewAutoSizeColumnMode.AllCells)
                Catch ex As Exception
                End Try
            End If
        End With
    End Sub

    ''' <summary>
    ''' Sizes every row's height to fit its cells.
    ''' </summary>
    Private Sub mnuAutoSizeRows_Click(sender As Object, e As EventArgs) Handles mnuAutoSizeRows.Click
        With qgResults
            Try
                .AutoResizeRows(DataGridViewAutoSizeRowsMode.AllCells)
            Catch ex As Exception
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Sizes only the current row, and does nothing when no row is current.
    ''' </summary>
    Private Sub mnuAutoSizeSelectedRow_Click(sender As Object, e As EventArgs) Handles mnuAutoSizeSelectedRow.Click
        With qgResults
            Try
                If (.CurrentRow Is Nothing OrElse .CurrentRow.Index < 0) Then
                    Exit Sub
                End If
                .AutoResizeRow(.CurrentRow.Index, DataGridViewAutoSizeRowMode.AllCells)
            Catch ex As Exception
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Acts only when the update is for this grid's type and the item is listed; the cell gets the
    ''' Y/N text from BooleanToHPYesNo. Errors are ignored.
    ''' </summary>
    Friend Sub UpdateHoldFlag(TransactionType As String, TnxNo As String, HoldFlag As Boolean)
        If TransactionType = Me.TNXType Then
            Try
                Dim lngRow As Integer = GetRowByTnxNo(TransactionType, TnxNo)

                If (lngRow < 0) Then
                    Exit Sub
                End If

                With qgResults
                    Dim colnumber As Integer = .Columns("colHoldFlag").Index
                    If colnumber = -1 Then
                        Exit Sub
                    End If

                    .SetCellValue(colnumber, lngRow, BooleanToHPYesNo(HoldFlag))
                End With
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Same matching rules as UpdateHoldFlag, writing the new batch number into the batch cell
    ''' instead.
    ''' </summary>
    Friend Sub UpdateBatchNo(TransactionType As String, TnxNo As String, BatchNo As String)
        If TransactionType = Me.TNXType Then
            Try
                Dim lngRow As Integer = GetRowByTnxNo(TransactionType, TnxNo)

                If (lngRow < 0) Then
                    Exit Sub
                End If

                With qgResults
                    Dim colnumber As Integer = .Columns("colBatch").Index
                    If colnumber = -1 Then
                        Exit Sub
                    End If

                    .SetCellValue(colnumber, lngRow, BatchNo)
                End With
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Scans the rows in order and returns the first row whose item-number text equals TnxNo
    ''' exactly (case-sensitive). It returns -1 for an empty grid, a different type or no match.
    ''' </summary>
    Friend Function GetRowByTnxNo(TransactionType As String, TnxNo As String) As Integer
        Try
            With qgResults
                If (.RowCount = 0) Then
                    Return -1
                End If

                If (TransactionType <> Me.TNXType) Then
                    Return -1
                End If

                For I As Integer = 0 To .RowCount - 1
                    If .GetCellValue(.Columns("colItemNo").Index, I) IsNot Nothing AndAlso .GetCellValue(.Columns("colItemNo").Index, I).ToString = TnxNo Then
                        Return I

                    End If
                Next
            End With

            Return -1
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Runs after each rebind, so header alignment, row numbers and row heights follow the new
    ''' data.
    ''' </summary>
    Private Sub qgResults_DataBindingComplete(sender As Object, e As DataGridViewBindingCompleteEventArgs) _
Handles qgResults.DataBindingComplete
        SetupGridColumnHeaderAlignments(Me.qgResults)
        NumberRows()
        qgResults.AutoResizeRows(DataGridViewAutoSizeRowsMode.AllCells)
    End Sub

    ''' <summary>
    ''' Focus entry and exit are handed to the shared grid helpers.
    ''' </summary>
    Private Sub qgResults_Enter(sender As Object, e As EventArgs) Handles qgResults.Enter
        TELTANORGridEnter(sender, e)
    End Sub

    Private Sub qgResults_Leave(sender As Object, e As EventArgs) Handles qgResults.Leave
        TELTANORGridLeave(sender, e)
    End Sub
    ''' <summary>
    ''' Labels each row header with its 1-based position, so the first row shows "1"; the labels do
    ''' not follow the data if it is re-sorted later.
    ''' </summary>
    Private Sub NumberRows()
        Try
            For Each r As DataGridViewRow In Me.qgResults.Rows
                r.HeaderCell.Value = (r.Index + 1).ToString
            Next
        Catch ex As Exception
        End Try
    End Sub


End Class
