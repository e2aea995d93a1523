' Sends blocking requests to a server through a socket proxy and turns each reply into a record, a
' string, a number or a flag, passing the result back through a shared field. Each request method
' first checks the shared in-progress flag and either returns its empty result at once or spins on
' Application.DoEvents until that flag clears. It then takes the flag, attaches its own reply
' handler and HandleTimeout to the shared callback _SCB, and sends one command: a task (app,
' module, task), command and option codes, and a fixed-width spec string. It then spins again
' until _IsProcessing is cleared. The matching Process handler checks the reply header, detaches
' itself, parses the reply into the result field and clears _IsProcessing in a Finally block. The
' caller then detaches the timeout handler, releases the flag and returns the field, which the
' next call of the same kind resets before its own send.
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures
Imports TELTANORSystem.Databases.GLDSYS

Partial Public NotInheritable Class GlobalServerCalls


#Region "                         ********** SOFT DATES  **********               "

    Private Shared sdates As SortedList(Of String, SoftDate)

    ''' <summary>
    ''' Read at the start of each shown call: when another call is in progress and this is set, the
    ''' new call returns its empty result immediately instead of waiting.
    ''' </summary>
    Private Shared _IsSearching As Boolean

    ''' <summary>
    ''' Set True just before a command is sent and cleared by that call's reply handler in its
    ''' Finally block, so any reply that passes the handler's name filter ends the caller's wait. A
    ''' reply that fails the filter leaves it True and the caller keeps waiting.
    ''' </summary>
    Private Shared _IsProcessing As Boolean

#Region "GetLoginSoftwareDate"
    Private Shared GettingLoginDate As Boolean

    Private Shared _getLoginSoftwareDateResult As Date

    Private Shared _getLoginSoftwareDateResultFrom As Date

    Private Shared _getLoginSoftwareDateResultTo As Date

    Private Shared _LoginFY As String

#End Region 'GetLoginSoftwareDate

#Region "GetSoftwareDate"
    Private Shared _getSoftwareDateResult As Date

    Private Shared _getSoftwareDateResultFrom As Date

    Private Shared _getSoftwareDateResultTo As Date

    Private Shared _FY As String

#End Region 'GetSoftwareDate

#End Region '********** SOFT DATES **********

    ''' <summary>
    ''' The constructor is private and the class NotInheritable, so no instance can be created;
    ''' everything goes through Shared members and Shared state.
    ''' </summary>
    Private Sub New()
    End Sub

#Region "                 ********** AP **********                     "

#Region "CheckTNXDoesNotExist"

    Private Shared _CheckTNXDoesNotExistMsg As String

#End Region 'CheckTNXDoesNotExist

#Region "GetVendorRecord"

    Private Shared _GetVendorRecordResult As VendorRecord

#End Region 'GetVendorRecord

#Region "GetAccountRecord"

    ''' <summary>
    ''' Written only by ProcessGetAccountRecord and reset to Nothing before each send, so it holds
    ''' the reply to the latest account request.
    ''' </summary>
    Private Shared _GetAccountRecordResult As AccountRecord

    ''' <summary>
    ''' Sends GLD.GLD.GENERAL command 07 option 01 with the parameters as its spec and returns the
    ''' first account record in the reply, or Nothing when the input is not numeric, the call is
    ''' skipped, or the reply has no usable record.
    ''' </summary>
    Friend Shared Function GetAccountRecord(ByRef SearchSocket As TELTANORSocketProxy,
                                           Spec As GetAccountRecordParms) As AccountRecord
        ' These checks run before any waiting or flag handling, so a non-numeric District or Year,
        ' including an empty string, returns Nothing without touching the server or the shared
        ' flags.
        If (Not IsNumeric(Spec.District)) Then
            Return Nothing
        End If
        If (Not IsNumeric(Spec.Year)) Then
            Return Nothing
        End If
        Dim ProcMsg As String = "GlobalServerCalls.GetAccountRecord GLD.GLD.GENERAL.07.01.00"

        ' The parameter structure's ToString output is sent unchanged, so the request layout is
        ' set entirely by that method.
        Dim spec_str As String = Spec.ToString
        ' __ServerCallInProgress is one plain Boolean shared by every server call in this class,
        ' so requests are serialized. With DontWaitForServer set, or while a call of this class
        ' waits, the call gives up at once and returns Nothing instead of waiting.
        If __ServerCallInProgress Then

            If DontWaitForServer OrElse _IsSearching OrElse _IsProcessing Then
                Return Nothing
            End If

            ServerCallInProgressLogger(ProcMsg & " waiting for an in-progress server call to complete", False, True)
            While __ServerCallInProgress
                Application.DoEvents()
            End While
            ServerCallInProgressLogger(ProcMsg & " is OK to continue", False, True)
        End If

        __ServerCallInProgress = True
        ServerCallInProgressLogger(ProcMsg, True, False)


        ' The callback is prepared before the request goes out: records are cached and reset, and
        ' status display is suppressed. The handler reads _SCB.Records once the reply arrives.
        _SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
        _SCB.ResetRecords()
        _SCB.SuppressStatus = True
        ' Both handlers are attached before SendCommand, so they are in place for whatever event
        ' ends the wait.
        AddHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetAccountRecord
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

        ' _IsProcessing is raised and the result cleared before the send, so any reply that does
        ' not reach the "03" parsing path returns Nothing.
        _IsProcessing = True
        _GetAccountRecordResult = Nothing

        Dim Task As New ServerTaskInfo("GLD", "GLD", "GENERAL")
        SearchSocket.SendCommand(Task, New ServerCommandInfo(Task, "07", "01", "00", "N", spec_str))

        ' This loop has no limit of its own. It ends only when _IsProcessing is cleared, and
        ' DoEvents keeps window messages processed while it waits.
        While _IsProcessing
            Application.DoEvents()
        End While

        ' ProcessGetAccountRecord normally detaches NotifyReceiveComplete itself. Removing both
        ' handlers here also covers a wait that ended without that handler running, and any
        ' exception from the removal is ignored.
        Try
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetAccountRecord
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch ex As Exception
        End Try

        ' The shared flag is released only after the handlers are detached, so a call that was
        ' waiting resumes with a callback that no longer carries this call's handlers.
        __ServerCallInProgress = False
        ServerCallInProgressLogger(ProcMsg, False, False)
        Return _GetAccountRecordResult

    End Function

    ''' <summary>
    ''' Runs for every NotifyReceiveComplete raised while it is attached, so it first confirms the
    ''' reply belongs to this request.
    ''' </summary>
    Private Shared Sub ProcessGetAccountRecord(ByVal sender As Object,
                                         ByRef MH As TELTANORSocketProxy.MessageHeaderNET,
                                         ByVal strInfo As String,
                                         ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)

        Const ProcName As String = "GLD.GLD.GENERAL.07.01"
        ' Only the task parts are trimmed. For App "GLD ", Module "GLD", Task "GENERAL ", Cmd "07"
        ' and Option "01" the composite is "GLD.GLD.GENERAL.07.01", so Cmd and Option must already
        ' be exactly two characters to match.
        Dim ProcNameComposite As String = (Trim(MH.strTask_App) &
                                    "."c & Trim(MH.strTask_Module) &
                                    "."c & Trim(MH.strTask_Task) &
                                    "."c & MH.strCmd &
                                    "."c & MH.strOption)
        ' A reply for another request returns here without detaching or clearing _IsProcessing, so
        ' the caller keeps waiting for its own reply.
        If ProcNameComposite <> ProcName Then
            Return

        ElseIf MH.strCmd <> "07" Then
            Return
        ElseIf MH.strOption <> "01" Then
            Return
        End If
        Try

            ' Detaching before parsing means a second matching reply cannot run this handler again
            ' after the caller has resumed.
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetAccountRecord

            ' Status "03" carries the record, and "04" ends the wait with Nothing. Any other
            ' status falls through to Finally, which also ends the wait with the result still
            ' Nothing.
            Select Case MH.strStatus
                Case "03"
                    Dim Recs() As String = _SCB.Records
                    ' A first record of Nothing means no account came back. If Recs itself is
                    ' Nothing, LBound throws and the Catch leaves the result Nothing.
                    If (Recs(LBound(Recs))) Is Nothing Then
                        _IsProcessing = False
                        Exit Sub
                    End If

                    ' Only element 0 of the split records becomes the result, so a reply holding
                    ' several accounts yields the first one.
                    Dim MyRecords() As String = SplitRecords(Recs, AccountRecord.SIZE, False)
                    _GetAccountRecordResult = New AccountRecord(MyRecords(0))
                Case "04"
                    _IsProcessing = False
                    Exit Sub
            End Select

        Catch ex As Exception
        Finally
            ' Clearing the flag in Finally ends the caller's loop even when parsing throws. The
            ' exception is dropped, and the result keeps whatever was assigned before it.
            _IsProcessing = False
        End Try
    End Sub

    Private Shared _GetAccountRecordResultErrorMsg As String

