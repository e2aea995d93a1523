' Handles the toolbar, menu, grid and lifetime events of a form that shows the payment lines of
' one payables record in the qgPV grid. Mode buttons set Me.Mode. A click on a grid row copies
' that row's Tag record into CurrEMPaymentRecord and its index into CurrTransactionLineIdx, then
' opens the line dialog through ShowEMPaymentMaintenanceScreen. When that dialog reports a change
' or closes, this form is marked dirty, saved, or moved back to Inspect mode. The navigation
' buttons move the current row in the main window's payables search results and ask that control
' to show the record, while Load and FormClosing restore and save the grid's column widths and the
' window's location.
Imports TELTANORSystem.ConstantsAndStructures

Partial Public Class frmPCL020Info
    Inherits System.Windows.Forms.Form
    Implements IDataForm

#Region "IDataFormEvents"

#End Region

    ''' <summary>
    ''' The toolbar button and the menu item both route here, and only the menu item's Enabled state
    ''' is tested, so a disabled menu item also blocks the toolbar click.
    ''' </summary>
    Private Sub tsbChange_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbChange.Click, ChangeMenuItem.Click
        ' pass control to the FormMode Property for processing
        If ChangeMenuItem.Enabled Then
            DisplayStatus("")
            Me.Mode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.CHANGE_MODE
            ' A line dialog already open (in Inspect) is opened again on its line in change mode.
            If _ChangeFormShowing Then ShowEMPaymentMaintenanceScreen()
        End If
    End Sub
    ''' <summary>
    ''' Uses the same gate as the Change handler: the menu item's Enabled state decides whether the
    ''' mode switch happens.
    ''' </summary>
    Private Sub tsbInspect_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbInspect.Click, InspectMenuItem.Click
        ' pass control to the FormMode Property for processing
        If InspectMenuItem.Enabled Then
            DisplayStatus("")
            Me.Mode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.INSPECT_MODE
        End If
    End Sub

    Private Sub ExitMenuItem_Click(sender As Object, e As EventArgs) Handles ExitMenuItem.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Opens the line dialog only for rows whose record Tag reads "A". CurrTransactionLineIdx is
    ''' set before that check, so it changes even when the method exits without opening anything. A
    ''' negative index does nothing.
    ''' </summary>
    Private Sub EditUnaddedLine(rowIDX As Integer)
        If rowIDX >= 0 Then
            Try
                CurrTransactionLineIdx = rowIDX
                ' See if this row is an added line
                Dim CurrTranRow As PCL020Manager.EMPaymentRecord = Nothing
                Try
                    ' A Tag of another type or a row index out of range throws here; the error is
                    ' swallowed and CurrTranRow stays Nothing, so the check below exits.
                    CurrTranRow = CType(qgPV.Rows(rowIDX).Tag, PCL020Manager.EMPaymentRecord)
                Catch expnew As Exception
                End Try

                ' A record with no Value.Tag, or one whose text is anything other than exactly
                ' "A", leaves the dialog closed.
                If CurrTranRow Is Nothing OrElse CurrTranRow.Value.Tag Is Nothing OrElse Not CurrTranRow.Value.Tag.ToString = "A" Then Exit Sub

                Me.CurrEMPaymentRecord = CurrTranRow
                ShowEMPaymentMaintenanceScreen()
            Catch ex As Exception
                'Do Nothing
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Works only in Add mode and only for "A"-tagged rows. It removes the element at RowIDX from
    ''' the EMPayments array, which relies on grid rows being in the same order as the array.
    ''' Example: with 4 elements and RowIDX 1, slot 1 takes element 2 and slot 2 takes element 3,
    ''' leaving 0, 2, 3.
    ''' </summary>
    Private Sub RemoveUnaddedLine(RowIDX As Integer)
        If RowIDX >= 0 AndAlso Me.Mode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.ADD_MODE Then
            Try
                ' See if this row is an added line
                Dim CurrTranRow As PCL020Manager.EMPaymentRecord = Nothing
                Try
                    CurrTranRow = CType(qgPV.Rows(RowIDX).Tag, PCL020Manager.EMPaymentRecord)
                Catch expnew As Exception
                End Try

                If CurrTranRow Is Nothing OrElse CurrTranRow.Value.Tag Is Nothing OrElse Not CurrTranRow.Value.Tag.ToString = "A" Then Exit Sub

                Dim Idx As Integer
                ' Shifts each element after RowIDX one slot to the left. The loop stops at Length
                ' - 2 so Idx + 1 never passes the last element.
                For Idx = 0 To Me.CurrEMPaymentRecords.EMPayments.Length - 2
                    If Idx >= RowIDX Then
                        Me.CurrEMPaymentRecords.EMPayments(Idx) = Me.CurrEMPaymentRecords.EMPayments(Idx + 1)
                    End If
                Next

                ' Drops the last slot, which is a duplicate after the shift. A one-element array
                ' is redimensioned to upper bound -1 and becomes empty.
                ReDim Preserve Me.CurrEMPaymentRecords.EMPayments(Me.CurrEMPaymentRecords.EMPayments.Length - 2)

            Catch ex As Exception
                'Do Nothing
            End Try
        End If
    End Sub

    Private Sub qgPV_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles qgPV.CellDoubleClick

    End Sub

    Private Sub qgPV_CellMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles qgPV.CellMouseClick
        If Not _ChangeFormShowing AndAlso Not tsbChange.Enabled Then
            Select Case Me.Mode
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Header clicks report -1 for the row or column and are ignored. Any mouse button, including
    ''' the right one, makes the row under the pointer current, which also raises RowEnter and
    ''' updates the delete controls.
    ''' </summary>
    Private Sub qgPV_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles qgPV.CellMouseDown
        Try
            If e.RowIndex = -1 OrElse e.ColumnIndex = -1 Then Exit Sub

            qgPV.Rows(e.RowIndex).Selected = True
            qgPV.CurrentCell = qgPV.Rows(e.RowIndex).Cells(Me.colStatus.Index)
        Catch ex As Exception
            'Do nothing
        End Try
    End Sub

    ''' <summary>
    ''' Only left clicks on a cell or a row header count. What happens next depends on the mode; a
    ''' row without a record in its Tag opens nothing.
    ''' </summary>
    Private Sub qgPV_MouseClick(sender As Object, e As MouseEventArgs) Handles qgPV.MouseClick
        If e.Button <> Windows.Forms.MouseButtons.Left Then Exit Sub

        ' Get the row and column the user clicked
        Dim hti As DataGridView.HitTestInfo = Me.qgPV.HitTest(e.X, e.Y)

        ' Make sure they clicked on a cell or an unselected row
        If Not (hti.Type = DataGridViewHitTestType.Cell _
                OrElse hti.Type = DataGridViewHitTestType.RowHeader) Then Exit Sub

        ' Perform a function based on the current form mode
        Select Case Me.Mode()
            ' The Inspect and Change branches load the clicked row's record and index in the same
            ' way and then open the dialog.
            Case TELTANOREnumerations.DATA_FORM_MODE.INSPECT_MODE

                Dim CurrTranRow As PCL020Manager.EMPaymentRecord = Nothing
                Try
                    CurrTranRow = CType(qgPV.Rows(hti.RowIndex).Tag, PCL020Manager.EMPaymentRecord)
                Catch expnew As Exception
                End Try

                ' Create the item to edit
                If CurrTranRow Is Nothing Then Exit Sub
                Me.CurrEMPaymentRecord = CurrTranRow

                'Show the maintenance screen
                Me.CurrTransactionLineIdx = hti.RowIndex
                ShowEMPaymentMaintenanceScreen()

            Case TELTANOREnumerations.DATA_FORM_MODE.CHANGE_MODE
                Dim CurrTranRow As PCL020Manager.EMPaymentRecord = Nothing
                Try
                    CurrTranRow = CType(qgPV.Rows(hti.RowIndex).Tag, PCL020Manager.EMPaymentRecord)
                Catch expnew As Exception
                End Try

                ' Create the item to edit
                If CurrTranRow Is Nothing Then Exit Sub
                Me.CurrEMPaymentRecord = CurrTranRow
                Me.CurrTransactionLineIdx = hti.RowIndex

                ShowEMPaymentMaintenanceScreen()
            ' In Add mode the user is asked first whether to leave Add for Inspect. Whether or not
            ' the switch is accepted, a row with a record still opens the dialog.
            Case TELTANOREnumerations.DATA_FORM_MODE.ADD_MODE
                ' Enter inspectmode
                If ConfirmChangeOfMode(TELTANOREnumerations.DATA_FORM_MODE.ADD_MODE, TELTANOREnumerations.DATA_FORM_MODE.INSPECT_MODE) Then
                    Me.Mode = TELTANOREnumerations.DATA_FORM_MODE.INSPECT_MODE
                End If

                Dim CurrTranRow As PCL020Manager.EMPaymentRecord = Nothing
                Try
                    CurrTranRow = CType(qgPV.Rows(hti.RowIndex).Tag, PCL020Manager.EMPaymentRecord)
                Catch expnew As Exception
                End Try

                ' Create the item to edit
                If CurrTranRow IsNot Nothing Then
                    Me.CurrEMPaymentRecord = CurrTranRow
                    Me.CurrTransactionLineIdx = hti.RowIndex
                    ShowEMPaymentMaintenanceScreen()
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Shows a hand cursor over exactly the areas that qgPV_MouseClick responds to (cells and row
    ''' headers), and the default cursor everywhere else.
    ''' </summary>
    Private Sub qgPV_MouseMove(sender As Object, e As MouseEventArgs) Handles qgPV.MouseMove
        ' Get the row and column the user clicked
        Dim hti As DataGridView.HitTestInfo = Me.qgPV.HitTest(e.X, e.Y)

        If hti.Type = DataGridViewHitTestType.Cell _
            OrElse hti.Type = DataGridViewHitTestType.RowHeader Then
            Me.qgPV.Cursor = Cursors.Hand
        Else
            Me.qgPV.Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' The toolbar delete button, the delete menu item and the line delete item all follow
    ''' CanDeleteCurrentRecord for the row being entered, taken from the event's row index.
    ''' </summary>
    Private Sub qgPV_RowEnter(sender As Object, e As DataGridViewCellEventArgs) Handles qgPV.RowEnter
        tsbDelete.Enabled = Me.CanDeleteCurrentRecord(e.RowIndex)
        DeleteRecordMenuItem.Enabled = tsbDelete.Enabled
        mnuDeleteLine.Enabled = tsbDelete.Enabled
    End Sub

    Private Sub qgPV_RowPostPaint(sender As Object, e As DataGridViewRowPostPaintEventArgs) Handles qgPV.RowPostPaint
        Using b As SolidBrush = New SolidBrush(qgPV.RowHeadersDefaultCellStyle.ForeColor)
            ' Draws a 1-based row number in the row header, 15 pixels right of and 3 pixels below
            ' the row's top-left corner; row index 0 shows "1". The brush is disposed after each
            ' paint by the Using block.
            e.Graphics.DrawString((e.RowIndex + 1).ToString(), e.InheritedRowStyle.Font, b, e.RowBounds.Location.X + 15, e.RowBounds.Location.Y + 3)
        End Using
    End Sub
    ''' <summary>
    ''' Switches to Add mode and opens the dialog for a new line. The add controls are then set from
    ''' IsApplicationWritable, so they end up enabled only when the application is writable,
    ''' whatever the mode change left them as.
    ''' </summary>
    Private Sub tsbAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbAdd.Click, AddRecordMenuItem.Click
        If AddRecordMenuItem.Enabled Then
            Me.Mode = TELTANOREnumerations.DATA_FORM_MODE.ADD_MODE
            DisplayStatus("")
            ShowEMPaymentMaintenanceScreen()
            tsbAdd.Enabled = SystemSecurityManager.IsApplicationWritable
            AddRecordMenuItem.Enabled = SystemSecurityManager.IsApplicationWritable
        End If
    End Sub
    Private Sub tsbDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbDelete.Click, DeleteRecordMenuItem.Click
        ' Just call the delete function
        If DeleteRecordMenuItem.Enabled Then
            DisplayStatus("")
            Dim StatusMsg As String
            If Me.DeleteData() Then
                ' The status message is read before RefreshData, so the message left by the delete
                ' is the one shown after the reload. When DeleteData returns False, nothing is
                ' reloaded.
                StatusMsg = _SSManager.getStatusMessage
                Me.RefreshData()
                Me.DisplayStatus(StatusMsg)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Undoes the Load setup: the window menu entry is removed by passing True to WindowMenu_Add,
    ''' and the key-up handlers are detached. An error while detaching them is ignored.
    ''' </summary>
    Private Sub frmPCL020Info_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        RaiseEvent DataFormClosed(sender, e)

        ' Remove the excel code
        WindowMenu_Add(Me, "", True)
        Try
            RemoveHandlersForTELTANORTextBoxKeyup(Me)
        Catch ex As Exception

        End Try
    End Sub 'Evt: Form Closed 

    Private Sub frmPCL020Info_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) _
                Handles Me.FormClosing
        RaiseEvent DataFormClosing(sender, e)

        ' Location and size are saved only while the window is in Normal state. When it is
        ' maximized or minimized, a local empty string is passed in place of frmPCL020LocSize, so
        ' only the column widths are saved to their setting.
        If Me.WindowState = FormWindowState.Normal Then
            Try
                SaveColumnWidthsLocSize(Me, qgPV, frmPCL020ColumnWidths, frmPCL020LocSize, Nothing, Nothing)
            Catch ex As Exception
                ' do nothing
            End Try
        Else
            Try
                Dim strtemp As String = ""
                SaveColumnWidthsLocSize(Me, qgPV, frmPCL020ColumnWidths, strtemp, Nothing, Nothing)
            Catch ex As Exception
                ' do nothing
            End Try
        End If

    End Sub 'Evt: Form Closing 

    Private Sub frmPCL020Info_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'Excel menu code
        If Not WindowMenu_Add(Me, "Payable", False) Then
            ' doesn't matter
        End If

        ' Restores the saved column widths and window location before the header styles below are
        ' applied.
        SetupColumnsLocSize(Me, qgPV, frmPCL020ColumnWidths, frmPCL020LocSize, Nothing, Nothing)
        Try
            With qgPV
                ' Format the columns
                Dim RightAligned As DataGridViewCellStyle = .ColumnHeadersDefaultCellStyle.Clone
                RightAligned.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns.Item("colLiq").HeaderCell.Style = RightAligned
                .Columns.Item("colPayment").HeaderCell.Style = RightAligned
                .Columns.Item("colBalance").HeaderCell.Style = RightAligned
                .Columns.Item("coluamount").HeaderCell.Style = RightAligned
                .Columns.Item("colutrate").HeaderCell.Style = RightAligned
                .Columns.Item("colDiscountPCT").HeaderCell.Style = RightAligned
                .Columns.Item("colDiscountAmount").HeaderCell.Style = RightAligned
                .Columns.Item("colNet").HeaderCell.Style = RightAligned
                ' Make the vendor display vertically smallder
            End With
            With Me.SplitContainer1
                ' Stretches the split container to end 10 pixels above the status strip; for
                ' example, a strip top of 600 and a container top of 100 give a height of 490. The
                ' splitter is placed just below the vendor display plus the audit label and is
                ' locked.
                .Height = _SSManager.LowerStatusStrip.Top - 10 - .Top
                .SplitterDistance = Me.UcVendorDisplay1.Top + Me.UcVendorDisplay1.Height + Me.lblAuditInfo.Height
                .IsSplitterFixed = True
            End With

        Catch ex As Exception
            ' do nothing
        End Try

        ' Sets the next-CL controls from whatever is in tstNextCL when the form opens.
        EnableNextCLButtons()
        Try
            AddHandlersForTELTANORTextBoxKeyup(Me)
        Catch ex As Exception

        End Try

    End Sub


    Private Sub frmPCL020Info_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        RaiseEvent DataFormShown(sender, e)
        With qgPV
            If .RowCount > 0 AndAlso Not .CurrentRow Is Nothing Then
                ' Scrolls the grid so the current row is visible once the form is on screen.
                .TopDisplayRow(.CurrentRow.Index)
            End If
        End With
    End Sub

    ''' <summary>
    ''' The next-CL controls are enabled only when tstNextCL holds a numeric value. Only in that
    ''' case is the menu text given the number, formatted to six characters with '0' fill by
    ''' GetFixedLengthString. In both cases the tooltip repeats the menu text followed by its
    ''' shortcut in brackets.
    ''' </summary>
    Private Sub EnableNextCLButtons()
        Dim nextNRfound As Boolean = IsNumeric(tstNextCL.Text)
        Dim nextCLFormatted As String = TELTANORSystem.TELTANORNetBase.CoreRoutines.GetFixedLengthString(tstNextCL.Text.Trim, 6, "0"c, False)

        tsbNextCLGet.Enabled = nextNRfound
        tsmNextCLGet.Enabled = nextNRfound
        If nextNRfound Then
            tsmNextCLGet.Text = "Get Next CL #" & nextCLFormatted
            tsbNextCLGet.ToolTipText = tsmNextCLGet.Text & " [" & tsmNextCLGet.ShortcutKeyDisplayString & "]"
        Else
            tsmNextCLGet.Text = "Get Next CL"
            tsbNextCLGet.ToolTipText = tsmNextCLGet.Text & " [" & tsmNextCLGet.ShortcutKeyDisplayString & "]"
        End If

    End Sub

    ''' <summary>
    ''' Moves through the main window's payables search results rather than this form's own grid,
    ''' then asks that control to show the chosen record. The sender's name picks the action, tested
    ''' in the order First, Previous, Next; any other name means Last.
    ''' </summary>
    Private Sub GoToRecord(ByVal sender As Object, ByVal e As EventArgs) _
                    Handles tsbFirst.Click, tsbPrevious.Click, tsbNext.Click, tsbLast.Click,
                            FirstRecordMenuItem.Click, PreviousRecordMenuItem.Click,
                            NextRecordMenuItem.Click, LastRecordMenuItem.Click
        ' Clear the status bar
        DisplayStatus("")

        ' Determine which cmd the user clicked and set the appropriate button flag
        Dim strMenuItem As String = Nothing
        ' Exact type check. A disabled sender exits here, before navigation is disabled, so
        ' nothing needs to be re-enabled.
        If sender.GetType Is GetType(ToolStripButton) Then
            If Not DirectCast(sender, ToolStripButton).Enabled Then Exit Sub
            strMenuItem = DirectCast(sender, ToolStripButton).Name
        Else
            If Not DirectCast(sender, ToolStripMenuItem).Enabled Then Exit Sub
            strMenuItem = DirectCast(sender, ToolStripMenuItem).Name
        End If

        ' Disable the buttons for and menu items for navigation
        EnableDisableNavigation(False)

        ' Determine which button was clicked
        If strMenuItem.Contains("First") Then
            strMenuItem = "First"
        ElseIf strMenuItem.Contains("Previous") Then
            strMenuItem = "Previous"
        ElseIf strMenuItem.Contains("Next") Then
            strMenuItem = "Next"
        Else
            strMenuItem = "Last"
        End If

        ' Get row currently selected in file search
        Dim CurrFileSearchRow As Integer = 0
        Dim NewFileSearchRow As Integer = 0
        Dim RowCT As Integer

        Try
            ' If the current search row can't be read, it stays 0.
            CurrFileSearchRow = EntryPoint._mainForm.ctlSearchPayablesResults.ResultsGrid.GetCurrentRow()
        Catch ex As Exception
        End Try
        NewFileSearchRow = CurrFileSearchRow
        RowCT = EntryPoint._mainForm.ctlSearchPayablesResults.ResultsGrid.RowCount

        ' Get row to go to based on button clicked
        Select Case strMenuItem
            Case "First"
                NewFileSearchRow = 0
            Case "Previous"
                ' Previous at row 0 and Next on the last row leave the index unchanged; for
                ' example, with 5 rows and the current row at 4, Next stays at 4. Last with an
                ' empty grid gives -1.
                If CurrFileSearchRow > 0 Then
                    NewFileSearchRow = CurrFileSearchRow - 1
                End If
            Case "Next"
                If CurrFileSearchRow < RowCT - 1 Then
                    NewFileSearchRow = CurrFileSearchRow + 1
                Else
                    ' If this is the last record, then set the new row to the search result row
                    NewFileSearchRow = CurrFileSearchRow
                End If
            Case "Last"
                NewFileSearchRow = RowCT - 1
        End Select

        ' Add yet another check for the same tnx
        ' This screen could be showing a different transaction than NewFileSearchRow
        Dim NeedToLoad As Boolean = False
        ' When the index is unchanged, the search grid's transaction text is compared with "CL #"
        ' plus this form's number. If they match, nothing is reloaded; if not, the same row is
        ' shown again so this form catches up with the search grid.
        If CurrFileSearchRow = NewFileSearchRow Then
            If EntryPoint._mainForm.ctlSearchPayablesResults.GetCurrentTNXNumber <> "CL #" & qtbPayablesNumber.Text Then
                NeedToLoad = True
            End If
            If Not NeedToLoad Then
                GoTo Finally2
            End If
        End If

        ' Selects the row in the search grid first, because ShowEMDetail shows the record of the
        ' grid's current row. Errors are swallowed, and frmWait is closed in every case.
        Try
            ' Jump to specific record in the file search grid
            EntryPoint._mainForm.ctlSearchPayablesResults.ResultsGrid.GoToRow(NewFileSearchRow)

            ' Go to the file maintenance screen for the record in the file search that is being browsed.
            EntryPoint._mainForm.ctlSearchPayablesResults.ShowEMDetail()
        Catch ex As Exception
            ' do nothing
        Finally
            Try
                frmWait.Close()
            Catch ex As Exception
                ' do nothing
            End Try
        End Try
' Both the reload path and the skip path arrive here, so navigation is always re-enabled.
Finally2:
        ' Enable the buttons for and menu items for navigation
        EnableDisableNavigation(True)

    End Sub

    ''' <summary>
    ''' Fetches the payables header again by user DiNo, year and number, then fetches its payment
    ''' lines. Both fields are assigned only after both calls return, so a failing call leaves the
    ''' old header and lines together before DisplayData redraws.
    ''' </summary>
    Private Sub RefreshData()
        Dim PayablesParms As PCL010Manager.GetPayablesDetailParms = New PCL010Manager.GetPayablesDetailParms(TELTANORSystem.TELTANORNetBase.TELTANORClass.UserDiNo, Me.CurrPayablesRecord.Value.YrNo, Me.CurrPayablesRecord.Value.No)
        Dim NewCurrPayablesRecord As PCL010Manager.PayablesDetail = PCL010Manager.GetPayablesDetail(EntryPoint._MySocketProxy, PayablesParms)

        Dim CurrEMPaymentRecordsParms As PCL020Manager.GetEMPaymentsParms = New PCL020Manager.GetEMPaymentsParms(NewCurrPayablesRecord.Value.No, Me.CurrPayablesRecord.Value.YrNo)
        Dim NewCurrEMPaymentRecords As PCL020Manager.EMPaymentRecords = PCL020Manager.GetEMPaymentRecords(EntryPoint._MySocketProxy, CurrEMPaymentRecordsParms)

        Me.CurrPayablesRecord = NewCurrPayablesRecord
        Me.CurrEMPaymentRecords = NewCurrEMPaymentRecords
        DisplayData()
    End Sub

#Region "End of add/change code"

    Private Sub _frmChangePCL020_DataFormClosed(sender As Object, e As EventArgs) Handles _frmChangePCL020.DataFormClosed
        Try
            ' When the dialog asked for a full save, this form saves and then clears the request
            ' flag.
            If frmChangePCL020ClosingWithSaveALL Then
                Me.SaveData()
                frmChangePCL020ClosingWithSaveALL = False
            End If

            _ChangeFormShowing = False

            ' In Add mode with no pending changes, the form returns to Inspect. _DontReload is
            ' held True only around that mode switch, and it is reset again after the Try block,
            ' so an exception can't leave it set.
            If Me.Mode = TELTANOREnumerations.DATA_FORM_MODE.ADD_MODE AndAlso Not Me.IsDirty() Then
                ' If the mode is add and we are not dirty, then the new line got added
                ' Set the DontReload flag to True, so that the changemode grid won't get reloaded 
                ' (the child form has already updated the data to the add mode grid)
                If Not frmChangePCL020ClosingWithSaveALL Then
                    _DontReload = True
                End If
                Me.Mode = TELTANOREnumerations.DATA_FORM_MODE.INSPECT_MODE
                _DontReload = False
            End If

            ' Bring main form to the front
            Me.Activate()
            ' Reenable the main form
            qgPV.Enabled = True
            ' The timer that re-enables saving runs only while the form is still in Add or Change
            ' mode.
            tmrReenableSave.Enabled = Me.Mode <> TELTANOREnumerations.DATA_FORM_MODE.INSPECT_MODE
        Catch ex As Exception
            'Do nothing
        End Try
        _DontReload = False

    End Sub

    Private Sub _frmChangePCL020_DataObjectChanged(sender As Object, e As EventArgs) Handles _frmChangePCL020.DataObjectChanged
        ' Any data change in the dialog marks this form dirty. The close handler reads that flag
        ' to decide whether to leave Add mode.
        Me.IsDirty() = True
    End Sub


#End Region

    ''' <summary>
    ''' Restores the designer order by setting each column's display position back to its index.
    ''' Layout is suspended while the columns are reordered.
    ''' </summary>
    Private Sub mnuDefaultColumnOrder_Click(sender As Object, e As EventArgs) Handles mnuDefaultColumnOrder.Click
        Try
            With qgPV
                .SuspendLayout()
                Dim i As Integer
                For i = 0 To .ColumnCount - 1
                    ' Set display order to column index
                    .Columns(i).DisplayIndex = i
                Next
                .ResumeLayout()
            End With
        Catch ex As Exception
            'Do nothing
        End Try
    End Sub


    ' Reset default column with...
    Private Sub mnuDefaultColumnWidths_Click(sender As Object, e As EventArgs) Handles mnuDefaultColumnWidths.Click
        Try
            With qgPV
                .SuspendLayout()
                For Each column As DataGridViewColumn In .Columns
                    ' Each column's width comes from DefaultColumnWidth, looked up by the column's
                    ' name.
                    column.Width = DefaultColumnWidth(column.Name)
                Next

                .ResumeLayout()
            End With
        Catch ex As Exception
            'Do nothing
        End Try
    End Sub


    ''' <summary>
    ''' Rows are first reset to the grid's RowHeight, and the header height is set to RowHeight + 3
    ''' while header resizing is manual; a RowHeight of 22 gives 25. Columns are then fitted to all
    ''' cells, and header sizing is returned to AutoSize.
    ''' </summary>
    Private Sub mnuAutoSizeColumns_Click(sender As Object, e As EventArgs) Handles mnuAutoSizeColumns.Click
        With qgPV
            Try
                For Each objrow As DataGridViewRow In .Rows
                    objrow.Height = .RowHeight
                Next
                .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.EnableResizing
                .ColumnHeadersHeight = .RowHeight + 3
                .AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)
                .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
            Catch ex As Exception
                'Do nothing
            End Try
        End With
    End Sub


    Private Sub mnuAutoSizeColumn_Click(sender As Object, e As EventArgs) Handles mnuAutoSizeColumn.Click
        With qgPV
            ' Without a current cell there is no column to size.
            If .CurrentCell Is Nothing Then
                Exit Sub
            End If
            Try
                .AutoResizeColumn(.CurrentCell.ColumnIndex, DataGridViewAutoSizeColumnMode.AllCells)
            Catch ex As Exception
                'Do nothing
            End Try
        End With
    End Sub

    Private Sub mnuAutoSizeRows_Click(sender As Object, e As EventArgs) Handles mnuAutoSizeRows.Click
        With qgPV
            Try
                ' Fits every row's height to its cells' contents.
                .AutoResizeRows(DataGridViewAutoSizeRowsMode.AllCells)
            Catch ex As Exception
                'Do nothing
            End Try
        End With
    End Sub


    Private Sub mnuAutoSizeSelectedRow_Click(sender As Object, e As EventArgs) Handles mnuAutoSizeSelectedRow.Click
        With qgPV
            Try
                ' Without a current row the method exits, so AutoResizeRow is never called with an
                ' invalid index.
                If .CurrentRow Is Nothing OrElse .CurrentRow.Index < 0 Then Exit Sub
                .AutoResizeRow(.CurrentRow.Index, DataGridViewAutoSizeRowMode.AllCells)
            Catch ex As Exception
                'Do nothing
            End Try
        End With
    End Sub

End Class
