' Runs request/response calls to a socket server for district records, district dictionaries,
' program options and PO quick-view text, and exposes cached software dates. Each public call sets
' the shared __ServerCallInProgress and _IsProcessing flags, attaches a Process* handler to an
' event on _SCB, sends a command, then pumps Application.DoEvents until a handler or HandleTimeout
' clears _IsProcessing. The handlers match the reply header against a command ID, write the result
' into a shared field, detach themselves and release the wait. The caller then clears
' __ServerCallInProgress and returns that shared field, so only one call can be in flight at a
' time.
Imports System.Windows.Forms
Imports System.Net.Sockets
Imports TELTANOR.SQLCTASVendorSearchResultsBatchAPI
Imports CybeLia.GlobalServerCalls
Imports CybeLia.HelperClasses
Imports TELTANORSystem
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures
Imports TELTANORSystem.Databases.GLDSYS
Imports TELTANORSystem.Databases.WARR
Imports TELTANORSystem.Databases.CSC

Partial Public NotInheritable Class GlobalServerCalls

    ''' <summary>
    ''' Receive handler for GLD.GLD.GENERAL.04.06: with status "03" it parses the first cached
    ''' record into _District, with "04" it sets _District to Nothing, and with "05" it leaves
    ''' _District unchanged.
    ''' </summary>
    Private Shared Sub ProcessCallForDistrictRecord(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, _
                        ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
        Dim CMDID_RECEIVE As String = "GLD.GLD.GENERAL.04.06"
        ' The header fields are joined into "app.module.task.cmd.option", because & binds tighter
        ' than =; replies for other commands on the same socket are ignored.
        If Trim(MH.strTask_App) & "." & Trim(MH.strTask_Module) & "." & Trim(MH.strTask_Task) & "." & MH.strCmd & "." & MH.strOption = CMDID_RECEIVE Then
            If MH.strCmd = "04" And MH.strOption = "06" Then 'Our command to process
                Try
                    ' Detaching first means a later reply for the same command cannot run this
                    ' handler a second time.
                    RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessCallForDistrictRecord
                    RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
                    Dim strRecArray As String() = _SCB.Records
                    ' A first record of Nothing together with status "03" means no rows came back;
                    ' Exit Sub still runs the Finally block.
                    If strRecArray(LBound(strRecArray)) Is Nothing Then
                        If MH.strStatus = "03" Then 'No Records Found
                            _IsProcessing = False
                            Exit Sub
                        End If
                    End If
                    Select Case MH.strStatus
                        Case "03"
                            _District = New DISTRICT(Nothing)
                            ' The record is padded or cut to the exact DISTRICT size for the
                            ' server's data type before parsing, so a short record still maps onto
                            ' fixed field positions.
                            _District = _District.FromString(GetFixedLengthString(strRecArray(0), DISTRICT.GetSize(_MySocketProxy.ServerDataType), " "c, True), _
                                                                  _MySocketProxy.ServerDataType)
                        Case "04"
                            _District = Nothing
                        Case "05" 'Error on server
                    End Select
                Catch ex As Exception
                Finally
                    ' Clearing the flag in Finally always ends the caller's wait loop, including
                    ' after an exception.
                    _IsProcessing = False
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns Nothing only when another call is in progress and DontWaitForServer is set, or when
    ''' that call is one of this class's own, still waiting.
    ''' Otherwise it returns a dictionary, which is empty when there are no records, on an error or
    ''' on a timeout.
    ''' </summary>
    Public Shared Function GetGLDSYSDistrictsDictionary(ByRef SearchSocket As TELTANORSocketProxy) As Dictionary(Of String, GlobalServerCalls.GLDSYSDistrict)
        ' The label combines the method name with the command ID and appears only in the log
        ' lines.
        Dim CMDID_GET_DISTRICTS As String = "GlobalServerCalls.GetGLDSYSDistrictsDictionary GLD.WARR.GENERAL.10.05.00"
        If __ServerCallInProgress = True Then
            ' Any of these flags set means the call is reentrant, arriving through DoEvents from
            ' one of this class's own waits, or the caller chose not to wait; spinning then would
            ' never end, so Nothing is returned.
            If DontWaitForServer OrElse _IsSearching OrElse _IsProcessing Then
                Return Nothing
            Else
                ServerCallInProgressLogger(CMDID_GET_DISTRICTS & " waiting for an in-progress server call to complete", False, True)
                Do While __ServerCallInProgress = True
                    Application.DoEvents()
                Loop
                ServerCallInProgressLogger(CMDID_GET_DISTRICTS & " is OK to continue", False, True)
            End If
        End If
        __ServerCallInProgress = True

        ServerCallInProgressLogger(CMDID_GET_DISTRICTS, True, False)
        Dim strSendOutStr As String = ""

        ' Records are cached on _SCB, so the handler reads the whole result from _SCB.Records once
        ' the reply is complete.
        _SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
        _SCB.ResetRecords()
        _SCB.SuppressStatus = True
        ' Removing before adding keeps the handler attached exactly once, even if an earlier call
        ' left it in place.
        RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetGLDSYSDistrictsDictionary
        AddHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetGLDSYSDistrictsDictionary

        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        _IsProcessing = True

        ' A fresh empty dictionary is what the caller gets back when no reply arrives or the reply
        ' has no records.
        _GetGLDSYSDistrictsDictionaryResult = New Dictionary(Of String, GLDSYSDistrict)

        Dim task_info As New ServerTaskInfo("GLD", "WARR", "GENERAL")
        ' The command is "10" with option "05", plus "00", the flag "N" and an empty payload.
        Dim command_info As New ServerCommandInfo(task_info, "10", "05", "00", "N", strSendOutStr)

        SearchSocket.SendCommand(task_info, command_info)

        ' DoEvents keeps the UI message loop running so the socket events that clear _IsProcessing
        ' can be raised on this thread.
        Do While _IsProcessing = True
            Application.DoEvents()
        Loop

        ' The shared flag is cleared only after the wait, which lets the next queued caller
        ' proceed.
        __ServerCallInProgress = False
        ServerCallInProgressLogger(CMDID_GET_DISTRICTS, False, False)

        Return _GetGLDSYSDistrictsDictionaryResult
    End Function

    ''' <summary>
    ''' Receive handler for GLD.WARR.GENERAL.10.05 that builds the district dictionary from cached
    ''' records.
    ''' </summary>
    Private Shared Sub ProcessGetGLDSYSDistrictsDictionary(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, _
                        ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
        Dim CMDID_RECEIVE As String = "GLD.WARR.GENERAL.10.05"

        If Trim(MH.strTask_App) & "." & Trim(MH.strTask_Module) & "." & Trim(MH.strTask_Task) & "." & MH.strCmd & "." & MH.strOption = CMDID_RECEIVE Then
            If MH.strCmd = "10" And MH.strOption = "05" Then
                Try
                    RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetGLDSYSDistrictsDictionary
                    RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
                    Select Case MH.strStatus
                        Case "03" 'Command Completed
                            Dim strRecArray As String() = _SCB.Records
                            ' A null record array or a null first entry counts as no rows, so the
                            ' empty dictionary created by the caller is returned.
                            If strRecArray Is Nothing Then
                                _IsProcessing = False
                                Exit Sub
                            End If
                            If strRecArray(LBound(strRecArray)) Is Nothing Then
                                _IsProcessing = False
                                Exit Sub
                            End If
                            ' The cached blocks are cut into fixed-size district records of
                            ' GLDSYSDistrict.SIZE characters each.
                            Dim recordarray() As String = SplitRecords(strRecArray, GLDSYSDistrict.SIZE, False)

                            _GetGLDSYSDistrictsDictionaryResult = New Dictionary(Of String, GLDSYSDistrict)
                            For i As Integer = 0 To recordarray.Length - 1
                                Dim districtEntry As GlobalServerCalls.GLDSYSDistrict = GlobalServerCalls.GLDSYSDistrict.Parse(recordarray(i))
                                ' The key is the district number joined directly to the fiscal
                                ' year. A duplicate key makes Add throw; the empty Catch then
                                ' keeps the entries added so far.
                                _GetGLDSYSDistrictsDictionaryResult.Add(districtEntry.DistNo & districtEntry.FY, districtEntry)
                            Next
                            _IsProcessing = False
                        Case "04" 'No Records
                            _IsProcessing = False
                    End Select
                Catch ex As Exception
                Finally
                    _IsProcessing = False
                End Try


            End If
        End If
    End Sub

    ''' <summary>
    ''' Fetches a PROGRAM_OPTION record for a district and option code through _MySocketProxy rather
    ''' than a caller-supplied socket.
    ''' </summary>
    Public Shared Function GetProgramOption(ByVal Dino As String, ByVal strProgramOpt As String) As PROGRAM_OPTION
        Dim CMDID_GET_PROGRAM_OPTION As String = "GlobalServerCalls.GetProgramOption GLD.GLD.GENERAL.09.04.00"
        If __ServerCallInProgress Then
            ' The rule is the same as in GetGLDSYSDistrictsDictionary: a reentrant or no-wait call
            ' gets Nothing instead of blocking.
            If DontWaitForServer OrElse _IsSearching OrElse _IsProcessing Then Return Nothing
            ServerCallInProgressLogger(CMDID_GET_PROGRAM_OPTION & " waiting for an in-progress server call to complete", False, True)
            While __ServerCallInProgress
                Application.DoEvents()
            End While
            ServerCallInProgressLogger(CMDID_GET_PROGRAM_OPTION & " is OK to continue", False, True)
        End If
        __ServerCallInProgress = True
        ServerCallInProgressLogger(CMDID_GET_PROGRAM_OPTION, True, False)
        _SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
        _SCB.ResetRecords()
        'Tell the Socket what to do with the data coming back
        RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessProgramOption
        AddHandler _SCB.NotifyReceiveComplete, AddressOf ProcessProgramOption
        ' The timeout handler is removed before it is added, so at most one copy stays attached.
        RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        _IsProcessing = True

        Dim task_info As New ServerTaskInfo("GLD", "GLD", "GENERAL")
        ' The payload is Dino followed directly by strProgramOpt, with no separator or padding.
        Dim command_info As New ServerCommandInfo(task_info, "09", "04", "00", "y", Dino & strProgramOpt)
        _MySocketProxy.SendCommand(task_info, command_info)

        Do While _IsProcessing = True
            Application.DoEvents()
        Loop
        __ServerCallInProgress = False
        ServerCallInProgressLogger(CMDID_GET_PROGRAM_OPTION, False, False)

        ' _Program_Option is not cleared before sending, so after a timeout the value left by an
        ' earlier call is returned.
        Return _Program_Option
    End Function

    ''' <summary>
    ''' Receive handler for GLD.GLD.GENERAL.09.04; it does not look at the status code. When the
    ''' first record is Nothing, an empty PROGRAM_OPTION(Nothing) is stored.
    ''' </summary>
    Protected Friend Shared Sub ProcessProgramOption(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, _
                        ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
        Dim CMDID_RECEIVE As String = "GLD.GLD.GENERAL.09.04"
        If Trim(MH.strTask_App) & "." & Trim(MH.strTask_Module) & "." & Trim(MH.strTask_Task) & "." & MH.strCmd & "." & MH.strOption = CMDID_RECEIVE Then
            Try
                RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessProgramOption
                ' Holding the flag true while parsing keeps the caller's loop waiting through the
                ' DoEvents below, until Finally releases it.
                _IsProcessing = True
                Dim strRecArray As String() = _SCB.Records
                Dim theItem As New PROGRAM_OPTION(Nothing)
                If Not strRecArray(0) Is Nothing Then
                    theItem = theItem.FromString(strRecArray(0), _MySocketProxy.ServerDataType)
                End If
                Windows.Forms.Application.DoEvents()
                _Program_Option = theItem
            Catch ex As Exception
            Finally
                _IsProcessing = False
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Sends a PO quick-view query and collects the returned text lines into _POQuickViewText. It
    ''' returns "" when any record arrived and otherwise the server's error text, which is also
    ''' copied to msgOut.
    ''' </summary>
    Friend Shared Function GetPOQuickViewData(SearchSocket As TELTANORSocketProxy, PONumber As String, POSelectedDist As String, _
                                              POSelectedFY As String, REQNumber As String, ByRef msgOut As String) As String
        ' A call made while another call of this class is waiting returns Nothing at once. Otherwise
        ' this first waits for any handler still processing, then for the shared call-in-progress
        ' flag.
        If __ServerCallInProgress AndAlso (_IsSearching OrElse _IsProcessing) Then Return Nothing
        ' After the reentrancy check, this waits out any handler still running before looking at
        ' the shared flag.
        While _IsProcessing = True
            Application.DoEvents()
        End While
        Dim CMDID_GET_DATA As String = "GlobalServerCalls.GetPOQuickViewData GLD.GLPXCM.GENERAL.05.02.00"
        If __ServerCallInProgress Then
            If DontWaitForServer Then Return Nothing
            ServerCallInProgressLogger(CMDID_GET_DATA & " waiting for an in-progress server call to complete", False, True)
            While __ServerCallInProgress
                Application.DoEvents()
            End While
            ServerCallInProgressLogger(CMDID_GET_DATA & " is OK to continue", False, True)
        End If
        __ServerCallInProgress = True
        ServerCallInProgressLogger(CMDID_GET_DATA, True, False)
        _POQuickViewHasData = False
        Dim msg_result As String = Nothing
        'Tell the Socket what to do with the data coming back
        _SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        _SCB.ResetRecords()
        _SCB.SuppressStatus = False
        Dim strSendOutStr As String = ""
        Try
            ' The request is a fixed 84-character buffer of spaces; Mid overwrites characters in
            ' place and never changes its length.
            strSendOutStr = strSendOutStr.PadRight(84, " "c)
            ' The fields are filled only in "P" mode; in any other mode the server receives 84
            ' spaces.
            If _POQuickViewMode = "P" Then
                Mid(strSendOutStr, 1, 2) = POSelectedDist
                Mid(strSendOutStr, 3, 4) = POSelectedFY
                ' Requisition and PO numbers are trimmed and zero-padded on the left to 10, so "
                ' 123" becomes "0000000123".
                Mid(strSendOutStr, 5, 10) = REQNumber.Trim.PadLeft(10, "0"c)
                Mid(strSendOutStr, 15, 10) = PONumber.Trim.PadLeft(10, "0"c)
            End If
            ' Storing the last numbers is inside the Try, so a Nothing argument skips the storing
            ' as well as the packing, and the blank buffer is still sent.
            _LastPOQuickViewPONum = PONumber
            _LastPOQuickViewReqNum = REQNumber
        Catch ex As Exception

        End Try
        msgOut = "Registering Callback Delegate.."
        ' This uses the per-packet NotifyProcessCommand event rather than NotifyReceiveComplete,
        ' because the reply comes as status packets: start, records, then completion or error.
        RemoveHandler _SCB.NotifyProcessCommand, AddressOf ProcessPOQuickView
        AddHandler _SCB.NotifyProcessCommand, AddressOf ProcessPOQuickView
        RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        msgOut = "Sending query to server.."

        Dim task_info As New ServerTaskInfo("GLD", "GLPXCM", "GENERAL")
        Dim command_info As New ServerCommandInfo(task_info, "05", "02", "00", "N", strSendOutStr)
        _IsProcessing = True
        SearchSocket.SendCommand(task_info, command_info)

        Do While _IsProcessing = True
            Application.DoEvents()
        Loop
        ' _POQuickViewErrorMsg is set by the handler on completion or error. After a timeout it
        ' still holds whatever it held before.
        msgOut = _POQuickViewErrorMsg
        If _POQuickViewHasData = True Then
            msg_result = ""
        Else
            msg_result = msgOut
        End If

        __ServerCallInProgress = False
        ServerCallInProgressLogger(CMDID_GET_DATA, False, False)

        Return msg_result

    End Function

    ''' <summary>
    ''' Per-packet handler for GLD.GLPXCM.GENERAL.05.02 that builds _POQuickViewText across status
    ''' "01", "02" and the final status.
    ''' </summary>
    Private Shared Sub ProcessPOQuickView(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, _
                        ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
        Dim CMDID_RECEIVE As String = "GLD.GLPXCM.GENERAL.05.02"
        If Trim(MH.strTask_App) & "." & Trim(MH.strTask_Module) & "." & Trim(MH.strTask_Task) & "." & MH.strCmd & "." & MH.strOption = CMDID_RECEIVE Then
            ' CInt throws on a non-numeric header field, and there is no Try in this handler.
            Dim intRecSize As Integer = CInt(MH.strRec_Size)
            Dim intNumRecs As Integer = CInt(MH.strNum_Recs)
            Select Case MH.strCmd
                Case "05"
                    Select Case MH.strOption
                        Case "02"
                            Select Case MH.strStatus
                                Case "01" 'Command Started
                                    _IsProcessing = True
                                    ' The array starts with one empty slot and the pointer at -1,
                                    ' so the first record goes into index 0.
                                    ReDim _POQuickViewText(0)
                                    _POQVRecordPointer = -1
                                Case "02" 'Records
                                    _POQuickViewHasData = True
                                    If intNumRecs > 0 Then
                                        Dim i As Integer = 0
                                        Dim intPos As Integer = 1
                                        ' Each record is 120 characters: Type at 1-2, SubType at
                                        ' 3-4, LineNumber at 5-8, SpecialSubType at 9-10 and Text
                                        ' at 21-120. The second record starts at position 121, so
                                        ' its text starts at 141.
                                        For i = 0 To intNumRecs - 1
                                            _POQVRecordPointer += 1
                                            ' Growing by one slot per record keeps the array
                                            ' length equal to the record count across several "02"
                                            ' packets.
                                            ReDim Preserve _POQuickViewText(_POQVRecordPointer)
                                            _POQuickViewText(_POQVRecordPointer).Type = Mid(strInfo, intPos, 2)
                                            _POQuickViewText(_POQVRecordPointer).SubType = Mid(strInfo, intPos + 2, 2)
                                            _POQuickViewText(_POQVRecordPointer).SpecialSubType = Mid(strInfo, intPos + 8, 2)
                                            _POQuickViewText(_POQVRecordPointer).LineNumber = Mid(strInfo, intPos + 4, 4)
                                            _POQuickViewText(_POQVRecordPointer).Text = Mid(strInfo, intPos + 20, 100)
                                            intPos += 120
                                        Next
                                    End If
                                ' Each final status detaches both handlers and clears
                                ' _IsProcessing, which ends the wait in GetPOQuickViewData.
                                Case "03" 'Command Completed
                                    _POQuickViewErrorMsg = ""
                                    RemoveHandler _SCB.NotifyProcessCommand, AddressOf ProcessPOQuickView
                                    RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
                                    _IsProcessing = False
                                Case "04" 'Error
                                    ' On error the packet body itself becomes the message returned
                                    ' to the caller.
                                    _POQuickViewErrorMsg = strInfo
                                    RemoveHandler _SCB.NotifyProcessCommand, AddressOf ProcessPOQuickView
                                    RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
                                    _IsProcessing = False
                                Case Else
                                    _POQuickViewErrorMsg = "Unknown error ocurred"
                                    RemoveHandler _SCB.NotifyProcessCommand, AddressOf ProcessPOQuickView
                                    RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
                                    _IsProcessing = False
                            End Select
                    End Select
            End Select
        End If
    End Sub

    ''' <summary>
    ''' The cache is keyed by UserYear, trimmed and formatted as a fixed two-character string padded
    ''' with "0". When that key is missing, the login-time result field is returned instead.
    ''' </summary>
    Public Shared ReadOnly Property GlobalLoginSoftwareDate As DateTime
        Get
            ' Creating the list on demand lets ContainsKey run before anything has been cached.
            If sdates Is Nothing Then sdates = New SortedList(Of String, SoftDate)
            Dim sdatesindex As String = GetFixedLengthString(Trim(UserYear), 2, "0"c, False)
            If sdates.ContainsKey(sdatesindex) Then
                Dim sd As SoftDate = sdates(sdatesindex)
                Return sd.MainSoftwareDate
            Else
                Return _getLoginSoftwareDateResult
            End If
        End Get
    End Property

    Public Shared ReadOnly Property GlobalLoginSoftwareDateFrom As DateTime
        Get
            If sdates Is Nothing Then sdates = New SortedList(Of String, SoftDate)
            Dim sdatesindex As String = GetFixedLengthString(Trim(UserYear), 2, "0"c, False)
            If sdates.ContainsKey(sdatesindex) Then
                Dim sd As SoftDate = sdates(sdatesindex)
                Return sd.SoftwareDateFrom
            Else
                Return _getLoginSoftwareDateResultFrom
            End If
        End Get
    End Property

    Public Shared ReadOnly Property GlobalLoginSoftwareDateTo As DateTime
        Get
            If sdates Is Nothing Then sdates = New SortedList(Of String, SoftDate)
            Dim sdatesindex As String = GetFixedLengthString(Trim(UserYear), 2, "0"c, False)
            If sdates.ContainsKey(sdatesindex) Then
                Dim sd As SoftDate = sdates(sdatesindex)
                Return sd.SoftwareDateTo
            Else
                Return _getLoginSoftwareDateResultTo
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the stored login fiscal year without any lookup.
    ''' </summary>
    Public Shared ReadOnly Property GlobalLoginSoftwareFY As String
        Get
            Return _LoginFY
        End Get
    End Property

    ''' <summary>
    ''' The FY argument is used as the key exactly as given, without the two-character formatting
    ''' used by the login properties, so it must already match the stored key form.
    ''' </summary>
    Public Shared ReadOnly Property GlobalSoftwareDate(ByVal FY As String) As DateTime
        Get
            If sdates Is Nothing Then sdates = New SortedList(Of String, SoftDate)
            If sdates.ContainsKey(FY) Then
                Dim sd As SoftDate = sdates(FY)
                Return sd.MainSoftwareDate
            Else
                Return _getSoftwareDateResult
            End If
        End Get
    End Property

    Public Shared ReadOnly Property GlobalSoftwareDateFrom(ByVal FY As String) As DateTime
        Get
            If sdates Is Nothing Then sdates = New SortedList(Of String, SoftDate)
            If sdates.ContainsKey(FY) Then
                Dim sd As SoftDate = sdates(FY)
                Return sd.SoftwareDateFrom
            Else
                Return _getSoftwareDateResultFrom
            End If
        End Get
    End Property

    ''' <summary>
    ''' Timeout handler shared by all calls in this class. It detaches every known receive handler,
    ''' resets all wait flags and releases the shared call slot, so any blocked wait loop ends.
    ''' </summary>
    Private Shared Sub HandleTimeout(ByVal sender As Object)
        ' Each removal sits in its own Try, so a failure on one does not stop the remaining
        ' removals or the flag resets.
        Try
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetCSSFOptionRecord
        Catch ex As Exception

        End Try
        Try
            ' Resetting this marker lets the next call attach
            ' ProcessGetAdditionalAcctClassValidationInfo again.
            addedtheProcessGetAdditionalAcctClassValidationInfoHandler = False
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetAdditionalAcctClassValidationInfo
        Catch ex As Exception

        End Try
        Try
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetWarrants
        Catch ex As Exception

        End Try

        Try
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetBatchEnvironments
        Catch
        End Try

        Try
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetBatchRecord
        Catch
        End Try

        Try
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetOpenBatches
        Catch
        End Try
        Try
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetSoftwareDate
        Catch
        End Try

        Try
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetVendorRecord
        Catch
        End Try
        Try
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetVendorAddtlAddressRecords
        Catch
        End Try

        Try
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetBalance
        Catch ex As Exception

        End Try
        Try
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessCheckTNXDoesNotExist
        Catch ex As Exception

        End Try

        Try
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetPOSearchLayout
        Catch
        End Try
        Try
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetE542CFRecord
        Catch
        End Try

        Try
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessUpdateE542CFRecord
        Catch
        End Try


        Try
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch
        End Try
        ' Clearing both flags ends whichever wait loop is active, and any reentrant call stops
        ' returning Nothing.
        _IsSearching = False
        _IsProcessing = False

        ' Releasing the shared flag lets callers queued behind the timed-out call continue.
        __ServerCallInProgress = False
        ServerCallInProgressLogger("GlobalServerCalls.HandleTimeout", False, False)
    End Sub

End Class
