' Stand-in for outside code that can't be had: the framework's money box, its grid column and editing control, and its masked grid box.
Imports System.Globalization

Namespace TELTANORSystem.GUI.Controls

    ''' <summary>
    ''' A text box for an amount: it takes digits, a point and (when allowed) a minus sign, and shows the
    ''' amount formatted (dollar sign, commas) when left. UnformattedValue is the amount in cents as a
    ''' zero-padded digit string of UnformattedLength.
    ''' </summary>
    Public Class TELTANORMoneyTextBoxControl
        Inherits TextBox

        Private _editable As Boolean = True
        Private _editableBackColor As Color = SystemColors.Window
        Private _backColorBeforeFocus As Color

        Public Sub New()
            TextAlign = HorizontalAlignment.Right
        End Sub

#Region "Properties"
        Public Property Editable As Boolean
            Get
                Return _editable
            End Get
            Set(ByVal value As Boolean)
                If value = _editable AndAlso MyBase.ReadOnly = Not value Then Return
                If value Then
                    _editable = True
                    MyBase.ReadOnly = False
                    If BackColor = BackColorOnUnEditable Then BackColor = _editableBackColor
                Else
                    If BackColor <> BackColorOnUnEditable Then _editableBackColor = BackColor
                    _editable = False
                    MyBase.ReadOnly = True
                    BackColor = BackColorOnUnEditable
                End If
            End Set
        End Property

        Public Property BackColorOnFocus As Color = Color.AliceBlue
        Public Property BackColorOnUnEditable As Color = Color.LemonChiffon
        Public Property ChangeBackColorOnFocus As Boolean
        Public Property DisplayCommas As Boolean = True
        Public Property DisplayDollarSign As Boolean
        Public Property DisplayZeroWhenEmpty As Boolean = True
        Public Property GridReturnUnformatted As Boolean
        Public Property MaxAmount As Double = 999999999.99
        Public Property MinAmount As Double = -999999999.99
        Public Property MaxMinErrorChecking As Boolean
        Public Property UnformattedLength As Integer = 12
        Public Property MoneyPrecision As Integer = 2
        Public Property AllowNegativeNumbers As Boolean = True

        ''' <summary>Flags the designer writes for this control; they do not change the box.</summary>
        Public Shadows Property AutoCompleteCustomSource As Boolean
        ''' <summary>
        ''' These Shadows declarations hide the TextBox members of the same names, which in WinForms
        ''' have their own types: Lines is a string array, and ScrollBars and CharacterCasing are
        ''' enums. Through a reference of this type each name is only a Boolean flag. Through a
        ''' TextBox or Control reference, the WinForms property is still reached and still changes
        ''' the box.
        ''' </summary>
        Public Shadows Property AutoCompleteMode As Boolean
        Public Shadows Property AutoCompleteSource As Boolean
        Public Shadows Property CharacterCasing As Boolean
        Public Shadows Property Lines As Boolean
        Public Shadows Property ScrollBars As Boolean

        ''' <summary>The amount typed (0 when the box is empty or not a number).</summary>
        Public ReadOnly Property Amount As Decimal
            Get
                Dim d As Decimal
                Decimal.TryParse(Text.Replace("$", "").Replace(",", "").Trim(), NumberStyles.Number, CultureInfo.InvariantCulture, d)
                Return d
            End Get
        End Property

        ''' <summary>The amount as shown: formatted by DisplayDollarSign and DisplayCommas.</summary>
        Public Property FormattedValue As String
            Get
                Return FormatAmount(Amount)
            End Get
            Set(ByVal value As String)
                Text = value
                Reformat()
            End Set
        End Property

        ''' <summary>The amount in cents, as digits padded with zeros to UnformattedLength (a leading "-" when negative).</summary>
        Public Property UnformattedValue As String
            Get
                Dim cents As Decimal = Math.Round(Amount * CDec(10 ^ MoneyPrecision))
                Dim s As String = Math.Abs(cents).ToString("0", CultureInfo.InvariantCulture).PadLeft(UnformattedLength, "0"c)
                Return If(cents < 0, "-" & s, s)
            End Get
            Set(ByVal value As String)
                Dim cents As Decimal
                Decimal.TryParse(If(value, "").Trim(), NumberStyles.AllowLeadingSign, CultureInfo.InvariantCulture, cents)
                Text = FormatAmount(cents / CDec(10 ^ MoneyPrecision))
            End Set
        End Property
#End Region

