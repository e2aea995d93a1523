' Converts fixed-width text records to named string fields and back for three nested classes of
' GlobalServerCalls. E542CFRecord cuts an input line into consecutive fields left to right, and
' rebuilds a line by appending the same fields in the same order. E542CFUpdateParms and
' WS_E542ED_OUTPUT_BUFFER keep raw values in their setters and do all trimming, padding and
' clean-up in their getters, so values can be set in any order and the fixed-width form is
' produced only when a property is read. E542CFUpdateParms.AsString joins its 12 formatted fields
' into a 159-character parameter string. Each class takes a server data type string in its
' constructor and branches on "QDBI", but the two branches of every Select shown here do exactly
' the same work.
Imports System.Text
Imports TELTANORSystem.TELTANORNetBase

Partial Public NotInheritable Class GlobalServerCalls
    Partial Public Class E542CFRecord

        Public Function FromString(s As String) As E542CFRecord
            ' A Nothing input becomes LENGTH spaces, so every field is set to blanks instead of
            ' the method failing.
            If s Is Nothing Then s = Space(LENGTH)
            ' Any other length returns Nothing before any field is assigned, so the record keeps
            ' whatever values it held before the call.
            If s.Length <> LENGTH Then Return Nothing
            ' Mid is 1-based, so slicing starts at 1 and each field moves position forward by its
            ' width. For example, DI_NO takes characters 1-2, FEIN 3-11, the EDD account number
            ' 12-19 and the SSN 20-28, so the entity name starts at 29.
            Dim position As Integer = 1
            ' Branches on the type given to the constructor; both cases slice the same fields at
            ' the same widths, so a layout change must be made in both.
            Select Case _ServerDataType
                Case "QDBI"
                    E542CF_DI_NO = Mid$(s, position, 2)
                    position += 2
                    E542CF_FEIN = Mid$(s, position, 9)
                    position += 9
                    E542CF_EDD_EMPLOYER_ACCT_NO = Mid$(s, position, 8)
                    position += 8
                    E542CF_SSN = Mid$(s, position, 9)
                    position += 9
                    E542CF_ENTITY_NAME = Mid(s, position, _C_E542CF_ENTITY_NAME_LEN)
                    position += _C_E542CF_ENTITY_NAME_LEN
                    E542CF_ADDRESS = Mid(s, position, _C_E542CF_ADDRESS_LEN)
                    position += _C_E542CF_ADDRESS_LEN
                    E542CF_CITY = Mid(s, position, _C_E542CF_CITY_LEN)
                    position += _C_E542CF_CITY_LEN
                    E542CF_STATE = Mid$(s, position, 2)
                    position += 2
                    E542CF_ZIP = Mid$(s, position, 5)
                    position += 5
                    E542CF_ZIP_EXT = Mid$(s, position, 4)
                    position += 4
                    E542CF_AREA_CODE = Mid$(s, position, 3)
                    position += 3
                    E542CF_PHONE = Mid(s, position, 7)
                    position += 7
                    E542CF_RFU = Mid(s, position, _C_E542CF_RFU_LEN)
                    position += _C_E542CF_RFU_LEN
                    E542CF_AUDIT_DATE = Mid$(s, position, _C_E542CF_AUDIT_DATE_LEN)
                    position += _C_E542CF_AUDIT_DATE_LEN
                    E542CF_AUDIT_ID = Mid$(s, position, 4)
                    position += 4
                    E542CF_FILLER = Mid(s, position, _C_E542CF_FILLER_LEN)
                    position += _C_E542CF_FILLER_LEN
                Case Else
                    E542CF_DI_NO = Mid$(s, position, 2)
                    position += 2
                    E542CF_FEIN = Mid$(s, position, 9)
                    position += 9
                    E542CF_EDD_EMPLOYER_ACCT_NO = Mid$(s, position, 8)
                    position += 8
                    E542CF_SSN = Mid$(s, position, 9)
                    position += 9
                    E542CF_ENTITY_NAME = Mid(s, position, _C_E542CF_ENTITY_NAME_LEN)
                    position += _C_E542CF_ENTITY_NAME_LEN
                    E542CF_ADDRESS = Mid(s, position, _C_E542CF_ADDRESS_LEN)
                    position += _C_E542CF_ADDRESS_LEN
                    E542CF_CITY = Mid(s, position, _C_E542CF_CITY_LEN)
                    position += _C_E542CF_CITY_LEN
                    E542CF_STATE = Mid$(s, position, 2)
                    position += 2
                    E542CF_ZIP = Mid$(s, position, 5)
                    position += 5
                    E542CF_ZIP_EXT = Mid$(s, position, 4)
                    position += 4
                    E542CF_AREA_CODE = Mid$(s, position, 3)
                    position += 3
                    E542CF_PHONE = Mid(s, position, 7)
                    position += 7
                    E542CF_RFU = Mid(s, position, _C_E542CF_RFU_LEN)
                    position += _C_E542CF_RFU_LEN
                    E542CF_AUDIT_DATE = Mid$(s, position, _C_E542CF_AUDIT_DATE_LEN)
                    position += _C_E542CF_AUDIT_DATE_LEN
                    E542CF_AUDIT_ID = Mid$(s, position, 4)
                    position += 4
                    E542CF_FILLER = Mid(s, position, _C_E542CF_FILLER_LEN)
                    position += _C_E542CF_FILLER_LEN
            End Select
            ' Returns the same instance it filled, not a new record, so the call can be chained
            ' onto New.
            Return Me
        End Function

        ''' <summary>
        ''' Appends the fields exactly as stored, with no padding, in the order FromString reads
        ''' them. A record filled by FromString therefore gives back the consecutive slices it was
        ''' cut from, joined in order.
        ''' </summary>
        Public Function AsString() As String
            Dim sb As New StringBuilder
            ' Selects on the socket proxy's ServerDataType rather than the constructor's value;
            ' both cases append the same fields, so the output is the same either way.
            Select Case _MySocketProxy.ServerDataType
                Case "QDBI"
                    sb.Append(E542CF_DI_NO)
                    sb.Append(E542CF_FEIN)
                    sb.Append(E542CF_EDD_EMPLOYER_ACCT_NO)
                    sb.Append(E542CF_SSN)
                    sb.Append(E542CF_ENTITY_NAME)
                    sb.Append(E542CF_ADDRESS)
                    sb.Append(E542CF_CITY)
                    sb.Append(E542CF_STATE)
                    sb.Append(E542CF_ZIP)
                    sb.Append(E542CF_ZIP_EXT)
                    sb.Append(E542CF_AREA_CODE)
                    sb.Append(E542CF_PHONE)
                    sb.Append(E542CF_RFU)
                    sb.Append(E542CF_AUDIT_DATE)
                    sb.Append(E542CF_AUDIT_ID)
                    sb.Append(E542CF_FILLER)

                Case Else
                    sb.Append(E542CF_DI_NO)
                    sb.Append(E542CF_FEIN)
                    sb.Append(E542CF_EDD_EMPLOYER_ACCT_NO)
                    sb.Append(E542CF_SSN)
                    sb.Append(E542CF_ENTITY_NAME)
                    sb.Append(E542CF_ADDRESS)
                    sb.Append(E542CF_CITY)
                    sb.Append(E542CF_STATE)
                    sb.Append(E542CF_ZIP)
                    sb.Append(E542CF_ZIP_EXT)
                    sb.Append(E542CF_AREA_CODE)
                    sb.Append(E542CF_PHONE)
                    sb.Append(E542CF_RFU)
                    sb.Append(E542CF_AUDIT_DATE)
                    sb.Append(E542CF_AUDIT_ID)
                    sb.Append(E542CF_FILLER)

            End Select

            Return sb.ToString
        End Function


        ''' <summary>
        ''' Stores the server data type that FromString branches on.
        ''' </summary>
        Public Sub New(ServerDataType As String)
            _ServerDataType = ServerDataType
        End Sub

    End Class

    ''' <summary>
    ''' Builds the fixed-width input parameter string from 12 fields; each property getter formats
    ''' its own field, and AsString only joins them.
    ''' </summary>
    Public Class E542CFUpdateParms
        ''' <summary>
        ''' Equals the sum of the 12 field widths: 2+9+8+9+45+40+25+2+5+4+3+7 = 159, so each width
        ''' constant must stay in step with this total.
        ''' </summary>
        Public Const LENGTH As Integer = 159

        Private Const _C_WS_E542CF_IN_DI_NO_LEN As Integer = 2
        Private Const _C_WS_E542CF_IN_FEIN_LEN As Integer = 9
        Private Const _C_WS_E542CF_IN_EDD_EMP_ACCT_NO_LEN As Integer = 8
        Private Const _C_WS_E542CF_IN_SSN_LEN As Integer = 9
        Private Const _C_WS_E542CF_IN_STATE_LEN As Integer = 2
        Private Const _C_WS_E542CF_IN_ZIP_LEN As Integer = 5
        Private Const _C_WS_E542CF_IN_ZIP_EXT_LEN As Integer = 4
        Private Const _C_WS_E542CF_IN_AREA_CODE_LEN As Integer = 3
        Private Const _C_WS_E542CF_IN_PHONE_LEN As Integer = 7

        Private _ServerDataType As String

        ''' <summary>
        ''' Backing fields hold values exactly as set; the X(n) notes give each field's width in
        ''' characters, matching the _LEN constants.
        ''' </summary>
        Private _WS_E542CF_IN_DI_NO As String = ""             ' X(02) 
        Private _WS_E542CF_IN_FEIN As String = ""              ' X(09) 
        Private _WS_E542CF_IN_EDD_EMP_ACCT_NO As String = ""   ' X(08) 
        Private _WS_E542CF_IN_SSN As String = ""               ' X(09) 
        Private _WS_E542CF_IN_ENTITY_NAME As String = ""       ' X(45) 
        Private _WS_E542CF_IN_ADDRESS As String = ""           ' X(40) 
        Private _WS_E542CF_IN_CITY As String = ""              ' X(25)    
        Private _WS_E542CF_IN_STATE As String = ""             ' X(02) 
        Private _WS_E542CF_IN_ZIP As String = ""               ' X(05) 
        Private _WS_E542CF_IN_ZIP_EXT As String = ""           ' X(04)
        Private _WS_E542CF_IN_AREA_CODE As String = ""         ' X(03) 
        Private _WS_E542CF_IN_PHONE As String = ""             ' X(07) 

        ''' <summary>
        ''' Stores the server data type that AsString branches on.
        ''' </summary>
        Public Sub New(ServerDataType As String)
            _ServerDataType = ServerDataType
        End Sub


        Public Property WS_E542CF_IN_DI_NO() As String
            Get
                ' Trims the stored value first, so surrounding blanks are dropped before the value
                ' is fitted to the 2-character width with space padding; for example, " 01 " is
                ' handed on as "01".
                Return CoreRoutines.GetFixedLengthString(Trim(_WS_E542CF_IN_DI_NO), _C_WS_E542CF_IN_DI_NO_LEN, " "c, True)
            End Get
            Set(ByVal Value As String)
                ' Stores the value as given, with no check of length or content; fitting to width
                ' happens only when the getter is read.
                _WS_E542CF_IN_DI_NO = Value
            End Set
        End Property

        Public Property WS_E542CF_IN_FEIN() As String
            Get
                Return CoreRoutines.GetFixedLengthString(Trim(_WS_E542CF_IN_FEIN), _C_WS_E542CF_IN_FEIN_LEN, " "c, True)
            End Get
            Set(ByVal Value As String)
                _WS_E542CF_IN_FEIN = Value
            End Set
        End Property

        Public Property WS_E542CF_IN_EDD_EMP_ACCT_NO() As String
            Get
                Return CoreRoutines.GetFixedLengthString(Trim(_WS_E542CF_IN_EDD_EMP_ACCT_NO), _C_WS_E542CF_IN_EDD_EMP_ACCT_NO_LEN, " "c, True)
            End Get
            Set(ByVal Value As String)
                _WS_E542CF_IN_EDD_EMP_ACCT_NO = Value
            End Set
        End Property

        Public Property WS_E542CF_IN_SSN() As String
            Get
                Return CoreRoutines.GetFixedLengthString(Trim(_WS_E542CF_IN_SSN), _C_WS_E542CF_IN_SSN_LEN, " "c, True)
            End Get
            Set(ByVal Value As String)
                _WS_E542CF_IN_SSN = Value
            End Set
        End Property

        Private Const _C_WS_E542CF_IN_ENTITY_NAME_LEN As Integer = 45
        ''' <summary>
        ''' Uses the same trim-then-fit pattern as the fields above, with a width of 45 from the
        ''' constant declared just before.
        ''' </summary>
        Public Property WS_E542CF_IN_ENTITY_NAME() As String
            Get
                Return CoreRoutines.GetFixedLengthString(Trim(_WS_E542CF_IN_ENTITY_NAME), _C_WS_E542CF_IN_ENTITY_NAME_LEN, " "c, True)
            End Get
            Set(ByVal Value As String)
                _WS_E542CF_IN_ENTITY_NAME = Value
            End Set
        End Property

        Private Const _C_WS_E542CF_IN_ADDRESS_LEN As Integer = 40
        Public Property WS_E542CF_IN_ADDRESS() As String
            Get
                Return CoreRoutines.GetFixedLengthString(Trim(_WS_E542CF_IN_ADDRESS), _C_WS_E542CF_IN_ADDRESS_LEN, " "c, True)
            End Get
            Set(ByVal Value As String)
                _WS_E542CF_IN_ADDRESS = Value
            End Set
        End Property

        Private Const _C_WS_E542CF_IN_CITY_LEN As Integer = 25
        Public Property WS_E542CF_IN_CITY() As String
            Get
                Return CoreRoutines.GetFixedLengthString(Trim(_WS_E542CF_IN_CITY), _C_WS_E542CF_IN_CITY_LEN, " "c, True)
            End Get
            Set(ByVal Value As String)
                _WS_E542CF_IN_CITY = Value
            End Set
        End Property

        Public Property WS_E542CF_IN_STATE() As String
            Get
                Return CoreRoutines.GetFixedLengthString(Trim(_WS_E542CF_IN_STATE), _C_WS_E542CF_IN_STATE_LEN, " "c, True)
            End Get
            Set(ByVal Value As String)
                _WS_E542CF_IN_STATE = Value
            End Set
        End Property

        Public Property WS_E542CF_IN_ZIP() As String
            Get
                Return CoreRoutines.GetFixedLengthString(Trim(_WS_E542CF_IN_ZIP), _C_WS_E542CF_IN_ZIP_LEN, " "c, True)
            End Get
            Set(ByVal Value As String)
                _WS_E542CF_IN_ZIP = Value
            End Set
        End Property

        Public Property WS_E542CF_IN_ZIP_EXT() As String
            Get
                Return CoreRoutines.GetFixedLengthString(Trim(_WS_E542CF_IN_ZIP_EXT), _C_WS_E542CF_IN_ZIP_EXT_LEN, " "c, True)
            End Get
            Set(ByVal Value As String)
                _WS_E542CF_IN_ZIP_EXT = Value
            End Set
        End Property

        Public Property WS_E542CF_IN_AREA_CODE() As String
            Get
                Return CoreRoutines.GetFixedLengthString(Trim(_WS_E542CF_IN_AREA_CODE), _C_WS_E542CF_IN_AREA_CODE_LEN, " "c, True)
            End Get
            Set(ByVal Value As String)
                _WS_E542CF_IN_AREA_CODE = Value
            End Set
        End Property

        Public Property WS_E542CF_IN_PHONE() As String
            Get
                Return CoreRoutines.GetFixedLengthString(Trim(_WS_E542CF_IN_PHONE), _C_WS_E542CF_IN_PHONE_LEN, " "c, True)
            End Get
            Set(ByVal Value As String)
                _WS_E542CF_IN_PHONE = Value
            End Set
        End Property

        Public Function AsString() As String
            ' Preallocates LENGTH characters for the joined result.
            Dim sb As New StringBuilder(LENGTH)
            Select Case _ServerDataType

                Case "QDBI"
                    ' Appends through the properties, not the backing fields, so every piece is
                    ' already trimmed and fitted to its width when it is joined.
                    sb.Append(WS_E542CF_IN_DI_NO)
                    sb.Append(WS_E542CF_IN_FEIN)
                    sb.Append(WS_E542CF_IN_EDD_EMP_ACCT_NO)
                    sb.Append(WS_E542CF_IN_SSN)
                    sb.Append(WS_E542CF_IN_ENTITY_NAME)
                    sb.Append(WS_E542CF_IN_ADDRESS)
                    sb.Append(WS_E542CF_IN_CITY)
                    sb.Append(WS_E542CF_IN_STATE)
                    sb.Append(WS_E542CF_IN_ZIP)
                    sb.Append(WS_E542CF_IN_ZIP_EXT)
                    sb.Append(WS_E542CF_IN_AREA_CODE)
                    sb.Append(WS_E542CF_IN_PHONE)

                ' Produces the same 12 fields in the same order as the "QDBI" case.
                Case Else
                    sb.Append(WS_E542CF_IN_DI_NO)
                    sb.Append(WS_E542CF_IN_FEIN)
                    sb.Append(WS_E542CF_IN_EDD_EMP_ACCT_NO)
                    sb.Append(WS_E542CF_IN_SSN)
                    sb.Append(WS_E542CF_IN_ENTITY_NAME)
                    sb.Append(WS_E542CF_IN_ADDRESS)
                    sb.Append(WS_E542CF_IN_CITY)
                    sb.Append(WS_E542CF_IN_STATE)
                    sb.Append(WS_E542CF_IN_ZIP)
                    sb.Append(WS_E542CF_IN_ZIP_EXT)
                    sb.Append(WS_E542CF_IN_AREA_CODE)
                    sb.Append(WS_E542CF_IN_PHONE)

            End Select
            Return sb.ToString
        End Function

    End Class

    Partial Public Class WS_E542ED_OUTPUT_BUFFER

        ''' <summary>
        ''' Equals the sum of the 23 field widths:
        ''' 30+9+1+1+10+12+16+1+30+9+30+30+30+18+2+10+10+12+10+1+4+14+60 = 350.
        ''' </summary>
        Public Const LENGTH As Integer = 350

        Public _DiNo As String

        Friend Const _C_OT_E542ED_VEN_NAME_LEN As Integer = 30
        Friend Const _C_OT_E542ED_VEN_ID_LEN As Integer = 9
        Friend Const _C_OT_E542ED_EMPLOYEE_FLAG_LEN As Integer = 1
        Friend Const _C_OT_E542ED_VE_542_FLAG_LEN As Integer = 1
        Friend Const _C_OT_E542ED_VE_542_REPORT_DATE_LEN As Integer = 10
        Friend Const _C_OT_E542ED_VE_AMOUNT_PAID_LEN As Integer = 12
        Friend Const _C_OT_E542ED_VE_NAME_MI_LEN As Integer = 1
        Friend Const _C_OT_E542ED_VE_NAME_LAST_LEN As Integer = 30
        Friend Const _C_OT_E542ED_VE_TIN_LEN As Integer = 9
        Friend Const _C_OT_E542ED_VE_ADDR1_LEN As Integer = 30
        Private Const _C_OT_E542ED_VE_ADDR2_LEN As Integer = 30
        Private Const _C_OT_E542ED_VE_ADDR3_LEN As Integer = 30
        Friend Const _C_OT_E542ED_VE_STATE_LEN As Integer = 2
        Friend Const _C_OT_E542ED_VE_ZIP_LEN As Integer = 10
        Friend Const _C_OT_E542ED_CONTRACT_START_DATE_LEN As Integer = 10
        Friend Const _C_OT_E542ED_CONTRACT_AMOUNT_LEN As Integer = 12
        Friend Const _C_OT_E542ED_CONTRACT_END_DATE_LEN As Integer = 10
        Friend Const _C_OT_E542ED_CONTINUING_FLAG_LEN As Integer = 1
        Friend Const _C_OT_E542ED_AUDIT_ID_LEN As Integer = 4
        Private Const _C_OT_E542ED_AUDIT_DATE_LEN As Integer = 14
        Private Const _C_OT_E542ED_MESSAGE_LEN As Integer = 60
        ''' <summary>
        ''' The X(n) notes give each field's width in characters; setters store raw text, and
        ''' getters fit it to these widths.
        ''' </summary>
        Private _OT_E542ED_VEN_NAME As String = ""      ' - X(30)
        Private _OT_E542ED_VEN_ID As String = ""        ' - X(09)
        Private _OT_E542ED_EMPLOYEE_FLAG As String = "" ' - X(01)
        Private _OT_E542ED_VE_542_FLAG As String = ""   ' - X(01) 
        Private _OT_E542ED_VE_542_REPORT_DATE As String = ""    ' - X(10) 
        Private _OT_E542ED_VE_AMOUNT_PAID As String = ""    ' - X(12)
        Private _OT_E542ED_VE_NAME_FIRST As String = "" ' - X(16)
        Private _OT_E542ED_VE_NAME_MI As String = ""    ' - X(01)
        Private _OT_E542ED_VE_NAME_LAST As String = ""  ' - X(30)
        Private _OT_E542ED_VE_TIN As String = ""    ' - X(09)
        Private _OT_E542ED_VE_ADDR1 As String = ""  ' - X(30)
        Private _OT_E542ED_VE_ADDR2 As String = ""  ' - X(30)
        Private _OT_E542ED_VE_ADDR3 As String = ""  ' - X(30)
        Private _OT_E542ED_VE_CITY As String = ""   ' - X(18)
        Private _OT_E542ED_VE_STATE As String = ""  ' - X(02) 
        Private _OT_E542ED_VE_ZIP As String = ""    ' - X(10)
        Private _OT_E542ED_CONTRACT_START_DATE As String = ""   ' - X(10)
        Private _OT_E542ED_CONTRACT_AMOUNT As String = ""   ' - X(12) 
        Private _OT_E542ED_CONTRACT_END_DATE As String = "" ' - X(10)
        Private _OT_E542ED_CONTINUING_FLAG As String = ""  ' - X(01)
        Private _OT_E542ED_AUDIT_ID As String = ""  ' - X(04)
        Private _OT_E542ED_AUDIT_DATE As String = ""    ' - X(14)
        Private _OT_E542ED_MESSAGE As String = ""   ' - X(60)

        Private _ServerDataType As String

        ''' <summary>
        ''' Stores the server data type for this buffer.
        ''' </summary>
        Public Sub New(ServerDataType As String)
            _ServerDataType = ServerDataType
        End Sub

        ''' <summary>
        ''' Width of the city field, declared here and read by the OT_E542ED_VE_CITY getter.
        ''' </summary>
        Private Const _C_OT_E542ED_VE_CITY_LEN As Integer = 18
        Public Property OT_E542ED_VEN_NAME() As String
            Get
                ' Trims, then fits the vendor name to 30 characters with space padding.
                Return CoreRoutines.GetFixedLengthString(Trim(_OT_E542ED_VEN_NAME), _C_OT_E542ED_VEN_NAME_LEN, " "c, True)
            End Get
            Set(ByVal Value As String)
                _OT_E542ED_VEN_NAME = Value
            End Set
        End Property

        Public Property OT_E542ED_VEN_ID() As String
            Get
                ' The width is the literal 9 here, not _C_OT_E542ED_VEN_ID_LEN, so changing that
                ' constant does not change this getter; the flag, name, TIN, address, state, date
                ' and audit ID getters below also use literal widths.
                Return CoreRoutines.GetFixedLengthString(Trim(_OT_E542ED_VEN_ID), 9, " "c, True)
            End Get
            Set(ByVal Value As String)
                _OT_E542ED_VEN_ID = Value
            End Set
        End Property

        Public Property OT_E542ED_EMPLOYEE_FLAG() As String
            Get
                Return CoreRoutines.GetFixedLengthString(Trim(_OT_E542ED_EMPLOYEE_FLAG), 1, " "c, True)
            End Get
            Set(ByVal Value As String)
                _OT_E542ED_EMPLOYEE_FLAG = Value
            End Set
        End Property

        Public Property OT_E542ED_VE_542_FLAG() As String
            Get
                Return CoreRoutines.GetFixedLengthString(Trim(_OT_E542ED_VE_542_FLAG), 1, " "c, True)
            End Get
            Set(ByVal Value As String)
                _OT_E542ED_VE_542_FLAG = Value
            End Set
        End Property

        ''' <summary>
        ''' Dates come back as 10 blanks unless the trimmed text parses as a non-zero Integer.
        ''' </summary>
        Public Property OT_E542ED_VE_542_REPORT_DATE() As String
            Get
                Dim l As Integer
                ' Empty text, text with separators such as "2020-01-31", and 10-digit values above
                ' 2147483647 all fail TryParse and fall through to blanks.
                If Integer.TryParse(Trim(_OT_E542ED_VE_542_REPORT_DATE), l) Then
                    ' A stored zero such as "0000000000" means no date, so it is shown as blanks
                    ' rather than zeros.
                    If l = 0 Then
                        Return Space(10)
                    Else
                        ' Only a non-zero integer reaches here, and the original trimmed text, not
                        ' the parsed number, is fitted to 10 characters.
                        Return CoreRoutines.GetFixedLengthString(Trim(_OT_E542ED_VE_542_REPORT_DATE), 10, " "c, True)
                    End If
                Else
                    Return Space(10)
                End If
            End Get
            Set(ByVal Value As String)
                _OT_E542ED_VE_542_REPORT_DATE = Value
            End Set
        End Property

        Public Property OT_E542ED_VE_AMOUNT_PAID() As String
            Get
                ' Removes every "+" before trimming, then fits to 12 with '0' as the pad character
                ' and False as the last argument, unlike the space-padded text fields. For
                ' example, "+1234.50" is handed on as "1234.50". No numeric check is made here.
                Return CoreRoutines.GetFixedLengthString(Trim(Replace(_OT_E542ED_VE_AMOUNT_PAID, "+", "")), 12, "0"c, False)
            End Get
            Set(ByVal Value As String)
                _OT_E542ED_VE_AMOUNT_PAID = Value
            End Set
        End Property

        ''' <summary>
        ''' Width of the first-name field, declared here and read by the getter below.
        ''' </summary>
        Private Const _C_OT_E542ED_VE_NAME_FIRST_LEN As Integer = 16
        Public Property OT_E542ED_VE_NAME_FIRST() As String
            Get
                Return CoreRoutines.GetFixedLengthString(Trim(_OT_E542ED_VE_NAME_FIRST), _C_OT_E542ED_VE_NAME_FIRST_LEN, " "c, True)
            End Get
            Set(ByVal Value As String)
                _OT_E542ED_VE_NAME_FIRST = Value
            End Set
        End Property

        Public Property OT_E542ED_VE_NAME_MI() As String
            Get
                Return CoreRoutines.GetFixedLengthString(Trim(_OT_E542ED_VE_NAME_MI), 1, " "c, True)
            End Get
            Set(ByVal Value As String)
                _OT_E542ED_VE_NAME_MI = Value
            End Set
        End Property

        Public Property OT_E542ED_VE_NAME_LAST() As String
            Get
                Return CoreRoutines.GetFixedLengthString(Trim(_OT_E542ED_VE_NAME_LAST), 30, " "c, True)
            End Get
            Set(ByVal Value As String)
                _OT_E542ED_VE_NAME_LAST = Value
            End Set
        End Property

        Public Property OT_E542ED_VE_TIN() As String
            Get
                Return CoreRoutines.GetFixedLengthString(Trim(_OT_E542ED_VE_TIN), 9, " "c, True)
            End Get
            Set(ByVal Value As String)
                _OT_E542ED_VE_TIN = Value
            End Set
        End Property

        Public Property OT_E542ED_VE_ADDR1() As String
            Get
                Return CoreRoutines.GetFixedLengthString(Trim(_OT_E542ED_VE_ADDR1), 30, " "c, True)
            End Get
            Set(ByVal Value As String)
                _OT_E542ED_VE_ADDR1 = Value
            End Set
        End Property

        Public Property OT_E542ED_VE_ADDR2() As String
            Get
                Return CoreRoutines.GetFixedLengthString(Trim(_OT_E542ED_VE_ADDR2), 30, " "c, True)
            End Get
            Set(ByVal Value As String)
                _OT_E542ED_VE_ADDR2 = Value
            End Set
        End Property

        Public Property OT_E542ED_VE_ADDR3() As String
            Get
                Return CoreRoutines.GetFixedLengthString(Trim(_OT_E542ED_VE_ADDR3), 30, " "c, True)
            End Get
            Set(ByVal Value As String)
                _OT_E542ED_VE_ADDR3 = Value
            End Set
        End Property

        Public Property OT_E542ED_VE_CITY() As String
            Get
                Return CoreRoutines.GetFixedLengthString(Trim(_OT_E542ED_VE_CITY), _C_OT_E542ED_VE_CITY_LEN, " "c, True)
            End Get
            Set(ByVal Value As String)
                _OT_E542ED_VE_CITY = Value
            End Set
        End Property

        Public Property OT_E542ED_VE_STATE() As String
            Get
                Return CoreRoutines.GetFixedLengthString(Trim(_OT_E542ED_VE_STATE), 2, " "c, True)
            End Get
            Set(ByVal Value As String)
                _OT_E542ED_VE_STATE = Value
            End Set
        End Property

        ''' <summary>
        ''' Default property of the class, so an instance indexed with a Boolean reads it; the
        ''' argument chooses between the plain 10-character form and the hyphenated form.
        ''' </summary>
        Default Public Property OT_E542ED_VE_ZIP(ByVal IncludeHyphen As Boolean) As String
            Get
                ' Any stored hyphen is removed first, so "12345-6789" and "123456789" are fitted
                ' to 10 characters in the same way.
                Dim s As String = CoreRoutines.GetFixedLengthString(Trim(Replace(_OT_E542ED_VE_ZIP, "-", "")), 10, " "c, True)
                If IncludeHyphen Then
                    ' Takes characters 1-5, a hyphen, then characters 6-9, which keeps the result
                    ' at 10 characters and drops the tenth character of s.
                    Return Mid(s, 1, 5) & "-" & Mid(s, 6, 4)
                Else
                    Return s
                End If
            End Get
            Set(ByVal Value As String)
                _OT_E542ED_VE_ZIP = Value
            End Set
        End Property

        Public Property OT_E542ED_CONTRACT_START_DATE() As String
            Get
                Dim l As Integer
                If Integer.TryParse(Trim(_OT_E542ED_CONTRACT_START_DATE), l) Then
                    If l = 0 Then
                        Return Space(10)
                    Else
                        Return CoreRoutines.GetFixedLengthString(Trim(_OT_E542ED_CONTRACT_START_DATE), 10, " "c, True)
                    End If
                Else
                    Return Space(10)
                End If
            End Get
            Set(ByVal Value As String)
                _OT_E542ED_CONTRACT_START_DATE = Value
            End Set
        End Property

        Public Property OT_E542ED_CONTRACT_AMOUNT() As String
            Get
                ' Tests the trimmed raw value before the "+" is removed; VB's IsNumeric accepts a
                ' leading sign, so "+500" passes and is handed on as "500".
                If IsNumeric(Trim(_OT_E542ED_CONTRACT_AMOUNT)) Then
                    ' Pads with spaces and False as the last argument, where the amount-paid
                    ' getter pads with '0'.
                    Return CoreRoutines.GetFixedLengthString(Trim(Replace(_OT_E542ED_CONTRACT_AMOUNT, "+", "")), 12, " "c, False)
                Else
                    ' Any value that is not numeric, including an empty one, becomes 12 blanks.
                    Return Space(12)
                End If
            End Get
            Set(ByVal Value As String)
                _OT_E542ED_CONTRACT_AMOUNT = Value
            End Set
        End Property

        ''' <summary>
        ''' Uses the same rule as the other date getters: only a non-zero Integer is kept, and zero,
        ''' empty or unparseable text becomes 10 blanks.
        ''' </summary>
        Public Property OT_E542ED_CONTRACT_END_DATE() As String
            Get
                Dim l As Integer
                If Integer.TryParse(Trim(_OT_E542ED_CONTRACT_END_DATE), l) Then
                    If l = 0 Then
                        Return Space(10)
                    Else
                        Return CoreRoutines.GetFixedLengthString(Trim(_OT_E542ED_CONTRACT_END_DATE), 10, " "c, True)
                    End If
                Else
                    Return Space(10)
                End If
            End Get
            Set(ByVal Value As String)
                _OT_E542ED_CONTRACT_END_DATE = Value
            End Set
        End Property

        Public Property OT_E542ED_CONTINUING_FLAG() As String
            Get
                Return CoreRoutines.GetFixedLengthString(Trim(_OT_E542ED_CONTINUING_FLAG), 1, " "c, True)
            End Get
            Set(ByVal Value As String)
                _OT_E542ED_CONTINUING_FLAG = Value
            End Set
        End Property

        Public Property OT_E542ED_AUDIT_ID() As String
            Get
                Return CoreRoutines.GetFixedLengthString(Trim(_OT_E542ED_AUDIT_ID), 4, " "c, True)
            End Get
            Set(ByVal Value As String)
                _OT_E542ED_AUDIT_ID = Value
            End Set
        End Property

        ''' <summary>
        ''' Audit date and time as CCYYMMDDHHMMSS, 14 characters.
        ''' </summary>
        Public Property OT_E542ED_AUDIT_DATE() As String
            Get
                Return CoreRoutines.GetFixedLengthString(Trim(_OT_E542ED_AUDIT_DATE), _C_OT_E542ED_AUDIT_DATE_LEN, " "c, True)
            End Get
            Set(ByVal Value As String)
                _OT_E542ED_AUDIT_DATE = Value
            End Set
        End Property

        ''' <summary>
        ''' Trims, then fits the message to the 60-character width from its constant.
        ''' </summary>
        Public Property OT_E542ED_MESSAGE() As String
            Get
                Return CoreRoutines.GetFixedLengthString(Trim(_OT_E542ED_MESSAGE), _C_OT_E542ED_MESSAGE_LEN, " "c, True)
            End Get
            Set(ByVal Value As String)
                _OT_E542ED_MESSAGE = Value
            End Set
        End Property

        ''' <summary>
        ''' The 10-character field after the state, as FromString and AsString name it: the same
        ''' value as the ZIP, read with its hyphen ("12345-6789").
        ''' </summary>
        Public Property OT_E542ED_VE_TELEPHONE() As String
            Get
                Return OT_E542ED_VE_ZIP(True)
            End Get
            Set(ByVal Value As String)
                ' Writes the same backing field as the ZIP setter, so assigning here replaces the
                ' ZIP, and later reads through either property return the new value.
                _OT_E542ED_VE_ZIP = Value
            End Set
        End Property

    End Class

End Class
