' Wraps batch and purchase-order server requests in blocking shared functions that talk to the
' server through a socket proxy and the shared callback object _SCB. Each public function, unless
' it bails out early, waits until no other call holds __ServerCallInProgress, takes that flag,
' sets _SCB to cache records, hooks a receive handler plus HandleTimeout, and sends a
' ServerCommandInfo. It then pumps Application.DoEvents until its wait flags fall back to False.
' The matching Process handler checks the reply header, unhooks itself, clears the wait flags,
' cuts the cached records into fixed-width rows and fills a shared result field. The caller
' returns that field after releasing the lock, so each call of the same kind overwrites the
' previous result.
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.QSSNETBase.TELTANORSocketProxy
Imports TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures
Imports TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures.UserInfo
Imports TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures.ServerInfo
Imports TELTANORSystem.GUI
Imports TELTANORSystem.Databases

Partial Public NotInheritable Class GlobalServerCalls


    ''' <summary>
    ''' Parses replies to GLD.GLPXCM.GENERAL command 02 option 01 into SearchLayout rows held in
    ''' _GetPOSearchLayoutResults. On status 04 it keeps strInfo in _GetPOSearchLayoutResultErrorMsg
    ''' instead.
    ''' </summary>
    Private Shared Sub ProcessGetPOSearchLayout(ByVal sender As Object, ByRef MH As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, _
    ByVal ServerReqStatus As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy.ServerRequestStatus)

        ' The header fields are joined with dots and compared to this name. App, module and task
        ' are trimmed, but command and option are compared exactly as sent.
        Const _DATANAME As String = "GLD.GLPXCM.GENERAL.02.01"

        'Process the Layout Results
        If Trim(MH.strTask_App) & "." & Trim(MH.strTask_Module) & "." & Trim(MH.strTask_Task) & "." & MH.strCmd & "." & MH.strOption = _DATANAME Then
            If MH.strCmd = "02" Or MH.strOption = "01" Then
                Try
                    ' _IsProcessing is raised before _IsSearching is cleared, so a caller waiting
                    ' on both flags never sees both False while rows are still being sliced.
                    _IsProcessing = True
                    _IsSearching = False

                    'Note that the record is unloaded before looking at the status
                    RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetPOSearchLayout
                    ' Unhooking both handlers before parsing means a later reply or timeout on the
                    ' shared _SCB cannot reach this handler again.
                    RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

                    Dim i As Integer
                    Dim _Records() As String = _SCB.Records
                    Dim _Status As String = MH.strStatus       'get the Status bit to determine what to do with what the Server sent back.

                    'the record will include :
                    Const _PONO As Integer = 6           'PO number
                    ' _PONO is also used as the width of the requisition number, giving a
                    ' 130-character row: PO 1-6, req 7-12, date entered 13-22, vendor number
                    ' 23-28, vendor name 29-58, amount 59-73, remote flag 74, date printed 75-84,
                    ' location 85-88, location name 89-118, line count 119-120 and PO date
                    ' 121-130.
                    Const _PODATEENTERED As Integer = 10  'PO Date Entered
                    Const _POVENDORNO As Integer = 6        'vendor number
                    Const _POVENDORNAME As Integer = 30 'vendor name
                    Const _POAMOUNT As Integer = 15     'amount
                    Const _POREMOTEREQPO As Integer = 1  'remote req/PO flag
                    Const _POPRINTDATE As Integer = 10    'PO date printed
                    Const _LOCATIONNUMBER As Integer = 4 'location number
                    Const _LOCATIONNAME As Integer = 30 'location name
                    Const _POLINECOUNT As Integer = 2   'PO line count
                    Const _PODATE As Integer = 10           'PO date

                    ' Only status 03 is parsed as rows, and 04 keeps strInfo as the error text.
                    ' Any other status leaves through Exit Sub, which still runs the Finally that
                    ' clears _IsProcessing.
                    Select Case _Status
                        Case "03"

                            'to get the values passed in for the current page
                            'of the current result set, loop through the Records()
                            'array that was returned.

                            If Not _Records Is Nothing AndAlso Not _Records(0) Is Nothing Then
                                ' Rows are cut at the header's strRec_Size, and the result array
                                ' is sized to match, so index i of the results lines up with row
                                ' i.
                                Dim _NewRecords() As String = SplitRecords(_Records, MH.strRec_Size, False)

                                ReDim _GetPOSearchLayoutResults(_NewRecords.Length - 1)

                                For i = 0 To _NewRecords.Length - 1


                                    _GetPOSearchLayoutResult = New Libraries.POReqLookup.Structures.SearchLayout

                                    With _GetPOSearchLayoutResult
                                        'split each record based on prefixes 
                                        .PONumber = Mid(_NewRecords(i), 1, _PONO)
                                        ' Each Mid start is one plus the sum of the widths before
                                        ' it. For example, the vendor number starts at 6+6+10+1 =
                                        ' 23. A row shorter than a field's start yields an empty
                                        ' string for that field rather than an error.
                                        .ReqNumber = Mid(_NewRecords(i), _PONO + 1, _PONO)
                                        .DateEntered = Mid(_NewRecords(i), _PONO + _PONO + 1, _PODATEENTERED)
                                        .VendorNo = Mid(_NewRecords(i), _PONO + _PONO + _PODATEENTERED + 1, _POVENDORNO)
                                        .VendorName = Mid(_NewRecords(i), _PONO + _PONO + _PODATEENTERED + _POVENDORNO + 1, _POVENDORNAME)
                                        .Amount = Mid(_NewRecords(i), _PONO + _PONO + _PODATEENTERED + _POVENDORNO + _POVENDORNAME + 1, _POAMOUNT)
                                        .RemoteReq = Mid(_NewRecords(i), _PONO + _PONO + _PODATEENTERED + _POVENDORNO + _POVENDORNAME + _POAMOUNT + 1, _POREMOTEREQPO)
                                        .DatePrinted = Mid(_NewRecords(i), _PONO + _PONO + _PODATEENTERED + _POVENDORNO + _POVENDORNAME + _POAMOUNT + _POREMOTEREQPO + 1, _POPRINTDATE)
                                        .SiteNo = Mid(_NewRecords(i), _PONO + _PONO + _PODATEENTERED + _POVENDORNO + _POVENDORNAME + _POAMOUNT + _POREMOTEREQPO + _POPRINTDATE + 1, _LOCATIONNUMBER)
                                        .SiteDesc = Mid(_NewRecords(i), _PONO + _PONO + _PODATEENTERED + _POVENDORNO + _POVENDORNAME + _POAMOUNT + _POREMOTEREQPO + _POPRINTDATE + _LOCATIONNUMBER + 1, _LOCATIONNAME)
                                        .NoLines = Mid(_NewRecords(i), _PONO + _PONO + _PODATEENTERED + _POVENDORNO + _POVENDORNAME + _POAMOUNT + _POREMOTEREQPO + _POPRINTDATE + _LOCATIONNUMBER + _LOCATIONNAME + 1, _POLINECOUNT)
                                        .PODate = Mid(_NewRecords(i), _PONO + _PONO + _PODATEENTERED + _POVENDORNO + _POVENDORNAME + _POAMOUNT + _POREMOTEREQPO + _POPRINTDATE + _LOCATIONNUMBER + _LOCATIONNAME + _POLINECOUNT + 1, _PODATE)

                                        'PO and Fiscal Year
                                        .District = _PODi
                                        .FiscalYear = _POFY

                                    End With
                                    _GetPOSearchLayoutResults(i) = _GetPOSearchLayoutResult
                                Next

                            End If
                        Case "04"
                            _GetPOSearchLayoutResultErrorMsg = strInfo

                        Case Else
                            Exit Sub
                    End Select

                Catch ex As Exception

                Finally
                    ' Clearing _IsProcessing here releases the caller's wait loop even when
                    ' slicing throws. The empty Catch swallows the error and keeps whatever rows
                    ' were already filled.
                    _IsProcessing = False
                End Try

            End If
        End If
    End Sub


    ''' <summary>
    ''' Sends GLD/AP/GENERAL command 02 option 08 with Spec's string form as the payload and blocks
    ''' until ProcessGetBatchEnvironments has filled _GetBatchEnvironmentsResult. It returns Nothing
    ''' when no rows came back, when another call was busy, or when an error hit before the array
    ''' was created.
    ''' </summary>
    Public Shared Function GetBatchEnvironments(ByRef SearchSocket As TELTANORSocketProxy, ByVal Spec As GetBatchEnvironmentParms) As BatchEnvironment()

        Const MSG_FUNCTION_INFO_PART As String = "GlobalServerCalls.GetBatchEnvironments GLD.AP.GENERAL.02.08.00"

        Try
            Dim Env_adjusted As String = Spec.ToString()      'adjust pkey for Testing/Production

            ' Application.DoEvents keeps the form responsive while waiting. A second call started
            ' from the UI while a call of this class waits returns Nothing at once.
            If __ServerCallInProgress = True Then
                If DontWaitForServer OrElse _IsSearching OrElse _IsProcessing Then Return Nothing
                ServerCallInProgressLogger(MSG_FUNCTION_INFO_PART & " waiting for an in-progress server call to complete", False, True)
                ' At this point the lock is held while neither wait flag is set. This loop pumps
                ' UI messages until whoever holds __ServerCallInProgress clears it.
                While __ServerCallInProgress = True
                    Application.DoEvents()
                End While
                ServerCallInProgressLogger(MSG_FUNCTION_INFO_PART & " is OK to continue", False, True)
            End If

            ' The lock is taken before any _SCB state is touched, so a call entering through
            ' DoEvents sees it before the callback object is reset.
            __ServerCallInProgress = True
            ServerCallInProgressLogger(MSG_FUNCTION_INFO_PART, True, False)


            ' Records are cached and reset before the handler is hooked, so the handler reads rows
            ' gathered for this request.
            _SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
            _SCB.ResetRecords()

            _SCB.SuppressStatus = True    'if true, only the 1st call-back will occur

            AddHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetBatchEnvironments
            AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

            ' _IsSearching covers the wait for the reply. The handler turns it False and
            ' _IsProcessing True, so the two loops below wait first for arrival and then for
            ' parsing.
            _IsSearching = True

            ' Clearing the result stops a previous call's array from being returned when this
            ' reply has no rows.
            _GetBatchEnvironmentsResult = Nothing

            Dim ServerInfo = New ServerTaskInfo("GLD", "AP", "GENERAL")
            ' The three codes after ServerInfo make the 02.08.00 shown in the log text. The
            ' handler's name check looks only at command and option.
            Dim ServerCommand = New ServerCommandInfo(ServerInfo, "02", "08", "00", "N", Env_adjusted)

            SearchSocket.SendCommand(ServerInfo, ServerCommand)

            While (_IsSearching = True)
                Application.DoEvents()
            End While

            While (_IsProcessing = True)
                Application.DoEvents()
            End While

            __ServerCallInProgress = False
            ServerCallInProgressLogger(MSG_FUNCTION_INFO_PART, False, False)

        Catch ex As Exception
            ' On any exception the lock and both wait flags are cleared so later calls are not
            ' blocked. The function then returns whatever the result field holds.
            __ServerCallInProgress = False
            _IsSearching = False
            _IsProcessing = False
            ServerCallInProgressLogger(MSG_FUNCTION_INFO_PART, False, False)
        End Try

        Return _GetBatchEnvironmentsResult

    End Function


    ''' <summary>
    ''' Turns the reply to GLD.AP.GENERAL 02.08 into BatchEnvironment objects, one per
    ''' BatchEnvironment.SIZE-wide slice of the cached records, without looking at MH.strStatus.
    ''' </summary>
    Private Shared Sub ProcessGetBatchEnvironments(ByVal sender As Object, ByRef MH As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, _
   ByVal ServerReqStatus As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy.ServerRequestStatus)

        Const _DATANAME As String = "GLD.AP.GENERAL.02.08"

        If Trim(MH.strTask_App) & "." & Trim(MH.strTask_Module) & "." & Trim(MH.strTask_Task) & "." & MH.strCmd & "." & MH.strOption = _DATANAME Then
            If MH.strCmd = "02" And MH.strOption = "08" Then
                Try
                    RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetBatchEnvironments
                    RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
                    _IsProcessing = True
                    _IsSearching = False

                    Dim _Records() As String = _SCB.Records
                    ' An empty reply leaves a Nothing first element, and the handler returns with
                    ' the result still Nothing. If Records itself is Nothing, LBound throws and
                    ' the empty Catch gives the same outcome.
                    If _Records(LBound(_Records)) Is Nothing Then
                        _IsProcessing = False
                        Exit Sub
                    End If

                    ' The row width here is BatchEnvironment.SIZE rather than the header's
                    ' strRec_Size, so it has to agree with what BatchEnvironment.Parse reads.
                    Dim _NewRecords = SplitRecords(_Records, BatchEnvironment.SIZE, False)
                    ReDim _GetBatchEnvironmentsResult(_NewRecords.Length - 1)

                    Dim RecIdx As Integer = 0
                    For Each Rec As String In _NewRecords
                        _GetBatchEnvironmentsResult(RecIdx) = BatchEnvironment.Parse(Rec)
                        RecIdx = RecIdx + 1
                    Next

                Catch ex As Exception

                Finally
                    _IsProcessing = False

                End Try
            End If
        End If
    End Sub


    ''' <summary>
    ''' Fetches a single BatchRecord with command 02 option 01. It returns Nothing unless a status
    ''' 03 reply with a first row arrives, and also when another call is busy.
    ''' </summary>
    Public Shared Function GetBatchRecord(ByRef SearchSocket As TELTANORSocketProxy, ByVal Spec As GetBatchRecordParms) As BatchRecord
        ' Spec is serialized before the lock is checked, so a failing ToString throws before any
        ' shared state changes.
        Dim P As String = Spec.ToString()

        Const MSG_FUNCTION_INFO_PART As String = "GlobalServerCalls.GetBatchRecord GLD.AP.GENERAL.02.01.00"

        If __ServerCallInProgress = True Then
            If DontWaitForServer OrElse _IsSearching OrElse _IsProcessing Then Return Nothing
            ServerCallInProgressLogger(MSG_FUNCTION_INFO_PART & " waiting for an in-progress server call to complete", False, True)
            While __ServerCallInProgress = True
                Application.DoEvents()
            End While
            ServerCallInProgressLogger(MSG_FUNCTION_INFO_PART & " is OK to continue", False, True)
        End If

        __ServerCallInProgress = True
        ServerCallInProgressLogger(MSG_FUNCTION_INFO_PART, True, False)

        Try
            _SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
            _SCB.ResetRecords()

            _SCB.SuppressStatus = True

            AddHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetBatchRecord
            AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

            ' Only _IsProcessing is raised in this call. The refused-call check in other calls and
            ' the single wait loop below both depend on it.
            _IsProcessing = True

            _GetBatchRecordResult = Nothing

            Dim ServerInfo = New ServerTaskInfo("GLD", "AP", "GENERAL")
            Dim ServerCommand = New ServerCommandInfo(ServerInfo, "02", "01", "00", "N", P)
            SearchSocket.SendCommand(ServerInfo, ServerCommand)

            While _IsProcessing = True
                Application.DoEvents()
            End While

        Catch ex As Exception

        Finally
            ' The Finally unhooks both handlers and releases the lock even after an exception,
            ' which the empty Catch otherwise hides. Removing a handler the callback already
            ' removed has no effect.
            _IsProcessing = False
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetBatchRecord
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
            __ServerCallInProgress = False
            ServerCallInProgressLogger(MSG_FUNCTION_INFO_PART, False, False)

        End Try

        Return _GetBatchRecordResult
    End Function

    ''' <summary>
    ''' Parses the reply to GLD.AP.GENERAL 02.01. Status 03 yields a BatchRecord from the first
    ''' cached record, and any other status just ends the caller's wait.
    ''' </summary>
    Private Shared Sub ProcessGetBatchRecord(ByVal sender As Object, ByRef MH As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, _
ByVal ServerReqStatus As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy.ServerRequestStatus)

        Const _DATANAME As String = "GLD.AP.GENERAL.02.01"

        If Trim(MH.strTask_App) & "." & Trim(MH.strTask_Module) & "." & Trim(MH.strTask_Task) & "." & MH.strCmd & "." & MH.strOption = _DATANAME Then
            If MH.strCmd = "02" And MH.strOption = "01" Then
                Try
                    RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetBatchRecord
                    RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

                    Select Case MH.strStatus
                        Case "03"
                            Dim _Records() As String = _SCB.Records
                            If _Records(LBound(_Records)) Is Nothing Then
                                _IsProcessing = False
                                Exit Sub
                            End If

                            ' Only the first cached record is parsed; any further rows in the
                            ' reply are ignored.
                            _GetBatchRecordResult = BatchRecord.Parse(_Records(0))
                            _IsProcessing = False

                        Case "04"
                            ' Status 04 only ends the wait, so the caller gets Nothing and no
                            ' error text is kept.
                            _IsProcessing = False


                    End Select

                Catch ex As Exception

                Finally
                    ' Clearing both flags here ends the caller's loop for every status, including
                    ' those neither case handles.
                    _IsSearching = False
                    _IsProcessing = False

                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Requests open batches with command 02 option 10 and returns BatchMetaData objects sorted by
    ''' their raw row text. With no Catch, an exception from sending reaches the caller after the
    ''' Finally has released the lock and unhooked the handlers.
    ''' </summary>
    Public Shared Function GetOpenBatches(ByRef SearchSocket As TELTANORSocketProxy, ByVal Spec As GetOpenBatchesParms) As BatchMetaData()

        Dim P As String = Spec.ToString()

        Const MSG_FUNCTION_INFO_PART As String = "GlobalServerCalls.GetOpenBatches GLD.AP.GENERAL.02.10.00"

        If __ServerCallInProgress = True Then
            If DontWaitForServer OrElse _IsSearching OrElse _IsProcessing Then Return Nothing
            ServerCallInProgressLogger(MSG_FUNCTION_INFO_PART & " waiting for an in-progress server call to complete", False, True)
            While __ServerCallInProgress = True
                Application.DoEvents()
            End While
            ServerCallInProgressLogger(MSG_FUNCTION_INFO_PART & " is OK to continue", False, True)
        End If

        __ServerCallInProgress = True
        ServerCallInProgressLogger(MSG_FUNCTION_INFO_PART, True, False)

        _SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
        _SCB.ResetRecords()

        _SCB.SuppressStatus = True

        Try
            AddHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetOpenBatches
            AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

            _IsSearching = True

            _GetOpenBatchesResult = Nothing

            Dim ServerInfo = New ServerTaskInfo("GLD", "AP", "GENERAL")
            Dim ServerCommand = New ServerCommandInfo(ServerInfo, "02", "10", "00", "N", P)
            SearchSocket.SendCommand(ServerInfo, ServerCommand)

            While _IsSearching = True
                Application.DoEvents()
            End While

            While _IsProcessing = True
                Application.DoEvents()
            End While

        Finally
            ' Both flags are cleared here as well, so a wait cut short by an exception cannot
            ' leave the next call refused.
            _IsSearching = False
            _IsProcessing = False
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetOpenBatches
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
            __ServerCallInProgress = False                              '<--- unlock the server call flag
            ServerCallInProgressLogger(MSG_FUNCTION_INFO_PART, False, False)
        End Try

        Return _GetOpenBatchesResult

    End Function

    Private Shared Sub ProcessGetOpenBatches(ByVal sender As Object, ByRef MH As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, _
   ByVal ServerReqStatus As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy.ServerRequestStatus)

        Const _DATANAME As String = "GLD.AP.GENERAL.02.10"

        If Trim(MH.strTask_App) & "." & Trim(MH.strTask_Module) & "." & Trim(MH.strTask_Task) & "." & MH.strCmd & "." & MH.strOption = _DATANAME Then
            If MH.strCmd = "02" And MH.strOption = "10" Then
                Try

                    ' Only the receive handler is unhooked here. HandleTimeout stays hooked until
                    ' the Finally in GetOpenBatches removes it.
                    RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetOpenBatches
                    _IsProcessing = True
                    _IsSearching = False

                    Dim _Records() As String = _SCB.Records
                    If _Records(LBound(_Records)) Is Nothing Then
                        _IsProcessing = False
                        Exit Sub
                    End If

                    Dim _NewRecords = SplitRecords(_Records, BatchMetaData.SIZE, False)

                    ReDim _GetOpenBatchesResult(_NewRecords.Length - 1)

                    'Parsing the records set into BatchMetaData objects
                    Dim RecIdx As Integer = 0

                    ' Array.Sort orders the raw fixed-width strings with the default string
                    ' comparer. The results follow the leading characters of each row rather than
                    ' the order the server sent.
                    Array.Sort(_NewRecords)

                    For Each Rec As String In _NewRecords
                        _GetOpenBatchesResult(RecIdx) = BatchMetaData.Parse(Rec)
                        RecIdx = RecIdx + 1
                    Next

                Catch ex As Exception

                Finally
                    _IsProcessing = False

                End Try
            End If

        End If

    End Sub

    ''' <summary>
    ''' Lists batches for district Di and fiscal year FY with command 02 option 05 and a payload
    ''' ending in "X". It returns a GLDSYS.BATCH array or Nothing, with any reason left in
    ''' _GetXBatchesResultErrorMsg.
    ''' </summary>
    Public Shared Function GetXBatches(ByRef SearchSocket As TELTANORSocketProxy, ByVal Di As String, ByVal FY As String) As GLDSYS.BATCH()

        ' A call made while a reply is pending or being parsed returns Nothing at once instead of
        ' waiting, and so does a blank district.
        If _IsProcessing Or _IsSearching Then
            Return Nothing
        End If
        If Trim(Di) = "" Then
            Return Nothing
        End If

        ' For Di "5" and FY "2024" the payload is "05", "24", 38 spaces and "X", 43 characters in
        ' all. A non-numeric Di makes CInt throw before the lock is taken.
        Dim P As String = Format(CInt(Di), "00") + Right(FY, 2) + Space(38) + "X"

        Const MSG_FUNCTION_INFO_PART As String = "GlobalServerCalls.GetXBatches GLD.AP.GENERAL.02.05.00"

        If __ServerCallInProgress = True Then
            If DontWaitForServer OrElse _IsSearching OrElse _IsProcessing Then Return Nothing
            ServerCallInProgressLogger(MSG_FUNCTION_INFO_PART & " waiting for an in-progress server call to complete", False, True)
            While __ServerCallInProgress = True
                Application.DoEvents()
            End While
            ServerCallInProgressLogger(MSG_FUNCTION_INFO_PART & " is OK to continue", False, True)
        End If

        __ServerCallInProgress = True
        ServerCallInProgressLogger(MSG_FUNCTION_INFO_PART, True, False)

        _SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
        _SCB.ResetRecords()

        _SCB.SuppressStatus = True    'if true, only the 1st call-back will occur

        Try
            ' Removing before adding stops a handler left over from an earlier call from being
            ' hooked twice. RemoveHandler on a handler that is not hooked does nothing.
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetXBatches       '<--change handler to trap for the terminator record
            AddHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetXBatches          '<--change handler to trap for the terminator record
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
            AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

            ' _IsProcessing is forced False so the second wait loop blocks only once the handler
            ' has taken over.
            _IsProcessing = False
            _IsSearching = True

            'Clearing the return value
            _GetXBatchesResult = Nothing
            ' The error text is cleared before sending, so after the call it describes only this
            ' request.
            _GetXBatchesResultErrorMsg = ""

            ' The function returns _GetXBatchesResults. _GetXBatchesResult is only the per-row
            ' value the handler builds.
            _GetXBatchesResults = Nothing

            Dim ServerInfo = New ServerTaskInfo("GLD", "AP", "GENERAL")
            Dim ServerCommand = New ServerCommandInfo(ServerInfo, "02", "05", "00", "N", P)
            SearchSocket.SendCommand(ServerInfo, ServerCommand)

            While _IsSearching = True
                Application.DoEvents()
            End While

            While _IsProcessing = True
                Application.DoEvents()
            End While

        Finally
            _IsSearching = False
            _IsProcessing = False
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetXBatches
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
            __ServerCallInProgress = False                              '<--- unlock the server call flag
            ServerCallInProgressLogger(MSG_FUNCTION_INFO_PART, False, False)
        End Try

        Return _GetXBatchesResults

    End Function

    ''' <summary>
    ''' Parses the reply to GLD.AP.GENERAL 02.05 into GLDSYS.BATCH rows, or stores an error text
    ''' when no rows or a status 04 reply came back.
    ''' </summary>
    Private Shared Sub ProcessGetXBatches(ByVal sender As Object, ByRef MH As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, _
    ByVal ServerReqStatus As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy.ServerRequestStatus)

        Const _DATANAME As String = "GLD.AP.GENERAL.02.05"

        If Trim(MH.strTask_App) & "." & Trim(MH.strTask_Module) & "." & Trim(MH.strTask_Task) & "." & MH.strCmd & "." & MH.strOption = _DATANAME Then
            If MH.strCmd = "02" Or MH.strOption = "05" Then
                Try
                    _IsProcessing = True
                    _IsSearching = False

                    'Note that the record is unloaded before looking at the status
                    RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetXBatches
                    RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

                    Dim i As Integer
                    Dim _Records() As String = _SCB.Records

                    ' With no records, a reply other than "04" stores this fixed message, and a
                    ' "04" reply falls through so strInfo is stored.
                    If _Records(0) Is Nothing AndAlso MH.strStatus <> "04" Then
                        _GetXBatchesResultErrorMsg = "no X batch records found"
                        Exit Sub
                    End If

                    Select Case MH.strStatus
                        Case "03" 'ReqdataFound 
                            ' Rows are cut at the header's strRec_Size, and each is converted with
                            ' FromString using the proxy's ServerDataType.
                            Dim _NewRecords() As String = SplitRecords(_Records, MH.strRec_Size, False)
                            ReDim _GetXBatchesResults(_NewRecords.Length - 1)
                            For i = 0 To _NewRecords.Length - 1
                                _GetXBatchesResult = New GLDSYS.BATCH("")
                                ' FromString's return value replaces the placeholder built from an
                                ' empty string, so the array holds what FromString produced.
                                _GetXBatchesResult = _GetXBatchesResult.FromString(_NewRecords(i), _MySocketProxy.ServerDataType)
                                _GetXBatchesResults(i) = _GetXBatchesResult
                            Next

                        Case "04"
                            ' Status 04 leaves _GetXBatchesResults Nothing and keeps the server's
                            ' text as the error message.
                            _GetXBatchesResultErrorMsg = strInfo

                    End Select

                Catch ex As Exception

                Finally
                    _IsProcessing = False

                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sends a multi-part update: first an option-01 part holding the first item's APPTCD section,
    ''' then option-02 parts carrying every item's APPTTRAN section, then an option-03 "Done" part.
    ''' It then waits for the reply and returns _APPTCDUpdateResult, or Nothing when a call is
    ''' already busy.
    ''' </summary>
    Public Shared Function APPTCDUpdate(ByRef SearchSocket As TELTANORSocketProxy, ByVal APPTCDUpdateItems() As APPTCDInfo.APPTCDUpdateItem) As String

        If _IsProcessing Or _IsSearching Then
            Return Nothing
        End If

        Const MSG_FUNCTION_INFO_PART As String = "GlobalServerCalls.APPTCDUpdate GLD.AP.GENERAL.14.02.00"

        If __ServerCallInProgress = True Then
            If DontWaitForServer OrElse _IsSearching OrElse _IsProcessing Then Return Nothing
            ServerCallInProgressLogger(MSG_FUNCTION_INFO_PART & " waiting for an in-progress server call to complete", False, True)
            While __ServerCallInProgress = True
                Application.DoEvents()
            End While
            ServerCallInProgressLogger(MSG_FUNCTION_INFO_PART & " is OK to continue", False, True)
        End If

        __ServerCallInProgress = True
        ServerCallInProgressLogger(MSG_FUNCTION_INFO_PART, True, False)


        Try
            Dim OpType = "00"
            Dim P = ""

            Dim RemoteAddRecordChunks(0) As String
            Dim RemoteAddRecord(0) As String
            Dim APPTCDUpdateItem As APPTCDInfo.APPTCDUpdateItem
            ' Only the first item's APPTCD section goes into the opening part; that section of
            ' every other item is never sent. An empty array throws here, and the Finally then
            ' releases the lock before the exception reaches the caller.
            APPTCDUpdateItem = APPTCDUpdateItems(0)
            P = APPTCDUpdateItem.AsString(APPTCDInfo.APPTCDUpdateSections.APPTCD)
            ' RecLen, the APPTTRAN width of the first item, sizes both the builder and the
            ' chunking below.
            Dim RecLen As Integer = APPTCDUpdateItem.Length(APPTCDInfo.APPTCDUpdateSections.APPTTRAN)
            Dim RemoteAddRecordBuilder As New System.Text.StringBuilder(APPTCDUpdateItems.Length * RecLen)
            For Idx = 0 To APPTCDUpdateItems.Length - 1
                APPTCDUpdateItem = APPTCDUpdateItems(Idx)
                RemoteAddRecordBuilder.Append(APPTCDUpdateItem.AsString(APPTCDInfo.APPTCDUpdateSections.APPTTRAN))
            Next
            _SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
            _SCB.ResetRecords()
            _SCB.SuppressStatus = True

            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessAPPTCDUpdate       '<--change handler to trap for the terminator record
            AddHandler _SCB.NotifyReceiveComplete, AddressOf ProcessAPPTCDUpdate          '<--change handler to trap for the terminator record
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
            AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

            ' _IsSearching is raised before any part is sent. The wait loops start only after the
            ' last part, so the reply is caught by the handler hooked above.
            _IsProcessing = False
            _IsSearching = True

            _APPTCDUpdateResult = ""
            _APPTCDUpdateResultErrorMsg = ""

            Dim ServerInfo = New ServerTaskInfo("GLD", "AP", "GENERAL")
            OpType = "01"
            Dim ServerCommand = New ServerCommandInfo(ServerInfo, "14", "02", OpType, "N", P)
            SearchSocket.SendCommand(ServerInfo, ServerCommand)
            OpType = "02"
            RemoteAddRecord(0) = RemoteAddRecordBuilder.ToString
            ' chunkSize is the largest multiple of RecLen not above 8000. With RecLen 150,
            ' 8000/150 floors to 53 and chunkSize is 7950, so chunk ends fall on row ends when
            ' every row is RecLen long.
            Dim chunkSize As Integer = Math.Floor(8000 / RecLen) * RecLen
            ' A payload that fits in one chunk is sent unchanged. A longer one goes to
            ' SplitRecords with chunkSize as the piece width.
            If RemoteAddRecord(0).Length > chunkSize Then RemoteAddRecordChunks = SplitRecords(RemoteAddRecord, chunkSize, False) _
                Else ReDim RemoteAddRecordChunks(0) : RemoteAddRecordChunks(0) = RemoteAddRecord(0)
            For Idx = 0 To RemoteAddRecordChunks.Length - 1
                P = RemoteAddRecordChunks(Idx)
                ServerCommand = New ServerCommandInfo(ServerInfo, "14", "02", OpType, "N", P)
                ' NumRows is the chunk length divided by RecLen, sent as four digits. A
                ' 7950-character chunk with RecLen 150 gives "0053".
                Dim NumRows = CInt(RemoteAddRecordChunks(Idx).Length / RecLen)
                ServerCommand.NumberOfRecords = Format(NumRows, "0000")
                SearchSocket.SendCommand(ServerInfo, ServerCommand)
            Next
            OpType = "03"
            ' The option-03 part with the text "Done" closes the sequence of parts for this
            ' update.
            P = "Done"
            ServerCommand = New ServerCommandInfo(ServerInfo, "14", "02", OpType, "N", P)
            SearchSocket.SendCommand(ServerInfo, ServerCommand)

            While _IsSearching = True
                Application.DoEvents()
            End While

            While _IsProcessing = True
                Application.DoEvents()
            End While

        Finally
            _IsSearching = False
            _IsProcessing = False
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessAPPTCDUpdate
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
            ' Releasing the lock in the Finally lets the next call proceed even when sending a
            ' part throws.
            __ServerCallInProgress = False                              '<--- unlock the server call flag
            ServerCallInProgressLogger(MSG_FUNCTION_INFO_PART, False, False)
        End Try

        Return _APPTCDUpdateResult

    End Function

End Class
