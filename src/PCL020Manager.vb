' Exchanges payment ("EM") records with a server over a shared socket proxy and turns its
' fixed-width replies into objects. Each public server method takes the shared
' __ServerCallInProgress flag, registers one private handler plus HandleTimeout on the shared
' callback _SCB, sends its commands, then pumps Windows messages until the handler or
' HandleTimeout clears _IsProcessing. The handler stores its outcome in a Shared result field, and
' the method returns that field. Add, change and delete each send a header command (third code
' 01), the records in chunked commands (02), then a closing command (03) whose reply carries the
' result. SetupBudgetCheckReqdCAFMACProgOption stores the option character that BudgetCheckReqd
' and FMACExtended read, so those report False until it has run.
Imports TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORNetBase.CoreRoutines

''' <summary>
''' All members are Shared, so every caller in the process shares one set of busy flags, registered
''' handlers and result fields, and each result field holds only the most recent call's outcome.
''' </summary>
Public Class PCL020Manager

    ''' <summary>
    ''' True when the stored option character is Y or X in either case. Before
    ''' SetupBudgetCheckReqdCAFMACProgOption has stored anything, the field is Nothing, ToUpper
    ''' throws, and the Catch turns that into False. After a reply that yields no record, the field
    ''' is a single space, which also gives False.
    ''' </summary>
    Public Shared ReadOnly Property BudgetCheckReqd() As Boolean
        Get
            Try
                If _BudgetCheckReqdCAFMACProgOption.ToUpper = "Y" Or _BudgetCheckReqdCAFMACProgOption.ToUpper = "X" Then
                    Return True
                Else
                    Return False
                End If
            Catch ex As Exception
                Return False
            End Try
        End Get
    End Property

    ''' <summary>
    ''' True only for X. So X makes both this and BudgetCheckReqd True, while Y makes only
    ''' BudgetCheckReqd True. An unset option gives False through the Catch.
    ''' </summary>
    Public Shared ReadOnly Property FMACExtended() As Boolean
        Get
            Try
                If _BudgetCheckReqdCAFMACProgOption.ToUpper = "X" Then
                    Return True
                Else
                    Return False
                End If
            Catch ex As Exception
                Return False
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Cleared by HandleTimeout; the busy guards treat it, like _IsProcessing, as meaning a call
    ''' from this manager is already waiting.
    ''' </summary>
    Private Shared _IsSearching As Boolean
    ''' <summary>
    ''' Wait flag for the current request. It is set True just before the command whose reply is
    ''' awaited and cleared by the matching handler or HandleTimeout. The public methods spin on it,
    ''' and the busy guard returns early while it is True.
    ''' </summary>
    Private Shared _IsProcessing As Boolean
    ''' <summary>
    ''' Filled by the handlers and returned by the public methods once the wait ends. Each call
    ''' resets or recreates its own field before sending, so an earlier outcome is not returned.
    ''' </summary>
    Private Shared _GetEMRecordsResult As EMPaymentRecords
    Private Shared _AddEMRecordsResult As AddEMRecordsResult
    Private Shared _ChangeEMRecordsResult As ChangeEMRecordsResult
    Private Shared _DeleteEMRecordResult As DeleteEMRecordResult

    ''' <summary>
    ''' First character of the program option data from the setup reply: Nothing before setup, and a
    ''' single space when the reply has no usable record.
    ''' </summary>
    Private Shared _BudgetCheckReqdCAFMACProgOption As String


    ''' <summary>
    ''' Sends new payment records and returns the server's verdict. Throws when the container or its
    ''' array is Nothing or the array is empty. Returns Nothing when the busy guard declines, on
    ''' timeout, or when the reply arrives with no cached records or an unrecognised status. The
    ''' header, record chunks and closing command go out in that order on one task, and the handler
    ''' is registered only after the chunks are sent.
    ''' </summary>
    Public Shared Function AddEMRecords(ByVal dist As String, ByVal theEMRecords As EMPaymentRecords, ByVal balChkWarningFlag As String, ByVal override As Boolean) As AddEMRecordsResult
        If theEMRecords Is Nothing Then Throw New Exception("The EM record is invalid or empty")
        If theEMRecords.EMPayments Is Nothing Then Throw New Exception("The EM record is invalid or empty")
        If theEMRecords.EMPayments.Length < 1 Then Throw New Exception("No EM records(detail lines) found")

        Dim str As String = "PCL020Manager.AddEMRecords GLD.AP.GENERAL.08.02.01"
        ' Server calls share one proxy and one callback, so only one runs at a time. When
        ' DontWaitForServer is true, or this manager's own call is the one waiting, the call gives
        ' up and returns Nothing without sending anything. Otherwise it waits, pumping messages,
        ' for the running call to finish.
        If __ServerCallInProgress Then
            If DontWaitForServer OrElse _IsSearching OrElse _IsProcessing Then Return Nothing
            ServerCallInProgressLogger(str & " waiting for an in-progress server call to complete", False, True)
            While __ServerCallInProgress
                Application.DoEvents()
            End While
            ServerCallInProgressLogger(str & " is OK to continue", False, True)
        End If
        ' Taken before any command is sent and released in the Finally, so every exit path,
        ' including a thrown exception, frees the proxy for the next caller.
        __ServerCallInProgress = True
        ServerCallInProgressLogger(str, True, False)

        Try
        ' Header layout: district, one space, the override flag from BooleanToHPYesNo, then 46
        ' spaces of padding. ChangeEMRecords pads the same fields with 42 spaces.
        Dim sb As New System.Text.StringBuilder(50)
        With sb
            .Append(dist)
            .Append(Space(1))
            .Append(BooleanToHPYesNo(override, False))
            .Append(Space(46))
        End With
        Dim headerText As String = sb.ToString()

        Dim serverTask As New ServerTaskInfo("GLD", "AP", "GENERAL")
        _MySocketProxy.SendCommand(serverTask, New ServerCommandInfo(serverTask, "08", "02", "01", "N", headerText))

        'Now send the payables records(includes the payments too)
        sb = New Text.StringBuilder()
        ' Each record is the payment serialised for the proxy's server data type, then the change
        ' flag, then 49 spaces. With a one-character flag that tail is 50 wide, matching the 50
        ' that EMPaymentRecord.SIZE adds to EP_RECORDSIZE, so every record is SIZE characters.
        For Each em As EMPaymentRecord In theEMRecords.EMPayments
            sb.Append(em.Value.AsString(_MySocketProxy.ServerDataType))
            sb.Append(BooleanToHPYesNo(em.ChangeFlag, False))
            sb.Append(Space(49))
        Next
        Dim recordsText As String = sb.ToString

        ' Packs as many whole records as fit into 8000 characters per command. For example, with a
        ' SIZE of 300, 8000 / 300 is 26.67 and Floor gives 26, so each full line is 26 records or
        ' 7800 characters.
        Dim numberOfRecordsPerLine As Integer = Math.Floor(8000 / EMPaymentRecord.SIZE)
        Dim lengthOfLine As Integer = EMPaymentRecord.SIZE * numberOfRecordsPerLine
        Dim lines() As String = SplitStringIntoFixedSizeStringArray(recordsText, lengthOfLine)
        Dim serverCmd As New ServerCommandInfo
        For Each ln As String In lines
            'c = type
            'nn = # of records
            'records
            Dim recordCount As Integer = ln.Length / EMPaymentRecord.SIZE
            serverCmd = New ServerCommandInfo(serverTask, "08", "02", "02", "N", ln)
            ' The count travels in the command's NumberOfRecords field as a four-character string
            ' filled with '0'.
            serverCmd.NumberOfRecords = GetFixedLengthString(recordCount.ToString, 4, "0"c, False)
            _MySocketProxy.SendCommand(serverTask, serverCmd)
        Next
        ' The callback is switched to caching records and emptied just before the closing command,
        ' so records cached from earlier traffic are not read as this reply.
        _SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
        _SCB.ResetRecords()
        _SCB.SuppressStatus = True
        ' Both handlers must come off again once the reply or timeout arrives; the handler,
        ' HandleTimeout and the Catch below each remove them.
        AddHandler _SCB.NotifyReceiveComplete, AddressOf ProcessAddEMRecords
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

        ' Reset so that a reply with no records, an unknown status or a timeout returns Nothing
        ' instead of an earlier call's result.
        _AddEMRecordsResult = Nothing
        _IsProcessing = True
        _MySocketProxy.SendCommand(serverTask, New ServerCommandInfo(serverTask, "08", "02", "03", "N", " "))
        ' Application.DoEvents lets the socket callback and UI events run on this thread while
        ' waiting. A server call started from such an event meets the busy guard with
        ' _IsProcessing True and returns at once instead of waiting forever.
        While _IsProcessing
            Application.DoEvents()
        End While
        Catch ex As Exception
            ' Removing the handlers before rethrowing keeps a late reply from running
            ' ProcessAddEMRecords for a call that already failed.
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessAddEMRecords
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
            Throw
        Finally
        ' Cleared after the reply, a timeout or a failed send so calls waiting in their own
        ' loops can proceed.
        __ServerCallInProgress = False
        ServerCallInProgressLogger(str, False, False)
        End Try

        Return _AddEMRecordsResult
    End Function

    ''' <summary>
    ''' Runs for every receive-complete notification on _SCB, so it first checks that the reply
    ''' header belongs to this request and ignores any other. On a match it unregisters itself and
    ''' HandleTimeout, then maps the status code to a result. The Finally always clears
    ''' _IsProcessing so AddEMRecords stops waiting. Exceptions are swallowed there, leaving
    ''' whatever result was already set.
    ''' </summary>
    Private Shared Sub ProcessAddEMRecords(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)

        Dim str As String = "GLD.AP.GENERAL.08.02"
        ' Application, module and task are trimmed but the command and option fields are not. So a
        ' header of "GLD ", "AP", "GENERAL", "08", "02" matches "GLD.AP.GENERAL.08.02", while a
        ' padded command or option would not.
        If (Trim(MH.strTask_App) & "." & Trim(MH.strTask_Module) & "." & Trim(MH.strTask_Task) & "." & MH.strCmd & "." & MH.strOption = str) _
        AndAlso ((MH.strCmd = "08") And (MH.strOption = "02")) Then
            Try
                RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessAddEMRecords
                RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

                Dim lines() As String = _SCB.Records
                If lines Is Nothing Then
                    _IsProcessing = False
                    Exit Sub
                End If

                Select Case MH.strStatus
                    Case "03" 'success
                        ' A success reply with more than one line is treated as success with
                        ' warning, so the constructor parses the lines as messages; a single line
                        ' is plain success. For example, two cached lines give
                        ' AddEMRecordsResult(lines, True, True).
                        _AddEMRecordsResult = New AddEMRecordsResult(lines, True, IIf(lines.Length > 1, True, False))
                    Case "04" 'failure
                        _AddEMRecordsResult = New AddEMRecordsResult(lines, False, False)
                    Case "05" 'success - balchk warning
                        _AddEMRecordsResult = New AddEMRecordsResult(lines, True, True)
                    ' An unknown status leaves _AddEMRecordsResult Nothing, so AddEMRecords
                    ' returns Nothing.
                    Case Else 'the malfunction, ignore the msg
                        _IsProcessing = False
                End Select

            Catch ex As Exception
            Finally
                _IsProcessing = False
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Fetches the payment records for one EP number. The request goes out on the caller's
    ''' SearchSocket, but the reply is still taken from the shared _SCB. The returned container
    ''' carries Spec's EP number. EMPayments is filled only on status 03 with records, and stays
    ''' Nothing on failure, unknown status, timeout or a parse error. Returns Nothing only when
    ''' DontWaitForServer declines.
    ''' </summary>
    Public Shared Function GetEMPaymentRecords(ByRef SearchSocket As TELTANORSocketProxy, ByVal Spec As GetEMPaymentsParms) As EMPaymentRecords
        Dim str As String = "PCL020Manager.GetEMPaymentRecords GLD.AP.GENERAL.08.01.00"
        If __ServerCallInProgress Then
            If DontWaitForServer() Then Return Nothing
            ' A call started while this manager's own call waits gets the failure result, with no
            ' payments, at once; waiting for it would never end.
            If _IsSearching OrElse _IsProcessing Then Return New EMPaymentRecords With {.EPNumber = Spec.EPNumber()}
            ServerCallInProgressLogger(str & " waiting for an in-progress server call to complete", False, True)
            While __ServerCallInProgress
                Application.DoEvents()
            End While
            ServerCallInProgressLogger(str & " is OK to continue", False, True)
        End If
        __ServerCallInProgress = True
        ServerCallInProgressLogger(str, True, False)

        Try
            ' Builds the ten-character request key of district, year and EP number (see
            ' GetEMPaymentsParms.ToString).
            Dim strSpec As String = Spec.ToString
            _SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
            _SCB.ResetRecords()
            _SCB.SuppressStatus = True
            AddHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetEMPaymentRecords
            AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

            _IsProcessing = True
            ' Created before the send so the handler has an object to fill and the EP number is
            ' present even when no records come back.
            _GetEMRecordsResult = New EMPaymentRecords
            _GetEMRecordsResult.EPNumber = Spec.EPNumber()
            Dim serverTask As New ServerTaskInfo("GLD", "AP", "GENERAL")
            SearchSocket.SendCommand(serverTask, New ServerCommandInfo(serverTask, "08", "01", "00", "N", strSpec))
            While _IsProcessing
                Application.DoEvents()
            End While
        Catch ex As Exception
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetEMPaymentRecords
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
            Throw
        Finally
            __ServerCallInProgress = False
            ServerCallInProgressLogger(str, False, False)
        End Try

        Return _GetEMRecordsResult
    End Function

    ''' <summary>
    ''' Matches replies for 08.01 the same way as the add handler, then unregisters itself and
    ''' HandleTimeout before looking at the status. Only status 03 fills EMPayments. Every path that
    ''' passes the header check ends with _IsProcessing cleared, which releases GetEMPaymentRecords.
    ''' </summary>
    Private Shared Sub ProcessGetEMPaymentRecords(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)

        Dim str As String = "GLD.AP.GENERAL.08.01"
        If (Trim(MH.strTask_App) & "." & Trim(MH.strTask_Module) & "." & Trim(MH.strTask_Task) & "." & MH.strCmd & "." & MH.strOption = str) _
        AndAlso ((MH.strCmd = "08") And (MH.strOption = "01")) Then
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetEMPaymentRecords
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
            Try
                Select Case MH.strStatus
                    Case "03" 'success
                        Dim lines() As String = _SCB.Records
                        If lines Is Nothing Then
                            _IsProcessing = False
                            Exit Sub
                        End If

                        ' The cached lines are cut into EMPaymentRecord.SIZE-wide record strings
                        ' before parsing; Nothing from the splitter leaves EMPayments unset.
                        Dim records() As String = SplitRecords(lines, EMPaymentRecord.SIZE, False)
                        If records Is Nothing Then
                            _IsProcessing = False
                            Exit Sub
                        End If

                        ' The array grows by one slot per record, so after the loop n equals the
                        ' record count and vals has exactly that many entries. A parse exception
                        ' skips the assignment below, so no partial array is stored.
                        Dim vals() As EMPaymentRecord = Nothing
                        Dim n As Integer = 0
                        For Each ln As String In records
                            ReDim Preserve vals(n)
                            vals(n) = EMPaymentRecord.Parse(ln)
                            n += 1
                        Next
                        _GetEMRecordsResult.EMPayments = vals

                    Case "04" 'failure
                        ' Failure stores nothing, so the container returned to the caller keeps
                        ' EMPayments as Nothing.
                        _IsProcessing = False
                    Case Else

                End Select
            Catch ex As Exception
            Finally
                _IsProcessing = False
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Sends changed payment records with the same guard and three-step protocol as AddEMRecords.
    ''' It uses second code 03 where AddEMRecords uses 02, and pads the header with 42 spaces.
    ''' Throws on a Nothing or empty record array. Returns Nothing when the guard declines, on
    ''' timeout, or when the reply has no records or an unknown status. An exception propagates
    ''' after the Finally clears the busy flag.
    ''' </summary>
    Public Shared Function ChangeEMRecords(ByVal dist As String, ByVal theEMRecords As EMPaymentRecords, ByVal balChkWarningFlag As String, ByVal override As Boolean) As ChangeEMRecordsResult
        If theEMRecords Is Nothing Then Throw New Exception("The EM record is invalid or empty")
        If theEMRecords.EMPayments Is Nothing Then Throw New Exception("The EM record is invalid or empty")
        If theEMRecords.EMPayments.Length < 1 Then Throw New Exception("No EM records(detail lines) found")

        Dim str As String = "PCL020Manager.ChangeEMRecords GLD.AP.GENERAL.08.03.01"
        If __ServerCallInProgress Then
            If DontWaitForServer OrElse _IsSearching OrElse _IsProcessing Then Return Nothing
            ServerCallInProgressLogger(str & " waiting for an in-progress server call to complete", False, True)
            While __ServerCallInProgress
                Application.DoEvents()
            End While
            ServerCallInProgressLogger(str & " is OK to continue", False, True)
        End If
        __ServerCallInProgress = True
        ServerCallInProgressLogger(str, True, False)
        Try

        Dim sb As New System.Text.StringBuilder(50)
        With sb
            .Append(dist)
            .Append(Space(1))
            .Append(BooleanToHPYesNo(override, False))
            .Append(Space(42))
        End With
        Dim headerText As String = sb.ToString()

        Dim serverTask As New ServerTaskInfo("GLD", "AP", "GENERAL")
        _MySocketProxy.SendCommand(serverTask, New ServerCommandInfo(serverTask, "08", "03", "01", "N", headerText))

        'Now send the payables records(includes the payments too)
        sb = New Text.StringBuilder()
        For Each em As EMPaymentRecord In theEMRecords.EMPayments
            sb.Append(em.Value.AsString(_MySocketProxy.ServerDataType))
            sb.Append(BooleanToHPYesNo(em.ChangeFlag, False))
            sb.Append(Space(49))
        Next
        Dim recordsText As String = sb.ToString

        Dim numberOfRecordsPerLine As Integer = Math.Floor(8000 / EMPaymentRecord.SIZE)
        Dim lengthOfLine As Integer = EMPaymentRecord.SIZE * numberOfRecordsPerLine
        Dim lines() As String = SplitStringIntoFixedSizeStringArray(recordsText, lengthOfLine)
        Dim serverCmd As New ServerCommandInfo
        For Each ln As String In lines
            'c = type
            'nn = # of records
            'records
            Dim recordCount As Integer = ln.Length / EMPaymentRecord.SIZE
            serverCmd = New ServerCommandInfo(serverTask, "08", "03", "02", "N", ln)
            serverCmd.NumberOfRecords = GetFixedLengthString(recordCount.ToString, 4, "0"c, False)
            _MySocketProxy.SendCommand(serverTask, serverCmd)
        Next
        _SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
        _SCB.ResetRecords()
        _SCB.SuppressStatus = True
        AddHandler _SCB.NotifyReceiveComplete, AddressOf ProcessChangeEMRecords
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

        _ChangeEMRecordsResult = Nothing
        _IsProcessing = True
        _MySocketProxy.SendCommand(serverTask, New ServerCommandInfo(serverTask, "08", "03", "03", "N", " "))
        While _IsProcessing
            Application.DoEvents()
        End While
        Finally
        __ServerCallInProgress = False
        ServerCallInProgressLogger(str, False, False)
        End Try

        Return _ChangeEMRecordsResult
    End Function

    ''' <summary>
    ''' Same header matching and status mapping as ProcessAddEMRecords, for replies to 08.03,
    ''' storing a ChangeEMRecordsResult that ChangeEMRecords returns.
    ''' </summary>
    Private Shared Sub ProcessChangeEMRecords(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)

        Dim str As String = "GLD.AP.GENERAL.08.03"
        If (Trim(MH.strTask_App) & "." & Trim(MH.strTask_Module) & "." & Trim(MH.strTask_Task) & "." & MH.strCmd & "." & MH.strOption = str) _
        AndAlso ((MH.strCmd = "08") And (MH.strOption = "03")) Then
            Try
                RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessChangeEMRecords
                RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

                Dim lines() As String = _SCB.Records
                If lines Is Nothing Then
                    _IsProcessing = False
                    Exit Sub
                End If

                Select Case MH.strStatus
                    Case "03" 'success
                        _ChangeEMRecordsResult = New ChangeEMRecordsResult(lines, True, IIf(lines.Length > 1, True, False))
                    Case "04" 'failure
                        _ChangeEMRecordsResult = New ChangeEMRecordsResult(lines, False, False)
                    Case "05" 'success - balchk warning
                        _ChangeEMRecordsResult = New ChangeEMRecordsResult(lines, True, True)
                    Case Else 'the malfunction, ignore the msg
                        _IsProcessing = False
                End Select
            Catch ex As Exception
            Finally
                _IsProcessing = False
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Asks the server to delete the given payment records, using second code 04 in the same
    ''' three-step protocol as AddEMRecords. Requires a container with a non-Nothing EPNumber and a
    ''' non-empty EMPayments array. The result is Nothing when the guard declines, on timeout, or
    ''' when the reply has no records or an unknown status.
    ''' </summary>
    Public Shared Function DeleteEMRecord(ByVal dist As String, ByVal theEMPaymentsRecords As EMPaymentRecords) As DeleteEMRecordResult
        If theEMPaymentsRecords Is Nothing Then Throw New Exception("The EM record is invalid or empty")
        If theEMPaymentsRecords.EPNumber Is Nothing Then Throw New Exception("The Payables record is invalid or empty")
        If theEMPaymentsRecords.EMPayments.Length < 1 Then Throw New Exception("No EM Payments records(detail lines) found")

        Dim str As String = "PCL020Manager.DeleteEMRecord GLD.AP.GENERAL.08.04.01"
        If __ServerCallInProgress Then
            If DontWaitForServer() OrElse _IsSearching OrElse _IsProcessing Then Return Nothing
            ServerCallInProgressLogger(str & " waiting for an in-progress server call to complete", False, True)
            While __ServerCallInProgress
                Application.DoEvents()
            End While
            ServerCallInProgressLogger(str & " is OK to continue", False, True)
        End If
        __ServerCallInProgress = True
        ServerCallInProgressLogger(str, True, False)
        Try

        ' The delete header carries only the district, padded with 48 spaces; no override flag is
        ' sent.
        Dim sb As New System.Text.StringBuilder(50)
        With sb
            .Append(dist)
            .Append(Space(48))
        End With
        Dim headerText As String = sb.ToString()

        Dim serverTask As New ServerTaskInfo("GLD", "AP", "GENERAL")
        _MySocketProxy.SendCommand(serverTask, New ServerCommandInfo(serverTask, "08", "04", "01", "N", headerText))

        'Now send the payables records(includes the payments too)
        sb = New Text.StringBuilder()
        ' Each record is the payment, a fixed "Y", the record number and 40 spaces. With a
        ' nine-character record number, as FromString reads it, the tail is 1 + 9 + 40 = 50
        ' characters, so each record is SIZE wide like the add and change layouts.
        For Each em As EMPaymentRecord In theEMPaymentsRecords.EMPayments
            sb.Append(em.Value.AsString(_MySocketProxy.ServerDataType))
            sb.Append("Y")
            sb.Append(em.RecordNumber)
            sb.Append(Space(40))
        Next
        Dim recordsText As String = sb.ToString

        Dim numberOfRecordsPerLine As Integer = Math.Floor(8000 / EMPaymentRecord.SIZE)
        Dim lengthOfLine As Integer = EMPaymentRecord.SIZE * numberOfRecordsPerLine
        Dim lines() As String = SplitStringIntoFixedSizeStringArray(recordsText, lengthOfLine)
        Dim serverCmd As New ServerCommandInfo
        For Each ln As String In lines
            'c = type
            'nn = # of records
            'records
            Dim recordCount As Integer = ln.Length / EMPaymentRecord.SIZE
            serverCmd = New ServerCommandInfo(serverTask, "08", "04", "02", "N", ln)
            serverCmd.NumberOfRecords = GetFixedLengthString(recordCount.ToString, 4, "0"c, False)
            _MySocketProxy.SendCommand(serverTask, serverCmd)
        Next
        _SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
        _SCB.ResetRecords()
        _SCB.SuppressStatus = True
        AddHandler _SCB.NotifyReceiveComplete, AddressOf ProcessDeleteEMRecord
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

        _DeleteEMRecordResult = Nothing
        _IsProcessing = True
        _MySocketProxy.SendCommand(serverTask, New ServerCommandInfo(serverTask, "08", "04", "03", "N", " "))
        While _IsProcessing
            Application.DoEvents()
        End While
        Finally
        __ServerCallInProgress = False
        ServerCallInProgressLogger(str, False, False)
        End Try

        Return _DeleteEMRecordResult
    End Function

    ''' <summary>
    ''' Same header matching and status mapping as ProcessAddEMRecords, for replies to 08.04,
    ''' producing a DeleteEMRecordResult.
    ''' </summary>
    Private Shared Sub ProcessDeleteEMRecord(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)

        Dim str As String = "GLD.AP.GENERAL.08.04"
        If (Trim(MH.strTask_App) & "." & Trim(MH.strTask_Module) & "." & Trim(MH.strTask_Task) & "." & MH.strCmd & "." & MH.strOption = str) _
        AndAlso ((MH.strCmd = "08") And (MH.strOption = "04")) Then
            Try
                RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessDeleteEMRecord
                RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

                Dim lines() As String = _SCB.Records
                If lines Is Nothing Then
                    _IsProcessing = False
                    Exit Sub
                End If

                Select Case MH.strStatus
                    Case "03" 'success
                        _DeleteEMRecordResult = New DeleteEMRecordResult(lines, True, IIf(lines.Length > 1, True, False))
                    Case "04" 'failure
                        _DeleteEMRecordResult = New DeleteEMRecordResult(lines, False, False)
                    Case "05" 'success - balchk warning
                        _DeleteEMRecordResult = New DeleteEMRecordResult(lines, True, True)
                    Case Else 'the malfunction, ignore the msg
                        _IsProcessing = False
                End Select
            Catch ex As Exception
            Finally
                _IsProcessing = False
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Reads one program option from the server and caches its first character for BudgetCheckReqd
    ''' and FMACExtended. If the guard declines, it returns without sending and the stored option
    ''' keeps its earlier value. Unlike the payment calls, it uses the GLD/GLD/GENERAL task, sends a
    ''' single command with no header or record steps, and does not set SuppressStatus.
    ''' </summary>
    Public Shared Sub SetupBudgetCheckReqdCAFMACProgOption()
        Dim str As String = "PCL020Manager.SetupBudgetCheckReqdCAFMACProgOption GLD.GLD.GENERAL.09.04.00"
        If __ServerCallInProgress Then
            If DontWaitForServer() OrElse _IsSearching OrElse _IsProcessing Then Exit Sub
            ServerCallInProgressLogger(str & " waiting for an in-progress server call to complete", False, True)
            While __ServerCallInProgress
                Application.DoEvents()
            End While
            ServerCallInProgressLogger(str & " is OK to continue", False, True)
        End If
        __ServerCallInProgress = True
        ServerCallInProgressLogger(str, True, False)

        _SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
        _SCB.ResetRecords()
        AddHandler _SCB.NotifyReceiveComplete, AddressOf ProcessBudgetCheckReqdCAFMACProgOption
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

        _IsProcessing = True

        Dim serverTask As New ServerTaskInfo("GLD", "GLD", "GENERAL")
        _MySocketProxy.SendCommand(serverTask, New ServerCommandInfo(serverTask, "09", "04", "00", "Y", "00CAFMAC"))
        While _IsProcessing
            Application.DoEvents()
        End While
        ' Cleared only after the wait ends, whether that is by the handler or by HandleTimeout,
        ' which also clears it.
        __ServerCallInProgress = False
        ServerCallInProgressLogger(str, False, False)
    End Sub

    ''' <summary>
    ''' Accepts only replies whose header reads GLD.GLD.GENERAL.09.04; others pass through with
    ''' _IsProcessing untouched. On a match it unregisters itself and HandleTimeout and resets the
    ''' option to a single space before parsing. So a Nothing first line or a parse failure leaves
    ''' both flag properties False.
    ''' </summary>
    Private Shared Sub ProcessBudgetCheckReqdCAFMACProgOption(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
        Dim str As String = "GLD.GLD.GENERAL.09.04"
        If (Trim(MH.strTask_App) & "." & Trim(MH.strTask_Module) & "." & Trim(MH.strTask_Task) & "." & MH.strCmd & "." & MH.strOption = str) _
        AndAlso ((MH.strCmd = "09") And (MH.strOption = "04")) Then
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessBudgetCheckReqdCAFMACProgOption
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

            Dim lines() As String = _SCB.Records
            _BudgetCheckReqdCAFMACProgOption = " "
            If lines Is Nothing Then
                _IsProcessing = False
                Exit Sub
            End If

            If lines(0) Is Nothing Then
                _IsProcessing = False
                Exit Sub
            End If

            Try
                Dim gldsysProgramOption As New TELTANORSystem.Databases.GLDSYS.PROGRAM_OPTION(Nothing)
                gldsysProgramOption = gldsysProgramOption.FromString(lines(0), _MySocketProxy.ServerDataType)
                ' Only the first character of the option data is kept. Any exception from parsing
                ' or from a Data shorter than one character is swallowed, leaving the single space
                ' set above.
                _BudgetCheckReqdCAFMACProgOption = gldsysProgramOption.Data.Substring(0, 1)
            Catch ex As Exception

            End Try

            _IsProcessing = False

        End If
    End Sub

    ''' <summary>
    ''' Runs on _SCB's NotifyServerTimeout event. It removes the four payment handlers and itself,
    ''' since it cannot tell which request was waiting; removing a handler that is not attached does
    ''' nothing. Clearing both wait flags and the busy flag ends whichever DoEvents loop is running.
    ''' That method then returns its result field as it stood: Nothing for add, change and delete,
    ''' and the EP-number-only container for a search.
    ''' </summary>
    Private Shared Sub HandleTimeout(ByVal sender As Object)

        Try
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessDeleteEMRecord
        Catch ex As Exception
        End Try
        Try
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessChangeEMRecords
        Catch ex As Exception
        End Try
        Try
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessAddEMRecords
        Catch ex As Exception
        End Try
        Try
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetEMPaymentRecords
        Catch ex As Exception
        End Try
        Try
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch ex As Exception
        End Try

        _IsSearching = False
        _IsProcessing = False
        __ServerCallInProgress = False
        ServerCallInProgressLogger(String.Empty, False, False)

    End Sub

    ''' <summary>
    ''' One 86-character server error entry: a 4-character line number, a 2-character error number
    ''' and an 80-character message.
    ''' </summary>
    Public Class CommitErrorDef
        Public Shared ReadOnly SIZE As Integer = 86
        Private _lineNumber As String = Nothing
        Private _errorNumber As String = Nothing
        Private _errorMessage As String = Nothing

        ''' <summary>
        ''' Formats the entry for display, stripping leading zeros from the numeric fields and
        ''' collapsing runs of spaces in the message. For example, line "0012", number "07" and
        ''' message "Bad    amount" followed by padding give "Line: 12 Bad amount   (7)".
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim str As New System.Text.StringBuilder
            str.Append("Line: ")
            str.Append(String.Format("{0:0}", Val(Trim(_lineNumber))) & " ")
            str.Append(Trim(ShrinkMessage(_errorMessage)))
            str.Append("   (" & String.Format("{0:0}", Val(Trim(_errorNumber))) & ")")
            Return str.ToString
        End Function

        ''' <summary>
        ''' Collapses each run of spaces to one space, so "A   B" becomes "A B". A Nothing message
        ''' throws inside the Try and is returned as is.
        ''' </summary>
        Private Function ShrinkMessage(ByVal mess As String) As String

            Dim newMess As String = ""
            Dim SpaceFlag As Boolean = False
            Try
                For i As Integer = 0 To mess.Length - 1
                    If Not mess.Substring(i, 1) = " " Then
                        newMess += mess.Substring(i, 1)
                        SpaceFlag = False
                    Else
                        If SpaceFlag = False Then
                            newMess += " "
                        End If
                        SpaceFlag = True
                    End If
                Next
                Return newMess
            Catch ex As Exception
                Return mess
            End Try
        End Function

        ''' <summary>
        ''' A blank or Nothing string leaves all three fields Nothing. A string shorter than 86
        ''' characters makes a Substring throw; the whole trimmed text then becomes the message,
        ''' with line and error number "0". For example, a 40-character string is kept whole as the
        ''' message.
        ''' </summary>
        Public Sub New(ByVal str As String)
            If Not String.IsNullOrEmpty(Trim(str)) Then
                Try
                    _lineNumber = str.Substring(0, 4)
                    _errorNumber = str.Substring(4, 2)
                    _errorMessage = str.Substring(6, 80)
                Catch ex As Exception
                    _lineNumber = "0"
                    _errorNumber = "0"
                    _errorMessage = Trim(str)
                End Try
            End If
        End Sub

        Public Shared Function Parse(ByVal str As String) As CommitErrorDef
            Return New CommitErrorDef(str)
        End Function

        ''' <summary>
        ''' Cuts the text into SIZE-wide pieces and parses each, so 172 characters yield two
        ''' entries. Blank text, or a Nothing result from the splitter, returns Nothing instead of
        ''' an empty array.
        ''' </summary>
        Public Shared Function ParseMultiple(ByVal str As String) As CommitErrorDef()
            If String.IsNullOrEmpty(Trim(str)) Then Return Nothing
            Dim errorList() As String = SplitStringIntoFixedSizeStringArray(str, CommitErrorDef.SIZE)
            If errorList Is Nothing Then Return Nothing
            Dim commitErrors(errorList.Length - 1) As CommitErrorDef
            For i As Integer = 0 To errorList.Length - 1
                commitErrors(i) = New CommitErrorDef(errorList(i))
            Next
            Return commitErrors
        End Function

    End Class

    ''' <summary>
    ''' Outcome of an add: whether it succeeded, whether the server flagged a balchk warning, and
    ''' the error entries parsed from the reply. The private parameterless constructor means
    ''' instances come only from the two public ones.
    ''' </summary>
    Public Class AddEMRecordsResult
        Private _IsSuccessful As Boolean = False
        Private _errors() As PCL020Manager.CommitErrorDef = Nothing
        Private _IsAddedWithWarning As Boolean = False

        Private Sub New()
        End Sub

        ''' <summary>
        ''' On success, only the message and the optional balchk suffix are shown, even when warning
        ''' entries were parsed. On failure, each entry goes on its own line, or "Unexpected
        ''' failure" is returned when none were parsed.
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim str As New System.Text.StringBuilder
            If Me.IsSuccessful Then
                str.Append("Payable record(s) added successfully")
                If _IsAddedWithWarning Then
                    str.Append(" with balchk warning")
                End If
            Else
                If Me.Errors Is Nothing Then Return "Unexpected failure"
                For Each err As CommitErrorDef In Me.Errors
                    str.AppendLine(err.ToString)
                Next
            End If
            Return str.ToString
        End Function

        ''' <summary>
        ''' Parses error entries from a single string only on failure; success leaves Errors
        ''' Nothing.
        ''' </summary>
        Public Sub New(ByVal str As String, ByVal success As Boolean, ByVal warning As Boolean)
            If Not success Then _errors = CommitErrorDef.ParseMultiple(str)
            _IsSuccessful = success
            _IsAddedWithWarning = warning
        End Sub

        ''' <summary>
        ''' Joins the reply lines with null characters removed and parses them as entries on failure
        ''' or on success with warning; plain success leaves Errors Nothing. An exception here
        ''' leaves IsSuccessful and the warning flag at False.
        ''' </summary>
        Public Sub New(ByVal str() As String, ByVal success As Boolean, ByVal warning As Boolean)
            Try
                If success Then
                    If warning Then
                        Dim strAll As New Text.StringBuilder
                        For i As Integer = 0 To str.Length - 1
                            strAll.Append(Replace(str(i), vbNullChar, ""))
                        Next
                        _errors = CommitErrorDef.ParseMultiple(strAll.ToString)
                    End If
                Else
                    Dim strAll As New Text.StringBuilder
                    For i As Integer = 0 To str.Length - 1
                        strAll.Append(Replace(str(i), vbNullChar, ""))
                    Next
                    _errors = CommitErrorDef.ParseMultiple(strAll.ToString)
                End If
                _IsSuccessful = success
                _IsAddedWithWarning = warning
            Catch ex As Exception
            End Try
        End Sub

        Public ReadOnly Property Errors() As CommitErrorDef()
            Get
                Return _errors
            End Get
        End Property

        Public ReadOnly Property IsAddedWithWarning() As Boolean
            Get
                Return _IsAddedWithWarning
            End Get
        End Property

        Public ReadOnly Property IsSuccessful() As Boolean
            Get
                Return _IsSuccessful
            End Get
        End Property

    End Class

    ''' <summary>
    ''' One payment line: the EP_PAYMENT record of EP_RECORDSIZE characters followed by a
    ''' 50-character tail. FromString reads the tail as record number (offsets 1 to 9), warrant
    ''' status message (10 to 29), hold flag (30) and default object (31 to 38), skipping offset 0.
    ''' </summary>
    Public Class EMPaymentRecord
        Implements ICloneable
        ''' <summary>
        ''' Depends on the proxy's current server data type, so it is read through _MySocketProxy on
        ''' each access.
        ''' </summary>
        Public Shared ReadOnly Property EP_RECORDSIZE() As Integer
            Get
                Return TELTANORSystem.Databases.GLDSYS.EP_PAYMENT.GetSize(_MySocketProxy.ServerDataType)
            End Get
        End Property

        ''' <summary>
        ''' Computed once, when the class is first used, from EP_RECORDSIZE at that moment; a later
        ''' change of server data type does not change it. The extra 50 is the tail after the
        ''' payment record.
        ''' </summary>
        Public Shared ReadOnly SIZE As Integer = EP_RECORDSIZE + 50

        Private _value As TELTANORSystem.Databases.GLDSYS.EP_PAYMENT
        Private _changeFlag As Boolean = False
        Private _recordNumber As String
        Private _warrantStatusMessage As String
        Private _holdFlag As String
        Private _defaultObject As String
        Private RFU As String = Space(11)
        Private _batch As GlobalServerCalls.BatchRecord = Nothing


        Public Sub New()
            _value = New TELTANORSystem.Databases.GLDSYS.EP_PAYMENT(Nothing)
        End Sub

        Public Sub New(ByVal theString As String)
            Me.New()
            FromString(theString)
        End Sub

        Public Sub New(ByVal estPayablesRecord As TELTANORSystem.Databases.GLDSYS.EP_PAYMENT)
            _value = estPayablesRecord
        End Sub

        ''' <summary>
        ''' Shallow copy: reference-typed fields are shared with the original rather than copied.
        ''' </summary>
        Public Function Clone() As Object Implements ICloneable.Clone
            Return MemberwiseClone()
        End Function

        Public Property Batch() As GlobalServerCalls.BatchRecord
            Get
                Return _batch
            End Get
            Set(ByVal value As GlobalServerCalls.BatchRecord)
                _batch = value
            End Set
        End Property

        Public Property ChangeFlag() As Boolean
            Get
                Return _changeFlag
            End Get
            Set(ByVal value As Boolean)
                _changeFlag = value
            End Set
        End Property

        Public Property DefaultObject() As String
            Get
                Return _defaultObject
            End Get
            Set(ByVal value As String)
                _defaultObject = value
            End Set
        End Property

        Public Property HoldFlag() As String
            Get
                Return _holdFlag
            End Get
            Set(ByVal value As String)
                _holdFlag = value
            End Set
        End Property

        Public Property RecordNumber() As String
            Get
                Return _recordNumber
            End Get
            Set(ByVal value As String)
                _recordNumber = value
            End Set
        End Property

        Public Property Value() As TELTANORSystem.Databases.GLDSYS.EP_PAYMENT
            Get
                Return _value
            End Get
            Set(ByVal value As TELTANORSystem.Databases.GLDSYS.EP_PAYMENT)
                _value = value
            End Set
        End Property

        ''' <summary>
        ''' Throws when the text is shorter than EP_RECORDSIZE, because the first Substring runs
        ''' outside the Try. Tail fields are read in order inside one Try. So a short tail keeps the
        ''' fields assigned before the first failing Substring and leaves the rest as they were.
        ''' ChangeFlag is reset to False first.
        ''' </summary>
        Public Sub FromString(ByVal theString As String)
            Dim embedded As String = theString.Substring(0, EP_RECORDSIZE)
            Dim other As String = theString.Substring(EP_RECORDSIZE)
            _value = _value.FromString(embedded, _MySocketProxy.ServerDataType)
            Try
                Me.ChangeFlag = False
                Me.RecordNumber = other.Substring(1, 9)
                Me.WarrantStatusMessage = other.Substring(10, 20)
                Me.HoldFlag = other.Substring(30, 1)
                Me.DefaultObject = other.Substring(31, 8)
            Catch ex As Exception
            End Try
        End Sub

        Public Shared Function Parse(ByVal str As String) As EMPaymentRecord
            Return New EMPaymentRecord(str)
        End Function

        Public Property WarrantStatusMessage() As String
            Get
                Return _warrantStatusMessage
            End Get
            Set(ByVal value As String)
                _warrantStatusMessage = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Container for one EP number and its payment lines. Clone is shallow, so the copy shares the
    ''' same EMPayments array and record objects.
    ''' </summary>
    Public NotInheritable Class EMPaymentRecords
        Implements ICloneable
        Private _EPNumber As String
        Private _EMPayments() As EMPaymentRecord

        Public Function Clone() As Object Implements ICloneable.Clone
            Return MemberwiseClone()
        End Function

        Public Property EMPayments() As EMPaymentRecord()
            Get
                Return _EMPayments
            End Get
            Set(ByVal value As EMPaymentRecord())
                _EMPayments = value
            End Set
        End Property

        Public Property EPNumber() As String
            Get
                Return _EPNumber
            End Get
            Set(ByVal value As String)
                _EPNumber = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Search key for GetEMPaymentRecords, rendered by ToString as a 10-character string.
    ''' </summary>
    Public Class GetEMPaymentsParms

        Public Shared ReadOnly SIZE As Integer = 10
        Private _district As String
        Private _year As String
        Private _EPNumber As String

        Private Sub New()
        End Sub

        Public Sub New(ByVal epNumber As String, ByVal FY As String)
            ' The district always comes from TELTANORClass.UserDiNo, not from the caller.
            _district = TELTANORClass.UserDiNo
            _year = FY
            _EPNumber = epNumber 'format 0:yymmpp
        End Sub

        ''' <summary>
        ''' Layout: district (2), year (2) and EP number (6), each filled with '0' to its width, or
        ''' six spaces when the EP number is blank. For example, district "05", year "24" and EP
        ''' number "123456" give "0524123456".
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim str As New System.Text.StringBuilder(SIZE)
            With str
                .Append(GetFixedLengthString(Me.District, 2, "0"c, False))
                .Append(GetFixedLengthString(Me.Year, 2, "0"c, False))
                If String.IsNullOrEmpty(Trim(Me.EPNumber)) Then
                    .Append(Space(6))
                Else
                    .Append(GetFixedLengthString(Me.EPNumber, 6, "0"c, False))
                End If
            End With
            Return str.ToString
        End Function

        Public ReadOnly Property Year() As String
            Get
                Return _year
            End Get
        End Property

        Public ReadOnly Property EPNumber() As String
            Get
                Return _EPNumber
            End Get
        End Property

        Public ReadOnly Property District() As String
            Get
                Return _district
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Outcome of a change, built the same way as AddEMRecordsResult; _IsAddedWithWarning here
    ''' holds the change's warning flag. Unlike the add result, ToString lists the warning entries
    ''' after the success message.
    ''' </summary>
    Public Class ChangeEMRecordsResult

        Private _IsSuccessful As Boolean = False
        Private _errors() As PCL020Manager.CommitErrorDef = Nothing
        Private _IsAddedWithWarning As Boolean = False

        Private Sub New()
        End Sub

        Public Overrides Function ToString() As String
            Dim str As New System.Text.StringBuilder
            If Me.IsSuccessful Then
                str.Append("Payable record(s) changed successfully")
                If _IsAddedWithWarning Then
                    str.Append(" with balchk warning" & vbCrLf)
                    Try
                        ' When Errors is Nothing, the For Each throws, and the empty Catch absorbs
                        ' it, leaving only the success line.
                        For Each err As CommitErrorDef In Me.Errors
                            str.AppendLine(err.ToString)
                        Next
                    Catch ex As Exception
                    End Try
                End If
            Else
                If Me.Errors Is Nothing Then Return "Unexpected failure"
                For Each err As CommitErrorDef In Me.Errors
                    str.AppendLine(err.ToString)
                Next
            End If
            Return str.ToString
        End Function

        Public Sub New(ByVal str As String, ByVal success As Boolean, ByVal warning As Boolean)
            If Not success Then _errors = CommitErrorDef.ParseMultiple(str)
            _IsSuccessful = success
            _IsAddedWithWarning = warning
        End Sub

        Public Sub New(ByVal str() As String, ByVal success As Boolean, ByVal warning As Boolean)
            Try
                If success Then
                    If warning Then
                        Dim strAll As New Text.StringBuilder
                        For i As Integer = 0 To str.Length - 1
                            strAll.Append(Replace(str(i), vbNullChar, ""))
                        Next
                        _errors = CommitErrorDef.ParseMultiple(strAll.ToString)
                    End If
                Else
                    Dim strAll As New Text.StringBuilder
                    For i As Integer = 0 To str.Length - 1
                        strAll.Append(Replace(str(i), vbNullChar, ""))
                    Next
                    _errors = CommitErrorDef.ParseMultiple(strAll.ToString)
                End If
                _IsSuccessful = success
                _IsAddedWithWarning = warning
            Catch ex As Exception
            End Try
        End Sub

        Public ReadOnly Property Errors() As CommitErrorDef()
            Get
                Return _errors
            End Get
        End Property

        Public ReadOnly Property IsAddedWithWarning() As Boolean
            Get
                Return _IsAddedWithWarning
            End Get
        End Property

        Public ReadOnly Property IsSuccessful() As Boolean
            Get
                Return _IsSuccessful
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Outcome of a delete, built the same way as the other two results. Its ToString says "with
    ''' warning" and, like the change result, lists any parsed entries.
    ''' </summary>
    Public Class DeleteEMRecordResult

        Private _IsSuccessful As Boolean = False
        Private _errors() As PCL020Manager.CommitErrorDef = Nothing
        Private _IsAddedWithWarning As Boolean = False

        Private Sub New()
        End Sub

        Public Overrides Function ToString() As String
            Dim str As New System.Text.StringBuilder
            If Me.IsSuccessful Then
                str.Append("Payable record deleted successfully")
                If _IsAddedWithWarning Then
                    str.Append(" with warning")
                    Try
                        For Each err As CommitErrorDef In Me.Errors
                            str.AppendLine(err.ToString)
                        Next
                    Catch ex As Exception
                    End Try
                End If
            Else
                If Me.Errors Is Nothing Then Return "Unexpected failure"
                For Each err As CommitErrorDef In Me.Errors
                    str.AppendLine(err.ToString)
                Next
            End If
            Return str.ToString
        End Function

        Public Sub New(ByVal str As String, ByVal success As Boolean, ByVal warning As Boolean)
            If Not success Then _errors = CommitErrorDef.ParseMultiple(str)
            _IsSuccessful = success
            _IsAddedWithWarning = warning
        End Sub

        Public Sub New(ByVal str() As String, ByVal success As Boolean, ByVal warning As Boolean)
            Try
                If success Then
                    If warning Then
                        Dim strAll As New Text.StringBuilder
                        For i As Integer = 0 To str.Length - 1
                            strAll.Append(Replace(str(i), vbNullChar, ""))
                        Next
                        _errors = CommitErrorDef.ParseMultiple(strAll.ToString)
                    End If
                Else
                    Dim strAll As New Text.StringBuilder
                    For i As Integer = 0 To str.Length - 1
                        strAll.Append(Replace(str(i), vbNullChar, ""))
                    Next
                    _errors = CommitErrorDef.ParseMultiple(strAll.ToString)
                End If
                _IsSuccessful = success
                _IsAddedWithWarning = warning
            Catch ex As Exception
            End Try
        End Sub

        Public ReadOnly Property Errors() As CommitErrorDef()
            Get
                Return _errors
            End Get
        End Property

        Public ReadOnly Property IsAddedWithWarning() As Boolean
            Get
                Return _IsAddedWithWarning
            End Get
        End Property

        Public ReadOnly Property IsSuccessful() As Boolean
            Get
                Return _IsSuccessful
            End Get
        End Property

    End Class

End Class
