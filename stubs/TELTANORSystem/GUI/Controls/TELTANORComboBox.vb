' Stand-in for outside code that can't be had: the framework's combo box and its list item.
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.GUI.Controls.SharedClasses

Namespace TELTANORSystem.GUI.Controls.SharedClasses

    ''' <summary>An entry of a TELTANORComboBox: the text shown and a tag kept with it.</summary>
    Public Class TELTANORListItem

        Public Sub New(ByVal text As String, ByVal tag As Object)
            ListItemText = text
            ListItemTag = tag
        End Sub

        Public Property ListItemText As String
        Public Property ListItemTag As Object

        Public Overrides Function ToString() As String
            Return If(ListItemText, "")
        End Function
    End Class

End Namespace

Namespace TELTANORSystem.GUI.Controls

    ''' <summary>
    ''' A combo box whose entries are TELTANORListItems (text and tag), with helpers to add, read and
    ''' select them; it can be made uneditable (the selection can't be changed, it takes BackColorOnUnEditable).
    ''' </summary>
    Public Class TELTANORComboBox
        Inherits ComboBox

        Private _editable As Boolean = True
        Private _editableBackColor As Color = SystemColors.Window
        Private _associateLabel As Label
        Private _associateLabelText As String
        Private _hasAssociateLabel As Boolean

#Region "Properties"
        Public Property Editable As Boolean
            Get
                Return _editable
            End Get
            Set(ByVal value As Boolean)
                If value = _editable Then Return
                _editable = value
                If value Then
                    If BackColor = BackColorOnUnEditable Then BackColor = _editableBackColor
                Else
                    If BackColor <> BackColorOnUnEditable Then _editableBackColor = BackColor
                    BackColor = BackColorOnUnEditable
                End If
            End Set
        End Property

        Public Property BackColorOnUnEditable As Color = Color.LemonChiffon
        Public Property GrowOnGotFocus As Boolean
        Public Property GrowToFit As TELTANORControlGrowToFitSpecs = TELTANORControlGrowToFitSpecs.None
        Public Property IsMasterFile As Boolean
        ''' <summary>The caption label; made when AssociateLabelText is given, shown beside the box when HasAssociateLabel.</summary>
        Public Property AssociateLabel As Label
            Get
                Return _associateLabel
            End Get
            Set(ByVal value As Label)
                _associateLabel = value
                PlaceAssociateLabel()
            End Set
        End Property

        Public Property AssociateLabelText As String
            Get
                Return _associateLabelText
            End Get
            Set(ByVal value As String)
                _associateLabelText = value
                If value IsNot Nothing AndAlso _associateLabel Is Nothing Then _associateLabel = New Label With {.AutoSize = True}
                PlaceAssociateLabel()
            End Set
        End Property

        Public Property HasAssociateLabel As Boolean
            Get
                Return _hasAssociateLabel
            End Get
            Set(ByVal value As Boolean)
                _hasAssociateLabel = value
                PlaceAssociateLabel()
            End Set
        End Property

        Public Property AssociateLabelPosition As TELTANORCaptionlabelPosition = TELTANORCaptionlabelPosition.Left
        Public Property AssociateLabelPadding As Integer
        Public Property AssociateLabelAutoSize As Boolean
        Public Property AssociateLabelHighlightOnFocus As Boolean

        ''' <summary>The number of entries.</summary>
        Public ReadOnly Property ListCount As Integer
            Get
                Return Items.Count
            End Get
        End Property

        ''' <summary>The tag of the selected entry ("" when none is selected).</summary>
        Public ReadOnly Property GetSelectedListItemTag As Object
            Get
                If SelectedIndex < 0 Then Return ""
                Return ListItemTag(SelectedIndex)
            End Get
        End Property

        ''' <summary>The tag of the selected TELTANORListItem ("" when none is selected).</summary>
        Public ReadOnly Property GetSelectedTELTANORListItemTag As Object
            Get
                Return GetSelectedListItemTag
            End Get
        End Property
#End Region

#Region "List helpers"
        ''' <summary>Adds an entry: a TELTANORListItem as it is, anything else as its text with <paramref name="tag"/> (the text when no tag is given).</summary>
        Public Sub AddItem(ByVal item As Object, Optional ByVal tag As Object = Nothing)
            If TypeOf item Is TELTANORListItem Then
                Items.Add(item)
            Else
                Dim text As String = Convert.ToString(item)
                Items.Add(New TELTANORListItem(text, If(tag, CObj(text))))
            End If
        End Sub

        ''' <summary>The tag of entry <paramref name="index"/>; an entry that is not a TELTANORListItem is its own tag.</summary>
        Public Function ListItemTag(ByVal index As Integer) As Object
            If index < 0 OrElse index >= Items.Count Then Return Nothing
            Dim li As TELTANORListItem = TryCast(Items(index), TELTANORListItem)
            Return If(li Is Nothing, Items(index), li.ListItemTag)
        End Function

        ''' <summary>The text of entry <paramref name="index"/>.</summary>
        Public Function List(ByVal index As Integer) As String
            If index < 0 OrElse index >= Items.Count Then Return ""
            Return GetItemText(Items(index))
        End Function

        ''' <summary>Removes every entry and the text.</summary>
        Public Sub Clear()
            Items.Clear()
            SelectedIndex = -1
            If DropDownStyle <> ComboBoxStyle.DropDownList Then Text = ""
        End Sub

        ''' <summary>
        ''' Selects the first entry after <paramref name="startIndex"/> whose text is <paramref name="value"/>
        ''' (or begins with it when <paramref name="partialMatch"/>); returns whether one was found.
        ''' </summary>
        Public Function SelectItemByString(ByVal value As String, Optional ByVal partialMatch As Boolean = True, Optional ByVal ignoreCase As Boolean = True, Optional ByVal startIndex As Integer = -1) As Boolean
            Dim cmp As StringComparison = If(ignoreCase, StringComparison.OrdinalIgnoreCase, StringComparison.Ordinal)
            If value Is Nothing Then value = ""
            For i As Integer = Math.Max(0, startIndex + 1) To Items.Count - 1
                Dim t As String = GetItemText(Items(i))
                If String.Equals(t, value, cmp) OrElse (partialMatch AndAlso t.StartsWith(value, cmp)) Then
                    SelectedIndex = i
                    Return True
                End If
            Next
            Return False
        End Function

        ''' <summary>Selects the first entry whose tag is <paramref name="tag"/> (compared as text); returns whether one was found.</summary>
        Public Function SelectItemByTag(ByVal tag As Object) As Boolean
            Dim want As String = Convert.ToString(tag).Trim()
            For i As Integer = 0 To Items.Count - 1
                If String.Equals(Convert.ToString(ListItemTag(i)).Trim(), want, StringComparison.OrdinalIgnoreCase) Then
                    SelectedIndex = i
                    Return True
                End If
            Next
            Return False
        End Function
#End Region

#Region "Caption label"
        ''' <summary>Gives the caption label its text and, when HasAssociateLabel, puts it left of (or above) the box.</summary>
        Private Sub PlaceAssociateLabel()
            If _associateLabel Is Nothing Then Return
            If _associateLabelText IsNot Nothing Then _associateLabel.Text = _associateLabelText
            If Not _hasAssociateLabel OrElse Parent Is Nothing Then Return
            If _associateLabel.Parent IsNot Parent Then Parent.Controls.Add(_associateLabel)
            Select Case AssociateLabelPosition
                Case TELTANORCaptionlabelPosition.Top, TELTANORCaptionlabelPosition.Above, TELTANORCaptionlabelPosition.UpperLeft, TELTANORCaptionlabelPosition.LeftOrAbove, TELTANORCaptionlabelPosition.UpperCenter, TELTANORCaptionlabelPosition.TopCenter
                    _associateLabel.Location = New Point(Left, Top - _associateLabel.Height - AssociateLabelPadding)
                Case Else
                    _associateLabel.Location = New Point(Left - _associateLabel.Width - AssociateLabelPadding, Top + (Height - _associateLabel.Height) \ 2)
            End Select
        End Sub

        Protected Overrides Sub OnParentChanged(ByVal e As EventArgs)
            MyBase.OnParentChanged(e)
            PlaceAssociateLabel()
        End Sub

        Protected Overrides Sub OnLocationChanged(ByVal e As EventArgs)
            MyBase.OnLocationChanged(e)
            PlaceAssociateLabel()
        End Sub
#End Region

#Region "Uneditable"
        Protected Overrides Sub OnDropDown(ByVal e As EventArgs)
            MyBase.OnDropDown(e)
            If Not _editable Then BeginInvoke(New MethodInvoker(Sub() DroppedDown = False))
        End Sub

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            If Not _editable AndAlso e.KeyCode <> Keys.Tab Then
                e.Handled = True
                e.SuppressKeyPress = True
            End If
            MyBase.OnKeyDown(e)
        End Sub

        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            If Not _editable Then e.Handled = True
            MyBase.OnKeyPress(e)
        End Sub

        Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
            If _editable Then MyBase.OnMouseWheel(e)
        End Sub
#End Region

    End Class

End Namespace
