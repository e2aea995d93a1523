Imports System.Data.SqlClient
Imports System.Text
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.Databases
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy

Partial Public NotInheritable Class GlobalServerCalls

    ''' <summary>
    ''' Verify a list of PVImport records
    ''' </summary>
    ''' <param name="SearchSocket"></param>
    ''' <param name="parms"></param>
    ''' <remarks></remarks>
    ''' <PreserveMe>True</PreserveMe>
    Public Shared Function GetPVImport(ByRef SearchSocket As TELTANORSocketProxy, parms As PVImportVerifyParms, ByVal PVImportRecords() As PVImport) As PVImport()

        'Exit if the system is already processing the task
        If _IsProcessing Or _IsSearching Then Return Nothing

        Const ServerCallName As String = "GlobalServerCalls.GetPVImport GLD.AP.GENERAL.16.01.01"

        Dim strOpt As String
        Dim strSearchParms As String
        Dim objServerTaskInfo As TELTANORDataStructures.ServerTaskInfo
        Dim objServerCommandInfo As TELTANORDataStructures.ServerCommandInfo
        Dim intRec As Integer
        Dim intL As Integer
        Dim intUB As Integer
        Dim intMaxNumberOfRecs As Integer
        Dim strArray() As String
        Dim strNum_Of_Recs() As String


        Try
            ' Unlike the flag check above, which returns Nothing at once, this waits for any other
            ' server call sharing __ServerCallInProgress to finish. It pumps Windows messages
            ' meanwhile so the UI keeps responding.
            While __ServerCallInProgress
                Application.DoEvents()
            End While
            __ServerCallInProgress = True
            ServerCallInProgressLogger(ServerCallName, True, False)
            strOpt = "01"       'Get
            strSearchParms = parms.AsString()

            'Send the data 8000/257 = 31 recs max
            Dim intChars As Integer = PVImport.LENGTH
            ' Floor(8000 / 257) = 31 records per data buffer, so each buffer holds 31 × 257 = 7967
            ' characters, within 8000.
            intMaxNumberOfRecs = CInt(Math.Floor(8000D / intChars))

            'Calculate the size of the array to send
            'sizing the arrays
            intUB = CInt(Math.Ceiling(CDec(PVImportRecords.Length) / intMaxNumberOfRecs))

            ' Example: 70 records give intUB = Ceiling(70 / 31) = 3 buffers holding 31, 31 and 8
            ' records. An empty input gives intUB = 0 and zero-length arrays, and no data buffers
            ' are sent.
            ReDim strArray(intUB - 1)
            ReDim strNum_Of_Recs(intUB - 1)

            intRec = 0
            intL = 0

            'Package the records to be sent in datasets
            Dim bldg As New StringBuilder()
            Dim NumberOfRecsInBuffer As Integer = 0
            While intRec < PVImportRecords.Length
                bldg = New StringBuilder(intChars * intMaxNumberOfRecs)
                NumberOfRecsInBuffer = 0
                ' Resumes at the record after the last one packed. Exit For skips the loop's own
                ' increment, hence intRec += 1 below. When the loop runs to the end it leaves
                ' intRec equal to Length, which ends the While.
                For intRec = intRec To (PVImportRecords.Length - 1)
                    bldg.Append(PVImportRecords(intRec).AsString(True))
                    NumberOfRecsInBuffer += 1
                    If NumberOfRecsInBuffer = intMaxNumberOfRecs Then
                        intRec += 1
                        Exit For
                    End If
                Next
                strArray(intL) = bldg.ToString
                strNum_Of_Recs(intL) = NumberOfRecsInBuffer.ToString
                intL += 1
            End While

            'Prepare the callback object
            _SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
            _SCB.ResetRecords()
            _SCB.SuppressStatus = True
            'add this proc to the ReceiveDelegate Chain
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetPVImport
            AddHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetPVImport
            'delegate to handle socket timeout
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
            AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
            'set the flags
            _IsProcessing = False
            _IsSearching = True
            ' Reset to a one-element array whose only entry is Nothing. That is what comes back
            ' when the server returns no records, returns status "04", or the reply cannot be
            ' parsed.
            ReDim _GetPVImportVerifyResult(0)
            _GetPVImportVerifyResultErrorMsg = ""

            'Send command and parameters to get records
            ''------ Send first buffer
            strOpt = "01"
            objServerTaskInfo = New TELTANORDataStructures.ServerTaskInfo("GLD", "AP", "GENERAL")
            objServerCommandInfo = New TELTANORDataStructures.ServerCommandInfo(objServerTaskInfo, "16", "01", strOpt, "N", strSearchParms)
            ' Recorded before each send so ProcessGetPVImport can tell which phase a reply belongs
            ' to.
            _GetPVImportVerifyCurrentSendStatus = "01"
            SearchSocket.SendCommand(objServerTaskInfo, objServerCommandInfo)

            ' Waits for the reply to the phase-"01" parameters. A status "04" reply leaves an
            ' error message, which stops the upload below.
            While _IsSearching Or _IsProcessing
                Application.DoEvents()
            End While

            If _GetPVImportVerifyResultErrorMsg <> "" Then
                MessageBox.Show(_GetPVImportVerifyResultErrorMsg, "", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, "OK", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0)
                _IsSearching = False
                _IsProcessing = False
                RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetPVImport
                RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
                ' Exit Try still runs Finally, so the call lock is released and the caller gets
                ' the one-element array set before sending.
                Exit Try
            End If

            ''------ Send data buffer
            strOpt = "02"
            ' Data buffers go out back to back. No flag is raised here, so nothing waits for a
            ' reply between them.
            For intL = 0 To intUB - 1
                objServerCommandInfo = New TELTANORDataStructures.ServerCommandInfo(objServerTaskInfo, "16", "01", strOpt, "N", strArray(intL))
                ' The record count goes in a four-character zero-filled field; 31 fits.
                objServerCommandInfo.NumberOfRecords = GetFixedLengthString(strNum_Of_Recs(intL), 4, "0"c, False)
                ' Every record is declared as intChars long, so PVImport.AsString(True) must yield
                ' exactly 257 characters or the records will not line up at 257-character
                ' boundaries.
                objServerCommandInfo.RecordSize = GetFixedLengthString(intChars, 4, "0"c, False)
                _GetPVImportVerifyCurrentSendStatus = "02"
                SearchSocket.SendCommand(objServerTaskInfo, objServerCommandInfo)
            Next

            ''------ Send the transaction complete
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetPVImport
            AddHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetPVImport
            'delegate to handle socket timeout
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
            AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
            'set the flags
            _IsProcessing = False
            _IsSearching = True
            _SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
            _SCB.ResetRecords()
            _SCB.SuppressStatus = True

            strOpt = "03"
            objServerCommandInfo = New TELTANORDataStructures.ServerCommandInfo(objServerTaskInfo, "16", "01", strOpt, "N", "you may now proceed with the verification")
            _GetPVImportVerifyCurrentSendStatus = "03"
            SearchSocket.SendCommand(objServerTaskInfo, objServerCommandInfo)

            While _IsSearching Or _IsProcessing
                Application.DoEvents()
            End While

        Catch ex As Exception
            _IsSearching = False
            _IsProcessing = False
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetPVImport
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Finally
            ' Runs on every exit, including swallowed exceptions, so later server calls are not
            ' left spinning at their wait for __ServerCallInProgress.
            __ServerCallInProgress = False
            ServerCallInProgressLogger(ServerCallName, False, False)
        End Try

        Return _GetPVImportVerifyResult
    End Function

    Private Shared Sub ProcessGetPVImport(ByVal sender As Object, ByRef MH As MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As ServerRequestStatus)
        Dim Key As String
        Const HD_KEY As String = "GLD.AP.GENERAL.16.01"


        ' Replies for other commands do not match and leave both flags untouched, so the caller
        ' keeps waiting for its own reply. MH.strCmd and MH.strOption are not trimmed, so they
        ' must arrive exactly two characters wide to match.
        Key = MH.strTask_App.Trim() + "." + MH.strTask_Module.Trim() + "." + MH.strTask_Task.Trim() + "." + MH.strCmd + "." + MH.strOption
        If Key = HD_KEY Then
            ' The key carries no phase, so the phase recorded by GetPVImport decides what a reply
            ' means. In phase "01", status "03" only releases the caller's wait, and any other
            ' status falls through so that a "04" message is captured. Phase "03" falls through to
            ' parse the verified records. Any other phase just releases the wait and unhooks.
            If _GetPVImportVerifyCurrentSendStatus = "01" Then
                If MH.strStatus = "03" Then
                    _IsSearching = False
                    RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetPVImport
                    RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
                    Exit Sub
                End If
            ElseIf _GetPVImportVerifyCurrentSendStatus = "03" Then
                'ignore
            Else
                _IsSearching = False
                RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetPVImport
                RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
                Exit Sub
            End If

            Try
                ' Set _IsProcessing before clearing _IsSearching. The caller's wait loop runs
                ' while either flag is set, so it can never see both false and return before the
                ' records below are parsed.
                _IsProcessing = True
                _IsSearching = False
                RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetPVImport
                RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

                'get the records returned from the object
                Dim strRecords() As String = _SCB.Records

                'process the status code
                Select Case MH.strStatus
                    Case "03"
                        'Return the records
                        If strRecords(0) Is Nothing Then
                            Exit Sub
                        Else

                            Dim SplitStrings() As String
                            ' A non-numeric strRec_Size throws here, and the empty Catch leaves
                            ' the reset result in place.
                            SplitStrings = SplitRecords(strRecords, CInt(MH.strRec_Size), True)
                            ReDim _GetPVImportVerifyResult(SplitStrings.Length - 1)

                            'This data is a little wonky as it comes back as info and not models.
                            Dim PVImportRecord As PVImport
                            For I As Integer = 0 To SplitStrings.Length - 1
                                PVImportRecord = New PVImport
                                ' FromString receives a 1-based sequence number, one per split
                                ' record.
                                PVImportRecord = PVImportRecord.FromString(SplitStrings(I), (I + 1))
                                _GetPVImportVerifyResult(I) = PVImportRecord
                            Next

                        End If
                    ' Only "03" and "04" are handled. Any other status leaves the result and the
                    ' message as reset.
                    Case "04"

                        'get the error message from the status info
                        _GetPVImportVerifyResultErrorMsg = strInfo

                End Select
            Catch
                'do nothing
            Finally
                ' Clearing here releases the caller's wait on every path, including the Exit Sub
                ' above and any exception.
                _IsProcessing = False
            End Try
        End If
    End Sub

#Region "Save List of PVImport"

    ''' <summary>
    ''' saves a list of PVImport Records
    ''' </summary>
    ''' <param name="SearchSocket"></param>
    ''' <remarks></remarks>
    ''' <PreserveMe>True</PreserveMe>
    Public Shared Function UpdatePVImport(ByRef SearchSocket As TELTANORSocketProxy) As CybeLia.GlobalServerCalls.PVImport()

        'Exit if the system is already processing the task
        If _IsProcessing Or _IsSearching Then Return Nothing


        Const ServerCallName As String = "GlobalServerCalls.UpdatePVImport GLD.AP.GENERAL.16.02.00"

        Dim strOpt As String
        Dim strTrans As String

        Try
            While __ServerCallInProgress
                Application.DoEvents()
            End While
            __ServerCallInProgress = True
            ServerCallInProgressLogger(ServerCallName, True, False)
            strOpt = "00"
            strTrans = ""

            'Prepare the callback object
            _SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
            _SCB.ResetRecords()
            _SCB.SuppressStatus = True
            'add this proc to the ReceiveDelegate Chain
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessUpdatePVImport
            AddHandler _SCB.NotifyReceiveComplete, AddressOf ProcessUpdatePVImport
            'delegate to handle socket timeout
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
            AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
            'set the flags
            _IsProcessing = False
            _IsSearching = True

            ' Same reset rule as the verify call: a single Nothing entry unless status "03" brings
            ' records back.
            ReDim _UpdatePVImportVerifyResult(0)
            _UpdatePVImportVerifyResultErrorMsg = ""

            'Send command and parameters to SAVE records
            ''------ Send first buffer
            strOpt = "00"
            Dim objServerTaskInfo As New TELTANORDataStructures.ServerTaskInfo("GLD", "AP", "GENERAL")
            ' The save request carries an empty payload and option "00" in a single exchange. A
            ' "04" message is only stored in _UpdatePVImportVerifyResultErrorMsg and is not shown
            ' here.
            Dim objServerCommandInfo As New TELTANORDataStructures.ServerCommandInfo(objServerTaskInfo, "16", "02", strOpt, "N", strTrans)
            SearchSocket.SendCommand(objServerTaskInfo, objServerCommandInfo)
            While _IsSearching Or _IsProcessing
                Application.DoEvents()
            End While


        Catch ex As Exception
            _IsSearching = False
            _IsProcessing = False
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessUpdatePVImport
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Finally
            __ServerCallInProgress = False
            ServerCallInProgressLogger(ServerCallName, False, False)
        End Try

        Return _UpdatePVImportVerifyResult
    End Function


    ''' <summary>
    ''' Processes the PVImport records returned from the save
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="MH"></param>
    ''' <param name="strInfo"></param>
    ''' <param name="ServerReqStatus"></param>
    ''' <remarks></remarks>
    Private Shared Sub ProcessUpdatePVImport(ByVal sender As Object, ByRef MH As MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As ServerRequestStatus)
        Dim Key As String
        Const HD_KEY As String = "GLD.AP.GENERAL.16.02"

        Key = MH.strTask_App.Trim() + "." + MH.strTask_Module.Trim() + "." + MH.strTask_Task.Trim() + "." + MH.strCmd + "." + MH.strOption

        ' No phase is tracked here, so the first matching reply ends the call.
        If Key = HD_KEY Then
            Try
                ' Same ordering as the verify handler: processing is raised before searching is
                ' cleared.
                _IsProcessing = True
                _IsSearching = False
                RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessUpdatePVImport
                RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

                'get the records returned from the object
                Dim strRecords() As String = _SCB.Records

                'process the status code
                Select Case MH.strStatus
                    Case "03"
                        'Return the records
                        If strRecords(0) Is Nothing Then
                            Exit Sub
                        Else

                            Dim SplitStrings() As String
                            ' Same parsing as the verify reply, except SplitRecords gets False as
                            ' its third argument.
                            SplitStrings = SplitRecords(strRecords, CInt(MH.strRec_Size), False)
                            ReDim _UpdatePVImportVerifyResult(SplitStrings.Length - 1)

                            'This data is a little wonky as it comes back as info and not models.
                            Dim PVImportRecord As PVImport
                            For I As Integer = 0 To SplitStrings.Length - 1
                                PVImportRecord = New PVImport
                                PVImportRecord = PVImportRecord.FromString(SplitStrings(I), (I + 1))
                                _UpdatePVImportVerifyResult(I) = PVImportRecord
                            Next

                        End If
                    Case "04"

                        'get the error message from the status info
                        _UpdatePVImportVerifyResultErrorMsg = strInfo

                End Select
            Catch
                'do nothing
            Finally
                _IsProcessing = False
            End Try

        End If
    End Sub