#End Region 'GetAccountRecord

#Region "PerformBudgetCheck"

    Private Shared _PerformBudgetCheckResult As BudgetCheckResultInfo

    Private Shared _checkDuplicateInvoiceResult As CheckDuplicateInvoiceResult

#End Region 'PerformBudgetCheck


#Region "CheckOdometer"

    Private Shared _CheckOdometerResult As CheckOdometerResult

#End Region 'CheckOdometer

#Region "CheckAutonumberAllowed"

    Private Shared _CheckAutonumberAllowedResult As CheckAutonumberAllowedResult

#End Region 'CheckAutonumberAllowed

#Region "GetBalanceAmt"

    Private Shared _BalanceAmt As BalanceAmt

#End Region 'GetBalanceAmt

#Region "GetOpenBatches"

    Private Shared _GetOpenBatchesResult As BatchMetaData()

#End Region 'GetOpenBatches

#Region "GetBatchRecord"

    Public Shared _GetBatchRecordResult As BatchRecord

    Private Shared _GetBatchRecordResultErrorMsg As String

#End Region 'GetBatchRecord

#Region "GetBatchEnvironments"
    Public Shared _GetBatchEnvironmentsResult As BatchEnvironment()
#End Region 'GetBatchEnvironments

#Region "GetVendorHoldMessageInfo"

    Private Shared _GetVendorHoldMessageInfoResult As VendorHoldMessageInfo

