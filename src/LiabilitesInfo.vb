' Sends search and record requests to the GLD/AP/GENERAL server task and turns the fixed-width
' replies into DataSets for display. Search attaches the reply handler that matches the option,
' sends the command, and then pumps messages until ProcessLBSearch, ProcessLBRecord or
' HandleTimeout clears _IsSearching and _IsProcessing. ProcessLBSearch cuts 144-character rows
' into _SearchData and calls AddDataToGrid. ProcessLBRecord reads one header row plus detail rows
' and calls AddPVDetailDataToGrid. The shared __ServerCallInProgress flag lets only one call run
' at a time, and UpdateSearchStatus copies the two busy flags to the main form's indicator.
Imports Microsoft.VisualBasic
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.Databases
Imports TELTANORSystem.ConstantsAndStructures
Imports System.Text

Public Class LiabilitesInfo
    ''' <summary>
    ''' Command code sent by every request from this class; both reply handlers also require it in
    ''' the message header.
    ''' </summary>
    Const C_CMD_LB As String = "05"
    ''' <summary>
    ''' Option value that makes Search attach ProcessLBSearch and send the padded search parameters;
    ''' it also becomes the last part of the "GLD.AP.GENERAL.05.05" check.
    ''' </summary>
    Private Const C_OPTION_SEARCH As String = "05"
    ''' <summary>
    ''' Option value that makes Search attach ProcessLBRecord and send _LBParms as given.
    ''' </summary>
    Private Const C_OPTION_RECORD As String = "01"

    ''' <summary>
    ''' Wraps one parsed header row; ProcessLBRecord fills it from the first record of a reply.
    ''' </summary>
    Structure PVHeaderRecord
        Public PVHeader As GLDSYS.D_AP_HEADER
        ''' <summary>
        ''' A structure cannot declare a parameterless constructor, so this takes a string that is
        ''' ignored, just to build the inner header object.
        ''' </summary>
        Sub New(ByVal dummy As String)
            PVHeader = New GLDSYS.D_AP_HEADER("New")
        End Sub
    End Structure
    ''' <summary>
    ''' Search criteria sent as one fixed-width string when the search option is used.
    ''' </summary>
    Structure PVSearchParms
        Implements IComparable(Of PVSearchParms)

        Public District As String
        Public FiscalYear As String
        Public PVLoNumber As String
        Public PVHiNumber As String
        Public BatchLoNumber As String
        Public BatchHiNumber As String
        Public VendorLoNumber As String
        Public VendorHiNumber As String
        Public VendorName As String
        Public PVDescription As String
        Public DateEntBegin As String
        Public DateEntEnd As String
        Public DatePVBegin As String
        Public DatePVEnd As String
        Public DateInvBegin As String
        Public DateInvEnd As String
        Public DatePaidBegin As String
        Public DatePaidEnd As String
        Public DateAuditBegin As String
        Public DateAuditEnd As String
        Public AuditID As String
        Public Filler As String
        Public UnpaidFlag As String
        Public PaymentDueBegin As String
        Public PaymentDueEnd As String

        ''' <summary>
        ''' Each field is padded with spaces and then cut to its width, so short or Nothing values
        ''' still keep every later field at the right offset. Example: District "7" gives "7 ", and
        ''' a 40-character VendorName is cut to 30. The widths add up to 201 characters.
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim strReturn As New Text.StringBuilder
            strReturn.Append(Left(District + Space(2), 2))
            strReturn.Append(Left(FiscalYear + Space(2), 2))
            strReturn.Append(Left(PVLoNumber + Space(6), 6))
            strReturn.Append(Left(PVHiNumber + Space(6), 6))
            strReturn.Append(Left(BatchLoNumber + Space(4), 4))
            strReturn.Append(Left(BatchHiNumber + Space(4), 4))
            strReturn.Append(Left(VendorLoNumber + Space(6), 6))
            strReturn.Append(Left(VendorHiNumber + Space(6), 6))
            strReturn.Append(Left(VendorName + Space(30), 30))
            strReturn.Append(Left(PVDescription + Space(30), 30))
            strReturn.Append(Left(DateEntBegin + Space(8), 8))
            strReturn.Append(Left(DateEntEnd + Space(8), 8))
            strReturn.Append(Left(DatePVBegin + Space(8), 8))
            strReturn.Append(Left(DatePVEnd + Space(8), 8))
            strReturn.Append(Left(DateInvBegin + Space(8), 8))
            strReturn.Append(Left(DateInvEnd + Space(8), 8))
            strReturn.Append(Left(DatePaidBegin + Space(8), 8))
            strReturn.Append(Left(DatePaidEnd + Space(8), 8))
            strReturn.Append(Left(DateAuditBegin + Space(8), 8))
            strReturn.Append(Left(DateAuditEnd + Space(8), 8))
            strReturn.Append(Left(AuditID + Space(4), 4))
            strReturn.Append(Left(Filler + Space(4), 4))
            strReturn.Append(Left(UnpaidFlag + Space(1), 1))
            strReturn.Append(Left(PaymentDueBegin + Space(8), 8))
            strReturn.Append(Left(PaymentDueEnd + Space(8), 8))
            Return strReturn.ToString
        End Function

        ''' <summary>
        ''' Orders ordinally by District and then FiscalYear only. Two parameter sets that differ
        ''' only in other fields compare as equal.
        ''' </summary>
        Public Function CompareTo(ByVal other As PVSearchParms) As Integer Implements System.IComparable(Of PVSearchParms).CompareTo
            Dim intResult As Integer = String.CompareOrdinal(Me.District, other.District)
            If intResult = 0 Then intResult = String.CompareOrdinal(Me.FiscalYear, other.FiscalYear)
            Return intResult
        End Function
    End Structure
    ''' <summary>
    ''' One parsed row of search results. ProcessLBSearch stores the dates as "MM/DD/YYYY" text,
    ''' which AddDataToGrid later checks with IsDate.
    ''' </summary>
    Structure PVSearchResults

        Public District As String
        Public FiscalYear As String
        Public PVNumber As String
        Public DateEntered As String
        Public InvoiceDate As String
        Public DatePaid As String
        Public WarrantNo As String
        Public InvDesc As String
        Public VendorNumber As String
        Public VendorName As String
        Public BatchNumber As String
        Public OnHoldFlag As String
        Public SourceType As String
        Public AuditID As String
        Public AuditDate As String
        Public AuditTime As String
        Public PaymentDue As String

        ''' <summary>
        ''' Pads or cuts each field to a fixed width in the same way as PVSearchParms, giving 142
        ''' characters.
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim strReturn As New System.Text.StringBuilder
            strReturn.Append(Left(District + Space(2), 2))
            strReturn.Append(Left(FiscalYear + Space(2), 2))
            strReturn.Append(Left(PVNumber + Space(6), 6))
            strReturn.Append(Left(DateEntered + Space(8), 8))
            strReturn.Append(Left(InvoiceDate + Space(8), 8))
            strReturn.Append(Left(DatePaid + Space(8), 8))
            strReturn.Append(Left(WarrantNo + Space(8), 8))
            strReturn.Append(Left(InvDesc + Space(30), 30))
            strReturn.Append(Left(VendorNumber + Space(6), 6))
            strReturn.Append(Left(VendorName + Space(30), 30))
            strReturn.Append(Left(BatchNumber + Space(4), 4))
            strReturn.Append(Left(OnHoldFlag + Space(1), 1))
            strReturn.Append(Left(SourceType + Space(1), 1))
            strReturn.Append(Left(AuditID + Space(4), 4))
            strReturn.Append(Left(AuditDate + Space(8), 8))
            strReturn.Append(Left(AuditTime + Space(8), 8))
            strReturn.Append(Left(PaymentDue + Space(8), 8))
            Return strReturn.ToString
        End Function
    End Structure
    ''' <summary>
    ''' Wraps one parsed detail row; ProcessLBRecord fills one of these for every record after the
    ''' header.
    ''' </summary>
    Structure PVDetailRecord
        Public PVDetail As GLDSYS.D_AP_DETAIL
        ''' <summary>
        ''' The string argument is ignored. It exists only because a structure constructor must take
        ''' a parameter.
        ''' </summary>
        Sub New(ByVal dummy As String)
            PVDetail = New GLDSYS.D_AP_DETAIL("New")
        End Sub
    End Structure


    ''' <summary>
    ''' Serialised by its ToString when Search runs with the search option.
    ''' </summary>
    Private _SearchParms As PVSearchParms
    ''' <summary>
    ''' Replaced with a new DataSet on every AddDataToGrid call, or set to Nothing if building it
    ''' fails.
    ''' </summary>
    Private _SearchData_DataSet As New DataSet
    ''' <summary>
    ''' Replaced with a new DataSet on every AddPVDetailDataToGrid call, or set to Nothing if
    ''' building it fails.
    ''' </summary>
    Private _PVInfo_Dataset As New DataSet
    ''' <summary>
    ''' True from just before the command is sent until a reply handler or HandleTimeout clears it;
    ''' Search's first wait loop spins on it.
    ''' </summary>
    Private _IsSearching As Boolean = False
    Private _IsUpdating As Boolean = False
    ''' <summary>
    ''' True while a reply handler parses records; Search's second wait loop spins on it, so Search
    ''' does not return until parsing and grid building finish.
    ''' </summary>
    Private _IsProcessing As Boolean = False
    ''' <summary>
    ''' Number of records in the last reply. For a record reply this includes the header row, and
    ''' AddPVDetailDataToGrid resets it to 0.
    ''' </summary>
    Private _RecordCount As Integer = 0


    Property SearchDataAsDataset() As DataSet
        Get
            Return _SearchData_DataSet
        End Get
        Set(value As DataSet)
            _SearchData_DataSet = value
        End Set
    End Property
    ''' <summary>
    ''' Holds the detail rows built for the last record request.
    ''' </summary>
    Property PVInfoAsDataset() As DataSet
        Get
            Return _PVInfo_Dataset
        End Get
        Set(value As DataSet)
            _PVInfo_Dataset = value
        End Set
    End Property

    Property SearchParms() As PVSearchParms
        Get
            Return _SearchParms
        End Get
        Set(ByVal Value As PVSearchParms)
            _SearchParms = Value
        End Set
    End Property

    ''' <summary>
    ''' Read after a reply to report how many rows came back; it is 0 after a search that found
    ''' nothing.
    ''' </summary>
    ReadOnly Property RecordCount() As Integer
        Get
            Return _RecordCount
        End Get
    End Property

    ''' <summary>
    ''' Passed to the server unchanged as the parameter text of a record request; the caller must
    ''' set it before calling Search with the record option.
    ''' </summary>
    Public _LBParms As String

    ''' <summary>
    ''' Filled by ProcessLBSearch and cleared by Search before each new search.
    ''' </summary>
    Public _SearchData() As PVSearchResults

    Public _PVHeaderData As New PVHeaderRecord("New")

    ''' <summary>
    ''' Holds only the detail rows; the first record of the reply goes into _PVHeaderData instead.
    ''' </summary>
    Public _PVDetailData() As PVDetailRecord

    Public strWarrentNo As String

    Friend frmLBColumnWidths() As Integer
    Friend ucLBResultsColumnWidths() As Integer
    Friend frmLBLocSize As String

    ''' <summary>
    ''' Runs when the socket reports a server timeout. It unhooks every reply handler so a late
    ''' reply is ignored, then clears both busy flags so Search's wait loops end and Search releases
    ''' __ServerCallInProgress.
    ''' </summary>
    Private Sub HandleTimeout(ByVal sender As Object)

        Try
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessLBSearch
            RemoveHandler _SCB.NotifyProgress, AddressOf ProcessLBSearchProgress
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessLBRecord
        Catch ex As Exception

        End Try

        Try
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch ex As Exception

        End Try

        ' Without these two lines Search would keep pumping messages forever after a timeout.
        _IsSearching = False
        _IsProcessing = False
        _mainForm.DisplayStatus("Server timed out", "", False, False)
        UpdateSearchStatus()

    End Sub

    ''' <summary>
    ''' Blocks the caller while still pumping UI messages, and returns only after a reply has been
    ''' parsed or a timeout has been handled. With the search option the reply lands in _SearchData
    ''' and SearchDataAsDataset; with the record option it lands in _PVHeaderData, _PVDetailData and
    ''' PVInfoAsDataset.
    ''' </summary>
    Protected Friend Sub Search(ByRef SearchSocket As TELTANORSocketProxy, ByVal strCommand As String, ByVal strOption As String)

        Dim _strParms As String = " "
        ' Used only as a label in the in-progress log lines.
        Dim strAPPCD As String = "LiabilitesInfo.Search GLD.AP.GENERAL." & strCommand & "." & strOption & ".00"

        ' Only one server call runs at a time. With DontWaitForServer set, or when this instance's
        ' own request is the one running, a second caller returns without sending anything.
        ' Otherwise it pumps messages until the running call clears the flag.
        If __ServerCallInProgress Then
            If DontWaitForServer OrElse _IsSearching OrElse _IsProcessing Then Exit Sub
            ServerCallInProgressLogger(strAPPCD & " waiting for an in-progress server call to complete", False, True)
            Do Until __ServerCallInProgress = False
                Application.DoEvents()
            Loop
            ServerCallInProgressLogger(strAPPCD & " is OK to continue", False, True)
        End If
        __ServerCallInProgress = True
        ServerCallInProgressLogger(strAPPCD, True, False)

        ' Records are cached and the cache is emptied first, so the handlers read only this
        ' request's rows from _SCB.Records.
        _SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
        _SCB.ResetRecords()

        If strOption = C_OPTION_SEARCH Then
            _strParms = _SearchParms.ToString
            ' Each handler is removed before it is added. AddHandler accepts the same delegate
            ' twice, and a doubled handler would parse the same reply twice.
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessLBSearch
            RemoveHandler _SCB.NotifyProgress, AddressOf ProcessLBSearchProgress
            AddHandler _SCB.NotifyReceiveComplete, AddressOf ProcessLBSearch
            AddHandler _SCB.NotifyProgress, AddressOf ProcessLBSearchProgress
            ' Cleared so that results from an earlier search cannot be shown if this one fails.
            _SearchData = Nothing
        ElseIf strOption = C_OPTION_RECORD Then
            _strParms = _LBParms.ToString
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessLBRecord
            AddHandler _SCB.NotifyReceiveComplete, AddressOf ProcessLBRecord
            ' Both are cleared so that an empty reply leaves no earlier header or detail rows
            ' behind.
            _PVHeaderData = Nothing
            _PVDetailData = Nothing
        End If

        ' The timeout handler is attached for both options; for any other option it is the only
        ' handler that clears _IsSearching.
        RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

        ' Set before the send, so a reply that arrives at once still finds the flag raised for its
        ' handler to clear.
        _IsSearching = True
        UpdateSearchStatus()

        Dim LBTask As New TELTANORDataStructures.ServerTaskInfo("GLD", "AP", "GENERAL")
        SearchSocket.SendCommand(LBTask, New TELTANORDataStructures.ServerCommandInfo(LBTask, strCommand, strOption, "00", "Y", _strParms))

        ' The reply handlers set _IsProcessing before clearing _IsSearching, so this first loop
        ' can never end while the second flag is still false for a reply that has yet to be
        ' parsed.
        Do While _IsSearching
            Application.DoEvents()
        Loop
        Do While _IsProcessing
            Application.DoEvents()
        Loop

        ' Released only after both loops end, so the next queued caller cannot reset _SCB's
        ' records while this reply is still being read.
        __ServerCallInProgress = False
        ServerCallInProgressLogger(strAPPCD, False, False)

    End Sub

    ''' <summary>
    ''' Handles the reply to a record request. Record 0 is parsed as the header and every later
    ''' record as a detail row. Example: a reply of four records gives UBound 3, so _PVDetailData
    ''' gets slots 0 to 2, _RecordCount becomes 4, and progress runs "Processing 1 of 3 records"
    ''' through "3 of 3".
    ''' </summary>
    Protected Friend Sub ProcessLBRecord(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)

        Dim APPCD As String = "GLD.AP.GENERAL.05.01"
        ' Other replies on the same socket also raise NotifyReceiveComplete, so only a header that
        ' matches the task, command and option is handled here.
        If Trim(MH.strTask_App) & "." & Trim(MH.strTask_Module) & "." & Trim(MH.strTask_Task) & "." & MH.strCmd & "." & MH.strOption = APPCD AndAlso (MH.strCmd = C_CMD_LB And MH.strOption = C_OPTION_RECORD) Then

            ' Detached at once so that any further receive-complete event is not treated as a
            ' second reply.
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessLBRecord

            ' Processing is raised before searching is cleared, so Search moves from its first
            ' wait loop straight into its second.
            _IsProcessing = True
            _IsSearching = False
            UpdateSearchStatus()
            Dim _strRecords() As String
            ' The detail size from the server's data type is used as the record length to split
            ' the whole reply, including the header row.
            Dim intRecordLength As Integer = GLDSYS.D_AP_DETAIL.GetSize(_MySocketProxy.ServerDataType)
            Dim strRecords() As String = _SCB.Records


            ' An empty first slot means the server sent no rows. The grid is still rebuilt below
            ' with _PVDetailData left Nothing, so it gets columns but no rows.
            If _SCB.Records(0) Is Nothing Then
                _mainForm.DisplayStatus("No records found.", "", False, False)
            Else
                _strRecords = SplitRecords(strRecords, intRecordLength)
                ReDim _PVDetailData(UBound(_strRecords) - 1)
                _RecordCount = UBound(_strRecords) + 1

                _mainForm.DisplayStatus("Received records. Starting to process records...", "", False, False)
                Application.DoEvents()

                For intIndex As Integer = LBound(_strRecords) To UBound(_strRecords)
                    If intIndex = 0 Then
                        _PVHeaderData = New PVHeaderRecord("dummy")
                        _PVHeaderData.PVHeader = _PVHeaderData.PVHeader.FromString(_strRecords(intIndex).ToString, _MySocketProxy.ServerDataType)
                    Else
                        _mainForm.DisplayStatus("Processing " & intIndex.ToString & " of " & (_RecordCount - 1).ToString & " record" & IIf((_RecordCount - 1) = 1, "", "s").ToString, "", False, False)
                        Application.DoEvents()
                        _PVDetailData(intIndex - 1) = New PVDetailRecord("dummy")
                        _PVDetailData(intIndex - 1).PVDetail = _PVDetailData(intIndex - 1).PVDetail.FromString(_strRecords(intIndex).ToString, _MySocketProxy.ServerDataType)
                    End If

                    ' Checked after each record so that a stop request ends the loop early; the
                    ' grid is still built from whatever was parsed.
                    If __StopSearching Then Exit For
                    Application.DoEvents()
                Next
            End If

            ' The grid is rebuilt before _IsProcessing is cleared, so Search returns only once
            ' PVInfoAsDataset is ready.
            AddPVDetailDataToGrid()
            _IsProcessing = False
            _mainForm.DisplayStatus("Completed processing records", "", False, False)
            Application.DoEvents()
            UpdateSearchStatus()

        End If

    End Sub

    ''' <summary>
    ''' Shows the socket's progress reports in the status bar. Errors from the display are ignored
    ''' so the transfer is not interrupted.
    ''' </summary>
    Private Sub ProcessLBSearchProgress(ByVal sender As Object, ByVal progress As MySocketCallBack.SearchProgressReport)

        Try
            _mainForm.DisplayStatus(progress.ToString, "", False, False)
        Catch ex As Exception
            '-- Just ignore any errors that get thrown here for now
        End Try

    End Sub

    ''' <summary>
    ''' Handles the reply to a search. Each 144-character row is cut at fixed positions into a
    ''' PVSearchResults entry, and the rows are then handed to AddDataToGrid.
    ''' </summary>
    Protected Friend Sub ProcessLBSearch(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)

        Dim APPCD As String = "GLD.AP.GENERAL.05.05"

        If Trim(MH.strTask_App) & "." & Trim(MH.strTask_Module) & "." & Trim(MH.strTask_Task) & "." & MH.strCmd & "." & MH.strOption = APPCD AndAlso (MH.strCmd = C_CMD_LB And MH.strOption = C_OPTION_SEARCH) Then

            Try
                RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessLBSearch
                RemoveHandler _SCB.NotifyProgress, AddressOf ProcessLBSearchProgress
            Catch ex As Exception

            End Try

            _IsProcessing = True
            _IsSearching = False
            UpdateSearchStatus()

            Dim _strRecords() As String
            ' Equals the last byte read below: the payment-due field starts at 137 and is 8
            ' characters long, so 137 + 8 - 1 = 144.
            Dim intRecordLength As Integer = 144
            Dim strRecords() As String = _SCB.Records

            _RecordCount = 0

            ' When reached through Search, _SearchData is Nothing at this point, so AddDataToGrid
            ' ends in its catch and SearchDataAsDataset becomes Nothing instead of an empty table.
            If strRecords(LBound(strRecords)) Is Nothing Then
                _mainForm.DisplayStatus("No records found", "", False, False)
                AddDataToGrid()
                _IsProcessing = False
                UpdateSearchStatus()
                Exit Sub
            End If

            _strRecords = SplitRecords(strRecords, intRecordLength)

            ' One slot per record, because UBound is the last index.
            ReDim _SearchData(UBound(_strRecords))
            _RecordCount = UBound(_strRecords) + 1

            _mainForm.DisplayStatus("Received records. Starting to process records...", "", False, False)
            ' The raw rows are sorted as whole strings with the default string comparer, so their
            ' leading district, fiscal-year and number characters set the grid order.
            Array.Sort(_strRecords)
            Application.DoEvents()

            Dim intIndex As Integer
            For intIndex = LBound(_strRecords) To UBound(_strRecords)
                _mainForm.DisplayStatus("Processing " & (intIndex + 1).ToString & " of " & _RecordCount.ToString & " record" & IIf(_RecordCount = 1, "", "s").ToString, "", False, False)
                Application.DoEvents()
                _SearchData(intIndex).District = Mid(_strRecords(intIndex), 1, 2)
                _SearchData(intIndex).FiscalYear = Mid(_strRecords(intIndex), 3, 2)
                _SearchData(intIndex).PVNumber = Mid(_strRecords(intIndex), 5, 6)
                ' Each date comes as YYYYMMDD and is rearranged to "MM/DD/YYYY": positions 15-16
                ' give the month, 17-18 the day and 11-14 the year.
                _SearchData(intIndex).DateEntered = Mid(_strRecords(intIndex), 15, 2) & "/" & Mid(_strRecords(intIndex), 17, 2) & "/" & Mid(_strRecords(intIndex), 11, 4)
                _SearchData(intIndex).InvoiceDate = Mid(_strRecords(intIndex), 23, 2) & "/" & Mid(_strRecords(intIndex), 25, 2) & "/" & Mid(_strRecords(intIndex), 19, 4)
                _SearchData(intIndex).DatePaid = Mid(_strRecords(intIndex), 31, 2) & "/" & Mid(_strRecords(intIndex), 33, 2) & "/" & Mid(_strRecords(intIndex), 27, 4)
                _SearchData(intIndex).WarrantNo = Mid(_strRecords(intIndex), 35, 8)
                _SearchData(intIndex).InvDesc = Mid(_strRecords(intIndex), 43, 30)
                ' The 6-character vendor number and the 2-character suffix at 79-80 are joined as
                ' "nnnnnn - nn", which is 11 characters and fits colVendor's MaxLength of 12.
                _SearchData(intIndex).VendorNumber = Mid(_strRecords(intIndex), 73, 6) & " - " & Mid(_strRecords(intIndex), 79, 2)
                _SearchData(intIndex).VendorName = Mid(_strRecords(intIndex), 81, 30)
                _SearchData(intIndex).BatchNumber = Mid(_strRecords(intIndex), 111, 4)
                _SearchData(intIndex).OnHoldFlag = Mid(_strRecords(intIndex), 115, 1)
                _SearchData(intIndex).SourceType = Mid(_strRecords(intIndex), 116, 1)
                _SearchData(intIndex).AuditID = Mid(_strRecords(intIndex), 117, 4)
                _SearchData(intIndex).AuditDate = Mid(_strRecords(intIndex), 125, 2) & "/" & Mid(_strRecords(intIndex), 127, 2) & "/" & Mid(_strRecords(intIndex), 121, 4)
                _SearchData(intIndex).AuditTime = Mid(_strRecords(intIndex), 129, 8)
                ' The last 8 characters are handed to getPaymentDueDate, and its result is later
                ' checked with IsDate like the other dates.
                _SearchData(intIndex).PaymentDue = getPaymentDueDate(Mid(_strRecords(intIndex), 137, 8))
            Next

            AddDataToGrid()
            _IsProcessing = False
            UpdateSearchStatus()
            _mainForm.DisplayStatus("Completed processing records", "", False, False)
            Application.DoEvents()

        End If

    End Sub


    ''' <summary>
    ''' Rebuilds SearchDataAsDataset from _SearchData as a single table of 14 columns. Any
    ''' exception, including one while reading _SearchData, leaves the dataset as Nothing, so
    ''' callers must test for that.
    ''' </summary>
    Protected Friend Sub AddDataToGrid()

        Dim dtLBSearchData As New DataTable
        Dim drLBSearchRow As DataRow
        Dim dcLB As DataColumn

        Dim intIndex As Integer

        Try

            _SearchData_DataSet = New DataSet

            dcLB = New DataColumn
            dcLB.ColumnName = "colFY"
            dcLB.MaxLength = 2
            dcLB.DataType = System.Type.GetType("System.String")
            dtLBSearchData.Columns.Add(dcLB)

            dcLB = New DataColumn
            dcLB.ColumnName = "colTNXNumber"
            dcLB.MaxLength = 6
            dcLB.DataType = System.Type.GetType("System.String")
            dtLBSearchData.Columns.Add(dcLB)

            dcLB = New DataColumn
            dcLB.ColumnName = "colDesc"
            dcLB.MaxLength = 30
            dcLB.DataType = System.Type.GetType("System.String")
            dtLBSearchData.Columns.Add(dcLB)

            dcLB = New DataColumn
            dcLB.ColumnName = "colVendor"
            dcLB.MaxLength = 12
            dcLB.DataType = System.Type.GetType("System.String")
            dtLBSearchData.Columns.Add(dcLB)

            dcLB = New DataColumn
            dcLB.ColumnName = "colVendorName"
            dcLB.MaxLength = 30
            dcLB.DataType = System.Type.GetType("System.String")
            dtLBSearchData.Columns.Add(dcLB)

            dcLB = New DataColumn
            dcLB.ColumnName = "colBatch"
            dcLB.MaxLength = 4
            dcLB.DataType = System.Type.GetType("System.String")
            dtLBSearchData.Columns.Add(dcLB)

            dcLB = New DataColumn
            ' colDate holds the invoice date. The DateTime columns are filled only when IsDate
            ' accepts the text, so a blank or zero-filled date stays DBNull instead of making the
            ' row fail.
            dcLB.ColumnName = "colDate"
            dcLB.DataType = System.Type.GetType("System.DateTime")
            dtLBSearchData.Columns.Add(dcLB)

            dcLB = New DataColumn
            dcLB.ColumnName = "colDateEntered"
            dcLB.DataType = System.Type.GetType("System.DateTime")
            dtLBSearchData.Columns.Add(dcLB)

            dcLB = New DataColumn
            dcLB.ColumnName = "colDatePaid"
            dcLB.DataType = System.Type.GetType("System.DateTime")
            dtLBSearchData.Columns.Add(dcLB)

            dcLB = New DataColumn
            dcLB.ColumnName = "colWRNumber"
            dcLB.MaxLength = 8
            dcLB.DataType = System.Type.GetType("System.String")
            dtLBSearchData.Columns.Add(dcLB)

            dcLB = New DataColumn
            dcLB.ColumnName = "colAuditID"
            dcLB.MaxLength = 4
            dcLB.DataType = System.Type.GetType("System.String")
            dtLBSearchData.Columns.Add(dcLB)

            dcLB = New DataColumn
            dcLB.ColumnName = "colAuditDate"
            dcLB.DataType = System.Type.GetType("System.DateTime")
            dtLBSearchData.Columns.Add(dcLB)

            dcLB = New DataColumn
            dcLB.ColumnName = "colHoldFlag"
            dcLB.DataType = System.Type.GetType("System.String")
            dtLBSearchData.Columns.Add(dcLB)

            dcLB = New DataColumn
            dcLB.ColumnName = "colPaymentDue"
            dcLB.DataType = System.Type.GetType("System.DateTime")
            dtLBSearchData.Columns.Add(dcLB)

            For intIndex = 0 To UBound(_SearchData)
                drLBSearchRow = dtLBSearchData.NewRow()

                drLBSearchRow.Item("colFY") = Trim(_SearchData(intIndex).FiscalYear)
                drLBSearchRow.Item("colTNXNumber") = Trim(_SearchData(intIndex).PVNumber)
                drLBSearchRow.Item("colDesc") = Trim(_SearchData(intIndex).InvDesc)
                drLBSearchRow.Item("colVendor") = Trim(_SearchData(intIndex).VendorNumber)
                drLBSearchRow.Item("colVendorName") = Trim(_SearchData(intIndex).VendorName)
                drLBSearchRow.Item("colBatch") = Trim(_SearchData(intIndex).BatchNumber)
                If IsDate(_SearchData(intIndex).InvoiceDate) Then drLBSearchRow.Item("colDate") = Trim(_SearchData(intIndex).InvoiceDate)
                If IsDate(_SearchData(intIndex).DateEntered) Then drLBSearchRow.Item("colDateEntered") = Trim(_SearchData(intIndex).DateEntered)
                If IsDate(_SearchData(intIndex).DatePaid) Then drLBSearchRow.Item("colDatePaid") = Trim(_SearchData(intIndex).DatePaid)
                ' An all-zero warrant number is shown as blank.
                If _SearchData(intIndex).WarrantNo = "00000000" Then
                    drLBSearchRow.Item("colWRNumber") = ""
                Else
                    drLBSearchRow.Item("colWRNumber") = Trim(_SearchData(intIndex).WarrantNo)
                End If
                drLBSearchRow.Item("colAuditID") = Trim(_SearchData(intIndex).AuditID)
                If IsDate(_SearchData(intIndex).AuditDate) Then drLBSearchRow.Item("colAuditDate") = Trim(_SearchData(intIndex).AuditDate)
                drLBSearchRow.Item("colHoldFlag") = Trim(_SearchData(intIndex).OnHoldFlag)
                If IsDate(_SearchData(intIndex).PaymentDue) Then drLBSearchRow.Item("colPaymentDue") = Trim(_SearchData(intIndex).PaymentDue)
                dtLBSearchData.Rows.Add(drLBSearchRow)

            Next

            ' Rows are accepted so that the new table starts with no pending changes.
            dtLBSearchData.AcceptChanges()

            _SearchData_DataSet.Tables.Add(dtLBSearchData)

        Catch

            _SearchData_DataSet = Nothing

        End Try
    End Sub


    ''' <summary>
    ''' Rebuilds PVInfoAsDataset from _PVDetailData and refills frmLBInfo's warrant combo, adding a
    ''' warrant number only when it differs from the one on the row before. Any exception leaves
    ''' PVInfoAsDataset as Nothing.
    ''' </summary>
    Protected Friend Sub AddPVDetailDataToGrid()


        Dim dtPVInfoDetailData As New DataTable
        Dim drPVInfoSearchRow As DataRow
        Dim dcPVInfo As DataColumn
        Dim _strUseTax1Rate, _strUseTax2Rate As String
        Dim strNoWR As String = ""
        ' Holds the running sum of the formatted use-tax amounts.
        Dim dec1099Total As Decimal = 0



        Try

            _PVInfo_Dataset = New DataSet


            dcPVInfo = New DataColumn
            dcPVInfo.ColumnName = "colAcctLookup"
            dcPVInfo.MaxLength = 1
            dcPVInfo.DataType = System.Type.GetType("System.String")
            dtPVInfoDetailData.Columns.Add(dcPVInfo)

            dcPVInfo = New DataColumn
            dcPVInfo.ColumnName = "colAcctNumber"
            dcPVInfo.DataType = System.Type.GetType("System.String")
            dtPVInfoDetailData.Columns.Add(dcPVInfo)

            dcPVInfo = New DataColumn
            dcPVInfo.ColumnName = "colPayment"
            dcPVInfo.DataType = System.Type.GetType("System.Decimal")
            dtPVInfoDetailData.Columns.Add(dcPVInfo)

            dcPVInfo = New DataColumn
            dcPVInfo.ColumnName = "colDescription"
            dcPVInfo.MaxLength = 30
            dcPVInfo.DataType = System.Type.GetType("System.String")
            dtPVInfoDetailData.Columns.Add(dcPVInfo)

            dcPVInfo = New DataColumn
            dcPVInfo.ColumnName = "colUseTax"
            dtPVInfoDetailData.Columns.Add(dcPVInfo)

            dcPVInfo = New DataColumn
            dcPVInfo.ColumnName = "colUseTaxAmt"
            dtPVInfoDetailData.Columns.Add(dcPVInfo)

            dcPVInfo = New DataColumn
            dcPVInfo.ColumnName = "col1099"
            dtPVInfoDetailData.Columns.Add(dcPVInfo)

            dcPVInfo = New DataColumn
            dcPVInfo.ColumnName = "colDiscount"
            dcPVInfo.DataType = System.Type.GetType("System.Boolean")
            dtPVInfoDetailData.Columns.Add(dcPVInfo)

            dcPVInfo = New DataColumn
            dcPVInfo.ColumnName = "colNetPayment"
            dcPVInfo.DataType = System.Type.GetType("System.Decimal")
            dtPVInfoDetailData.Columns.Add(dcPVInfo)

            dcPVInfo = New DataColumn
            dcPVInfo.ColumnName = "colOverdrawnAmt"
            dcPVInfo.DataType = System.Type.GetType("System.String")
            dtPVInfoDetailData.Columns.Add(dcPVInfo)

            dcPVInfo = New DataColumn
            dcPVInfo.ColumnName = "colRemainBal"
            dcPVInfo.DataType = System.Type.GetType("System.String")
            dtPVInfoDetailData.Columns.Add(dcPVInfo)

            dcPVInfo = New DataColumn
            dcPVInfo.ColumnName = "colFundStatus"
            dcPVInfo.DataType = System.Type.GetType("System.String")
            dtPVInfoDetailData.Columns.Add(dcPVInfo)


            With frmLBInfo
                ' The account control must be set up before the loop, because each row formats its
                ' account class through it.
                SetUpAccountClass(.qacAccount, objDistrict, True)


                If _PVDetailData IsNot Nothing Then
                    frmLBInfo.qcbWarrantNo.Clear()
                    ' Called once here with the combo just cleared, and again after the loop with
                    ' the first warrant selected.
                    frmLBInfo.DisplayExtraInfo("not supplied", CType(frmLBInfo.qcbWarrantNo, ComboBox).Text, "not supplied", "not supplied")
                    For intIndex As Integer = 0 To UBound(_PVDetailData)
                        ' Only neighbouring duplicates are skipped. The same warrant number that
                        ' appears again after a different one is added a second time.
                        If strNoWR <> _PVDetailData(intIndex).PVDetail.ApdtWrNo Then
                            frmLBInfo.qcbWarrantNo.AddItem(_PVDetailData(intIndex).PVDetail.ApdtWrNo)
                            strNoWR = _PVDetailData(intIndex).PVDetail.ApdtWrNo
                        End If

                        drPVInfoSearchRow = dtPVInfoDetailData.NewRow()

                        'get the account number for display
                        drPVInfoSearchRow.Item("colAcctNumber") = frmLBInfo.qacAccount.FormatAcct(_PVDetailData(intIndex).PVDetail.ApdtAcctclass)
                        drPVInfoSearchRow.Item("colPayment") = String.Format("{0:###,###,##0.00}", CDec(_PVDetailData(intIndex).PVDetail.ApdtAmount))

                        'get Use Tax items
                        Select Case _PVDetailData(intIndex).PVDetail.ApdtUFlag
                            Case "Y"
                                ' The default rate is read as two digits, a point, and the last
                                ' three digits; for example, "07250" becomes 7.250 and is shown as
                                ' "Y - 7.250".
                                drPVInfoSearchRow.Item("colUseTax") = "Y - " & CDec(Left(gDefaultTaxRate, 2) & "." & Right(gDefaultTaxRate, 3))
                            Case "1"
                                ' The vendor rate is read as one digit, a point, and the last
                                ' three digits; for example, "6125" shows "1 - 6.125". A missing
                                ' rate falls back to "0000", which shows 0.000.
                                If _VendorData._SearchData.UseTaxRate1 IsNot Nothing Then
                                    _strUseTax1Rate = _VendorData._SearchData.UseTaxRate1
                                Else
                                    _strUseTax1Rate = "0000"
                                End If
                                drPVInfoSearchRow.Item("colUseTax") = "1 - " & CDec(Left(_strUseTax1Rate, 1) & "." & Right(_strUseTax1Rate, 3))
                            Case "2"
                                If _VendorData._SearchData.UseTaxRate2 IsNot Nothing Then
                                    _strUseTax2Rate = _VendorData._SearchData.UseTaxRate2
                                Else
                                    _strUseTax2Rate = "0000"
                                End If
                                drPVInfoSearchRow.Item("colUseTax") = "2 - " & CDec(Left(_strUseTax2Rate, 1) & "." & Right(_strUseTax2Rate, 3))
                            Case Else
                                drPVInfoSearchRow.Item("colUseTax") = "N"
                        End Select
                        drPVInfoSearchRow.Item("colUseTaxAmt") = String.Format("{0:##0.00}", _PVDetailData(intIndex).PVDetail.ApdtUAmount)
                        dec1099Total += CDec(drPVInfoSearchRow.Item("colUseTaxAmt"))

                        Select Case _PVDetailData(intIndex).PVDetail.Apdt1099
                            Case "Y"
                                drPVInfoSearchRow.Item("col1099") = "Y"
                            Case Else
                                drPVInfoSearchRow.Item("col1099") = "N"
                        End Select

                        drPVInfoSearchRow.Item("colDescription") = _PVDetailData(intIndex).PVDetail.ApdtViInv

                        If _PVDetailData(intIndex).PVDetail.ApdtDiscountFlag = "Y" Then
                            ' The discount percent comes from the header held by _LBData. Example:
                            ' an amount of 200 with a percent of 2 gives 200 - 2/100*200 = 196.00.
                            drPVInfoSearchRow.Item("colNetPayment") = String.Format("{0:###,###,##0.00}", CDec(_PVDetailData(intIndex).PVDetail.ApdtAmount - _LBData._PVHeaderData.PVHeader.AphdDiscountPct / 100 * _PVDetailData(intIndex).PVDetail.ApdtAmount))
                        Else
                            drPVInfoSearchRow.Item("colNetPayment") = String.Format("{0:###,###,##0.00}", CDec(_PVDetailData(intIndex).PVDetail.ApdtAmount))
                        End If


                        If _PVDetailData(intIndex).PVDetail.ApdtDiscountFlag = "Y" Then
                            drPVInfoSearchRow.Item("colDiscount") = True
                        Else
                            drPVInfoSearchRow.Item("colDiscount") = False
                        End If

                        dtPVInfoDetailData.Rows.Add(drPVInfoSearchRow)

                    Next
                    ' Selecting the first entry lets the following DisplayExtraInfo call show that
                    ' warrant.
                    If CType(frmLBInfo.qcbWarrantNo, ComboBox).Items.Count > 0 Then CType(frmLBInfo.qcbWarrantNo, ComboBox).SelectedIndex = 0

                    frmLBInfo.DisplayExtraInfo("not supplied", CType(frmLBInfo.qcbWarrantNo, ComboBox).Text, "not supplied", "not supplied")
                End If

            End With


            ' Reset here, so RecordCount reads 0 once the detail grid is built.
            _RecordCount = 0
            dtPVInfoDetailData.AcceptChanges()
            _PVInfo_Dataset.Tables.Add(dtPVInfoDetailData)


        Catch

            _PVInfo_Dataset = Nothing

        End Try

    End Sub

    ''' <summary>
    ''' Sends both busy flags to the main form's "LB" indicator. It is called every time either flag
    ''' changes.
    ''' </summary>
    Protected Friend Sub UpdateSearchStatus()
        _mainForm.SetStatusIndicator("LB", _IsSearching, _IsProcessing)
    End Sub

End Class
