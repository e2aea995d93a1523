' Sends fixed-format requests to the server over a shared socket and keeps the calling thread in
' an Application.DoEvents loop until the reply arrives, for vendor tax ID display, a default tax
' rate, the CSSF option record, account class validation, warrants and PO search layouts. Each
' public call does the same steps in order. It checks and raises the shared __ServerCallInProgress
' flag, sets the shared callback object _SCB to cache records, attaches its own receive handler,
' sends a ServerCommandInfo, and spins until the flag it raised (_IsProcessing or _IsSearching) is
' cleared. The matching Process handler checks the reply header, copies _SCB.Records into a shared
' result field and clears the flag, and the caller then returns that field. Results and flags are
' shared, so only one call runs at a time, and a second caller either waits or gets Nothing.
Imports System.Net.Sockets

Imports qssnetwcfserviceswrapper
Imports TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy
Imports TELTANORSystem.GUI.Utilities.Structures
Imports TELTANORSystem.ChildProcessSpecification_MenuMemory.ChildProcessSpecifications.GL_ChartOfAccounts
Imports TELTANORSystem.GUI.Libraries.POReqLookup.Structures
Imports TELTANORSystem.TELTANORNetBase.ExceptionHelpers

Partial Public NotInheritable Class GlobalServerCalls

#Region "Server Call Caches"

