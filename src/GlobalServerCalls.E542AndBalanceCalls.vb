' Sends requests through a socket proxy for two record kinds under task GLD.AP.GENERAL (commands
' 15.01 and 15.02) and for balance-control data under GLD.GLD.GENERAL 18.11. Each call blocks its
' caller by pumping the message loop until a matching reply handler has run. Each public method
' refuses to start while _IsSearching or _IsProcessing is up, waits on or gives up on
' EntryPoint.__ServerCallInProgress, and points the shared EntryPoint._SCB callback at its own
' handler plus HandleTimeout. It then raises _IsSearching, sends, and waits first on _IsSearching
' and then on _IsProcessing. Results and error messages pass between the sender and its handler
' only through shared fields, so the flags keep these calls from overlapping.
Imports System.Text
Imports TELTANORSystem.TELTANORNetBase.CoreRoutines
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures
Imports TELTANORSystem.TELTANORNetBase, TELTANORSystem.QSSNETControls, TELTANORSystem.QSSNETShared, TELTANORSystem.TELTANORNetDatabases, TELTANORSystem.QSSNETBDE
Imports TELTANORSystem.QSSNETMessaging
Imports TELTANORSystem.TELTANORNetRestClients
Imports TELTANORSystem.TELTANORNetRestClients.Models

Partial Public NotInheritable Class GlobalServerCalls

    ''' <summary>
    ''' Returns the cached end date for fiscal year FY when one is stored in sdates, otherwise the
    ''' shared fallback _getSoftwareDateResultTo; a year that was never cached gets the fallback,
    ''' not an error.
    ''' </summary>
    Public Shared ReadOnly Property GlobalSoftwareDateTo(FY As String) As Date
        Get
            ' sdates is created lazily here so that the ContainsKey lookup below never runs
            ' against Nothing.
            If sdates Is Nothing Then
                sdates = New SortedList(Of String, SoftDate)
            End If
            If sdates.ContainsKey(FY) Then
                Return sdates(FY).SoftwareDateTo
            Else
                Return _getSoftwareDateResultTo
            End If
        End Get
    End Property

    ''' <summary>
    ''' Exposes the shared _FY value unchanged.
    ''' </summary>
    Public Shared ReadOnly Property GlobalSoftwareFY As String
        Get
            Return _FY
        End Get
    End Property

    ''' <summary>
    ''' Fetches one 15.01 record for the number DiNo. It returns Nothing when this class is already
    ''' busy, when DontWaitForServer is set and another server call is running, or when DiNo is not
    ''' numeric. On a "04" reply it returns the blank record made before sending, and the server
    ''' text is left in _GetE542CFRecordResultErrorMsg.
    ''' </summary>
    Public Shared Function GetE542CFRecord(ByRef SearchSocket As TELTANORSocketProxy, DiNo As String) As E542CFRecord
        Dim ProcessMethodInfo As String =
