' Stand-in for outside code that can't be had: the framework's account-number entry (fields and delimiters of the district's account layout).
Imports System.ComponentModel
Imports System.Text
Imports TELTANORSystem.Databases.GLDSYS
Imports TELTANORSystem.Server
Imports TELTANORSystem.TELTANORNetBase

Namespace TELTANORSystem.GUI.Controls

    ''' <summary>
    ''' Entry of an account number laid out as the district's account fields: FldCount fields, field i
    ''' FldLen(i) characters long and followed by FldDelimiter(i) (the last field by none). The text
    ''' shows the account with its delimiters; ClipText is the account without them. In pseudo mode
    ''' (numpad "/" when AllowPseudo) the user types a pseudo code instead; the form resolves it when
    ''' PseudoModeChanged tells it the mode went back. Ctrl+L raises RequestLookUp when AllowLookUp.
    ''' </summary>
    Public Class TELTANORAccountClass
        Inherits TELTANORComboBox

        ''' <summary>Shapes of GetAccountText.</summary>
        Public Enum AcctLayout
            ''' <summary>All fields with their delimiters.</summary>
            enmFullAcct
            ''' <summary>The characters of the fields without delimiters (ClipText).</summary>
            WithoutMask
            ''' <summary>With delimiters, blank fields at the end left off.</summary>
            [Short]
        End Enum

        Public Event PseudoModeChanged(ByVal sender As Object, ByVal pseudo As Boolean)
        Public Event RequestLookUp(ByVal sender As Object, ByVal e As EventArgs)

        Private Const MaxFields As Integer = 20
        Private ReadOnly _len(MaxFields) As Integer
        Private ReadOnly _delim(MaxFields) As String
        Private ReadOnly _fill(MaxFields) As String
        Private ReadOnly _numeric(MaxFields) As Boolean
        Private _fldCount As Integer
        Private _pseudo As Boolean
        Private _accountTextBeforePseudo As String = ""
        Private _backColorBeforeFocus As Color
        Private _focusColored As Boolean
        Private _promptChar As Char = "_"c
        Private _district As DISTRICT

#Region "Properties"
        Public Property AcctTitle As String = ""
        Public Property DataName As String = ""
        Public Property HeaderToolTip As String = ""
        Public Property AllowDropList As Boolean
        Public Property AllowLookUp As Boolean
        Public Property AllowPseudo As Boolean = True
        Public Property AllowQuestionMark As Boolean = True
        Public Property AllowQuestionMarksHistory As Boolean
        Public Property ChangeBackColorOnFocus As Boolean
        Public Property BackColorOnFocus As Color = SystemColors.Window
        ''' <summary>The district record of the account layout: the one given, else the signed-on user's district of the year.</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property CurrGLDSYSDistrict As DISTRICT
            Get
                If _district Is Nothing Then
                    Dim di As String = AppServer.Di(TELTANORClass.UserDiNo)
                    Dim yr As String = AppServer.Yr(TELTANORClass.UserYear)
                    _district = AppServer.Current.Rows("DISTRICT", AddressOf DISTRICT.Parse).FirstOrDefault(Function(d) AppServer.Di(d.No) = di AndAlso AppServer.Yr(d.YrNo) = yr)
                End If
                Return _district
            End Get
            Set(ByVal value As DISTRICT)
                _district = value
            End Set
        End Property
        ''' <summary>The account (without delimiters) a blank entry starts from, e.g. the district's preset with "?" wildcards.</summary>
        Public Property FldPresetAllFields As String = ""

        ''' <summary>Character shown for an empty position; counts as blank in the account.</summary>
        Public Property PromptChar As Char
            Get
                Return _promptChar
            End Get
            Set(ByVal value As Char)
                _promptChar = value
            End Set
        End Property

        Public Property FldCount As Integer
            Get
                Return _fldCount
            End Get
            Set(ByVal value As Integer)
                _fldCount = Math.Max(0, Math.Min(value, MaxFields))
            End Set
        End Property

        Public Property FldLen(ByVal index As Integer) As Integer
            Get
                Return _len(index)
            End Get
            Set(ByVal value As Integer)
                _len(index) = Math.Max(0, value)
            End Set
        End Property

        ''' <summary>The delimiter written after field index ("" or blank for none).</summary>
        Public Property FldDelimiter(ByVal index As Integer) As String
            Get
                Return If(_delim(index), "")
            End Get
            Set(ByVal value As String)
                _delim(index) = If(value, "").Replace(ChrW(0), "").Trim
                If _delim(index).Length > 1 Then _delim(index) = _delim(index).Substring(0, 1)
            End Set
        End Property

        ''' <summary>The character a field is filled with when a blank account is preset (e.g. "?").</summary>
        Public Property FldDefaultFillChar(ByVal index As Integer) As String
            Get
                Return If(_fill(index), "")
            End Get
            Set(ByVal value As String)
                _fill(index) = If(value, "")
            End Set
        End Property

        ''' <summary>Field index takes digits (and "?") only.</summary>
        Public Property FldNumeric(ByVal index As Integer) As Boolean
            Get
                Return _numeric(index)
            End Get
            Set(ByVal value As Boolean)
                _numeric(index) = value
            End Set
        End Property

        ''' <summary>True while the entry takes a pseudo code instead of an account.</summary>
        <Browsable(False)>
        Public Property PseudoMode As Boolean
            Get
                Return _pseudo
            End Get
            Set(ByVal value As Boolean)
                _pseudo = value
            End Set
        End Property

        ''' <summary>The account without delimiters, trailing blanks dropped; setting it shows it with delimiters.</summary>
        <Browsable(False)>
        Public Property ClipText As String
            Get
                If _pseudo OrElse _fldCount = 0 Then Return If(Text, "").Trim
                Return Unformat(Text).TrimEnd()
            End Get
            Set(ByVal value As String)
                Text = If(_fldCount = 0, If(value, ""), FormatAcct(value))
            End Set
        End Property

        ''' <summary>The account with its delimiters; setting it takes the account with or without them.</summary>
        <Browsable(False)>
        Public Property FormattedText As String
            Get
                Return If(_fldCount = 0, If(Text, ""), FormatAcct(Text))
            End Get
            Set(ByVal value As String)
                Text = If(_fldCount = 0, If(value, ""), FormatAcct(value))
            End Set
        End Property

        Public WriteOnly Property SetAccountText As String
            Set(ByVal value As String)
                Text = If(_pseudo OrElse _fldCount = 0, If(value, ""), FormatAcct(value))
            End Set
        End Property

        ''' <summary>True when a field of the account is blank or holds wildcards.</summary>
        <Browsable(False)>
        Public ReadOnly Property IsPartialAccountNumber As Boolean
            Get
                If _fldCount = 0 OrElse _pseudo Then Return False
                Dim raw As String = Unformat(Text)
                Return raw.Trim = "" OrElse raw.IndexOfAny(New Char() {" "c, "?"c}) >= 0
            End Get
        End Property

        Public Property SelStart As Integer
            Get
                Return SelectionStart
            End Get
            Set(ByVal value As Integer)
                SelectionStart = Math.Max(0, value)
            End Set
        End Property

        Public Property SelLength As Integer
            Get
                Return SelectionLength
            End Get
            Set(ByVal value As Integer)
                SelectionLength = Math.Max(0, value)
            End Set
        End Property

        ''' <summary>Length of the account without delimiters.</summary>
        Private ReadOnly Property AccountLength As Integer
            Get
                Dim n As Integer = 0
                For i As Integer = 0 To _fldCount - 1
                    n += _len(i)
                Next
                Return n
            End Get
        End Property
