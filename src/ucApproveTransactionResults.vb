' Shows a grid of transactions in which the user ticks rows and moves them from the searched
' status code to a new code picked from a drop-down. Setting SearchStatus drives the flow. It
' relabels the current-status caption, refills the drop-down with the target codes this user may
' change to, and re-evaluates the change button. On the button click the transition is checked
' again, GetUpdateSet builds one update item per ticked row, and APPTCDInfo.UpdateStatus applies
' the batch; its result code decides between offering a re-search and showing a warning. Column
' widths and display order are copied into _APPTCDData when the control loses its parent and
' reapplied when it gets one.
Partial Public Class ucApproveTransactionResults
    Private _IsProcessing As Boolean = False
    Private lngCurrentRow As Long
    Private lngTotalRow As Long
    Private _currBatchEnvironment As GlobalServerCalls.BatchEnvironment
    Private _currBatch As GlobalServerCalls.BatchRecord = Nothing
    Private _TNXType As String = ""
    ''' <summary>
    ''' Set only at the end of Load. Until then SaveColumnWidthsArray saves nothing, so a
    ''' ParentChanged that fires before loading completes cannot overwrite the stored layout.
    ''' </summary>
    Private _MeLoaded As Boolean = False
    ''' <summary>
    ''' Single-letter status code of the rows on show. LoadStatusCodes, EnableButton,
    ''' btnChangeStatus_Click and IsChangeToAllowed all branch on it. For codes outside T, R, X, N,
    ''' A, H and P, LoadStatusCodes leaves the drop-down untouched and EnableButton only reports the
    ''' code.
    ''' </summary>
    Private _SearchStatus As String
    ''' <summary>
    ''' Copied unchanged into the Di of every update item built by GetUpdateSet.
    ''' </summary>
    Private _CurrDi As String
    Private _CurrFY As String
    Private _ShowInfo As Boolean

    ''' <summary>
    ''' Setting the status has side effects in a fixed order. The caption is relabelled, the
    ''' drop-down is refilled for the new code, and only then does EnableButton judge the selection,
    ''' so it sees the new list rather than the old one.
    ''' </summary>
    Public Property SearchStatus() As String
        Get
            Return _SearchStatus
        End Get
        Set(ByVal Value As String)
            _SearchStatus = Value
            qlCurrentStatus.Text = "Current Status: " & StatusDesc(Value)
            LoadStatusCodes()
            EnableButton()
        End Set
    End Property
    ''' <summary>
    ''' Shows or hides the status caption, its label, the drop-down and the change button together.
    ''' It is write-only, so the current visibility has to be read from the controls themselves.
    ''' </summary>
    Public WriteOnly Property RecordsFound() As Boolean
        Set(ByVal Value As Boolean)
            qlCurrentStatus.Visible = Value
            TeltanorLabel3.Visible = Value
            qdlChangeStatus.Visible = Value
            btnChangeStatus.Visible = Value
        End Set
    End Property
    Public Property CurrDi() As String
        Get
            Return _CurrDi
        End Get
        Set(value As String)
            _CurrDi = value
        End Set
    End Property
    Public Property CurrFY() As String
        Get
            Return _CurrFY
        End Get
        Set(value As String)
            _CurrFY = value
        End Set
    End Property
    ''' <summary>
    ''' Stored upper-cased, e.g. "ap" is kept as "AP". Assigning Nothing makes ToUpper throw a
    ''' NullReferenceException.
    ''' </summary>
    Public Property TNXType() As String
        Get
            Return _TNXType
        End Get
        Set(ByVal Value As String)
            _TNXType = Value.ToUpper
        End Set
    End Property
    ''' <summary>
    ''' Because the Handles clauses below require qgResults to be a WithEvents field, assigning a
    ''' new grid here moves those event handlers to the new grid.
    ''' </summary>
    Public Property ResultsGrid() As TELTANORSystem.GUI.Controls.TELTANORGridNET
        ' Use this property to allow access to the results grid from outside
        ' this control
        Get
            Return qgResults
        End Get
        Set(ByVal Value As TELTANORSystem.GUI.Controls.TELTANORGridNET)
            qgResults = Value
        End Set
    End Property
    Public Property APBindingSource() As System.Windows.Forms.BindingSource
        Get
            Return _APBindingSource
        End Get
        Set(ByVal Value As System.Windows.Forms.BindingSource)
            _APBindingSource = Value
        End Set
    End Property
    ' Event for Grid Selection Changed
    Public Event GridSelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    ' Boolean for capturing when the selection is being programmatically changed and used to customize the behavior
    ' for highlighting the row selector.
    Private _ChangingSelection As Boolean
    ''' <summary>
    ''' A row or column index of -1 means the click landed on a header cell, so double-clicks on
    ''' column headers and row headers are ignored. The _ChangingSelection test also skips the call
    ''' while that flag is set.
    ''' </summary>
    Private Sub qgResults_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles qgResults.CellDoubleClick
        ' Determine if the user clicked on the row selector.
        If e.ColumnIndex <> -1 AndAlso e.RowIndex <> -1 AndAlso Not _ChangingSelection Then
            GenerateAPInfo()
        End If
    End Sub

    ''' <summary>
    ''' Ctrl+Enter opens the current row the same way a double-click does. Since = binds tighter
    ''' than And, the test reads as Control held and key equal to Enter. Any exception goes to the
    ''' main form's status line instead of propagating.
    ''' </summary>
    Private Sub qgResults_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles qgResults.KeyUp
        Try
            If e.Control And e.KeyCode = Keys.Enter Then
                If qgResults.GetCurrentRow >= 0 Then
                    ' Marking the key handled stops the grid from doing any further default
                    ' processing of this keystroke.
                    e.Handled = True
                    GenerateAPInfo()
                End If
            End If

        Catch ex As Exception
            EntryPoint._mainForm.DisplayStatus(ex.Message, "", False, False)
        End Try
    End Sub

    Private Sub qgResults_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles qgResults.SelectionChanged
        _ChangingSelection = True
        _ChangingSelection = False
    End Sub

    Friend Sub GenerateAPInfo()
    End Sub
    ''' <summary>
    ''' Hides the browser menu entry and its separator on every load. It then restores the saved
    ''' layout, fills the drop-down for the current status and aligns the headers. _MeLoaded is set
    ''' last of all.
    ''' </summary>
    Private Sub ucApproveTransactionResults_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        tcsmBrowser.Visible = False
        tsepBrowser.Visible = False

        ' When the application is read-only, both controls are disabled here. EnableButton repeats
        ' the writability check, so later status or selection changes cannot turn the button back
        ' on.
        If Not SystemSecurityManager.IsApplicationWritable Then
            btnChangeStatus.Enabled = False
            qdlChangeStatus.Enabled = False
        End If
        RestoreColumnWidths()
        LoadStatusCodes()
        ' Reads the Index of colAcctClass directly, so that column must already exist when the
        ' control loads.
        SetupGridColumnHeaderAlignments(qgResults, qgResults.Columns("colAcctClass").Index)
        _MeLoaded = True
    End Sub
    Public Sub SaveColumnWidthsArray()
        ' This sub calls the column width utility in the TELTANORGrid class to get a local
        ' array of the width of each column, which is then saved in the _APPTCDData object.
        If _MeLoaded Then
            If _APPTCDData Is Nothing Then
                Return
            End If

            ' Columns.Count is used as a Boolean, so any non-zero count passes. Both arrays are
            ' indexed by each column's position in Columns, not by where it is displayed. For
            ' example, with 19 columns both arrays get 19 entries, and entry 6 always describes
            ' Columns(6) wherever that column is shown.
            If qgResults.Columns.Count Then
                _APPTCDData.ucApproveTransactionResultsColumnWidths = New Int32(qgResults.Columns.Count - 1) {}
                ' CopyTo throws if GetColumnWidths returns more entries than the array sized from
                ' Columns.Count can hold.
                qgResults.GetColumnWidths.CopyTo(_APPTCDData.ucApproveTransactionResultsColumnWidths, 0)
                _APPTCDData.ucApproveTransactionResultsColumnDisplayIndices = New Int32(_APPTCDData.ucApproveTransactionResultsColumnWidths.Length - 1) {}
                With qgResults
                    For count As Int32 = 0 To .ColumnCount - 1
                        _APPTCDData.ucApproveTransactionResultsColumnDisplayIndices(count) = .Columns(count).DisplayIndex
                    Next
                End With
            End If
        End If
    End Sub
    Public Sub RestoreColumnWidths()
        ' This sub restores the column widths & column order stored in the
        ' _APPTCDData object to the actual columns in the grid.
        If _APPTCDData IsNot Nothing Then
            ' Read the saved width array from _APPTCDData into the width array in the actual grid.
            With _APPTCDData
                If qgResults.Columns.Count Then
                    Dim i As Int32
                    ' Restore column widths
                    If Not .ucApproveTransactionResultsColumnWidths Is Nothing Then
                        Dim widths As Int32() = .ucApproveTransactionResultsColumnWidths
                        For i = 0 To widths.Length - 1
                            ' A saved width of 0 counts as unset and is skipped. Entries past the
                            ' grid's current column count are ignored, so an array saved from a
                            ' wider grid applies without an index error.
                            If widths(i) <> 0 Then
                                If qgResults.Columns.Count > i Then
                                    qgResults.Columns.Item(i).Width = widths(i)
                                End If
                            End If
                        Next
                    End If
                    ' Restore column order
                    If Not .ucApproveTransactionResultsColumnDisplayIndices Is Nothing Then
                        Dim displayIndices As Int32() = .ucApproveTransactionResultsColumnDisplayIndices
                        For i = 0 To displayIndices.Length - 1
                            ' A saved display index of 0 is skipped as well, so the column saved
                            ' in first place keeps its current position. The other columns are
                            ' moved in Columns order, and each DataGridView move shifts the
                            ' display indices of the columns in between.
                            If displayIndices(i) <> 0 Then
                                If qgResults.Columns.Count > i Then
                                    qgResults.Columns.Item(i).DisplayIndex = displayIndices(i)
                                End If
                            End If
                        Next
                    End If
                End If
            End With
        End If
        ' Header height and row heights are re-fitted even when no layout was saved or the grid
        ' has no columns.
        qgResults.AutoResizeColumnHeadersHeight()
        qgResults.AutoResizeRows(DataGridViewAutoSizeRowsMode.AllCellsExceptHeaders)
    End Sub
    ''' <summary>
    ''' colAcctClass is left alone because its header text comes from APPTCDInfo.AcctClassHeaderText
    ''' in DataBindingComplete. Every other column takes its text from GetHeaderText.
    ''' </summary>
    Public Sub RestoreColumnHeaders()
        ' set defined header text
        For Each colGrid As DataGridViewColumn In qgResults.Columns
            If colGrid.Name <> "colAcctClass" Then
                colGrid.HeaderText = GetHeaderText(colGrid.Name)
            End If
        Next
    End Sub
    ''' <summary>
    ''' A name with no mapping comes back unchanged, e.g. "colFoo" gives "colFoo".
    ''' </summary>
    Public Function GetHeaderText(ByVal ColumnName As String) As String
        ' Map a column name to the column header for an AP grid.
        Select Case ColumnName
            Case "colChangeStatus" : Return "Change Status"
            Case "colTnxType" : Return "Ref Type"
            Case "colTnxNo" : Return "Ref No"
            Case "colTnxDate" : Return "Invoice Date"
            Case "colDescription" : Return "Description"
            Case "colLineNo" : Return "Line(s)"
            Case "colAcctClass" : Return "Account Class"
            Case "colStatus" : Return "Status (PO/CL)"
            Case "colAmount" : Return "$ Amount"
            Case "colLiq" : Return "$ Liquidated"
            Case "colVendorNo" : Return "Vendor No"
            Case "colVendorName" : Return "Vendor Name"
            Case "colPaymentDueDate" : Return "Due Date"
            Case "colUAmount" : Return "$ Use Tax"
            Case "colRecordNo" : Return "Record No"
            Case "colXDueDateStatus" : Return "Due Date Status"
            Case "colAuditID" : Return "Audit ID"
            Case "colAuditDate" : Return "Audit Date"
            Case "colAuditTime" : Return "Audit Time"
            Case Else : Return ColumnName
        End Select
    End Function
    ''' <summary>
    ''' With type "PO" and number "123" in the current row, the full form is "PO #123" and the
    ''' concise form is "123". With no current row both forms are "". A cell value of Nothing makes
    ''' ToString throw, which ShowPayablesDetail catches.
    ''' </summary>
    Public Function GetCurrentTNXNumber(Optional ByVal concise As Boolean = False) As String
        ' If concise is False, returns the concatenated TNX Type and TNX number columns in the grid.
        ' If Concise is True, returns only the TNX number.
        With qgResults
            If .CurrentRow Is Nothing OrElse .CurrentRow.Index = -1 Then
                Return ""
            Else
                Dim TNXType As String = .GetCellValue(.Columns("colTnxType").Index, .CurrentRow.Index).ToString
                Dim TNXNumber As String = .GetCellValue(.Columns("colTnxNo").Index, .CurrentRow.Index).ToString
                If concise Then
                    Return TNXNumber
                Else
                    Return TNXType & " #" & TNXNumber
                End If
            End If
        End With
    End Function
    ''' <summary>
    ''' All three outputs are cleared first, so a row index outside 0 to Rows.Count - 1 yields three
    ''' empty strings rather than whatever the caller passed in.
    ''' </summary>
    Public Sub GetTNXNumber(ByVal rowindex As Int32, ByRef ttypeOut As String, ByRef tnoOut As String, ByRef recordnoOut As String)
        ' Returns the TNX type and TNX number columns in the grid and the record no for the
        ' specified row.
        With qgResults
            tnoOut = ""
            ttypeOut = ""
            recordnoOut = ""
            If rowindex >= 0 AndAlso rowindex <= .Rows.Count - 1 Then
                ttypeOut = .GetCellValue(.Columns("colTnxType").Index, rowindex).ToString
                tnoOut = .GetCellValue(.Columns("colTnxNo").Index, rowindex).ToString
                recordnoOut = .GetCellValue(.Columns("colRecordNo").Index, rowindex).ToString
            End If
        End With
    End Sub
    ''' <summary>
    ''' Indices outside 0 to RowCount - 1 return False. Otherwise the tick cell is read through its
    ''' text form: a ticked box gives "True" and CBool returns True. Text that CBool cannot parse
    ''' raises an InvalidCastException.
    ''' </summary>
    Public Function IsChangeSelected(ByVal rowindex As Int32) As Boolean

        With qgResults
            If rowindex < 0 OrElse rowindex >= .RowCount Then
                Return False
            Else
                Return CBool(.GetCellValue(.Columns("colChangeStatus").Index, rowindex).ToString())
            End If
        End With
    End Function
    ''' <summary>
    ''' Makes two passes over the rows. The first counts ticked rows so the array is sized exactly,
    ''' and the second fills it in row order. For example, with rows 0 and 3 of 5 ticked, Count is 2
    ''' and ChangeItems(0) and ChangeItems(1) come from rows 0 and 3. When nothing is ticked it
    ''' returns Nothing, not an empty array.
    ''' </summary>
    Public Function GetUpdateSet() As APPTCDInfo.APPTCDUpdateItem()
        Dim ttype As String = ""
        Dim tnumb As String = ""
        Dim recordno As String = ""

        ' Count the number of selected rows which will be returned in
        ' the array.
        Dim Count As Int32
        For Each row As DataGridViewRow In qgResults.Rows
            If IsChangeSelected(row.Index) Then
                Count += 1
            End If
        Next

        ' Declare the array of items.
        If Count = 0 Then Return Nothing
        Dim ChangeItems(Count - 1) As APPTCDInfo.APPTCDUpdateItem
        Dim its As APPTCDInfo.APPTCDUpdateItem
        Dim i As Int32 = 0

        For Each row As DataGridViewRow In qgResults.Rows
            If IsChangeSelected(row.Index) Then
                GetTNXNumber(row.Index, ttype, tnumb, recordno)
                its = New APPTCDInfo.APPTCDUpdateItem
                ' Di, year, current status and target status are the same for every item; only the
                ' type, number and record number vary by row. The target comes from the
                ' drop-down's selected tag, so the selection must already be made when this runs.
                its.Di = CurrDi
                its.Yr = TELTANORSystem.TELTANORNetBase.TELTANORClass.UserYear
                its.CurrStatus = SearchStatus
                its.NewStatus = CType(GetSelectedTELTANORListItemTag(qdlChangeStatus), String)
                its.TnxNo = tnumb
                its.TnxType = ttype
                its.RecordNo = recordno
                ChangeItems(i) = its
                i += 1
            End If
        Next
        Return ChangeItems
    End Function
    ''' <summary>
    ''' Any failure is caught and yields "", the same as having no current row. Examples are an
    ''' unknown colname, for which Columns returns Nothing and reading Index throws, and a cell
    ''' value of Nothing.
    ''' </summary>
    Public Function GetCurrentCellValue(ByVal colname As String) As String
        Dim tstr As String = ""

        With qgResults
            If .CurrentRow Is Nothing OrElse .CurrentRow.Index = -1 Then
                Return ""
            Else
                Try
                    tstr = .GetCellValue(.Columns(colname).Index, .CurrentRow.Index).ToString
                Catch ex As Exception
                    tstr = ""
                End Try
            End If
            Return tstr
        End With
    End Function
    ''' <summary>
    ''' Leaving a parent saves the current layout into _APPTCDData and joining one reapplies it.
    ''' This lets the user's widths and column order survive the control being moved between
    ''' containers.
    ''' </summary>
    Private Sub ucApproveTransactionResults_ParentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ParentChanged
        If Parent Is Nothing Then
            SaveColumnWidthsArray()
        Else
            RestoreColumnWidths()
        End If
    End Sub
    ''' <summary>
    ''' The open-item entry and its separator are hidden each time the menu opens, whatever state
    ''' other code left them in.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opened(ByVal sender As Object, ByVal e As System.EventArgs) Handles ContextMenuStrip1.Opened
        mnuOpenItem.Visible = False
        ToolStripSeparator1.Visible = False
    End Sub
    Private Sub mnuOpenItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuOpenItem.Click
        ' An empty result from GetCurrentTNXNumber means there is no current row, so nothing is
        ' opened.
        If GetCurrentTNXNumber() <> "" Then
            GenerateAPInfo()
        End If
    End Sub
    ''' <summary>
    ''' Display indices are set in ascending order. A move to index k only shifts columns at k or
    ''' above, so each earlier placement stays intact. Columns not named here end up after position
    ''' 13. An exception, such as a missing name returning Nothing, is swallowed and leaves the
    ''' columns already moved in their new places.
    ''' </summary>
    Private Sub mnuDefaultColumnOrder_Click(sender As Object, e As EventArgs) Handles mnuDefaultColumnOrder.Click
        ' Puts the columns back in the default display order
        Try
            qgResults.SuspendLayout()

            qgResults.Columns("colChangeStatus").DisplayIndex = 0
            qgResults.Columns("colTnxType").DisplayIndex = 1
            qgResults.Columns("colTnxNo").DisplayIndex = 2
            qgResults.Columns("colTnxDate").DisplayIndex = 3
            qgResults.Columns("colDescription").DisplayIndex = 4
            qgResults.Columns("colLineNo").DisplayIndex = 5
            qgResults.Columns("colStatus").DisplayIndex = 6
            qgResults.Columns("colAmount").DisplayIndex = 7
            qgResults.Columns("colLiq").DisplayIndex = 8
            qgResults.Columns("colVendorNo").DisplayIndex = 9
            qgResults.Columns("colVendorName").DisplayIndex = 10
            qgResults.Columns("colPaymentDueDate").DisplayIndex = 11
            qgResults.Columns("colUAmount").DisplayIndex = 12
            qgResults.Columns("colRecordNo").DisplayIndex = 13
            qgResults.ResumeLayout()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Fixed pixel widths. Some differ from DefaultColumnWidth, e.g. colTnxType gets 62 here and 44
    ''' there. Columns not named keep their current width, and failures are swallowed the same way
    ''' as in the column-order reset.
    ''' </summary>
    Private Sub mnuDefaultColumnWidths_Click(sender As Object, e As EventArgs) Handles mnuDefaultColumnWidths.Click
        ' Sets the columns back to the default widths
        Try
            qgResults.SuspendLayout()

            qgResults.Columns("colChangeStatus").Width = 50
            qgResults.Columns("colTnxType").Width = 62
            qgResults.Columns("colTnxNo").Width = 52
            qgResults.Columns("colTnxDate").Width = 77
            qgResults.Columns("colDescription").Width = 200
            qgResults.Columns("colLineNo").Width = 45
            qgResults.Columns("colStatus").Width = 120
            qgResults.Columns("colAmount").Width = 67
            qgResults.Columns("colLiq").Width = 67
            qgResults.Columns("colVendorNo").Width = 76
            qgResults.Columns("colVendorName").Width = 150
            qgResults.Columns("colPaymentDueDate").Width = 77
            qgResults.Columns("colUAmount").Width = 77
            qgResults.Columns("colRecordNo").Width = 72

            qgResults.ResumeLayout()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' The no-argument AutoResizeColumns fits every column to all of its cells, headers included.
    ''' Any failure is ignored.
    ''' </summary>
    Private Sub mnuAutoSizeColumns_Click(sender As Object, e As EventArgs) Handles mnuAutoSizeColumns.Click
        ' Auto size all columns in the grid
        With qgResults
            Try
                .AutoResizeColumns()
            Catch ex As Exception
            End Try
        End With
    End Sub
    ''' <summary>
    ''' Does nothing when there is no current cell. Otherwise only that cell's column is fitted,
    ''' using every cell in it including the header.
    ''' </summary>
    Private Sub mnuAutoSizeColumn_Click(sender As Object, e As EventArgs) Handles mnuAutoSizeColumn.Click, mnuAutoSizeColumn.Click
        ' Autosize the currently selected column in the grid
        With qgResults
            If .CurrentCell Is Nothing Then
                Return
            End If
            Try
                .AutoResizeColumn(.CurrentCell.ColumnIndex, DataGridViewAutoSizeColumnMode.AllCells)
            Catch ex As Exception
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Every row is fitted to all of its cells, including its row header, which holds the number
    ''' written by NumberRows.
    ''' </summary>
    Private Sub mnuAutoSizeRows_Click(sender As Object, e As EventArgs) Handles mnuAutoSizeRows.Click
        ' Autosize all the rows in the grid
        With qgResults
            Try
                .AutoResizeRows(DataGridViewAutoSizeRowsMode.AllCells)
            Catch ex As Exception
            End Try
        End With
    End Sub
    ''' <summary>
    ''' Fits only the current row. The method returns quietly when there is none.
    ''' </summary>
    Private Sub mnuAutoSizeSelectedRow_Click(sender As Object, e As EventArgs) Handles mnuAutoSizeSelectedRow.Click
        ' Autosize the current row in the grid
        With qgResults
            Try
                If .CurrentRow Is Nothing OrElse .CurrentRow.Index < 0 Then
                    Return
                Else
                    .AutoResizeRow(.CurrentRow.Index, DataGridViewAutoSizeRowMode.AllCells)
                End If
            Catch ex As Exception
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Linear scan that returns the first row whose type text and number text both match exactly.
    ''' Case and spaces count, so type "PO" with number "12" matches neither "po"/"12" nor "PO"/"
    ''' 12". Cells whose value is Nothing are skipped before ToString is called.
    ''' </summary>
    Friend Function GetRowByTypeAndTnxNo(ByVal TransactionType As String, ByVal TnxNo As String) As Int32
        ' Returns row index in grid if the tnx no is in the grid, -1 if not.
        Try
            With qgResults
                If .RowCount = 0 Then Return -1

                For i = 0 To .RowCount - 1
                    If .GetCellValue(.Columns("colTnxType").Index, i) IsNot Nothing _
                      AndAlso .GetCellValue(.Columns("colTnxNo").Index, i) IsNot Nothing _
                      AndAlso .GetCellValue(.Columns("colTnxType").Index, i).ToString = TransactionType _
                      AndAlso .GetCellValue(.Columns("colTnxNo").Index, i).ToString = TnxNo Then
                        Return i
                    End If
                Next
                Return -1
            End With
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Uses the trimmed concise number of the current row. If there is one, it requests payables
    ''' detail with the Di text from the main form's approve-transaction combo and a two-digit year
    ''' taken from the row's date. Only a Nothing result is reported, in a message box.
    ''' </summary>
    Friend Sub ShowPayablesDetail()
        ' Get the payables detail for the current row in the grid
        Dim apidentifier As String = Nothing
        Dim tdi As String
        Try
            apidentifier = Trim$(GetCurrentTNXNumber(concise:=True))
        Catch ex As Exception
            Return
        End Try
        Dim tdate As DateTime
        Dim tyear As String
        ' If apidentifier cannot be found, just skip the lookup
        If Not String.IsNullOrEmpty(apidentifier) Then
            ' The date text is converted implicitly to DateTime. Empty or unparsable text raises
            ' an exception that is not caught here.
            tdate = GetCurrentCellValue("colTnxDate")
            tdi = EntryPoint._mainForm.ucApproveTransaction.qcbDiNo.Text
            ' The year is converted to text before Right is applied, so 2024 becomes "2024" and
            ' then "24".
            tyear = Microsoft.VisualBasic.Right(tdate.Year, 2)
            Dim getPayablesDetailParms As New PCL010Manager.GetPayablesDetailParms(tdi, tyear, apidentifier)
            If PCL010Manager.GetPayablesDetail(EntryPoint._MySocketProxy, getPayablesDetailParms) Is Nothing Then
                MsgBox("EP Detail record could not be obtained", MsgBoxStyle.Exclamation, "EP Detail couldn't be obtained")
                Return
            End If
        End If
    End Sub

    ''' <summary>
    ''' Without a filename, a temporary file name is created and ".html" is appended, so the path
    ''' ends in ".tmp.html". GetTempFileName also creates that .tmp file on disk. Errors go to the
    ''' main form's status line.
    ''' </summary>
    Friend Sub ShowBrowser(Optional ByVal filename As String = "")
        ' Opens a browser to show the current results
        Try
            Dim bFrm As New frmBrowser
            Dim tfilename As String = My.Computer.FileSystem.GetTempFileName() & ".html"

            If Not filename = "" Then
                tfilename = filename
            End If
            bFrm.LoadHTML(_APPTCDData.SearchDataDatasetAsHtml(tfilename))
        Catch ex As Exception
            EntryPoint._mainForm.DisplayStatus(ex.Message, "", False, False)

        End Try
    End Sub
    ''' <summary>
    ''' The candidate targets for each current code are fixed below and then filtered by the user's
    ''' ChangeToTypes, which must contain the code as a substring. For example, current "A" gives R,
    ''' H and P. With ChangeToTypes "HP", only H and P are added and neither is preselected. With
    ''' "H" alone, H is the only item and is selected.
    ''' </summary>
    Private Sub LoadStatusCodes()
        ' load status combobox with the codes for which the user is authorized to change the status to
        Dim authSearch As String = Trim(_APPTCDUserSec.SearchTypes)
        Dim authChange As String = Trim(_APPTCDUserSec.ChangeToTypes)
        Dim currTNXStatusCode As String = ""
        Dim statusListTemp() As String
        Dim li As TELTANORSystem.GUI.Controls.SharedClasses.TELTANORListItem
        Dim droppedwidth As Int32
        Dim newbtnleft As Int32

        Select Case SearchStatus
            Case "T", "R", "X"
                statusListTemp = {"N", "A"}
            Case "A"
                statusListTemp = {"R", "H", "P"}
            Case "N"
                statusListTemp = {"A"}
            Case "H"
                statusListTemp = {"R", "P"}
            Case "P"
                statusListTemp = {"H", "R"}
            Case Else
                ' Exits before Items.Clear, so for an unknown code the drop-down keeps its
                ' previous items.
                Exit Sub
        End Select

        With qdlChangeStatus
            .Items.Clear()
            For Each currTNXStatusCode In statusListTemp
                If Not authChange.Contains(currTNXStatusCode) Then Continue For
                li = New TELTANORSystem.GUI.Controls.SharedClasses.TELTANORListItem(StatusDesc(currTNXStatusCode), currTNXStatusCode)
                .AddItem(li)
            Next
            ' A single allowed target is preselected, so EnableButton can enable the button
            ' without the user picking anything.
            If .Items.Count = 1 Then
                .SelectedIndex = 0
            End If
        End With
        ' After SetDroppedWidth runs, the button is placed 10 pixels past the drop-down's right
        ' edge. For example, Left 200 and Width 150 put the button at 360.
        SetDroppedWidth(qdlChangeStatus, True)
        droppedwidth = qdlChangeStatus.Width
        newbtnleft = qdlChangeStatus.Left + droppedwidth + 10
        btnChangeStatus.Left = newbtnleft

    End Sub
    ''' <summary>
    ''' Checks run in order: a target must be chosen, it must differ from the current code, and
    ''' IsChangeToAllowed must accept the pair. Each failure writes a message to the status line and
    ''' stops. Only after all checks pass are the ticked rows collected and sent.
    ''' </summary>
    Private Sub btnChangeStatus_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnChangeStatus.Click
        ' Clears any earlier message so that only this attempt's outcome is shown.
        EntryPoint._mainForm.DisplayStatus("", "", False, False)
        Dim changeTo As String = CType(GetSelectedTELTANORListItemTag(qdlChangeStatus), String)

        If changeTo Is Nothing OrElse Trim(changeTo) = "" Then
            EntryPoint._mainForm.DisplayStatus("The 'change to' status has not been selected", "", False, False)
            Exit Sub
        End If
        If changeTo = SearchStatus Then
            EntryPoint._mainForm.DisplayStatus("The 'change to' status is the same as the current status", "", False, False)
            Exit Sub
        End If
        ' These descriptions only build the rejection messages below. The targets named for each
        ' code match LoadStatusCodes, EnableButton and IsChangeToAllowed, so changing a transition
        ' means editing all four together.
        Dim held As String = StatusDesc("H")
        Dim heldForAudit As String = StatusDesc("N")
        Dim approvedForAudit As String = StatusDesc("A")
        Dim returned As String = StatusDesc("R")
        Dim posted As String = StatusDesc("P")
        Dim changeto_allowed As String = " can only be changed to "
        Dim or_union As String = " or "
        Dim current_status As String = StatusDesc(SearchStatus)
        Select Case SearchStatus
            Case "T", "R", "X"
                If IsChangeToAllowed(SearchStatus, changeTo) = False Then
                    EntryPoint._mainForm.DisplayStatus(current_status & changeto_allowed & approvedForAudit & or_union & heldForAudit, "", False, False)
                    Exit Sub
                End If

            Case "N"
                If IsChangeToAllowed(SearchStatus, changeTo) = False Then
                    EntryPoint._mainForm.DisplayStatus(current_status & changeto_allowed & approvedForAudit, "", False, False)
                    Exit Sub
                End If

            Case "A"
                If IsChangeToAllowed(SearchStatus, changeTo) = False Then
                    EntryPoint._mainForm.DisplayStatus(current_status & changeto_allowed & returned & ", " & held & or_union & posted, "", False, False)
                    Exit Sub
                End If

            Case "H"
                If IsChangeToAllowed(SearchStatus, changeTo) = False Then
                    EntryPoint._mainForm.DisplayStatus(current_status & changeto_allowed & returned & or_union & posted, "", False, False)
                    Exit Sub
                End If
            Case "P"
                If IsChangeToAllowed(SearchStatus, changeTo) = False Then
                    EntryPoint._mainForm.DisplayStatus(current_status & changeto_allowed & held & or_union & returned, "", False, False)
                    Exit Sub
                End If
            Case Else
                EntryPoint._mainForm.DisplayStatus("unknown status " & SearchStatus, "", False, False)
                Exit Sub
        End Select
        ' Nothing here means no row has its tick set.
        Dim cSet As APPTCDInfo.APPTCDUpdateItem() = GetUpdateSet()

        If cSet Is Nothing OrElse cSet.Length = 0 Then
            EntryPoint._mainForm.DisplayStatus("No transactions have been selected to be changed", "", False, False)
            Exit Sub
        End If

        ' cSet is an array containing all of the transactions chosen.
        Dim Result_Message As String = ""
        ' UpdateStatus takes the whole batch at once and fills Result_Message. For result "03",
        ' the message is shown with Yes and No: Yes re-runs the "AP" search to refresh the grid,
        ' and No clicks the main form's exit menu item. Any other result shows the message as a
        ' warning.
        Select Case APPTCDInfo.UpdateStatus(cSet, Result_Message)
            Case "03"
                Select Case MessageBox.Show(Result_Message, "Change Status", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, "OK", "OK", "Exit Accounts Payable", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0)


                    Case DialogResult.Yes ' search again to refresh the grid with changes
                        EntryPoint._mainForm.cmdSearch("AP", "", True)
                    Case DialogResult.No ' exit
                        EntryPoint._mainForm.mnuExit.PerformClick()
                End Select

            Case Else
                ' Otherwise show the message as a warning
                MessageBox.Show(Result_Message, "Change Status", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1, "OK", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0)
                Exit Sub

        End Select
    End Sub
    ''' <summary>
    ''' Runs after every rebinding, and does nothing unless the tick column is present. The
    ''' record-number column is hidden but still read by GetTNXNumber. The three amount columns use
    ''' "N2", so 1234.5 shows as 1,234.50 under an English culture.
    ''' </summary>
    Private Sub qgResults_DataBindingComplete(sender As Object, e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles qgResults.DataBindingComplete
        If qgResults.Columns("colChangeStatus") Is Nothing Then Return
        qgResults.Editable = True
        If qgResults.Columns("colRecordNo") IsNot Nothing Then
            qgResults.Columns("colRecordNo").Visible = False
        End If

        Dim alignright As New DataGridViewCellStyle
        alignright.Alignment = DataGridViewContentAlignment.MiddleRight
        Dim aligncenter As New DataGridViewCellStyle
        aligncenter.Alignment = DataGridViewContentAlignment.MiddleCenter
        Dim amountformat As New DataGridViewCellStyle
        amountformat.Alignment = DataGridViewContentAlignment.MiddleRight
        amountformat.Format = "N2"


        If qgResults.Columns("colTnxType") IsNot Nothing Then
            qgResults.Columns("colTnxType").DefaultCellStyle = aligncenter
        End If
        If qgResults.Columns("colLineNo") IsNot Nothing Then
            qgResults.Columns("colLineNo").DefaultCellStyle = alignright
        End If
        If qgResults.Columns("colAmount") IsNot Nothing Then
            qgResults.Columns("colAmount").DefaultCellStyle = amountformat
        End If
        If qgResults.Columns("colLiq") IsNot Nothing Then
            qgResults.Columns("colLiq").DefaultCellStyle = amountformat
        End If
        If qgResults.Columns("colUAmount") IsNot Nothing Then
            qgResults.Columns("colUAmount").DefaultCellStyle = amountformat
        End If

        ' colAcctClass uses 8-point Courier New, with 3 pixels of left padding in its cells and
        ' none in its header. Its header text comes from APPTCDInfo.
        Dim aligncourierheader As New DataGridViewCellStyle
        aligncourierheader.Font = New Font("Courier New", 8)
        aligncourierheader.Padding = New Padding(0, 0, 0, 0)
        Dim aligncourier As New DataGridViewCellStyle
        aligncourier.Font = New Font("Courier New", 8)
        aligncourier.Padding = New Padding(3, 0, 0, 0)

        If qgResults.Columns("colAcctClass") IsNot Nothing Then
            qgResults.Columns("colAcctClass").HeaderCell.Style = aligncourierheader
            qgResults.Columns("colAcctClass").HeaderText = APPTCDInfo.AcctClassHeaderText
            qgResults.Columns("colAcctClass").DefaultCellStyle = aligncourier
        End If
        ' Reads colAcctClass.Index directly, so whenever the tick column is bound, colAcctClass
        ' must be bound too.
        SetupGridColumnHeaderAlignments(qgResults, qgResults.Columns("colAcctClass").Index)
        ' Only cell 0 of each row stays editable. That is the first column by Columns position,
        ' not by display order. Every other cell becomes read-only, so the Editable flag set above
        ' only lets the user toggle ticks.
        For Each Row As DataGridViewRow In qgResults.Rows
            Row.Cells(0).ReadOnly = False
            For gridcolumncnt As Int32 = 1 To qgResults.Columns.Count - 1
                Row.Cells(gridcolumncnt).ReadOnly = True
            Next
        Next

        NumberRows()
        ' Unlike RestoreColumnWidths, rows are fitted here with their row headers included, so the
        ' new row numbers fit.
        qgResults.AutoResizeRows(DataGridViewAutoSizeRowsMode.AllCells)
    End Sub
    Private Sub qgResults_Enter(sender As System.Object, e As System.EventArgs) Handles qgResults.Enter
        TELTANORGridEnter(sender, e)
    End Sub

    Private Sub qgResults_Leave(sender As System.Object, e As System.EventArgs) Handles qgResults.Leave
        TELTANORGridLeave(sender, e)
    End Sub
    Private Sub NumberRows()
        ' Number the rows in the grid
        Try
            For Each row As DataGridViewRow In qgResults.Rows
                ' Row headers are numbered from 1, e.g. row index 0 is labelled "1", and are
                ' rewritten on every bind.
                row.HeaderCell.Value = (row.Index + 1).ToString
            Next
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Every status description this control shows, in captions, list items, tooltips and messages,
    ''' goes through this single lookup.
    ''' </summary>
    Private Function StatusDesc(ByVal statuscode As String) As String
        Return APPTCDInfo.DueDateStatusDesc(statuscode)
    End Function
    ''' <summary>
    ''' Puts a sentence naming the allowed targets for the current code on the drop-down's tooltip.
    ''' Codes without a case here set an empty tooltip.
    ''' </summary>
    Private Sub SetTooltip()
        Dim held As String = StatusDesc("H")
        Dim approvedForAudit As String = StatusDesc("A")
        Dim returned As String = StatusDesc("R")
        Dim archived As String = StatusDesc("P")
        Dim ChangeStatusAllowedFrom As String = ""
        Dim current_status As String = StatusDesc(SearchStatus)

        Select Case SearchStatus
            Case "T", "R", "X"
                ChangeStatusAllowedFrom = current_status & " can be changed to " & approvedForAudit
            Case "A"
                ChangeStatusAllowedFrom = current_status & " can be changed to " & held & " or " & archived
            Case "H"
                ChangeStatusAllowedFrom = current_status & " can be changed to " & returned & " or " & archived
            Case "P"
                ChangeStatusAllowedFrom = current_status & " can be changed to " & held & " or " & returned
            Case Else
                ChangeStatusAllowedFrom = ""
        End Select

        ToolTip1.SetToolTip(qdlChangeStatus, ChangeStatusAllowedFrom)

    End Sub

    ''' <summary>
    ''' Re-evaluates the button each time a different target is picked.
    ''' </summary>
    Private Sub qdlChangeStatus_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles qdlChangeStatus.SelectedIndexChanged
        EnableButton()
    End Sub
    ''' <summary>
    ''' The button is off whenever no target is selected or the application is read-only. Otherwise
    ''' it is on only for the pairs IsChangeToAllowed accepts; e.g. from "N", only "A" enables it.
    ''' For an unknown current code, the button keeps its previous state and the code is reported on
    ''' the status line.
    ''' </summary>
    Private Sub EnableButton()
        Dim changetocode As String = CType(GetSelectedTELTANORListItemTag(qdlChangeStatus), String)
        If changetocode Is Nothing OrElse Not SystemSecurityManager.IsApplicationWritable Then
            btnChangeStatus.Enabled = False
            Exit Sub
        End If
        Select Case SearchStatus
            Case "T", "R", "X"
                btnChangeStatus.Enabled = (changetocode = "A" OrElse changetocode = "N")
            Case "N"
                btnChangeStatus.Enabled = changetocode = "A"
            Case "A"
                btnChangeStatus.Enabled = (changetocode = "H" OrElse changetocode = "P" OrElse changetocode = "R")
            Case "H"
                btnChangeStatus.Enabled = (changetocode = "R" Or changetocode = "P")
            Case "P"
                btnChangeStatus.Enabled = (changetocode = "H" Or changetocode = "R")
            Case Else
                EntryPoint._mainForm.DisplayStatus("unknown status " & SearchStatus, "", False, False)
        End Select

    End Sub
    ''' <summary>
    ''' Blank targets are rejected first, because every string Contains the empty string. Membership
    ''' is then a substring test on the allowed letters; e.g. from "H", "P" passes and "A" fails.
    ''' </summary>
    Private Function IsChangeToAllowed(ByVal fromstatus As String, ByVal tostatus As String) As Boolean

        If Trim(tostatus) = "" Then Return False


        Select Case fromstatus
            Case "T", "R", "X"
                Return "AN".Contains(tostatus)
            Case "N"
                Return "A".Contains(tostatus)
            Case "A"
                Return "HPR".Contains(tostatus)
            Case "H"
                Return "RP".Contains(tostatus)
            Case "P"
                Return "HR".Contains(tostatus)
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Names not listed get 100 pixels.
    ''' </summary>
    Public Function DefaultColumnWidth(ByVal colName As String) As Int32
        ' Returns the default column width for a column in the grid.
        Select Case colName
            Case "colChangeStatus" : Return 50
            Case "colTnxType" : Return 44
            Case "colTnxNo" : Return 52
            Case "colTnxDate" : Return 77
            Case "colDescription" : Return 134
            Case "colLineNo" : Return 45
            Case "colAcctClass" : Return 301
            Case "colStatus" : Return 98
            Case "colAmount" : Return 67
            Case "colLiq" : Return 67
            Case "colUAmount" : Return 72
            Case "colVendorNo" : Return 54
            Case "colVendorName" : Return 135
            Case "colPaymentDueDate" : Return 77
            Case "colXDueDateStatus" : Return 100
            Case "colAuditID" : Return 60
            Case "colAuditDate" : Return 70
            Case "colAuditTime" : Return 57
            Case "colRecordNo" : Return 72
            Case Else : Return 100
        End Select
    End Function
    ''' <summary>
    ''' Each of the 19 listed names gets its own position from 0 to 18. Any other name maps to 0,
    ''' the same as colChangeStatus.
    ''' </summary>
    Public Function DefaultColumnDisplayIndex(ByVal colName As String) As Int32
        ' Returns the default column index for a column in the grid.
        Select Case colName
            Case "colChangeStatus" : Return 0
            Case "colTnxType" : Return 1
            Case "colTnxNo" : Return 2
            Case "colTnxDate" : Return 3
            Case "colDescription" : Return 4
            Case "colLineNo" : Return 5
            Case "colAcctClass" : Return 6
            Case "colStatus" : Return 7
            Case "colAmount" : Return 8
            Case "colLiq" : Return 9
            Case "colUAmount" : Return 10
            Case "colVendorNo" : Return 11
            Case "colVendorName" : Return 12
            Case "colPaymentDueDate" : Return 13
            Case "colXDueDateStatus" : Return 14
            Case "colAuditID" : Return 15
            Case "colAuditDate" : Return 16
            Case "colAuditTime" : Return 17
            Case "colRecordNo" : Return 18
            Case Else : Return 0
        End Select
    End Function
    ''' <summary>
    ''' One handler serves both menu items. The sender's name picks True for check-all or False for
    ''' check-none, and any other sender does nothing. Each row's tick is set separately, and a row
    ''' whose cell cannot be set is skipped silently.
    ''' </summary>
    Private Sub mnuCheckAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles mnuCheckAll.Click, mnuCheckNone.Click

        Dim SelectOn As Boolean


        Dim tsi As ToolStripItem = TryCast(sender, ToolStripItem)
        If tsi IsNot Nothing Then

            Select Case tsi.Name
                Case mnuCheckAll.Name
                    SelectOn = True
                Case mnuCheckNone.Name
                    SelectOn = False
                Case Else
                    Exit Sub
            End Select
            For Each dr As DataGridViewRow In qgResults.Rows
                Try
                    dr.Cells("colChangeStatus").Value = SelectOn
                Catch ex As Exception
                End Try
            Next
        End If
    End Sub

    Private Sub tcsmBrowser_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tcsmBrowser.Click
        ' Called without a filename, so ShowBrowser writes to a new temporary .html file.
        ShowBrowser()
    End Sub
End Class
