' Stand-in for outside code that can't be had: the framework's status-strip manager, which gives a form an upper strip
' (data-access mode, session, user-security text) and a lower strip (messages, progress).

Namespace TELTANORSystem.TELTANORNetBase

    ''' <summary>The two status strips of one form and the panels on them.</summary>
    Public Class TELTANORStatusStripManager

#Region "Shared"
        ''' <summary>Panel switches for <see cref="SetUpStatusStrips"/> (all shown by default).</summary>
        Public Const SS_ACCESS_MODE As Boolean = True
        Public Const SS_DATABASE_NAME As Boolean = True
        Public Const SS_DIVISION As Boolean = True
        Public Const SS_FUND As Boolean = True
        Public Const SS_ACCOUNT As Boolean = True
        Public Const SS_USER As Boolean = True
        Public Const SS_YEAR As Boolean = True
        Public Const SS_FORM_TIP As Boolean = True
        Public Const SS_USER_MESSAGES As Boolean = True
        Public Const USE_CENTER_STATUS_STRIP As Boolean = True

        Private Shared ReadOnly _managers As New Dictionary(Of Form, TELTANORStatusStripManager)

        ''' <summary>Shows <paramref name="msg"/> in the message panel of the manager of <paramref name="frm"/>, if it has one.</summary>
        Public Shared Sub setStatusMessage(ByVal frm As Form, ByVal msg As String)
            Dim m As TELTANORStatusStripManager = Nothing
            If frm IsNot Nothing AndAlso _managers.TryGetValue(frm, m) Then m.setStatusMessage(msg)
        End Sub
#End Region

#Region "Fields"
        Private ReadOnly _form As Form
        Private ReadOnly _upper As New StatusStrip With {.Name = "ssUpperStatusStrip", .Dock = DockStyle.Top, .SizingGrip = False}
        Private ReadOnly _lower As New StatusStrip With {.Name = "ssLowerStatusStrip", .Dock = DockStyle.Bottom}
        Private ReadOnly _modePanel As New ToolStripStatusLabel With {.Name = "tsslDataAccessMode", .BorderSides = ToolStripStatusLabelBorderSides.Right}
        Private ReadOnly _sessionPanel As New ToolStripStatusLabel With {.Name = "tsslSession", .BorderSides = ToolStripStatusLabelBorderSides.Right}
        Private ReadOnly _usersecPanel As New ToolStripStatusLabel With {.Name = "tsslUsersec"}
        Private ReadOnly _messagePanel As New ToolStripStatusLabel With {.Name = "tsslMessage", .Spring = True, .TextAlign = ContentAlignment.MiddleLeft}
        Private ReadOnly _progressPanel As New ToolStripProgressBar With {.Name = "tspbProgress", .Visible = False}
#End Region

        Public Sub New(ByVal frm As Form)
            _form = frm
            _upper.Items.AddRange(New ToolStripItem() {_modePanel, _sessionPanel, _usersecPanel})
            _lower.Items.AddRange(New ToolStripItem() {_messagePanel, _progressPanel})
            If frm IsNot Nothing Then
                _managers(frm) = Me
                AddHandler frm.Disposed, Sub(s, e) _managers.Remove(frm)
            End If
        End Sub

#Region "Panels"
        Public ReadOnly Property UpperStatusStrip As StatusStrip
            Get
                Return _upper
            End Get
        End Property

        Public ReadOnly Property LowerStatusStrip As StatusStrip
            Get
                Return _lower
            End Get
        End Property

        Public ReadOnly Property DataAccessModePanel As ToolStripStatusLabel
            Get
                Return _modePanel
            End Get
        End Property

        Public ReadOnly Property UsersecPanel As ToolStripStatusLabel
            Get
                Return _usersecPanel
            End Get
        End Property

        Public ReadOnly Property MessagePanel As ToolStripStatusLabel
            Get
                Return _messagePanel
            End Get
        End Property

        Public ReadOnly Property ProgressbarPanel As ToolStripProgressBar
            Get
                Return _progressPanel
            End Get
        End Property
#End Region

#Region "Set-up and messages"
        ''' <summary>
        ''' Puts the strips on the form (once; the upper one below the form's own top bars, the lower one above its own
        ''' bottom bars) and shows the chosen panels. <paramref name="formMode"/>, when given, is shown as the access mode.
        ''' </summary>
        Public Sub SetUpStatusStrips(ByVal accessMode As Boolean, ByVal databaseName As Boolean, ByVal division As Boolean, ByVal fund As Boolean,
                                     ByVal account As Boolean, ByVal user As Boolean, ByVal year As Boolean, ByVal formTip As Boolean,
                                     ByVal userMessages As Boolean, Optional ByVal stripMode As Object = Nothing, Optional ByVal formMode As Object = Nothing)
            If _form IsNot Nothing Then
                For Each strip As StatusStrip In {_upper, _lower}
                    If strip.Parent Is Nothing Then
                        _form.Controls.Add(strip)
                        _form.Controls.SetChildIndex(strip, _form.Controls.Cast(Of Control).Count(Function(c) c.Dock = DockStyle.Fill))
                    End If
                Next
            End If
            _modePanel.Visible = accessMode
            If formMode IsNot Nothing Then _modePanel.Text = formMode.ToString.Replace("_", " ")
            Dim session As New List(Of String)
            If division Then session.Add("District " & TELTANORClass.UserDiNo)
            If year Then session.Add("Year " & TELTANORClass.UserYear)
            If user Then session.Add(TELTANORClass.UserName)
            _sessionPanel.Text = String.Join("  ", session)
            _sessionPanel.Visible = session.Count > 0
            _messagePanel.Visible = userMessages
        End Sub

        Public Sub setStatusMessage(ByVal msg As String)
            _messagePanel.Text = If(msg, "")
            _messagePanel.ToolTipText = _messagePanel.Text
        End Sub

        Public Function getStatusMessage() As String
            Return _messagePanel.Text
        End Function

        Public Sub clearStatusMessage()
            setStatusMessage("")
        End Sub

        Public Sub setUsersecString(ByVal usersec As String)
            _usersecPanel.Text = If(usersec, "")
        End Sub

        ''' <summary>Sets the progress bar to <paramref name="percent"/> (0-100).</summary>
        Public Sub setProgress(ByVal percent As Integer)
            _progressPanel.Value = Math.Max(_progressPanel.Minimum, Math.Min(_progressPanel.Maximum, percent))
        End Sub
#End Region

    End Class

End Namespace
