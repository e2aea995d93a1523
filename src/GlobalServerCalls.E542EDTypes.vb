' Converts the 1099 update transaction between typed fields and the fixed-width strings sent to
' and from the server. WS_E542ED_OUTPUT_BUFFER.FromString cuts a returned buffer into fields by
' moving a 1-based position forward. Its AsString joins the same fields in the same order and
' rewrites only the telephone. E542EDRecordSearchParms builds a key with LENGTH 9, and
' E542EDUpdateParms builds a request with LENGTH 399 from a delete flag, an E542EDRecord and two
' amounts. Each string property of the parameter classes stores the raw value it is given and fits
' that value to its width only when read. Wherever _ServerDataType is tested, the "QDBI" branch
' and the other branch perform identical steps.
Imports System.Text
Imports TELTANORSystem.TELTANORNetBase
Partial Public NotInheritable Class GlobalServerCalls

#Region "1099 Update"
    ''' <summary>
    ''' Field widths of the E542ED output buffer, read by FromString. They are the buffer's own
    ''' widths; the one named VE_TELEPHONE is the 10-character field that follows the state.
    ''' </summary>
    Friend Const Index_3L_VEN_NAME_LEN As Integer = WS_E542ED_OUTPUT_BUFFER._C_OT_E542ED_VEN_NAME_LEN
    ''' <summary>
    ''' These aliases have Friend access, so any code in the assembly can use them. FromString reads
    ''' most fields through them, but for the first name, city, audit date and message it uses the
    ''' buffer's own constants directly. Changing a width here moves the start of every later field
    ''' in both branches.
    ''' </summary>
    Friend Const Index_3L_VEN_ID_LEN As Integer = WS_E542ED_OUTPUT_BUFFER._C_OT_E542ED_VEN_ID_LEN
    Friend Const Index_3L_EMPLOYEE_FLAG_LEN As Integer = WS_E542ED_OUTPUT_BUFFER._C_OT_E542ED_EMPLOYEE_FLAG_LEN
    Friend Const Index_3L_VE_542_FLAG_LEN As Integer = WS_E542ED_OUTPUT_BUFFER._C_OT_E542ED_VE_542_FLAG_LEN
    Friend Const Index_3L_VE_542_REPORT_DATE_LEN As Integer = WS_E542ED_OUTPUT_BUFFER._C_OT_E542ED_VE_542_REPORT_DATE_LEN
    Friend Const Index_3L_VE_AMOUNT_PAID_LEN As Integer = WS_E542ED_OUTPUT_BUFFER._C_OT_E542ED_VE_AMOUNT_PAID_LEN
    Friend Const Index_3L_VE_NAME_MI_LEN As Integer = WS_E542ED_OUTPUT_BUFFER._C_OT_E542ED_VE_NAME_MI_LEN
    Friend Const Index_3L_VE_NAME_LAST_LEN As Integer = WS_E542ED_OUTPUT_BUFFER._C_OT_E542ED_VE_NAME_LAST_LEN
    Friend Const Index_3L_VE_TIN_LEN As Integer = WS_E542ED_OUTPUT_BUFFER._C_OT_E542ED_VE_TIN_LEN
    ''' <summary>
    ''' This one width is used for all three address fields. FromString therefore advances by the
    ''' same amount after VE_ADDR1, after VE_ADDR2 and after VE_ADDR3, so the address block spans
    ''' three times this width.
    ''' </summary>
    Friend Const Index_3L_VE_ADDR_LEN As Integer = WS_E542ED_OUTPUT_BUFFER._C_OT_E542ED_VE_ADDR1_LEN
    Friend Const Index_3L_VE_STATE_LEN As Integer = WS_E542ED_OUTPUT_BUFFER._C_OT_E542ED_VE_STATE_LEN
    Friend Const Index_3L_VE_TELEPHONE_LEN As Integer = WS_E542ED_OUTPUT_BUFFER._C_OT_E542ED_VE_ZIP_LEN
    Friend Const Index_3L_CONTRACT_START_DATE_LEN As Integer = WS_E542ED_OUTPUT_BUFFER._C_OT_E542ED_CONTRACT_START_DATE_LEN
    Friend Const Index_3L_CONTRACT_AMOUNT_LEN As Integer = WS_E542ED_OUTPUT_BUFFER._C_OT_E542ED_CONTRACT_AMOUNT_LEN
    Friend Const Index_3L_CONTRACT_END_DATE_LEN As Integer = WS_E542ED_OUTPUT_BUFFER._C_OT_E542ED_CONTRACT_END_DATE_LEN
    Friend Const Index_3L_CONTINUING_FLAG_LEN As Integer = WS_E542ED_OUTPUT_BUFFER._C_OT_E542ED_CONTINUING_FLAG_LEN
    Friend Const Index_3L_AUDIT_ID_LEN As Integer = WS_E542ED_OUTPUT_BUFFER._C_OT_E542ED_AUDIT_ID_LEN

    Partial Public Class WS_E542ED_OUTPUT_BUFFER

        '******************************************************************************
        'FUNCTION: FromString()
        '
        'DESCRIPTION: Returns an instance of the API Class from the string 
        '             passed in to the function. 
        '
        '******************************************************************************
        Public Function FromString(ByVal s As String) As WS_E542ED_OUTPUT_BUFFER

            ' NextPos is a 1-based read cursor. After each field is read, the cursor moves forward
            ' by that field's width, so every field starts where the previous one ended.
            Dim NextPos As Integer

            ' A Nothing input is replaced by a blank buffer of exactly LENGTH characters. It then
            ' passes the length check below, and every field is filled with spaces of its own
            ' width instead of the call failing.
            If s Is Nothing Then
                s = Space(GlobalServerCalls.WS_E542ED_OUTPUT_BUFFER.LENGTH)
            End If
            ' Only an exact length is accepted. A shorter or longer string returns Nothing before
            ' any field is assigned, so the instance keeps whatever values it held before. Callers
            ' must test the result for Nothing.
            If s.Length <> LENGTH Then
                Return Nothing
            End If

            ' Mid counts from 1, so position 1 is the first character of the buffer. Starting at 0
            ' would shift every slice.
            NextPos = 1

            ' The "QDBI" branch and the other branch read the same fields, in the same order, with
            ' the same widths. A change to the layout has to be made in both branches, and also in
            ' AsString, or round trips will no longer line up.
            If _ServerDataType = "QDBI" Then
                ' Worked step: if Index_3L_VEN_NAME_LEN were 30, VEN_NAME would take characters 1
                ' to 30 and NextPos would become 31, where VEN_ID begins. In general, each field
                ' starts at 1 plus the sum of the widths of all earlier fields.
                OT_E542ED_VEN_NAME = Mid(s, NextPos, GlobalServerCalls.Index_3L_VEN_NAME_LEN)
                NextPos = NextPos + GlobalServerCalls.Index_3L_VEN_NAME_LEN

                OT_E542ED_VEN_ID = Mid(s, NextPos, GlobalServerCalls.Index_3L_VEN_ID_LEN)
                NextPos = NextPos + GlobalServerCalls.Index_3L_VEN_ID_LEN

                OT_E542ED_EMPLOYEE_FLAG = Mid(s, NextPos, GlobalServerCalls.Index_3L_EMPLOYEE_FLAG_LEN)
                NextPos = NextPos + GlobalServerCalls.Index_3L_EMPLOYEE_FLAG_LEN

                OT_E542ED_VE_542_FLAG = Mid(s, NextPos, GlobalServerCalls.Index_3L_VE_542_FLAG_LEN)
                NextPos = NextPos + GlobalServerCalls.Index_3L_VE_542_FLAG_LEN

                OT_E542ED_VE_542_REPORT_DATE = Mid(s, NextPos, GlobalServerCalls.Index_3L_VE_542_REPORT_DATE_LEN)
                NextPos = NextPos + GlobalServerCalls.Index_3L_VE_542_REPORT_DATE_LEN

                OT_E542ED_VE_AMOUNT_PAID = Mid(s, NextPos, GlobalServerCalls.Index_3L_VE_AMOUNT_PAID_LEN)
                NextPos = NextPos + GlobalServerCalls.Index_3L_VE_AMOUNT_PAID_LEN

                ' The first-name width comes straight from the class constant, not from a
                ' GlobalServerCalls alias. Editing the aliases alone therefore does not change
                ' this slice.
                OT_E542ED_VE_NAME_FIRST = Mid(s, NextPos, _C_OT_E542ED_VE_NAME_FIRST_LEN)
                NextPos = NextPos + _C_OT_E542ED_VE_NAME_FIRST_LEN

                OT_E542ED_VE_NAME_MI = Mid(s, NextPos, GlobalServerCalls.Index_3L_VE_NAME_MI_LEN)
                NextPos = NextPos + GlobalServerCalls.Index_3L_VE_NAME_MI_LEN

                OT_E542ED_VE_NAME_LAST = Mid(s, NextPos, GlobalServerCalls.Index_3L_VE_NAME_LAST_LEN)
                NextPos = NextPos + GlobalServerCalls.Index_3L_VE_NAME_LAST_LEN

                OT_E542ED_VE_TIN = Mid(s, NextPos, GlobalServerCalls.Index_3L_VE_TIN_LEN)
                NextPos = NextPos + GlobalServerCalls.Index_3L_VE_TIN_LEN

                ' The three address fields are read one after another at the shared address width.
                ' Each Mid call uses the NextPos left by the previous step.
                OT_E542ED_VE_ADDR1 = Mid(s, NextPos, GlobalServerCalls.Index_3L_VE_ADDR_LEN)
                NextPos = NextPos + GlobalServerCalls.Index_3L_VE_ADDR_LEN

                OT_E542ED_VE_ADDR2 = Mid(s, NextPos, GlobalServerCalls.Index_3L_VE_ADDR_LEN)
                NextPos = NextPos + GlobalServerCalls.Index_3L_VE_ADDR_LEN

                OT_E542ED_VE_ADDR3 = Mid(s, NextPos, GlobalServerCalls.Index_3L_VE_ADDR_LEN)
                NextPos = NextPos + GlobalServerCalls.Index_3L_VE_ADDR_LEN

                OT_E542ED_VE_CITY = Mid(s, NextPos, _C_OT_E542ED_VE_CITY_LEN)
                NextPos = NextPos + _C_OT_E542ED_VE_CITY_LEN

                OT_E542ED_VE_STATE = Mid(s, NextPos, GlobalServerCalls.Index_3L_VE_STATE_LEN)
                NextPos = NextPos + GlobalServerCalls.Index_3L_VE_STATE_LEN

                ' The telephone slice uses the same alias that AsString uses for its all-blank
                ' replacement. Reading and rewriting therefore agree on one width.
                OT_E542ED_VE_TELEPHONE = Mid(s, NextPos, GlobalServerCalls.Index_3L_VE_TELEPHONE_LEN)
                NextPos = NextPos + GlobalServerCalls.Index_3L_VE_TELEPHONE_LEN

                OT_E542ED_CONTRACT_START_DATE = Mid(s, NextPos, GlobalServerCalls.Index_3L_CONTRACT_START_DATE_LEN)
                NextPos = NextPos + GlobalServerCalls.Index_3L_CONTRACT_START_DATE_LEN

                OT_E542ED_CONTRACT_AMOUNT = Mid(s, NextPos, GlobalServerCalls.Index_3L_CONTRACT_AMOUNT_LEN)
                NextPos = NextPos + GlobalServerCalls.Index_3L_CONTRACT_AMOUNT_LEN

                OT_E542ED_CONTRACT_END_DATE = Mid(s, NextPos, GlobalServerCalls.Index_3L_CONTRACT_END_DATE_LEN)
                NextPos = NextPos + GlobalServerCalls.Index_3L_CONTRACT_END_DATE_LEN

                OT_E542ED_CONTINUING_FLAG = Mid(s, NextPos, GlobalServerCalls.Index_3L_CONTINUING_FLAG_LEN)
                NextPos = NextPos + GlobalServerCalls.Index_3L_CONTINUING_FLAG_LEN

                OT_E542ED_AUDIT_ID = Mid(s, NextPos, GlobalServerCalls.Index_3L_AUDIT_ID_LEN)
                NextPos = NextPos + GlobalServerCalls.Index_3L_AUDIT_ID_LEN

                OT_E542ED_AUDIT_DATE = Mid(s, NextPos, _C_OT_E542ED_AUDIT_DATE_LEN)
                NextPos = NextPos + _C_OT_E542ED_AUDIT_DATE_LEN

                ' The message is the last field. The final value of NextPos is not read
                ' afterwards, so any characters beyond the sum of the widths are ignored.
                OT_E542ED_MESSAGE = Mid(s, NextPos, _C_OT_E542ED_MESSAGE_LEN)
                NextPos = NextPos + _C_OT_E542ED_MESSAGE_LEN

            Else
                ' The non-QDBI path repeats the same layout one field at a time. Keep it in step
                ' with the QDBI branch above.
                OT_E542ED_VEN_NAME = Mid(s, NextPos, GlobalServerCalls.Index_3L_VEN_NAME_LEN)
                NextPos = NextPos + GlobalServerCalls.Index_3L_VEN_NAME_LEN

                OT_E542ED_VEN_ID = Mid(s, NextPos, GlobalServerCalls.Index_3L_VEN_ID_LEN)
                NextPos = NextPos + GlobalServerCalls.Index_3L_VEN_ID_LEN

                OT_E542ED_EMPLOYEE_FLAG = Mid(s, NextPos, GlobalServerCalls.Index_3L_EMPLOYEE_FLAG_LEN)
                NextPos = NextPos + GlobalServerCalls.Index_3L_EMPLOYEE_FLAG_LEN

                OT_E542ED_VE_542_FLAG = Mid(s, NextPos, GlobalServerCalls.Index_3L_VE_542_FLAG_LEN)
                NextPos = NextPos + GlobalServerCalls.Index_3L_VE_542_FLAG_LEN

                OT_E542ED_VE_542_REPORT_DATE = Mid(s, NextPos, GlobalServerCalls.Index_3L_VE_542_REPORT_DATE_LEN)
                NextPos = NextPos + GlobalServerCalls.Index_3L_VE_542_REPORT_DATE_LEN

                OT_E542ED_VE_AMOUNT_PAID = Mid(s, NextPos, GlobalServerCalls.Index_3L_VE_AMOUNT_PAID_LEN)
                NextPos = NextPos + GlobalServerCalls.Index_3L_VE_AMOUNT_PAID_LEN

                OT_E542ED_VE_NAME_FIRST = Mid(s, NextPos, _C_OT_E542ED_VE_NAME_FIRST_LEN)
                NextPos = NextPos + _C_OT_E542ED_VE_NAME_FIRST_LEN

                OT_E542ED_VE_NAME_MI = Mid(s, NextPos, GlobalServerCalls.Index_3L_VE_NAME_MI_LEN)
                NextPos = NextPos + GlobalServerCalls.Index_3L_VE_NAME_MI_LEN

                OT_E542ED_VE_NAME_LAST = Mid(s, NextPos, GlobalServerCalls.Index_3L_VE_NAME_LAST_LEN)
                NextPos = NextPos + GlobalServerCalls.Index_3L_VE_NAME_LAST_LEN

                OT_E542ED_VE_TIN = Mid(s, NextPos, GlobalServerCalls.Index_3L_VE_TIN_LEN)
                NextPos = NextPos + GlobalServerCalls.Index_3L_VE_TIN_LEN

                OT_E542ED_VE_ADDR1 = Mid(s, NextPos, GlobalServerCalls.Index_3L_VE_ADDR_LEN)
                NextPos = NextPos + GlobalServerCalls.Index_3L_VE_ADDR_LEN

                OT_E542ED_VE_ADDR2 = Mid(s, NextPos, GlobalServerCalls.Index_3L_VE_ADDR_LEN)
                NextPos = NextPos + GlobalServerCalls.Index_3L_VE_ADDR_LEN

                OT_E542ED_VE_ADDR3 = Mid(s, NextPos, GlobalServerCalls.Index_3L_VE_ADDR_LEN)
                NextPos = NextPos + GlobalServerCalls.Index_3L_VE_ADDR_LEN

                OT_E542ED_VE_CITY = Mid(s, NextPos, _C_OT_E542ED_VE_CITY_LEN)
                NextPos = NextPos + _C_OT_E542ED_VE_CITY_LEN

                OT_E542ED_VE_STATE = Mid(s, NextPos, GlobalServerCalls.Index_3L_VE_STATE_LEN)
                NextPos = NextPos + GlobalServerCalls.Index_3L_VE_STATE_LEN

                OT_E542ED_VE_TELEPHONE = Mid(s, NextPos, GlobalServerCalls.Index_3L_VE_TELEPHONE_LEN)
                NextPos = NextPos + GlobalServerCalls.Index_3L_VE_TELEPHONE_LEN

                OT_E542ED_CONTRACT_START_DATE = Mid(s, NextPos, GlobalServerCalls.Index_3L_CONTRACT_START_DATE_LEN)
                NextPos = NextPos + GlobalServerCalls.Index_3L_CONTRACT_START_DATE_LEN

                OT_E542ED_CONTRACT_AMOUNT = Mid(s, NextPos, GlobalServerCalls.Index_3L_CONTRACT_AMOUNT_LEN)
                NextPos = NextPos + GlobalServerCalls.Index_3L_CONTRACT_AMOUNT_LEN

                OT_E542ED_CONTRACT_END_DATE = Mid(s, NextPos, GlobalServerCalls.Index_3L_CONTRACT_END_DATE_LEN)
                NextPos = NextPos + GlobalServerCalls.Index_3L_CONTRACT_END_DATE_LEN

                OT_E542ED_CONTINUING_FLAG = Mid(s, NextPos, GlobalServerCalls.Index_3L_CONTINUING_FLAG_LEN)
                NextPos = NextPos + GlobalServerCalls.Index_3L_CONTINUING_FLAG_LEN

                OT_E542ED_AUDIT_ID = Mid(s, NextPos, GlobalServerCalls.Index_3L_AUDIT_ID_LEN)
                NextPos = NextPos + GlobalServerCalls.Index_3L_AUDIT_ID_LEN

                OT_E542ED_AUDIT_DATE = Mid(s, NextPos, _C_OT_E542ED_AUDIT_DATE_LEN)
                NextPos = NextPos + _C_OT_E542ED_AUDIT_DATE_LEN

                OT_E542ED_MESSAGE = Mid(s, NextPos, _C_OT_E542ED_MESSAGE_LEN)
                NextPos = NextPos + _C_OT_E542ED_MESSAGE_LEN
            End If
            ' The method fills the instance it is called on and returns that same instance. The
            ' returned reference and the caller's original object are one object, and a second
            ' call overwrites the fields read by the first.
            Return Me
        End Function


        ''' <summary>
        ''' Rebuilds the buffer text by appending the fields in the order FromString reads them.
        ''' Apart from the telephone, each value is appended exactly as stored, with no padding or
        ''' trimming here. The output lines up only if each stored value already has its field's
        ''' width, as it does after FromString.
        ''' </summary>
        Public Function AsString() As String
            ' LENGTH is passed only as the builder's starting capacity. It does not limit or pad
            ' the result.
            Dim sb As New StringBuilder(LENGTH)
            ' The telephone is rewritten in this local variable, so the stored
            ' OT_E542ED_VE_TELEPHONE is left unchanged by AsString.
            Dim TempOT_E542ED_VE_TELEPHONE As String

            ' Both branches append the same fields in the same order and apply the same telephone
            ' rewrite. Any change must be made in both.
            If _ServerDataType = "QDBI" Then
                ' Appending a field that is Nothing adds no characters, and every later field then
                ' moves left in the output.
                sb.Append(OT_E542ED_VEN_NAME)
                sb.Append(OT_E542ED_VEN_ID)
                sb.Append(OT_E542ED_EMPLOYEE_FLAG)
                sb.Append(OT_E542ED_VE_542_FLAG)
                sb.Append(OT_E542ED_VE_542_REPORT_DATE)
                sb.Append(OT_E542ED_VE_AMOUNT_PAID)
                sb.Append(OT_E542ED_VE_NAME_FIRST)
                sb.Append(OT_E542ED_VE_NAME_MI)
                sb.Append(OT_E542ED_VE_NAME_LAST)
                sb.Append(OT_E542ED_VE_TIN)
                sb.Append(OT_E542ED_VE_ADDR1)
                sb.Append(OT_E542ED_VE_ADDR2)
                sb.Append(OT_E542ED_VE_ADDR3)
                sb.Append(OT_E542ED_VE_CITY)
                sb.Append(OT_E542ED_VE_STATE)
                ' The telephone is trimmed before it is appended, and then two dash-only shapes
                ' are rewritten. A lone "-" becomes ten spaces, the whole telephone width. A
                ' six-character value such as "12345-" keeps its first five characters and gains
                ' five spaces, giving "12345     " at ten characters. Any other value, dashed or
                ' not, is appended trimmed.
                TempOT_E542ED_VE_TELEPHONE = Trim(OT_E542ED_VE_TELEPHONE)
                If TempOT_E542ED_VE_TELEPHONE.Contains("-") Then
                    If TempOT_E542ED_VE_TELEPHONE.Length = 1 Then
                        TempOT_E542ED_VE_TELEPHONE = Space(GlobalServerCalls.Index_3L_VE_TELEPHONE_LEN)
                    ElseIf TempOT_E542ED_VE_TELEPHONE.Length = 6 Then
                        TempOT_E542ED_VE_TELEPHONE = TempOT_E542ED_VE_TELEPHONE.Substring(0, 5) & Space(5)
                    End If
                End If
                sb.Append(TempOT_E542ED_VE_TELEPHONE)
                ' The remaining fields follow the telephone in the same order FromString reads
                ' them: contract start date, contract amount, contract end date, continuing flag,
                ' audit id, audit date, message.
                sb.Append(OT_E542ED_CONTRACT_START_DATE)
                sb.Append(OT_E542ED_CONTRACT_AMOUNT)
                sb.Append(OT_E542ED_CONTRACT_END_DATE)
                sb.Append(OT_E542ED_CONTINUING_FLAG)
                sb.Append(OT_E542ED_AUDIT_ID)
                sb.Append(OT_E542ED_AUDIT_DATE)
                sb.Append(OT_E542ED_MESSAGE)
            Else
                ' The non-QDBI branch appends the fields before the telephone exactly as the QDBI
                ' branch does.
                sb.Append(OT_E542ED_VEN_NAME)
                sb.Append(OT_E542ED_VEN_ID)
                sb.Append(OT_E542ED_EMPLOYEE_FLAG)
                sb.Append(OT_E542ED_VE_542_FLAG)
                sb.Append(OT_E542ED_VE_542_REPORT_DATE)
                sb.Append(OT_E542ED_VE_AMOUNT_PAID)
                sb.Append(OT_E542ED_VE_NAME_FIRST)
                sb.Append(OT_E542ED_VE_NAME_MI)
                sb.Append(OT_E542ED_VE_NAME_LAST)
                sb.Append(OT_E542ED_VE_TIN)
                sb.Append(OT_E542ED_VE_ADDR1)
                sb.Append(OT_E542ED_VE_ADDR2)
                sb.Append(OT_E542ED_VE_ADDR3)
                sb.Append(OT_E542ED_VE_CITY)
                sb.Append(OT_E542ED_VE_STATE)
                ' Same telephone rewrite as in the QDBI branch. "-" becomes ten spaces, and
                ' "12345-" becomes "12345     ".
                TempOT_E542ED_VE_TELEPHONE = Trim(OT_E542ED_VE_TELEPHONE)
                If TempOT_E542ED_VE_TELEPHONE.Contains("-") Then
                    If TempOT_E542ED_VE_TELEPHONE.Length = 1 Then
                        TempOT_E542ED_VE_TELEPHONE = Space(GlobalServerCalls.Index_3L_VE_TELEPHONE_LEN)
                    ElseIf TempOT_E542ED_VE_TELEPHONE.Length = 6 Then
                        TempOT_E542ED_VE_TELEPHONE = TempOT_E542ED_VE_TELEPHONE.Substring(0, 5) & Space(5)
                    End If
                End If
                sb.Append(TempOT_E542ED_VE_TELEPHONE)
                ' Keep this tail in the same order as the QDBI branch and as FromString.
                sb.Append(OT_E542ED_CONTRACT_START_DATE)
                sb.Append(OT_E542ED_CONTRACT_AMOUNT)
                sb.Append(OT_E542ED_CONTRACT_END_DATE)
                sb.Append(OT_E542ED_CONTINUING_FLAG)
                sb.Append(OT_E542ED_AUDIT_ID)
                sb.Append(OT_E542ED_AUDIT_DATE)
                sb.Append(OT_E542ED_MESSAGE)

            End If
            ' The length of the result is the sum of the appended pieces. It is not checked
            ' against LENGTH.
            Return sb.ToString()

        End Function

    End Class

    ''' <summary>
    ''' Builds the search key sent for an E542ED lookup. The key is DiNo followed by VendorNo, each
    ''' fitted to its width when read.
    ''' </summary>
    Public Class E542EDRecordSearchParms
        ''' <summary>
        ''' LENGTH is the sum of the two field widths: 3 for DiNo plus 6 for VendorNo gives 9.
        ''' </summary>
        Public Const LENGTH As Integer = 9

        Private Const _C_DINO_LEN As Integer = 3
        Private Const _C_VENDORNO_LEN As Integer = 6

        ''' <summary>
        ''' Set once by the constructor and not read by any member shown in this class.
        ''' </summary>
        Private _ServerDataType As String

#Region "Constructors"

        ''' <summary>
        ''' Only the server data type is captured here. DiNo and VendorNo start as empty strings
        ''' until they are set.
        ''' </summary>
        Public Sub New(ByVal ServerDataType As String)
            _ServerDataType = ServerDataType
        End Sub

#End Region

#Region "Properties"

        ''' <summary>
        ''' The setter keeps the raw value, including spaces. Trimming and fitting happen on every
        ''' read, so the stored text and the value returned by the getter can differ.
        ''' </summary>
        Private _DiNo As String = ""
        Public Property DiNo() As String
            Get
                ' The raw value is trimmed first, then fitted to 3 characters by
                ' CoreRoutines.GetFixedLengthString with '0' as the fill character and False as
                ' the last argument.
                Return CoreRoutines.GetFixedLengthString(Trim(_DiNo), _C_DINO_LEN, "0"c, False)
            End Get
            Set(ByVal Value As String)
                _DiNo = Value
            End Set
        End Property

        Private _VendorNo As String = ""
        Public Property VendorNo() As String
            Get
                ' Same treatment as DiNo, but at 6 characters: trimmed, then fitted with '0' fill
                ' and False as the last argument.
                Return CoreRoutines.GetFixedLengthString(Trim(_VendorNo), _C_VENDORNO_LEN, "0"c, False)
            End Get
            Set(ByVal Value As String)
                _VendorNo = Value
            End Set
        End Property

#End Region

#Region "Methods"
        ''' <summary>
        ''' Reads the two properties, not the backing fields, so each piece is already fitted. DiNo
        ''' always comes first, then VendorNo, to match the 3-then-6 split that LENGTH assumes.
        ''' </summary>
        Public Function AsString() As String
            Dim sb As New StringBuilder()

            sb.Append(DiNo)
            sb.Append(VendorNo)

            Return sb.ToString()
        End Function
#End Region

    End Class


    ''' <summary>
    ''' Builds the update request. The delete flag comes first, then the whole E542EDRecord as text,
    ''' then the amount paid and the contract amount, each fitted to 12 characters.
    ''' </summary>
    Public Class E542EDUpdateParms
        ''' <summary>
        ''' 399 is the sum of the parts: 1 for the delete flag, 374 for the record and 12 for each
        ''' of the two amounts.
        ''' </summary>
        Public Const LENGTH As Integer = 399

        Private Const _C_E542ED_DELETE_FLAG_LEN As Integer = 1
        ''' <summary>
        ''' This 374 equals E542EDRecord.LENGTH. The record's text fills this part of the request.
        ''' </summary>
        Private Const _C_WS_E542ED_RECORD_LEN As Integer = 374
        ''' <summary>
        ''' These two 12-character widths match _C_E542ED_VE_AMOUNT_PAID_LEN and
        ''' _C_E542ED_VE_CONTRACT_AMOUNT_LEN in E542EDRecord.
        ''' </summary>
        Private Const _C_WS_E542ED_VE_AMOUNT_PAID_LEN = 12
        Private Const _C_WS_E542ED_VE_CONTRACT_AMOUNT_LEN = 12

        Private _ServerDataType As String

