' Stand-in for outside code that can't be had: the framework's date picker, with its grid column and editing control.
Imports System.Globalization
Imports TELTANORSystem.ConstantsAndStructures

Namespace TELTANORSystem.GUI.Controls

    ''' <summary>
    ''' A date picker whose date is typed in a MM/dd/yyyy box laid over it (so it can be blank) or picked
    ''' from the drop-down calendar. A blank box is the date ZERO_DATE.
    ''' </summary>
    Public Class TELTANORDateTimePicker2
        Inherits DateTimePicker

        ''' <summary>The date of a blank picker.</summary>
        Public Shared ReadOnly ZERO_DATE As Date = New Date(1899, 12, 31)

        Private Const DATE_MASK As String = "00/00/0000"
        Private _box As MaskedTextBox
        Private _editable As Boolean = True
        Private _syncing As Boolean
        Private _backColor As Color = SystemColors.Window
        Private _backColorBeforeFocus As Color

        Public Sub New()
            _box = New MaskedTextBox()
            Format = DateTimePickerFormat.Custom
            CustomFormat = "MM/dd/yyyy"
            _box.Mask = DATE_MASK
            _box.PromptChar = " "c
            ' A date is typed over the box's digits (Mono inserts, and a full box then takes no digit).
            _box.InsertKeyMode = InsertKeyMode.Overwrite
            _box.BorderStyle = BorderStyle.None
            _box.TextMaskFormat = MaskFormat.IncludePromptAndLiterals
            _box.CutCopyMaskFormat = MaskFormat.IncludeLiterals
            Controls.Add(_box)
            AddHandler _box.TextChanged, AddressOf BoxTextChanged
            AddHandler _box.Enter, AddressOf BoxEnter
            AddHandler _box.Leave, AddressOf BoxLeave
            AddHandler _box.Click, AddressOf BoxClick
            ShowValue()
            PlaceBox()
        End Sub

#Region "Properties"
        ''' <summary>The box the date is typed in.</summary>
        Public ReadOnly Property DateTextBox As MaskedTextBox
            Get
                Return _box
            End Get
        End Property

        ''' <summary>The box the date is typed in.</summary>
        Public ReadOnly Property MaskedTB As MaskedTextBox
            Get
                Return _box
            End Get
        End Property

        ''' <summary>The text of the box as shown, e.g. "01/31/2024" or "  /  /" when blank.</summary>
        Public ReadOnly Property ValueOnScreen As String
            Get
                Return _box.Text.TrimEnd()
            End Get
        End Property

        ''' <summary>
        ''' The date shown: ZERO_DATE when the box is blank; when the box holds no real date, what DateOnError says.
        ''' Setting ZERO_DATE (or an earlier date) blanks the box.
        ''' </summary>
        Public Property DateOnScreen As Date
            Get
                If IsBlank() Then Return ZERO_DATE
                Dim d As Date
                If Date.TryParseExact(_box.Text.Trim(), "MM/dd/yyyy", CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then Return d
                Select Case DateOnError
                    Case TELTANORDateOnErrorSpecs.CurrentDate, TELTANORDateOnErrorSpecs.Today, TELTANORDateOnErrorSpecs.CurDate, TELTANORDateOnErrorSpecs.Today_Date
                        Return Date.Today
                    Case TELTANORDateOnErrorSpecs.Minimum, TELTANORDateOnErrorSpecs.MinDate
                        Return MinDate
                    Case TELTANORDateOnErrorSpecs.DateTimePicker_Value, TELTANORDateOnErrorSpecs.QSSDOES_ShowOnScreen
                        Return Value
                    Case Else
                        Return ZERO_DATE
                End Select
            End Get
            Set(ByVal value As Date)
                If value <= ZERO_DATE Then
                    ClearDate()
                Else
                    If value < MinDate Then value = MinDate
                    If value > MaxDate Then value = MaxDate
                    Me.Value = value
                    ShowValue()
                End If
            End Set
        End Property

        ''' <summary>False makes the date read-only (no typing, no calendar) and gives it BackColorOnUnEditable.</summary>
        Public Property Editable As Boolean
            Get
                Return _editable
            End Get
            Set(ByVal value As Boolean)
                _editable = value
                _box.ReadOnly = Not value
                PaintBox()
            End Set
        End Property

        Public Overrides Property BackColor As Color
            Get
                Return _backColor
            End Get
            Set(ByVal value As Color)
                _backColor = value
                MyBase.BackColor = value
                PaintBox()
            End Set
        End Property

        ''' <summary>The picker's date, ZERO_DATE when the box is blank; setting it shows it in the box even when it equals the date before a ClearDate.</summary>
        Public Shadows Property Value As Date
            Get
                If IsBlank() Then Return ZERO_DATE
                Return MyBase.Value
            End Get
            Set(ByVal v As Date)
                MyBase.Value = v
                ShowValue()
            End Set
        End Property

        ''' <summary>The date as shown ("" when blank); setting "" blanks it.</summary>
        Public Overrides Property Text As String
            Get
                If _box Is Nothing Then Return MyBase.Text
                Return If(IsBlank(), "", _box.Text.Trim())
            End Get
            Set(ByVal value As String)
                If _box IsNot Nothing AndAlso String.IsNullOrEmpty(value) Then
                    ClearDate()
                Else
                    MyBase.Text = value
                End If
            End Set
        End Property

        Public Property BackColorOnUnEditable As Color = Color.LemonChiffon
        Public Property ChangeBackColorOnFocus As Boolean
        Public Property BackColorOnFocus As Color = Color.AliceBlue
        Public Property Style As TELTANORDatePickerStyle = TELTANORDatePickerStyle.Standard
        Public Property DateOnError As TELTANORDateOnErrorSpecs = TELTANORDateOnErrorSpecs.None
        Public Property DateTimeFormat As TELTANORDateTimeFormat = TELTANORDateTimeFormat.MMddyyyy
        Public Property AssociateLabel As Label
        Public Property AssociateLabelText As String
        Public Property AssociateLabelPosition As TELTANORCaptionlabelPosition = TELTANORCaptionlabelPosition.Left
        Public Property AssociateLabelPadding As Integer
        Public Property AssociateLabelAutoSize As Boolean
        Public Property AssociateLabelHighlightOnFocus As Boolean
        Public Property HasAssociateLabel As Boolean
#End Region

#Region "Methods"
        ''' <summary>Blanks the date.</summary>
        Public Sub ClearDate()
            _syncing = True
            _box.Text = ""
            _syncing = False
        End Sub

        Private Function IsBlank() As Boolean
            If _box Is Nothing Then Return False
            Return _box.Text.Replace("/", "").Trim() = ""
        End Function

        Private Sub ShowValue()
            If _box Is Nothing Then Return
            _syncing = True
            _box.Text = MyBase.Value.ToString("MM/dd/yyyy", CultureInfo.InvariantCulture)
            _syncing = False
        End Sub

        Private Sub PlaceBox()
            If _box Is Nothing Then Return
            Dim buttonWidth As Integer = Math.Max(SystemInformation.VerticalScrollBarWidth, Height - 4)
            _box.Font = Font
            _box.Location = New Point(3, Math.Max(1, (Height - _box.Height) \ 2))
            _box.Width = Math.Max(10, Width - buttonWidth - 6)
        End Sub

        Private Sub PaintBox()
            If _box Is Nothing Then Return
            _box.BackColor = If(_editable, _backColor, BackColorOnUnEditable)
            If Not _editable Then MyBase.BackColor = BackColorOnUnEditable Else MyBase.BackColor = _backColor
        End Sub

        ''' <summary>A complete typed date becomes the picker's Value.</summary>
        Private Sub BoxTextChanged(ByVal sender As Object, ByVal e As EventArgs)
            If _syncing Then Return
            Dim d As Date
            If Date.TryParseExact(_box.Text.Trim(), "MM/dd/yyyy", CultureInfo.InvariantCulture, DateTimeStyles.None, d) AndAlso d >= MinDate AndAlso d <= MaxDate Then
                _syncing = True
                Value = d
                _syncing = False
            End If
        End Sub

        Private Sub BoxEnter(ByVal sender As Object, ByVal e As EventArgs)
            If ChangeBackColorOnFocus AndAlso _editable Then _backColorBeforeFocus = _box.BackColor : _box.BackColor = BackColorOnFocus
        End Sub

        Private Sub BoxLeave(ByVal sender As Object, ByVal e As EventArgs)
            If _box.BackColor = BackColorOnFocus Then PaintBox()
        End Sub

        ''' <summary>A click past the typed digits puts the caret after them (at the start of a blank box), so a date is typed straight in.</summary>
        Private Sub BoxClick(ByVal sender As Object, ByVal e As EventArgs)
            Dim nextPos As Integer = _box.MaskedTextProvider.LastAssignedPosition + 1
            If _box.SelectionLength = 0 AndAlso _box.SelectionStart > nextPos Then _box.SelectionStart = nextPos
        End Sub

        Protected Overrides Sub OnValueChanged(ByVal eventargs As EventArgs)
            If Not _syncing Then ShowValue()
            MyBase.OnValueChanged(eventargs)
        End Sub

        Protected Overrides Sub OnCloseUp(ByVal eventargs As EventArgs)
            ShowValue()
            MyBase.OnCloseUp(eventargs)
        End Sub

        Protected Overrides Sub OnSizeChanged(ByVal e As EventArgs)
            MyBase.OnSizeChanged(e)
            PlaceBox()
        End Sub

        Protected Overrides Sub OnFontChanged(ByVal e As EventArgs)
            MyBase.OnFontChanged(e)
            PlaceBox()
        End Sub

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            If Not _editable AndAlso e.KeyCode <> Keys.Tab Then e.Handled = True : e.SuppressKeyPress = True
            MyBase.OnKeyDown(e)
        End Sub

        ''' <summary>An uneditable picker does not open its calendar.</summary>
        Protected Overrides Sub WndProc(ByRef m As Message)
            Const WM_LBUTTONDOWN As Integer = &H201, WM_LBUTTONDBLCLK As Integer = &H203
            If Not _editable AndAlso (m.Msg = WM_LBUTTONDOWN OrElse m.Msg = WM_LBUTTONDBLCLK) Then Return
            MyBase.WndProc(m)
        End Sub
#End Region

    End Class

    ''' <summary>The date picker a TELTANORDateTimePicker2Column edits its cells with; the cell holds the date as MM/dd/yyyy text ("" when blank).</summary>
    Public Class TELTANORDateTimePicker2EditingControl
        Inherits TELTANORDateTimePicker2
        Implements IDataGridViewEditingControl

        Private _grid As DataGridView
        Private _changed As Boolean
        Private _row As Integer

        Public Sub New()
            AddHandler DateTextBox.TextChanged, AddressOf NotifyChanged
        End Sub

        Private Sub NotifyChanged(ByVal sender As Object, ByVal e As EventArgs)
            _changed = True
            If _grid IsNot Nothing Then _grid.NotifyCurrentCellDirty(True)
        End Sub

        Public Property EditingControlFormattedValue As Object Implements IDataGridViewEditingControl.EditingControlFormattedValue
            Get
                Return If(DateOnScreen = ZERO_DATE, "", DateOnScreen.ToString("MM/dd/yyyy", CultureInfo.InvariantCulture))
            End Get
            Set(ByVal value As Object)
                Dim d As Date
                If Date.TryParse(Convert.ToString(value), CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then DateOnScreen = d Else ClearDate()
            End Set
        End Property

        Public Function GetEditingControlFormattedValue(ByVal context As DataGridViewDataErrorContexts) As Object Implements IDataGridViewEditingControl.GetEditingControlFormattedValue
            Return EditingControlFormattedValue
        End Function

        Public Sub ApplyCellStyleToEditingControl(ByVal dataGridViewCellStyle As DataGridViewCellStyle) Implements IDataGridViewEditingControl.ApplyCellStyleToEditingControl
            Font = dataGridViewCellStyle.Font
        End Sub

        Public Property EditingControlRowIndex As Integer Implements IDataGridViewEditingControl.EditingControlRowIndex
            Get
                Return _row
            End Get
            Set(ByVal value As Integer)
                _row = value
            End Set
        End Property

        Public Function EditingControlWantsInputKey(ByVal key As Keys, ByVal dataGridViewWantsInputKey As Boolean) As Boolean Implements IDataGridViewEditingControl.EditingControlWantsInputKey
            Select Case key And Keys.KeyCode
                Case Keys.Left, Keys.Right, Keys.Home, Keys.End, Keys.Delete, Keys.Back
                    Return True
                Case Else
                    Return Not dataGridViewWantsInputKey
            End Select
        End Function

        Public Sub PrepareEditingControlForEdit(ByVal selectAll As Boolean) Implements IDataGridViewEditingControl.PrepareEditingControlForEdit
            If selectAll Then DateTextBox.SelectAll()
        End Sub

        Public ReadOnly Property RepositionEditingControlOnValueChange As Boolean Implements IDataGridViewEditingControl.RepositionEditingControlOnValueChange
            Get
                Return False
            End Get
        End Property

        Public Property EditingControlDataGridView As DataGridView Implements IDataGridViewEditingControl.EditingControlDataGridView
            Get
                Return _grid
            End Get
            Set(ByVal value As DataGridView)
                _grid = value
            End Set
        End Property

        Public Property EditingControlValueChanged As Boolean Implements IDataGridViewEditingControl.EditingControlValueChanged
            Get
                Return _changed
            End Get
            Set(ByVal value As Boolean)
                _changed = value
            End Set
        End Property

        Public ReadOnly Property EditingPanelCursor As Cursor Implements IDataGridViewEditingControl.EditingPanelCursor
            Get
                Return MyBase.Cursor
            End Get
        End Property
    End Class

    ''' <summary>A text cell edited with a TELTANORDateTimePicker2EditingControl.</summary>
    Public Class TELTANORDateTimePicker2Cell
        Inherits DataGridViewTextBoxCell

        Public Overrides ReadOnly Property EditType As Type
            Get
                Return GetType(TELTANORDateTimePicker2EditingControl)
            End Get
        End Property

        Public Overrides Sub InitializeEditingControl(ByVal rowIndex As Integer, ByVal initialFormattedValue As Object, ByVal dataGridViewCellStyle As DataGridViewCellStyle)
            MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle)
            Dim ctl As TELTANORDateTimePicker2EditingControl = TryCast(DataGridView.EditingControl, TELTANORDateTimePicker2EditingControl)
            If ctl IsNot Nothing Then ctl.EditingControlFormattedValue = initialFormattedValue
        End Sub
    End Class

    ''' <summary>A grid column of dates edited with the framework's date picker.</summary>
    Public Class TELTANORDateTimePicker2Column
        Inherits DataGridViewTextBoxColumn

        Public Sub New()
            CellTemplate = New TELTANORDateTimePicker2Cell()
        End Sub
    End Class

End Namespace
