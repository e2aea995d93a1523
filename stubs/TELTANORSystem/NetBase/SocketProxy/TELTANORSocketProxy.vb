' Stand-in for the framework's socket client that can't be had: requests go to the in-process stand-in server
' (TELTANORSystem.Server.AppServer) and its answers are posted to the UI thread's message queue, so they reach the
' registered ISocketCallback while the caller pumps Application.DoEvents, as a socket's replies would.
Imports TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures

Namespace TELTANORSystem.TELTANORNetBase

    ''' <summary>Receiver of the server's messages (the program's MySocketCallBack).</summary>
    Public Interface ISocketCallback
        Sub SCK_CB_ErrorInfo(ByVal sender As Object, ByRef lngErrorNum As Integer, ByVal strErrorInformation As String)
        Sub SCK_CB_ProcessCommand(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
        Sub SCK_CB_ServerTimedOut(ByVal sender As Object)
    End Interface

    ''' <summary>Base of the socket clients: sends a command for a task.</summary>
    Public Class TELTANORProxy

        Private _taskInfo As ServerTaskInfo
        Private _commandInfo As ServerCommandInfo

        Public Property TaskInfo As ServerTaskInfo
            Get
                Return _taskInfo
            End Get
            Set(ByVal value As ServerTaskInfo)
                _taskInfo = value
            End Set
        End Property

        Public Property CommandInfo As ServerCommandInfo
            Get
                Return _commandInfo
            End Get
            Set(ByVal value As ServerCommandInfo)
                _commandInfo = value
            End Set
        End Property

        Public Overridable Function SendCommand(ByVal task As ServerTaskInfo, ByVal command As ServerCommandInfo) As Integer
            Return 0
        End Function

    End Class

    Public Class TELTANORSocketProxy
        Inherits TELTANORProxy

        <ThreadStatic()> Private Shared _poster As Control
        Private Shared _socketCallback As ISocketCallback
        Private _serverDataType As String = "QDBI"

        ''' <summary>Header of one server message; strStatus 00 single, 01 start, 02 data, 03 done, 04 none/error, 05 warning/progress.</summary>
        Public Class MessageHeaderNET
            Public strTask_App As String = ""
            Public strTask_Module As String = ""
            Public strTask_Task As String = ""
            Public strCmd As String = ""
            Public strOption As String = ""
            Public strStatus As String = ""
            Public strRec_Size As String = "0"
            Public strNum_Recs As String = "0"
            Public strRecord_Name As String = ""

            Public Sub New()
            End Sub

            Public Sub New(ByVal task As ServerTaskInfo, ByVal command As ServerCommandInfo, ByVal status As String, ByVal recSize As Integer, ByVal numRecs As Integer)
                strTask_App = If(task.Task_App, "")
                strTask_Module = If(task.Task_Module, "")
                strTask_Task = If(task.Task_Task, "")
                strCmd = command.Command
                strOption = command.Option1
                strStatus = status
                strRec_Size = recSize.ToString("0000")
                strNum_Recs = numRecs.ToString("0000")
                strRecord_Name = task.ToString & "." & command.Command & "." & command.Option1
            End Sub
        End Class

        ''' <summary>Outcome of a request as the callback reports it in lngReturnStat (03 done, 04 errors, 05 done with warnings).</summary>
        Public Enum enmServerReturnStatus As Integer
            SvRetStatNone = 0
            SvRetStatOK = 3
            SvRetStatErrors = 4
            SvRetStatWarnings = 5
        End Enum

        ''' <summary>State of the request a message belongs to.</summary>
        Public Class ServerRequestStatus
            Public Command As ServerCommandInfo
            Public Sub New(ByVal command As ServerCommandInfo)
                Me.Command = command
            End Sub
        End Class

        ''' <summary>The callback every proxy delivers to (TELTANORGlobal.RegisterSocketCallBack sets it).</summary>
        Public Shared Property SocketCallback As ISocketCallback
            Get
                Return _socketCallback
            End Get
            Set(ByVal value As ISocketCallback)
                _socketCallback = value
            End Set
        End Property

        ''' <summary>Layout family of the server's records; this stand-in speaks "QDBI".</summary>
        Public Property ServerDataType As String
            Get
                Return _serverDataType
            End Get
            Set(ByVal value As String)
                _serverDataType = value
            End Set
        End Property

        Public Sub New()
        End Sub

        Public Sub New(ByVal callback As ISocketCallback)
            If callback IsNot Nothing Then _socketCallback = callback
        End Sub

        ''' <summary>
        ''' Hands the request to the stand-in server and posts each of its answers, in order, to this thread's queue.
        ''' </summary>
        Public Overrides Function SendCommand(ByVal task As ServerTaskInfo, ByVal command As ServerCommandInfo) As Integer
            If command Is Nothing Then Return -1
            If command.Task.Task_App Is Nothing Then command.Task = task
            Dim replies As List(Of Global.TELTANORSystem.Server.ServerReply) = Global.TELTANORSystem.Server.AppServer.Current.Process(task, command)
            Dim target As Control = Receiver()
            For Each r As Global.TELTANORSystem.Server.ServerReply In replies
                Dim reply As Global.TELTANORSystem.Server.ServerReply = r
                target.BeginInvoke(New MethodInvoker(Sub() Deliver(reply)))
            Next
            Return 0
        End Function

        Private Sub Deliver(ByVal reply As Global.TELTANORSystem.Server.ServerReply)
            If _socketCallback Is Nothing Then Return
            Dim mh As MessageHeaderNET = reply.Header
            _socketCallback.SCK_CB_ProcessCommand(Me, mh, reply.Info, reply.Status)
        End Sub

        ''' <summary>
        ''' Where answers are posted: the sending thread's own queue, except that a worker thread (one that owns none of the
        ''' open forms) has them answered on the UI thread, which owns the forms and pumps its queue.
        ''' </summary>
        Private Shared Function Receiver() As Control
            Dim forms As List(Of Form) = Application.OpenForms.Cast(Of Form)().ToList()
            If forms.Count > 0 AndAlso forms.All(Function(f) f.InvokeRequired) Then Return forms(0)
            Return Poster()
        End Function

        Private Shared Function Poster() As Control
            If _poster Is Nothing OrElse _poster.IsDisposed Then
                _poster = New Control()
                _poster.CreateControl()
                Dim h As IntPtr = _poster.Handle
            End If
            Return _poster
        End Function

    End Class

End Namespace