#End Region


#Region "Get Notes Exist"

    ''' <summary>
    ''' Get list of Notes Exist based on Type
    ''' </summary>
    ''' <param name="SearchSocket"></param>
    ''' <param name="parms"></param>
    ''' <returns>objNoteExist</returns>
    ''' <remarks></remarks>
    ''' <PreserveMe>True</PreserveMe>
    Public Shared Function GetNotesExist(ByRef SearchSocket As TELTANORSocketProxy, parms As GetNotesExistSearchParms) As NotesExist

        'Exit if the system is already processing the task
        If _IsProcessing Or _IsSearching Then Return Nothing

        Const ServerCallName As String = "GlobalServerCalls.GetNotesExist GLD.GLPXCM.GENERAL.06.01.00"

        Dim strSearchParms As String
        Dim objServerTaskInfo As TELTANORDataStructures.ServerTaskInfo
        Dim objServerCommandInfo As TELTANORDataStructures.ServerCommandInfo

        Try
            While __ServerCallInProgress
                Application.DoEvents()
            End While
            __ServerCallInProgress = True
            ServerCallInProgressLogger(ServerCallName, True, False)

            strSearchParms = parms.AsString()

            'Prepare the callback object
            _SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
            _SCB.ResetRecords()
            _SCB.SuppressStatus = True
            'add this proc to the ReceiveDelegate Chain
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetNotesExist
            AddHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetNotesExist
            'delegate to handle socket timeout
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
            AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
            'set the flags
            _IsProcessing = False
            _IsSearching = True

            ' Starts as a fresh, empty NotesExist, so an error or unparseable reply returns that
            ' instance rather than Nothing. Only the busy-flag check above returns Nothing.
            _GetNotesExistResult = New NotesExist
            _GetNotesExistResultErrorMsg = ""


            'Send command and parameters to get records
            ''------ Send first buffer
            objServerTaskInfo = New TELTANORDataStructures.ServerTaskInfo("GLD", "GLPXCM", "GENERAL")
            objServerCommandInfo = New TELTANORDataStructures.ServerCommandInfo(objServerTaskInfo, "06", "01", "00", "N", strSearchParms)

            SearchSocket.SendCommand(objServerTaskInfo, objServerCommandInfo)
            ' Waiting on the two flags in turn covers the same states as the combined loop in the
            ' other calls, because the handler raises _IsProcessing before it clears _IsSearching.
            While _IsSearching
                Application.DoEvents()
            End While

            While _IsProcessing
                Application.DoEvents()
            End While

        Catch ex As Exception
        Finally
            __ServerCallInProgress = False
            ServerCallInProgressLogger(ServerCallName, False, False)
        End Try

        Return (_GetNotesExistResult)
    End Function

    Private Shared Sub ProcessGetNotesExist(ByVal sender As Object, ByRef MH As MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As ServerRequestStatus)
        Const HD_KEY As String = "GLD.GLPXCM.GENERAL.06.01"
        Dim Key As String

        Key = MH.strTask_App.Trim() + "." + MH.strTask_Module.Trim() + "." + MH.strTask_Task.Trim() + "." + MH.strCmd + "." + MH.strOption
        If Key = HD_KEY Then
            Try
                _IsProcessing = True
                _IsSearching = False
                RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetNotesExist
                RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

                'get the records returned from the object
                Dim strRecords() As String = _SCB.Records

                'process the status code
                Select Case MH.strStatus
                    Case "03"
                        'Return the records
                        _GetNotesExistResult = New NotesExist
                        ' Only the first cached record is read. If FromString throws, the fresh
                        ' instance assigned above stays in place.
                        _GetNotesExistResult = _GetNotesExistResult.FromString(strRecords(0))

                    Case "04"

                        'get the error message from the status info
                        _GetNotesExistResultErrorMsg = strInfo

                End Select
            Catch

            Finally
                _IsProcessing = False
            End Try
        End If
    End Sub