"GlobalServerCalls.GetE542CFRecord GLD.AP.GENERAL.15.01.01"

        ' The two flags belong to whichever call in this class is still waiting on a reply, so a
        ' second call (for example one re-entered through DoEvents) backs out rather than taking
        ' over that call's handler and fields.
        If _IsProcessing Or _IsSearching Then
            GetE542CFRecord = Nothing
            Exit Function
        End If

        If EntryPoint.__ServerCallInProgress Then
            If DontWaitForServer Then
                Return Nothing
            Else
                ServerCallInProgressLogger(ProcessMethodInfo & " waiting for an in-progress server call to complete", False, True
                                            )
                ' DoEvents keeps the UI message loop running so the other call's reply handler can
                ' fire and clear the global flag; without it this loop would never end.
                While EntryPoint.__ServerCallInProgress
                    Application.DoEvents()
                End While
                ServerCallInProgressLogger(ProcessMethodInfo & " is OK to continue", False, True)
            End If
        End If

        ' The global flag is claimed before validating DiNo, so the early exit below has to clear
        ' it again, or every later server call would wait forever.
        EntryPoint.__ServerCallInProgress = True
        ServerCallInProgressLogger(ProcessMethodInfo, True, False)

        If Not IsNumeric(DiNo) Then
            EntryPoint.__ServerCallInProgress = False
            GetE542CFRecord = Nothing
            Exit Function
        End If

        ' The trimmed number is fixed to three characters with '0' as the fill character before it
        ' becomes the command's parameter text.
        Dim FixedDiNo As String = GetFixedLengthString(Trim(DiNo), 3, "0"c, False)

        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
        ' Clearing the cached records makes sure records(0) in the handler comes from this reply
        ' and not from an earlier call.
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = True

        ' Removing before adding keeps the handler subscribed exactly once, even if an earlier
        ' call left it attached because no matching reply came back.
        RemoveHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf ProcessGetE542CFRecord
        AddHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf ProcessGetE542CFRecord
        RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

        _IsProcessing = False
        ' _IsSearching must be up before SendCommand, or the wait loop below could see it down and
        ' return before any reply arrives.
        _IsSearching = True
        ' A fresh blank record is stored first, so a "04" reply or a parse failure returns an
        ' empty record rather than an earlier call's result.
        _GetE542CFRecordResult = New E542CFRecord(EntryPoint._MySocketProxy.ServerDataType)

        _GetE542CFRecordResultErrorMsg = ""

        Dim taskInfo As New ServerTaskInfo("GLD", "AP", "GENERAL")
        Dim cmdInfo As New ServerCommandInfo(taskInfo, "15", "01", "01", "N", FixedDiNo)
        SearchSocket.SendCommand(taskInfo, cmdInfo)

        ' The first loop ends when the handler accepts a reply and drops _IsSearching. The second
        ' loop then waits until the handler has finished parsing and dropped _IsProcessing.
        While _IsSearching
            Application.DoEvents()
        End While

        While _IsProcessing
            Application.DoEvents()
        End While

        EntryPoint.__ServerCallInProgress = False
        ServerCallInProgressLogger(ProcessMethodInfo, False, False)
        Return _GetE542CFRecordResult

    End Function
    ''' <summary>
    ''' Runs on every receive-complete event while subscribed. It acts only when the header's
    ''' trimmed app, module and task, joined with the command and option, read
    ''' "GLD.AP.GENERAL.15.01". UpdateE542CFRecord's handler uses the same key, so only the flag
    ''' guards stop the two from both being subscribed.
    ''' </summary>
    Private Shared Sub ProcessGetE542CFRecord(ByVal sender As Object,
                                                 ByRef MH As TELTANORSocketProxy.MessageHeaderNET,
                                                 ByVal strInfo As String,
                                                 ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
        Dim TaskID As String = "GLD.AP.GENERAL.15.01"
        If ((Trim(MH.strTask_App) & "." &
            Trim(MH.strTask_Module) & "." &
            Trim(MH.strTask_Task) & "." &
            MH.strCmd & "." & MH.strOption) _
                = TaskID) Then
            If MH.strCmd = "15" Or MH.strOption = "01" Then
                Try
                    ' Processing is raised before Searching drops, so the caller never sees both
                    ' flags down while this handler is still working.
                    _IsProcessing = True
                    _IsSearching = False

                    ' Unhooking at once means later events carrying the same task key cannot
                    ' re-enter and overwrite the parsed result.
                    RemoveHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf ProcessGetE542CFRecord
                    RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

                    Dim records() As String = EntryPoint._SCB.Records

                    Select Case MH.strStatus
                        ' Status "03" carries data, and only the first cached record is parsed. If
                        ' there is no record or it cannot be parsed, the exception's message
                        ' becomes the error message. Any status other than "03" or "04" leaves the
                        ' blank record and an empty message.
                        Case "03"
                            _GetE542CFRecordResult = New E542CFRecord(EntryPoint._MySocketProxy.ServerDataType)
                            _GetE542CFRecordResult = _GetE542CFRecordResult.FromString(records(0))
                        Case "04"
                            _GetE542CFRecordResultErrorMsg = strInfo
                    End Select

                Catch ex As Exception
                    _GetE542CFRecordResultErrorMsg = ex.Message
                Finally
                    ' Errors while parsing become the error message, and Finally still clears the
                    ' flag so the caller's wait loop ends.
                    _IsProcessing = False
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sends parms as text under 15.01 option "02" and reports success as "no error message was
    ''' stored". It returns False when this class is busy, when DontWaitForServer stops it, or when
    ''' parms is Nothing.
    ''' </summary>
    Public Shared Function UpdateE542CFRecord(ByRef SearchSocket As TELTANORSocketProxy, parms As E542CFUpdateParms) As Boolean
        Dim ProcessMethodInfo As String =
"GlobalServerCalls.UpdateE542CFRecord GLD.AP.GENERAL.15.01.02"

        If _IsProcessing Or _IsSearching Then
            UpdateE542CFRecord = False
            Exit Function
        End If

        If EntryPoint.__ServerCallInProgress Then
            If DontWaitForServer Then
                Return False
            Else
                ServerCallInProgressLogger(ProcessMethodInfo & " waiting for an in-progress server call to complete", False, True
                                            )
                While EntryPoint.__ServerCallInProgress
                    Application.DoEvents()
                End While
                ServerCallInProgressLogger(ProcessMethodInfo & " is OK to continue", False, True)
            End If
        End If

        EntryPoint.__ServerCallInProgress = True
        ServerCallInProgressLogger(ProcessMethodInfo, True, False)

        ' This Nothing check comes after the global flag is claimed, so the flag is cleared here
        ' before leaving.
        If parms Is Nothing Then
            EntryPoint.__ServerCallInProgress = False
            UpdateE542CFRecord = False
            Exit Function
        End If

        Dim strParms As String = parms.AsString()

        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = True

        RemoveHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf ProcessUpdateE542CFRecord
        AddHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf ProcessUpdateE542CFRecord
        RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

        _IsProcessing = False
        _IsSearching = True

        ' The message is cleared before sending, because the return value below depends only on
        ' whether it is still empty.
        _UpdateE542CFRecordResultErrorMsg = ""

        Dim TaskInfo As New ServerTaskInfo("GLD", "AP", "GENERAL")
        Dim CmdInfo As ServerCommandInfo = New ServerCommandInfo(TaskInfo, "15", "01", "02", "N", strParms)
        SearchSocket.SendCommand(TaskInfo, CmdInfo)

        While _IsSearching
            Application.DoEvents()
        End While

        While _IsProcessing
            Application.DoEvents()
        End While

        EntryPoint.__ServerCallInProgress = False
        ServerCallInProgressLogger(ProcessMethodInfo, False, False)
        ' Because the handler records nothing for "03" and only sets the message on "04", any
        ' matching reply other than "04" returns True.
        Return _UpdateE542CFRecordResultErrorMsg = ""

    End Function
    ''' <summary>
    ''' Shares the "GLD.AP.GENERAL.15.01" reply key with ProcessGetE542CFRecord. It differs only in
    ''' that a "04" reply stores the trimmed info text, which is what makes UpdateE542CFRecord
    ''' return False.
    ''' </summary>
    Private Shared Sub ProcessUpdateE542CFRecord(ByVal sender As Object,
                                                 ByRef MH As TELTANORSocketProxy.MessageHeaderNET,
                                                 ByVal strInfo As String,
                                                 ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
        Dim TaskID As String = "GLD.AP.GENERAL.15.01"
        If ((Trim(MH.strTask_App) & "." &
            Trim(MH.strTask_Module) & "." &
            Trim(MH.strTask_Task) & "." &
            MH.strCmd & "." & MH.strOption) _
                = TaskID) Then
            If MH.strCmd = "15" Or MH.strOption = "01" Then
                Try
                    _IsProcessing = True
                    _IsSearching = False

                    RemoveHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf ProcessUpdateE542CFRecord
                    RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

                    Dim records() As String = EntryPoint._SCB.Records

                    Select Case MH.strStatus
                        Case "03"
                        Case "04"
                            _UpdateE542CFRecordResultErrorMsg = Trim(strInfo)
                    End Select

                Catch ex As Exception
                Finally
                    _IsProcessing = False
                End Try
            End If
        End If
    End Sub
    ''' <summary>
    ''' Sends search parms under 15.02 option "01" and returns the first reply record parsed as an
    ''' output buffer. It returns Nothing when busy or when DontWaitForServer stops it, and returns
    ''' a blank buffer when the reply is "04".
    ''' </summary>
    Public Shared Function GetWS_E542ED_OUTPUT_BUFFER(ByRef SearchSocket As TELTANORSocketProxy, parms As E542EDRecordSearchParms) As WS_E542ED_OUTPUT_BUFFER
        Dim ProcessMethodInfo As String =
"GlobalServerCalls.GetWS_E542ED_OUTPUT_BUFFER GLD.AP.GENERAL.15.02.01"

        If _IsProcessing Or _IsSearching Then
            GetWS_E542ED_OUTPUT_BUFFER = Nothing
            Exit Function
        End If

        If EntryPoint.__ServerCallInProgress Then
            If DontWaitForServer Then
                Return Nothing
            Else
                ServerCallInProgressLogger(ProcessMethodInfo & " waiting for an in-progress server call to complete", False, True
                                            )
                While EntryPoint.__ServerCallInProgress
                    Application.DoEvents()
                End While
                ServerCallInProgressLogger(ProcessMethodInfo & " is OK to continue", False, True)
            End If
        End If

        EntryPoint.__ServerCallInProgress = True
        ServerCallInProgressLogger(ProcessMethodInfo, True, False)
        Dim strParms As String = parms.AsString()

        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = True

        RemoveHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf ProcessGetE542EDRecord
        AddHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf ProcessGetE542EDRecord
        RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

        _IsProcessing = False
        _IsSearching = True
        ' A blank buffer is stored before sending so that any outcome other than a parsed "03"
        ' reply returns empty data, not a previous result.
        _GetE542EDRecordResult = New WS_E542ED_OUTPUT_BUFFER(EntryPoint._MySocketProxy.ServerDataType)

        _GetE542EDRecordResultErrorMsg = ""

        Dim taskInfo As New ServerTaskInfo("GLD", "AP", "GENERAL")
        Dim cmdInfo As New ServerCommandInfo(taskInfo, "15", "02", "01", "N", strParms)
        SearchSocket.SendCommand(taskInfo, cmdInfo)

        While _IsSearching
            Application.DoEvents()
        End While

        While _IsProcessing
            Application.DoEvents()
        End While

        EntryPoint.__ServerCallInProgress = False
        ServerCallInProgressLogger(ProcessMethodInfo, False, False)
        Return _GetE542EDRecordResult

    End Function
    ''' <summary>
    ''' Matches replies keyed "GLD.AP.GENERAL.15.02". A parse exception here is caught without
    ''' setting a message, so the caller gets the blank buffer and an empty
    ''' _GetE542EDRecordResultErrorMsg.
    ''' </summary>
    Private Shared Sub ProcessGetE542EDRecord(ByVal sender As Object,
                                                 ByRef MH As TELTANORSocketProxy.MessageHeaderNET,
                                                 ByVal strInfo As String,
                                                 ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
        Dim TaskID As String = "GLD.AP.GENERAL.15.02"
        If ((Trim(MH.strTask_App) & "." &
            Trim(MH.strTask_Module) & "." &
            Trim(MH.strTask_Task) & "." &
            MH.strCmd & "." & MH.strOption) _
                = TaskID) Then
            If MH.strCmd = "15" Or MH.strOption = "02" Then
                Try
                    _IsProcessing = True
                    _IsSearching = False

                    RemoveHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf ProcessGetE542EDRecord
                    RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

                    Dim records() As String = EntryPoint._SCB.Records

                    Select Case MH.strStatus
                        Case "03"
                            _GetE542EDRecordResult = New WS_E542ED_OUTPUT_BUFFER(EntryPoint._MySocketProxy.ServerDataType)
                            _GetE542EDRecordResult = _GetE542EDRecordResult.FromString(records(0))
                        Case "04"
                            _GetE542EDRecordResultErrorMsg = strInfo
                    End Select

                Catch ex As Exception
                Finally
                    _IsProcessing = False
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sends update parms under 15.02 option "02". Unlike UpdateE542CFRecord, success is an
    ''' explicit flag that the handler sets only on status "03".
    ''' </summary>
    Public Shared Function UpdateE542EDRecord(ByRef SearchSocket As TELTANORSocketProxy, parms As E542EDUpdateParms) As Boolean
        Dim ProcessMethodInfo As String =
"GlobalServerCalls.UpdateE542EDRecord GLD.AP.GENERAL.15.02.02"

        If _IsProcessing Or _IsSearching Then
            UpdateE542EDRecord = False
            Exit Function
        End If

        If EntryPoint.__ServerCallInProgress Then
            If DontWaitForServer Then
                Return False
            Else
                ServerCallInProgressLogger(ProcessMethodInfo & " waiting for an in-progress server call to complete", False, True
                                            )
                While EntryPoint.__ServerCallInProgress
                    Application.DoEvents()
                End While
                ServerCallInProgressLogger(ProcessMethodInfo & " is OK to continue", False, True)
            End If
        End If

        EntryPoint.__ServerCallInProgress = True
        ServerCallInProgressLogger(ProcessMethodInfo, True, False)
        Dim strParms As String = parms.AsString()

        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = True

        RemoveHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf ProcessUpdateE542EDRecord
        AddHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf ProcessUpdateE542EDRecord
        RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

        _IsProcessing = False
        _IsSearching = True

        ' The flag is reset before each send so that a True left from an earlier update cannot be
        ' returned for this one.
        _UpdateE542EDRecordResult = False
        _UpdateE542EDRecordResultErrorMsg = ""

        Dim TaskInfo As New ServerTaskInfo("GLD", "AP", "GENERAL")
        Dim CmdInfo As ServerCommandInfo = New ServerCommandInfo(TaskInfo, "15", "02", "02", "N", strParms)
        SearchSocket.SendCommand(TaskInfo, CmdInfo)

        While _IsSearching
            Application.DoEvents()
        End While

        While _IsProcessing
            Application.DoEvents()
        End While

        EntryPoint.__ServerCallInProgress = False
        ServerCallInProgressLogger(ProcessMethodInfo, False, False)
        Return _UpdateE542EDRecordResult

    End Function
    ''' <summary>
    ''' Shares the "GLD.AP.GENERAL.15.02" key with ProcessGetE542EDRecord. It sets
    ''' _UpdateE542EDRecordResult only on "03", so a "04" reply, an unknown status or an exception
    ''' all leave the caller with False.
    ''' </summary>
    Private Shared Sub ProcessUpdateE542EDRecord(ByVal sender As Object,
                                                 ByRef MH As TELTANORSocketProxy.MessageHeaderNET,
                                                 ByVal strInfo As String,
                                                 ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
        Dim TaskID As String = "GLD.AP.GENERAL.15.02"
        If ((Trim(MH.strTask_App) & "." &
            Trim(MH.strTask_Module) & "." &
            Trim(MH.strTask_Task) & "." &
            MH.strCmd & "." & MH.strOption) _
                = TaskID) Then
            If MH.strCmd = "15" Or MH.strOption = "02" Then
                Try
                    _IsProcessing = True
                    _IsSearching = False

                    RemoveHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf ProcessUpdateE542EDRecord
                    RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

                    Dim records() As String = EntryPoint._SCB.Records

                    Select Case MH.strStatus
                        Case "03"
                            _UpdateE542EDRecordResult = True
                        Case "04"
                            _UpdateE542EDRecordResultErrorMsg = strInfo
                    End Select

                Catch ex As Exception
                Finally
                    _IsProcessing = False
                End Try
            End If
        End If

    End Sub

    ''' <summary>
    ''' Given the parms, the results are returned or _GetACSBALCHK_CONTROLResultErrorMsg is set to a non-blank value to indicate an error.
    ''' </summary>
    Public Shared Function GetACSBALCHK_CONTROL(ByRef SearchSocket As TELTANORSocketProxy, parms As ACSBALCHK_CONTROL) As ACSBALCHK_CONTROL

        ' Streams a balance check to the server in three phases under 18.11: the header as option
        ' "01", the line items in batches as option "02", and an empty option "03" to finish. It
        ' then waits for the single reply that ProcessGetACSBALCHK_CONTROL turns into the line
        ' items of the result.
        Dim ProcessMethodInfo As String =
            "GlobalServerCalls.GetACSBALCHK_CONTROL GLD.GLD.GENERAL.18.11.01"

        'get out if IsSearching flag already raised
        If (_IsProcessing = True) Or (_IsSearching = True) Then
            GetACSBALCHK_CONTROL = Nothing
            Exit Function
        End If

        If EntryPoint.__ServerCallInProgress = True Then
            If DontWaitForServer Then
                Return Nothing
            Else
                ServerCallInProgressLogger(ProcessMethodInfo & " waiting for an in-progress server call to complete", False, True
                                            )
                While EntryPoint.__ServerCallInProgress = True
                    Application.DoEvents()
                End While
                ServerCallInProgressLogger(ProcessMethodInfo & " is OK to continue", False, True)
            End If
        End If
        EntryPoint.__ServerCallInProgress = True
        ServerCallInProgressLogger(ProcessMethodInfo, True, False)

        Dim whichOption As String = "01"
        Dim Msg As String
        Dim strParms As String
        ' Only the header's text goes with option "01"; the line items follow in the batched
        ' sends.
        Msg = parms.Header.AsString()

        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = True
        RemoveHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf ProcessGetACSBALCHK_CONTROL
        AddHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf ProcessGetACSBALCHK_CONTROL
        RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        ' The handler is hooked before the first send, so a reply arriving during the batch loop
        ' is still caught.
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

        _IsProcessing = False
        _IsSearching = True

        ' The result starts as the passed parms, so a reply without "03" data hands back the
        ' request's own header and line items.
        _GetACSBALCHK_CONTROLResult = parms

        _GetACSBALCHK_CONTROLResultErrorMsg = ""
        Dim taskInfo As New ServerTaskInfo("GLD", "GLD", "GENERAL")
        whichOption = "01"
        Dim cmdInfo As New ServerCommandInfo(taskInfo, "18", "11", whichOption, "N", Msg)


        SearchSocket.SendCommand(taskInfo, cmdInfo)

        Dim iLineItem As Integer
        Dim iRecordNumber As Integer

        Dim RecordSize As Integer = ACSBALCHK_CONTROL_LineItem.LENGTH

        ' Each batch holds as many whole line items as fit in 8000 characters. For example, with a
        ' line-item length of 100, 8000 / 100 gives 80, so 200 items go as batches of 80, 80 and
        ' 40.
        Dim iBatchSize As Integer = CInt(Math.Floor((8000D / RecordSize)))
        Dim lineItem As ACSBALCHK_CONTROL_LineItem
        Dim iBatchRecordNumber As Integer
        Dim sb As New StringBuilder(8000)
        iLineItem = 0
        ' When there are no line items the loop never runs, and only the option "01" and "03"
        ' commands are sent.
        While iLineItem < parms.LineItems.Length
            iBatchRecordNumber = 0
            iRecordNumber = 0
            sb = New StringBuilder(8000)
            ' The inner loop stops at the batch limit or at the last item, whichever comes first,
            ' and the outer loop then sends what was gathered.
            While iRecordNumber < iBatchSize AndAlso iLineItem < parms.LineItems.Length
                lineItem = parms.LineItems(iLineItem)
                sb.Append(lineItem.AsString())
                iLineItem += 1
                iRecordNumber += 1
                iBatchRecordNumber += 1
            End While

            strParms = sb.ToString()
            whichOption = "02"
            cmdInfo = New ServerCommandInfo(taskInfo, "18", "11", whichOption, "N", strParms)
            ' The record size and the number of records in this batch travel as four-character
            ' '0'-filled strings, so the server can split the joined text back into items.
            cmdInfo.RecordSize = GetFixedLengthString(RecordSize, 4, "0"c, False)
            cmdInfo.NumberOfRecords = GetFixedLengthString(iBatchRecordNumber, 4, "0"c, False)
            SearchSocket.SendCommand(taskInfo, cmdInfo)
        End While

        'Need to send a final Command
        strParms = ""
        ' The option "03" command carries no data and marks the end of the stream, after which the
        ' reply is awaited.
        whichOption = "03"
        cmdInfo = New ServerCommandInfo(taskInfo, "18", "11", whichOption, "N", strParms)

        SearchSocket.SendCommand(taskInfo, cmdInfo)

        While _IsSearching
            Application.DoEvents()
        End While

        While _IsProcessing
            Application.DoEvents()
        End While

        EntryPoint.__ServerCallInProgress = False
        ServerCallInProgressLogger(ProcessMethodInfo, False, False)

        Return _GetACSBALCHK_CONTROLResult

    End Function
    ''' <summary>
    ''' Takes the first reply whose key reads "GLD.GLD.GENERAL.18.11", with no further check on
    ''' command or option. On "03" it replaces the result's line items with those decoded from the
    ''' reply, and on "04" it stores the server text.
    ''' </summary>
    Private Shared Sub ProcessGetACSBALCHK_CONTROL(ByVal sender As Object,
                                                 ByRef MH As TELTANORSocketProxy.MessageHeaderNET,
                                                 ByVal strInfo As String,
                                                 ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
        Dim TaskID As String = "GLD.GLD.GENERAL.18.11"
        If ((Trim(MH.strTask_App) & "." &
                Trim(MH.strTask_Module) & "." &
                Trim(MH.strTask_Task) & "." &
                MH.strCmd & "." & MH.strOption) _
                    = TaskID) Then
            Try
                _IsProcessing = True
                _IsSearching = False

                RemoveHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf ProcessGetACSBALCHK_CONTROL
                RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
                Dim records() As String = EntryPoint._SCB.Records
                ' An empty reply other than "04" sets an error message and leaves; Exit Sub inside
                ' Try still runs Finally, so _IsProcessing is cleared. A "04" reply falls through so
                ' strInfo is stored.
                If records(0) Is Nothing AndAlso MH.strStatus <> "04" Then
                    _GetACSBALCHK_CONTROLResultErrorMsg = "No records returned from server"
                    Exit Sub
                End If

                Select Case MH.strStatus
                    Case "03"
                        Dim LineItemRecords() As String
                        ' Line items are cut at the record size given in the reply header; a
                        ' non-numeric size makes CInt throw, and the exception's message becomes
                        ' the error message before LineItems is touched.
                        LineItemRecords = SplitRecords(records, CInt(MH.strRec_Size), False
                                                       )
                        Dim iLineItem As Integer
                        Dim LineItem As ACSBALCHK_CONTROL_LineItem
                        ' ReDim replaces the request's line items with an array sized to the
                        ' reply. For example, five split records give indices 0 to 4, each filled
                        ' by the loop below.
                        ReDim _GetACSBALCHK_CONTROLResult.LineItems(LineItemRecords.Length - 1)
                        For iLineItem = 0 To LineItemRecords.Length - 1
                            LineItem = New ACSBALCHK_CONTROL_LineItem()
                            ' FromString supplies the parsed item that is stored, and the freshly
                            ' constructed item is only the instance it is called on.
                            LineItem = LineItem.FromString(LineItemRecords(iLineItem)
                                                           )
                            _GetACSBALCHK_CONTROLResult.LineItems(iLineItem) = LineItem
                        Next
                    Case "04"
                        _GetACSBALCHK_CONTROLResultErrorMsg = strInfo
                End Select
            Catch ex As Exception
                ' Any exception, including a failed split or parse, becomes the error message.
                ' Finally then clears _IsProcessing so the caller's wait loop ends.
                _GetACSBALCHK_CONTROLResultErrorMsg = ex.Message
            Finally
                _IsProcessing = False
            End Try
        End If
    End Sub

End Class
