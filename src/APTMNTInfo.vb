' Fetches accounts-payable maintenance data from a socket server and turns the replies into
' DataSets that the form's results and detail grids bind to. Search attaches reply and timeout
' handlers to the shared _SCB callback object, sends a command, and pumps DoEvents until those
' handlers clear _IsSearching and _IsProcessing. ProcessAPTMNTSearch parses fixed-width list
' records into _SearchData, and ProcessAPTMNTRecord splits one header from its detail records. PO
' and CL lists do not go through Search: callers fill _APTMNTPOSearchResults,
' _APTMNTCLSearchResults or the form's purchase order and call the matching Process method.
' UpdateHeader sends a fixed-width hold, unhold or move request and waits the same way for
' ProcessHeaderUpdate or HandleTimeout.
Imports System.Text
Imports TELTANORSystem.Databases
Imports TELTANORSystem.Databases.GLDSYS
Imports System.Linq
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORGlobals
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.GUI.Libraries

Public Class APTMNTInfo

    ''' <summary>
    ''' Rows for the results grid. ProcessAPTMNTSearch fills it from server records, and
    ''' ProcessAPTMNTPOSearch and ProcessAPTMNTCLSearch fill it from caller-supplied arrays.
    ''' AddDataToResultsGrid then turns it into _SearchData_DataSet.
    ''' </summary>
    Public _SearchData() As APTMNTSearchResults
#Region " Search Structures and Functions "
    ''' <summary>
    ''' Created on the first read of the SearchParms property. Search reads this field directly, so
    ''' SearchParms must be read and filled before Search runs. Otherwise building the request
    ''' throws, and Search's Catch detaches the handlers again.
    ''' </summary>
    Private _SearchParms As APTMNTSearchParms

    ''' <summary>
    ''' Replaced by a new single-table DataSet each time AddDataToResultsGrid runs, and set to
    ''' Nothing if that build fails.
    ''' </summary>
    Private _SearchData_DataSet As New DataSet
    ''' <summary>
    ''' Source for the detail grid. AddAPTMNTDetailDataToGrid or AddAPTMNTPODetailDataToGrid
    ''' rebuilds it, and it is Nothing after a failed build.
    ''' </summary>
    Private _APTMNTInfo_Dataset As New DataSet
    ''' <summary>
    ''' Header from the first record of the last non-RC single-record reply. UpdateHeader takes
    ''' district, year, batch and number from it for every type other than RC, PO and CL.
    ''' </summary>
    Public _APTMNTHeaderData As APTMNTHeaderRecord
    ''' <summary>
    ''' Detail records that followed that header, indexed from 0. Search resets it to an empty array
    ''' before it asks for a single record.
    ''' </summary>
    Public _APTMNTDetailData() As APTMNTDetailRecord
    ''' <summary>
    ''' Purchase order lookup results supplied by the caller. This class only reads them, in
    ''' ProcessAPTMNTPOSearch.
    ''' </summary>
    Public _APTMNTPOSearchResults() As POReqLookup.Structures.SearchLayout
    ''' <summary>
    ''' Payables lookup results supplied by the caller. ProcessAPTMNTCLSearch reads them.
    ''' </summary>
    Public _APTMNTCLSearchResults() As PCL010Manager.PayablesSearchResult
    ''' <summary>
    ''' Built by ProcessAPTMNTPORecord from the form's purchase order. UpdateHeader reads it for PO
    ''' updates.
    ''' </summary>
    Public _APTMNTPOHeaderData As APTMNTPOHeaderRecord
    Public _APTMNTPODetailData() As APTMNTPODetailRecord
    ''' <summary>
    ''' Header parsed from command 11 replies. UpdateHeader reads it for RC updates.
    ''' </summary>
    Public _APTMNTRCHeaderData As APTMNTRCHeaderRecord
    Public _APTMNTRCDetailData() As APTMNTRCDetailRecord

    ''' <summary>
    ''' Option code that asks the server for a list of matching records. GetTypeCmd and
    ''' GetTypeFromCmd also use this value as the command code for LB, so changing it changes both
    ''' meanings.
    ''' </summary>
    Private Const C_OPTION_SEARCH As String = "05"
    ''' <summary>
    ''' Option code for a single transaction (one header record followed by detail records). The
    ''' header update request also sends it.
    ''' </summary>
    Private Const C_OPTION_RECORD As String = "01"
    ''' <summary>
    ''' Command code of the header update request. ProcessHeaderUpdate matches replies on it
    ''' together with C_OPTION_RECORD.
    ''' </summary>
    Private Const C_CMD_UPDATEHEADER As String = "12"
    ''' <summary>
    ''' Cleared to an empty string at the start of each detail grid build.
    ''' </summary>
    Public strWarrentNo As String
    ''' <summary>
    ''' Resized to the record count together with _SearchData by each search processor.
    ''' </summary>
    Private _Header() As APTMNTHeaderRecord
    Private _Detail() As APTMNTDetailRecord
    ''' <summary>
    ''' _IsSearching means a request was sent and no matching reply has arrived. _IsProcessing means
    ''' a reply is being turned into rows. Search waits on both; UpdateHeader waits on _IsUpdating
    ''' and then _IsProcessing. HandleTimeout clears all three.
    ''' </summary>
    Private _IsSearching As Boolean = False
    Private _IsUpdating As Boolean = False
    Private _IsProcessing As Boolean = False
    ''' <summary>
    ''' Value that UpdateHeader returns. ProcessHeaderUpdate, HandleTimeout and UpdateHeader's error
    ''' paths write it.
    ''' </summary>
    Private _UpdateSucceeded As Boolean = False
    ''' <summary>
    ''' Number of records in the reply being processed. Progress messages use it, and the detail
    ''' grid builders reset it to 0 when they finish.
    ''' </summary>
    Private _RecordCount As Integer = 0
    ''' <summary>
    ''' Starts as a single space and is exposed read-only through district_batch_type.
    ''' </summary>
    Private _district_batch_type As String = " "
    ''' <summary>
    ''' Cleared at the start of each detail grid build.
    ''' </summary>
    Private _WarrantNumbers As New Collection

    ''' <summary>
    ''' Command code of the request in flight. Reply handlers compare it with the reply header, and
    ''' UpdateSearchStatus maps it to a transaction type when no type is passed.
    ''' </summary>
    Private _CurrentCmd As String

    Friend frmAPTMNTColumnWidths() As Integer
    Friend frmAPTMNTColumnWidthsPO() As Integer
    Friend frmAPTMNTColumnWidthsCL() As Integer
    Friend ucTMMoveHoldPaymentsResultsColumnWidths() As Integer
    Friend frmAPTMNTLocSize As String
    Friend frmAPTMNTSplitter2 As Integer
    Friend frmAPTMNTCLColumnWidths() As Integer

