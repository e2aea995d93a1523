' Sends requests to the server over one shared socket callback and turns the replies into results
' for the client. Each public call first waits out or refuses a call already in progress. It then
' clears cached records, attaches its own Process handler and HandleTimeout to EntryPoint._SCB,
' sends a command, and pumps Windows messages until the handler clears _IsProcessing. Handlers
' check the reply's task, command and option, detach themselves, and write into shared fields such
' as _CheckOdometerResult, which the caller then returns. Because those fields and flags are
' shared, only one call may run at a time, guarded by __ServerCallInProgress.
Imports System.Drawing.Printing
Imports TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORNetBase.CoreRoutines
Imports TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy
Imports TELTANORSystem.Databases
Partial Public NotInheritable Class GlobalServerCalls

    'This boolean is used in the server call loop

    '----------------------------------------------------------------------------------------------------------
    '----------------------------------------------------------------------------------------------------------
    Private Shared Sub ProcessGetSoftwareDate(ByVal sender As Object, ByRef MH As MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As ServerRequestStatus)

        ' Runs for every NotifyReceiveComplete raised while it is attached, so it first builds the
        ' reply's App.Module.Task.Cmd.Option key and ignores any reply that is not the
        ' software-date reply.
        Dim requestName As String

        requestName = "GLD.GLD.GENERAL.36.01"

        ' Only App, Module and Task are trimmed; strCmd and strOption must match "36" and "01"
        ' exactly, without padding, for the key to match.
        If Trim(MH.strTask_App) & "." &
           Trim(MH.strTask_Module) & "." &
           Trim(MH.strTask_Task) & "." &
           MH.strCmd & "." &
           MH.strOption = requestName Then

            If (MH.strCmd = "36" And MH.strOption = "01") Then

                Try

                    ' Both handlers are detached before parsing, so later receive or timeout
                    ' events no longer reach this handler or HandleTimeout.
                    RemoveHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf ProcessGetSoftwareDate
                    RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

                    Dim fiscalYear As String

                    _IsProcessing = True

                    'First lets deal with the rows
                    Dim R As String() = EntryPoint._SCB.Records

                    ' Mid is 1-based: characters 1-2 give the fiscal year, and 3-10, 11-18 and
                    ' 19-26 give the three CCYYMMDD strings for the current, from and to dates. A
                    ' shorter strInfo yields shorter or empty pieces for
                    ' getDateFromCCYYMMDDString.
                    fiscalYear = Mid(strInfo, 1, 2)

                    Dim curSoftwareDate As Date = getDateFromCCYYMMDDString(Mid(strInfo, 3, 8))
                    Dim curSoftwareDateFrom As Date = getDateFromCCYYMMDDString(Mid(strInfo, 11, 8))
                    Dim curSoftwareDateTo As Date = getDateFromCCYYMMDDString(Mid(strInfo, 19, 8))

                    ' GettingLoginDate picks which set of shared fields receives the values, so a
                    ' login-time lookup does not overwrite the regular software date, and the
                    ' reverse.
                    If GettingLoginDate = True Then
                        _getLoginSoftwareDateResult = curSoftwareDate
                        _getLoginSoftwareDateResultFrom = curSoftwareDateFrom
                        _getLoginSoftwareDateResultTo = curSoftwareDateTo
                        _LoginFY = fiscalYear
                    Else
                        _getSoftwareDateResult = curSoftwareDate
                        _getSoftwareDateResultFrom = curSoftwareDateFrom
                        _getSoftwareDateResultTo = curSoftwareDateTo
                        _FY = fiscalYear
                    End If

                Catch ex As Exception
                Finally
                    ' Runs on success and after a swallowed exception alike, releasing any loop
                    ' that waits on _IsProcessing.
                    _IsProcessing = False
                End Try
            End If
        End If
    End Sub


    '--------------------------------------------------------------------------------------
    '--------------------------------------------------------------------------------------

    Public Shared Function CheckOdometer(ByRef SearchSocket As TELTANORProxy, ByVal Spec As CheckOdometerRequestBuffer) As CheckOdometerResult

        ' The result object is created before the busy check, so even a refused call replaces the
        ' previous result, although the caller then gets Nothing.
        _CheckOdometerResult = New CheckOdometerResult
        Dim RequestStr As String = Spec.ToString
        ' methodName only labels the ServerCallInProgressLogger entries; the command actually sent
        ' is built from ti and the ServerCommandInfo below.
        Dim methodName = "GlobalServerCalls.CheckOdometer GLD.GLD.GENERAL.11.15.00"

        ' Calls are serialized through __ServerCallInProgress because all of them share
        ' _IsProcessing and the single EntryPoint._SCB callback. With DontWaitForServer set, or
        ' while a call of this class waits, a busy client gets Nothing instead of waiting.
        If __ServerCallInProgress = True Then
            If DontWaitForServer = True OrElse _IsSearching OrElse _IsProcessing Then

                Return Nothing
            Else
                ServerCallInProgressLogger(methodName & " waiting for an in-progress server call to complete", False, True)

                ' DoEvents keeps the UI thread pumping so the other call's reply can arrive and
                ' that call can clear __ServerCallInProgress; without it this loop could not end.
                While __ServerCallInProgress = True
                    System.Windows.Forms.Application.DoEvents()
                End While

                ServerCallInProgressLogger(methodName & " is OK to continue", False, True)

            End If
        End If

        ' Claimed before any handler is attached, so a nested call started from DoEvents sees the
        ' flag and either refuses or waits.
        __ServerCallInProgress = True

        ServerCallInProgressLogger(methodName, True, False)

        ' ResetRecords clears records cached by an earlier call, so EntryPoint._SCB.Records holds
        ' only this reply's rows.
        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
        EntryPoint._SCB.ResetRecords()
        ' Attached per call and detached by ProcessCheckOdometer itself; attaching it twice would
        ' make one reply run the handler twice.
        AddHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf ProcessCheckOdometer
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

        ' If this were set after SendCommand, a fast reply could clear the flag first, and the
        ' loop below would then wait forever.
        _IsProcessing = True

        Dim ti As New ServerTaskInfo(TELTANORModuleCode:="GLD",
                                     TELTANORAppCode:="GLD",
                                     TELTANORTaskCode:="GENERAL")

        ' The handler matches the reply on command 11 and option 15 only; Option2 is not part of
        ' its key.
        SearchSocket.SendCommand(ti, New ServerCommandInfo(ti,
                                                           Command:="11",
                                                           Option1:="15",
                                                           Option2:="00",
                                                           WantsPaging:="Y",
                                                           Parameters:=RequestStr))

        ' Exits only once _IsProcessing is cleared, which ProcessCheckOdometer's Finally does for
        ' any matching reply.
        While _IsProcessing = True
            System.Windows.Forms.Application.DoEvents()
        End While

        ' The receive handler is not removed here because ProcessCheckOdometer detaches itself;
        ' only HandleTimeout is left for this method to remove.
        __ServerCallInProgress = False

        RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

        ServerCallInProgressLogger(methodName, False, False)

        ' Status 03 yields IsOdometerConfigured True; status 04 yields False plus the trimmed
        ' server text in ErrDescription; any other status leaves the fresh object as it was
        ' created.
        Return _CheckOdometerResult

    End Function

    Private Shared Sub ProcessCheckOdometer(ByVal sender As Object, ByRef MH As MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As ServerRequestStatus)

        Dim requestName As String

        requestName = "GLD.GLD.GENERAL.11.15"

        If Trim(MH.strTask_App) & "." &
           Trim(MH.strTask_Module) & "." &
           Trim(MH.strTask_Task) & "." &
           MH.strCmd & "." &
           MH.strOption = requestName Then

            If (MH.strCmd = "11" And MH.strOption = "15") Then

                Try

                    RemoveHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf ProcessCheckOdometer

                    ' Only the header status decides the outcome; strInfo is read only for the 04
                    ' message.
                    Select Case MH.strStatus

                        Case "03"
                            _CheckOdometerResult.IsOdometerConfigured = True

                        Case "04"
                            _CheckOdometerResult.IsOdometerConfigured = False
                            _CheckOdometerResult.ErrDescription = Trim(strInfo)

                    End Select

                Catch ex As Exception
                Finally
                    ' Cleared in Finally so that an exception while filling the result still
                    ' releases the caller's wait loop.
                    _IsProcessing = False
                End Try
            End If
        End If
    End Sub


    '--------------------------------------------------------------------------------------
    '--------------------------------------------------------------------------------------

    Public Shared Function CheckAutonumberAllowed(ByRef SearchSocket As TELTANORProxy, ByVal Spec As CheckAutonumberAllowedRequestBuffer) As CheckAutonumberAllowedResult

        ' Same call pattern as CheckOdometer, with command 09 and option 04; its result object is
        ' likewise created before the busy check.
        _CheckAutonumberAllowedResult = New CheckAutonumberAllowedResult
        Dim RequestStr As String = Spec.ToString
        Dim methodName = "GlobalServerCalls.CheckAutonumberAllowed GLD.GLD.GENERAL.09.04.00"

        If __ServerCallInProgress = True Then
            If DontWaitForServer = True OrElse _IsSearching OrElse _IsProcessing Then

                Return Nothing
            Else
                ServerCallInProgressLogger(methodName & " waiting for an in-progress server call to complete", False, True)

                While __ServerCallInProgress = True
                    System.Windows.Forms.Application.DoEvents()
                End While

                ServerCallInProgressLogger(methodName & " is OK to continue", False, True)

            End If
        End If

        __ServerCallInProgress = True

        ServerCallInProgressLogger(methodName, True, False)

        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
        EntryPoint._SCB.ResetRecords()
        AddHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf ProcessCheckAutonumberAllowed
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

        _IsProcessing = True

        Dim ti As New ServerTaskInfo(TELTANORModuleCode:="GLD",
                                     TELTANORAppCode:="GLD",
                                     TELTANORTaskCode:="GENERAL")

        ' Records are cached for this call because the reply handler reads the first cached record
        ' rather than strInfo.
        SearchSocket.SendCommand(ti, New ServerCommandInfo(ti,
                                                           Command:="09",
                                                           Option1:="04",
                                                           Option2:="00",
                                                           WantsPaging:="Y",
                                                           Parameters:=RequestStr))

        While _IsProcessing = True
            System.Windows.Forms.Application.DoEvents()
        End While

        __ServerCallInProgress = False

        RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

        ServerCallInProgressLogger(methodName, False, False)

        ' If no record came back or parsing failed, the object created at the start is returned
        ' unchanged.
        Return _CheckAutonumberAllowedResult

    End Function

    Private Shared Sub ProcessCheckAutonumberAllowed(ByVal sender As Object, ByRef MH As MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As ServerRequestStatus)

        Dim requestName As String

        requestName = "GLD.GLD.GENERAL.09.04"

        If Trim(MH.strTask_App) & "." &
           Trim(MH.strTask_Module) & "." &
           Trim(MH.strTask_Task) & "." &
           MH.strCmd & "." &
           MH.strOption = requestName Then

            If (MH.strCmd = "09" And MH.strOption = "04") Then

                Try
                    RemoveHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf ProcessCheckAutonumberAllowed

                    'First lets deal with the rows
                    Dim R As String() = EntryPoint._SCB.Records

                    ' An empty first slot means no option record was cached; the flag is cleared
                    ' here, and Exit Sub still runs the Finally.
                    If R(LBound(R)) Is Nothing Then
                        _IsProcessing = False
                        Exit Sub
                    End If

                    ' The New instance is only used to call FromString, whose return value
                    ' replaces it.
                    Dim SingleRecord As New GLDSYS.PROGRAM_OPTION
                    Dim OptionData As String

                    ' FromString parses the raw record according to the proxy's ServerDataType.
                    SingleRecord = SingleRecord.FromString(R(0), EntryPoint._MySocketProxy.ServerDataType)

                    OptionData = SingleRecord.Data

                    ' Substring(1, 1) is the second character of Data (zero-based); for Data
                    ' "NY..." it passes "Y". A Data value shorter than two characters throws, the
                    ' exception is swallowed, and the result keeps its initial value.
                    _CheckAutonumberAllowedResult.IsAutonumberAllowed = HPYesNoToBoolean(OptionData.Substring(1, 1))

                Catch ex As Exception
                Finally
                    _IsProcessing = False
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Answers whether autonumbering is on by chaining two blocking calls: the odometer check for
    ''' dist, year and ipOMType, then the program-option check for dist and ipProgName. A Nothing
    ''' result, which these calls return when refused as busy, counts as off.
    ''' </summary>
    Public Shared Function IsAutonumberOn(ByVal dist As String, ByVal year As String, ByVal ipOMType As String, ByVal ipProgName As String) As Boolean

        Dim lServerRequest As New CheckOdometerRequestBuffer(dist, year, ipOMType)
        Dim lResult As GlobalServerCalls.CheckOdometerResult = CheckOdometer(EntryPoint._MySocketProxy, lServerRequest)

        If lResult Is Nothing Then
            Return False
        Else
            ' The second server call is made only when the odometer is configured; otherwise the
            ' answer is False without making it.
            If lResult.IsOdometerConfigured = False Then
                Return False
            End If
        End If

        ' year is not part of this request; only dist and ipProgName are sent.
        Dim lServerRequest2 As New CheckAutonumberAllowedRequestBuffer(dist, ipProgName)
        Dim lResult2 As GlobalServerCalls.CheckAutonumberAllowedResult = CheckAutonumberAllowed(EntryPoint._MySocketProxy, lServerRequest2)

        If lResult2 Is Nothing Then
            Return False
        Else
            Return lResult2.IsAutonumberAllowed
        End If

    End Function

    ''' <summary>
    ''' lineNumber is both stored in _CurrentLineNumber and sent in the command as a two-digit
    ''' field.
    ''' </summary>
    Public Shared Function PerformBudgetCheck(ByRef SearchSocket As TELTANORProxy, ByVal Spec As BudgetCheckRequestBuffer, Optional lineNumber As Integer = 0) As BudgetCheckResultInfo

        ' Reset to Nothing so that a reply with no strInfo returns Nothing rather than a previous
        ' check's result.
        _PerformBudgetCheckResult = Nothing
        _CurrentLineNumber = lineNumber

        Dim RequestStr As String = Spec.ToString
        Dim methodName = "GlobalServerCalls.PerformBudgetCheck GLD.GLD.GENERAL.32.03.03"

        If __ServerCallInProgress = True Then
            If DontWaitForServer = True OrElse _IsSearching OrElse _IsProcessing Then

                Return Nothing
            Else
                ServerCallInProgressLogger(methodName & " waiting for an in-progress server call to complete", False, True)

                While __ServerCallInProgress = True
                    System.Windows.Forms.Application.DoEvents()
                End While

                ServerCallInProgressLogger(methodName & " is OK to continue", False, True)

            End If
        End If

        __ServerCallInProgress = True

        ServerCallInProgressLogger(methodName, True, False)

        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
        EntryPoint._SCB.ResetRecords()
        AddHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf ProcessPerformBudgetCheck
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

        _IsProcessing = True

        Dim ti As New ServerTaskInfo(TELTANORModuleCode:="GLD",
                                     TELTANORAppCode:="GLD",
                                     TELTANORTaskCode:="GENERAL")

        Dim servCommand As New ServerCommandInfo(ti,
                                                 Command:="32",
                                                 Option1:="03",
                                                 Option2:="03",
                                                 WantsPaging:="Y",
                                                 Parameters:=RequestStr)
        ' Format with "00" pads to at least two digits: 7 becomes "07" and 0 becomes "00", while
        ' 123 stays "123".
        servCommand.MessParm_4_2 = Format(lineNumber, "00")

        SearchSocket.SendCommand(ti, servCommand)

        While _IsProcessing = True
            System.Windows.Forms.Application.DoEvents()
        End While

        __ServerCallInProgress = False

        RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

        ServerCallInProgressLogger(methodName, False, False)

        ' Nothing when the reply carried no strInfo; otherwise the BudgetCheckResultInfo built by
        ' the handler, even if Parse threw partway through.
        Return _PerformBudgetCheckResult

    End Function

    Private Shared Sub ProcessPerformBudgetCheck(ByVal sender As Object, ByRef MH As MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As ServerRequestStatus)

        Dim requestName As String

        requestName = "GLD.GLD.GENERAL.32.03"

        If Trim(MH.strTask_App) & "." &
           Trim(MH.strTask_Module) & "." &
           Trim(MH.strTask_Task) & "." &
           MH.strCmd & "." &
           MH.strOption = requestName Then

            If (MH.strCmd = "32" And MH.strOption = "03") Then

                Try
                    RemoveHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf ProcessPerformBudgetCheck

                    Dim myStrInfo As String = strInfo

                    ' A null strInfo leaves _PerformBudgetCheckResult as Nothing.
                    If myStrInfo Is Nothing = False Then
                        ' The text is sized to BudgetCheckResultInfo.SIZE with space fill before
                        ' Parse, so Parse gets a record of the expected length even when the
                        ' server's text is shorter.
                        myStrInfo = GetFixedLengthString(myStrInfo, BudgetCheckResultInfo.SIZE, " "c, True)
                        _PerformBudgetCheckResult = New BudgetCheckResultInfo

                        ' Parse errors are swallowed here, so the object stays assigned and is
                        ' returned with whatever fields were set before the failure.
                        Try
                            _PerformBudgetCheckResult.Parse(myStrInfo, MH.strStatus)
                        Catch ex As Exception
                        End Try

                    End If
                Catch ex As Exception
                Finally
                    _IsProcessing = False
                End Try
            End If
        End If
    End Sub


    ''' <summary>
    ''' Detaches both its own handler and HandleTimeout on a matching reply, then fills _BalanceAmt
    ''' from the first cached record.
    ''' </summary>
    Friend Shared Sub ProcessGetBalance(ByVal sender As Object, ByRef MH As MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As ServerRequestStatus)

        Dim requestName As String

        requestName = "GLD.AP.GENERAL.10.08"

        If Trim(MH.strTask_App) & "." &
           Trim(MH.strTask_Module) & "." &
           Trim(MH.strTask_Task) & "." &
           MH.strCmd & "." &
           MH.strOption = requestName Then

            If (MH.strCmd = "10" And MH.strOption = "08") Then

                Try

                    RemoveHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf ProcessGetBalance
                    RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

                    Dim Records() As String

                    Select Case MH.strStatus

                        Case "03" 'Get Records
                            Try
                                Records = EntryPoint._SCB.Records
                                ' Reads _detailRcdNum fixed-width slices from the first record,
                                ' each 20 characters long, starting at 57 and stepping by 77. So
                                ' ndx 0 reads 57-76, ndx 1 reads 134-153 and ndx 2 reads 211-230.
                                Dim fieldIndex As Integer = 57
                                Dim declength As Integer = 77
                                _BalanceAmt = New BalanceAmt
                                ' The array has exactly _detailRcdNum slots; when _detailRcdNum is
                                ' 0 it is empty and the loop does not run.
                                _BalanceAmt.BalanceRt = New String(_detailRcdNum - 1) {}

                                ' If Records(0) is too short for a slice, Substring throws and the
                                ' inner Catch keeps the slots filled so far, leaving the rest
                                ' Nothing.
                                For ndx As Integer = 0 To _detailRcdNum - 1
                                    _BalanceAmt.BalanceRt(ndx) = Records(0).Substring(fieldIndex, 20)
                                    fieldIndex = fieldIndex + declength

                                Next
                            Catch exx As Exception

                            End Try

                        ' Status 04 gives an empty BalanceAmt rather than Nothing; other statuses
                        ' leave _BalanceAmt as it was.
                        Case "04" 'No Record found
                            _BalanceAmt = New BalanceAmt
                        Case Else

                    End Select

                Catch ex As Exception
                Finally
                    _IsProcessing = False
                End Try

            End If
        End If
    End Sub

    '----------------------------------------------------------------------------------------------------------
    '----------------------------------------------------------------------------------------------------------
    Public Shared Function CheckTNXDoesNotExist(ByRef SearchSocket As TELTANORProxy, ByVal TNXType As String, ByVal TNXNumber As String, ByRef InfoOut As String, Optional ByVal DiNo As String = "", Optional ByVal YrNo As String = "") As Boolean

        ' Returns True only when the server answers status 03 for this district, year, type and
        ' number. Each rejection returns False with the reason in InfoOut, except a busy refusal,
        ' which returns False and leaves InfoOut untouched.
        Dim RequestStr As String
        TNXType = TNXType.ToUpper
        ' The type is stored in _CheckTNXDoesNotExistMsg so ProcessCheckTNXDoesNotExist can read
        ' it for the status indicator before overwriting the field with the outcome.
        _CheckTNXDoesNotExistMsg = TNXType

        Select Case TNXType

            ' The same six types are listed in ProcessCheckTNXDoesNotExist; a type added here must
            ' be added there too for the status indicator to update.
            Case "PV", "TC", "CM", "LB", "RC", "EP"
                'This is OK
            Case Else
                InfoOut = "Invalid TNX Type (" & TNXType & ")"
                ' Cleared so that no stale type stays in the field after a rejected call.
                _CheckTNXDoesNotExistMsg = ""
                Return False
        End Select

        If IsNumeric(TNXNumber) = False Then
            InfoOut = "Invalid TNXNumber (" & TNXNumber & ")"
            Return False
        Else
            ' Numbers shorter than six digits are zero-padded, so "42" becomes "000042"; exactly
            ' six pass unchanged and more than six are rejected.
            Select Case TNXNumber.Length

                Case Is < 6
                    TNXNumber = TNXNumber.PadLeft(6, "0")
                Case Is > 6
                    InfoOut = "Invalid TNXNumber (" & TNXNumber & ")"
                    Return False

            End Select
        End If

        ' The optional default of "" is not numeric, so omitted arguments fall back to UserDiNo
        ' and UserYear.
        If IsNumeric(DiNo) = False Then
            DiNo = UserDiNo
        Else
            ' Numeric input goes through CInt first, so "5" and "05" both produce the same
            ' two-character value.
            DiNo = GetFixedLengthString(CInt(DiNo), 2, "0"c, False)
        End If
        If IsNumeric(YrNo) = False Then
            YrNo = UserYear
        Else
            YrNo = GetFixedLengthString(CInt(YrNo), 2, "0"c, False)
        End If

        Dim methodName = "GlobalServerCalls.CheckTNXDoesNotExist GLD.AP.GENERAL.10.09.00"

        If __ServerCallInProgress = True Then
            If DontWaitForServer = True OrElse _IsSearching OrElse _IsProcessing Then

                Return False
            Else
                ServerCallInProgressLogger(methodName & " waiting for an in-progress server call to complete", False, True)

                While __ServerCallInProgress = True
                    System.Windows.Forms.Application.DoEvents()
                End While

                ServerCallInProgressLogger(methodName & " is OK to continue", False, True)

            End If
        End If

        __ServerCallInProgress = True

        ServerCallInProgressLogger(methodName, True, False)

        ' Fields are concatenated with no separators: DiNo "05", YrNo "03", type "PV" and number
        ' "000042" give "0503PV000042".
        RequestStr = DiNo & YrNo & TNXType & TNXNumber

        ' This call waits in two phases, on _IsSearching until the reply arrives and then on
        ' _IsProcessing while the handler works; searching starts True here so the indicator shows
        ' it.
        _IsSearching = True
        _IsProcessing = False
        '-----------------------
        'Set the status indicator on the form
        '-----------------------
        UpdateSearchStatus(TNXType)
        '-------------------------------------------------
        'Use a message box loop to wait for the response
        '-----------------------------------------------------
        'ADD A HANDLER TO THE SERVER CALLBACK
        '-----------------------------------------------------
        AddHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf ProcessCheckTNXDoesNotExist
        Console.WriteLine("CheckTNXDoesNotExist: AddHandler ProcessCheckTNXDoesNotExist")
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Console.WriteLine("CheckTNXDoesNotExist: AddHandler HandleTimeout")

        Dim ti As New ServerTaskInfo(TELTANORModuleCode:="GLD",
                                     TELTANORAppCode:="AP",
                                     TELTANORTaskCode:="GENERAL")

        ' No Caching or ResetRecords is done for this call, because the handler reads only the
        ' header status and strInfo.
        SearchSocket.SendCommand(ti, New ServerCommandInfo(ti,
                                                           Command:="10",
                                                           Option1:="09",
                                                           Option2:="00",
                                                           WantsPaging:="N",
                                                           Parameters:=RequestStr))

        While _IsSearching = True
            System.Windows.Forms.Application.DoEvents()
        End While

        ' Normally already False, because the handler's Finally clears both flags before the first
        ' loop exits.
        While _IsProcessing = True
            System.Windows.Forms.Application.DoEvents()
        End While

        ' HandleTimeout is not removed here; ProcessCheckTNXDoesNotExist removes it when a
        ' matching reply arrives.
        __ServerCallInProgress = False

        ServerCallInProgressLogger(methodName, False, False)

        'The variable CheckTNXDoesNotExistMsg will be "does not exist" if this TNX
        'is available.
        If _CheckTNXDoesNotExistMsg <> "does not exist" Then
            InfoOut = _CheckTNXDoesNotExistMsg
            Return False
        Else
            Return True
        End If

    End Function

    '----------------------------------------------------------------------------------------------------------
    '----------------------------------------------------------------------------------------------------------
    Private Shared Sub ProcessCheckTNXDoesNotExist(ByVal sender As Object, ByRef MH As MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As ServerRequestStatus)

        Dim requestName As String

        requestName = "GLD.AP.GENERAL.10.09"

        If Trim(MH.strTask_App) & "." & _
                   Trim(MH.strTask_Module) & "." & _
                   Trim(MH.strTask_Task) & "." & _
                   MH.strCmd & "." & _
                   MH.strOption = requestName Then

            If (MH.strCmd = "10" And MH.strOption = "09") Then

                ' status_type captures the TNX type before the Select below replaces
                ' _CheckTNXDoesNotExistMsg with the outcome text.
                Dim SetStatusIndicator As Boolean = False
                Dim status_type As String = _CheckTNXDoesNotExistMsg

                Try

                    status_type = _CheckTNXDoesNotExistMsg
                    ' Only the six valid types turn the indicator updates on; if the field holds
                    ' anything else, both updates are skipped.
                    Select Case status_type

                        Case "PV", "TC", "CM", "LB", "RC", "EP"

                            SetStatusIndicator = True

                        Case Else
                    End Select

                    Console.WriteLine("ProcessCheckTNXDoesNotExist")

                    RemoveHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf ProcessCheckTNXDoesNotExist
                    Console.WriteLine("ProcessCheckTNXDoesNotExist: RemoveHandler ProcessCheckTNXDoesNotExist")

                    RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
                    Console.WriteLine("ProcessCheckTNXDoesNotExist: RemoveHandler HandleTimeout")

                    ' The flags move to processing, so the first wait loop in CheckTNXDoesNotExist
                    ' exits and the indicator switches from searching to processing.
                    _IsProcessing = True
                    _IsSearching = False

                    Console.WriteLine("ProcessCheckTNXDoesNotExist: _IsProcessing = True, _IsSearching = False")

                    '-----------------------
                    'Set the status indicator on the form
                    '-----------------------
                    If SetStatusIndicator = True Then

                        UpdateSearchStatus(status_type)

                    End If

                    Select Case MH.strStatus

                        Case "03" ' record does not exist yet, so ok
                            _CheckTNXDoesNotExistMsg = "does not exist"
                        Case "04"
                            ' For 04 the server text becomes the message, trimmed and ended with
                            ' ". ", and the caller passes it back through InfoOut.
                            _CheckTNXDoesNotExistMsg = strInfo.Trim & ". "
                        Case Else

                    End Select

                Catch ex As Exception
                    _IsSearching = False
                    _IsProcessing = False
                    Console.WriteLine("ProcessCheckTNXDoesNotExist: _IsSearching = False, _IsProcessing = False ex")

                Finally
                    ' Both flags are cleared on every path, so the caller's two wait loops end and
                    ' the second indicator update passes both flags as False.
                    _IsSearching = False
                    _IsProcessing = False
                    Console.WriteLine("ProcessCheckTNXDoesNotExist: _IsSearching = False, _IsProcessing = False Finally")
                    ' When strInfo is Nothing, the & operator treats it as an empty string, so
                    ' this line does not throw.
                    Console.WriteLine("ProcessCheckTNXDoesNotExist: status " & strInfo)

                    '-----------------------
                    'Set the status indicator on the form
                    '-----------------------
                    If SetStatusIndicator = True Then

                        UpdateSearchStatus(status_type)

                    End If


                End Try

            End If
        End If

    End Sub

    ''' <summary>
    ''' Passes the current _IsSearching and _IsProcessing values, so the indicator reflects whatever
    ''' flags are set at the moment of the call.
    ''' </summary>
    Protected Friend Shared Sub UpdateSearchStatus(ByVal TNXType As String)

        EntryPoint._mainForm.SetStatusIndicator(TNXType, _IsSearching, _IsProcessing)

    End Sub

    ''' <summary>
    ''' Fetches a district record for Di and Yr through EntryPoint._MySocketProxy rather than a
    ''' passed-in socket, using the same single-call guard and wait loop as the other calls.
    ''' </summary>
    Public Shared Function CallForDistrictRecord(ByVal Di As String, ByVal Yr As String) As TELTANORSystem.Databases.GLDSYS.DISTRICT

        Dim RequestStr As String
        Dim methodName = "GlobalServerCalls.CallForDistrictRecord GLD.GLD.GENERAL.04.06.00"

        If __ServerCallInProgress = True Then
            If DontWaitForServer = True OrElse _IsSearching OrElse _IsProcessing Then

                Return Nothing
            Else
                ServerCallInProgressLogger(methodName & " waiting for an in-progress server call to complete", False, True)

                While __ServerCallInProgress = True
                    System.Windows.Forms.Application.DoEvents()
                End While

                ServerCallInProgressLogger(methodName & " is OK to continue", False, True)

            End If
        End If

        __ServerCallInProgress = True

        ServerCallInProgressLogger(methodName, True, False)


        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
        EntryPoint._SCB.ResetRecords()
        AddHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf ProcessCallForDistrictRecord
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

        _IsProcessing = True

        ' Di is left-padded with zeros to three characters ("7" becomes "007") and followed by
        ' GetFullYear(Yr); a Di longer than three characters is sent unchanged.
        RequestStr = Di.PadLeft(3, "0") & GetFullYear(Yr)

        ' Preset so the caller gets an empty DISTRICT rather than a previous call's record, unless
        ' the reply handler assigns a new one.
        _District = New TELTANORSystem.Databases.GLDSYS.DISTRICT(Nothing)

        Dim ti As New ServerTaskInfo(TELTANORModuleCode:="GLD",
                                     TELTANORAppCode:="GLD",
                                     TELTANORTaskCode:="GENERAL")

        EntryPoint._MySocketProxy.SendCommand(ti, New ServerCommandInfo(ti,
                                                                        Command:="04",
                                                                        Option1:="06",
                                                                        Option2:="00",
                                                                        WantsPaging:="N",
                                                                        Parameters:=RequestStr))


        While _IsProcessing = True
            System.Windows.Forms.Application.DoEvents()
        End While

        __ServerCallInProgress = False

        RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

        ServerCallInProgressLogger(methodName, False, False)

        ' A refused call has already returned Nothing above; here the caller gets whichever
        ' DISTRICT _District holds once the wait loop ends.
        Return _District

    End Function

    'CurrentLineNumber data member stores the current line number.  This is used
    'in the asynchronous call to the server

End Class
