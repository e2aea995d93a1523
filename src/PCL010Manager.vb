' Sends payables requests for search, single-record fetch, add, change and delete to a server
' through a socket proxy, and converts between the fixed-width text the server uses and the
' objects the rest of the program works with. Each public request method takes the program-wide
' EntryPoint.__ServerCallInProgress flag, attaches its handlers to the shared callback
' EntryPoint._SCB, sends command 09 with its own option code, and pumps messages until
' _IsSearching and _IsProcessing have been cleared. The handlers accept only a reply whose header
' matches their request, fill a Shared result slot, detach themselves and clear the flags;
' HandleTimeout does the same when the server times out. Because the flags and result slots are
' Shared, only one request can be outstanding at a time. Nested types build the request text and
' parse the reply text.
Imports System.Text
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.Databases
Imports TELTANORSystem.Databases.GLDSYS
Imports TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures

''' <summary>
''' Every method and field of this class is Shared, so it works as a single module: one set of busy
''' flags and one result slot per request kind serve all callers, and a second request of any kind
''' must wait for, or be refused by, the first.
''' </summary>
Public Class PCL010Manager

    ''' <summary>
    ''' Command code sent with every request from this class; each receive handler compares the
    ''' reply header's command against the same constant, so changing it here changes both the
    ''' sending and the matching side.
    ''' </summary>
    Private Const C_CMD_PCL010 = "09" 'Command - PCL010
    Private Const C_CMD_CLASS = "18"  'Command - PCL040s

    ''' <summary>
    ''' As this class uses them, 02 adds, 03 changes and 04 deletes a record; further down, 05 is
    ''' sent by SearchPayables and 01 by GetPayablesDetail.
    ''' </summary>
    Private Const C_OPTION_ADDPAY = "02" '"Change Record" option
    Private Const C_OPTION_CHANGEPAY = "03" '"Change Record" option
    Private Const C_OPTION_DELETEPAY = "04" '"Change Record" option

    Private Const C_OPTION_CLASS = "02"

    Private Const C_OPTION_SEARCH = "05" '"Return To Sheet" option
    Private Const C_OPTION_RECORD = "01" '"Change Record" option

    ''' <summary>
    ''' _IsSearching is true from sending a search or detail request until its reply arrives;
    ''' _IsProcessing covers parsing that reply, or the whole round trip for add, change and delete.
    ''' The public methods spin on these two flags, and UpdateSearchStatus shows them on the main
    ''' form.
    ''' </summary>
    Private Shared _IsSearching As Boolean
    Private Shared _IsProcessing As Boolean
    ''' <summary>
    ''' Result slots written by the receive handlers and returned by the public methods once their
    ''' wait loops end; being Shared, each holds only the latest request of its kind.
    ''' </summary>
    Private Shared _SearchPayablesResult() As PayablesSearchResult
    Private Shared _GetPayablesDetailResult As PayablesDetail
    Private Shared _ValidateAccountClassNumberResult As AcctClassValidationInfo
    Private Shared _AddPayablesRecordResult As AddPayablesResultInfo
    Private Shared _ChangePayablesRecordResult As ChangePayablesResultInfo
    Private Shared _DeletePayablesRecordResult As DeletePayablesResultInfo

    ''' <summary>
    ''' Status indicator node passed to SetStatusIndicator; SearchPayables replaces it with its
    ''' SearchNode argument, and the new value stays for every later call, detail, add, change and
    ''' delete included.
    ''' </summary>
    Private Shared _SearchNode As String = "CL"

    ''' <summary>
    ''' Callback that CanPayablesRecordBeDeleted uses to report why a record was refused.
    ''' </summary>
    Delegate Sub WriteStatus(ByVal status As String)