#Region " Form Instance "
    ''' <summary>
    ''' Shared by all instances of this class, so every APTMNTInfo works with the same form object.
    ''' </summary>
    Friend Shared WithEvents _frmAPTMNT As frmAPTMNT

    ''' <summary>
    ''' Creates the form on first use, and again if the current one has been disposed. State set on
    ''' a disposed form is not carried over to the new one.
    ''' </summary>
    Public ReadOnly Property APTMNTForm() As frmAPTMNT
        Get
            If _frmAPTMNT Is Nothing Then
                _frmAPTMNT = New frmAPTMNT()
            Else
                If _frmAPTMNT.IsDisposed Then
                    _frmAPTMNT = New frmAPTMNT()
                End If
            End If
            Return _frmAPTMNT
        End Get
    End Property

    ''' <summary>
    ''' Drops the shared reference without disposing the form. The next read of APTMNTForm creates a
    ''' new form.
    ''' </summary>
    Public Sub NegateFrmAPTMNT()
        _frmAPTMNT = Nothing
    End Sub
#End Region

    Public Property SearchDataAsDataset() As DataSet
        Get
            Return _SearchData_DataSet
        End Get
        Set(ByVal Value As DataSet)
            _SearchData_DataSet = Value
        End Set
    End Property

    Public Property APTMNTInfoAsDataset() As DataSet
        Get
            Return _APTMNTInfo_Dataset
        End Get
        Set(ByVal Value As DataSet)
            _APTMNTInfo_Dataset = Value
        End Set
    End Property

    ''' <summary>
    ''' Creates the parameter object on first access and reuses that same instance on later reads.
    ''' </summary>
    Public ReadOnly Property SearchParms() As APTMNTSearchParms
        Get
            If _SearchParms Is Nothing Then _SearchParms = New APTMNTSearchParms()
            Return _SearchParms
        End Get
    End Property

    Public ReadOnly Property RecordCount() As Integer
        Get
            Return _RecordCount
        End Get
    End Property

    Public ReadOnly Property district_batch_type() As String
        Get
            Return _district_batch_type
        End Get
    End Property

    ''' <summary>
    ''' Detaches every handler this class may have attached; removing one that is not attached does
    ''' nothing. Clearing the flags releases the wait loops in Search and UpdateHeader.
    ''' </summary>
    Private Sub HandleTimeout(ByVal sender As Object)
        Try
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessAPTMNTSearch
            Console.WriteLine("HandleTimeout: RemoveHandler ProcessAPTMNTSearch")
            RemoveHandler _SCB.NotifyProgress, AddressOf ProcessAPTMNTSearchProgress
            Console.WriteLine("HandleTimeout: RemoveHandler ProcessAPTMNTSearchProgress")
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessAPTMNTRecord
            Console.WriteLine("HandleTimeout: RemoveHandler ProcessAPTMNTRecord")
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessHeaderUpdate
            Console.WriteLine("HandleTimeout: RemoveHandler ProcessHeaderUpdate")
        Catch ex As Exception
            Console.WriteLine(ex.Message)
        End Try
        ' Kept in its own Try so that HandleTimeout is still detached even if removing the reply
        ' handlers throws.
        Try
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
            Console.WriteLine("HandleTimeout: RemoveHandler HandleTimeout")
        Catch ex As Exception
            Console.WriteLine(ex.Message)
        End Try
        _IsSearching = False
        _IsProcessing = False
        _IsUpdating = False
        ' A timeout counts as a failed update, so a waiting UpdateHeader returns False.
        _UpdateSucceeded = False
        Console.WriteLine("HandleTimeout: _IsSearching = False")
        Console.WriteLine("HandleTimeout: _IsProcessing = False")
        ' Called with no type, so the indicator shows the type of _CurrentCmd, the last command
        ' sent.
        UpdateSearchStatus()
        _mainForm.DisplayStatus("Server timed out", "", False, False)
    End Sub

    Private Sub ProcessAPTMNTSearchProgress(ByVal sender As Object, ByVal progress As MySocketCallBack.SearchProgressReport)
        Try
            ' Any exception from building or showing the progress text is swallowed, so a status
            ' problem cannot break the receive path.
            _mainForm.DisplayStatus(progress.ToString(), "", False, False)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Handles replies to list searches (option 05). It is attached to the shared
    ''' NotifyReceiveComplete event, so it first checks that the reply belongs to the command in
    ''' _CurrentCmd; it ignores other replies and stays attached. On a match it detaches itself,
    ''' cuts the cached records into fixed-length strings, parses each one into _SearchData and
    ''' rebuilds the results DataSet.
    ''' </summary>
    Private Sub ProcessAPTMNTSearch(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
        Dim strExpectedTaskDescriptor As String
        Dim intLength As Integer

        ' Example: with _CurrentCmd "03", the trimmed app, module and task plus command and option
        ' must read GLD.AP.GENERAL.03.05.
        strExpectedTaskDescriptor = "GLD.AP.GENERAL." & _CurrentCmd & ".05"

        If (Trim(MH.strTask_App) & "." & Trim(MH.strTask_Module) & "." & Trim(MH.strTask_Task) & "." & MH.strCmd & "." & MH.strOption) = strExpectedTaskDescriptor _
        AndAlso ((MH.strCmd = _CurrentCmd) And (MH.strOption = C_OPTION_SEARCH)) Then
            ' The timeout handler is detached together with the reply handlers, so a timeout
            ' during the long parse cannot reset the flags partway through.
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessAPTMNTSearch
            Console.WriteLine("ProcessAPTMNTSearch: RemoveHandler ProcessAPTMNTSearch")
            RemoveHandler _SCB.NotifyProgress, AddressOf ProcessAPTMNTSearchProgress
            Console.WriteLine("ProcessAPTMNTSearch: RemoveHandler ProcessAPTMNTSearchProgress")
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
            Console.WriteLine("ProcessAPTMNTSearch: RemoveHandler HandleTimeout")
            ' _IsProcessing goes True before _IsSearching goes False. Search's two wait loops
            ' therefore cannot both find their flags clear before the rows are built.
            _IsProcessing = True
            _IsSearching = False
            Console.WriteLine("ProcessAPTMNTSearch: _IsProcessing = True")
            Console.WriteLine("ProcessAPTMNTSearch: _IsSearching = False")
            UpdateSearchStatus()
            Dim aryRecords() As String
            ' Records that _SCB cached since Search called ResetRecords. An empty first slot means
            ' the server sent no records.
            Dim Results() As String = _SCB.Records
            _RecordCount = 0
            ' AddDataToResultsGrid is not called on this path, so _SearchData_DataSet keeps
            ' whatever it held before, while _SearchData remains the empty array Search set.
            If Results(LBound(Results)) Is Nothing Then
                _mainForm.DisplayStatus("No records found", "", False, False)
                Console.WriteLine("No records found...")
                _IsProcessing = False
                Console.WriteLine("ProcessAPTMNTSearch: _IsProcessing = False")
                UpdateSearchStatus()
                Exit Sub
            End If
            ' The record size in the reply header is used when it is numeric. For example, "198"
            ' makes each record 198 characters. Otherwise the per-command table below supplies the
            ' length; a command missing from the table leaves intLength at 0.
            If IsNumeric(MH.strRec_Size) Then
                intLength = MH.strRec_Size
            Else
                ' hard coding temp
                Select Case MH.strCmd
                    Case "03"
                        intLength = 136
                    Case "04"
                        intLength = 136
                    Case "05"
                        intLength = 136
                    Case "06"
                        intLength = 136
                    Case "07"
                        intLength = 198
                    Case "09"
                        intLength = 196
                    Case "11"
                        intLength = 136
                End Select
            End If
            ' Each element is one record of intLength characters. Every Mid position below is
            ' 1-based within that string.
            aryRecords = SplitRecords(Results, intLength)
            ReDim _SearchData(aryRecords.Length - 1)
            ReDim _Detail(aryRecords.Length - 1)
            ReDim _Header(aryRecords.Length - 1)
            _RecordCount = aryRecords.Length
            _mainForm.DisplayStatus("Received records. Starting to process records...", "", False, False)
            ' Sorting the raw strings orders rows by district, then fiscal year, then item number,
            ' because those fill the first ten characters. For example, "0124000010..." sorts
            ' before "0124000200...".
            Array.Sort(aryRecords)
            ' Lets the status text repaint. It also lets other queued UI events run while this
            ' handler is active.
            Application.DoEvents()
            For cntr As Integer = 0 To aryRecords.Length - 1
                If MH.strCmd = "07" Then
                    Dim temp_po_header As New D_PO_RECEIPT("")
                    temp_po_header.FromString(aryRecords(cntr), _MySocketProxy.ServerDataType)
                End If


                ' With 3 records, the second pass shows "Processing 2 of 3 records". A single
                ' record drops the plural s.
                _mainForm.DisplayStatus("Processing " & (cntr + 1).ToString & " of " & _RecordCount.ToString & " record" & IIf(_RecordCount = 1, "", "s").ToString(), "", False, False)
                Application.DoEvents()
                ' The id passed to the constructor is the row's position after sorting.
                _SearchData(cntr) = New APTMNTSearchResults(cntr)

                ' Common layout: 1-2 district, 3-4 fiscal year, 5-10 item, 11-18 date entered,
                ' 19-26 invoice date, 27-34 date paid, 35-42 warrant, 43-72 description, 73-78
                ' vendor number. Dates are CCYYMMDD text.
                _SearchData(cntr).District = Mid(aryRecords(cntr), 1, 2)
                _SearchData(cntr).FiscalYear = Mid(aryRecords(cntr), 3, 2)
                _SearchData(cntr).ItemNo = Mid(aryRecords(cntr), 5, 6)
                _SearchData(cntr).DateEntered = getDateFromCCYYMMDDString(Mid(aryRecords(cntr), 11, 8))
                _SearchData(cntr).InvoiceDate = getDateFromCCYYMMDDString(Mid(aryRecords(cntr), 19, 8))
                _SearchData(cntr).DatePaid = getDateFromCCYYMMDDString(Mid(aryRecords(cntr), 27, 8))
                _SearchData(cntr).WarrantNo = Mid(aryRecords(cntr), 35, 8)
                _SearchData(cntr).Desc = Mid(aryRecords(cntr), 43, 30)
                _SearchData(cntr).VendorNumber = Mid(aryRecords(cntr), 73, 6)
                ' Command 11 (RC) records carry paid at 19, warrant at 27-34 and the invoice date
                ' at 35, and put the batch number at 79-82, ahead of the vendor address and name.
                ' Other commands carry the address at 79-80, the name at 81-110 and the batch at
                ' 111-114. From position 115 on, both layouts agree.
                If MH.strCmd = "11" Then
                    ' For command 11 the common assignments above have already run. These lines
                    ' overwrite the fields that sit at different positions in its layout.
                    _SearchData(cntr).DatePaid = getDateFromCCYYMMDDString(Mid(aryRecords(cntr), 19, 8))
                    _SearchData(cntr).WarrantNo = Mid(aryRecords(cntr), 27, 8)
                    _SearchData(cntr).InvoiceDate = getDateFromCCYYMMDDString(Mid(aryRecords(cntr), 35, 8))
                    _SearchData(cntr).BatchNumber = Mid(aryRecords(cntr), 79, 4)
                    _SearchData(cntr).VendorAddr = Mid(aryRecords(cntr), 83, 2)
                    _SearchData(cntr).VendorName = Mid(aryRecords(cntr), 85, 30)

                Else
                    _SearchData(cntr).VendorAddr = Mid(aryRecords(cntr), 79, 2)
                    _SearchData(cntr).VendorName = Mid(aryRecords(cntr), 81, 30)
                    _SearchData(cntr).BatchNumber = Mid(aryRecords(cntr), 111, 4)
                End If
                ' Shared tail: 115 hold flag, 116 batch type, 117-120 audit id, 121-128 audit
                ' date, 129-136 audit time. The tail ends at position 136, the length the table
                ' uses for commands 03 to 06 and 11; characters past 136 in longer records are not
                ' read.
                _SearchData(cntr).HoldFlag = Mid(aryRecords(cntr), 115, 1)
                _SearchData(cntr).BatchType = Mid(aryRecords(cntr), 116, 1)
                _SearchData(cntr).AuditID = Mid(aryRecords(cntr), 117, 4)
                _SearchData(cntr).AuditDate = getDateFromCCYYMMDDString(Mid(aryRecords(cntr), 121, 8))
                _SearchData(cntr).AuditTime = Mid(aryRecords(cntr), 129, 8)
            Next
            ' Called without the PO or CL flags, so the amount column and the PO-only columns stay
            ' empty for server lists.
            AddDataToResultsGrid()
            Console.WriteLine("ProcessAPTMNTSearch: Processing complete...")
            _IsProcessing = False
            Console.WriteLine("ProcessAPTMNTSearch: _IsProcessing = False")
            UpdateSearchStatus()
            _mainForm.DisplayStatus("Completed processing records", "", False, False)
            Application.DoEvents()
        End If
    End Sub

    ''' <summary>
    ''' Handles replies to single-transaction requests (option 01), matching on command and option
    ''' but not on the full task descriptor. The first record becomes the header and the rest become
    ''' detail records. Command 11 uses the RC_HEADER and REV_CASH layouts; every other command uses
    ''' the AP layouts. The Finally clears both flags, which releases Search's wait loops whether
    ''' parsing succeeds or throws.
    ''' </summary>
    Private Sub ProcessAPTMNTRecord(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
        Dim aryRecords() As String
        Dim cntr As Integer
        Dim intLength As Integer
        Dim tnx_type_temp As String

        Console.WriteLine("ProcessAPTMNTRecord")
        If MH.strCmd = _CurrentCmd And (MH.strOption = C_OPTION_RECORD) Then
            ' Set before the Try so the Finally block can still report the correct type.
            tnx_type_temp = GetTypeFromCmd(MH.strCmd)
            Try
                RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessAPTMNTRecord
                Console.WriteLine("ProcessAPTMNTRecord: RemoveHandler ProcessAPTMNTRecord")
                RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
                Console.WriteLine("ProcessAPTMNTRecord: RemoveHandler HandleTimeout")
                _IsProcessing = True
                _IsSearching = False
                Console.WriteLine("ProcessAPTMNTRecord: _IsProcessing = True")
                Console.WriteLine("ProcessAPTMNTRecord: _IsSearching = False")
                UpdateSearchStatus(tnx_type_temp)

                If tnx_type_temp = "RC" Then
                    ' The header record and the detail records are split with the same length, the
                    ' detail record size for the server's data type.
                    intLength = REV_CASH.GetSize(_MySocketProxy.ServerDataType)
                Else
                    intLength = D_AP_DETAIL.GetSize(_MySocketProxy.ServerDataType)
                End If
                aryRecords = SplitRecords(_SCB.Records, intLength)
                If tnx_type_temp = "RC" Then
                    ' Sized one short of the record count because the first record is the header.
                    ' For example, 4 records give a header plus detail slots 0 to 2, and
                    ' _RecordCount becomes 3.
                    ReDim _APTMNTRCDetailData(aryRecords.Length - 2)
                Else
                    ReDim _APTMNTDetailData(aryRecords.Length - 2)
                End If
                _RecordCount = aryRecords.Length - 1
                _mainForm.DisplayStatus("Received records. Starting to process records...", "", False, False)
                Application.DoEvents()
                ' Loop index cntr maps to detail slot cntr-1.
                For cntr = LBound(aryRecords) To UBound(aryRecords)
                    If cntr = LBound(aryRecords) Then
                        'Process the 1st record as the header
                        If tnx_type_temp = "RC" Then
                            _APTMNTRCHeaderData = New APTMNTRCHeaderRecord("")
                            ' FromString returns the parsed header, which is stored back into the
                            ' wrapper.
                            _APTMNTRCHeaderData.APTMNTRCHeader = _APTMNTRCHeaderData.APTMNTRCHeader.FromString(aryRecords(cntr).ToString, _MySocketProxy.ServerDataType)
                        Else
                            _APTMNTHeaderData = New APTMNTHeaderRecord("")
                            _APTMNTHeaderData.APTMNTHeader = _APTMNTHeaderData.APTMNTHeader.FromString(aryRecords(cntr).ToString, _MySocketProxy.ServerDataType)
                        End If

                    Else
                        ' Here cntr already counts detail records from 1, so the second record
                        ' reads "Processing 1 of 3 records".
                        _mainForm.DisplayStatus("Processing " & cntr.ToString & " of " & _RecordCount.ToString & " record" & IIf(_RecordCount = 1, "", "s").ToString(), "", False, False)
                        Application.DoEvents()
                        If tnx_type_temp = "RC" Then
                            _APTMNTRCDetailData(cntr - 1) = New APTMNTRCDetailRecord("")
                            _APTMNTRCDetailData(cntr - 1).APTMNTRCDetail = _APTMNTRCDetailData(cntr - 1).APTMNTRCDetail.FromString(aryRecords(cntr).ToString, _MySocketProxy.ServerDataType)
                        Else
                            _APTMNTDetailData(cntr - 1) = New APTMNTDetailRecord("")
                            _APTMNTDetailData(cntr - 1).APTMNTDetail = _APTMNTDetailData(cntr - 1).APTMNTDetail.FromString(aryRecords(cntr).ToString, _MySocketProxy.ServerDataType)
                        End If
                    End If
                    ' __StopSearching ends the loop early. Slots not yet reached keep their
                    ' default value, and the grid is still built from what was parsed.
                    If __StopSearching Then Exit For
                    Application.DoEvents()
                Next
                APTMNTForm.TnxType = tnx_type_temp
                ' The RC flag is True exactly when the command is 11, which matches the RC branch
                ' used above.
                AddAPTMNTDetailDataToGrid(MH.strCmd = "11")
                _IsProcessing = False
                Console.WriteLine("ProcessAPTMNTRecord: _IsProcessing = False")
                ' Exit Sub inside the Try still runs the Finally block below.
                Exit Sub
            Catch ex As Exception
                _IsProcessing = False
                Console.WriteLine("ProcessAPTMNTRecord: _IsProcessing = False ex")
                Console.WriteLine(ex.Message)
                Exit Sub
            Finally
                _IsSearching = False
                _IsProcessing = False
                Console.WriteLine("ProcessAPTMNTRecord: _IsSearching = False Finally")
                Console.WriteLine("ProcessAPTMNTRecord: _IsProcessing = False Finally")
                UpdateSearchStatus(tnx_type_temp)
                _mainForm.DisplayStatus("Completed processing records", "", False, False)
                Application.DoEvents()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Handles replies to header updates (command 12, option 01) and records the outcome for
    ''' UpdateHeader to return. Status 03 means success. Status 04 means failure and also shows the
    ''' server's text on the form. Any other status leaves _UpdateSucceeded as it was.
    ''' </summary>
    Private Sub ProcessHeaderUpdate(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
        Dim strExpectedTaskDescriptor As String

        strExpectedTaskDescriptor = "GLD.AP.GENERAL.12.01"

        If (Trim(MH.strTask_App) & "." & Trim(MH.strTask_Module) & "." & Trim(MH.strTask_Task) & "." & MH.strCmd & "." & MH.strOption) = strExpectedTaskDescriptor _
        AndAlso ((MH.strCmd = C_CMD_UPDATEHEADER) And (MH.strOption = C_OPTION_RECORD)) Then
            Console.WriteLine("ProcessHeaderUpdate")
            ' _IsProcessing is raised before _IsUpdating drops. UpdateHeader's two wait loops
            ' therefore cannot both find their flags clear before the status has been read below.
            _IsProcessing = True
            Console.WriteLine("ProcessHeaderUpdate: _IsProcessing = True")
            UpdateSearchStatus()
            _IsUpdating = False
            Console.WriteLine("ProcessHeaderUpdate: _IsUpdating = False")
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessHeaderUpdate
            Console.WriteLine("ProcessHeaderUpdate: RemoveHandler ProcessHeaderUpdate")
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
            Console.WriteLine("ProcessHeaderUpdate: RemoveHandler HandleTimeout")
            Select Case MH.strStatus
                Case "03"
                    _UpdateSucceeded = True
                Case "04"
                    _UpdateSucceeded = False
                    ' The server's reply text is appended to the failure message on the APTMNT
                    ' form.
                    APTMNTForm.DisplayStatus("Update Failed: " & strInfo)
            End Select
            Console.WriteLine("ProcessHeaderUpdate: Processing complete...")
            _IsProcessing = False
            Console.WriteLine("ProcessHeaderUpdate: _IsProcessing = False")
            UpdateSearchStatus()
        End If
    End Sub


    ''' <summary>
    ''' Turns the purchase order lookup results that the caller placed in _APTMNTPOSearchResults
    ''' into _SearchData rows and the results grid. No server request is made here. Fields the PO
    ''' results do not have are set to blanks, and the row setters then pad them to their fixed
    ''' widths.
    ''' </summary>
    Public Sub ProcessAPTMNTPOSearch()
        Dim unpaid_ctr As Integer
        Dim cntr As Integer

        _RecordCount = 0
        Console.WriteLine("ProcessAPTMNTPOSearch")
        _IsProcessing = True
        _IsSearching = False
        Console.WriteLine("ProcessAPTMNTPOSearch: _IsProcessing = True")
        Console.WriteLine("ProcessAPTMNTPOSearch: _IsSearching = False")
        UpdateSearchStatus()

        ' _APTMNTPOSearchResults is an array of purchase order search results
        '-------------------------------------------------------------------------------------
        If _APTMNTPOSearchResults Is Nothing OrElse _APTMNTPOSearchResults.Length = 0 _
        OrElse _APTMNTPOSearchResults(0).PONumber Is Nothing OrElse BlankStringValue(_APTMNTPOSearchResults(0).PONumber) Then
            ' Reached when the array is missing or empty, or when its first entry has no PO
            ' number. Only the first entry is checked.
            _mainForm.DisplayStatus("No records found", "", False, False)
            Console.WriteLine("No records found...")
            _IsProcessing = False
            Console.WriteLine("ProcessAPTMNTPOSearch: _IsProcessing = False")
            UpdateSearchStatus()
            Exit Sub
        End If
        _RecordCount = _APTMNTPOSearchResults.Length
        If _RecordCount = 0 Then
            _mainForm.DisplayStatus("No records found", "", False, False)
            Console.WriteLine("No records found...")
            _IsProcessing = False
            Console.WriteLine("ProcessAPTMNTPOSearch: _IsProcessing = False")
            UpdateSearchStatus()
            Exit Sub
        End If
        ' _SearchData is resized here and again on each pass below. unpaid_ctr advances in step
        ' with cntr, so the final length equals _RecordCount.
        ReDim _SearchData(_RecordCount - 1)
        ReDim _Detail(_RecordCount - 1)
        ReDim _Header(_RecordCount - 1)
        unpaid_ctr = 0
        _mainForm.DisplayStatus("Received records. Starting to process records...", "", False, False)
        Application.DoEvents()
        Try
            For cntr = 0 To _RecordCount - 1
                ' The unpaid count shown is one ahead of the rows stored so far; the first pass
                ' reads "Processing record 1 of 5.  Unpaid count = 1".
                _mainForm.DisplayStatus("Processing record " & (cntr + 1).ToString _
                                        & " of " & _RecordCount.ToString & ".  Unpaid count = " _
                                        & (unpaid_ctr + 1).ToString, "", False, False)
                Application.DoEvents()
                ReDim Preserve _SearchData(unpaid_ctr)
                _SearchData(unpaid_ctr) = New APTMNTSearchResults(unpaid_ctr)
                _SearchData(unpaid_ctr).District = _APTMNTPOSearchResults(cntr).District
                _SearchData(unpaid_ctr).FiscalYear = _APTMNTPOSearchResults(cntr).FiscalYear
                ' The PO number goes into the item column, padded or cut to six characters by the
                ' ItemNo setter.
                _SearchData(unpaid_ctr).ItemNo = _APTMNTPOSearchResults(cntr).PONumber
                _SearchData(unpaid_ctr).DateEntered = _APTMNTPOSearchResults(cntr).DateEntered
                ' The PO date fills the invoice date column.
                _SearchData(unpaid_ctr).InvoiceDate = _APTMNTPOSearchResults(cntr).PODate
                ' The setters pad these blanks: WarrantNo becomes "00000000", VendorAddr "00",
                ' BatchNumber "0000", and Desc thirty spaces.
                _SearchData(unpaid_ctr).WarrantNo = ""
                _SearchData(unpaid_ctr).Desc = ""
                _SearchData(unpaid_ctr).VendorNumber = _APTMNTPOSearchResults(cntr).VendorNo
                _SearchData(unpaid_ctr).VendorAddr = ""
                _SearchData(unpaid_ctr).VendorName = _APTMNTPOSearchResults(cntr).VendorName
                _SearchData(unpaid_ctr).BatchNumber = ""
                _SearchData(unpaid_ctr).HoldFlag = ""
                _SearchData(unpaid_ctr).BatchType = ""
                _SearchData(unpaid_ctr).AuditID = ""
                ' AuditDate gets a fixed date literal. AddDataToResultsGrid shows it unless
                ' isZeroDate reports it as zero.
                _SearchData(unpaid_ctr).AuditDate = #12/31/1899#
                _SearchData(unpaid_ctr).AuditTime = ""
                ' Stored as text. AddDataToResultsGrid converts it with CDec and uses 0 when it is
                ' blank.
                _SearchData(unpaid_ctr).Amount = _APTMNTPOSearchResults(cntr).Amount
                _SearchData(unpaid_ctr).Items = _APTMNTPOSearchResults(cntr).NoLines
                ' A printed date of "00/00/0000" leaves DatePrinted at the Date default.
                If _APTMNTPOSearchResults(cntr).DatePrinted <> "00/00/0000" Then
                    _SearchData(unpaid_ctr).DatePrinted = _APTMNTPOSearchResults(cntr).DatePrinted
                End If
                _SearchData(unpaid_ctr).RemoteReq = _APTMNTPOSearchResults(cntr).RemoteReq
                _SearchData(unpaid_ctr).SiteDescription = _APTMNTPOSearchResults(cntr).SiteDesc
                _SearchData(unpaid_ctr).SiteNo = _APTMNTPOSearchResults(cntr).SiteNo
                unpaid_ctr = unpaid_ctr + 1

            Next
            ' The PO flag fills the amount, remote request, date printed, site and item count
            ' columns.
            AddDataToResultsGrid(True)
            _mainForm.DisplayStatus("Completed processing records", "", False, False)
        Catch ex As System.Exception
            Console.WriteLine("ProcessAPTMNTPOSearch: error: " & ex.Message)

            _mainForm.DisplayStatus("An error occurred processing records", "", False, False)
        Finally
            Console.WriteLine("ProcessAPTMNTPOSearch: Processing complete...")
            _IsProcessing = False
            Console.WriteLine("ProcessAPTMNTPOSearch: _IsProcessing = False")
            UpdateSearchStatus()
            Application.DoEvents()
        End Try
    End Sub
    ''' <summary>
    ''' Loads the purchase order held by the form into the PO header and detail structures and
    ''' rebuilds the detail grid, without a server call. The form's PurchaseOrderRecord must be set
    ''' beforehand; otherwise the Catch logs the error and the Finally still reports completion.
    ''' </summary>
    Public Sub ProcessAPTMNTPORecord()
        Dim tnx_type_temp As String
        Dim cntr As Integer
        Dim purchase_order_form As PurchaseOrderInfo

        Console.WriteLine("ProcessAPTMNTPORecord")
        tnx_type_temp = "PO"
        Try
            _IsProcessing = True
            _IsSearching = False
            Console.WriteLine("ProcessAPTMNTPORecord: _IsProcessing = True")
            Console.WriteLine("ProcessAPTMNTPORecord: _IsSearching = False")
            UpdateSearchStatus(tnx_type_temp)
            purchase_order_form = APTMNTForm.PurchaseOrderRecord
            ' Shows the PO number in the form's transaction number box.
            APTMNTForm.qtbTNXNo.Text = purchase_order_form._PurchaseOrder.POHeaderRec.PohxNo
            ' One detail row is made for each account line of the purchase order.
            _RecordCount = purchase_order_form._PurchaseOrder.AccountInfo.Length
            ReDim _APTMNTPODetailData(_RecordCount - 1)
            _mainForm.DisplayStatus("Received records. Starting to process records...", "", False, False)
            Application.DoEvents()
            _APTMNTPOHeaderData = New APTMNTPOHeaderRecord("")
            ' The header is rebuilt by writing the form's PO header as text with AsString and
            ' parsing that text with FromString, both using the server data type.
            _APTMNTPOHeaderData.APTMNTPOHeader = _APTMNTPOHeaderData.APTMNTPOHeader.FromString _
            (purchase_order_form._PurchaseOrder.POHeaderRec.AsString(_MySocketProxy.ServerDataType), _MySocketProxy.ServerDataType)
            ' Set after parsing, so the requisition number overrides whatever the parsed header
            ' carried.
            _APTMNTPOHeaderData.APTMNTPOHeader.PohxReqNo = purchase_order_form._PurchaseOrder.ReqNumber
            For cntr = 0 To _RecordCount - 1
                _mainForm.DisplayStatus("Processing " & (cntr + 1).ToString & " of " & _RecordCount.ToString & " account line" & IIf(_RecordCount = 1, "", "s").ToString(), "", False, False)
                Application.DoEvents()
                _APTMNTPODetailData(cntr) = New APTMNTPODetailRecord("")

                ' Each account line is copied field by field into a wrapper whose constructor left
                ' the detail value at Nothing.
                _APTMNTPODetailData(cntr).APTMNTPODetail.AcctNumber = purchase_order_form._PurchaseOrder.AccountInfo(cntr).AcctNumber
                _APTMNTPODetailData(cntr).APTMNTPODetail.Amount = purchase_order_form._PurchaseOrder.AccountInfo(cntr).Amount
                _APTMNTPODetailData(cntr).APTMNTPODetail.OrigAmount = purchase_order_form._PurchaseOrder.AccountInfo(cntr).OrigAmount
                _APTMNTPODetailData(cntr).APTMNTPODetail.OverrideFlag = purchase_order_form._PurchaseOrder.AccountInfo(cntr).OverrideFlag
                _APTMNTPODetailData(cntr).APTMNTPODetail.POAcctLine = purchase_order_form._PurchaseOrder.AccountInfo(cntr).POAcctLine
                _APTMNTPODetailData(cntr).APTMNTPODetail.Status = purchase_order_form._PurchaseOrder.AccountInfo(cntr).Status
                ' __StopSearching ends the copy early. Slots not yet filled keep their default
                ' value.
                If __StopSearching Then Exit For
                Application.DoEvents()
            Next
            APTMNTForm.TnxType = tnx_type_temp
            ' Uses the PO grid builder, which adds original amount, override flag, account line
            ' and status columns.
            AddAPTMNTPODetailDataToGrid()
            _IsProcessing = False
            Console.WriteLine("ProcessAPTMNTPORecord: _IsProcessing = False")
            purchase_order_form = Nothing
            Exit Sub
        Catch ex As Exception
            _IsProcessing = False
            Console.WriteLine("ProcessAPTMNTPORecord: _IsProcessing = False ex")
            Console.WriteLine(ex.Message)
            Exit Sub
        Finally
            _IsSearching = False
            _IsProcessing = False
            Console.WriteLine("ProcessAPTMNTPORecord: _IsSearching = False Finally")
            Console.WriteLine("ProcessAPTMNTPORecord: _IsProcessing = False Finally")
            UpdateSearchStatus(tnx_type_temp)
            _mainForm.DisplayStatus("Completed processing records", "", False, False)
            Application.DoEvents()
        End Try
    End Sub
    ''' <summary>
    ''' Turns the payables results that the caller placed in _APTMNTCLSearchResults into _SearchData
    ''' rows and the results grid, without a server call. The checks and flag handling match
    ''' ProcessAPTMNTPOSearch, and the field mapping differs.
    ''' </summary>
    Public Sub ProcessAPTMNTCLSearch()
        Dim unpaid_ctr As Integer
        Dim cntr As Integer

        _RecordCount = 0
        Console.WriteLine("ProcessAPTMNTCLSearch")
        _IsProcessing = True
        _IsSearching = False
        Console.WriteLine("ProcessAPTMNTCLSearch: _IsProcessing = True")
        Console.WriteLine("ProcessAPTMNTCLSearch: _IsSearching = False")
        UpdateSearchStatus()
        ' _APTMNTCLSearchResults is an array of payables search results
        '-------------------------------------------------------------------------------------
        If _APTMNTCLSearchResults Is Nothing OrElse _APTMNTCLSearchResults.Length = 0 _
        OrElse _APTMNTCLSearchResults(0).EPNumberFrom Is Nothing OrElse BlankStringValue(_APTMNTCLSearchResults(0).EPNumberFrom) Then
            _mainForm.DisplayStatus("No records found", "", False, False)
            Console.WriteLine("No records found...")
            _IsProcessing = False
            Console.WriteLine("ProcessAPTMNTCLSearch: _IsProcessing = False")
            UpdateSearchStatus()
            Exit Sub
        End If
        _RecordCount = _APTMNTCLSearchResults.Length
        If _RecordCount = 0 Then
            _mainForm.DisplayStatus("No records found", "", False, False)
            Console.WriteLine("No records found...")
            _IsProcessing = False
            Console.WriteLine("ProcessAPTMNTCLSearch: _IsProcessing = False")
            UpdateSearchStatus()
            Exit Sub
        End If
        ' Needs a fiscal year selected in tcbFY. The value is stored as text on the move/hold
        ' results control.
        _mainForm.ucTMMoveHoldPaymentsResults.CLSearchYear = _mainForm.tcbFY.SelectedItem.ToString
        ReDim _SearchData(_RecordCount - 1)
        ReDim _Detail(_RecordCount - 1)
        ReDim _Header(_RecordCount - 1)
        unpaid_ctr = 0
        _mainForm.DisplayStatus("Received records. Starting to process records...", "", False, False)
        Application.DoEvents()
        Try
            For cntr = 0 To _RecordCount - 1
                _mainForm.DisplayStatus("Processing record " & (cntr + 1).ToString _
                                        & " of " & _RecordCount.ToString & ".  Unpaid count = " _
                                        & (unpaid_ctr + 1).ToString, "", False, False)
                Application.DoEvents()
                ReDim Preserve _SearchData(unpaid_ctr)
                _SearchData(unpaid_ctr) = New APTMNTSearchResults(unpaid_ctr)
                ' The payables Year fills FiscalYear, and the EP number fills the item column.
                _SearchData(unpaid_ctr).District = _APTMNTCLSearchResults(cntr).District
                _SearchData(unpaid_ctr).FiscalYear = _APTMNTCLSearchResults(cntr).Year
                _SearchData(unpaid_ctr).ItemNo = _APTMNTCLSearchResults(cntr).EPNumberFrom
                ' The EP date is used for both the entered date and the invoice date.
                _SearchData(unpaid_ctr).DateEntered = _APTMNTCLSearchResults(cntr).EPDate
                _SearchData(unpaid_ctr).InvoiceDate = _APTMNTCLSearchResults(cntr).EPDate
                _SearchData(unpaid_ctr).WarrantNo = ""
                _SearchData(unpaid_ctr).Desc = _APTMNTCLSearchResults(cntr).Description
                ' A blank vendor number is replaced by "000000". A non-blank value such as "42" is
                ' padded to "000042" by the setter.
                If BlankStringValue((_APTMNTCLSearchResults(cntr).VendorNumber)) Then
                    _SearchData(unpaid_ctr).VendorNumber = "000000"
                Else
                    _SearchData(unpaid_ctr).VendorNumber = _APTMNTCLSearchResults(cntr).VendorNumber
                End If
                _SearchData(unpaid_ctr).VendorAddr = _APTMNTCLSearchResults(cntr).VendorAddressNumber
                _SearchData(unpaid_ctr).VendorName = _APTMNTCLSearchResults(cntr).VendorName
                _SearchData(unpaid_ctr).BatchNumber = ""
                _SearchData(unpaid_ctr).HoldFlag = ""
                _SearchData(unpaid_ctr).BatchType = ""
                _SearchData(unpaid_ctr).AuditID = _APTMNTCLSearchResults(cntr).AuditID
                _SearchData(unpaid_ctr).AuditDate = _APTMNTCLSearchResults(cntr).AuditDate
                If BlankStringValue((_APTMNTCLSearchResults(cntr).AuditTime)) Then
                    _SearchData(unpaid_ctr).AuditTime = ""
                Else
                    ' The audit time is converted with CInt and formatted as HH:mm:ss. That text
                    ' is exactly eight characters, so the AuditTime setter keeps it as it is. A
                    ' blank time is stored as "", which the setter turns into "00000000".
                    _SearchData(unpaid_ctr).AuditTime = HPTimetoStrMulti(CInt(_APTMNTCLSearchResults(cntr).AuditTime), "HH:mm:ss")
                End If
                ' Stored as text. The grid parses it back with CDec.
                _SearchData(unpaid_ctr).Amount = _APTMNTCLSearchResults(cntr).Amount.ToString
                _SearchData(unpaid_ctr).Items = ""
                _SearchData(unpaid_ctr).RemoteReq = ""
                _SearchData(unpaid_ctr).SiteDescription = ""
                _SearchData(unpaid_ctr).SiteNo = ""
                unpaid_ctr = unpaid_ctr + 1

            Next
            ' Only the CL flag is passed, so the amount column is filled and the PO-only columns
            ' stay empty.
            AddDataToResultsGrid(, True)
            _mainForm.DisplayStatus("Completed processing records", "", False, False)
        Catch ex As System.Exception
            Console.WriteLine("ProcessAPTMNTCLSearch: error: " & ex.Message)

            _mainForm.DisplayStatus("An error occurred processing records", "", False, False)
        Finally
            Console.WriteLine("ProcessAPTMNTCLSearch: Processing complete...")
            _IsProcessing = False
            Console.WriteLine("ProcessAPTMNTCLSearch: _IsProcessing = False")
            UpdateSearchStatus()
            Application.DoEvents()
        End Try
    End Sub
    ''' <summary>
    ''' Loads the payable detail for an EP number from the year given as LastFY, then its EM payment
    ''' records, and puts both on the form in add mode as a CL transaction. Returns False for an
    ''' empty number, a missing detail record or a form that is not ready for data, and True once
    ''' the form has been loaded.
    ''' </summary>
    Friend Function ShowEMDetail( _
        ByVal EPNumber As String, _
        ByVal CurrFY As String, _
        ByVal LastFY As String) As Boolean
        ' we want to retrieve the EP data from the previous year
        If String.IsNullOrEmpty(EPNumber) Then
            Return False
        End If
        ' The request uses UserDiNo as the district together with LastFY.
        Dim msParms As New PCL010Manager.GetPayablesDetailParms( _
            UserDiNo, LastFY, EPNumber)
        Dim ManagedPayableRecord As PCL010Manager.PayablesDetail
        ManagedPayableRecord = PCL010Manager.GetPayablesDetail( _
            _MySocketProxy, msParms)
        If ManagedPayableRecord Is Nothing Then
            MsgBox("EP Detail record could not be obtained", _
                MsgBoxStyle.Exclamation, "EP Detail could not be obtained")
            Return False
        End If
        Dim EMPaymentRecords As PCL020Manager.EMPaymentRecords
        ' Payment records are looked up by the number on the returned detail record, not by the
        ' EPNumber argument.
        EMPaymentRecords = PCL020Manager.GetEMPaymentRecords(_MySocketProxy, _
            New PCL020Manager.GetEMPaymentsParms(ManagedPayableRecord.Value.No, LastFY))
        With APTMNTForm
            ' Both lookups have already run when this check fails. In that case nothing is placed
            ' on the form.
            If Not .ReadyToProcessData Then
                Return False
            End If
            .Mode = TELTANOREnumerations.DATA_FORM_MODE.FORM_ADD_MODE
            .TnxType = "CL"
            .CurrPayablesRecord = ManagedPayableRecord
            .CurrEMPaymentRecords = EMPaymentRecords
        End With
        Return True
    End Function
    ' Tag: Adds Data to Filter Grid
    Private Sub AddDataToResultsGrid(Optional ByVal PO As Boolean = False, _
        Optional ByVal CL As Boolean = False)
        ' Builds a new single-table DataSet from _SearchData with sixteen columns, all text except
        ' colAmount, which is Decimal. The PO flag fills the amount and the five PO-only columns,
        ' CL fills only the amount, and with neither flag those columns stay empty. A row whose
        ' copy throws is skipped. A failure outside the row loop sets _SearchData_DataSet to
        ' Nothing.
        Dim AcctTable As New DataTable
        Dim workRow As DataRow
        Dim workColumn As DataColumn

        Try
            ' The old DataSet is replaced before any column is built. Readers therefore get either
            ' the new DataSet or, after a failure, Nothing.
            _SearchData_DataSet = New DataSet
            ' Create new column objects to append into the columns collection
            workColumn = New DataColumn
            workColumn.ColumnName = "colItemNo"
            workColumn.DataType = System.Type.GetType("System.String")
            AcctTable.Columns.Add(workColumn)

            ' Create new column objects to append into the columns collection
            workColumn = New DataColumn
            workColumn.ColumnName = "colDesc"
            workColumn.DataType = System.Type.GetType("System.String")
            AcctTable.Columns.Add(workColumn)

            ' Create new column objects to append into the columns collection
            workColumn = New DataColumn
            workColumn.ColumnName = "colVendor"
            workColumn.DataType = System.Type.GetType("System.String")
            AcctTable.Columns.Add(workColumn)

            ' Create new column objects to append into the columns collection
            workColumn = New DataColumn()
            workColumn.ColumnName = "colVendorName"
            workColumn.DataType = System.Type.GetType("System.String")
            AcctTable.Columns.Add(workColumn)

            ' Create new column objects to append into the columns collection
            workColumn = New DataColumn()
            workColumn.ColumnName = "colBatch"
            workColumn.DataType = System.Type.GetType("System.String")
            AcctTable.Columns.Add(workColumn)

            ' Create new column objects to append into the columns collection
            workColumn = New DataColumn()
            workColumn.ColumnName = "colInvoiceDate"
            workColumn.DataType = System.Type.GetType("System.String")
            AcctTable.Columns.Add(workColumn)

            ' Create new column objects to append into the columns collection
            workColumn = New DataColumn()
            workColumn.ColumnName = "colDateEntered"
            workColumn.DataType = System.Type.GetType("System.String")
            AcctTable.Columns.Add(workColumn)

            ' Create new column objects to append into the columns collection
            workColumn = New DataColumn()
            workColumn.ColumnName = "colHoldFlag"
            workColumn.DataType = System.Type.GetType("System.String")
            AcctTable.Columns.Add(workColumn)

            ' Create new column objects to append into the columns collection
            workColumn = New DataColumn()
            workColumn.ColumnName = "colAuditID"
            workColumn.DataType = System.Type.GetType("System.String")
            AcctTable.Columns.Add(workColumn)

            ' Create new column objects to append into the columns collection
            workColumn = New DataColumn()
            workColumn.ColumnName = "colAuditDate"
            workColumn.DataType = System.Type.GetType("System.String")
            AcctTable.Columns.Add(workColumn)

            ' Create new column objects to append into the columns collection
            workColumn = New DataColumn()
            workColumn.ColumnName = "colAmount"
            workColumn.DataType = System.Type.GetType("System.Decimal")
            AcctTable.Columns.Add(workColumn)


            ' Create new column objects to append into the columns collection
            workColumn = New DataColumn()
            workColumn.ColumnName = "colRemoteReq"
            workColumn.DataType = System.Type.GetType("System.String")
            AcctTable.Columns.Add(workColumn)

            ' Create new column objects to append into the columns collection
            workColumn = New DataColumn()
            workColumn.ColumnName = "colDatePrinted"
            workColumn.DataType = System.Type.GetType("System.String")
            AcctTable.Columns.Add(workColumn)

            ' Create new column objects to append into the columns collection
            workColumn = New DataColumn()
            workColumn.ColumnName = "colSiteNo"
            workColumn.DataType = System.Type.GetType("System.String")
            AcctTable.Columns.Add(workColumn)

            ' Create new column objects to append into the columns collection
            workColumn = New DataColumn()
            workColumn.ColumnName = "colSiteDescription"
            workColumn.DataType = System.Type.GetType("System.String")
            AcctTable.Columns.Add(workColumn)

            ' Create new column objects to append into the columns collection
            workColumn = New DataColumn()
            workColumn.ColumnName = "colItems"
            workColumn.DataType = System.Type.GetType("System.String")
            AcctTable.Columns.Add(workColumn)

            ' Each row has its own Try, so one bad entry, such as a Nothing slot, is dropped and
            ' the remaining rows still load.
            For rowCtr As Integer = 0 To _SearchData.Length - 1
                Try
                    If Not _SearchData(rowCtr).ItemNo Is Nothing Then
                        ' Table to be filled with data 
                        workRow = AcctTable.NewRow
                        workRow.Item("colItemNo") = _SearchData(rowCtr).ItemNo
                        workRow.Item("colDesc") = _SearchData(rowCtr).Desc
                        ' Vendor number and address are joined for display, for example "000123 -
                        ' 01".
                        workRow.Item("colVendor") = _SearchData(rowCtr).VendorNumber & " - " _
                            & _SearchData(rowCtr).VendorAddr
                        workRow.Item("colVendorName") = _SearchData(rowCtr).VendorName
                        workRow.Item("colBatch") = _SearchData(rowCtr).BatchNumber
                        If IsDate(_SearchData(rowCtr).InvoiceDate) Then
                            workRow.Item("colInvoiceDate") = _
                                FormatTELTANORDateString(_SearchData(rowCtr).InvoiceDate)
                        End If
                        If IsDate(_SearchData(rowCtr).DateEntered) Then
                            ' A year of 1 means the Date was left at its default, so the cell
                            ' stays empty.
                            If _SearchData(rowCtr).DateEntered.Year > 1 Then
                                workRow.Item("colDateEntered") = _
                                    FormatTELTANORDateString(_SearchData(rowCtr).DateEntered)
                            End If
                        End If
                        workRow.Item("colHoldFlag") = _SearchData(rowCtr).HoldFlag
                        workRow.Item("colAuditID") = _SearchData(rowCtr).AuditID

                        ' The audit date cell stays empty when isZeroDate reports the date as
                        ' zero.
                        If Not isZeroDate(_SearchData(rowCtr).AuditDate) Then
                            workRow.Item("colAuditDate") = FormatTELTANORDateString(_SearchData(rowCtr).AuditDate)
                        End If

                        If PO Or CL Then
                            ' A blank amount shows as 0. Anything else goes through CDec; for
                            ' example, "1234.5" becomes 1234.5.
                            If BlankStringValue(_SearchData(rowCtr).Amount) Then
                                workRow.Item("colAmount") = 0
                            Else
                                workRow.Item("colAmount") = CDec(_SearchData(rowCtr).Amount)
                            End If

                        End If
                        If PO Then
                            workRow.Item("colRemoteReq") = _SearchData(rowCtr).RemoteReq
                            ' DatePrinted is formatted for every PO row, including rows where it
                            ' was left at the Date default.
                            workRow.Item("colDatePrinted") = FormatTELTANORDateString(_SearchData(rowCtr).DatePrinted)
                            workRow.Item("colSiteNo") = _SearchData(rowCtr).SiteNo
                            workRow.Item("colSiteDescription") = _SearchData(rowCtr).SiteDescription
                            workRow.Item("colItems") = _SearchData(rowCtr).Items
                        End If

                        AcctTable.Rows.Add(workRow)
                    End If
                Catch ex As Exception
                End Try
            Next rowCtr
            ' AcceptChanges marks the new rows as unchanged, so the table reports no pending
            ' changes.
            AcctTable.AcceptChanges()
            _SearchData_DataSet.Tables.Add(AcctTable)
        Catch ex As System.Exception
            Console.WriteLine("Problems loading ap payment dataset!!! err.desc" & Err.Description)
            _SearchData_DataSet = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Sends a list request (option 05) or a single-record request (option 01) for a PV, TC, CM, LB
    ''' or RC transaction. It returns only after a reply handler or HandleTimeout has cleared the
    ''' flags. PO and CL types return at once without sending.
    ''' </summary>
    Protected Friend Sub Search(ByRef SearchSocket As TELTANORSocketProxy, ByVal strCommand As String, ByVal strOption As String)
        Dim strInput As String
        Dim strTypeId As String
        Dim strTaskDescriptor As String

        Console.WriteLine("Search")
        ' Used only in the call-in-progress log, for example "APTMNTnfo.Search
        ' GLD.AP.GENERAL.03.05.00".
        strTaskDescriptor = "APTMNTnfo.Search GLD.AP.GENERAL." & strCommand & "." & strOption & ".00"
        strTypeId = GetTypeFromCmd(strCommand)
        If strTypeId = "PO" Or strTypeId = "CL" Then Exit Sub
        ' Only one server call runs at a time, and __ServerCallInProgress is shared with other
        ' callers. With DontWaitForServer set, or when this instance's own call is the one running,
        ' the search is dropped without notice; otherwise this spins on DoEvents until the other
        ' call finishes.
        If __ServerCallInProgress Then
            If DontWaitForServer OrElse _IsSearching OrElse _IsUpdating OrElse _IsProcessing Then
                Exit Sub
            End If
            ServerCallInProgressLogger(strTaskDescriptor & " waiting for an in-progress server call to complete", False, True)
            While __ServerCallInProgress
                Application.DoEvents()
            End While
            ServerCallInProgressLogger(strTaskDescriptor & " is OK to continue", False, True)
        End If
        ' Claimed before any handler is attached. The Finally below releases it once the reply
        ' wait has ended.
        __ServerCallInProgress = True
        ServerCallInProgressLogger(strTaskDescriptor, True, False)

        ' Reset  records to prevent initialization errors
        _SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
        ' Clears records cached by an earlier request, so the handlers read only this reply.
        _SCB.ResetRecords()

        Try
            ' Built from the shared search parameters: a 221-character layout for CM, LB, PV and
            ' TC, and a 205-character layout for RC.
            strInput = _SearchParms.SearchString(strTypeId)

            Console.WriteLine("ProcessAPTMNTSearch strInput = " & strInput)
            'if search asking in return for the number of records ...
            If strOption = C_OPTION_SEARCH Then
                ' _CurrentCmd is set before the handler is attached, so the handler can match the
                ' reply against this command.
                _CurrentCmd = strCommand
                AddHandler _SCB.NotifyReceiveComplete, AddressOf ProcessAPTMNTSearch
                Console.WriteLine("Search: AddHandler ProcessAPTMNTSearch")
                AddHandler _SCB.NotifyProgress, AddressOf ProcessAPTMNTSearchProgress
                Console.WriteLine("Search: AddHandler ProcessAPTMNTSearchProgress")
                ' Emptied up front, so a reply with no records leaves no old rows in _SearchData.
                ReDim _SearchData(-1)

            Else
                ' if search asking in return for one record ...
                If strOption = C_OPTION_RECORD Then
                    _CurrentCmd = strCommand
                    ' A single-record request replaces the search text with the 10-character
                    ' HeaderString: district, fiscal year and low transaction number.
                    strInput = SearchParms.HeaderString
                    AddHandler _SCB.NotifyReceiveComplete, AddressOf ProcessAPTMNTRecord
                    Console.WriteLine("Search: AddHandler ProcessAPTMNTRecord")
                    ' _APTMNTHeaderData is a structure, so assigning Nothing resets it to its
                    ' default value with no inner header.
                    _APTMNTHeaderData = Nothing
                    ReDim _APTMNTDetailData(-1)
                End If
            End If
            ' Attached for both options. Each reply handler and HandleTimeout detach it again.
            AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
            Console.WriteLine("Search: AddHandler HandleTimeout")
            ' Set before sending, so the Finally's wait loop holds until a handler or
            ' HandleTimeout clears it.
            _IsSearching = True
            Console.WriteLine("Search: _IsSearching = True")
            UpdateSearchStatus(strTypeId)
            '------------------------------------------------------------------
            'sending command to server
            SearchSocket.SendCommand(New TELTANORDataStructures.ServerTaskInfo("GLD", "AP", "GENERAL"), _
                                     New TELTANORDataStructures.ServerCommandInfo(New TELTANORDataStructures.ServerTaskInfo("GLD", "AP", "GENERAL"), _
                                                                             strCommand, strOption, "00", "Y", strInput))

        Catch ex As Exception
            ' A send failure clears the flags so the wait loops in the Finally end at once. Only
            ' the handlers this option attached are removed.
            _IsSearching = False
            _IsProcessing = False
            If strOption = C_OPTION_SEARCH Then
                RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessAPTMNTSearch
                RemoveHandler _SCB.NotifyProgress, AddressOf ProcessAPTMNTSearchProgress
            Else
                If strOption = C_OPTION_RECORD Then
                    RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessAPTMNTRecord
                End If
            End If
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
            Console.WriteLine("Search strOption = " & strOption & " ex[" & ex.Message & "]: _IsSearching = False, _IsProcessing = False; RemoveHandler ProcessAPTMNTSearch, ProcessAPTMNTRecord, HandleTimeout")
            UpdateSearchStatus(strTypeId)
        Finally
            ' Pumps UI events until the reply handler or HandleTimeout clears _IsSearching and
            ' then _IsProcessing. Without a reply or a timeout event it keeps waiting.
            While _IsSearching
                Application.DoEvents()
            End While
            While _IsProcessing
                Application.DoEvents()
            End While
            __ServerCallInProgress = False
            ServerCallInProgressLogger(strTaskDescriptor, False, False)
        End Try
    End Sub

    ' Tag: Adds Account Data to AccountGrid
    Protected Friend Sub AddAPTMNTDetailDataToGrid(ByVal RC As Boolean, Optional ByVal PO As Boolean = False)
        ' Builds a new single-table DataSet for the detail grid from the array the flags select.
        ' RC uses _APTMNTRCDetailData, PO uses _APTMNTPODetailData, and anything else uses
        ' _APTMNTDetailData. The table has twelve columns; colUseTax and col1099 get no DataType,
        ' so they take the DataColumn default of String. Entries whose key field is Nothing are
        ' skipped, and any failure sets _APTMNTInfo_Dataset to Nothing.
        Dim AcctTable As New DataTable
        Dim workRow As DataRow
        Dim workColumn As DataColumn

        Try
            strWarrentNo = ""
            _APTMNTInfo_Dataset = New DataSet()
            ' Create new column objects to append into the columns collection
            workColumn = New DataColumn
            workColumn.ColumnName = "colAcctLookup"
            workColumn.MaxLength = 1
            workColumn.DataType = System.Type.GetType("System.String")
            AcctTable.Columns.Add(workColumn)

            ' Create new column objects to append into the columns collection
            workColumn = New DataColumn
            workColumn.ColumnName = "colAcctNumber"
            workColumn.DataType = System.Type.GetType("System.String")
            AcctTable.Columns.Add(workColumn)

            ' Create new column objects to append into the columns collection
            workColumn = New DataColumn
            workColumn.ColumnName = "colPayment"
            workColumn.DataType = System.Type.GetType("System.Decimal")
            AcctTable.Columns.Add(workColumn)

            ' Create new column objects to append into the columns collection
            workColumn = New DataColumn
            workColumn.ColumnName = "colDescription"    'remember to increase the columnWidths in frmAPTMNT
            workColumn.MaxLength = 30
            workColumn.DataType = System.Type.GetType("System.String")
            AcctTable.Columns.Add(workColumn)

            ' Create new column objects to append into the columns collection
            workColumn = New DataColumn
            workColumn.ColumnName = "colUseTax"
            AcctTable.Columns.Add(workColumn)

            ' Create new column objects to append into the columns collection
            workColumn = New DataColumn
            workColumn.ColumnName = "col1099"
            AcctTable.Columns.Add(workColumn)

            ' Create new column objects to append into the columns collection
            workColumn = New DataColumn
            workColumn.ColumnName = "colDiscount"
            workColumn.DataType = System.Type.GetType("System.Boolean")
            AcctTable.Columns.Add(workColumn)
            ' Create new column objects to append into the columns collection
            workColumn = New DataColumn
            workColumn.ColumnName = "colNetPayment"
            workColumn.DataType = System.Type.GetType("System.Decimal")
            AcctTable.Columns.Add(workColumn)

            ' Create new column objects to append into the columns collection
            workColumn = New DataColumn
            workColumn.ColumnName = "colBdgBal"
            workColumn.DataType = System.Type.GetType("System.Decimal")
            AcctTable.Columns.Add(workColumn)

            ' Create new column objects to append into the columns collection
            workColumn = New DataColumn
            workColumn.ColumnName = "colOverdrawnAmt"
            workColumn.DataType = System.Type.GetType("System.String")
            AcctTable.Columns.Add(workColumn)

            ' Create new column objects to append into the columns collection
            workColumn = New DataColumn
            workColumn.ColumnName = "colRemainBal"
            workColumn.DataType = System.Type.GetType("System.String")
            AcctTable.Columns.Add(workColumn)

            ' Create new column objects to append into the columns collection
            workColumn = New DataColumn
            workColumn.ColumnName = "colFundStatus"
            workColumn.DataType = System.Type.GetType("System.String")
            AcctTable.Columns.Add(workColumn)


            With APTMNTForm
                ' Runs against the form's account control and objDistrict before any account
                ' number is formatted in the loops below.
                SetUpAccountClass(.qacAccount, objDistrict, True)
                _WarrantNumbers.Clear()
                If RC Then
                    If _APTMNTRCDetailData Is Nothing Then
                    Else
                        Dim wrkAcct As String = ""
                        Dim taxRateStr As String
                        For recCntr As Integer = 0 To UBound(_APTMNTRCDetailData)
                            ' Tag: Hide OPF Accts
                            If _APTMNTRCDetailData(recCntr).APTMNTRCDetail.No IsNot Nothing Then
                                ' Table to be filled with data 
                                workRow = AcctTable.NewRow
                                ' The account class goes through the form's formatter, and the
                                ' formatted text is what colAcctNumber shows.
                                wrkAcct = APTMNTForm.GetFormattedAccountNumber(_APTMNTRCDetailData(recCntr).APTMNTRCDetail.Acctclass)
                                '
                                ' Determine Display of Account Based on District
                                workRow.Item("colAcctNumber") = wrkAcct
                                Console.WriteLine("acct=" & wrkAcct)
                                ' The payment is formatted with thousands separators and two
                                ' decimals, so 1234.5 becomes "1,234.50", before the Decimal
                                ' column receives it.
                                workRow.Item("colPayment") = String.Format("{0:###,###,##0.00}", CDec(_APTMNTRCDetailData(recCntr).APTMNTRCDetail.Amount))

                                ' The use-tax code selects the label. "Y" uses the default rate,
                                ' whose first two characters are the whole part and last three the
                                ' fraction, so "07250" gives "Y - 7.25". "1" and "2" use the
                                ' vendor rates with one whole digit, so "7250" gives "1 - 7.25",
                                ' and they stay empty when that rate is blank. Any other code
                                ' shows "N".
                                Select Case _APTMNTRCDetailData(recCntr).APTMNTRCDetail.Rfu
                                    Case "Y"
                                        workRow.Item("colUseTax") = "Y - " & CStr(CDec(Left(gDefaultTaxRate, 2) & "." & Right(gDefaultTaxRate, 3)))
                                    Case "1"
                                        ' Vendor rates are read from _VendorData._SearchData
                                        ' rather than from this detail record.
                                        taxRateStr = _VendorData._SearchData.UseTaxRate1
                                        If Not BlankStringValue(taxRateStr) Then
                                            workRow.Item("colUseTax") = "1" & " - " & CStr(CDec(Left(taxRateStr, 1) & "." & Right(taxRateStr, 3)))
                                        End If
                                    Case "2"
                                        taxRateStr = _VendorData._SearchData.UseTaxRate2
                                        If Not BlankStringValue(taxRateStr) Then
                                            workRow.Item("colUseTax") = "2" & " - " & CStr(CDec(Left(taxRateStr, 1) & "." & Right(taxRateStr, 3)))
                                        End If
                                    Case Else
                                        'case "N":
                                        workRow.Item("colUseTax") = "N"
                                End Select

                                ' Converting the stored 1099 flag to Boolean and back normalises
                                ' it to the Y/N form that BooleanToHPYesNo produces.
                                workRow.Item("col1099") = BooleanToHPYesNo(HPYesNoToBoolean( _
                                _APTMNTRCDetailData(recCntr).APTMNTRCDetail.Rc1099Flag), False)
                                workRow.Item("colDescription") = _APTMNTRCDetailData(recCntr).APTMNTRCDetail.VendorDesc
                                ' RC rows carry no discount, and their net payment column stays
                                ' empty.
                                workRow.Item("colDiscount") = False
                                workRow.Item("colOverdrawnAmt") = ""
                                workRow.Item("colRemainBal") = ""

                                workRow.Item("colFundStatus") = ""

                                AcctTable.Rows.Add(workRow)
                            End If
                        Next
                    End If
                ElseIf PO Then
                    ' For PO rows this builder fills only account and payment.
                    ' AddAPTMNTPODetailDataToGrid builds the fuller PO table.
                    If _APTMNTPODetailData Is Nothing Then
                    Else
                        Dim wrkAcct As String = ""
                        For recCntr As Integer = 0 To UBound(_APTMNTPODetailData)
                            If _APTMNTPODetailData(recCntr).APTMNTPODetail.AcctNumber IsNot Nothing Then
                                workRow = AcctTable.NewRow
                                wrkAcct = APTMNTForm.GetFormattedAccountNumber(_APTMNTPODetailData(recCntr).APTMNTPODetail.AcctNumber)
                                workRow.Item("colAcctNumber") = wrkAcct
                                Console.WriteLine("acct=" & wrkAcct)
                                workRow.Item("colPayment") = String.Format("{0:###,###,##0.00}", CDec(_APTMNTPODetailData(recCntr).APTMNTPODetail.Amount))
                                AcctTable.Rows.Add(workRow)
                            End If
                        Next
                    End If
                Else
                    ' Default branch when neither RC nor PO is set. It is the only branch that
                    ' fills colNetPayment and can set colDiscount to True.
                    If _APTMNTDetailData Is Nothing Then
                    Else
                        Dim wrkAcct As String = ""
                        Dim taxRateStr As String

                        For recCntr As Integer = 0 To UBound(_APTMNTDetailData)
                            If _APTMNTDetailData(recCntr).APTMNTDetail.ApdtNo IsNot Nothing Then
                                workRow = AcctTable.NewRow
                                wrkAcct = APTMNTForm.GetFormattedAccountNumber(_APTMNTDetailData(recCntr).APTMNTDetail.ApdtAcctclass)
                                workRow.Item("colAcctNumber") = wrkAcct
                                Console.WriteLine("acct=" & wrkAcct)
                                workRow.Item("colPayment") = String.Format("{0:###,###,##0.00}", CDec(_APTMNTDetailData(recCntr).APTMNTDetail.ApdtAmount))
                                ' Same use-tax labels as the RC branch, keyed on ApdtUFlag.
                                Select Case _APTMNTDetailData(recCntr).APTMNTDetail.ApdtUFlag
                                    Case "Y"
                                        workRow.Item("colUseTax") = "Y - " & CStr(CDec(Left(gDefaultTaxRate, 2) & "." & Right(gDefaultTaxRate, 3)))
                                    Case "1"
                                        taxRateStr = _VendorData._SearchData.UseTaxRate1
                                        If Not BlankStringValue(taxRateStr) Then
                                            workRow.Item("colUseTax") = "1" & " - " & CStr(CDec(Left(taxRateStr, 1) & "." & Right(taxRateStr, 3)))
                                        End If
                                    Case "2"
                                        taxRateStr = _VendorData._SearchData.UseTaxRate2
                                        If Not BlankStringValue(taxRateStr) Then
                                            workRow.Item("colUseTax") = "2" & " - " & CStr(CDec(Left(taxRateStr, 1) & "." & Right(taxRateStr, 3)))
                                        End If
                                    Case Else
                                        'case "N":
                                        workRow.Item("colUseTax") = "N"
                                End Select

                                workRow.Item("col1099") = BooleanToHPYesNo(HPYesNoToBoolean( _
                                _APTMNTDetailData(recCntr).APTMNTDetail.Apdt1099), False)
                                workRow.Item("colDescription") = _APTMNTDetailData(recCntr).APTMNTDetail.ApdtAddtlDesc
                                ' With the discount flag set, net payment is the amount less the
                                ' percentage; 200.00 at 2 percent gives 200 - 0.02 × 200 = 196.00.
                                ' Without the flag, net payment equals the payment.
                                If (HPYesNoToBoolean(_APTMNTDetailData(recCntr).APTMNTDetail.ApdtDiscountFlag)) Then
                                    workRow.Item("colNetPayment") = String.Format("{0:###,###,##0.00}", CDec(_APTMNTDetailData(recCntr).APTMNTDetail.ApdtAmount _
                                    - ((_APTMNTDetailData(recCntr).APTMNTDetail.ApdtDiscountPct / 100) _
                                    * _APTMNTDetailData(recCntr).APTMNTDetail.ApdtAmount)))
                                    workRow.Item("colDiscount") = True
                                Else
                                    workRow.Item("colNetPayment") = String.Format("{0:###,###,##0.00}", CDec(_APTMNTDetailData(recCntr).APTMNTDetail.ApdtAmount))
                                    workRow.Item("colDiscount") = False
                                End If

                                workRow.Item("colOverdrawnAmt") = ""   'Add After Edit or Move is Applied
                                workRow.Item("colRemainBal") = ""
                                workRow.Item("colFundStatus") = ""

                                AcctTable.Rows.Add(workRow)
                            End If
                        Next
                    End If
                End If
            End With
            ' Reset once the grid is built. The processors set it again for the next reply.
            _RecordCount = 0
            AcctTable.AcceptChanges()
            _APTMNTInfo_Dataset.Tables.Add(AcctTable)
        Catch ex As System.Exception
            Console.WriteLine("Problems loading ap payment detail dataset!!! err.desc" & Err.Description)
            _APTMNTInfo_Dataset = Nothing
        End Try
    End Sub
    ' Tag: Adds Account Data to AccountGrid
    Protected Friend Sub AddAPTMNTPODetailDataToGrid()
        ' Builds the detail DataSet for a purchase order from _APTMNTPODetailData, one row per
        ' account line, including the original amount, override flag, PO account line and status.
        ' Lines whose AcctNumber is Nothing are skipped, and a failure sets _APTMNTInfo_Dataset to
        ' Nothing.
        Dim AcctTable As New DataTable
        Dim workRow As DataRow
        Dim workColumn As DataColumn
        Dim wrkAcct As String = ""

        Try
            strWarrentNo = ""
            _APTMNTInfo_Dataset = New DataSet()
            ' Create new column objects to append into the columns collection
            workColumn = New DataColumn
            workColumn.ColumnName = "colAcctLookup"
            workColumn.MaxLength = 1
            workColumn.DataType = System.Type.GetType("System.String")
            AcctTable.Columns.Add(workColumn)

            ' Create new column objects to append into the columns collection
            workColumn = New DataColumn
            workColumn.ColumnName = "colAcctNumber"
            workColumn.DataType = System.Type.GetType("System.String")
            AcctTable.Columns.Add(workColumn)

            ' Create new column objects to append into the columns collection
            workColumn = New DataColumn
            workColumn.ColumnName = "colPayment"
            workColumn.DataType = System.Type.GetType("System.Decimal")
            AcctTable.Columns.Add(workColumn)

            ' Create new column objects to append into the columns collection
            workColumn = New DataColumn
            workColumn.ColumnName = "colOriginalAmount"
            workColumn.DataType = System.Type.GetType("System.Decimal")
            AcctTable.Columns.Add(workColumn)

            ' Create new column objects to append into the columns collection
            workColumn = New DataColumn
            workColumn.ColumnName = "colOverrideFlag"
            workColumn.DataType = System.Type.GetType("System.Boolean")
            AcctTable.Columns.Add(workColumn)

            ' Create new column objects to append into the columns collection
            workColumn = New DataColumn
            workColumn.ColumnName = "colPOAcctLine"
            workColumn.DataType = System.Type.GetType("System.String")
            AcctTable.Columns.Add(workColumn)

            ' Create new column objects to append into the columns collection
            workColumn = New DataColumn
            workColumn.ColumnName = "colStatus"
            workColumn.DataType = System.Type.GetType("System.String")
            AcctTable.Columns.Add(workColumn)

            With APTMNTForm
                SetUpAccountClass(.qacAccount, objDistrict, True)
                _WarrantNumbers.Clear()
                ' no records to add to the dataset
                If _APTMNTPODetailData Is Nothing Then
                Else
                    For recCntr As Integer = 0 To UBound(_APTMNTPODetailData)
                        ' Tag: Hide OPF Accts
                        If _APTMNTPODetailData(recCntr).APTMNTPODetail.AcctNumber IsNot Nothing Then
                            ' Table to be filled with data
                            workRow = AcctTable.NewRow
                            wrkAcct = APTMNTForm.GetFormattedAccountNumber(_APTMNTPODetailData(recCntr).APTMNTPODetail.AcctNumber)
                            '
                            ' Determine Display of Account Based on District
                            workRow.Item("colAcctNumber") = wrkAcct
                            Console.WriteLine("acct=" & wrkAcct)
                            ' Both amounts use the same "###,###,##0.00" text as the other detail
                            ' grid before the Decimal columns receive them.
                            workRow.Item("colPayment") = String.Format("{0:###,###,##0.00}", CDec(_APTMNTPODetailData(recCntr).APTMNTPODetail.Amount))

                            workRow.Item("colOriginalAmount") = String.Format("{0:###,###,##0.00}", CDec(_APTMNTPODetailData(recCntr).APTMNTPODetail.OrigAmount))

                            ' The Y/N override flag is converted for the Boolean column.
                            workRow.Item("colOverrideFlag") = HPYesNoToBoolean(_APTMNTPODetailData(recCntr).APTMNTPODetail.OverrideFlag)
                            workRow.Item("colPOAcctLine") = _APTMNTPODetailData(recCntr).APTMNTPODetail.POAcctLine
                            workRow.Item("colStatus") = _APTMNTPODetailData(recCntr).APTMNTPODetail.Status
                            AcctTable.Rows.Add(workRow)
                        End If
                    Next
                End If
            End With
            _RecordCount = 0
            AcctTable.AcceptChanges()
            _APTMNTInfo_Dataset.Tables.Add(AcctTable)
        Catch ex As Exception
            Console.WriteLine("Problems loading ap payment detail dataset!!! err.desc" & Err.Description)
            _APTMNTInfo_Dataset = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Sends one hold, unhold or move request for the current transaction and returns True when
    ''' ProcessHeaderUpdate sees status 03. Identity fields come from the source matching TnxType:
    ''' the RC header, the PO header, the form's current EM payment record for CL, and the AP header
    ''' for any other type. CL and PO also need numeric line and record numbers, and Move needs a
    ''' numeric NewBatch; without them the function returns False without sending.
    ''' </summary>
    Protected Friend Function UpdateHeader(ByRef SearchSocket As TELTANORSocketProxy, ByVal TNXOption As APTMNTHeaderUpdateOptions, ByVal TnxType As String, Optional ByVal NewBatch As String = "", Optional ByVal CLPOLineNumber As String = "", Optional ByVal CLPORecordNumber As String = "", Optional ByVal CLPOOrigBatch As String = "") As Boolean
        Dim strInput As String = " "
        Dim strCmd As String = C_CMD_UPDATEHEADER      '12
        Dim strOption As String = C_OPTION_RECORD      '01
        Dim strTaskDescriptor As String = "APTMNTnfo.UpdateHeader GLD.AP.GENERAL.12.01.00"

        ' Only one server call runs at a time. With DontWaitForServer set, or when this instance's
        ' own call is the one running, this returns False without sending; otherwise it waits for
        ' the other call to finish.
        If __ServerCallInProgress Then
            If DontWaitForServer OrElse _IsSearching OrElse _IsUpdating OrElse _IsProcessing Then
                Return False
            End If
            ServerCallInProgressLogger(strTaskDescriptor & " waiting for an in-progress server call to complete", False, True)
            While __ServerCallInProgress
                Application.DoEvents()
            End While
            ServerCallInProgressLogger(strTaskDescriptor & " is OK to continue", False, True)
        End If
        ' From here on, the outer Finally releases the flag on every exit, including the early
        ' Returns below.
        __ServerCallInProgress = True
        ServerCallInProgressLogger(strTaskDescriptor, True, False)
        Try
            ' Cached records are cleared as in Search, so the reply handler sees only this
            ' request's reply.
            _SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
            _SCB.ResetRecords()
            Dim APTMNTUpdate As New APTMNTHeaderUpdate
            If (TnxType = "RC") Then
                APTMNTUpdate.District = _APTMNTRCHeaderData.APTMNTRCHeader.DiNo
                APTMNTUpdate.FiscalYear = _APTMNTRCHeaderData.APTMNTRCHeader.YrNo
                ' The RC and AP headers supply the original batch themselves. CL and PO take it
                ' from CLPOOrigBatch.
                APTMNTUpdate.OriginalBatchNumber = _APTMNTRCHeaderData.APTMNTRCHeader.Batch.ToString
                APTMNTUpdate.TransactionType = TnxType
                APTMNTUpdate.TransactionNumber = _APTMNTRCHeaderData.APTMNTRCHeader.No
            ElseIf (TnxType = "PO") Then
                APTMNTUpdate.District = _APTMNTPOHeaderData.APTMNTPOHeader.PohxDist
                APTMNTUpdate.FiscalYear = _APTMNTPOHeaderData.APTMNTPOHeader.PohxYear
                APTMNTUpdate.OriginalBatchNumber = GetFixedLengthString(CLPOOrigBatch, 4, "0"c, False)
                APTMNTUpdate.TransactionType = TnxType
                APTMNTUpdate.TransactionNumber = _APTMNTPOHeaderData.APTMNTPOHeader.PohxNo
            ElseIf (TnxType = "CL") Then
                ' CL identity fields are read from the form's CurrEMPaymentRecord.
                APTMNTUpdate.District = APTMNTForm.CurrEMPaymentRecord.Value.DiNo
                APTMNTUpdate.FiscalYear = APTMNTForm.CurrEMPaymentRecord.Value.YrNo
                APTMNTUpdate.OriginalBatchNumber = GetFixedLengthString(CLPOOrigBatch, 4, "0"c, False)
                APTMNTUpdate.TransactionType = TnxType
                APTMNTUpdate.TransactionNumber = APTMNTForm.CurrEMPaymentRecord.Value.No
            Else
                APTMNTUpdate.District = _APTMNTHeaderData.APTMNTHeader.AphdDiNo
                APTMNTUpdate.FiscalYear = _APTMNTHeaderData.APTMNTHeader.AphdYrNo
                APTMNTUpdate.OriginalBatchNumber = _APTMNTHeaderData.APTMNTHeader.AphdBatch.ToString
                APTMNTUpdate.TransactionType = TnxType
                APTMNTUpdate.TransactionNumber = _APTMNTHeaderData.APTMNTHeader.AphdNo
            End If
            Select Case TnxType
                Case "CL", "PO"
                    ' Both values must be numeric. For example, "3" and "17" are sent as "0003"
                    ' and "000000017". Other types leave them empty, and the setters pad empty
                    ' values to zeros.
                    If IsNumeric(CLPOLineNumber) AndAlso IsNumeric(CLPORecordNumber) Then
                        APTMNTUpdate.LineNumber = CLPOLineNumber
                        APTMNTUpdate.RecordNumber = CLPORecordNumber
                    Else
                        ' The status text goes to the APTMNT form, not the main form.
                        APTMNTForm.DisplayStatus("Line and Record Numbers are required for CL or PO update")
                        __ServerCallInProgress = False
                        ServerCallInProgressLogger(strTaskDescriptor, False, False)
                        Return False
                    End If
            End Select
            ' An enum value outside the three cases leaves TransactionOption empty, and its getter
            ' sends that as a space.
            Select Case TNXOption
                Case APTMNTHeaderUpdateOptions.Hold
                    APTMNTUpdate.TransactionOption = "P"
                Case APTMNTHeaderUpdateOptions.UnHold
                    APTMNTUpdate.TransactionOption = "U"
                Case APTMNTHeaderUpdateOptions.Move
                    If IsNumeric(NewBatch) Then
                        APTMNTUpdate.TransactionOption = "M"
                    Else
                        APTMNTForm.DisplayStatus("New Batch Number is required for Move")
                        __ServerCallInProgress = False
                        ServerCallInProgressLogger(strTaskDescriptor, False, False)
                        Return False
                    End If
            End Select
            ' Set for every option. For hold and unhold, an empty NewBatch is sent as "0000".
            APTMNTUpdate.NewBatchNumber = NewBatch
            strInput = APTMNTUpdate.ToString
            APTMNTUpdate = Nothing
            Try
                _CurrentCmd = strCmd
                AddHandler _SCB.NotifyReceiveComplete, AddressOf ProcessHeaderUpdate
                Console.WriteLine("UpdateHeader: AddHandler ProcessHeaderUpdate")
                AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
                Console.WriteLine("UpdateHeader: AddHandler HandleTimeout")
                ' Raised just before sending. ProcessHeaderUpdate or HandleTimeout clears it,
                ' which ends the first wait loop below.
                _IsUpdating = True
                Console.WriteLine("UpdateHeader: _IsUpdating = True")
                SearchSocket.SendCommand(New TELTANORDataStructures.ServerTaskInfo("GLD", "AP", "GENERAL"), _
                                             New TELTANORDataStructures.ServerCommandInfo(New TELTANORDataStructures.ServerTaskInfo("GLD", "AP", "GENERAL"), _
                                                                                     strCmd, strOption, "00", "Y", strInput))
            Catch ex As Exception
                ' A send failure clears the flags, so both wait loops fall through and the
                ' function returns False.
                _IsUpdating = False
                _IsProcessing = False
                _UpdateSucceeded = False
                RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessHeaderUpdate
                RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
                Console.WriteLine("UpdateHeader ex[" & ex.Message & "]: RemoveHandler _IsUpdating = False, _IsProcessing = False, _UpdateSucceeded = False; RemoveHandler ProcessHeaderUpdate, HandleTimeout")
                UpdateSearchStatus(TnxType)
            Finally
                ' Waits, pumping UI events, until the reply handler has cleared _IsUpdating and
                ' then _IsProcessing.
                While _IsUpdating
                    Application.DoEvents()
                End While
                While _IsProcessing
                    Application.DoEvents()
                End While
            End Try
        Catch
            _UpdateSucceeded = False
        Finally
            __ServerCallInProgress = False
            ServerCallInProgressLogger(strTaskDescriptor, False, False)
        End Try
        ' _UpdateSucceeded is set by ProcessHeaderUpdate for status 03 or 04 and cleared on a
        ' timeout or when building or sending the update throws.
        Return _UpdateSucceeded
    End Function
    ''' <summary>
    ''' Maps a transaction type to its command code, the reverse of GetTypeFromCmd. Unknown types
    ''' give "". For example, "RC" gives "11", and "LB" gives the value of C_OPTION_SEARCH, "05".
    ''' </summary>
    Protected Friend Function GetTypeCmd(ByVal TnxType As String) As String
        Select Case TnxType
            Case "PO"
                Return ("07")
            Case "CL"
                Return ("09")
            Case "PV"
                Return ("03")
            Case "TC"
                Return ("04")
            Case "CM"
                Return ("06")
            Case "LB"
                Return (C_OPTION_SEARCH)
            Case "RC"
                Return ("11")
            Case Else
                Return ("")
        End Select
    End Function

    ''' <summary>
    ''' Maps a command code back to its transaction type. Codes outside the table, including the
    ''' header update command 12, give "".
    ''' </summary>
    Protected Friend Function GetTypeFromCmd(ByVal TnxCmd As String) As String
        Select Case TnxCmd
            Case "07"
                Return "PO"
            Case "09"
                Return "CL"
            Case "03"
                Return "PV"
            Case "04"
                Return "TC"
            Case "06"
                Return "CM"
            Case C_OPTION_SEARCH
                Return "LB"
            Case "11"
                Return "RC"
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Pushes the searching and processing flags to the main form's indicator for one type. Without
    ''' an argument the type comes from _CurrentCmd, so "03" shows as PV.
    ''' </summary>
    Protected Friend Sub UpdateSearchStatus(Optional ByVal TnxType As String = "")
        If TnxType = "" Then
            _mainForm.SetStatusIndicator(GetTypeFromCmd(_CurrentCmd), _IsSearching, _IsProcessing)
        Else
            _mainForm.SetStatusIndicator(TnxType, _IsSearching, _IsProcessing)
        End If
    End Sub

    ''' <summary>
    ''' Wraps a D_AP_HEADER so it can be held in a field and filled by FromString. A structure
    ''' cannot declare a parameterless constructor, so the string argument lets New create the inner
    ''' record; its value is not read.
    ''' </summary>
    Public Structure APTMNTHeaderRecord
        Public APTMNTHeader As D_AP_HEADER

        Public Sub New(ByVal dummy As String)
            APTMNTHeader = New D_AP_HEADER("New")
        End Sub
    End Structure

    ''' <summary>
    ''' Same wrapper pattern for one AP detail record.
    ''' </summary>
    Public Structure APTMNTDetailRecord
        Public APTMNTDetail As D_AP_DETAIL

        Public Sub New(ByVal dummy As String)
            APTMNTDetail = New D_AP_DETAIL("New")
        End Sub
    End Structure

    ''' <summary>
    ''' Same wrapper pattern for a PO header.
    ''' </summary>
    Public Structure APTMNTPOHeaderRecord
        Public APTMNTPOHeader As PO_HEADER
        Public Sub New(ByVal dummy As String)
            APTMNTPOHeader = New PO_HEADER("New")
        End Sub
    End Structure

    ''' <summary>
    ''' Unlike the other wrappers, this constructor leaves the inner account-line value at Nothing.
    ''' ProcessAPTMNTPORecord fills its fields one by one.
    ''' </summary>
    Public Structure APTMNTPODetailRecord
        Public APTMNTPODetail As PurchaseOrderInfo.AccountClassInfo
        Public Sub New(ByVal dummy As String)
            APTMNTPODetail = Nothing
        End Sub
    End Structure

    ''' <summary>
    ''' Same wrapper pattern for the RC header parsed from command 11 replies.
    ''' </summary>
    Public Structure APTMNTRCHeaderRecord
        Public APTMNTRCHeader As RC_HEADER
        Public Sub New(ByVal dummy As String)
            APTMNTRCHeader = New RC_HEADER("New")
        End Sub
    End Structure
    ''' <summary>
    ''' Same wrapper pattern for one RC detail record.
    ''' </summary>
    Public Structure APTMNTRCDetailRecord
        Public APTMNTRCDetail As REV_CASH
        Public Sub New(ByVal dummy As String)
            APTMNTRCDetail = New REV_CASH("New")
        End Sub
    End Structure
    ''' <summary>
    ''' Holds the filter fields for a search and writes them out as fixed-width request text.
    ''' Setters and getters both pad and truncate to each field's width. Only Filler2RC and
    ''' Filler3RC default to empty when unset; every other field must be assigned before
    ''' SearchString or HeaderString, or its getter throws on Nothing.
    ''' </summary>
    Public Class APTMNTSearchParms
        Private _District As String
        Private _FiscalYear As String
        Private _TNXLoNumber As String
        Private _TNXHiNumber As String
        Private _BatchLoNumber As String
        Private _BatchHiNumber As String
        Private _Filler1 As String
        Private _Description As String
        Private _Filler2 As String
        Private _Filler2RC As String

        Private _UnpaidFlag As String
        Private _Filler3 As String
        Private _Filler3RC As String


        Public Property District() As String
            Get
                ' District and FiscalYear are trimmed, left-filled with zeros and cut to the first
                ' two characters: "5" becomes "05", and "123" becomes "12".
                Return _District.Trim.PadLeft(2, CType("0", Char)).Substring(0, 2)
            End Get
            Set(ByVal Value As String)
                _District = Value.Trim.PadLeft(2, CType("0", Char)).Substring(0, 2)
            End Set
        End Property

        Public Property FiscalYear() As String
            Get
                Return _FiscalYear.Trim.PadLeft(2, CType("0", Char)).Substring(0, 2)
            End Get
            Set(ByVal Value As String)
                _FiscalYear = Value.Trim.PadLeft(2, CType("0", Char)).Substring(0, 2)
            End Set
        End Property

        Public Property TNXLoNumber() As String
            Get
                ' A blank low number is sent as six spaces rather than zeros. A value is not
                ' trimmed before padding; "42" gives "000042", and "1234567" keeps "123456".
                If _TNXLoNumber.Trim = "" Then
                    Return ("      ")
                Else
                    Return (_TNXLoNumber.PadLeft(6, CType("0", Char)).Substring(0, 6))
                End If
            End Get
            Set(ByVal Value As String)
                If Value.Trim = "" Then
                    _TNXLoNumber = ""
                Else
                    _TNXLoNumber = Value.PadLeft(6, CType("0", Char)).Substring(0, 6)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Same rules as TNXLoNumber, for the upper end of the range.
        ''' </summary>
        Public Property TNXHiNumber() As String
            Get
                If _TNXHiNumber.Trim = "" Then
                    Return ("      ")
                Else
                    Return (_TNXHiNumber.PadLeft(6, CType("0", Char)).Substring(0, 6))
                End If
            End Get
            Set(ByVal Value As String)
                If Value.Trim = "" Then
                    _TNXHiNumber = ""
                Else
                    _TNXHiNumber = Value.PadLeft(6, CType("0", Char)).Substring(0, 6)
                End If
            End Set
        End Property

        Public Property BatchLoNumber() As String
            Get
                ' Batch bounds follow the same rule at four characters: blank sends four spaces,
                ' and "7" sends "0007".
                If _BatchLoNumber.Trim = "" Then
                    Return ("    ")
                Else
                    Return (_BatchLoNumber.PadLeft(4, CType("0", Char)).Substring(0, 4))
                End If
            End Get
            Set(ByVal Value As String)
                If Value.Trim = "" Then
                    _BatchLoNumber = ""
                Else
                    _BatchLoNumber = Value.PadLeft(4, CType("0", Char)).Substring(0, 4)
                End If
            End Set
        End Property

        Public Property BatchHiNumber() As String
            Get
                If _BatchHiNumber.Trim = "" Then
                    Return ("    ")
                Else
                    Return (_BatchHiNumber.PadLeft(4, CType("0", Char)).Substring(0, 4))
                End If
            End Get
            Set(ByVal Value As String)
                If Value.Trim = "" Then
                    _BatchHiNumber = ""
                Else
                    _BatchHiNumber = Value.PadLeft(4, CType("0", Char)).Substring(0, 4)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Right-padded with spaces and cut to 42 characters. Description works the same way at 30.
        ''' </summary>
        Public Property Filler1() As String
            Get
                Return (_Filler1.PadRight(42, CType(" ", Char)).Substring(0, 42))
            End Get
            Set(ByVal Value As String)
                _Filler1 = Value.PadRight(42, CType(" ", Char)).Substring(0, 42)
            End Set
        End Property

        Public Property Description() As String
            Get
                Return (_Description.PadRight(30, CType(" ", Char)).Substring(0, 30))
            End Get
            Set(ByVal Value As String)
                _Description = Value.PadRight(30, CType(" ", Char)).Substring(0, 30)
            End Set
        End Property

        ''' <summary>
        ''' 88 characters wide, used by CM, LB, PV, TC and CL. RC uses the 72-character Filler2RC in
        ''' this slot.
        ''' </summary>
        Public Property Filler2() As String
            Get
                Return (_Filler2.PadRight(88, CType(" ", Char)).Substring(0, 88))
            End Get
            Set(ByVal Value As String)
                _Filler2 = Value.PadRight(88, CType(" ", Char)).Substring(0, 88)
            End Set
        End Property

        Public Property Filler2RC() As String
            Get
                ' The RC fillers default to empty on first read, so an RC search works without
                ' setting them.
                If _Filler2RC Is Nothing Then
                    _Filler2RC = ""
                End If
                Return (_Filler2RC.PadRight(72, CType(" ", Char)).Substring(0, 72))
            End Get
            Set(ByVal Value As String)
                _Filler2RC = Value.PadRight(72, CType(" ", Char)).Substring(0, 72)
            End Set
        End Property

        Public Property UnpaidFlag() As String
            Get
                ' One character. An empty value is sent as a space.
                Return (_UnpaidFlag.PadRight(1, CType(" ", Char)).Substring(0, 1))
            End Get
            Set(ByVal Value As String)
                _UnpaidFlag = Value.PadRight(1, CType(" ", Char)).Substring(0, 1)
            End Set
        End Property

        Public Property Filler3() As String
            Get
                Return _Filler3.PadRight(36, CType(" ", Char)).Substring(0, 36)
            End Get
            Set(ByVal Value As String)
                _Filler3 = Value.PadRight(36, CType(" ", Char)).Substring(0, 36)
            End Set
        End Property
        Public Property Filler3RC() As String
            Get
                If _Filler3RC Is Nothing Then
                    _Filler3RC = ""
                End If
                Return (_Filler3RC.PadRight(36, CType(" ", Char)).Substring(0, 36))
            End Get
            Set(ByVal Value As String)
                _Filler3RC = Value.PadRight(36, CType(" ", Char)).Substring(0, 36)
            End Set
        End Property

        ''' <summary>
        ''' Joins the fields in a fixed order. CM, LB, PV, TC and CL give 221 characters
        ''' (2+2+6+6+4+4+42+30+88+1+36), and RC gives 205 with 72 in the second filler slot. Any
        ''' other type returns an empty string.
        ''' </summary>
        Public Overloads Function SearchString(ByVal TnxType As String) As String

            Dim SearchVal As New StringBuilder

            Select Case TnxType
                Case "CM", "LB", "PV", "TC"
                    SearchVal.Append(Me.District)
                    SearchVal.Append(Me.FiscalYear)
                    SearchVal.Append(Me.TNXLoNumber)
                    SearchVal.Append(Me.TNXHiNumber)
                    SearchVal.Append(Me.BatchLoNumber)
                    SearchVal.Append(Me.BatchHiNumber)
                    SearchVal.Append(Me.Filler1)
                    SearchVal.Append(Me.Description)
                    SearchVal.Append(Me.Filler2)
                    SearchVal.Append(Me.UnpaidFlag)
                    SearchVal.Append(Me.Filler3)
                Case "RC"
                    SearchVal.Append(Me.District)
                    SearchVal.Append(Me.FiscalYear)
                    SearchVal.Append(Me.TNXLoNumber)
                    SearchVal.Append(Me.TNXHiNumber)
                    SearchVal.Append(Me.BatchLoNumber)
                    SearchVal.Append(Me.BatchHiNumber)
                    SearchVal.Append(Me.Filler1)
                    SearchVal.Append(Me.Description)
                    SearchVal.Append(Me.Filler2RC)
                    SearchVal.Append(Me.UnpaidFlag)
                    SearchVal.Append(Me.Filler3RC)
                Case "CL"
                    SearchVal.Append(Me.District)
                    SearchVal.Append(Me.FiscalYear)
                    SearchVal.Append(Me.TNXLoNumber)
                    SearchVal.Append(Me.TNXHiNumber)
                    SearchVal.Append(Me.BatchLoNumber)
                    SearchVal.Append(Me.BatchHiNumber)
                    SearchVal.Append(Me.Filler1)
                    SearchVal.Append(Me.Description)
                    SearchVal.Append(Me.Filler2)
                    SearchVal.Append(Me.UnpaidFlag)
                    SearchVal.Append(Me.Filler3)

            End Select
            Return SearchVal.ToString
        End Function

        ''' <summary>
        ''' Key for a single-record request: two-character district, two-character year and the
        ''' six-character low transaction number, ten characters in all.
        ''' </summary>
        Public Function HeaderString() As String
            Dim HeaderVal As String

            HeaderVal = Me.District & Me.FiscalYear & Me.TNXLoNumber

            Return HeaderVal
        End Function
    End Class

    ''' <summary>
    ''' One row of the results grid, shared by server, PO and CL results. Text setters left-fill
    ''' numbers with zeros or right-fill text with spaces and cut to width, so those fields read
    ''' back at a fixed length. Dates, Amount, RemoteReq, SiteDescription and Items pass through
    ''' unchanged. Assigning Nothing to a padded text property throws.
    ''' </summary>
    Public Class APTMNTSearchResults
        ''' <summary>
        ''' Row index passed to the constructor, or -1 for rows made with the parameterless
        ''' constructor.
        ''' </summary>
        Private MyId As Integer = -1
        Private _District As String = ""
        Private _FiscalYear As String = ""
        Private _ItemNo As String = ""
        Private _Desc As String = ""
        Private _VendorNumber As String = ""
        Private _VendorAddr As String = ""
        Private _VendorName As String = ""
        Private _BatchNumber As String = ""
        ''' <summary>
        ''' Date fields start at the Date default (year 1), which AddDataToResultsGrid treats as
        ''' empty for DateEntered.
        ''' </summary>
        Private _InvoiceDate As Date = Nothing
        Private _DatePaid As Date = Nothing
        Private _WarrantNo As String = ""
        Private _DateEntered As Date = Nothing
        Private _HoldFlag As String = ""
        Private _BatchType As String = ""
        Private _AuditID As String = ""
        Private _AuditDate As Date = Nothing
        Private _AuditTime As String = ""
        Private _Amount As String = ""
        Private _RemoteReq As String = ""
        Private _DatePrinted As Date = Nothing
        Private _SiteNo As String = ""
        Private _SiteDescription As String = ""
        Private _Items As String = ""

        Public Property District() As String
            Get
                Return _District.PadLeft(2, "0").Substring(0, 2)
            End Get
            Set(ByVal Value As String)
                _District = Value.PadLeft(2, "0").Substring(0, 2)
            End Set
        End Property

        Public Property FiscalYear() As String
            Get
                Return _FiscalYear.PadLeft(2, "0").Substring(0, 2)
            End Get
            Set(ByVal Value As String)
                _FiscalYear = Value.PadLeft(2, "0").Substring(0, 2)
            End Set
        End Property

        Public Property ItemNo() As String
            Get
                ' "42" reads back as "000042". A value longer than six characters keeps its first
                ' six.
                Return _ItemNo.PadLeft(6, "0").Substring(0, 6)
            End Get
            Set(ByVal Value As String)
                _ItemNo = Value.PadLeft(6, "0").Substring(0, 6)
            End Set
        End Property

        Public Property Desc() As String
            Get
                Return _Desc.PadRight(30, " ").Substring(0, 30)
            End Get
            Set(ByVal Value As String)
                _Desc = Value.PadRight(30, " ").Substring(0, 30)
            End Set
        End Property

        Public Property VendorNumber() As String
            Get
                Return _VendorNumber.PadLeft(6, "0").Substring(0, 6)
            End Get
            Set(ByVal Value As String)
                _VendorNumber = Value.PadLeft(6, "0").Substring(0, 6)
            End Set
        End Property

        Public Property VendorAddr() As String
            Get
                Return _VendorAddr.PadLeft(2, "0").Substring(0, 2)
            End Get
            Set(ByVal Value As String)
                _VendorAddr = Value.PadLeft(2, "0").Substring(0, 2)
            End Set
        End Property

        Public Property VendorName() As String
            Get
                Return _VendorName.PadRight(30, " ").Substring(0, 30)
            End Get
            Set(ByVal Value As String)
                _VendorName = Value.PadRight(30, " ").Substring(0, 30)
            End Set
        End Property

        Public Property BatchNumber() As String
            Get
                Return _BatchNumber.PadLeft(4, "0").Substring(0, 4)
            End Get
            Set(ByVal Value As String)
                _BatchNumber = Value.PadLeft(4, "0").Substring(0, 4)
            End Set
        End Property

        Public Property InvoiceDate() As Date
            Get
                Return _InvoiceDate
            End Get
            Set(ByVal Value As Date)
                _InvoiceDate = Value
            End Set
        End Property

        Public Property DatePaid() As Date
            Get
                Return _DatePaid
            End Get
            Set(ByVal Value As Date)
                _DatePaid = Value
            End Set
        End Property

        Public Property WarrantNo() As String
            Get
                ' An empty warrant number reads back as "00000000".
                Return _WarrantNo.PadLeft(8, "0").Substring(0, 8)
            End Get
            Set(ByVal Value As String)
                _WarrantNo = Value.PadLeft(8, "0").Substring(0, 8)
            End Set
        End Property

        Public Property DateEntered() As Date
            Get
                Return _DateEntered
            End Get
            Set(ByVal Value As Date)
                _DateEntered = Value
            End Set
        End Property

        Public Property HoldFlag() As String
            Get
                Return _HoldFlag.PadRight(1, " ").Substring(0, 1)
            End Get
            Set(ByVal Value As String)
                _HoldFlag = Value.PadRight(1, " ").Substring(0, 1)
            End Set
        End Property

        Public Property BatchType() As String
            Get
                Return _BatchType.PadRight(1, " ").Substring(0, 1)
            End Get
            Set(ByVal Value As String)
                _BatchType = Value.PadRight(1, " ").Substring(0, 1)
            End Set
        End Property

        Public Property AuditID() As String
            Get
                Return _AuditID.PadRight(4, " ").Substring(0, 4)
            End Get
            Set(ByVal Value As String)
                _AuditID = Value.PadRight(4, " ").Substring(0, 4)
            End Set
        End Property

        Public Property AuditDate() As Date
            Get
                Return _AuditDate
            End Get
            Set(ByVal Value As Date)
                _AuditDate = Value
            End Set
        End Property

        Public Property AuditTime() As String
            Get
                ' Left-filled with zeros to eight characters, so "12:30:45" is unchanged and ""
                ' becomes "00000000".
                Return _AuditTime.PadLeft(8, "0").Substring(0, 8)
            End Get
            Set(ByVal Value As String)
                _AuditTime = Value.PadLeft(8, "0").Substring(0, 8)
            End Set
        End Property

        Public Property Amount() As String
            Get
                ' Raw text, converted to Decimal only when the grid is built.
                Return (_Amount)
            End Get
            Set(ByVal Value As String)
                _Amount = Value
            End Set
        End Property

        Public Property RemoteReq() As String
            Get
                Return _RemoteReq
            End Get
            Set(ByVal Value As String)
                _RemoteReq = Value
            End Set
        End Property

        Public Property DatePrinted() As Date
            Get
                Return _DatePrinted
            End Get
            Set(ByVal Value As Date)
                _DatePrinted = Value
            End Set
        End Property

        Public Property SiteNo() As String
            Get
                Return _SiteNo.PadLeft(4, "0").Substring(0, 4)
            End Get
            Set(ByVal Value As String)
                _SiteNo = Value.PadLeft(4, "0").Substring(0, 4)
            End Set
        End Property

        Public Property SiteDescription() As String
            Get
                Return (_SiteDescription)
            End Get
            Set(ByVal Value As String)
                _SiteDescription = Value
            End Set
        End Property

        Public Property Items() As String
            Get
                Return (_Items)
            End Get
            Set(ByVal Value As String)
                _Items = Value
            End Set
        End Property

        Public Sub New()
            Console.WriteLine("New APTMNTSearchResults")
        End Sub

        Public Sub New(ByVal id As Integer)
            MyId = id
            Console.WriteLine("New APTMNTSearchResults " & id.ToString)
        End Sub
    End Class

    ''' <summary>
    ''' Request record for UpdateHeader. Each property fixes its own width, with zero left-fill for
    ''' numbers and space right-fill for type and option, and ToString joins the fields in request
    ''' order.
    ''' </summary>
    Private Class APTMNTHeaderUpdate
        Private _District As String = ""
        Private _FiscalYear As String = ""
        Private _TransactionType As String = ""
        Private _TransactionNumber As String = ""
        Private _LineNumber As String = ""
        Private _RecordNumber As String = ""
        Private _TransactionOption As String = ""
        Private _OriginalBatchNumber As String = ""
        Private _NewBatchNumber As String = ""

        Public Property District() As String
            Get
                ' The getter uses GetFixedLengthString while the setter pads by itself, so the
                ' stored value is already two characters long.
                Return GetFixedLengthString(_District, 2, "0"c, False)
            End Get
            Set(ByVal Value As String)
                _District = Value.PadLeft(2, "0").Substring(0, 2)
            End Set
        End Property

        Public Property FiscalYear() As String
            Get
                Return _FiscalYear.PadLeft(2, "0").Substring(0, 2)
            End Get
            Set(ByVal Value As String)
                _FiscalYear = Value.PadLeft(2, "0").Substring(0, 2)
            End Set
        End Property

        Public Property TransactionType() As String
            Get
                Return (_TransactionType.PadRight(2, " ").Substring(0, 2))
            End Get
            Set(ByVal Value As String)
                _TransactionType = Value.PadRight(2, " ").Substring(0, 2)
            End Set
        End Property

        Public Property TransactionNumber() As String
            Get
                Return (_TransactionNumber.PadLeft(6, "0").Substring(0, 6))
            End Get
            Set(ByVal Value As String)
                _TransactionNumber = Value.PadLeft(6, "0").Substring(0, 6)
            End Set
        End Property

        Public Property LineNumber() As String
            Get
                Return _LineNumber.PadLeft(4, "0").Substring(0, 4)
            End Get
            Set(ByVal Value As String)
                _LineNumber = Value.PadLeft(4, "0").Substring(0, 4)
            End Set
        End Property
        Public Property RecordNumber() As String
            Get
                ' Nine-digit record number; for example, "17" becomes "000000017".
                Return _RecordNumber.PadLeft(9, "0").Substring(0, 9)
            End Get
            Set(ByVal Value As String)
                _RecordNumber = Value.PadLeft(9, "0").Substring(0, 9)
            End Set
        End Property
        Public Property TransactionOption() As String
            Get
                Return (_TransactionOption.PadRight(1, " ").Substring(0, 1))
            End Get
            Set(ByVal Value As String)
                _TransactionOption = Value.PadRight(1, " ").Substring(0, 1)
            End Set
        End Property

        Public Property OriginalBatchNumber() As String
            Get
                Return _OriginalBatchNumber.PadLeft(4, "0").Substring(0, 4)
            End Get
            Set(ByVal Value As String)
                _OriginalBatchNumber = Value.PadLeft(4, "0").Substring(0, 4)
            End Set
        End Property

        Public Property NewBatchNumber() As String
            Get
                Return _NewBatchNumber.PadLeft(4, "0").Substring(0, 4)
            End Get
            Set(ByVal Value As String)
                _NewBatchNumber = Value.PadLeft(4, "0").Substring(0, 4)
            End Set
        End Property

        ''' <summary>
        ''' Joins the nine fields in request order into the text that UpdateHeader sends.
        ''' </summary>
        Public Overloads Overrides Function ToString() As String
            Dim SearchVal As New StringBuilder(33)

            SearchVal.Append(Me.District)
            SearchVal.Append(Me.FiscalYear)
            SearchVal.Append(Me.TransactionType)
            SearchVal.Append(Me.TransactionNumber)
            SearchVal.Append(Me.LineNumber)
            SearchVal.Append(Me.RecordNumber)
            SearchVal.Append(Me.TransactionOption)
            SearchVal.Append(Me.OriginalBatchNumber)
            SearchVal.Append(Me.NewBatchNumber)
            ToString = SearchVal.ToString
        End Function

    End Class
    ''' <summary>
    ''' Update actions that UpdateHeader sends as one letter: Hold as "P", UnHold as "U" and Move as
    ''' "M".
    ''' </summary>
    Public Enum APTMNTHeaderUpdateOptions
        Hold
        Move
        UnHold
    End Enum

#End Region

End Class
