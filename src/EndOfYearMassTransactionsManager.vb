Imports System.ComponentModel
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.WCFServices.Wrappers
Imports TELTANORSystem.WCFServices.Wrappers.MarshallerObjects
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures
Imports TELTANORSystem.Databases.GLDSYS

Public Class EndOfYearMassTransactionsManager

#Region "Init"
    ''' <summary>
    ''' Shared wait flag. It is set before a command is sent and cleared by the receive handlers or
    ''' HandleTimeout. The DoEvents loops spin while it is True, and a second call that arrives
    ''' during such a wait gives up instead of waiting.
    ''' </summary>
    Private Shared _IsProcessing As Boolean
    ''' <summary>
    ''' Created lazily by GetFormattedAccountClassNumber and reused by every later call.
    ''' </summary>
    Private Shared internalAcctControl As TELTANORAccountClass
    Public Shared ReadOnly __supportedDocTypes As List(Of AttachmentDocType)
    ''' <summary>The type each grid column sorts as, by column index (the EM search and EM maintenance grids share their first 14 columns).</summary>
    Public Shared ReadOnly __columnDataTypes As New List(Of Type) From {
        GetType(String), GetType(Decimal), GetType(String), GetType(Date), GetType(String), GetType(String), GetType(String), GetType(String),
        GetType(Decimal), GetType(Decimal), GetType(Decimal), GetType(Decimal), GetType(Decimal), GetType(Decimal),
        GetType(String), GetType(String), GetType(String), GetType(String)}
    ''' <summary>
    ''' Fallback date that POAccountRecordForUpdate.ToString writes when an invoice date slot would
    ''' otherwise be blank.
    ''' </summary>
    Private Shared swdate As Date
    ''' <summary>
    ''' Result holder of the search in flight. It is created before the command is sent so the
    ''' receive handler has somewhere to write, and GetYearEndMassTransactions returns it.
    ''' </summary>
    Private Shared _getYearEndMassTransactionsResult As EndOfYearMassTransactions
    ''' <summary>
    ''' Status list of the update in flight; the reply of every chunk is appended to this one
    ''' object.
    ''' </summary>
    Private Shared _updateYearEndMassTransactionsResult As PORecordsBatchUpdateResult
#End Region

#Region "Event"
    ''' <summary>
    ''' Raised before each update chunk is sent, so a listener can show progress; because the event
    ''' is Shared, the manager's type is passed as sender.
    ''' </summary>
    Public Shared Event NotifyBatchSent(ByVal sender As Object, ByVal msg As String)
    Private Shared Sub OnNotifyBatchSent(ByVal msg As String)
        RaiseEvent NotifyBatchSent(GetType(EndOfYearMassTransactionsManager), msg)
    End Sub
#End Region

#Region "Utility Routines"
    ''' <summary>
    ''' Formats a raw account class through one shared account-class control, which is set up from
    ''' objDistrict the first time this runs. Later calls reuse that setup, so a change of
    ''' objDistrict afterwards is not picked up here.
    ''' </summary>
    Public Shared Function GetFormattedAccountClassNumber(acctClass As String) As String
        If (internalAcctControl Is Nothing) Then
            internalAcctControl = New TELTANORAccountClass()
            SetUpAccountClass(internalAcctControl, objDistrict, True)
        End If
        Return internalAcctControl.FormatAcct(acctClass)
    End Function

    ''' <summary>
    ''' Timeout handler: it drops the search receive handler and itself, then clears _IsProcessing
    ''' so that whichever DoEvents wait is running ends. Each RemoveHandler is wrapped on its own,
    ''' so a failure in the first still lets the flag be cleared.
    ''' </summary>
    Private Shared Sub HandleTimeout(sender As Object)
        Try
            RemoveHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf ProcessGetYearEndMassTransactions
        Catch ex As Exception
        End Try
        Try
            RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch ex As Exception
        End Try
        _IsProcessing = False
    End Sub
#End Region

#Region "GetYearEndMassTransactions"

    ''' <summary>
    ''' Sends one search and keeps the caller here, still pumping UI messages, until the reply is
    ''' handled. It returns Nothing when it gives up on a busy server; otherwise it returns the
    ''' shared holder, with ErrorOccurred set when no parsed search result arrived. Exceptions
    ''' inside are swallowed.
    ''' </summary>
    Public Shared Function GetYearEndMassTransactions(ByRef SearchSocket As TELTANORSocketProxy, Spec As EndOfYearMassTransactionsSearchParms) As EndOfYearMassTransactions
        ' The spec is serialized up front into the fixed-width command text laid out by
        ' EndOfYearMassTransactionsSearchParms.ToString.
        Dim specString = Spec.ToString()
        Dim callName = "GetYearEndMassTransactions GLD.AP.GENERAL.10.11.00"
        ' Only one server call runs at a time across the application. With DontWaitForServer set,
        ' or while this manager's own call is the one waiting, the caller gets Nothing instead of a
        ' result with ErrorOccurred, and must check for both.
        If (EntryPoint.__ServerCallInProgress) Then
            If (DontWaitForServer OrElse _IsProcessing) Then
                Return Nothing
            End If
            ' Waits by pumping the message loop rather than sleeping, so the UI thread keeps
            ' processing messages while the other call finishes.
            ServerCallInProgressLogger(callName & " waiting for an in-progress server call to complete", False, True)
            Do While EntryPoint.__ServerCallInProgress
                Application.DoEvents()
            Loop
            ServerCallInProgressLogger(callName & " is OK to continue", False, True)
        End If
        ' Claimed before any handler is attached; the Finally block releases it whatever happens.
        EntryPoint.__ServerCallInProgress = True
        ServerCallInProgressLogger(callName, True, False)
        Try
            ' Resets the callback object to cache the records of this reply fresh, with its status
            ' display suppressed; ProcessGetYearEndMassTransactions reads that cache through
            ' Records.
            EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
            EntryPoint._SCB.ResetRecords()
            EntryPoint._SCB.SuppressStatus = True
            ' Both handlers and _IsProcessing must be in place before SendCommand; otherwise a
            ' fast reply or timeout could be missed, and the wait loop below would have nothing to
            ' end it.
            AddHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf ProcessGetYearEndMassTransactions
            AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
            _IsProcessing = True
            ' DiNo and FY ride on the holder so the parser can stamp them onto each header.
            _getYearEndMassTransactionsResult = New EndOfYearMassTransactions(Spec.Dist, Spec.FY)
            Dim taskInfo = New ServerTaskInfo("GLD", "AP", "GENERAL")
            ' The handler recognizes the reply by the task name plus the first two command codes,
            ' 10 and 11.
            SearchSocket.SendCommand(taskInfo, New ServerCommandInfo(taskInfo, "10", "11", "00", "N", specString))
            ' Ends when the Finally block of the receive handler, or HandleTimeout, clears the
            ' flag.
            Do While _IsProcessing
                Application.DoEvents()
            Loop
            ' A timeout, an unhandled reply status, a 04 reply or a parse failure all leave
            ' POSearchResult Nothing, so this single check turns each of them into ErrorOccurred.
            If (_getYearEndMassTransactionsResult.POSearchResult Is Nothing) Then
                _getYearEndMassTransactionsResult.ErrorOccurred = True
            End If
        Catch ex As Exception
        Finally
            ' Released in Finally so that a thrown exception still frees the application-wide flag
            ' for the next call.
            EntryPoint.__ServerCallInProgress = False
            ServerCallInProgressLogger(callName, False, False)
            Try
                ' Removed again even though the handlers remove themselves, since a timeout or
                ' exception path may have left either one attached.
                RemoveHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf ProcessGetYearEndMassTransactions
                RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
            Catch ex As Exception
            End Try
        End Try
        Return _getYearEndMassTransactionsResult
    End Function

    ''' <summary>
    ''' Receives every reply on the shared callback, not only this one. It first builds
    ''' App.Module.Task.Cmd.Option from the header and ignores anything except the search reply. Its
    ''' Finally always clears _IsProcessing, so any matching reply ends the wait, even one whose
    ''' status is neither 03 nor 04; the caller then sees no POSearchResult and flags an error.
    ''' </summary>
    Friend Shared Sub ProcessGetYearEndMassTransactions(sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, strInfo As String, ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
        Dim taskId = "GLD.AP.GENERAL.10.11"
        If (Trim(MH.strTask_App) & "." & Trim(MH.strTask_Module) & "." & Trim(MH.strTask_Task) & "." & MH.strCmd & "." & MH.strOption = taskId) Then
            ' Detached on the first matching reply so that later replies on the shared callback do
            ' not re-enter it.
            RemoveHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf ProcessGetYearEndMassTransactions
            Try
                Select Case MH.strStatus
                    Case "03"
                        ' Records holds what the callback cached for this reply after
                        ' ResetRecords; an empty cache, or an empty first slot, is reported as no
                        ' records found.
                        Dim recs = EntryPoint._SCB.Records
                        If (recs Is Nothing OrElse recs(0) Is Nothing) Then
                            _getYearEndMassTransactionsResult.ErrorOccurred = True
                            _getYearEndMassTransactionsResult.ErrorMessage = "No records found"
                            _IsProcessing = False
                            Return
                        End If
                        ' Parses the cached reply into headers with their account lines, stamping
                        ' each header with the district and year the request was built with.
                        _getYearEndMassTransactionsResult.POSearchResult = POSearchResult.Parse(recs, _getYearEndMassTransactionsResult.DiNo, _getYearEndMassTransactionsResult.FY)
                    Case "04"
                        ' Status 04 carries the server's message text in strInfo, which becomes
                        ' ErrorMessage.
                        _getYearEndMassTransactionsResult.ErrorOccurred = True
                        _getYearEndMassTransactionsResult.ErrorMessage = Trim(strInfo)
                        _IsProcessing = False
                End Select
            Catch ex As Exception
                _getYearEndMassTransactionsResult.ErrorOccurred = True
                _getYearEndMassTransactionsResult.ErrorMessage = ex.Message
            Finally
                Try
                    RemoveHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf ProcessGetYearEndMassTransactions
                Catch ex As Exception
                End Try
                _IsProcessing = False
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Search spec whose ToString produces the fixed-width command text sent with the search
    ''' request.
    ''' </summary>
    Public NotInheritable Class EndOfYearMassTransactionsSearchParms
        Public Property Dist As String
        Public Property FY As String
        ''' <summary>
        ''' Reserved filler written between the year and the balance range; its length keeps the
        ''' later fields at their offsets.
        ''' </summary>
        Private _RFU As String = Space(20)
        Public Property FromBalance As String
        Public Property ToBalance As String
        Private _RFU2 As String = Space(100)

        ''' <summary>
        ''' Field order: the district zero-padded to 3, the full year, 20 filler characters, the
        ''' from and to balances at 16 each, 6 per vendor number, 12 per PO range, 50 per account
        ''' mask, then 100 filler characters. For example, one vendor '123', one range ('5', blank)
        ''' and one mask give '000123', then '000005' plus six spaces, then the mask padded to 50.
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim vals = New List(Of String) From {
                CoreRoutines.GetFixedLengthString(Dist, 3, "0"c, False),
                GetFullYear(FY),
                _RFU,
                CoreRoutines.GetFixedLengthString(FromBalance, 16, " "c, False),
                CoreRoutines.GetFixedLengthString(ToBalance, 16, " "c, False),
                VendorNumbers.Aggregate(String.Empty, Function(current As String, item As String) As String
                                                          ' A blank entry still takes six spaces, so every
                                                          ' later vendor number stays at its position.
                                                          Dim vendorNumber = Space(6)
                                                          If (Not String.IsNullOrWhiteSpace(item)) Then
                                                              vendorNumber = item.PadLeft(6, "0"c)
                                                          End If
                                                          Return (current & vendorNumber)
                                                      End Function)
            }
            vals.Add(PONumberRanges.Aggregate(String.Empty,
                Function(current As String, item As Tuple(Of String, String)) As String
                    ' Each range is a from/to pair of six characters each, with a blank end
                    ' written as six spaces.
                    Dim fromPONo = Space(6)
                    If (Not String.IsNullOrWhiteSpace(item.Item1)) Then
                        fromPONo = item.Item1.PadLeft(6, "0"c)
                    End If
                    Dim toPONo = Space(6)
                    If (Not String.IsNullOrWhiteSpace(item.Item2)) Then
                        toPONo = item.Item2.PadLeft(6, "0"c)
                    End If
                    Return current & fromPONo & toPONo
                End Function
            ))
            vals.Add(AccountMasks.Aggregate(String.Empty, Function(current As String, item As String) As String
                                                              ' Each mask is right-padded with spaces to 50
                                                              ' characters.
                                                              Return (current & item.PadRight(50, " "c))
                                                          End Function))
            vals.Add(_RFU2)
            ' Concatenates the pieces in list order with no separators; the fixed widths alone
            ' mark where each field lies.
            Return vals.Aggregate(String.Empty, Function(current As String, item As String) As String
                                                    Return (current & item)
                                                End Function)

        End Function
        ''' <summary>
        ''' These lists are declared after ToString but start as empty lists on construction, and an
        ''' empty list adds nothing to the text.
        ''' </summary>
        Public VendorNumbers As New List(Of String)
        Public PONumberRanges As New List(Of Tuple(Of String, String))
        Public AccountMasks As New List(Of String)
    End Class

    ''' <summary>
    ''' Update request: ToString writes a header followed by one fixed-width record per line, and
    ''' GetDataChunks splits a large request into several such requests.
    ''' </summary>
    Public NotInheritable Class EndOfYearMassTransactionsUpdateParms
        Public Property Dist As String
        Public Property FY As String
        Private ReadOnly _RFU As String = Space(20)
        ''' <summary>
        ''' Upper bound on records per server call. Only GetDataChunks applies it; ToString writes
        ''' however many records the list holds.
        ''' </summary>
        Public Const MAX_UPDATES_PER_CALL As Integer = 53
        Public Overrides Function ToString() As String
            Dim vals = New List(Of String) From {}
            vals.Add(CoreRoutines.GetFixedLengthString(Dist, 3, "0"c, False))
            vals.Add(GetFullYear(FY))
            ' Record count as four digits, telling the server how many records follow; after
            ' chunking it is at most 53.
            vals.Add(PORecordsToUpdate.Count.ToString("0000"))
            vals.Add(_RFU)
            PORecordsToUpdate.ForEach(
                Sub(r As POAccountRecordForUpdate)
                    vals.Add(r.ToString)
                End Sub
            )
            Return vals.Aggregate(String.Empty, Function(current As String, item As String) As String
                                                    Return (current & item)
                                                End Function)

        End Function
        Public PORecordsToUpdate As New List(Of POAccountRecordForUpdate)

        ''' <summary>
        ''' Splits the records into consecutive parts of at most MAX_UPDATES_PER_CALL, each with the
        ''' same district and year. For 120 records, Ceiling(120 / 53) gives 3 parts holding 53, 53
        ''' and 14, in the original order. With no records it returns an empty list.
        ''' </summary>
        Public Function GetDataChunks() As List(Of EndOfYearMassTransactionsUpdateParms)
            ' In VB, / divides as floating point, so Ceiling rounds a partial last part up instead
            ' of dropping it.
            Dim numParts = CInt(Math.Ceiling((Me.PORecordsToUpdate.Count / MAX_UPDATES_PER_CALL)))
            Dim result = New List(Of EndOfYearMassTransactionsUpdateParms)(numParts)
            For idx As Integer = 0 To numParts - 1
                Dim part = New EndOfYearMassTransactionsUpdateParms() With {.Dist = Dist, .FY = FY}
                part.PORecordsToUpdate.AddRange(Me.PORecordsToUpdate.Skip(idx * MAX_UPDATES_PER_CALL).Take(MAX_UPDATES_PER_CALL))
                result.Add(part)
            Next
            Return result
        End Function

    End Class

    ''' <summary>
    ''' One fixed-width PO header from the search reply; SIZE is the width the input is padded to
    ''' before slicing.
    ''' </summary>
    Public Class POHeaderRecord
        Public Const SIZE As Integer = 151
        Public Property RecordLength As Integer
        Public Property RecordType As String
        Public Property PONo As String
        Public Property ReqNo As String
        Public Property LineNo As String
        Public Property PODate As String
        Public Property PODescription As String
        Public Property VendorNo As String
        Public Property VendorName As String
        Public Property AccountRecordCount As Integer
        Private _RFU As String = Space(54)
        Public Property AccountRecords As New List(Of POAccountRecord)
        Public Property FY As String
        Public Property DiNo As String

        ''' <summary>
        ''' Slices the header by fixed offsets: length 0-3, type 4, PO number 5-10, date 11-20,
        ''' description 21-50, vendor number 51-56, vendor name 57-86, account count 87-90, then
        ''' requisition number 92-97. PO, vendor and requisition numbers are zero-padded to six, so
        ''' a blank field becomes six zeros. A number that fails to parse leaves 0.
        ''' </summary>
        Public Shared Function Parse(str As String, DiNo As String, fy As String) As POHeaderRecord
            Dim record = New POHeaderRecord() With {.FY = fy, .DiNo = DiNo}

            With record
                ' Padding first means a short line yields blanks instead of an out-of-range error
                ' in the slices below.
                str = str.PadRight(POHeaderRecord.SIZE)

                Integer.TryParse(str.Substring(0, 4).Trim(), .RecordLength)
                .RecordType = str.Substring(4, 1)
                .PONo = Trim(str.Substring(5, 6)).PadLeft(6, "0"c)
                .PODate = str.Substring(11, 10)
                .PODescription = Trim(str.Substring(21, 30))
                .VendorNo = Trim(str.Substring(51, 6)).PadLeft(6, "0"c)
                .VendorName = Trim(str.Substring(57, 30))
                Integer.TryParse(str.Substring(87, 4).Trim(), .AccountRecordCount)
                .ReqNo = Trim(str.Substring(92, 6)).PadLeft(6, "0"c)

            End With

            Return record
        End Function

    End Class

    ''' <summary>
    ''' One account line of a PO as fetched, plus the liability, roll and invoice values used for
    ''' the update; header fields are read through POHeaderRecord.
    ''' </summary>
    Public Class POAccountRecord
        Implements ICloneable
        Public Const SIZE As Integer = 131
        Public Property RecordLength As Integer
        Public Property RecordType As String
        Public Property UnFormattedAccountClass As String
        ''' <summary>
        ''' Amounts are kept as the text received. The AsDecimal properties and
        ''' ToPOAccountRecordForUpdate convert them, and text that does not parse becomes 0.
        ''' </summary>
        Public Property AccountBalance As String 'decimal
        Public Property AccountLiabilityPostedAmount As String 'decimal
        Public Property AccountLiabilityUnPostedAmount As String 'decimal
        Public Property AccountToRollAmount As String 'decimal
        Public Property LiabilityAmount As String 'decimal
        Public Property RollAmount As String 'decimal
        Public Property LineNo As String
        Private _RFU As String = Space(16)
        Public Property Attachments As List(Of AttachmentItemInfo)
        ''' <summary>
        ''' The default Date value stands for 'no date'; the Str properties show it as blank.
        ''' </summary>
        Public Property InvoiceDateL As Date = New Date() 'char(10), mm/dd/yyyy
        Public Property InvoiceDescriptionL As String 'char(30)
        Public Property InvoiceDateR As Date = New Date() 'char(10), mm/dd/yyyy
        Public Property InvoiceDescriptionR As String 'char(30)

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Builds a record from its 14 values in the order of Fields. The POHeaderRecord is not
        ''' part of them and stays Nothing.
        ''' </summary>
        Public Sub New(dist As DISTRICT, values As String())
            Integer.TryParse(values(0), RecordLength)
            RecordType = values(1)
            UnFormattedAccountClass = values(2)
            AccountBalance = values(3)
            AccountLiabilityPostedAmount = values(4)
            AccountLiabilityUnPostedAmount = values(5)
            AccountToRollAmount = values(6)
            LiabilityAmount = values(7)
            RollAmount = values(8)
            LineNo = values(9)
            InvoiceDateStrL = values(10)
            InvoiceDescriptionL = values(11)
            InvoiceDateStrR = values(12)
            InvoiceDescriptionR = values(13)
        End Sub

        ''' <summary>
        ''' The record's 14 values as text: length, type, account class, balance, posted and
        ''' unposted liability, amount to roll, liability amount, roll amount, line number, then
        ''' the left and right invoice date (MM/DD/YYYY or blank) and description. Nothing is "".
        ''' </summary>
        Public ReadOnly Property Fields As String()
            Get
                Return {RecordLength.ToString, RecordType & "", UnFormattedAccountClass & "", AccountBalance & "",
                        AccountLiabilityPostedAmount & "", AccountLiabilityUnPostedAmount & "", AccountToRollAmount & "",
                        LiabilityAmount & "", RollAmount & "", LineNo & "", InvoiceDateStrL & "", InvoiceDescriptionL & "",
                        InvoiceDateStrR & "", InvoiceDescriptionR & ""}
            End Get
        End Property

        ''' <summary>
        ''' Slices an account line: length 0-3, type 4, unformatted account class 5-54, balance
        ''' 55-68, posted 69-82, unposted 83-96, to-roll 97-110, and line number 111-114 zero-padded
        ''' to four; the last 16 characters of the 131-wide SIZE are filler. The liability, roll and
        ''' invoice fields are not in the line and keep their defaults.
        ''' </summary>
        Public Shared Function Parse(str As String, headerRecord As POHeaderRecord) As POAccountRecord
            Dim record = New POAccountRecord()
            ' A failing step is skipped and the next one runs, so a bad slice leaves only that
            ' field at its default instead of aborting the record.
            On Error Resume Next

            With record
                str = str.PadRight(POAccountRecord.SIZE)

                Integer.TryParse(str.Substring(0, 4).Trim(), .RecordLength)
                .RecordType = str.Substring(4, 1)
                .UnFormattedAccountClass = Trim(str.Substring(5, 50))
                .AccountBalance = Trim(str.Substring(55, 14))
                .AccountLiabilityPostedAmount = Trim(str.Substring(69, 14))
                .AccountLiabilityUnPostedAmount = Trim(str.Substring(83, 14))
                .AccountToRollAmount = Trim(str.Substring(97, 14))
                .LineNo = Trim(str.Substring(111, 4)).PadLeft(4, "0"c)
                ' Links back to the header that came before this line in the reply, which supplies
                ' PONo, VendorName and the other header-derived properties.
                .POHeaderRecord = headerRecord

            End With

            Return record
        End Function

        Public Property FailedValidation As Boolean

        ''' <summary>
        ''' Builds the outgoing update record. clientUISeqNo is written as its first four
        ''' characters; PORecordUpdateStatus has a field of the same name and width. Liability or
        ''' roll text that does not parse becomes 0, and then ToString blanks the description of
        ''' that side.
        ''' </summary>
        Public Function ToPOAccountRecordForUpdate(clientUISeqNo As Integer) As POAccountRecordForUpdate
            Dim result = New POAccountRecordForUpdate()
            With result
                .ClientUISeqNo = clientUISeqNo
                .PONo = Me.PONo
                .LineNo = Me.LineNo
                Decimal.TryParse(Me.LiabilityAmount, .LiabilityAmount)
                .InvoiceDateL = Me.InvoiceDateL
                .InvoiceDescriptionL = Me.InvoiceDescriptionL
                Decimal.TryParse(Me.RollAmount, .RollAmount)
                .InvoiceDateR = Me.InvoiceDateR
                .InvoiceDescriptionR = Me.InvoiceDescriptionR
            End With
            Return result
        End Function

        ''' <summary>
        ''' A zero date reads as an empty string and any other date as MM/DD/YYYY text. The setter
        ''' parses through GetDateFromString, so text that does not parse stores the zero date.
        ''' </summary>
        Public Property InvoiceDateStrL As String
            Get
                If (isZeroDate(Me.InvoiceDateL)) Then
                    Return String.Empty
                Else
                    Return getMMDDYYYYDateFromDate(Me.InvoiceDateL)
                End If
            End Get
            Set(ByVal value As String)
                Me.InvoiceDateL = GetDateFromString(value)
            End Set
        End Property

        Public Property InvoiceDateStrR As String
            Get
                If (isZeroDate(Me.InvoiceDateR)) Then
                    Return String.Empty
                Else
                    Return getMMDDYYYYDateFromDate(Me.InvoiceDateR)
                End If
            End Get
            Set(ByVal value As String)
                Me.InvoiceDateR = GetDateFromString(value)
            End Set
        End Property

        ''' <summary>
        ''' Accepts MMDDYY, MMDDYYYY, or month/day/year separated by slashes. Blank text, any other
        ''' digit count, or values that cannot form a date give the zero date: On Error Resume Next
        ''' makes a failing constructor skip its assignment, so result keeps its zero value.
        ''' </summary>
        Private Function GetDateFromString(str As String) As Date
            On Error Resume Next
            Dim result As Date = New Date()

            If (String.IsNullOrWhiteSpace(str)) Then
                Return result
            End If
            str = Trim(str)
            If (IsNumeric(str)) Then
                ' With six digits, the two-digit YY value is expanded to a four-digit year.
                If (str.Length = 6) Then
                    ' Only six digits reach ToFourDigitYear, which widens the two-digit year with
                    ' the current calendar's two-digit-year rule.
                    result = New DateTime(System.Globalization.CultureInfo.CurrentCulture.Calendar.ToFourDigitYear(Integer.Parse(str.Substring(4, 2))), Integer.Parse(str.Substring(0, 2)), Integer.Parse(str.Substring(2, 2)))
                ElseIf (str.Length = 8) Then
                    result = New DateTime(Integer.Parse(str.Substring(4, 4)), Integer.Parse(str.Substring(0, 2)), Integer.Parse(str.Substring(2, 2)))
                End If
            Else
                ' The parts are read as month, day, year, so text with slashes in any other order
                ' gives a different date or none.
                Dim parts = str.Split("/"c)
                If (Not parts Is Nothing AndAlso parts.Length = 3) Then
                    result = New DateTime(Integer.Parse(parts(2)), Integer.Parse(parts(0)), Integer.Parse(parts(1)))
                End If
            End If

            Return result
        End Function

        ''' <summary>
        ''' Empty or unparsable text yields 0, because TryParse writes 0 when it fails.
        ''' </summary>
        Public ReadOnly Property LiabilityAmountAsDecimal As Decimal
            Get
                Dim result As Decimal = New Decimal(0)
                Decimal.TryParse(Me.LiabilityAmount, result)
                Return result
            End Get
        End Property

        Public ReadOnly Property AccountBalanceAsDecimal As Decimal
            Get
                Dim result As Decimal = New Decimal(0)
                Decimal.TryParse(Me.AccountBalance, result)
                Return result
            End Get
        End Property

        Public ReadOnly Property RollAmountAsDecimal As Decimal
            Get
                Dim result As Decimal = New Decimal(0)
                Decimal.TryParse(Me.RollAmount, result)
                Return result
            End Get
        End Property

        ''' <summary>
        ''' Returns the last two of the four characters the line number has after fixed-length
        ''' formatting with zero fill.
        ''' </summary>
        Public ReadOnly Property LineNo2Digit As String
            Get
                Return CoreRoutines.GetFixedLengthString(Me.LineNo, 4, "0"c, False).Substring(2, 2)
            End Get
        End Property

        ''' <summary>
        ''' This and the following header-derived properties return an empty string when the line
        ''' has no header, as with records built by the values constructor.
        ''' </summary>
        Public ReadOnly Property DiNo As String
            Get
                If (Not Me.POHeaderRecord Is Nothing) Then
                    Return Me.POHeaderRecord.DiNo
                Else
                    Return String.Empty
                End If
            End Get
        End Property

        Public ReadOnly Property FY As String
            Get
                If (Not Me.POHeaderRecord Is Nothing) Then
                    Return Me.POHeaderRecord.FY
                Else
                    Return String.Empty
                End If
            End Get
        End Property

        Public ReadOnly Property PONo As String
            Get
                If (Not Me.POHeaderRecord Is Nothing) Then
                    Return Me.POHeaderRecord.PONo
                Else
                    Return String.Empty
                End If
            End Get
        End Property

        Public ReadOnly Property ReqNo As String
            Get
                If (Not Me.POHeaderRecord Is Nothing) Then
                    Return Me.POHeaderRecord.ReqNo
                Else
                    Return String.Empty
                End If
            End Get
        End Property

        Public ReadOnly Property PODescription As String
            Get
                If (Not Me.POHeaderRecord Is Nothing) Then
                    Return Me.POHeaderRecord.PODescription
                Else
                    Return String.Empty
                End If
            End Get
        End Property

        Public ReadOnly Property PODate As String
            Get
                If (Not Me.POHeaderRecord Is Nothing) Then
                    Return Me.POHeaderRecord.PODate
                Else
                    Return String.Empty
                End If
            End Get
        End Property

        ''' <summary>
        ''' Parses the header's date text with Date.TryParse under the current culture. An unlinked
        ''' line or an unreadable date gives the zero date, which is earlier than any non-zero
        ''' DateFrom in ApplyFilters.
        ''' </summary>
        Public ReadOnly Property PODateValue As Date
            Get
                Dim result = New Date()
                If (Not Me.POHeaderRecord Is Nothing) Then
                    Date.TryParse(Me.POHeaderRecord.PODate, result)

                End If
                Return result
            End Get
        End Property

        Public ReadOnly Property VendorNo As String
            Get
                If (Not Me.POHeaderRecord Is Nothing) Then
                    Return Me.POHeaderRecord.VendorNo
                Else
                    Return String.Empty
                End If
            End Get
        End Property

        Public ReadOnly Property VendorName As String
            Get
                If (Not Me.POHeaderRecord Is Nothing) Then
                    Return Me.POHeaderRecord.VendorName
                Else
                    Return String.Empty
                End If
            End Get
        End Property

        ''' <summary>
        ''' Formatted through the shared control of GetFormattedAccountClassNumber, so every record
        ''' uses the district that control was first set up with.
        ''' </summary>
        Public ReadOnly Property FormattedAccountClassNumber As String
            Get
                Return GetFormattedAccountClassNumber(Me.UnFormattedAccountClass)
            End Get
        End Property

        Public Property POHeaderRecord As POHeaderRecord

        ''' <summary>
        ''' MemberwiseClone copies fields shallowly, so the copy shares the same POHeaderRecord and
        ''' Attachments list as the original.
        ''' </summary>
        Public Function Clone() As Object Implements ICloneable.Clone
            Return MemberwiseClone()
        End Function

    End Class

    ''' <summary>
    ''' Outgoing update record; ToString writes the SIZE-wide layout that
    ''' EndOfYearMassTransactionsUpdateParms places after its header, one per record.
    ''' </summary>
    Public Class POAccountRecordForUpdate
        Public Property ClientUISeqNo As Integer
        Public Property PONo As String
        Public Property LineNo As String
        Public Property LiabilityAmount As Decimal
        Public Property InvoiceDateL As Date = New Date() 'char(10), mm/dd/yyyy
        Public Property InvoiceDescriptionL As String
        Public Property RollAmount As Decimal
        Public Property InvoiceDateR As Date = New Date() 'char(10), mm/dd/yyyy
        Public Property InvoiceDescriptionR As String

        ''' <summary>
        ''' Sum of the widths ToString writes: 4+6+4+16+10+30+16+10+30+20 = 146.
        ''' </summary>
        Public Const SIZE = 146

        Public Property InvoiceDateStrL As String
            Get
                If (isZeroDate(Me.InvoiceDateL)) Then
                    Return String.Empty
                Else
                    Return getMMDDYYYYDateFromDate(Me.InvoiceDateL)
                End If
            End Get
            Set(ByVal value As String)
                Me.InvoiceDateL = GetDateFromString(value)
            End Set
        End Property

        Public Property InvoiceDateStrR As String
            Get
                If (isZeroDate(Me.InvoiceDateR)) Then
                    Return String.Empty
                Else
                    Return getMMDDYYYYDateFromDate(Me.InvoiceDateR)
                End If
            End Get
            Set(ByVal value As String)
                Me.InvoiceDateR = GetDateFromString(value)
            End Set
        End Property

        ''' <summary>
        ''' Parses with the same rules as POAccountRecord.GetDateFromString.
        ''' </summary>
        Private Function GetDateFromString(str As String) As Date
            On Error Resume Next
            Dim result As Date = New Date()

            If (String.IsNullOrWhiteSpace(str)) Then
                Return result
            End If
            str = Trim(str)
            If (IsNumeric(str)) Then
                If (str.Length = 6) Then
                    result = New DateTime(System.Globalization.CultureInfo.CurrentCulture.Calendar.ToFourDigitYear(Integer.Parse(str.Substring(4, 2))), Integer.Parse(str.Substring(0, 2)), Integer.Parse(str.Substring(2, 2)))
                ElseIf (str.Length = 8) Then
                    result = New DateTime(Integer.Parse(str.Substring(4, 4)), Integer.Parse(str.Substring(0, 2)), Integer.Parse(str.Substring(2, 2)))
                End If
            Else
                Dim parts = str.Split("/"c)
                If (Not parts Is Nothing AndAlso parts.Length = 3) Then
                    result = New DateTime(Integer.Parse(parts(2)), Integer.Parse(parts(0)), Integer.Parse(parts(1)))
                End If
            End If

            Return result
        End Function
        Private ReadOnly _RFU As String = Space(20)
        ''' <summary>
        ''' A zero amount blanks the description of its side, and its date slot falls back to
        ''' swdate. For example, LiabilityAmount 0 gives Space(10) for the date, which is
        ''' whitespace, so the swdate text is written instead. A non-zero amount writes
        ''' InvoiceDateL, or swdate when that formats as blank.
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim vals As New List(Of String) From {
                Me.ClientUISeqNo.ToString("0000"),
                CoreRoutines.GetFixedLengthString(Me.PONo, 6, "0"c, False),
                CoreRoutines.GetFixedLengthString(Me.LineNo, 4, "0"c, False),
                CoreRoutines.GetFixedLengthString(Me.LiabilityAmount.ToString("#0.00"), 16, " "c, False)
            }
            ' IIf evaluates both branches, so the date is formatted even when the amount is zero,
            ' and that text is then discarded.
            Dim dateStr = CStr(IIf(Me.LiabilityAmount = 0D, Space(10), getMMDDYYYYDateFromDate(Me.InvoiceDateL)))
            If (String.IsNullOrWhiteSpace(dateStr)) Then
                dateStr = getMMDDYYYYDateFromDate(swdate)
            End If
            vals.Add(dateStr)
            ' The description is fitted to exactly 30 characters with space fill.
            vals.Add(CStr(IIf(Me.LiabilityAmount = 0D, Space(30), CoreRoutines.GetFixedLengthString(Me.InvoiceDescriptionL, 30, " "c, True))))
            vals.Add(CoreRoutines.GetFixedLengthString(Me.RollAmount.ToString("#0.00"), 16, " "c, False))
            dateStr = CStr(IIf(Me.RollAmount = 0D, Space(10), getMMDDYYYYDateFromDate(Me.InvoiceDateR)))
            If (String.IsNullOrWhiteSpace(dateStr)) Then
                dateStr = getMMDDYYYYDateFromDate(swdate)
            End If
            vals.Add(dateStr)
            vals.Add(CStr(IIf(Me.RollAmount = 0D, Space(30), CoreRoutines.GetFixedLengthString(Me.InvoiceDescriptionR, 30, " "c, True))))
            vals.Add(_RFU)
            Return vals.Aggregate(String.Empty, Function(current As String, item As String) As String
                                                    Return current & item
                                                End Function
            )

        End Function
    End Class

    ''' <summary>
    ''' One SIZE-wide status record returned for an update, with every field kept as text.
    ''' </summary>
    Public Class PORecordUpdateStatus
        ''' <summary>
        ''' 4+6+4+1+16+10+30+4+30 = 105 characters of fields plus 20 of filler gives 125.
        ''' </summary>
        Public Const SIZE = 125
        Public Property ClientUISeqNo As String 'char(4)
        Public Property PONo As String 'char(6)
        Public Property LineNo As String 'char(4)
        Public Property TransactionType As String 'char(1)
        Public Property AmountPosted As String 'char(16)
        Public Property InvoiceDate As String 'char(10)
        Public Property InvoiceDescription As String 'char(30)
        Public Property PaymentRecordSeqNo As String 'char(4)
        Public Property StatusMessage As String 'char(30)
        Private _RFU As String = Space(20)
        Public ReadOnly Property RFU As String
            Get
                Return _RFU
            End Get
        End Property

        ''' <summary>
        ''' Slices a status by fixed offsets after padding it to SIZE. ClientUISeqNo and PONo keep
        ''' their spaces while the rest are trimmed. On Error Resume Next lets a failing slice leave
        ''' that field Nothing and carry on.
        ''' </summary>
        Public Shared Function Parse(str As String) As PORecordUpdateStatus
            Dim record = New PORecordUpdateStatus()
            On Error Resume Next

            With record
                str = str.PadRight(PORecordUpdateStatus.SIZE)

                .ClientUISeqNo = str.Substring(0, 4)
                .PONo = str.Substring(4, 6)
                .LineNo = Trim(str.Substring(10, 4))
                .TransactionType = Trim(str.Substring(14, 1))
                .AmountPosted = Trim(str.Substring(15, 16))
                .InvoiceDate = Trim(str.Substring(31, 10))
                .InvoiceDescription = Trim(str.Substring(41, 30))
                .PaymentRecordSeqNo = Trim(str.Substring(71, 4))
                .StatusMessage = Trim(str.Substring(75, 30))
            End With

            Return record
        End Function

        ''' <summary>
        ''' True only when the payment record sequence number parses as a number above 0; a status
        ''' made locally with only StatusMessage set is never OK.
        ''' </summary>
        Public ReadOnly Property OK As Boolean
            Get
                Dim payRecSeqNo = New Decimal(0)
                Decimal.TryParse(Me.PaymentRecordSeqNo, payRecSeqNo)
                Return (payRecSeqNo > 0)
            End Get
        End Property

    End Class
    ''' <summary>
    ''' Accumulates statuses across every chunk of one update.
    ''' </summary>
    Public Class PORecordsBatchUpdateResult
        Public Property PORecordUpdateStatusList As New List(Of PORecordUpdateStatus)

        ''' <summary>
        ''' Passes the cached reply and SIZE to SplitRecords, then appends one parsed status per
        ''' piece. It appends instead of replacing, so statuses from earlier chunks stay.
        ''' </summary>
        Public Sub Parse(recs() As String)
            recs = SplitRecords(recs, PORecordUpdateStatus.SIZE, False)
            If (Not recs Is Nothing) Then
                Array.ForEach(recs, Sub(r As String)
                                        Me.PORecordUpdateStatusList.Add(PORecordUpdateStatus.Parse(r))
                                    End Sub)
            End If

        End Sub

        ''' <summary>
        ''' Applies the same test as PORecordUpdateStatus.OK, but with an Integer parse. All over an
        ''' empty list is True, so an update that sent no chunks, or whose chunks all got 03 replies
        ''' with no records, reports success.
        ''' </summary>
        Public ReadOnly Property DidAllSucceed As Boolean
            Get
                Return Me.PORecordUpdateStatusList.All(
                    Function(r As PORecordUpdateStatus) As Boolean
                        Dim paymentRecSeqNo = 0
                        Integer.TryParse(r.PaymentRecordSeqNo, paymentRecSeqNo)
                        Return (paymentRecSeqNo > 0)
                    End Function
                )
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Parsed search reply: the headers in reply order, each holding its own account lines.
    ''' </summary>
    Public Class POSearchResult
        Public Property POHeaders As New List(Of POHeaderRecord)

        ''' <summary>
        ''' Joins the cached pieces into one string and walks it by length prefix: each record
        ''' starts with its own length in four characters, then a one-letter type. An H record
        ''' starts a new header, and an A record is added to the latest header. Any other type, and
        ''' A lines before any header, are skipped. For example, an H of 151 followed by an A of 131
        ''' puts the offsets at 0, 151 and 282.
        ''' </summary>
        Public Shared Function Parse(recs() As String, diNo As String, fy As String) As POSearchResult
            Dim result = New POSearchResult()

            Dim recordLength = 0
            Dim offset = 0
            Dim thisRecord As String = String.Empty
            Dim thisRecordType As String = String.Empty
            Dim lastPOHeaderRecord As POHeaderRecord = Nothing

            Dim str = Join(recs, "")
            If (String.IsNullOrWhiteSpace(str)) Then
                Return result
            End If
            ' When the first prefix is not a number, an empty result comes back; the search
            ' handler still stores it, so the caller sees no error and zero POs.
            If (Not Integer.TryParse(str.Substring(0, 4).Trim(), recordLength)) Then
                Return result
            End If
            Dim ctr = 0

            ' recordLength only starts the loop here, and each pass re-reads it at the current
            ' offset. The loop ends when four or fewer characters remain, or when a prefix is not
            ' a number of at least 5, the smallest length that still reaches the type character.
            Do While (recordLength > 0)
                If (offset + 4 >= str.Length) Then
                    Exit Do
                End If
                ctr += 1
                If (Not Integer.TryParse(str.Substring(offset, 4).Trim(), recordLength) OrElse recordLength < 5) Then
                    Exit Do
                End If
                thisRecord = str.Substring(offset, recordLength)
                thisRecordType = thisRecord.Substring(4, 1)
                If (thisRecordType = "H") Then
                    'Start of a header record 
                    lastPOHeaderRecord = POHeaderRecord.Parse(thisRecord.PadRight(recordLength), diNo, fy)
                    result.POHeaders.Add(lastPOHeaderRecord)
                ElseIf (thisRecordType = "A" AndAlso Not lastPOHeaderRecord Is Nothing) Then
                    'Start of a subordinate Account record
                    lastPOHeaderRecord.AccountRecords.Add(POAccountRecord.Parse(thisRecord.PadRight(recordLength), lastPOHeaderRecord))
                End If

                ' Advancing by the prefix and not by SIZE lets records of any declared length
                ' follow one another.
                offset += recordLength
            Loop

            Return result
        End Function

    End Class

    ''' <summary>
    ''' Result of one search. ErrorOccurred and ErrorMessage are set by GetYearEndMassTransactions
    ''' or its handler, and POSearchResult stays Nothing unless a reply was parsed.
    ''' </summary>
    Public Class EndOfYearMassTransactions
        Public Property ErrorOccurred As Boolean = False
        Public Property ErrorMessage As String = String.Empty
        Public Property POSearchResult As POSearchResult
        Public ReadOnly Property DiNo As String
        Public ReadOnly Property FY As String

        Public Sub New(diNo As String, fy As String)
            _FY = fy
            _DiNo = diNo
        End Sub

        ''' <summary>
        ''' Counts PO headers, not account lines, and returns 0 when nothing was parsed.
        ''' </summary>
        Public ReadOnly Property PORecordCount As Integer
            Get
                If (Me.POSearchResult Is Nothing) Then
                    Return 0
                End If
                Return Me.POSearchResult.POHeaders.Count
            End Get
        End Property

    End Class

#Region "Filter"

    ''' <summary>
    ''' Filter criteria, where blank strings and zero dates mean 'no filter' in ApplyFilters.
    ''' AccountField names a segment id, and AccountFieldValue is the text that segment must equal.
    ''' </summary>
    Public Class POAccountRecordsFilter
        Public Property DateFrom As Date
        Public Property DateTo As Date
        Public Property PONo As String
        Public Property ReqNo As String
        Public Property VendorName As String
        Public Property AccountClass As String
        Public Property AccountField As String
        Public Property AccountFieldValue As String
    End Class

    ''' <summary>
    ''' Builds the choice lists for the filter controls from a set of records; each list starts with
    ''' a single-space entry that stands for no selection.
    ''' </summary>
    Public Class FilterSelectionsViewModel
        ''' <summary>
        ''' The constructor overwrites this with the district passed in; the objDistrict initializer
        ''' only holds until that assignment runs.
        ''' </summary>
        Private ReadOnly _currDistrictRecord As DISTRICT = objDistrict
        Private _records As List(Of POAccountRecord)
        Private _poNumbers As New List(Of String)
        Private _reqNumbers As New List(Of String)
        Private _vendorNames As New List(Of String)
        Private _unFormattedAccountClasses As New List(Of String)
        Private _formattedAccountClasses As New List(Of String)
        Private ReadOnly _accountFields As New List(Of String)
        Private _fieldValuesTable As Dictionary(Of String, List(Of String))
        Public Sub New(dist As DISTRICT, records As List(Of POAccountRecord))
            _records = records
            _currDistrictRecord = dist
            ' Takes the non-blank account field ids and moves a ' ' entry to the front: reversing,
            ' adding ' ' at the end and reversing back turns a, b into ' ', a, b.
            _accountFields = _currDistrictRecord.AcFieldId.Where(Function(af) Not String.IsNullOrWhiteSpace(af)).Reverse().ToList()
            _accountFields.Add(" ")
            _accountFields.Reverse()
            Me.Refresh(_records)
        End Sub

        ''' <summary>
        ''' Builds one list per account field id, the ' ' id included, each starting with ' '. It is
        ''' rebuilt on every Refresh, so values from earlier records do not linger.
        ''' </summary>
        Private Sub InitFieldValuesTable()
            _fieldValuesTable = New Dictionary(Of String, List(Of String))()
            _accountFields.ForEach(Sub(af As String)
                                       _fieldValuesTable.Add(af, New List(Of String)() From {" "})
                                   End Sub
            )
        End Sub

        ''' <summary>
        ''' Rebuilds every choice list from the given records; POAccountRecordsViewModel passes its
        ''' filtered records, so the filters only offer values that still appear.
        ''' </summary>
        Public Sub Refresh(records As List(Of POAccountRecord))
            InitFieldValuesTable()
            _records = records
            If (Not _records Is Nothing AndAlso records.Count > 0) Then

                ' Distinct values are sorted ascending, and the same reverse, add, reverse step
                ' puts ' ' first: PO numbers 000002 and 000001 become ' ', 000001, 000002.
                _poNumbers = _records.Select(Function(r As POAccountRecord) r.PONo).Distinct().OrderBy(Function(r As String) r).Reverse().ToList()
                _poNumbers.Add(" ")
                _poNumbers.Reverse()

                _reqNumbers = _records.Select(Function(r As POAccountRecord) r.ReqNo).Distinct().OrderBy(Function(r As String) r).Reverse().ToList()
                _reqNumbers.Add(" ")
                _reqNumbers.Reverse()

                _vendorNames = _records.Select(Function(r As POAccountRecord) r.VendorName).Distinct().OrderBy(Function(r As String) r).Reverse().ToList()
                _vendorNames.Add(" ")
                _vendorNames.Reverse()

                _formattedAccountClasses = _records.Select(Function(r As POAccountRecord) r.FormattedAccountClassNumber).Distinct().OrderBy(Function(r As String) r).Reverse().ToList()
                _formattedAccountClasses.Add(" ")
                _formattedAccountClasses.Reverse()

                Dim idx = 0
                ' Each distinct raw account class is cut into segments using the district's field
                ' starts and lengths. Starts are 1-based, so a start of 3 reads from index 2.
                _unFormattedAccountClasses = _records.Select(Function(r As POAccountRecord) r.UnFormattedAccountClass).Distinct().ToList()
                _unFormattedAccountClasses.ForEach(
                    Sub(ac As String)
                        idx = 0
                        ' idx advances only for positive starts, so the nth positive start is
                        ' paired with the nth field id and length; a blank account class adds
                        ' nothing.
                        _currDistrictRecord.AcFieldStart.ToList().ForEach(
                            Sub(fs As Integer)
                                If (fs > 0 AndAlso Not String.IsNullOrWhiteSpace(ac)) Then
                                    Dim fieldId = _currDistrictRecord.AcFieldId(idx)
                                    Dim fieldValue = ac.Substring(fs - 1, _currDistrictRecord.AcFieldLen(idx))
                                    ' Each segment value is kept once per field, in first-seen
                                    ' order after the leading ' '.
                                    If (Not _fieldValuesTable(fieldId).Contains(fieldValue)) Then
                                        _fieldValuesTable(fieldId).Add(fieldValue)
                                    End If

                                    idx += 1
                                End If
                            End Sub
                        )
                    End Sub
                )
            Else
                ' With no records every list falls back to just ' '; InitFieldValuesTable has
                ' already reset the field value table above.
                _poNumbers = New List(Of String)() From {" "}
                _reqNumbers = New List(Of String)() From {" "}
                _vendorNames = New List(Of String)() From {" "}
                _formattedAccountClasses = New List(Of String)() From {" "}
            End If
        End Sub

        Public ReadOnly Property PONumbers As List(Of String)
            Get
                Return _poNumbers
            End Get
        End Property

        Public ReadOnly Property ReqNumbers As List(Of String)
            Get
                Return _reqNumbers
            End Get
        End Property

        ''' <summary>
        ''' Holds vendor names, as Refresh builds this list from VendorName.
        ''' </summary>
        Public ReadOnly Property VendorNumbers As List(Of String)
            Get
                Return _vendorNames
            End Get
        End Property

        Public ReadOnly Property FormattedAccountClasses As List(Of String)
            Get
                Return _formattedAccountClasses
            End Get
        End Property

        Public ReadOnly Property AccountFields As List(Of String)
            Get
                Return _accountFields
            End Get
        End Property

        Public ReadOnly Property FieldValuesTable As Dictionary(Of String, List(Of String))
            Get
                Return _fieldValuesTable
            End Get
        End Property

        Public ReadOnly Property Records As List(Of POAccountRecord)
            Get
                Return _records
            End Get
        End Property

        Private _selectedAccountField As String = String.Empty
        Public Property SelectedAccountField As String
            Get
                Return _selectedAccountField
            End Get
            Set(value As String)
                _selectedAccountField = value
            End Set
        End Property

        Private _accountFieldValues As New List(Of String) From {" "}
        ''' <summary>
        ''' Returns a copy of the values for SelectedAccountField, so callers can change the list
        ''' without touching the table. An unset or unknown field gives just ' '.
        ''' </summary>
        Public ReadOnly Property AccountFieldValues As List(Of String)
            Get
                If (_fieldValuesTable.ContainsKey(_selectedAccountField)) Then
                    Return _fieldValuesTable(_selectedAccountField).ToList()
                Else
                    Return New List(Of String) From {" "}
                End If
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Holds the fetched account lines, a working copy that is filtered and sorted, the filter
    ''' criteria, and the choice lists built from that working copy.
    ''' </summary>
    Public Class POAccountRecordsViewModel
        Private ReadOnly _originalRecords As List(Of POAccountRecord)
        Private ReadOnly _currDistrictRecord As DISTRICT = objDistrict
        Private _filteredRecords As List(Of POAccountRecord)
        Private _Filter As New POAccountRecordsFilter
        Private _SelectionsViewModel As FilterSelectionsViewModel

        Public Sub New(originalRecords As List(Of POAccountRecord), dist As DISTRICT)
            _originalRecords = originalRecords
            ' The working list is a separate list, so the sorting and filtering in this class
            ' leave _originalRecords as given.
            _filteredRecords = New List(Of POAccountRecord)(_originalRecords)
            _currDistrictRecord = dist
            _SelectionsViewModel = New FilterSelectionsViewModel(_currDistrictRecord, _filteredRecords)
        End Sub

        Public ReadOnly Property OriginalRecords As List(Of POAccountRecord)
            Get
                Return _originalRecords
            End Get
        End Property

        Public ReadOnly Property FilteredRecords As List(Of POAccountRecord)
            Get
                Return _filteredRecords
            End Get
        End Property

        Public ReadOnly Property Filter As POAccountRecordsFilter
            Get
                Return _Filter
            End Get
        End Property

        Public ReadOnly Property SelectionsViewModel As FilterSelectionsViewModel
            Get
                Return _SelectionsViewModel
            End Get
        End Property

        Public ReadOnly Property Dist As DISTRICT
            Get
                Return _currDistrictRecord
            End Get
        End Property

        ''' <summary>
        ''' Always starts from the original records, so filters do not compound across calls and any
        ''' earlier sorting is lost. Each non-blank criterion narrows the set, all of them combined
        ''' with AND; the date bounds are inclusive and compare against PODateValue.
        ''' </summary>
        Public Sub ApplyFilters()
            Dim result As IEnumerable(Of POAccountRecord) = New List(Of POAccountRecord)(_originalRecords)
            If (Not isZeroDate(Me.Filter.DateFrom)) Then
                result = result.Where(Function(r As POAccountRecord) r.PODateValue >= Me.Filter.DateFrom)
            End If

            If (Not isZeroDate(Me.Filter.DateTo)) Then
                result = result.Where(Function(r As POAccountRecord) r.PODateValue <= Me.Filter.DateTo)
            End If

            If (Not String.IsNullOrWhiteSpace(Me.Filter.PONo)) Then
                result = result.Where(Function(r As POAccountRecord) r.PONo = Me.Filter.PONo)
            End If

            If (Not String.IsNullOrWhiteSpace(Me.Filter.ReqNo)) Then
                result = result.Where(Function(r As POAccountRecord) r.ReqNo = Me.Filter.ReqNo)
            End If

            If (Not String.IsNullOrWhiteSpace(Me.Filter.VendorName)) Then
                result = result.Where(Function(r As POAccountRecord) r.VendorName = Me.Filter.VendorName)
            End If

            If (Not String.IsNullOrWhiteSpace(Me.Filter.AccountClass)) Then
                result = result.Where(Function(r As POAccountRecord) r.FormattedAccountClassNumber = Me.Filter.AccountClass)
            End If

            ' Only AccountFieldValue is checked for blank. For an AccountField not found in
            ' AcFieldId, CompareAccountFieldValue returns False, which removes every record.
            If (Not String.IsNullOrWhiteSpace(Me.Filter.AccountFieldValue)) Then
                result = result.Where(
                    Function(r As POAccountRecord) _
                    CompareAccountFieldValue(r.UnFormattedAccountClass, Filter.AccountField, Filter.AccountFieldValue)
                )
            End If

            ' ToList runs the deferred Where chain once, here, reading the Filter values as they
            ' stand at this point.
            _filteredRecords = result.ToList()
            Me.SelectionsViewModel.Refresh(_filteredRecords)
        End Sub

        ''' <summary>
        ''' Sorts the working list by a POAccountRecord property found by name, ignoring case.
        ''' propertyType picks the conversion: String as is, Date through CDate, and any other type
        ''' through CDec. So a numeric sort of text amounts such as '10' and '9' orders them by
        ''' value, 9 first.
        ''' </summary>
        Public Sub ApplySorting(propertyName As String, propertyType As Type, Optional isDescending As Boolean = False)
            Dim descriptor = TypeDescriptor.GetProperties(GetType(POAccountRecord)).Find(propertyName, True)
            If (isDescending) Then
                _filteredRecords = _filteredRecords.OrderByDescending(Function(r As POAccountRecord) GetPropertyValue(descriptor, propertyType, r)).ToList()
            Else
                _filteredRecords = _filteredRecords.OrderBy(Function(r As POAccountRecord) GetPropertyValue(descriptor, propertyType, r)).ToList()
            End If

            Me.SelectionsViewModel.Refresh(_filteredRecords)
        End Sub

        ''' <summary>
        ''' The secondary key is always ascending, even when the primary is descending; an unknown
        ''' secondary name falls back to the primary property.
        ''' </summary>
        Public Sub ApplySorting(propertyName As String, secondaryPropertyName As String, propertyType As Type, secondaryPropertyType As Type, Optional isDescending As Boolean = False)
            Dim descriptor = TypeDescriptor.GetProperties(GetType(POAccountRecord)).Find(propertyName, True)
            Dim secondaryDescriptor = TypeDescriptor.GetProperties(GetType(POAccountRecord)).Find(secondaryPropertyName, True)
            If (secondaryDescriptor Is Nothing) Then
                secondaryDescriptor = descriptor
            End If
            If (isDescending) Then
                _filteredRecords = _filteredRecords.OrderByDescending(Function(r As POAccountRecord) GetPropertyValue(descriptor, propertyType, r)) _
                    .ThenBy(Function(r As POAccountRecord) GetPropertyValue(secondaryDescriptor, secondaryPropertyType, r)).ToList()
            Else
                _filteredRecords = _filteredRecords.OrderBy(Function(r As POAccountRecord) GetPropertyValue(descriptor, propertyType, r)) _
                    .ThenBy(Function(r As POAccountRecord) GetPropertyValue(secondaryDescriptor, secondaryPropertyType, r)).ToList()
            End If

            Me.SelectionsViewModel.Refresh(_filteredRecords)
        End Sub

        ''' <summary>
        ''' The Shared versions sort a given list the same way and return a new sorted list, without
        ''' touching any view model or choice list.
        ''' </summary>
        Public Shared Function ApplySorting(records As List(Of POAccountRecord), propertyName As String, propertyType As Type, Optional isDescending As Boolean = False) As List(Of POAccountRecord)
            Dim descriptor = TypeDescriptor.GetProperties(GetType(POAccountRecord)).Find(propertyName, True)
            If (isDescending) Then
                records = records.OrderByDescending(Function(r As POAccountRecord) GetPropertyValue(descriptor, propertyType, r)).ToList()
            Else
                records = records.OrderBy(Function(r As POAccountRecord) GetPropertyValue(descriptor, propertyType, r)).ToList()
            End If
            Return records
        End Function

        Public Shared Function ApplySorting(records As List(Of POAccountRecord), propertyName As String, secondaryPropertyName As String, propertyType As Type, secondaryPropertyType As Type, Optional isDescending As Boolean = False) As List(Of POAccountRecord)
            Dim descriptor = TypeDescriptor.GetProperties(GetType(POAccountRecord)).Find(propertyName, True)
            Dim secondaryDescriptor = TypeDescriptor.GetProperties(GetType(POAccountRecord)).Find(secondaryPropertyName, True)
            If (secondaryDescriptor Is Nothing) Then
                secondaryDescriptor = descriptor
            End If
            If (isDescending) Then
                records = records.OrderByDescending(Function(r As POAccountRecord) GetPropertyValue(descriptor, propertyType, r)) _
                    .ThenBy(Function(r As POAccountRecord) GetPropertyValue(secondaryDescriptor, secondaryPropertyType, r)).ToList()
            Else
                records = records.OrderBy(Function(r As POAccountRecord) GetPropertyValue(descriptor, propertyType, r)) _
                    .ThenBy(Function(r As POAccountRecord) GetPropertyValue(secondaryDescriptor, secondaryPropertyType, r)).ToList()
            End If
            Return records
        End Function

        ''' <summary>
        ''' Generic form with the same conversions, cast to T; a failed conversion returns the
        ''' default of T.
        ''' </summary>
        Private Overloads Function GetPropertyValue(Of T)(descriptor As PropertyDescriptor, propertyType As Type, obj As Object) As T
            Dim result As T = Nothing
            Try

                If (propertyType Is GetType(String)) Then
                    result = CType(descriptor.GetValue(obj), T)
                ElseIf (propertyType Is GetType(Date)) Then
                    result = CType(CObj(CDate(descriptor.GetValue(obj))), T)
                Else
                    result = CType(CObj(CDec(descriptor.GetValue(obj))), T)
                End If
            Catch ex As Exception

            End Try
            Return result
        End Function

        ''' <summary>
        ''' A value that fails to convert comes back as Nothing instead of throwing, and sorts
        ''' before every other value.
        ''' </summary>
        Private Shared Overloads Function GetPropertyValue(descriptor As PropertyDescriptor, propertyType As Type, obj As Object) As Object
            Dim result As Object = Nothing
            Try

                If (propertyType Is GetType(String)) Then
                    result = TryCast(descriptor.GetValue(obj), String)
                ElseIf (propertyType Is GetType(Date)) Then
                    result = CDate(descriptor.GetValue(obj))
                Else
                    result = CDec(descriptor.GetValue(obj))
                End If
            Catch ex As Exception

            End Try
            Return result
        End Function

        ''' <summary>
        ''' Finds the field id's index in AcFieldId and compares the segment of the raw account
        ''' class at that index's 1-based start and length. An unknown field gives False. When the
        ''' class is too short for the segment, On Error Resume Next leaves the segment Nothing,
        ''' which cannot equal the non-blank value ApplyFilters passes, so that also gives False.
        ''' </summary>
        Private Function CompareAccountFieldValue(unformattedAcctClass As String, acctField As String, fieldValue As String) As Boolean
            On Error Resume Next
            Dim result = False
            Dim idx = Array.IndexOf(_currDistrictRecord.AcFieldId, acctField)
            If (idx < 0) Then
                Return result
            End If
            Dim fieldValueRec = unformattedAcctClass.Substring(_currDistrictRecord.AcFieldStart(idx) - 1, _currDistrictRecord.AcFieldLen(idx))
            result = (fieldValueRec = fieldValue)

            Return result
        End Function

        ''' <summary>
        ''' Restores the full working list but leaves Filter as set, so the next ApplyFilters
        ''' applies those criteria again.
        ''' </summary>
        Public Sub ClearFilters()
            _filteredRecords = New List(Of POAccountRecord)(_originalRecords)
            Me.SelectionsViewModel.Refresh(_filteredRecords)
        End Sub

    End Class

#End Region

#End Region

#Region "Update Year End PO Records"

    ''' <summary>
    ''' Sends the update in chunks of at most 53 records, one at a time. Each chunk waits until its
    ''' reply handler or HandleTimeout clears _IsProcessing before the next is sent, and the
    ''' statuses of every reply go into one shared result, which is returned. If the server is busy
    ''' and waiting is not allowed, a result holding a single message status comes back instead.
    ''' </summary>
    Public Shared Function UpdateYearEndMassTransactions(parms As EndOfYearMassTransactionsUpdateParms) As PORecordsBatchUpdateResult
        ' Uses the application's main socket proxy; the search, by contrast, takes its socket from
        ' the caller.
        Dim socket As TELTANORSocketProxy = EntryPoint._MySocketProxy
        Dim callName = "UpdateYearEndMassTransactions GLD.AP.GENERAL.10.12.00"
        If (EntryPoint.__ServerCallInProgress) Then
            ' As in GetYearEndMassTransactions, a call started while this manager's own call waits
            ' gives up. Its one status marks the update as not done, so the caller does not take it
            ' as saved.
            If (DontWaitForServer OrElse _IsProcessing) Then
                Dim busyResult = New PORecordsBatchUpdateResult()
                busyResult.PORecordUpdateStatusList.Add(New PORecordUpdateStatus() With {.StatusMessage = "A server call is already in progress."})
                Return busyResult
            End If
            ServerCallInProgressLogger(callName & " waiting for an in-progress server call to complete", False, True)
            Do While EntryPoint.__ServerCallInProgress
                Application.DoEvents()
            Loop
            ServerCallInProgressLogger(callName & " is OK to continue", False, True)
        End If
        EntryPoint.__ServerCallInProgress = True
        ServerCallInProgressLogger(callName, True, False)
        Try
            EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
            EntryPoint._SCB.ResetRecords()
            EntryPoint._SCB.SuppressStatus = True
            AddHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf ProcessUpdateYearEndMassTransactions
            AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
            _IsProcessing = True
            _updateYearEndMassTransactionsResult = New PORecordsBatchUpdateResult()
            Dim taskInfo = New ServerTaskInfo("GLD", "AP", "GENERAL")
            Dim commandData = String.Empty
            ' For 120 records this gives three chunks, announced as 'Sending Batch 1 of 3' through
            ' '3 of 3'. No records give no chunks, no command and an empty status list.
            Dim chunks = parms.GetDataChunks()
            Dim batchCount = chunks.Count
            Dim batchNo = 0
            chunks.ForEach(
                Sub(p As EndOfYearMassTransactionsUpdateParms)
                    commandData = p.ToString()
                    batchNo += 1
                    OnNotifyBatchSent("Sending Batch " & batchNo.ToString() & " of " & batchCount.ToString())
                    ' Lets the progress listener's UI update before the send and the wait loop
                    ' below.
                    Application.DoEvents()
                    ' Set again before each send, because the handler of the previous chunk
                    ' cleared it.
                    _IsProcessing = True
                    socket.SendCommand(taskInfo, New ServerCommandInfo(taskInfo, "10", "12", "00", "N", commandData))
                    Do While _IsProcessing
                        Application.DoEvents()
                    Loop
                End Sub
            )
        Catch ex As Exception
            ' An exception leaves ForEach, so the remaining chunks are not sent. It is recorded as
            ' one status with no sequence number, which turns DidAllSucceed False.
            If (Not _updateYearEndMassTransactionsResult Is Nothing) Then
                _updateYearEndMassTransactionsResult.PORecordUpdateStatusList.Add(New PORecordUpdateStatus() With {.StatusMessage = ex.Message})
            End If
        Finally
            EntryPoint.__ServerCallInProgress = False
            ServerCallInProgressLogger(callName, False, False)
        End Try
        ' Handlers are removed only after the last chunk, so ProcessUpdateYearEndMassTransactions
        ' stays attached between chunks.
        Try
            RemoveHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf ProcessUpdateYearEndMassTransactions
            RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch ex As Exception
        End Try
        Return _updateYearEndMassTransactionsResult
    End Function

    ''' <summary>
    ''' Acts only on replies of the update task: it appends parsed statuses on 03 and a message
    ''' status on 04. Its Finally always clears _IsProcessing, which releases the chunk loop for the
    ''' next send. It does not detach itself, so it stays attached across chunks until
    ''' UpdateYearEndMassTransactions removes it.
    ''' </summary>
    Friend Shared Sub ProcessUpdateYearEndMassTransactions(sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, strInfo As String, ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
        Dim taskId = "GLD.AP.GENERAL.10.12"
        If (Trim(MH.strTask_App) & "." & Trim(MH.strTask_Module) & "." & Trim(MH.strTask_Task) & "." & MH.strCmd & "." & MH.strOption = taskId) Then
            RemoveHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf ProcessGetYearEndMassTransactions
            Try
                Select Case MH.strStatus
                    Case "03"
                        Dim recs = EntryPoint._SCB.Records
                        ' A 03 reply with no cached records adds no status, so the lines of that
                        ' chunk are simply absent from the list.
                        If (recs Is Nothing OrElse recs(0) Is Nothing) Then
                            _IsProcessing = False
                            Return
                        End If
                        _updateYearEndMassTransactionsResult.Parse(recs)
                    ' A chunk answered with "04" adds one status carrying the server message and no
                    ' payment record sequence number. Its lines are therefore absent from
                    ' PORecordUpdateStatusList, and that status marks the batch as failed.
                    Case "04"
                        _updateYearEndMassTransactionsResult.PORecordUpdateStatusList.Add(New PORecordUpdateStatus() With {.StatusMessage = Trim(strInfo)})
                        _IsProcessing = False
                End Select
            Catch ex As Exception
            Finally
                _IsProcessing = False
            End Try
        End If
    End Sub

#End Region

#Region "POAttachmentInfo"
    ''' <summary>
    ''' Access flags and attachment counts for three attachment groups.
    ''' </summary>
    Public Class POAttachmentInfo

        Public Property HasPOAccess As Boolean
        Public Property HasREQAccess As Boolean
        Public Property HasPMAccess As Boolean

        Public Property POAttachmentCount As Integer
        Public Property REQAttachmentCount As Integer
        Public Property PMAttachmentCount As Integer

        ''' <summary>
        ''' True when any one of the three access flags is set.
        ''' </summary>
        Public ReadOnly Property HasAttachmentsAccess As Boolean
            Get
                Return (Me.HasPOAccess OrElse HasREQAccess OrElse HasPMAccess)
            End Get
        End Property

        Public ReadOnly Property TotalAttachmentCount As Integer
            Get
                Return Me.POAttachmentCount + Me.REQAttachmentCount + Me.PMAttachmentCount
            End Get
        End Property

    End Class

#End Region

#Region "AttachmentItemInfo"
    Public Structure AttachmentItemInfo
        Public Dist As String
        Public FY As String
        Public Id As String
        Public Key As String
        Public FileType As String
        Public AttachmentIdx As Integer
        Public Docype As AttachmentDocType
        Public MenuName As String
        Public MenuText As String

        ''' <summary>
        ''' Me.New() zeroes every field first, so FileType stays Nothing, while Key is set to an
        ''' empty string.
        ''' </summary>
        Public Sub New(dist As String, fy As String, id As String, attachmentIdx As Integer, docType As AttachmentDocType, menuName As String, menuText As String)
            Me.New()
            Me.Dist = dist
            Me.FY = fy
            Me.Id = id
            Me.AttachmentIdx = attachmentIdx
            Me.Docype = docType
            Me.MenuName = menuName
            Me.MenuText = menuText
            Me.Key = ""
        End Sub

    End Structure

#End Region

End Class
