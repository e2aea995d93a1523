' Stand-in for the outside framework's start-up class (TELTANORStartup), which can't be had: it signs on (plain
' stand-in, see TELTANORClass), opens the client socket to the stand-in server and asks XDS for settings.

Namespace TELTANORSystem.TELTANORNetBase

    Public Class TELTANORStartup

        Private Shared _clientSocket As TELTANORSocketProxy
        Private Shared _started As Boolean
        Private Shared _timeoutSeconds As Integer = -1

        ''' <summary>The socket SetupComms opened; Nothing before.</summary>
        Public Shared ReadOnly Property ClientSocket As TELTANORSocketProxy
            Get
                Return _clientSocket
            End Get
        End Property

        ''' <summary>
        ''' Starts the framework: the user's data folder is made ready. <paramref name="timeoutSeconds"/> -1 lets
        ''' server requests wait without limit.
        ''' </summary>
        Public Shared Sub TELTANORStartUp(ByVal debugMode As Boolean, ByVal appType As Integer, ByVal timeoutSeconds As Integer)
            _timeoutSeconds = timeoutSeconds
            Dim folder As String = TELTANORGlobal.TELTANORPathDataQCCUser
            If Not IO.Directory.Exists(IO.Path.Combine(folder, "temp")) Then IO.Directory.CreateDirectory(IO.Path.Combine(folder, "temp"))
            _started = True
        End Sub

        ''' <summary>Connects to the control center: the session signs on.</summary>
        Public Shared Sub SetupQCC()
            If Not _started Then TELTANORStartUp(False, 9, -1)
            TELTANORClass.SignOn()
        End Sub

        ''' <summary>Opens the client socket for <paramref name="taskInfo"/> and signs on for <paramref name="module"/>/<paramref name="program"/>.</summary>
        Public Sub SetupComms(ByVal taskInfo As TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures.ServerTaskInfo, ByVal [module] As String, ByVal program As String)
            TELTANORClass.SignOn()
            TELTANORGlobal.AppName = [module]
            TELTANORGlobal.ModuleName = program
            _clientSocket = New TELTANORSocketProxy()
            _clientSocket.TaskInfo = taskInfo
        End Sub

        ''' <summary>
        ''' Asks XDS for the user's settings of <paramref name="app"/>.<paramref name="module"/>.<paramref name="task"/>;
        ''' the XDS callback's DoneGettingSettings receives them on the UI thread.
        ''' </summary>
        Public Shared Sub GetSettings(ByVal user As String, ByVal app As String, ByVal [module] As String, ByVal task As String,
                                      ByVal section As String, ByVal includeGlobal As Boolean, ByVal wait As Boolean)
            Dim entries() As QSSXDSProxy.SettingsEntryNET = QSSXDSProxy.LoadSettings(user, app, [module], task)
            If Not String.IsNullOrEmpty(section) Then entries = entries.Where(Function(e) e.Section = section).ToArray()
            Dim cb As IXDSCallback = TELTANORGlobal.XDSCallBack
            If cb IsNot Nothing Then TELTANORGlobal.PostToUI(Sub() cb.XDS_CB_DoneGettingSettings(Nothing, entries))
        End Sub

    End Class

End Namespace