#Region "Search"
    ''' <summary>
    ''' Sends one search request and blocks, pumping messages, until ProcessPayablesSearch has
    ''' parsed the reply or HandleTimeout fires. Returns the parsed array, or Nothing when the
    ''' server is busy and waiting is refused, when the reply holds no records, or after a timeout.
    ''' Exceptions from the send are not caught here; the Finally still releases the busy flag and
    ''' detaches the timeout handler before they propagate.
    ''' </summary>
    Protected Friend Shared Function SearchPayables(ByRef SearchSocket As TELTANORSocketProxy, ByVal Spec As PayablesSearchParms, Optional ByVal SearchNode As String = "CL") As PayablesSearchResult()
        ' Stored before the first UpdateSearchStatus so that the indicator changes for this call
        ' land on the caller's node.
        _SearchNode = SearchNode
        Dim requestText As String = Spec.ToString()
        Dim logTag As String = "frmTCInfo.cmdSaveTCInfo GLD.AP.GENERAL.09.05.00"
        ' Only one server call may run at a time across the program. When DontWaitForServer is
        ' set, or this manager's own call is the one running, a busy server makes this return
        ' Nothing at once. Otherwise the loop pumps messages until the other call clears the flag.
        If EntryPoint.__ServerCallInProgress Then
            ' Waiting is refused when this class already has a call open: a nested call reached
            ' through DoEvents in that call's wait loop would spin on a flag the outer call can
            ' only clear after the nested one has returned.
            If DontWaitForServer OrElse _IsSearching OrElse _IsProcessing Then
                Return Nothing
            End If
            ServerCallInProgressLogger(logTag & " waiting for an in-progress server call to complete", False, True)
            While EntryPoint.__ServerCallInProgress
                Application.DoEvents()
            End While
            ServerCallInProgressLogger(logTag & " is OK to continue", False, True)
        End If
        ' Claimed before anything else so other callers see the server as busy; the Finally below
        ' releases it on every exit from the Try, normal or exceptional.
        EntryPoint.__ServerCallInProgress = True
        ServerCallInProgressLogger(logTag, True, False)
        Try
        ' CACHE_RECORDS makes the callback collect the reply records in _SCB.Records, which
        ' ProcessPayablesSearch reads; ResetRecords drops any records left by an earlier request,
        ' so the empty-reply check in the handler reflects only this reply.
        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = True
        ' The receive and progress handlers are attached per call and detached by
        ' ProcessPayablesSearch once its reply matches, or by HandleTimeout; only the timeout
        ' handler is detached in the Finally.
        AddHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf ProcessPayablesSearch
        AddHandler EntryPoint._SCB.NotifyProgress, AddressOf ProcessPayablesSearchProgress
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        ' Set before sending, so the first wait loop below ends only when the handler or
        ' HandleTimeout clears it. The result slot is emptied so that an empty reply or a timeout
        ' returns Nothing instead of an earlier search's array.
        _IsSearching = True
        UpdateSearchStatus()
        _SearchPayablesResult = Nothing
        Dim taskInfo As New ServerTaskInfo("GLD", "AP", "GENERAL")
        ' The request goes out as command 09, option 05 with the 221-character text from
        ' PayablesSearchParms; ProcessPayablesSearch accepts only a reply whose header carries the
        ' same task, command and option.
        SearchSocket.SendCommand(taskInfo, New ServerCommandInfo(taskInfo, C_CMD_PCL010, C_OPTION_SEARCH, "00", "N", requestText))
        ' Two phases: the handler sets _IsProcessing before clearing _IsSearching, so control
        ' passes from this loop into the next without a gap, and the method returns only after
        ' parsing has finished. DoEvents keeps the window responsive during both.
        While _IsSearching
            Application.DoEvents()
        End While
        While _IsProcessing
            Application.DoEvents()
        End While
        Finally
        ' Only the timeout handler is detached here; the receive and progress handlers are
        ' detached by ProcessPayablesSearch or HandleTimeout.
        RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        EntryPoint.__ServerCallInProgress = False
        ServerCallInProgressLogger(logTag, False, False)
        End Try
        ' An array of results, shorter than the records received if __StopSearching ended parsing
        ' early; an entry can be Nothing where its record text was too short to parse.
        Return _SearchPayablesResult
    End Function

    ''' <summary>
    ''' Forwards each progress report from the callback to the main form's status line; any error is
    ''' swallowed so that a status failure cannot disturb the socket callback.
    ''' </summary>
    Private Shared Sub ProcessPayablesSearchProgress(ByVal sender As Object, ByVal progress As MySocketCallBack.SearchProgressReport)
        Try
            EntryPoint._mainForm.DisplayStatus(progress.ToString(), "", False, False)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Runs for every receive-complete event on the shared callback while attached, so it must
    ''' ignore replies meant for other requests. On a match it detaches itself, moves the call from
    ''' waiting to processing, and parses each cached record into _SearchPayablesResult.
    ''' </summary>
    Private Shared Sub ProcessPayablesSearch(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
        Dim expectedTask As String = "GLD.AP.GENERAL.09.05"
        ' The header fields are joined as app.module.task.command.option with the first three
        ' trimmed: a header of "GLD ", "AP", "GENERAL", "09", "05" gives "GLD.AP.GENERAL.09.05"
        ' and matches, while a detail reply ending in .09.01 is skipped and this handler stays
        ' attached.
        If Trim(MH.strTask_App) & "." & Trim(MH.strTask_Module) & "." & Trim(MH.strTask_Task) & "." & MH.strCmd & "." & MH.strOption = expectedTask AndAlso (MH.strCmd = C_CMD_PCL010 And MH.strOption = C_OPTION_SEARCH) Then
            RemoveHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf ProcessPayablesSearch
            RemoveHandler EntryPoint._SCB.NotifyProgress, AddressOf ProcessPayablesSearchProgress
            ' Order matters: _IsProcessing goes true before _IsSearching goes false, so
            ' SearchPayables never sees both false and returns before the result array is built.
            _IsProcessing = True
            _IsSearching = False
            UpdateSearchStatus()
            Dim records() As String = EntryPoint._SCB.Records
            ' A first cached entry of Nothing is treated as an empty reply: the status line says
            ' so, the result slot stays Nothing, and clearing _IsProcessing ends the caller's
            ' wait.
            If records(LBound(records)) Is Nothing Then
                EntryPoint._mainForm.DisplayStatus("No records found", "", False, False)
                _IsProcessing = False
                UpdateSearchStatus()
                Exit Sub
            End If
            ' SplitRecords is given the 196-character record size of PayablesSearchResult; each
            ' string it returns is parsed below, and their count drives the progress messages.
            Dim splitRecs() As String = SplitRecords(records, PayablesSearchResult.SIZE, False)
            EntryPoint._mainForm.DisplayStatus((UBound(splitRecs) + 1).ToString() & " records received. Starting processing..", "", False, False)
            ' The array grows one slot per record, so if the loop stops early it holds exactly the
            ' records parsed so far: with three records parsed before a stop, i reaches 2 and the
            ' array has three elements.
            ReDim _SearchPayablesResult(0)
            For i As Integer = LBound(splitRecs) To UBound(splitRecs)
                ReDim Preserve _SearchPayablesResult(i)
                ' Shows "Processing i of n record" with an "s" added when n is not 1, e.g.
                ' "Processing 2 of 5 records"; the DoEvents calls around each parse keep the
                ' window responsive during long replies.
                EntryPoint._mainForm.DisplayStatus("Processing " & (i + 1).ToString() & " of " & (UBound(splitRecs) + 1).ToString() & " record" & IIf(UBound(splitRecs) + 1 = 1, "", "s").ToString(), "", False, False)
                Application.DoEvents()
                ' FromString returns Nothing for text shorter than 196 characters, so an entry can
                ' be Nothing.
                _SearchPayablesResult(i) = PayablesSearchResult.FromString(splitRecs(i))
                Application.DoEvents()
                ' Checked after each record; when set, parsing stops and the records already
                ' parsed are kept and returned.
                If __StopSearching Then
                    Exit For
                End If
            Next
            EntryPoint._mainForm.DisplayStatus("Completed processing. Returning to caller", "", False, False)
            Application.DoEvents()
            ' Clearing _IsProcessing releases SearchPayables from its second wait loop.
            _IsProcessing = False
            UpdateSearchStatus()
        End If
    End Sub
#End Region

#Region "Detail"
    ''' <summary>
    ''' Fetches one payables record by district, year and number with option 01, using the same
    ''' busy-flag, handler and wait-loop protocol as SearchPayables but without progress reports.
    ''' Returns the parsed PayablesDetail, or Nothing when busy, when the reply is empty or after a
    ''' timeout. Unlike SearchPayables, any exception inside the Try is dropped by the empty Catch,
    ''' and the method then returns whatever the result slot holds.
    ''' </summary>
    Protected Friend Shared Function GetPayablesDetail(ByRef SearchSocket As TELTANORSocketProxy, ByVal Spec As GetPayablesDetailParms) As PayablesDetail
        Dim logTag As String = "PCL010Manager.GetPayablesDetail GLD.AP.GENERAL.09.01.00"
        ' As in SearchPayables, a call started while this manager's own call waits returns Nothing.
        If EntryPoint.__ServerCallInProgress Then
            If DontWaitForServer OrElse _IsSearching OrElse _IsProcessing Then
                Return Nothing
            End If
            ServerCallInProgressLogger(logTag & " waiting for an in-progress server call to complete", False, True)
            While EntryPoint.__ServerCallInProgress
                Application.DoEvents()
            End While
            ServerCallInProgressLogger(logTag & " is OK to continue", False, True)
        End If
        EntryPoint.__ServerCallInProgress = True
        ServerCallInProgressLogger(logTag, True, False)
        Try
            Dim requestText As String = Spec.ToString()
            ' Records are cached as for a search; ProcessGetPayablesDetail reads _SCB.Records and
            ' keeps only the first split record.
            EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
            EntryPoint._SCB.ResetRecords()
            EntryPoint._SCB.SuppressStatus = True
            AddHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf ProcessGetPayablesDetail
            AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
            _IsSearching = True
            UpdateSearchStatus()
            ' Emptied before sending so that an empty reply or a timeout yields Nothing rather
            ' than the previously fetched record.
            _GetPayablesDetailResult = Nothing
            Dim taskInfo As New ServerTaskInfo("GLD", "AP", "GENERAL")
            ' Command 09, option 01 with the 10-character request from GetPayablesDetailParms; the
            ' reply must carry the same codes to be accepted.
            SearchSocket.SendCommand(taskInfo, New ServerCommandInfo(taskInfo, C_CMD_PCL010, C_OPTION_RECORD, "00", "N", requestText))
            While _IsSearching
                Application.DoEvents()
            End While
            While _IsProcessing
                Application.DoEvents()
            End While
        Catch ex As Exception
        Finally
            ' Only the timeout handler is detached here; ProcessGetPayablesDetail detaches its own
            ' receive handler when its reply matches.
            RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
            EntryPoint.__ServerCallInProgress = False
            ServerCallInProgressLogger(logTag, False, False)
        End Try
        Return _GetPayablesDetailResult
    End Function

    ''' <summary>
    ''' Matches only replies whose header joins to "GLD.AP.GENERAL.09.01"; on a match it detaches
    ''' itself, switches the call from waiting to processing in the same order as
    ''' ProcessPayablesSearch, and builds the result from the first record.
    ''' </summary>
    Private Shared Sub ProcessGetPayablesDetail(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
        Dim expectedTask As String = "GLD.AP.GENERAL.09.01"
        If Trim(MH.strTask_App) & "." & Trim(MH.strTask_Module) & "." & Trim(MH.strTask_Task) & "." & MH.strCmd & "." & MH.strOption = expectedTask AndAlso (MH.strCmd = C_CMD_PCL010 And MH.strOption = C_OPTION_RECORD) Then
            RemoveHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf ProcessGetPayablesDetail
            _IsProcessing = True
            _IsSearching = False
            UpdateSearchStatus()
            Dim records() As String = EntryPoint._SCB.Records
            ' An empty reply leaves _GetPayablesDetailResult as Nothing and shows no status
            ' message, unlike the search handler.
            If records(LBound(records)) Is Nothing Then
                _IsProcessing = False
                UpdateSearchStatus()
                Exit Sub
            End If
            ' The split size comes from PayablesDetail.SIZE, which depends on the server data
            ' type; any records after the first are ignored.
            Dim splitRecs() As String = SplitRecords(records, PayablesDetail.SIZE, False)
            _GetPayablesDetailResult = New PayablesDetail(splitRecs(0))
            _IsProcessing = False
            UpdateSearchStatus()
        End If
    End Sub
#End Region

#Region "Add"
    ''' <summary>
    ''' Sends a new payables record with option 02 and waits until AddPayablesRecordProcessCommand
    ''' sees a final status or HandleTimeout fires. Only _IsProcessing is used for the wait, so
    ''' there is a single loop. The returned structure is a copy of the shared result slot taken
    ''' after the wait.
    ''' </summary>
    Protected Friend Shared Function AddPayablesRecord(ByRef SearchSocket As TELTANORSocketProxy, ByVal parms As AddPayablesRequestBuffer) As AddPayablesResultInfo
        Dim requestText As String = parms.ToString()
        Dim logTag As String = "PCL010Manager.AddPayablesRecord GLD.AP.GENERAL.09.02.00"
        ' As in SearchPayables, a call started while this manager's own call waits gives up. It
        ' returns a Failure, so the form does not take the record as saved.
        If EntryPoint.__ServerCallInProgress Then
            If DontWaitForServer OrElse _IsSearching OrElse _IsProcessing Then
                Return New AddPayablesResultInfo(AddPayablesResultInfo.AddPayablesResultCodes.Failure, Nothing, Nothing, "A server call is already in progress.")
            End If
            ServerCallInProgressLogger(logTag & " waiting for an in-progress server call to complete", False, True)
            While EntryPoint.__ServerCallInProgress
                Application.DoEvents()
            End While
            ServerCallInProgressLogger(logTag & " is OK to continue", False, True)
        End If
        EntryPoint.__ServerCallInProgress = True
        ServerCallInProgressLogger(logTag, True, False)
        Try
        ' No records are cached for add, change and delete: the handler is attached to
        ' NotifyProcessCommand instead and reads each message's header status and text.
        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = True
        AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf AddPayablesRecordProcessCommand
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        ' _IsSearching stays false here, so the indicator shows processing for the whole round
        ' trip.
        _IsProcessing = True
        UpdateSearchStatus()
        ' The slot starts as UnInitialized and is returned unchanged after a timeout, so ToString
        ' then gives "Uninitialized" and HasErrorOccurred is False; callers must check the code,
        ' not HasErrorOccurred alone, to tell a saved record.
        _AddPayablesRecordResult = New AddPayablesResultInfo(AddPayablesResultInfo.AddPayablesResultCodes.UnInitialized, Nothing, Nothing, Nothing)
        Dim taskInfo As New ServerTaskInfo("GLD", "AP", "GENERAL")
        ' Command 09, option 02; the request text is the record followed by the two flag
        ' characters from AddPayablesRequestBuffer.
        SearchSocket.SendCommand(taskInfo, New ServerCommandInfo(taskInfo, C_CMD_PCL010, C_OPTION_ADDPAY, "00", "N", requestText))
        While _IsProcessing
            Application.DoEvents()
        End While
        Finally
        RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        EntryPoint.__ServerCallInProgress = False
        ServerCallInProgressLogger(logTag, False, False)
        End Try
        ' AddPayablesResultInfo is a Structure, so the handler updates the Shared field in place
        ' through SetInfo and SetErrorInfo and the caller receives a copy of its final state.
        Return _AddPayablesRecordResult
    End Function

    ''' <summary>
    ''' Handles the add reply as a series of messages keyed by MH.strStatus: 01 is ignored, 02
    ''' carries the reply text, and 03, 04, 05 or any other code ends the call as Success, Failure,
    ''' SuccessWithWarning or UnknownError. Each ending code detaches the handler, stores the
    ''' outcome and clears _IsProcessing.
    ''' </summary>
    Private Shared Sub AddPayablesRecordProcessCommand(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
        Dim expectedTask As String = "GLD.AP.GENERAL.09.02"
        If Trim(MH.strTask_App) & "." & Trim(MH.strTask_Module) & "." & Trim(MH.strTask_Task) & "." & MH.strCmd & "." & MH.strOption = expectedTask AndAlso (MH.strCmd = C_CMD_PCL010 And MH.strOption = C_OPTION_ADDPAY) Then
            ' Static, so the text from a 02 message survives until the ending message that
            ' follows; it is not reset between requests, so each add keeps the last 02 text this
            ' handler received.
            Static infoBuffer As String = Nothing
            Select Case MH.strStatus
                Case "01"
                Case "02"
                    infoBuffer = strInfo
                    strInfo = Nothing
                Case "03"
                    RemoveHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf AddPayablesRecordProcessCommand
                    ' SetInfo must precede SetErrorInfo: SetErrorInfo parses the buffer according
                    ' to the code already stored, reading it as the new record number on Success
                    ' and as line number, error number and message otherwise.
                    _AddPayablesRecordResult.SetInfo(AddPayablesResultInfo.AddPayablesResultCodes.Success)
                    _AddPayablesRecordResult.SetErrorInfo(infoBuffer)
                    _IsProcessing = False
                    UpdateSearchStatus()
                Case "04"
                    RemoveHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf AddPayablesRecordProcessCommand
                    _AddPayablesRecordResult.SetInfo(AddPayablesResultInfo.AddPayablesResultCodes.Failure)
                    _AddPayablesRecordResult.SetErrorInfo(infoBuffer)
                    _IsProcessing = False
                    UpdateSearchStatus()
                Case "05"
                    RemoveHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf AddPayablesRecordProcessCommand
                    _AddPayablesRecordResult.SetInfo(AddPayablesResultInfo.AddPayablesResultCodes.SuccessWithWarning)
                    _AddPayablesRecordResult.SetErrorInfo(infoBuffer)
                    _IsProcessing = False
                    UpdateSearchStatus()
                Case Else
                    RemoveHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf AddPayablesRecordProcessCommand
                    _AddPayablesRecordResult.SetInfo(AddPayablesResultInfo.AddPayablesResultCodes.UnknownError)
                    _AddPayablesRecordResult.SetErrorInfo(infoBuffer)
                    _IsProcessing = False
                    UpdateSearchStatus()
            End Select
        End If
    End Sub
#End Region

#Region "Change"
    ''' <summary>
    ''' Sends changes to an existing payables record with option 03; busy handling, waiting and
    ''' result handling mirror AddPayablesRecord, with ChangePayablesRecordProcessCommand as the
    ''' handler.
    ''' </summary>
    Protected Friend Shared Function ChangePayablesRecord(ByRef SearchSocket As TELTANORSocketProxy, ByVal parms As ChangePayablesRequestBuffer) As ChangePayablesResultInfo
        Dim requestText As String = parms.ToString()
        Dim logTag As String = "PCL010Manager.ChangePayablesRecord GLD.AP.GENERAL.09.03.00"
        ' As in AddPayablesRecord, a call started while this manager's own call waits returns a Failure.
        If EntryPoint.__ServerCallInProgress Then
            If DontWaitForServer OrElse _IsSearching OrElse _IsProcessing Then
                Return New ChangePayablesResultInfo(ChangePayablesResultInfo.ChangePayablesResultCodes.Failure, Nothing, Nothing, "A server call is already in progress.")
            End If
            ServerCallInProgressLogger(logTag & " waiting for an in-progress server call to complete", False, True)
            While EntryPoint.__ServerCallInProgress
                Application.DoEvents()
            End While
            ServerCallInProgressLogger(logTag & " is OK to continue", False, True)
        End If
        EntryPoint.__ServerCallInProgress = True
        ServerCallInProgressLogger(logTag, True, False)
        Try
        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = True
        AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ChangePayablesRecordProcessCommand
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        _IsProcessing = True
        UpdateSearchStatus()
        ' Starts as UnInitialized, so a timeout returns that code with HasErrorOccurred False.
        _ChangePayablesRecordResult = New ChangePayablesResultInfo(ChangePayablesResultInfo.ChangePayablesResultCodes.UnInitialized, Nothing, Nothing, Nothing)
        Dim taskInfo As New ServerTaskInfo("GLD", "AP", "GENERAL")
        ' Command 09, option 03; the request is the full record plus the warning and override flag
        ' characters from ChangePayablesRequestBuffer.
        SearchSocket.SendCommand(taskInfo, New ServerCommandInfo(taskInfo, C_CMD_PCL010, C_OPTION_CHANGEPAY, "00", "N", requestText))
        While _IsProcessing
            Application.DoEvents()
        End While
        Finally
        RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        EntryPoint.__ServerCallInProgress = False
        ServerCallInProgressLogger(logTag, False, False)
        End Try
        Return _ChangePayablesRecordResult
    End Function

    ''' <summary>
    ''' Same status sequence as the add handler, matched against "GLD.AP.GENERAL.09.03"; its Static
    ''' buffer is separate from the buffers of the add and delete handlers.
    ''' </summary>
    Private Shared Sub ChangePayablesRecordProcessCommand(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
        Dim expectedTask As String = "GLD.AP.GENERAL.09.03"
        If Trim(MH.strTask_App) & "." & Trim(MH.strTask_Module) & "." & Trim(MH.strTask_Task) & "." & MH.strCmd & "." & MH.strOption = expectedTask AndAlso (MH.strCmd = C_CMD_PCL010 And MH.strOption = C_OPTION_CHANGEPAY) Then
            Static infoBuffer As String = Nothing
            Select Case MH.strStatus
                Case "01"
                Case "02"
                    infoBuffer = strInfo
                    strInfo = Nothing
                Case "03"
                    RemoveHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ChangePayablesRecordProcessCommand
                    ' Code first, then text, since SetErrorInfo chooses how to parse by the stored
                    ' code.
                    _ChangePayablesRecordResult.SetInfo(ChangePayablesResultInfo.ChangePayablesResultCodes.Success)
                    _ChangePayablesRecordResult.SetErrorInfo(infoBuffer)
                    _IsProcessing = False
                    UpdateSearchStatus()
                Case "04"
                    RemoveHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ChangePayablesRecordProcessCommand
                    _ChangePayablesRecordResult.SetInfo(ChangePayablesResultInfo.ChangePayablesResultCodes.Failure)
                    _ChangePayablesRecordResult.SetErrorInfo(infoBuffer)
                    _IsProcessing = False
                    UpdateSearchStatus()
                Case "05"
                    RemoveHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ChangePayablesRecordProcessCommand
                    _ChangePayablesRecordResult.SetInfo(ChangePayablesResultInfo.ChangePayablesResultCodes.SuccessWithWarning)
                    _ChangePayablesRecordResult.SetErrorInfo(infoBuffer)
                    _IsProcessing = False
                    UpdateSearchStatus()
                Case Else
                    RemoveHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ChangePayablesRecordProcessCommand
                    _ChangePayablesRecordResult.SetInfo(ChangePayablesResultInfo.ChangePayablesResultCodes.UnknownError)
                    _ChangePayablesRecordResult.SetErrorInfo(infoBuffer)
                    _IsProcessing = False
                    UpdateSearchStatus()
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Decides from a fetched record whether it may still be altered, reporting the reason through
    ''' wsDelegate only when the answer is False. The checks run in order and the first that applies
    ''' wins: a paid date, a description starting with "DELETED ", then a non-blank status.
    ''' wsDelegate must be set whenever a refusal is possible.
    ''' </summary>
    Public Shared Function CanPayablesRecordBeDeleted(ByVal thePayablesRecord As PayablesDetail, ByVal wsDelegate As WriteStatus) As Boolean
        Dim message As String = Nothing
        Dim record As EST_PAYABLES = thePayablesRecord.Value
        ' A paid record is called void when its vendor number does not parse to a non-zero integer
        ' or its amount is zero: VeNo "000000" or non-numeric text leaves vendorNo at 0 and gives
        ' the VOID message, while "001234" with a non-zero amount gives the paid message.
        If Not isZeroDate(record.DatePaid) Then
            Dim vendorNo As Integer = 0
            Integer.TryParse(record.VeNo, vendorNo)
            If vendorNo = 0 Or record.Amount = 0 Then
                message = "Payable is VOID. Cannot change"
            Else
                message = "Payable has been paid. Cannot change"
            End If
            wsDelegate.Invoke(message)
            Return False
        ElseIf Not String.IsNullOrEmpty(record.Desc) AndAlso record.Desc.Length >= 8 AndAlso record.Desc.Substring(0, 8) = "DELETED " Then
            message = "Payable has been deleted. Cannot change!"
            wsDelegate.Invoke(message)
            Return False
        ElseIf Not String.IsNullOrEmpty(Trim(record.Status)) Then
            message = "Payments have been applied. Cannot change"
            wsDelegate.Invoke(message)
            Return False
        Else
            record = Nothing
            Return True
        End If
    End Function
#End Region

#Region "Delete"
    ''' <summary>
    ''' Asks the server to delete a payables record with option 04, mirroring AddPayablesRecord in
    ''' busy handling and waiting; the request text is the record followed by two spaces, whatever
    ''' flags the buffer was built with.
    ''' </summary>
    Protected Friend Shared Function DeletePayablesRecord(ByRef SearchSocket As TELTANORSocketProxy, ByVal parms As DeletePayablesRequestBuffer) As DeletePayablesResultInfo
        Dim requestText As String = parms.ToString()
        Dim logTag As String = "PCL010Manager.DeletePayablesRecord GLD.AP.GENERAL.09.04.00"
        ' As in AddPayablesRecord, a call started while this manager's own call waits returns a Failure.
        If EntryPoint.__ServerCallInProgress Then
            If DontWaitForServer OrElse _IsSearching OrElse _IsProcessing Then
                Return New DeletePayablesResultInfo(DeletePayablesResultInfo.DeletePayablesResultCodes.Failure, Nothing, Nothing, "A server call is already in progress.")
            End If
            ServerCallInProgressLogger(logTag & " waiting for an in-progress server call to complete", False, True)
            While EntryPoint.__ServerCallInProgress
                Application.DoEvents()
            End While
            ServerCallInProgressLogger(logTag & " is OK to continue", False, True)
        End If
        EntryPoint.__ServerCallInProgress = True
        ServerCallInProgressLogger(logTag, True, False)
        Try
        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = True
        AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf DeletePayablesRecordProcessCommand
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        _IsProcessing = True
        UpdateSearchStatus()
        ' UnInitialized until the handler sees an ending status; a timeout returns it unchanged.
        _DeletePayablesRecordResult = New DeletePayablesResultInfo(DeletePayablesResultInfo.DeletePayablesResultCodes.UnInitialized, Nothing, Nothing, Nothing)
        Dim taskInfo As New ServerTaskInfo("GLD", "AP", "GENERAL")
        ' Command 09, option 04; DeletePayablesRecordProcessCommand accepts only a reply with
        ' these codes.
        SearchSocket.SendCommand(taskInfo, New ServerCommandInfo(taskInfo, C_CMD_PCL010, C_OPTION_DELETEPAY, "00", "N", requestText))
        While _IsProcessing
            Application.DoEvents()
        End While
        Finally
        RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        EntryPoint.__ServerCallInProgress = False
        ServerCallInProgressLogger(logTag, False, False)
        End Try
        Return _DeletePayablesRecordResult
    End Function

    ''' <summary>
    ''' Same status sequence as the add handler, matched against "GLD.AP.GENERAL.09.04", with its
    ''' own Static buffer.
    ''' </summary>
    Private Shared Sub DeletePayablesRecordProcessCommand(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
        Dim expectedTask As String = "GLD.AP.GENERAL.09.04"
        If Trim(MH.strTask_App) & "." & Trim(MH.strTask_Module) & "." & Trim(MH.strTask_Task) & "." & MH.strCmd & "." & MH.strOption = expectedTask AndAlso (MH.strCmd = C_CMD_PCL010 And MH.strOption = C_OPTION_DELETEPAY) Then
            Static infoBuffer As String = Nothing
            Select Case MH.strStatus
                Case "01"
                Case "02"
                    infoBuffer = strInfo
                    strInfo = Nothing
                Case "03"
                    RemoveHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf DeletePayablesRecordProcessCommand
                    ' Code before text so SetErrorInfo parses the buffer the right way; on Success
                    ' the whole trimmed text is stored as a record number.
                    _DeletePayablesRecordResult.SetInfo(DeletePayablesResultInfo.DeletePayablesResultCodes.Success)
                    _DeletePayablesRecordResult.SetErrorInfo(infoBuffer)
                    _IsProcessing = False
                    UpdateSearchStatus()
                Case "04"
                    RemoveHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf DeletePayablesRecordProcessCommand
                    _DeletePayablesRecordResult.SetInfo(DeletePayablesResultInfo.DeletePayablesResultCodes.Failure)
                    _DeletePayablesRecordResult.SetErrorInfo(infoBuffer)
                    _IsProcessing = False
                    UpdateSearchStatus()
                Case "05"
                    RemoveHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf DeletePayablesRecordProcessCommand
                    _DeletePayablesRecordResult.SetInfo(DeletePayablesResultInfo.DeletePayablesResultCodes.SuccessWithWarning)
                    _DeletePayablesRecordResult.SetErrorInfo(infoBuffer)
                    _IsProcessing = False
                    UpdateSearchStatus()
                Case Else
                    RemoveHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf DeletePayablesRecordProcessCommand
                    _DeletePayablesRecordResult.SetInfo(DeletePayablesResultInfo.DeletePayablesResultCodes.UnknownError)
                    _DeletePayablesRecordResult.SetErrorInfo(infoBuffer)
                    _IsProcessing = False
                    UpdateSearchStatus()
            End Select
        End If
    End Sub
#End Region

#Region "Status"
    ''' <summary>
    ''' Attached by every request method, so it may fire for any of them. It detaches every handler
    ''' this class attaches, each in its own Try so one failure cannot skip the rest, then clears
    ''' both flags, which ends the wait loops of whichever method is waiting.
    ''' </summary>
    Private Shared Sub HandleTimeout(ByVal sender As Object)
        Try
            RemoveHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf ProcessPayablesSearch
        Catch ex As Exception
        End Try
        Try
            RemoveHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf ProcessGetPayablesDetail
        Catch ex As Exception
        End Try
        Try
            RemoveHandler EntryPoint._SCB.NotifyProgress, AddressOf ProcessPayablesSearchProgress
        Catch ex As Exception
        End Try
        Try
            RemoveHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf AddPayablesRecordProcessCommand
        Catch ex As Exception
        End Try
        Try
            RemoveHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ChangePayablesRecordProcessCommand
        Catch ex As Exception
        End Try
        Try
            RemoveHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf DeletePayablesRecordProcessCommand
        Catch ex As Exception
        End Try
        Try
            RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch ex As Exception
        End Try
        ' Both flags are cleared together, so a search waiting in either phase leaves its loops
        ' and returns whatever its result slot holds.
        _IsSearching = False
        _IsProcessing = False
        EntryPoint._mainForm.DisplayStatus("Server timed out", "", False, False)
        UpdateSearchStatus()
        ' Released here as well as in the waiting method's Finally, which clears it again and
        ' detaches this handler a second time once it resumes.
        EntryPoint.__ServerCallInProgress = False
        ServerCallInProgressLogger("PCL010Manager.HandleTimeout", False, False)
    End Sub

    ''' <summary>
    ''' Pushes the current node and both flags to the main form's indicator; every change to
    ''' _IsSearching or _IsProcessing in this class is followed by a call here.
    ''' </summary>
    Protected Friend Shared Sub UpdateSearchStatus()
        EntryPoint._mainForm.SetStatusIndicator(_SearchNode, _IsSearching, _IsProcessing)
    End Sub
#End Region

#Region "PayablesSearchParms"
    ''' <summary>
    ''' Holds the search criteria and turns them into the fixed-width text SearchPayables sends. The
    ''' widths appended in ToString add up to 221, the value of SIZE.
    ''' </summary>
    Public Class PayablesSearchParms
        Public Shared ReadOnly SIZE As Integer = 221
        Public Overrides Function ToString() As String
            ' SIZE is only the builder's starting capacity; the text's length comes from the
            ' widths appended.
            Dim sb As New StringBuilder(SIZE)

            ' Character positions: 0 district, 2 year, 4 and 10 number range, 16 blank, 24 and 30
            ' vendor range, 36 blank, 66 description, 96 and 104 entered-date range, 112 blank,
            ' 144 and 152 paid-date range, 160 blank, 176 audit ID, 184 the one-character flag,
            ' 185 to 220 blank.
            With sb
                .Append(CoreRoutines.GetFixedLengthString(_district, 2, "0"c, False))
                .Append(CoreRoutines.GetFixedLengthString(_year, 2, "0"c, False))
                ' A blank or empty bound is sent as six spaces, so an unset bound reaches the
                ' server as spaces rather than as a zero-filled number.
                If String.IsNullOrEmpty(Trim(_EPNumberFrom)) Then
                    .Append(Space(6))
                Else
                    .Append(CoreRoutines.GetFixedLengthString(_EPNumberFrom, 6, "0"c, False))
                End If
                If String.IsNullOrEmpty(Trim(_EPNumberTo)) Then
                    .Append(Space(6))
                Else
                    .Append(CoreRoutines.GetFixedLengthString(_EPNumberTo, 6, "0"c, False))
                End If
                .Append(Space(8)) ''EP REF NUMBER NO LONGER USED (removed APAR41275)
                If String.IsNullOrEmpty(Trim(_vendorNumberFrom)) Then
                    .Append(Space(6))
                Else
                    .Append(CoreRoutines.GetFixedLengthString(_vendorNumberFrom, 6, "0"c, False))
                End If
                If String.IsNullOrEmpty(Trim(_vendorNumberTo)) Then
                    .Append(Space(6))
                Else
                    .Append(CoreRoutines.GetFixedLengthString(_vendorNumberTo, 6, "0"c, False))
                End If
                .Append(Space(30)) 'ASCII pseudo code is gone
                ' Text fields such as this one are padded with spaces; number fields above are
                ' padded with "0".
                .Append(CoreRoutines.GetFixedLengthString(_EPdescription, 30, " "c, True)) 'Search for first word
                ' A zero date, as isZeroDate judges it, sends eight spaces; any other date goes as
                ' eight CCYYMMDD characters.
                If isZeroDate(_EPDateEnteredFrom) Then
                    .Append(Space(8))
                Else
                    .Append(CoreRoutines.GetFixedLengthString(getCCYYMMDDStringFromDate(_EPDateEnteredFrom), 8, "0"c, False))
                End If
                If isZeroDate(_EPDateEnteredTo) Then
                    .Append(Space(8))
                Else
                    .Append(CoreRoutines.GetFixedLengthString(getCCYYMMDDStringFromDate(_EPDateEnteredTo), 8, "0"c, False))
                End If
                .Append(Space(32)) 'EPType, stack code, status and case folio
                If isZeroDate(_EPDatePaidFrom) Then
                    .Append(Space(8))
                Else
                    .Append(CoreRoutines.GetFixedLengthString(getCCYYMMDDStringFromDate(_EPDatePaidFrom), 8, "0"c, False))
                End If
                If isZeroDate(_EPDatePaidTo) Then
                    .Append(Space(8))
                Else
                    .Append(CoreRoutines.GetFixedLengthString(getCCYYMMDDStringFromDate(_EPDatePaidTo), 8, "0"c, False))
                End If
                .Append(Space(8)) ''EP DUE DATE NO LONGER USED (removed APAR41275)
                .Append(Space(8)) ''FREQ OF PAY NO LONGER USED (removed APAR41275)
                .Append(CoreRoutines.GetFixedLengthString(_auditID, 8, " "c, True)) 'SC65902 search for first word
                ' One character: "Y" when the flag is set, a space otherwise.
                If _unpaidOnlyFlag Then .Append("Y") Else .Append(Space(1)) 'SC65902 unpaid only flag
                .Append(Space(36)) 'odc, odp and event
            End With

            Return sb.ToString
        End Function

        Public Property AuditDateFrom As Date
            Get
                Return _auditDateFrom
            End Get
            Set(value As Date)
                _auditDateFrom = value
            End Set
        End Property
        Public Property AuditDateTo As Date
            Get
                Return _auditDateTo
            End Get
            Set(value As Date)
                _auditDateTo = value
            End Set
        End Property
        Public Property AuditID As String
            Get
                Return _auditID
            End Get
            Set(value As String)
                _auditID = value
            End Set
        End Property
        Public Property District As String
            Get
                Return _district
            End Get
            Set(value As String)
                _district = value
            End Set
        End Property
        Public Property EPDateEnteredFrom As Date
            Get
                Return _EPDateEnteredFrom
            End Get
            Set(value As Date)
                _EPDateEnteredFrom = value
            End Set
        End Property
        Public Property EPDateEnteredTo As Date
            Get
                Return _EPDateEnteredTo
            End Get
            Set(value As Date)
                _EPDateEnteredTo = value
            End Set
        End Property
        Public Property EPDatePaidFrom As Date
            Get
                Return _EPDatePaidFrom
            End Get
            Set(value As Date)
                _EPDatePaidFrom = value
            End Set
        End Property
        Public Property EPDatePaidTo As Date
            Get
                Return _EPDatePaidTo
            End Get
            Set(value As Date)
                _EPDatePaidTo = value
            End Set
        End Property
        Public Property EPdescription As String
            Get
                Return _EPdescription
            End Get
            Set(value As String)
                _EPdescription = value
            End Set
        End Property
        Public Property EPNumberFrom As String
            Get
                Return _EPNumberFrom
            End Get
            Set(value As String)
                _EPNumberFrom = value
            End Set
        End Property
        Public Property EPNumberTo As String
            Get
                Return _EPNumberTo
            End Get
            Set(value As String)
                _EPNumberTo = value
            End Set
        End Property
        Public Property UnpaidOnlyFlag As Boolean
            Get
                Return _unpaidOnlyFlag
            End Get
            Set(value As Boolean)
                _unpaidOnlyFlag = value
            End Set
        End Property
        Public Property VendorNumberFrom As String
            Get
                Return _vendorNumberFrom
            End Get
            Set(value As String)
                _vendorNumberFrom = value
            End Set
        End Property
        Public Property VendorNumberTo As String
            Get
                Return _vendorNumberTo
            End Get
            Set(value As String)
                _vendorNumberTo = value
            End Set
        End Property
        Public Property Year As String
            Get
                Return _year
            End Get
            Set(value As String)
                _year = value
            End Set
        End Property
        Private _district As String
        Private _year As String
        Private _EPNumberFrom As String
        Private _EPNumberTo As String
        Private _vendorNumberFrom As String
        Private _vendorNumberTo As String
        Private _EPdescription As String
        Private _EPDateEnteredFrom As Date
        Private _EPDateEnteredTo As Date
        Private _EPDatePaidFrom As Date
        Private _EPDatePaidTo As Date
        Private _auditDateFrom As Date
        Private _auditDateTo As Date
        Private _auditID As String
        Private _unpaidOnlyFlag As Boolean
        Private _rfu As String
    End Class
#End Region

#Region "PayablesSearchResult"
    ''' <summary>
    ''' Parsed form of one 196-character search reply record; FromString slices the fixed positions
    ''' into fields and the properties expose them.
    ''' </summary>
    Public Class PayablesSearchResult
        Public Shared ReadOnly SIZE As Integer = 196

        ''' <summary>
        ''' An amount field as written by the server ("  1234.56", a sign before or after); blank
        ''' or unreadable text gives 0.
        ''' </summary>
        Private Shared Function StringToDouble(ByVal s As String) As Double
            Dim d As Double
            If Double.TryParse(Trim(s), Globalization.NumberStyles.Any, Globalization.CultureInfo.InvariantCulture, d) Then
                Return d
            End If
            Return 0
        End Function
        ''' <summary>
        ''' Returns Nothing for null, empty or shorter-than-196 input. A parse error partway is
        ''' swallowed, leaving the fields set so far, and the object is still returned.
        ''' </summary>
        Public Shared Function FromString(theString As String) As PayablesSearchResult
            If String.IsNullOrEmpty(theString) Then
                Return Nothing
            ElseIf theString.Length < SIZE Then
                Return Nothing
            End If
            Dim pret = New PayablesSearchResult
            Try
                ' Offsets and widths: 0 district 2, 2 year 2, 4 number 6, 10 reference 6, 16 date
                ' 8, 24 date paid 8, 32 description 30, 62 account class 46, 108 amount 14, 122
                ' status 2, 124 paid amount 14, 138 vendor 6, 144 address number 2, 146 vendor
                ' name 30, 176 audit ID 4, 180 audit date 8, 188 audit time 8, ending at 196.
                With pret

                    ._district = theString.Substring(0, 2)
                    ._year = theString.Substring(2, 2) 'FY
                    ._EPNumberFrom = theString.Substring(4, 6)
                    ' The reference slot is kept only if it reads as numeric; anything else,
                    ' blanks included, becomes six spaces.
                    If IsNumeric(theString.Substring(10, 6)) Then
                        ._EPReferenceNumber = theString.Substring(10, 6)
                    Else
                        ._EPReferenceNumber = Space(6)
                    End If
                    ' Dates arrive as CCYYMMDD text and are converted by
                    ' getDateFromCCYYMMDDString.
                    ._EPDate = getDateFromCCYYMMDDString(theString.Substring(16, 8))
                    ._EPDatePaid = getDateFromCCYYMMDDString(theString.Substring(24, 8))
                    ._description = theString.Substring(32, 30)
                    ._acctClass = theString.Substring(62, 46)
                    ' Each amount occupies 14 characters and goes through StringToDouble, so blank
                    ' or unreadable text becomes 0.
                    ._amount = StringToDouble(theString.Substring(108, 14))
                    ._status = theString.Substring(122, 2)
                    ._paidAmount = StringToDouble(theString.Substring(124, 14))
                    ._vendorNumber = theString.Substring(138, 6)
                    ._vendorAddressNumber = theString.Substring(144, 2)
                    ._vendorName = theString.Substring(146, 30)
                    ._auditID = theString.Substring(176, 4)
                    ._auditDate = getDateFromCCYYMMDDString(theString.Substring(180, 8))
                    ._auditTime = theString.Substring(188, 8)
                End With
            Catch ex As Exception

            End Try
            Return pret
        End Function

        Public Property AcctClass As String
            Get
                Return _acctClass
            End Get
            Set(value As String)
                _acctClass = value
            End Set
        End Property
        Public Property Amount As Double
            Get
                Return _amount
            End Get
            Set(value As Double)
                _amount = value
            End Set
        End Property
        Public Property AuditDate As Date
            Get
                Return _auditDate
            End Get
            Set(value As Date)
                _auditDate = value
            End Set
        End Property
        Public Property AuditID As String
            Get
                Return _auditID
            End Get
            Set(value As String)
                _auditID = value
            End Set
        End Property
        Public Property AuditTime As String
            Get
                Return _auditTime
            End Get
            Set(value As String)
                _auditTime = value
            End Set
        End Property
        Public Property Description As String
            Get
                Return _description
            End Get
            Set(value As String)
                _description = value
            End Set
        End Property
        Public Property District As String
            Get
                Return _district
            End Get
            Set(value As String)
                _district = value
            End Set
        End Property
        Public Property EPDate As Date
            Get
                Return _EPDate
            End Get
            Set(value As Date)
                _EPDate = value
            End Set
        End Property

        Public Property EPDatePaid As Date
            Get
                Return _EPDatePaid
            End Get
            Set(value As Date)
                _EPDatePaid = value
            End Set
        End Property

        Public Property EPNumberFrom As String
            Get
                Return _EPNumberFrom
            End Get
            Set(value As String)
                _EPNumberFrom = value
            End Set
        End Property

        Public Property EPReferenceNumber As String
            Get
                Return _EPReferenceNumber
            End Get
            Set(value As String)
                _EPReferenceNumber = value
            End Set
        End Property

        Public Property PaidAmount As Double
            Get
                Return _paidAmount
            End Get
            Set(value As Double)
                _paidAmount = value
            End Set
        End Property
        Public Property Status As String
            Get
                Return _status
            End Get
            Set(value As String)
                _status = value
            End Set
        End Property

        Public Property VendorAddressNumber As String
            Get
                Return _vendorAddressNumber
            End Get
            Set(value As String)
                _vendorAddressNumber = value
            End Set
        End Property

        Public Property VendorName As String
            Get
                Return _vendorName
            End Get
            Set(value As String)
                _vendorName = value
            End Set
        End Property

        Public Property VendorNumber As String
            Get
                Return _vendorNumber
            End Get
            Set(value As String)
                _vendorNumber = value
            End Set
        End Property

        Public Property Year As String
            Get
                Return _year
            End Get
            Set(value As String)
                _year = value
            End Set
        End Property

        Private _district As String
        Private _year As String
        Private _EPNumberFrom As String
        Private _EPReferenceNumber As String
        Private _EPDate As Date
        Private _EPDatePaid As Date
        Private _description As String
        Private _acctClass As String
        Private _amount As Double
        Private _status As String
        Private _paidAmount As Double
        Private _vendorNumber As String
        Private _vendorAddressNumber As String
        Private _vendorName As String
        Private _auditID As String
        Private _auditDate As Date
        Private _auditTime As String
    End Class
#End Region

#Region "GetPayablesDetailParms"
    ''' <summary>
    ''' Request for one record: district 2, year 2 and number 6 characters, 10 in all, matching
    ''' SIZE.
    ''' </summary>
    Public Class GetPayablesDetailParms
        Public Shared ReadOnly SIZE As Integer = 10
        Public Overrides Function ToString() As String
            Dim sb As New StringBuilder(SIZE)

            With sb
                .Append(CoreRoutines.GetFixedLengthString(District, 2, "0"c, False))
                .Append(CoreRoutines.GetFixedLengthString(Year, 2, "0"c, False))
                ' A blank number is sent as six spaces instead of being zero-padded.
                If String.IsNullOrEmpty(Trim(EPNumber)) Then
                    .Append(Space(6))
                Else
                    .Append(CoreRoutines.GetFixedLengthString(EPNumber, 6, "0"c, False))
                End If
            End With
            Return sb.ToString
        End Function

        ''' <summary>
        ''' VB names are case-insensitive, so _district, _year and _EPNumber here assign the hidden
        ''' backing fields of the read-only auto properties below.
        ''' </summary>
        Public Sub New(ByVal dist As String, ByVal year As String, ByVal epNumber As String)
            _district = dist
            _year = year
            _EPNumber = epNumber
        End Sub
        Public ReadOnly Property District As String
        Public ReadOnly Property EPNumber As String
        Public ReadOnly Property Year As String

    End Class
#End Region

#Region "PayablesDetail"
    ''' <summary>
    ''' Wraps one EST_PAYABLES record; its text size and layout are taken from
    ''' _MySocketProxy.ServerDataType, so parsing the detail reply and building the add, change and
    ''' delete request texts all follow the server's current data type.
    ''' </summary>
    Public Class PayablesDetail
        Implements ICloneable

        Private _value As EST_PAYABLES

        Public Sub New()
            _value = New EST_PAYABLES(Nothing)
        End Sub

        ''' <summary>
        ''' Starts from an empty record, then fills it from the reply text.
        ''' </summary>
        Public Sub New(theString As String)
            MyClass.New()
            Me.FromString(theString)
        End Sub

        Public Sub New(estPayablesRecord As EST_PAYABLES)
            _value = estPayablesRecord
        End Sub

        Public ReadOnly Property Value As EST_PAYABLES
            Get
                Return _value
            End Get
        End Property

        ''' <summary>
        ''' Record length in characters for the current server data type; ProcessGetPayablesDetail
        ''' uses it to split the cached reply.
        ''' </summary>
        Public Shared ReadOnly Property SIZE As Integer
            Get
                Return EST_PAYABLES.GetSize(_MySocketProxy.ServerDataType)
            End Get

        End Property

        Public Sub FromString(theString As String) 'APAR50733
            ' EST_PAYABLES.FromString returns the parsed record, which replaces _value.
            _value = _value.FromString(theString, _MySocketProxy.ServerDataType)
        End Sub

        ''' <summary>
        ''' A shallow copy: the clone receives the same _value field contents, shared with the
        ''' original if EST_PAYABLES is a reference type and copied if it is a structure.
        ''' </summary>
        Public Function Clone() As Object Implements ICloneable.Clone
            Return Me.MemberwiseClone
        End Function

    End Class

#End Region

#Region "AcctClassValidationInfo"
    ''' APAR65192
    Public Structure AcctClassValidationInfo
        ''' <summary>
        ''' Result codes: 0 means valid, and each negative value names a kind of failure.
        ''' </summary>
        Enum AcctClassValidations
            AccountValid = 0
            AccountNotOnFile = -1
            AccountNotOpen = -2
            AccountPseudoCodeNotDefined = -3
            AccountNotOnFileNoSuch = -4
            AccountRestrictedFieldValueMapping = -5
            AccountErrorGettingAccountDataset = -6
            AccountUnknownError = -7
            AccountInformationUninitialized = -8
        End Enum

#Region "Props"
        ''' <summary>
        ''' A structure made with the implicit default constructor instead has _info 0,
        ''' AccountValid, and _InvalidFieldName Nothing.
        ''' </summary>
        Public Sub New(ByVal ipInfo As AcctClassValidations)
            _info = ipInfo
            Me._InvalidFieldName = ""
        End Sub

        ''' <summary>
        ''' Text that is not an integer becomes AccountUnknownError; an integer converts directly,
        ''' so "-4" gives AccountNotOnFileNoSuch, while a value outside the enum such as "12" is
        ''' kept as is, is not valid, and reads as the unknown-error text in ToString.
        ''' </summary>
        Public Sub Parse(ByVal str As String)
            Dim i = 0
            _info = AcctClassValidations.AccountInformationUninitialized
            If Not Integer.TryParse(str, i) Then i = AcctClassValidations.AccountUnknownError
            Try
                _info = CType(i, AcctClassValidations)
            Catch ex As Exception
                _info = AcctClassValidations.AccountUnknownError
            End Try

        End Sub

        ''' <summary>
        ''' True only for code 0.
        ''' </summary>
        Public ReadOnly Property IsValidAccount As Boolean
            Get
                Return Me._info = AcctClassValidations.AccountValid
            End Get
        End Property

        Public Property InvalidFieldName As String
            Get
                Return _InvalidFieldName
            End Get
            Set(value As String)
                _InvalidFieldName = value
            End Set
        End Property

        Public ReadOnly Property Info As AcctClassValidations
            Get
                Return _info
            End Get
        End Property

        ''' <summary>
        ''' With AccountNotOnFileNoSuch and InvalidFieldName "X" the text is "Account not on file:
        ''' no such X"; an empty or Nothing name gives the plain message, since VB's = treats
        ''' Nothing as equal to "".
        ''' </summary>
        Public Overrides Function ToString() As String
            ToString = "Unknown error in account validation"
            Select Case Me._info
                Case AcctClassValidations.AccountValid
                    ToString = "Account is Valid"
                Case AcctClassValidations.AccountErrorGettingAccountDataset
                    ToString = "Error getting Account Dataset"
                Case AcctClassValidations.AccountInformationUninitialized
                    ToString = "Information uninitialized"
                Case AcctClassValidations.AccountNotOnFile
                    ToString = "Account not on file"
                Case AcctClassValidations.AccountNotOnFileNoSuch
                    If Me._InvalidFieldName = "" Then
                        ToString = "Account not on file"
                    Else
                        ToString = "Account not on file: no such " & Me._InvalidFieldName
                    End If
                Case AcctClassValidations.AccountNotOpen
                    ToString = "Account not open"
                Case AcctClassValidations.AccountPseudoCodeNotDefined
                    ToString = "Account pseudocode not defined"
                Case AcctClassValidations.AccountRestrictedFieldValueMapping
                    ToString = "Account has restricted field value mapping"
                Case AcctClassValidations.AccountUnknownError
                    ToString = "Unknown error in account validation"
                Case Else
                    ToString = "Unknown error in account validation"
            End Select

        End Function
#End Region

#Region "Registers"

        Private _InvalidFieldName As String
        Private _info As AcctClassValidations
#End Region

    End Structure
#End Region

#Region "AddPayablesResultInfo"

    ''' <summary>
    ''' When adding a payables record, a response of a string of numbers
    ''' is sent back. If no error occured then the line number will be 0
    ''' and the error number will be blank(spaces). In this case, the line
    ''' number is a string of 4 spaces and the error number is 2 spaces encoded
    ''' in the response buffer
    ''' </summary>
    ''' <remarks></remarks>
    Public Structure AddPayablesResultInfo

        ''' <summary>
        ''' Set by AddPayablesRecordProcessCommand from the reply's final status: 03 Success, 04
        ''' Failure, 05 SuccessWithWarning, any other UnknownError; UnInitialized until then.
        ''' </summary>
        Enum AddPayablesResultCodes
            UnInitialized = 0
            Success = 1
            Failure = 2
            SuccessWithWarning = 3
            UnknownError = 4
        End Enum

#Region "Props"
        ''' <summary>
        ''' Used for the starting UnInitialized value and for the busy-server Failure, whose message
        ''' is given directly.
        ''' </summary>
        Public Sub New(ByVal ipInfo As AddPayablesResultCodes,
                       ByVal ipLineNumber As String,
                       ByVal ipErrorNumber As String,
                       ByVal ipErrorMessage As String)
            Me.New(ipInfo)
            Me._lineNumber = ipLineNumber
            Me._errorNumber = ipErrorNumber
            Me._errorMessage = ipErrorMessage
        End Sub

        Public Sub New(ByVal ipInfo As AddPayablesResultCodes)
            _info = ipInfo
        End Sub

        ''' <summary>
        ''' Stores the three values as given, leaving _info and the stored record number untouched.
        ''' </summary>
        Public Sub SetErrorInfo(ByVal ipLineNumber As String,
                                ByVal ipErrorNumber As String,
                                ByVal ipErrorMessage As String)
            Me._lineNumber = ipLineNumber
            Me._errorNumber = ipErrorNumber
            Me._errorMessage = ipErrorMessage

        End Sub
        ''' <summary>
        ''' Parses the text of the reply's 02 message by the code already stored. On Success the
        ''' trimmed text is the new record number. Otherwise characters 0-3 are the line number, 4-5
        ''' the error number and the rest the message: "001207Bad amount" gives "0012", "07" and
        ''' "Bad amount". Text shorter than six characters, or Nothing, raises an exception that
        ''' sets the parse-error message instead.
        ''' </summary>
        Public Sub SetErrorInfo(ByVal buffer As String)
            Try
                If _info = AddPayablesResultCodes.Success Then
                    _epNumber = Trim(buffer)
                    _lineNumber = Nothing
                    _errorNumber = Nothing
                    _errorMessage = Nothing
                Else
                    _epNumber = Nothing
                    _lineNumber = buffer.Substring(0, 4)
                    _errorNumber = buffer.Substring(4, 2)
                    _errorMessage = Trim(buffer.Substring(6))
                End If

            Catch ex As Exception
                _epNumber = Nothing
                _lineNumber = Nothing
                _errorNumber = Nothing
                _errorMessage = "Error parsing server response"
            End Try

        End Sub
        ''' <summary>
        ''' Changes only the code; call it before SetErrorInfo, whose parsing depends on the code.
        ''' </summary>
        Public Sub SetInfo(ByVal ipInfo As AddPayablesResultCodes)
            Me._info = ipInfo
        End Sub

        Public ReadOnly Property ErrorMessage As String
            Get
                Return _errorMessage
            End Get
        End Property

        Public ReadOnly Property ErrorNumber As String
            Get
                Return _errorNumber
            End Get
        End Property

        ''' <summary>
        ''' True only for Failure; UnknownError, UnInitialized and SuccessWithWarning all read as no
        ''' error.
        ''' </summary>
        Public ReadOnly Property HasErrorOccurred As Boolean
            Get
                Return _info = AddPayablesResultCodes.Failure
            End Get
        End Property
        ''' <summary>
        ''' Failure and SuccessWithWarning append the trimmed message and the error number in
        ''' parentheses: message "Bad amount" with number "07" gives "Error occurred. Bad
        ''' amount(07)". The warning text puts a line break before the message. Success reports the
        ''' record number parsed from the reply.
        ''' </summary>
        Public Overrides Function ToString() As String
            ToString = "Uninitialized"
            Select Case _info
                Case AddPayablesResultCodes.Failure
                    ToString = "Error occurred."
                    Try
                        ToString &= " " & Trim(_errorMessage) & "(" & _errorNumber & ")"

                    Catch ex As Exception
                        'SwallowHandler: Ignore errors (ex) parsing buffer
                    End Try
                Case AddPayablesResultCodes.Success
                    ToString = "Added Payables No: " & Trim(_epNumber) & " successfully"
                Case AddPayablesResultCodes.SuccessWithWarning
                    ToString = "Added with warning" & vbCrLf
                    Try
                        ToString &= " " & Trim(_errorMessage) & "(" & _errorNumber & ")"
                    Catch ex As Exception
                        'SwallowHandler: Ignore any errors (ex) parsing buffer
                    End Try
                Case AddPayablesResultCodes.UnInitialized
                    ToString = "Uninitialized"
                Case AddPayablesResultCodes.UnknownError
                    ToString = "Unknown error occurred."
                ' Any other code falls through to here and reads as "Uninitialized".
                Case Else
                    ToString = "Uninitialized"
            End Select
        End Function

        Public ReadOnly Property LineNumber As String
            Get
                Return _lineNumber
            End Get
        End Property

#End Region

#Region "Registers"

        Private _info As AddPayablesResultCodes
        Private _lineNumber As String
        Private _errorNumber As String
        Private _epNumber As String
        Private _errorMessage As String

#End Region

    End Structure

#End Region

#Region "AddPayablesRequestBuffer"
    ''' <summary>
    ''' Builds the add request: the record text for the current server data type, then the warning
    ''' flag as "Y" or a space, then the override flag as "Y" or "N"; with warning False and
    ''' override True the text ends in " Y".
    ''' </summary>
    Public Class AddPayablesRequestBuffer
        Public Sub New(ByVal ipPayablesRecord As PayablesDetail,
                       ByVal ipBalanceCheckWarningFlag As Boolean,
                       ByVal ipOverrideFlag As Boolean)
            _payablesRecord = ipPayablesRecord
            _balanceCheckWarningFlag = ipBalanceCheckWarningFlag
            _overrideFlag = ipOverrideFlag
        End Sub

#Region "Props"
        Public Overrides Function ToString() As String
            Dim sb As New StringBuilder
            sb.Append(_payablesRecord.Value.AsString(_MySocketProxy.ServerDataType))
            sb.Append(BooleanToHPYesNo(_balanceCheckWarningFlag, True))
            sb.Append(BooleanToHPYesNo(_overrideFlag))

            Return sb.ToString
        End Function

        ''' <summary>
        ''' True gives "Y"; False gives a space when useSpaceForFalse is set, otherwise "N".
        ''' </summary>
        Private Shared Function BooleanToHPYesNo(ByVal b As Boolean, Optional ByVal useSpaceForFalse As Boolean = False) As String
            If b Then
                Return "Y"
            Else
                If useSpaceForFalse Then Return Space(1) Else Return "N"
            End If

        End Function

#End Region

#Region "Registers"

        Dim _payablesRecord As PayablesDetail
        Dim _balanceCheckWarningFlag As Boolean
        Dim _overrideFlag As Boolean

#End Region


        ''' <summary>
        ''' Private, so a buffer cannot be created without a record.
        ''' </summary>
        Private Sub New()

        End Sub

    End Class

#End Region

#Region "ChangePayablesResultInfo"

    ''' <summary>
    ''' When adding a payables record, a response of a string of numbers
    ''' is sent back. If no error occured then the line number will be 0
    ''' and the error number will be blank(spaces). In this case, the line
    ''' number is a string of 4 spaces and the error number is 2 spaces encoded
    ''' in the response buffer
    ''' </summary>
    ''' <remarks></remarks>
    Public Structure ChangePayablesResultInfo

        ''' <summary>
        ''' Same codes and meanings as the add result, set by ChangePayablesRecordProcessCommand.
        ''' </summary>
        Enum ChangePayablesResultCodes
            UnInitialized = 0
            Success = 1
            Failure = 2
            SuccessWithWarning = 3
            UnknownError = 4
        End Enum

#Region "Props"
        Public Sub New(ByVal ipInfo As ChangePayablesResultCodes,
                       ByVal ipLineNumber As String,
                       ByVal ipErrorNumber As String,
                       ByVal ipErrorMessage As String)
            Me.New(ipInfo)
            Me._lineNumber = ipLineNumber
            Me._errorNumber = ipErrorNumber
            Me._errorMessage = ipErrorMessage
        End Sub

        Public Sub New(ByVal ipInfo As ChangePayablesResultCodes)
            _info = ipInfo
        End Sub

        Public Sub SetErrorInfo(ByVal ipLineNumber As String,
                                ByVal ipErrorNumber As String,
                                ByVal ipErrorMessage As String)
            Me._lineNumber = ipLineNumber
            Me._errorNumber = ipErrorNumber
            Me._errorMessage = ipErrorMessage

        End Sub
        ''' <summary>
        ''' Parsed as in AddPayablesResultInfo: on Success the trimmed text is kept as a record
        ''' number, otherwise it is split at positions 4 and 6 into line number, error number and
        ''' message, with the parse-error message if the text is too short or Nothing.
        ''' </summary>
        Public Sub SetErrorInfo(ByVal buffer As String)
            Try
                If _info = ChangePayablesResultCodes.Success Then
                    _epNumber = Trim(buffer)
                    _lineNumber = Nothing
                    _errorNumber = Nothing
                    _errorMessage = Nothing
                Else
                    _epNumber = Nothing
                    _lineNumber = buffer.Substring(0, 4)
                    _errorNumber = buffer.Substring(4, 2)
                    _errorMessage = Trim(buffer.Substring(6))
                End If

            Catch ex As Exception
                _epNumber = Nothing
                _lineNumber = Nothing
                _errorNumber = Nothing
                _errorMessage = "Error parsing server response"
            End Try

        End Sub
        Public Sub SetInfo(ByVal ipInfo As ChangePayablesResultCodes)
            Me._info = ipInfo
        End Sub

        Public ReadOnly Property ErrorMessage As String
            Get
                Return _errorMessage
            End Get
        End Property

        Public ReadOnly Property ErrorNumber As String
            Get
                Return _errorNumber
            End Get
        End Property


        Public ReadOnly Property HasErrorOccurred As Boolean
            Get
                Return _info = ChangePayablesResultCodes.Failure
            End Get
        End Property
        ''' <summary>
        ''' Unlike the add result, the Success text does not show the stored record number.
        ''' </summary>
        Public Overrides Function ToString() As String
            ToString = "Uninitialized"
            Select Case _info
                Case ChangePayablesResultCodes.Failure
                    ToString = "Error occurred."
                    Try
                        ToString &= " " & Trim(_errorMessage) & "(" & _errorNumber & ")"

                    Catch ex As Exception
                        'SwallowHandler: Ignore errors (ex) parsing buffer
                    End Try
                Case ChangePayablesResultCodes.Success
                    ToString = "Updated Payables record successfully"
                Case ChangePayablesResultCodes.SuccessWithWarning
                    ToString = "Updated with warning" & vbCrLf
                    Try
                        ToString &= " " & Trim(_errorMessage) & "(" & _errorNumber & ")"
                    Catch ex As Exception
                        'SwallowHandler: Ignore any errors (ex) parsing buffer
                    End Try
                Case ChangePayablesResultCodes.UnInitialized
                    ToString = "Uninitialized"
                Case ChangePayablesResultCodes.UnknownError
                    ToString = "Unknown error occurred."
                Case Else
                    ToString = "Uninitialized"
            End Select
        End Function

        Public ReadOnly Property LineNumber As String
            Get
                Return _lineNumber
            End Get
        End Property

#End Region

#Region "Registers"

        Private _info As ChangePayablesResultCodes
        Private _lineNumber As String
        Private _errorNumber As String
        Private _epNumber As String
        Private _errorMessage As String

#End Region

    End Structure

#End Region

#Region "ChangePayablesRequestBuffer"
    ''' <summary>
    ''' Same layout as the add request: record text, warning flag "Y" or space, override flag "Y" or
    ''' "N"; 220 is only the builder's starting capacity.
    ''' </summary>
    Public Class ChangePayablesRequestBuffer
        Public Sub New(ByVal ipPayablesRecord As PayablesDetail,
                       ByVal ipBalanceCheckWarningFlag As Boolean,
                       ByVal ipOverrideFlag As Boolean)
            _payablesRecord = ipPayablesRecord
            _balanceCheckWarningFlag = ipBalanceCheckWarningFlag
            _overrideFlag = ipOverrideFlag
        End Sub

#Region "Props"
        Public Overrides Function ToString() As String
            Dim sb As New StringBuilder(220)
            sb.Append(_payablesRecord.Value.AsString(_MySocketProxy.ServerDataType))
            sb.Append(BooleanToHPYesNo(_balanceCheckWarningFlag, True))
            sb.Append(BooleanToHPYesNo(_overrideFlag))

            Return sb.ToString
        End Function

        Private Shared Function BooleanToHPYesNo(ByVal b As Boolean, Optional ByVal useSpaceForFalse As Boolean = False) As String
            If b Then
                Return "Y"
            Else
                If useSpaceForFalse Then Return Space(1) Else Return "N"
            End If

        End Function

#End Region

#Region "Registers"

        Dim _payablesRecord As PayablesDetail
        Dim _balanceCheckWarningFlag As Boolean
        Dim _overrideFlag As Boolean

#End Region


        ''' <summary>
        ''' Private, so a buffer cannot be created without a record.
        ''' </summary>
        Private Sub New()

        End Sub

    End Class

#End Region

#Region "DeletePayablesResultInfo"

    ''' <summary>
    ''' When adding a payables record, a response of a string of numbers
    ''' is sent back. If no error occured then the line number will be 0
    ''' and the error number will be blank(spaces). In this case, the line
    ''' number is a string of 4 spaces and the error number is 2 spaces encoded
    ''' in the response buffer
    ''' </summary>
    ''' <remarks></remarks>
    Public Structure DeletePayablesResultInfo

        ''' <summary>
        ''' Same codes and meanings, set by DeletePayablesRecordProcessCommand.
        ''' </summary>
        Enum DeletePayablesResultCodes
            UnInitialized = 0
            Success = 1
            Failure = 2
            SuccessWithWarning = 3
            UnknownError = 4
        End Enum

#Region "Props"
        Public Sub New(ByVal ipInfo As DeletePayablesResultCodes,
                       ByVal ipLineNumber As String,
                       ByVal ipErrorNumber As String,
                       ByVal ipErrorMessage As String)
            Me.New(ipInfo)
            Me._lineNumber = ipLineNumber
            Me._errorNumber = ipErrorNumber
            Me._errorMessage = ipErrorMessage
        End Sub

        Public Sub New(ByVal ipInfo As DeletePayablesResultCodes)
            _info = ipInfo
        End Sub

        Public Sub SetErrorInfo(ByVal ipLineNumber As String,
                                ByVal ipErrorNumber As String,
                                ByVal ipErrorMessage As String)
            Me._lineNumber = ipLineNumber
            Me._errorNumber = ipErrorNumber
            Me._errorMessage = ipErrorMessage

        End Sub
        ''' <summary>
        ''' Same parsing as the add and change results, chosen by the code SetInfo stored first.
        ''' </summary>
        Public Sub SetErrorInfo(ByVal buffer As String)
            Try
                If _info = DeletePayablesResultCodes.Success Then
                    _epNumber = Trim(buffer)
                    _lineNumber = Nothing
                    _errorNumber = Nothing
                    _errorMessage = Nothing
                Else
                    _epNumber = Nothing
                    _lineNumber = buffer.Substring(0, 4)
                    _errorNumber = buffer.Substring(4, 2)
                    _errorMessage = Trim(buffer.Substring(6))
                End If

            Catch ex As Exception
                _epNumber = Nothing
                _lineNumber = Nothing
                _errorNumber = Nothing
                _errorMessage = "Error parsing server response"
            End Try

        End Sub
        Public Sub SetInfo(ByVal ipInfo As DeletePayablesResultCodes)
            Me._info = ipInfo
        End Sub

        Public ReadOnly Property ErrorMessage As String
            Get
                Return _errorMessage
            End Get
        End Property

        Public ReadOnly Property ErrorNumber As String
            Get
                Return _errorNumber
            End Get
        End Property


        Public ReadOnly Property HasErrorOccurred As Boolean
            Get
                Return _info = DeletePayablesResultCodes.Failure
            End Get
        End Property
        ''' <summary>
        ''' Failure and warning texts append message and number as in the other results; the Success
        ''' text carries no number.
        ''' </summary>
        Public Overrides Function ToString() As String
            ToString = "Uninitialized"
            Select Case _info
                Case DeletePayablesResultCodes.Failure
                    ToString = "Error occurred."
                    Try
                        ToString &= " " & Trim(_errorMessage) & "(" & _errorNumber & ")"

                    Catch ex As Exception
                        'SwallowHandler: Ignore errors (ex) parsing buffer
                    End Try
                Case DeletePayablesResultCodes.Success
                    ToString = "Deleted Payables record successfully"
                Case DeletePayablesResultCodes.SuccessWithWarning
                    ToString = "Deleted with warning" & vbCrLf
                    Try
                        ToString &= " " & Trim(_errorMessage) & "(" & _errorNumber & ")"
                    Catch ex As Exception
                        'SwallowHandler: Ignore any errors (ex) parsing buffer
                    End Try
                Case DeletePayablesResultCodes.UnInitialized
                    ToString = "Uninitialized"
                Case DeletePayablesResultCodes.UnknownError
                    ToString = "Unknown error occurred."
                Case Else
                    ToString = "Uninitialized"
            End Select
        End Function

        Public ReadOnly Property LineNumber As String
            Get
                Return _lineNumber
            End Get
        End Property

#End Region

#Region "Registers"

        Private _info As DeletePayablesResultCodes
        Private _lineNumber As String
        Private _errorNumber As String
        Private _epNumber As String
        Private _errorMessage As String

#End Region

    End Structure

#End Region

#Region "DeletePayablesRequestBuffer"
    Public Class DeletePayablesRequestBuffer
        Public Sub New(ByVal ipPayablesRecord As PayablesDetail,
                       ByVal ipBalanceCheckWarningFlag As Boolean,
                       ByVal ipOverrideFlag As Boolean)
            _payablesRecord = ipPayablesRecord
            _balanceCheckWarningFlag = ipBalanceCheckWarningFlag
            _overrideFlag = ipOverrideFlag
        End Sub

#Region "Props"
        ''' <summary>
        ''' The record text for the current server data type followed by two spaces; the stored
        ''' flags are not written.
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim sb As New StringBuilder(220)
            sb.Append(_payablesRecord.Value.AsString(_MySocketProxy.ServerDataType))
            sb.Append(Space(2))

            Return sb.ToString
        End Function

        Private Shared Function BooleanToHPYesNo(ByVal b As Boolean, Optional ByVal useSpaceForFalse As Boolean = False) As String
            If b Then
                Return "Y"
            Else
                If useSpaceForFalse Then Return Space(1) Else Return "N"
            End If

        End Function

#End Region

#Region "Registers"

        Dim _payablesRecord As PayablesDetail
        Dim _balanceCheckWarningFlag As Boolean
        Dim _overrideFlag As Boolean

#End Region


        ''' <summary>
        ''' Private, so a buffer cannot be created without a record.
        ''' </summary>
        Private Sub New()

        End Sub

    End Class

#End Region

End Class
