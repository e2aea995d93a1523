' Builds fixed-width request text for several server checks and holds or parses what comes back.
' Request classes take their values in a constructor or properties and concatenate width-fixed
' fields in ToString, so field order and widths define the wire layout.
' BudgetCheckResultInfo.Parse splits a positional reply into amounts and a severity plus message,
' reading shared state in GlobalServerCalls and modGlobal. BalanceAmt.GetBalance takes the single
' server-call lock in EntryPoint, sends a three-command sequence through the shared socket proxy,
' and pumps messages until GlobalServerCalls._IsProcessing clears. It then returns the array left
' in GlobalServerCalls._BalanceAmt.
Imports System.Text
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.Databases
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.UI
Imports CybeLia.modGlobal
Partial Public NotInheritable Class GlobalServerCalls

#Region "Nested Classes - A-Z"

    Partial Public Class GetVendorAddtlAddressRecordParms

        ''' <summary>
        ''' Produces a 10-character key: District at 2, VendorNumber at 6, then the address number
        ''' at 2. SIZE only presets the builder's capacity and does not pad or cut the result.
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim sb As New StringBuilder(SIZE)
            With sb
                .Append(GetFixedLengthString(District, 2, "0"c, False))
                .Append(GetFixedLengthString(VendorNumber, 6, "0"c, False))
                ' VB Trim turns Nothing into an empty string, so a Nothing or blank address number
                ' gives two spaces instead of a zero-filled value, and a blank key stays distinct
                ' from an explicit "00".
                If Not String.IsNullOrEmpty(Trim(VendorAddressNumber)) Then
                    .Append(GetFixedLengthString(VendorAddressNumber, 2, "0"c, False))
                Else
                    .Append(Space(2))
                End If
            End With
            Return sb.ToString()
        End Function

        Public ReadOnly Property District() As String
            Get
                Return _district
            End Get
        End Property

        Public ReadOnly Property VendorAddressNumber() As String
            Get
                Return _vendorAddressNumber
            End Get
        End Property

        Public ReadOnly Property VendorNumber() As String
            Get
                Return _vendorNumber
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Holds a 6-character odometer request: district and year at 2 characters each with '0' fill,
    ''' then the OM type at 2 characters with space fill.
    ''' </summary>
    Public Class CheckOdometerRequestBuffer
        Private _district As String
        Private _year As String
        Private _OMType As String

        Public Sub New(ByVal dist As String, ByVal year As String, ByVal omType As String)
            _district = dist
            _year = year
            _OMType = omType
        End Sub

        ''' <summary>
        ''' The order of the three Append calls is the layout of the request, so reordering them
        ''' changes what the server reads.
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim sb As New StringBuilder()
            sb.Append(GetFixedLengthString(_district, 2, "0"c, False))
            sb.Append(GetFixedLengthString(_year, 2, "0"c, False))
            sb.Append(GetFixedLengthString(_OMType, 2, " "c, True))
            Return sb.ToString()
        End Function
    End Class

    ''' <summary>
    ''' Starts out as "not configured" with no error text, and stays that way until a caller sets
    ''' its properties.
    ''' </summary>
    Public Class CheckOdometerResult
        Private _isOdometerConfigured As Boolean = False
        Private _errDescription As String = Nothing

        Public Sub New()
        End Sub

        Public Property ErrDescription() As String
            Get
                Return _errDescription
            End Get
            Set(value As String)
                _errDescription = value
            End Set
        End Property

        Public Property IsOdometerConfigured() As Boolean
            Get
                Return _isOdometerConfigured
            End Get
            Set(value As Boolean)
                _isOdometerConfigured = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Holds a request made of the district at 2 characters followed by the program name as given.
    ''' </summary>
    Public Class CheckAutonumberAllowedRequestBuffer
        Private _district As String
        Private _programName As String

        Public Sub New(ByVal dist As String, ByVal progName As String)
            _district = dist
            _programName = progName
        End Sub

        Public Overrides Function ToString() As String
            Dim sb As New StringBuilder()
            sb.Append(GetFixedLengthString(_district, 2, "0"c, False))
            ' The program name is neither padded nor cut, so the request length varies with the
            ' name, and a Nothing name adds nothing after the district.
            sb.Append(_programName)
            Return sb.ToString()
        End Function
    End Class

    ''' <summary>
    ''' Defaults to False, so autonumbering counts as not allowed until a caller sets the flag.
    ''' </summary>
    Public Class CheckAutonumberAllowedResult
        Private _isAutonumberAllowed As Boolean = False

        Public Sub New()
        End Sub

        Public Property IsAutonumberAllowed() As Boolean
            Get
                Return _isAutonumberAllowed
            End Get
            Set(value As Boolean)
                _isAutonumberAllowed = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Holds the budget-check request. SIZE 82 equals 3 (district) + 4 (year) + 50 (account) + 16
    ''' (amount) + 1 (flag) + 8 (program) when GetFullYear returns four characters.
    ''' </summary>
    Public Class BudgetCheckRequestBuffer
        Private _year As String = Nothing
        Private _dist As String = Nothing
        Private _unformattedAcctNumber As String = Nothing
        Private _paymentAmount As String = Nothing
        Private _budgetTypeFlag As String = Nothing
        Private _programName As String = Nothing

        Public Shared ReadOnly SIZE As Integer = 82

        ''' <summary>
        ''' A private parameterless constructor keeps outside code from creating a buffer whose
        ''' fields were never formatted.
        ''' </summary>
        Private Sub New()
        End Sub

        Public Sub New(ByVal ip2digitYear As String, ByVal ip2charDist As String, ByVal ipUnformattedAcctNumber As String, ByVal ipPaymentAmount As String, ByVal ipBudgetTypeFlag As String, ByVal ipProgramName As String)
            Dim distNumber As Integer = 0

            ' A non-numeric year falls back to TELTANORClass.UserYear.
            If Not IsNumeric(ip2digitYear) Then
                ip2digitYear = TELTANORClass.UserYear
            End If
            ' Whatever year is passed, or the UserYear fallback, is expanded by GetFullYear before
            ' it is stored.
            _year = modGlobal.GetFullYear(ip2digitYear)

            ' If TryParse fails, distNumber stays 0, so "7" becomes "007" while "AB" or Nothing
            ' becomes "000".
            Integer.TryParse(ip2charDist, distNumber)
            _dist = Format(distNumber, "000")

            _unformattedAcctNumber = GetFixedLengthString(ipUnformattedAcctNumber, 50, " "c, True)

            ' The amount is sent as implied cents by deleting the decimal point, so it depends on
            ' the Decimal keeping two fractional digits. For example, 12.50 becomes "1250", which
            ' is then filled to 16 characters.
            Dim paymentValue As Decimal = CDec(modGlobal.GetFormattedNumericValue(ipPaymentAmount, 2, 16))
            Dim paymentText As String = "0000000000000000"
            ' A negative amount keeps the same 16-character width by spending one character on the
            ' sign. For example, -3.00 becomes "-" plus "300" filled to 15 characters.
            If paymentValue < 0 Then
                paymentText = "-" & GetFixedLengthString(Replace(Math.Abs(paymentValue).ToString(), ".", ""), 15, "0"c, False)
            Else
                paymentText = GetFixedLengthString(Replace(Math.Abs(paymentValue).ToString(), ".", ""), 16, "0"c, False)
            End If
            _paymentAmount = paymentText

            ' The flag is fitted to 1 character and the program name to 8, both space-filled,
            ' which completes the 82-character layout.
            _budgetTypeFlag = GetFixedLengthString(ipBudgetTypeFlag, 1, " "c, True)
            _programName = GetFixedLengthString(ipProgramName, 8, " "c, True)
        End Sub

        ''' <summary>
        ''' Append order is district, year, account, amount, flag, program. The constructor already
        ''' fitted each part to its width, so nothing is padded here.
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim sb As New StringBuilder(SIZE)
            sb.Append(_dist)
            sb.Append(_year)
            sb.Append(_unformattedAcctNumber)
            sb.Append(_paymentAmount)
            sb.Append(_budgetTypeFlag)
            sb.Append(_programName)
            Return sb.ToString()
        End Function
    End Class

    ''' <summary>
    ''' Holds one budget-check reply. SIZE 159 is the 109 positions that Parse reads
    ''' (50+16+1+2+16+16+8) plus the 50-character RFU area.
    ''' </summary>
    Public Class BudgetCheckResultInfo
        Private _acctClass As String = Nothing
        Private _amount As Double = 0
        Private _budgetType As String = Nothing
        Private _statusCode As String = Nothing
        Private _overdrawnAmount As Double = 0
        Private _balanceAmount As Double = 0
        Private _projectName As String = Nothing
        Private _RFU As String = Space(50)
        Private _isWarning As Boolean
        Private _isHardError As Boolean
        Private _statusMessage As String = Nothing

        Public Shared ReadOnly SIZE As Integer = 159

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Clears every field so that reusing an instance for another Parse call never carries over
        ''' values or flags from the previous reply.
        ''' </summary>
        Private Sub ResetMe()
            _acctClass = Nothing
            _amount = 0
            _budgetType = Nothing
            _statusCode = Nothing
            _overdrawnAmount = 0
            _balanceAmount = 0
            _projectName = Nothing
            _RFU = Space(50)
            _isWarning = False
            _isHardError = False
            _statusMessage = Nothing
        End Sub

        ''' <summary>
        ''' Reads str by 1-based Mid positions. If str is blank, nothing is parsed: both flags stay
        ''' False and StatusMessage stays Nothing, whatever status holds.
        ''' </summary>
        Public Sub Parse(ByVal str As String, ByVal status As String)
            ResetMe()
            If Not String.IsNullOrEmpty(Trim(str)) Then
                Dim message As String = ""
                Dim overdrawnText As String = ""
                Dim balanceText As String = ""
                Dim prefix As String = ""

                ' This is a substring test, so "04", "05", "40", "0" or an empty status all take
                ' the Account not found branch. A Nothing status makes String.Contains throw
                ' ArgumentNullException.
                If Not "0405".Contains(status) Then
                    _acctClass = Mid(str, 1, 50)
                    ' If TryParse fails, the value is left at 0. Each 16-digit amount is in cents,
                    ' so "0000000000012345" becomes 123.45.
                    Double.TryParse(Mid(str, 51, 16), _amount)
                    _amount /= 100
                    _budgetType = Mid(str, 67, 1)
                    _statusCode = Mid(str, 68, 2)
                    Double.TryParse(Mid(str, 70, 16), _overdrawnAmount)
                    _overdrawnAmount /= 100
                    ' Formatting gives text such as "$ 1,234.50". The space after the dollar sign
                    ' is removed later from the whole message.
                    overdrawnText = Format(_overdrawnAmount, "$ #,##0.00")
                    Double.TryParse(Mid(str, 86, 16), _balanceAmount)
                    _balanceAmount /= 100
                    balanceText = Format(_balanceAmount, "$ #,##0.00")
                    _projectName = Mid(str, 102, 8)

                    Dim lineText As String = ""
                    ' _CurrentLineNumber is shared state set outside this class. A value of 0 or
                    ' less leaves lineText empty, so most messages then begin with a space.
                    If GlobalServerCalls._CurrentLineNumber > 0 Then
                        lineText = "Line " & GetFixedLengthString(GlobalServerCalls._CurrentLineNumber, 4, "0"c, False)
                    End If

                    ' StatusCode reads the _statusCode that was just taken from positions 68-69.
                    ' Each case sets both flags and builds the text, since ResetMe already cleared
                    ' them.
                    Select Case StatusCode
                        Case "OK"
                            _isHardError = False
                            _isWarning = False
                            If GlobalServerCalls._CurrentLineNumber > 0 Then
                                message = lineText & " has a remaining balance of " & balanceText
                            Else
                                message = "Remaining balance = " & balanceText
                            End If
                        Case "BW"
                            _isHardError = False
                            _isWarning = True
                            message = lineText & " account balance " & balanceText & " will be overdrawn by " & overdrawnText & "."
                        ' OW has the same severity as BW and differs only in the override note
                        ' added to the message.
                        Case "OW"
                            _isHardError = False
                            _isWarning = True
                            message = lineText & " account balance " & balanceText & " will be overdrawn by " & overdrawnText & ".   (Valid override found - posting permitted.)"
                        Case "BE"
                            _isHardError = True
                            _isWarning = False
                            message = lineText & " account balance " & balanceText & " will be overdrawn by " & overdrawnText & "."
                        ' The severity for SE comes from the global _BudCheckFlag: "H" makes it a
                        ' hard error and "S" a warning. Any other value sets neither flag, so the
                        ' message goes out with no prefix.
                        Case "SE"
                            If modGlobal._BudCheckFlag = "H" Then
                                _isHardError = True
                                _isWarning = False
                            ElseIf modGlobal._BudCheckFlag = "S" Then
                                _isHardError = False
                                _isWarning = True
                            Else
                                _isHardError = False
                                _isWarning = False
                            End If
                            message = lineText & " account balance " & balanceText & " will be overdrawn by " & overdrawnText & "."
                        Case "LE"
                            _isHardError = True
                            _isWarning = False
                            message = lineText & " Account has a Lockout - Cannot post"
                        ' The NA text uses the user's district and year instead of the reply
                        ' fields, and it warns only when the overdrawn amount is above zero.
                        Case "NA"
                            _isHardError = False
                            _isWarning = _overdrawnAmount > 0
                            message = "Budget blocking not installed/active for this district " & TELTANORClass.UserDiNo & ", and year " & TELTANORClass.UserYear
                        ' Any code not listed, including blanks, counts as a hard error, so an
                        ' unexpected reply blocks posting instead of passing silently.
                        Case Else
                            _isHardError = True
                            _isWarning = False
                            message = lineText & " -   Unknown error occurred in performing budget check"
                    End Select

                    ' A hard error takes precedence over a warning. OK and unflagged SE or NA
                    ' replies keep their message without a prefix.
                    If _isHardError Then
                        prefix = "Error: "
                    ElseIf IsWarning Then
                        prefix = "Warning: "
                    End If

                    If message <> "" AndAlso prefix <> "" Then
                        message = prefix & message
                    End If

                    ' Removes every "$ " in the message, so "$ 1,234.50" is shown as "$1,234.50".
                    _statusMessage = Replace(message, "$ ", "$")
                Else
                    ' In this branch the reply positions are not read, so amounts and codes stay
                    ' at their reset values.
                    _isHardError = True
                    _isWarning = False
                    prefix = "Error: "
                    _statusMessage = prefix & "Account not found"
                End If
            End If
        End Sub

        ''' <summary>
        ''' Returns Nothing until Parse has run with a nonblank reply.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return StatusMessage
        End Function

        Public ReadOnly Property AcctClass() As String
            Get
                Return _acctClass
            End Get
        End Property

        Public ReadOnly Property Amount() As Double
            Get
                Return _amount
            End Get
        End Property

        Public ReadOnly Property BalanceAmount() As Double
            Get
                Return _balanceAmount
            End Get
        End Property

        Public ReadOnly Property BudgetType() As String
            Get
                Return _budgetType
            End Get
        End Property

        Public ReadOnly Property IsHardError() As Boolean
            Get
                Return _isHardError
            End Get
        End Property

        Public ReadOnly Property IsWarning() As Boolean
            Get
                Return _isWarning
            End Get
        End Property

        Public ReadOnly Property OverdrawnAmount() As Double
            Get
                Return _overdrawnAmount
            End Get
        End Property

        Public ReadOnly Property ProjectName() As String
            Get
                Return _projectName
            End Get
        End Property

        Public ReadOnly Property StatusCode() As String
            Get
                Return _statusCode
            End Get
        End Property

        Public ReadOnly Property StatusMessage() As String
            Get
                Return _statusMessage
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Holds a balance array and value. GetBalance is shared and returns
    ''' GlobalServerCalls._BalanceAmt.BalanceRt, not the array of the instance it is called on.
    ''' </summary>
    Public Class BalanceAmt
        Private _balance As Double
        Private _balanceRt() As String

        Public Sub New()
        End Sub

        Public Property BalanceRt() As String()
            Get
                Return _balanceRt
            End Get
            Set(value As String())
                _balanceRt = value
            End Set
        End Property

        Public Property Balance() As Double
            Get
                Return _balance
            End Get
            Set(value As Double)
                _balance = value
            End Set
        End Property

        ''' <summary>
        ''' Sends one 77-character detail record per account and blocks, while pumping messages,
        ''' until the reply handling clears _IsProcessing. It returns Nothing without sending if
        ''' another call is running and waiting is not allowed.
        ''' </summary>
        Public Shared Function GetBalance(ByVal type As String, ByVal diNo As String, ByVal year As String, ByVal acct() As String) As String()
            ' PadLeft only lengthens, so a district longer than three characters is kept as it is
            ' and pushes the rest of its record to the right.
            diNo = diNo.PadLeft(3, "0"c)
            year = modGlobal.GetFullYear(year)

            Dim requestData As String = ""
            ' An empty array gives UBound -1, so the record count is 0 and no detail text is
            ' built. A Nothing array makes UBound throw before the lock is taken.
            GlobalServerCalls._detailRcdNum = UBound(acct) + 1
            For i As Integer = 0 To UBound(acct)
                requestData = requestData & diNo & year & acct(i)
                ' Each record is filled to the next multiple of 77, so record i starts at 77*i. If
                ' district, year and account together exceed 77 characters, PadRight adds nothing
                ' and every later record starts past its slot.
                requestData = requestData.PadRight(77 * (i + 1), " "c)
            Next

            ' The call name is used only in the lock logging.
            Dim callName As String = "GlobalServerCalls.GetBalance GLD.AP.GENERAL.10.08.01"
            ' Only one server call may run at a time. With DontWaitForServer set, or while a call
            ' of this class waits, the call gives up at once and returns Nothing. Otherwise it pumps
            ' Windows messages until the running call clears the flag.
            If EntryPoint.__ServerCallInProgress Then
                If modGlobal.DontWaitForServer OrElse _IsSearching OrElse _IsProcessing Then
                    Return Nothing
                End If
                modGlobal.ServerCallInProgressLogger(callName & " waiting for an in-progress server call to complete", False, True)
                While EntryPoint.__ServerCallInProgress
                    Application.DoEvents()
                End While
                modGlobal.ServerCallInProgressLogger(callName & " is OK to continue", False, True)
            End If

            ' The lock is taken before the Try, and the Catch releases it, so a failed send does
            ' not leave later calls waiting forever.
            EntryPoint.__ServerCallInProgress = True
            modGlobal.ServerCallInProgressLogger(callName, True, False)
            Try

            ' Records are cached and cleared first, so the reply for this call does not mix with
            ' records from an earlier one.
            EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
            EntryPoint._SCB.ResetRecords()
            ' Set before the commands go out. The wait below ends only when _IsProcessing turns
            ' False, which this method does only when a send fails.
            GlobalServerCalls._IsProcessing = True

            Dim socketProxy As TELTANORSocketProxy = EntryPoint._MySocketProxy
            Dim taskInfo As New TELTANORDataStructures.ServerTaskInfo("GLD", "AP", "GENERAL")
            ' Command 01 carries the type and "Y". Command 02 carries the detail records with
            ' their size and count. The empty command 03 follows.
            socketProxy.SendCommand(taskInfo, New TELTANORDataStructures.ServerCommandInfo(taskInfo, "10", "08", "01", "Y", type))

            Dim detailCommand As New TELTANORDataStructures.ServerCommandInfo(taskInfo, "10", "08", "02", "N", requestData)
            detailCommand.RecordSize = "77"
            detailCommand.NumberOfRecords = GlobalServerCalls._detailRcdNum.ToString()
            socketProxy.SendCommand(taskInfo, detailCommand)

            ' Both handlers are attached before command 03 is sent, so they are in place for the
            ' completion or timeout notification.
            AddHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf GlobalServerCalls.ProcessGetBalance
            AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf GlobalServerCalls.HandleTimeout

            socketProxy.SendCommand(taskInfo, New TELTANORDataStructures.ServerCommandInfo(taskInfo, "10", "08", "03", "N", ""))
            Catch
                GlobalServerCalls._IsProcessing = False
                EntryPoint.__ServerCallInProgress = False
                modGlobal.ServerCallInProgressLogger(callName, False, False)
                Throw
            End Try

            ' DoEvents lets socket callbacks and other UI events run during the wait. The loop has
            ' no time limit of its own and ends only when the flag is cleared.
            While GlobalServerCalls._IsProcessing
                Application.DoEvents()
            End While

            ' The lock is released only after the reply has been handled, so a waiting caller
            ' resumes after _BalanceAmt has been filled.
            EntryPoint.__ServerCallInProgress = False
            modGlobal.ServerCallInProgressLogger(callName, False, False)

            ' Returns whatever the reply handling stored in the shared _BalanceAmt. Another call
            ' that fills it later replaces what a caller reads there.
            Return GlobalServerCalls._BalanceAmt.BalanceRt
        End Function
    End Class

    ''' <summary>
    ''' Holds one district record: a 3-character district, a 4-character fiscal year, then a
    ''' GLDSYS.DISTRICT record of DLLRECSIZE characters.
    ''' </summary>
    Public Class GLDSYSDistrict
        Implements ICloneable

        Private _distNo As String = Nothing
        Private _FY As String = Nothing
        Private _value As GLDSYS.DISTRICT = New GLDSYS.DISTRICT(Nothing)

        ''' <summary>
        ''' These shared fields are set when the class is first used, from the proxy's
        ''' ServerDataType, so EntryPoint._MySocketProxy must already exist. Otherwise the type
        ''' initializer throws and the class cannot be used.
        ''' </summary>
        Public Shared ReadOnly DLLRECSIZE As Integer = GLDSYS.DISTRICT.GetSize(EntryPoint._MySocketProxy.ServerDataType)
        Public Shared ReadOnly SIZE As Integer = DLLRECSIZE + 7

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Every exception is swallowed, so the result can be partly filled. A 5-character string
        ''' sets DistNo but leaves FY Nothing and Value at its default, and Nothing sets nothing.
        ''' </summary>
        Public Shared Function Parse(ByVal theString As String) As GLDSYSDistrict
            Dim result As New GLDSYSDistrict()
            Try
                result.DistNo = theString.Substring(0, 3)
                result.FY = theString.Substring(3, 4)
                With result
                    ' FromString is called on the current default Value and its result replaces
                    ' Value, using the same server data type that sized the record.
                    .Value = .Value.FromString(theString.Substring(7, DLLRECSIZE), EntryPoint._MySocketProxy.ServerDataType)
                End With
            Catch ex As Exception
            End Try
            Return result
        End Function

        Public Property DistNo() As String
            Get
                Return _distNo
            End Get
            Set(value As String)
                _distNo = value
            End Set
        End Property

        Public Property FY() As String
            Get
                Return _FY
            End Get
            Set(value As String)
                _FY = value
            End Set
        End Property

        Public Property Value() As GLDSYS.DISTRICT
            Get
                Return _value
            End Get
            Set(value As GLDSYS.DISTRICT)
                _value = value
            End Set
        End Property

        ''' <summary>
        ''' MemberwiseClone makes a shallow copy. The strings are immutable, and whether Value is
        ''' shared depends on whether GLDSYS.DISTRICT is a value or a reference type.
        ''' </summary>
        Public Function Clone() As Object Implements ICloneable.Clone
            Return MemberwiseClone()
        End Function
    End Class

    'External Class-Entity File - 542CF-NACHA-EDD-Configuration-Info-Record - [*.542CF]
    Partial Public Class E542CFRecord
        ''' <summary>
        ''' LENGTH 216 equals the sum of the sixteen field widths below, from DI_NO (2) through
        ''' FILLER (24).
        ''' </summary>
        Public Const LENGTH As Integer = 216

        Private Const _C_E542CF_DI_NO_LEN As Integer = 2
        Private Const _C_E542CF_FEIN_LEN As Integer = 9
        Private Const _C_E542CF_EDD_EMPLOYER_ACCT_NO_LEN As Integer = 8
        Private Const _C_E542CF_SSN_LEN As Integer = 9
        Private Const _C_E542CF_ENTITY_NAME_LEN As Integer = 45
        Private Const _C_E542CF_ADDRESS_LEN As Integer = 40
        Private Const _C_E542CF_CITY_LEN As Integer = 25
        Private Const _C_E542CF_STATE_LEN As Integer = 2
        Private Const _C_E542CF_ZIP_LEN As Integer = 5
        Private Const _C_E542CF_ZIP_EXT_LEN As Integer = 4
        Private Const _C_E542CF_AREA_CODE_LEN As Integer = 3
        Private Const _C_E542CF_PHONE_LEN As Integer = 7
        Private Const _C_E542CF_RFU_LEN As Integer = 15
        Private Const _C_E542CF_AUDIT_DATE_LEN As Integer = 14
        Private Const _C_E542CF_AUDIT_ID_LEN As Integer = 4
        Private Const _C_E542CF_FILLER_LEN As Integer = 24

        Private _ServerDataType As String

        'Private Variables to hold property values
        Private _E542CF_DI_NO As String
        Private _E542CF_FEIN As String
        Private _E542CF_EDD_EMPLOYER_ACCT_NO As String
        Private _E542CF_SSN As String
        Private _E542CF_ENTITY_NAME As String
        Private _E542CF_ADDRESS As String
        Private _E542CF_CITY As String
        Private _E542CF_STATE As String
        Private _E542CF_ZIP As String
        Private _E542CF_ZIP_EXT As String
        Private _E542CF_AREA_CODE As String
        Private _E542CF_PHONE As String
        Private _E542CF_RFU As String
        Private _E542CF_AUDIT_DATE As String
        Private _E542CF_AUDIT_ID As String
        Private _E542CF_FILLER As String

        ''' <summary>
        ''' Setters store values unchanged. Getters trim and then fit each value to its constant
        ''' width, so reads always return fixed-width fields and a Nothing value becomes pure fill.
        ''' </summary>
        Public Property E542CF_DI_NO() As String
            Get
                ' DI_NO is the only field filled with '0', so " 5 " is trimmed to "5" and returned
                ' as a two-character zero-filled number.
                Return GetFixedLengthString(Trim(_E542CF_DI_NO), _C_E542CF_DI_NO_LEN, "0"c, False)
            End Get
            Set(value As String)
                _E542CF_DI_NO = value
            End Set
        End Property

        ''' <summary>
        ''' FEIN uses space fill even though it is numeric, so a short value keeps trailing spaces
        ''' instead of leading zeros.
        ''' </summary>
        Public Property E542CF_FEIN() As String
            Get
                Return GetFixedLengthString(Trim(_E542CF_FEIN), _C_E542CF_FEIN_LEN, " "c, True)
            End Get
            Set(value As String)
                _E542CF_FEIN = value
            End Set
        End Property

        Public Property E542CF_EDD_EMPLOYER_ACCT_NO() As String
            Get
        Return GetFixedLengthString(Trim(_E542CF_EDD_EMPLOYER_ACCT_NO), _C_E542CF_EDD_EMPLOYER_ACCT_NO_LEN, " "c, True)
            End Get
            Set(value As String)
                _E542CF_EDD_EMPLOYER_ACCT_NO = value
            End Set
        End Property

        Public Property E542CF_SSN() As String
            Get
                Return GetFixedLengthString(Trim(_E542CF_SSN), _C_E542CF_SSN_LEN, " "c, True)
            End Get
            Set(value As String)
                _E542CF_SSN = value
            End Set
        End Property

        Public Property E542CF_ENTITY_NAME() As String
            Get
                ' At 45 characters the entity name is the widest field, and leading spaces are
                ' removed by Trim before it is fitted.
                Return GetFixedLengthString(Trim(_E542CF_ENTITY_NAME), _C_E542CF_ENTITY_NAME_LEN, " "c, True)
            End Get
            Set(value As String)
                _E542CF_ENTITY_NAME = value
            End Set
        End Property

        Public Property E542CF_ADDRESS() As String
            Get
                Return GetFixedLengthString(Trim(_E542CF_ADDRESS), _C_E542CF_ADDRESS_LEN, " "c, True)
            End Get
            Set(value As String)
                _E542CF_ADDRESS = value
            End Set
        End Property

        Public Property E542CF_CITY() As String
            Get
                Return GetFixedLengthString(Trim(_E542CF_CITY), _C_E542CF_CITY_LEN, " "c, True)
            End Get
            Set(value As String)
                _E542CF_CITY = value
            End Set
        End Property

        Public Property E542CF_STATE() As String
            Get
                Return GetFixedLengthString(Trim(_E542CF_STATE), _C_E542CF_STATE_LEN, " "c, True)
            End Get
            Set(value As String)
                _E542CF_STATE = value
            End Set
        End Property

        Public Property E542CF_ZIP() As String
            Get
                Return GetFixedLengthString(Trim(_E542CF_ZIP), _C_E542CF_ZIP_LEN, " "c, True)
            End Get
            Set(value As String)
                _E542CF_ZIP = value
            End Set
        End Property

        Public Property E542CF_ZIP_EXT() As String
            Get
                ' ZIP and its 4-character extension are separate fields, so a combined ZIP+4
                ' written to E542CF_ZIP is simply fitted to 5 characters.
                Return GetFixedLengthString(Trim(_E542CF_ZIP_EXT), _C_E542CF_ZIP_EXT_LEN, " "c, True)
            End Get
            Set(value As String)
                _E542CF_ZIP_EXT = value
            End Set
        End Property

        Public Property E542CF_AREA_CODE() As String
            Get
                Return GetFixedLengthString(Trim(_E542CF_AREA_CODE), _C_E542CF_AREA_CODE_LEN, " "c, True)
            End Get
            Set(value As String)
                _E542CF_AREA_CODE = value
            End Set
        End Property

        Public Property E542CF_PHONE() As String
            Get
                Return GetFixedLengthString(Trim(_E542CF_PHONE), _C_E542CF_PHONE_LEN, " "c, True)
            End Get
            Set(value As String)
                _E542CF_PHONE = value
            End Set
        End Property

        Public Property E542CF_RFU() As String
            Get
                Return GetFixedLengthString(Trim(_E542CF_RFU), _C_E542CF_RFU_LEN, " "c, True)
            End Get
            Set(value As String)
                _E542CF_RFU = value
            End Set
        End Property

        ''' <summary>
        ''' The audit date is held as 14 characters of plain text with no date parsing or checking.
        ''' </summary>
        Public Property E542CF_AUDIT_DATE() As String
            Get
                Return GetFixedLengthString(Trim(_E542CF_AUDIT_DATE), _C_E542CF_AUDIT_DATE_LEN, " "c, True)
            End Get
            Set(value As String)
                _E542CF_AUDIT_DATE = value
            End Set
        End Property

        Public Property E542CF_AUDIT_ID() As String
            Get
                Return GetFixedLengthString(Trim(_E542CF_AUDIT_ID), _C_E542CF_AUDIT_ID_LEN, " "c, True)
            End Get
            Set(value As String)
                _E542CF_AUDIT_ID = value
            End Set
        End Property

        ''' <summary>
        ''' The filler is fitted to 24 characters like the other fields, so reading it always yields
        ''' the full width, blank when never set.
        ''' </summary>
        Public Property E542CF_FILLER() As String
            Get
                Return GetFixedLengthString(Trim(_E542CF_FILLER), _C_E542CF_FILLER_LEN, " "c, True)
            End Get
            Set(value As String)
                _E542CF_FILLER = value
            End Set
        End Property
    End Class
#End Region 'Nested Classes - A-Z

End Class