#End Region

#Region "Methods"
        ''' <summary>The account acct (with or without delimiters, short ones padded with blanks) shown with the layout's delimiters.</summary>
        Public Function FormatAcct(ByVal acct As String) As String
            If _fldCount = 0 Then Return If(acct, "")
            Dim raw As String = Unformat(acct)
            Dim sb As New StringBuilder
            Dim pos As Integer = 0
            For i As Integer = 0 To _fldCount - 1
                sb.Append(raw, pos, _len(i))
                pos += _len(i)
                If i < _fldCount - 1 Then sb.Append(FldDelimiter(i))
            Next
            Return sb.ToString()
        End Function

        ''' <summary>The account text in the given layout ("" when nothing is entered).</summary>
        Public Function GetAccountText(Optional ByVal layout As AcctLayout = AcctLayout.enmFullAcct) As String
            If If(Text, "").Trim = "" Then Return ""
            If _pseudo OrElse _fldCount = 0 Then Return Text.Trim
            Select Case layout
                Case AcctLayout.WithoutMask
                    Return ClipText
                Case AcctLayout.Short
                    Dim full As String = FormatAcct(Text)
                    Return full.TrimEnd(_delim.Where(Function(d) Not String.IsNullOrEmpty(d)).Select(Function(d) d(0)).Concat(New Char() {" "c}).ToArray())
                Case Else
                    Return FormatAcct(Text)
            End Select
        End Function

        ''' <summary>Builds the entry from the layout: a blank entry takes the preset.</summary>
        Public Sub Setup()
            If _fldCount > 0 AndAlso ClipText = "" Then Text = FormatAcct(PresetAccount())
        End Sub

        ''' <summary>Forgets the layout, the preset, the list and the text.</summary>
        Public Sub ClearAcctInfo()
            _fldCount = 0
            Array.Clear(_len, 0, _len.Length)
            Array.Clear(_delim, 0, _delim.Length)
            Array.Clear(_fill, 0, _fill.Length)
            Array.Clear(_numeric, 0, _numeric.Length)
            FldPresetAllFields = ""
            Items.Clear()
            Text = ""
        End Sub

        ''' <summary>Fills the drop-down list with the accounts given (shown with delimiters).</summary>
        Public Sub LoadList(ByVal accounts As IEnumerable)
            Dim keep As String = Text
            Items.Clear()
            If accounts IsNot Nothing Then
                For Each a As Object In accounts
                    If a Is Nothing Then Continue For
                    Dim s As String = If(_fldCount = 0, a.ToString, FormatAcct(a.ToString))
                    If Not Items.Contains(s) Then Items.Add(s)
                Next
            End If
            Text = keep
        End Sub

        ''' <summary>Switches between account and pseudo-code entry and raises PseudoModeChanged.</summary>
        Public Sub ToggleAccountMode()
            If Not _pseudo Then
                _accountTextBeforePseudo = If(Text, "")
                _pseudo = True
                Text = ""
                RaiseEvent PseudoModeChanged(Me, True)
            Else
                Dim pseudoText As String = If(Text, "")
                _pseudo = False
                RaiseEvent PseudoModeChanged(Me, False)
                ' the form may have put the resolved account in; else the account shows again
                If If(Text, "") = pseudoText Then Text = _accountTextBeforePseudo
            End If
        End Sub

        ''' <summary>Takes the account layout of a district record: AcNoFields fields of AcFieldLen, AcFieldDelim after each (blank for none), AcFieldType "A" for letters.</summary>
        Friend Sub SetupFromDistrict(ByVal district As DISTRICT)
            CurrGLDSYSDistrict = district
            If district Is Nothing Then Return
            FldCount = district.AcNoFields
            For i As Integer = 0 To _fldCount - 1
                FldLen(i) = ValueAt(district.AcFieldLen, i)
                FldDelimiter(i) = Convert.ToString(ValueAt(district.AcFieldDelim, i))
                FldNumeric(i) = UCase(Convert.ToString(ValueAt(district.AcFieldType, i))) <> "A"
                FldDefaultFillChar(i) = "?"
            Next
            FldPresetAllFields = If(district.AcctPreset, "")
            AcctTitle = If(district.AcctTitle, "")
        End Sub

        Private Shared Function ValueAt(Of T)(ByVal values As T(), ByVal index As Integer) As T
            Return If(values IsNot Nothing AndAlso index < values.Length, values(index), Nothing)
        End Function

        ''' <summary>Takes the layout of another entry.</summary>
        Friend Sub CopyLayoutFrom(ByVal other As TELTANORAccountClass)
            _fldCount = other._fldCount
            Array.Copy(other._len, _len, _len.Length)
            Array.Copy(other._delim, _delim, _delim.Length)
            Array.Copy(other._fill, _fill, _fill.Length)
            Array.Copy(other._numeric, _numeric, _numeric.Length)
            FldPresetAllFields = other.FldPresetAllFields
            AcctTitle = other.AcctTitle
            AllowPseudo = other.AllowPseudo
            AllowQuestionMark = other.AllowQuestionMark
            AllowLookUp = other.AllowLookUp
            If other._district IsNot Nothing Then _district = other._district
        End Sub

        ''' <summary>The preset account, or each field filled with its fill character.</summary>
        Private Function PresetAccount() As String
            If If(FldPresetAllFields, "").Trim <> "" Then Return FldPresetAllFields
            Dim sb As New StringBuilder
            For i As Integer = 0 To _fldCount - 1
                sb.Append(If(FldDefaultFillChar(i) = "", " "c, FldDefaultFillChar(i)(0)), _len(i))
            Next
            Return sb.ToString()
        End Function

        ''' <summary>
        ''' The account of text without delimiters, AccountLength characters, blanks where nothing is
        ''' entered. Text with every delimiter in its place is cut by position; other text is read field
        ''' by field, a field ending at its delimiter or after its length of characters.
        ''' </summary>
        Private Function Unformat(ByVal text As String) As String
            Dim s As String = If(text, "")
            If _promptChar <> ChrW(0) AndAlso _promptChar <> " "c Then s = s.Replace(_promptChar, " "c)
            Dim sb As New StringBuilder
            Dim pos As Integer = 0
            If s.Length = AccountLength + Enumerable.Range(0, Math.Max(_fldCount - 1, 0)).Sum(Function(i) FldDelimiter(i).Length) Then
                For i As Integer = 0 To _fldCount - 1
                    sb.Append(s, pos, _len(i))
                    pos += _len(i)
                    Dim d As String = If(i < _fldCount - 1, FldDelimiter(i), "")
                    If String.CompareOrdinal(s, pos, d, 0, d.Length) <> 0 Then Exit For
                    pos += d.Length
                    If i = _fldCount - 1 Then Return sb.ToString()
                Next
                sb.Clear()
                pos = 0
            End If
            For i As Integer = 0 To _fldCount - 1
                Dim d As String = If(i < _fldCount - 1, FldDelimiter(i), "")
                Dim piece As String
                Dim idx As Integer = If(d <> "" AndAlso pos < s.Length, s.IndexOf(d, pos, StringComparison.Ordinal), -1)
                If idx >= 0 AndAlso idx - pos <= _len(i) Then
                    piece = s.Substring(pos, idx - pos)
                    pos = idx + d.Length
                Else
                    piece = If(pos < s.Length, s.Substring(pos, Math.Min(_len(i), s.Length - pos)), "")
                    pos += piece.Length
                    If d <> "" AndAlso pos < s.Length AndAlso String.CompareOrdinal(s, pos, d, 0, d.Length) = 0 Then pos += d.Length
                End If
                sb.Append(piece.PadRight(_len(i)))
            Next
            Return sb.ToString()
        End Function