#End Region


#Region " Private Class SoftDate "
    Private Class SoftDate
        Public FY2 As String
        Public MainSoftwareDate As DateTime
        Public SoftwareDateFrom As DateTime
        Public SoftwareDateTo As DateTime

        Sub New(ByVal FY As String, ByVal MainDate As DateTime, ByVal DateFrom As DateTime, ByVal DateTo As DateTime)
            FY2 = FY
            MainSoftwareDate = MainDate
            SoftwareDateFrom = DateFrom
            SoftwareDateTo = DateTo
        End Sub

    End Class
#End Region

#Region "Structures"

    Public Class AccountRecord
#Region " Classes  "

        Private _value As New TELTANORSystem.Databases.GLDSYS.ACCOUNT(Nothing)

#End Region

#Region " Public Methods  "

        ''' <summary>
        ''' This will create a default instance of the <see cref="AccountRecord"/> class.
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' This will create an instance of the <see cref="AccountRecord"/> class from the provided
        ''' string.
        ''' </summary>
        ''' <param name="theString">String to create the record from.</param>
        ''' <remarks>Since <paramref name="theString"/> is assumed to not be a string that
        ''' came from the server, it must be a local (app) format string.</remarks>
        Public Sub New(ByVal theString As String)
            ' Parses with whatever ServerDataType the proxy holds at construction time.
            FromString(theString)
        End Sub

#End Region

#Region " Public Shared Properties  "

        ''' <summary>
        ''' This will return the local size of the <see cref="AccountRecord"/> class.
        ''' </summary>
        ''' <value></value>
        ''' <returns>The local application size.</returns>
        ''' <remarks></remarks>
        Public Shared ReadOnly Property SIZE() As Integer
            Get
                ' The size depends on the proxy's ServerDataType, so it changes with that setting;
                ' read it only after the proxy is configured.
                Return TELTANORSystem.Databases.GLDSYS.ACCOUNT.GetSize(_MySocketProxy.ServerDataType)
            End Get
        End Property

#End Region

#Region " Public Methods  "

        ''' <summary>
        ''' This will create this instance from the provide string.
        ''' </summary>
        ''' <param name="theString"></param>
        ''' <remarks>If the string is from the server, then the ServerDataType property must
        ''' already be set in the _MySocketProxy object to ensure proper translation.</remarks>
        Public Sub FromString(ByVal theString As String)
            ' FromString returns the parsed record, which replaces _value. The string is
            ' interpreted according to the ServerDataType current at the time of the call.
            _value = _value.FromString(theString, _MySocketProxy.ServerDataType)
        End Sub

        Public ReadOnly Property Value() As TELTANORSystem.Databases.GLDSYS.ACCOUNT
            Get
                Return _value
            End Get
        End Property

#End Region

    End Class


    Public Class GetAccountRecordParms
#Region "Fields"

        Private _district As String
        Private _year As String
        Private _unformattedAcctClassNumber As String

        ' The number of bytes of this structure once it is represented as
        ' a string in the buffer to be sent to/from the server.
        Public Shared ReadOnly SIZE As Integer = 44

#End Region

#Region "Constructors"

        Public Sub New(ByVal dist As String, ByVal year As String, ByVal unformattedAcctNumber As String)
            _district = dist
            _year = year
            _unformattedAcctClassNumber = unformattedAcctNumber
        End Sub

#End Region

#Region "Methods"

        Public Overrides Function ToString() As String
            Dim bldg As New StringBuilder(SIZE)
            ' Layout is district (2, zero-filled), year (2, zero-filled) and account/class number
            ' (40, space-filled): 2 + 2 + 40 = 44 = SIZE.
            bldg.Append(GetFixedLengthString(District, 2, "0"c, False))
            bldg.Append(GetFixedLengthString(Year, 2, "0"c, False))
            bldg.Append(GetFixedLengthString(UnformattedAcctClassNumber, 40, " "c, True))

            Return bldg.ToString
        End Function

#End Region

#Region "Properties"

        Public ReadOnly Property District() As String
            Get
                Return _district
            End Get
        End Property


        Public ReadOnly Property UnformattedAcctClassNumber() As String
            Get
                Return _unformattedAcctClassNumber
            End Get
        End Property

        Public ReadOnly Property Year() As String
            Get
                Return _year
            End Get
        End Property

#End Region

    End Class

    ''' <summary>
    ''' Immutable class for displaying tax ID information on screens..
    ''' </summary>
    ''' <remarks></remarks>
    Public Class TaxIDDisplayInfo
#Region "Fields"

        Private _showTaxID As Boolean = False
        Private _taxID As String = Nothing
        Private _rfu As String = Space(50)

        ' The number of bytes once converted to the record to be sent
        ' to/from the server.
        Public Shared ReadOnly SIZE As Integer = 51

#End Region

#Region "Constructors"

        Private Sub New()

        End Sub

        Public Sub New(ByVal str As String)
            Parse(str)
        End Sub

#End Region

#Region "Methods"

        ''' <summary>
        ''' This will assume the argument is a server data type string
        ''' and will not translate template data types.
        ''' </summary>
        ''' <param name="str">The string to be parsed into a
        ''' <see cref="TaxIDDisplayInfo"/>.</param>
        ''' <remarks></remarks>
        Public Sub Parse(ByVal str As String)
            ' Nothing, empty or all-blank input leaves ShowTaxID False. Only the first character
            ' is read, and TaxID is never filled from the string.
            If Not String.IsNullOrEmpty(Trim(str)) Then
                Try
                    ' If this throws, ShowTaxID keeps its False default.
                    _showTaxID = HPYesNoToBoolean(str.Substring(0, 1))
                Catch ex As Exception
                    'not much else we can do here
                End Try

            End If

        End Sub

