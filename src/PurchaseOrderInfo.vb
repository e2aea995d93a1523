' Fetches purchase-order data from the server and turns it into DataSets for grids: the order with
' its account-distribution lines, the payments made against it, and the balance due per line. Each
' request method (PurchaseOrder, SearchPOPayment, GetPOPaymentBalances) claims
' __ServerCallInProgress, registers a reply callback and HandleTimeout on _SCB, and sends a
' command. It then pumps Application.DoEvents until the callback or the timeout clears
' _IsSearching and _IsProcessing. The callbacks parse the fixed-position replies into
' _PurchaseOrder, _SearchData or the balance table, then remove their handlers so replies to later
' calls do not reach them. PurchaseOrder without "Y" must run before a "Y" call, and a one-line
' balance request updates a row that an all-lines request added.
Option Strict Off
Option Explicit On

Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem
Imports TELTANORSystem.ConstantsAndStructures

''' <summary>
''' Each instance keeps its own request flags and parsed results. Before it sends, it checks
''' __ServerCallInProgress, so only one of these requests runs at a time among callers that honour
''' that flag.
''' </summary>
Public Class PurchaseOrderInfo
    ''' <summary>
    ''' The reply handlers compare MH.strCmd and MH.strOption with these same constants, so a
    ''' changed code must match in both the sender and its handler.
    ''' </summary>
    Private Const C_CMD_PO As String = "07"
    Private Const C_CMD_PORETURN As String = "04"
    Private Const C_CMD_BALANCE As String = "10"

    ''' <summary>
    ''' PurchaseOrder sends C_CMD_PORETURN with C_OPTION_RECORD. SearchPOPayment sends C_CMD_PO with
    ''' C_OPTION_RECORD. GetPOPaymentBalances sends C_CMD_BALANCE with C_OPTION_BALANCE.
    ''' </summary>
    Private Const C_OPTION_SEARCH As String = "05"
    Private Const C_OPTION_RECORD As String = "01"
    Private Const C_OPTION_COMMENT As String = "01"
    Private Const C_OPTION_BALANCE As String = "10"

    Private _POInfo_Dataset As New DataSet   'Holds the PO info for the search grid
    Private _PODetail_Dataset As New DataSet 'Holds the account distribution and balance due for a PO
    Private _POPayment_Dataset As New DataSet 'Holds the payments that have been made against a PO ( GR/VM/PY)

    ''' <summary>
    ''' Holds the balance due per PO line, keyed on colLineNumber. GetPOPaymentBalances adds its
    ''' columns the first time it runs, and ProcessPOPaymentBalances fills it. An all-lines request
    ''' clears the table; a one-line request updates one row in place.
    ''' </summary>
    Private _POPaymentBalance_Datatable As New DataTable("_POPaymentBalance_Datatable")

    ''' <summary>
    ''' Set by the last grid build: AddPOToGrid counts rows with a numeric PO number,
    ''' AddAccountInfoToGrid uses PohxAtiMax, and a payment search resets it to zero.
    ''' </summary>
    Private _RecordCount As Integer = 0
    ''' <summary>
    ''' While either flag is True, the request methods keep pumping DoEvents. The reply handlers and
    ''' HandleTimeout set the flags False to end that wait.
    ''' </summary>
    Private _IsProcessing As Boolean = False 'Keep track of when processing
    Private _IsSearching As Boolean = False 'Keep track when searching

    ''' <summary>
    ''' Copied from PurchaseOrder's OrigAmount. When it is "Y", ProcessPOReturn only adds original
    ''' amounts to the existing _PurchaseOrder instead of rebuilding it.
    ''' </summary>
    Private getOrigAmt As String = " "
    ''' <summary>
    ''' The socket passed to PurchaseOrder, kept so that ProcessPOReturn can read ServerDataType
    ''' when it parses the header and detail records.
    ''' </summary>
    Private _MySocket As TELTANORNetBase.TELTANORSocketProxy
    ''' <summary>
    ''' Line number of the pending balance request, padded to four characters.
    ''' ProcessPOPaymentBalances adds rows when it is "0000" and otherwise updates the row with this
    ''' key.
    ''' </summary>
    Private _CurrLineNumber As String

    ''' <summary>
    ''' Filled by ProcessPOReturn. After a non-"Y" call, SortAccountInfo leaves AccountInfo indexed
    ''' by line number minus one.
    ''' </summary>
    Public _PurchaseOrder As PORecord
    ''' <summary>
    ''' One entry per payment record from the last search. ProcessPOPaymentDetailSearch fills it and
    ''' AddPOPaymentDetailToGrid reads it.
    ''' </summary>
    Public _SearchData() As POPaymentDetailSearch
    Public _PODirtyFlag As POTypeDirty
    ''' <summary>
    ''' Number of payment records received. AddPOPaymentDetailToGrid marks rows within this count
    ''' with "E".
    ''' </summary>
    Public _POPaymentDetailSearchCount As Integer

    ''' <summary>
    ''' When True, AddPOPaymentDetailToGrid builds the DataSet but does not bind it to
    ''' frmPOPayments.
    ''' </summary>
    Public _DontUseForm As Boolean = False

    'Adding for XtraGrid transition
    Friend ucPOResultsColumnWidths() As Integer
    Friend ucPOResultsColumnOrders() As Integer

    ReadOnly Property RecordCount() As Integer
        Get
            RecordCount = _RecordCount
        End Get
    End Property

    ''' <summary>
    ''' The getter returns the live table, so rows that a later balance reply adds show through an
    ''' earlier reference. A replacement table that already has columns is used as it is, so it
    ''' needs colLineNumber, colBalance and a primary key on colLineNumber.
    ''' </summary>
    Public Property POPaymentBalance() As DataTable
        Get
            POPaymentBalance = _POPaymentBalance_Datatable
        End Get
        Set(ByVal value As DataTable)
            _POPaymentBalance_Datatable = value
        End Set
    End Property

    ''' <summary>
    ''' The Add...ToGrid methods replace these DataSets with new ones and set them to Nothing on any
    ''' exception, so a getter can return Nothing.
    ''' </summary>
    Public Property POInfoAsDataset() As DataSet
        Get
            POInfoAsDataset = _POInfo_Dataset
        End Get
        Set(ByVal value As DataSet)
            _POInfo_Dataset = value
        End Set
    End Property

    Public Property PODetailAsDataset() As DataSet
        Get
            PODetailAsDataset = _PODetail_Dataset
        End Get
        Set(ByVal value As DataSet)
            _PODetail_Dataset = value
        End Set
    End Property

    Public Property POPaymentAsDataset() As DataSet
        Get
            POPaymentAsDataset = _POPayment_Dataset
        End Get
        Set(ByVal value As DataSet)
            _POPayment_Dataset = value
        End Set
    End Property

    ''' <summary>
    ''' Runs when _SCB raises NotifyServerTimeout. It removes every callback these requests
    ''' register, clears both local flags and __ServerCallInProgress so the DoEvents wait loops end
    ''' and new requests can start, then reports the timeout.
    ''' </summary>
    Private Sub HandleTimeout(ByVal sender As Object)
        Try
            RemoveHandler _SCB.NotifyProcessCommand, AddressOf ProcessPOReturn
            RemoveHandler _SCB.NotifyProcessCommand, AddressOf ProcessPOPaymentBalances
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessPOPaymentDetailSearch
        Catch ex As Exception
            'suppress error on remove handler if handler doesnt exist
        End Try
        Try
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch ex As Exception
            'suppress error on remove handler if handler doesnt exist

        End Try

        _IsSearching = False
        _IsProcessing = False
        __ServerCallInProgress = False
        Call ServerCallInProgressLogger("PuechaseOrderInfo.HandleTimeout", False, False)
        _mainForm.DisplayStatus("Server timed out", "", False, False)
        UpdateSearchStatus()
    End Sub

    ''' <summary>
    ''' Called by the command-reply handlers when a reply ends. NotifyReceiveComplete is not touched
    ''' here; ProcessPOPaymentDetailSearch removes that handler itself.
    ''' </summary>
    Private Sub remDatabaseEventHandles()
        'removes database event handles so they don't get mixed up with other server calls
        Try
            RemoveHandler _SCB.NotifyProcessCommand, AddressOf ProcessPOPaymentBalances
        Catch ex As Exception
            'suppress error on remove handler if handler doesnt exist
        End Try
        Try
            RemoveHandler _SCB.NotifyProcessCommand, AddressOf ProcessPOReturn
        Catch ex As Exception
            'suppress error on remove handler if handler doesnt exist
        End Try
        Try
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch ex As Exception
            'suppress error on remove handler if handler doesnt exist
        End Try

    End Sub

    ''' <summary>
    ''' Configures an account-class control so that ProcessPOReturn can format a raw account class
    ''' by setting ClipText and reading FormattedText. Field count, lengths, delimiters and types
    ''' come from objDistrict. Only a top combo also gets the title and label text.
    ''' </summary>
    Private Sub SetupAcct(ByVal theCombo As TELTANORSystem.GUI.Controls.TELTANORAccountClass, _
            ByVal booTopCombo As Boolean)


        theCombo.AllowQuestionMark = True
        theCombo.AllowLookUp = False
        theCombo.AllowDropList = False
        theCombo.ClearAcctInfo()
        If booTopCombo = True Then
            theCombo.AcctTitle = objDistrict.AcctTitle
            CType(theCombo, TELTANORSystem.GUI.Controls.TELTANORComboBox).AssociateLabelText = objDistrict.AcctTitle

        End If
        theCombo.FldCount = objDistrict.AcNoFields
        Dim i As Integer
        ' The loop runs from 0 to AcNoFields inclusive, so it sets AcNoFields + 1 entries from
        ' each objDistrict field array.
        For i = 0 To objDistrict.AcNoFields
            theCombo.FldLen(i) = objDistrict.AcFieldLen(i)
            theCombo.FldDelimiter(i) = Microsoft.VisualBasic.Left(objDistrict.AcFieldDelim(i), 1)
            theCombo.FldDefaultFillChar(i) = "?"
            ' A field typed "A" or "a" is non-numeric; any other type, blank included, is numeric.
            If UCase(objDistrict.AcFieldType(i)) = "A" Then
                theCombo.FldNumeric(i) = False
            Else
                theCombo.FldNumeric(i) = True
            End If
        Next
        Dim strPreSet As String
        strPreSet = ""
        ' Padding an empty string gives exactly AcctclassLen characters; with AcctclassLen 10 the
        ' preset is "??????????".
        strPreSet = strPreSet.PadRight(objDistrict.AcctclassLen, "?")
        theCombo.FldPresetAllFields = strPreSet
        theCombo.Setup()

    End Sub

    ''' <summary>
    ''' Asks the server for the payments recorded against a PO and blocks until they are parsed. The
    ''' reply arrives through NotifyReceiveComplete with the records cached in _SCB.
    ''' ProcessPOPaymentDetailSearch turns them into _SearchData and the payment grid DataSet, then
    ''' clears _IsProcessing to end the wait below. strInputParms is sent unchanged.
    ''' </summary>
    Protected Friend Sub SearchPOPayment(ByRef SearchSocket As TELTANORNetBase.TELTANORSocketProxy, ByVal strInputParms As String)

        Dim strTemp As String = "PurchaseOrderInfo.SearchPOPayment GLD.AP.GENERAL.07.01.00"

        ' Only one server call runs at a time. With DontWaitForServer set, or when this instance's
        ' own call is the one running, the call is skipped; otherwise DoEvents keeps the UI and
        ' server callbacks running until the current call clears the flag.
        If __ServerCallInProgress Then
            If DontWaitForServer OrElse _IsSearching OrElse _IsProcessing Then
                Exit Sub
            Else
                Call ServerCallInProgressLogger(strTemp & " waiting for an in-progress server call to complete", False, True)
                Do While __ServerCallInProgress = True
                    Application.DoEvents()
                Loop
                Call ServerCallInProgressLogger(strTemp & " is OK to continue", False, True)
            End If
        End If

        ' Claimed before the handlers are added and released only after both wait loops end, so a
        ' second caller waits in its own DoEvents loop until this request finishes.
        __ServerCallInProgress = True
        Call ServerCallInProgressLogger(strTemp, True, False)

        Dim TaskInfo As TELTANORDataStructures.ServerTaskInfo

        ' CACHE_RECORDS makes _SCB collect every record so that the handler can read them all from
        ' _SCB.Records at once. ResetRecords empties anything an earlier call left behind.
        _SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
        _SCB.ResetRecords()

        ' The handlers are attached before the command is sent, so a reply or timeout that arrives
        ' straight away still finds them.
        AddHandler _SCB.NotifyReceiveComplete, AddressOf ProcessPOPaymentDetailSearch
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

        ' The handler sets _IsSearching False and _IsProcessing True at the same time, so the two
        ' loops below together cover the whole reply.
        _IsSearching = True
        UpdateSearchStatus()

        TaskInfo = New TELTANORDataStructures.ServerTaskInfo("GLD", "AP", "GENERAL")
        _MySocketProxy.SendCommand(TaskInfo, New TELTANORDataStructures.ServerCommandInfo(TaskInfo, C_CMD_PO, C_OPTION_RECORD, "00", "Y", strInputParms))

        'Wait while searching
        While _IsSearching

            System.Windows.Forms.Application.DoEvents()

        End While

        'Wait while processing
        While _IsProcessing

            System.Windows.Forms.Application.DoEvents()

        End While

        ' Reached only after ProcessPOPaymentDetailSearch or HandleTimeout has cleared both flags.
        __ServerCallInProgress = False
        Call ServerCallInProgressLogger(strTemp, False, False)

    End Sub

    ''' <summary>
    ''' Requests the balance due for one PO line, or for every line when the line is "0000" or
    ''' "00-1", and blocks until the reply is in POPaymentBalance. The result comes back through
    ''' that table; the return value is an empty string on every path.
    ''' </summary>
    Protected Friend Function GetPOPaymentBalances(ByRef SearchSocket As TELTANORNetBase.TELTANORSocketProxy, ByVal strDist As String, ByVal strYear As String, _
            ByVal strPONumber As String, ByVal strLineNumber As String, ByVal strPaymentFlag As String) As String

        Dim strTemp As String = "PurchaseOrderInfo.GetPOPaymentBalances GLD.AP.GENERAL.10.10.00"
        ' As in SearchPOPayment, a call started while this instance's own call waits is skipped.
        If __ServerCallInProgress Then
            If DontWaitForServer OrElse _IsSearching OrElse _IsProcessing Then
                Return ""
            Else
                Call ServerCallInProgressLogger(strTemp & " waiting for an in-progress server call to complete", False, True)
                Do While __ServerCallInProgress = True
                    Application.DoEvents()
                Loop
                Call ServerCallInProgressLogger(strTemp & " is OK to continue", False, True)
            End If
        End If

        __ServerCallInProgress = True
        Call ServerCallInProgressLogger(strTemp, True, False)

        Dim strPOInfo As String
        Dim TaskInfo As TELTANORDataStructures.ServerTaskInfo

        ' Columns and the primary key are built once per table instance. Rows.Find in
        ' ProcessPOPaymentBalances relies on colLineNumber being the key.
        If _POPaymentBalance_Datatable.Columns.Count = 0 Then
            'build the table columns
            _POPaymentBalance_Datatable.Columns.Add("colLineNumber")
            _POPaymentBalance_Datatable.Columns.Add("colBalance")

            'create the primary key
            Dim dckey(1) As DataColumn
            dckey(0) = _POPaymentBalance_Datatable.Columns("colLineNumber")
            _POPaymentBalance_Datatable.PrimaryKey = dckey
        End If

        'When line -1 which returns the total of all the item balances, start over
        If strLineNumber.PadLeft(4, "0") = "0000" OrElse strLineNumber = "00-1" Then
            ' "" and "0" pad to "0000", and "00-1" matches directly, so each of these clears the
            ' table before the all-lines rows arrive. "12" pads to "0012" and keeps the existing
            ' rows so that one of them can be updated.
            _POPaymentBalance_Datatable.Rows.Clear()
        End If

        ' Only the exact string "00-1" is remapped; the clear check above also covers it.
        If strLineNumber = "00-1" Then
            strLineNumber = "0000"
        End If
        ' Builds the request key from the district padded to 3, the year from GetFullYear, the PO
        ' number padded to 6, the line padded to 4, and the payment flag. District "5", PO "123",
        ' line "2" and flag "Y" give "005", the year, "000123", "0002" and "Y", in that order.
        strPOInfo = strDist.PadLeft(3, "0")
        strPOInfo = strPOInfo & GetFullYear(strYear)
        strPOInfo = strPOInfo & strPONumber.PadLeft(6, "0")
        strPOInfo = strPOInfo & strLineNumber.PadLeft(4, "0")
        strPOInfo = strPOInfo & strPaymentFlag
        'Counting on this to stay the same for all records coming back so set it here
        _CurrLineNumber = strLineNumber.PadLeft(4, "0")

        ' No caching here, because ProcessPOPaymentBalances parses each NotifyProcessCommand
        ' message's strInfo itself rather than reading _SCB.Records.
        _SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        _SCB.ResetRecords()

        AddHandler _SCB.NotifyProcessCommand, AddressOf ProcessPOPaymentBalances
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

        _IsSearching = True
        UpdateSearchStatus()

        TaskInfo = New TELTANORDataStructures.ServerTaskInfo("GLD", "AP", "GENERAL")
        Call _MySocketProxy.SendCommand(TaskInfo, New TELTANORDataStructures.ServerCommandInfo(TaskInfo, C_CMD_BALANCE, C_OPTION_BALANCE, "00", "Y", strPOInfo))

        'Wait while searching
        While _IsSearching

            System.Windows.Forms.Application.DoEvents()

        End While

        'Wait while processing
        While _IsProcessing

            System.Windows.Forms.Application.DoEvents()

        End While

        ' Refreshes the indicator after the handler or HandleTimeout has cleared the flags.
        UpdateSearchStatus()
        __ServerCallInProgress = False
        Call ServerCallInProgressLogger(strTemp, False, False)
        Return ""

    End Function

    ''' <summary>
    ''' Handles each NotifyProcessCommand message while a balance request is pending and ignores
    ''' messages whose header does not read GLD.AP.GENERAL.10.10. Status "01" sets _IsProcessing and
    ''' "02" carries balance records. "03", "04" and any other status remove the handlers and clear
    ''' both flags, which ends the wait in GetPOPaymentBalances.
    ''' </summary>
    Protected Friend Sub ProcessPOPaymentBalances(ByVal sender As System.Object, ByRef MH As TELTANORNetBase.TELTANORSocketProxy.MessageHeaderNET, _
       ByVal strInfo As String, ByVal ServerReqStatus As TELTANORNetBase.TELTANORSocketProxy.ServerRequestStatus)


        Dim strTemp As String = "GLD.AP.GENERAL.10.10"
        ' The task parts are trimmed but strCmd and strOption are not, so those must arrive as the
        ' exact two-character codes.
        If Trim(MH.strTask_App) & "." & Trim(MH.strTask_Module) & "." & Trim(MH.strTask_Task) & "." & MH.strCmd & "." & MH.strOption = strTemp Then
            If (MH.strCmd = C_CMD_BALANCE) And (MH.strOption = C_OPTION_BALANCE) Then
                Dim lngRecSize As Integer
                Dim lngNumRecs As Integer

                ' strRec_Size bounds the walk through strInfo below.
                lngRecSize = CInt(MH.strRec_Size)
                lngNumRecs = CInt(MH.strNum_Recs)

                Select Case MH.strCmd

                    Case C_CMD_BALANCE
                        Select Case MH.strOption
                            Case C_OPTION_BALANCE
                                Select Case MH.strStatus

                                    Case "01"
                                        _IsProcessing = True

                                    Case "02"
                                        'handle records

                                        Try
                                            If lngNumRecs > 0 Then
                                                Dim x As Integer
                                                x = 1 'Start at first position instead of 736
                                                Dim sizeOfRec As Integer
                                                Dim strRecType As String
                                                ' Walks records of varying length. Each record
                                                ' starts with a 4-digit length and a 1-character
                                                ' type, and x jumps by that length. With two
                                                ' 45-character records, x goes 1, 46, 91, and the
                                                ' loop stops once x reaches lngRecSize. Only type
                                                ' "B" records are read; other types are passed over
                                                ' by their length.
                                                Do Until x >= lngRecSize
                                                    sizeOfRec = CInt(Mid(strInfo, x, 4))
                                                    strRecType = Mid(strInfo, x + 4, 1)

                                                    Select Case strRecType
                                                        Case "B"
                                                            Dim dr As DataRow
                                                            ' For an all-lines request, each B record adds a
                                                            ' row: the line number comes from the 4 characters
                                                            ' after the type, and the balance from the 18
                                                            ' characters starting 27 past the record start, both
                                                            ' trimmed.
                                                            If _CurrLineNumber.PadLeft(4, "0") = "0000" Then
                                                                dr = _POPaymentBalance_Datatable.NewRow
                                                                dr("colLineNumber") = Trim(Mid(strInfo, x + 5, 4))
                                                                dr("colBalance") = Trim(Mid(strInfo, x + 27, 18))
                                                                _POPaymentBalance_Datatable.Rows.Add(dr)
                                                            Else
                                                                ' For a one-line request, the row with that key must
                                                                ' already exist from an earlier all-lines request.
                                                                ' The record's own line number is not read, and only
                                                                ' colBalance changes.
                                                                dr = _POPaymentBalance_Datatable.Rows.Find(_CurrLineNumber)
                                                                dr("colBalance") = Trim(Mid(strInfo, x + 27, 18))
                                                                _POPaymentBalance_Datatable.AcceptChanges()
                                                            End If
                                                    End Select
                                                    x = x + sizeOfRec

                                                Loop

                                            End If
                                        Catch ex As Exception

                                        End Try
                                    Case "03"
                                        ' remDatabaseEventHandles runs before the flags clear, so
                                        ' no later message reaches this handler once
                                        ' GetPOPaymentBalances resumes.
                                        remDatabaseEventHandles()
                                        _IsSearching = False
                                        _IsProcessing = False
                                        Exit Sub

                                    Case "04"
                                        Dim done As Boolean = True


                                        remDatabaseEventHandles()
                                        _IsProcessing = False
                                        _IsSearching = False


                                    Case Else
                                        remDatabaseEventHandles()
                                        _IsProcessing = False
                                        _IsSearching = False

                                End Select
                        End Select
                End Select
            End If
        End If

    End Sub

    ''' <summary>
    ''' Fetches one purchase order and blocks until ProcessPOReturn has parsed it into
    ''' _PurchaseOrder. Returns Nothing on success. Returns an array of messages when the district,
    ''' year or PO number is not numeric, or when this instance already has a request running. Call
    ''' it first without OrigAmount "Y" to build the record and its sorted lines, then optionally
    ''' with "Y" to fill each line's OrigAmount.
    ''' </summary>
    Protected Friend Function PurchaseOrder(ByRef SearchSocket As TELTANORNetBase.TELTANORSocketProxy, ByVal di2 As String, _
            ByVal yr2 As String, ByVal po6 As String, Optional ByVal OrigAmount As String = " ") As String()

        Dim ErrMsg() As String = Nothing
        Dim ErrIdx As Integer = -1
        Dim strPOInfo As String = ""
        ' Each failed check appends its own message, so all the problems are reported together.
        ' With a non-numeric year and PO number, ErrMsg holds two entries.
        If Not IsNumeric(di2) Then
            ErrIdx += 1
            ReDim Preserve ErrMsg(ErrIdx)
            ErrMsg(ErrIdx) = "District needs a number.  "
        End If
        If Not IsNumeric(yr2) Then
            ErrIdx += 1
            ReDim Preserve ErrMsg(ErrIdx)
            ErrMsg(ErrIdx) = "Year needs a number.  "
        End If
        If Not IsNumeric(po6) Then
            ErrIdx += 1
            ReDim Preserve ErrMsg(ErrIdx)
            ErrMsg(ErrIdx) = "PO needs a number.  "
        End If
        If ErrIdx >= 0 Then
            PurchaseOrder = ErrMsg
        Else
            ' Each part is converted with CInt and then fixed to its width with '0' fill: district
            ' 2, year 2, PO number 6. Leading zeros the user typed therefore do not change the
            ' key.
            strPOInfo = CoreRoutines.GetFixedLengthString(CInt(di2), 2, "0"c, False)
            strPOInfo = strPOInfo & CoreRoutines.GetFixedLengthString(CInt(yr2), 2, "0"c, False)
            strPOInfo = strPOInfo & CoreRoutines.GetFixedLengthString(CInt(po6), 6, "0"c, False)

            Dim strTemp As String = "PurchaseOrderInfo.PurchaseOrder GLD.GLPXCM.GENERAL.04.01.00"
            If __ServerCallInProgress Then
                ' A call started while this instance's own call waits is skipped too; waiting for
                ' it would never end.
                If DontWaitForServer OrElse _IsSearching OrElse _IsProcessing Then
                    ' A skipped call returns a message, so it is not taken for a successful lookup.
                    ReDim ErrMsg(0)
                    ErrMsg(0) = "A server call is already in progress.  "
                    Return ErrMsg
                Else
                    Call ServerCallInProgressLogger(strTemp & " waiting for an in-progress server call to complete", False, True)
                    Do While __ServerCallInProgress = True
                        Application.DoEvents()
                    Loop
                    Call ServerCallInProgressLogger(strTemp & " is OK to continue", False, True)
                End If
            End If

            __ServerCallInProgress = True
            Call ServerCallInProgressLogger(strTemp, True, False)


            Dim TaskInfo As TELTANORDataStructures.ServerTaskInfo


            _SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
            _SCB.ResetRecords()
            _SCB.SuppressStatus = False
            ' Stored before sending because ProcessPOReturn only sees the reply. getOrigAmt
            ' chooses its parse branch, and _MySocket supplies ServerDataType.
            getOrigAmt = OrigAmount
            _MySocket = SearchSocket

            Dim strInputString As String = ""
            Try
                ' The request is 60 spaces with the key in positions 1-10 and "Y" in position 11
                ' when original amounts are wanted; otherwise position 11 stays a space.
                strInputString = strInputString.PadRight(60, " ")
                Mid(strInputString, 1, 10) = strPOInfo
                If OrigAmount = "Y" Then
                    Mid(strInputString, 11, 1) = "Y"
                End If
            Catch ex As Exception

            End Try
            AddHandler _SCB.NotifyProcessCommand, AddressOf ProcessPOReturn

            AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

            ' _IsProcessing alone gates this request. ProcessPOReturn keeps it True while data
            ' arrives and sets it False on any status other than "01" and "02".
            _IsProcessing = True
            UpdateSearchStatus()
            TaskInfo = New TELTANORDataStructures.ServerTaskInfo("GLD", "GLPXCM", "GENERAL")
            SearchSocket.SendCommand(TaskInfo, New TELTANORDataStructures.ServerCommandInfo(TaskInfo, C_CMD_PORETURN, C_OPTION_RECORD, "00", "Y", strInputString))

            While _IsProcessing

                System.Windows.Forms.Application.DoEvents()

            End While

            ' Sorting runs only after a full-record call. A "Y" call matches lines by number
            ' through GetAccountInfoIndex and keeps the existing order.
            If Mid(strInputString, 11, 1) <> "Y" Then
                SortAccountInfo()
            End If
            __ServerCallInProgress = False
            Call ServerCallInProgressLogger(strTemp, False, False)

            ' ErrMsg is still Nothing on this path.
            PurchaseOrder = ErrMsg

        End If
    End Function

    ''' <summary>
    ''' Parses the reply to PurchaseOrder. Status "01" starts a new PORecord unless getOrigAmt is
    ''' "Y", "02" carries the record, and every other status removes the handlers and clears
    ''' _IsProcessing. The "02" data has 54 leading characters holding the flags and the requisition
    ''' number. From position 55 comes a PO_HEADER whose first 4 characters give its length, then
    ''' PohxAtiMax detail records of PohxAtiLen characters each.
    ''' </summary>
    Protected Friend Sub ProcessPOReturn(ByVal sender As System.Object, ByRef MH As TELTANORNetBase.TELTANORSocketProxy.MessageHeaderNET, _
       ByVal strInfo As String, ByVal ServerReqStatus As TELTANORNetBase.TELTANORSocketProxy.ServerRequestStatus)

        ' Local, so the total starts at zero for each "02" message and sums only the lines in that
        ' message.
        Dim dblTotal As Double
        Dim strTemp As String = "GLD.GLPXCM.GENERAL.04.01"

        ' Messages for other tasks or commands leave at once, so replies to another request that
        ' arrive through the same event are not parsed here.
        If Trim(MH.strTask_App) & "." & Trim(MH.strTask_Module) & "." & Trim(MH.strTask_Task) & "." & MH.strCmd & "." & MH.strOption = strTemp Then
            Dim lngRecSize As Integer
            Dim lngNumRecs As Integer

            lngRecSize = CInt(MH.strRec_Size)
            lngNumRecs = CInt(MH.strNum_Recs)

            Select Case MH.strCmd
                Case C_CMD_PORETURN
                    Select Case MH.strOption

                        Case C_OPTION_RECORD

                            Select Case MH.strStatus
                                Case "01"
                                    _IsProcessing = True
                                    UpdateSearchStatus()
                                    ' On a "Y" call the record from the earlier full call is kept,
                                    ' so that original amounts can be added to it.
                                    If getOrigAmt <> "Y" Then
                                        _PurchaseOrder = New PORecord
                                    End If
                                    Dim done As Boolean = False

                                Case "02"
                                    _IsProcessing = True
                                    UpdateSearchStatus()
                                    If getOrigAmt <> "Y" Then
                                        Try
                                            With _PurchaseOrder
                                                .ChangeOrderFlag = Mid(strInfo, 1, 1)
                                                .PaymentFlag = Mid(strInfo, 2, 1)
                                                .PaidFlag = Mid(strInfo, 3, 1)
                                                .VoidFlag = Mid(strInfo, 4, 1)
                                                .EditPOType = Mid(strInfo, 5, 1)
                                                .ReqDataPresent = Mid(strInfo, 6, 1)
                                                .ReqNumber = Mid(strInfo, 7, 6)
                                                ' The header length is read from the header's own
                                                ' first 4 characters, and strHeader starts at that
                                                ' same position, so it includes the length field.
                                                ' With a length of 300, the detail records start at
                                                ' position 355.
                                                Dim intHeaderSize As Integer = CInt(Mid(strInfo, 55, 4))
                                                Dim strHeader As String = Mid(strInfo, 55, intHeaderSize)
                                                .POHeaderRec = .POHeaderRec.FromString(strHeader, _MySocket.ServerDataType)
                                                ' After parsing, the numbers are refixed to width 6
                                                ' with '0' fill for the PO and vendor numbers, width
                                                ' 6 with space fill for the requisition number, and
                                                ' width 2 with '0' fill for the vendor address
                                                ' number.
                                                .POHeaderRec.PohxNo = CoreRoutines.GetFixedLengthString(.POHeaderRec.PohxNo, 6, "0"c, True)
                                                .POHeaderRec.PohxReqNo = CoreRoutines.GetFixedLengthString(.POHeaderRec.PohxReqNo, 6, " "c, True)
                                                .POHeaderRec.PohxVeNo = CoreRoutines.GetFixedLengthString(.POHeaderRec.PohxVeNo, 6, "0"c, True)
                                                .POHeaderRec.PohxVeAddrNo = CoreRoutines.GetFixedLengthString(.POHeaderRec.PohxVeAddrNo, 2, "0"c, True)
                                                Dim intAcctCount As Integer = .POHeaderRec.PohxAtiMax
                                                Dim intAcctLen As Integer = .POHeaderRec.PohxAtiLen
                                                Dim intPos As Integer = 55 + intHeaderSize
                                                ' Sized to PohxAtiMax entries. With PohxAtiMax 0 the
                                                ' array is empty and the loop below does not run.
                                                .AccountInfo = New AccountClassInfo(intAcctCount - 1) {}
                                                Dim intLoop As Integer = 1
                                                Dim intIdx As Integer = -1
                                                ' One control, configured once by SetupAcct, formats
                                                ' every line's account class: ClipText takes the
                                                ' trimmed raw class and FormattedText gives the
                                                ' display form.
                                                Dim acctCombo As New TELTANORSystem.GUI.Controls.TELTANORAccountClass
                                                SetupAcct(acctCombo, False)
                                                For intLoop = 1 To intAcctCount
                                                    intIdx += 1
                                                    Dim detailRec As New TELTANORSystem.Databases.GLDSYS.PO_DETAIL("Initialize")
                                                    Dim strDetail As String = Mid(strInfo, intPos, intAcctLen)
                                                    detailRec = detailRec.FromString(strDetail, _MySocket.ServerDataType)
                                                    .AccountInfo(intIdx).POAcctLine = detailRec.PodxAtLine
                                                    acctCombo.ClipText = detailRec.PodxAtAcctclass.Trim()
                                                    .AccountInfo(intIdx).AcctNumber = acctCombo.FormattedText
                                                    ' Amounts are stored as currency strings, and CDbl
                                                    ' turns them back into numbers to add to dblTotal.
                                                    ' Lines of 100 and 250.5 give a TotalPOAmount of
                                                    ' FormatCurrency(350.5, 2).
                                                    .AccountInfo(intIdx).Amount = FormatCurrency(detailRec.PodxAtAmt, 2)
                                                    .AccountInfo(intIdx).Status = detailRec.PodxAtStat
                                                    .AccountInfo(intIdx).OverrideFlag = detailRec.PodxAtOvTrans
                                                    intPos = intPos + intAcctLen
                                                    dblTotal += CDbl(.AccountInfo(intIdx).Amount)
                                                Next
                                                .TotalPOAmount = FormatCurrency(dblTotal, 2)
                                            End With
                                        Catch ex As Exception

                                        End Try
                                    Else
                                        Try
                                            With _PurchaseOrder
                                                ' This call takes the detail count and length from
                                                ' the header stored by the earlier full call. Only
                                                ' the header size is read from this message, to find
                                                ' where the detail records start.
                                                Dim intHeaderSize As Integer = CInt(Mid(strInfo, 55, 4))
                                                Dim strHeader As String = Mid(strInfo, 55, intHeaderSize)
                                                Dim intAcctCount As Integer = .POHeaderRec.PohxAtiMax
                                                Dim intAcctLen As Integer = .POHeaderRec.PohxAtiLen
                                                Dim intPos As Integer = 55 + intHeaderSize
                                                Dim intLoop As Integer = 1
                                                Dim intIdx As Integer = -1
                                                For intLoop = 1 To intAcctCount
                                                    intIdx += 1
                                                    Dim detailRec As New TELTANORSystem.Databases.GLDSYS.PO_DETAIL("Initialize")
                                                    Dim strDetail As String = Mid(strInfo, intPos, intAcctLen)
                                                    detailRec = detailRec.FromString(strDetail, _MySocket.ServerDataType)
                                                    ' Detail records are matched to stored lines by line
                                                    ' number, not by position; a record with no matching
                                                    ' line is skipped.
                                                    Dim intInfoIndex As Integer = GetAccountInfoIndex(detailRec.PodxAtLine)
                                                    If intInfoIndex >= 0 Then
                                                        .AccountInfo(intInfoIndex).OrigAmount = FormatCurrency(detailRec.PodxAtAmt, 2)
                                                    End If
                                                    intPos = intPos + intAcctLen
                                                Next
                                            End With
                                        Catch ex As Exception

                                        End Try
                                    End If

                                Case "03"
                                    ' Clearing _IsProcessing after removing the handlers ends the
                                    ' wait loop in PurchaseOrder.
                                    Call remDatabaseEventHandles()
                                    _IsProcessing = False
                                    UpdateSearchStatus()
                                    Return
                                Case "04"
                                    Call remDatabaseEventHandles()
                                    _IsProcessing = False
                                    UpdateSearchStatus()
                                    Return
                                Case Else
                                    Call remDatabaseEventHandles()
                                    _IsProcessing = False
                                    UpdateSearchStatus()
                            End Select
                            Return
                    End Select
            End Select
        Else
            Exit Sub
        End If
        Return

    End Sub

    ''' <summary>
    ''' Handles NotifyReceiveComplete for SearchPOPayment and runs once, after _SCB has cached every
    ''' record. It removes its own handlers first and moves the state from searching to processing.
    ''' It then splits the cache into PO_PAYMENT records, builds _SearchData and the payment grid,
    ''' and clears _IsProcessing last to release SearchPOPayment.
    ''' </summary>
    Protected Friend Sub ProcessPOPaymentDetailSearch(ByVal sender As System.Object, ByRef MH As TELTANORNetBase.TELTANORSocketProxy.MessageHeaderNET, _
           ByVal strInfo As String, ByVal ServerReqStatus As TELTANORNetBase.TELTANORSocketProxy.ServerRequestStatus)

        Dim i As Integer
        Dim strTemp As String = "GLD.AP.GENERAL.07.01"
        If Trim(MH.strTask_App) & "." & Trim(MH.strTask_Module) & "." & Trim(MH.strTask_Task) & "." & MH.strCmd & "." & MH.strOption = strTemp Then
            If (MH.strCmd = C_CMD_PO) And (MH.strOption = C_OPTION_RECORD) Then
                RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessPOPaymentDetailSearch
                RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

                _IsProcessing = True
                _IsSearching = False
                UpdateSearchStatus()
                Dim PORec() As String
                ' Each cached record is a PO_PAYMENT image followed by 50 more characters; for MPE
                ' servers the sequence number sits in that tail.
                Dim sizOfRec As Integer = Databases.GLDSYS.PO_PAYMENT.GetSize(_MySocketProxy.ServerDataType) + 50

                Dim Rtcds() As String = _SCB.Records
                _RecordCount = 0
                ' An empty cache leaves _SearchData with one default entry;
                ' AddPOPaymentDetailToGrid stops at the first entry whose ju or ju.Status is Nothing.
                If Rtcds(LBound(Rtcds)) Is Nothing Then
                    _mainForm.DisplayStatus("No records found", "", False, False)
                    ReDim _SearchData(0)
                Else
                    'Break the records apart
                    PORec = SplitRecords(Rtcds, sizOfRec)
                    ' _SearchData gets UBound(PORec) + 1 slots, the same count that the status
                    ' messages report.
                    ReDim _SearchData(UBound(PORec))
                    _POPaymentDetailSearchCount = UBound(PORec) + 1

                    _mainForm.DisplayStatus("Received " & _POPaymentDetailSearchCount.ToString & " records", "", False, False)
                    System.Windows.Forms.Application.DoEvents()
                    'do each record
                    For i = LBound(PORec) To UBound(PORec)
                        _mainForm.DisplayStatus("Processing " & (i + 1).ToString & " of " & _POPaymentDetailSearchCount.ToString & " record" & IIf(_POPaymentDetailSearchCount = 1, "", "s").ToString, "", False, False)
                        System.Windows.Forms.Application.DoEvents()

                        ' Each entry is created with the dummy-argument constructor so that ju
                        ' exists before FromString fills it.
                        _SearchData(i) = New POPaymentDetailSearch("dummy")
                        _SearchData(i).ju = _SearchData(i).ju.FromString(PORec(i).ToString, _MySocketProxy.ServerDataType)

                        'With MPE, seq no is last 9 digits of the rec not with the other fields 
                        If _SearchData(i).ju.SeqNo = 0 And _MySocketProxy.ServerDataType = "MPE" Then
                            ' For MPE records, a zero SeqNo is replaced by the 9 characters
                            ' starting at the second character after the PO_PAYMENT image, which
                            ' is inside the 50-character tail.
                            _SearchData(i).ju.SeqNo = Mid(PORec(i).ToString, Databases.GLDSYS.PO_PAYMENT.GetSize(_MySocketProxy.ServerDataType) + 2, 9)
                        End If

                        'if no wr no, force to 0
                        If CoreRoutines.BlankStringValue(_SearchData(i).ju.WrNo) = True Then
                            _SearchData(i).ju.WrNo = "00000000"
                        End If
                    Next


                End If
                AddPOPaymentDetailToGrid()

                ' Clearing _IsProcessing only after the grid is built means SearchPOPayment
                ' returns only when the payment DataSet is ready.
                _IsProcessing = False
                UpdateSearchStatus()

            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds the PO search-results table for the search grid from _POSearchResults, adding a row
    ''' only for entries with a numeric PONumber. _RecordCount ends as the number of rows added. Any
    ''' exception leaves _POInfo_Dataset Nothing.
    ''' </summary>
    Protected Friend Sub AddPOToGrid()
        Dim dt As New DataTable         'Create a new datatable
        Dim dr As DataRow               'Adds rows to the table
        Dim dc As DataColumn            'Used to add columns
        Dim intLoop As Integer
        Dim intPONumber As Integer
        Dim intReqNumber As Integer
        Dim A As Object
        Dim strNotes As String
        Dim strTemp As String

        Try
            _POInfo_Dataset = New DataSet

            'Now add the columns
            dc = New DataColumn
            dc.ColumnName = "colPONumber"
            dc.Caption = "PO Number"
            dc.MaxLength = 6
            dc.DataType = System.Type.GetType("System.String")
            dt.Columns.Add(dc)

            dc = New DataColumn
            dc.ColumnName = "colReqNumber"
            dc.Caption = "Req Number"
            dc.MaxLength = 6
            dc.DataType = System.Type.GetType("System.String")
            dt.Columns.Add(dc)

            dc = New DataColumn
            dc.ColumnName = "colDateEntered"
            dc.Caption = "Date Entered"
            dc.DataType = System.Type.GetType("System.DateTime")
            dt.Columns.Add(dc)

            dc = New DataColumn
            dc.ColumnName = "colVendorNo"
            dc.Caption = "Vendor Number"
            dc.MaxLength = 6
            dc.DataType = System.Type.GetType("System.String")
            dt.Columns.Add(dc)

            dc = New DataColumn
            dc.ColumnName = "colVendorName"
            dc.Caption = "Vendor Name"
            dc.MaxLength = 30
            dc.DataType = System.Type.GetType("System.String")
            dt.Columns.Add(dc)

            dc = New DataColumn
            dc.ColumnName = "colAmt"
            dc.Caption = "$ Amount"
            dc.DataType = System.Type.GetType("System.Decimal")
            dt.Columns.Add(dc)

            dc = New DataColumn
            dc.ColumnName = "colRemoteReq"
            dc.Caption = "Remote Req"
            dc.MaxLength = 1
            dc.DataType = System.Type.GetType("System.String")
            dt.Columns.Add(dc)

            dc = New DataColumn
            dc.ColumnName = "colDatePrinted"
            dc.Caption = "Date Printed"
            dc.DataType = System.Type.GetType("System.DateTime")
            dt.Columns.Add(dc)

            dc = New DataColumn
            dc.ColumnName = "colSiteNo"
            dc.Caption = "Site No"
            dc.MaxLength = 4
            dc.DataType = System.Type.GetType("System.String")
            dt.Columns.Add(dc)

            dc = New DataColumn
            dc.ColumnName = "colSiteDesc"
            dc.Caption = "Site Description"
            dc.MaxLength = 30
            dc.DataType = System.Type.GetType("System.String")
            dt.Columns.Add(dc)

            dc = New DataColumn
            dc.ColumnName = "colNoLines"
            dc.Caption = "Items"
            dc.MaxLength = 4
            dc.DataType = System.Type.GetType("System.String")
            dt.Columns.Add(dc)

            dc = New DataColumn
            dc.ColumnName = "colFiscalYear"
            dc.Caption = "FY"
            dc.MaxLength = 4
            dc.DataType = System.Type.GetType("System.String")
            dt.Columns.Add(dc)

            dc = New DataColumn
            dc.ColumnName = "colNotes"
            dc.Caption = "Notes"
            dc.MaxLength = 10
            dc.DataType = System.Type.GetType("System.String")
            dt.Columns.Add(dc)

            ' An array that is Nothing or empty, or whose first PONumber is Nothing, gives an
            ' empty table and leaves _RecordCount as it was.
            If Not _POSearchResults Is Nothing AndAlso _POSearchResults.Length > 0 AndAlso _POSearchResults(0).PONumber IsNot Nothing Then
                _RecordCount = UBound(_POSearchResults) + 1
                For intLoop = 0 To UBound(_POSearchResults)
                    ' Each non-numeric PO number is skipped and taken off the count set above; 5
                    ' results with one blank PO number give 4 rows and a count of 4.
                    If Not IsNumeric(_POSearchResults(intLoop).PONumber) Then
                        _RecordCount -= 1
                    Else
                        dr = dt.NewRow
                        intPONumber = 0
                        Integer.TryParse(_POSearchResults(intLoop).PONumber, intPONumber)
                        dr("colPONumber") = CoreRoutines.GetFixedLengthString(intPONumber, 6, "0"c, False)
                        intReqNumber = 0
                        Integer.TryParse(_POSearchResults(intLoop).ReqNumber, intReqNumber)
                        ' A requisition number that is zero or does not parse shows as blank
                        ' rather than as zeros.
                        If intReqNumber = 0 Then
                            dr("colReqNumber") = ""
                        Else
                            dr("colReqNumber") = CoreRoutines.GetFixedLengthString(intReqNumber, 6, "0"c, False)
                        End If
                        dr("colDateEntered") = _POSearchResults(intLoop).DateEntered
                        dr("colVendorNo") = _POSearchResults(intLoop).VendorNo
                        dr("colVendorName") = _POSearchResults(intLoop).VendorName
                        dr("colAmt") = _POSearchResults(intLoop).Amount
                        dr("colRemoteReq") = _POSearchResults(intLoop).RemoteReq
                        ' "00/00/0000" is not a valid date, so that value is skipped and the
                        ' DateTime cell stays DBNull.
                        If _POSearchResults(intLoop).DatePrinted <> "00/00/0000" Then
                            dr("colDatePrinted") = _POSearchResults(intLoop).DatePrinted
                        End If
                        dr("colSiteNo") = _POSearchResults(intLoop).SiteNo
                        dr("colSiteDesc") = _POSearchResults(intLoop).SiteDesc
                        dr("colNoLines") = _POSearchResults(intLoop).NoLines
                        dr("colFiscalYear") = _POSearchResults(intLoop).FiscalYear
                        ' Lists the note types present in PO, RQ, PM order, separated by commas:
                        ' PO and PM notes give "PO, PM", and no notes give "".
                        Dim oNotes As New Collection
                        If _POSearchResults(intLoop).PONotesPresent = True Then
                            oNotes.Add("PO")
                        End If
                        If _POSearchResults(intLoop).RQNotesPresent = True Then
                            oNotes.Add("RQ")
                        End If
                        If _POSearchResults(intLoop).PMNotesPresent = True Then
                            oNotes.Add("PM")
                        End If
                        strNotes = ""
                        If oNotes.Count > 0 Then
                            For Each A In oNotes
                                strTemp = CStr(A)
                                If strNotes = "" Then
                                    strNotes = strTemp
                                Else
                                    strNotes = strNotes & ", " & strTemp
                                End If
                            Next
                        End If
                        dr("colNotes") = strNotes
                        dt.Rows.Add(dr)
                    End If
                Next
            End If
            dt.AcceptChanges()
            _POInfo_Dataset.Tables.Add(dt)
        Catch
            _POInfo_Dataset = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Builds the account-distribution table from _POData._PurchaseOrder, with one row for each
    ''' line number from 1 to the highest line present. Blank rows fill any missing numbers, and
    ''' colBalance is 0 on every row. Any exception leaves _PODetail_Dataset Nothing.
    ''' </summary>
    Protected Friend Sub AddAccountInfoToGrid()
        'build the PODetail table
        Dim dt As New DataTable
        Dim dr As DataRow               'Adds rows to the table
        Dim dc As DataColumn  'Used to add columns

        Try
            _PODetail_Dataset = New DataSet

            Dim i As Integer = 0
            Dim intLineNo As Integer
            dc = New DataColumn
            dc.ColumnName = "colAcctNumber"
            'Needs to be string otherwise need code to handle transition to display string account number.  
            dc.DataType = System.Type.GetType("System.String")
            dt.Columns.Add(dc)

            dc = New DataColumn
            dc.ColumnName = "colOrigAmount"
            dc.DataType = System.Type.GetType("System.Decimal")
            dt.Columns.Add(dc)

            dc = New DataColumn
            dc.ColumnName = "colCurrent"
            dc.DataType = System.Type.GetType("System.Decimal")
            dt.Columns.Add(dc)

            dc = New DataColumn
            dc.ColumnName = "colStatus"
            dc.DataType = System.Type.GetType("System.String")
            dt.Columns.Add(dc)

            dc = New DataColumn
            dc.ColumnName = "colBalance"
            dc.DataType = System.Type.GetType("System.Decimal")
            dt.Columns.Add(dc)

            dc = New DataColumn
            dc.ColumnName = "colLineNo"
            dc.DataType = System.Type.GetType("System.String")
            dt.Columns.Add(dc)

            With _POData._PurchaseOrder

                If .POHeaderRec.PohxAtiMax > 0 Then
                    'add account distributions
                    _RecordCount = .POHeaderRec.PohxAtiMax
                    intLineNo = 0
                    i = 0
                    dt.Rows.Clear()
                    For Each aInfo As AccountClassInfo In .AccountInfo
                        'Get the linenumber so we can tell if we are on a break in the numbers and need to drop blank rows in
                        Integer.TryParse(aInfo.POAcctLine, intLineNo)
                        ' Entries without a parseable line number add no row, because TryParse
                        ' leaves 0; the empty slots that SortAccountInfo leaves are such entries.
                        If intLineNo <> 0 Then
                            Do While intLineNo - i > 1
                                dr = dt.NewRow
                                dr("colAcctNumber") = ""
                                dr("colOrigAmount") = 0
                                dr("colCurrent") = 0
                                dr("colStatus") = ""
                                dr("colBalance") = 0
                                dr("colLineNo") = CoreRoutines.GetFixedLengthString(i + 1, 4, "0"c, False)
                                dt.Rows.Add(dr)
                                i += 1
                            Loop
                            dr = dt.NewRow
                            dr("colAcctNumber") = aInfo.AcctNumber
                            ' CDbl turns the stored currency strings back into numbers for the
                            ' Decimal columns.
                            dr("colOrigAmount") = CDbl(aInfo.OrigAmount)
                            dr("colCurrent") = CDbl(aInfo.Amount)
                            dr("colStatus") = aInfo.Status
                            dr("colBalance") = 0
                            dr("colLineNo") = aInfo.POAcctLine
                            dt.Rows.Add(dr)
                            i += 1
                        End If
                    Next
                End If
            End With
            dt.AcceptChanges()
            _PODetail_Dataset.Tables.Add(dt)
        Catch
            _PODetail_Dataset = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Builds the payment table from _SearchData with a running balance and binds it to
    ''' frmPOPayments unless _DontUseForm is set. Any exception leaves _POPayment_Dataset Nothing.
    ''' </summary>
    Protected Friend Sub AddPOPaymentDetailToGrid()
        Dim dt As New DataTable         'Create a new datatable
        Dim dr As DataRow               'Adds rows to the table
        Dim dc As DataColumn  'Used to add columns
        Dim dblBalance As Double


        Try
            _POPayment_Dataset = New DataSet
            _POPayment_Dataset.Clear()

            'Now add the columns
            dc = New DataColumn
            dc.ColumnName = "colPayStatus"
            dc.DataType = System.Type.GetType("System.String")
            dt.Columns.Add(dc)

            dc = New DataColumn
            dc.ColumnName = "colPayDate"
            dc.DataType = System.Type.GetType("System.DateTime")
            dt.Columns.Add(dc)

            dc = New DataColumn
            dc.ColumnName = "colPayInvoiceDesc"
            dc.MaxLength = 30
            dc.DataType = System.Type.GetType("System.String")
            dt.Columns.Add(dc)

            'This is the invoice amount for amount
            dc = New DataColumn
            dc.ColumnName = "colPayLiquidate"
            dc.DataType = System.Type.GetType("System.Decimal")
            dt.Columns.Add(dc)

            dc = New DataColumn
            dc.ColumnName = "colPayBalance"
            dc.DataType = System.Type.GetType("System.Decimal")
            dt.Columns.Add(dc)

            dc = New DataColumn
            dc.ColumnName = "colPayPayment"
            dc.DataType = System.Type.GetType("System.Decimal")
            dt.Columns.Add(dc)

            dc = New DataColumn
            dc.ColumnName = "colPayUT"
            dc.DataType = System.Type.GetType("System.String")
            dt.Columns.Add(dc)

            dc = New DataColumn
            dc.ColumnName = "colPay1099"
            dc.DataType = System.Type.GetType("System.String")
            dt.Columns.Add(dc)

            dc = New DataColumn
            dc.ColumnName = "colPayDatePaid"
            dc.DataType = System.Type.GetType("System.DateTime")
            dt.Columns.Add(dc)

            dc = New DataColumn
            dc.ColumnName = "colPayWarrant"
            dc.DataType = System.Type.GetType("System.String")
            dt.Columns.Add(dc)

            dc = New DataColumn
            dc.ColumnName = "colPayBatch"
            dc.DataType = System.Type.GetType("System.String")
            dt.Columns.Add(dc)

            dc = New DataColumn
            dc.ColumnName = "colPayHoldFlag"
            dc.DataType = System.Type.GetType("System.String")
            dt.Columns.Add(dc)

            dc = New DataColumn
            dc.ColumnName = "colPayRecStat"
            dc.DataType = System.Type.GetType("System.String")
            dt.Columns.Add(dc)

            For i As Integer = 0 To UBound(_SearchData)
                ' Stops at the first entry with no record or no Status, so an empty search gives
                ' an empty table, and entries after such a gap are not shown.
                If _SearchData(i).ju Is Nothing OrElse _SearchData(i).ju.Status Is Nothing Then Exit For
                dr = dt.NewRow
                dr("colPayStatus") = _SearchData(i).ju.Status
                dr("colPayDate") = _SearchData(i).ju.InvDate
                dr("colPayInvoiceDesc") = _SearchData(i).ju.InvNo
                dr("colPayLiquidate") = _SearchData(i).ju.Liq
                ' Status "C" or "F" sets the balance to 0, status "0" starts it at the liquidation
                ' amount, and any other status subtracts Liq from the previous row's balance.
                ' Statuses "0", "X", "C" with Liq 500, 200, 50 give balances of 500, 300 and 0.
                If _SearchData(i).ju.Status = "C" Or _SearchData(i).ju.Status = "F" Then
                    dr("colPayBalance") = 0
                ElseIf _SearchData(i).ju.Status = "0" Then
                    dr("colPayBalance") = _SearchData(i).ju.Liq
                Else
                    dr("colPayBalance") = (dblBalance - _SearchData(i).ju.Liq)
                End If
                ' Read back from the cell just set, so the next row subtracts from this row's
                ' balance.
                dblBalance = CDbl(dr("colPayBalance").ToString)
                dr("colPayUT") = _SearchData(i).ju.Flag & " - " & CStr(_SearchData(i).ju.UTrate)
                dr("colPay1099") = _SearchData(i).ju.Pm1099
                dr("colPayPayment") = _SearchData(i).ju.Amount
                dr("colPayDatePaid") = _SearchData(i).ju.DatePaid
                dr("colPayWarrant") = _SearchData(i).ju.WrNo
                ' Left-fills the batch with zeros and keeps the last four characters: "7" becomes
                ' "0007" and "12345" becomes "2345".
                dr("colPayBatch") = (Right("0000" & _SearchData(i).ju.Batch, 4))
                dr("colPayHoldFlag") = _SearchData(i).ju.Hold

                ' Rows within the received record count get "E"; any beyond it get "A".
                If _POPaymentDetailSearchCount >= (i + 1) Then
                    dr("colPayRecStat") = "E"
                Else
                    dr("colPayRecStat") = "A"
                End If

                dt.Rows.Add(dr)
            Next

            dt.AcceptChanges()
            _POPayment_Dataset.Tables.Add(dt)

            If _DontUseForm = False Then
                frmPOPayments._POPaymentsDetailBindingSource.DataSource = _POPayment_Dataset

                ' The table was added without a name, so the DataSet gave it the default name
                ' "Table1", and this DataMember depends on that.
                frmPOPayments._POPaymentsDetailBindingSource.DataMember = "Table1"
                frmPOPayments.qgPOPaymentDetail.DataSource = frmPOPayments._POPaymentsDetailBindingSource
            End If
        Catch
            _POPayment_Dataset = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Called after each flag change so that the main form's PO indicator follows the request
    ''' state.
    ''' </summary>
    Protected Friend Sub UpdateSearchStatus()
        '   Need to format the status message based on what's being done
        _mainForm.SetStatusIndicator("PO", _IsSearching, _IsProcessing)
    End Sub

    ''' <summary>
    ''' Linear search by line number where the first match wins. AccountClassInfo is a Structure, so
    ''' the result is a copy, and Nothing returns a default structure with every field Nothing.
    ''' </summary>
    Private Function GetAccountInfo(ByVal AcctLineNo As String) As AccountClassInfo
        'Get the accounting location data
        With _PurchaseOrder
            If .AccountInfo Is Nothing OrElse .AccountInfo.Length = 0 Then
                Return Nothing
            End If

            For Each info As AccountClassInfo In .AccountInfo
                If info.POAcctLine = AcctLineNo Then
                    Return info
                End If
            Next

            Return Nothing

        End With
    End Function

    ''' <summary>
    ''' Returns the index of the first line whose POAcctLine equals AcctLineNo as a string, or -1.
    ''' The "Y" branch of ProcessPOReturn writes through this index because it needs the stored
    ''' element, not a copy.
    ''' </summary>
    Private Function GetAccountInfoIndex(ByVal AcctLineNo As String) As Integer
        With _PurchaseOrder
            If .AccountInfo Is Nothing OrElse .AccountInfo.Length = 0 Then
                Return -1
            End If

            For i As Integer = 0 To _PurchaseOrder.AccountInfo.Length - 1
                If _PurchaseOrder.AccountInfo(i).POAcctLine = AcctLineNo Then
                    Return i
                End If
            Next

            Return -1
        End With

    End Function

    Private Sub SortAccountInfo()
        'sort the account information
        Dim biggestLineNumber As Integer

        With _PurchaseOrder
            If .AccountInfo Is Nothing OrElse .AccountInfo.Length = 0 Then
                Exit Sub
            End If
            For Each info As AccountClassInfo In .AccountInfo
                If IsNumeric(info.POAcctLine) Then
                    If CInt(info.POAcctLine) > biggestLineNumber Then
                        biggestLineNumber = CInt(info.POAcctLine)
                    End If
                End If
            Next
            ' biggestLineNumber starts at 0, so with no positive numeric line this declares
            ' newInfo(-1), an empty array.
            Dim newInfo(biggestLineNumber - 1) As AccountClassInfo

            'populate the sorted version        
            For Each info As AccountClassInfo In .AccountInfo
                If IsNumeric(info.POAcctLine) Then
                    If CInt(info.POAcctLine) > 0 Then
                        newInfo(CInt(info.POAcctLine) - 1) = info
                    End If
                End If
            Next
            .AccountInfo = newInfo
        End With
    End Sub