#End Region 'GetVendorHoldMessageInfo

#Region "GetAdditionalAcctClassValidationInfo"

    Private Shared _GetAdditionalAcctClassValidationInfoResult As AdditionalAcctClassValidationInfo

#End Region 'GetAdditionalAcctClassValidationInfo


#Region "GetCSSFOptionRecord"

    Private Shared _getCSSFOptionRecordResult As CSSFOptionRecord

#End Region 'GetCSSFOptionRecord


#Region "GetTaxIDDisplayInfo"

    Private Shared _getTaxIDDisplayInfoResult As TaxIDDisplayInfo

    Private Shared _VendorHoldMsgInfo As VendorHoldMessageInfo

    Private Shared _District As DISTRICT

#End Region 'GetTaxIDDisplayInfo

#Region "GetSoftwareDateForLogonFY"

    Private Shared _getSoftwareDateForLogonFYResult As Date

#End Region 'GetSoftwareDateForLogonFY

#Region "GetDefaultReconObject"

    ''' <summary>
    ''' Carries the 1-based Data position from GetGoDupInvCheck to its reply handler. The handler's
    ''' parameters are fixed by the event signature, so it can only read the position from here.
    ''' </summary>
    Private Shared _byteToCheckForCommand0904Command As Integer

    Private Shared _getDefaultReconObjectResult As String

    Private Shared _getResolvedAcctClassFromPseudoCodeResult As String

    Private Shared _Program_Option As PROGRAM_OPTION

    ''' <summary>
    ''' Sends GLD.GLD.GENERAL command 18 option 03 with district, year and pseudo code in fixed
    ''' widths and returns the resolved account class text. It returns Nothing when the call is
    ''' skipped, the status is not "00", or the reply is shorter than 28 characters.
    ''' </summary>
    Public Shared Function GetResolvedAcctClassFromPseudoCode(ByRef SearchSocket As TELTANORSocketProxy,
                                                              dist As String,
                                                              Fullfy As String,
                                                              pseudoCode As String) As String
        Dim ProcMsg As String = "GlobalServerCalls.GetResolvedAcctClassFromPseudoCode GLD.GLD.GENERAL.18.03.00"
        If __ServerCallInProgress Then

            If DontWaitForServer OrElse _IsSearching OrElse _IsProcessing Then
                Return Nothing
            End If

            ServerCallInProgressLogger(ProcMsg & " waiting for an in-progress server call to complete", False, True)
            While __ServerCallInProgress
                Application.DoEvents()
            End While
            ServerCallInProgressLogger(ProcMsg & " is OK to continue", False, True)
        End If

        __ServerCallInProgress = True
        ServerCallInProgressLogger(ProcMsg, True, False)

        Dim spec_str As String = ""
        ' Only the pseudo-code width depends on the data type: 24 characters for "QDBI" and 12
        ' otherwise, so the spec is 28 or 16 characters long. For dist "5", a full year "2024" and
        ' pseudo code "ABC", the year part is "24" (Substring(2, 2)), dist becomes two characters
        ' with '0' fill, and "ABC" is padded with spaces to 24 or 12.
        If SearchSocket.ServerDataType = "QDBI" Then
            spec_str = CoreRoutines.GetFixedLengthString(dist, 2, "0"c, False) &
                       GetFullYear(Fullfy).Substring(2, 2) &
                       CoreRoutines.GetFixedLengthString(pseudoCode, 24, " "c, True)
        Else
            spec_str = CoreRoutines.GetFixedLengthString(dist, 2, "0"c, False) &
                       GetFullYear(Fullfy).Substring(2, 2) &
                       CoreRoutines.GetFixedLengthString(pseudoCode, 12, " "c, True)
        End If

        _SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
        _SCB.ResetRecords()
        ' Only NotifyReceiveComplete is detached by the handler. NotifyServerTimeout is detached
        ' by this call once the wait ends.
        AddHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetResolvedAcctClassFromPseudoCode
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

        _getResolvedAcctClassFromPseudoCodeResult = Nothing
        _IsProcessing = True

        Dim Task As New ServerTaskInfo("GLD", "GLD", "GENERAL")
        SearchSocket.SendCommand(Task, New ServerCommandInfo(Task, "18", "03", "00", "N", spec_str))

        While _IsProcessing
            Application.DoEvents()
        End While

        RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        __ServerCallInProgress = False
        ServerCallInProgressLogger(ProcMsg, False, False)
        Return _getResolvedAcctClassFromPseudoCodeResult

    End Function

    ''' <summary>
    ''' Accepts only replies whose composite name is GLD.GLD.GENERAL.18.03. Any other reply returns
    ''' without ending the caller's wait.
    ''' </summary>
    Private Shared Sub ProcessGetResolvedAcctClassFromPseudoCode(ByVal sender As Object,
                                         ByRef MH As TELTANORSocketProxy.MessageHeaderNET,
                                         ByVal strInfo As String,
                                         ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)

        Const ProcName As String = "GLD.GLD.GENERAL.18.03"
        Dim ProcNameComposite As String = (Trim(MH.strTask_App) &
                                    "."c & Trim(MH.strTask_Module) &
                                    "."c & Trim(MH.strTask_Task) &
                                    "."c & MH.strCmd &
                                    "."c & MH.strOption)
        If ProcNameComposite <> ProcName Then
            Return
        ElseIf MH.strCmd <> "18" Then
            Return
        ElseIf MH.strOption <> "03" Then
            Return
        End If
        Try

            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetResolvedAcctClassFromPseudoCode

            ' The result is the trimmed reply text after a fixed prefix: from index 27 for "QDBI"
            ' and from index 24 otherwise, and both need at least 28 characters. For a
            ' 30-character QDBI reply the result is the trimmed last three characters. The data
            ' type here comes from _MySocketProxy, whereas the request layout was chosen from the
            ' caller's SearchSocket.
            If MH.strStatus = "00" AndAlso Not String.IsNullOrEmpty(strInfo) AndAlso strInfo.Length >= 28 Then
                If _MySocketProxy.ServerDataType = "QDBI" Then
                    _getResolvedAcctClassFromPseudoCodeResult = Trim(strInfo.Substring(27))
                Else
                    _getResolvedAcctClassFromPseudoCodeResult = Trim(strInfo.Substring(24))
                End If
            End If

        Catch ex As Exception
        Finally
            _IsProcessing = False
        End Try
    End Sub

    ''' <summary>
    ''' Sends GLD.AP.GENERAL command 10 option 04 for a district and year and returns the trimmed
    ''' first record of the reply, or Nothing when the call is skipped.
    ''' </summary>
    Public Shared Function GetDefaultReconObject(ByRef SearchSocket As TELTANORSocketProxy,
                                                 dist As String,
                                                 Fullfy As String) As String
        Dim ProcMsg As String = "GlobalServerCalls.GetDefaultReconObject GLD.AP.GENERAL.10.04.00"
        If __ServerCallInProgress Then

            If DontWaitForServer OrElse _IsSearching OrElse _IsProcessing Then
                Return Nothing
            End If

            ServerCallInProgressLogger(ProcMsg & " waiting for an in-progress server call to complete", False, True)
            While __ServerCallInProgress
                Application.DoEvents()
            End While
            ServerCallInProgressLogger(ProcMsg & " is OK to continue", False, True)
        End If

        __ServerCallInProgress = True
        ServerCallInProgressLogger(ProcMsg, True, False)

        ' Dist becomes three characters with '0' fill. Fullfy is appended as given, not passed
        ' through GetFullYear as in the pseudo-code lookup, so the caller sets its length.
        Dim spec_str As String = CoreRoutines.GetFixedLengthString(dist, 3, "0"c, False) & Fullfy

        _SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
        _SCB.ResetRecords()
        AddHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetDefaultReconObject
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

        _getDefaultReconObjectResult = Nothing
        _IsProcessing = True

        Dim Task As New ServerTaskInfo("GLD", "AP", "GENERAL")
        SearchSocket.SendCommand(Task, New ServerCommandInfo(Task, "10", "04", "00", "N", spec_str))

        While _IsProcessing
            Application.DoEvents()
        End While

        RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        __ServerCallInProgress = False
        ServerCallInProgressLogger(ProcMsg, False, False)
        Return _getDefaultReconObjectResult

    End Function

    ''' <summary>
    ''' Filters replies the same way as the other handlers, accepting only GLD.AP.GENERAL.10.04.
    ''' </summary>
    Private Shared Sub ProcessGetDefaultReconObject(ByVal sender As Object,
                                         ByRef MH As TELTANORSocketProxy.MessageHeaderNET,
                                         ByVal strInfo As String,
                                         ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)

        Const ProcName As String = "GLD.AP.GENERAL.10.04"
        Dim ProcNameComposite As String = (Trim(MH.strTask_App) &
                                    "."c & Trim(MH.strTask_Module) &
                                    "."c & Trim(MH.strTask_Task) &
                                    "."c & MH.strCmd &
                                    "."c & MH.strOption)
        If ProcNameComposite <> ProcName Then
            Return
        ElseIf MH.strCmd <> "10" Then
            Return
        ElseIf MH.strOption <> "04" Then
            Return
        End If
        Try

            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetDefaultReconObject

            ' Only status "03" sets the result, and an empty or missing first record gives "". Any
            ' other status leaves the Nothing assigned before the send.
            If MH.strStatus = "03" Then
                ' This reads _Records rather than _SCB.Records. If _Records is Nothing, .Length
                ' throws and the Catch leaves the result Nothing.
                If _Records.Length > 0 AndAlso _Records(0) IsNot Nothing Then
                    _getDefaultReconObjectResult = Trim(_Records(0))
                Else
                    _getDefaultReconObjectResult = ""
                End If
            End If

        Catch ex As Exception
        Finally
            _IsProcessing = False
        End Try
    End Sub

