' Stand-in for the outside framework's global module (TELTANORGlobal), which can't be had: it keeps the
' registered callbacks, the command-line keys, the user's data folders, the start-up progress window and the icons.
Imports System.IO

Namespace TELTANORSystem.TELTANORNetBase

    ''' <summary>What an application reports about itself to the control center (filled only for non-QDBI servers).</summary>
    Public Class ClientApplicationInfoNET
        Public Property ClientID As String
        Public Property ServerUserName As String
        Public Property UserName As String
        Public Property UserDiNo As String
        Public Property UserYear As String
        Public Property UserSite As String
        Public Property AppExeName As String
        Public Property AppFriendlyName As String
        Public Property Server As String
        Public Property Port As String
        Public Property ServerDataType As String
        Public Property AppID As String
        Public Property ModID As String
    End Class

    Public Module TELTANORGlobal

#Region "Private Variables"
        Private _cmdLineDictionary As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Private _icons As New Dictionary(Of String, Icon)(StringComparer.OrdinalIgnoreCase)
        Private _progressIcon As Icon
        Private _progressForm As Form
        Private _progressLabel As Label
        Private _progressBar As ProgressBar
        Private _statusList As ListBox
        Private _pathDataQCCUser As String
        Private _clientApplicationInfo As New ClientApplicationInfoNET
#End Region

#Region "Registered parts"
        ''' <summary>The form closed when the control center ends the session (EntryPoint registers frmMain).</summary>
        Public ReadOnly Property Terminator As Form
        ''' <summary>Receives every socket reply (the proxy posts replies to it on the UI thread).</summary>
        Public ReadOnly Property SocketCallBack As ISocketCallback
        ''' <summary>Receives the XDS answers (settings read, masterfiles read).</summary>
        Public ReadOnly Property XDSCallBack As IXDSCallback
        ''' <summary>Told when the server timer runs out.</summary>
        Public ReadOnly Property ServerTimerCallBack As IServerTimerCallback
        ''' <summary>Told when a long server request starts, progresses and ends.</summary>
        Public ReadOnly Property ClientServerStatusCallBack As IClientServerStatusCallback

        Public Sub RegisterTerminator(ByVal terminatorForm As Form)
            _Terminator = terminatorForm
        End Sub

        Public Sub RegisterSocketCallBack(ByVal callBack As ISocketCallback)
            _SocketCallBack = callBack
            TELTANORSocketProxy.SocketCallback = callBack
        End Sub

        Public Sub RegisterXDSCallBack(ByVal callBack As IXDSCallback)
            _XDSCallBack = callBack
        End Sub

        Public Sub RegisterServerTimerCallBack(ByVal callBack As IServerTimerCallback)
            _ServerTimerCallBack = callBack
        End Sub

        Public Sub RegisterClientServerStatusCallBack(ByVal callBack As IClientServerStatusCallback)
            _ClientServerStatusCallBack = callBack
        End Sub

        ''' <summary>
        ''' Runs <paramref name="work"/> on the UI thread's next message pump (as a reply from a socket would arrive),
        ''' or at once when no UI message loop has been set up.
        ''' </summary>
        Public Sub PostToUI(ByVal work As Action)
            Dim ctx As Threading.SynchronizationContext = Threading.SynchronizationContext.Current
            If TypeOf ctx Is WindowsFormsSynchronizationContext Then
                ctx.Post(Sub(state) work(), Nothing)
            Else
                work()
            End If
        End Sub
#End Region

#Region "Application"
        Public Property ApplicationFriendlyName As String = ""
        ''' <summary>The module and program the application signed on for (SetupComms).</summary>
        Public Property AppName As String = ""
        Public Property ModuleName As String = ""

        Public Property CmdLineDictionary As Dictionary(Of String, String)
            Get
                Return _cmdLineDictionary
            End Get
            Set(ByVal value As Dictionary(Of String, String))
                _cmdLineDictionary = New Dictionary(Of String, String)(value, StringComparer.OrdinalIgnoreCase)
            End Set
        End Property

        ''' <summary>A command-line key's value, or <paramref name="defaultValue"/>.</summary>
        Public Function CmdLineValue(ByVal key As String, Optional ByVal defaultValue As String = "") As String
            Dim value As String = Nothing
            If _cmdLineDictionary.TryGetValue(key, value) AndAlso Not String.IsNullOrEmpty(value) Then Return value
            Return defaultValue
        End Function

        Public ReadOnly Property ClientApplicationInfo As ClientApplicationInfoNET
            Get
                Return _clientApplicationInfo
            End Get
        End Property

        ''' <summary>True when the signed-on user may write (signon.txt); False makes the whole application read-only.</summary>
        Public ReadOnly Property GlobalWriteAccess As Boolean
            Get
                Return TELTANORClass.WriteAccess
            End Get
        End Property

        ''' <summary>The framework's string resources: the default server port and session of a start without arguments.</summary>
        Public Function GetTELTANORStringRes(ByVal name As String) As String
            Select Case UCase(name)
                Case "PORT" : Return "7101"
                Case "SID" : Return "0"
                Case Else : Return ""
            End Select
        End Function
#End Region