#Region "Behaviour"
        Private Function FormatAmount(ByVal amount As Decimal) As String
            If amount = 0D AndAlso Not DisplayZeroWhenEmpty AndAlso Text.Trim() = "" Then Return ""
            Dim fmt As String = If(DisplayCommas, "#,##0.", "0.") & New String("0"c, Math.Max(0, MoneyPrecision))
            Dim s As String = Math.Abs(amount).ToString(fmt.TrimEnd("."c), CultureInfo.InvariantCulture)
            If DisplayDollarSign Then s = "$" & s
            Return If(amount < 0, "-" & s, s)
        End Function

        Private Sub Reformat()
            Text = FormatAmount(Amount)
        End Sub

        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            Dim c As Char = e.KeyChar
            If Not Char.IsControl(c) AndAlso Not (Char.IsDigit(c) OrElse c = "."c OrElse c = ","c OrElse c = "$"c OrElse (c = "-"c AndAlso AllowNegativeNumbers)) Then e.Handled = True
            MyBase.OnKeyPress(e)
        End Sub

        Protected Overrides Sub OnEnter(ByVal e As EventArgs)
            If ChangeBackColorOnFocus AndAlso _editable Then _backColorBeforeFocus = BackColor : BackColor = BackColorOnFocus
            MyBase.OnEnter(e)
        End Sub

        Protected Overrides Sub OnLeave(ByVal e As EventArgs)
            If BackColor = BackColorOnFocus AndAlso ChangeBackColorOnFocus Then BackColor = If(_editable, _backColorBeforeFocus, BackColorOnUnEditable)
            MyBase.OnLeave(e)
        End Sub

        ''' <summary>Refuses an amount outside MinAmount..MaxAmount when MaxMinErrorChecking is on; shows the amount formatted.</summary>
        Protected Overrides Sub OnValidating(ByVal e As ComponentModel.CancelEventArgs)
            If MaxMinErrorChecking AndAlso (Amount > CDec(MaxAmount) OrElse Amount < CDec(MinAmount)) Then
                e.Cancel = True
                SelectAll()
            Else
                Reformat()
            End If
            MyBase.OnValidating(e)
        End Sub
#End Region

    End Class

    ''' <summary>The money box a TELTANORMoneyTextBoxColumn edits its cells with.</summary>
    Public Class TELTANORMoneyTextBoxEditingControl
        Inherits DataGridViewTextBoxEditingControl

        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            Dim c As Char = e.KeyChar
            If Not Char.IsControl(c) AndAlso Not (Char.IsDigit(c) OrElse c = "."c OrElse c = ","c OrElse c = "$"c OrElse c = "-"c) Then e.Handled = True
            MyBase.OnKeyPress(e)
        End Sub
    End Class

    ''' <summary>A text cell edited with a TELTANORMoneyTextBoxEditingControl.</summary>
    Public Class TELTANORMoneyTextBoxCell
        Inherits DataGridViewTextBoxCell

        Public Overrides ReadOnly Property EditType As Type
            Get
                Return GetType(TELTANORMoneyTextBoxEditingControl)
            End Get
        End Property
    End Class

    ''' <summary>A grid column of amounts.</summary>
    Public Class TELTANORMoneyTextBoxColumn
        Inherits DataGridViewTextBoxColumn

        Public Sub New()
            CellTemplate = New TELTANORMoneyTextBoxCell()
        End Sub
    End Class

    ''' <summary>A masked text box (phone, zip, SSN ...) that can also edit a grid cell.</summary>
    Public Class TELTANORMaskedTextBoxEditingControl
        Inherits MaskedTextBox
        Implements IDataGridViewEditingControl

        Private _grid As DataGridView
        Private _changed As Boolean
        Private _row As Integer

        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            _changed = True
            If _grid IsNot Nothing Then _grid.NotifyCurrentCellDirty(True)
            MyBase.OnTextChanged(e)
        End Sub

        Public Property EditingControlFormattedValue As Object Implements IDataGridViewEditingControl.EditingControlFormattedValue
            Get
                Return Text
            End Get
            Set(ByVal value As Object)
                Text = Convert.ToString(value)
            End Set
        End Property

        Public Function GetEditingControlFormattedValue(ByVal context As DataGridViewDataErrorContexts) As Object Implements IDataGridViewEditingControl.GetEditingControlFormattedValue
            Return Text
        End Function

        Public Sub ApplyCellStyleToEditingControl(ByVal dataGridViewCellStyle As DataGridViewCellStyle) Implements IDataGridViewEditingControl.ApplyCellStyleToEditingControl
            Font = dataGridViewCellStyle.Font
            ForeColor = dataGridViewCellStyle.ForeColor
            BackColor = dataGridViewCellStyle.BackColor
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
            If selectAll Then Me.SelectAll()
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
                Return Cursor
            End Get
        End Property
    End Class

End Namespace