#End Region 'GetDefaultReconObject

#Region "GetAdditionalAcctClassValidationInfo"

    Private Shared addedtheProcessGetAdditionalAcctClassValidationInfoHandler As Boolean

#End Region 'GetAdditionalAcctClassValidationInfo


    Private Shared _GetPOSearchLayoutResult As TELTANORSystem.GUI.Libraries.POReqLookup.Structures.SearchLayout


    Private Shared _GetPOSearchLayoutResults As TELTANORSystem.GUI.Libraries.POReqLookup.Structures.SearchLayout()

    Public Shared _GetPOSearchLayoutResultErrorMsg As String


    Private Shared _PODi As String


    Private Shared _POFY As String


    Private Shared _GetXBatchesResult As BATCH

    Private Shared _GetXBatchesResults As BATCH()

    Public Shared _GetXBatchesResultErrorMsg As String


#Region "APPTCDUpdate"


    Private Shared _APPTCDUpdateResult As String

    Public Shared _APPTCDUpdateResultErrorMsg As String

#End Region


    Private Shared _GetGLDSYSDistrictsDictionaryResult As Dictionary(Of String, GLDSYSDistrict)


#Region "POQuickView"

    Private Shared _POQVRecordPointer As Integer

    Friend Shared _POQuickViewErrorMsg As String

    ''' <summary>
    ''' "P" asks for one PO/requisition by district, year, requisition and PO number; any other
    ''' value sends a blank request. The program only ever uses "P".
    ''' </summary>
    Private Shared _POQuickViewMode As String = "P"

    ''' <summary>
    ''' The PO and requisition numbers of the last quick view request.
    ''' </summary>
    Private Shared _LastPOQuickViewPONum As String

    Private Shared _LastPOQuickViewReqNum As String

#End Region

#Region "Program Option E542CF"

    Private Shared _GetE542CFRecordResult As E542CFRecord

    Public Shared _GetE542CFRecordResultErrorMsg As String


    Public Shared _UpdateE542CFRecordResultErrorMsg As String

#End Region

#Region "GetE542EDRecord"
    ''' <summary>
    ''' Holds the result of the last server call to get the E-542-ED record. 
    ''' </summary>
    Private Shared _GetE542EDRecordResult As WS_E542ED_OUTPUT_BUFFER

    ''' <summary>
    ''' Holds the error message from the last server call to get the E542-ED record.
    ''' </summary>
    Public Shared _GetE542EDRecordResultErrorMsg As String
#End Region

#Region "UpdateE542EDRecord"
    ''' <summary>
    ''' Holds the result from the server call to update the E-542-ED record. If true,
    ''' the update succcess. If false, then there was an error.
    ''' </summary>
    Private Shared _UpdateE542EDRecordResult As Boolean

    ''' <summary>
    ''' Holds the error message if an error occurs during the server call to update the E-542-ED record.
    ''' </summary>
    Public Shared _UpdateE542EDRecordResultErrorMsg As String