#Region "Constructors"

        ''' <summary>
        ''' Only the server data type is captured. E542ED_RECORD stays Nothing until a caller
        ''' assigns it.
        ''' </summary>
        Public Sub New(ByVal ServerDataType As String)
            _ServerDataType = ServerDataType
        End Sub

#End Region

#Region "Properties"

        Private _E542ED_DELETE_FLAG As String = ""
        Public Property E542ED_DELETE_FLAG() As String
            Get
                ' The flag is trimmed and fitted to 1 character with a space fill and True as the
                ' last argument, the same arguments E542EDRecord uses for its text fields.
                Return CoreRoutines.GetFixedLengthString(Trim(_E542ED_DELETE_FLAG), _C_E542ED_DELETE_FLAG_LEN,
                    " "c, True)
            End Get
            Set(ByVal Value As String)
                _E542ED_DELETE_FLAG = Value
            End Set
        End Property

        Private _WS_E542ED_RECORD As E542EDRecord
        ''' <summary>
        ''' Holds a reference to the record. Nothing is copied or fitted here; the record's own
        ''' AsString supplies its part of the request.
        ''' </summary>
        Public Property E542ED_RECORD() As E542EDRecord
            Get
                Return _WS_E542ED_RECORD
            End Get
            Set(ByVal Value As E542EDRecord)
                _WS_E542ED_RECORD = Value
            End Set
        End Property

        Private _WS_E542ED_VE_AMOUNT_PAID As String = ""
        Public Property WS_E542ED_VE_AMOUNT_PAID() As String
            Get
                ' The amount is trimmed and fitted to 12 characters with a space fill and False as
                ' the last argument, the same arguments E542EDRecord uses for
                ' E542ED_VE_AMOUNT_PAID.
                Return CoreRoutines.GetFixedLengthString(
                                                        Trim(_WS_E542ED_VE_AMOUNT_PAID), _C_WS_E542ED_VE_AMOUNT_PAID_LEN, " "c, False)
            End Get
            Set(ByVal Value As String)
                _WS_E542ED_VE_AMOUNT_PAID = Value
            End Set
        End Property

        Private _WS_E542ED_VE_CONTRACT_AMOUNT As String = ""
        Public Property WS_E542ED_VE_CONTRACT_AMOUNT() As String
            Get
                ' The contract amount is fitted exactly like the amount paid above: trimmed, 12
                ' characters, space fill, False.
                Return CoreRoutines.GetFixedLengthString(
                                                        Trim(_WS_E542ED_VE_CONTRACT_AMOUNT), _C_WS_E542ED_VE_CONTRACT_AMOUNT_LEN, " "c,
                                                         False)
            End Get
            Set(ByVal Value As String)
                _WS_E542ED_VE_CONTRACT_AMOUNT = Value
            End Set
        End Property

