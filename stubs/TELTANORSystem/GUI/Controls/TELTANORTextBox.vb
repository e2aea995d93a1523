' Stand-in for outside code that can't be had: the framework's text box and its grid column.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports TELTANORSystem.ConstantsAndStructures

Namespace TELTANORSystem.GUI.Controls

    ''' <summary>
    ''' A text box that can be made uneditable (read-only with its own colour), colours itself while
    ''' focused, forces case and keeps out the characters its ContentSpec does not allow.
    ''' </summary>
    Public Class TELTANORTextBox
        Inherits TextBox

        Private _editable As Boolean = True
        Private _editableBackColor As Color = SystemColors.Window
        Private _backColorBeforeFocus As Color
        Private _hasFocusColor As Boolean
        Private _enforceUpperCase As Boolean
        Private _enforceLowerCase As Boolean

#Region "Properties"
        ''' <summary>False makes the box read-only and gives it BackColorOnUnEditable.</summary>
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

        Public Property BackColorOnUnEditable As Color = Color.LemonChiffon
        Public Property BackColorOnFocus As Color = Color.AliceBlue
        Public Property ChangeBackColorOnFocus As Boolean
        Public Property AllowNegativeNumbers As Boolean
        Public Property ContentSpec As TELTANORTextSpec = TELTANORTextSpec.None
        Public Property MoneyPrecision As Integer = 2
        Public Property StripTabsFromClipboardText As Boolean
        Public Property StripTabsAndNewlinesFromClipboardText As Boolean
        Public Property EnforceNormalCase As Boolean

        Public Property EnforceUpperCase As Boolean
            Get
                Return _enforceUpperCase
            End Get
            Set(ByVal value As Boolean)
                _enforceUpperCase = value
                CharacterCasing = If(value, CharacterCasing.Upper, If(_enforceLowerCase, CharacterCasing.Lower, CharacterCasing.Normal))
            End Set
        End Property

        Public Property EnforceLowerCase As Boolean
            Get
                Return _enforceLowerCase
            End Get
            Set(ByVal value As Boolean)
                _enforceLowerCase = value
                CharacterCasing = If(value, CharacterCasing.Lower, If(_enforceUpperCase, CharacterCasing.Upper, CharacterCasing.Normal))
            End Set
        End Property

        Public Property AssociateLabel As Label
        Public Property AssociateLabelText As String
        Public Property AssociateLabelPosition As TELTANORCaptionlabelPosition = TELTANORCaptionlabelPosition.Left
        Public Property AssociateLabelPadding As Integer
        Public Property AssociateLabelAutoSize As Boolean
        Public Property AssociateLabelHighlightOnFocus As Boolean
        Public Property HasAssociateLabel As Boolean
#End Region

#Region "Behaviour"
        Protected Overrides Sub OnEnter(ByVal e As EventArgs)
            If ChangeBackColorOnFocus AndAlso _editable Then
                _backColorBeforeFocus = BackColor
                _hasFocusColor = True
                BackColor = BackColorOnFocus
            End If
            MyBase.OnEnter(e)
        End Sub

        Protected Overrides Sub OnLeave(ByVal e As EventArgs)
            If _hasFocusColor Then
                _hasFocusColor = False
                If BackColor = BackColorOnFocus Then BackColor = If(_editable, _backColorBeforeFocus, BackColorOnUnEditable)
            End If
            MyBase.OnLeave(e)
        End Sub

        ''' <summary>Keeps out characters the ContentSpec does not allow.</summary>
        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            If Not Char.IsControl(e.KeyChar) AndAlso Not Allowed(e.KeyChar) Then e.Handled = True
            MyBase.OnKeyPress(e)
        End Sub

        Private Function Allowed(ByVal c As Char) As Boolean
            Select Case ContentSpec
                ' Char_0_9 (characters and digits) falls to Case Else: the RC description carries it.
                Case TELTANORTextSpec.DigitsOnly, TELTANORTextSpec.NumericOnly, TELTANORTextSpec.csNumericInteger
                    Return Char.IsDigit(c) OrElse (c = "-"c AndAlso AllowNegativeNumbers)
                Case TELTANORTextSpec.Money, TELTANORTextSpec.Currency, TELTANORTextSpec.Quantity, TELTANORTextSpec.AllPositive, TELTANORTextSpec.PercentOnlyAllowed
                    Return Char.IsDigit(c) OrElse c = "."c OrElse c = ","c OrElse (c = "$"c AndAlso ContentSpec <> TELTANORTextSpec.Quantity) OrElse (c = "-"c AndAlso AllowNegativeNumbers)
                Case TELTANORTextSpec.Alphabetic, TELTANORTextSpec.CharOnly
                    Return Char.IsLetter(c) OrElse c = " "c
                Case TELTANORTextSpec.Alphanumeric
                    Return Char.IsLetterOrDigit(c) OrElse c = " "c
                Case TELTANORTextSpec.YesNo
                    Return "YyNn".IndexOf(c) >= 0
                Case Else
                    Return True
            End Select
        End Function

        ''' <summary>Pastes the clipboard text without tabs (and newlines) when asked to.</summary>
        Protected Overrides Sub WndProc(ByRef m As Message)
            Const WM_PASTE As Integer = &H302
            If m.Msg = WM_PASTE AndAlso (StripTabsFromClipboardText OrElse StripTabsAndNewlinesFromClipboardText) AndAlso Clipboard.ContainsText() Then
                Dim s As String = Clipboard.GetText().Replace(vbTab, " ")
                If StripTabsAndNewlinesFromClipboardText Then s = s.Replace(vbCrLf, " ").Replace(vbCr, " ").Replace(vbLf, " ")
                If Not MyBase.ReadOnly Then SelectedText = s
                Return
            End If
            MyBase.WndProc(m)
        End Sub
#End Region

    End Class

    ''' <summary>A framework text box used in lists of boxes coloured together.</summary>
    Public Class TELTANORTextBoxList
        Inherits TELTANORTextBox
    End Class

    ''' <summary>The text box a TELTANORTextBoxColumn edits its cells with.</summary>
    Public Class TELTANORTextBoxEditingControl
        Inherits DataGridViewTextBoxEditingControl

        Public Property StripTabsAndNewlinesFromClipboardText As Boolean

        Protected Overrides Sub WndProc(ByRef m As Message)
            Const WM_PASTE As Integer = &H302
            If m.Msg = WM_PASTE AndAlso StripTabsAndNewlinesFromClipboardText AndAlso Clipboard.ContainsText() Then
                SelectedText = Clipboard.GetText().Replace(vbTab, " ").Replace(vbCrLf, " ").Replace(vbCr, " ").Replace(vbLf, " ")
                Return
            End If
            MyBase.WndProc(m)
        End Sub
    End Class

    ''' <summary>A text cell edited with a TELTANORTextBoxEditingControl.</summary>
    Public Class TELTANORTextBoxCell
        Inherits DataGridViewTextBoxCell

        Public Overrides ReadOnly Property EditType As Type
            Get
                Return GetType(TELTANORTextBoxEditingControl)
            End Get
        End Property

        Public Overrides Sub InitializeEditingControl(ByVal rowIndex As Integer, ByVal initialFormattedValue As Object, ByVal dataGridViewCellStyle As DataGridViewCellStyle)
            MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle)
            Dim col As TELTANORTextBoxColumn = TryCast(OwningColumn, TELTANORTextBoxColumn)
            Dim ctl As TELTANORTextBoxEditingControl = TryCast(DataGridView.EditingControl, TELTANORTextBoxEditingControl)
            If col IsNot Nothing AndAlso ctl IsNot Nothing Then ctl.StripTabsAndNewlinesFromClipboardText = col.StripTabsAndNewlinesFromClipboard
        End Sub
    End Class

    ''' <summary>A text column whose cells are edited with a TELTANORTextBoxEditingControl.</summary>
    Public Class TELTANORTextBoxColumn
        Inherits DataGridViewTextBoxColumn

        Public Sub New()
            CellTemplate = New TELTANORTextBoxCell()
        End Sub

        Public Property StripTabsAndNewlinesFromClipboard As Boolean

        Public Overrides Function Clone() As Object
            Dim c As TELTANORTextBoxColumn = DirectCast(MyBase.Clone(), TELTANORTextBoxColumn)
            c.StripTabsAndNewlinesFromClipboard = StripTabsAndNewlinesFromClipboard
            Return c
        End Function
    End Class

End Namespace