#End Region

#Region "GetACSBALCHK_CONTROL"

    Private Shared _GetACSBALCHK_CONTROLResult As ACSBALCHK_CONTROL


    Public Shared _GetACSBALCHK_CONTROLResultErrorMsg As String

#End Region 'GetACSBALCHK_CONTROL

#End Region 'AP

#Region "                 ******* Exports ( PVIMPORT ) ********           "
#Region "GetPVImportVerify"

    Private Shared _GetPVImportVerifyResult As PVImport()


    Public Shared _GetPVImportVerifyResultErrorMsg As String


    Private Shared _GetPVImportVerifyCurrentSendStatus As String

#End Region 'GetPVImportVerify

#Region "UpdatePVImportVerify"

    Private Shared _UpdatePVImportVerifyResult As PVImport()


    Public Shared _UpdatePVImportVerifyResultErrorMsg As String

#End Region 'UpdatePVImportVerify

#Region "GetNotesExist"

    Private Shared _GetNotesExistResult As NotesExist


    Public Shared _GetNotesExistResultErrorMsg As String

#End Region 'GetNotesExist


#End Region 'Exports ( PVIMPORT )


#Region "GetVendorAddtlAddressRecords"

    Private Shared _GetVendorAddtlAddressRecordsResult As SortedDictionary(Of String, VendorAddtlAddressRecord) = New SortedDictionary(Of String, VendorAddtlAddressRecord)


