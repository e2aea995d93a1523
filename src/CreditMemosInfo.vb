' Fetches credit memo data from the GLD.AP.GENERAL server task and turns it into DataSets for the
' credit memo screens. Search sends command 06 with either option 05, carrying a fixed-width
' search string from PVSearchParms, or option 01, carrying the _CMParms string. It attaches the
' matching reply handler to the shared _SCB callback object, then spins on Application.DoEvents
' until _IsSearching and _IsProcessing are both cleared. ProcessCMSearch slices each 144-character
' reply record into a PVSearchResults; ProcessCMRecord decodes a header record followed by detail
' records and builds the detail table. HandleTimeout clears the same flags and handlers when the
' server does not answer, and after the wait Search calls AddDataToGrid to rebuild or extend the
' search table.
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures
Imports TELTANORSystem.Databases
Imports TELTANORSystem.Databases.GLDSYS

''' <summary>
''' Each instance keeps the result of its last search and its last record request, while the
''' server-call lock __ServerCallInProgress and the callback object _SCB live outside it and are
''' shared with other callers.
''' </summary>
Public Class CreditMemosInfo
    '
    ' info for retrieving Payment info only goes to the Payment level
    '

    Private Const C_CMD_CM As String = "06"
    ''' <summary>
    ''' Option 05 requests the credit memo search list and option 01 a single record; with command
    ''' 06 both come back in the reply header, and ProcessCMSearch and ProcessCMRecord compare them
    ''' before doing any work.
    ''' </summary>
    Private Const C_OPTION_SEARCH As String = "05"
    Private Const C_OPTION_RECORD As String = "01"

    ''' <summary>
    ''' Filled in by callers before a search; its ToString output is the fixed-width parameter
    ''' string sent with option 05.
    ''' </summary>
    Private _SearchParms As PVSearchParms

    ''' <summary>
    ''' Holds one table of search rows built by AddDataToGrid; in append mode its first table is
    ''' reused and new rows are added to it.
    ''' </summary>
    Private _SearchData_DataSet As DataSet = New DataSet
    ''' <summary>
    ''' Replaced on each record request by AddPVDetailDataToGrid, and set to Nothing if building it
    ''' throws.
    ''' </summary>
    Private _PVInfo_Dataset As DataSet = New DataSet

    ' flags for use when calling server, so we know which status updates to set
    Private _IsSearching As Boolean = False
    Private _IsUpdating As Boolean = False
    ''' <summary>
    ''' Raised when a reply handler starts parsing and lowered when it ends. Together with
    ''' _IsSearching, which runs from the send until a handler or HandleTimeout fires, it keeps
    ''' Search's wait loops spinning, and UpdateSearchStatus shows both flags.
    ''' </summary>
    Private _IsProcessing As Boolean = False

    ' counter used to process record data
    Private _RecordCount As Integer = 0

    ''' <summary>
    ''' Shared by all instances and filled once by GetBatchEnvironment.
    ''' </summary>
    Private Shared _batchEnvironment As GlobalServerCalls.BatchEnvironment
    ''' <summary>
    ''' _CMParms is the parameter string sent with option 01; _SearchData receives parsed search
    ''' rows, and _PVHeaderData and _PVDetailData the decoded record.
    ''' </summary>
    Public _CMParms As String
    Public _SearchData() As PVSearchResults
    Public _PVHeaderData As PVHeaderRecord
    Public _PVDetailData() As PVDetailRecord
    Public strWarrentNo As String ' Can be used to get the warrant number without filter or say to query the DB
    Public _AddedCM As String
    ''' <summary>
    ''' When True, a search keeps the existing _SearchData and grows it, and AddDataToGrid adds rows
    ''' to the existing table instead of starting a new one.
    ''' </summary>
    Public _AppendAddedCM As Boolean

    Friend frmCMColumnWidths() As Integer
    Friend ucCMResultsColumnWidths() As Integer
    Friend frmCMLocSize As String

    Public Property SearchDataAsDataset() As DataSet
        Get
            SearchDataAsDataset = _SearchData_DataSet
        End Get
        Set(ByVal value As DataSet)
            _SearchData_DataSet = value
        End Set
    End Property

    Public Property PVInfoAsDataset() As DataSet
        Get
            PVInfoAsDataset = _PVInfo_Dataset
        End Get
        Set(ByVal value As DataSet)
            _PVInfo_Dataset = value
        End Set
    End Property
    Public Property SearchParms() As PVSearchParms
        Get
            SearchParms = _SearchParms
        End Get
        Set(ByVal value As PVSearchParms)
            _SearchParms = value
        End Set
    End Property

    ''' <summary>
    ''' Number of records in the last reply, header included for record requests;
    ''' AddPVDetailDataToGrid resets it to 0.
    ''' </summary>
    ReadOnly Property RecordCount() As Integer
        Get
            RecordCount = _RecordCount
        End Get
    End Property

    ''' <summary>
    ''' The Static flag makes the server lookup happen once per process. A failed lookup returns
    ''' Nothing and a later call asks again.
    ''' </summary>
    Public Shared Function GetBatchEnvironment() As GlobalServerCalls.BatchEnvironment
        Static batchEnvironmentLoaded As Boolean = False
        If Not batchEnvironmentLoaded Then
            Try
                ' Index (0) keeps only the first environment returned; if the call throws, or an
                ' empty result makes the index throw, the Catch leaves the flag False so the
                ' lookup is tried again on the next call.
                _batchEnvironment = GlobalServerCalls.GetBatchEnvironments(_MySocketProxy, _
                    New GlobalServerCalls.GetBatchEnvironmentParms(TELTANORSystem.TELTANORNetBase.TELTANORClass.UserDiNo, TELTANORSystem.TELTANORNetBase.TELTANORClass.UserYear, False))(0)
                batchEnvironmentLoaded = True
            Catch ex As Exception
                _batchEnvironment = Nothing
            End Try
        End If

        Return _batchEnvironment
    End Function

    ''' <summary>
    ''' Registered by Search for each request. It detaches every reply, progress and timeout handler
    ''' so a late reply is not parsed, then clears both busy flags, which ends Search's wait loops.
    ''' Search then releases the shared lock and still calls AddDataToGrid, because a timeout is not
    ''' an exception there.
    ''' </summary>
    Private Sub HandleTimeout(sender As Object)
        Try
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessCMSearch
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessCMRecord
            RemoveHandler _SCB.NotifyProgress, AddressOf ProcessCMSearchProgress
        Catch ex As Exception
        End Try

        Try
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch ex As Exception
        End Try

        _IsSearching = False
        _IsProcessing = False
        _mainForm.DisplayStatus("Server timed out", "", False, False)
        Call UpdateSearchStatus()
    End Sub
    ''' <summary>
    ''' Runs one request to completion before returning. strOption picks which handler parses the
    ''' reply and which data is cleared first. The method blocks by pumping Windows messages, so the
    ''' UI stays live and other events can run during the call. An option other than 05 or 01 sends
    ''' the blank parameter string and attaches no reply handler.
    ''' </summary>
    Protected Friend Sub Search(ByRef SearchSocket As TELTANORSocketProxy, ByVal strCommand As String, ByVal strOption As String)
        Const MODULE_NAME As String = "CreditMemosInfo.Search GLD.AP.GENERAL.06.05.00"
        ' Records that this call set the shared flag, so Finally only clears a flag it set itself;
        ' an early Exit Sub leaves another caller's request marked as running.
        Dim ownsServerCall As Boolean = False
        ' Skips AddDataToGrid after an exception, so a failed send does not touch the search
        ' dataset.
        Dim requestFailed As Boolean = False

        Try

            Dim strCreditMemoParms As String = " "

            ' Only one server call may run at a time across callers sharing
            ' __ServerCallInProgress. With DontWaitForServer set, or when this instance's own request
            ' is the one running, the request is dropped without being sent. Otherwise the UI keeps
            ' pumping messages until the other call finishes.
            If __ServerCallInProgress Then
                If DontWaitForServer OrElse _IsSearching OrElse _IsProcessing Then
                    Exit Sub
                End If
                ServerCallInProgressLogger(MODULE_NAME & " waiting for an in-progress server call to complete", False, True)
                Do While __ServerCallInProgress
                    Application.DoEvents()
                Loop
                ServerCallInProgressLogger(MODULE_NAME & " is OK to continue", False, True)
            End If
            __ServerCallInProgress = True
            ownsServerCall = True
            ServerCallInProgressLogger(MODULE_NAME, True, False)

            ' Records are cached on _SCB and read back through _SCB.Records by the reply handlers,
            ' which split them into fixed-length records.
            _SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
            _SCB.ResetRecords()

            If strOption = Me.C_OPTION_SEARCH Then

                strCreditMemoParms = Me._SearchParms.ToString()
                AddHandler _SCB.NotifyReceiveComplete, AddressOf ProcessCMSearch
                AddHandler _SCB.NotifyProgress, AddressOf ProcessCMSearchProgress
                ' Without append mode the earlier results are dropped; if no records come back,
                ' _SearchData stays Nothing and the AddDataToGrid call after the wait ends with
                ' the search dataset set to Nothing.
                If Not _AppendAddedCM Then
                    _SearchData = Nothing
                End If
            ElseIf strOption = Me.C_OPTION_RECORD Then

                strCreditMemoParms = Me._CMParms.ToString()
                AddHandler _SCB.NotifyReceiveComplete, AddressOf ProcessCMRecord

                ' The header is reset to a default structure and the detail array cleared, so a
                ' reply that is never processed does not leave the previous record's data in
                ' place.
                _PVHeaderData = New PVHeaderRecord()
                _PVDetailData = Nothing

            End If

            ' Attached for both options and removed after the wait; HandleTimeout removes it
            ' itself when it fires.
            AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

            ' Raised before SendCommand. The reply handler lowers it and raises _IsProcessing
            ' instead, so the two loops below wait first through receiving and then through
            ' parsing.
            _IsSearching = True
            Call UpdateSearchStatus()

            Dim TaskInfo As New ServerTaskInfo("GLD", "AP", "GENERAL")
            '  send command to server
            SearchSocket.SendCommand(TaskInfo, New ServerCommandInfo(TaskInfo, strCommand, strOption, "00", "Y", strCreditMemoParms))


            ' The first loop waits for the reply or a timeout. The second waits while the handler
            ' parses records, because both handlers call DoEvents as they run and so return
            ' control here before they finish.
            Do While _IsSearching
                Application.DoEvents()
            Loop

            Do While _IsProcessing
                Application.DoEvents()
            Loop

            RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout


        Catch ex As Exception
            ' Removing a handler that was never attached raises no error in Visual Basic, so all
            ' four are removed whichever option was used; the flags are then cleared so the status
            ' indicator and later requests are not left busy.
            Try
                RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessCMSearch
                RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessCMRecord
                RemoveHandler _SCB.NotifyProgress, AddressOf ProcessCMSearchProgress
                RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
            Catch removeEx As Exception
            End Try
            requestFailed = True
            _IsSearching = False
            _IsProcessing = False
            _mainForm.DisplayStatus("Server request failed: " & ex.Message, "", False, False)
            Call UpdateSearchStatus()
        Finally
            If ownsServerCall Then
                __ServerCallInProgress = False
                ServerCallInProgressLogger(MODULE_NAME, False, False)
            End If
        End Try

        Try
            ' This runs after both search and record requests unless the request failed. Any error
            ' is ignored, and AddDataToGrid sets the search dataset to Nothing when it fails.
            If Not requestFailed Then
                Call AddDataToGrid()
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Reply handler for option 01. It reads all cached records, cuts them at the D_AP_DETAIL size
    ''' for the current server data type, decodes the first as the PV header and the rest as detail
    ''' lines, then builds the detail table. It detaches itself on the first matching reply so a
    ''' later reply on _SCB is not decoded by it.
    ''' </summary>
    Protected Friend Sub ProcessCMRecord(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, strInfo As String, ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
        ' get PV info from server


        Const PV_RECORD As String = "GLD.AP.GENERAL.06.01"

        ' The task / cmd check only way do I see happening because
        ' subsequent processing must occur only when the payment record occurs
        ' otherwise this gets processed when the constructor starts up with just
        ' header data and since the detail must be converted line by line via the
        ' custom split function to call it only when the detail arrives makes sense
        If Trim(MH.strTask_App) & "." & Trim(MH.strTask_Module) & "." & _
                    Trim(MH.strTask_Task) & "." & MH.strCmd & "." & MH.strOption = PV_RECORD Then


            If MH.strCmd = Me.C_CMD_CM And MH.strOption = Me.C_OPTION_RECORD Then
                RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessCMRecord
                _IsProcessing = True
                _IsSearching = False
                Call UpdateSearchStatus()

                ' Lets the status indicator repaint before the decode loop starts.
                Application.DoEvents()

                Dim i As Integer
                ' Every record, the header included, is cut to this length by SplitRecords.
                Dim BatchBufferLength As Integer = _
                                D_AP_DETAIL.GetSize(_MySocketProxy.ServerDataType)

                Dim SingleBuf() As String
                Dim strBuf() As String = _SCB.Records

                Console.WriteLine("[ProcessCMRecord(" & _MySocketProxy.ServerDataType & ") BatchBufferLength=" & _
                                     BatchBufferLength.ToString & ", MH.strRec_Size=" & _
                                     MH.strRec_Size & ", MH.strCmd=" & MH.strCmd & _
                                     ", MH.strOption=" & MH.strOption)

                ' Trace output to the console; Chr(0) bytes are shown as ";" so padded fields stay
                ' visible.
                For i = LBound(strBuf) To UBound(strBuf)
                    Console.WriteLine("[ProcessCMRecord strBuf(" & i.ToString & ")] " & _
                                        Replace(strBuf(i), Chr(0), ";"))
                Next
                ' Only one array to deal with not many
                SingleBuf = SplitRecords(strBuf, BatchBufferLength)

                ' Index 0 of SingleBuf is the header, so the detail array needs one slot fewer:
                ' with 4 records (UBound 3) it gets indices 0 to 2 for records 1 to 3. A
                ' header-only reply gives ReDim(-1), an empty array, which is replaced after the
                ' loop.
                ReDim _PVDetailData(UBound(SingleBuf) - 1)
                ' Counts the header too, which is why the progress text below shows _RecordCount -
                ' 1 as the total.
                _RecordCount = UBound(SingleBuf) + 1
                _mainForm.DisplayStatus("Received records. Starting to process records...", "", False, False)
                Application.DoEvents()

                For i = LBound(SingleBuf) To UBound(SingleBuf)


                    If i = 0 Then

                        Console.WriteLine("[ProcessCMRecord (UBound=" & _
                                UBound(SingleBuf).ToString & ") header] " & _
                                Replace(SingleBuf(i), Chr(0), ";"))

                        ' The "dummy" constructor builds an inner D_AP_HEADER, and FromString then
                        ' replaces it with the decoded header.
                        _PVHeaderData = New PVHeaderRecord("dummy")
                        _PVHeaderData.PVHeader = _PVHeaderData.PVHeader.FromString(SingleBuf(i).ToString, _MySocketProxy.ServerDataType)

                    Else
                        _mainForm.DisplayStatus("Processing " & (i).ToString & _
                                                " of " & (_RecordCount - 1).ToString & " record" & _
                                                CStr(IIf(_RecordCount - 1 = 1, "", "s")).ToString, "", False, False)
                        Application.DoEvents()

                        Console.WriteLine("[ProcessCMRecord detail (" & _
                            i.ToString & ")] " & Replace(SingleBuf(i), Chr(0), ";"))

                        ' Detail record i lands in slot i - 1.
                        _PVDetailData(i - 1) = New PVDetailRecord("dummy")
                        _PVDetailData(i - 1).PVDetail = _PVDetailData(i - 1).PVDetail.FromString(SingleBuf(i).ToString, _MySocketProxy.ServerDataType)
                    End If

                    ' Ends decoding early; detail slots not yet reached stay as ReDim left them,
                    ' and AddPVDetailDataToGrid still runs over the whole array.
                    If __StopSearching Then
                        Exit For
                    End If

                    Application.DoEvents()
                Next

                ' A header-only reply still gets one detail slot holding a newly built record, so
                ' the detail table gets one row from that fresh detail.
                If UBound(SingleBuf) = 0 Then
                    ReDim _PVDetailData(0)
                    _PVDetailData(0) = New PVDetailRecord("dummy")

                End If

                Call AddPVDetailDataToGrid()
                ' Lowered only after the table is built, so Search's second wait loop also covers
                ' AddPVDetailDataToGrid.
                _IsProcessing = False
                Call UpdateSearchStatus()
                _mainForm.DisplayStatus("Completed processing records", "", False, False)
                Application.DoEvents()

            End If

        End If

    End Sub

    ''' <summary>
    ''' Progress events from _SCB are shown as status text; display errors are ignored so progress
    ''' reporting cannot interrupt the search.
    ''' </summary>
    Private Sub ProcessCMSearchProgress(sender As Object, _
            progress As MySocketCallBack.SearchProgressReport)
        Try
            _mainForm.DisplayStatus(progress.ToString, "", False, False)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Reply handler for option 05. It cuts the cached records into 144-character rows, sorts them,
    ''' and slices each into a PVSearchResults by fixed character positions. In append mode the new
    ''' rows go after the existing ones in _SearchData.
    ''' </summary>
    Protected Friend Sub ProcessCMSearch(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, strInfo As String, ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)

        Const CM_SEARCH As String = "GLD.AP.GENERAL.06.05"


        If Trim(MH.strTask_App) & "." & Trim(MH.strTask_Module) & "." & _
                    Trim(MH.strTask_Task) & "." & MH.strCmd & "." & MH.strOption = CM_SEARCH Then

            If MH.strCmd = C_CMD_CM And MH.strOption = C_OPTION_SEARCH Then

                Dim arrayIndex As Integer
                Try

                    RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessCMSearch
                    RemoveHandler _SCB.NotifyProgress, AddressOf ProcessCMSearchProgress
                Catch ex As Exception
                End Try

                _IsProcessing = True
                _IsSearching = False
                Call UpdateSearchStatus()

                ' 144 is the total width of the positions sliced below, 1 through 144, ending with
                ' the eight-character payment due field.
                Const VendorBufferLength As Integer = 144
                Dim strBuf() As String = _SCB.Records
                _RecordCount = 0

                ' An empty reply has nothing in its first slot; the handler reports it and lowers
                ' _IsProcessing so Search stops waiting.
                If strBuf(LBound(strBuf)) Is Nothing Then
                    _mainForm.DisplayStatus("No records found", "", False, False)

                    _IsProcessing = False
                    Call UpdateSearchStatus()
                    Exit Sub
                End If

                Dim SingleBuf() As String
                SingleBuf = SplitRecords(strBuf, VendorBufferLength)

                ' right now we don't know how big the data result set will be
                ' so we just set the array size to the size of the records we are receiving

                Try


                    ' Worked sizes: without append, 5 records give _SearchData(0 To 4). With
                    ' append and 3 existing rows (UBound 2), 2 new records give ReDim Preserve(4),
                    ' five slots, and the new rows fill slots 3 and 4.
                    If Not _AppendAddedCM Then
                        ReDim _SearchData(UBound(SingleBuf))
                    Else
                        If _SearchData Is Nothing Then
                            ReDim _SearchData(UBound(SingleBuf))
                        Else
                            ReDim Preserve _SearchData(UBound(_SearchData) + SingleBuf.Length)
                        End If
                    End If
                    _RecordCount = UBound(SingleBuf) + 1
                    _mainForm.DisplayStatus("Received records. Starting to process records...", "", False, False)

                    ' sort the credit memos
                    Array.Sort(SingleBuf)
                    Application.DoEvents()
                    ' arrayIndex is the first free slot: 4 - 1 = 3 in the example above. Without
                    ' append it stays 0.
                    If _AppendAddedCM Then
                        arrayIndex = UBound(_SearchData) - UBound(SingleBuf)
                    End If
                    For indexCM As Integer = LBound(SingleBuf) To UBound(SingleBuf)
                        _mainForm.DisplayStatus("Processing " & (indexCM + 1).ToString & _
                                                " of " & _RecordCount.ToString & " record" & _
                                                CStr(IIf(_RecordCount = 1, "", "s")).ToString, "", False, False)
                        Application.DoEvents()

                        ' Positions are 1-based as Mid counts them: 1-2 district, 3-4 fiscal year,
                        ' 5-10 PV number.
                        _SearchData(arrayIndex + indexCM).District = Mid(SingleBuf(indexCM), 1, 2)
                        _SearchData(arrayIndex + indexCM).FiscalYear = Mid(SingleBuf(indexCM), 3, 2)
                        _SearchData(arrayIndex + indexCM).PVNumber = Mid(SingleBuf(indexCM), 5, 6)

                        ' Each date is eight characters read as year, month and day and rewritten
                        ' as month/day/year, the form AddDataToGrid's IsDate checks and its
                        ' DateTime columns accept; a blank or all-zero field fails IsDate, so the
                        ' cell stays empty.
                        _SearchData(arrayIndex + indexCM).DateEntered = Mid(SingleBuf(indexCM), 15, 2) & "/" & Mid(SingleBuf(indexCM), 17, 2) & "/" & Mid(SingleBuf(indexCM), 11, 4)
                        _SearchData(arrayIndex + indexCM).InvoiceDate = Mid(SingleBuf(indexCM), 23, 2) & "/" & Mid(SingleBuf(indexCM), 25, 2) & "/" & Mid(SingleBuf(indexCM), 19, 4)
                        _SearchData(arrayIndex + indexCM).DatePaid = Mid(SingleBuf(indexCM), 31, 2) & "/" & Mid(SingleBuf(indexCM), 33, 2) & "/" & Mid(SingleBuf(indexCM), 27, 4)
                        _SearchData(arrayIndex + indexCM).WarrantNo = Mid(SingleBuf(indexCM), 35, 8)
                        _SearchData(arrayIndex + indexCM).InvDesc = Mid(SingleBuf(indexCM), 43, 30)
                        ' The vendor number and its two-character suffix are joined with " - ",
                        ' eleven characters, within the twelve allowed by colVendor.
                        _SearchData(arrayIndex + indexCM).VendorNumber = Mid(SingleBuf(indexCM), 73, 6) & " - " & Mid(SingleBuf(indexCM), 79, 2)
                        _SearchData(arrayIndex + indexCM).VendorName = Mid(SingleBuf(indexCM), 81, 30)
                        _SearchData(arrayIndex + indexCM).BatchNumber = Mid(SingleBuf(indexCM), 111, 4)

                        _SearchData(arrayIndex + indexCM).OnHoldFlag = Mid(SingleBuf(indexCM), 115, 1)
                        _SearchData(arrayIndex + indexCM).SourceType = Mid(SingleBuf(indexCM), 116, 1)
                        _SearchData(arrayIndex + indexCM).AuditID = Mid(SingleBuf(indexCM), 117, 4)
                        _SearchData(arrayIndex + indexCM).AuditDate = Mid(SingleBuf(indexCM), 125, 2) & "/" & Mid(SingleBuf(indexCM), 127, 2) & "/" & Mid(SingleBuf(indexCM), 121, 4)
                        _SearchData(arrayIndex + indexCM).AuditTime = Mid(SingleBuf(indexCM), 129, 8)

                        ' getPaymentDueDate converts the last eight characters, 137 to 144.
                        _SearchData(arrayIndex + indexCM).PaymentDue = getPaymentDueDate(Mid(SingleBuf(indexCM), 137, 8))

                    Next
                Catch ex As Exception
                End Try
                ' Reached even when parsing throws, because the Catch above swallows the error;
                ' lowering the flag here is what lets Search's wait loop end.
                _IsProcessing = False
                Call UpdateSearchStatus()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Builds the search results table from _SearchData. Without append mode it starts a new
    ''' DataSet and defines fourteen columns. In append mode with an existing table it jumps to S1
    ''' and adds rows to that table. An exception, including one from _SearchData being Nothing,
    ''' ends it in the Catch.
    ''' </summary>
    Protected Friend Sub AddDataToGrid()

        Dim dt As New DataTable
        Dim dr As DataRow
        Dim dc As DataColumn
        Dim ValueOfIndex As Integer

        Try

            If _AppendAddedCM Then
                If _SearchData_DataSet Is Nothing OrElse _SearchData_DataSet.Tables.Count = 0 Then
                    _SearchData_DataSet = New DataSet
                Else
                    dt = _SearchData_DataSet.Tables(0)
                    ' The reused table already has its columns, so the GoTo skips defining them.
                    GoTo S1
                End If
            Else
                _SearchData_DataSet = New DataSet

            End If

            ' MaxLength values match the widths sliced in ProcessCMSearch; the date columns are
            ' DateTime, so only strings that pass IsDate are stored in them.
            dc = New DataColumn
            dc.ColumnName = "colFY"
            dc.MaxLength = 2
            dc.DataType = System.Type.GetType("System.String")
            dt.Columns.Add(dc)
            dc = New DataColumn
            dc.ColumnName = "colPVNumber"
            dc.MaxLength = 6
            dc.DataType = System.Type.GetType("System.String")
            dt.Columns.Add(dc)
            dc = New DataColumn
            dc.ColumnName = "colDesc"
            dc.MaxLength = 30
            dc.DataType = System.Type.GetType("System.String")
            dt.Columns.Add(dc)
            dc = New DataColumn
            dc.ColumnName = "colVendor"
            dc.MaxLength = 12
            dc.DataType = System.Type.GetType("System.String")
            dt.Columns.Add(dc)
            dc = New DataColumn
            dc.ColumnName = "colVendorName"
            dc.MaxLength = 30
            dc.DataType = System.Type.GetType("System.String")
            dt.Columns.Add(dc)
            dc = New DataColumn
            dc.ColumnName = "colBatch"
            dc.MaxLength = 4
            dc.DataType = System.Type.GetType("System.String")
            dt.Columns.Add(dc)
            dc = New DataColumn
            dc.ColumnName = "colDate"
            dc.DataType = System.Type.GetType("System.DateTime")
            dt.Columns.Add(dc)
            dc = New DataColumn
            dc.ColumnName = "colDateEntered"
            dc.DataType = System.Type.GetType("System.DateTime")
            dt.Columns.Add(dc)
            dc = New DataColumn
            dc.ColumnName = "colDatePaid"
            dc.DataType = System.Type.GetType("System.DateTime")
            dt.Columns.Add(dc)
            dc = New DataColumn
            dc.ColumnName = "colWRNumber"
            dc.MaxLength = 8
            dc.DataType = System.Type.GetType("System.String")
            dt.Columns.Add(dc)
            dc = New DataColumn
            dc.ColumnName = "colAuditID"
            dc.MaxLength = 4
            dc.DataType = System.Type.GetType("System.String")
            dt.Columns.Add(dc)
            dc = New DataColumn
            dc.ColumnName = "colAuditDate"
            dc.DataType = System.Type.GetType("System.DateTime")
            dt.Columns.Add(dc)
            dc = New DataColumn
            dc.ColumnName = "colHoldFlag"
            dc.DataType = System.Type.GetType("System.String")
            dt.Columns.Add(dc)
            dc = New DataColumn
            dc.ColumnName = "colPaymentDue"
            dc.DataType = System.Type.GetType("System.DateTime")
            dt.Columns.Add(dc)
S1:
            Dim lowerBound As Integer

            ' In append mode only the last element of _SearchData becomes a new row, while a
            ' normal call adds a row for every element.
            If _AppendAddedCM Then
                lowerBound = UBound(_SearchData)
            Else
                lowerBound = LBound(_SearchData)
            End If

            For ValueOfIndex = lowerBound To UBound(_SearchData)
                dr = dt.NewRow()
                dr.Item("colFY") = Trim(_SearchData(ValueOfIndex).FiscalYear)
                dr.Item("colPVNumber") = Trim(_SearchData(ValueOfIndex).PVNumber)
                dr.Item("colDesc") = Trim(_SearchData(ValueOfIndex).InvDesc)
                dr.Item("colVendor") = Trim(_SearchData(ValueOfIndex).VendorNumber)
                dr.Item("colVendorName") = Trim(_SearchData(ValueOfIndex).VendorName)
                dr.Item("colBatch") = Trim(_SearchData(ValueOfIndex).BatchNumber)

                If IsDate(_SearchData(ValueOfIndex).InvoiceDate) Then
                    dr.Item("colDate") = Trim(_SearchData(ValueOfIndex).InvoiceDate)
                End If

                If IsDate(_SearchData(ValueOfIndex).DateEntered) Then
                    dr.Item("colDateEntered") = Trim(_SearchData(ValueOfIndex).DateEntered)
                End If

                If IsDate(_SearchData(ValueOfIndex).DatePaid) Then
                    dr.Item("colDatePaid") = Trim(_SearchData(ValueOfIndex).DatePaid)
                End If

                ' An all-zero warrant number is shown as blank.
                If _SearchData(ValueOfIndex).WarrantNo = "00000000" Then
                    dr.Item("colWRNumber") = ""
                Else
                    dr.Item("colWRNumber") = Trim(_SearchData(ValueOfIndex).WarrantNo)
                End If
                dr.Item("colAuditID") = Trim(_SearchData(ValueOfIndex).AuditID)
                If IsDate(_SearchData(ValueOfIndex).AuditDate) Then
                    dr.Item("colAuditDate") = Trim(_SearchData(ValueOfIndex).AuditDate)
                End If
                dr.Item("colHoldFlag") = Trim(_SearchData(ValueOfIndex).OnHoldFlag)
                If IsDate(_SearchData(ValueOfIndex).PaymentDue) Then
                    dr.Item("colPaymentDue") = Trim(_SearchData(ValueOfIndex).PaymentDue)
                End If
                dt.Rows.Add(dr)
            Next
            dt.AcceptChanges()

            ' A reused table is already in the DataSet, so dt is added only when the set was empty
            ' and dt was built here.
            If _AppendAddedCM Then
                If _SearchData_DataSet.Tables.Count = 0 Then
                    _SearchData_DataSet.Tables.Add(dt)
                End If
            Else
                _SearchData_DataSet.Tables.Add(dt)
            End If

        Catch ex As Exception
            _SearchData_DataSet = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Builds the detail table for the record screen from _PVDetailData and fills frmCMInfo's
    ''' warrant list. It relies on the account format set up on frmCMInfo.qacAccount and reads use
    ''' tax rates from gDefaultTaxRate and _VendorData, so those must be loaded before a record
    ''' request. The new DataSet replaces _PVInfo_Dataset, or is Nothing if anything throws.
    ''' </summary>
    Protected Friend Sub AddPVDetailDataToGrid()

        ' display detail_data info into grid
        Dim dr As DataRow
        Dim dc As DataColumn
        Dim ValueOfIndex As Integer

        Dim taxRate As String
        Dim prevWarrantNo As String = ""
        Dim Total1099Amt As Decimal = 0.0

        Try
            _PVInfo_Dataset = New DataSet
            Dim dt As DataTable

            dt = New DataTable

            dc = New DataColumn
            dc.ColumnName = "colAcctLookup"
            dc.MaxLength = 1
            dc.DataType = System.Type.GetType("System.String")
            dt.Columns.Add(dc)

            dc = New DataColumn
            dc.ColumnName = "colAcctNumber"
            dc.DataType = System.Type.GetType("System.String")
            dt.Columns.Add(dc)

            dc = New DataColumn
            dc.ColumnName = "colPayment"
            dc.DataType = System.Type.GetType("System.Decimal")
            dt.Columns.Add(dc)

            dc = New DataColumn
            dc.ColumnName = "colDescription"
            dc.MaxLength = 30
            dc.DataType = System.Type.GetType("System.String")
            dt.Columns.Add(dc)

            ' colUseTax, colUseTaxAmt and col1099 have no DataType set and so hold strings, the
            ' DataColumn default.
            dc = New DataColumn
            dc.ColumnName = "colUseTax"
            dt.Columns.Add(dc)

            dc = New DataColumn
            dc.ColumnName = "colUseTaxAmt"
            dt.Columns.Add(dc)

            dc = New DataColumn
            dc.ColumnName = "col1099"
            dt.Columns.Add(dc)

            dc = New DataColumn
            dc.ColumnName = "colNetPayment"
            dc.DataType = System.Type.GetType("System.Decimal")
            dt.Columns.Add(dc)

            dc = New DataColumn
            dc.ColumnName = "colOverdrawnAmt"
            dc.DataType = System.Type.GetType("System.String")
            dt.Columns.Add(dc)

            dc = New DataColumn
            dc.ColumnName = "colRemainBal"
            dc.DataType = System.Type.GetType("System.String")
            dt.Columns.Add(dc)

            dc = New DataColumn
            dc.ColumnName = "colFundStatus"
            dc.DataType = System.Type.GetType("System.String")
            dt.Columns.Add(dc)

            With frmCMInfo
                Call SetUpAccountClass(.qacAccount, _
                                                objDistrict, True)
            End With

            If Not (_PVDetailData Is Nothing) Then

                frmCMInfo.qcbWarrantNo.Clear()
                ' Load Warrant Info
                frmCMInfo.DisplayExtraInfo("not supplied", frmCMInfo.qcbWarrantNo.Text, "not supplied", "not supplied")

                ' A warrant number is added to the list only when it differs from the previous
                ' detail's, so repeats next to each other appear once; the same number after a
                ' different one is added again.
                For ValueOfIndex = 0 To UBound(_PVDetailData)
                    If prevWarrantNo <> _PVDetailData(ValueOfIndex).PVDetail.ApdtWrNo Then
                        frmCMInfo.qcbWarrantNo.AddItem(_PVDetailData(ValueOfIndex).PVDetail.ApdtWrNo)
                        prevWarrantNo = _PVDetailData(ValueOfIndex).PVDetail.ApdtWrNo
                    End If
                    dr = dt.NewRow()
                    dr.Item("colAcctNumber") = frmCMInfo.qacAccount.FormatAcct(_PVDetailData(ValueOfIndex).PVDetail.ApdtAcctclass)
                    dr.Item("colPayment") = CDec(_PVDetailData(ValueOfIndex).PVDetail.ApdtAmount)

                    ' use tax section

                    Select Case _PVDetailData(ValueOfIndex).PVDetail.ApdtUFlag
                        ' The default rate string is read as its first two characters, a point,
                        ' then its last three: a five-character "07250" becomes 7.250, shown as "Y
                        ' - 7.250".
                        Case "Y"
                            dr.Item("colUseTax") = "Y" & " - " & CDec(Left(gDefaultTaxRate, 2) & "." & Right(gDefaultTaxRate, 3))

                        ' Vendor rates use one character before the point: "6500" becomes 6.500.
                        Case "1"
                            taxRate = _VendorData._SearchData.UseTaxRate1
                            dr.Item("colUseTax") = "1" & " - " & CDec(Left(taxRate, 1) & "." & Right(taxRate, 3))

                        Case "2"
                            taxRate = _VendorData._SearchData.UseTaxRate2
                            dr.Item("colUseTax") = "2" & " - " & CDec(Left(taxRate, 1) & "." & Right(taxRate, 3))
                        Case Else
                            dr.Item("colUseTax") = "N"

                    End Select

                    ' Stored as a currency-formatted string, not a number.
                    dr.Item("colUseTaxAmt") = _PVDetailData(ValueOfIndex).PVDetail.ApdtUAmount.ToString("C")
                    Total1099Amt += dr.Item("colUseTaxAmt")

                    ' 1099 section
                    Select Case _PVDetailData(ValueOfIndex).PVDetail.Apdt1099

                        Case "Y"
                            dr.Item("col1099") = "Y"
                        Case Else
                            dr.Item("col1099") = "N"

                    End Select


                    dr.Item("colDescription") = _PVDetailData(ValueOfIndex).PVDetail.ApdtViInv
                    ' With the discount flag set, net is amount less amount times percent over
                    ' 100: 200 with 2 percent gives 196.
                    If _PVDetailData(ValueOfIndex).PVDetail.ApdtDiscountFlag = "Y" Then
                        dr.Item("colNetPayment") = CDec(_PVDetailData(ValueOfIndex).PVDetail.ApdtAmount - _PVDetailData(ValueOfIndex).PVDetail.ApdtDiscountPct / 100 * _PVDetailData(ValueOfIndex).PVDetail.ApdtAmount)
                    Else
                        dr.Item("colNetPayment") = CDec(_PVDetailData(ValueOfIndex).PVDetail.ApdtAmount)
                    End If
                    dt.Rows.Add(dr)

                Next

                ' Preload data again...
                If frmCMInfo.qcbWarrantNo.Items.Count > 0 Then
                    frmCMInfo.qcbWarrantNo.SelectedIndex = 0

                    frmCMInfo.DisplayExtraInfo("not supplied", frmCMInfo.qcbWarrantNo.Text, "not supplied", "not supplied")
                End If

            End If


            ' Reset so RecordCount reads 0 once the detail table is built.
            _RecordCount = 0


            dt.AcceptChanges()
            _PVInfo_Dataset.Tables.Add(dt)

        Catch ex As Exception
            _PVInfo_Dataset = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Pushes both busy flags to the main form under the "CM" key; called after every flag change
    ''' in this class.
    ''' </summary>
    Protected Friend Sub UpdateSearchStatus()
        _mainForm.SetStatusIndicator("CM", _IsSearching, _IsProcessing)
    End Sub

    ''' <summary>
    ''' Search criteria sent with option 05, held as strings already in server format; the width in
    ''' each field comment is the slot ToString gives it.
    ''' </summary>
    Public Structure PVSearchParms
        Implements IComparable(Of PVSearchParms)
        '
        ' index for getting vendor info
        '
        Public District As String ' (2) District
        Public FiscalYear As String ' (2) Fiscal Year
        Public PVLoNumber As String ' (6) low PV Header Number
        Public PVHiNumber As String ' (6) high PV Header Number
        Public BatchLoNumber As String ' (4) low batch (control) number
        Public BatchHiNumber As String ' (4) high batch (control) number
        Public VendorLoNumber As String ' (6) low Vendor number
        Public VendorHiNumber As String ' (6) high Vendor number
        Public VendorName As String ' (30) Name of Vendor
        Public PVDescription As String ' (30) PV description
        Public DateEntBegin As String ' (8) low envelope date
        Public DateEntEnd As String ' (8) high envelope date
        Public DatePVBegin As String ' (8) low invoice date
        Public DatePVEnd As String ' (8) high invoice date
        Public DateInvBegin As String ' (8) low invoice date
        Public DateInvEnd As String ' (8) high invoice date
        Public DatePaidBegin As String ' (8) low date paid
        Public DatePaidEnd As String ' (8) high date paid
        Public DateAuditBegin As String ' (8) low audit date
        Public DateAuditEnd As String ' (8) high audit date
        Public AuditID As String ' (4) id of user that did audit
        Public Filler As String
        Public UnpaidFlag As String
        Public PaymentDueBegin As String
        Public PaymentDueEnd As String

        '
        ' Frame parms as a string
        '
        Public Overrides Function ToString() As String
            ' Each field is padded with spaces and cut to its width, so Nothing becomes all spaces
            ' and longer values are truncated. The result is always 201 characters; for example,
            ' District "5" becomes "5 ".
            Dim sb As New System.Text.StringBuilder

            sb.Append(Left(Me.District & Space(2), 2))
            sb.Append(Left(Me.FiscalYear & Space(2), 2))
            sb.Append(Left(Me.PVLoNumber & Space(6), 6))
            sb.Append(Left(Me.PVHiNumber & Space(6), 6))
            sb.Append(Left(Me.BatchLoNumber & Space(4), 4))
            sb.Append(Left(Me.BatchHiNumber & Space(4), 4))
            sb.Append(Left(Me.VendorLoNumber & Space(6), 6))
            sb.Append(Left(Me.VendorHiNumber & Space(6), 6))
            sb.Append(Left(Me.VendorName & Space(30), 30))
            sb.Append(Left(Me.PVDescription & Space(30), 30))
            sb.Append(Left(Me.DateEntBegin & Space(8), 8))
            sb.Append(Left(Me.DateEntEnd & Space(8), 8))
            sb.Append(Left(Me.DatePVBegin & Space(8), 8))
            sb.Append(Left(Me.DatePVEnd & Space(8), 8))
            sb.Append(Left(Me.DateInvBegin & Space(8), 8))
            sb.Append(Left(Me.DateInvEnd & Space(8), 8))
            sb.Append(Left(Me.DatePaidBegin & Space(8), 8))
            sb.Append(Left(Me.DatePaidEnd & Space(8), 8))
            sb.Append(Left(Me.DateAuditBegin & Space(8), 8))
            sb.Append(Left(Me.DateAuditEnd & Space(8), 8))
            sb.Append(Left(Me.AuditID & Space(4), 4))
            sb.Append(Left(Me.Filler & Space(4), 4))
            sb.Append(Left(Me.UnpaidFlag & Space(1), 1))
            sb.Append(Left(Me.PaymentDueBegin & Space(8), 8))
            sb.Append(Left(Me.PaymentDueEnd & Space(8), 8))

            Return sb.ToString()
        End Function

        ''' <summary>
        ''' Only district and then fiscal year are looked at, so equal keys return 0.
        ''' </summary>
        Public Function CompareTo(ByVal other As PVSearchParms) As Integer Implements IComparable(Of PVSearchParms).CompareTo

            ' don't need to compare everything, just some key fields
            Dim intResult As Integer = String.CompareOrdinal(Me.District, other.District)
            ' CompareOrdinal compares character codes rather than culture rules and treats Nothing
            ' as less than any string.
            If intResult = 0 Then intResult = String.CompareOrdinal(Me.FiscalYear, other.FiscalYear)
            Return intResult
        End Function

    End Structure

    ''' <summary>
    ''' Wraps the decoded header. The String argument is ignored: a Visual Basic structure cannot
    ''' declare a parameterless Sub New, so this constructor exists to create the inner D_AP_HEADER,
    ''' which New PVHeaderRecord() leaves at its default value.
    ''' </summary>
    Public Structure PVHeaderRecord

        Public PVHeader As GLDSYS.D_AP_HEADER

        Sub New(ByVal dummy As String)
            PVHeader = New GLDSYS.D_AP_HEADER("New")
        End Sub

    End Structure

    ''' <summary>
    ''' Same pattern as PVHeaderRecord, for one detail line.
    ''' </summary>
    Public Structure PVDetailRecord
        Public PVDetail As GLDSYS.D_AP_DETAIL

        Sub New(ByVal dummy As String)
            PVDetail = New GLDSYS.D_AP_DETAIL("New")
        End Sub
    End Structure

    ''' <summary>
    ''' One search result row as sliced by ProcessCMSearch; values stay strings, with dates in
    ''' month/day/year form.
    ''' </summary>
    Public Structure PVSearchResults
        Public District As String ' (2) District
        Public FiscalYear As String ' (2) Fiscal Year
        Public PVNumber As String ' (6) PV Number
        Public DateEntered As String ' (8) Date Entered
        Public InvoiceDate As String
        Public DatePaid As String
        Public WarrantNo As String ' (8) Warrant Number
        Public InvDesc As String ' (30) Description
        Public VendorNumber As String ' (6) Vendor Number
        Public VendorName As String ' (30) Vendor Name
        Public BatchNumber As String ' (4) Batch Number
        Public OnHoldFlag As String ' (1) On Hold Flag
        Public SourceType As String ' (1) Source Type
        Public AuditID As String ' (4) Audit ID
        Public AuditDate As String ' (8) Audit Date
        Public AuditTime As String ' (8) Audit Time
        Public PaymentDue As String ' (8) Payment Due
        '
        ' Frame parms as a string. This will be used to fill 
        ' the PVinfo grid
        '
        Public Overrides Function ToString() As String
            ' Lays the fields out in 142 fixed characters. Values produced by ProcessCMSearch can
            ' be longer than their slots: a month/day/year date has ten characters and is cut to
            ' eight, and the joined vendor number is cut to its first six.
            Dim sb As New System.Text.StringBuilder

            sb.Append(Left(Me.District & Space(2), 2))
            sb.Append(Left(Me.FiscalYear & Space(2), 2))
            sb.Append(Left(Me.PVNumber & Space(6), 6))
            sb.Append(Left(Me.DateEntered & Space(8), 8))
            sb.Append(Left(Me.InvoiceDate & Space(8), 8))
            sb.Append(Left(Me.DatePaid & Space(8), 8))
            sb.Append(Left(Me.WarrantNo & Space(8), 8))
            sb.Append(Left(Me.InvDesc & Space(30), 30))
            sb.Append(Left(Me.VendorNumber & Space(6), 6))
            sb.Append(Left(Me.VendorName & Space(30), 30))
            sb.Append(Left(Me.BatchNumber & Space(4), 4))
            sb.Append(Left(Me.OnHoldFlag & Space(1), 1))
            sb.Append(Left(Me.SourceType & Space(1), 1))
            sb.Append(Left(Me.AuditID & Space(4), 4))
            sb.Append(Left(Me.AuditDate & Space(8), 8))
            sb.Append(Left(Me.AuditTime & Space(8), 8))
            sb.Append(Left(Me.PaymentDue & Space(8), 8))

            Return sb.ToString()

        End Function

    End Structure

End Class
