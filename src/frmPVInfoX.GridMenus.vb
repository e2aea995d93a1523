' Drives the grid of payment lines (qgPV) and the form controls around it. When a description is
' edited it checks for duplicate invoice lines and shows a gold highlight and a status message.
' Menu items reset column order and widths or auto-size columns and rows, and the context menu
' forwards to the toolbar add/delete buttons. Adding a row reuses the first row with no account or
' a partial account, and validates the line above it. The grid, the qacAccount control (used here
' to parse account text), Mode, _FormLoaded, _SaveEnabled and _AddingRow are shared with the rest
' of the form class. Most handlers swallow exceptions.
Imports System.ComponentModel
Imports Microsoft.VisualBasic.ControlChars
Imports TELTANORSystem.GUI.Controls

Imports OrgInfo_API = TELTANORNetDatabases.AgencyInformation_API
Imports GridCellInfoX = TELTANORSystem.GUI.Controls.TELTANORGridNET.GridCellInfoX
Imports TELTANORAccountClassCell = TELTANORSystem.GUI.Controls.TELTANORAccountClassCell
Imports TELTANORAccountClassCellInfo = TELTANORSystem.GUI.Controls.TELTANORAccountClassCell.TELTANORAccountClassCellInfo

Partial Public Class frmPVInfoX
    Inherits System.Windows.Forms.Form
    Implements IDataForm

    'This field holds the column number of the grid that will display account number.

    Private Sub qgPV_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles qgPV.CellValidating
        ' The handler never sets e.Cancel, so a duplicate only flags the cell and never stops the
        ' user leaving it.
        Try

            ' Cases compare against each column's Index. Index does not change when the user drags
            ' columns to a new DisplayIndex.
            Select Case e.ColumnIndex
                Case qgPV.Columns(COLN_Description).Index
                    'This code is for the Description Column.
                    If Mode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.READ_ONLY_MODE Then
                        ' Read-only mode skips the duplicate check, so no highlight or status
                        ' message appears.
                        Exit Sub
                    End If

                    ' EditedFormattedValue is the text being committed, while Value still holds
                    ' the previous content at this point.
                    If qgPV.Rows(e.RowIndex).Cells(qgPV.Columns(COLN_Description).Index).EditedFormattedValue Is Nothing Then
                        DisplayStatus(String.Empty)
                        Exit Sub
                    End If
                    Dim NewValue As String = Trim(qgPV.Rows(e.RowIndex).Cells(qgPV.Columns(COLN_Description).Index).EditedFormattedValue.ToString)
                    ' Blank text clears the status bar but leaves any existing gold highlight on
                    ' the cell.
                    If NewValue = "" Then
                        DisplayStatus(String.Empty)
                        Exit Sub
                    End If
                    ' Text that did not change leaves the highlight and status as they were. For
                    ' example, a stored "Paper " and a typed "Paper" are equal after Trim, so the
                    ' handler exits.
                    If qgPV.Rows(e.RowIndex).Cells(qgPV.Columns(COLN_Description).Index).Value IsNot Nothing AndAlso Trim(qgPV.Rows(e.RowIndex).Cells(qgPV.Columns(COLN_Description).Index).Value.ToString) = NewValue Then
                        Exit Sub
                    End If

                    Dim sMsg As String = String.Empty
                    ' A True result turns the cell gold and shows sMsg in the status bar.
                    Dim optionWarningsOn As Boolean = CancelSaveBecauseDuplicateInvoiceLine(e.RowIndex, sMsg)
                    ' The cell's style object is changed and then assigned back to the cell after
                    ' the colour is set.
                    Dim newStyle As DataGridViewCellStyle = qgPV.Rows(e.RowIndex).Cells(COLN_Description).Style
                    If optionWarningsOn Then
                        newStyle.BackColor = System.Drawing.Color.Gold
                        DisplayStatus(sMsg)
                    Else
                        ' New Color() is Color.Empty, so the cell falls back to the background
                        ' inherited from its row, column or grid.
                        newStyle.BackColor = New Color()
                        DisplayStatus(String.Empty)
                    End If
                    qgPV.Rows(e.RowIndex).Cells(COLN_Description).Style = newStyle
                ' Leaving the account number cell needs no action here.
                Case qgPV.Columns(COLN_AcctNumber).Index

                    'user is trying to leave an account number cell.

            End Select

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Puts every column back at the display position equal to its Index, which undoes any user
    ''' reordering. SuspendLayout/ResumeLayout batch the moves into one layout pass.
    ''' </summary>
    Private Sub mnuDefaultColumnOrder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDefaultColumnOrder.Click
        Try
            With qgPV
                .SuspendLayout()
                For colindex As Integer = 0 To .ColumnCount - 1
                    ' Columns are moved in ascending order. Once columns 0..k-1 hold the first k
                    ' positions, setting column k to k cannot displace them, so the final order is
                    ' exact.
                    .Columns(colindex).DisplayIndex = colindex
                Next
                .ResumeLayout()
            End With
        Catch ex As Exception

        End Try
    End Sub

    Private Sub mnuDefaultColumnWidths_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDefaultColumnWidths.Click
        Try
            With qgPV
                .SuspendLayout()
                For Each column As DataGridViewColumn In .Columns
                    ' Widths come from DefaultColumnWidth by column name, and names not listed
                    ' there get 100.
                    column.Width = DefaultColumnWidth(column.Name)
                Next
                .ResumeLayout()
            End With
        Catch ex As Exception

        End Try
    End Sub

    Private Sub mnuAutoSizeColumns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAutoSizeColumns.Click
        With qgPV
            Try

                For Each r As DataGridViewRow In .Rows
                    ' Every row is first reset to the grid's RowHeight, so tall rows from an
                    ' earlier row auto-size do not survive.
                    r.Height = .RowHeight
                Next

                ' The header height can only be set by hand outside AutoSize mode. The mode is
                ' switched here and set back to AutoSize at the end.
                .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.EnableResizing
                ' The headers are made 3 pixels taller than a row. For example, RowHeight 20 gives
                ' 23.
                .ColumnHeadersHeight = .RowHeight + 3
                ' AllCells also resizes the account number column by its contents, and the block
                ' below then overrides that width.
                .AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)
                ' The collection's name indexer returns Nothing when no column has that name, so
                ' this block is skipped for a grid without an account number column.
                If .Columns(COLN_AcctNumber) IsNot Nothing Then
                    Dim colindex As Integer = .Columns(COLN_AcctNumber).Index
                    Dim fnt As Font = .Columns(colindex).InheritedStyle.Font
                    ' The account column width comes from GetGridColumnHeaderTextWidth using the
                    ' column's inherited font, not from its cell contents.
                    Dim acctnumberwidth As Integer = GetGridColumnHeaderTextWidth(qgPV, "", colindex, fnt, 3, "X"c)
                    ' The width is assigned only when it differs, which avoids an extra resize.
                    If .Columns(COLN_AcctNumber).Width <> acctnumberwidth Then
                        .Columns(COLN_AcctNumber).Width = acctnumberwidth
                    End If
                End If

                .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
            Catch ex As Exception

            End Try
        End With
    End Sub

    ''' <summary>
    ''' Auto-sizes only the column of the current cell, with the same fixed measured width for the
    ''' account number column.
    ''' </summary>
    Private Sub mnuAutoSizeColumn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAutoSizeColumn.Click
        Dim qg = qgPV
        If qg.CurrentCell Is Nothing Then
            Exit Sub
        End If
        With qg
            Try
                If .CurrentCell.OwningColumn.Name = COLN_AcctNumber Then
                    Dim colindex As Integer = .Columns(COLN_AcctNumber).Index
                    Dim fnt As Font = .Columns(colindex).InheritedStyle.Font
                    Dim acctnumberwidth As Integer = GetGridColumnHeaderTextWidth(qgPV, "", colindex, fnt, 3, "X"c)
                    If .Columns(colindex).Width <> acctnumberwidth Then
                        .Columns(colindex).Width = acctnumberwidth
                    End If
                    ' Leaving here keeps the AllCells resize from ever sizing the account column
                    ' by its contents.
                    Exit Sub
                End If
                .AutoResizeColumn(.CurrentCell.ColumnIndex, DataGridViewAutoSizeColumnMode.AllCells)
            Catch ex As Exception

            End Try
        End With
    End Sub

    Private Sub mnuAutoSizeRows_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAutoSizeRows.Click
        With qgPV
            Try
                ' Each row grows or shrinks to fit the tallest content among its cells.
                .AutoResizeRows(DataGridViewAutoSizeRowsMode.AllCells)
            Catch ex As Exception

            End Try
        End With
    End Sub

    Private Sub mnuAutoSizeSelectedRow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAutoSizeSelectedRow.Click
        With qgPV
            Try
                ' A missing current row or a negative index leaves the row heights unchanged.
                If (.CurrentRow Is Nothing) OrElse (.CurrentRow.Index < 0) Then
                    Exit Sub
                End If
                .AutoResizeRow(.CurrentRow.Index, DataGridViewAutoSizeRowMode.AllCells)
            Catch ex As Exception

            End Try
        End With
    End Sub

    ''' <summary>
    ''' Default pixel widths by column name: 340 for the account number, 300 for the description, 25
    ''' for the lookup column and 100 for every other name, including unlisted ones.
    ''' </summary>
    Private Function DefaultColumnWidth(ByVal colname As String) As Integer
        Select Case colname
            Case COLN_AcctLookup
                Return 25
            Case COLN_AcctNumber
                Return 340
            Case COLN_Payment
                Return 100
            Case COLN_Description
                Return 300
            Case COLN_UseTaxFlag
                Return 100
            Case COLN_UseTax
                Return 100
            Case COLN_1099Flag
                Return 100
            Case COLN_DiscountFlag
                Return 100
            Case COLN_NetPayment
                Return 100
            Case COLN_BdgBal
                Return 100
            Case COLN_SeqNo
                Return 100
            Case COLN_WarrantNo
                Return 100
            Case Else
                Return 100
        End Select
    End Function

    ''' <summary>
    ''' Returns the Index of the first column, in Index order rather than display order, that is not
    ''' ReadOnly and is not a button column. Returns -1 if there is none.
    ''' </summary>
    Private Function FirstEditableColumn(ByRef qg As TELTANORGridNET) As Integer
        With qg
            For k As Integer = 0 To .ColumnCount - 1
                ' GetType IsNot compares exact types, so a class derived from
                ' DataGridViewButtonColumn would still count as editable.
                If Not .Columns(k).ReadOnly AndAlso .Columns(k).GetType IsNot GetType(DataGridViewButtonColumn) Then
                    Return k
                End If
            Next
        End With
        Return -1
    End Function

    ''' <summary>
    ''' SelectAll after Focus means the next keystroke replaces the whole text.
    ''' </summary>
    Private Sub FocusText(ByVal qtb As TELTANORTextBox)
        Try
            qtb.Focus()
            qtb.SelectAll()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub FocusDate(ByVal qdp As TELTANORDateTimePicker2)
        Try
            qdp.Focus()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub FocusCombo(ByVal qcb As TELTANORComboBox)
        Try
            qcb.Focus()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' A rowindex of -1 only focuses the grid. A colindex of -1 moves to the row through GoToRow.
    ''' Otherwise the grid moves to the exact cell and clears any full-row selection.
    ''' </summary>
    Private Sub FocusGrid(ByVal qg As TELTANORGridNET, Optional ByVal rowindex As Integer = -1, Optional ByVal colindex As Integer = -1, Optional ByVal focuscell As Boolean = True)
        Try
            qg.Focus()
            If rowindex = -1 Then
                Exit Sub
            End If
            If colindex = -1 Then
                qg.GoToRow(rowindex)
            Else
                qg.CurrentCell = Nothing
                qg.GotoCell(rowindex, colindex, focuscell)
                ' The loop keeps deselecting SelectedRows(0) because each deselection removes that
                ' row from the collection. Enumerating the collection with For Each would modify
                ' it while it is being read.
                Do While (qg.SelectedRows IsNot Nothing) AndAlso (qg.SelectedRows.Count > 0)
                    qg.SelectedRows(0).Selected = False
                Loop
                ' The cell is made current again after the deselection loop, so the requested cell
                ' ends up current.
                qg.CurrentCell = qg.Rows(rowindex).Cells(colindex)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Clears the duplicate-invoice highlights: the vendor display warning, the header description
    ''' box (set to White) and every line's description cell (set to Empty so it inherits).
    ''' </summary>
    Private Sub ClearDuplicateInvoiceWarningColors()
        'Always set the color to White.
        UcVendorDisplay1.ShowWarningColor = False
        qtbDescription.BackColor = System.Drawing.Color.White

        For linendx As Integer = 0 To qgPV.Rows.Count - 1
            Dim newStyle As DataGridViewCellStyle = qgPV.Rows(linendx).Cells(COLN_Description).Style
            newStyle.BackColor = New Color()
            qgPV.Rows(linendx).Cells(COLN_Description).Style = newStyle
        Next

    End Sub

    Private Sub form_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        'Keep in mind that one reason we are doing it both here and in HandleFormKeyDown is that is more
        'encapsulated.  If we were to do all the processing in this subroutine, then all forms would
        'need to have this code.  By doing it both here and in HandleFormKeyDown, we have code that
        'is very specific to this particular form handled here, and code that is more general handled
        'in HandleFormKeyDown.  Therefore if some of the logic in HandleFormKeyDown applies to all forms,
        'then it can be applied with one call.
        HandleFormKeyDown(sender, e)
        ' If the shared handler already suppressed the key, the form-specific handling below is
        ' skipped.
        If e.SuppressKeyPress Then
            Exit Sub
        End If
        Try
            ' The numeric-keypad * adds a row only when the local setting is on and the grid
            ' allows new rows.
            If __LocalSetting_UseAsteriskToAddNewRow Then
                If e.KeyCode = Keys.Multiply Then
                    If qgPV.AllowAddNew Then
                        ' SuppressKeyPress keeps the * from also being typed into the current
                        ' cell.
                        e.SuppressKeyPress = True
                        e.Handled = True
                        qgPV.AddRow()
                        'We need to tell the user that the new, blank column is the old description column.
                        qgPV.Item(COLN_Description, qgPV.RowCount - 1).ToolTipText = "This is the old description column."
                        qgPV.Item(COLN_Description2, qgPV.RowCount - 1).ToolTipText = "This is the new description column."
                    End If
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Form_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        ' Any key released on the form sets _SaveEnabled back to True.
        _SaveEnabled = True
    End Sub

    Private Sub qcbLocalUse_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles qcbLocalUse.KeyDown
    End Sub

    Private Sub qcbLocalUse_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles qcbLocalUse.KeyPress

    End Sub

    Private Sub qdpInvoiceDate_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles qdpInvoiceDate.Validating
        ' Both Validating and ValueChanged push the invoice date, so a single change can reach
        ' ChangeReuseValues more than once.
        ChangeReuseValues(ReuseChoices.InvoiceDate)
    End Sub

    Private Sub qdpInvoiceDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles qdpInvoiceDate.ValueChanged
        SetDirtyFlag()
        ChangeReuseValues(ReuseChoices.InvoiceDate)
    End Sub

    Private Sub qcbBatchNumber_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles qcbBatchNumber.DropDownClosed
        ' DropDownClosed and SelectionChangeCommitted both mark the form dirty and push the batch,
        ' so one pick may run this twice.
        SetDirtyFlag()
        ChangeReuseValues(ReuseChoices.Batch)
    End Sub

    Private Sub qcbBatchNumber_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles qcbBatchNumber.SelectionChangeCommitted
        SetDirtyFlag()
        ChangeReuseValues(ReuseChoices.Batch)
    End Sub

    ''' <summary>
    ''' Passes only the control that matches reuseWhat to modGlobal.ChangeReuseValues and Nothing
    ''' for the others. All passes all three, and any other value does nothing.
    ''' </summary>
    Private Sub ChangeReuseValues(ByVal reuseWhat As ReuseChoices)
        ' Changes raised before _FormLoaded is set, or in read-only mode, never reach the shared
        ' reuse values.
        If Not _FormLoaded OrElse Mode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.READ_ONLY_MODE Then
            Exit Sub
        End If
        If reuseWhat = ReuseChoices.All Then
            modGlobal.ChangeReuseValues(reuseWhat, qcbBatchNumber, qdpInvoiceDate, qtbDescription)
        ElseIf reuseWhat = ReuseChoices.Batch Then
            modGlobal.ChangeReuseValues(reuseWhat, qcbBatchNumber, Nothing, Nothing)
        ElseIf reuseWhat = ReuseChoices.InvoiceDate Then
            modGlobal.ChangeReuseValues(reuseWhat, Nothing, qdpInvoiceDate, Nothing)
        ElseIf reuseWhat = ReuseChoices.InvoiceDescription Then
            modGlobal.ChangeReuseValues(reuseWhat, Nothing, Nothing, qtbDescription)
        End If
    End Sub

    Private Sub tsbAddRow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbAddRow.Click
        Dim intCurrentLine As Integer
        With qgPV
            Try

                ' EndEdit commits any pending cell edit first, so GetNextEmptyRow sees the current
                ' text.
                .EndEdit()
                Dim emptyrow As Integer = GetNextEmptyRow()
                If emptyrow <> -1 Then

                    'We don't want to go past line 79.
                    'We have a status column and we want to show 80 characters
                    'at a time.  This will allow the status column to be more
                    'useful.
                    If emptyrow > 79 Then
                        Exit Sub
                    End If

                    ' CurrentCell is cleared before it is set to the account number cell of the
                    ' chosen row.
                    .CurrentCell = Nothing
                    .CurrentCell = .Rows(emptyrow).Cells(Me.COLN_AcctNumber)
                    ' BeginEdit(False) opens the editor without selecting the existing text.
                    .BeginEdit(False)
                    'row was found and account number field is now being edited
                Else
                    'all rows have an account number.

                    If .RowCount > 0 Then
                        ' No reusable row exists, so editing moves to the account number cell of
                        ' the last row.
                        .Focus()
                        .CurrentCell = Nothing
                        .CurrentCell = .Rows(Me.qgPV.RowCount - 1).Cells(Me.COLN_AcctNumber)
                        intCurrentLine = .RowCount - 1
                        .BeginEdit(False)
                        'new row was just created and account number field is now being edited
                        If .RowCount > 1 AndAlso intCurrentLine > 0 Then

                            'We want to validate the previous line.
                            Try
                                Dim sMsg As String = String.Empty
                                DisplayStatus(String.Empty)
                                Dim acctcurrentcell As TELTANORAccountClassCell = Nothing
                                ' Validation is skipped when the account cell of the previous row
                                ' is in pseudo mode. Exit Try leaves only this inner block.
                                acctcurrentcell = TryCast(qgPV.Rows(intCurrentLine - 1).Cells(qgPV.Columns(COLN_AcctNumber).Index), TELTANORAccountClassCell)
                                If acctcurrentcell IsNot Nothing AndAlso acctcurrentcell.IsPseudoMode Then
                                    Exit Try
                                End If
                                ' A failed validation with an empty message shows nothing.
                                If Not ValidateRow(intCurrentLine - 1, sMsg) Then
                                    If sMsg <> String.Empty Then
                                        DisplayStatus("Line " & intCurrentLine.ToString & ": " & sMsg)
                                    End If
                                End If
                            Catch ex As Exception
                                ' Errors in this inner validation are reported in the status bar,
                                ' unlike errors in the outer block, which are ignored.
                                DisplayStatus("Error: " & ex.Message)
                            End Try
                        End If
                    End If
                End If
            Catch ex As Exception

            Finally
                ' Finally also runs on the Exit Sub for the row limit, so _AddingRow is always
                ' reset.
                _AddingRow = False
            End Try
        End With
    End Sub

    Private Sub ContextMenuStrip1_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmsGrid.Opening
        Try
            ' Read-only mode disables all three row commands. Otherwise, selecting a row needs a
            ' current row and deleting needs at least one selected row.
            If _mode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.READ_ONLY_MODE Then
                mnuSelectRow.Enabled = False
                mnuOpenNextRow.Enabled = False
                mnuDeleteSelectedRow.Enabled = False
            Else
                mnuSelectRow.Enabled = (qgPV.RowCount > 0) AndAlso (qgPV.CurrentRow IsNot Nothing)
                mnuOpenNextRow.Enabled = True
                mnuDeleteSelectedRow.Enabled = (qgPV.SelectedRows IsNot Nothing) AndAlso (qgPV.SelectedRows.Count > 0)
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub mnuSelectRow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectRow.Click

        Try
            Dim qg = qgPV
            If qg.RowCount = 0 OrElse qg.CurrentRow Is Nothing Then
                Exit Sub
            End If
            ' The current cell is moved to the lookup column when that column is visible.
            ' Otherwise it is left empty, and then the whole row is selected.
            Dim j As Integer = qg.CurrentRow.Index
            qg.CurrentCell = Nothing
            If qg.Columns(COLN_AcctLookup).Visible Then
                qg.CurrentCell = qg.Rows(j).Cells(COLN_AcctLookup)
            End If
            qg.Rows(j).Selected = True
        Catch ex As Exception

        End Try
    End Sub

    Private Sub mnuOpenNextRow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOpenNextRow.Click
        Try
            ' Add and delete from the context menu run the same code as the toolbar buttons.
            tsbAddRow.PerformClick()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub mnuDeleteSelectedRow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDeleteSelectedRow.Click
        Try
            tsbDeleteRow.PerformClick()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Returns the first row whose account cell is Nothing, DBNull, blank after Trim, or partial as
    ''' judged by qacAccount. Returns -1 if no row matches or an error occurs.
    ''' </summary>
    Private Function GetNextEmptyRow() As Integer
        'Walk through the grid, looking for a row that has no data (
        'account number = Nothing, or account number = "").
        Try
            Dim sVal As String = ""
            With qgPV
                For j As Integer = 0 To .RowCount - 1
                    If .GetCellValue(.Columns(COLN_AcctNumber).Index, j) Is Nothing Then
                        Return j
                    End If
                    If .GetCellValue(.Columns(COLN_AcctNumber).Index, j) Is DBNull.Value Then
                        Return j
                    End If

                    sVal = .GetCellValue(.Columns(COLN_AcctNumber).Index, j).ToString
                    If Trim(sVal) = "" Then
                        Return j
                    End If

                    ' Assigning FormattedText changes the contents of qacAccount as a side effect
                    ' of the search.
                    qacAccount.FormattedText = sVal
                    If qacAccount.IsPartialAccountNumber Then
                        Return j
                    End If

                Next
            End With
        Catch ex As Exception

        End Try
        Return -1
    End Function

    ''' <summary>
    ''' Classifies a row's account cell by its fixed column COLI_ACCTNUMBER, using qacAccount's Text
    ''' and ClipText to parse it. An exception falls through to the end and yields the default value
    ''' of AccountRowStatus.
    ''' </summary>
    Private Function GetAccountRowStatus(ByVal rowidx As Integer) As AccountRowStatus
        Try

            If (qgPV.GetCellValue(COLI_ACCTNUMBER, rowidx) Is Nothing) OrElse (qgPV.GetCellValue(COLI_ACCTNUMBER, rowidx) Is DBNull.Value) Then
                Return AccountRowStatus.NoAccount
            End If
            qacAccount.Text = qgPV.GetCellValue(COLI_ACCTNUMBER, rowidx).ToString
            ' An empty ClipText counts as no account even when Text holds characters.
            If qacAccount.ClipText = "" Then
                Return AccountRowStatus.NoAccount
            End If
            If qacAccount.IsPartialAccountNumber Then
                Return AccountRowStatus.PartialAccount
            End If
            Return AccountRowStatus.FullAccount
        Catch ex As Exception

        End Try

    End Function

End Class