#End Region 'GetVendorAddtlAddressRecords

#Region "GetWarrants"
    Private Shared _GetWarrantsResult As Dictionary(Of String, WarrantInfo) = New Dictionary(Of String, WarrantInfo)

#End Region

#Region "GetVendorHoldMessageInfo"

    ''' <summary>
    ''' Indicates if vendor hold message data has been loaded
    ''' </summary>
    Private Shared _VendorHoldMsgLoaded As Boolean = False


#End Region 'GetVendorHoldMessageInfo


#Region "GetDefaultTaxRate"


    ''' <summary>
    ''' Holds the saved PXENCM value from the GLDSYS D program option database
    ''' </summary>
    Private Shared _GetDefaultTaxRateResult_PXENCM As Double = 0.0


#End Region 'GetDefaultTaxRate

#Region "GetXBatches"

    Private Shared _detailRcdNum As Integer = 0


#End Region 'GetXBatches

#Region "GetGoPercent"
    ''' <summary>
    ''' Holds the value of the percent of the budget that would trigger a
    ''' warning that the yearly budget has been attained for a particular account.
    ''' </summary>
    Private Shared _getGoPercentResult As Double = 0.0

    ''' <summary>
    ''' Returns the budget warning percent from the program option record named by progName. The
    ''' request always goes out on _MySocketProxy, since this method takes no socket.
    ''' </summary>
    Public Shared Function GetGoPercent(progName As String) As Double
        ' The result is kept with the progName that produced it, and a later call with the same
        ' progName returns it without asking again. It is set before the request, so a re-entrant
        ' call for the same progName made during the DoEvents wait gets the current field value
        ' instead of sending a second 09.04.
        Static retrievedFor As String = Nothing

        If retrievedFor IsNot Nothing AndAlso retrievedFor = progName Then
            Return _getGoPercentResult
        End If
        ' The cache key is progName alone; the UserDiNo sent with the request is not part of it.
        ' Only the early return below clears it, so a timed-out request or an unusable reply is
        ' kept as 0.0 for that progName, and later calls with it return 0.0 without asking again.
        retrievedFor = progName

        Dim ProcMsg As String = "GlobalServerCalls.GetGoPercent GLD.GLD.GENERAL.09.04.00"
        If __ServerCallInProgress Then

            ' The kept progName is cleared on this early return, so a later call asks the server.
            If DontWaitForServer OrElse _IsSearching OrElse _IsProcessing Then
                retrievedFor = Nothing
                Return 0.0
            End If

            ServerCallInProgressLogger(ProcMsg & " waiting for an in-progress server call to complete", False, True)
            While __ServerCallInProgress
                Application.DoEvents()
            End While
            ServerCallInProgressLogger(ProcMsg & " is OK to continue", False, True)
        End If

        __ServerCallInProgress = True
        ServerCallInProgressLogger(ProcMsg, True, False)

        _SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
        _SCB.ResetRecords()
        AddHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetGoPercent
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        ' Reset before the send so that every path in ProcessGetGoPercent that sets nothing leaves
        ' 0.0.
        _getGoPercentResult = 0.0

        _IsProcessing = True

        Dim Task As New ServerTaskInfo("GLD", "GLD", "GENERAL")
        ' The payload is TELTANORClass.UserDiNo followed by progName, and GetGoDupInvCheck sends
        ' the same command with the same payload.
        _MySocketProxy.SendCommand(Task, New ServerCommandInfo(Task, "09", "04", "00", "Y", TELTANORClass.UserDiNo & progName))

        While _IsProcessing
            Application.DoEvents()
        End While

        RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        __ServerCallInProgress = False
        ServerCallInProgressLogger(ProcMsg, False, False)
        Return _getGoPercentResult

    End Function

    ''' <summary>
    ''' Filters on GLD.GLD.GENERAL.09.04, the same name ProcessGetGoDupInvCheck uses. Each is
    ''' attached only while its own call holds the shared in-progress flag.
    ''' </summary>
    Private Shared Sub ProcessGetGoPercent(ByVal sender As Object,
                                         ByRef MH As TELTANORSocketProxy.MessageHeaderNET,
                                         ByVal strInfo As String,
                                         ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)

        Const ProcName As String = "GLD.GLD.GENERAL.09.04"
        Dim ProcNameComposite As String = (Trim(MH.strTask_App) &
                                    "."c & Trim(MH.strTask_Module) &
                                    "."c & Trim(MH.strTask_Task) &
                                    "."c & MH.strCmd &
                                    "."c & MH.strOption)
        If ProcNameComposite <> ProcName Then
            Return
        ElseIf MH.strCmd <> "09" Then
            Return
        ElseIf MH.strOption <> "04" Then
            Return
        End If
        Try

            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetGoPercent

            Dim Recs() As String = _SCB.Records
            ' No records, or a first record of Nothing, leaves the percent at 0.0 and ends the wait.
            If Recs Is Nothing Then
                _IsProcessing = False
                Exit Sub
            End If
            If Recs(0) Is Nothing Then
                _IsProcessing = False
                Exit Sub
            End If

            Try
                ' The empty PROGRAM_OPTION is only the instance FromString is called on. Its
                ' result replaces it, parsed by the proxy's data type, and a throw from parsing or
                ' conversion lands in the inner Catch with 0.0 kept.
                Dim progOption As New PROGRAM_OPTION(CStr(Nothing))
                progOption = progOption.FromString(Recs(0), _MySocketProxy.ServerDataType)
                Dim optionData As String = progOption.Data
                ' The percent comes from Data positions 7 to 10 (Substring(6, 4)), converted by
                ' HPUnsignedNumToVar with 2 as its second argument and then to Double. Data of
                ' only 9 characters, or a slice that is not numeric, gives 0.0.
                If optionData.Length >= 10 AndAlso IsNumeric(optionData.Substring(6, 4)) Then
                    _getGoPercentResult = CDbl(QSSHPNET.HPUnsignedNumToVar(optionData.Substring(6, 4), 2))
                Else
                    _getGoPercentResult = 0.0
                End If
            Catch ex As Exception
            End Try

        Catch ex As Exception
        Finally
            _IsProcessing = False
        End Try
    End Sub
