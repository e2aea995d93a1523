' Runs payment-voucher searches and single-voucher lookups against the server and turns the
' fixed-width replies into typed structures and DataSets for grids. Search registers one socket
' callback, sends the command, then pumps DoEvents until the matching handler, a timeout or the
' global stop flag clears _IsSearching and then _IsProcessing. ProcessPVSearch parses search rows
' into _SearchData and calls AddDataToGrid to rebuild SearchDataAsDataset. ProcessPVRecord fills
' _PVHeaderData and _PVDetailData, which AddPVDetailDataToGrid later turns into PVInfoAsDataset
' while filling the voucher form's warrant list and asking the server for a budget balance per
' line. A process-wide in-progress flag keeps only one server call running at a time.
Imports System.Text

Imports TELTANORSystem.TELTANORNetBase.TELTANORClass
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures
Imports TELTANORSystem.Databases
Imports TELTANORSystem.Databases.GLDSYS
Imports TELTANORSystem.GUI.Controls

Public Class PayVoucherInfo

#Region " Delcarations "

    'Server commands to send along
    Private Const C_CMD_PV As String = "03"

    ''' <summary>
    ''' Option for a multi-row search; the request body is _SearchParms.ToString and the reply goes
    ''' to ProcessPVSearch.
    ''' </summary>
    Private Const C_OPTION_SEARCH As String = "05"
    ''' <summary>
    ''' Option for one voucher; the request body is _PVParms and the reply goes to ProcessPVRecord.
    ''' </summary>
    Private Const C_OPTION_RECORD As String = "01"

    ''' <summary>
    ''' Request body sent as-is for the record option; callers must set it before calling Search
    ''' with C_OPTION_RECORD.
    ''' </summary>
    Public _PVParms As String

    Private _SearchParms As PVSearchParms
    ''' <summary>
    ''' Parsed search rows. Search sets this to Nothing before a fresh search and keeps it when
    ''' appending; ProcessPVSearch resizes and fills it.
    ''' </summary>
    Public _SearchData() As PVSearchResults

    ''' <summary>
    ''' Filled from the first record of a record reply, or set to Nothing when that reply fails or
    ''' is stopped.
    ''' </summary>
    Public _PVHeaderData As PVHeaderRecord
    ''' <summary>
    ''' One entry per record after the first in a record reply, indexed from 0.
    ''' </summary>
    Public _PVDetailData() As PVDetailRecord

    ''' <summary>
    ''' True from sending a request until a handler, a timeout or a stop takes over; Search's first
    ''' wait loop spins on it.
    ''' </summary>
    Private _IsSearching As Boolean = False
    Private _IsUpdating As Boolean = False
    ''' <summary>
    ''' True while a handler parses a reply; Search's second wait loop spins on it, so results are
    ''' complete before Search returns.
    ''' </summary>
    Private _IsProcessing As Boolean = False
    Public strWarrentNo As String
    Private _RecordCount As Integer = 0
    ''' <summary>
    ''' Copied from Search's argument so ProcessPVSearch, which runs later from the callback, knows
    ''' whether to extend _SearchData or replace it.
    ''' </summary>
    Private _AppendToResults As Boolean

    ''' <summary>
    ''' Budget type passed to every budget check in AddPVDetailDataToGrid; GetUsersec resets it and
    ''' may overwrite it.
    ''' </summary>
    Private _BudgetTypeFlagPV As String = "W"

    Friend frmPVColumnWidths() As Integer
    Friend ucPVResultsColumnWidths() As Integer

    Friend frmPVSize As System.Drawing.Size
    Friend frmPVLocSize As String