#Region "Folders"
        ''' <summary>The user's own data folder (settings, logs, temp), a folder under the home directory. Tests may point it elsewhere.</summary>
        Public Property TELTANORPathDataQCCUser As String
            Get
                If String.IsNullOrEmpty(_pathDataQCCUser) Then
                    _pathDataQCCUser = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), ".teltanor", "QCCUser")
                End If
                If Not Directory.Exists(_pathDataQCCUser) Then Directory.CreateDirectory(_pathDataQCCUser)
                Return _pathDataQCCUser
            End Get
            Set(ByVal value As String)
                _pathDataQCCUser = value
            End Set
        End Property

        ''' <summary>The user's document-imaging folder, beside the data folder.</summary>
        Public ReadOnly Property TELTANORPathDataIXSARIXUser As String
            Get
                Dim p As String = Path.Combine(Path.GetDirectoryName(TELTANORPathDataQCCUser), "IXSARIXUser")
                If Not Directory.Exists(p) Then Directory.CreateDirectory(p)
                Return p
            End Get
        End Property
#End Region

#Region "Progress window"
        Public Sub UpdateProgressIcon(ByVal ico As Icon)
            _progressIcon = ico
            If _progressForm IsNot Nothing AndAlso Not _progressForm.IsDisposed Then _progressForm.Icon = ico
        End Sub

        ''' <summary>Shows (or updates) the small progress window at the upper right of the screen.</summary>
        Public Sub ShowProgress(ByVal title As String, ByVal message As String, ByVal percent As Integer, ByVal topMost As Boolean)
            If _progressForm Is Nothing OrElse _progressForm.IsDisposed Then
                _progressForm = New Form With {.FormBorderStyle = FormBorderStyle.FixedToolWindow, .StartPosition = FormStartPosition.Manual,
                                               .ShowInTaskbar = False, .Size = New Size(360, 150)}
                _progressLabel = New Label With {.Dock = DockStyle.Top, .Height = 36}
                _progressBar = New ProgressBar With {.Dock = DockStyle.Top, .Minimum = 0, .Maximum = 100}
                _statusList = New ListBox With {.Dock = DockStyle.Fill, .IntegralHeight = False}
                _progressForm.Controls.Add(_statusList)
                _progressForm.Controls.Add(_progressBar)
                _progressForm.Controls.Add(_progressLabel)
                Dim area As Rectangle = Screen.PrimaryScreen.WorkingArea
                _progressForm.Location = New Point(area.Right - _progressForm.Width - 8, area.Top + 8)
                If _progressIcon IsNot Nothing Then _progressForm.Icon = _progressIcon
            End If
            _progressForm.Text = title
            _progressForm.TopMost = topMost
            _progressLabel.Text = message
            _progressBar.Value = Math.Max(0, Math.Min(100, percent))
            If Not _progressForm.Visible Then _progressForm.Show()
            _progressForm.Refresh()
        End Sub

        ''' <summary>Adds a line to the progress window's status list (level 1 = top level).</summary>
        Public Sub AddStatus(ByVal level As Integer, ByVal message As String)
            If _statusList Is Nothing OrElse _statusList.IsDisposed Then Exit Sub
            _statusList.Items.Add(New String(" "c, Math.Max(0, level - 1) * 2) & message)
            _statusList.TopIndex = _statusList.Items.Count - 1
        End Sub

        Public Sub CloseProgress()
            If _progressForm IsNot Nothing AndAlso Not _progressForm.IsDisposed Then _progressForm.Close()
            _progressForm = Nothing
        End Sub
#End Region

#Region "Icons"
        ''' <summary>
        ''' The framework's icon of that name. The art can't be had, so each is a blank (transparent) placeholder of the
        ''' size its name ends with (16, 24, 32 or 48; 16 otherwise).
        ''' </summary>
        Public Function GetTELTANORIcon(ByVal name As String) As Icon
            Dim ico As Icon = Nothing
            If name Is Nothing Then name = ""
            If _icons.TryGetValue(name, ico) Then Return ico
            Dim size As Integer = 16
            For Each s As Integer In {16, 24, 32, 48}
                If name.EndsWith(s.ToString) Then size = s
            Next
            ico = BlankIcon(size)
            _icons(name) = ico
            Return ico
        End Function

        ''' <summary>Builds a transparent 32-bit icon of size x size in the .ico file layout.</summary>
        Private Function BlankIcon(ByVal size As Integer) As Icon
            Dim maskRow As Integer = ((size + 31) \ 32) * 4
            Dim imageBytes As Integer = 40 + size * size * 4 + maskRow * size
            Using ms As New MemoryStream, w As New BinaryWriter(ms)
                w.Write(CShort(0)) : w.Write(CShort(1)) : w.Write(CShort(1))            ' ICONDIR
                w.Write(CByte(size)) : w.Write(CByte(size)) : w.Write(CByte(0)) : w.Write(CByte(0))
                w.Write(CShort(1)) : w.Write(CShort(32)) : w.Write(imageBytes) : w.Write(22) ' ICONDIRENTRY
                w.Write(40) : w.Write(size) : w.Write(size * 2) : w.Write(CShort(1)) : w.Write(CShort(32)) ' BITMAPINFOHEADER
                w.Write(0) : w.Write(size * size * 4) : w.Write(0) : w.Write(0) : w.Write(0) : w.Write(0)
                w.Write(New Byte(size * size * 4 - 1) {})                                 ' pixels, all transparent
                Dim mask(maskRow * size - 1) As Byte
                For i As Integer = 0 To mask.Length - 1 : mask(i) = &HFF : Next
                w.Write(mask)
                w.Flush()
                ms.Position = 0
                Return New Icon(ms)
            End Using
        End Function
#End Region

    End Module

End Namespace
