' Sends two fixed-width requests to the server through a socket proxy and turns the replies into
' results: a warrant lookup (command 13, option 01) and a 1099 flag update (command 13, option
' 02). Each entry point waits on the shared __ServerCallInProgress gate and then sets it. It
' attaches its reply, progress and timeout handlers to the shared callback object _SCB, sends the
' command, and pumps Application.DoEvents until those handlers clear _IsSearching and
' _IsProcessing. Status 01 and 02 keep the wait going, while 03, 04, any other status or a timeout
' end it and detach every handler through RemoveDBHandlers. WarrantSearchResult collects the
' lookup reply, and UpdateWarrantRequestBuffer builds the update payload.
Imports System.Windows.Forms
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.Databases
Public Class AAUpdateManager
    ''' <summary>
    ''' The wait loops in both entry points spin while these are True. Only the reply handlers,
    ''' HandleTimeout and the Catch blocks set them back to False. While either is True, a nested
    ''' entry reached through DoEvents returns at once instead of waiting on the gate, because the
    ''' outer call cannot clear the gate while an inner call spins.
    ''' </summary>
    Private Shared _IsSearching As Boolean, _IsProcessing As Boolean
    ''' <summary>
    ''' Shared by both entry points and replaced with a new object at the start of each call. A
    ''' caller that already holds an earlier result keeps its own reference.
    ''' </summary>
    Private Shared _SearchWarrantResult As WarrantSearchResult
    ''' <summary>
    ''' Set to True only by status 03 in ProcessWarrantUpdate, and reset at the start of each
    ''' update.
    ''' </summary>
    Private Shared _RecordUpdated As Boolean
    ''' <summary>
    ''' Looks up one warrant by fiscal year and number and blocks, while still pumping the UI, until
    ''' the server finishes replying. Returns Nothing when another server call is running and
    ''' DontWaitForServer is set, or when this manager's own call is still waiting.
    ''' </summary>
    Protected Friend Shared Function SearchWarrants(ByRef SearchSocket As TELTANORSocketProxy, ByVal Warrant As String, ByVal FiscalYear As String) As WarrantSearchResult
        Const _FN As String = "AAUpdateManager.SearchWarrants GLD.AP.GENERAL.13.01.00"
        ' Another server call holds the gate. Unless told not to wait, keep the UI responsive
        ' until that call clears the flag.
        If __ServerCallInProgress Then
            If DontWaitForServer OrElse _IsSearching OrElse _IsProcessing Then
                Return Nothing
            End If
            ServerCallInProgressLogger(_FN & " waiting for an in-progress server call to complete", False, True)
            Do While __ServerCallInProgress
                Application.DoEvents()
            Loop
            ServerCallInProgressLogger(_FN & " is OK to continue", False, True)
        End If
        ' Claimed before any handler is attached. The Finally block releases it even when sending
        ' or waiting throws.
        __ServerCallInProgress = True
        ServerCallInProgressLogger(_FN, True, False)
        Try
            ' Handlers are attached on every call and detached only through RemoveDBHandlers.
            ' Because AddHandler adds a delegate even if it is already attached, a handler left
            ' attached would run twice per reply on the next call.
            _SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
            _SCB.ResetRecords()
            _SCB.SuppressStatus = True
            AddHandler _SCB.NotifyProcessCommand, AddressOf ProcessWarrantSearch
            AddHandler _SCB.NotifyProgress, AddressOf ProcessWarrantSearchProgress
            AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
            ' Set before the command is sent, so the wait loop below cannot exit before the first
            ' reply arrives.
            _IsSearching = True
            UpdateSearchStatus()
            Dim strTargetWarrant As String = ""
            Try
                ' Builds a 115-character key with spaces, then overwrites fixed fields: positions
                ' 1-3 hold the user value padded with zeros, 4-7 the full year, and 8-15 the
                ' warrant number. For example, warrant "1234" becomes "00001234". The Mid$
                ' statement writes into the existing length and never grows the string, so the
                ' padding has to come first.
                strTargetWarrant = strTargetWarrant.PadRight(115, " "c)
                Mid$(strTargetWarrant, 1, 3) = TELTANORClass.UserDiNo.PadLeft(3, "0"c)
                Mid$(strTargetWarrant, 4, 4) = GetFullYear(FiscalYear)
                Mid$(strTargetWarrant, 8, 8) = Warrant.PadLeft(8, "0"c)
            Catch ex As Exception
            End Try
            ' A fresh result starts with FirstCall True, so the first data reply is parsed as the
            ' warrant record rather than as an account line.
            _SearchWarrantResult = New WarrantSearchResult
            _SearchWarrantResult.Initialize()
            Dim SearchTask As New TELTANORDataStructures.ServerTaskInfo("GLD", "AP", "GENERAL")
            SearchSocket.SendCommand(SearchTask, New TELTANORDataStructures.ServerCommandInfo(SearchTask, "13", "01", "00", "N", strTargetWarrant))
            ' DoEvents lets socket callbacks and the UI run while waiting. On status 01 and 02 the
            ' handler sets both flags together, and on every final status it clears both, so the
            ' second loop normally ends at once.
            Do While _IsSearching
                Application.DoEvents()
            Loop
            Do While _IsProcessing
                Application.DoEvents()
            Loop
        Catch ex As Exception
            ' On an exception the handlers are detached and the wait state is cleared. The caller
            ' gets a fresh result whose WarrantError holds the message and whose HaveWarrant is
            ' False.
            RemoveDBHandlers()
            _IsSearching = False
            _IsProcessing = False
            UpdateSearchStatus()
            _SearchWarrantResult = New WarrantSearchResult
            _SearchWarrantResult.Initialize()
            _SearchWarrantResult.WarrantError = ex.Message
        Finally
            __ServerCallInProgress = False
            ServerCallInProgressLogger(_FN, False, False)
        End Try
        Return _SearchWarrantResult
    End Function
    ''' <summary>
    ''' Shows the server's progress text in the status bar. Display errors are ignored so they
    ''' cannot interrupt reply handling.
    ''' </summary>
    Private Shared Sub ProcessWarrantSearchProgress(ByVal sender As Object, ByVal progress As MySocketCallBack.SearchProgressReport)
        Try
            _mainForm.DisplayStatus(progress.ToString, "", False, False)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Builds an "App.Module.Task.Cmd.Option" key from the reply header, trimming only the three
    ''' task parts. Replies whose key is not "GLD.AP.GENERAL.13.01" are ignored.
    ''' </summary>
    Private Shared Sub ProcessWarrantSearch(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
        Const STR_Command As String = "GLD.AP.GENERAL.13.01"
        Dim holdCommand As String = Trim$(MH.strTask_App) & "." & Trim$(MH.strTask_Module) & "." & Trim$(MH.strTask_Task) & "." & _
            MH.strCmd & "." & MH.strOption
        If (holdCommand = STR_Command) Then
            If MH.strCmd = "13" And MH.strOption = "01" Then
                Dim intReturnedRecSize As Integer, intReturnedNumRecs As Integer
                Dim arrReturnedData() As String = _SCB.Records
                intReturnedRecSize = CInt(MH.strRec_Size)
                intReturnedNumRecs = CInt(MH.strNum_Recs)
                Select Case MH.strStatus
                    Case "01" : ' Continue
                        _IsProcessing = True
                        _IsSearching = True
                        UpdateSearchStatus()
                    Case "02" : ' Continue with data
                        _IsProcessing = True
                        _IsSearching = True
                        UpdateSearchStatus()
                        If intReturnedNumRecs > 0 Then
                            ' The first data reply is parsed whole into the warrant record, using
                            ' the proxy's server data type. Each later data reply is treated as
                            ' account lines.
                            If _SearchWarrantResult.FirstCall Then
                                _SearchWarrantResult.WarrantRecord = _SearchWarrantResult.WarrantRecord.FromString(strInfo, _MySocketProxy.ServerDataType)
                                _SearchWarrantResult.FirstCall = False
                                _SearchWarrantResult.HaveWarrant = True
                            Else
                                ' Puts the current reply into the first slot of the callback's
                                ' record array. That array is then split into 120-character
                                ' pieces, the width AddAccountLine reads.
                                arrReturnedData(0) = strInfo
                                Dim chopped() As String = SplitRecords(arrReturnedData, 120, False)
                                Dim idx As Integer = 0
                                For idx = 0 To UBound(chopped)
                                    _SearchWarrantResult.AddAccountLine(chopped(idx))
                                Next
                            End If
                        End If
                    ' Final success. HaveWarrant keeps whatever the earlier data replies set, so a
                    ' search that received no data returns HaveWarrant False with an empty
                    ' WarrantError.
                    Case "03" : 'OK
                        _mainForm.DisplayStatus("", "", False, False)
                        RemoveDBHandlers()
                        _IsProcessing = False
                        _IsSearching = False
                        UpdateSearchStatus()
                    ' The server's error text is kept in WarrantError for the caller, and
                    ' HaveWarrant is forced to False.
                    Case "04" : ' Error
                        _mainForm.DisplayStatus("", "", False, False)
                        _SearchWarrantResult.HaveWarrant = False
                        _SearchWarrantResult.WarrantError = strInfo
                        RemoveDBHandlers()
                        _IsProcessing = False
                        _IsSearching = False
                        UpdateSearchStatus()
                    ' An unrecognised status still ends both wait loops. The caller gets whatever
                    ' was gathered so far.
                    Case Else : ' We are not sure about what's going on here..
                        _mainForm.DisplayStatus("Unknown error ocurred..", "", False, False)
                        RemoveDBHandlers()
                        _IsProcessing = False
                        _IsSearching = False
                        UpdateSearchStatus()
                End Select
            End If
        End If
    End Sub
    ''' <summary>
    ''' Sends the 1099 flag update and waits for the reply. Returns True only when status 03
    ''' arrives. It returns False on error, on an unknown status, on a timeout, or when the gate is
    ''' busy and DontWaitForServer is set or this manager's own call is still waiting.
    ''' </summary>
    Protected Friend Shared Function UpdateWarrant(ByRef SearchSocket As TELTANORSocketProxy, ByVal parms As UpdateWarrantRequestBuffer) As Boolean
        Const _FN As String = "AAUpdateManager.UpdateWarrant GLD.AP.GENERAL.13.02.00"
        If __ServerCallInProgress Then
            If DontWaitForServer OrElse _IsSearching OrElse _IsProcessing Then
                Return False
            End If
            ServerCallInProgressLogger(_FN & " waiting for an in-progress server call to complete", False, True)
            Do While __ServerCallInProgress
                Application.DoEvents()
            Loop
            ServerCallInProgressLogger(_FN & " is OK to continue", False, True)
        End If
        __ServerCallInProgress = True
        ServerCallInProgressLogger(_FN, True, False)
        Try
            ' Cleared so that a True left over from an earlier update is never returned for this
            ' one.
            _RecordUpdated = False
            _SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
            _SCB.ResetRecords()
            _SCB.SuppressStatus = True
            AddHandler _SCB.NotifyProcessCommand, AddressOf ProcessWarrantUpdate
            AddHandler _SCB.NotifyProgress, AddressOf ProcessWarrantUpdateProgress
            AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
            _IsSearching = True
            UpdateSearchStatus()
            _SearchWarrantResult = New WarrantSearchResult
            _SearchWarrantResult.Initialize()
            Dim UpdateTask As New TELTANORDataStructures.ServerTaskInfo("GLD", "AP", "GENERAL")
            ' The payload is the 523-character text built by UpdateWarrantRequestBuffer.ToString.
            SearchSocket.SendCommand(UpdateTask, New TELTANORDataStructures.ServerCommandInfo(UpdateTask, "13", "02", "00", "N", parms.ToString))
            Do While _IsSearching
                Application.DoEvents()
            Loop
            Do While _IsProcessing
                Application.DoEvents()
            Loop
        Catch ex As Exception
            ' The exception message goes to the status bar. The function then returns
            ' _RecordUpdated, which is False unless a 03 reply was handled first.
            RemoveDBHandlers()
            _IsSearching = False
            _IsProcessing = False
            UpdateSearchStatus()
            _mainForm.DisplayStatus(ex.Message, "", False, False)
        Finally
            __ServerCallInProgress = False
            ServerCallInProgressLogger(_FN, False, False)
        End Try
        Return _RecordUpdated
    End Function
    Private Shared Sub ProcessWarrantUpdateProgress(ByVal sender As Object, ByVal progress As MySocketCallBack.SearchProgressReport)
        Try
            _mainForm.DisplayStatus(progress.ToString, "", False, False)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Reply handler for the update command. Status 01 and 02 only keep the wait going, because the
    ''' update carries no data back, and only status 03 makes UpdateWarrant return True.
    ''' </summary>
    Private Shared Sub ProcessWarrantUpdate(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
        Const STR_Command As String = "GLD.AP.GENERAL.13.02"
        Dim strCommand As String = Trim$(MH.strTask_App) & "." & _
            Trim$(MH.strTask_Module) & "." & _
            Trim$(MH.strTask_Task) & "." & _
            MH.strCmd & "." & MH.strOption
        If strCommand = STR_Command Then
            If MH.strCmd = "13" And MH.strOption = "02" Then
                Dim arrReturnedData() As String = _SCB.Records
                Dim intReturnedRecSize As Integer = CInt(MH.strRec_Size)
                Dim intReturnedNumRecs As Integer = CInt(MH.strNum_Recs)
                Select Case MH.strStatus
                    Case "01" : ' Continue
                        _IsProcessing = True
                        _IsSearching = True
                    Case "02" : ' Continue with data
                        _IsProcessing = True
                        _IsSearching = True
                    Case "03" : ' OK
                        RemoveDBHandlers()
                        _IsProcessing = False
                        _IsSearching = False
                        _RecordUpdated = True
                    Case "04" : ' Error
                        RemoveDBHandlers()
                        ' Shows the server's error text to the user. _RecordUpdated stays False,
                        ' so UpdateWarrant returns False.
                        MessageBox.Show(strInfo, "1099 Maintenance", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, "OK", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0)
                        _IsProcessing = False
                        _IsSearching = False
                    Case Else : ' We are not sure about what's going on here..
                        _mainForm.DisplayStatus("Unknown error ocurred..", "", False, False)
                        RemoveDBHandlers()
                        _IsProcessing = False
                        _IsSearching = False
                End Select
            End If
        End If
    End Sub
    ''' <summary>
    ''' Detaches every handler that either entry point may have attached, whichever operation is
    ''' running. RemoveHandler does nothing for a delegate that is not attached, and each removal
    ''' has its own Try so one failure cannot skip the rest.
    ''' </summary>
    Private Shared Sub RemoveDBHandlers()
        Try
            RemoveHandler _SCB.NotifyProcessCommand, AddressOf ProcessWarrantSearch
        Catch ex As Exception
        End Try
        Try
            RemoveHandler _SCB.NotifyProgress, AddressOf ProcessWarrantSearchProgress
        Catch ex As Exception
        End Try
        Try
            RemoveHandler _SCB.NotifyProcessCommand, AddressOf ProcessWarrantUpdate
        Catch ex As Exception
        End Try
        Try
            RemoveHandler _SCB.NotifyProgress, AddressOf ProcessWarrantUpdateProgress
        Catch ex As Exception
        End Try
        Try
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Raised by _SCB when the server does not answer. Clearing both flags ends the wait loops, so
    ''' a search returns whatever it has gathered and an update returns False unless 03 already
    ''' arrived.
    ''' </summary>
    Private Shared Sub HandleTimeout(ByVal sender As Object)
        RemoveDBHandlers()
        Try
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch ex As Exception
        End Try
        _IsSearching = False
        _IsProcessing = False
        _mainForm.DisplayStatus("Server timed out", "", False, False)
        UpdateSearchStatus()
    End Sub
    ''' <summary>
    ''' Pushes the current wait flags to the main form's status indicator under the key "AA".
    ''' </summary>
    Protected Friend Shared Sub UpdateSearchStatus()
        _mainForm.SetStatusIndicator("AA", _IsSearching, _IsProcessing)
    End Sub
    ''' <summary>
    ''' Holds one lookup's outcome. The field defaults match what Initialize sets, so a new object
    ''' and a re-initialised one behave the same.
    ''' </summary>
    Public Class WarrantSearchResult
        Private _warrRecord As TELTANORSystem.Databases.GLDSYS.WARRANT
        Private _acctInfo() As ApyAccounts
        Private _booFirstCall As Boolean = True
        Private _booHaveWarrant As Boolean = False
        Private _strWarrantError As String = ""
        Public Sub Initialize()
            _warrRecord = Nothing
            _acctInfo = Nothing
            _booFirstCall = True
            _booHaveWarrant = False
            _strWarrantError = ""
        End Sub
        ''' <summary>
        ''' Grows the account array by one for each call, starting from Nothing. It slices one
        ''' 120-character line into fixed fields: 1-2 reference type, 3-8 reference number, 9-38
        ''' invoice, 39-102 account class, 103-104 and 105-106 the two flags, 107-119 amount and 120
        ''' the 1099 flag. On a short line the Mid$ function returns shorter or empty text instead
        ''' of throwing.
        ''' </summary>
        Friend Sub AddAccountLine(ByVal holdString As String)
            Dim intIndex As Integer = -1
            If Not IsNothing(_acctInfo) Then
                intIndex = UBound(_acctInfo)
            End If
            intIndex += 1
            ReDim Preserve _acctInfo(intIndex)
            _acctInfo(intIndex).ReferenceType = Mid$(holdString, 1, 2)
            _acctInfo(intIndex).ReferenceNumber = Mid$(holdString, 3, 6)
            _acctInfo(intIndex).InvoiceNumber = Mid$(holdString, 9, 30)
            _acctInfo(intIndex).AccountClass = Mid$(holdString, 39, 64)
            _acctInfo(intIndex).LiabilityFlag = Mid$(holdString, 103, 2)
            _acctInfo(intIndex).UseTaxFlag = Mid$(holdString, 105, 2)
            _acctInfo(intIndex).Amount = Mid$(holdString, 107, 13)
            _acctInfo(intIndex).The1099Flag = Mid$(holdString, 120, 1)
        End Sub
        Public Property HaveWarrant() As Boolean
            Get
                Return _booHaveWarrant
            End Get
            Set(ByVal value As Boolean)
                _booHaveWarrant = value
            End Set
        End Property
        Public Property WarrantError() As String
            Get
                Return _strWarrantError
            End Get
            Set(ByVal value As String)
                _strWarrantError = value
            End Set
        End Property
        Public Property FirstCall() As Boolean
            Get
                Return _booFirstCall
            End Get
            Set(ByVal value As Boolean)
                _booFirstCall = value
            End Set
        End Property
        Public Property WarrantRecord() As TELTANORSystem.Databases.GLDSYS.WARRANT
            Get
                Return _warrRecord
            End Get
            Set(ByVal value As TELTANORSystem.Databases.GLDSYS.WARRANT)
                _warrRecord = value
            End Set
        End Property
        ''' <summary>
        ''' Nothing when no account lines were added.
        ''' </summary>
        Public ReadOnly Property AccountInformation() As ApyAccounts()
            Get
                Return _acctInfo
            End Get
        End Property
    End Class
    ''' <summary>
    ''' Collects the fields for the update command and renders them as fixed-width text. The private
    ''' parameterless constructor forces callers to supply district, year, date and warrant.
    ''' </summary>
    Public Class UpdateWarrantRequestBuffer
        Private _District As String, _Year As String, _DatePaid As Date, _WarrantNumber As String
        Private _1099Flags() As String = Nothing, _NumberOf1099Flags As Integer = 0
        Private Sub New()

        End Sub
        ''' <summary>
        ''' PadLeft only widens values. A longer district or warrant number is kept here, and
        ''' ToString writes just its first 3 or 8 characters.
        ''' </summary>
        Public Sub New(ByVal District As String, ByVal Year2Digit As String, ByVal DatePaid As Date, ByVal WarrantNumber As String)
            _District = District.PadLeft(3, "0"c)
            _Year = GetFullYear(Year2Digit)
            _DatePaid = DatePaid
            _WarrantNumber = WarrantNumber.PadLeft(8, "0"c)
            _NumberOf1099Flags = 0
        End Sub
        ''' <summary>
        ''' Grows the array by one, so _NumberOf1099Flags always equals the number of stored flags.
        ''' </summary>
        Public Sub Add1099Flag(ByVal holdFlag As String)
            ReDim Preserve _1099Flags(_NumberOf1099Flags)
            _1099Flags(_NumberOf1099Flags) = holdFlag
            _NumberOf1099Flags += 1
        End Sub
        ''' <summary>
        ''' Lays out 523 characters with spaces: positions 1-3 district, 4-7 year, 8-15 the paid
        ''' date as CCYYMMDD, 16-23 warrant number, then one position per flag from 24. For example,
        ''' flags "Y", "N", "Y" land at positions 24, 25 and 26. Only the first character of each
        ''' flag is written, and an empty flag leaves a space.
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim strHolder As String = ""
            Try
                strHolder = strHolder.PadRight(523, " "c)
                Mid$(strHolder, 1, 3) = _District
                Mid$(strHolder, 4, 4) = _Year
                Mid$(strHolder, 8, 8) = getCCYYMMDDStringFromDate(_DatePaid)
                Mid$(strHolder, 16, 8) = _WarrantNumber
                If Not IsNothing(_1099Flags) Then
                    Dim idx As Integer
                    For idx = 0 To UBound(_1099Flags)
                        Mid$(strHolder, 24 + idx, 1) = _1099Flags(idx)
                    Next
                End If
            Catch ex As Exception
            End Try
            Return strHolder
        End Function
    End Class
    ''' <summary>
    ''' One account line from the lookup reply. Every field, including Amount, is kept as the raw
    ''' fixed-width text sliced by AddAccountLine.
    ''' </summary>
    Public Structure ApyAccounts
        Dim ReferenceType As String
        Dim ReferenceNumber As String
        Dim InvoiceNumber As String
        Dim AccountClass As String
        Dim LiabilityFlag As String
        Dim UseTaxFlag As String
        Dim Amount As String
        Dim The1099Flag As String
    End Structure
End Class