#End Region

#Region "Methods"

        ''' <summary>
        ''' Joins the parts in the fixed order delete flag, record, amount paid, contract amount.
        ''' The two branches are identical, so the server data type does not change the output.
        ''' </summary>
        Public Function AsString() As String
            Dim sb As New StringBuilder()

            If _ServerDataType = "QDBI" Then
                sb.Append(E542ED_DELETE_FLAG)
                ' _WS_E542ED_RECORD is dereferenced directly, so E542ED_RECORD must be assigned
                ' before AsString is called. If it is Nothing, this line throws a
                ' NullReferenceException.
                sb.Append(_WS_E542ED_RECORD.AsString())
                sb.Append(WS_E542ED_VE_AMOUNT_PAID())
                sb.Append(WS_E542ED_VE_CONTRACT_AMOUNT())
            Else
                sb.Append(E542ED_DELETE_FLAG)
                sb.Append(_WS_E542ED_RECORD.AsString())
                sb.Append(WS_E542ED_VE_AMOUNT_PAID())
                sb.Append(WS_E542ED_VE_CONTRACT_AMOUNT())
            End If

            Return sb.ToString()
        End Function

#End Region

    End Class


    Partial Public Class E542EDRecord
        ''' <summary>
        ''' The widths declared below add up to exactly 374:
        ''' 2+6+30+30+16+1+1+9+30+1+1+8+120+10+11+11+10+10+1+42+12+12.
        ''' </summary>
        Public Const LENGTH As Integer = 374

        Private Const _C_E542ED_VE_DI_NO_LEN As Integer = 2
        Private Const _C_E542ED_VE_NO_LEN As Integer = 6
        Private Const _C_E542ED_VE_NAME_LEN As Integer = 30
        Private Const _C_E542ED_VE_NAME_LAST_LEN As Integer = 30
        Private Const _C_E542ED_VE_NAME_FIRST_LEN As Integer = 16
        Private Const _C_E542ED_VE_NAME_MI_LEN As Integer = 1
        Private Const _C_E542ED_VE_1099_FLAG_LEN As Integer = 1
        Private Const _C_E542ED_VE_TIN_LEN As Integer = 9
        Private Const _C_E542ED_VE_1099_NAME_LEN As Integer = 30
        Private Const _C_E542ED_VE_SSN_FLAG_LEN As Integer = 1
        Private Const _C_E542ED_VE_542_FLAG_LEN As Integer = 1
        Private Const _C_E542ED_VE_542_REPORTING_DATE_LEN As Integer = 8
        ''' <summary>
        ''' The address is the widest field at 120 characters. Its getter is also the only one here
        ''' that does not trim before fitting.
        ''' </summary>
        Private Const _C_E542ED_VE_ADDR_LEN As Integer = 120
        Private Const _C_E542ED_VE_PHONE_LEN As Integer = 10
        Private Const _C_E542ED_FILLER1_LEN As Integer = 11
        Private Const _C_E542ED_FILLER2_LEN As Integer = 11
        Private Const _C_E542ED_VE_CONTRACT_START_DATE_LEN As Integer = 10
        Private Const _C_E542ED_VE_CONTRACT_END_DATE_LEN As Integer = 10
        Private Const _C_E542ED_VE_CONTINUING_FLAG_LEN As Integer = 1
        Private Const _C_E542ED_AUDITFILLER_LEN As Integer = 42
        Private Const _C_E542ED_VE_AMOUNT_PAID_LEN As Integer = 12
        Private Const _C_E542ED_VE_CONTRACT_AMOUNT_LEN As Integer = 12

        ''' <summary>
        ''' Set once by the constructor and not read by any property shown in this class.
        ''' </summary>
        Private _ServerDataType As String

#Region "Constructors"
        Public Sub New(ByVal ServerDataType As String)
            _ServerDataType = ServerDataType
        End Sub
#End Region

#Region "Properties"

        '***************************************************************************
        'String Properties
        '***************************************************************************

        Private _E542ED_VE_DI_NO As String = ""
        ''' <summary>
        ''' Numeric values are fitted to 2 characters with '0' fill. Anything IsNumeric rejects,
        ''' including the default empty string, comes back as 2 spaces, so a missing or bad value
        ''' never reaches the output as text.
        ''' </summary>
        Public Property E542ED_VE_DI_NO() As String
            Get
                If IsNumeric(_E542ED_VE_DI_NO) Then
                    ' Inside a Get, assigning to the property's own name sets the value the getter
                    ' returns. It does not call the setter, so _E542ED_VE_DI_NO is left unchanged.
                    E542ED_VE_DI_NO = CoreRoutines.GetFixedLengthString(
                        Trim(_E542ED_VE_DI_NO), _C_E542ED_VE_DI_NO_LEN, "0"c, False)
                Else
                    E542ED_VE_DI_NO = Space(_C_E542ED_VE_DI_NO_LEN)
                End If
            End Get
            Set(ByVal Value As String)
                _E542ED_VE_DI_NO = Value
            End Set
        End Property
        Private _E542ED_VE_NO As String = ""
        Public Property E542ED_VE_NO() As String
            Get
                ' Same rule as E542ED_VE_DI_NO, at 6 characters: numeric values are fitted with
                ' '0' fill, and other values become 6 spaces.
                If IsNumeric(_E542ED_VE_NO) Then
                    E542ED_VE_NO = CoreRoutines.GetFixedLengthString(
                        Trim(_E542ED_VE_NO), _C_E542ED_VE_NO_LEN, "0"c, False)
                Else
                    E542ED_VE_NO = Space(_C_E542ED_VE_NO_LEN)
                End If
            End Get
            Set(ByVal Value As String)
                _E542ED_VE_NO = Value
            End Set
        End Property
        Private _E542ED_VE_NAME As String = ""
        Public Property E542ED_VE_NAME() As String
            Get
                ' Text fields follow one pattern: the stored value is trimmed, then fitted to the
                ' field's width with a space fill and True as the last argument. Each read
                ' recomputes the result from the raw stored value.
                E542ED_VE_NAME = CoreRoutines.GetFixedLengthString(
                    Trim(_E542ED_VE_NAME), _C_E542ED_VE_NAME_LEN, " "c, True)
            End Get
            Set(ByVal Value As String)
                _E542ED_VE_NAME = Value
            End Set
        End Property
        Private _E542ED_VE_NAME_LAST As String = ""
        Public Property E542ED_VE_NAME_LAST() As String
            Get
                E542ED_VE_NAME_LAST = CoreRoutines.GetFixedLengthString(
                    Trim(_E542ED_VE_NAME_LAST), _C_E542ED_VE_NAME_LAST_LEN, " "c, True)
            End Get
            Set(ByVal Value As String)
                _E542ED_VE_NAME_LAST = Value
            End Set
        End Property
        Private _E542ED_VE_NAME_FIRST As String = ""
        Public Property E542ED_VE_NAME_FIRST() As String
            Get
                E542ED_VE_NAME_FIRST = CoreRoutines.GetFixedLengthString(
                    Trim(_E542ED_VE_NAME_FIRST), _C_E542ED_VE_NAME_FIRST_LEN, " "c, True)
            End Get
            Set(ByVal Value As String)
                _E542ED_VE_NAME_FIRST = Value
            End Set
        End Property
        Private _E542ED_VE_NAME_MI As String = ""
        Public Property E542ED_VE_NAME_MI() As String
            Get
                E542ED_VE_NAME_MI = CoreRoutines.GetFixedLengthString(
                    Trim(_E542ED_VE_NAME_MI), _C_E542ED_VE_NAME_MI_LEN, " "c, True)
            End Get
            Set(ByVal Value As String)
                _E542ED_VE_NAME_MI = Value
            End Set
        End Property
        Private _E542ED_VE_1099_FLAG As String = ""
        Public Property E542ED_VE_1099_FLAG() As String
            Get
                E542ED_VE_1099_FLAG = CoreRoutines.GetFixedLengthString(
                    Trim(_E542ED_VE_1099_FLAG), _C_E542ED_VE_1099_FLAG_LEN, " "c, True)
            End Get
            Set(ByVal Value As String)
                _E542ED_VE_1099_FLAG = Value
            End Set
        End Property
        Private _E542ED_VE_TIN As String = ""
        Public Property E542ED_VE_TIN() As String
            Get
                ' The TIN is checked with IsNumeric like the two number fields above. Unlike them,
                ' it is fitted with a space fill and True as the last argument, and a non-numeric
                ' or empty value becomes 9 spaces.
                If IsNumeric(_E542ED_VE_TIN) Then
                    E542ED_VE_TIN = CoreRoutines.GetFixedLengthString(
                        Trim(_E542ED_VE_TIN), _C_E542ED_VE_TIN_LEN, " "c, True)
                Else
                    E542ED_VE_TIN = Space(_C_E542ED_VE_TIN_LEN)
                End If
            End Get
            Set(ByVal Value As String)
                _E542ED_VE_TIN = Value
            End Set
        End Property
        Private _E542ED_VE_1099_NAME As String = ""
        Public Property E542ED_VE_1099_NAME() As String
            Get
                E542ED_VE_1099_NAME = CoreRoutines.GetFixedLengthString(
                    Trim(_E542ED_VE_1099_NAME), _C_E542ED_VE_1099_NAME_LEN, " "c, True)
            End Get
            Set(ByVal Value As String)
                _E542ED_VE_1099_NAME = Value
            End Set
        End Property
        Private _E542ED_VE_SSN_FLAG As String = ""
        Public Property E542ED_VE_SSN_FLAG() As String
            Get
                E542ED_VE_SSN_FLAG = CoreRoutines.GetFixedLengthString(
                    Trim(_E542ED_VE_SSN_FLAG), _C_E542ED_VE_SSN_FLAG_LEN, " "c, True)
            End Get
            Set(ByVal Value As String)
                _E542ED_VE_SSN_FLAG = Value
            End Set
        End Property
        Private _E542ED_VE_542_FLAG As String = ""
        Public Property E542ED_VE_542_FLAG() As String
            Get
                E542ED_VE_542_FLAG = CoreRoutines.GetFixedLengthString(
                    Trim(_E542ED_VE_542_FLAG), _C_E542ED_VE_542_FLAG_LEN, " "c, True)
            End Get
            Set(ByVal Value As String)
                _E542ED_VE_542_FLAG = Value
            End Set
        End Property
        Private _E542ED_VE_542_REPORTING_DATE As String = ""
        Public Property E542ED_VE_542_REPORTING_DATE() As String
            Get
                E542ED_VE_542_REPORTING_DATE = CoreRoutines.GetFixedLengthString(
                    Trim(_E542ED_VE_542_REPORTING_DATE), _C_E542ED_VE_542_REPORTING_DATE_LEN, " "c, True)
            End Get
            Set(ByVal Value As String)
                _E542ED_VE_542_REPORTING_DATE = Value
            End Set
        End Property
        Private _E542ED_VE_ADDR As String = ""
        Public Property E542ED_VE_ADDR() As String
            Get
                ' Unlike every other getter here, the address is not trimmed first. Leading,
                ' trailing and internal spaces in the stored value are passed to
                ' GetFixedLengthString as they are.
                E542ED_VE_ADDR = CoreRoutines.GetFixedLengthString(
                    _E542ED_VE_ADDR, _C_E542ED_VE_ADDR_LEN, " "c, True)
            End Get
            Set(ByVal Value As String)
                _E542ED_VE_ADDR = Value
            End Set
        End Property
        Private _E542ED_VE_PHONE As String = ""
        Public Property E542ED_VE_PHONE() As String
            Get
                ' The phone is trimmed and fitted to 10 characters. No dash handling happens here;
                ' the telephone rewrite exists only in WS_E542ED_OUTPUT_BUFFER.AsString.
                E542ED_VE_PHONE = CoreRoutines.GetFixedLengthString(
                    Trim(_E542ED_VE_PHONE), _C_E542ED_VE_PHONE_LEN, " "c, True)
            End Get
            Set(ByVal Value As String)
                _E542ED_VE_PHONE = Value
            End Set
        End Property
        Private _E542ED_FILLER1 As String = ""
        Public Property E542ED_FILLER1() As String
            Get
                ' Both filler fields are fitted to 11 characters like text fields. Left unset,
                ' they start as empty strings and are passed to the same fitting call.
                E542ED_FILLER1 = CoreRoutines.GetFixedLengthString(
                    Trim(_E542ED_FILLER1), _C_E542ED_FILLER1_LEN, " "c, True)
            End Get
            Set(ByVal Value As String)
                _E542ED_FILLER1 = Value
            End Set
        End Property
        Private _E542ED_FILLER2 As String = ""
        Public Property E542ED_FILLER2() As String
            Get
                E542ED_FILLER2 = CoreRoutines.GetFixedLengthString(
                    Trim(_E542ED_FILLER2), _C_E542ED_FILLER2_LEN, " "c, True)
            End Get
            Set(ByVal Value As String)
                _E542ED_FILLER2 = Value
            End Set
        End Property
        Private _E542ED_VE_CONTRACT_START_DATE As String = ""
        Public Property E542ED_VE_CONTRACT_START_DATE() As String
            Get
                E542ED_VE_CONTRACT_START_DATE = CoreRoutines.GetFixedLengthString(
                    Trim(_E542ED_VE_CONTRACT_START_DATE), _C_E542ED_VE_CONTRACT_START_DATE_LEN, " "c, True)
            End Get
            Set(ByVal Value As String)
                _E542ED_VE_CONTRACT_START_DATE = Value
            End Set
        End Property
        Private _E542ED_VE_CONTRACT_END_DATE As String = ""
        Public Property E542ED_VE_CONTRACT_END_DATE() As String
            Get
                E542ED_VE_CONTRACT_END_DATE = CoreRoutines.GetFixedLengthString(
                    Trim(_E542ED_VE_CONTRACT_END_DATE), _C_E542ED_VE_CONTRACT_END_DATE_LEN, " "c, True)
            End Get
            Set(ByVal Value As String)
                _E542ED_VE_CONTRACT_END_DATE = Value
            End Set
        End Property
        Private _E542ED_VE_CONTINUING_FLAG As String = ""
        Public Property E542ED_VE_CONTINUING_FLAG() As String
            Get
                E542ED_VE_CONTINUING_FLAG = CoreRoutines.GetFixedLengthString(
                    Trim(_E542ED_VE_CONTINUING_FLAG), _C_E542ED_VE_CONTINUING_FLAG_LEN, " "c, True)
            End Get
            Set(ByVal Value As String)
                _E542ED_VE_CONTINUING_FLAG = Value
            End Set
        End Property
        Private _E542ED_AUDITFILLER As String = ""
        Public Property E542ED_AUDITFILLER() As String
            Get
                ' The audit filler is 42 characters and is fitted the same way as the other text
                ' fields.
                E542ED_AUDITFILLER = CoreRoutines.GetFixedLengthString(
                    Trim(_E542ED_AUDITFILLER), _C_E542ED_AUDITFILLER_LEN, " "c, True)
            End Get
            Set(ByVal Value As String)
                _E542ED_AUDITFILLER = Value
            End Set
        End Property
        Private _E542ED_VE_AMOUNT_PAID As String = ""
        Public Property E542ED_VE_AMOUNT_PAID() As String
            Get
                ' Both amounts use a space fill with False as the last argument, the same
                ' arguments as the amounts in E542EDUpdateParms. This keeps the amounts inside the
                ' record and those appended after it in one format.
                E542ED_VE_AMOUNT_PAID = CoreRoutines.GetFixedLengthString(
                    Trim(_E542ED_VE_AMOUNT_PAID), _C_E542ED_VE_AMOUNT_PAID_LEN, " "c, False)
            End Get
            Set(ByVal Value As String)
                _E542ED_VE_AMOUNT_PAID = Value
            End Set
        End Property
        Private _E542ED_VE_CONTRACT_AMOUNT As String = ""
        Public Property E542ED_VE_CONTRACT_AMOUNT() As String
            Get
                E542ED_VE_CONTRACT_AMOUNT = CoreRoutines.GetFixedLengthString(
                    Trim(_E542ED_VE_CONTRACT_AMOUNT), _C_E542ED_VE_CONTRACT_AMOUNT_LEN, " "c, False)
            End Get
            Set(ByVal Value As String)
                _E542ED_VE_CONTRACT_AMOUNT = Value
            End Set
        End Property
#End Region

    End Class

#End Region


End Class