#End Region 'GetGoPercent

#Region "       ******** EXPORTS (PVIMPORT) ********                   "
    ''' <summary>
    ''' _getGoDupInvCheck carries the flag from ProcessGetGoDupInvCheck to the return of
    ''' GetGoDupInvCheck.
    ''' </summary>
    Private Shared _getGoDupInvCheck As Boolean = False
    Private Shared _CurrentLineNumber As Integer = 0

    ''' <summary>
    ''' Reads one character of the same 09.04 program option record that GetGoPercent reads, at a
    ''' caller-given 1-based position, and converts it with HPYesNoToBoolean. Unlike GetGoPercent it
    ''' keeps no cache and asks the server on every call, returning False when the call is skipped.
    ''' </summary>
    Public Shared Function GetGoDupInvCheck(progName As String, byteToCheckForCommand0904Command As Integer) As Boolean
        Dim ProcMsg As String = "GlobalServerCalls.GetGoDupInvCheck GLD.GLD.GENERAL.09.04.00"
        If __ServerCallInProgress Then

            If DontWaitForServer OrElse _IsSearching OrElse _IsProcessing Then
                Return False
            End If

            ServerCallInProgressLogger(ProcMsg & " waiting for an in-progress server call to complete", False, True)
            While __ServerCallInProgress
                Application.DoEvents()
            End While
            ServerCallInProgressLogger(ProcMsg & " is OK to continue", False, True)
        End If

        __ServerCallInProgress = True
        ServerCallInProgressLogger(ProcMsg, True, False)

        ' Stored before the handlers are attached and the command is sent, so the handler reads
        ' this call's position and not an earlier one.
        _byteToCheckForCommand0904Command = byteToCheckForCommand0904Command

        _SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
        _SCB.ResetRecords()
        AddHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetGoDupInvCheck
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        ' Reset before the send, so a missing record, a failed parse or an out-of-range position
        ' all return False.
        _getGoDupInvCheck = False

        _IsProcessing = True

        Dim Task As New ServerTaskInfo("GLD", "GLD", "GENERAL")
        _MySocketProxy.SendCommand(Task, New ServerCommandInfo(Task, "09", "04", "00", "Y", TELTANORClass.UserDiNo & progName))

        While _IsProcessing
            Application.DoEvents()
        End While

        RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        __ServerCallInProgress = False
        ServerCallInProgressLogger(ProcMsg, False, False)
        Return _getGoDupInvCheck

    End Function

    ''' <summary>
    ''' Accepts only GLD.GLD.GENERAL.09.04 replies and detaches itself before parsing, like the
    ''' other handlers.
    ''' </summary>
    Private Shared Sub ProcessGetGoDupInvCheck(ByVal sender As Object,
                                         ByRef MH As TELTANORSocketProxy.MessageHeaderNET,
                                         ByVal strInfo As String,
                                         ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)

        Const ProcName As String = "GLD.GLD.GENERAL.09.04"
        Dim ProcNameComposite As String = (Trim(MH.strTask_App) &
                                    "."c & Trim(MH.strTask_Module) &
                                    "."c & Trim(MH.strTask_Task) &
                                    "."c & MH.strCmd &
                                    "."c & MH.strOption)
        If ProcNameComposite <> ProcName Then
            Return
        ElseIf MH.strCmd <> "09" Then
            Return
        ElseIf MH.strOption <> "04" Then
            Return
        End If
        Try

            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetGoDupInvCheck

            Dim Recs() As String = _SCB.Records
            If Recs Is Nothing Then
                _IsProcessing = False
                Exit Sub
            End If
            ' Without an option record, False is returned.
            If Recs(0) Is Nothing Then
                _IsProcessing = False
                Exit Sub
            End If

            Try
                Dim progOption As New PROGRAM_OPTION(CStr(Nothing))
                progOption = progOption.FromString(Recs(0), _MySocketProxy.ServerDataType)
                ' The byte number is 1-based: a value of 1 reads Data(0). A value below 1 or past
                ' the end of Data throws inside the inner Try, so _getGoDupInvCheck stays False.
                _getGoDupInvCheck = HPYesNoToBoolean(progOption.Data.Substring(_byteToCheckForCommand0904Command - 1, 1))
            Catch ex As Exception
            End Try

        Catch ex As Exception
        Finally
            _IsProcessing = False
        End Try
    End Sub


#End Region


End Class
