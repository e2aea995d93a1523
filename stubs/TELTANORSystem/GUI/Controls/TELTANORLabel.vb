' Stand-in for outside code that can't be had: the framework's label, check box, command button and panel.
Imports System.Drawing.Drawing2D

Namespace TELTANORSystem.GUI.Controls

    ''' <summary>A label that can draw a border of its own colour, width and dash style.</summary>
    Public Class TELTANORLabel
        Inherits Label

        Public Property BorderColor As Color = Color.Blue
        Public Property BorderDashStyle As DashStyle = DashStyle.Dash
        Public Property BorderWidth As Single = 1.0!
        Public Property OnFocusForeColor As Color = Color.Blue
        ''' <summary>When True the border is drawn while the designer shows the label.</summary>
        Public Property WillDrawBorder As Boolean

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            If WillDrawBorder AndAlso DesignMode Then
                Using p As New Pen(BorderColor, BorderWidth)
                    p.DashStyle = BorderDashStyle
                    e.Graphics.DrawRectangle(p, 0, 0, Width - 1, Height - 1)
                End Using
            End If
        End Sub
    End Class

    ''' <summary>A check box that can be made uneditable: it then keeps its state when clicked.</summary>
    Public Class TELTANORCheckBox
        Inherits CheckBox

        Public Property Editable As Boolean = True

        Protected Overrides Sub OnClick(ByVal e As EventArgs)
            If Editable Then MyBase.OnClick(e)
        End Sub

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            If Not Editable AndAlso e.KeyCode = Keys.Space Then e.Handled = True : e.SuppressKeyPress = True
            MyBase.OnKeyDown(e)
        End Sub
    End Class

    ''' <summary>A button that can show an image of its own when enabled or disabled, and a highlight rectangle while the mouse is over it.</summary>
    Public Class TELTANORCommandButton
        Inherits Button

        Private _hover As Boolean
        Private _enabledImage As Image
        Private _disabledImage As Image

        Public Property EnabledImage As Image
            Get
                Return _enabledImage
            End Get
            Set(ByVal value As Image)
                _enabledImage = value
                ShowStateImage()
            End Set
        End Property

        Public Property DisabledImage As Image
            Get
                Return _disabledImage
            End Get
            Set(ByVal value As Image)
                _disabledImage = value
                ShowStateImage()
            End Set
        End Property

        Public Property EnabledImageFileName As String
        Public Property DisabledImageFileName As String
        Public Property HighlightColor As Color = Color.Blue
        Public Property HighlightOnMouseHover As Boolean
        Public Property HighlightPattern As DashStyle = DashStyle.DashDotDot
        Public Property HighlightRectOffset As Integer = 2
        Public Property HighlightWidth As Single = 1.0!

        Private Sub ShowStateImage()
            Dim img As Image = If(Enabled, _enabledImage, _disabledImage)
            If img IsNot Nothing Then Image = img
        End Sub

        Protected Overrides Sub OnEnabledChanged(ByVal e As EventArgs)
            ShowStateImage()
            MyBase.OnEnabledChanged(e)
        End Sub

        Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)
            _hover = True
            If HighlightOnMouseHover Then Invalidate()
            MyBase.OnMouseEnter(e)
        End Sub

        Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
            _hover = False
            If HighlightOnMouseHover Then Invalidate()
            MyBase.OnMouseLeave(e)
        End Sub

        Protected Overrides Sub OnPaint(ByVal pevent As PaintEventArgs)
            MyBase.OnPaint(pevent)
            If _hover AndAlso HighlightOnMouseHover AndAlso Enabled Then
                Using p As New Pen(HighlightColor, HighlightWidth)
                    p.DashStyle = HighlightPattern
                    pevent.Graphics.DrawRectangle(p, HighlightRectOffset, HighlightRectOffset, Width - 1 - 2 * HighlightRectOffset, Height - 1 - 2 * HighlightRectOffset)
                End Using
            End If
        End Sub
    End Class

    ''' <summary>How the corners of a TELTANORPanel are rounded.</summary>
    Public Enum CornerCurveMode
        None = 0
        All = 1
    End Enum

    ''' <summary>A panel filled with a gradient from BackColor to BackColor2, with a border of its own colour.</summary>
    Public Class TELTANORPanel
        Inherits Panel

        Public Property BackColor2 As Color = SystemColors.Control
        Public Property BorderColor As Color = Color.Black
        Public Property Curvature As Integer
        Public Property CurveMode As CornerCurveMode = CornerCurveMode.All

        Public Sub New()
            SetStyle(ControlStyles.ResizeRedraw, True)
        End Sub

        Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
            If Width <= 0 OrElse Height <= 0 Then Return
            Using b As New LinearGradientBrush(ClientRectangle, BackColor, BackColor2, LinearGradientMode.Vertical)
                e.Graphics.FillRectangle(b, ClientRectangle)
            End Using
            Using p As New Pen(BorderColor)
                e.Graphics.DrawRectangle(p, 0, 0, Width - 1, Height - 1)
            End Using
        End Sub
    End Class

End Namespace
