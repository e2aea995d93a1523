' Receives socket callbacks and re-raises them as events, either passing each command straight
' through or, in caching mode, collecting a search's record stream into the Records array. In
' caching mode the message status drives the exchange: "01" starts a fresh buffer, each "02"
' appends one record, and "03", "04" or a non-progress "05" ends the search with
' NotifyReceiveComplete, while a progress "05" raises NotifyProgress. __StopSearching and
' _SuppressStatus02 are shared between the "02" and "03" branches so that a user stop is reported
' once. Status text goes to _mainForm unless SuppressStatus is set, and lngReturnStat and
' strServerReturnMsg carry the outcome code and message.
Imports TELTANORSystem.TELTANORNetBase


Public Class MySocketCallBack
    Implements ISocketCallback

    Public Event NotifyProcessCommand(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
    Public Event NotifyErrorInfo(ByVal sender As Object, ByRef lngErrorNum As Integer, ByVal strErrorInformation As String)
    Public Event NotifyReceiveComplete(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
    Public Event NotifyServerTimeout(ByVal sender As Object)
    Public Event NotifyProgress(ByVal sender As Object, ByVal progress As SearchProgressReport)

    Protected Friend Enum CACHING_MODE As Integer
        CACHE_RECORDS = 0
        NO_CACHING = 1
    End Enum

    ''' <summary>
    ''' Read on every ProcessCommand call to choose between pass-through and buffering.
    ''' </summary>
    Private _Caching As CACHING_MODE
    ''' <summary>
    ''' Counts "02" records since the last "01"; after each append it also equals the length of
    ''' _Records.
    ''' </summary>
    Private _RecordsReceived As Integer = 0
    Private _SuppressStatus As Boolean = False
    ''' <summary>
    ''' Set by the first "02" that arrives after the user stopped the search, so that later "02"
    ''' records and the closing "03" do not raise completion again. Cleared by "01", "03", "04" and
    ''' the ending form of "05".
    ''' </summary>
    Private _SuppressStatus02 As Boolean = False


    ''' <summary>
    ''' With no arguments, every command is passed through as NotifyProcessCommand and nothing is
    ''' buffered.
    ''' </summary>
    Public Sub New()
        _Caching = CACHING_MODE.NO_CACHING
    End Sub

    Protected Friend Sub New(ByVal pCaching As CACHING_MODE)
        _Caching = pCaching
    End Sub

    Protected Friend Sub New(ByVal pCaching As CACHING_MODE, ByVal pSuppressStatus As Boolean)
        _Caching = pCaching
        _SuppressStatus = pSuppressStatus
    End Sub


    ''' <summary>
    ''' ReDim builds a new array on "01" and on each append, so a caller that keeps an older
    ''' reference keeps the older contents.
    ''' </summary>
    Public ReadOnly Property Records() As String()
        Get
            Return _Records
        End Get
    End Property


    Protected Friend Property Caching() As CACHING_MODE
        Get
            Return _Caching
        End Get
        Set(ByVal Value As CACHING_MODE)
            _Caching = Value
        End Set
    End Property


    Protected Friend Property SuppressStatus() As Boolean
        Get
            Return _SuppressStatus
        End Get
        Set(ByVal Value As Boolean)
            _SuppressStatus = Value
        End Set
    End Property


    Public Sub ResetRecords()
        ' Leaves a one-element array whose only slot is Nothing, not an empty array.
        _Records = New String(0) {}
    End Sub


    Public Sub SCK_CB_ErrorInfo(ByVal sender As Object, ByRef lngErrorNum As Integer, ByVal strErrorInformation As String) Implements TELTANORSystem.TELTANORNetBase.ISocketCallback.SCK_CB_ErrorInfo
        If Not SuppressStatus Then _mainForm.DisplayStatus("Error occurred. Notifying Delegate..")
        RaiseEvent NotifyErrorInfo(sender, lngErrorNum, strErrorInformation)
    End Sub


    Public Sub SCK_CB_ProcessCommand(sender As Object, ByRef MH As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy.MessageHeaderNET, strInfo As String, ServerReqStatus As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy.ServerRequestStatus) Implements TELTANORSystem.TELTANORNetBase.ISocketCallback.SCK_CB_ProcessCommand
        ' Cleared on every callback so an earlier search's code and message do not linger; only
        ' the ending statuses set them again.
        lngReturnStat = 0
        strServerReturnMsg = ""

        ' PadRight(100) makes Substring safe on short data, so "ABC" is logged as ABC followed by
        ' 96 spaces.
        ServerCallInProgressLogger("<MySocketCallBack._SCK_CB_ProcessCommand> " & Trim(MH.strTask_App) & _
                                   "." & Trim(MH.strTask_Module) & _
                                   "." & Trim(MH.strTask_Task) & _
                                   "." & MH.strCmd & "." & MH.strOption & "." & MH.strStatus & " for " & MH.strRecord_Name & "/" & strInfo.PadRight(100).Substring(0, 99), __ServerCallInProgress, True)

        If Me._Caching = CACHING_MODE.NO_CACHING Then
            RaiseEvent NotifyProcessCommand(sender, MH, strInfo, ServerReqStatus)
        Else
            Select Case MH.strStatus

                Case "00"
                    RaiseEvent NotifyReceiveComplete(sender, MH, strInfo, ServerReqStatus)

                Case "01"
                    _RecordsReceived = 0
                    ' ReDim without Preserve discards earlier records and leaves one empty slot,
                    ' which the first "02" then fills.
                    ReDim _Records(_RecordsReceived)
                    _SuppressStatus02 = False

                Case "02"
                    ' After a user stop, the first "02" is turned into a completed "03" carrying
                    ' the records kept so far, and the record it holds is not stored.
                    If __StopSearching Then
                        ' *** Returned from prematurely terminating control at server..
                        ' *** We simply need to ignore it.. This can come in after we received
                        If _SuppressStatus02 Then
                            Exit Sub
                        Else
                            _SuppressStatus02 = True
                        End If
                        lngReturnStat = 3
                        ' MH is ByRef, so the caller's header is rewritten to "03" as well as the
                        ' one passed to handlers.
                        MH.strStatus = "03"
                        If Not SuppressStatus Then _mainForm.DisplayStatus("Received " & _RecordsReceived.ToString & " records (stopped by user). Notifying Delegate..")
                        RaiseEvent NotifyReceiveComplete(sender, MH, strInfo, ServerReqStatus)
                        Exit Sub
                    End If


                    ' *** Update Record Received count..
                    Me._RecordsReceived += 1

                    ' *** Extend the Receiver Array for further data..
                    ReDim Preserve _Records(0 To _RecordsReceived - 1)

                    ' Pads short data to the declared size. For example, with Rec_Size "10",
                    ' Num_Recs "3" and 20 characters, strInfo is padded to 30 characters, and the
                    ' second check then leaves it alone. With Num_Recs "0", only the second check
                    ' applies, and the data is padded to 10 characters.
                    Try
                        If Val(MH.strRec_Size) > 0 And Val(MH.strNum_Recs) > 0 Then
                            If strInfo.Length < (Val(MH.strRec_Size) * Val(MH.strNum_Recs)) Then _
                               strInfo = strInfo.PadRight(CInt(Val(MH.strRec_Size) * Val(MH.strNum_Recs)))
                        End If
                        If Val(MH.strRec_Size) > 0 Then
                            If strInfo.Length < (Val(MH.strRec_Size)) Then _
                               strInfo = strInfo.PadRight(CInt(Val(MH.strRec_Size)))
                        End If
                    Catch ex As Exception

                    End Try

                    Dim pluralSuffix As String = "s"
                    If _RecordsReceived = 1 Then pluralSuffix = ""

                    ' With the count at 1, the first record lands at index 0, the slot made by
                    ' "01".
                    _Records(_RecordsReceived - 1) = strInfo

                    ' The record is already stored; only the progress text is skipped.
                    If SuppressStatus Then Exit Sub

                    _mainForm.DisplayStatus("Receiving " & _RecordsReceived.ToString & " record" & pluralSuffix & " ...")

                ' When the user stopped the search and completion was already raised from the "02"
                ' branch, the flags are only cleared here, so it is not reported twice.
                Case "03"
                    If Not SuppressStatus And Not __StopSearching Then _mainForm.DisplayStatus("Received all records. Notifying Delegate..")
                    lngReturnStat = 3
                    strServerReturnMsg = strInfo
                    ' The no-argument DisplayStatus runs even when SuppressStatus is set, as it
                    ' also does for "04" and "05".
                    _mainForm.DisplayStatus()
                    If __StopSearching And _SuppressStatus02 Then
                        __StopSearching = False
                        _SuppressStatus02 = False
                        Exit Sub
                    Else
                        __StopSearching = False
                        RaiseEvent NotifyReceiveComplete(sender, MH, strInfo, ServerReqStatus)
                    End If

                Case "04"
                    If Not SuppressStatus Then _mainForm.DisplayStatus("No records found. Informing Delegate..")
                    __StopSearching = False
                    _SuppressStatus02 = False
                    lngReturnStat = 4
                    strServerReturnMsg = strInfo
                    _mainForm.DisplayStatus()
                    RaiseEvent NotifyReceiveComplete(sender, MH, strInfo, ServerReqStatus)

                Case "05"

                    ' Progress is reported only when the command is found in the literal, such as
                    ' "04", and the option is "05". Any other "05" ends the search like "04", but
                    ' with return code 5.
                    If "03040506".Contains(MH.strCmd) AndAlso MH.strOption = "05" Then
                        RaiseEvent NotifyProgress(Me, New SearchProgressReport(strInfo))
                    Else
                        __StopSearching = False
                        _SuppressStatus02 = False
                        If Not SuppressStatus Then _mainForm.DisplayStatus("No records found. Informing Delegate..")
                        lngReturnStat = 5
                        strServerReturnMsg = strInfo
                        _mainForm.DisplayStatus()
                        RaiseEvent NotifyReceiveComplete(sender, MH, strInfo, ServerReqStatus)
                    End If

            End Select
        End If

    End Sub


    ''' <summary>
    ''' Only forwards the timeout; the buffer and the stop flags are left as they are.
    ''' </summary>
    Public Sub SCK_CB_ServerTimedOut(sender As Object) Implements TELTANORSystem.TELTANORNetBase.ISocketCallback.SCK_CB_ServerTimedOut
        RaiseEvent NotifyServerTimeout(sender)
    End Sub

    Public Class SearchProgressReport
        ''' <summary>
        ''' Four fields of nine characters each: total, percentage, records read and records
        ''' qualified.
        ''' </summary>
        Public Shared ReadOnly SIZE As Integer = 36

        Private _totalRecords As Integer = 0
        Private _percentageRead As Integer = 0
        Private _recordsRead As Integer = 0
        Private _recordsQualified As Integer = 0
        Private _containsValidInfo As Boolean = False


        Public Sub New(ByVal str As String)
            ' Blank or short input leaves every count at zero and ContainsValidInfo False, so
            ' ToString returns Nothing.
            If String.IsNullOrEmpty(Trim(str)) Then Exit Sub
            If str.Length < SIZE Then Exit Sub

            Try
                ' Each property is passed ByRef, so VB copies the parsed value back through the
                ' private setter. A field that fails to parse becomes 0, yet ContainsValidInfo is
                ' still set True.
                Int32.TryParse(str.Substring(0, 9), Me.TotalRecords)
                Int32.TryParse(str.Substring(9, 9), Me.PercentageRead)
                Int32.TryParse(str.Substring(18, 9), Me.RecordsRead)
                Int32.TryParse(str.Substring(27, 9), Me.RecordsQualified)
                Me.ContainsValidInfo = True
            Catch ex As Exception
                ' *** NOTE: Ignore and simply return all Zero's
            End Try
        End Sub


        ''' <summary>
        ''' For example, "000001000000000050000000500000000012" parses to a total of 1000, 50
        ''' percent, 500 read and 12 qualified, giving "Read 500 of 1000 records. (50%). 12
        ''' qualified."
        ''' </summary>
        Public Overrides Function ToString() As String
            If Not Me.ContainsValidInfo Then Return Nothing

            Dim bldr As New System.Text.StringBuilder

            bldr.Append("Read ")
            bldr.Append(Me.RecordsRead.ToString)
            bldr.Append(" of ")
            bldr.Append(Me.TotalRecords.ToString)
            bldr.Append(" records. (")
            bldr.Append(_percentageRead.ToString)
            bldr.Append("%). ")
            bldr.Append(_recordsQualified.ToString)
            bldr.Append(" qualified.")

            Return bldr.ToString

        End Function


        ''' <summary>
        ''' True once a string of at least 36 non-blank characters was sliced, even if some fields
        ''' parsed to zero.
        ''' </summary>
        Public Property ContainsValidInfo() As Boolean
            Get
                Return Me._containsValidInfo
            End Get
            Private Set(ByVal Value As Boolean)
                Me._containsValidInfo = Value
            End Set
        End Property


        Public Property PercentageRead() As Integer
            Get
                Return Me._percentageRead
            End Get
            Private Set(ByVal Value As Integer)
                Me._percentageRead = Value
            End Set
        End Property

        Public Property RecordsQualified() As Integer
            Get
                Return Me._recordsQualified
            End Get
            Private Set(ByVal Value As Integer)
                Me._recordsQualified = Value
            End Set
        End Property

        Public Property RecordsRead() As Integer
            Get
                Return Me._recordsRead
            End Get
            Private Set(ByVal Value As Integer)
                Me._recordsRead = Value
            End Set
        End Property

        Public Property TotalRecords() As Integer
            Get
                Return Me._totalRecords
            End Get
            Private Set(ByVal Value As Integer)
                Me._totalRecords = Value
            End Set
        End Property

    End Class

End Class
