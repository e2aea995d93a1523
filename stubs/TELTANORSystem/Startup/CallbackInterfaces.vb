' Stand-in for the outside framework's callback contracts (XDS, server timer, client/server status) and the
' masterfile record contract, which can't be had.

Namespace TELTANORSystem.TELTANORNetBase

    ''' <summary>Answers of the XDS service, delivered on the UI thread.</summary>
    Public Interface IXDSCallback
        ''' <summary>The settings asked for with TELTANORStartup.GetSettings have been read.</summary>
        Sub XDS_CB_DoneGettingSettings(ByVal sender As Object, ByVal settingsEntry() As QSSXDSProxy.SettingsEntryNET)
        ''' <summary>The masterfiles asked for with QSSXDSProxy.ADDMF / GetRequestedMF can now be set up.</summary>
        Sub XDS_CB_DoneGettingMF(ByVal sender As Object)
    End Interface

    ''' <summary>Told when a request has waited longer than the server timer allows.</summary>
    Public Interface IServerTimerCallback
        Sub STM_CB_TimerElapsed(ByVal sender As Object, ByVal secondsWaited As Integer)
    End Interface

    ''' <summary>Told when a long server request starts, progresses and ends.</summary>
    Public Interface IClientServerStatusCallback
        Sub CSS_CB_StartProgress(ByVal sender As Object)
        Sub CSS_CB_Progress(ByVal sender As Object, ByVal progress As Integer, ByVal message As String)
        Sub CSS_CB_CloseProgress(ByVal sender As Object)
    End Interface

    ''' <summary>
    ''' A masterfile record the XDS service can hand out (QSSXDSProxy.ReturnMFAsObjectDictionary fills it with its
    ''' FromString(record, serverDataType)).
    ''' </summary>
    Public Interface IMasterfileRetriever
    End Interface

End Namespace