#End Region

#Region "Properties"

        Public ReadOnly Property ShowTaxID() As Boolean
            Get
                Return _showTaxID
            End Get
        End Property

        ''' <summary>
        ''' Can be used to store the Tax ID originally gathered.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property TaxID() As String
            Get
                Return _taxID
            End Get
            Set(ByVal value As String)
                _taxID = value
            End Set
        End Property

#End Region

    End Class

    Public Class TaxIDDisplayInfoRequestBuffer
#Region "Fields"

        Private _district As String
        Private _vendorNumber As String
        Private _vendorType As String
        Private _vendorRecord As VendorRecord = Nothing

        Private _RFU As String = Space(50)

        ' The number of bytes of this structure once it is represented as
        ' a string in the buffer to be sent to/from the server.
        Public Shared ReadOnly SIZE As Integer = 60

#End Region

#Region "Constructors"

        Private Sub New()
            _district = Nothing
            _vendorNumber = Nothing
            _vendorType = Nothing
            _vendorRecord = Nothing
        End Sub

        Public Sub New(ByVal dist As String, ByVal vendor As VendorRecord)
            Me.New()
            ' Checked before any field is read, so a Nothing vendor never reaches vendor.Value.
            If vendor Is Nothing Then
                Throw New ArgumentNullException("The vendor record is null")
            End If
            _district = dist
            ' Number and type are read once here, and ToString sends these stored strings.
            _vendorNumber = vendor.Value.No
            _vendorType = vendor.Value.VendorType
            _vendorRecord = vendor
        End Sub

