' Runs the accounts-payable transaction search against the server and turns the fixed-width reply
' into APTransaction objects, then a DataSet, then an HTML-like table. Search serializes an
' APPTCDSearchParms and subscribes ProcessAPPTCDSearch and HandleTimeout to the shared socket
' callback. It sends the command and pumps Windows messages until one of those handlers clears
' _IsSearching and _IsProcessing. The parsed records land in the Shared _GetAPTransactionsResults
' and in _SearchData, and MakeSearchDataDataSet then rebuilds SearchDataAsDataset for
' SearchDataDatasetAsHtml to render. Status changes go out through UpdateStatus as fixed-width
' APPTCDUpdateItem pieces, and a Shared account-class control, set up per district, formats the
' account class of PO and CL rows.
Imports TELTANORSystem.Databases.GLDSYS
Imports TELTANORSystem.GUI.Libraries.POReqLookup
Imports System.Windows.Forms
Imports CybeLia.PCL010Manager
Imports TELTANORSystem
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.GUI
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures
Imports TELTANORSystem.GUI.Libraries
Imports TELTANORSystem.GUI.Controls
Imports CybeLia.GlobalServerCalls

Public Class APPTCDInfo

    Private Const C_OPTION_SEARCH As String = "05"
    ''' <summary>
    ''' Option code used both as the option of the search command and as the option
    ''' ProcessHeaderUpdate requires before it treats a reply as its own.
    ''' </summary>
    Private Const C_OPTION_RECORD As String = "01"
    ''' <summary>
    ''' Command code that ProcessHeaderUpdate requires, together with option C_OPTION_RECORD, before
    ''' it acts on a reply.
    ''' </summary>
    Private Const C_CMD_UPDATEHEADER As String = "12"

    ''' <summary>
    ''' Created lazily by the SearchParms property; Search takes its parameters as an argument and
    ''' does not read this field.
    ''' </summary>
    Private _SearchParms As APPTCDSearchParms
    ''' <summary>
    ''' Replaced after every search that reaches its end by MakeSearchDataDataSet. It holds one
    ''' table named APTransactions, and SearchDataDatasetAsHtml looks the table up by that name.
    ''' </summary>
    Private _SearchData_DataSet As New DataSet
    Private _APPTCDInfo_Dataset As New DataSet
    Private _Header() As APPTCDHeaderRecord
    Private _Detail() As APPTCDDetailRecord
    ''' <summary>
    ''' _IsSearching is true from the moment a search is set up until a reply, timeout or stop
    ''' clears it; _IsProcessing is true while a reply handler is working. Search spins on both
    ''' flags, so every path that ends a request must clear them or Search never returns.
    ''' </summary>
    Private _IsSearching As Boolean = False
    Private _IsUpdating As Boolean = False
    Private _IsProcessing As Boolean = False
    ''' <summary>
    ''' Written only by ProcessHeaderUpdate: true on reply status 03, false on 04, and left
    ''' unchanged by any other status.
    ''' </summary>
    Private _UpdateSucceeded As Boolean = False
    ''' <summary>
    ''' Count of records parsed from the last search reply; set to zero for an empty reply, an 04
    ''' reply or a parse failure.
    ''' </summary>
    Private _RecordCount As Integer = 0
    Private _district_batch_type As String = " "
    Private _WarrantNumbers As New Collection
    Private _CurrentCmd As String
    ''' <summary>
    ''' Parsed records of the last search. ProcessAPPTCDSearch assigns it only after every record
    ''' has parsed, and MakeSearchDataDataSet and AddDataToResultsGrid build their tables from it.
    ''' </summary>
    Public _SearchData() As APTransaction
    Public _APPTCDHeaderData As APPTCDHeaderRecord
    Public _APPTCDDetailData() As APPTCDDetailRecord
    Public _APPTCDPOSearchResults() As POReqLookup.Structures.SearchLayout
    Public _APPTCDCLSearchResults() As PayablesSearchResult
    Public _APPTCDPOHeaderData As APPTCDPOHeaderRecord
    Public _APPTCDPODetailData() As APPTCDPODetailRecord
    Public _APPTCDRCHeaderData As APPTCDRCHeaderRecord
    Public _APPTCDRCDetailData() As APPTCDRCDetailRecord
    Public strWarrentNo As String
    Friend frmAPPTCDColumnWidths() As Integer
    Friend frmAPPTCDColumnWidthsPO() As Integer
    Friend frmAPPTCDColumnWidthsCL() As Integer
    Friend ucApproveTransactionResultsColumnWidths() As Integer
    Friend ucApproveTransactionResultsColumnDisplayIndices() As Integer
    Friend frmAPPTCDSize As System.Drawing.Size
    Friend frmAPPTCDLocation As System.Drawing.Point
    Friend frmAPPTCDCLColumnWidths() As Integer
    ''' <summary>
    ''' Shared by all instances. The reply handler writes these and Search returns
    ''' _GetAPTransactionsResults after its wait; Search claims the global __ServerCallInProgress
    ''' flag before resetting them, so only one search fills them at a time.
    ''' </summary>
    Private Shared _GetAPTransactionsResult As APTransaction
    Private Shared _GetAPTransactionsResults() As APTransaction
    ''' <summary>
    ''' Receives strInfo from an 04 search reply; reset to empty at the start of each search.
    ''' </summary>
    Public Shared _GetAPTransactionsResultErrorMsg As String
    ''' <summary>
    ''' One account-class control shared by every instance. The constructor and the CurrDistrict
    ''' setter reconfigure it, and AcctClassHeaderText and FormattedAcctClass read from it.
    ''' </summary>
    Private Shared _AcctClassCtl As New TELTANORAccountClass
    ''' <summary>
    ''' Starts as the signed-in user's district when the type is first used; afterwards only the
    ''' CurrDistrict setter changes it.
    ''' </summary>
    Private Shared _CurrDistrict As String = TELTANORClass.UserDiNo

    ''' <summary>
    ''' Every new instance reconfigures the shared account-class control for the current district
    ''' and the signed-in user's year.
    ''' </summary>
    Public Sub New()
        ' A blank district skips the setup, so the shared control keeps whatever district it was
        ' last configured for.
        If Trim(_CurrDistrict) <> "" Then
            SetUpAccountClass(_AcctClassCtl, GetDistrict(_CurrDistrict, TELTANORClass.UserYear), False)
        End If
    End Sub

    Public Sub SaveSettings()
        If ucApproveTransactionResultsColumnWidths IsNot Nothing Then
            For i As Integer = 0 To ucApproveTransactionResultsColumnWidths.Length - 1
            Next
        End If
    End Sub

    Public Sub ApplySettings()
    End Sub
    ''' <summary>
    ''' The due-date status (XDueDateStatus) of one transaction of a batch of the user's district
    ''' and year, found by an APPTCD search of that batch and transaction type; statusDesc
    ''' receives its description. "" when the transaction is not found.
    ''' </summary>
    Public Shared Function GetStatusOfTransaction(ByVal batchNo As String, ByVal tnxType As String, ByVal tnxNo As String, ByRef statusDesc As String) As String
        ' Cleared first, so every early return leaves the caller with an empty description.
        statusDesc = ""
        ' Only district, year, batch and type are set. Status stays blank and no due-date range is
        ' given; Search sends the parameters without calling IsValid, so these gaps are not
        ' rejected.
        Dim parms As New APPTCDSearchParms
        With parms
            .DiNo = TELTANORClass.UserDiNo
            .Year = TELTANORClass.UserYear
            .BatchNo = batchNo
            .Status = ""
            .TnxTypes = tnxType
        End With
        ' Uses a fresh instance per call, so its own busy flags start false. Search returns
        ' Nothing when a stop is pending, when another call is running and DontWaitForServer is
        ' set, or on timeout, stop, error or an empty reply; in every such case this method
        ' returns an empty string.
        Dim found() As APTransaction = New APPTCDInfo().Search(EntryPoint._MySocketProxy, parms)
        If found Is Nothing Then Return ""
        For Each t As APTransaction In found
            ' Compares the type after trimming and the number with Val, so a stored '000123'
            ' matches a tnxNo of '123'. The first match wins, and entries left Nothing are
            ' skipped.
            If t IsNot Nothing AndAlso Trim(t.TnxType) = Trim(tnxType) AndAlso Val(t.TnxNo) = Val(tnxNo) Then
                Dim status As String = Trim(t.XDueDateStatus)
                statusDesc = DueDateStatusDesc(status)
                Return status
            End If
        Next
        Return ""
    End Function

    ''' <summary>
    ''' Trims and upper-cases the code before matching: ' h' gives 'Held for Payment Approval', and
    ''' a blank code counts as 'Entered'. Any unlisted code yields an empty string. AddDataRow uses
    ''' this text for the Due Date Status column, while APTransaction.GetStatusDescription matches
    ''' untrimmed codes and uses its own texts.
    ''' </summary>
    Public Shared Function DueDateStatusDesc(ByVal statuscode As String) As String
        Dim status As String = Trim(statuscode).ToUpper
        Select Case status
            Case "", "T"
                Return "Entered"
            Case "R"
                Return "Returned"
            Case "X"
                Return "Needs Approval (Any)"
            Case "N"
                Return "Held for Audit Approval"
            Case "A"
                Return "Approved for Audit"
            Case "H"
                Return "Held for Payment Approval"
            Case "P"
                Return "Approved for Payment"
            Case Else
                Return ""
        End Select
    End Function
    ''' <summary>
    ''' Can be replaced from outside. MakeSearchDataDataSet and AddDataToResultsGrid also replace
    ''' it, and the latter sets it to Nothing when loading fails.
    ''' </summary>
    Public Property SearchDataAsDataset() As DataSet
        Get
            Return _SearchData_DataSet
        End Get
        Set(ByVal value As DataSet)
            _SearchData_DataSet = value
        End Set
    End Property

    ''' <summary>
    ''' Builds an XML tree of header, body and table from the APTransactions table of
    ''' SearchDataAsDataset. The first row holds the column captions in teal cells with red, bold,
    ''' underlined text, and one row follows per DataRow. Each stage has its own empty Catch, so a
    ''' missing table or a Nothing dataset still yields a table that contains only an empty caption
    ''' row.
    ''' </summary>
    Public Function SearchDataDatasetAsHtml(Optional ByVal saveFilename As String = "") As String
        Dim rtn As String = ""
        Try
            Dim outputdoc As New Xml.XmlDocument
            Dim headernode As Xml.XmlElement = outputdoc.CreateElement("header")
            Dim bodynode As Xml.XmlElement = outputdoc.CreateElement("body")
            Dim tablenode As Xml.XmlElement = outputdoc.CreateElement("table")
            Dim fontnode As Xml.XmlElement = outputdoc.CreateElement("font")
            Dim rownode As Xml.XmlElement = outputdoc.CreateElement("tr")
            Dim colnode As Xml.XmlElement = outputdoc.CreateElement("td")
            Dim colcontent As Xml.XmlText = outputdoc.CreateTextNode("")
            Dim boldnode As Xml.XmlElement = outputdoc.CreateElement("b")
            Dim underlinenode As Xml.XmlElement = outputdoc.CreateElement("u")
            Dim redfontnode As Xml.XmlElement = outputdoc.CreateElement("font")
            Try
                ' The header element becomes the document root before it has children. Body and
                ' table are attached to it by reference further down, so they still appear in
                ' OuterXml.
                outputdoc.AppendChild(headernode)
            Catch ex As Exception
            End Try

            Try
                ' Fresh elements are created on each pass because an XmlElement can have only one
                ' parent. Appending a reused element would move it instead of adding another cell.
                For Each dc As DataColumn In SearchDataAsDataset.Tables("APTransactions").Columns
                    colnode = outputdoc.CreateElement("td")
                    colnode.SetAttribute("bgcolor", "teal")
                    redfontnode = outputdoc.CreateElement("font")
                    redfontnode.SetAttribute("color", "red")
                    boldnode = outputdoc.CreateElement("b")
                    underlinenode = outputdoc.CreateElement("u")
                    colcontent = outputdoc.CreateTextNode(dc.Caption)
                    underlinenode.AppendChild(colcontent)
                    boldnode.AppendChild(underlinenode)
                    redfontnode.AppendChild(boldnode)
                    colnode.AppendChild(redfontnode)
                    rownode.AppendChild(colnode)
                Next
            Catch ex As Exception
            End Try
            Try
                ' The caption row is attached before any data row, so it is always the table's
                ' first row.
                tablenode.AppendChild(rownode)
            Catch ex As Exception

            End Try
            Try
                For Each dr As DataRow In SearchDataAsDataset.Tables("APTransactions").Rows
                    rownode = outputdoc.CreateElement("tr")
                    For Each dc As DataColumn In SearchDataAsDataset.Tables("APTransactions").Columns
                        colnode = outputdoc.CreateElement("td")
                        ' A date column is shown through FormatTELTANORDateString only when its
                        ' text parses as a date and is not a zero date. A DBNull cell has empty
                        ' text, fails IsDate, and so becomes an empty cell.
                        If dc.DataType.Equals(System.Type.GetType("System.DateTime")) Then
                            Dim s As String = dr(dc.ColumnName).ToString
                            If IsDate(s) AndAlso Not isZeroDate(s) Then
                                colcontent = outputdoc.CreateTextNode(FormatTELTANORDateString(CDate(s)))
                            Else
                                colcontent = outputdoc.CreateTextNode("")
                            End If
                        Else
                            colcontent = outputdoc.CreateTextNode(dr(dc.ColumnName).ToString)
                        End If
                        colnode.AppendChild(colcontent)
                        rownode.AppendChild(colnode)
                    Next
                    tablenode.AppendChild(rownode)
                Next
            Catch ex As Exception

            End Try
            Try
                bodynode.AppendChild(tablenode)
                headernode.AppendChild(bodynode)
            Catch ex As Exception

            End Try

            ' The XML is captured before saving, so if Save throws, the outer Catch swallows the
            ' error and the XML is still returned.
            rtn = outputdoc.OuterXml
            ' With the default empty saveFilename, the markup is only returned and nothing is
            ' written to disk.
            If saveFilename <> "" Then
                outputdoc.Save(saveFilename)
            End If

        Catch ex As Exception

        End Try
        Return rtn
    End Function

    ''' <summary>
    ''' Visual Basic structures cannot declare a parameterless Sub New, so each record wrapper takes
    ''' an ignored dummy string in order to create its inner record. A wrapper made without that
    ''' constructor keeps the field at its default value.
    ''' </summary>
    Public Structure APPTCDHeaderRecord
        Dim APPTCDHeader As D_AP_HEADER
        Public Sub New(ByVal dummy As String)
            APPTCDHeader = New D_AP_HEADER("New")
        End Sub
    End Structure

    Public Structure APPTCDDetailRecord
        Dim APPTCDDetail As D_AP_DETAIL
        Public Sub New(ByVal dummy As String)
            APPTCDDetail = New D_AP_DETAIL("New")
        End Sub
    End Structure

    Public Structure APPTCDPOHeaderRecord
        Dim APPTCDPOHeader As PO_HEADER
        Public Sub New(ByVal dummy As String)
            APPTCDPOHeader = New PO_HEADER("New")
        End Sub
    End Structure

    Public Structure APPTCDPODetailRecord
        ''' <summary>
        ''' Unlike the other wrappers, the PO detail wraps an AccountClassInfo that is built with no
        ''' argument.
        ''' </summary>
        Dim APPTCDPODetail As PurchaseOrderInfo.AccountClassInfo
        Public Sub New(ByVal dummy As String)
            APPTCDPODetail = New PurchaseOrderInfo.AccountClassInfo()
        End Sub
    End Structure

    Public Structure APPTCDRCHeaderRecord
        Dim APPTCDRCHeader As RC_HEADER
        Public Sub New(ByVal dummy As String)
            APPTCDRCHeader = New RC_HEADER("New")
        End Sub
    End Structure

    Public Structure APPTCDRCDetailRecord
        Dim APPTCDRCDetail As REV_CASH
        Public Sub New(ByVal dummy As String)
            APPTCDRCDetail = New REV_CASH("New")
        End Sub
    End Structure
    Public ReadOnly Property SearchParms() As APPTCDSearchParms
        Get
            ' Created on first read and then reused, so settings made through this property
            ' persist on the instance.
            If _SearchParms Is Nothing Then _SearchParms = New APPTCDSearchParms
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

    Private Class APPTCDHeaderUpdate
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
                Return CoreRoutines.GetFixedLengthString(_District, 2, "0", False)
            End Get
            Set(ByVal value As String)
                ' PadLeft with '0' followed by Substring(0, 2) keeps the leftmost two characters:
                ' '7' becomes '07' and '123' becomes '12'. A Nothing value throws here, as it does
                ' in every setter of this class.
                _District = value.PadLeft(2, "0").Substring(0, 2)
            End Set
        End Property

        Public Property FiscalYear() As String
            Get
                Return _FiscalYear.PadLeft(2, "0").Substring(0, 2)
            End Get
            Set(ByVal value As String)
                _FiscalYear = value.PadLeft(2, "0").Substring(0, 2)
            End Set
        End Property

        Public Property TransactionType() As String
            Get
                Return _TransactionType.PadRight(2, " ").Substring(0, 2)
            End Get
            Set(ByVal value As String)
                ' Text fields are padded on the right with spaces, so 'P' is stored as 'P '.
                _TransactionType = value.PadRight(2, " ").Substring(0, 2)
            End Set
        End Property

        Public Property TransactionNumber() As String
            Get
                Return _TransactionNumber.PadLeft(6, "0").Substring(0, 6)
            End Get
            Set(ByVal value As String)
                ' '42' becomes '000042'. A longer value such as '1234567' is cut to its first six
                ' characters, '123456', not its last six.
                _TransactionNumber = value.PadLeft(6, "0").Substring(0, 6)
            End Set
        End Property

        Public Property LineNumber() As String
            Get
                Return _LineNumber.PadLeft(4, "0").Substring(0, 4)
            End Get
            Set(ByVal value As String)
                _LineNumber = value.PadLeft(4, "0").Substring(0, 4)
            End Set
        End Property

        Public Property RecordNumber() As String
            Get
                Return _RecordNumber.PadLeft(9, "0").Substring(0, 9)
            End Get
            Set(ByVal value As String)
                ' Nine characters, zero-filled on the left: '1' becomes '000000001'.
                _RecordNumber = value.PadLeft(9, "0").Substring(0, 9)
            End Set
        End Property

        Public Property TransactionOption() As String
            Get
                Return _TransactionOption.PadRight(1, " ").Substring(0, 1)
            End Get
            Set(ByVal value As String)
                ' A single character; an empty value becomes one space.
                _TransactionOption = value.PadRight(1, " ").Substring(0, 1)
            End Set
        End Property

        Public Property OriginalBatchNumber() As String
            Get
                Return _OriginalBatchNumber.PadLeft(4, "0").Substring(0, 4)
            End Get
            Set(ByVal value As String)
                _OriginalBatchNumber = value.PadLeft(4, "0").Substring(0, 4)
            End Set
        End Property

        Public Property NewBatchNumber() As String
            Get
                Return _NewBatchNumber.PadLeft(4, "0").Substring(0, 4)
            End Get
            Set(ByVal value As String)
                _NewBatchNumber = value.PadLeft(4, "0").Substring(0, 4)
            End Set
        End Property

        ''' <summary>
        ''' Appends the nine fields in record order through their getters, giving 2+2+2+6+4+9+1+4+4
        ''' = 34 characters.
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim s As New System.Text.StringBuilder(33)
            s.Append(District)
            s.Append(FiscalYear)
            s.Append(TransactionType)
            s.Append(TransactionNumber)
            s.Append(LineNumber)
            s.Append(RecordNumber)
            s.Append(TransactionOption)
            s.Append(OriginalBatchNumber)
            s.Append(NewBatchNumber)
            Return s.ToString
        End Function

    End Class

    Public Enum APPTCDHeaderUpdateOptions
        Hold = 0
        Move = 1
        UnHold = 2
    End Enum


    ''' <summary>
    ''' Called when the socket callback reports a server timeout. It detaches every reply handler
    ''' this class attaches, then itself, and clears both busy flags, so Search's wait loops end
    ''' with the results still Nothing. RemoveHandler does nothing for a handler that is not
    ''' attached, so removing all three works whichever request was pending.
    ''' </summary>
    Private Sub HandleTimeout(ByVal sender As Object)
        Try
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessAPPTCDSearch
            Console.WriteLine("HandleTimeout: RemoveHandler ProcessAPPTCDSearch")
            RemoveHandler _SCB.NotifyProgress, AddressOf ProcessAPPTCDSearchProgress
            Console.WriteLine("HandleTimeout: RemoveHandler ProcessAPPTCDSearchProgress")
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessHeaderUpdate
            Console.WriteLine("HandleTimeout: RemoveHandler ProcessHeaderUpdate")
        Catch ex As Exception
            Console.WriteLine(ex.Message)
        End Try
        ' Kept in its own Try, so a failure while removing the reply handlers still detaches the
        ' timeout handler.
        Try
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
            Console.WriteLine("HandleTimeout: RemoveHandler HandleTimeout")
        Catch ex As Exception
            Console.WriteLine(ex.Message)
        End Try
        ' Clearing these flags releases Search from its loops; the status bar then reports the
        ' timeout.
        _IsSearching = False
        _IsProcessing = False
        Console.WriteLine("HandleTimeout: _IsSearching = False")
        Console.WriteLine("HandleTimeout: _IsProcessing = False")
        _mainForm.DisplayStatus("Server timed out", "", False, False)
    End Sub

    ''' <summary>
    ''' Shows each progress report from the socket callback on the main form's status bar; any
    ''' display error is ignored.
    ''' </summary>
    Private Sub ProcessAPPTCDSearchProgress(ByVal sender As Object, ByVal progress As MySocketCallBack.SearchProgressReport)
        Try
            _mainForm.DisplayStatus(progress.ToString, "", False, False)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Reply handler for the header update. Every subscribed handler sees every reply on the shared
    ''' callback, so replies that are not command C_CMD_UPDATEHEADER with option C_OPTION_RECORD are
    ''' ignored.
    ''' </summary>
    Private Sub ProcessHeaderUpdate(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)

        If MH.strCmd = C_CMD_UPDATEHEADER And MH.strOption = C_OPTION_RECORD Then
            Console.WriteLine("ProcessHeaderUpdate")
            _IsProcessing = True
            Console.WriteLine("ProcessHeaderUpdate: _IsProcessing = True")
            _IsUpdating = False
            Console.WriteLine("ProcessHeaderUpdate: _IsUpdating = False")

            ' Detaches itself and the timeout handler before reading the status, so later replies
            ' or timeouts are not routed here for a request that has finished.
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessHeaderUpdate
            Console.WriteLine("ProcessHeaderUpdate: RemoveHandler ProcessHeaderUpdate")
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
            Console.WriteLine("ProcessHeaderUpdate: RemoveHandler HandleTimeout")

            ' Only statuses 03 and 04 are acted on. A failure puts strInfo on the status bar after
            ' 'Update Failed: '.
            Select Case MH.strStatus
                Case "03"
                    _UpdateSucceeded = True
                Case "04"
                    _UpdateSucceeded = False
                    _mainForm.DisplayStatus("Update Failed: " & strInfo, "", False, False)
            End Select
            Console.WriteLine("ProcessHeaderUpdate: Processing complete...")
            _IsProcessing = False
            Console.WriteLine("ProcessHeaderUpdate: _IsProcessing = False")
        End If
    End Sub


    ''' <summary>
    ''' Rebuilds SearchDataAsDataset from _SearchData with a new APTransactions table, skipping
    ''' entries whose Status reads as Nothing. Any exception, including _SearchData being Nothing,
    ''' writes the error to the console and sets the dataset to Nothing. Unlike the dataset from
    ''' MakeSearchDataDataSet, this one gets no name.
    ''' </summary>
    Private Sub AddDataToResultsGrid(Optional ByVal PO As Boolean = False, Optional ByVal CL As Boolean = False)
        Dim PayDT As DataTable = New DataTable
        Try
            _SearchData_DataSet = New DataSet
            PayDT = APTransaction.NewDataTable
            For I As Integer = 0 To _SearchData.Length - 1
                If _SearchData(I).Status IsNot Nothing Then
                    _SearchData(I).AddDataRow(PayDT)
                End If
            Next
            ' AcceptChanges marks the loaded rows as unchanged, so only later edits count as
            ' pending changes.
            PayDT.AcceptChanges()
            _SearchData_DataSet.Tables.Add(PayDT)
        Catch
            Console.WriteLine("Problems loading ap payment dataset!!! err.desc" & Err.Description)
            _SearchData_DataSet = Nothing
        End Try
    End Sub


