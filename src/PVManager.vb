' Sends PV record lookups, adds, changes and deletes to a server, plus a one-time separate-check
' query and a cached batch environment lookup. The lookup, add, change, delete and separate-check
' calls all work the same way. Each takes the application-wide __ServerCallInProgress flag,
' attaches a reply handler and HandleTimeout to _SCB, and sends its command. It then pumps
' Application.DoEvents until the handler or HandleTimeout clears _IsSearching or _IsProcessing,
' and the result comes back through a shared field. Add and change send the header, then the
' detail records in chunks, then a closing "03" command whose reply carries the outcome. Nested
' classes hold the fixed-width records and turn reply text into result objects.
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORNetBase.CoreRoutines
Imports TELTANORSystem.TELTANORNetBase.TELTANORClass
Imports TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures

Public Class PVManager
  ''' <summary>
  ''' Command "03" and the option codes form the last two parts of each task ID that the reply
  ''' handlers match; for example, a lookup reply must read GLD.AP.GENERAL.03.01. The handlers also
  ''' compare reply status codes against some of these constants, so "04" and "05" have a second
  ''' role as status values.
  ''' </summary>
  Private Const C_CMD_PV As String = "03"
  Private Const C_OPTION_SEARCH As String = "05"
  Private Const C_OPTION_RECORD As String = "01"
  Private Const C_OPTION_ADD As String = "02"
  Private Const C_OPTION_CHANGE As String = "03"
  Private Const C_OPTION_DELETE As String = "04"
  Private Const C_OPTION_SEPARATECHECK As String = "06"
  ''' <summary>
  ''' These are the busy flags that the public calls poll in their DoEvents loops. Only the reply
  ''' handlers and HandleTimeout clear them, and a new call that finds either one set gives up at
  ''' once.
  ''' </summary>
  Private Shared _IsSearching As Boolean
  Private Shared _IsProcessing As Boolean

  ''' <summary>
  ''' Each result field is reset to Nothing before its command is sent and filled only by the
  ''' matching handler. It stays Nothing after a timeout or an unrecognised reply, which is what the
  ''' public call then returns.
  ''' </summary>
  Private Shared _GetPVRecordResult As PVRecord
  Private Shared _AddPVRecordResult As AddPVRecordResult
  Private Shared _ChangePVRecordResult As ChangePVRecordResult
  Private Shared _DeletePVrecordResult As DeletePVRecordResult

  ''' <summary>
  ''' Needed holds the parsed answer. Received records that an answer was actually parsed, which is
  ''' what lets the first function cache it.
  ''' </summary>
  Private Shared _SeperateCheckNeeded As Boolean
  Private Shared _SeperateCheckReceived As Boolean
  ''' <summary>
  ''' Sends option 06 with empty parameters and returns the server's yes/no answer. It returns False
  ''' when it gives up because a call is busy, on a timeout, or when no "03" reply is parsed.
  ''' </summary>
  Public Shared Function IsSeparateCheckNeeded(ByRef SearchSocket As TELTANORSocketProxy) As Boolean
    ' The flag is set only once a reply has been parsed, so from then on every later call returns
    ' the cached _SeperateCheckNeeded without contacting the server.
    Static alreadyBeenHere As Boolean = False
    If alreadyBeenHere Then Return _SeperateCheckNeeded

    Dim EntryParms As String = ""

    'exit if previous server call still in progress
    Dim sFuncName As String = "PVManager.IsSeparateCheckNeeded GLD.AP.GENERAL.03.06.00"
    ' __ServerCallInProgress lets only one server call run at a time across the application. With
    ' DontWaitForServer set, or while this manager's own call is the one running, the call gives up
    ' at once and returns False. The add, change and delete calls below give up the same way.
    If __ServerCallInProgress Then
      If DontWaitForServer OrElse _IsSearching OrElse _IsProcessing Then
        Return False
      Else
        ServerCallInProgressLogger(sFuncName & " waiting for an in-progress server call to complete", False, True)
        While __ServerCallInProgress
          Application.DoEvents()
        End While
        ServerCallInProgressLogger(sFuncName & " is OK to continue", False, True)
      End If
    End If

    ' The flag is set before anything is sent, and the Finally below clears it even if sending
    ' throws, so one failed call does not block every later call.
    __ServerCallInProgress = True
    ServerCallInProgressLogger(sFuncName, True, False)
    Try
    ' Record caching lets the handler read the reply through _SCB.Records. ResetRecords drops any
    ' records left from an earlier reply so they cannot be mistaken for this one.
    _SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
    _SCB.ResetRecords()
    _SCB.SuppressStatus = True
    ' Both handlers are attached before the command goes out. Whichever fires first detaches them,
    ' so a late reply or timeout for this request is not handled twice.
    AddHandler _SCB.NotifyReceiveComplete, AddressOf ProcessIsSeparateCheckNeeded
    AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

    _IsProcessing = True
    _SeperateCheckNeeded = False
    _SeperateCheckReceived = False
    Dim ServerTask As New ServerTaskInfo("GLD", "AP", "GENERAL")
    ' The reply for this command is expected under task GLD.AP.GENERAL with command 03 and option
    ' 06, which the handler checks before doing anything else.
    SearchSocket.SendCommand(ServerTask, New ServerCommandInfo(ServerTask, C_CMD_PV, C_OPTION_SEPARATECHECK, "00", "N", EntryParms))

    ' This loop has no time limit of its own. It ends only when ProcessIsSeparateCheckNeeded or
    ' HandleTimeout clears _IsProcessing, and DoEvents lets those events run meanwhile.
    While _IsProcessing
      Application.DoEvents()
    End While

    Finally
      __ServerCallInProgress = False
      ServerCallInProgressLogger(sFuncName, False, False)
    End Try
    ' The cache is set only if an answer was parsed. After a timeout or an empty reply, the next
    ' call asks the server again.
    alreadyBeenHere = _SeperateCheckReceived
    Return _SeperateCheckNeeded
  End Function

  ''' <summary>
  ''' Rebuilds the task ID from the trimmed header parts; for example, "GLD ", "AP", "GENERAL",
  ''' "03", "06" becomes "GLD.AP.GENERAL.03.06". A reply for any other task returns early and leaves
  ''' both handlers attached for the reply still expected.
  ''' </summary>
  Private Shared Sub ProcessIsSeparateCheckNeeded(ByVal sender As Object,
                                           ByRef MH As TELTANORSocketProxy.MessageHeaderNET,
                                           ByVal strInfo As String,
                                           ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
    Const TaskID As String = "GLD.AP.GENERAL.03.06"
    Dim taskReceived As String = Trim(MH.strTask_App) & "." & Trim(MH.strTask_Module) & "." & Trim(MH.strTask_Task) & "." & MH.strCmd & "." & MH.strOption

    If taskReceived <> TaskID Then Exit Sub
    If MH.strCmd <> C_CMD_PV Or MH.strOption <> C_OPTION_SEPARATECHECK Then Exit Sub

    RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessIsSeparateCheckNeeded
    RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
    Try
      ' Only status "03" is parsed. Any other status reaches the Finally with _SeperateCheckNeeded
      ' still False and _SeperateCheckReceived still False, so the answer is not cached.
      Select Case MH.strStatus
        Case "03"
          Dim records() As String = _SCB.Records
          If records Is Nothing Then
            _IsProcessing = False
            Exit Sub
          End If
          ' Only the first cached record is read. Its trimmed text goes through HPYesNoToBoolean.
          _SeperateCheckNeeded = HPYesNoToBoolean(Trim(records(0)))
          _SeperateCheckReceived = True
          _IsProcessing = False
          Exit Sub
      End Select

    Catch ex As Exception

    Finally
      ' Clearing the flag here covers every path, including exceptions swallowed by the empty
      ' Catch. A matching reply therefore always releases the waiting loop.
      _IsProcessing = False
    End Try
  End Sub
  ''' <summary>
  ''' Holds the first environment returned by the server once a lookup has succeeded.
  ''' </summary>
  Private Shared _batchEnvironment As GlobalServerCalls.BatchEnvironment
  ''' <summary>
  ''' Calls GlobalServerCalls directly through _MySocketProxy with the user's UserDiNo and UserYear.
  ''' It does not touch __ServerCallInProgress or _SCB. An empty result array makes the (0) index
  ''' throw, so that case also ends in the Catch.
  ''' </summary>
  Public Shared Function GetBatchEnvironment() As GlobalServerCalls.BatchEnvironment
    Static alreadyBeenHere As Boolean = False
    If alreadyBeenHere Then Return _batchEnvironment

    Try
      ' Only the first environment returned is kept. Any failure returns Nothing without setting
      ' the flag, so a later call asks the server again.
      _batchEnvironment = GlobalServerCalls.GetBatchEnvironments(_MySocketProxy, New GlobalServerCalls.GetBatchEnvironmentParms(UserDiNo, UserYear, False))(0)
      alreadyBeenHere = True
    Catch ex As Exception
      _batchEnvironment = Nothing
    End Try

    Return _batchEnvironment
  End Function
  ''' <summary>
  ''' Fired by _SCB when the server does not answer in time. It detaches every reply handler this
  ''' class may have attached, each in its own Try so one failed removal does not skip the rest. It
  ''' then clears both busy flags, which ends whichever waiting loop is running; the public call
  ''' returns its result field, still Nothing (or False for the separate check).
  ''' </summary>
  Private Shared Sub HandleTimeout(ByVal sender As Object)
    Try : RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessIsSeparateCheckNeeded : Catch : End Try
    Try : RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetPVRecord : Catch : End Try
    Try : RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessAddPVRecord : Catch : End Try
    Try : RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessChangePVRecord : Catch : End Try
    Try : RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessDeletePVRecord : Catch : End Try
    Try : RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout : Catch : End Try
    _IsSearching = False
    _IsProcessing = False
  End Sub
  ''' <summary>
  ''' Returns the header and details for the key built from Spec. It returns Nothing when it gives
  ''' up because a call is busy, on a timeout, or when the reply is not a usable status "03".
  ''' </summary>
  Public Shared Function GetPVRecord(ByRef SearchSocket As TELTANORSocketProxy,
                                     ByVal Spec As PVRecordRequestParms) As PVRecord

    ' The lookup key is the fixed 10-character string from PVRecordRequestParms.ToString, sent as
    ' the command data.
    Dim EntryParms As String = Spec.ToString

    'exit if previous server call still in progress, or if this manager's own call is the one running
    Dim sFuncName As String = "PVManager.GetPVRecord GLD.AP.GENERAL.03.01.00"
    If __ServerCallInProgress Then
      If DontWaitForServer OrElse _IsSearching OrElse _IsProcessing Then
        Return Nothing
      Else
        ServerCallInProgressLogger(sFuncName & " waiting for an in-progress server call to complete", False, True)
        While __ServerCallInProgress
          Application.DoEvents()
        End While
        ServerCallInProgressLogger(sFuncName & " is OK to continue", False, True)
      End If
    End If

    __ServerCallInProgress = True
    ServerCallInProgressLogger(sFuncName, True, False)
    Try
    _SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
    _SCB.ResetRecords()
    _SCB.SuppressStatus = True
    AddHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetPVRecord
    AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

    ' _IsSearching covers the wait for the reply. The handler then switches to _IsProcessing while
    ' it parses, which is why two loops follow in this order.
    _IsSearching = True
    _GetPVRecordResult = Nothing
    Dim ServerTask As New ServerTaskInfo("GLD", "AP", "GENERAL")
    SearchSocket.SendCommand(ServerTask, New ServerCommandInfo(ServerTask, C_CMD_PV, C_OPTION_RECORD, "00", "N", EntryParms))

    While _IsSearching
      Application.DoEvents()
    End While

    While _IsProcessing
      Application.DoEvents()
    End While

    Finally
      __ServerCallInProgress = False
      ServerCallInProgressLogger(sFuncName, False, False)
    End Try
    Return _GetPVRecordResult

  End Function

  ''' <summary>
  ''' Parses a lookup reply into _GetPVRecordResult. The first cached record is the header, and the
  ''' remaining records hold the detail data.
  ''' </summary>
  Private Shared Sub ProcessGetPVRecord(ByVal sender As Object,
                                         ByRef MH As TELTANORSocketProxy.MessageHeaderNET,
                                         ByVal strInfo As String,
                                         ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
    Const TaskID As String = "GLD.AP.GENERAL.03.01"
    Dim taskReceived As String = Trim(MH.strTask_App) & "." & Trim(MH.strTask_Module) & "." & Trim(MH.strTask_Task) & "." & MH.strCmd & "." & MH.strOption

    If taskReceived <> TaskID Then Exit Sub
    If MH.strCmd <> C_CMD_PV Or MH.strOption <> C_OPTION_RECORD Then Exit Sub

    Try
      RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetPVRecord
      RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

      ' _IsProcessing is set before _IsSearching is cleared, so a caller leaving the first loop
      ' finds the second loop's flag already set.
      _IsProcessing = True
      _IsSearching = False

      Select Case MH.strStatus
        Case "03"
          Dim records() As String = _SCB.Records
          ' A missing first record means there is no header. The result stays Nothing.
          If records(LBound(records)) Is Nothing Then
            _IsProcessing = False
            Exit Sub
          End If
          ' PVHeaderRecord.Parse returns Nothing on bad text rather than throwing, so HeaderRecord
          ' can be Nothing even on status "03".
          Dim hdrRecord As PVHeaderRecord = PVHeaderRecord.Parse(records(0))
          ' For example, 3 cached records give 1 header and 2 detail strings, which are copied
          ' into TempRecords(0) and TempRecords(1).
          Dim detailRecordCount As Integer = records.Length - 1
          Dim detailRecords() As PVDetailRecord = Nothing
          If detailRecordCount > 0 Then
            Dim TempRecords(detailRecordCount - 1) As String
            System.Array.Copy(records, 1, TempRecords, 0, detailRecordCount)
            ' The copied strings go to SplitRecords with PVDetailRecord.SIZE, and each string it
            ' returns is parsed as one detail record.
            Dim StringRecords() As String = SplitRecords(TempRecords, PVDetailRecord.SIZE, False)
            For K As Integer = 0 To StringRecords.Length - 1
              ' The array grows by one slot per parsed record. With no detail strings it stays
              ' Nothing, so callers must allow DetailRecords to be Nothing.
              ReDim Preserve detailRecords(K)
              detailRecords(K) = PVDetailRecord.Parse(StringRecords(K))
            Next
          End If
          _GetPVRecordResult = New PVRecord
          With _GetPVRecordResult
            .HeaderRecord = hdrRecord
            .DetailRecords = detailRecords
          End With
          _IsProcessing = False
          Exit Sub

        ' A status equal to "04" produces no result. GetPVRecord then returns Nothing.
        Case C_OPTION_DELETE
          _IsProcessing = False
      End Select

    Catch ex As Exception

    Finally
      ' Both flags are cleared on every exit so that GetPVRecord's two loops always end.
      _IsSearching = False
      _IsProcessing = False
    End Try
  End Sub
  ''' <summary>
  ''' The checks below throw before the busy flag is taken, so an incomplete record never reaches
  ''' the server. A record must have a header and at least one detail. It sends through
  ''' _MySocketProxy and returns Nothing when it gives up because a call is busy, on a timeout, or
  ''' when the reply status is not recognised.
  ''' </summary>
  Public Shared Function AddPVRecord(ByVal thePVRecord As PVRecord, ByVal balChkWarningFlag As String, ByVal [override] As Boolean) As AddPVRecordResult

    If thePVRecord Is Nothing Then Throw New Exception("The PV record is invalid or empty")
    If thePVRecord.HeaderRecord Is Nothing Then Throw New Exception("The PV header record is invalid or empty")
    If thePVRecord.DetailRecords Is Nothing Then Throw New Exception("The PV detail record is invalid or empty")
    If thePVRecord.DetailRecords.Length < 1 Then Throw New Exception("The PV detail record is invalid or empty")

    Dim sFuncName As String = "PVManager.AddPVRecord GLD.AP.GENERAL.03.02.01"
    If __ServerCallInProgress Then
      If DontWaitForServer OrElse _IsSearching OrElse _IsProcessing Then
        Return Nothing
      Else
        ServerCallInProgressLogger(sFuncName & " waiting for an in-progress server call to complete", False, True)
        While __ServerCallInProgress
          Application.DoEvents()
        End While
        ServerCallInProgressLogger(sFuncName & " is OK to continue", False, True)
      End If
    End If

    __ServerCallInProgress = True
    ServerCallInProgressLogger(sFuncName, True, False)
    Try

    '===================================================================================================
    'The maximum allowed string size per server command is 8000
    '===================================================================================================
    Dim sb As New System.Text.StringBuilder(188) 'must initialize the buffer; otherwise it may be too small and cause problem
    With sb
      ' The header message is the header's text, a space, and the override flag as yes/no text. It
      ' is sent with sub-option 01.
      .Append(thePVRecord.HeaderRecord.Value.AsString(_MySocketProxy.ServerDataType))
      .Append(Space(1))
      .Append(BooleanToHPYesNo([override], False))
    End With
    Dim sBefore As String = sb.ToString

    'send the header line first
    Dim ServerTask As New ServerTaskInfo("GLD", "AP", "GENERAL")
    ' No reply handler is attached yet. Replies to the header and detail messages are not awaited;
    ' only the reply to the closing "03" command is.
    _MySocketProxy.SendCommand(ServerTask, New ServerCommandInfo(ServerTask, C_CMD_PV, C_OPTION_ADD, C_OPTION_RECORD, "N", sBefore))

    'build the account detail lines and send it to server.
    '=========================================================================================================================
    'The detail account lines must be sent with option '02' to server.
    'The Header Line must be sent on a Separate message with option '01'
    'after Each account line has been sent the server must be informed of a '00' (Add to server NOT commit to batch)
    'when all the distribution lines have been sent '03' command will be sent to Server with the Original command. (00's >>> 03)
    '=========================================================================================================================
    sb = New System.Text.StringBuilder
    For Each dr As PVDetailRecord In thePVRecord.DetailRecords
      sb.Append(dr.Value.AsString(_MySocketProxy.ServerDataType))
    Next
    Dim sAfter As String = sb.ToString

    ' Messages hold only whole detail records. For a SIZE of 150, floor(8000 / 150) = 53 records,
    ' so each chunk is at most 7950 characters.
    Dim NbrAllowableRecordsPerMsg As Integer = System.Math.Floor(8000 / PVDetailRecord.SIZE)
    Dim allowableLength As Integer = PVDetailRecord.SIZE * NbrAllowableRecordsPerMsg
    Dim strMsgArray() As String = SplitStringIntoFixedSizeStringArray(sAfter, allowableLength)

    Dim record As New ServerCommandInfo
    For Each item As String In strMsgArray
      ' This is the record count for the chunk. For example, 63 records of SIZE 150 arrive as one
      ' 7950-character chunk and one 1500-character chunk, counted as 53 and 10.
      Dim NbrRecsInString As Integer = CInt(item.Length / PVDetailRecord.SIZE)
      record = New ServerCommandInfo(ServerTask, C_CMD_PV, C_OPTION_ADD, C_OPTION_ADD, "N", item)
      ' The count travels in NumberOfRecords as a four-character string built with "0" fill.
      record.NumberOfRecords = GetFixedLengthString(NbrRecsInString.ToString, 4, "0"c, False)
      _MySocketProxy.SendCommand(ServerTask, record)
    Next

    'then send the final add command
    _SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
    _SCB.ResetRecords()
    _SCB.SuppressStatus = True
    AddHandler _SCB.NotifyReceiveComplete, AddressOf ProcessAddPVRecord
    AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

    _AddPVRecordResult = Nothing
    _IsProcessing = True

    ' The closing command repeats option 02 with sub-option "03" and a single space as data. Its
    ' reply carries the PV number or the errors.
    _MySocketProxy.SendCommand(ServerTask,
                               New ServerCommandInfo(ServerTask, C_CMD_PV, C_OPTION_ADD, "03", "N", " "))

    While _IsProcessing
      Application.DoEvents()
    End While

    Finally
      __ServerCallInProgress = False
      ServerCallInProgressLogger(sFuncName, False, False)
    End Try
    Return _AddPVRecordResult

  End Function

  ''' <summary>
  ''' Maps the reply status to a result. "03" is success, "04" is failure with parsed errors, and
  ''' "05" is success with warnings. With any other status, or with no cached records,
  ''' _AddPVRecordResult stays Nothing.
  ''' </summary>
  Private Shared Sub ProcessAddPVRecord(ByVal sender As Object,
                                         ByRef MH As TELTANORSocketProxy.MessageHeaderNET,
                                         ByVal strInfo As String,
                                         ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
    Const TaskID As String = "GLD.AP.GENERAL.03.02"
    Dim taskReceived As String = Trim(MH.strTask_App) & "." & Trim(MH.strTask_Module) & "." & Trim(MH.strTask_Task) & "." & MH.strCmd & "." & MH.strOption

    If taskReceived <> TaskID Then Exit Sub
    If MH.strCmd <> C_CMD_PV Or MH.strOption <> C_OPTION_ADD Then Exit Sub

    Try
      RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessAddPVRecord
      RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

      Dim records() As String = _SCB.Records
      If records Is Nothing Then
        _IsProcessing = False
        Exit Sub
      End If

      Select Case MH.strStatus
        Case "03"
          _AddPVRecordResult = New AddPVRecordResult(records, True, False)
        Case C_OPTION_DELETE
          _AddPVRecordResult = New AddPVRecordResult(records, False, False)
        Case C_OPTION_SEARCH
          _AddPVRecordResult = New AddPVRecordResult(records, True, True)
        Case Else
          _IsProcessing = False
      End Select

    Catch ex As Exception

    Finally
      _IsProcessing = False
    End Try
  End Sub
  ''' <summary>
  ''' Follows the same header, chunked details and closing "03" sequence as AddPVRecord, but uses
  ''' option 03 throughout. It returns Nothing when it gives up because a call is busy, on a
  ''' timeout, or when the reply status is not recognised.
  ''' </summary>
  Public Shared Function ChangePVRecord(ByVal thePVRecord As PVRecord, ByVal balChkWarningFlag As String, ByVal [override] As Boolean) As ChangePVRecordResult

    If thePVRecord Is Nothing Then Throw New Exception("The PV record is invalid or empty")
    If thePVRecord.HeaderRecord Is Nothing Then Throw New Exception("The PV header record is invalid or empty")
    If thePVRecord.DetailRecords Is Nothing Then Throw New Exception("The PV detail record is invalid or empty")
    If thePVRecord.DetailRecords.Length < 1 Then Throw New Exception("The PV detail record is invalid or empty")

    Dim sFuncName As String = "PVManager.ChangePVRecord GLD.AP.GENERAL.03.03.01"
    If __ServerCallInProgress Then
      If DontWaitForServer OrElse _IsSearching OrElse _IsProcessing Then
        Return Nothing
      Else
        ServerCallInProgressLogger(sFuncName & " waiting for an in-progress server call to complete", False, True)
        While __ServerCallInProgress
          Application.DoEvents()
        End While
        ServerCallInProgressLogger(sFuncName & " is OK to continue", False, True)
      End If
    End If

    __ServerCallInProgress = True
    ServerCallInProgressLogger(sFuncName, True, False)
    Try

    '===================================================================================================
    'The maximum allowed string size per server command is 8000
    '===================================================================================================
    Dim sb As New System.Text.StringBuilder(188) 'must initialize the buffer; otherwise it may be too small and cause problem
    With sb
      .Append(thePVRecord.HeaderRecord.Value.AsString(_MySocketProxy.ServerDataType))
      .Append(Space(1))
      .Append(BooleanToHPYesNo([override], False))
    End With
    Dim sBefore As String = sb.ToString

    'send the header line first
    Dim ServerTask As New ServerTaskInfo("GLD", "AP", "GENERAL")
    ' The header goes out with option 03 and sub-option 01, followed by the detail chunks with
    ' sub-option 02.
    _MySocketProxy.SendCommand(ServerTask, New ServerCommandInfo(ServerTask, C_CMD_PV, C_OPTION_CHANGE, C_OPTION_RECORD, "N", sBefore))

    'build the account detail lines and send it to server.
    '=========================================================================================================================
    'The detail account lines must be sent with option '02' to server.
    'The Header Line must be sent on a Separate message with option '01'
    'after Each account line has been sent the server must be informed of a '00' (Add to server NOT commit to batch)
    'when all the distribution lines have been sent '03' command will be sent to Server with the Original command. (00's >>> 03)
    '=========================================================================================================================
    sb = New System.Text.StringBuilder
    For Each dr As PVDetailRecord In thePVRecord.DetailRecords
      sb.Append(dr.Value.AsString(_MySocketProxy.ServerDataType))
    Next
    Dim sAfter As String = sb.ToString

    Dim NbrAllowableRecordsPerMsg As Integer = System.Math.Floor(8000 / PVDetailRecord.SIZE)
    Dim allowableLength As Integer = PVDetailRecord.SIZE * NbrAllowableRecordsPerMsg
    Dim strMsgArray() As String = SplitStringIntoFixedSizeStringArray(sAfter, allowableLength)

    Dim record As New ServerCommandInfo
    For Each item As String In strMsgArray
      Dim NbrRecsInString As Integer = CInt(item.Length / PVDetailRecord.SIZE)
      record = New ServerCommandInfo(ServerTask, C_CMD_PV, C_OPTION_CHANGE, C_OPTION_ADD, "N", item)
      record.NumberOfRecords = GetFixedLengthString(NbrRecsInString.ToString, 4, "0"c, False)
      _MySocketProxy.SendCommand(ServerTask, record)
    Next

    'then send the final add command
    _SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
    _SCB.ResetRecords()
    _SCB.SuppressStatus = True
    AddHandler _SCB.NotifyReceiveComplete, AddressOf ProcessChangePVRecord
    AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

    _ChangePVRecordResult = Nothing
    _IsProcessing = True
    ' The closing command carries option 03 and sub-option "03" with a single space as data.
    ' ProcessChangePVRecord reads its reply.
    record = New ServerCommandInfo(ServerTask, C_CMD_PV, C_OPTION_CHANGE, "03", "N", " ")
    _MySocketProxy.SendCommand(ServerTask, record)

    While _IsProcessing
      Application.DoEvents()
    End While

    Finally
      __ServerCallInProgress = False
      ServerCallInProgressLogger(sFuncName, False, False)
    End Try
    Return _ChangePVRecordResult

  End Function

  ''' <summary>
  ''' Uses the same status mapping as ProcessAddPVRecord. C_OPTION_CHANGE, C_OPTION_DELETE and
  ''' C_OPTION_SEARCH compare the status against "03", "04" and "05".
  ''' </summary>
  Private Shared Sub ProcessChangePVRecord(ByVal sender As Object,
                                         ByRef MH As TELTANORSocketProxy.MessageHeaderNET,
                                         ByVal strInfo As String,
                                         ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
    Const TaskID As String = "GLD.AP.GENERAL.03.03"
    Dim taskReceived As String = Trim(MH.strTask_App) & "." & Trim(MH.strTask_Module) & "." & Trim(MH.strTask_Task) & "." & MH.strCmd & "." & MH.strOption

    If taskReceived <> TaskID Then Exit Sub
    If MH.strCmd <> C_CMD_PV Or MH.strOption <> C_OPTION_CHANGE Then Exit Sub

    Try
      RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessChangePVRecord
      RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

      Dim records() As String = _SCB.Records
      If records Is Nothing Then
        _IsProcessing = False
        Exit Sub
      End If

      Select Case MH.strStatus
        Case C_OPTION_CHANGE
          _ChangePVRecordResult = New ChangePVRecordResult(records, True, False)
        Case C_OPTION_DELETE
          _ChangePVRecordResult = New ChangePVRecordResult(records, False, False)
        Case C_OPTION_SEARCH
          _ChangePVRecordResult = New ChangePVRecordResult(records, True, True)
        Case Else
          _IsProcessing = False
      End Select

    Catch ex As Exception

    Finally
      _IsProcessing = False
    End Try
  End Sub

  ''' <summary>
  ''' The parts are joined without padding. District "12", year "34" and number "000123" give
  ''' "1234PV000123", so the caller must supply parts of the widths the server expects. It sends
  ''' option 04 with sub-option 01 and returns Nothing when it gives up because a call is busy, on a
  ''' timeout, or when the reply status is not recognised.
  ''' </summary>
  Public Shared Function DeletePVRecord(ByVal dist As String, ByVal year As String, pvNumber As String) As DeletePVRecordResult
    Dim EntryParms As String = dist & year & "PV" & pvNumber
    Dim sFuncName As String = "PVManager.DeletePVRecord GLD.AP.GENERAL.03.04.01"

    If __ServerCallInProgress Then
      If DontWaitForServer OrElse _IsSearching OrElse _IsProcessing Then
        Return Nothing
      Else
        ServerCallInProgressLogger(sFuncName & " waiting for an in-progress server call to complete", False, True)
        While __ServerCallInProgress
          Application.DoEvents()
        End While
        ServerCallInProgressLogger(sFuncName & " is OK to continue", False, True)
      End If
    End If

    __ServerCallInProgress = True
    ServerCallInProgressLogger(sFuncName, True, False)
    Try
    _SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
    _SCB.ResetRecords()
    _SCB.SuppressStatus = True
    AddHandler _SCB.NotifyReceiveComplete, AddressOf ProcessDeletePVRecord
    AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

    _DeletePVrecordResult = Nothing
    _IsProcessing = True

    Dim ServerTask As New ServerTaskInfo("GLD", "AP", "GENERAL")
    _MySocketProxy.SendCommand(ServerTask,
                               New ServerCommandInfo(ServerTask, C_CMD_PV, C_OPTION_DELETE, C_OPTION_RECORD, "Y", EntryParms))

    While _IsProcessing
      Application.DoEvents()
    End While

    Finally
      __ServerCallInProgress = False
      ServerCallInProgressLogger(sFuncName, False, False)
    End Try
    Return _DeletePVrecordResult
  End Function
  ''' <summary>
  ''' Unlike the other handlers, this one reads the message text in strInfo rather than
  ''' _SCB.Records. A status other than "03" or "04" leaves the result Nothing, but _IsProcessing is
  ''' still cleared.
  ''' </summary>
  Private Shared Sub ProcessDeletePVRecord(ByVal sender As Object,
                                         ByRef MH As TELTANORSocketProxy.MessageHeaderNET,
                                         ByVal strInfo As String,
                                         ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
    Const TaskID As String = "GLD.AP.GENERAL.03.04"
    Dim taskReceived As String = Trim(MH.strTask_App) & "." & Trim(MH.strTask_Module) & "." & Trim(MH.strTask_Task) & "." & MH.strCmd & "." & MH.strOption

    If taskReceived = TaskID Then
      If MH.strCmd = C_CMD_PV And MH.strOption = C_OPTION_DELETE Then
        RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessDeletePVRecord
        RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Select Case MH.strStatus
          Case "03"
            _DeletePVrecordResult = New DeletePVRecordResult(True, Nothing)
          Case C_OPTION_DELETE
            ' On failure the trimmed reply text becomes the error message shown by
            ' DeletePVRecordResult.ToString.
            _DeletePVrecordResult = New DeletePVRecordResult(False, Trim(strInfo))
        End Select
        _IsProcessing = False
      End If
    End If
  End Sub


  ''' <summary>
  ''' Wraps one D_AP_HEADER value, converted to and from text according to
  ''' _MySocketProxy.ServerDataType.
  ''' </summary>
  Public NotInheritable Class PVHeaderRecord
    Public Sub New()
      Me.Value = New TELTANORSystem.Databases.GLDSYS.D_AP_HEADER(Nothing)
    End Sub

    Public Shared Function Parse(ByVal theString As String) As PVHeaderRecord
      Dim newObj As New PVHeaderRecord
      Try
        ' Any conversion error makes Parse return Nothing instead of a partly filled header.
        newObj.Value = newObj.Value.FromString(theString, _MySocketProxy.ServerDataType)
      Catch ex As Exception
        Return Nothing
      End Try
      Return newObj
    End Function

    Public Property Value As TELTANORSystem.Databases.GLDSYS.D_AP_HEADER
    ''' <summary>
    ''' Being a Shared ReadOnly field, SIZE is evaluated once, when the class is first initialised.
    ''' It reflects the server data type at that moment.
    ''' </summary>
    Public Shared ReadOnly SIZE As Integer = TELTANORSystem.Databases.GLDSYS.D_AP_HEADER.GetSize(_MySocketProxy.ServerDataType)
  End Class

  ''' <summary>
  ''' Wraps one D_AP_DETAIL value. Add, change and lookup rely on SIZE to split detail text into
  ''' whole records.
  ''' </summary>
  Public NotInheritable Class PVDetailRecord
    Public Sub New()
      Me.Value = New TELTANORSystem.Databases.GLDSYS.D_AP_DETAIL(Nothing)
    End Sub

    Public Shared Function Parse(ByVal theString As String) As PVDetailRecord
      Dim newObj As New PVDetailRecord
      Try
        newObj.Value = newObj.Value.FromString(theString, _MySocketProxy.ServerDataType)
      Catch ex As Exception
        Return Nothing
      End Try
      Return newObj
    End Function

    Public Property Value As TELTANORSystem.Databases.GLDSYS.D_AP_DETAIL
    Public Shared ReadOnly SIZE As Integer = TELTANORSystem.Databases.GLDSYS.D_AP_DETAIL.GetSize(_MySocketProxy.ServerDataType)
  End Class

  ''' <summary>
  ''' A new PVRecord starts with one empty header and one empty detail, so it already passes the
  ''' non-empty checks in AddPVRecord and ChangePVRecord.
  ''' </summary>
  Public Class PVRecord
    Public Property HeaderRecord As PVHeaderRecord
    Public Property DetailRecords As PVDetailRecord()
    Public Sub New()
      Me.HeaderRecord = New PVHeaderRecord
      Me.DetailRecords = New PVDetailRecord() {New PVDetailRecord}
    End Sub
  End Class

  ''' <summary>
  ''' Builds the 10-character lookup key. The private parameterless constructor forces callers to
  ''' supply all three parts.
  ''' </summary>
  Public NotInheritable Class PVRecordRequestParms
    Private Sub New()
    End Sub
    Public Sub New(ByVal dist As String, ByVal year As String, ByVal pvNumber As String)
      ' VB names are case-insensitive, so these assignments set the backing fields of the ReadOnly
      ' auto-properties District, Year and PVNumber.
      Me._district = dist
      Me._year = year
      Me._pvNumber = pvNumber
    End Sub
    Public Overrides Function ToString() As String
      Dim sb As New System.Text.StringBuilder(PVRecordRequestParms.SIZE) 'must initialize the buffer; otherwise it may be too small and cause problem
      With sb
        ' The layout is 2 characters of district, 2 of year and 6 of PV number, which matches SIZE
        ' = 10.
        .Append(GetFixedLengthString(Me.District, 2, "0"c, False))
        .Append(GetFixedLengthString(Me.Year, 2, "0"c, False))
        ' A blank or whitespace-only number becomes six spaces rather than being filled with "0".
        If String.IsNullOrEmpty(Trim(Me.PVNumber)) Then
          .Append(Space(6))
        Else
          .Append(GetFixedLengthString(Me.PVNumber, 6, "0"c, False))
        End If
      End With
      Return sb.ToString
    End Function
    Public ReadOnly Property District As String
    Public ReadOnly Property PVNumber As String
    Public ReadOnly Property Year As String
    Public Shared ReadOnly SIZE As Integer = 10
  End Class

  ''' <summary>
  ''' Parses one server error entry of 86 characters: a 4-character line number, a 2-character error
  ''' number and an 80-character message.
  ''' </summary>
  Public Class CommitErrorDef
    Public Shared ReadOnly SIZE As Integer = 86

    Private _lineNumber As String = Nothing
    Private _errorNumber As String = Nothing
    Private _errorMessage As String = Nothing

    Public Overrides Function ToString() As String
      Dim sb As New System.Text.StringBuilder
      sb.Append("Line ")
      sb.Append(String.Format("{0:0}", Val(Trim(_lineNumber))) & ": ")
      sb.Append(ShrinkMessage(Trim(_errorMessage)))
      sb.Append("   (" & String.Format("{0:0}", Val(Trim(_errorNumber))) & ")")
      Return sb.ToString
    End Function
    ''' <summary>
    ''' Drops NUL characters and collapses each run of spaces into one; for example, "A   B" becomes
    ''' "A B". A NUL between two spaces does not break the run, so "A " &amp; Chr(0) &amp; " B" also
    ''' becomes "A B". Any exception returns the input unchanged.
    ''' </summary>
    Private Function ShrinkMessage(ByVal mess As String) As String
      Dim singleSpace As String = ""
      Dim prevCharIsSpace As Boolean = False
      Try
        For K As Integer = 0 To mess.Length - 1
          If mess.Substring(K, 1) = Chr(0) Then Continue For 'remove the null characters
          If mess.Substring(K, 1) <> " " Then
            singleSpace &= mess.Substring(K, 1)
            prevCharIsSpace = False
          Else
            If Not prevCharIsSpace Then singleSpace &= " " 'keep single spaces
            prevCharIsSpace = True
          End If
        Next
        Return singleSpace
      Catch ex As Exception
        Return mess
      End Try
    End Function
    Public Sub New(ByVal str As String)
      If Not String.IsNullOrEmpty(Trim(str)) Then
        Try
          _lineNumber = str.Substring(0, 4)
          _errorNumber = str.Substring(4, 2)
          _errorMessage = str.Substring(6, 80)
        Catch ex As Exception
          _lineNumber = "0"
          _errorNumber = "0"
          _errorMessage = Trim(str)
        End Try
      End If
    End Sub
    Public Shared Function Parse(ByVal str As String) As CommitErrorDef
      Return New CommitErrorDef(str)
    End Function
    ''' <summary>
    ''' Cuts the text into 86-character entries; for example, 172 characters give two CommitErrorDef
    ''' objects. Blank input returns Nothing rather than an empty array.
    ''' </summary>
    Public Shared Function ParseMultiple(ByVal str As String) As CommitErrorDef()
      If String.IsNullOrEmpty(Trim(str)) Then Return Nothing
      Dim strMsgArray() As String = SplitStringIntoFixedSizeStringArray(str, CommitErrorDef.SIZE)
      If strMsgArray Is Nothing Then Return Nothing
      Dim x(strMsgArray.Length - 1) As CommitErrorDef
      For K As Integer = 0 To strMsgArray.Length - 1
        x(K) = New CommitErrorDef(strMsgArray(K))
      Next
      Return x
    End Function
  End Class
  ''' <summary>
  ''' Holds the outcome of an add: the PV number on success, or the parsed errors on failure or
  ''' warning.
  ''' </summary>
  Public Class AddPVRecordResult
    Private _PVNumber As String = Nothing
    Private _IsSuccessful As Boolean = False
    Private _errors As CommitErrorDef() = Nothing
    Private _IsAddedWithWarning As Boolean = False

    Public Overrides Function ToString() As String
      Dim sb As New System.Text.StringBuilder
      If Me.IsSuccessful Then
        sb.Append("PV #")
        sb.Append(Trim(Me._PVNumber))
        sb.Append(" added successfully")
        If Me._IsAddedWithWarning Then
          sb.Append(" with warning(s)" & vbCrLf)
          ' When _errors is Nothing the upper bound is -1, so the loop runs zero times and only
          ' the success line is produced.
          For K As Integer = 0 To If(Me._errors Is Nothing, -1, Me._errors.Length - 1)
            Try
              sb.Append(_errors(K).ToString & vbCrLf)
            Catch ex As Exception
            End Try
          Next
        End If
      Else
        ' A failure with no parsed errors is reported as "Unexpected failure" rather than as an
        ' empty string.
        If Me.Errors Is Nothing Then Return "Unexpected failure"
        For Each errItem As CommitErrorDef In Me.Errors
          sb.AppendLine(errItem.ToString)
        Next
      End If
      Return sb.ToString
    End Function
    Private Sub New()
    End Sub
    ''' <summary>
    ''' The single-string form treats the text as the PV number on success, or as the packed error
    ''' entries on failure.
    ''' </summary>
    Public Sub New(ByVal str As String, ByVal success As Boolean, ByVal warning As Boolean)
      If success Then
        Me._PVNumber = str
      Else
        Me._PVNumber = Nothing
        Me._errors = CommitErrorDef.ParseMultiple(str)
      End If
      Me._IsSuccessful = success
      Me._IsAddedWithWarning = warning
    End Sub
    ''' <summary>
    ''' On success, a single record is the PV number, kept untrimmed. With more records, the last
    ''' one is the trimmed PV number, the earlier ones are joined and parsed as errors, and warning
    ''' is set to True. For example, one 86-character error record followed by " 000123" gives
    ''' PVNumber "000123", one error and IsAddedWithWarning True. On failure, all records are joined
    ''' and parsed as errors.
    ''' </summary>
    Public Sub New(ByVal str() As String, ByVal success As Boolean, ByVal warning As Boolean)

      If success Then
        If str.Length = 1 Then
          Me._PVNumber = str(str.Length - 1)
        Else
          warning = True
          Me._PVNumber = Trim(str(str.Length - 1))
          Dim sb As New System.Text.StringBuilder
          For K As Integer = 0 To str.Length - 2
            sb.Append(str(K))
          Next
          Me._errors = CommitErrorDef.ParseMultiple(sb.ToString)
        End If
      Else
        Me._PVNumber = Nothing
        Dim sb As New System.Text.StringBuilder
        For K As Integer = 0 To str.Length - 1
          sb.Append(str(K))
        Next
        Me._errors = CommitErrorDef.ParseMultiple(sb.ToString)
      End If

      Me._IsSuccessful = success
      Me._IsAddedWithWarning = warning
    End Sub

    Public ReadOnly Property Errors As CommitErrorDef()
      Get
        Return Me._errors
      End Get
    End Property

    Public ReadOnly Property IsAddedWithWarning As Boolean
      Get
        Return Me._IsAddedWithWarning
      End Get
    End Property

    Public ReadOnly Property IsSuccessful As Boolean
      Get
        Return Me._IsSuccessful
      End Get
    End Property

    Public ReadOnly Property PVNumber As String
      Get
        Return Me._PVNumber
      End Get
    End Property
  End Class
  ''' <summary>
  ''' Mirrors AddPVRecordResult for a change. On success with several records, the earlier ones are
  ''' parsed as errors, but warning keeps the value passed in, which ProcessChangePVRecord sets True
  ''' only for status "05".
  ''' </summary>
  Public Class ChangePVRecordResult
    Private _PVNumber As String = Nothing
    Private _IsSuccessful As Boolean = False
    Private _errors As CommitErrorDef() = Nothing
    Private _IsAddedWithWarning As Boolean = False

    Public Overrides Function ToString() As String
      Dim sb As New System.Text.StringBuilder
      If Me.IsSuccessful Then
        sb.Append("PV #")
        sb.Append(Trim(Me._PVNumber))
        sb.Append(" changed successfully")
        If Me._IsAddedWithWarning Then
          sb.Append(" with warning(s)" & vbCrLf)
          For K As Integer = 0 To If(Me._errors Is Nothing, -1, Me._errors.Length - 1)
            Try
              sb.Append(_errors(K).ToString & vbCrLf)
            Catch ex As Exception
            End Try
          Next
        End If
      Else
        If Me.Errors Is Nothing Then Return "Unexpected failure"
        For Each errItem As CommitErrorDef In Me.Errors
          sb.AppendLine(errItem.ToString)
        Next
      End If
      Return sb.ToString
    End Function
    Private Sub New()
    End Sub
    Public Sub New(ByVal str As String, ByVal success As Boolean, ByVal warning As Boolean)
      If success Then
        Me._PVNumber = str
      Else
        Me._PVNumber = Nothing
        Me._errors = CommitErrorDef.ParseMultiple(str)
      End If
      Me._IsSuccessful = success
      Me._IsAddedWithWarning = warning
    End Sub
    Public Sub New(ByVal str() As String, ByVal success As Boolean, ByVal warning As Boolean)

      If success Then
        If str.Length = 1 Then
          Me._PVNumber = str(str.Length - 1)
        Else
          ' The last record is taken as the PV number. It is trimmed here, but not when it is the
          ' only record.
          Me._PVNumber = Trim(str(str.Length - 1))
          Dim sb As New System.Text.StringBuilder
          For K As Integer = 0 To str.Length - 2
            sb.Append(str(K))
          Next
          Me._errors = CommitErrorDef.ParseMultiple(sb.ToString)
        End If
      Else
        Me._PVNumber = Nothing
        Dim sb As New System.Text.StringBuilder
        For K As Integer = 0 To str.Length - 1
          sb.Append(str(K))
        Next
        Me._errors = CommitErrorDef.ParseMultiple(sb.ToString)
      End If

      Me._IsSuccessful = success
      Me._IsAddedWithWarning = warning
    End Sub

    Public ReadOnly Property Errors As CommitErrorDef()
      Get
        Return Me._errors
      End Get
    End Property

    ''' <summary>
    ''' This property also reports warnings for a change, despite its name.
    ''' </summary>
    Public ReadOnly Property IsAddedWithWarning As Boolean
      Get
        Return Me._IsAddedWithWarning
      End Get
    End Property

    Public ReadOnly Property IsSuccessful As Boolean
      Get
        Return Me._IsSuccessful
      End Get
    End Property

    Public ReadOnly Property PVNumber As String
      Get
        Return Me._PVNumber
      End Get
    End Property
  End Class

  ''' <summary>
  ''' Holds the outcome of a delete. ErrorMessage is Nothing on success and holds the server's
  ''' trimmed text on failure.
  ''' </summary>
  Public Class DeletePVRecordResult
    Private _hasErrorOccurred As Boolean
    Private _errorMessage As String

    Public Sub New(ByVal success As Boolean, ByVal errMsg As String)
      ' Only the negation of success is stored, so HasErrorOccurred is True exactly when success
      ' was False.
      Me._hasErrorOccurred = Not success
      Me._errorMessage = errMsg
    End Sub

    Public ReadOnly Property ErrorMessage As String
      Get
        Return Me._errorMessage
      End Get
    End Property

    Public ReadOnly Property HasErrorOccurred As Boolean
      Get
        Return Me._hasErrorOccurred
      End Get
    End Property

    ''' <summary>
    ''' Trim of a Nothing ErrorMessage yields an empty string in VB, so a failure without text still
    ''' produces the fixed prefix.
    ''' </summary>
    Public Overrides Function ToString() As String
      If Me.HasErrorOccurred Then
        Return "Error deleting Pay Voucher record. " & Trim(Me.ErrorMessage)
      Else
        Return "Pay Voucher record successfully deleted"
      End If
    End Function
  End Class
End Class
