' Sends search and single-record requests to a server through a socket proxy and turns the
' fixed-width replies into DataSets and form fields for display. Search builds the request header
' (from _SearchParms for option "05", from _TCParms for option "01"), attaches a reply handler and
' HandleTimeout to the shared _SCB callback, sends the command, and then pumps UI messages until
' _IsSearching and _IsProcessing are both false. ProcessTCSearch slices each reply record into
' PVSearchResults, and AddDataToGrid rebuilds SearchDataAsDataset from them. ProcessTCRecord
' treats the first reply record as the header and the rest as details, and AddPVDetailDataToGrid
' fills PVInfoAsDataset and the totals on TCForm. The program-wide flag __ServerCallInProgress
' lets only one server call run at a time, and HandleTimeout clears the local flags so that
' Search's wait loops can end.
Option Explicit On
Imports System

Imports TELTANORSystem.Databases
Imports TELTANORSystem.Databases.GLDSYS
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORNetBase

Imports TELTANORSystem.TELTANORNetControlsAdapters


Public Class TravelClaimsInfo
#Region "Class level constants, Variables"
   ''' <summary>
   ''' The command and option codes must match the strCmd and strOption the server returns in the
   ''' reply header, because the reply handlers compare against them and against their THIS_TASK
   ''' strings.
   ''' </summary>
   Const C_CMD_TC As String = "04"
   Const C_OPTION_SEARCH As String = "05"
   Const C_OPTION_RECORD As String = "01"

   ''' <summary>
   ''' Serialized by PVSearchParms.ToString into the request header for option "05", so set it
   ''' through SearchParms before calling Search.
   ''' </summary>
   Private _SearchParms As PVSearchParms

   ''' <summary>
   ''' Both DataSets are replaced wholesale on each rebuild, and each is set to Nothing when its
   ''' build fails.
   ''' </summary>
   Dim _SearchData_DataSet As New DataSet
   Dim _PVInfo_Dataset As New DataSet

   ''' <summary>
   ''' _IsSearching runs from the send until a reply handler or HandleTimeout clears it, and
   ''' _IsProcessing covers the parsing of the reply. Search waits on both flags, and
   ''' UpdateSearchStatus shows both.
   ''' </summary>
   Private _IsSearching As Boolean = False
   Private _IsUpdating As Boolean = False
   Private _IsProcessing As Boolean = False

   ''' <summary>
   ''' Set from the size of the last reply by the reply handlers, but AddPVDetailDataToGrid sets it
   ''' back to 0, so after a record fetch RecordCount reads 0.
   ''' </summary>
   Private _RecordCount As Integer = 0
