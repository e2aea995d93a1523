' Builds and reads the fixed-width text records exchanged with a balance check, and turns its
' reply codes into user messages. ACSBALCHK_CONTROL pairs one 80-character header with an array of
' 160-character line items. Each record keeps raw text in backing fields and applies width and
' fill only when a property is read, so AsString concatenates the getters in field order, and
' FromString slices a reply with the same width constants. Once a line item holds a reply,
' GetAccountErrorMessage maps its error code and flag to a title and description, calling
' GetAccountFieldSpecs to find the offending field in the district's account layout.
' GetBudgetCheckMessage maps its check status to a message plus warning and hard-error flags.
#Region "Imports"

Imports System.IO
Imports System.Text
Imports TELTANORSystem
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.Databases
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports QSSAPIBaseSQL

#End Region


Partial Public NotInheritable Class GlobalServerCalls


    Partial Public Class E542EDRecord

        ''' <summary>
        ''' Both branches append the same 22 fields in the same order, so the result does not depend
        ''' on _ServerDataType. Nothing is padded here, so the record's width rests entirely on what
        ''' each property returns. A layout change for one server type has to be made in its own
        ''' branch.
        ''' </summary>
        Public Function AsString() As String
            Dim s As StringBuilder = New StringBuilder

            Select Case _ServerDataType
                Case "QDBI"
                    s.Append(Me.E542ED_VE_DI_NO)
                    s.Append(Me.E542ED_VE_NO)
                    s.Append(Me.E542ED_VE_NAME)
                    s.Append(Me.E542ED_VE_NAME_LAST)
                    s.Append(Me.E542ED_VE_NAME_FIRST)
                    s.Append(Me.E542ED_VE_NAME_MI)
                    s.Append(Me.E542ED_VE_1099_FLAG)
                    s.Append(Me.E542ED_VE_TIN)
                    s.Append(Me.E542ED_VE_1099_NAME)
                    s.Append(Me.E542ED_VE_SSN_FLAG)
                    s.Append(Me.E542ED_VE_542_FLAG)
                    s.Append(Me.E542ED_VE_542_REPORTING_DATE)
                    s.Append(Me.E542ED_VE_ADDR)
                    s.Append(Me.E542ED_VE_PHONE)
                    s.Append(Me.E542ED_FILLER1)
                    s.Append(Me.E542ED_FILLER2)
                    s.Append(Me.E542ED_VE_CONTRACT_START_DATE)
                    s.Append(Me.E542ED_VE_CONTRACT_END_DATE)
                    s.Append(Me.E542ED_VE_CONTINUING_FLAG)
                    s.Append(Me.E542ED_AUDITFILLER)
                    s.Append(Me.E542ED_VE_AMOUNT_PAID)
                    s.Append(Me.E542ED_VE_CONTRACT_AMOUNT)
                Case Else
                    s.Append(Me.E542ED_VE_DI_NO)
                    s.Append(Me.E542ED_VE_NO)
                    s.Append(Me.E542ED_VE_NAME)
                    s.Append(Me.E542ED_VE_NAME_LAST)
                    s.Append(Me.E542ED_VE_NAME_FIRST)
                    s.Append(Me.E542ED_VE_NAME_MI)
                    s.Append(Me.E542ED_VE_1099_FLAG)
                    s.Append(Me.E542ED_VE_TIN)
                    s.Append(Me.E542ED_VE_1099_NAME)
                    s.Append(Me.E542ED_VE_SSN_FLAG)
                    s.Append(Me.E542ED_VE_542_FLAG)
                    s.Append(Me.E542ED_VE_542_REPORTING_DATE)
                    s.Append(Me.E542ED_VE_ADDR)
                    s.Append(Me.E542ED_VE_PHONE)
                    s.Append(Me.E542ED_FILLER1)
                    s.Append(Me.E542ED_FILLER2)
                    s.Append(Me.E542ED_VE_CONTRACT_START_DATE)
                    s.Append(Me.E542ED_VE_CONTRACT_END_DATE)
                    s.Append(Me.E542ED_VE_CONTINUING_FLAG)
                    s.Append(Me.E542ED_AUDITFILLER)
                    s.Append(Me.E542ED_VE_AMOUNT_PAID)
                    s.Append(Me.E542ED_VE_CONTRACT_AMOUNT)
            End Select


            Return s.ToString
        End Function
    End Class
	
    ''' <summary>
    ''' Holds one request or reply: Header starts as an empty header, while LineItems stays Nothing
    ''' until an array is assigned, so callers that walk the items must allow for Nothing.
    ''' </summary>
    Public Class ACSBALCHK_CONTROL

        Private _Header As ACSBALCHK_CONTROL_Header = New ACSBALCHK_CONTROL_Header
        Public Property Header As ACSBALCHK_CONTROL_Header
            Get
                Return _Header
            End Get
            Set(value As ACSBALCHK_CONTROL_Header)
                _Header = value
            End Set
        End Property

        Private _LineItems() As ACSBALCHK_CONTROL_LineItem
        Public Property LineItems As ACSBALCHK_CONTROL_LineItem()
            Get
                Return _LineItems
            End Get
            Set(value As ACSBALCHK_CONTROL_LineItem())
                _LineItems = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' The widths add up to LENGTH: 3 + 4 + 4 + 8 + 1 + 60 = 80.
    ''' </summary>
    Public Class ACSBALCHK_CONTROL_Header

        Public Const LENGTH As Integer = 80

        Private Const _C_DISTRICTNO_LEN As Integer = 3
        Private Const _C_YEARNO_LEN As Integer = 4
        Private Const _C_RECORDCOUNT_LEN As Integer = 4
        Private Const _C_PROGRAMNAME_LEN As Integer = 8
        Private Const _C_BUDGETTYPE_LEN As Integer = 1
        Private Const _C_RFU_LEN As Integer = 60

        ''' <summary>
        ''' Values are stored exactly as set, and the getters trim and fix them to width on every
        ''' read. A DistrictNo set to " 7" therefore reads back as three characters filled with "0".
        ''' </summary>
        Private _DistrictNo As String = ""
        Private _YearNo As String = ""
        Private _RecordCount As String = ""
        Private _ProgramName As String = ""
        Private _BudgetType As String = ""
        Private _RFU As String = ""

        ''' <summary>
        ''' DISTRICT NO (3 DIGITS)
        ''' </summary>
        Public Property DistrictNo() As String
            Get
                ' Numeric-style fields use "0" as fill with False as the last argument, while text
                ' fields use a space with True.
                DistrictNo = TELTANORNetBase.CoreRoutines.GetFixedLengthString(Trim(_DistrictNo), _C_DISTRICTNO_LEN, "0", False)
            End Get
            Set(ByVal Value As String)
                _DistrictNo = Value
            End Set
        End Property

        ''' <summary>
        ''' YEAR  
        ''' </summary>
        Public Property YearNo() As String
            Get
                YearNo = TELTANORNetBase.CoreRoutines.GetFixedLengthString(Trim(_YearNo), _C_YEARNO_LEN, " ", True)
            End Get
            Set(ByVal Value As String)
                _YearNo = Value
            End Set
        End Property

        ''' <summary>
        ''' (Line Item Count)
        ''' </summary>
        Public Property RecordCount() As String
            Get
                ' Carries the line item count as text. Nothing in this class ties it to LineItems,
                ' so whoever builds the control must set it to match.
                RecordCount = TELTANORNetBase.CoreRoutines.GetFixedLengthString(Trim(_RecordCount), _C_RECORDCOUNT_LEN, "0", False)
            End Get
            Set(ByVal Value As String)
                _RecordCount = Value
            End Set
        End Property

        ''' <summary>
        ''' PROGRAM NAME (AP0030)
        ''' </summary>
        Public Property ProgramName() As String
            Get
                ProgramName = TELTANORNetBase.CoreRoutines.GetFixedLengthString(Trim(_ProgramName), _C_PROGRAMNAME_LEN, " ", True)
            End Get
            Set(ByVal Value As String)
                _ProgramName = Value
            End Set
        End Property

        ''' <summary>
        ''' BUDGET TYPE
        ''' </summary>
        Public Property BudgetType() As String
            Get
                BudgetType = TELTANORNetBase.CoreRoutines.GetFixedLengthString(Trim(_BudgetType), _C_BUDGETTYPE_LEN, " ", True)
            End Get
            Set(ByVal Value As String)
                _BudgetType = Value
            End Set
        End Property

        ''' <summary>
        ''' RFU
        ''' </summary>
        Public Property RFU() As String
            Get
                RFU = TELTANORNetBase.CoreRoutines.GetFixedLengthString(Trim(_RFU), _C_RFU_LEN, " ", True)
            End Get
            Set(ByVal Value As String)
                _RFU = Value
            End Set
        End Property


        ''' <summary>
        ''' Appends the fields in the order of the width constants. The result is 80 characters as
        ''' long as each getter returns exactly its declared width.
        ''' </summary>
        Public Function AsString() As String
            Dim s As StringBuilder = New StringBuilder

            s.Append(Me.DistrictNo)
            s.Append(Me.YearNo)
            s.Append(Me.RecordCount)
            s.Append(Me.ProgramName)
            s.Append(Me.BudgetType)
            s.Append(Me.RFU)

            Return s.ToString
        End Function
    End Class

    ''' <summary>
    ''' The widths add up to LENGTH: 4+3+4+2+50+16+8+1+1+4+2+4+2+16+16+27 = 160. FromString and
    ''' AsString both walk the fields in this order.
    ''' </summary>
    Public Class ACSBALCHK_CONTROL_LineItem

        Public Const LENGTH As Integer = 160

        Private Const _C_LINENO_LEN As Integer = 4
        Private Const _C_DISTRICTNO_LEN As Integer = 3
        Private Const _C_YEARNO_LEN As Integer = 4
        Private Const _C_TRANSACTIONTYPE_LEN As Integer = 2
        Private Const _C_ACCTCLASS_LEN As Integer = 50
        Private Const _C_AMOUNT_LEN As Integer = 16
        Private Const _C_PROGRAMNAME_LEN As Integer = 8
        Private Const _C_BUDGETTYPE_LEN As Integer = 1
        Private Const _C_FIELDCHECKFLAG_LEN As Integer = 1
        Private Const _C_RESPONSEFIELDNO_LEN As Integer = 4
        Private Const _C_RESPONSEERRORCODE_LEN As Integer = 2
        Private Const _C_RESPONSEERRORFLAG_LEN As Integer = 4
        Private Const _C_RESPONSECHECKSTATUS_LEN As Integer = 2
        Private Const _C_RESPONSEOVERDRAWNAMOUNT_LEN As Integer = 16
        Private Const _C_RESPONSEACCOUNTBALANCE_LEN As Integer = 16
        Private Const _C_RFU_LEN As Integer = 27

        ''' <summary>
        ''' The backing fields keep raw, untrimmed text, either as assigned by a caller or as sliced
        ''' out of a reply by FromString. Every public getter reformats them on read.
        ''' </summary>
        Private _LineNo As String = ""
        Private _DistrictNo As String = ""
        Private _YearNo As String = ""
        Private _TransactionType As String = ""
        Private _Acctclass As String = ""
        Private _Amount As String = ""
        Private _ProgramName As String = ""
        Private _BudgetType As String = ""
        Private _FieldCheckFlag As String = ""
        Private _ResponseFieldNo As String = ""
        Private _ResponseErrorCode As String = ""
        Private _ResponseErrorFlag As String = ""
        Private _ResponseCheckStatus As String = ""
        Private _ResponseOverdrawnAmount As String = ""
        Private _ResponseAccountBalance As String = ""
        Private _RFU As String = ""

        ''' <summary>
        ''' Line No
        ''' </summary>
        Public Property LineNo As String
            Get
                ' LineNo is 0-based here, since GetBudgetCheckMessage shows it plus one.
                Return TELTANORNetBase.CoreRoutines.GetFixedLengthString(Trim(_LineNo), _C_LINENO_LEN, "0", False)
            End Get
            Set(ByVal Value As String)
                _LineNo = Value
            End Set
        End Property

        ''' <summary>
        ''' DISTRICT NO (3 DIGITS)
        ''' </summary>
        Public Property DistrictNo() As String
            Get
                DistrictNo = TELTANORNetBase.CoreRoutines.GetFixedLengthString(Trim(_DistrictNo), _C_DISTRICTNO_LEN, "0", False)
            End Get
            Set(ByVal Value As String)
                _DistrictNo = Value
            End Set
        End Property

        ''' <summary>
        ''' YEAR  
        ''' </summary>
        Public Property YearNo() As String
            Get
                YearNo = TELTANORNetBase.CoreRoutines.GetFixedLengthString(Trim(_YearNo), _C_YEARNO_LEN, " ", True)
            End Get
            Set(ByVal Value As String)
                _YearNo = Value
            End Set
        End Property

        ''' <summary>
        ''' TRANSACTION TYPE 
        ''' </summary>
        Public Property TransactionType As String
            Get
                Return TELTANORNetBase.CoreRoutines.GetFixedLengthString(Trim(_TransactionType), _C_TRANSACTIONTYPE_LEN, " ", True)
            End Get
            Set(ByVal Value As String)
                _TransactionType = Value
            End Set
        End Property

        ''' <summary>
        ''' ACCOUNT CLASS / TRANSFER CODE (50 characters)
        ''' </summary>
        Public Property AcctClass() As String
            Get
                Return TELTANORNetBase.CoreRoutines.GetFixedLengthString(Trim(_Acctclass), _C_ACCTCLASS_LEN, " ", True)
            End Get
            Set(ByVal Value As String)
                _Acctclass = Value
            End Set
        End Property

        ''' <summary>
        ''' Amount (+,-0000000000000)
        ''' </summary>
        Public Property Amount() As String
            Get
                ' Gives a sign plus 15 digits, which is 16 characters and matches _C_AMOUNT_LEN. A
                ' numeric value is parsed as a Decimal and converted with Convert.ToInt32, which
                ' rounds to the nearest whole number with ties going to even. So "1234.6" becomes
                ' 1235, and "-50" becomes "-" followed by 50 in 15 "0"-filled characters.
                ' GetBudgetCheckMessage divides the value by 100 for display.
                If IsNumeric(_Amount) Then
                    Dim amountValue As Decimal
                    Decimal.TryParse(_Amount, amountValue)
                    ' Zero counts as non-negative and gets "+".
                    If amountValue >= 0 Then
                        Amount = "+" & TELTANORNetBase.CoreRoutines.GetFixedLengthString(Convert.ToInt32(amountValue), 15, "0", False)
                    Else
                        Amount = "-" & TELTANORNetBase.CoreRoutines.GetFixedLengthString(Convert.ToInt32(Math.Abs(amountValue)), 15, "0", False)
                    End If
                Else
                    ' Empty or non-numeric input never fails. It yields "+" and fifteen zeros,
                    ' which still keeps the field at 16 characters.
                    Amount = "+" & StrDup(15, "0")
                End If
            End Get
            Set(ByVal Value As String)
                _Amount = Value
            End Set
        End Property

        ''' <summary>
        ''' PROGRAM NAME (AP0030)
        ''' </summary>
        Public Property ProgramName() As String
            Get
                ProgramName = TELTANORNetBase.CoreRoutines.GetFixedLengthString(Trim(_ProgramName), _C_PROGRAMNAME_LEN, " ", True)
            End Get
            Set(ByVal Value As String)
                _ProgramName = Value
            End Set
        End Property

        ''' <summary>
        ''' BUDGET TYPE
        ''' </summary>
        Public Property BudgetType() As String
            Get
                BudgetType = TELTANORNetBase.CoreRoutines.GetFixedLengthString(Trim(_BudgetType), _C_BUDGETTYPE_LEN, " ", True)
            End Get
            Set(ByVal Value As String)
                _BudgetType = Value
            End Set
        End Property

        ''' <summary>
        ''' CHECK FLAG
        ''' </summary>
        Public ReadOnly Property FieldCheckFlag() As String
            Get
                ' Derived only from the padded TransactionType, so "EP" must match exactly at
                ' width 2. Assigning a value has no effect on what AsString writes for this field.
                If TransactionType = "EP" Then
                    Return "A"
                Else
                    Return " "
                End If
            End Get
        End Property

        ''' <summary>
        ''' CHECK FIELD NUMBER
        ''' </summary>
        Public Property ResponseFieldNo() As String
            Get
                ' The balance check returns a 1-based field number. GetAccountErrorMessage
                ' subtracts 1 from it before indexing the district layout.
                ResponseFieldNo = TELTANORNetBase.CoreRoutines.GetFixedLengthString(Trim(_ResponseFieldNo), _C_RESPONSEFIELDNO_LEN, "0", False)
            End Get
            Set(ByVal Value As String)
                _ResponseFieldNo = Value
            End Set
        End Property

        ''' <summary>
        ''' ERROR #
        ''' </summary>
        Public Property ResponseErrorCode() As String
            Get
                ResponseErrorCode = TELTANORNetBase.CoreRoutines.GetFixedLengthString(Trim(_ResponseErrorCode), _C_RESPONSEERRORCODE_LEN, " ", True)
            End Get
            Set(ByVal Value As String)
                _ResponseErrorCode = Value
            End Set
        End Property

        ''' <summary>
        ''' ERROR FLAG
        ''' </summary>
        Public Property ResponseErrorFlag() As String
            Get
                ResponseErrorFlag = TELTANORNetBase.CoreRoutines.GetFixedLengthString(Trim(_ResponseErrorFlag), _C_RESPONSEERRORFLAG_LEN, " ", True)
            End Get
            Set(ByVal Value As String)
                _ResponseErrorFlag = Value
            End Set
        End Property

        ''' <summary>
        ''' Account check/balance status flag. When returning control from balchk, balchk will set the status flag based on error number.
        ''' It will accept and return a two-byte account balance status flag, to be stored in the "BE" prefix field, based on the following:
        ''' OK - account okay
        ''' BW - account being checked during budget warning period
        ''' OW - account overdrawn, but has valid override code.
        ''' BE - account being checked during budget enforcement period, and account would be overdrawn by posting.
        ''' SE - account is a segment budget account that would cause segment depletion.
        ''' LE - account is locked (segment or object depletion) check lockout table and error flag
        ''' </summary>
        Public Property ResponseCheckStatus() As String
            Get
                ' Read as a 2-character code, which GetBudgetCheckMessage compares against its
                ' status codes.
                ResponseCheckStatus = TELTANORNetBase.CoreRoutines.GetFixedLengthString(Trim(_ResponseCheckStatus), _C_RESPONSECHECKSTATUS_LEN, " ", True)
            End Get
            Set(ByVal Value As String)
                _ResponseCheckStatus = Value
            End Set
        End Property

        ''' <summary>
        ''' Balance Deficit (if Balance &lt; 0, 16 digits)
        ''' </summary>
        Public Property ResponseOverdrawnAmount() As String
            Get
                ' GetBudgetCheckMessage parses this and divides it by 100. The NA status also
                ' tests it with CInt to set the warning flag.
                ResponseOverdrawnAmount = TELTANORNetBase.CoreRoutines.GetFixedLengthString(Trim(_ResponseOverdrawnAmount), _C_RESPONSEOVERDRAWNAMOUNT_LEN, "0", False)
            End Get
            Set(ByVal Value As String)
                _ResponseOverdrawnAmount = Value
            End Set
        End Property

        ''' <summary>
        ''' Account Balance (16 digits)
        ''' </summary>
        Public Property ResponseAccountBalance() As String
            Get
                ' Like the overdrawn amount, this is divided by 100 for display.
                ResponseAccountBalance = TELTANORNetBase.CoreRoutines.GetFixedLengthString(Trim(_ResponseAccountBalance), _C_RESPONSEACCOUNTBALANCE_LEN, "0", False)
            End Get
            Set(ByVal Value As String)
                _ResponseAccountBalance = Value
            End Set
        End Property


        Public Property RFU() As String
            Get
                RFU = TELTANORNetBase.CoreRoutines.GetFixedLengthString(Trim(_RFU), _C_RFU_LEN, " ", True)
            End Get
            Set(ByVal Value As String)
                _RFU = Value
            End Set
        End Property

        ''' <summary>
        ''' Fills this instance and returns it, rather than creating a new one. Nothing is treated
        ''' as a blank record of 160 spaces. Any other length returns Nothing before a field is
        ''' touched, so the previous values remain. cp is 1-based because Mid counts from 1.
        ''' </summary>
        Public Function FromString(s As String) As ACSBALCHK_CONTROL_LineItem
            If s Is Nothing Then
                s = Space(LENGTH)
            End If

            If s.Length <> LENGTH Then Return Nothing
            Dim cp = 1

            ' Each slice goes through its setter, so it is stored raw and reformatted to its width
            ' only when read.
            Me.LineNo = Mid(s, cp, _C_LINENO_LEN) : cp += _C_LINENO_LEN
            Me.DistrictNo = Mid(s, cp, _C_DISTRICTNO_LEN) : cp += _C_DISTRICTNO_LEN
            Me.YearNo = Mid(s, cp, _C_YEARNO_LEN) : cp += _C_YEARNO_LEN
            Me.TransactionType = Mid(s, cp, _C_TRANSACTIONTYPE_LEN) : cp += _C_TRANSACTIONTYPE_LEN
            Me.AcctClass = Mid(s, cp, _C_ACCTCLASS_LEN) : cp += _C_ACCTCLASS_LEN
            ' The amount is stored as sliced, for example "+000000000001234". IsNumeric accepts
            ' the leading sign, so the Amount getter can rebuild it.
            Me.Amount = Mid(s, cp, _C_AMOUNT_LEN) : cp += _C_AMOUNT_LEN
            Me.ProgramName = Mid(s, cp, _C_PROGRAMNAME_LEN) : cp += _C_PROGRAMNAME_LEN
            Me.BudgetType = Mid(s, cp, _C_BUDGETTYPE_LEN) : cp += _C_BUDGETTYPE_LEN
            ' The backing field is written directly because FieldCheckFlag has no setter. The
            ' getter ignores this value and recomputes it from TransactionType.
            Me._FieldCheckFlag = Mid(s, cp, _C_FIELDCHECKFLAG_LEN) : cp += _C_FIELDCHECKFLAG_LEN
            Me.ResponseFieldNo = Mid(s, cp, _C_RESPONSEFIELDNO_LEN) : cp += _C_RESPONSEFIELDNO_LEN
            Me.ResponseErrorCode = Mid(s, cp, _C_RESPONSEERRORCODE_LEN) : cp += _C_RESPONSEERRORCODE_LEN
            Me.ResponseErrorFlag = Mid(s, cp, _C_RESPONSEERRORFLAG_LEN) : cp += _C_RESPONSEERRORFLAG_LEN
            Me.ResponseCheckStatus = Mid(s, cp, _C_RESPONSECHECKSTATUS_LEN) : cp += _C_RESPONSECHECKSTATUS_LEN
            Me.ResponseOverdrawnAmount = Mid(s, cp, _C_RESPONSEOVERDRAWNAMOUNT_LEN) : cp += _C_RESPONSEOVERDRAWNAMOUNT_LEN
            Me.ResponseAccountBalance = Mid(s, cp, _C_RESPONSEACCOUNTBALANCE_LEN) : cp += _C_RESPONSEACCOUNTBALANCE_LEN
            Me.RFU = Mid(s, cp, _C_RFU_LEN) : cp += _C_RFU_LEN

            Return Me
        End Function

        ''' <summary>
        ''' Uses the same order as FromString, so a parsed reply re-serializes to the same layout.
        ''' The exceptions are FieldCheckFlag, which is recomputed, and Amount, which is normalized
        ''' to a sign plus whole digits.
        ''' </summary>
        Public Function AsString() As String
            Dim s As StringBuilder = New StringBuilder

            s.Append(Me.LineNo)
            s.Append(Me.DistrictNo)
            s.Append(Me.YearNo)
            s.Append(Me.TransactionType)
            s.Append(Me.AcctClass)
            s.Append(Me.Amount)
            s.Append(Me.ProgramName)
            s.Append(Me.BudgetType)
            s.Append(Me.FieldCheckFlag)
            s.Append(Me.ResponseFieldNo)
            s.Append(Me.ResponseErrorCode)
            s.Append(Me.ResponseErrorFlag)
            s.Append(Me.ResponseCheckStatus)
            s.Append(Me.ResponseOverdrawnAmount)
            s.Append(Me.ResponseAccountBalance)
            s.Append(Me.RFU)

            Return s.ToString
        End Function

        ''' <summary>
        ''' Functions to alert user/decode errors.
        ''' </summary>
        ''' <param name="Districtin">GLDSYS.DISTRICT record for your district.</param>
        ''' <param name="ErrorTitle">String passed by reference, returned with error title.</param>
        ''' <param name="ErrorDescription">String passed by reference, returned with error description.</param>
        ''' <remarks></remarks>
        Friend Sub GetAccountErrorMessage(ByVal Districtin As TELTANORSystem.Databases.GLDSYS.DISTRICT, ByRef ErrorTitle As String, ByRef ErrorDescription As String)

            ' i becomes the 0-based field index. ieleout and ifound only receive outputs from
            ' GetAccountFieldSpecs, and the CurrentInvalidField values take its name and value
            ' results.
            Dim i As Integer
            Dim ieleout As Integer
            Dim ifound As Integer
            Dim CurrentInvalidFieldName As String = ""
            Dim CurrentInvalidFieldVal As String = ""
            Dim CurrentInvalidFieldType As String = ""
            ' The trimmed class text is what GetAccountFieldSpecs slices by the 1-based field
            ' starts in the district layout.
            Dim AcctClassText As String = Trim(Me.AcctClass)

            ' Any exception raised below is caught and ignored, so the caller gets whatever title
            ' and description had been set by that point.
            Try

                ' Both outputs start empty, so the no-error path for code "00" with flag "0000"
                ' returns empty strings.
                ErrorTitle = ""
                ErrorDescription = ""
                ' A failed parse leaves i at 0, and after the decrement -1 is rejected by
                ' GetAccountFieldSpecs. For example, "0003" gives i = 2, the third field of the
                ' layout.
                Integer.TryParse(ResponseFieldNo, i)
                i -= 1

                ' The codes are compared as padded 2-character strings.
                Select Case ResponseErrorCode
                    Case "00"
                        ' A flag of "0000" under code "00" means there is nothing to report.
                        If ResponseErrorFlag = "0000" Then Exit Sub
                        Dim v As PCL010Manager.AcctClassValidationInfo = New PCL010Manager.AcctClassValidationInfo(PCL010Manager.AcctClassValidationInfo.AcctClassValidations.AccountInformationUninitialized)
                        ' The flag is passed to Parse with a minus sign in front, and the
                        ' validation object's ToString supplies the description.
                        v.Parse("-" & ResponseErrorFlag)
                        ErrorTitle = "Account error"
                        ErrorDescription = v.ToString
                        If IsNumeric(ResponseErrorFlag) Then
                            ' Only a flag whose numeric value is 4, such as "0004", tries to name
                            ' the field at i. When the lookup succeeds, the name is set on v and
                            ' the description is rebuilt.
                            If -CInt(ResponseErrorFlag) = -4 Then
                                If (i >= 0 OrElse CurrentInvalidFieldName = "") AndAlso GetAccountFieldSpecs(Districtin, ieleout, ifound, CurrentInvalidFieldVal, i, CurrentInvalidFieldName, AcctClassText) Then
                                    v.InvalidFieldName = CurrentInvalidFieldName
                                    ErrorTitle = "Account error"
                                    ErrorDescription = v.ToString
                                End If
                            End If
                        End If
                    Case "01"
                        ' Code 01 names the field from ResponseFieldNo. If the index is out of
                        ' range, the message ends without a value or field name.
                        If GetAccountFieldSpecs(Districtin, ieleout, ifound, CurrentInvalidFieldVal, i, CurrentInvalidFieldName, AcctClassText) Then
                            ErrorTitle = "Invalid Field Value"
                            ErrorDescription = "Cannot use the value " & CurrentInvalidFieldVal & " for " & CurrentInvalidFieldName
                        Else
                            ErrorTitle = "Invalid Field Value"
                            ErrorDescription = "Cannot use the value "
                        End If
                    Case "02"
                        ErrorTitle = "Acct not included"
                        ErrorDescription = "Cannot use this account, not included in list of accounts you may access"
                    Case "03"
                        ErrorTitle = "Acct excluded"
                        ErrorDescription = "Cannot use this account, excluded from list of accounts you may access"
                    Case "04"
                        ' Codes 04 through 08 ignore ResponseFieldNo and point at the district's
                        ' object field instead. ObjectLoc is treated as 1-based, hence the
                        ' decrement.
                        i = Districtin.ObjectLoc
                        i -= 1
                        ' Both branches give the same text. When the lookup fails,
                        ' CurrentInvalidFieldVal is still empty, so the description ends after the
                        ' colon.
                        If GetAccountFieldSpecs(Districtin, ieleout, ifound, CurrentInvalidFieldVal, i, CurrentInvalidFieldName, AcctClassText) Then
                            ErrorTitle = "Not in Valid ranges"
                            ErrorDescription = "Invalid object for payment (Usersec): " & CurrentInvalidFieldVal
                        Else
                            ErrorTitle = "Not in Valid ranges"
                            ErrorDescription = "Invalid object for payment (Usersec): " & CurrentInvalidFieldVal
                        End If
                    Case "05"
                        i = Districtin.ObjectLoc
                        i -= 1
                        If GetAccountFieldSpecs(Districtin, ieleout, ifound, CurrentInvalidFieldVal, i, CurrentInvalidFieldName, AcctClassText) Then
                            ErrorTitle = "Object is a ctrl object"
                            ErrorDescription = "Cannot use control object:" & CurrentInvalidFieldVal
                        Else
                            ErrorTitle = "Object is a ctrl object"
                            ErrorDescription = "Cannot use control object"
                        End If
                    Case "06"
                        i = Districtin.ObjectLoc
                        i -= 1
                        If GetAccountFieldSpecs(Districtin, ieleout, ifound, CurrentInvalidFieldVal, i, CurrentInvalidFieldName, AcctClassText) Then
                            ErrorTitle = "Object is a cash object"
                            ErrorDescription = "Cannot use cash object:" & CurrentInvalidFieldVal
                        Else
                            ErrorTitle = "Object is a cash object"
                            ErrorDescription = "Cannot use cash object"
                        End If
                    Case "07"
                        ' These initial values are overwritten in both branches below.
                        ErrorTitle = ""
                        ErrorDescription = "  "
                        i = Districtin.ObjectLoc
                        i -= 1
                        If GetAccountFieldSpecs(Districtin, ieleout, ifound, CurrentInvalidFieldVal, i, CurrentInvalidFieldName, AcctClassText) Then
                            ErrorTitle = "Object Field type is CT"
                            ErrorDescription = "Cannot use control [" & CurrentInvalidFieldName & "]:" & CurrentInvalidFieldVal
                        Else
                            ErrorTitle = "Object Field type is CT"
                            ErrorDescription = "Cannot use control [name]"
                        End If
                    Case "08"
                        ErrorTitle = ""
                        ErrorDescription = "                 "
                        i = Districtin.ObjectLoc
                        i -= 1
                        If GetAccountFieldSpecs(Districtin, ieleout, ifound, CurrentInvalidFieldVal, i, CurrentInvalidFieldName, AcctClassText) Then
                            ErrorTitle = "Undefined object"
                            ErrorDescription = "Cannot use undefined object:" & CurrentInvalidFieldVal
                        Else
                            ErrorTitle = "Undefined object"
                            ErrorDescription = "Cannot use undefined object"
                        End If
                    ' Code 10 decodes the flag the same way as code 00, but with no check for
                    ' "0000". It always tries to name the field from ResponseFieldNo.
                    Case "10"
                        ErrorTitle = "See Err-Flag/Field No"
                        ErrorDescription = "Check Account Errors"
                        Dim v As PCL010Manager.AcctClassValidationInfo = New PCL010Manager.AcctClassValidationInfo(PCL010Manager.AcctClassValidationInfo.AcctClassValidations.AccountInformationUninitialized)
                        v.Parse("-" & ResponseErrorFlag)
                        ErrorDescription = v.ToString
                        If GetAccountFieldSpecs(Districtin, ieleout, ifound, CurrentInvalidFieldVal, i, CurrentInvalidFieldName, AcctClassText) Then
                            v.InvalidFieldName = CurrentInvalidFieldName
                            ErrorTitle = "Account error"
                            ErrorDescription = v.ToString
                        End If
                    ' Codes 91 to 93 describe failures of the check as a whole rather than of one
                    ' account field, so they use fixed texts.
                    Case "91"
                        ErrorTitle = "District not on file"
                        ErrorDescription = "District not on file"
                    Case "92"
                        ErrorTitle = "More than 200 unique accts"
                        ErrorDescription = "(balchk limitation)"
                    Case "93"
                        ErrorTitle = "Corrupted data returned by balchk"
                        ErrorDescription = "Corrupted data returned by balchk"
                    ' An unknown code is echoed back in the description so it can still be traced.
                    Case Else
                        ErrorTitle = "Unrecognized Response Error Code"
                        ErrorDescription = "Unrecognized Response Error Code (" & ResponseErrorCode & ")"
                End Select

            Catch ex As Exception

            End Try

        End Sub

        ''' <summary>
        ''' Looks up field number FieldIndex (0-based) of the district's account-class layout: its
        ''' id goes to FieldName and its text within AcctClassValue (an unformatted class, the
        ''' layout's starts being 1-based) to FieldValue. ElementOut receives the index and Found
        ''' the field's start. Returns False, changing nothing, when the index is outside the layout.
        ''' </summary>
        Private Function GetAccountFieldSpecs(ByVal Districtin As TELTANORSystem.Databases.GLDSYS.DISTRICT, ByRef ElementOut As Integer, ByRef Found As Integer, ByRef FieldValue As String, ByVal FieldIndex As Integer, ByRef FieldName As String, ByVal AcctClassValue As String) As Boolean
            ' ElementOut, Found, FieldName and FieldValue are left as they were when a Nothing
            ' district or an out-of-range index is rejected. AcNoFields is the number of fields,
            ' so valid indexes run from 0 to AcNoFields - 1.
            If Districtin Is Nothing OrElse FieldIndex < 0 OrElse FieldIndex >= Districtin.AcNoFields Then
                Return False
            End If
            ElementOut = FieldIndex
            Found = Districtin.AcFieldStart(FieldIndex)
            FieldName = Trim(Districtin.AcFieldId(FieldIndex))
            ' Appending "" turns a Nothing class into an empty string before Mid is called. A
            ' start of 0 or less gives an empty value. For example, class "1001234567" with start
            ' 5 and length 3 gives "234".
            FieldValue = If(Found > 0, Trim(Mid(AcctClassValue & "", Found, Districtin.AcFieldLen(FieldIndex))), "")
            Return True
        End Function

        ''' <summary>
        ''' Get Budget Check string, and flags (warning/error) based on response code.
        ''' </summary>
        ''' <param name="StatusMessage">String passed by reference. This will contain message describing status of this linentiem after call.</param>
        ''' <param name="IsWarning">boolean passed by reference. Will contain Warning flag at end of routine if call succeeds</param>
        ''' <param name="IsHardError">boolean passed by reference. Will contain HardError flag value if call succeeds</param>
        ''' <remarks></remarks>
        Friend Sub GetBudgetCheckMessage(ByVal Districtin As TELTANORSystem.Databases.GLDSYS.DISTRICT, ByRef StatusMessage As String, ByRef IsWarning As Boolean, ByRef IsHardError As Boolean)
            ' s collects the message, and prefix becomes "Error: " or "Warning: " once the flags
            ' are settled.
            Dim s As String = ""
            Dim prefix As String = ""
            Dim lbl As String = ""
            Dim balStr As String = ""
            Dim overdraftStr As String = ""
            Dim amountStr As String = ""

            Dim amt As Decimal = 0
            Dim balance As Decimal = 0
            Dim overdrawn As Decimal = 0

            ' The Amount getter yields a signed value such as "+000000000001234", which
            ' Decimal.TryParse accepts. Any parse that fails leaves its variable at 0.
            Decimal.TryParse(Me.Amount, amt)
            Decimal.TryParse(Me.ResponseAccountBalance, balance)
            Decimal.TryParse(Me.ResponseOverdrawnAmount, overdrawn)

            ' The amounts are held in hundredths, so a balance field of 123456 becomes 1234.56
            ' before it is formatted with "$#,##0.00".
            amountStr = FormatNumericString(amt / 100, "$#,##0.00")
            balStr = FormatNumericString(balance / 100, "$#,##0.00")
            overdraftStr = FormatNumericString(overdrawn / 100, "$#,##0.00")

            If (IsNumeric(Me.LineNo)) Then
                lbl = "Line " & TELTANORNetBase.CoreRoutines.GetFixedLengthString(CInt(Me.LineNo) + 1, 4, "0", False) & ": "
            End If

            ' Every case sets both IsHardError and IsWarning, so the flags always reflect this
            ' call rather than any earlier value the caller passed in.
            Select Case Me.ResponseCheckStatus
                Case "OK"
                    IsHardError = False
                    IsWarning = False
                    If (CInt(Me.LineNo) > 0) Then
                        s = lbl & " has a remaining balance of " & balStr
                    Else
                        s = "Remaining balance = " & balStr

                    End If
                ' BW and OW are warnings, BE and LE are hard errors, and OW adds a note that
                ' posting is permitted.
                Case "BW"
                    IsHardError = False
                    IsWarning = True
                    s = lbl & " account balance " & balStr & " will be overdrawn by " & overdraftStr & "."
                Case "OW"
                    IsHardError = False
                    IsWarning = True
                    s = lbl & " account balance " & balStr & " will be overdrawn by " & overdraftStr & ".   (Valid override found - posting permitted.)"
                Case "BE"
                    IsHardError = True
                    IsWarning = False
                    s = lbl & " account balance " & balStr & " will be overdrawn by " & overdraftStr & "."
                Case "SE"
                    ' SE severity comes from _BudCheckFlag: "H" makes it a hard error and "S" a
                    ' warning. Any other value sets neither flag, so the message goes out with no
                    ' prefix.
                    If _BudCheckFlag = "H" Then
                        IsHardError = True
                        IsWarning = False

                    ElseIf _BudCheckFlag = "S" Then
                        IsHardError = False
                        IsWarning = True

                    Else
                        IsHardError = False
                        IsWarning = False
                    End If
                    s = lbl & " account balance " & balStr & " will be overdrawn by " & overdraftStr & "."
                Case "LE"
                    IsHardError = True
                    IsWarning = False
                    s = lbl & " Account has a Lockout - Cannot post"

                ' NA is never a hard error. It is a warning only when the overdrawn amount is
                ' above zero. Its message names the session's district and year from
                ' TELTANORClass, not this line's own fields.
                Case "NA"
                    IsHardError = False
                    IsWarning = (CInt(Me.ResponseOverdrawnAmount) > 0)
                    s = "Budget blocking not installed/active for this district " & TELTANORSystem.TELTANORNetBase.TELTANORClass.UserDiNo & ", and year " & TELTANORSystem.TELTANORNetBase.TELTANORClass.UserYear
                ' Any status not listed above is treated as a hard error.
                Case Else
                    IsHardError = True
                    IsWarning = False
                    s = lbl & " -   Unknown error occurred in performing budget check"
            End Select

            ' A hard error takes precedence, so a message never carries both prefixes.
            If (IsHardError) Then
                prefix = "Error: "
            ElseIf (IsWarning) Then
                prefix = "Warning: "
            End If

            ' When neither flag is set, as with OK, NA without an overdraft, or SE with another
            ' flag value, the message goes out unprefixed.
            If (s <> "" AndAlso prefix <> "") Then
                s = prefix & s
            End If

            ' Any space directly after a dollar sign is removed, so "$ 12.00" becomes "$12.00".
            StatusMessage = Replace(s, "$ ", "$")
        End Sub

    End Class
End Class
