' Stand-in for outside code that can't be had: the framework's data grid (cell helpers, tabbing, output and import).
Imports System.ComponentModel
Imports System.IO
Imports System.Text
Imports TELTANORSystem.TELTANORNetBase

Namespace TELTANORSystem.GUI.Controls

    ''' <summary>
    ''' A DataGridView with the framework's helpers: cells read and written by (column, row), row
    ''' and cell navigation, fonts and row height set in one place, tabbing over read-only cells,
    ''' a Dirty notice when the user changes a cell, grid output to a file and import of a user's
    ''' text file (see TELTANORGridNET.Import.vb).
    ''' </summary>
    Partial Public Class TELTANORGridNET
        Inherits DataGridView

#Region "Enumerations"
        Public Enum ColumnImportType
            octAnyText
            octNumberOnly
            octApplicationFy
            TextImport
            NumberImport
            Text
            tString
            tNumeric
            tAcct
            Account
        End Enum

        Public Enum GridColumnType
            [Default]
            None
            NotSet
            Standard
            Normal
            NormalColumn
            SortOnClick
            AlwaysBasicTextBox
            Text
            TextBox
            colText
            Name
            Descriptive
            DescriptionLookup
            GridColumn
            GridDefaultColumnTypes
            DATA_COLUMN
            [ReadOnly]
            [Protected]
            User
            AccountNo
            AcctDist
            CreditMemo
            PayVoucherDetail
            PCL010_Detail
            PO_REQ_GRID
            Transactions
        End Enum

        ''' <summary>Designer values of ImportColumns: each means "no import columns defined yet".</summary>
        Public Enum ImportColumnsOption
            ProcessAllEnabledColumns = 0
        End Enum

        Public Enum ImportColumnLayout
            ImportColumnsSpecifiedByUser = 0
        End Enum

        Public Enum qgImportColumnDefinitionJournal
            ColumnsIgnored = 0
        End Enum
#End Region

#Region "Events"
        ''' <summary>Raised when the user changes the grid's data (Reason tells how).</summary>
        Public Event Dirty(ByVal Reason As String)
        ''' <summary>Raised when a column header is clicked, before the grid sorts.</summary>
        Public Event BeforeColumSort(ByVal ColumnNumber As Integer, ByVal Cancel As Boolean)
        ''' <summary>Raised after the grid sorted its rows.</summary>
        Public Event AfterColumnSort()
        ''' <summary>Raised while a cell the user edited is validated.</summary>
        Public Event ValidateCell(ByVal Row As Integer, ByVal Column As Integer, ByVal Value As String, ByVal Cancel As Boolean)
#End Region

        Private _editable As Boolean = True
        Private _gridFont As Font
        Private _headerFont As Font
        Private _gridBold As Boolean
        Private _headerBold As Boolean
        Private _wordWrap As Boolean
        Private _userEditing As Boolean
        Private ReadOnly _globalAccountClass As New TELTANORAccountClass
        Private ReadOnly _globalMoneyTextBox As New TELTANORMoneyTextBoxControl

#Region "Properties"
        ''' <summary>Whether the user may change the grid; False refuses every edit and row deletion.</summary>
        Public Property Editable As Boolean
            Get
                Return _editable
            End Get
            Set(ByVal value As Boolean)
                _editable = value
                If Not value AndAlso IsCurrentCellInEditMode Then EndEdit()
            End Set
        End Property

        ''' <summary>The empty row at the bottom for adding rows (the grid's AllowUserToAddRows).</summary>
        Public Property AllowAddNew As Boolean
            Get
                Return AllowUserToAddRows
            End Get
            Set(ByVal value As Boolean)
                AllowUserToAddRows = value
            End Set
        End Property

        ''' <summary>Height of every row, present and future.</summary>
        Public Property RowHeight As Integer
            Get
                Return RowTemplate.Height
            End Get
            Set(ByVal value As Integer)
                If value <= 0 Then Return
                RowTemplate.Height = value
                For Each r As DataGridViewRow In Rows
                    r.Height = value
                Next
            End Set
        End Property

        ''' <summary>Font of the cells (made bold by GridBold).</summary>
        Public Property GridFont As Font
            Get
                Return If(_gridFont, DefaultCellStyle.Font)
            End Get
            Set(ByVal value As Font)
                _gridFont = value
                ApplyFonts()
            End Set
        End Property

        ''' <summary>Font of the column headers (made bold by HeaderBold).</summary>
        Public Property HeaderFont As Font
            Get
                Return If(_headerFont, ColumnHeadersDefaultCellStyle.Font)
            End Get
            Set(ByVal value As Font)
                _headerFont = value
                ApplyFonts()
            End Set
        End Property

        Public Property GridBold As Boolean
            Get
                Return _gridBold
            End Get
            Set(ByVal value As Boolean)
                _gridBold = value
                ApplyFonts()
            End Set
        End Property

        Public Property HeaderBold As Boolean
            Get
                Return _headerBold
            End Get
            Set(ByVal value As Boolean)
                _headerBold = value
                ApplyFonts()
            End Set
        End Property

        ''' <summary>Whether cell text wraps onto more lines.</summary>
        Public Property WordWrap As Boolean
            Get
                Return _wordWrap
            End Get
            Set(ByVal value As Boolean)
                _wordWrap = value
                DefaultCellStyle.WrapMode = If(value, DataGridViewTriState.True, DataGridViewTriState.False)
            End Set
        End Property

        ''' <summary>Tab and Shift+Tab step over read-only and hidden cells.</summary>
        Public Property AutoTabInReadOnlyCell As Boolean
        ''' <summary>A right click makes the clicked cell the current one.</summary>
        Public Property ChangeCellOnRightClick As Boolean
        Public Property ColumnType As GridColumnType
        Public Property GrowingCombo As Boolean
        Public Property SmartCombo As Boolean
        Public Property InterceptTabs As Boolean
        Public Property ProcessBackTabKeyPressed As Boolean
        Public Property JustCalculateNoOfPages As Boolean
        Public Property Persistence As Boolean
        Public Property PresetNewAccountClassColumnWithWildCards As Boolean
        ''' <summary>The folder OutputGrid offers first.</summary>
        Public Property FileSaveLocation As String
        ''' <summary>The district record (GLDSYS.DISTRICT) whose account layout the grid's account columns use.</summary>
        Public Property GlobalGLDSYSDistrict As IMasterfileRetriever

        ''' <summary>Account layout for the grid's account columns; set up by the form when the district is not enough.</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public ReadOnly Property GlobalAccountClass As TELTANORAccountClass
            Get
                Return _globalAccountClass
            End Get
        End Property

        ''' <summary>Money settings for the grid's money columns.</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public ReadOnly Property GlobalMoneyTextBox As TELTANORMoneyTextBoxControl
            Get
                Return _globalMoneyTextBox
            End Get
        End Property

        ''' <summary>Column index of the current cell, -1 when there is none.</summary>
        Public ReadOnly Property ColIndex As Integer
            Get
                Return GetCurrentColumn()
            End Get
        End Property

        ''' <summary>Row index of the current cell, -1 when there is none.</summary>
        Public ReadOnly Property RowIndex As Integer
            Get
                Return GetCurrentRow()
            End Get
        End Property
#End Region

#Region "Cells and rows"
        ''' <summary>The value of cell (column, row); Nothing when the cell does not exist.</summary>
        Public Function GetCellValue(ByVal column As Object, ByVal row As Integer) As Object
            Dim c As Integer = ColumnOf(column)
            If c < 0 OrElse row < 0 OrElse row >= RowCount Then Return Nothing
            ' The empty row for adding of a bound grid holds no values yet: its cells read as DBNull, as blank cells of the list do.
            If Rows(row).IsNewRow AndAlso DataSource IsNot Nothing AndAlso Rows(row).Cells(c).Value Is Nothing Then Return DBNull.Value
            Return Rows(row).Cells(c).Value
        End Function

        ''' <summary>Puts value into cell (column, row), and into the editor too when that cell is being edited.</summary>
        Public Sub SetCellValue(ByVal column As Object, ByVal row As Integer, ByVal value As Object)
            Dim c As Integer = ColumnOf(column)
            If c < 0 OrElse row < 0 OrElse row >= RowCount Then Return
            ' A bound grid's new row has no list item: when it is the grid's only or current row, the item a grid makes on entering
            ' it is made now (through a binding source a new item, pending until the row is committed); otherwise the value has nowhere to go.
            If Rows(row).IsNewRow AndAlso Columns(c).IsDataBound AndAlso BoundTable() IsNot Nothing Then
                If RowCount > 1 Then Return
                AddBoundRecord(BoundTable(), True)
            End If
            Dim cell As DataGridViewCell = Rows(row).Cells(c)
            If IsCurrentCellInEditMode AndAlso cell Is CurrentCell AndAlso EditingControl IsNot Nothing Then
                EditingControl.Text = If(value Is Nothing, "", value.ToString)
            End If
            If TypeOf cell Is DataGridViewComboBoxCell AndAlso value IsNot Nothing Then
                Dim combo As DataGridViewComboBoxCell = DirectCast(cell, DataGridViewComboBoxCell)
                If combo.DataSource Is Nothing AndAlso Not combo.Items.Contains(value) Then combo.Items.Add(value)
            End If
            cell.Value = value
        End Sub

        Private Function ColumnOf(ByVal column As Object) As Integer
            If column Is Nothing Then Return -1
            If TypeOf column Is String Then
                If Not Columns.Contains(CStr(column)) Then Return -1
                Return Columns(CStr(column)).Index
            End If
            If TypeOf column Is DataGridViewColumn Then Return DirectCast(column, DataGridViewColumn).Index
            Dim c As Integer = CInt(column)
            Return If(c >= 0 AndAlso c < ColumnCount, c, -1)
        End Function

        ''' <summary>Row index of the current cell, -1 when there is none.</summary>
        Public Function GetCurrentRow() As Integer
            Return If(CurrentCell Is Nothing, -1, CurrentCell.RowIndex)
        End Function

        ''' <summary>Column index of the current cell, -1 when there is none.</summary>
        Public Function GetCurrentColumn() As Integer
            Return If(CurrentCell Is Nothing, -1, CurrentCell.ColumnIndex)
        End Function

        ''' <summary>All rows, the empty add-row included.</summary>
        Public Function GetTotalRows() As Integer
            Return RowCount
        End Function

        Public Function GetTotalColumns() As Integer
            Return ColumnCount
        End Function

        ''' <summary>Makes row the current row, keeping the current column where it can.</summary>
        Public Sub GoToRow(ByVal row As Integer)
            If row < 0 OrElse row >= RowCount Then Return
            Dim c As Integer = GetCurrentColumn()
            If c < 0 OrElse Not Columns(c).Visible Then c = FirstVisibleColumn()
            If c < 0 Then Return
            CurrentCell = Rows(row).Cells(c)
        End Sub

        ''' <summary>
        ''' Makes cell (column, row) current; with setFocus the grid takes the focus and starts editing it. Mono raises a form's Enter
        ''' while an ending edit removes its editor (the cell no longer in edit, its editor still there): a GotoCell from there is done
        ''' once that edit is over, as an edit begun there would lose its editor to the ending edit and leave its cell unable to take input.
        ''' </summary>
        Public Sub GotoCell(ByVal row As Integer, ByVal column As Integer, Optional ByVal setFocus As Boolean = False)
            If row < 0 OrElse row >= RowCount OrElse column < 0 OrElse column >= ColumnCount Then Return
            If Not Columns(column).Visible Then Return
            If EditingControl IsNot Nothing AndAlso Not IsCurrentCellInEditMode Then BeginInvoke(New Action(Sub() If Not IsDisposed Then GotoCell(row, column, setFocus))) : Return
            CurrentCell = Rows(row).Cells(column)
            If setFocus Then
                Focus()
                If _editable AndAlso Not CurrentCell.ReadOnly Then BeginEdit(True)
            End If
        End Sub

        ''' <summary>Scrolls so that row is the first row shown.</summary>
        Public Sub TopDisplayRow(ByVal row As Integer)
            If row >= 0 AndAlso row < RowCount AndAlso Rows(row).Visible Then FirstDisplayedScrollingRowIndex = row
        End Sub

        ''' <summary>Adds count empty rows (before the add-row when there is one).</summary>
        Public Sub AddRow(Optional ByVal count As Integer = 1)
            If count <= 0 OrElse ColumnCount = 0 Then Return
            Dim table As DataTable = BoundTable()
            If table IsNot Nothing Then
                For i As Integer = 1 To count
                    AddBoundRecord(table)
                Next
            Else
                Rows.Add(count)
            End If
        End Sub

        ''' <summary>Removes row number row.</summary>
        Public Sub RemoveRow(ByVal row As Integer)
            If row < 0 OrElse row >= RowCount OrElse Rows(row).IsNewRow Then Return
            ' A bound row leaves its list as the Windows grid does it (Mono's grid removes the list's current item instead).
            If TypeOf Rows(row).DataBoundItem Is DataRowView Then CType(Rows(row).DataBoundItem, DataRowView).Delete() : Return
            Rows.RemoveAt(row)
        End Sub

        Public Sub RemoveRow(ByVal row As DataGridViewRow)
            If row Is Nothing OrElse row.IsNewRow OrElse row.DataGridView IsNot Me Then Return
            Rows.Remove(row)
        End Sub

        ''' <summary>Removes every row (a bound table loses its rows).</summary>
        Public Sub ClearGrid()
            If IsCurrentCellInEditMode Then CancelEdit()
            Dim table As DataTable = BoundTable()
            If table IsNot Nothing Then
                table.Rows.Clear()
            ElseIf DataSource Is Nothing Then
                Rows.Clear()
                ' Mono keeps its row for adding through Rows.Clear, values and all, and raises no RowsAdded; the Windows grid makes it anew and raises RowsAdded for it.
                If RowForAdding() IsNot Nothing Then
                    SetRowForAddingValues(Nothing)
                    OnRowsAdded(New DataGridViewRowsAddedEventArgs(NewRowIndex, 1))
                End If
            End If
        End Sub

        ''' <summary>
        ''' Adds an empty record to the bound table; <paramref name="pending"/>: through the binding source, a new item not yet
        ''' committed (as a grid makes on entering its new row). The first record of an empty table is added with the grid unbound
        ''' and bound again: Mono's grid otherwise mislays its add-row and makes records of its own when a cell is next entered.
        ''' </summary>
        Private Sub AddBoundRecord(ByVal table As DataTable, Optional ByVal pending As Boolean = False)
            Dim src As Object = DataSource
            If table.Rows.Count = 0 Then DataSource = Nothing
            If pending AndAlso TypeOf src Is BindingSource Then DirectCast(src, BindingSource).AddNew() Else table.Rows.Add(table.NewRow())
            If DataSource Is Nothing Then DataSource = src
        End Sub

        Private _boundSource As BindingSource

        Protected Overrides Sub OnDataSourceChanged(ByVal e As EventArgs)
            If _boundSource IsNot Nothing Then RemoveHandler _boundSource.ListChanged, AddressOf BoundListChanged
            _boundSource = TryCast(DataSource, BindingSource)
            If _boundSource IsNot Nothing Then AddHandler _boundSource.ListChanged, AddressOf BoundListChanged
            MyBase.OnDataSourceChanged(e)
        End Sub

        ''' <summary>
        ''' A grid whose list gains its items has a current row, its first, as a Windows grid has (Mono's grid leaves none).
        ''' Mono's grid adds a row for every item its list reports added, also when a new item it already shows is committed;
        ''' that extra row, past the list's end, stands for no item and is taken out again, and the binding source's new item
        ''' is ended (else its CancelEdit would drop the committed item).
        ''' </summary>
        Private Sub BoundListChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ListChangedEventArgs)
            Dim col As DataGridViewColumn = Columns.Cast(Of DataGridViewColumn).FirstOrDefault(Function(c) c.Visible)
            If DataSource Is sender AndAlso CurrentCell Is Nothing AndAlso RowCount > 0 AndAlso Not Rows(0).IsNewRow AndAlso col IsNot Nothing Then CurrentCell = Rows(0).Cells(col.Index)
            If e.ListChangedType <> System.ComponentModel.ListChangedType.ItemAdded OrElse DataSource IsNot sender Then Return
            Dim bound As Integer = Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow)
            If bound <= DirectCast(sender, BindingSource).Count Then Return
            ' the extra row is the last one that is not the grid's row for adding
            Const flags As Reflection.BindingFlags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic
            Dim addRow As Object = GetType(DataGridView).GetProperty("EditingRow", flags).GetValue(Me, Nothing)
            Dim extra As Integer = Rows.Cast(Of DataGridViewRow).Last(Function(r) r IsNot addRow).Index
            Rows.GetType().GetMethod("RemoveAtInternal", flags).Invoke(Rows, New Object() {extra})
            DirectCast(sender, BindingSource).EndEdit()
        End Sub

        Private Function BoundTable() As DataTable
            If DataSource Is Nothing Then Return Nothing
            Dim src As Object = DataSource
            Dim member As String = DataMember
            If TypeOf src Is BindingSource Then
                member = DirectCast(src, BindingSource).DataMember
                src = DirectCast(src, BindingSource).DataSource
            End If
            If TypeOf src Is DataTable Then Return DirectCast(src, DataTable)
            If TypeOf src Is DataView Then Return DirectCast(src, DataView).Table
            If TypeOf src Is DataSet Then
                Dim ds As DataSet = DirectCast(src, DataSet)
                If Not String.IsNullOrEmpty(member) AndAlso ds.Tables.Contains(member) Then Return ds.Tables(member)
                If ds.Tables.Count > 0 Then Return ds.Tables(0)
            End If
            Return Nothing
        End Function

        Public Function GetColumnWidths() As Integer()
            Dim widths(ColumnCount - 1) As Integer
            For i As Integer = 0 To ColumnCount - 1
                widths(i) = Columns(i).Width
            Next
            Return widths
        End Function

        Public Sub ChangeAColumnsBackColor(ByVal column As Integer, ByVal color As Color)
            If column >= 0 AndAlso column < ColumnCount Then Columns(column).DefaultCellStyle.BackColor = color
        End Sub

        Public Sub ChangeARowsBackColor(ByVal row As Integer, ByVal color As Color)
            If row >= 0 AndAlso row < RowCount Then Rows(row).DefaultCellStyle.BackColor = color
        End Sub

        Public Sub ChangeARowsForeColor(ByVal row As Integer, ByVal color As Color)
            If row >= 0 AndAlso row < RowCount Then Rows(row).DefaultCellStyle.ForeColor = color
        End Sub

        Private Function FirstVisibleColumn() As Integer
            Dim col As DataGridViewColumn = Columns.GetFirstColumn(DataGridViewElementStates.Visible)
            Return If(col Is Nothing, -1, col.Index)
        End Function

        Private Sub ApplyFonts()
            If _gridFont IsNot Nothing Then DefaultCellStyle.Font = New Font(_gridFont, If(_gridBold, _gridFont.Style Or FontStyle.Bold, _gridFont.Style And Not FontStyle.Bold))
            If _headerFont IsNot Nothing Then ColumnHeadersDefaultCellStyle.Font = New Font(_headerFont, If(_headerBold, _headerFont.Style Or FontStyle.Bold, _headerFont.Style And Not FontStyle.Bold))
        End Sub
#End Region

#Region "Grid output"
        ''' <summary>The folder output goes to when FileSaveLocation names none: the user's documents.</summary>
        Public Function GetDefaultFileSaveLocation() As String
            Dim folder As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
            If String.IsNullOrEmpty(folder) Then folder = Environment.GetFolderPath(Environment.SpecialFolder.UserProfile)
            Return folder
        End Function

        ''' <summary>Writes the shown columns and rows to a comma-separated file the user names.</summary>
        Public Sub OutputGrid()
            If IsCurrentCellInEditMode Then EndEdit()
            Using dlg As New SaveFileDialog
                dlg.Filter = "Comma separated (*.csv)|*.csv|Text (*.txt)|*.txt"
                dlg.FileName = If(String.IsNullOrEmpty(Name), "Grid", Name) & ".csv"
                Dim folder As String = If(String.IsNullOrEmpty(FileSaveLocation), GetDefaultFileSaveLocation(), FileSaveLocation)
                If Directory.Exists(folder) Then dlg.InitialDirectory = folder
                If dlg.ShowDialog(FindForm()) <> DialogResult.OK Then Return
                File.WriteAllText(dlg.FileName, GridAsText(","), Encoding.UTF8)
                FileSaveLocation = Path.GetDirectoryName(dlg.FileName)
            End Using
        End Sub

        ''' <summary>Header line and one line per row of the visible columns in display order, fields quoted where needed.</summary>
        Friend Function GridAsText(ByVal separator As String) As String
            Dim cols As List(Of DataGridViewColumn) = Columns.Cast(Of DataGridViewColumn)().Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex).ToList()
            Dim sb As New StringBuilder
            sb.AppendLine(String.Join(separator, cols.Select(Function(c) Quote(c.HeaderText, separator))))
            For Each r As DataGridViewRow In Rows
                If r.IsNewRow Then Continue For
                sb.AppendLine(String.Join(separator, cols.Select(Function(c) Quote(Convert.ToString(r.Cells(c.Index).FormattedValue), separator))))
            Next
            Return sb.ToString()
        End Function

        Private Shared Function Quote(ByVal s As String, ByVal separator As String) As String
            If s Is Nothing Then Return ""
            If s.Contains(separator) OrElse s.Contains("""") OrElse s.Contains(vbCr) OrElse s.Contains(vbLf) Then Return """" & s.Replace("""", """""") & """"
            Return s
        End Function
#End Region

#Region "Behaviour"
        Protected Overrides Sub OnCellBeginEdit(ByVal e As DataGridViewCellCancelEventArgs)
            If Not _editable Then
                e.Cancel = True
                Return
            End If
            _userEditing = True
            MyBase.OnCellBeginEdit(e)
        End Sub

        Protected Overrides Sub OnCellEndEdit(ByVal e As DataGridViewCellEventArgs)
            MyBase.OnCellEndEdit(e)
            _userEditing = False
        End Sub

        Private _entered As Boolean

        ''' <summary>
        ''' Enter is raised when the focus comes into the grid, and not again until it has left. Mono raises it again each time
        ''' the focus moves between the grid and its cell editor (an editor taking the focus, or dropping it as the edit ends);
        ''' a form's Enter handler that re-selects the cell there would end the edit the grid is in the middle of starting.
        ''' </summary>
        Protected Overrides Sub OnEnter(ByVal e As EventArgs)
            If _entered Then Return
            _entered = True
            MyBase.OnEnter(e)
        End Sub

        Protected Overrides Sub OnLeave(ByVal e As EventArgs)
            _entered = False
            MyBase.OnLeave(e)
        End Sub

        Private _changingTable As DataTable
        Private _sameValueSet As DataColumnChangeEventArgs

        ''' <summary>
        ''' CellValueChanged is raised only when a cell gets another value, as the Windows grid does (Mono's grid raises it whenever
        ''' the value set is another object, an equal one too, so a form putting into a bound cell the value it holds marked itself
        ''' changed). A bound cell's write passes its table's ColumnChanging, which knows the value held and the one set.
        ''' </summary>
        Protected Overrides Sub OnDataBindingComplete(ByVal e As DataGridViewBindingCompleteEventArgs)
            If _changingTable IsNot Nothing Then RemoveHandler _changingTable.ColumnChanging, AddressOf BoundColumnChanging
            _changingTable = BoundTable()
            If _changingTable IsNot Nothing Then AddHandler _changingTable.ColumnChanging, AddressOf BoundColumnChanging
            MyBase.OnDataBindingComplete(e)
        End Sub

        Private Sub BoundColumnChanging(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
            _sameValueSet = If(Object.Equals(e.Row(e.Column), e.ProposedValue), e, Nothing)
        End Sub

        Protected Overrides Sub OnCellValueChanged(ByVal e As DataGridViewCellEventArgs)
            Dim same As DataColumnChangeEventArgs = _sameValueSet
            _sameValueSet = Nothing
            If same IsNot Nothing AndAlso e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 AndAlso TypeOf Rows(e.RowIndex).DataBoundItem Is DataRowView AndAlso
               DirectCast(Rows(e.RowIndex).DataBoundItem, DataRowView).Row Is same.Row AndAlso Columns(e.ColumnIndex).DataPropertyName = same.Column.ColumnName Then Return
            MyBase.OnCellValueChanged(e)
            If _userEditing AndAlso e.RowIndex >= 0 Then RaiseEvent Dirty("CellChanged")
        End Sub

        Protected Overrides Sub OnCurrentCellDirtyStateChanged(ByVal e As EventArgs)
            MyBase.OnCurrentCellDirtyStateChanged(e)
            ' check boxes and combo boxes change their value at once, so commit them now
            If IsCurrentCellDirty AndAlso (TypeOf CurrentCell Is DataGridViewCheckBoxCell OrElse TypeOf CurrentCell Is DataGridViewComboBoxCell) Then
                CommitEdit(DataGridViewDataErrorContexts.Commit)
            End If
        End Sub

        Protected Overrides Sub OnUserDeletingRow(ByVal e As DataGridViewRowCancelEventArgs)
            If Not _editable Then e.Cancel = True
            MyBase.OnUserDeletingRow(e)
        End Sub

        Protected Overrides Sub OnUserDeletedRow(ByVal e As DataGridViewRowEventArgs)
            MyBase.OnUserDeletedRow(e)
            RaiseEvent Dirty("RowDeleted")
        End Sub

        Private _validatedDepth As Integer
        Private _validatingDepth As Integer
        Private _validatingCell As DataGridViewCell
        Private _validatingValue As Object

        ''' <summary>
        ''' Mono raises CellValidated while it commits an edit, before it stores the edited value (which it handed to
        ''' CellValidating already parsed); the value is stored first, as handlers read the cell and the Windows grid has
        ''' stored it by then (not on the row for adding, see EndEdit).
        ''' </summary>
        Protected Overrides Sub OnCellValidated(ByVal e As DataGridViewCellEventArgs)
            Dim cell As DataGridViewCell = _validatingCell
            _validatingCell = Nothing
            If cell IsNot Nothing AndAlso cell Is CurrentCell AndAlso IsCurrentCellInEditMode AndAlso Not cell.OwningRow.IsNewRow Then cell.Value = _validatingValue
            _validatedDepth += 1
            Try
                MyBase.OnCellValidated(e)
            Finally
                _validatedDepth -= 1
            End Try
        End Sub

        ''' <summary>
        ''' Ends the edit. Mono raises CellValidated before it stores the edited value; a CellValidated handler ending the edit
        ''' only stores the value here (once), and on the row for adding leaves it to the edit already ending (Mono would
        ''' otherwise commit that row twice, making an extra row). A CellValidating handler ending the edit leaves it to the
        ''' edit being validated (Mono would validate the cell again, and again, until the stack overflows).
        ''' </summary>
        Public Shadows Function EndEdit() As Boolean
            If _validatingDepth > 0 Then Return True
            If _validatedDepth = 0 Then Return MyBase.EndEdit()
            If _validatedDepth > 1 OrElse CurrentCell Is Nothing OrElse CurrentCell.OwningRow.IsNewRow Then Return True
            Return MyBase.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End Function

        ''' <summary>
        ''' Begins editing the current cell; its editor takes the focus, as the Windows grid gives it (Mono leaves the focus where it was).
        ''' In the RowsAdded raised for a row the user added the current cell is the row for adding, where the Windows grid still edits the
        ''' user's cell: no edit is begun there (Mono would make the row for adding a row of the grid when the current cell leaves it).
        ''' </summary>
        Public Overrides Function BeginEdit(ByVal selectAll As Boolean) As Boolean
            If _raisingUserRowsAdded Then Return True
            If Not MyBase.BeginEdit(selectAll) Then Return False
            If EditingControl IsNot Nothing AndAlso Not EditingControl.Focused Then EditingControl.Focus()
            Return True
        End Function

        ''' <summary>An icon in an image column is shown as its bitmap, as a framework grid shows it (Mono fails to paint it).</summary>
        Protected Overrides Sub OnCellFormatting(ByVal e As DataGridViewCellFormattingEventArgs)
            If TypeOf e.Value Is Icon AndAlso e.ColumnIndex >= 0 AndAlso TypeOf Columns(e.ColumnIndex) Is DataGridViewImageColumn Then
                e.Value = CType(e.Value, Icon).ToBitmap()
                e.FormattingApplied = True
            End If
            MyBase.OnCellFormatting(e)
        End Sub

        Private _rowForAdding As DataGridViewRow
        Private _raisingUserRowsAdded As Boolean

        ''' <summary>
        ''' Mono raises UserAddedRow with the row for adding each time the current cell comes into it, also when the user's edit
        ''' of that row made it a row of the grid and a new row for adding came below, but never RowsAdded for the row the user
        ''' added. It is raised here, as the Windows grid raises it: with the index of the new row for adding (one past the row
        ''' added), while the user's cell is still being edited (see BeginEdit). Rows of a bound grid come from its list.
        ''' </summary>
        Protected Overrides Sub OnUserAddedRow(ByVal e As DataGridViewRowEventArgs)
            Dim added As Boolean = DataSource Is Nothing AndAlso _rowForAdding IsNot Nothing AndAlso _rowForAdding IsNot e.Row AndAlso _rowForAdding.DataGridView Is Me AndAlso Not _rowForAdding.IsNewRow
            _rowForAdding = e.Row
            If added Then
                _raisingUserRowsAdded = True
                Try
                    OnRowsAdded(New DataGridViewRowsAddedEventArgs(e.Row.Index, 1))
                Finally
                    _raisingUserRowsAdded = False
                End Try
            End If
            MyBase.OnUserAddedRow(e)
            RaiseEvent Dirty("RowAdded")
        End Sub

        ''' <summary>
        ''' The row for adding keeps the values a form puts on it (its RowsAdded presets) until the user makes it a row, as the Windows grid
        ''' keeps them. Mono's grid binds again when its window is made or its binding context changes, and makes its row for adding anew,
        ''' empty: the values are put back, with no CellValueChanged (nothing changed for the Windows grid).
        ''' </summary>
        Protected Overrides Sub OnHandleCreated(ByVal e As EventArgs)
            KeepRowForAdding(AddressOf MyBase.OnHandleCreated, e)
        End Sub

        Protected Overrides Sub OnBindingContextChanged(ByVal e As EventArgs)
            KeepRowForAdding(AddressOf MyBase.OnBindingContextChanged, e)
        End Sub

        Private Sub KeepRowForAdding(ByVal rebind As Action(Of EventArgs), ByVal e As EventArgs)
            Dim row As DataGridViewRow = RowForAdding()
            rebind(e)
            If row IsNot Nothing AndAlso RowForAdding() IsNot Nothing AndAlso RowForAdding() IsNot row Then SetRowForAddingValues(row)
        End Sub

        ''' <summary>Mono's row for adding of an unbound grid; Nothing when there is none, and on Windows.</summary>
        Private Function RowForAdding() As DataGridViewRow
            If Type.GetType("Mono.Runtime") Is Nothing OrElse DataSource IsNot Nothing Then Return Nothing
            Return CType(GetType(DataGridView).GetProperty("EditingRow", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(Me, Nothing), DataGridViewRow)
        End Function

        ''' <summary>Gives the cells of Mono's row for adding the values held by source's cells (none when source is Nothing); Mono reads them back as blank.</summary>
        Private Sub SetRowForAddingValues(ByVal source As DataGridViewRow)
            Dim held As Reflection.FieldInfo = GetType(DataGridViewCell).GetField("valuex", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
            For Each cell As DataGridViewCell In RowForAdding().Cells
                held.SetValue(cell, If(source Is Nothing, Nothing, held.GetValue(source.Cells(cell.ColumnIndex))))
            Next
        End Sub

        Protected Overrides Sub OnCellValidating(ByVal e As DataGridViewCellValidatingEventArgs)
            _validatingDepth += 1
            Try
                MyBase.OnCellValidating(e)
            Finally
                _validatingDepth -= 1
            End Try
            If _userEditing AndAlso Not e.Cancel Then RaiseEvent ValidateCell(e.RowIndex, e.ColumnIndex, Convert.ToString(e.FormattedValue), False)
            If Type.GetType("Mono.Runtime") IsNot Nothing AndAlso Not e.Cancel AndAlso IsCurrentCellInEditMode AndAlso e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then _validatingCell = Rows(e.RowIndex).Cells(e.ColumnIndex)
            _validatingValue = e.FormattedValue
        End Sub

        Protected Overrides Sub OnColumnHeaderMouseClick(ByVal e As DataGridViewCellMouseEventArgs)
            If e.ColumnIndex >= 0 AndAlso Columns(e.ColumnIndex).SortMode <> DataGridViewColumnSortMode.NotSortable Then
                RaiseEvent BeforeColumSort(e.ColumnIndex, False)
            End If
            MyBase.OnColumnHeaderMouseClick(e)
        End Sub

        Protected Overrides Sub OnSorted(ByVal e As EventArgs)
            MyBase.OnSorted(e)
            RaiseEvent AfterColumnSort()
        End Sub

        ''' <summary>Row post-paint handlers draw with the row's inherited font; under Mono it may come without one, so the grid's is given.</summary>
        Protected Overrides Sub OnRowPostPaint(ByVal e As DataGridViewRowPostPaintEventArgs)
            If e.InheritedRowStyle IsNot Nothing AndAlso e.InheritedRowStyle.Font Is Nothing Then e.InheritedRowStyle.Font = If(DefaultCellStyle.Font, Font)
            MyBase.OnRowPostPaint(e)
        End Sub

        Protected Overrides Sub OnCellMouseDown(ByVal e As DataGridViewCellMouseEventArgs)
            If ChangeCellOnRightClick AndAlso e.Button = MouseButtons.Right AndAlso e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
                If Columns(e.ColumnIndex).Visible Then CurrentCell = Rows(e.RowIndex).Cells(e.ColumnIndex)
            End If
            MyBase.OnCellMouseDown(e)
        End Sub

        Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
            If (keyData And Keys.KeyCode) = Keys.Tab AndAlso (keyData And (Keys.Control Or Keys.Alt)) = Keys.None AndAlso TabToNextCell((keyData And Keys.Shift) = Keys.Shift) Then Return True
            Return MyBase.ProcessDialogKey(keyData)
        End Function

        Protected Overrides Function ProcessDataGridViewKey(ByVal e As KeyEventArgs) As Boolean
            If e.KeyCode = Keys.Tab AndAlso Not e.Control AndAlso Not e.Alt AndAlso TabToNextCell(e.Shift) Then Return True
            Return MyBase.ProcessDataGridViewKey(e)
        End Function

        ''' <summary>With AutoTabInReadOnlyCell, moves to the next (previous) visible cell that can be edited; False when there is none, so the focus leaves the grid.</summary>
        Private Function TabToNextCell(ByVal back As Boolean) As Boolean
            If Not AutoTabInReadOnlyCell OrElse CurrentCell Is Nothing Then Return False
            Dim cols As List(Of DataGridViewColumn) = Columns.Cast(Of DataGridViewColumn)().Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex).ToList()
            If cols.Count = 0 Then Return False
            Dim row As Integer = CurrentCell.RowIndex
            Dim pos As Integer = cols.IndexOf(Columns(CurrentCell.ColumnIndex))
            Do
                pos += If(back, -1, 1)
                If pos >= cols.Count Then pos = 0 : row += 1
                If pos < 0 Then pos = cols.Count - 1 : row -= 1
                If row < 0 OrElse row >= RowCount Then Return False
                If Not Rows(row).Visible Then Continue Do
                Dim cell As DataGridViewCell = Rows(row).Cells(cols(pos).Index)
                If Not cell.ReadOnly Then
                    If IsCurrentCellInEditMode AndAlso Not EndEdit() Then Return True
                    CurrentCell = cell
                    Return True
                End If
            Loop
        End Function
#End Region

    End Class

End Namespace