#End Region
#Region "Class Data Structure"
   ''' <summary>
   ''' Search criteria sent to the server as one fixed-width header string; CompareTo orders them by
   ''' District and FiscalYear only.
   ''' </summary>
   Public Structure PVSearchParms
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
      Public Mileage As String
      Public AuditID As String
      Public Filler As String
      Public UnpaidFlag As String
      Public PaymentDueBegin As String
      Public PaymentDueEnd As String

      ''' <summary>
      ''' Each field is padded with spaces and then cut with Left to its width, so Nothing or short
      ''' values become blanks and long ones are truncated. For example, District "5" gives "5 " and
      ''' a 40-character VendorName keeps its first 30 characters. The widths add up to 202
      ''' characters. Mileage is written after UnpaidFlag rather than in declaration order, so the
      ''' order of these Append calls is the layout the server reads.
      ''' </summary>
      Public Overrides Function ToString() As String
         Dim strBuffer As New System.Text.StringBuilder

         strBuffer.Append(Left(Me.District & Space(2), 2))

         strBuffer.Append(Left(Me.FiscalYear & Space(2), 2))

         strBuffer.Append(Left(Me.PVLoNumber & Space(6), 6))
         strBuffer.Append(Left(Me.PVHiNumber & Space(6), 6))

         strBuffer.Append(Left(Me.BatchLoNumber & Space(4), 4))
         strBuffer.Append(Left(Me.BatchHiNumber & Space(4), 4))

         strBuffer.Append(Left(Me.VendorLoNumber & Space(6), 6))
         strBuffer.Append(Left(Me.VendorHiNumber & Space(6), 6))
         strBuffer.Append(Left(Me.VendorName & Space(30), 30))

         strBuffer.Append(Left(Me.PVDescription & Space(30), 30))

         strBuffer.Append(Left(Me.DateEntBegin & Space(8), 8))
         strBuffer.Append(Left(Me.DateEntEnd & Space(8), 8))
         strBuffer.Append(Left(Me.DatePVBegin & Space(8), 8))
         strBuffer.Append(Left(Me.DatePVEnd & Space(8), 8))
         strBuffer.Append(Left(Me.DateInvBegin & Space(8), 8))
         strBuffer.Append(Left(Me.DateInvEnd & Space(8), 8))
         strBuffer.Append(Left(Me.DatePaidBegin & Space(8), 8))
         strBuffer.Append(Left(Me.DatePaidEnd & Space(8), 8))
         strBuffer.Append(Left(Me.DateAuditBegin & Space(8), 8))
         strBuffer.Append(Left(Me.DateAuditEnd & Space(8), 8))

         strBuffer.Append(Left(Me.AuditID & Space(4), 4))
         strBuffer.Append(Left(Me.Filler & Space(4), 4))
         strBuffer.Append(Left(Me.UnpaidFlag & Space(1), 1))
         strBuffer.Append(Left(Me.Mileage & Space(1), 1))

         strBuffer.Append(Left(Me.PaymentDueBegin & Space(8), 8))
         strBuffer.Append(Left(Me.PaymentDueEnd & Space(8), 8))


         Return strBuffer.ToString

      End Function

      ''' <summary>
      ''' Two criteria that differ only in their ranges, names or dates compare as equal.
      ''' CompareOrdinal ranks a Nothing District or FiscalYear before any non-null value.
      ''' </summary>
      Public Function CompareTo(ByVal other As PVSearchParms) As Integer Implements IComparable(Of PVSearchParms).CompareTo
         'verify dist and FY
         Dim intResult As Integer = String.CompareOrdinal(Me.District, other.District)
         If intResult = 0 Then intResult = String.CompareOrdinal(Me.FiscalYear, other.FiscalYear)
         Return intResult

      End Function

   End Structure


   ''' <summary>
   ''' Raw header string sent unchanged for option "01". It must be set before such a Search,
   ''' because calling ToString on Nothing throws.
   ''' </summary>
   Public _TCParms As String

   ''' <summary>
   ''' _SearchData is filled by ProcessTCSearch; _PVHeaderData and _PVDetailData are filled by
   ''' ProcessTCRecord, which sets them to Nothing before each record request.
   ''' </summary>
   Public _SearchData() As PVSearchResults
   Public _PVHeaderData As PVHeaderRecord
   Public _PVDetailData() As PVDetailRecord

   ''' <summary>
   ''' AddPVDetailDataToGrid declares a local with the same name, so that method reads and writes
   ''' its local and never this field.
   ''' </summary>
   Public strWarrentNo As String

   ''' <summary>
   ''' The string argument is ignored; the constructor exists only so that PVHeader starts as
   ''' D_AP_HEADER("New") rather than the default value.
   ''' </summary>
   Structure PVHeaderRecord
      Public PVHeader As D_AP_HEADER

      Public Sub New(ByVal dummy As String)
         PVHeader = New D_AP_HEADER("New")
      End Sub
   End Structure

   ''' <summary>
   ''' As with PVHeaderRecord, the argument is ignored and serves only to initialise PVDetail
   ''' through D_AP_DETAIL("New").
   ''' </summary>
   Structure PVDetailRecord
      Public PVDetail As D_AP_DETAIL

      Public Sub New(ByVal dummy As String)
         PVDetail = New D_AP_DETAIL("New")
      End Sub
   End Structure

   ''' <summary>
   ''' One search hit as parsed by ProcessTCSearch, with dates held as "MM/DD/YYYY" strings and
   ''' VendorNumber as "nnnnnn - nn".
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
      ''' Same pad-and-cut rule as PVSearchParms, for 142 characters in all. VendorNumber as parsed
      ''' is 11 characters, so only its first six survive here, and the 10-character dates are cut
      ''' to eight.
      ''' </summary>
      Public Overrides Function ToString() As String
         Dim strBuffer As New System.Text.StringBuilder

         strBuffer.Append(Left(Me.District & Space(2), 2))
         strBuffer.Append(Left(Me.FiscalYear & Space(2), 2))
         strBuffer.Append(Left(Me.PVNumber & Space(6), 6))

         strBuffer.Append(Left(Me.DateEntered & Space(8), 8))
         strBuffer.Append(Left(Me.InvoiceDate & Space(8), 8))
         strBuffer.Append(Left(Me.DatePaid & Space(8), 8))
         strBuffer.Append(Left(Me.WarrantNo & Space(8), 8))
         strBuffer.Append(Left(Me.InvDesc & Space(30), 30))

         strBuffer.Append(Left(Me.VendorNumber & Space(6), 6))
         strBuffer.Append(Left(Me.VendorName & Space(30), 30))

         strBuffer.Append(Left(Me.BatchNumber & Space(4), 4))
         strBuffer.Append(Left(Me.OnHoldFlag & Space(1), 1))
         strBuffer.Append(Left(Me.SourceType & Space(1), 1))

         strBuffer.Append(Left(Me.AuditID & Space(4), 4))
         strBuffer.Append(Left(Me.AuditDate & Space(8), 8))
         strBuffer.Append(Left(Me.AuditTime & Space(8), 8))
         strBuffer.Append(Left(Me.PaymentDue & Space(8), 8))

         Return strBuffer.ToString

      End Function

   End Structure