#End Region

#Region "Methods"

        Public Overrides Function ToString() As String
            'ddvvvvvvtt
            ' dd - district
            ' vvvvvv - vendor number
            ' tt - vendor type
            Dim bldg As New StringBuilder(SIZE)
            ' Layout is district 2, vendor number 6, vendor type 2, then 50 reserved spaces: 2 + 6
            ' + 2 + 50 = 60 = SIZE.
            bldg.Append(GetFixedLengthString(District, 2, "0"c, False))
            bldg.Append(GetFixedLengthString(VendorNumber, 6, "0"c, False))
            bldg.Append(GetFixedLengthString(VendorType, 2, " "c, True))
            bldg.Append(_RFU)
            Return bldg.ToString
        End Function

#End Region

#Region "Properties"

        ''' <summary>
        ''' Gets the Dist of this instance.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property District() As String
            Get
                Return _district
            End Get
        End Property


        Public ReadOnly Property VendorNumber() As String
            Get
                Return _vendorNumber
            End Get
        End Property

        Public ReadOnly Property VendorRecord() As VendorRecord
            Get
                Return _vendorRecord
            End Get
        End Property

        Public ReadOnly Property VendorType() As String
            Get
                Return _vendorType
            End Get
        End Property

#End Region


    End Class

	
	Public Class CSSFOptionRecord
		Private _value As New TELTANORSystem.Databases.GLDSYS.CSSF_OPTION(Nothing)

		''' <summary>
		''' This will create a default instance of the <see cref="CSSFOptionRecord"/> class.
		''' </summary>
		''' <remarks></remarks>
		Public Sub New()
		End Sub

		''' <summary>
		''' This will create an instance of the <see cref="CSSFOptionRecord"/> class from the provided
		''' string.
		''' </summary>
		''' <param name="theString">String to create the record from.</param>
		''' <remarks>Since <paramref name="theString"/> is assumed to not be a string that
		''' came from the server, it must be a local (app) format string.</remarks>
		Public Sub New(ByVal theString As String)
			FromString(theString)
		End Sub

		''' <summary>
		''' This will return the local size of the <see cref="CSSFOptionRecord"/> class.
		''' </summary>
		''' <value></value>
		''' <returns>The local application size.</returns>
		''' <remarks></remarks>
		Public Shared ReadOnly Property SIZE() As Integer
			Get
				' Varies with the proxy's ServerDataType, as for AccountRecord.
				Return TELTANORSystem.Databases.GLDSYS.CSSF_OPTION.GetSize(_MySocketProxy.ServerDataType)
			End Get
		End Property

		''' <summary>
		''' This will create this instance from the provide string.
		''' </summary>
		''' <param name="theString"></param>
		''' <remarks>If the string is from the server, then the ServerDataType property must
		''' already be set in the _MySocketProxy object to ensure proper translation.</remarks>
		Public Sub FromString(ByVal theString As String)
			' Interpreted according to the proxy's current ServerDataType; the returned record
			' replaces _value.
			_value = _value.FromString(theString, _MySocketProxy.ServerDataType)
		End Sub

		Public ReadOnly Property Value() As TELTANORSystem.Databases.GLDSYS.CSSF_OPTION
			Get
				Return _value
			End Get
		End Property
	End Class

    Public Class AdditionalAcctClassValidationInfo
#Region "Fields"

        Private _errorMessage As String = Nothing
        Private _success As Boolean = False

#End Region

#Region "Constructors"

        Private Sub New()
            _errorMessage = Nothing
            _success = False
        End Sub

        Public Sub New(ByVal errMsg As String, ByVal ok As Boolean)
            me._errorMessage =errMsg
            _success = ok
        End Sub

#End Region

#Region "Properties"

        Public Property ErrorMessage() As String
            Get
                Return _errorMessage
            End Get
            Set(ByVal value As String)
                _errorMessage = value
            End Set
        End Property

        Public Property Success() As Boolean
            Get
                Return _success
            End Get
            Set(ByVal value As Boolean)
                _success = value
            End Set
        End Property

#End Region

    End Class

    Public Class AdditionalAcctClassValidationRequestBuffer
#Region "Fields"

        Private _district As String
        Private _year As String
        Private _APRecordType As String
        Private _UnformattedAcctClassNumber As String

        ' The number of bytes of this structure once it is represented as
        ' a string in the buffer to be sent to/from the server.
        Public Shared ReadOnly SIZE As Integer = 56

#End Region

#Region "Constructors"

        Private Sub New()

        End Sub

        Public Sub New(ByVal dist As String, ByVal ipYear As String, ByVal ipRecordType As String, ByVal unformattedAcctNo As String)
            _district = dist
            _year = ipYear
            _APRecordType = ipRecordType
            _UnformattedAcctClassNumber = unformattedAcctNo
        End Sub

#End Region

#Region "Methods"

        Public Overrides Function ToString() As String
            Dim bldg As New StringBuilder(SIZE)
            With bldg
                ' Layout is district 2, year 2, record type 2 and account/class number 50
                ' space-filled, then one flag character.
                .Append(GetFixedLengthString(District, 2, "0"c, False))
                .Append(GetFixedLengthString(Year, 2, "0"c, False))
                .Append(GetFixedLengthString(APRecordType, 2, " "c, True))
                .Append(GetFixedLengthString(UnformattedAcctClassNumber, 50, " "c, True)) 'Fancy Number validation sends with spaces
                'Add GJ flag for account validation
                If APRecordType = "EP" Then
                    .Append("A")
                Else
                    .Append(" ")
                End If
            End With
            Return bldg.ToString
        End Function

#End Region

#Region "Properties"

        Public ReadOnly Property APRecordType() As String
            Get
                Return _APRecordType
            End Get
        End Property

        Public ReadOnly Property District() As String
            Get
                Return _district
            End Get
        End Property

        Public ReadOnly Property UnformattedAcctClassNumber() As String
            Get
                Return _UnformattedAcctClassNumber
            End Get
        End Property

        Public ReadOnly Property Year() As String
            Get
                Return _year
            End Get
        End Property

        ' District is two digits

#End Region

    End Class

#End Region


    Friend Class WarrantInfo
        Public Sub New()

        End Sub

        Public Shared ReadOnly SIZE As Integer = 36

        Private _warrantNo As String
        Private _warrantStatusMessage As String
        Private _datePaid As DateTime

        Public Overrides Function ToString() As String
            ' A blank warrant number gives Nothing rather than an empty string.
            If String.IsNullOrEmpty(Trim(WarrantNo)) Then
                Return Nothing
            End If
            Dim bldg As New StringBuilder

            With bldg
                .Append(GetFixedLengthString(WarrantNo, 8, "0"c, False))
                .Append("-")
                ' A missing status or paid date is shown as a placeholder, so the three
                ' dash-separated parts are always present.
                If Not String.IsNullOrEmpty(Trim(WarrantStatusMessage)) Then
                    .Append(GetFixedLengthString(WarrantStatusMessage, 20, " "c, True))
                Else
                    .Append("<Status Unknown>")
                End If
                .Append("-")
                If Not isZeroDate(DatePaid) Then
                    .Append(FormatTELTANORDateString(DatePaid))
                Else
                    .Append("<Unknown Date Paid>")
                End If
            End With

            Return bldg.ToString
        End Function

        Friend Shared Function Parse(ByVal str As String) As WarrantInfo
            ' A blank reply gives Nothing, not an empty WarrantInfo, so callers must check for
            ' Nothing.
            If String.IsNullOrEmpty(Trim(str)) Then
                Return Nothing
            End If
            ' The slices below take 8 characters for the warrant number, 20 for the status and 8
            ' for a CCYYMMDD paid date (8 + 20 + 8 = 36). They rely on the string being at least
            ' SIZE characters after this call.
            str = GetFixedLengthString(str, WarrantInfo.SIZE, " "c, True)
            Dim result As New WarrantInfo
            result.WarrantNo = str.Substring(0, 8)
            result.WarrantStatusMessage = str.Substring(8, 20)
            result.DatePaid = getDateFromCCYYMMDDString(str.Substring(28, 8))
            Return result
        End Function

        Public Property DatePaid() As DateTime
            Get
                Return _datePaid
            End Get
            Set(ByVal value As DateTime)
                _datePaid = value
            End Set
        End Property

        Public Property WarrantNo() As String
            Get
                Return _warrantNo
            End Get
            Set(ByVal value As String)
                _warrantNo = value
            End Set
        End Property

        Public Property WarrantStatusMessage() As String
            Get
                Return _warrantStatusMessage
            End Get
            Set(ByVal value As String)
                _warrantStatusMessage = value
            End Set
        End Property
    End Class

End Class