#Region "GLD.AP.GENERAL.14.04  Update AP Payment Transaction HEADER record(s)"
    ''' <summary>
    ''' Sends the update items through APPTCDUpdate on the shared socket proxy and treats only
    ''' status 03 as success. Any other status shows _APPTCDUpdateResultErrorMsg and puts it into
    ''' resultOut after 'Update failed' and a line break. The raw status is returned so the caller
    ''' can branch on it.
    ''' </summary>
    Public Shared Function UpdateStatus(ByVal updateset() As APPTCDUpdateItem, ByRef resultOut As String) As String
        Dim strStatus As String = APPTCDUpdate(_MySocketProxy, updateset)
        If strStatus <> "03" Then
            _mainForm.DisplayStatus(_APPTCDUpdateResultErrorMsg, "", False, False)
            resultOut = "Update failed" & vbCrLf & _APPTCDUpdateResultErrorMsg
        Else
            _mainForm.DisplayStatus("Update successful!", "", False, False)
            resultOut = "Update successful"
        End If
        Return strStatus
    End Function

    ''' <summary>
    ''' The pieces of an APPTCDUpdateItem, as the callstatus of its AsString and Length: 1 the
    ''' APPTCD header piece (district, year, new status), 2 the APPTTRAN record piece.
    ''' </summary>
    Public Enum APPTCDUpdateSections As Integer
        APPTCD = 1
        APPTTRAN = 2
    End Enum

    ''' <summary>
    ''' One status change, written as two fixed-width pieces chosen by an APPTCDUpdateSections value
    ''' passed to AsString and Length. Setters store values raw and getters trim and fit them to
    ''' width, so stored values may carry any spacing.
    ''' </summary>
    Public Class APPTCDUpdateItem
        Private Const _C_DI_LEN As Integer = 3
        Private Const _C_YR_LEN As Integer = 4
        Private Const _C_TNXTYPE_LEN As Integer = 2
        Private Const _C_TNXNO_LEN As Integer = 6
        Private Const _C_CURRSTATUS_LEN As Integer = 1
        Private Const _C_NEWSTATUS_LEN As Integer = 1
        Private Const _C_RECORDNO_LEN As Integer = 9

        Private _Di As String = ""
        Private _Yr As String = ""
        Private _TnxType As String = ""
        Private _TnxNo As String = ""
        Private _CurrStatus As String = ""
        Private _NewStatus As String = ""
        Private _RecordNo As String = ""

        ''' <summary>
        ''' Widths come from the constants: 3 + 4 + 1 = 8 for the APPTCD piece and 2 + 6 + 9 = 17
        ''' for the APPTTRAN piece. Any other value gives 0.
        ''' </summary>
        Public Function Length(ByVal callstatus As Integer) As Integer
            Select Case callstatus
                Case APPTCDUpdateSections.APPTCD
                    Return _C_DI_LEN + _C_YR_LEN + _C_NEWSTATUS_LEN
                Case APPTCDUpdateSections.APPTTRAN
                    Return _C_TNXTYPE_LEN + _C_TNXNO_LEN + _C_RECORDNO_LEN
                Case Else
                    Return 0
            End Select
        End Function

        Public Property Di() As String
            Get
                Return CoreRoutines.GetFixedLengthString(Trim(_Di), _C_DI_LEN, "0", False)
            End Get
            Set(ByVal value As String)
                _Di = value
            End Set
        End Property

        Public Property Yr() As String
            Get
                ' Expanded by GetFullYear rather than padded; the APPTCD piece reserves four
                ' characters for it.
                Return GetFullYear(Trim(_Yr))
            End Get
            Set(ByVal value As String)
                _Yr = value
            End Set
        End Property

        Public Property TnxType() As String
            Get
                Return CoreRoutines.GetFixedLengthString(Trim(_TnxType), _C_TNXTYPE_LEN, " ", True)
            End Get
            Set(ByVal value As String)
                _TnxType = value
            End Set
        End Property

        Public Property TnxNo() As String
            Get
                Return CoreRoutines.GetFixedLengthString(Trim(_TnxNo), _C_TNXNO_LEN, "0", False)
            End Get
            Set(ByVal value As String)
                _TnxNo = value
            End Set
        End Property

        Public Property CurrStatus() As String
            Get
                Return CoreRoutines.GetFixedLengthString(Trim(_CurrStatus), _C_CURRSTATUS_LEN, " ", True)
            End Get
            Set(ByVal value As String)
                _CurrStatus = value
            End Set
        End Property

        Public Property NewStatus() As String
            Get
                Return CoreRoutines.GetFixedLengthString(Trim(_NewStatus), _C_NEWSTATUS_LEN, " ", True)
            End Get
            Set(ByVal value As String)
                _NewStatus = value
            End Set
        End Property

        Public Property RecordNo() As String
            Get
                ' Compares against the fitted TnxType, so a type stored as ' PO ' still matches.
                ' PO and CL record numbers are filled with '0', and every other type is filled
                ' with spaces.
                Select Case TnxType
                    Case "PO", "CL"
                        Return CoreRoutines.GetFixedLengthString(Trim(_RecordNo), _C_RECORDNO_LEN, "0", False)
                    Case Else
                        Return CoreRoutines.GetFixedLengthString(Trim(_RecordNo), _C_RECORDNO_LEN, " ", True)
                End Select
            End Get
            Set(ByVal value As String)
                _RecordNo = value
            End Set
        End Property

        ''' <summary>
        ''' Piece 1 joins district, year and new status; piece 2 joins type, transaction number and
        ''' record number. Value 3 returns the literal 'Done' and any other value an empty string.
        ''' </summary>
        Public Function AsString(ByVal callstatus As Integer) As String
            Select Case callstatus
                Case APPTCDUpdateSections.APPTCD
                    Dim s As New System.Text.StringBuilder(_C_DI_LEN + _C_YR_LEN + _C_NEWSTATUS_LEN)
                    s.Append(Di)
                    s.Append(Yr)
                    s.Append(NewStatus)
                    Return s.ToString
                Case APPTCDUpdateSections.APPTTRAN
                    Dim s As New System.Text.StringBuilder(_C_TNXTYPE_LEN + _C_TNXNO_LEN + _C_RECORDNO_LEN)
                    s.Append(TnxType)
                    s.Append(TnxNo)
                    s.Append(RecordNo)
                    Return s.ToString
                Case 3
                    Return "Done"
                Case Else
                    Return ""
            End Select
        End Function

    End Class

    ''' <summary>
    ''' True while the user's stop of a search is pending: no new search is started until a reply
    ''' or a new search command clears __StopSearching.
    ''' </summary>
    Private Function __stopBeingCalled() As Boolean
        Return __StopSearching
    End Function

    ''' <summary>
    ''' Runs one search synchronously on the UI thread by pumping messages and returns the parsed
    ''' transactions. It returns Nothing when a stop is pending or another call is running and
    ''' waiting is not allowed. It also returns Nothing after a timeout, stop, exception, 04 reply
    ''' or empty reply. Every path that gets past the early exits rebuilds SearchDataAsDataset,
    ''' including the failure paths.
    ''' </summary>
    Public Function Search(ByRef SearchSocket As TELTANORSocketProxy, ByVal parms As APPTCDSearchParms) As APTransaction()
        ' Makes every Exit Function below return Nothing.
        Search = Nothing
        Const callingFunctionString As String = "APPTCDInfo.Search GLD.AP.GENERAL.14.01.00"
        If __stopBeingCalled() Then
            Exit Function
        End If
        If __ServerCallInProgress Then
            ' With DontWaitForServer set, or when this instance's own search is the one running,
            ' the search returns Nothing instead of waiting.
            If DontWaitForServer OrElse _IsSearching OrElse _IsProcessing Then
                Exit Function
            End If
            ServerCallInProgressLogger(callingFunctionString & " waiting for an in-progress server call to complete", False, True)
            ' DoEvents keeps the form responsive and lets the other call finish and clear the
            ' flag. Other UI events can also run re-entrantly inside this loop.
            While __ServerCallInProgress
                Application.DoEvents()
            End While
            ServerCallInProgressLogger(callingFunctionString & " is OK to continue", False, True)
        End If

        ' Claims the global flag before any shared state is touched; every later path, including
        ' the guard just below, releases it again.
        __ServerCallInProgress = True
        ServerCallInProgressLogger(callingFunctionString, True, False)
        ' A second guard, for an instance that is still busy with an earlier search of its own.
        If _IsProcessing Or _IsSearching Then
            __ServerCallInProgress = False
            ServerCallInProgressLogger(callingFunctionString, False, False)
            Return Nothing
        End If
        Dim mydata As String = parms.AsString
        ' The callback caches every record packet until the reply is complete. The cache is reset
        ' so records from an earlier request are not mixed in, and status display is suppressed
        ' meanwhile.
        _SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
        _SCB.ResetRecords()
        _SCB.SuppressStatus = True
        Dim SN As TELTANORDataStructures.ServerTaskInfo
        Dim SC As TELTANORDataStructures.ServerCommandInfo
        Try
            ' Removing before adding keeps exactly one subscription even if an earlier search left
            ' the handlers attached. A doubled subscription would run the handler twice for one
            ' reply.
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessAPPTCDSearch
            AddHandler _SCB.NotifyReceiveComplete, AddressOf ProcessAPPTCDSearch
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
            AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
            _IsProcessing = False
            ' Raised before the command goes out. Setting it after SendCommand could overwrite the
            ' False written by a reply that was already handled, which would leave the loop below
            ' waiting.
            _IsSearching = True
            ' The shared results are reset here, so a timeout, stop or 04 reply leaves them
            ' Nothing instead of returning an earlier search's records.
            _SearchData = Nothing
            _GetAPTransactionsResults = Nothing
            _GetAPTransactionsResult = Nothing
            _GetAPTransactionsResultErrorMsg = ""
            SN = New TELTANORDataStructures.ServerTaskInfo("GLD", "AP", "GENERAL")
            ' Command 14 with option C_OPTION_RECORD under task GLD.AP.GENERAL;
            ' ProcessAPPTCDSearch matches the reply on the same codes. The payload is the string
            ' built by APPTCDSearchParms.AsString.
            SC = New TELTANORDataStructures.ServerCommandInfo(SN, "14", C_OPTION_RECORD, "00", "N", mydata)
            SearchSocket.SendCommand(SN, SC)

            ' Waits for ProcessAPPTCDSearch or HandleTimeout to clear _IsSearching. A pending user
            ' stop ends the wait early and detaches both handlers, so a late reply is not parsed
            ' into the results.
            While _IsSearching
                Application.DoEvents()
                If __StopSearching Then
                    _IsSearching = False
                    _IsProcessing = False
                    RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessAPPTCDSearch
                    RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
                End If
            End While
            ' ProcessAPPTCDSearch raises _IsProcessing before it clears _IsSearching, so this loop
            ' waits until parsing has finished.
            While _IsProcessing
                Application.DoEvents()
            End While
        Catch ex As Exception
            ' An exception leaves both flags clear and both handlers detached, so the next search
            ' starts from a clean subscription.
            _IsSearching = False
            _IsProcessing = False
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessAPPTCDSearch
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Finally
            __ServerCallInProgress = False
            ServerCallInProgressLogger(callingFunctionString, False, False)
        End Try
        ' Runs after the global flag is released and builds the dataset from whatever this call
        ' produced, possibly nothing.
        MakeSearchDataDataSet()
        Return _GetAPTransactionsResults
    End Function

    Private Sub ProcessAPPTCDSearch(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
        ' Only a reply whose application, module, task, command and option join to this value is
        ' handled; any other reply on the shared callback passes through untouched. The handler
        ' detaches itself and the timeout handler at once, so a search is handled only once.
        Dim tasksCmdOpt As String = "GLD.AP.GENERAL.14.01"
        ' ==================================================================================
        '    SEARCH RECORD - find the record(s) they requested
        ' ==================================================================================
        If (Trim(MH.strTask_App) & "." & Trim(MH.strTask_Module) & "." & Trim(MH.strTask_Task) & "." & _
            MH.strCmd & "." & MH.strOption) = tasksCmdOpt AndAlso _
            (MH.strCmd = "14" Or MH.strOption = C_OPTION_RECORD) Then
            Try
                _IsProcessing = True
                _IsSearching = False
                RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessAPPTCDSearch
                RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
                Dim Records() As String = _SCB.Records ' read the records from the caching mechanism
                Select Case MH.strStatus
                    Case "03"   ' Success - record(s) were found. Otherwise "04" error.
                        '------ Now parse each record, storing each into its own slot in the _GetAPTransactionsResults array
                        If Records(0) Is Nothing Then
                            ' A success with no cached records leaves the results Nothing, because
                            ' Search reset them. The Finally still clears _IsProcessing after the
                            ' Exit Sub below. An empty Records array throws in the test above
                            ' instead and reaches the Catch, with the same outcome.
                            _RecordCount = 0
                            Exit Sub
                        End If
                        ' SplitRecords cuts the cached packets into records of the size the reply
                        ' header reports. FromString then reads 212 characters from each record.
                        Dim RecSplit() As String = SplitRecords(Records, CInt(MH.strRec_Size), False)
                        _RecordCount = RecSplit.Length
                        ReDim _GetAPTransactionsResults(RecSplit.Length - 1)
                        For I As Integer = 0 To RecSplit.Length - 1
                            ' A new instance is needed for each record, because FromString fills
                            ' and returns the same object. Reusing one instance would put the same
                            ' transaction in every slot.
                            _GetAPTransactionsResult = New APTransaction
                            _GetAPTransactionsResult = _GetAPTransactionsResult.FromString(RecSplit(I))
                            ' An exception from FromString ends the loop. The results are cleared,
                            ' and _SearchData is not set.
                            _GetAPTransactionsResults(I) = _GetAPTransactionsResult
                        Next
                        _SearchData = _GetAPTransactionsResults
                    Case "04"   ' ERRORed
                        _GetAPTransactionsResultErrorMsg = strInfo
                        ' Error - nothing found.
                        _RecordCount = 0
                End Select
            Catch
                _GetAPTransactionsResults = Nothing
                _RecordCount = 0
            Finally
                ' Cleared on every path, including the Exit Sub above; this is what releases
                ' Search's second wait loop.
                _IsProcessing = False
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Replaces SearchDataAsDataset with a dataset named APTransactionsDataSet holding one
    ''' APTransactions table. The table is empty when there are no results. If a row throws, for
    ''' example on a Nothing entry, the table keeps the rows already added.
    ''' </summary>
    Private Sub MakeSearchDataDataSet()
        Dim APTransactionsDT As New DataTable
        Try
            APTransactionsDT = APTransaction.NewDataTable
            If _SearchData Is Nothing OrElse _SearchData.Length = 0 Then Exit Try
            For Each apt As APTransaction In _SearchData
                apt.AddDataRow(APTransactionsDT)
            Next
        Catch ex As Exception
        Finally
            _SearchData_DataSet = New DataSet("APTransactionsDataSet")
            _SearchData_DataSet.Tables.Add(APTransactionsDT)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the search payload. AsString writes district 3, year, batch 4, the from and to due
    ''' dates as CCYYMMDD or eight spaces each, status 1 and the type list 20, in that order.
    ''' Setters keep raw values and the getters fit them to width.
    ''' </summary>
    Public Class APPTCDSearchParms
        Private Const _C_DINO_LEN As Integer = 3
        Private Const _C_YEAR_LEN As Integer = 4
        Private Const _C_BatchNO_LEN As Integer = 4
        Private Const _C_STATUS_LEN As Integer = 1
        ' 2 char X 10 (A/P, A/R, PC, RC, LB, CM, PO, REQ, CL, TF)
        Private Const _C_TNXTYPES_LEN As Integer = 20

        Private _DiNo As String = ""
        Private _Year As String = ""
        Private _BatchNo As String = ""
        Private _DueDateFrom As Date
        Private _DueDateTo As Date
        Private _Status As String = ""
        Private _TnxTypes As String = ""

        Public Property DiNo() As String
            Get
                Return CoreRoutines.GetFixedLengthString(Trim(_DiNo), _C_DINO_LEN, "0", False)

            End Get
            Set(ByVal value As String)
                _DiNo = value
            End Set
        End Property

        Public Property Year() As String
            Get
                Return GetFullYear(_Year)
            End Get
            Set(ByVal value As String)
                _Year = value
            End Set
        End Property

        Public Property BatchNo() As String
            Get
                ' A blank batch is sent as four spaces rather than as a zero-filled number.
                If Trim(_BatchNo) = "" Then
                    Return Space(_C_BatchNO_LEN)
                End If
                Return CoreRoutines.GetFixedLengthString(Trim(_BatchNo), _C_BatchNO_LEN, "0", False)
            End Get
            Set(ByVal value As String)
                _BatchNo = value
            End Set
        End Property

        Public Property DueDateFrom() As Date
            Get
                Return _DueDateFrom
            End Get
            Set(ByVal value As Date)
                _DueDateFrom = value
            End Set
        End Property

        Public Property DueDateTo() As Date
            Get
                Return _DueDateTo
            End Get
            Set(ByVal value As Date)
                _DueDateTo = value
            End Set
        End Property

        Public Property Status() As String
            Get
                Return CoreRoutines.GetFixedLengthString(Trim(_Status), _C_STATUS_LEN, " ", True)
            End Get
            Set(ByVal value As String)
                _Status = value
            End Set
        End Property

        Public Property TnxTypes() As String
            Get
                Return CoreRoutines.GetFixedLengthString(Trim(_TnxTypes), _C_TNXTYPES_LEN, " ", True)
            End Get
            Set(ByVal value As String)
                _TnxTypes = value
            End Set
        End Property

        ''' <summary>
        ''' Appends a message for each missing field to msg and reports valid only when msg ends up
        ''' empty, so any text the caller passes in makes it fail. Blank Status and TnxTypes come
        ''' back from their getters as spaces, which is why they are trimmed before the test.
        ''' </summary>
        Public Function IsValid(Optional ByRef msg As String = "") As Boolean
            If Trim(BatchNo) = "" Then
                msg &= "Batch number is missing.  "
            End If
            If Trim(TnxTypes) = "" Then
                msg &= "No transaction type selected.  "
            End If
            If Trim(Status) = "" Then
                msg &= "No status selected.  "
            End If
            If isZeroDate(DueDateFrom) AndAlso isZeroDate(DueDateTo) Then
                msg &= "Due Date range is required.  "
            End If
            ' Side effect: a From date given alone becomes a one-day range by being copied into
            ' DueDateTo, so AsString later sends the same date twice.
            If Not isZeroDate(DueDateFrom) AndAlso isZeroDate(DueDateTo) Then
                DueDateTo = DueDateFrom
            End If
            If isZeroDate(DueDateFrom) AndAlso Not isZeroDate(DueDateTo) Then
                msg &= "'Due Date From' cannot be blank if 'Due Date To' has been entered.  "
            End If
            Return msg = ""
        End Function

        Public Function AsString() As String
            Dim s As New System.Text.StringBuilder
            s.Append(DiNo)
            s.Append(Year)
            s.Append(BatchNo)
            ' Zero dates are sent as eight spaces, so the status and type fields keep their
            ' offsets whether or not a date is set.
            If isZeroDate(DueDateFrom) Then
                s.Append(Space(8))
            Else
                s.Append(getCCYYMMDDStringFromDate(DueDateFrom))
            End If
            If isZeroDate(DueDateTo) Then
                s.Append(Space(8))
            Else
                s.Append(getCCYYMMDDStringFromDate(DueDateTo))
            End If
            s.Append(Status)
            s.Append(TnxTypes)
            Return s.ToString
        End Function

    End Class

    ' APTransactions 
    Public Class APTransaction
        ' Record Structure -----------------------------
        Private Const _C_TNXTYPE_LEN As Integer = 2
        ''' <summary>
        ''' Widths of the 212-character reply record, in the order FromString reads them. Summing
        ''' gives the 1-based positions: Status is character 101, Amount runs from 102 to 114, and
        ''' RecordNo from 204 to 212.
        ''' </summary>
        Private Const _C_TNXNO_LEN As Integer = 6
        Private Const _C_TNXDATE_LEN As Integer = 8
        Private Const _C_DESCRIPTION_LEN As Integer = 30
        Private Const _C_LINENO_LEN As Integer = 4
        Private Const _C_ACCTCLASS_LEN As Integer = 50
        Private Const _C_STATUS_LEN As Integer = 1
        Private Const _C_AMOUNT_LEN As Integer = 13
        Private Const _C_LIQ_LEN As Integer = 13
        Private Const _C_VENDORNO_LEN As Integer = 6
        Private Const _C_VENDORNAME_LEN As Integer = 30
        Private Const _C_PAYMENTDUEDATE_LEN As Integer = 8
        Private Const _C_UAMOUNT_LEN As Integer = 13
        Private Const _C_XDUEDATESTATUS_LEN As Integer = 1
        Private Const _C_AUDITID_LEN As Integer = 4
        Private Const _C_AUDITDATE_LEN As Integer = 8
        Private Const _C_AUDITTIME_LEN As Integer = 6
        Private Const _C_RECORDNO_LEN As Integer = 9

        Private _TnxType As String = ""
        Private _TnxNo As String = ""
        Private _TnxDate As Date
        Private _Description As String
        Private _LineNo As String
        Private _AcctClass As String = ""
        Private _Status As String = ""
        Private _Amount As Decimal
        Private _Liq As Decimal
        Private _VendorNo As String = ""
        Private _VendorName As String = ""
        Private _PaymentDueDate As Date
        Private _UAmount As Decimal
        Private _XDueDateStatus As String
        Private _AuditID As String = ""
        Private _AuditDate As Date
        Private _AuditTime As String = ""
        Private _RecordNo As String = ""

        ''' <summary>
        ''' Creates the APTransactions table. AddDataRow writes to its column names, and
        ''' SearchDataDatasetAsHtml uses its captions as the heading row, with columns in the order
        ''' they are added here.
        ''' </summary>
        Public Shared Function NewDataTable() As DataTable
            Dim APTransactionsDT As DataTable = New DataTable("APTransactions")
            Try
                ' Selection column of type Boolean; AddDataRow sets it to True on every row.
                Dim dc As New DataColumn("colChangeStatus", Type.GetType("System.Boolean"))
                dc.Caption = "Change Status"
                APTransactionsDT.Columns.Add(dc)

                dc = New DataColumn("colTnxType", Type.GetType("System.String"))
                dc.Caption = "TNX Type"
                APTransactionsDT.Columns.Add(dc)

                dc = New DataColumn("colTnxNo", Type.GetType("System.String"))
                dc.Caption = "TNX No"
                APTransactionsDT.Columns.Add(dc)

                dc = New DataColumn("colTnxDate", Type.GetType("System.DateTime"))
                dc.Caption = "Invoice Date"
                APTransactionsDT.Columns.Add(dc)

                dc = New DataColumn("colDescription", Type.GetType("System.String"))
                dc.Caption = "Description"
                APTransactionsDT.Columns.Add(dc)

                dc = New DataColumn("colLineNo", Type.GetType("System.String"))
                dc.Caption = "Line No"
                APTransactionsDT.Columns.Add(dc)

                dc = New DataColumn("colAcctClass", Type.GetType("System.String"))
                dc.Caption = "Account Class"
                APTransactionsDT.Columns.Add(dc)

                dc = New DataColumn("colStatus", Type.GetType("System.String"))
                dc.Caption = "Status"
                APTransactionsDT.Columns.Add(dc)

                dc = New DataColumn("colAmount", Type.GetType("System.Decimal"))
                dc.Caption = "Amount"
                APTransactionsDT.Columns.Add(dc)

                dc = New DataColumn("colLiq", Type.GetType("System.Decimal"))
                dc.Caption = "Liquidated"
                APTransactionsDT.Columns.Add(dc)

                dc = New DataColumn("colUAmount", Type.GetType("System.Decimal"))
                dc.Caption = "Use Tax"
                APTransactionsDT.Columns.Add(dc)

                dc = New DataColumn("colVendorNo", Type.GetType("System.String"))
                dc.Caption = "Vendor No"
                APTransactionsDT.Columns.Add(dc)

                dc = New DataColumn("colVendorName", Type.GetType("System.String"))
                dc.Caption = "Vendor Name"
                APTransactionsDT.Columns.Add(dc)

                dc = New DataColumn("colPaymentDueDate", Type.GetType("System.DateTime"))
                dc.Caption = "Due Date"
                APTransactionsDT.Columns.Add(dc)

                dc = New DataColumn("colXDueDateStatus", Type.GetType("System.String"))
                dc.Caption = "Due Date Status"
                APTransactionsDT.Columns.Add(dc)

                dc = New DataColumn("colAuditID", Type.GetType("System.String"))
                dc.Caption = "Audit ID"
                APTransactionsDT.Columns.Add(dc)

                dc = New DataColumn("colAuditDate", Type.GetType("System.DateTime"))
                dc.Caption = "Audit Date"
                APTransactionsDT.Columns.Add(dc)

                dc = New DataColumn("colAuditTime", Type.GetType("System.String"))
                dc.Caption = "Audit Time"
                APTransactionsDT.Columns.Add(dc)

                dc = New DataColumn("colRecordNo", Type.GetType("System.String"))
                dc.Caption = "Record No"
                APTransactionsDT.Columns.Add(dc)

            Catch ex As Exception
            Finally
            End Try

            Return APTransactionsDT
        End Function

        Public Sub AddDataRow(ByVal dt As DataTable)
            ' The row is added before it is filled, so an exception part way through leaves a row
            ' whose remaining columns are DBNull rather than no row at all.
            Dim newRow As DataRow = dt.Rows.Add()
            Try
                newRow("colChangeStatus") = True
                newRow("colTnxType") = TnxType
                newRow("colTnxNo") = TnxNo
                newRow("colTnxDate") = TnxDate
                newRow("colDescription") = Description.Trim

                ' Line numbers are shown without leading zeros: '0012' becomes '12'. A blank or
                ' non-numeric value parses to 0, and CM, CL and LB rows show that as 1.
                Dim numericResult As Integer
                Integer.TryParse(LineNo, numericResult)
                Select Case TnxType
                    Case "CM", "CL", "LB"
                        If numericResult = 0 Then numericResult = 1
                End Select
                newRow("colLineNo") = numericResult.ToString

                ' Only PO and CL rows carry a record number, a liquidated amount and a formatted
                ' account class; other rows get blanks and DBNull. TnxType is read through its
                ' fitted getter, so the comparison is made on two characters.
                If TnxType = "PO" OrElse TnxType = "CL" Then
                    newRow("colRecordNo") = RecordNo.Trim
                    newRow("colLiq") = Liq
                    newRow("colAcctClass") = FormattedAcctClass(AcctClass)
                Else
                    newRow("colRecordNo") = ""
                    newRow("colLiq") = DBNull.Value
                    newRow("colAcctClass") = ""
                End If

                ' Status letters are translated into words; any other value, including a blank, is
                ' shown as stored.
                Select Case Status
                    Case "F"
                        newRow("colStatus") = "Final Payment"
                    Case "P"
                        newRow("colStatus") = "Partial Payment"
                    Case "C"
                        newRow("colStatus") = "Close"
                    Case "X"
                        newRow("colStatus") = "Close and Post Immediately"
                    Case "O"
                        newRow("colStatus") = "Reopen"
                    Case "Y"
                        newRow("colStatus") = "Reopen and Post Immediately"
                    Case "M"
                        newRow("colStatus") = "Credit Memo"
                    Case "N"
                        newRow("colStatus") = "Notation"
                    Case "D"
                        newRow("colStatus") = "Delete"
                    Case "R"
                        newRow("colStatus") = "Relieve"
                    Case "L"
                        newRow("colStatus") = "Liquidate"
                    Case Else
                        newRow("colStatus") = Status
                End Select
                newRow("colAmount") = Amount
                newRow("colVendorNo") = VendorNo
                newRow("colVendorName") = VendorName.Trim
                ' A zero due date leaves the cell DBNull, which SearchDataDatasetAsHtml renders as
                ' an empty cell.
                If Not isZeroDate(PaymentDueDate) Then
                    newRow("colPaymentDueDate") = PaymentDueDate
                End If
                newRow("colUAmount") = UAmount
                newRow("colXDueDateStatus") = DueDateStatusDesc(XDueDateStatus)
                ' The AuditID getter pads with spaces, so Trim is needed to detect a blank ID.
                ' With no ID, the audit date and time are left empty as well.
                If Trim(AuditID) = "" Then
                    newRow("colAuditID") = ""
                Else
                    newRow("colAuditID") = AuditID
                End If
                If Trim(AuditID) = "" Then
                    newRow("colAuditDate") = DBNull.Value
                Else
                    newRow("colAuditDate") = AuditDate
                End If
                If Trim(AuditID) = "" Then
                    newRow("colAuditTime") = ""
                Else
                    newRow("colAuditTime") = AuditTime
                End If

            Catch ex As Exception
            Finally
            End Try
        End Sub

        Public Property TnxType() As String
            Get
                Return CoreRoutines.GetFixedLengthString(Trim(_TnxType), _C_TNXTYPE_LEN, " ", True)
            End Get

            Set(ByVal value As String)
                _TnxType = value
            End Set
        End Property

        Public Property TnxNo() As String
            Get
                Return CoreRoutines.GetFixedLengthString(Trim(_TnxNo), _C_TNXNO_LEN, "0", False)
            End Get

            Set(ByVal value As String)
                _TnxNo = value
            End Set
        End Property

        Public Property TnxDate() As Date
            Get
                Return _TnxDate
            End Get

            Set(ByVal value As Date)
                _TnxDate = value
            End Set
        End Property

        Public Property Description() As String
            Get
                Return _Description
            End Get

            Set(ByVal value As String)
                _Description = value
            End Set
        End Property

        Public Property LineNo() As String
            Get
                Return _LineNo
            End Get

            Set(ByVal value As String)
                _LineNo = value
            End Set
        End Property

        Public Property AcctClass() As String
            Get
                Return CoreRoutines.GetFixedLengthString(Trim(_AcctClass), _C_ACCTCLASS_LEN, " ", True)
            End Get

            Set(ByVal value As String)
                _AcctClass = value
            End Set
        End Property

        Public Property Status() As String
            Get
                Return CoreRoutines.GetFixedLengthString(Trim(_Status), _C_STATUS_LEN, " ", True)
            End Get

            Set(ByVal value As String)
                _Status = value
            End Set
        End Property

        Public Property Amount() As Decimal
            Get
                Return _Amount
            End Get

            Set(ByVal value As Decimal)
                _Amount = value
            End Set
        End Property

        Public Property Liq() As Decimal
            Get
                Return _Liq
            End Get

            Set(ByVal value As Decimal)
                _Liq = value
            End Set
        End Property

        Public Property VendorNo() As String
            Get
                Return CoreRoutines.GetFixedLengthString(Trim(_VendorNo), _C_VENDORNO_LEN, "0", False)
            End Get

            Set(ByVal value As String)
                _VendorNo = value
            End Set
        End Property

        Public Property VendorName() As String
            Get
                Return CoreRoutines.GetFixedLengthString(Trim(_VendorName), _C_VENDORNAME_LEN, " ", True)
            End Get

            Set(ByVal value As String)
                _VendorName = value
            End Set
        End Property

        Public Property PaymentDueDate() As Date
            Get
                Return _PaymentDueDate
            End Get

            Set(ByVal value As Date)
                _PaymentDueDate = value
            End Set
        End Property

        Public Property UAmount() As Decimal
            Get
                Return _UAmount
            End Get

            Set(ByVal value As Decimal)
                _UAmount = value
            End Set
        End Property

        Public Property XDueDateStatus() As String
            Get
                ' Returned raw, unlike the fitted properties, so DueDateStatusDesc does its own
                ' trimming and upper-casing.
                Return _XDueDateStatus
            End Get

            Set(ByVal value As String)
                _XDueDateStatus = value
            End Set
        End Property

        Public Property AuditID() As String
            Get
                Return CoreRoutines.GetFixedLengthString(Trim(_AuditID), _C_AUDITID_LEN, " ", True)
            End Get

            Set(ByVal value As String)
                _AuditID = value
            End Set
        End Property

        Public Property AuditDate() As Date
            Get
                Return _AuditDate
            End Get

            Set(ByVal value As Date)
                _AuditDate = value
            End Set
        End Property

        Public Property AuditTime() As String
            Get
                ' Holds the time text already formatted by FromString, trimmed on read.
                Return Trim(_AuditTime)
            End Get

            Set(ByVal value As String)
                _AuditTime = value
            End Set
        End Property

        Public Property RecordNo() As String
            Get
                Return CoreRoutines.GetFixedLengthString(Trim(_RecordNo), _C_RECORDNO_LEN, " ", True)
            End Get
            Set(ByVal value As String)
                _RecordNo = value
            End Set
        End Property

        ''' <summary>
        ''' Fills this instance from one fixed-width record using a running 1-based position n and
        ''' returns Me, or Nothing when the input is Nothing. Mid returns shorter text past the end
        ''' of a short record. CDec throws on a blank or non-numeric amount field, and that
        ''' exception ends the caller's loop.
        ''' </summary>
        Public Function FromString(ByVal s As String) As APTransaction
            If s Is Nothing Then
                Return Nothing
            Else
                Dim n As Integer = 1
                TnxType = Mid(s, n, _C_TNXTYPE_LEN) : n += _C_TNXTYPE_LEN
                TnxNo = Mid(s, n, _C_TNXNO_LEN) : n += _C_TNXNO_LEN
                ' Dates arrive as CCYYMMDD text and are converted by getDateFromCCYYMMDDString.
                TnxDate = getDateFromCCYYMMDDString(Mid(s, n, _C_TNXDATE_LEN)) : n += _C_TNXDATE_LEN
                Description = Mid(s, n, _C_DESCRIPTION_LEN) : n += _C_DESCRIPTION_LEN
                LineNo = Mid(s, n, _C_LINENO_LEN) : n += _C_LINENO_LEN
                AcctClass = Mid(s, n, _C_ACCTCLASS_LEN) : n += _C_ACCTCLASS_LEN
                Status = Mid(s, n, _C_STATUS_LEN) : n += _C_STATUS_LEN
                Amount = CDec(Mid(s, n, _C_AMOUNT_LEN)) : n += _C_AMOUNT_LEN
                Liq = CDec(Mid(s, n, _C_LIQ_LEN)) : n += _C_LIQ_LEN
                VendorNo = Mid(s, n, _C_VENDORNO_LEN) : n += _C_VENDORNO_LEN
                VendorName = Mid(s, n, _C_VENDORNAME_LEN) : n += _C_VENDORNAME_LEN
                PaymentDueDate = getDateFromCCYYMMDDString(Mid(s, n, _C_PAYMENTDUEDATE_LEN)) : n += _C_PAYMENTDUEDATE_LEN
                UAmount = CDec(Mid(s, n, _C_UAMOUNT_LEN)) : n += _C_UAMOUNT_LEN
                XDueDateStatus = Mid(s, n, _C_XDUEDATESTATUS_LEN) : n += _C_XDUEDATESTATUS_LEN
                AuditID = Mid(s, n, _C_AUDITID_LEN) : n += _C_AUDITID_LEN
                AuditDate = getDateFromCCYYMMDDString(Mid(s, n, _C_AUDITDATE_LEN)) : n += _C_AUDITDATE_LEN
                ' A numeric six-character time is multiplied by 100 before HPTimetoStrMulti
                ' formats it as HH:mm:ss; a non-numeric field gives an empty time.
                If IsNumeric(Mid(s, n, _C_AUDITTIME_LEN)) Then
                    AuditTime = HPTimetoStrMulti(CInt(Mid(s, n, _C_AUDITTIME_LEN)) * 100, "HH:mm:ss")
                Else
                    AuditTime = ""
                End If
                ' n is advanced outside the If, so RecordNo is read from the same position
                ' whichever branch ran.
                n += _C_AUDITTIME_LEN
                RecordNo = Mid(s, n, _C_RECORDNO_LEN) : n += _C_RECORDNO_LEN
                Return Me
            End If
        End Function

        ''' <summary>
        ''' Matches the code exactly as given, with no trimming or upper-casing. Blank and T both
        ''' give 'Entered Transaction', X gives 'Entered or Returned', and any unknown code gives
        ''' 'unknown'; these texts differ from those of DueDateStatusDesc.
        ''' </summary>
        Public Shared Function GetStatusDescription(ByVal XDueDateStatus As String) As String
            Dim status As String = ""
            Select Case XDueDateStatus
                Case "", " "
                    status = "Entered Transaction"
                Case "T"
                    status = "Entered Transaction"
                Case "R"
                    status = "Returned"
                Case "X"
                    status = "Entered or Returned"
                Case "N"
                    status = "Held for Audit Approval"
                Case "A"
                    status = "Approved for Audit"
                Case "H"
                    status = "Held for Payment Approval"
                Case "P"
                    status = "Approved for Payment"
                Case Else
                    status = "unknown"
            End Select
            Return status
        End Function
    End Class
#End Region

    Public Shared ReadOnly Property AcctClassHeaderText() As String
        Get
            ' Heading text of the shared account-class control, which follows the district it was
            ' last set up for.
            Return _AcctClassCtl.AcctTitle
        End Get
    End Property
    Public Shared ReadOnly Property FormattedAcctClass(ByVal AccountClass As String) As String
        Get
            ' AddDataRow calls this for PO and CL rows. The formatting follows the district last
            ' applied by the constructor or the CurrDistrict setter.
            Return _AcctClassCtl.FormatAcct(AccountClass)
        End Get
    End Property
    Public Shared Property CurrDistrict() As String
        Get
            Return _CurrDistrict
        End Get
        Set(ByVal value As String)
            ' A non-blank value reconfigures the shared control for that district and the user's
            ' year, which affects every instance. A blank value is stored but leaves the control
            ' unchanged.
            _CurrDistrict = value
            If Trim(value) <> "" Then
                SetUpAccountClass(_AcctClassCtl, GetDistrict(value, TELTANORClass.UserYear), False)
            End If
        End Set
    End Property
End Class