#End Region

    ''' <summary>
    ''' Reads the 49th character (index 48) of the APYPMT security string and keeps it as the budget
    ''' type only if it is W, R or A. Any other value, a blank, a string shorter than 49 characters
    ''' or an exception leaves the default W.
    ''' </summary>
    Public Sub GetUsersec()
        _BudgetTypeFlagPV = "W"

        Try

            ' Substring(48, 1) needs at least 49 characters, so shorter or missing strings return
            ' here with the default.
            If UserSecurityManager.USERSEC_APYPMT.Value Is Nothing OrElse UserSecurityManager.USERSEC_APYPMT.Value.Length < 49 Then
                Return
            End If

            Dim strFlag As String = UserSecurityManager.USERSEC_APYPMT.Value.Substring(48, 1)
            ' "WRA".Contains matches one of the three letters; a space is filtered out by the Trim
            ' check first.
            If Not String.IsNullOrEmpty(Trim(strFlag)) AndAlso "WRA".Contains(strFlag) Then
                _BudgetTypeFlagPV = strFlag
            End If

        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Shared, so every instance of this class hands out the same form while it is still open.
    ''' </summary>
    Friend Shared WithEvents _frmPVInfoX As frmPVInfoX

    ''' <summary>
    ''' Creates the form only when none exists or the last one was disposed; later calls return the
    ''' cached form and ignore the mode and record passed in. The record overload is used only when
    ''' a record is given.
    ''' </summary>
    Default ReadOnly Property PVForm(ByVal NewFormDataMode As TELTANOREnumerations.DATA_FORM_MODE, Optional ByVal NewFormPVRecord As PVManager.PVRecord = Nothing) As frmPVInfoX
        Get
            If _frmPVInfoX Is Nothing OrElse _frmPVInfoX.IsDisposed Then
                If NewFormPVRecord Is Nothing Then
                    _frmPVInfoX = New frmPVInfoX(NewFormDataMode)
                Else
                    _frmPVInfoX = New frmPVInfoX(NewFormDataMode, NewFormPVRecord)
                End If
            End If
            Return _frmPVInfoX
        End Get
    End Property


    ''' <summary>
    ''' Replaced with a new DataSet on every AddDataToGrid call and set to Nothing if that call
    ''' throws.
    ''' </summary>
    Private _SearchData_DataSet As DataSet = New DataSet
    Public Property SearchDataAsDataset() As DataSet
        Get
            Return _SearchData_DataSet
        End Get
        Set(ByVal value As DataSet)
            _SearchData_DataSet = value
        End Set
    End Property

    Private _PVInfo_Dataset As DataSet = New DataSet
    Public Property PVInfoAsDataset() As DataSet
        Get
            Return _PVInfo_Dataset
        End Get
        Set(ByVal value As DataSet)
            _PVInfo_Dataset = value
        End Set
    End Property

    Public Property SearchParms() As PVSearchParms
        Get
            Return _SearchParms
        End Get
        Set(ByVal Value As PVSearchParms)
            _SearchParms = Value
        End Set
    End Property

    Public ReadOnly Property RecordCount() As Integer
        Get
            Return _RecordCount
        End Get
    End Property


    ''' <summary>
    ''' Called when the socket reports a timeout. It detaches every handler Search could have added
    ''' and clears both state flags, so both of Search's wait loops end and Search releases the
    ''' in-progress flag.
    ''' </summary>
    Private Sub HandleTimeout(ByVal sender As Object)
        Try
            ' RemoveHandler on a delegate that was never added does nothing, so all three are
            ' removed whichever option was running.
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessPVSearch
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessPVRecord
            RemoveHandler _SCB.NotifyProgress, AddressOf ProcessPVSearchProgress
        Catch ex As Exception
            'MAY NOT BE THERE
        End Try
        Try
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch ex As Exception
            'MAY NOT BE THERE
        End Try
        ' Clearing both flags is what lets Search's DoEvents loops exit after a timeout.
        _IsSearching = False
        _IsProcessing = False
        _mainForm.DisplayStatus("Server timed out", "", False, False)
        UpdateSearchStatus()
    End Sub

    ' HELPFUL NOTES:
    '     * the object name does not have to be a filename, can be anything that uniquely identifies the object
    '     * to force wait if a request is in progress:  ServerCallInProgressLogger(object name, True, False)
    '     * to check on whether waiting is OK (response will be False if OK to continue, True is a request is in progress
    '                 (make sure to set DontWaitForServer to True only if truly in a jam)
    '               ...If ServerCallInProgressLogger(ApName)  AndAlso (Not DontWaitForServer) Then
    '     * to update when all done:  ServerCallInProgressLogger(object name, False, False)

    Protected Friend Sub Search(ByRef SearchSocket As TELTANORSocketProxy, ByVal strCommand As String, ByVal strOption As String, Optional ByVal AppendToResults As Boolean = False)
        ' Label used only for the in-progress logger; the record option gets a different suffix so
        ' log entries show which request waited or ran.
        Dim ApName As String = "PayVoucherInfo.Search GLD.AP.GENERAL.03.05.00"
        If strOption = C_OPTION_RECORD Then
            ApName = "PayVoucherInfo.Search GLD.AP.GENERAL.03.01.00"
        End If

        ' Only one server call runs at a time. If one is in progress and DontWaitForServer is
        ' False, this spins on DoEvents until it clears. Otherwise, or when this instance's own
        ' search is the one running, it returns without sending anything.
        If __ServerCallInProgress Then
            If DontWaitForServer = False AndAlso Not _IsSearching AndAlso Not _IsProcessing Then
                ServerCallInProgressLogger(ApName & " waiting for an in-progress server call to complete", False, True)
                Do
                    Application.DoEvents()
                Loop Until __ServerCallInProgress = False
                ServerCallInProgressLogger(ApName & " is OK to continue", False, True)
            Else

                Exit Sub    '*** ONCE ONLY!!!!!
            End If
        End If

        ' Claimed before anything is sent and released only after both wait loops finish, so a
        ' second Search through any instance waits or exits early.
        __ServerCallInProgress = True

        ServerCallInProgressLogger(ApName, True, False)

        ' Stays a single space if strOption is neither search nor record.
        Dim strSend As String = " "

        _AppendToResults = AppendToResults

        ' Records are cached and cleared before the handler is attached, so the handler sees only
        ' this reply's records in _SCB.Records.
        _SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
        _SCB.ResetRecords()

        If strOption = C_OPTION_SEARCH Then
            strSend = _SearchParms.ToString
            AddHandler _SCB.NotifyProgress, AddressOf ProcessPVSearchProgress
            AddHandler _SCB.NotifyReceiveComplete, AddressOf ProcessPVSearch
            ' A fresh search drops old rows here; when appending, ProcessPVSearch extends the
            ' existing array instead.
            If AppendToResults = False Then
                _SearchData = Nothing
            End If
        ElseIf strOption = C_OPTION_RECORD Then
            strSend = _PVParms.ToString
            AddHandler _SCB.NotifyReceiveComplete, AddressOf ProcessPVRecord
            ' Cleared before sending so that after Search returns, Nothing means no usable record
            ' arrived.
            _PVHeaderData = Nothing
            _PVDetailData = Nothing
        End If
        ' Added for either option; HandleTimeout removes it, and Search removes it again after the
        ' wait.
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

        _IsSearching = True
        UpdateSearchStatus()

        Dim ApTaskInfo As New ServerTaskInfo("GLD", "AP", "GENERAL")

        ' SendCommand returns before the reply arrives; the reply is delivered to the handler
        ' attached above while the loop below pumps messages.
        SearchSocket.SendCommand(ApTaskInfo, New ServerCommandInfo(ApTaskInfo, strCommand, strOption, "00", "Y", strSend))

        ' Ends when a handler sets _IsSearching to False on a matching reply, when HandleTimeout
        ' runs, or when __StopSearching is raised.
        Do While _IsSearching = True
            Application.DoEvents()
            ' A stop detaches the handlers so a late reply is not parsed; for the record option it
            ' also clears any partial header and detail data.
            If __StopSearching Then
                _IsSearching = False
                _IsProcessing = False
                If strOption = C_OPTION_SEARCH Then
                    RemoveHandler _SCB.NotifyProgress, AddressOf ProcessPVSearchProgress
                    RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessPVSearch
                ElseIf strOption = C_OPTION_RECORD Then
                    RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessPVRecord
                    _PVHeaderData = Nothing
                    _PVDetailData = Nothing
                End If
                RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
            End If
        Loop

        ' A handler clears _IsSearching as soon as it starts and clears _IsProcessing only when
        ' parsing ends, so this loop waits for the parse to finish.
        Do While _IsProcessing = True
            Application.DoEvents()
        Loop
        RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

        ' Released last, after the handler has finished, so the next Search cannot reset the
        ' shared record cache mid-parse.
        __ServerCallInProgress = False
        ServerCallInProgressLogger(ApName, False, False)
        If _AppendToResults Then
            _AppendToResults = False
        End If

    End Sub

    ''' <summary>
    ''' Handles a single-voucher reply: the first record becomes the header and each later record a
    ''' detail line. Both checks below must pass, otherwise the reply belongs to another request and
    ''' is ignored with the handler left attached.
    ''' </summary>
    Protected Friend Sub ProcessPVRecord(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
        Const ApName As String = "GLD.AP.GENERAL.03.01"

        ' Builds "App.Module.Task.Cmd.Option" from the header, e.g. "GLD.AP.GENERAL.03.01", and
        ' requires an exact match.
        If Trim(MH.strTask_App) & "." & Trim(MH.strTask_Module) & "." & Trim(MH.strTask_Task) & "." & MH.strCmd & "." & MH.strOption = ApName Then
        Else
            Exit Sub
        End If
        If MH.strCmd = C_CMD_PV And MH.strOption = C_OPTION_RECORD Then
        Else
            Exit Sub
        End If

        Try

            ' Detached first so a repeated delivery does not parse the same reply twice.
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessPVRecord
            _IsProcessing = True
            ' Clearing _IsSearching hands Search over to its second wait loop, which waits on
            ' _IsProcessing.
            _IsSearching = False
            UpdateSearchStatus()

            ' All records, header included, are split using the detail record size for the current
            ' server data type.
            Dim RecSize As Integer = GLDSYS.D_AP_DETAIL.GetSize(_MySocketProxy.ServerDataType)
            Dim strRecord() As String = SplitRecords(_SCB.Records, RecSize)

            ' One slot fewer than the records, because record 0 is the header. Three records give
            ' UBound 2, a detail array of two slots and _RecordCount 3.
            ReDim _PVDetailData(UBound(strRecord) - 1)
            _RecordCount = UBound(strRecord) + 1

            ' The count shown leaves out the header.
            _mainForm.DisplayStatus("Received " & (_RecordCount - 1).ToString & " records", "", False, False)
            Application.DoEvents()

            For X As Integer = LBound(strRecord) To UBound(strRecord)
                ' Record 0 becomes the header; record X goes to detail slot X-1.
                If X = 0 Then
                    _PVHeaderData = New PayVoucherInfo.PVHeaderRecord("dummy")
                    _PVHeaderData.PVHeader = _PVHeaderData.PVHeader.FromString(strRecord(X).ToString, _MySocketProxy.ServerDataType)
                Else
                    _mainForm.DisplayStatus("Processing " & (X).ToString() & " of " & (_RecordCount - 1).ToString & " record" & IIf((_RecordCount - 1) = 1, "", "s").ToString(), "", False, False)
                    Application.DoEvents()
                    _PVDetailData(X - 1) = New PayVoucherInfo.PVDetailRecord("dummy")
                    _PVDetailData(X - 1).PVDetail = _PVDetailData(X - 1).PVDetail.FromString(strRecord(X).ToString, _MySocketProxy.ServerDataType)
                End If
                ' A stop leaves the remaining detail slots holding default structures with no
                ' parsed detail.
                If __StopSearching Then
                    Exit For
                End If
                Application.DoEvents()
            Next
            _IsSearching = False
            _IsProcessing = False
            UpdateSearchStatus()
        Catch ex As Exception
            ' Any parse failure leaves both results as Nothing, so callers never see half a
            ' voucher.
            _PVHeaderData = Nothing
            _PVDetailData = Nothing
        Finally
            Try
                RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessPVRecord
            Catch ex As Exception
                'Shouldn't need to do anything.  Could have been removed by server timeout call
            End Try
            ' Repeated here so the flags are cleared even after an exception, which ends Search's
            ' second wait loop.
            _IsSearching = False
            _IsProcessing = False
            UpdateSearchStatus()
        End Try

    End Sub

    ''' <summary>
    ''' Shows each progress report from the socket in the status bar while a search reply is
    ''' arriving; display errors are ignored.
    ''' </summary>
    Private Sub ProcessPVSearchProgress(ByVal sender As Object, ByVal progress As MySocketCallBack.SearchProgressReport)
        Try
            _mainForm.DisplayStatus(progress.ToString, "", False, False)
        Catch ex As Exception
            'ignore
        End Try
    End Sub

    ''' <summary>
    ''' Handles a search reply. It checks the reply matches the search request, splits the cached
    ''' records into fixed-width rows, fills _SearchData (replacing or appending), then rebuilds the
    ''' grid DataSet through AddDataToGrid.
    ''' </summary>
    Protected Friend Sub ProcessPVSearch(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
        Const ApName As String = "GLD.AP.GENERAL.03.05"

        If Trim(MH.strTask_App) & "." & Trim(MH.strTask_Module) & "." & Trim(MH.strTask_Task) & "." & MH.strCmd & "." & MH.strOption = ApName Then
        Else
            Exit Sub
        End If
        If MH.strCmd = C_CMD_PV And MH.strOption = C_OPTION_SEARCH Then
        Else
            Exit Sub
        End If


        Dim iResultsCnt As Integer
        Dim strResultsData() As String
        Dim RecSize As Integer
        Dim ra() As String
        Dim iStartPoint As Integer

        Try

            ' Detached before parsing so a repeated delivery is ignored; errors here are swallowed
            ' because a timeout may already have removed them.
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessPVSearch
            RemoveHandler _SCB.NotifyProgress, AddressOf ProcessPVSearchProgress

        Catch ex As Exception
        End Try

        _IsProcessing = True
        _IsSearching = False
        UpdateSearchStatus()

        ' Uses the record size from the reply header when it is numeric and falls back to 136
        ' otherwise.
        If IsNumeric(MH.strRec_Size) = True Then
            RecSize = CInt(MH.strRec_Size)
        Else
            RecSize = 136
        End If

        ra = _SCB.Records

        _RecordCount = 0

        'comes back as a string
        If ra(LBound(ra)) Is Nothing Then
            ' If the first slot is Nothing, no data came back. _SearchData stays as Search left
            ' it, which is Nothing unless appending, and the grid is rebuilt from it.
            Call AddDataToGrid()
            _mainForm.DisplayStatus("No records found", "", False, False)
            _IsProcessing = False
            UpdateSearchStatus()
            Return
        End If

        ' Splits the cached records into rows of RecSize characters each; the result is indexed
        ' from 0.
        Dim InputData() As String = SplitRecords(ra, RecSize)

        ' When appending, new rows go after the existing ones. With 10 old rows and 5 new ones,
        ' iStartPoint is 10, ReDim Preserve(14) gives 15 slots, and X runs 10 to 14 while
        ' iResultsCnt runs 0 to 4.
        If _AppendToResults Then
            If _SearchData Is Nothing Then
                ReDim _SearchData(UBound(InputData))
                iStartPoint = 0
            Else
                iStartPoint = _SearchData.Length
                ReDim Preserve _SearchData(_SearchData.Length + UBound(InputData))
            End If
        Else
            ReDim _SearchData(UBound(InputData))
        End If

        ' Total after any append, so the status line and the "of N" count include earlier rows.
        _RecordCount = _SearchData.Length()
        If _AppendToResults Then
            _mainForm.DisplayStatus("Received " & InputData.Length.ToString & " additional record" & IIf(InputData.Length = 1, "", "s").ToString, "", False, False)
        Else
            _mainForm.DisplayStatus("Received " & (_RecordCount).ToString & " records", "", False, False)
            ' Only a fresh result set is sorted, as whole strings, so order follows the leading
            ' district, year and voucher number; appended rows keep the order the server sent.
            Array.Sort(InputData)
        End If
        Dim strTemp As String = ""
        Application.DoEvents()
        ' X indexes _SearchData and iResultsCnt indexes the new input rows; they differ only when
        ' appending.
        For X As Integer = (iStartPoint + LBound(InputData)) To (iStartPoint + UBound(InputData))
            ' An exception on one row skips the rest of that row's fields and moves to the next,
            ' so a slot may be partly filled.
            Try
                iResultsCnt = X - iStartPoint
                _mainForm.DisplayStatus("Processing " & (X + 1).ToString() & " of " & (_RecordCount).ToString & " record" & IIf(_RecordCount = 1, "", "s").ToString(), "", False, False)
                Application.DoEvents()

                _SearchData(X).District = Mid(InputData(iResultsCnt), 1, 2)
                _SearchData(X).FiscalYear = Mid(InputData(iResultsCnt), 3, 2)
                _SearchData(X).PVNumber = Mid(InputData(iResultsCnt), 5, 6)

                'DATE ENTERED
                strTemp = Mid(InputData(iResultsCnt), 11, 4)
                ' Each date is eight characters at an offset, read as year (4), month (2), day
                ' (2). A numeric year below 100 on a non-zero date is widened by GetFullYear from
                ' the two characters at offset+2. "20240315" gives "03/15/2024".
                If IsNumeric(strTemp) Then
                    If CInt(strTemp) < 100 AndAlso Mid(InputData(iResultsCnt), 11, 8) <> "00000000" Then
                        strTemp = GetFullYear(Mid(InputData(iResultsCnt), 13, 2))
                    End If
                End If
                ' Built as MM/DD/YYYY; an all-zero date becomes "00/00/0000", which
                ' AddDataToGrid's IsDate check rejects.
                _SearchData(X).DateEntered = Mid(InputData(iResultsCnt), 15, 2) & "/" & Mid(InputData(iResultsCnt), 17, 2) & "/" & (strTemp)

                'DATE INVOICE
                strTemp = Mid(InputData(iResultsCnt), 19, 4)
                If IsNumeric(strTemp) Then
                    If CInt(strTemp) < 100 AndAlso Mid(InputData(iResultsCnt), 19, 8) <> "00000000" Then
                        strTemp = GetFullYear(Mid(InputData(iResultsCnt), 21, 2))
                    End If
                End If
                _SearchData(X).InvoiceDate = Mid(InputData(iResultsCnt), 23, 2) & "/" & Mid(InputData(iResultsCnt), 25, 2) & "/" & (strTemp)

                'DATE PAID
                strTemp = Mid(InputData(iResultsCnt), 27, 4)
                If IsNumeric(strTemp) Then
                    If CInt(strTemp) < 100 AndAlso Mid(InputData(iResultsCnt), 27, 8) <> "00000000" Then
                        strTemp = GetFullYear(Mid(InputData(iResultsCnt), 29, 2))
                    End If
                End If
                _SearchData(X).DatePaid = Mid(InputData(iResultsCnt), 31, 2) & "/" & Mid(InputData(iResultsCnt), 33, 2) & "/" & (strTemp)

                _SearchData(X).WarrantNo = Mid(InputData(iResultsCnt), 35, 8)
                _SearchData(X).InvDesc = Mid(InputData(iResultsCnt), 43, 30)
                ' Shown as the six-character vendor number, " - " and the two-character suffix,
                ' e.g. "001234 - 01".
                _SearchData(X).VendorNumber = Mid(InputData(iResultsCnt), 73, 6) & " - " & Mid(InputData(iResultsCnt), 79, 2)
                _SearchData(X).VendorName = Mid(InputData(iResultsCnt), 81, 30)
                _SearchData(X).BatchNumber = Mid(InputData(iResultsCnt), 111, 4)
                _SearchData(X).OnHoldFlag = Mid(InputData(iResultsCnt), 115, 1)
                _SearchData(X).SourceType = Mid(InputData(iResultsCnt), 116, 1)
                _SearchData(X).AuditID = Mid(InputData(iResultsCnt), 117, 4)
                ' Audit date has no year widening: characters 121-124 are the year and 125-128
                ' month and day.
                _SearchData(X).AuditDate = Mid(InputData(iResultsCnt), 125, 2) & "/" & Mid(InputData(iResultsCnt), 127, 2) & "/" & Mid(InputData(iResultsCnt), 121, 4)
                _SearchData(X).AuditTime = Mid(InputData(iResultsCnt), 129, 8)
                ' The eight characters at 137 go through getPaymentDueDate, whose result
                ' AddDataToGrid keeps only if IsDate accepts it.
                _SearchData(X).PaymentDue = getPaymentDueDate(Mid(InputData(iResultsCnt), 137, 8))
                ' A blank or unparseable amount leaves Amount at 0, since TryParse writes zero on
                ' failure.
                Decimal.TryParse(Trim(Mid(InputData(iResultsCnt), 145, 14)), _SearchData(X).Amount)

            Catch ex As Exception
            End Try
        Next
        'Populate grid view with the results
        Call AddDataToGrid()

        _IsProcessing = False
        UpdateSearchStatus()

    End Sub

    ''' <summary>
    ''' Rebuilds SearchDataAsDataset from _SearchData as one table of typed columns. If _SearchData
    ''' is Nothing, UBound throws and the catch leaves SearchDataAsDataset as Nothing.
    ''' </summary>
    Protected Friend Sub AddDataToGrid()

        Dim ds_dataset As New DataTable

        Try
            ' Clear out the current contents of the dataset
            _SearchData_DataSet = New DataSet

            'Set up our datatable for use within the dataset
            Dim dr_dataRow As DataRow
            Dim dc_dataColumn As DataColumn

            ' Column names are what the results grid binds to; MaxLength matches the field width
            ' read from the reply.
            dc_dataColumn = New DataColumn
            dc_dataColumn.ColumnName = "colFY"
            dc_dataColumn.MaxLength = 2
            dc_dataColumn.DataType = System.Type.GetType("System.String")
            ds_dataset.Columns.Add(dc_dataColumn)

            dc_dataColumn = New DataColumn
            dc_dataColumn.ColumnName = "colPVNumber"
            dc_dataColumn.MaxLength = 6
            dc_dataColumn.DataType = System.Type.GetType("System.String")
            ds_dataset.Columns.Add(dc_dataColumn)

            dc_dataColumn = New DataColumn
            dc_dataColumn.ColumnName = "colDesc"
            dc_dataColumn.MaxLength = 30
            dc_dataColumn.DataType = System.Type.GetType("System.String")
            ds_dataset.Columns.Add(dc_dataColumn)

            dc_dataColumn = New DataColumn
            dc_dataColumn.ColumnName = "colVendor"
            dc_dataColumn.MaxLength = 12   '6 digits and 2 digits
            dc_dataColumn.DataType = System.Type.GetType("System.String")
            ds_dataset.Columns.Add(dc_dataColumn)

            dc_dataColumn = New DataColumn
            dc_dataColumn.ColumnName = "colVendorName"
            dc_dataColumn.MaxLength = 30
            dc_dataColumn.DataType = System.Type.GetType("System.String")
            ds_dataset.Columns.Add(dc_dataColumn)

            dc_dataColumn = New DataColumn
            dc_dataColumn.ColumnName = "colBatch"
            dc_dataColumn.MaxLength = 4
            dc_dataColumn.DataType = System.Type.GetType("System.String")
            ds_dataset.Columns.Add(dc_dataColumn)

            dc_dataColumn = New DataColumn
            dc_dataColumn.ColumnName = "colAmount"
            dc_dataColumn.DataType = System.Type.GetType("System.Decimal")
            ds_dataset.Columns.Add(dc_dataColumn)

            dc_dataColumn = New DataColumn
            dc_dataColumn.ColumnName = "colDate"
            dc_dataColumn.DataType = System.Type.GetType("System.DateTime")
            ds_dataset.Columns.Add(dc_dataColumn)

            dc_dataColumn = New DataColumn
            dc_dataColumn.ColumnName = "colDateEntered"
            dc_dataColumn.DataType = System.Type.GetType("System.DateTime")
            ds_dataset.Columns.Add(dc_dataColumn)

            dc_dataColumn = New DataColumn
            dc_dataColumn.ColumnName = "colDatePaid"
            dc_dataColumn.DataType = System.Type.GetType("System.DateTime")
            ds_dataset.Columns.Add(dc_dataColumn)

            dc_dataColumn = New DataColumn
            dc_dataColumn.ColumnName = "colWRNumber"
            dc_dataColumn.MaxLength = 8
            dc_dataColumn.DataType = System.Type.GetType("System.String")
            ds_dataset.Columns.Add(dc_dataColumn)

            dc_dataColumn = New DataColumn
            dc_dataColumn.ColumnName = "colAuditID"
            dc_dataColumn.MaxLength = 4
            dc_dataColumn.DataType = System.Type.GetType("System.String")
            ds_dataset.Columns.Add(dc_dataColumn)

            dc_dataColumn = New DataColumn
            dc_dataColumn.ColumnName = "colAuditDate"
            dc_dataColumn.DataType = System.Type.GetType("System.DateTime")
            ds_dataset.Columns.Add(dc_dataColumn)

            dc_dataColumn = New DataColumn
            dc_dataColumn.ColumnName = "colHoldFlag"
            dc_dataColumn.DataType = System.Type.GetType("System.String")
            ds_dataset.Columns.Add(dc_dataColumn)

            dc_dataColumn = New DataColumn
            dc_dataColumn.ColumnName = "colPaymentDue"
            dc_dataColumn.DataType = System.Type.GetType("System.DateTime")
            ds_dataset.Columns.Add(dc_dataColumn)

            'Loop through the search results data and insert into the data table
            For X As Integer = 0 To UBound(_SearchData)
                dr_dataRow = ds_dataset.NewRow
                dr_dataRow.Item("colFY") = _SearchData(X).FiscalYear
                dr_dataRow.Item("colPVNumber") = _SearchData(X).PVNumber
                dr_dataRow.Item("colDesc") = _SearchData(X).InvDesc
                dr_dataRow.Item("colVendor") = _SearchData(X).VendorNumber
                dr_dataRow.Item("colVendorName") = _SearchData(X).VendorName
                dr_dataRow.Item("colBatch") = _SearchData(X).BatchNumber
                dr_dataRow.Item("colAmount") = _SearchData(X).Amount

                ' Date columns are typed DateTime, so text that IsDate rejects is not assigned and
                ' the cell stays DBNull.
                If IsDate(_SearchData(X).InvoiceDate) Then
                    dr_dataRow.Item("colDate") = _SearchData(X).InvoiceDate
                End If
                If IsDate(_SearchData(X).DateEntered) Then
                    dr_dataRow.Item("colDateEntered") = _SearchData(X).DateEntered
                End If
                If IsDate(_SearchData(X).DatePaid) Then
                    dr_dataRow.Item("colDatePaid") = _SearchData(X).DatePaid
                End If

                ' An all-zero warrant number is shown blank.
                If _SearchData(X).WarrantNo = "00000000" Then
                    dr_dataRow.Item("colWRNumber") = ""
                Else
                    dr_dataRow.Item("colWRNumber") = _SearchData(X).WarrantNo
                End If
                dr_dataRow.Item("colAuditID") = _SearchData(X).AuditID
                If IsDate(_SearchData(X).AuditDate) Then
                    dr_dataRow.Item("colAuditDate") = _SearchData(X).AuditDate
                End If
                dr_dataRow.Item("colHoldFlag") = _SearchData(X).OnHoldFlag
                If IsDate(_SearchData(X).PaymentDue) Then
                    dr_dataRow.Item("colPaymentDue") = _SearchData(X).PaymentDue
                End If
                'add row to data table
                ds_dataset.Rows.Add(dr_dataRow)
            Next

            ' Rows are marked unchanged so the grid starts with no pending edits.
            Call ds_dataset.AcceptChanges()

            'Add table to the dataset.
            _SearchData_DataSet.Tables.Add(ds_dataset)
        Catch ex As Exception

            ' On any failure the DataSet is set to Nothing, so callers must check it before
            ' binding.
            Console.WriteLine("Problems loading ap payment dataset!!!" & ex.Message)
            _SearchData_DataSet = Nothing

        End Try

    End Sub

    ''' <summary>
    ''' Builds PVInfoAsDataset with one row per detail line in _PVDetailData and fills the voucher
    ''' form's warrant list and discount box. Each row calls the server for a budget balance, so the
    ''' cost grows with the line count.
    ''' </summary>
    Protected Friend Sub AddPVDetailDataToGrid()

        Dim datatable As New DataTable

        Try
            ' Clear out the current contents of the dataset
            strWarrentNo = ""
            _PVInfo_Dataset = New DataSet
            Dim dr_dataRow As DataRow
            Dim dc_dataColumn As DataColumn

            dc_dataColumn = New DataColumn
            dc_dataColumn.ColumnName = "colAcctLookup"
            dc_dataColumn.MaxLength = 1
            dc_dataColumn.DataType = System.Type.GetType("System.String")
            datatable.Columns.Add(dc_dataColumn)

            dc_dataColumn = New DataColumn
            dc_dataColumn.ColumnName = "colAcctNumber"
            dc_dataColumn.DataType = System.Type.GetType("System.String")
            datatable.Columns.Add(dc_dataColumn)

            dc_dataColumn = New DataColumn
            dc_dataColumn.ColumnName = "colPayment"
            dc_dataColumn.DataType = System.Type.GetType("System.Decimal")
            datatable.Columns.Add(dc_dataColumn)

            dc_dataColumn = New DataColumn
            dc_dataColumn.ColumnName = "colDescription"
            dc_dataColumn.MaxLength = 30
            dc_dataColumn.DataType = System.Type.GetType("System.String")
            datatable.Columns.Add(dc_dataColumn)

            dc_dataColumn = New DataColumn
            dc_dataColumn.ColumnName = "colUseTax"
            datatable.Columns.Add(dc_dataColumn)

            dc_dataColumn = New DataColumn
            dc_dataColumn.ColumnName = "col1099"
            datatable.Columns.Add(dc_dataColumn)

            dc_dataColumn = New DataColumn
            dc_dataColumn.ColumnName = "colDiscount"
            dc_dataColumn.DataType = System.Type.GetType("System.Boolean")
            datatable.Columns.Add(dc_dataColumn)

            dc_dataColumn = New DataColumn
            dc_dataColumn.ColumnName = "colNetPayment"
            dc_dataColumn.DataType = System.Type.GetType("System.Decimal")
            datatable.Columns.Add(dc_dataColumn)

            dc_dataColumn = New DataColumn
            dc_dataColumn.ColumnName = "colBdgBal"
            dc_dataColumn.DataType = System.Type.GetType("System.String")
            datatable.Columns.Add(dc_dataColumn)

            dc_dataColumn = New DataColumn
            dc_dataColumn.ColumnName = "colOverdrawnAmt"
            dc_dataColumn.DataType = System.Type.GetType("System.String")
            datatable.Columns.Add(dc_dataColumn)

            dc_dataColumn = New DataColumn
            dc_dataColumn.ColumnName = "colRemainBal"
            dc_dataColumn.DataType = System.Type.GetType("System.String")
            datatable.Columns.Add(dc_dataColumn)

            dc_dataColumn = New DataColumn
            dc_dataColumn.ColumnName = "colFundStatus"
            dc_dataColumn.DataType = System.Type.GetType("System.String")
            datatable.Columns.Add(dc_dataColumn)

            ' Uses the form returned for select mode; the account control is set up first because
            ' FormatAcct below formats account numbers through it.
            With _PVData(TELTANOREnumerations.DATA_FORM_MODE.dfmSelect, Nothing)

                'SET ACCOUNT CLASS
                Call SetUpAccountClass(.qacAccount, objDistrict, True)

                If Not _PVDetailData Is Nothing Then

                    _PVData(TELTANOREnumerations.DATA_FORM_MODE.dfmSelect, Nothing).qcbWarrantNo.Clear()
                    ' Shows the extra info with an empty warrant combo before the loop, then again
                    ' after it with the first warrant selected.
                    _PVData(TELTANOREnumerations.DATA_FORM_MODE.dfmSelect, Nothing).DisplayExtraInfo("not supplied", _PVData(TELTANOREnumerations.DATA_FORM_MODE.dfmSelect, Nothing).qcbWarrantNo.Text, "not supplied", "not supplied")

                    For X As Integer = 0 To UBound(_PVDetailData)

                        ' The discount box shows only the first line's discount percent, e.g. 2
                        ' shows as "2.00".
                        If X = 0 Then
                            .qtbDiscount.Text = String.Format("{0:###,###,##0.00}", CDec(_PVDetailData(X).PVDetail.ApdtDiscountPct))
                        End If

                        ' Adds a warrant only when it differs from the previous line's, so only
                        ' consecutive repeats collapse: W1, W1, W2, W1 adds W1, W2, W1.
                        If Not strWarrentNo = _PVDetailData(X).PVDetail.ApdtWrNo Then
                            _PVData(TELTANOREnumerations.DATA_FORM_MODE.dfmSelect, Nothing).qcbWarrantNo.AddItem(_PVDetailData(X).PVDetail.ApdtWrNo)
                            strWarrentNo = _PVDetailData(X).PVDetail.ApdtWrNo
                        End If

                        dr_dataRow = datatable.NewRow
                        'ACCOUNT NO
                        dr_dataRow.Item("colAcctNumber") = _PVData(TELTANOREnumerations.DATA_FORM_MODE.dfmSelect, Nothing).qacAccount.FormatAcct(_PVDetailData(X).PVDetail.ApdtAcctclass)

                        'PAYMENT
                        dr_dataRow.Item("colPayment") = String.Format("{0:###,###,##0.00}", CDec(_PVDetailData(X).PVDetail.ApdtAmount))
                        'USE TAX

                        Select Case _PVDetailData(X).PVDetail.ApdtUFlag
                            Case "Y"
                                ' The default rate string is read as two digits, a point, then its
                                ' last three digits, e.g. "06250" becomes 06.250, parsed as a
                                ' decimal.
                                dr_dataRow.Item("colUseTax") = "Y - " & CDec(Left(gDefaultTaxRate, 2) & "." & Right(gDefaultTaxRate, 3))
                            Case "1"
                                Dim strTaxCode1 As String
                                strTaxCode1 = _VendorData._SearchData.UseTaxRate1
                                ' Vendor rates use one leading digit and the last three, e.g.
                                ' "7250" becomes 7.250. They are read from _VendorData, which must
                                ' hold the voucher's vendor before this runs.
                                dr_dataRow.Item("colUseTax") = "1 - " & CDec(Left(strTaxCode1, 1) & "." & Right(strTaxCode1, 3))
                            Case "2"
                                Dim strTaxCode2 As String
                                strTaxCode2 = _VendorData._SearchData.UseTaxRate2
                                dr_dataRow.Item("colUseTax") = "2 - " & CDec(Left(strTaxCode2, 1) & "." & Right(strTaxCode2, 3))
                            Case Else
                                dr_dataRow.Item("colUseTax") = "N"
                        End Select


                        '1099
                        Select Case _PVDetailData(X).PVDetail.Apdt1099
                            Case "Y"
                                dr_dataRow.Item("col1099") = "Y"
                            Case Else
                                dr_dataRow.Item("col1099") = "N"
                        End Select

                        dr_dataRow.Item("colDescription") = _PVDetailData(X).PVDetail.ApdtAddtlDesc

                        If _PVDetailData(X).PVDetail.ApdtDiscountFlag = "Y" Then
                            ' Net is amount less percent of amount: 200.00 with a discount percent
                            ' of 2 gives 196.00. Without the discount flag the net equals the
                            ' payment.
                            dr_dataRow.Item("colNetpayment") = String.Format("{0:###,###,##0.00}", CDec(_PVDetailData(X).PVDetail.ApdtAmount - _PVDetailData(X).PVDetail.ApdtDiscountPct / 100 * _PVDetailData(X).PVDetail.ApdtAmount))
                        Else
                            dr_dataRow.Item("colNetpayment") = String.Format("{0:###,###,##0.00}", CDec(_PVDetailData(X).PVDetail.ApdtAmount))
                        End If

                        If _PVDetailData(X).PVDetail.ApdtDiscountFlag = "Y" Then
                            dr_dataRow.Item("colDiscount") = True
                        Else
                            dr_dataRow.Item("colDiscount") = False
                        End If

                        dr_dataRow.Item("colOverdrawnAmt") = ""

                        ' The posting type is set on the main form before each budget check.
                        _mainForm.BudgetCheckPostingType = _BudCheckFlag & "PVPYMT"

                        ' Asks for the balance of this line's account for the user's year and
                        ' district, using the budget type chosen by GetUsersec.
                        Dim NewBudCheckInfo As New GlobalServerCalls.BudgetCheckRequestBuffer(UserYear, UserDiNo, _PVDetailData(X).PVDetail.ApdtAcctclass, _PVDetailData(X).PVDetail.ApdtAmount, _BudgetTypeFlagPV, "PVPYMT")
                        ' X + 1 is passed with the request, numbering lines from 1; a Nothing
                        ' result leaves the balance cell blank.
                        Dim ThisBudInfo As GlobalServerCalls.BudgetCheckResultInfo = GlobalServerCalls.PerformBudgetCheck(_MySocketProxy, NewBudCheckInfo, X + 1)
                        If ThisBudInfo IsNot Nothing Then
                            dr_dataRow.Item("colBdgBal") = FormatNumericString(ThisBudInfo.BalanceAmount, "#,##0.00")
                        Else
                            dr_dataRow.Item("colBdgBal") = ""
                        End If

                        dr_dataRow.Item("colRemainBal") = ""
                        dr_dataRow.Item("colFundStatus") = ""

                        datatable.Rows.Add(dr_dataRow)

                    Next

                    ' Selects the first warrant in the list, if any, before refreshing the extra
                    ' info from the combo text.
                    If _PVData(TELTANOREnumerations.DATA_FORM_MODE.dfmSelect, Nothing).qcbWarrantNo.Items.Count > 0 Then _PVData(TELTANOREnumerations.DATA_FORM_MODE.dfmSelect, Nothing).qcbWarrantNo.SelectedIndex = 0
                    _PVData(TELTANOREnumerations.DATA_FORM_MODE.dfmSelect, Nothing).DisplayExtraInfo("not supplied", _PVData(TELTANOREnumerations.DATA_FORM_MODE.dfmSelect, Nothing).qcbWarrantNo.Text, "not supplied", "not supplied")

                End If
            End With

            ' Reset here, so RecordCount reads 0 after the detail grid is built.
            _RecordCount = 0

            Call datatable.AcceptChanges()

            'Add table to the dataset.
            _PVInfo_Dataset.Tables.Add(datatable)

        Catch ex As Exception
            ' On failure callers get Nothing and must check before binding.
            _PVInfo_Dataset = Nothing

        End Try

    End Sub

    ''' <summary>
    ''' Pushes both flags to the main form's "PV" indicator; called after every change to them.
    ''' </summary>
    Protected Friend Sub UpdateSearchStatus()

        _mainForm.SetStatusIndicator("PV", _IsSearching, _IsProcessing)

    End Sub

    ''' <summary>
    ''' Search criteria for the search option. ToString packs them into the fixed-width request
    ''' body, and CompareTo orders them by district then fiscal year.
    ''' </summary>
    Public Structure PVSearchParms
        Implements IComparable(Of PVSearchParms)

        Public District As String         '2
        Public FiscalYear As String       '2
        Public PVLoNumber As String       '6
        Public PVHiNumber As String       '6
        Public BatchLoNumber As String    '4
        Public BatchHiNumber As String    '4
        Public VendorLoNumber As String   '6
        Public VendorHiNumber As String   '6
        Public VendorName As String       '30
        Public PVDescription As String    '30
        Public DateEntBegin As String     '8
        Public DateEntEnd As String       '8
        Public DatePVBegin As String      '8
        Public DatePVEnd As String        '8
        Public DateInvBegin As String     '8
        Public DateInvEnd As String       '8
        Public DatePaidBegin As String    '8
        Public DatePaidEnd As String      '8
        Public DateAuditBegin As String   '8
        Public DateAuditEnd As String     '8
        Public AuditID As String          '4
        Public Filler As String           '4
        Public UnpaidFlag As String       '1
        Public PaymentDueBegin As String  '8
        Public PaymentDueEnd As String    '8

        ''' <summary>
        ''' Each field is padded with spaces and cut to its width, so Nothing becomes blanks and
        ''' long values are truncated: District "7" gives "7 ", and a vendor number of "ABCDEFGH"
        ''' gives "ABCDEF". Field order and widths form the request layout, 201 characters in all,
        ''' so changing either changes what the server receives.
        ''' </summary>
        Public Overrides Function ToString() As String

            Dim strParmInfo As New StringBuilder

            strParmInfo.Append(Left(District & Space(2), 2))        '2
            strParmInfo.Append(Left(FiscalYear & Space(2), 2))      '2
            strParmInfo.Append(Left(PVLoNumber & Space(6), 6))      '6
            strParmInfo.Append(Left(PVHiNumber & Space(6), 6))      '6
            strParmInfo.Append(Left(BatchLoNumber & Space(4), 4))   '4
            strParmInfo.Append(Left(BatchHiNumber & Space(4), 4))   '4
            strParmInfo.Append(Left(VendorLoNumber & Space(6), 6))  '6
            strParmInfo.Append(Left(VendorHiNumber & Space(6), 6))  '6
            strParmInfo.Append(Left(VendorName & Space(30), 30))    '30
            strParmInfo.Append(Left(PVDescription & Space(30), 30)) '30
            strParmInfo.Append(Left(DateEntBegin & Space(8), 8))    '8
            strParmInfo.Append(Left(DateEntEnd & Space(8), 8))      '8
            strParmInfo.Append(Left(DatePVBegin & Space(8), 8))     '8
            strParmInfo.Append(Left(DatePVEnd & Space(8), 8))       '8
            strParmInfo.Append(Left(DateInvBegin & Space(8), 8))    '8
            strParmInfo.Append(Left(DateInvEnd & Space(8), 8))      '8
            strParmInfo.Append(Left(DatePaidBegin & Space(8), 8))   '8
            strParmInfo.Append(Left(DatePaidEnd & Space(8), 8))     '8
            strParmInfo.Append(Left(DateAuditBegin & Space(8), 8))  '8
            strParmInfo.Append(Left(DateAuditEnd & Space(8), 8))    '8
            strParmInfo.Append(Left(AuditID & Space(4), 4))         '4
            strParmInfo.Append(Left(Filler & Space(4), 4))          '4
            strParmInfo.Append(Left(UnpaidFlag & Space(1), 1))      '1
            strParmInfo.Append(Left(PaymentDueBegin & Space(8), 8)) '8
            strParmInfo.Append(Left(PaymentDueEnd & Space(8), 8))   '8

            Return strParmInfo.ToString

        End Function

        ''' <summary>
        ''' Only District and then FiscalYear are compared, so equal keys return 0.
        ''' </summary>
        Public Function CompareTo(ByVal other As PVSearchParms) As Integer Implements System.IComparable(Of PVSearchParms).CompareTo

            ' CompareOrdinal compares by character code and orders Nothing before any string.
            Dim intResult As Integer = String.CompareOrdinal(Me.District, other.District)
            If intResult = 0 Then intResult = String.CompareOrdinal(Me.FiscalYear, other.FiscalYear)
            Return intResult

        End Function
    End Structure

    ''' <summary>
    ''' Holds the header of a single voucher as parsed by ProcessPVRecord.
    ''' </summary>
    Public Structure PVHeaderRecord

        Public PVHeader As D_AP_HEADER
        ''' <summary>
        ''' The argument is ignored; it exists because a Visual Basic structure cannot declare a
        ''' parameterless constructor.
        ''' </summary>
        Public Sub New(ByVal dummy As String)
            PVHeader = New D_AP_HEADER("New")
        End Sub
    End Structure

    ''' <summary>
    ''' Holds one detail line of a voucher; the string constructor creates its detail record.
    ''' </summary>
    Public Structure PVDetailRecord

        Public PVDetail As D_AP_DETAIL
        Public Sub New(ByVal dummy As String)
            PVDetail = New D_AP_DETAIL("New")
        End Sub
    End Structure

    ''' <summary>
    ''' One parsed search row. ProcessPVSearch fills it, with dates as MM/DD/YYYY text, and
    ''' AddDataToGrid turns it into a grid row.
    ''' </summary>
    Public Structure PVSearchResults
        Public District As String         '2
        Public FiscalYear As String       '2
        Public PVNumber As String         '6
        Public DateEntered As String     '8
        Public InvoiceDate As String     '8
        Public DatePaid As String    '8
        Public WarrantNo As String      '8
        Public InvDesc As String      '30
        Public VendorNumber As String     '6
        Public VendorName As String     '30
        Public BatchNumber As String    '4
        Public OnHoldFlag As String
        Public SourceType As String
        Public AuditID As String    '4
        Public AuditDate As String    '8
        Public AuditTime As String    '8
        Public PaymentDue As String    '8
        Public Amount As Decimal      '14

        ''' <summary>
        ''' Packs the fields into a 156-character fixed-width line, padding each with spaces and
        ''' cutting it to its width. Dates stored as ten-character MM/DD/YYYY text are cut to their
        ''' first eight characters.
        ''' </summary>
        Public Overrides Function ToString() As String

            Dim strParmInfo As New StringBuilder

            strParmInfo.Append(Left(District & Space(2), 2))        '2
            strParmInfo.Append(Left(FiscalYear & Space(2), 2))      '2
            strParmInfo.Append(Left(PVNumber & Space(6), 6))        '6
            strParmInfo.Append(Left(DateEntered & Space(8), 8))     '8
            strParmInfo.Append(Left(InvoiceDate & Space(8), 8))     '8
            strParmInfo.Append(Left(DatePaid & Space(8), 8))        '8
            strParmInfo.Append(Left(WarrantNo & Space(8), 8))    '8
            strParmInfo.Append(Left(InvDesc & Space(30), 30))   '30
            strParmInfo.Append(Left(VendorNumber & Space(6), 6))    '6
            strParmInfo.Append(Left(VendorName & Space(30), 30))    '30
            strParmInfo.Append(Left(BatchNumber & Space(4), 4))    '4
            strParmInfo.Append(Left(OnHoldFlag & Space(1), 1))    '1
            strParmInfo.Append(Left(SourceType & Space(1), 1))    '1
            strParmInfo.Append(Left(AuditID & Space(4), 4))    '4
            strParmInfo.Append(Left(AuditDate & Space(8), 8))    '8
            strParmInfo.Append(Left(AuditTime & Space(8), 8))    '8
            strParmInfo.Append(Left(PaymentDue & Space(8), 8))    '8
            ' Amount is formatted with group separators and two decimals and right-aligned in 14
            ' characters, so 1234.5 becomes "1,234.50" with six leading spaces.
            strParmInfo.Append(Right(Space(14) & Amount.ToString("N2"), 14))

            Return strParmInfo.ToString

        End Function
    End Structure

End Class
