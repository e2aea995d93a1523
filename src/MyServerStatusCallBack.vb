Imports TELTANORSystem.TELTANORNetBase


''' <summary>
''' Receives the client/server status of long requests (registered by EntryPoint.main). The data forms hook
''' StartProgress, then Progress and CloseProgress, to show a progress bar in their status strip.
''' </summary>
Public Class MyServerStatusCallBack
    Implements IClientServerStatusCallback

    Public Event StartProgress(ByVal sender As Object)
    Public Event Progress(ByVal sender As Object, ByVal progress As Integer, ByVal MSG As String)
    Public Event CloseProgress(ByVal sender As Object)


    Public Sub CSS_CB_StartProgress(ByVal sender As Object) Implements IClientServerStatusCallback.CSS_CB_StartProgress
        RaiseEvent StartProgress(sender)
    End Sub


    Public Sub CSS_CB_Progress(ByVal sender As Object, ByVal progress As Integer, ByVal message As String) Implements IClientServerStatusCallback.CSS_CB_Progress
        RaiseEvent Progress(sender, progress, message)
    End Sub


    Public Sub CSS_CB_CloseProgress(ByVal sender As Object) Implements IClientServerStatusCallback.CSS_CB_CloseProgress
        RaiseEvent CloseProgress(sender)
    End Sub

End Class