#Region "Public Structures"
    'Saves the vendor search data 
    Public Structure POPaymentDetailSearch
        Dim ju As TELTANORSystem.Databases.GLDSYS.PO_PAYMENT
        ''' <summary>
        ''' A Visual Basic structure cannot declare a parameterless constructor, so this one takes
        ''' an argument it ignores and only creates ju. A default entry has ju Nothing, which
        ''' AddPOPaymentDetailToGrid treats as the end of the data.
        ''' </summary>
        Sub New(ByVal dummy As String)
            ju = New TELTANORSystem.Databases.GLDSYS.PO_PAYMENT("New")
        End Sub
    End Structure

    ''' <summary>
    ''' One account-distribution line. Amounts are kept as currency-formatted strings and converted
    ''' with CDbl when summed or shown.
    ''' </summary>
    Public Structure AccountClassInfo
        Dim POAcctLine As String
        Dim AcctNumber As String
        Dim Amount As String
        Dim OrigAmount As String
        Dim Status As String
        Dim OverrideFlag As String
    End Structure

    ''' <summary>
    ''' The PO as ProcessPOReturn parses it. The flags and requisition number come from the first 12
    ''' characters of the reply, followed by the header, the account lines and their formatted
    ''' total.
    ''' </summary>
    Public Structure PORecord
        Dim ChangeOrderFlag As String
        Dim PaymentFlag As String
        Dim PaidFlag As String
        Dim VoidFlag As String
        Dim EditPOType As String
        Dim ReqDataPresent As String
        Dim ReqNumber As String
        Dim POHeaderRec As TELTANORSystem.Databases.GLDSYS.PO_HEADER
        Dim AccountInfo() As AccountClassInfo
        Dim TotalPOAmount As String
    End Structure


    'Used to record when PO type form data is changed
    Public Structure POTypeDirty
        Dim booDirtyData As Boolean
    End Structure
#End Region
End Class
