' Builds fixed-width request strings for travel claim, payables header and vendor lookups, sends
' them as server commands through a socket proxy, and turns the fixed-width replies into objects.
' Each public shared function formats its parameter object with ToString and claims the shared
' server-call gate. It then attaches a reply handler to the shared callback object _SCB, sends the
' command and pumps the Windows message loop until that handler or HandleTimeout clears the shared
' _IsSearching and _IsProcessing flags. Handlers match the reply's task, command and option text,
' parse the cached records into a shared result field, and the function returns that field.
' Because the flags, handlers and results are all shared, one call must finish before the next
' starts, and the next call of the same kind replaces a result.
Option Compare Binary
Option Explicit On
Option Strict On

Imports System.Text
Imports TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures
Imports TELTANORSystem.Databases.GLDSYS
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORNetBase.CoreRoutines
Imports TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy

Public Class TCManager

    ' Searches

    Public Class TravelClaimParms

        ''' <summary>
        ''' Fixed-width search request for travel claims. SIZE is used only as the StringBuilder's
        ''' starting capacity in ToString; the length of the string produced is set by the widths
        ''' appended there.
        ''' </summary>
        Public Shared ReadOnly SIZE As Integer = 229

        ''' <summary>
        ''' Lays the search fields end to end at fixed widths. Ranges come as From/To pairs. A blank
        ''' text bound or a zero date goes out as spaces of the field's width, so every later field
        ''' keeps its position. Offsets: district 0-1, year 2-3, claim number range 4-9 and 10-15,
        ''' batch range 16-19 and 20-23, vendor range 24-29 and 30-35.
        ''' </summary>
        Public Overrides Function ToString() As String

            Dim theReturnedString As New System.Text.StringBuilder(SIZE)
            With theReturnedString

                ' District and year have no blank check, so they always go through
                ' GetFixedLengthString with '0' as the fill and are never replaced by spaces here,
                ' unlike the range bounds below.
                .Append(GetFixedLengthString(_district, 2, "0"c, False))
                .Append(GetFixedLengthString(_year, 2, "0"c, False))

                ' VB's Trim function returns an empty string for Nothing, so Nothing, "" and "   "
                ' all take the blank branch and produce six spaces instead of being filled with
                ' '0'.
                If String.IsNullOrEmpty(Trim(_TCNumberFrom)) Then
                    .Append(Space(6))
                Else
                    .Append(GetFixedLengthString(_TCNumberFrom, 6, "0"c, False))
                End If

                If String.IsNullOrEmpty(Trim(_TCNumberTo)) Then
                    .Append(Space(6))
                Else
                    .Append(GetFixedLengthString(_TCNumberTo, 6, "0"c, False))
                End If

                If String.IsNullOrEmpty(Trim(_batchNumberFrom)) Then
                    .Append(Space(4))
                Else
                    .Append(GetFixedLengthString(_batchNumberFrom, 4, "0"c, False))
                End If

                If String.IsNullOrEmpty(Trim(_batchNumberTo)) Then
                    .Append(Space(4))
                Else
                    .Append(GetFixedLengthString(_batchNumberTo, 4, "0"c, False))
                End If

                If String.IsNullOrEmpty(Trim(_vendorNumberFrom)) Then
                    .Append(Space(6))
                Else
                    .Append(GetFixedLengthString(_vendorNumberFrom, 6, "0"c, False))
                End If

                If String.IsNullOrEmpty(Trim(_vendorNumberTo)) Then
                    .Append(Space(6))
                Else
                    .Append(GetFixedLengthString(_vendorNumberTo, 6, "0"c, False))
                End If

                ' Thirty spaces fill characters 36-65 between the vendor range and the
                ' description; removing or resizing any filler block shifts every field after it.
                .Append(Space(30))

                ' The description is always passed to GetFixedLengthString with a space fill and
                ' occupies characters 66-95; it has no blank branch of its own.
                .Append(GetFixedLengthString(_TCDescription, 30, " "c, True))

                ' Each date bound becomes 8 characters from getCCYYMMDDStringFromDate, or 8 spaces
                ' when isZeroDate holds for it; the entered-date range takes characters 96-103 and
                ' 104-111.
                If isZeroDate(_TCDateEnteredFrom) Then
                    .Append(Space(8))
                Else
                    .Append(GetFixedLengthString(getCCYYMMDDStringFromDate(_TCDateEnteredFrom), 8, "0"c, False))
                End If

                If isZeroDate(_TCDateEnteredTo) Then
                    .Append(Space(8))
                Else
                    .Append(GetFixedLengthString(getCCYYMMDDStringFromDate(_TCDateEnteredTo), 8, "0"c, False))
                End If

                ' Thirty-two filler spaces at 112-143 separate the entered-date range from the
                ' paid-date range at 144-151 and 152-159.
                .Append(Space(32))

                If isZeroDate(_TCDatePaidFrom) Then
                    .Append(Space(8))
                Else
                    .Append(GetFixedLengthString(getCCYYMMDDStringFromDate(_TCDatePaidFrom), 8, "0"c, False))
                End If

                If isZeroDate(_TCDatePaidTo) Then
                    .Append(Space(8))
                Else
                    .Append(GetFixedLengthString(getCCYYMMDDStringFromDate(_TCDatePaidTo), 8, "0"c, False))
                End If

                ' Two 8-character blocks of spaces, 160-175, are written regardless of any
                ' property of this object and come before the audit ID at 176-183.
                .Append(Space(8))

                .Append(Space(8))

                .Append(GetFixedLengthString(_auditID, 8, " "c, True))

                ' The unpaid-only flag is one character at 184: "Y" when set, a space otherwise;
                ' "N" is never sent.
                If _unpaidOnlyFlag Then
                    .Append("Y")
                Else
                    .Append(Space(1))
                End If

                ' Appended without padding: Nothing goes out as a space, and a value of any
                ' length other than one character shifts every field after it.
                .Append(If(_mileage, Space(1)))

                ' With a one-character mileage value the payment-due range sits at 186-193 and
                ' 194-201.
                If isZeroDate(_TCPaymentDueFrom) Then
                    .Append(Space(8))
                Else
                    .Append(GetFixedLengthString(getCCYYMMDDStringFromDate(_TCPaymentDueFrom), 8, "0"c, False))
                End If

                If isZeroDate(_TCPaymentDueTo) Then
                    .Append(Space(8))
                Else
                    .Append(GetFixedLengthString(getCCYYMMDDStringFromDate(_TCPaymentDueTo), 8, "0"c, False))
                End If

                ' Thirty-six trailing spaces close the request after the payment-due range.
                .Append(Space(36))

            End With

            Return theReturnedString.ToString()


        End Function

        Private _district As String
        Property District() As String
            Get
                Return _district
            End Get
            Set(ByVal value As String)
                _district = value
            End Set
        End Property


        Private _year As String
        Property Year() As String
            Get
                Return _year
            End Get
            Set(ByVal value As String)
                _year = value
            End Set
        End Property

        Private _TCNumberFrom As String
        Property TCNumberFrom As String
            Get
                Return _TCNumberFrom
            End Get
            Set(ByVal value As String)
                _TCNumberFrom = value
            End Set
        End Property

        Private _TCNumberTo As String
        Property TCNumberTo As String
            Get
                Return _TCNumberTo
            End Get
            Set(ByVal value As String)
                _TCNumberTo = value
            End Set
        End Property

        Private _vendorNumberFrom As String
        Property VendorNumberFrom As String
            Get
                Return _vendorNumberFrom
            End Get
            Set(ByVal value As String)
                _vendorNumberFrom = value
            End Set
        End Property

        Private _vendorNumberTo As String
        Property VendorNumberTo() As String
            Get
                Return _vendorNumberTo
            End Get
            Set(ByVal value As String)
                _vendorNumberTo = value
            End Set
        End Property

        Private _batchNumberFrom As String
        Property BatchNumberFrom As String
            Get
                Return _batchNumberFrom
            End Get
            Set(ByVal value As String)
                _batchNumberFrom = value
            End Set
        End Property

        Private _batchNumberTo As String
        Property BatchNumberTo As String
            Get
                Return _batchNumberTo
            End Get
            Set(ByVal value As String)
                _batchNumberTo = value
            End Set
        End Property

        Private _TCDescription As String
        Property TCdescription() As String
            Get
                Return _TCDescription
            End Get
            Set(ByVal value As String)
                _TCDescription = value
            End Set
        End Property

        Private _mileage As String
        Public Property Mileage As String
            Get
                Return _mileage
            End Get
            Set(value As String)
                _mileage = value
            End Set
        End Property

        Private _TCInvoiceDateFrom As Date
        Property TCInvoiceDateFrom() As Date
            Get
                Return _TCInvoiceDateFrom
            End Get
            Set(ByVal value As Date)
                _TCInvoiceDateFrom = value
            End Set
        End Property

        Private _TCInvoiceDateTo As Date
        Property TCInvoiceDateTo() As Date
            Get
                Return _TCInvoiceDateTo
            End Get
            Set(ByVal value As Date)
                _TCInvoiceDateTo = value
            End Set
        End Property

        Private _TCDateEnteredFrom As Date
        Property TCDateEnteredFrom() As Date
            Get
                Return _TCDateEnteredFrom
            End Get
            Set(ByVal value As Date)
                _TCDateEnteredFrom = value
            End Set
        End Property

        Private _TCDateEnteredTo As Date
        Property TCDateEnteredTo() As Date
            Get
                Return _TCDateEnteredTo
            End Get
            Set(ByVal value As Date)
                _TCDateEnteredTo = value
            End Set
        End Property

        Private _unpaidOnlyFlag As Boolean
        Property UnpaidOnlyFlag() As Boolean
            Get
                Return _unpaidOnlyFlag
            End Get
            Set(ByVal value As Boolean)
                _unpaidOnlyFlag = value
            End Set
        End Property

        Private _TCDatePaidFrom As Date
        Property TCDatePaidFrom() As Date
            Get
                Return _TCDatePaidFrom
            End Get
            Set(ByVal value As Date)
                _TCDatePaidFrom = value
            End Set
        End Property

        Private _TCDatePaidTo As Date
        Property TCDatePaidTo() As Date
            Get
                Return _TCDatePaidTo
            End Get
            Set(ByVal value As Date)
                _TCDatePaidTo = value
            End Set
        End Property

        Private _auditDate As Date
        Property AuditDate As Date
            Get
                Return _auditDate
            End Get
            Set(value As Date)
                _auditDate = value
            End Set
        End Property

        Private _auditID As String
        Property AuditID As String
            Get
                Return _auditID
            End Get
            Set(value As String)
                _auditID = value
            End Set
        End Property

        Private _TCPaymentDueFrom As Date
        Property TCPaymentDueFrom As Date
            Get
                Return _TCPaymentDueFrom
            End Get
            Set(value As Date)
                _TCPaymentDueFrom = value
            End Set
        End Property

        Private _TCPaymentDueTo As Date
        Property TCPaymentDueTo As Date
            Get
                Return _TCPaymentDueTo
            End Get
            Set(value As Date)
                _TCPaymentDueTo = value
            End Set
        End Property

        Private _rfu As String
    End Class

    ''' <summary>
    ''' One travel claim row read back from the search reply. Only FromString fills it, writing the
    ''' private fields directly; the property setters let a caller change a row afterwards.
    ''' </summary>
    Public Class TravelClaimResult
        ''' <summary>
        ''' SIZE is both the minimum length FromString accepts and the record width ProcessTCSearch
        ''' passes to SplitRecords; the last field read ends at character 135, so 136 is the
        ''' smallest record that holds it.
        ''' </summary>
        Public Shared ReadOnly SIZE As Integer = 136

        Private _district As String
        Property District() As String
            Get
                Return _district
            End Get
            Set(ByVal value As String)
                _district = value
            End Set
        End Property


        Private _year As String
        Property Year() As String
            Get
                Return _year
            End Get
            Set(ByVal value As String)
                _year = value
            End Set
        End Property

        Private _TCNumber As String
        Property TCNumber As String
            Get
                Return _TCNumber
            End Get
            Set(ByVal value As String)
                _TCNumber = value
            End Set
        End Property


        Private _description As String
        Property Description() As String
            Get
                Return _description
            End Get
            Set(ByVal value As String)
                _description = value
            End Set
        End Property

        Private _vendorNumber As String
        Property VendorNumber() As String
            Get
                Return _vendorNumber
            End Get
            Set(ByVal value As String)
                _vendorNumber = value
            End Set
        End Property

        Private _vendorAddressNumber As String
        Property VendorAddressNumber() As String
            Get
                Return _vendorAddressNumber
            End Get
            Set(ByVal value As String)
                _vendorAddressNumber = value
            End Set
        End Property

        Private _vendorName As String
        Property VendorName() As String
            Get
                Return _vendorName
            End Get
            Set(ByVal value As String)
                _vendorName = value
            End Set
        End Property

        Private _batchNumber As String
        Property BatchNumber() As String
            Get
                Return _batchNumber
            End Get
            Set(ByVal value As String)
                _batchNumber = value
            End Set
        End Property

        Private _TCInvoiceDate As Date
        Property TCInvoiceDate() As Date
            Get
                Return _TCInvoiceDate
            End Get
            Set(ByVal value As Date)
                _TCInvoiceDate = value
            End Set
        End Property


        Private _TCDateEntered As Date
        Property TCDateEntered() As Date
            Get
                Return _TCDateEntered
            End Get
            Set(ByVal value As Date)
                _TCDateEntered = value
            End Set
        End Property

        Private _TCDatePaid As Date
        Property TCDatePaid() As Date
            Get
                Return _TCDatePaid
            End Get
            Set(ByVal value As Date)
                _TCDatePaid = value
            End Set
        End Property

        Private _warrantNumber As String
        Property WarrantNumber() As String
            Get
                Return _warrantNumber
            End Get
            Set(ByVal value As String)
                _warrantNumber = value
            End Set
        End Property

        Private _mileage As String
        Property Mileage() As String
            Get
                Return _mileage
            End Get
            Set(ByVal value As String)
                _mileage = value
            End Set
        End Property

        Private _auditID As String
        Property AuditID() As String
            Get
                Return _auditID
            End Get
            Set(ByVal value As String)
                _auditID = value
            End Set
        End Property

        Private _auditDate As Date
        Property AuditDate() As Date
            Get
                Return _auditDate
            End Get
            Set(ByVal value As Date)
                _auditDate = value
            End Set
        End Property

        Private _TCPaymentDue As Date
        Property TCPaymentDue() As Date
            Get
                Return _TCPaymentDue
            End Get
            Set(ByVal value As Date)
                _TCPaymentDue = value
            End Set
        End Property

        ''' <summary>
        ''' Cuts one reply record into fields at fixed offsets. Nothing, an empty string or anything
        ''' shorter than SIZE returns Nothing; longer input is accepted and characters past 135 are
        ''' ignored. Text fields are not trimmed, so a description comes back as 30 characters
        ''' including any padding.
        ''' </summary>
        Public Shared Function FromString(theString As String) As TravelClaimResult

            If String.IsNullOrEmpty(theString) Then
                Return Nothing
            End If

            If theString.Length < TravelClaimResult.SIZE Then
                Return Nothing
            End If

            Dim theTravelClaim As New TravelClaimResult

            ' Any exception while parsing, such as a date getDateFromCCYYMMDDString cannot read,
            ' is swallowed. Fields assigned before the failure keep their values, the rest keep
            ' their defaults, and the partly filled object is still returned rather than Nothing.
            Try
                With theTravelClaim
                    ._district = theString.Substring(0, 2)
                    ._year = theString.Substring(2, 2)
                    ._TCNumber = theString.Substring(4, 6)
                    ._TCDateEntered = getDateFromCCYYMMDDString(theString.Substring(10, 8))
                    ._TCInvoiceDate = getDateFromCCYYMMDDString(theString.Substring(18, 8))
                    ._TCDatePaid = getDateFromCCYYMMDDString(theString.Substring(26, 8))
                    ._warrantNumber = theString.Substring(34, 8)
                    ._description = theString.Substring(42, 30)
                    ._vendorNumber = theString.Substring(72, 6)
                    ._vendorAddressNumber = theString.Substring(78, 2)
                    ._vendorName = theString.Substring(80, 30)
                    ._batchNumber = theString.Substring(110, 4)
                    ' Mileage is the single character at offset 115; an "M" is reported as "Y",
                    ' while any other character, including a space, passes through unchanged.
                    ._mileage = theString.Substring(115, 1)
                    If ._mileage = "M" Then
                        ._mileage = "Y"
                    End If
                    ._auditID = theString.Substring(116, 4)
                    ._auditDate = getDateFromCCYYMMDDString(theString.Substring(120, 8))
                    ._TCPaymentDue = getDateFromCCYYMMDDString(theString.Substring(128, 8))
                End With
            Catch ex As Exception
            End Try

            Return theTravelClaim
        End Function

    End Class

    ''' <summary>
    ''' Runs a travel claim search and returns one TravelClaimResult per reply record. It blocks the
    ''' caller while keeping the UI responsive through Application.DoEvents. It returns Nothing when
    ''' the gate refuses the call, when the reply has no records or when the server times out. An
    ''' array entry can itself be Nothing if its record was shorter than TravelClaimResult.SIZE.
    ''' </summary>
    Protected Friend Overloads Shared Function TravelClaims( _
            ByRef SearchSocket As TELTANORSocketProxy, _
            ByVal Spec As TravelClaimParms) As TravelClaimResult()

        Dim theString As String = Spec.ToString()

        Dim calledBy As String = "TCManager.TravelClaims GLD.AP.GENERAL.04.05.00"
        ' All commands share one callback object, one pair of wait flags and shared result fields,
        ' so only one server call may be open at a time. With DontWaitForServer set, or while this
        ' manager's own call is the one waiting, the method returns Nothing without sending.
        ' Otherwise it pumps the message loop until the other call ends.
        If __ServerCallInProgress Then
            If DontWaitForServer OrElse _IsSearching OrElse _IsProcessing Then
                Return Nothing
            Else
                ServerCallInProgressLogger(calledBy & " waiting for an in-progress server call to complete", False, True)
                While __ServerCallInProgress
                    Application.DoEvents()
                End While
                ServerCallInProgressLogger(calledBy & " is OK to continue", False, True)
            End If
        End If
        ' The gate flag is raised before any handler is attached, so code that checks it from
        ' inside the DoEvents loops below sees a call in progress and either waits or returns
        ' Nothing.
        __ServerCallInProgress = True
        ServerCallInProgressLogger(calledBy, True, False)

        ' Records are cached and the cache cleared before sending, so ProcessTCSearch reads only
        ' this reply's records from _SCB.Records.
        _SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
        _SCB.ResetRecords()
        _SCB.SuppressStatus = True
        ' ProcessTCSearch or HandleTimeout detaches the receive handler, which is why only the
        ' timeout handler is removed at the end of this function.
        AddHandler _SCB.NotifyReceiveComplete, AddressOf ProcessTCSearch
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

        ' The flag is raised and the old result cleared before sending, so a search whose reply
        ' holds no records returns Nothing rather than the previous search's array.
        _IsSearching = True
        _TravelClaimsResult = Nothing

        ' The fixed-width request built from Spec is carried as the command's data under task
        ' GLD.AP.GENERAL with command "04", option "05" and sub-option "00".
        Dim theTask As New ServerTaskInfo("GLD", "AP", "GENERAL")
        SearchSocket.SendCommand(theTask, _
                                 New ServerCommandInfo( _
                                 theTask, _
                                 "04", "05", "00", "N", theString))

        ' The first wait ends when the matching reply arrives or the server times out; the second
        ' lasts while ProcessTCSearch is still parsing. The handler raises _IsProcessing before
        ' lowering _IsSearching, so both are never false together before the parse ends.
        While _IsSearching
            Application.DoEvents()
        End While

        While _IsProcessing
            Application.DoEvents()
        End While

        ' The gate is cleared only after both waits, so a caller waiting in another gate loop
        ' continues only once the result field is complete.
        RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        __ServerCallInProgress = False
        ServerCallInProgressLogger(calledBy, False, False)

        ' The returned array is the shared field itself; the next search sets the field to Nothing
        ' and builds a new array with ReDim, leaving an array already returned as it was.
        Return _TravelClaimsResult
    End Function

    ''' <summary>
    ''' These flags are shared by every command here. _IsSearching is true from sending until a
    ''' matching reply arrives, and _IsProcessing while a handler parses it, or for the whole
    ''' add-payables call.
    ''' </summary>
    Private Shared _IsSearching As Boolean
    Private Shared _IsProcessing As Boolean
    ''' <summary>
    ''' Last travel claim search result; Nothing until a reply with records has been parsed.
    ''' </summary>
    Private Shared _TravelClaimsResult As TravelClaimResult()

    ''' <summary>
    ''' Reply handler for the travel claim search. It ignores replies whose header names any other
    ''' command and stays attached for the next one; on a match it parses every cached record into
    ''' _TravelClaimsResult.
    ''' </summary>
    Private Shared Sub ProcessTCSearch( _
            ByVal sender As Object, _
            ByRef MH As TELTANORSocketProxy.MessageHeaderNET, _
            ByVal strInfo As String, _
            ByVal ServerReqStatus As ServerRequestStatus)

        Dim expectedCommand As String = "GLD.AP.GENERAL.04.05"

        ' App, module and task are trimmed but command and option are not, so the header must
        ' carry exactly "04" and "05". Example: app "GLD ", module "AP", task "GENERAL", command
        ' "04", option "05" give "GLD.AP.GENERAL.04.05". The sub-option "00" is not part of the
        ' match.
        Dim theCommand As String = Trim(MH.strTask_App) + "." + _
                                   Trim(MH.strTask_Module) + "." + _
                                   Trim(MH.strTask_Task) + "." + _
                                   MH.strCmd + "." + _
                                   MH.strOption

        If theCommand <> expectedCommand Then
            Exit Sub
        End If

        ' Detached before parsing, so a later matching reply does not run this parse again.
        RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessTCSearch

        _IsProcessing = True
        _IsSearching = False

        With _SCB
            ' Only the first cached slot is tested. If it is Nothing, the reply counts as empty,
            ' the status line says so and _TravelClaimsResult stays Nothing.
            If .Records(LBound(.Records)) Is Nothing Then
                _mainForm.DisplayStatus("No records found", "", False, False)
                _IsProcessing = False
                Exit Sub
            Else
                ' SplitRecords cuts the cached buffers into records of TravelClaimResult.SIZE
                ' characters; the status counts come from this array, so three records show "3
                ' records received. Starting processing..".
                Dim Records As String() = SplitRecords(.Records, TravelClaimResult.SIZE, False)
                _mainForm.DisplayStatus(CStr(UBound(Records) + 1) & _
                                        " records received. Starting processing..", _
                                        "", False, False)

                ' DoEvents here and inside the loop lets the main form repaint, so each status
                ' message shows while parsing runs on the UI thread.
                System.Windows.Forms.Application.DoEvents()

                ' The array starts with one slot and grows with ReDim Preserve to i + 1 slots on
                ' each pass, so it ends with exactly one entry per record, in reply order.
                ReDim _TravelClaimsResult(0)

                For i As Integer = LBound(Records) To UBound(Records)

                    ReDim Preserve _TravelClaimsResult(i)

                    ' With one record the text reads "Processing 1 of 1 record"; with three
                    ' records the second pass shows "Processing 2 of 3 records".
                    _mainForm.DisplayStatus("Processing " & CStr(i + 1) & _
                                            " of " & CStr(UBound(Records) + 1) & _
                                            " record" & IIf(UBound(Records) + 1 = 1, "", "s").ToString, _
                                            "", False, False)
                    System.Windows.Forms.Application.DoEvents()

                    ' A record shorter than SIZE makes FromString return Nothing, which is stored
                    ' at that position instead of being skipped.
                    _TravelClaimsResult(i) = TravelClaimResult.FromString(Records(i))

                Next
            End If
        End With

        ' Lowering _IsProcessing is the last step; it releases the second wait loop in
        ' TravelClaims.
        _mainForm.DisplayStatus("Completed processing. Returning to caller", "", False, False)
        _IsProcessing = False

    End Sub

    ''' <summary>
    ''' Request for one travel claim header: district, year and claim number, 2 + 2 + 6 = 10
    ''' characters.
    ''' </summary>
    Public Class GetTCHeaderParms
        Public Shared ReadOnly SIZE As Integer = 10

        ''' <summary>
        ''' The third argument becomes TCNumber; all three values are read-only after construction.
        ''' </summary>
        Public Sub New(ByVal dist As String, ByVal year As String, _
                       ByVal epNumber As String)

            _district = dist
            _year = year
            _TCNumber = epNumber

        End Sub

        Public Overrides Function ToString() As String

            Dim theReturnedString As New System.Text.StringBuilder(GetTCHeaderParms.SIZE)

            With theReturnedString
                .Append(GetFixedLengthString(District, 2, "0"c, False))
                .Append(GetFixedLengthString(Year, 2, "0"c, False))
                ' A blank or Nothing claim number goes out as six spaces, while district and year
                ' are always filled with '0'.
                If String.IsNullOrEmpty(Trim(TCNumber)) Then
                    .Append(Space(6))
                Else
                    .Append(GetFixedLengthString(TCNumber, 6, "0"c, False))
                End If
            End With

            Return theReturnedString.ToString()
        End Function

        Private _district As String
        ReadOnly Property District() As String
            Get
                Return _district
            End Get
        End Property

        Private _TCNumber As String
        ReadOnly Property TCNumber() As String
            Get
                Return _TCNumber
            End Get
        End Property

        Private _year As String
        ReadOnly Property Year() As String
            Get
                Return _year
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Holds one header record as a D_AP_HEADER. Its width and layout depend on the socket proxy's
    ''' ServerDataType, so SIZE and FromString read _MySocketProxy on every use instead of keeping a
    ''' fixed width.
    ''' </summary>
    Public Class TCHeader

        Private _value As D_AP_HEADER
        ReadOnly Property Value() As D_AP_HEADER
            Get
                Return _value
            End Get
        End Property

        Public Sub New()
            _value = New D_AP_HEADER(Nothing)
        End Sub

        ''' <summary>
        ''' Me.New runs first so that _value exists before FromString calls _value.FromString on it.
        ''' </summary>
        Public Sub New(theString As String)
            Me.New()
            Me.FromString(theString)
        End Sub

        Public Shared ReadOnly Property SIZE() As Integer
            Get
                Return D_AP_HEADER.GetSize(_MySocketProxy.ServerDataType)
            End Get
        End Property

        ''' <summary>
        ''' The parsed record comes back as the return value of D_AP_HEADER.FromString and replaces
        ''' _value, again using the current ServerDataType.
        ''' </summary>
        Public Sub FromString(theString As String)
            _value = _value.FromString(theString, _MySocketProxy.ServerDataType)
        End Sub

    End Class

    ''' <summary>
    ''' Detail record wrapper built the same way as TCHeader around D_AP_DETAIL, with its size and
    ''' parse also tied to the current ServerDataType.
    ''' </summary>
    Public Class TCDetail

        Private _value As D_AP_DETAIL
        ReadOnly Property Value() As D_AP_DETAIL
            Get
                Return _value
            End Get
        End Property

        Public Sub New()
            _value = New D_AP_DETAIL(Nothing)
        End Sub

        Public Sub New(theString As String)
            Me.New()
            Me.FromString(theString)
        End Sub

        Public Shared ReadOnly Property SIZE() As Integer
            Get
                Return D_AP_DETAIL.GetSize(_MySocketProxy.ServerDataType)
            End Get
        End Property

        Public Sub FromString(theString As String)
            _value = _value.FromString(theString, _MySocketProxy.ServerDataType)
        End Sub

    End Class

    ''' <summary>
    ''' Vendor master record wrapper built the same way around VENDOR; GetVendorRecord splits its
    ''' reply at this SIZE and parses the first record into one of these.
    ''' </summary>
    Public Class VendorRecord

        Private _value As VENDOR
        ReadOnly Property Value() As VENDOR
            Get
                Return _value
            End Get
        End Property

        Public Sub New()
            _value = New VENDOR(Nothing)
        End Sub

        Public Sub New(theString As String)
            Me.New()
            Me.FromString(theString)
        End Sub

        Public Shared ReadOnly Property SIZE() As Integer
            Get
                Return VENDOR.GetSize(_MySocketProxy.ServerDataType)
            End Get
        End Property

        Public Sub FromString(theString As String)
            _value = _value.FromString(theString, _MySocketProxy.ServerDataType)
        End Sub

    End Class

    ''' <summary>
    ''' Vendor lookup request: district (2) followed by vendor number (6), both always filled with
    ''' '0', 8 characters in all.
    ''' </summary>
    Public Class GetVendorRecordParms

        Public Shared ReadOnly SIZE As Integer = 8

        Public Sub New(dist As String, ipVendorNumber As String)
            _district = dist
            _vendorNumber = ipVendorNumber
        End Sub

        Public Overrides Function ToString() As String

            Dim theReturnedString As New System.Text.StringBuilder(SIZE)
            With theReturnedString
                .Append(GetFixedLengthString(District, 2, "0"c, False))
                .Append(GetFixedLengthString(VendorNumber, 6, "0"c, False))
            End With

            Return theReturnedString.ToString()
        End Function

        Private _district As String
        ReadOnly Property District() As String
            Get
                Return _district
            End Get
        End Property

        Private _vendorNumber As String
        ReadOnly Property VendorNumber() As String
            Get
                Return _vendorNumber
            End Get
        End Property

    End Class

    ''' <summary>
    ''' One additional address of a vendor as returned by the address lookup. Every field is
    ''' read-only and set only by FromString; ToString formats them as a multi-line mailing block.
    ''' </summary>
    Public Class VendorAddtlAddressRecord

        Private _diNo As String
        ReadOnly Property DiNo As String
            Get
                Return _diNo
            End Get
        End Property

        Private _vendorNumber As String
        ReadOnly Property VendorNumber As String
            Get
                Return _vendorNumber
            End Get
        End Property

        Private _vendorAddressNumber As String
        ReadOnly Property VendorAddressNumber As String
            Get
                Return _vendorAddressNumber
            End Get
        End Property

        Private _vendorName As String
        ReadOnly Property VendorName As String
            Get
                Return _vendorName
            End Get
        End Property

        Private _vendorAddress1 As String
        ReadOnly Property VendorAddress1 As String
            Get
                Return _vendorAddress1
            End Get
        End Property

        Private _vendorAddress2 As String
        ReadOnly Property VendorAddress2 As String
            Get
                Return _vendorAddress2
            End Get
        End Property

        Private _vendorAddress3 As String
        ReadOnly Property VendorAddress3 As String
            Get
                Return _vendorAddress3
            End Get
        End Property

        Private _vendorCity As String
        ReadOnly Property VendorCity As String
            Get
                Return _vendorCity
            End Get
        End Property

        Private _vendorState As String
        ReadOnly Property VendorState As String
            Get
                Return _vendorState
            End Get
        End Property

        Private _vendorZIP As String
        ReadOnly Property VendorZIP As String
            Get
                Return _vendorZIP
            End Get
        End Property

        Private _comment As String
        ReadOnly Property Comment As String
            Get
                Return _comment
            End Get
        End Property

        Private _type As String
        ReadOnly Property Type As String
            Get
                Return _type
            End Get
        End Property

        Private _parmData As String
        ReadOnly Property ParmData As String
            Get
                Return _parmData
            End Get
        End Property

        Private _auditDate As DateTime
        ReadOnly Property AuditDate As DateTime
            Get
                Return _auditDate
            End Get
        End Property

        Private _auditID As String
        ReadOnly Property AuditID As String
            Get
                Return _auditID
            End Get
        End Property

        Private _auditTime As String
        ReadOnly Property AuditTime As String
            Get
                Return _auditTime
            End Get
        End Property

        ''' <summary>
        ''' SIZE is the minimum length FromString accepts and the record width
        ''' ProcessGetVendorAddtlAddressRecords splits at; the audit time, the last field, ends at
        ''' character 281.
        ''' </summary>
        Public Shared ReadOnly SIZE As Integer = 282
        ''' <summary>
        ''' Cuts one record at fixed offsets: vendor number 2-7, address number 8-9, name 10-39,
        ''' three 30-character address lines from 40, city 130-147, state 148-149 and ZIP 150-159,
        ''' then comment, type, parameter data and the audit fields. There is no Try here, so any
        ''' exception raised while parsing reaches the caller. Text fields are not trimmed.
        ''' </summary>
        Public Shared Function FromString(theString As String) As VendorAddtlAddressRecord

            If String.IsNullOrEmpty(theString) Then
                Return Nothing
            End If

            If theString.Length < SIZE Then
                Return Nothing
            End If

            Dim vendorAddtlAddressRecord As New VendorAddtlAddressRecord

            With vendorAddtlAddressRecord
                ._diNo = theString.Substring(0, 2)
                ._vendorNumber = theString.Substring(2, 6)
                ._vendorAddressNumber = theString.Substring(8, 2)
                ._vendorName = theString.Substring(10, 30)
                ._vendorAddress1 = theString.Substring(40, 30)
                ._vendorAddress2 = theString.Substring(70, 30)
                ._vendorAddress3 = theString.Substring(100, 30)
                ._vendorCity = theString.Substring(130, 18)
                ._vendorState = theString.Substring(148, 2)
                ._vendorZIP = theString.Substring(150, 10)
                ._comment = theString.Substring(160, 50)
                ._type = theString.Substring(210, 2)
                ._parmData = theString.Substring(212, 50)

                ._auditDate = getDateFromCCYYMMDDString(theString.Substring(262, 8))
                ._auditID = theString.Substring(270, 4)
                Dim auditTimeHP As Integer
                ' TryParse leaves 0 in auditTimeHP when the 8 characters are not an integer
                ' (surrounding spaces are allowed), so a blank audit time is passed to
                ' HPTimetoStrMulti as 0 instead of raising an error.
                Integer.TryParse(theString.Substring(274, 8), auditTimeHP)
                ._auditTime = HPTimetoStrMulti(auditTimeHP, "HH:mm:ss")
            End With

            Return vendorAddtlAddressRecord

        End Function

        ''' <summary>
        ''' Returns the trimmed name, each non-blank trimmed address line, and a "City, ST ZIP"
        ''' line, each address line ending in a line break. Example: city "Dayton", state "OH", ZIP
        ''' "45402" give "Dayton, OH 45402"; with the state blank, the ", " is removed and the line
        ''' becomes "Dayton 45402".
        ''' </summary>
        Public Overrides Function ToString() As String

            Dim theReturnedString As New StringBuilder

            With theReturnedString
                .AppendLine(Trim(VendorName))
                ' VB's Trim function returns "" for Nothing, so these checks treat Nothing as
                ' blank before the String.Trim method is called on the value.
                If Not String.IsNullOrEmpty(Trim(VendorAddress1)) Then
                    .AppendLine(VendorAddress1.Trim)
                End If
                If Not String.IsNullOrEmpty(Trim(VendorAddress2)) Then
                    .AppendLine(VendorAddress2.Trim)
                End If
                If Not String.IsNullOrEmpty(Trim(VendorAddress3)) Then
                    .AppendLine(VendorAddress3.Trim)
                End If
                If Not String.IsNullOrEmpty(Trim(VendorCity)) Then
                    .Append(VendorCity.Trim)
                    .Append(", ")
                End If
                If Not String.IsNullOrEmpty(Trim(VendorState)) Then
                    .Append(VendorState.Trim)
                    .Append(" ")
                Else
                    ' Remove takes back the two characters of the ", " written after the city. If
                    ' the builder holds fewer than two characters, Remove throws, the exception is
                    ' ignored, and the following space is not appended either.
                    Try
                        .Remove(.Length - 2, 2)
                        .Append(" ")
                    Catch ex As Exception
                        ' Don't care
                    End Try
                End If
                If Not String.IsNullOrEmpty(Trim(VendorZIP)) Then
                    .Append(VendorZIP.Trim)
                End If
            End With

            Return theReturnedString.ToString()

        End Function

    End Class

    ''' <summary>
    ''' Address lookup request: district (2), vendor number (6) and address number (2), all filled
    ''' with '0'; a blank or Nothing address number goes out as two spaces.
    ''' </summary>
    Public Class GetVendorAddtlAddressRecordParms

        Public Shared ReadOnly SIZE As Integer = 8

        Public Sub New(ipDist As String, ipVendorNumber As String, ipVendorAddressNumber As String)
            _district = ipDist
            _vendorNumber = ipVendorNumber
            _vendorAddressNumber = ipVendorAddressNumber
        End Sub

        Public Overrides Function ToString() As String

            Dim theReturnedString As New System.Text.StringBuilder(SIZE)
            With theReturnedString
                .Append(GetFixedLengthString(District, 2, "0"c, False))
                .Append(GetFixedLengthString(VendorNumber, 6, "0"c, False))
                If Not String.IsNullOrEmpty(Trim(VendorAddressNumber)) Then
                    .Append(GetFixedLengthString(VendorAddressNumber, 2, "0"c, False))
                Else
                    .Append(Space(2))
                End If
            End With

            Return theReturnedString.ToString()
        End Function

        Private _district As String
        ReadOnly Property District As String
            Get
                Return _district
            End Get
        End Property

        Private _vendorAddressNumber As String
        ReadOnly Property VendorAddressNumber As String
            Get
                Return _vendorAddressNumber
            End Get
        End Property

        Private _vendorNumber As String
        ReadOnly Property VendorNumber As String
            Get
                Return _vendorNumber
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Fetches one travel claim header by district, year and claim number, using the same
    ''' send-and-wait sequence as TravelClaims with command "04" and option "01". It returns Nothing
    ''' when the gate refuses the call, when the reply has no records or when the server times out;
    ''' otherwise it returns a TCHeader parsed from the first reply record.
    ''' </summary>
    Protected Friend Overloads Shared Function GetTCHeader(ByRef SearchSocket As TELTANORSocketProxy, ByVal Spec As GetTCHeaderParms) As TCHeader

        Dim theString As String = Spec.ToString()

        Dim calledBy As String = "TCManager.GetTCHeader GLD.AP.GENERAL.04.01.00"
        ' Same single-call gate as TravelClaims: returns Nothing at once with DontWaitForServer or
        ' while this manager's own call waits, otherwise waits for the open call.
        If __ServerCallInProgress Then
            If DontWaitForServer OrElse _IsSearching OrElse _IsProcessing Then
                Return Nothing
            Else
                ServerCallInProgressLogger(calledBy & " waiting for an in-progress server call to complete", False, True)
                While __ServerCallInProgress
                    Application.DoEvents()
                End While
                ServerCallInProgressLogger(calledBy & " is OK to continue", False, True)
            End If
        End If
        __ServerCallInProgress = True
        ServerCallInProgressLogger(calledBy, True, False)

        _SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
        _SCB.ResetRecords()
        _SCB.SuppressStatus = True
        AddHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetTCHeader
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

        _IsSearching = True
        ' Cleared before sending, so a reply without records, or a timeout, yields Nothing rather
        ' than the header from the previous call.
        _GetTCHeaderResult = Nothing

        Dim theTask As New ServerTaskInfo("GLD", "AP", "GENERAL")
        SearchSocket.SendCommand(theTask, _
                                 New ServerCommandInfo( _
                                 theTask, _
                                 "04", "01", "00", "N", theString))

        ' Same two-stage wait as in TravelClaims: ProcessGetTCHeader raises _IsProcessing before
        ' it lowers _IsSearching.
        While _IsSearching
            Application.DoEvents()
        End While

        While _IsProcessing
            Application.DoEvents()
        End While

        RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        __ServerCallInProgress = False
        ServerCallInProgressLogger(calledBy, False, False)

        Return _GetTCHeaderResult
    End Function


    Private Shared _GetTCHeaderResult As TCHeader

    ''' <summary>
    ''' Reply handler for the header lookup. It ignores other commands and detaches itself on a
    ''' match. It keeps only the first record; any further records in the reply are split but not
    ''' read.
    ''' </summary>
    Private Shared Sub ProcessGetTCHeader(ByVal sender As Object, _
            ByRef MH As TELTANORSocketProxy.MessageHeaderNET, _
            ByVal strInfo As String, _
            ByVal ServerReqStatus As ServerRequestStatus)

        Dim expectedCommand As String = "GLD.AP.GENERAL.04.01"

        Dim theCommand As String = Trim(MH.strTask_App) + "." + _
                                   Trim(MH.strTask_Module) + "." + _
                                   Trim(MH.strTask_Task) + "." + _
                                   MH.strCmd + "." + _
                                   MH.strOption

        If theCommand <> expectedCommand Then
            Exit Sub
        End If

        RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetTCHeader

        _IsProcessing = True
        _IsSearching = False

        With _SCB
            If .Records(LBound(.Records)) Is Nothing Then
                _IsProcessing = False
                Exit Sub
            Else
                ' Records are split at TCHeader.SIZE, which comes from the current ServerDataType,
                ' so the width agrees with the layout FromString parses with.
                Dim Records As String() = SplitRecords(.Records, TCHeader.SIZE, False)

                _GetTCHeaderResult = New TCHeader(Records(0))

            End If
        End With

        _IsProcessing = False

    End Sub
    ''' <summary>
    ''' Wraps an account validation code parsed from text. Enum values equal the integer codes, so 0
    ''' means a valid account and negative codes give the failure reasons. A default instance of the
    ''' structure holds 0, which is AccountValid, so a failure code exists only after Parse or the
    ''' constructor sets one.
    ''' </summary>
    Public Structure AcctClassValidationInfo

        Enum AcctClassValidations
            AccountValid = 0
            AccountNotOnFile = -1
            AccountNotOpen = -2
            AccountPseudoCodeNotDefined = -3
            AccountNotOnFileNoSuch = -4
            AccountRestrictedFieldValueMapping = -5
            AccountErrorGettingAccountDataset = -6
            AccountUnknownError = -7
            AccountInformationUninitialized = -8
        End Enum

        Private _info As AcctClassValidations

        Sub New(ipInfo As AcctClassValidations)
            _info = ipInfo
        End Sub

        ''' <summary>
        ''' Resets to AccountInformationUninitialized first, so text that is not an integer leaves
        ''' that value. Integer.TryParse accepts surrounding spaces and a sign, so "-2" and " -2 "
        ''' both give AccountNotOpen. An integer with no enum member, such as "5", is stored as that
        ''' number; IsValidAccount is then false and ToString falls to its Case Else text.
        ''' </summary>
        Public Sub Parse(str As String)
            Dim validationCode As Integer = 0
            _info = AcctClassValidations.AccountInformationUninitialized
            If Not Integer.TryParse(str, validationCode) Then Return
            Try
                _info = CType(validationCode, AcctClassValidations)
            Catch ex As Exception
                _info = AcctClassValidations.AccountUnknownError
            End Try
        End Sub

        Public ReadOnly Property IsValidAccount() As Boolean
            Get
                Return _info = AcctClassValidations.AccountValid
            End Get
        End Property

        Public ReadOnly Property Info() As AcctClassValidations
            Get
                Return _info
            End Get
        End Property

        ''' <summary>
        ''' Maps each code to a message. AccountNotOnFile and AccountNotOnFileNoSuch share one text,
        ''' and any undefined value gets the same text as AccountUnknownError.
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim result As String = "Unknown error in account validation"
            Select Case _info
                Case AcctClassValidations.AccountValid
                    result = "Account is Valid"
                Case AcctClassValidations.AccountErrorGettingAccountDataset
                    result = "Error getting Account Dataset"
                Case AcctClassValidations.AccountInformationUninitialized
                    result = "Information uninitialized"
                Case AcctClassValidations.AccountNotOnFile
                    result = "Account not on file"
                Case AcctClassValidations.AccountNotOnFileNoSuch
                    result = "Account not on file"
                Case AcctClassValidations.AccountNotOpen
                    result = "Account not open"
                Case AcctClassValidations.AccountPseudoCodeNotDefined
                    result = "Account pseudocode not defined"
                Case AcctClassValidations.AccountRestrictedFieldValueMapping
                    result = "Account has restricted field value mapping"
                Case AcctClassValidations.AccountUnknownError
                    result = "Unknown error in account validation"
                Case Else
                    result = "Unknown error in account validation"
            End Select
            Return result
        End Function

    End Structure

    ''' <summary>
    ''' Outcome of an add-payables call plus the line number, error number and message taken from
    ''' the server's error text. AddPayablesRecordProcessCommand updates the shared instance in
    ''' place across several status messages, so details stored from a "02" message survive when a
    ''' later "04" or "05" sets the outcome. A default instance holds 0, UnInitialized.
    ''' </summary>
    Public Structure AddPayablesResultInfo

        Enum AddPayablesResults
            UnInitialized = 0
            Success = 1
            Failure = 2
            SuccessWithWarning = 3
            UnknownError = 4
        End Enum

        Private _info As AddPayablesResults
        Private _lineNumber As String
        Private _errorNumber As String
        Private _errorMessage As String

        Sub New(ipInfo As AddPayablesResults, ipLineNumber As String, ipErrorNumber As String, ipErrorMessage As String)
            Me.New(ipInfo)
            _lineNumber = ipLineNumber
            _errorNumber = ipErrorNumber
            _errorMessage = ipErrorMessage
        End Sub

        Sub New(ipInfo As AddPayablesResults)
            _info = ipInfo
        End Sub

        Sub SetErrorInfo(ipLineNumber As String, ipErrorNumber As String, ipErrorMessage As String)
            _lineNumber = ipLineNumber
            _errorNumber = ipErrorNumber
            _errorMessage = ipErrorMessage
        End Sub

        ''' <summary>
        ''' Splits an error buffer: characters 0-3 are the line number, 4-5 the error number and the
        ''' rest the message. Example: "000742Amount out of range" gives "0007", "42" and "Amount
        ''' out of range"; a six-character buffer gives an empty message. A shorter buffer or
        ''' Nothing throws inside the Try, and all three fields become Nothing, including a line
        ''' number already taken.
        ''' </summary>
        Sub SetErrorInfo(buffer As String)
            ' 1234UU error message empty string
            Try
                _lineNumber = buffer.Substring(0, 4)
                _errorNumber = buffer.Substring(4, 2)
                _errorMessage = buffer.Substring(6)
            Catch ex As Exception
                _lineNumber = Nothing
                _errorNumber = Nothing
                _errorMessage = Nothing
            End Try
        End Sub

        ''' <summary>
        ''' Changes only the outcome; line number, error number and message are kept.
        ''' </summary>
        Sub SetInfo(ipInfo As AddPayablesResults)
            _info = ipInfo
        End Sub

        Public ReadOnly Property ErrorMessage() As String
            Get
                Return _errorMessage
            End Get
        End Property

        Public ReadOnly Property ErrorNumber() As String
            Get
                Return _errorNumber
            End Get
        End Property

        ''' <summary>
        ''' True only for Failure; UnknownError, SuccessWithWarning and UnInitialized all give
        ''' False.
        ''' </summary>
        Public ReadOnly Property HasErrorOccurred() As Boolean
            Get
                Return _info = AddPayablesResults.Failure
            End Get
        End Property

        ''' <summary>
        ''' Builds a one-line summary, or two lines for a warning. Example: Failure with message
        ''' "Amount out of range  " and number "42" gives "Error occurred. Amount out of range(42)";
        ''' the message is trimmed and no space comes before the parenthesis. UnknownError has no
        ''' case of its own and reads "Uninitialized".
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim result As String = "Uninitialized"
            Select Case _info
                Case AddPayablesResults.Failure
                    result = "Error occurred."
                    Try
                        result = result + " " + Trim(_errorMessage) + "(" + _errorNumber + ")"
                    Catch ex As Exception
                    End Try
                Case AddPayablesResults.Success
                    result = "Added successfully"
                Case AddPayablesResults.SuccessWithWarning
                    ' The warning text starts on a new line after "Added with warning" and begins
                    ' with a space before the message.
                    result = "Added with warning" + vbCrLf
                    Try
                        result = result + " " + Trim(_errorMessage) + "(" + _errorNumber + ")"
                    Catch ex As Exception
                    End Try
                Case AddPayablesResults.UnInitialized
                    result = "Uninitialized"
                Case Else
                    result = "Uninitialized"
            End Select
            Return result
        End Function

        Public ReadOnly Property LineNumber() As String
            Get
                Return _lineNumber
            End Get
        End Property

    End Structure

    ''' <summary>
    ''' Request body for adding a payables record: the header record serialized for the current
    ''' ServerDataType, followed by the balance-check warning flag and then the override flag, each
    ''' converted by BooleanToHPYesNo.
    ''' </summary>
    Public Class AddPayablesRequestBuffer
        Private _payablesRecord As TCHeader
        Private _balanceCheckWarningFlag As Boolean
        Private _overrideFlag As Boolean

        ''' <summary>
        ''' Being private, the parameterless constructor leaves a header record and both flags as
        ''' the only way to build a buffer.
        ''' </summary>
        Private Sub New()

        End Sub

        Public Sub New(ipPayablesRecord As TCHeader, ipBalanceCheckWarningFlag As Boolean, ipOverrideFlag As Boolean)
            _payablesRecord = ipPayablesRecord
            _balanceCheckWarningFlag = ipBalanceCheckWarningFlag
            _overrideFlag = ipOverrideFlag
        End Sub

        ''' <summary>
        ''' 220 is only the builder's starting capacity; the header part's length comes from
        ''' D_AP_HEADER.AsString for the current ServerDataType.
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim theReturnedString As New StringBuilder(220)
            theReturnedString.Append(_payablesRecord.Value.AsString(_MySocketProxy.ServerDataType))
            theReturnedString.Append(BooleanToHPYesNo(_balanceCheckWarningFlag, True))
            theReturnedString.Append(BooleanToHPYesNo(_overrideFlag, False))
            Return theReturnedString.ToString()
        End Function

    End Class

    ''' <summary>
    ''' Fetches one vendor master record by district and vendor number with command "50" and option
    ''' "21" of task GLD.GLD.GENERAL. The gate, wait loops and cleanup work as in TravelClaims. It
    ''' returns Nothing when the gate refuses the call, when the reply is empty or when the server
    ''' times out.
    ''' </summary>
    Protected Friend Overloads Shared Function GetVendorRecord(ByRef SearchSocket As TELTANORSocketProxy, ByVal Spec As GetVendorRecordParms) As VendorRecord

        Dim theString As String = Spec.ToString

        Dim calledBy As String = "TCManager.GetVendorRecord GLD.GLD.GENERAL.50.21.00"
        If __ServerCallInProgress Then
            If DontWaitForServer OrElse _IsSearching OrElse _IsProcessing Then
                Return Nothing
            Else
                ServerCallInProgressLogger(calledBy & " waiting for an in-progress server call to complete", False, True)
                While __ServerCallInProgress
                    Application.DoEvents()
                End While
                ServerCallInProgressLogger(calledBy & " is OK to continue", False, True)
            End If
        End If
        __ServerCallInProgress = True
        ServerCallInProgressLogger(calledBy, True, False)

        _SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
        _SCB.ResetRecords()
        _SCB.SuppressStatus = True
        AddHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetVendorRecord
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

        _IsSearching = True
        _GetVendorRecordResult = Nothing

        Dim theTask As New ServerTaskInfo("GLD", "GLD", "GENERAL")
        SearchSocket.SendCommand(theTask, _
                                 New ServerCommandInfo( _
                                    theTask, _
                                    "50", "21", "00", "N", theString))

        While _IsSearching
            Application.DoEvents()
        End While

        While _IsProcessing
            Application.DoEvents()
        End While

        RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        __ServerCallInProgress = False
        ServerCallInProgressLogger(calledBy, False, False)

        Return _GetVendorRecordResult

    End Function

    ''' <summary>
    ''' Fetches a vendor's additional addresses, keyed by address number. The dictionary returned is
    ''' the shared _GetVendorAddtlAddressRecordsResult itself, which the next call clears, so a
    ''' caller that keeps the results must copy them. An empty reply or a timeout returns it empty;
    ''' only a refused gate returns Nothing.
    ''' </summary>
    Protected Friend Overloads Shared Function GetVendorAddtlAddressRecords(ByRef SearchSocket As TELTANORSocketProxy, ByVal Spec As GetVendorAddtlAddressRecordParms) As Dictionary(Of String, VendorAddtlAddressRecord)

        Dim theString As String = Spec.ToString

        Dim calledBy As String = "TCManager.GetVendorAddtlAddressRecords GLD.GLD.GENERAL.50.04.00"
        If __ServerCallInProgress Then
            If DontWaitForServer OrElse _IsSearching OrElse _IsProcessing Then
                Return Nothing
            Else
                ServerCallInProgressLogger(calledBy & " waiting for an in-progress server call to complete", False, True)
                While __ServerCallInProgress
                    Application.DoEvents()
                End While
                ServerCallInProgressLogger(calledBy & " is OK to continue", False, True)
            End If
        End If
        __ServerCallInProgress = True
        ServerCallInProgressLogger(calledBy, True, False)

        _SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
        _SCB.ResetRecords()
        _SCB.SuppressStatus = True
        AddHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetVendorAddtlAddressRecords
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

        _IsSearching = True
        ' Cleared in place rather than replaced, which also empties a dictionary a previous caller
        ' still holds.
        _GetVendorAddtlAddressRecordsResult.Clear()

        Dim theTask As New ServerTaskInfo("GLD", "GLD", "GENERAL")
        SearchSocket.SendCommand(theTask, _
                                 New ServerCommandInfo( _
                                    theTask, _
                                    "50", "04", "00", "N", theString))

        While _IsSearching
            Application.DoEvents()
        End While

        While _IsProcessing
            Application.DoEvents()
        End While

        RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        __ServerCallInProgress = False
        ServerCallInProgressLogger(calledBy, False, False)

        Return _GetVendorAddtlAddressRecordsResult

    End Function

    ''' <summary>
    ''' Sends a payables record to be added and returns the outcome. Unlike the lookups, it turns
    ''' record caching off and listens on NotifyProcessCommand, since its handler reads the status
    ''' code and text of each message. It waits on _IsProcessing alone, which is raised before
    ''' sending.
    ''' </summary>
    Protected Friend Overloads Shared Function AddPayablesRecord(ByRef SearchSocket As TELTANORSocketProxy, ByVal parms As AddPayablesRequestBuffer) As AddPayablesResultInfo
        Dim theString As String = parms.ToString

        Dim calledBy As String = "TCManager.AddPayablesRecord GLD.AP.GENERAL.09.02.00"
        If __ServerCallInProgress Then
            If DontWaitForServer OrElse _IsSearching OrElse _IsProcessing Then
                ' AddPayablesResultInfo is a structure, so Return Nothing gives its default value,
                ' UnInitialized, rather than a null reference.
                Return Nothing
            Else
                ServerCallInProgressLogger(calledBy & " waiting for an in-progress server call to complete", False, True)
                While __ServerCallInProgress
                    Application.DoEvents()
                End While
                ServerCallInProgressLogger(calledBy & " is OK to continue", False, True)
            End If
        End If
        __ServerCallInProgress = True
        ServerCallInProgressLogger(calledBy, True, False)

        _SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        _SCB.ResetRecords()
        _SCB.SuppressStatus = True
        AddHandler _SCB.NotifyProcessCommand, AddressOf AddPayablesRecordProcessCommand
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

        _IsProcessing = True
        ' Reset before sending, so error details from an earlier call do not carry over; after a
        ' timeout the caller gets this UnInitialized value back.
        _AddPayablesRecordResult = New AddPayablesResultInfo(AddPayablesResultInfo.AddPayablesResults.UnInitialized, Nothing, Nothing, Nothing)

        Dim theTask As New ServerTaskInfo("GLD", "AP", "GENERAL")
        SearchSocket.SendCommand(theTask, _
                                 New ServerCommandInfo( _
                                    theTask, _
                                    "09", "02", "00", "N", theString))

        ' Ends when AddPayablesRecordProcessCommand sees a final status or HandleTimeout clears
        ' the flag; a "01" or "02" message keeps the loop running.
        While _IsProcessing
            Application.DoEvents()
        End While

        ' The process-command handler is detached here after the wait; HandleTimeout does not
        ' remove it.
        RemoveHandler _SCB.NotifyProcessCommand, AddressOf AddPayablesRecordProcessCommand
        RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        __ServerCallInProgress = False
        ServerCallInProgressLogger(calledBy, False, False)

        Return _AddPayablesRecordResult
    End Function

    ''' <summary>
    ''' Results of the remaining commands, each overwritten by the next call of its kind; the
    ''' address dictionary is created once and reused by every address lookup.
    ''' </summary>
    Private Shared _AddPayablesRecordResult As AddPayablesResultInfo
    Private Shared _GetVendorRecordResult As VendorRecord
    Private Shared _ValidateAccountClassNumberResult As AcctClassValidationInfo
    Private Shared _GetVendorAddtlAddressRecordsResult As New Dictionary(Of String, VendorAddtlAddressRecord)

    ''' <summary>
    ''' Reply handler for the vendor record lookup, matching "GLD.GLD.GENERAL.50.21"; it works like
    ''' ProcessGetTCHeader and keeps only the first record, parsed as a VendorRecord.
    ''' </summary>
    Private Shared Sub ProcessGetVendorRecord(ByVal sender As Object, _
            ByRef MH As TELTANORSocketProxy.MessageHeaderNET, _
            ByVal strInfo As String, _
            ByVal ServerReqStatus As ServerRequestStatus)

        Dim expectedCommand As String = "GLD.GLD.GENERAL.50.21"

        Dim theCommand As String = Trim(MH.strTask_App) + "." + _
                                   Trim(MH.strTask_Module) + "." + _
                                   Trim(MH.strTask_Task) + "." + _
                                   MH.strCmd + "." + _
                                   MH.strOption

        If theCommand <> expectedCommand Then
            Exit Sub
        End If

        RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetVendorRecord

        _IsProcessing = True
        _IsSearching = False

        With _SCB
            If .Records(LBound(.Records)) Is Nothing Then
                _IsProcessing = False
                Exit Sub
            Else
                Dim Records As String() = SplitRecords(.Records, VendorRecord.SIZE, False)

                _GetVendorRecordResult = New VendorRecord(Records(0))

            End If
        End With

        _IsProcessing = False

    End Sub

    ''' <summary>
    ''' Reply handler for the address lookup: after the command match, every record in the reply is
    ''' parsed and added to the shared dictionary under its address number.
    ''' </summary>
    Private Shared Sub ProcessGetVendorAddtlAddressRecords(sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, strInfo As String, ServerReqStatus As ServerRequestStatus)
        Dim expectedCommand As String = "GLD.GLD.GENERAL.50.04"

        Dim theCommand As String = Trim(MH.strTask_App) + "." + _
                                   Trim(MH.strTask_Module) + "." + _
                                   Trim(MH.strTask_Task) + "." + _
                                   MH.strCmd + "." + _
                                   MH.strOption

        If theCommand <> expectedCommand Then
            Exit Sub
        End If

        RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetVendorAddtlAddressRecords

        _IsProcessing = True
        _IsSearching = False

        With _SCB
            If .Records(LBound(.Records)) Is Nothing Then
                _IsProcessing = False
                Exit Sub
            Else
                Dim Records As String() = SplitRecords(.Records, VendorAddtlAddressRecord.SIZE, False)
                Dim vendorAddress As VendorAddtlAddressRecord
                For i As Integer = 0 To Records.Length - 1
                    vendorAddress = VendorAddtlAddressRecord.FromString(Records(i))
                    ' The key is the raw two-character address number, spaces included; if two
                    ' records share an address number, Dictionary.Add throws ArgumentException.
                    _GetVendorAddtlAddressRecordsResult.Add(vendorAddress.VendorAddressNumber, vendorAddress)
                Next
            End If
        End With

        _IsProcessing = False
    End Sub

    ''' <summary>
    ''' Handles each status message of the add-payables command. It updates the shared
    ''' _AddPayablesRecordResult in place, and only a final status lowers _IsProcessing to end the
    ''' wait in AddPayablesRecord.
    ''' </summary>
    Private Shared Sub AddPayablesRecordProcessCommand(ByVal sender As Object, _
            ByRef MH As TELTANORSocketProxy.MessageHeaderNET, _
            ByVal strInfo As String, _
            ByVal ServerReqStatus As ServerRequestStatus)

        Dim expectedCommand As String = "GLD.AP.GENERAL.09.02"

        Dim theCommand As String = Trim(MH.strTask_App) + "." + _
                                   Trim(MH.strTask_Module) + "." + _
                                   Trim(MH.strTask_Task) + "." + _
                                   MH.strCmd + "." + _
                                   MH.strOption

        If theCommand <> expectedCommand Then
            Exit Sub
        End If

        ' Example: a "02" message "000742Amount out of range" followed by "04" leaves Failure with
        ' ToString "Error occurred. Amount out of range(42)". A "03" replaces the whole result
        ' with a fresh Success value, so any stored details are dropped; "04" and "05" keep them.
        Select Case MH.strStatus
            Case "01"
                ' Interim status message
            Case "02"
                ' Parse error message from server
                _AddPayablesRecordResult.SetErrorInfo(strInfo)

            Case "03"
                ' Success with no warning
                RemoveHandler _SCB.NotifyReceiveComplete, AddressOf AddPayablesRecordProcessCommand
                _AddPayablesRecordResult = New AddPayablesResultInfo(AddPayablesResultInfo.AddPayablesResults.Success, Nothing, Nothing, Nothing)
                _IsProcessing = False
            Case "04"
                ' Failure
                RemoveHandler _SCB.NotifyReceiveComplete, AddressOf AddPayablesRecordProcessCommand
                _AddPayablesRecordResult.SetInfo(AddPayablesResultInfo.AddPayablesResults.Failure)
                _IsProcessing = False
            Case "05"
                ' Success with warning
                RemoveHandler _SCB.NotifyReceiveComplete, AddressOf AddPayablesRecordProcessCommand
                _AddPayablesRecordResult.SetInfo(AddPayablesResultInfo.AddPayablesResults.SuccessWithWarning)
                _IsProcessing = False
            Case Else
                RemoveHandler _SCB.NotifyReceiveComplete, AddressOf AddPayablesRecordProcessCommand
                _AddPayablesRecordResult.SetInfo(AddPayablesResultInfo.AddPayablesResults.UnknownError)
                _IsProcessing = False
        End Select

    End Sub

    ''' <summary>
    ''' Timeout handler shared by every command. It detaches all four record handlers and itself,
    ''' each in its own Try so that one failed removal does not stop the rest. It then lowers both
    ''' flags so whichever wait loop is running ends. The result field still holds the value set
    ''' before sending, so the caller returns Nothing, an empty dictionary or UnInitialized.
    ''' </summary>
    Private Shared Sub HandleTimeout(sender As Object)
        Try : RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessTCSearch : Catch Ex As Exception : End Try
        Try : RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetTCHeader : Catch Ex As Exception : End Try
        Try : RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetVendorRecord : Catch Ex As Exception : End Try
        Try : RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetVendorAddtlAddressRecords : Catch Ex As Exception : End Try
        Try : RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout : Catch Ex As Exception : End Try

        _IsSearching = False
        _IsProcessing = False

        _mainForm.DisplayStatus("Server timed out", "", False, False)
    End Sub
End Class
