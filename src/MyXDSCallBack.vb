Imports TELTANORSystem.TELTANORNetBase


''' <summary>
''' Receives the XDS service's answers (registered by EntryPoint.main) and raises them as events on the UI thread,
''' like MySocketCallBack does for socket replies.
''' </summary>
Public Class MyXDSCallBack
    Implements IXDSCallback

    Public Event DoneGettingSettings(ByVal sender As System.Object, ByVal settingsEntry() As QSSXDSProxy.SettingsEntryNET)
    Public Event DoneGettingMF(ByVal sender As Object)


    Public Sub XDS_CB_DoneGettingSettings(ByVal sender As Object, ByVal settingsEntry() As QSSXDSProxy.SettingsEntryNET) Implements IXDSCallback.XDS_CB_DoneGettingSettings
        RaiseEvent DoneGettingSettings(sender, settingsEntry)
    End Sub


    Public Sub XDS_CB_DoneGettingMF(ByVal sender As Object) Implements IXDSCallback.XDS_CB_DoneGettingMF
        RaiseEvent DoneGettingMF(sender)
    End Sub

End Class
