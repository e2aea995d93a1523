' Requests batch data from a server through a socket proxy and leaves the parsed reply in public
' fields for the caller. Search sends one batch command with a search, open-batch-list or
' environment option, attaches the matching reply handler and a timeout handler to the shared
' callback object, then pumps the message loop until a handler or the timeout clears the searching
' flag. Each handler checks the reply's task string, detaches itself, sets the processing flag
' while it parses the cached records, and clears that flag when done. Search waits for the parse
' as well before it releases the process-wide server-call flag. The form's status indicator is
' refreshed at each flag change, and IsBusy reports whether any flag is set.
Option Explicit On

Imports TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures
Imports TELTANORSystem.Databases.GLDSYS
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy

Public Class BatchInfo

    ''' <summary>
    ''' Each handler rebuilds "GLD.AP.GENERAL.&lt;cmd&gt;.&lt;option&gt;" from the reply header and
    ''' compares it with its own constant, so option "01" is answered only by ProcessBatchSearch,
    ''' "10" only by ProcessOpenBatchSearch and "08" only by ProcessBatchEnvironment.
    ''' </summary>
    Private Const C_CMD_BATCH As String = "02"
    Private Const C_OPTION_SEARCH As String = "01"
    Private Const C_OPTION_OPEN As String = "10"
    Private Const C_OPTION_ENV As String = "08"

    Public _DLLReadyBatchRecord() As BATCH
    ''' <summary>
    ''' Filled by ProcessOpenBatchSearch in ascending batch-number order; its length follows the
    ''' split reply, and its entries stay default when the first record is empty.
    ''' </summary>
    Public _SearchData() As BatchRecord
    ''' <summary>
    ''' _IsSearching is true from sending a request until a reply handler, the timeout or a stop
    ''' request clears it; _IsProcessing is true while a handler parses; Search waits on both in
    ''' turn.
    ''' </summary>
    Private _IsSearching As Boolean = False
    Private _IsUpdating As Boolean = False
    Private _IsProcessing As Boolean = False
    Private _BatchSortData() As String
    Public strBatchDesc As String
    Public _batchStatus As BatchStatus
    Public _RecordCount As Integer = 0
    ''' <summary>
    ''' Written by ProcessBatchEnvironment: false when the fifth character of the environment record
    ''' is "N", true otherwise.
    ''' </summary>
    Public booEnvironmentSet As Boolean
    Public _distBatchType As String
    Public _batchType As String
    Public _batchOpen As String
    Public _batchNo As String

    Public Enum BatchStatus
        UNKNOWN = 0
        OPEN = 1
        CLOSED = 2
        RELEASED = 3
        PAID = 4
        HELD = 5
        VOIDED = 6
    End Enum

    Public ReadOnly Property IsBusy() As Boolean
        Get
            ' Each "True And" leaves its flag unchanged, so the result is true whenever any one of
            ' the three flags is set.
            Return (True And _IsSearching) _
            Or (True And _IsUpdating) _
            Or (True And _IsProcessing)
        End Get
    End Property

    Private Sub HandleTimeout(sender As Object)

        ' All three receive handlers are detached, whichever one Search attached, and any
        ' exception from a removal is swallowed so the flags below are still cleared.
        Try
            RemoveHandler _SCB.NotifyReceiveComplete, New MySocketCallBack.NotifyReceiveCompleteEventHandler(AddressOf ProcessBatchSearch)
            RemoveHandler _SCB.NotifyReceiveComplete, New MySocketCallBack.NotifyReceiveCompleteEventHandler(AddressOf ProcessOpenBatchSearch)
            RemoveHandler _SCB.NotifyReceiveComplete, New MySocketCallBack.NotifyReceiveCompleteEventHandler(AddressOf ProcessBatchEnvironment)
        Catch ex As Exception

        End Try
        Try
            RemoveHandler _SCB.NotifyServerTimeout, New MySocketCallBack.NotifyServerTimeoutEventHandler(AddressOf HandleTimeout)
        Catch ex As Exception

        End Try

        ' Clearing _IsSearching ends the first wait loop in Search and clearing _IsProcessing ends
        ' the second, so Search reaches its Finally block and releases the server-call flag.
        _IsSearching = False
        _IsProcessing = False
        _mainForm.DisplayStatus("Server timed out", "", False, False)
        UpdateSearchStatus()

    End Sub

    Private Function GetBatchStatusFromCode(ByVal code As String) As BatchStatus

        ' Blank or all-space input gives UNKNOWN. Only this check trims; the Select compares the
        ' raw code, so a padded "O " matches no case and also gives UNKNOWN.
        If (String.IsNullOrEmpty(Trim(code))) Then
            GetBatchStatusFromCode = BatchStatus.UNKNOWN
            Exit Function
        End If

        Select Case code
            Case "O"
                GetBatchStatusFromCode = BatchStatus.OPEN
            Case "C"
                GetBatchStatusFromCode = BatchStatus.CLOSED
            Case "R"
                GetBatchStatusFromCode = BatchStatus.RELEASED
            Case "P"
                GetBatchStatusFromCode = BatchStatus.PAID
            Case "H"
                GetBatchStatusFromCode = BatchStatus.HELD
            Case "V"
                GetBatchStatusFromCode = BatchStatus.VOIDED
            Case Else
                GetBatchStatusFromCode = BatchStatus.UNKNOWN
        End Select

    End Function

    ''' <summary>
    ''' Accepts a one-letter code, a long name or a description this method itself returns, so its
    ''' own output passed back gives the same text; "H", "Held" and "Rel/Held for Audit" all give
    ''' "Rel/Held for Audit". Matching uses the trimmed value, but an unmatched value comes back
    ''' untrimmed, and Nothing trims to an empty string and gives "".
    ''' </summary>
    Public Function GetStatusDescriptionFromCode(status As String) As String

        Select Case Trim(status)

            Case "O"
                Return "Open"
            Case "Open"
                Return "Open"
            Case "C"
                Return "Closed"
            Case "Closed"
                Return "Closed"
            Case "H"
                Return "Rel/Held for Audit"
            Case "Held"
                Return "Rel/Held for Audit"
            Case "Rel/Held for Audit"
                Return "Rel/Held for Audit"
            Case "R"
                Return "Rel for Payment"
            Case "Released"
                Return "Rel for Payment"
            Case "Rel for Payment"
                Return "Rel for Payment"
            Case "P"
                Return "Paid"
            Case "Paid"
                Return "Paid"
            Case "V"
                Return "Void"
            Case "Void"
                Return "Void"
            Case "Mixed"
                Return "Mixed"
            Case ""
                Return ""
            Case Else
                Return status
        End Select

    End Function

    ''' <summary>
    ''' VOIDED gives "Voided" here while the string overload gives "Void" for "V". A value outside
    ''' the enum returns its number as text through ToString.
    ''' </summary>
    Public Function GetStatusDescriptionFromCode(status As BatchStatus) As String
        Select Case status
            Case BatchStatus.CLOSED
                GetStatusDescriptionFromCode = "Closed"
            Case BatchStatus.HELD
                GetStatusDescriptionFromCode = "Rel/Held for Audit"
            Case BatchStatus.OPEN
                GetStatusDescriptionFromCode = "Open"
            Case BatchStatus.PAID
                GetStatusDescriptionFromCode = "Paid"
            Case BatchStatus.RELEASED
                GetStatusDescriptionFromCode = "Rel for Payment"
            Case BatchStatus.UNKNOWN
                GetStatusDescriptionFromCode = "Unknown"
            Case BatchStatus.VOIDED
                GetStatusDescriptionFromCode = "Voided"
            Case Else
                GetStatusDescriptionFromCode = status.ToString
        End Select
    End Function

    ''' <summary>
    ''' Blank input, including spaces only, counts as Standard; any code other than S, R or X gives
    ''' an empty string.
    ''' </summary>
    Public Function GetTypeDescriptionFromCode(typedesc As String) As String
        Select Case Trim(typedesc)
            Case "S"
                Return "Standard"
            Case "R"
                Return "Revolving"
            Case "X"
                Return "Date Controlled"
            Case ""
                Return "Standard"
            Case Else
                Return ""
        End Select
    End Function


    Protected Friend Sub Search(strMsg As String, strCommand As String, strOption As String)

        ' This Static local hides the class field of the same name. Only the Finally block below
        ' sets it, once an ENV response has been parsed, so later ENV requests on this instance
        ' return at once.
        Static booEnvironmentSet As Boolean

        If strOption = C_OPTION_ENV AndAlso booEnvironmentSet Then
            Exit Sub
        End If

        ' The log text carries the same task string the handlers match, with ".00" and the message
        ' appended.
        Dim strLogMsg As String = "BatchInfo.Search" & " " & "GLD.AP.GENERAL." & strCommand & "." & strOption & ".00 " & strMsg
        ' Set only after this call claims the server-call flag, so an exit or exception before
        ' that point leaves another caller's flag untouched in Finally.
        Dim booCallOwned As Boolean = False

        Try
            ' Only one server call runs at a time. With DontWaitForServer set, or when this
            ' instance's own request is the one running, the request is dropped rather than queued.
            If __ServerCallInProgress Then
                If DontWaitForServer OrElse _IsSearching OrElse _IsProcessing Then
                    Exit Sub
                End If
                ServerCallInProgressLogger(strLogMsg & " waiting for an in-progress server call to complete", False, True)
                ' Waiting pumps the message loop, so the other call's reply handler can run and
                ' its Finally can clear the flag.
                While __ServerCallInProgress
                    Application.DoEvents()
                End While
                ServerCallInProgressLogger(strLogMsg & " is OK to continue", False, True)
            End If
            __ServerCallInProgress = True
            booCallOwned = True
            ServerCallInProgressLogger(strLogMsg, True, False)
            ' Records are cached and earlier ones cleared, so the handler sees only this reply in
            ' _SCB.Records.
            _SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
            _SCB.ResetRecords()
            ' Any other option attaches no receive handler, so the wait below can end only through
            ' __StopSearching or a cleared __ServerCallInProgress.
            If strOption = C_OPTION_ENV Then
                AddHandler _SCB.NotifyReceiveComplete, New MySocketCallBack.NotifyReceiveCompleteEventHandler(AddressOf ProcessBatchEnvironment)
            ElseIf strOption = C_OPTION_SEARCH Then
                AddHandler _SCB.NotifyReceiveComplete, New MySocketCallBack.NotifyReceiveCompleteEventHandler(AddressOf ProcessBatchSearch)
            ElseIf strOption = C_OPTION_OPEN Then
                AddHandler _SCB.NotifyReceiveComplete, New MySocketCallBack.NotifyReceiveCompleteEventHandler(AddressOf ProcessOpenBatchSearch)
            End If
            AddHandler _SCB.NotifyServerTimeout, New MySocketCallBack.NotifyServerTimeoutEventHandler(AddressOf HandleTimeout)
            _IsSearching = True

            UpdateSearchStatus()
            Dim ServerReqInf As ServerTaskInfo = New ServerTaskInfo("GLD", "AP", "GENERAL")
            ' Sent with the given command and option codes and "00", giving the task string that
            ' the matching handler expects.
            _MySocketProxy.SendCommand(ServerReqInf, New ServerCommandInfo(ServerReqInf, strCommand, strOption, "00", "Y", strMsg))

            ' The handler clears _IsSearching when its reply arrives; __StopSearching or a cleared
            ' __ServerCallInProgress, which ProcessBatchSearch clears itself, also ends the wait.
            While _IsSearching
                Application.DoEvents()

                If __StopSearching OrElse (Not __ServerCallInProgress) Then
                    _IsSearching = False
                    UpdateSearchStatus()
                End If
            End While

            ' A handler sets _IsProcessing before clearing _IsSearching, so this loop holds the
            ' caller until the parse finishes and the result fields are complete on return.
            While _IsProcessing
                Application.DoEvents()
            End While

        Catch ex As Exception

        Finally
            ' _distBatchType stays Nothing until an environment reply with a record has been read
            ' on this instance, so an ENV request that timed out or found no record is sent again
            ' next time.
            If strOption = C_OPTION_ENV AndAlso _distBatchType IsNot Nothing Then
                booEnvironmentSet = True
            End If
            ' Always runs, so a thrown exception or timeout still releases the server-call flag
            ' this call set, for the next request.
            If booCallOwned Then
                RemoveHandler _SCB.NotifyServerTimeout, New MySocketCallBack.NotifyServerTimeoutEventHandler(AddressOf HandleTimeout)
                __ServerCallInProgress = False
                ServerCallInProgressLogger(strLogMsg, False, False)
            End If
            UpdateSearchStatus()
        End Try

    End Sub

    Private Sub ProcessOpenBatchSearch(sender As Object, ByRef MH As MessageHeaderNET, strInfo As String, ServerReqStatus As ServerRequestStatus)

        Const C_strTaskString As String = "GLD.AP.GENERAL.02.10"
        Dim strTaskString As String

        ' All three handlers listen on the same receive event, so the task string rebuilt from the
        ' reply header filters out replies meant for another request; only "GLD.AP.GENERAL.02.10"
        ' goes on here.
        strTaskString = Trim(MH.strTask_App) & "." & Trim(MH.strTask_Module) & "." & Trim(MH.strTask_Task) & "." & MH.strCmd & "." & MH.strOption

        If strTaskString <> C_strTaskString Then
            Exit Sub
        End If

        If MH.strCmd = C_CMD_BATCH And MH.strOption = C_OPTION_OPEN Then

            ' _IsProcessing is set before _IsSearching is cleared, so Search moves from its first
            ' wait loop into the second without a gap.
            _IsProcessing = True
            _IsSearching = False
            UpdateSearchStatus()

            ' The handler is removed before status "04" returns.
            RemoveHandler _SCB.NotifyReceiveComplete, New MySocketCallBack.NotifyReceiveCompleteEventHandler(AddressOf ProcessOpenBatchSearch)

            If MH.strStatus = "04" Then
                'there are no more records left in the database after this response
                _IsProcessing = False
                UpdateSearchStatus()
                Exit Sub
            End If

            '...parse the response
            Dim intSize As Integer = CInt(MH.strRec_Size)
            Dim Batchs() As String
            ' SplitRecords cuts the cached reply into records of the header's record size; a
            ' Nothing result is treated as an error and leaves _SearchData as it was.
            Batchs = SplitRecords(_SCB.Records, intSize)
            If Batchs Is Nothing Then
                'this is an error
                _IsProcessing = False
                UpdateSearchStatus()
                Exit Sub
            Else
                ' The count and both arrays take the split length before the first record is
                ' checked, so on an empty first record _SearchData holds that many default
                ' entries.
                _RecordCount = Batchs.Length
                ReDim _SearchData(UBound(Batchs))
                ReDim _BatchSortData(UBound(Batchs))
                If Batchs(LBound(Batchs)) Is Nothing Then
                    'no Batchs => we're done
                    _IsProcessing = False
                    UpdateSearchStatus()
                    Exit Sub
                End If
            End If

            For i As Integer = LBound(Batchs) To UBound(Batchs)
                ' Each record is fixed-width: characters 1-2 district, 3-4 year, 5-8 batch number,
                ' 9-38 description, 39-46 open date and 47-50 user id; only the batch number is
                ' kept here, as the sort key.
                _BatchSortData(i) = Mid(Batchs(i), 5, 4)
            Next

            'sort by batchNo
            System.Array.Sort(Of String)(_BatchSortData)

            'Save the sorted batch records
            Dim booUsed(UBound(Batchs)) As Boolean
            ' Each sorted key is matched back to its record by rescanning the whole list, so the
            ' work grows with the square of the record count. For keys "0007" and "0003", entry 0
            ' gets "0003" and takes the record whose characters 5-8 are "0003".
            For i As Integer = 0 To UBound(_BatchSortData)
                ' The sort is by text, so "0100" sorts after "0012", but "12  " would sort after
                ' "100 ". For duplicate batch numbers, each copy takes the next unused matching record.
                _SearchData(i).BatchNo = _BatchSortData(i)
                For j As Integer = 0 To UBound(Batchs)
                    If Not booUsed(j) AndAlso _BatchSortData(i).ToString = Mid(Batchs(j), 5, 4).ToString() Then
                        booUsed(j) = True
                        ' Mid returns an empty string for a start past the end, so a short record
                        ' yields blank trailing fields rather than an error.
                        _SearchData(i).District = Mid(Batchs(j), 1, 2)
                        _SearchData(i).Year = Mid(Batchs(j), 3, 2)
                        _SearchData(i).Description = Mid(Batchs(j), 9, 30)
                        _SearchData(i).OpenDate = Mid(Batchs(j), 39, 8)
                        _SearchData(i).UserId = Mid(Batchs(j), 47, 4)
                        Exit For
                    End If
                Next
            Next

            _IsProcessing = False
            UpdateSearchStatus()

            Exit Sub

        End If
    End Sub

    ''' <summary>
    ''' Pushes both flags to the main form's "BATCH" indicator; each flag change in this class is
    ''' followed by a call here.
    ''' </summary>
    Protected Friend Sub UpdateSearchStatus()
        _mainForm.SetStatusIndicator("BATCH", _IsSearching, _IsProcessing)
    End Sub

    ''' <summary>
    ''' Only the first record is read. A parse exception is swallowed and leaves the batch fields
    ''' cleared.
    ''' </summary>
    Private Sub ProcessBatchSearch(sender As Object, ByRef MH As MessageHeaderNET, strInfo As String, ServerReqStatus As ServerRequestStatus)

        Const C_strTaskString As String = "GLD.AP.GENERAL.02.01"
        Dim strTaskString As String

        ' Same filter as the other handlers; only "GLD.AP.GENERAL.02.01" goes on.
        strTaskString = Trim(MH.strTask_App) & "." & Trim(MH.strTask_Module) & "." & Trim(MH.strTask_Task) & "." & MH.strCmd & "." & MH.strOption

        If strTaskString <> C_strTaskString Then
            Exit Sub
        End If

        If MH.strCmd = C_CMD_BATCH And MH.strOption = C_OPTION_SEARCH Then

            Try

                RemoveHandler _SCB.NotifyReceiveComplete, New MySocketCallBack.NotifyReceiveCompleteEventHandler(AddressOf ProcessBatchSearch)

                _IsProcessing = True
                _IsSearching = False
                UpdateSearchStatus()

                '...parse the response
                _batchNo = ""
                ' Clearing the fields first means an empty reply leaves blank fields and UNKNOWN
                ' instead of the previous batch's values.
                strBatchDesc = ""
                _batchType = ""
                _batchOpen = ""
                _batchStatus = BatchStatus.UNKNOWN
                Dim response() As String = _SCB.Records
                Dim batchData As BATCH = New BATCH()
                batchData = batchData.FromString(response(0), _MySocketProxy.ServerDataType)
                _batchNo = batchData.No
                strBatchDesc = batchData.Desc
                _batchType = batchData.Kind
                ' _batchOpen keeps the raw status letter while _batchStatus holds its enum value
                ' from GetBatchStatusFromCode.
                _batchOpen = batchData.Status
                _batchStatus = GetBatchStatusFromCode(batchData.Status)

            Catch ex As Exception

            End Try

            _IsProcessing = False
            ' Unlike the other handlers, this one clears the shared server-call flag itself;
            ' Search's Finally clears it again when it owns the call.
            __ServerCallInProgress = False
            Try
                UpdateSearchStatus()
            Catch ex As Exception

            End Try


        End If
    End Sub

    Private Sub ProcessBatchEnvironment(sender As Object, ByRef MH As MessageHeaderNET, strInfo As String, ServerReqStatus As ServerRequestStatus)

        Const C_strTaskString As String = "GLD.AP.GENERAL.02.08"
        Dim strTaskString As String

        strTaskString = Trim(MH.strTask_App) & "." & Trim(MH.strTask_Module) & "." & Trim(MH.strTask_Task) & "." & MH.strCmd & "." & MH.strOption

        If strTaskString <> C_strTaskString Then
            Exit Sub
        End If

        If MH.strCmd = C_CMD_BATCH And MH.strOption = C_OPTION_ENV Then

            RemoveHandler _SCB.NotifyReceiveComplete, New MySocketCallBack.NotifyReceiveCompleteEventHandler(AddressOf ProcessBatchEnvironment)

            _IsProcessing = True
            _IsSearching = False
            UpdateSearchStatus()

            Dim intSize As Integer = CInt(MH.strRec_Size)
            Dim records() As String = _SCB.Records

            ' _RecordCount is reset to zero and not set again by this handler.
            _RecordCount = 0

            ' An empty first record shows "No records found" and leaves _distBatchType and
            ' booEnvironmentSet unchanged.
            If records(LBound(records)) Is Nothing Then
                _mainForm.DisplayStatus("No records found", "", False, False)
                _IsProcessing = False
                UpdateSearchStatus()
                Exit Sub
            End If

            ' Only the fifth character of the first record is read: "N" sets the field false and
            ' _distBatchType to "N", while any other character sets it true.
            If Mid(records(0), 5, 1) = "N" Then
                booEnvironmentSet = False
            Else
                booEnvironmentSet = True

            End If

            ' Mid returns a string even for a short record, so _distBatchType becomes non-Nothing
            ' here, which lets Search's Finally mark the environment as loaded.
            _distBatchType = Mid(records(0), 5, 1)

            _IsProcessing = False
            UpdateSearchStatus()
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' One open batch as parsed from a fixed-width reply record.
    ''' </summary>
    Public Structure BatchRecord

        Public District As String
        Public Year As String
        Public BatchNo As String
        Public Description As String
        Public OpenDate As String
        Public UserId As String

        ''' <summary>
        ''' Pads or cuts each field to the widths and order the parser reads, 50 characters in all;
        ''' a BatchNo of "12" becomes "12  ", and a Nothing field becomes spaces because Nothing
        ''' concatenates as an empty string.
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim sbResult = New System.Text.StringBuilder
            sbResult.Append(Left(District & Space(2), 2))
            sbResult.Append(Left(Year & Space(2), 2))
            sbResult.Append(Left(BatchNo & Space(4), 4))
            sbResult.Append(Left(Description & Space(30), 30))
            sbResult.Append(Left(OpenDate & Space(8), 8))
            sbResult.Append(Left(UserId & Space(4), 4))
            Return sbResult.ToString
        End Function
    End Structure

End Class
