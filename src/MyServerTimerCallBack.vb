Imports TELTANORSystem.TELTANORNetBase


''' <summary>
''' Receives the server timer's notice that a request has waited too long (registered by EntryPoint.main) and raises
''' it as an event.
''' </summary>
Public Class MyServerTimerCallBack
    Implements IServerTimerCallback

    Public Event TimerElapsed(ByVal sender As Object, ByVal secondsWaited As Integer)


    Public Sub STM_CB_TimerElapsed(ByVal sender As Object, ByVal secondsWaited As Integer) Implements IServerTimerCallback.STM_CB_TimerElapsed
        RaiseEvent TimerElapsed(sender, secondsWaited)
    End Sub

End Class