#End Region

    ' Gets differing Tax ID info depending on Vendor Type (1099 or 1541)
    Friend Shared Function GetTaxIDDisplayInfo(ByRef SearchSocket As TELTANORSocketProxy,
                                               ByVal Spec As TaxIDDisplayInfoRequestBuffer) As TaxIDDisplayInfo

        ' Vendors whose 1099 flag is not yes get an empty TaxIDDisplayInfo built from Nothing
        ' without any server call; only flagged vendors go on to the request.
        If Not HPYesNoToBoolean(Spec.VendorRecord.Value.Ve1099Flag) Then
            Return New TaxIDDisplayInfo(Nothing)
        End If

        Const METHOD_NAME As String = "GlobalServerCalls.GetTaxIDDisplayInfo GLD.AP.GENERAL.10.05.00"

        ' Busy guard used by every call here: if another call holds __ServerCallInProgress and
        ' this caller must not wait, or a search or processing loop is already running, Nothing is
        ' returned; otherwise DoEvents is pumped until the other call's Finally lowers the flag.
        If __ServerCallInProgress Then
            ' If already waiting for system response, exit
            If DontWaitForServer OrElse _IsSearching OrElse _IsProcessing Then

                Return Nothing
            Else
                ServerCallInProgressLogger(METHOD_NAME & " waiting for an in-progress server call to complete", False, True)
                Do While __ServerCallInProgress
                    Call Application.DoEvents()
                Loop
                ServerCallInProgressLogger(METHOD_NAME & " is OK to continue", False, True)
            End If
        End If

        ' Raised before any setup so that calls started re-entrantly from DoEvents see the socket
        ' as busy; the Finally below always lowers it.
        __ServerCallInProgress = True
        ServerCallInProgressLogger(METHOD_NAME, True, False)

        Dim strInfo As String = Spec.ToString()

        ' Reply records are cached in _SCB and cleared first, so the handler reads only this
        ' request's rows.
        _SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
        _SCB.ResetRecords()
        AddHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetTaxIDDisplayInfo
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

        ' Cleared so that a status 04 reply, a reply without records or a swallowed error returns
        ' Nothing rather than a previous vendor's info.
        _getTaxIDDisplayInfoResult = Nothing


        _IsProcessing = True
        Dim objFTSTI As New ServerTaskInfo("GLD", "AP", "GENERAL")
        Try
            SearchSocket.SendCommand(objFTSTI, New ServerCommandInfo(objFTSTI, "10", "05", "00", "N", strInfo))

            ' Spins until ProcessGetTaxIDDisplayInfo clears _IsProcessing; DoEvents keeps socket
            ' callbacks and the UI running meanwhile.
            Do While _IsProcessing
                Application.DoEvents()
            Loop

            ' The server only decides whether the ID is shown; the ID text itself is copied from
            ' the caller's vendor record.
            If _getTaxIDDisplayInfoResult IsNot Nothing AndAlso _getTaxIDDisplayInfoResult.ShowTaxID Then
                _getTaxIDDisplayInfoResult.TaxID = Spec.VendorRecord.Value.IdNo
            End If
        Finally
            _IsProcessing = False
            ' Removed here as well as in the handler, so a call that ends without a matching reply
            ' doesn't leave the handler attached for the next request.
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetTaxIDDisplayInfo

            __ServerCallInProgress = False
            ServerCallInProgressLogger(METHOD_NAME, False, False)
        End Try

        Return _getTaxIDDisplayInfoResult
    End Function
    Private Shared Sub ProcessGetTaxIDDisplayInfo(ByVal sender As Object,
                                                  ByRef MH As MessageHeaderNET,
                                                  ByVal strInfo As String,
                                                  ByVal ServerReqStatus As ServerRequestStatus)
        Const RequestName = "GLD.AP.GENERAL.10.05"
        ' Replies on the shared callback are filtered by rebuilding App.Module.Task.Cmd.Option
        ' from the header, e.g. "GLD ", "AP", "GENERAL", "10", "05" trims to GLD.AP.GENERAL.10.05;
        ' replies to other requests are ignored and leave _IsProcessing set.
        If Trim(MH.strTask_App) & "." &
         Trim(MH.strTask_Module) & "." &
         Trim(MH.strTask_Task) & "." &
         MH.strCmd & "." &
         MH.strOption = RequestName AndAlso (MH.strCmd = "10" And MH.strOption = "05") Then

            Try
                RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetTaxIDDisplayInfo
                ' Status 03 carries records and only the first is parsed; status 04 ends the wait
                ' with no result. Any other status still ends the wait through the Finally, with
                ' the result left Nothing.
                Select Case MH.strStatus
                    Case "03"
                        Dim Records() As String = _SCB.Records
                        If Records IsNot Nothing AndAlso Records.Length >= 1 Then
                            _getTaxIDDisplayInfoResult = New TaxIDDisplayInfo(Records(0))
                        End If
                        _IsProcessing = False
                    Case "04"
                        _IsProcessing = False
                End Select
            Catch Ex As Exception
                '   unexpected error - flag process has completed
            Finally
                _IsProcessing = False
            End Try
        End If
    End Sub

    Public Shared Function GetDefaultTaxRate_PXENCM(ByRef SearchSocket As TELTANORSocketProxy,
                                                    ByVal dist As String) As Double
        ' This flag is set once the server has been asked, so a later call with the same dist
        ' returns the stored rate without asking again.
        Static Static_GetDefaultTaxRate_PXENCM_IsCompleted As Boolean = False
        Static Static_GetDefaultTaxRate_PXENCM_Dist As String = Nothing

        ' Only the most recent dist is remembered, so alternating between two dist values asks the
        ' server every time and overwrites the shared _GetDefaultTaxRateResult_PXENCM on each
        ' call.
        If Static_GetDefaultTaxRate_PXENCM_IsCompleted = True AndAlso dist = Static_GetDefaultTaxRate_PXENCM_Dist Then
            Return _GetDefaultTaxRateResult_PXENCM
        End If


        Const METHOD_NAME As String = "GlobalServerCalls.GetDefaultTaxRate_PXENCM GLD.GLD.GENERAL.09.04.00"

        If __ServerCallInProgress Then
            ' If already waiting for system response, exit
            If DontWaitForServer OrElse _IsSearching OrElse _IsProcessing Then

                ' The function returns Double, so this busy exit yields 0, which a caller cannot
                ' tell apart from a real zero rate.
                Return Nothing
            Else
                ServerCallInProgressLogger(METHOD_NAME & " waiting for an in-progress server call to complete", False, True)
                Do While __ServerCallInProgress
                    Call Application.DoEvents()
                Loop
                ServerCallInProgressLogger(METHOD_NAME & " is OK to continue", False, True)
            End If
        End If

        __ServerCallInProgress = True
        ServerCallInProgressLogger(METHOD_NAME, True, False)

        ' The request text is the dist value followed directly by PXENCM, with no padding added
        ' here.
        Dim strInfo As String = dist & "PXENCM"

        _SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
        _SCB.ResetRecords()
        AddHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetDefaultTaxRate_PXENCM
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        _IsProcessing = True
        Dim objFTSTI As New ServerTaskInfo("GLD", "GLD", "GENERAL")
        Try
            SearchSocket.SendCommand(objFTSTI, New ServerCommandInfo(objFTSTI, "09", "04", "00", "N", strInfo))
            Do While _IsProcessing
                Application.DoEvents()
            Loop
            ' Marked complete only after the wait ends normally; an exception from SendCommand
            ' skips these lines, so the next call asks the server again.
            Static_GetDefaultTaxRate_PXENCM_IsCompleted = True
            Static_GetDefaultTaxRate_PXENCM_Dist = dist
        Finally
            _IsProcessing = False
            __ServerCallInProgress = False
            ServerCallInProgressLogger(METHOD_NAME, False, False)
        End Try
        Return _GetDefaultTaxRateResult_PXENCM
    End Function
    Private Shared Sub ProcessGetDefaultTaxRate_PXENCM(ByVal sender As Object,
                                                           ByRef MH As MessageHeaderNET,
                                                           ByVal strInfo As String,
                                                           ByVal ServerReqStatus As ServerRequestStatus)
        Const RequestName = "GLD.GLD.GENERAL.09.04"
        If Trim(MH.strTask_App) & "." &
         Trim(MH.strTask_Module) & "." &
         Trim(MH.strTask_Task) & "." &
         MH.strCmd & "." &
         MH.strOption = RequestName AndAlso (MH.strCmd = "09" And MH.strOption = "04") Then
            Try
                RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetDefaultTaxRate_PXENCM
                ' Set again here, but the Finally clears it on every exit from this block,
                ' including the early returns below.
                _IsProcessing = True


                Dim Records() As String = _SCB.Records
                ' The reply status isn't checked; a matching reply without a first record returns
                ' early and leaves the previous rate in the shared field. An empty array makes
                ' Records(0) throw, which the outer Catch swallows.
                If Records Is Nothing Then
                    _IsProcessing = False
                    Return
                ElseIf Records(0) Is Nothing Then
                    _IsProcessing = False
                    Return
                End If
                Dim SingleRecord As String = Records(0)

                Try
                    Dim dbFTAOPT As New TELTANORSystem.Databases.GLDSYS.PROGRAM_OPTION(Nothing)
                    ' The first record is decoded as a PROGRAM_OPTION row using the socket proxy's
                    ' server data type, and its Data text holds the rate at fixed positions.
                    dbFTAOPT = dbFTAOPT.FromString(SingleRecord, _MySocketProxy.ServerDataType)
                    Dim OptionData As String = dbFTAOPT.Data

                    Dim TaxRateStr As String = Nothing
                    Try
                        ' Two integer digits at offset 20 and four decimals at offset 22 are
                        ' joined with a period, e.g. "07" and "2500" give "07.2500". If Data is
                        ' shorter than 26 characters, Substring throws and TaxRateStr stays
                        ' Nothing.
                        TaxRateStr = OptionData.Substring(20, 2) & "." & OptionData.Substring(22, 4)
                    Catch Ex As Exception

                    End Try

                    ' Invariant culture makes the period the decimal mark, giving 7.25 for the
                    ' example; on failure TryParse writes 0 into the shared result.
                    Double.TryParse(TaxRateStr, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, _GetDefaultTaxRateResult_PXENCM)
                Catch Ex As Exception
                    ' couldn't get default discount rate
                End Try

            Catch Ex As Exception
                '   unexpected error - flag process has completed
            Finally
                _IsProcessing = False
            End Try
        End If
    End Sub
    Public Shared Function GetCSSFOptionRecord(ByRef SearchSocket As TELTANORSocketProxy) _
     As CSSFOptionRecord
        ' This is a one-shot flag. After the first call that asks the server, the stored record
        ' is returned without a server call, even if that record is Nothing.
        Static Static_GetCSSFOptionRecord_IsCompleted As Boolean = False

        If Static_GetCSSFOptionRecord_IsCompleted = True Then
            Return _getCSSFOptionRecordResult
        End If


        Const METHOD_NAME As String = "GlobalServerCalls.GetCSSFOptionRecord GLD.AP.GENERAL.10.03.00"

        If __ServerCallInProgress Then
            ' If already waiting for system response, exit
            If DontWaitForServer OrElse _IsSearching OrElse _IsProcessing Then
                Return Nothing
            Else
                ServerCallInProgressLogger(METHOD_NAME & " waiting for an in-progress server call to complete", False, True)
                Do While __ServerCallInProgress
                    Call Application.DoEvents()
                Loop
                ServerCallInProgressLogger(METHOD_NAME & " is OK to continue", False, True)
            End If
        End If

        __ServerCallInProgress = True
        ServerCallInProgressLogger(METHOD_NAME, True, False)

        Dim strInfo As String = ""
        _SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
        _SCB.ResetRecords()
        _SCB.SuppressStatus = True
        AddHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetCSSFOptionRecord
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        _IsProcessing = True
        ' Cleared before sending, so a status 04 reply leaves Nothing, and the one-shot flag then
        ' keeps returning Nothing for the rest of the process.
        _getCSSFOptionRecordResult = Nothing
        'Call CSSF option
        Dim objFTSTI As New ServerTaskInfo("GLD", "AP", "GENERAL")
        Try
            SearchSocket.SendCommand(objFTSTI, New ServerCommandInfo(objFTSTI, "10", "03", "00", "N", strInfo))
            Do While _IsProcessing
                Application.DoEvents()
            Loop
            Static_GetCSSFOptionRecord_IsCompleted = True
        Finally
            _IsProcessing = False
            __ServerCallInProgress = False
            ServerCallInProgressLogger(METHOD_NAME, False, False)
        End Try
        Return _getCSSFOptionRecordResult
    End Function
    Private Shared Sub ProcessGetCSSFOptionRecord(ByVal sender As Object,
                                                  ByRef MH As MessageHeaderNET,
                                                  ByVal strInfo As String,
                                                  ByVal ServerReqStatus As ServerRequestStatus)
        Const RequestName = "GLD.AP.GENERAL.10.03"
        If Trim(MH.strTask_App) & "." &
         Trim(MH.strTask_Module) & "." &
         Trim(MH.strTask_Task) & "." &
         MH.strCmd & "." &
         MH.strOption = RequestName AndAlso (MH.strCmd = "10" And MH.strOption = "03") Then
            Try
                ' This handler also detaches HandleTimeout once its reply arrives.
                RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetCSSFOptionRecord
                RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
                Select Case MH.strStatus
                    Case "03"
                        Dim Records() As String = _SCB.Records
                        ' If Records is Nothing, LBound throws and the Catch swallows it; either
                        ' way the Finally ends the wait with the result still Nothing.
                        If Records(LBound(Records)) Is Nothing Then
                            _IsProcessing = False
                            Return
                        End If
                        ' The cached rows are passed to SplitRecords with CSSFOptionRecord.SIZE,
                        ' and only the first resulting piece becomes the record.
                        Dim NewRecords() As String = SplitRecords(Records, CSSFOptionRecord.SIZE, False)
                        _getCSSFOptionRecordResult = New CSSFOptionRecord(NewRecords(0))
                        _IsProcessing = False
                    Case "04"
                        _IsProcessing = False
                End Select
            Catch Ex As Exception
                '   unexpected error - flag process has completed
            Finally
                _IsProcessing = False
            End Try
        End If
    End Sub

    Friend Shared Function GetAdditionalAcctClassValidationInfo(ByRef SearchSocket As TELTANORSocketProxy,
                                                                ByVal Spec As AdditionalAcctClassValidationRequestBuffer) _
     As AdditionalAcctClassValidationInfo

        Const METHOD_NAME As String = "GlobalServerCalls.GetAdditionalAcctClassValidationInfo GLD.AP.GENERAL.10.06.00"

        Dim strInfo As String = Spec.ToString()

        If __ServerCallInProgress Then
            ' If already waiting for system response, exit
            If DontWaitForServer OrElse _IsSearching OrElse _IsProcessing Then

                Return Nothing
            Else
                ServerCallInProgressLogger(METHOD_NAME & " waiting for an in-progress server call to complete", False, True)
                Do While __ServerCallInProgress
                    Call Application.DoEvents()
                Loop
                ServerCallInProgressLogger(METHOD_NAME & " is OK to continue", False, True)
            End If
        End If

        __ServerCallInProgress = True
        ServerCallInProgressLogger(METHOD_NAME, True, False)

        Try


            _SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS

            _SCB.ResetRecords()
            _SCB.SuppressStatus = True
            ' Removing before adding means a handler left attached by an earlier call isn't
            ' doubled, so one reply isn't processed twice.
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetAdditionalAcctClassValidationInfo
            AddHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetAdditionalAcctClassValidationInfo

            AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
            _IsProcessing = True
            _GetAdditionalAcctClassValidationInfoResult = Nothing
            Dim objFTSTI As New ServerTaskInfo("GLD", "AP", "GENERAL")
            SearchSocket.SendCommand(objFTSTI, New ServerCommandInfo(objFTSTI, "10", "06", "00", "N", strInfo))
            Do While _IsProcessing
                Application.DoEvents()
            Loop

        Catch Ex As Exception
        Finally
            _IsSearching = False
            _IsProcessing = False
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetAdditionalAcctClassValidationInfo

            __ServerCallInProgress = False
            ServerCallInProgressLogger(METHOD_NAME, False, False)
        End Try

        Return _GetAdditionalAcctClassValidationInfoResult
    End Function
    Private Shared Sub ProcessGetAdditionalAcctClassValidationInfo(ByVal sender As Object,
                                                                   ByRef MH As MessageHeaderNET,
                                                                   ByVal strInfo As String,
                                                                   ByVal ServerReqStatus As ServerRequestStatus)
        Const RequestName = "GLD.AP.GENERAL.10.06"
        If Trim(MH.strTask_App) & "." &
         Trim(MH.strTask_Module) & "." &
         Trim(MH.strTask_Task) & "." &
         MH.strCmd & "." &
         MH.strOption = RequestName AndAlso (MH.strCmd = "10" And MH.strOption = "06") Then
            Try


                ' Status 03 means validation passed, giving a success result with no message;
                ' status 04 means it failed, and strInfo carries the server's message text.
                Select Case MH.strStatus
                    Case "03"

                        _GetAdditionalAcctClassValidationInfoResult = New AdditionalAcctClassValidationInfo(Nothing, True)
                        _GetAdditionalAcctClassValidationInfoResult.Success = True
                        _IsProcessing = False
                    Case "04"
                        ' Null characters become spaces so that Trim can strip the padding; the
                        ' constructor gets the trimmed text while ErrorMessage keeps the
                        ' untrimmed, space-padded text.
                        If InStr(strInfo, vbNullChar) > 0 Then
                            strInfo = Replace(strInfo, vbNullChar, " ")
                        End If
                        _GetAdditionalAcctClassValidationInfoResult = New AdditionalAcctClassValidationInfo(Trim(strInfo), False)
                        _GetAdditionalAcctClassValidationInfoResult.Success = False
                        _GetAdditionalAcctClassValidationInfoResult.ErrorMessage = strInfo
                        _IsProcessing = False
                End Select

            Catch Ex As Exception
                '   unexpected error - flag process has completed
            Finally
                _IsProcessing = False
            End Try


        End If
    End Sub

    Friend Shared Function GetWarrants(ByRef SearchSocket As TELTANORSocketProxy,
                                       ByVal Spec As GetWarrantsRequestBuffer) _
     As Dictionary(Of String, WarrantInfo)

        Const METHOD_NAME As String = "GlobalServerCalls.GetWarrants GLD.AP.GENERAL.10.07.00"

        Dim strInfo As String = Spec.ToString()

        If __ServerCallInProgress Then
            ' If already waiting for system response, exit
            If DontWaitForServer OrElse _IsSearching OrElse _IsProcessing Then

                ' The busy exit returns Nothing, not an empty dictionary.
                Return Nothing
            Else
                ServerCallInProgressLogger(METHOD_NAME & " waiting for an in-progress server call to complete", False, True)
                Do While __ServerCallInProgress
                    Call Application.DoEvents()
                Loop
                ServerCallInProgressLogger(METHOD_NAME & " is OK to continue", False, True)
            End If
        End If

        __ServerCallInProgress = True
        ServerCallInProgressLogger(METHOD_NAME, True, False)

        _SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
        _SCB.ResetRecords()
        _SCB.SuppressStatus = True
        AddHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetWarrants
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        _IsProcessing = True

        ' The same shared dictionary is cleared and returned on every call, so a dictionary a
        ' caller kept from an earlier call is emptied and refilled by the next one.
        _GetWarrantsResult.Clear()

        Dim objFTSTI As New ServerTaskInfo("GLD", "AP", "GENERAL")
        Try
            SearchSocket.SendCommand(objFTSTI, New ServerCommandInfo(objFTSTI, "10", "07", "00", "N", strInfo))

            Do While _IsProcessing
                Application.DoEvents()
            Loop
        Finally
            _IsProcessing = False
            __ServerCallInProgress = False
            ServerCallInProgressLogger(METHOD_NAME, False, False)
        End Try

        Return _GetWarrantsResult
    End Function
    Private Shared Sub ProcessGetWarrants(ByVal sender As Object,
                                          ByRef MH As MessageHeaderNET,
                                          ByVal strInfo As String,
                                          ByVal ServerReqStatus As ServerRequestStatus)
        Const RequestName = "GLD.AP.GENERAL.10.07"
        If Trim(MH.strTask_App) & "." &
         Trim(MH.strTask_Module) & "." &
         Trim(MH.strTask_Task) & "." &
         MH.strCmd & "." &
         MH.strOption = RequestName AndAlso (MH.strCmd = "10" And MH.strOption = "07") Then
            Try
                RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetWarrants
                Select Case MH.strStatus
                    Case "03"

                        Dim Records() As String = _SCB.Records
                        If Records(LBound(Records)) Is Nothing Then
                            _IsProcessing = False
                            Return
                        End If
                        ' Cached rows are split by WarrantInfo.SIZE, and each piece is parsed and
                        ' keyed by its WarrantNo.
                        Dim NewRecords() As String = SplitRecords(Records, WarrantInfo.SIZE, False)

                        For I As Integer = 0 To NewRecords.Length - 1
                            Dim Single_GetWarrantsResult As WarrantInfo = WarrantInfo.Parse(NewRecords(I))
                            ' Dictionary.Add throws on a repeated WarrantNo; the Catch then stops
                            ' the loop, so the result keeps only the warrants added before the
                            ' duplicate.
                            _GetWarrantsResult.Add(Single_GetWarrantsResult.WarrantNo, Single_GetWarrantsResult)
                        Next

                        _IsProcessing = False
                    Case "04"
                        _IsProcessing = False
                End Select
            Catch Ex As Exception
                '   unexpected error - flag process has completed

            Finally
                _IsProcessing = False
            End Try
        End If
    End Sub

    Public Shared Function GetPOSearchLayouts(ByRef SearchSocket As TELTANORSocketProxy,
                                              ByVal parms As POSearchParms) As SearchLayout()
        ' Unlike the other calls, an active search or processing loop returns Nothing at once,
        ' before the __ServerCallInProgress check, so the wait branch below depends only on
        ' DontWaitForServer.
        If _IsProcessing Or _IsSearching Then Return Nothing

        Const METHOD_NAME As String = "GlobalServerCalls.GetPOSearchLayouts GLD.GLPXCM.GENERAL.02.01.00"

        If __ServerCallInProgress Then
            ' If already waiting for system response, exit
            If DontWaitForServer Then

                Return Nothing
            Else
                ServerCallInProgressLogger(METHOD_NAME & " waiting for an in-progress server call to complete", False, True)
                Do While __ServerCallInProgress
                    Call Application.DoEvents()
                Loop
                ServerCallInProgressLogger(METHOD_NAME & " is OK to continue", False, True)
            End If
        End If

        __ServerCallInProgress = True
        ServerCallInProgressLogger(METHOD_NAME, True, False)

        Dim strInfo As String = parms.AsString()
        ' parms.Di and parms.FY are copied into shared fields before sending, and nothing here
        ' clears them afterwards.
        _PODi = parms.Di
        _POFY = parms.FY

        _SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
        _SCB.ResetRecords()
        _SCB.SuppressStatus = True
        ' Both handlers are removed and then re-added, so repeated searches don't stack duplicate
        ' subscriptions on _SCB.
        RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetPOSearchLayout
        AddHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetPOSearchLayout
        RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        ' This call waits on _IsSearching instead; _IsProcessing starts False, so the second loop
        ' below only runs if reply handling sets it True before clearing _IsSearching.
        _IsProcessing = False
        _IsSearching = True
        ' The result array is reset to one default element, so if nothing replaces it the caller
        ' gets a one-element array rather than Nothing.
        ReDim _GetPOSearchLayoutResults(0)
        _GetPOSearchLayoutResult = Nothing
        _GetPOSearchLayoutResultErrorMsg = ""

        Dim objFTSTI As New ServerTaskInfo("GLD", "GLPXCM", "GENERAL")
        Dim objFTSCI As New ServerCommandInfo(objFTSTI, "02", "01", "00", "N", strInfo)
        Try
            SearchSocket.SendCommand(objFTSTI, objFTSCI)

            Do While _IsSearching
                Application.DoEvents()
            Loop

            Do While _IsProcessing
                Application.DoEvents()
            Loop
        Finally
            _IsSearching = False
            _IsProcessing = False
            __ServerCallInProgress = False
            ServerCallInProgressLogger(METHOD_NAME, False, False)
        End Try
        Return _GetPOSearchLayoutResults
    End Function

End Class