#End Region

#Region "Behaviour"
        Protected Overrides Sub OnEnter(ByVal e As EventArgs)
            If ChangeBackColorOnFocus AndAlso Editable Then
                _backColorBeforeFocus = BackColor
                _focusColored = True
                BackColor = BackColorOnFocus
            End If
            MyBase.OnEnter(e)
        End Sub

        Protected Overrides Sub OnLeave(ByVal e As EventArgs)
            If _focusColored Then
                BackColor = If(Editable, _backColorBeforeFocus, BackColorOnUnEditable)
                _focusColored = False
            End If
            MyBase.OnLeave(e)
        End Sub

        Protected Overrides Sub OnValidating(ByVal e As CancelEventArgs)
            If Not _pseudo AndAlso _fldCount > 0 AndAlso If(Text, "") <> "" Then Text = FormatAcct(Text)
            MyBase.OnValidating(e)
        End Sub

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            If e.KeyCode = Keys.Divide AndAlso AllowPseudo AndAlso Editable Then
                ToggleAccountMode()
                e.Handled = True
                e.SuppressKeyPress = True
                Return
            End If
            If e.KeyCode = Keys.L AndAlso e.Control AndAlso AllowLookUp Then
                RaiseEvent RequestLookUp(Me, EventArgs.Empty)
                e.Handled = True
                e.SuppressKeyPress = True
                Return
            End If
            MyBase.OnKeyDown(e)
        End Sub

        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            If Not _pseudo AndAlso e.KeyChar = "?"c AndAlso Not AllowQuestionMark Then
                e.Handled = True
            ElseIf Not _pseudo AndAlso _fldCount > 0 AndAlso Char.IsLetter(e.KeyChar) AndAlso FieldAt(SelectionStart) >= 0 AndAlso _numeric(FieldAt(SelectionStart)) Then
                e.Handled = True
            End If
            MyBase.OnKeyPress(e)
        End Sub

        ''' <summary>The field holding caret position pos of the text with delimiters, -1 past the end.</summary>
        Private Function FieldAt(ByVal pos As Integer) As Integer
            Dim start As Integer = 0
            For i As Integer = 0 To _fldCount - 1
                Dim fieldEnd As Integer = start + _len(i)
                If pos < fieldEnd OrElse (pos = fieldEnd AndAlso i = _fldCount - 1) Then Return i
                start = fieldEnd + If(i < _fldCount - 1, FldDelimiter(i).Length, 0)
                If pos < start Then Return i + 1
            Next
            Return -1
        End Function
#End Region

    End Class

End Namespace
