' Stand-in for outside code that can't be had: the grid column, cell and editor for account numbers.
Imports TELTANORSystem.Databases.GLDSYS

Namespace TELTANORSystem.GUI.Controls

    ''' <summary>A grid column whose cells are edited with the account entry.</summary>
    Public Class TELTANORAccountClassColumn
        Inherits DataGridViewTextBoxColumn

        Public Sub New()
            MyBase.New()
            CellTemplate = New TELTANORAccountClassCell
        End Sub
    End Class

    ''' <summary>
    ''' A cell edited with TELTANORAccountClassEditingControl. The editor takes the account layout of
    ''' its TELTANORGridNET: the grid's GlobalAccountClass when the form set one up, else the grid's
    ''' GlobalGLDSYSDistrict.
    ''' </summary>
    Public Class TELTANORAccountClassCell
        Inherits DataGridViewTextBoxCell

        Public Overrides ReadOnly Property EditType As Type
            Get
                Return GetType(TELTANORAccountClassEditingControl)
            End Get
        End Property

        ''' <summary>True while this cell is being edited in pseudo-code mode.</summary>
        Public ReadOnly Property IsPseudoMode As Boolean
            Get
                Dim grid As DataGridView = DataGridView
                If grid Is Nothing OrElse Not grid.IsCurrentCellInEditMode OrElse grid.CurrentCell Is Nothing Then Return False
                If grid.CurrentCell.RowIndex <> RowIndex OrElse grid.CurrentCell.ColumnIndex <> ColumnIndex Then Return False
                Dim editor As TELTANORAccountClassEditingControl = TryCast(grid.EditingControl, TELTANORAccountClassEditingControl)
                Return editor IsNot Nothing AndAlso editor.PseudoMode
            End Get
        End Property

        ''' <summary>
        ''' Paints the cell. Mono draws no text at all where the style's padding leaves less than a line's height (the 1099 form's
        ''' account column has Padding 3 on rows of 22), so there the vertical padding is left out.
        ''' </summary>
        Protected Overrides Sub Paint(ByVal graphics As Drawing.Graphics, ByVal clipBounds As Drawing.Rectangle, ByVal cellBounds As Drawing.Rectangle, ByVal rowIndex As Integer,
                                      ByVal cellState As DataGridViewElementStates, ByVal value As Object, ByVal formattedValue As Object, ByVal errorText As String,
                                      ByVal cellStyle As DataGridViewCellStyle, ByVal advancedBorderStyle As DataGridViewAdvancedBorderStyle, ByVal paintParts As DataGridViewPaintParts)
            If Type.GetType("Mono.Runtime") IsNot Nothing AndAlso cellStyle.Padding.Vertical > 0 AndAlso cellBounds.Height - cellStyle.Padding.Vertical - 4 < cellStyle.Font.Height Then
                cellStyle = New DataGridViewCellStyle(cellStyle) With {.Padding = New Padding(cellStyle.Padding.Left, 0, cellStyle.Padding.Right, 0)}
            End If
            MyBase.Paint(graphics, clipBounds, cellBounds, rowIndex, cellState, value, formattedValue, errorText, cellStyle, advancedBorderStyle, paintParts)
        End Sub

        ''' <summary>The account shown with the delimiters of the account layout the form set up for the grid (its GlobalAccountClass); the value keeps the account as it was put.</summary>
        Protected Overrides Function GetFormattedValue(ByVal value As Object, ByVal rowIndex As Integer, ByRef cellStyle As DataGridViewCellStyle, ByVal valueTypeConverter As ComponentModel.TypeConverter,
                                                       ByVal formattedValueTypeConverter As ComponentModel.TypeConverter, ByVal context As DataGridViewDataErrorContexts) As Object
            Dim shown As Object = MyBase.GetFormattedValue(value, rowIndex, cellStyle, valueTypeConverter, formattedValueTypeConverter, context)
            Dim grid As TELTANORGridNET = TryCast(DataGridView, TELTANORGridNET)
            If grid Is Nothing OrElse grid.GlobalAccountClass.FldCount = 0 OrElse Not TypeOf shown Is String OrElse CStr(shown).Trim = "" Then Return shown
            Return grid.GlobalAccountClass.FormatAcct(CStr(shown))
        End Function

        Public Overrides Sub InitializeEditingControl(ByVal rowIndex As Integer, ByVal initialFormattedValue As Object, ByVal dataGridViewCellStyle As DataGridViewCellStyle)
            ' Mono's text box cell puts an editing control of its own in place of this one, so there only the checks of DataGridViewCell are wanted
            If Type.GetType("Mono.Runtime") Is Nothing Then
                MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle)
            ElseIf DataGridView Is Nothing OrElse DataGridView.EditingControl Is Nothing Then
                Throw New InvalidOperationException("The cell has no grid or editing control.")
            End If
            Dim editor As TELTANORAccountClassEditingControl = TryCast(DataGridView.EditingControl, TELTANORAccountClassEditingControl)
            If editor Is Nothing Then Return
            Dim grid As TELTANORGridNET = TryCast(DataGridView, TELTANORGridNET)
            If grid IsNot Nothing Then
                Dim district As DISTRICT = TryCast(grid.GlobalGLDSYSDistrict, DISTRICT)
                If grid.GlobalAccountClass.FldCount > 0 Then
                    editor.CopyLayoutFrom(grid.GlobalAccountClass)
                    If district IsNot Nothing Then editor.CurrGLDSYSDistrict = district
                ElseIf district IsNot Nothing Then
                    editor.SetupFromDistrict(district)
                End If
            End If
            editor.StartEdit(Convert.ToString(initialFormattedValue))
        End Sub
    End Class

    ''' <summary>The account entry as the editor of a TELTANORAccountClassCell.</summary>
    Public Class TELTANORAccountClassEditingControl
        Inherits TELTANORAccountClass
        Implements IDataGridViewEditingControl

        Private _grid As DataGridView
        Private _rowIndex As Integer
        Private _valueChanged As Boolean
        Private _loading As Boolean

        Public Sub New()
            TabStop = False
        End Sub

        ''' <summary>Shows the cell's account (nothing when it has no characters), out of pseudo mode, without marking the cell changed.</summary>
        Friend Sub StartEdit(ByVal cellText As String)
            _loading = True
            PseudoMode = False
            Text = cellText
            If ClipText = "" Then Text = ""
            _loading = False
            _valueChanged = False
        End Sub

        Public Property EditingControlDataGridView As DataGridView Implements IDataGridViewEditingControl.EditingControlDataGridView
            Get
                Return _grid
            End Get
            Set(ByVal value As DataGridView)
                _grid = value
            End Set
        End Property

        Public Property EditingControlFormattedValue As Object Implements IDataGridViewEditingControl.EditingControlFormattedValue
            Get
                Return GetEditingControlFormattedValue(DataGridViewDataErrorContexts.Formatting)
            End Get
            Set(ByVal value As Object)
                Dim wasLoading As Boolean = _loading
                _loading = True
                Text = Convert.ToString(value)
                _loading = wasLoading
            End Set
        End Property

        Public Property EditingControlRowIndex As Integer Implements IDataGridViewEditingControl.EditingControlRowIndex
            Get
                Return _rowIndex
            End Get
            Set(ByVal value As Integer)
                _rowIndex = value
            End Set
        End Property

        Public Property EditingControlValueChanged As Boolean Implements IDataGridViewEditingControl.EditingControlValueChanged
            Get
                Return _valueChanged
            End Get
            Set(ByVal value As Boolean)
                _valueChanged = value
            End Set
        End Property

        Public ReadOnly Property EditingPanelCursor As Cursor Implements IDataGridViewEditingControl.EditingPanelCursor
            Get
                Return MyBase.Cursor
            End Get
        End Property

        Public ReadOnly Property RepositionEditingControlOnValueChange As Boolean Implements IDataGridViewEditingControl.RepositionEditingControlOnValueChange
            Get
                Return False
            End Get
        End Property

        ''' <summary>In pseudo mode the typed code, else the account with its delimiters ("" when nothing is typed).</summary>
        Public Function GetEditingControlFormattedValue(ByVal context As DataGridViewDataErrorContexts) As Object Implements IDataGridViewEditingControl.GetEditingControlFormattedValue
            If PseudoMode OrElse FldCount = 0 OrElse If(Text, "").Trim = "" Then Return If(Text, "")
            Return FormatAcct(Text)
        End Function

        Public Sub ApplyCellStyleToEditingControl(ByVal style As DataGridViewCellStyle) Implements IDataGridViewEditingControl.ApplyCellStyleToEditingControl
            Font = style.Font
            ForeColor = style.ForeColor
            BackColor = If(style.BackColor.A < 255, Color.FromArgb(255, style.BackColor), style.BackColor)
        End Sub

        Public Function EditingControlWantsInputKey(ByVal keyData As Keys, ByVal dataGridViewWantsInputKey As Boolean) As Boolean Implements IDataGridViewEditingControl.EditingControlWantsInputKey
            Select Case keyData And Keys.KeyCode
                Case Keys.Left, Keys.Right, Keys.Home, Keys.End, Keys.Delete, Keys.Back, Keys.Divide
                    Return True
                Case Keys.Up, Keys.Down
                    Return DroppedDown
                Case Keys.Enter
                    Return PseudoMode
                Case Else
                    Return Not dataGridViewWantsInputKey
            End Select
        End Function

        Public Sub PrepareEditingControlForEdit(ByVal selectAll As Boolean) Implements IDataGridViewEditingControl.PrepareEditingControlForEdit
            If selectAll Then
                Me.SelectAll()
            Else
                SelectionStart = If(Text, "").Length
            End If
        End Sub

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            ' Enter ends a pseudo code: going back to account mode lets the form resolve it
            If e.KeyCode = Keys.Enter AndAlso PseudoMode Then
                ToggleAccountMode()
                e.Handled = True
                e.SuppressKeyPress = True
                Return
            End If
            MyBase.OnKeyDown(e)
        End Sub

        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            MyBase.OnTextChanged(e)
            If _loading OrElse _grid Is Nothing Then Return
            _valueChanged = True
            _grid.NotifyCurrentCellDirty(True)
        End Sub
    End Class

End Namespace