#End Region


   ''' <summary>
   ''' Both reply handlers are removed because the handler doesn't know which request was pending.
   ''' Each RemoveHandler sits in its own Try so that one failure doesn't stop the rest. Clearing
   ''' both flags ends Search's wait loops, and Search then releases __ServerCallInProgress itself.
   ''' </summary>
   Private Sub HandleTimeout(ByVal sender As Object)

      Try
         RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessTCSearch
         RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessTCRecord
      Catch ex As Exception

      End Try
      Try
         RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
      Catch ex As Exception

      End Try


      _IsSearching = False
      _IsProcessing = False
      _mainForm.DisplayStatus("Server timed out", "", False, False)
      UpdateSearchStatus()

   End Sub

   Protected Friend Sub Search(ByRef SearchSocket As TELTANORSocketProxy, ByVal strCommand As String, ByVal strOption As String, Optional ByVal AppendToResults As Boolean = False)
      ' DataStream Command = "04" : Option = "05"

      Dim strSndHeaderInfo As String = " "
      ' Used only as a label in the server-call log; it starts as the option "01" task and is
      ' switched for a search.
      Dim CallingFunction As String = "TravelClaimsInfo.Search GLD.AP.GENERAL.04.01.00"

      If strOption = C_OPTION_SEARCH Then
         CallingFunction = "TravelClaimsInfo.Search GLD.AP.GENERAL.04.05.00"
      End If

      ' Only one server call runs at a time across the program. When DontWaitForServer is set,
      ' or when this instance's own request is the one running, the request is dropped without
      ' being sent. Otherwise the UI keeps pumping messages until the other call ends.
      If __ServerCallInProgress Then
         If DontWaitForServer OrElse _IsSearching OrElse _IsProcessing Then
            Exit Sub
         Else
            ServerCallInProgressLogger(CallingFunction & " waiting for an in-progress server call to complete", False, True)
         End If

         Do Until Not __ServerCallInProgress
            Application.DoEvents()
         Loop
         ServerCallInProgressLogger(CallingFunction & " is OK to continue", False, True)
      End If

      ' Claimed before any handler is attached, so that a second Search started from the DoEvents
      ' loops below waits or returns instead of interleaving.
      __ServerCallInProgress = True
      ServerCallInProgressLogger(CallingFunction, True, False)

      ' Reset so that _SCB.Records holds only this reply, which both handlers read in full.
      _SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
      _SCB.ResetRecords()

      If strOption = C_OPTION_SEARCH Then
         ' Read later by ProcessTCSearch. When not appending, clearing _SearchData means an empty
         ' reply leaves nothing to rebuild, and SearchDataAsDataset ends up Nothing.
         _TCIsAppending = AppendToResults
         strSndHeaderInfo = _SearchParms.ToString()

         AddHandler _SCB.NotifyProgress, AddressOf ProcessTCSearchProgress
         AddHandler _SCB.NotifyReceiveComplete, AddressOf ProcessTCSearch
         If Not AppendToResults Then
            _SearchData = Nothing
         End If
      ElseIf strOption = C_OPTION_RECORD Then
         ' strOption must be one of the two constants. With any other value no reply handler is
         ' attached, and only a timeout clears _IsSearching.
         strSndHeaderInfo = _TCParms.ToString()
         AddHandler _SCB.NotifyReceiveComplete, AddressOf ProcessTCRecord

         _PVHeaderData = Nothing
         _PVDetailData = Nothing
      End If

      ' Attached for both options; HandleTimeout detaches itself and whichever reply handler is
      ' still attached.
      AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

      ' Set before sending, because the reply handler could otherwise clear the flag before it was
      ' set and the loop below would never end.
      _IsSearching = True
      UpdateSearchStatus()

         Dim ServerTaskInfo As New ServerTaskInfo("GLD", "AP", "GENERAL")

         SearchSocket.SendCommand(ServerTaskInfo, New ServerCommandInfo(ServerTaskInfo, strCommand, strOption, "00", "Y", strSndHeaderInfo))

         ' The reply handlers set _IsProcessing to True before clearing _IsSearching, so there is
         ' no moment when both are false while parsing remains. This loop waits for the reply and
         ' the next one waits for parsing.
         Do While _IsSearching
            Application.DoEvents()
         Loop

         Do While _IsProcessing
            Application.DoEvents()
         Loop

      ' Released only after both loops finish, whether the reply was parsed or HandleTimeout
      ' fired.
      __ServerCallInProgress = False
      ServerCallInProgressLogger(CallingFunction, False, False)

   End Sub

   Protected Friend Sub ProcessTCRecord(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
      'DataStream Command =           Option = "01"  '

      Const THIS_TASK As String = "GLD.AP.GENERAL.04.01"


      ' _SCB raises NotifyReceiveComplete for every reply, so replies for other tasks are ignored
      ' by building the task key from the header and comparing it.
      If Trim(MH.strTask_App) & "." & Trim(MH.strTask_Module) & "." & Trim(MH.strTask_Task) & "." & MH.strCmd & "." & MH.strOption = THIS_TASK Then
         If MH.strCmd = C_CMD_TC And MH.strOption = C_OPTION_RECORD Then
            ' Detached first so that a later reply can't re-enter this handler, while the timeout
            ' handler stays attached until HandleTimeout runs.
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessTCRecord

            _IsProcessing = True
            _IsSearching = False
            UpdateSearchStatus()

            ' Every record in the reply, header included, is split at the D_AP_DETAIL size for the
            ' server's data type.
            Dim intRecSize As Integer = D_AP_DETAIL.GetSize(_MySocketProxy.ServerDataType)
            Dim TCRecordArray() As String = SplitRecords(_SCB.Records, intRecSize)

            ' Element 0 is the header and the rest are details. For example, four records (UBound
            ' 3) give detail slots 0 to 2, _RecordCount 4 and the status "Received 3 records". A
            ' header alone gives an empty detail array and "Received 0 records".
            ReDim _PVDetailData(UBound(TCRecordArray) - 1)
            _RecordCount = UBound(TCRecordArray) + 1
            _mainForm.DisplayStatus("Received " & (_RecordCount - 1).ToString() & " record" & IIf(_RecordCount = 2, "", "s").ToString(), "", False, False)

            Application.DoEvents()

            ' Detail record x goes to slot x - 1. If __StopSearching ends the loop early, the
            ' remaining slots keep their default value and are still passed to
            ' AddPVDetailDataToGrid.
            For x As Integer = LBound(TCRecordArray) To UBound(TCRecordArray)
               If x = 0 Then
                  _PVHeaderData = New PVHeaderRecord("dummy")
                  _PVHeaderData.PVHeader = _PVHeaderData.PVHeader.FromString(TCRecordArray(x).ToString(), _MySocketProxy.ServerDataType)
               Else

                  _mainForm.DisplayStatus("Processing " & x.ToString & " of " & (_RecordCount - 1).ToString() & " record" & IIf(_RecordCount - 1 = 1, "", "s").ToString(), "", False, False)

                  Application.DoEvents()
                  _PVDetailData(x - 1) = New PVDetailRecord("dummy")
                  _PVDetailData(x - 1).PVDetail = _PVDetailData(x - 1).PVDetail.FromString(TCRecordArray(x).ToString(), _MySocketProxy.ServerDataType)
               End If
               If __StopSearching Then Exit For
               Application.DoEvents()
            Next x


            AddPVDetailDataToGrid()

            _IsProcessing = False
            UpdateSearchStatus()

         End If
      End If

   End Sub

   ''' <summary>
   ''' Set by Search and read by ProcessTCSearch, which appends to _SearchData instead of replacing
   ''' it when the flag is true.
   ''' </summary>
   Dim _TCIsAppending As Boolean

   ''' <summary>
   ''' Shows the progress text only; any display error is swallowed so the search itself goes on.
   ''' </summary>
   Private Sub ProcessTCSearchProgress(ByVal sender As Object, ByVal progress As MySocketCallBack.SearchProgressReport)
      Try
         _mainForm.DisplayStatus(progress.ToString, "", False, False)
      Catch
         'don't let a simple display error screw up everything.
      End Try

   End Sub

   Protected Friend Sub ProcessTCSearch(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
      'Command =
      'Option =  "05"  'TC  Search

      Const THIS_TASK As String = "GLD.AP.GENERAL.04.05"

      If Trim(MH.strTask_App) & "." & Trim(MH.strTask_Module) & "." & Trim(MH.strTask_Task) & "." & MH.strCmd & "." & MH.strOption = THIS_TASK Then
         If MH.strCmd = C_CMD_TC And MH.strOption = C_OPTION_SEARCH Then
            Try
               RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessTCSearch
               RemoveHandler _SCB.NotifyProgress, AddressOf ProcessTCSearchProgress
            Catch
               'we were probably already removed by a server timeout handler
            End Try


            '    Option = "05"  'TC  Search
            '   data stream  003-039	( 136 byte Search )  

            _IsProcessing = True
            ' Same flag order as in ProcessTCRecord, so Search's second wait loop catches the
            ' parsing phase.
            _IsSearching = False
            UpdateSearchStatus()

            Dim strTCRecordArray() As String
            Dim ilngRecSize As Integer


            ' The header's strRec_Size gives the record length when it is numeric; otherwise 136
            ' is used. At 136, Mid at position 137 returns an empty string, so PaymentDue gets an
            ' empty input.
            If IsNumeric(MH.strRec_Size) Then
               ilngRecSize = CInt(MH.strRec_Size)
            Else
               ilngRecSize = 136
            End If


            Dim SearchResults() As String = _SCB.Records
            _RecordCount = 0

            ' An empty reply rebuilds the grid from _SearchData as Search left it, so the
            ' previous search's table does not stay in SearchDataAsDataset.
            If SearchResults(LBound(SearchResults)) Is Nothing Then
               _mainForm.DisplayStatus("No records found", "", False, False)
               AddDataToGrid()
               _IsProcessing = False
               UpdateSearchStatus()
               Exit Sub
            Else

               ' When appending, new rows go after the old ones. For example, 5 existing rows and
               ' 3 new records (UBound 2) give ReDim Preserve to UBound 7, with the new rows at 5
               ' to 7.
               strTCRecordArray = SplitRecords(SearchResults, ilngRecSize)
               Dim appendOffset As Integer = 0
               If _TCIsAppending AndAlso _SearchData IsNot Nothing Then
                  appendOffset = _SearchData.Length
                  ReDim Preserve _SearchData(_SearchData.Length + UBound(strTCRecordArray))
               Else
                  ReDim _SearchData(UBound(strTCRecordArray))
               End If
               ' Counts only this reply's records, not the appended total.
               _RecordCount = UBound(strTCRecordArray) + 1
               _mainForm.DisplayStatus("Received " & _RecordCount.ToString() & " record" & IIf(_RecordCount = 1, "", "s").ToString(), "", False, False)


               ' Sorts only this batch. Records start with district, fiscal year and PV number, so
               ' the batch is ordered by those first, and appended batches simply follow earlier
               ' ones.
               Array.Sort(strTCRecordArray)
               Application.DoEvents()

               For x As Integer = LBound(strTCRecordArray) To UBound(strTCRecordArray)
                  _mainForm.DisplayStatus("Processing " & (x + 1).ToString & " of " & _RecordCount.ToString & " record" & IIf(_RecordCount = 1, "", "s").ToString(), "", False, False)
                  Application.DoEvents()

                  ' Mid positions are 1-based. Each date field is stored as year (4), month (2),
                  ' day (2) and rebuilt as MM/DD/YYYY; for example, positions 11 to 14 give the
                  ' year of DateEntered and 15 to 18 its month and day.
                  _SearchData(appendOffset + x).District = Mid(strTCRecordArray(x), 1, 2)
                  _SearchData(appendOffset + x).FiscalYear = Mid(strTCRecordArray(x), 3, 2)
                  _SearchData(appendOffset + x).PVNumber = Mid(strTCRecordArray(x), 5, 6)

                  _SearchData(appendOffset + x).DateEntered = (Mid(strTCRecordArray(x), 15, 2) & "/" & Mid(strTCRecordArray(x), 17, 2) & "/" & Mid(strTCRecordArray(x), 11, 4))
                  _SearchData(appendOffset + x).InvoiceDate = (Mid(strTCRecordArray(x), 23, 2) & "/" & Mid(strTCRecordArray(x), 25, 2) & "/" & Mid(strTCRecordArray(x), 19, 4))
                  _SearchData(appendOffset + x).DatePaid = (Mid(strTCRecordArray(x), 31, 2) & "/" & Mid(strTCRecordArray(x), 33, 2) & "/" & Mid(strTCRecordArray(x), 27, 4))
                  _SearchData(appendOffset + x).WarrantNo = Mid(strTCRecordArray(x), 35, 8)

                  _SearchData(appendOffset + x).InvDesc = Mid(strTCRecordArray(x), 43, 30)

                  ' Characters 73 to 78 and 79 to 80 are joined with " - ", giving 11 characters,
                  ' which fits colVendor's MaxLength of 12.
                  _SearchData(appendOffset + x).VendorNumber = Mid(strTCRecordArray(x), 73, 6) & " - " & (Mid(strTCRecordArray(x), 79, 2))
                  _SearchData(appendOffset + x).VendorName = Mid(strTCRecordArray(x), 81, 30)

                  _SearchData(appendOffset + x).BatchNumber = Mid(strTCRecordArray(x), 111, 4)
                  _SearchData(appendOffset + x).OnHoldFlag = Mid(strTCRecordArray(x), 115, 1)

                  _SearchData(appendOffset + x).SourceType = Mid(strTCRecordArray(x), 116, 1)

                  _SearchData(appendOffset + x).AuditID = Mid(strTCRecordArray(x), 117, 4)
                  _SearchData(appendOffset + x).AuditDate = (Mid(strTCRecordArray(x), 125, 2) & "/" & Mid(strTCRecordArray(x), 127, 2) & "/" & Mid(strTCRecordArray(x), 121, 4))
                  _SearchData(appendOffset + x).AuditTime = Mid(strTCRecordArray(x), 129, 8)

                  ' The result reaches the grid only if IsDate accepts it.
                  _SearchData(appendOffset + x).PaymentDue = modGlobal.getPaymentDueDate(Mid(strTCRecordArray(x), 137, 8))

               Next x


               AddDataToGrid()

               _IsProcessing = False
               UpdateSearchStatus()
            End If
         End If

      End If

   End Sub

   ''' <summary>
   ''' Any exception in the build, including a string longer than a column's MaxLength or UBound on
   ''' a Nothing _SearchData, sets the DataSet to Nothing. SearchDataAsDataset therefore holds
   ''' either a complete table or Nothing.
   ''' </summary>
   Protected Friend Sub AddDataToGrid()

      Dim NewTable As New DataTable

      Try

         _SearchData_DataSet = New DataSet

         Dim NewRow As DataRow

         Dim myCol As New DataColumn
         myCol.ColumnName = "colFY"
         myCol.MaxLength = 2
         myCol.DataType = System.Type.GetType("System.String")
         NewTable.Columns.Add(myCol)

         myCol = New DataColumn
         myCol.ColumnName = "colPVNumber"
         myCol.MaxLength = 6
         myCol.DataType = System.Type.GetType("System.String")
         NewTable.Columns.Add(myCol)

         myCol = New DataColumn
         myCol.ColumnName = "colDesc"
         myCol.MaxLength = 30
         myCol.DataType = System.Type.GetType("System.String")
         NewTable.Columns.Add(myCol)

         myCol = New DataColumn
         myCol.ColumnName = "colVendor"
         myCol.MaxLength = 12
         myCol.DataType = System.Type.GetType("System.String")
         NewTable.Columns.Add(myCol)

         myCol = New DataColumn
         myCol.ColumnName = "colVendorName"
         myCol.MaxLength = 30
         myCol.DataType = System.Type.GetType("System.String")
         NewTable.Columns.Add(myCol)

         myCol = New DataColumn
         myCol.ColumnName = "colBatch"
         myCol.MaxLength = 4
         myCol.DataType = System.Type.GetType("System.String")
         NewTable.Columns.Add(myCol)

         ' colDate holds the invoice date.
         myCol = New DataColumn
         myCol.ColumnName = "colDate"
         myCol.DataType = System.Type.GetType("System.DateTime")
         NewTable.Columns.Add(myCol)

         myCol = New DataColumn
         myCol.ColumnName = "colDateEntered"
         myCol.DataType = System.Type.GetType("System.DateTime")
         NewTable.Columns.Add(myCol)

         myCol = New DataColumn
         myCol.ColumnName = "colDatePaid"
         myCol.DataType = System.Type.GetType("System.DateTime")
         NewTable.Columns.Add(myCol)

         myCol = New DataColumn
         myCol.ColumnName = "colWRNumber"
         myCol.MaxLength = 8
         myCol.DataType = System.Type.GetType("System.String")
         NewTable.Columns.Add(myCol)

         myCol = New DataColumn
         myCol.ColumnName = "colMileage"
         myCol.MaxLength = 1
         myCol.DataType = System.Type.GetType("System.String")
         NewTable.Columns.Add(myCol)

         myCol = New DataColumn
         myCol.ColumnName = "colAuditID"
         myCol.MaxLength = 4
         myCol.DataType = System.Type.GetType("System.String")
         NewTable.Columns.Add(myCol)

         myCol = New DataColumn
         myCol.ColumnName = "colAuditDate"
         myCol.DataType = System.Type.GetType("System.DateTime")
         NewTable.Columns.Add(myCol)

         myCol = New DataColumn
         myCol.ColumnName = "colHoldFlag"
         myCol.DataType = System.Type.GetType("System.String")
         NewTable.Columns.Add(myCol)

         myCol = New DataColumn
         myCol.ColumnName = "colPaymentDue"
         myCol.DataType = System.Type.GetType("System.DateTime")
         NewTable.Columns.Add(myCol)

         ' Date columns are set only when IsDate accepts the string, so a zero-filled field such
         ' as "00/00/0000" leaves the cell DBNull instead of failing the row.
         For i As Integer = 0 To UBound(_SearchData)
            NewRow = NewTable.NewRow()

            NewRow("colFY") = _SearchData(i).FiscalYear
            NewRow("colPVNumber") = _SearchData(i).PVNumber
            NewRow("colDesc") = Trim(_SearchData(i).InvDesc)
            NewRow("colVendor") = _SearchData(i).VendorNumber
            NewRow("colVendorName") = _SearchData(i).VendorName
            NewRow("colBatch") = _SearchData(i).BatchNumber

            If IsDate(_SearchData(i).InvoiceDate) Then
               NewRow("colDate") = _SearchData(i).InvoiceDate
            End If
            If IsDate(_SearchData(i).DateEntered) Then
               NewRow("colDateEntered") = _SearchData(i).DateEntered
            End If
            If IsDate(_SearchData(i).DatePaid) Then
               NewRow("colDatePaid") = _SearchData(i).DatePaid
            End If

            ' A warrant number of all zeros is shown blank.
            If _SearchData(i).WarrantNo = "00000000" Then
               NewRow("colWRNumber") = ""
            Else
               NewRow("colWRNumber") = _SearchData(i).WarrantNo
            End If

            ' The source type is copied as-is, except that "M" is shown as "Y".
            NewRow("colMileage") = _SearchData(i).SourceType
            If _SearchData(i).SourceType = "M" Then
               NewRow("colMileage") = "Y"
            End If

            NewRow("colAuditID") = _SearchData(i).AuditID

            If IsDate(_SearchData(i).AuditDate) Then
               NewRow("colAuditDate") = _SearchData(i).AuditDate
            End If

            NewRow("colHoldFlag") = _SearchData(i).OnHoldFlag

            If IsDate(_SearchData(i).PaymentDue) Then
               NewRow("colPaymentDue") = _SearchData(i).PaymentDue
            End If

            NewTable.Rows.Add(NewRow)
         Next

         ' Marks all rows as Unchanged, so the new table starts with no pending edits.
         NewTable.AcceptChanges()

         _SearchData_DataSet.Tables.Add(NewTable)
         'makes the table part of the dataset

      Catch
         _SearchData_DataSet = Nothing
      End Try


   End Sub

   ''' <summary>
   ''' Builds the detail table and the payment totals from _PVDetailData, and fills the warrant list
   ''' and total fields on TCForm. As with AddDataToGrid, any exception sets the DataSet to Nothing.
   ''' </summary>
   Protected Friend Sub AddPVDetailDataToGrid()

      Dim NewTable As New DataTable
      Dim NewRow As DataRow
      Dim myCol As DataColumn

      Dim strUtax1 As String, strUtax2 As String
      Dim strWarrentNo As String = ""

      Dim TotalPayment As Decimal
      Dim TotalNetPayment As Decimal
      Dim TotalUseTax As Decimal

      ' The running totals are summed from the rounded values written to each row, not from the
      ' raw amounts.
      TotalPayment = 0
      TotalNetPayment = 0
      TotalUseTax = 0

      Try
         _PVInfo_Dataset = New DataSet

         myCol = New DataColumn
         myCol.ColumnName = "colAcctLookup"
         myCol.MaxLength = 1
         myCol.DataType = System.Type.GetType("System.String")
         NewTable.Columns.Add(myCol)

         myCol = New DataColumn
         myCol.ColumnName = "colAcctNumber"
         myCol.DataType = System.Type.GetType("System.String")
         NewTable.Columns.Add(myCol)

         myCol = New DataColumn
         myCol.ColumnName = "colPayment"
         myCol.DataType = System.Type.GetType("System.Decimal")
         NewTable.Columns.Add(myCol)

         myCol = New DataColumn
         myCol.ColumnName = "colDescription"
         myCol.MaxLength = 30
         myCol.DataType = System.Type.GetType("System.String")
         NewTable.Columns.Add(myCol)

         myCol = New DataColumn
         myCol.ColumnName = "colUseTax"
         NewTable.Columns.Add(myCol)

         myCol = New DataColumn
         myCol.ColumnName = "colUseTaxAmt"
         NewTable.Columns.Add(myCol)

         myCol = New DataColumn
         myCol.ColumnName = "col1099"
         NewTable.Columns.Add(myCol)

         myCol = New DataColumn
         myCol.ColumnName = "colNetPayment"
         myCol.DataType = System.Type.GetType("System.Decimal")
         NewTable.Columns.Add(myCol)

         myCol = New DataColumn
         myCol.ColumnName = "colBdgBal"
         myCol.DataType = System.Type.GetType("System.String")
         NewTable.Columns.Add(myCol)

         myCol = New DataColumn
         myCol.ColumnName = "colOverdrawnAmt"
         myCol.DataType = System.Type.GetType("System.String")
         NewTable.Columns.Add(myCol)

         myCol = New DataColumn
         myCol.ColumnName = "colRemainBal"
         myCol.DataType = System.Type.GetType("System.String")
         NewTable.Columns.Add(myCol)

         myCol = New DataColumn
         myCol.ColumnName = "colFundStatus"
         myCol.DataType = System.Type.GetType("System.String")
         NewTable.Columns.Add(myCol)

         'set up some key controls with what we currently have on hand.
         With TCForm
            ' Must run before the loop, because FormatAcct below relies on the account control
            ' being set up for the current district.
            modGlobal.SetUpAccountClass(.qacAccount, modGlobal.objDistrict, True)
         End With

         ' With no detail data, the table has columns but no rows, and all three totals show zero
         ' in currency format.
         If Not _PVDetailData Is Nothing Then
            TCForm.qcbWarrantNo.Clear()
            TCForm.DisplayExtraInfo("not supplied", TCForm.qcbWarrantNo.Text, "not supplied", "not supplied")
            For i As Integer = 0 To UBound(_PVDetailData)
               ' Only a change from the previous row adds a warrant, so W1, W1, W2, W1 adds W1,
               ' W2, W1.
               If strWarrentNo <> _PVDetailData(i).PVDetail.ApdtWrNo Then
                  TCForm.qcbWarrantNo.AddItem(_PVDetailData(i).PVDetail.ApdtWrNo)
                  strWarrentNo = _PVDetailData(i).PVDetail.ApdtWrNo
               End If

               NewRow = NewTable.NewRow()
               NewRow("colAcctNumber") = TCForm.qacAccount.FormatAcct(_PVDetailData(i).PVDetail.ApdtAcctclass)
               ' The amount is formatted to two decimals and read back for the total, so both the
               ' row and the total use the rounded value.
               NewRow("colPayment") = String.Format("{0:###,###,##0.00}", CDec(_PVDetailData(i).PVDetail.ApdtAmount))
               TotalPayment += CDec(NewRow("colPayment"))

               Select Case _PVDetailData(i).PVDetail.ApdtUFlag
                  Case "Y"
                     ' The rate string is split as its first two characters, a point, and its last
                     ' three characters. For example, "12345" becomes 12.345 and the cell reads "Y
                     ' - 12.345". Vendor rates 1 and 2 use one leading character instead, so
                     ' "1234" becomes 1.234.
                     NewRow("colUseTax") = "Y - " & CDec(Left(gDefaultTaxRate, 2) & "." & Right(gDefaultTaxRate, 3))
                  Case "1"
                     ' Rates 1 and 2 come from _VendorData's current search data, so they reflect
                     ' whichever vendor that object last loaded.
                     strUtax1 = _VendorData._SearchData.UseTaxRate1
                     NewRow("colUseTax") = "1 - " & CDec(Left(strUtax1, 1) & "." & Right(strUtax1, 3))
                  Case "2"
                     strUtax2 = _VendorData._SearchData.UseTaxRate2
                     NewRow("colUseTax") = "2 - " & CDec(Left(strUtax2, 1) & "." & Right(strUtax2, 3))
                  Case Else
                     NewRow("colUseTax") = "N"
               End Select

               NewRow("colUseTaxAmt") = String.Format("{0:##0.00}", _PVDetailData(i).PVDetail.ApdtUAmount)
               TotalUseTax += CDec(NewRow("colUseTaxAmt"))

               Select Case _PVDetailData(i).PVDetail.Apdt1099
                  Case "Y"
                     NewRow("col1099") = "Y"
                  Case Else
                     NewRow("col1099") = "N"
               End Select

               NewRow("colDescription") = _PVDetailData(i).PVDetail.ApdtAddtlDesc

               If _PVDetailData(i).PVDetail.ApdtDiscountFlag = "Y" Then
                  ' A flagged discount takes ApdtDiscountPct percent off; for example, 200.00 at 5
                  ' gives 190.00.
                  NewRow("colNetPayment") = String.Format("{0:###,###,##0.00}", CDec(_PVDetailData(i).PVDetail.ApdtAmount - ((_PVDetailData(i).PVDetail.ApdtDiscountPct / 100) * _PVDetailData(i).PVDetail.ApdtAmount)))
               Else
                  NewRow("colNetPayment") = String.Format("{0:###,###,##0.00}", CDec(_PVDetailData(i).PVDetail.ApdtAmount))
               End If
               TotalNetPayment += CDec(NewRow("colNetPayment"))

               ' These three columns are always left blank here.
               NewRow("colOverdrawnAmt") = ""
               NewRow("colRemainBal") = ""
               NewRow("colFundStatus") = ""

               NewTable.Rows.Add(NewRow)
            Next i

            ' Selects the first warrant and refreshes the extra-info display with it.
            If TCForm.qcbWarrantNo.Items.Count > 0 Then TCForm.qcbWarrantNo.SelectedIndex = 0
            TCForm.DisplayExtraInfo("not supplied", TCForm.qcbWarrantNo.Text, "not supplied", "not supplied")

         End If

         _RecordCount = 0

         NewTable.AcceptChanges()

         _PVInfo_Dataset.Tables.Add(NewTable)
         'makes the table part of the dataset

         TCForm.qtbpymTotal.Text = TotalPayment.ToString("C")
         TCForm.qtbpymNet.Text = TotalNetPayment.ToString("C")
         TCForm.qtbUseTax.Text = TotalUseTax.ToString("C")

      Catch
         _PVInfo_Dataset = Nothing
      End Try


   End Sub


   ''' <summary>
   ''' Passes both flags to the main form's "TC" indicator; called after every flag change in this
   ''' class.
   ''' </summary>
   Protected Friend Sub UpdateSearchStatus()
      _mainForm.SetStatusIndicator("TC", _IsSearching, _IsProcessing)
   End Sub

   ''' <summary>
   ''' Shared, so every instance of this class uses the same form, and TCForm recreates it once it
   ''' is Nothing or disposed.
   ''' </summary>
   Friend Shared WithEvents _frmTCInfo As frmTCInfo

   Public ReadOnly Property TCForm() As frmTCInfo
      Get
         If _frmTCInfo Is Nothing OrElse _frmTCInfo.IsDisposed Then
            _frmTCInfo = New frmTCInfo()
         End If
         Return _frmTCInfo
      End Get
   End Property

#Region "public availble constants"
   Friend frmTCColumnWidths() As Integer
   Friend ucTCResultsColumnWidths() As Integer

   Friend frmTCLocSize As String
#End Region

   ''' <summary>
   ''' Returns Nothing after a failed rebuild, including an empty reply to a non-appending search.
   ''' </summary>
   Public Property SearchDataAsDataset() As DataSet
      Get
         Return _SearchData_DataSet
      End Get
      Set(ByVal Value As DataSet)
         _SearchData_DataSet = Value
      End Set
   End Property

   Public Property PVInfoAsDataset() As DataSet
      Get
         Return _PVInfo_Dataset
      End Get
      Set(ByVal Value As DataSet)
         _PVInfo_Dataset = Value
      End Set
   End Property


   ''' <summary>
   ''' PVSearchParms is a structure, so the getter returns a copy. Changing a field on that copy
   ''' does nothing until the whole value is assigned back through the setter.
   ''' </summary>
   Public Property SearchParms() As PVSearchParms
      Get
         Return _SearchParms
      End Get
      Set(ByVal Value As PVSearchParms)
         _SearchParms = Value
      End Set
   End Property

   ''' <summary>
   ''' Reflects the last reply handler or AddPVDetailDataToGrid, whichever ran last.
   ''' </summary>
   Public ReadOnly Property RecordCount() As Integer
      Get
         Return _RecordCount
      End Get
   End Property

End Class
