' Converts between fixed-width text lines and objects for PV import records, a 49-character
' parameter record and the PVImportVerify layout. PVImport.FromString slices a 257-character line
' at running 1-based offsets and passes each slice to a setter. AsString reads the getters back in
' the same order. Setters store text exactly as given, and each getter does the work on read: it
' trims the stored text and pads it to its field width through GetFixedLengthString from the
' imported CoreRoutines. The twenty one-character PVImport error flags sit at the end of the line
' in one array, shared by the indexed property, the Get/Set pair, FromString and AsString.
Imports TELTANORSystem.TELTANORNetBase.CoreRoutines

Partial Public NotInheritable Class GlobalServerCalls
    ''' <summary>
    ''' One PV import line. Its fields are read and written in this order: Pv_no, Vendor_number,
    ''' Ve_addr_no, Description, Ten99_flag, Use_tax_flag, Acctclass, Date_Posted, Amount,
    ''' Ve_acct_no, Separate_check, Pay_due_date, the four X_dd fields, Discount_Flag, Description2,
    ''' Filler, then 20 error flags. Description2 therefore does not follow Description, even though
    ''' its constant and field are declared next to it.
    ''' </summary>
    Public Class PVImport
        ''' <summary>
        ''' The widths below sum to this value: 6+6+2+30+1+1+64+8+15+20+1+8+1+8+8+8+1+30+19 = 237
        ''' characters of fields, plus 20 flags = 257. Changing any width shifts every later offset
        ''' in FromString, and this total must change with it.
        ''' </summary>
        Public Const LENGTH As Integer = 257
        ''' <summary>
        ''' Per-field widths in characters, used both as FromString's slice lengths and as the
        ''' target widths in the getters.
        ''' </summary>
        Private Const _C_PV_NO_LEN As Integer = 6
        Private Const _C_VENDOR_NUMBER_LEN As Integer = 6
        Private Const _C_VE_ADDR_NO_LEN As Integer = 2
        Private Const _C_DESCRIPTION_LEN As Integer = 30
        Private Const _C_DESCRIPTION2_LEN As Integer = 30
        Private Const _C_1099_FLAG_LEN As Integer = 1
        Private Const _C_USE_TAX_FLAG_LEN As Integer = 1
        Private Const _C_ACCTCLASS_LEN As Integer = 64
        Private Const _C_DATE_POSTED_LEN As Integer = 8
        Private Const _C_AMOUNT_LEN As Integer = 15
        Private Const _C_VE_ACCT_NO_LEN As Integer = 20
        Private Const _C_SEPARATE_CHECK_LEN As Integer = 1
        Private Const _C_PAY_DUE_DATE_LEN As Integer = 8
        Private Const _C_X_DD_STATUS_LEN As Integer = 1
        Private Const _C_X_DD_AUD_ID_LEN As Integer = 8
        Private Const _C_X_DD_AUD_DATE_LEN As Integer = 8
        Private Const _C_X_DD_AUD_TIME_LEN As Integer = 8
        Private Const _C_DISCOUNT_FLAG_LEN As Integer = 1
        Private Const _C_FILLER_LEN As Integer = 19
        Private Const _C_PV_ERROR_FLAG_LEN As Integer = 1

        ' define class variables
        Private _Pv_no As String = ""
        ''' <summary>
        ''' Backing fields hold text exactly as it was set, untrimmed and of any length; only the
        ''' property getters trim and pad.
        ''' </summary>
        Private _Vendor_number As String = ""
        Private _Ve_addr_no As String = ""
        Private _Description As String = ""
        Private _Description2 As String = ""
        Private _1099_flag As String = ""
        Private _Use_tax_flag As String = ""
        Private _Acctclass As String = ""
        Private _Date_posted As String = ""
        Private _Amount As String = ""
        Private _Ve_acct_no As String = ""
        Private _Separate_check As String = ""
        Private _Pay_due_date As String = ""
        Private _X_dd_status As String = ""
        Private _X_dd_aud_id As String = ""
        Private _X_dd_aud_date As String = ""
        Private _X_dd_aud_time As String = ""
        Private _Discount_Flag As String = ""
        Private _Filler As String = ""
        ''' <summary>
        ''' Error flags for indices 0 to 19, one string per flag. The array can be replaced or set
        ''' to Nothing through Pv_error_flags, and the flag accessors cope with both.
        ''' </summary>
        Private _Pv_error_flags() As String
        ''' <summary>
        ''' Set by FromString from its LineNumber argument; it is not part of the text layout and
        ''' AsString does not emit it.
        ''' </summary>
        Private _LineNum As Integer

        ''' <summary>
        ''' New String(19) allocates 20 slots (indices 0 to 19), and each is set to an empty string
        ''' so no flag starts as Nothing.
        ''' </summary>
        Public Sub New()
            _Pv_error_flags = New String(19) {}
            For i As Integer = 0 To 19
                _Pv_error_flags(i) = ""
            Next
        End Sub

        Public Property LineNum() As Integer
            Get
                Return _LineNum
            End Get
            Set(ByVal value As Integer)
                _LineNum = value
            End Set
        End Property

        ''' <summary>
        ''' Blank or whitespace-only text reads back as six spaces. Anything else is trimmed and
        ''' zero-filled to six through GetFixedLengthString, using the False flag that every
        ''' zero-filled field in this file passes. For example, a stored "  42 " is trimmed to "42"
        ''' before filling.
        ''' </summary>
        Public Property Pv_no() As String
            Get
                If Trim(_Pv_no) = "" Then
                    Return Space(_C_PV_NO_LEN)
                Else
                    Return GetFixedLengthString(Trim(_Pv_no), _C_PV_NO_LEN, "0", False)
                End If
            End Get
            Set(ByVal value As String)
                _Pv_no = value
            End Set
        End Property

        ''' <summary>
        ''' Same rule as Pv_no: blank gives six spaces, otherwise the trimmed text is zero-filled to
        ''' six.
        ''' </summary>
        Public Property Vendor_number() As String
            Get
                If Trim(_Vendor_number) = "" Then
                    Return Space(_C_VENDOR_NUMBER_LEN)
                Else
                    Return GetFixedLengthString(Trim(_Vendor_number), _C_VENDOR_NUMBER_LEN, "0", False)
                End If
            End Get
            Set(ByVal value As String)
                _Vendor_number = value
            End Set
        End Property

        ''' <summary>
        ''' ZeroTheVendorAddress matters only when the stored value is blank. False returns two
        ''' spaces; True sends the empty string through the same zero-fill call used for non-blank
        ''' values. The setter ignores the flag, so writing through either form stores the same
        ''' text.
        ''' </summary>
        Public Property Ve_addr_no(Optional ByVal ZeroTheVendorAddress As Boolean = False) As String
            Get
                If Trim(_Ve_addr_no) = "" Then
                    If ZeroTheVendorAddress Then
                        Return GetFixedLengthString(Trim(_Ve_addr_no), _C_VE_ADDR_NO_LEN, "0", False)
                    Else
                        Return Space(_C_VE_ADDR_NO_LEN)
                    End If
                Else
                    Return GetFixedLengthString(Trim(_Ve_addr_no), _C_VE_ADDR_NO_LEN, "0", False)
                End If
            End Get
            Set(ByVal value As String)
                _Ve_addr_no = value
            End Set
        End Property

        ''' <summary>
        ''' Ve_addr_no as the record's default property: pv(False) reads or writes the vendor
        ''' address number.
        ''' </summary>
        Default Public Property VendorAddress(ByVal ZeroTheVendorAddress As Boolean) As String
            Get
                ' Both directions delegate to Ve_addr_no, so pv(True) reads the zero-filled form
                ' of a blank address, and pv(True) = x and pv(False) = x store identical values.
                Return Ve_addr_no(ZeroTheVendorAddress)
            End Get
            Set(ByVal value As String)
                Ve_addr_no(ZeroTheVendorAddress) = value
            End Set
        End Property

        ''' <summary>
        ''' The vendor address number as stored (spaces when blank).
        ''' </summary>
        Public ReadOnly Property Address() As String
            Get
                Return Ve_addr_no(False)
            End Get
        End Property

        ''' <summary>
        ''' Text fields like this one are trimmed and space-filled with the True flag. Unlike Pv_no
        ''' there is no blank special case, so an empty value goes straight through
        ''' GetFixedLengthString.
        ''' </summary>
        Public Property Description() As String
            Get
                Return GetFixedLengthString(Trim(_Description), _C_DESCRIPTION_LEN, " "c, True)
            End Get
            Set(ByVal value As String)
                _Description = value
            End Set
        End Property

        Public Property Description2() As String
            Get
                Return GetFixedLengthString(Trim(_Description2), _C_DESCRIPTION2_LEN, " "c, True)
            End Get
            Set(ByVal value As String)
                _Description2 = value
            End Set
        End Property

        ''' <summary>
        ''' Stored and emitted without checking the value. The codes listed as valid appear only in
        ''' the "T" message text of GetErrorFlagDescription.
        ''' </summary>
        Public Property Ten99_flag() As String
            Get
                Return GetFixedLengthString(Trim(_1099_flag), _C_1099_FLAG_LEN, " "c, True)
            End Get
            Set(ByVal value As String)
                _1099_flag = value
            End Set
        End Property

        Public Property Use_tax_flag() As String
            Get
                Return GetFixedLengthString(Trim(_Use_tax_flag), _C_USE_TAX_FLAG_LEN, " "c, True)
            End Get
            Set(ByVal value As String)
                _Use_tax_flag = value
            End Set
        End Property

        ''' <summary>
        ''' Widest field, at 64 characters. Given the 46 characters before it, it occupies positions
        ''' 47 to 110 of the line.
        ''' </summary>
        Public Property Acctclass() As String
            Get
                Return GetFixedLengthString(Trim(_Acctclass), _C_ACCTCLASS_LEN, " "c, True)
            End Get
            Set(ByVal value As String)
                _Acctclass = value
            End Set
        End Property

        ''' <summary>
        ''' Normalizes in three ways. Text that IsDate accepts goes through CDate and is written as
        ''' CCYYMMDD. Numeric text exactly six characters long is read as YYMMDD. Anything else is
        ''' only trimmed and space-filled to 8, including numeric text of another length: "12345" is
        ''' numeric but five long, so it passes through unconverted. IsDate and CDate follow the
        ''' current culture, so the same text can take the first branch on one machine and not on
        ''' another.
        ''' </summary>
        Public Property Date_Posted() As String
            Get
                Dim result As String = ""
                ' IsDate checks the untrimmed value while CDate converts the trimmed one.
                If IsDate(_Date_posted) Then
                    result = getCCYYMMDDStringFromDate(CDate(Trim(_Date_posted)))
                ElseIf IsNumeric(Trim(_Date_posted)) Then
                    ' If TryParseExact rejects the six digits (for example a month of 13),
                    ' getDateFromYYMMDDString returns Date.MinValue, and that date is what gets
                    ' formatted.
                    If Trim(_Date_posted).Length = 6 Then
                        result = getCCYYMMDDStringFromDate(getDateFromYYMMDDString(_Date_posted))
                    Else
                        result = GetFixedLengthString(Trim(_Date_posted), _C_DATE_POSTED_LEN, " "c, True)
                    End If
                Else
                    result = GetFixedLengthString(Trim(_Date_posted), _C_DATE_POSTED_LEN, " "c, True)
                End If
                Return result
            End Get
            Set(ByVal value As String)
                _Date_posted = value
            End Set
        End Property

        ''' <summary>
        ''' Reads a YYMMDD string as a date, the century taken from the calendar's two-digit-year
        ''' window. Text that is not such a date gives Date.MinValue.
        ''' </summary>
        Private Shared Function getDateFromYYMMDDString(ByVal s As String) As Date
            Dim d As Date
            ' The invariant culture and exact "yyMMdd" format make this parse independent of the
            ' machine's culture. DateTimeStyles.None does not allow surrounding whitespace, which
            ' is why the text is trimmed before parsing.
            If Date.TryParseExact(Trim(s), "yyMMdd", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, d) Then
                Return d
            End If
            Return Date.MinValue
        End Function

        ''' <summary>
        ''' Space-filled, but with the False flag the zero-filled number fields pass rather than the
        ''' True the text fields pass. No numeric check or reformatting is applied beyond trimming.
        ''' </summary>
        Public Property Amount() As String
            Get
                Return GetFixedLengthString(Trim(_Amount), _C_AMOUNT_LEN, " ", False)
            End Get
            Set(ByVal value As String)
                _Amount = value
            End Set
        End Property

        Public Property Ve_acct_no() As String
            Get
                Return GetFixedLengthString(Trim(_Ve_acct_no), _C_VE_ACCT_NO_LEN, " "c, True)
            End Get
            Set(ByVal value As String)
                _Ve_acct_no = value
            End Set
        End Property

        Public Property Separate_check() As String
            Get
                Return GetFixedLengthString(Trim(_Separate_check), _C_SEPARATE_CHECK_LEN, " "c, True)
            End Get
            Set(ByVal value As String)
                _Separate_check = value
            End Set
        End Property

        ''' <summary>
        ''' Only the IsDate branch of Date_Posted applies here. A six-digit numeric value is not
        ''' read as YYMMDD and passes through padded to 8 like any other text.
        ''' </summary>
        Public Property Pay_due_date() As String
            Get
                If IsDate(_Pay_due_date) Then
                    Return getCCYYMMDDStringFromDate(CDate(Trim(_Pay_due_date)))
                Else
                    Return GetFixedLengthString(Trim(_Pay_due_date), _C_PAY_DUE_DATE_LEN, " "c, True)
                End If
            End Get
            Set(ByVal value As String)
                _Pay_due_date = value
            End Set
        End Property

        ''' <summary>
        ''' The four X_dd fields are plain text of widths 1, 8, 8 and 8, trimmed and space-filled
        ''' with no date or time interpretation, even for the date and time fields.
        ''' </summary>
        Public Property X_dd_status() As String
            Get
                Return GetFixedLengthString(Trim(_X_dd_status), _C_X_DD_STATUS_LEN, " "c, True)
            End Get
            Set(ByVal value As String)
                _X_dd_status = value
            End Set
        End Property

        Public Property X_dd_aud_id() As String
            Get
                Return GetFixedLengthString(Trim(_X_dd_aud_id), _C_X_DD_AUD_ID_LEN, " "c, True)
            End Get
            Set(ByVal value As String)
                _X_dd_aud_id = value
            End Set
        End Property

        Public Property X_dd_aud_date() As String
            Get
                Return GetFixedLengthString(Trim(_X_dd_aud_date), _C_X_DD_AUD_DATE_LEN, " "c, True)
            End Get
            Set(ByVal value As String)
                _X_dd_aud_date = value
            End Set
        End Property

        Public Property X_dd_aud_time() As String
            Get
                Return GetFixedLengthString(Trim(_X_dd_aud_time), _C_X_DD_AUD_TIME_LEN, " "c, True)
            End Get
            Set(ByVal value As String)
                _X_dd_aud_time = value
            End Set
        End Property

        ''' <summary>
        ''' Blank text becomes one space via Space without calling GetFixedLengthString; non-blank
        ''' text is trimmed and space-filled to 1.
        ''' </summary>
        Public Property Discount_Flag() As String
            Get
                If Trim(_Discount_Flag) = "" Then
                    Return Space(_C_DISCOUNT_FLAG_LEN)
                Else
                    Return GetFixedLengthString(Trim(_Discount_Flag), _C_DISCOUNT_FLAG_LEN, " "c, True)
                End If
            End Get
            Set(ByVal value As String)
                _Discount_Flag = value
            End Set
        End Property

        ''' <summary>
        ''' Nineteen characters at positions 219 to 237, directly before the error flags. Whatever
        ''' FromString finds there is kept (trimmed) and written back by AsString.
        ''' </summary>
        Public Property Filler() As String
            Get
                Return GetFixedLengthString(Trim(_Filler), _C_FILLER_LEN, " "c, True)
            End Get
            Set(ByVal value As String)
                _Filler = value
            End Set
        End Property

        ''' <summary>
        ''' Returns the array itself, so a caller that changes its elements changes this record's
        ''' flags. The setter accepts any array, including Nothing or one with fewer than 20 slots.
        ''' GetPv_error_flag and SetPv_error_flag rebuild a Nothing array and treat indices past a
        ''' shorter one as absent.
        ''' </summary>
        Public Property Pv_error_flags() As String()
            Get
                Return _Pv_error_flags
            End Get
            Set(ByVal value As String())
                _Pv_error_flags = value
            End Set
        End Property

        ''' <summary>
        ''' Error flag number index (0 to 19), read through GetPv_error_flag and written through
        ''' SetPv_error_flag.
        ''' </summary>
        Public Property Pv_error_flag(ByVal index As Integer) As String
            Get
                Return GetPv_error_flag(index)
            End Get
            Set(ByVal value As String)
                SetPv_error_flag(index, value)
            End Set
        End Property

        ''' <summary>
        ''' Returns one padded character for any index. A Nothing array is first recreated with 20
        ''' empty slots, so a read can change the record's state. An index outside the array
        ''' (negative, above 19, or past a shorter replacement array) throws inside the Try and
        ''' yields a single space.
        ''' </summary>
        Public Function GetPv_error_flag(ByVal index As Integer) As String
            Dim result As String = " "
            Try
                If _Pv_error_flags Is Nothing Then
                    _Pv_error_flags = New String(19) {}
                    For i As Integer = 0 To 19
                        _Pv_error_flags(i) = ""
                    Next
                End If
                result = GetFixedLengthString(_Pv_error_flags(index), _C_PV_ERROR_FLAG_LEN, " "c, True)
            Catch ex As Exception
                result = " "
            End Try
            Return result
        End Function

        ''' <summary>
        ''' Stores the value as given: it is neither trimmed nor cut to one character, and the
        ''' one-character width is applied only when GetPv_error_flag reads it back. An index
        ''' outside the array is swallowed by the empty Catch, so that write is lost without any
        ''' signal.
        ''' </summary>
        Public Sub SetPv_error_flag(ByVal index As Integer, ByVal value As String)
            Try
                If _Pv_error_flags Is Nothing Then
                    _Pv_error_flags = New String(19) {}
                    For i As Integer = 0 To 19
                        _Pv_error_flags(i) = ""
                    Next
                End If
                _Pv_error_flags(index) = value
            Catch ex As Exception
            End Try
        End Sub

        ''' <summary>
        ''' Maps one flag code to its message text by comparing it with the listed codes, including
        ''' the digits "1" and "2". Any unlisted value, including the single space GetPv_error_flag
        ''' returns for an unset flag, gives an empty string. Typical use is
        ''' GetErrorFlagDescription(GetPv_error_flag(i)).
        ''' </summary>
        Public Function GetErrorFlagDescription(ByVal errorFlag As String) As String
            Dim description As String = ""
            Select Case errorFlag
                Case "O"
                    description = "PV Odometer not found"
                Case "P"
                    description = "PV # already exists"
                Case "V"
                    description = "Vendor not found"
                Case "R"
                    description = "Vendor addr not found"
                Case "K"
                    description = "Acct key not found"
                Case "1"
                    description = "UseTax1 undefined"
                Case "2"
                    description = "UseTax2 undefined"
                Case "A"
                    description = "Account not found"
                Case "S"
                    description = "Account pseudocode not found"
                Case "F"
                    description = "Account incorrect format"
                Case "T"
                    description = "Invalid 1099 Code Value. Valid values are: Y, N, 1, 3, 4, 6, 7, D and E"
            End Select
            Return description
        End Function

        ''' <summary>
        ''' Fills this instance and returns Me, so New PVImport().FromString(line, n) works as a
        ''' one-line parse. Every field, including all 20 flags, is overwritten through its setter,
        ''' so values from an earlier parse do not survive a second call on the same object.
        ''' </summary>
        Public Function FromString(ByVal s As String, ByVal LineNumber As Integer) As PVImport
            ' Nothing or whitespace-only input becomes 257 spaces, so every slice below works on a
            ' full-length line and every field comes out blank.
            If s Is Nothing OrElse Trim(s) = "" Then
                s = Space(LENGTH)
            End If
            ' A short line is padded with spaces to 257 so that trailing fields and flags read as
            ' blanks. PadRight leaves a longer line unchanged, and characters past 257 are ignored
            ' because the slices end there.
            If s.Length <> LENGTH Then
                s = s.PadRight(LENGTH)
            End If

            ' pos is 1-based because Mid counts from 1, and each field advances it by its width.
            ' For example, Pv_no is 1 to 6, Vendor_number 7 to 12, Ve_addr_no 13 to 14 and
            ' Description 15 to 44.
            Dim pos As Integer = 1
            Me.LineNum = LineNumber
            Me.Pv_no = Mid(s, pos, _C_PV_NO_LEN)
            pos += _C_PV_NO_LEN
            Me.Vendor_number = Mid(s, pos, _C_VENDOR_NUMBER_LEN)
            pos += _C_VENDOR_NUMBER_LEN
            ' The flag argument has no effect on the setter; False is passed only because the
            ' property takes one.
            Me.Ve_addr_no(False) = Mid(s, pos, _C_VE_ADDR_NO_LEN)
            pos += _C_VE_ADDR_NO_LEN
            Me.Description = Mid(s, pos, _C_DESCRIPTION_LEN)
            pos += _C_DESCRIPTION_LEN
            Me.Ten99_flag = Mid(s, pos, _C_1099_FLAG_LEN)
            pos += _C_1099_FLAG_LEN
            Me.Use_tax_flag = Mid(s, pos, _C_USE_TAX_FLAG_LEN)
            pos += _C_USE_TAX_FLAG_LEN
            Me.Acctclass = Mid(s, pos, _C_ACCTCLASS_LEN)
            pos += _C_ACCTCLASS_LEN
            Me.Date_Posted = Mid(s, pos, _C_DATE_POSTED_LEN)
            pos += _C_DATE_POSTED_LEN
            Me.Amount = Mid(s, pos, _C_AMOUNT_LEN)
            pos += _C_AMOUNT_LEN
            Me.Ve_acct_no = Mid(s, pos, _C_VE_ACCT_NO_LEN)
            pos += _C_VE_ACCT_NO_LEN
            Me.Separate_check = Mid(s, pos, _C_SEPARATE_CHECK_LEN)
            pos += _C_SEPARATE_CHECK_LEN
            Me.Pay_due_date = Mid(s, pos, _C_PAY_DUE_DATE_LEN)
            pos += _C_PAY_DUE_DATE_LEN
            Me.X_dd_status = Mid(s, pos, _C_X_DD_STATUS_LEN)
            pos += _C_X_DD_STATUS_LEN
            Me.X_dd_aud_id = Mid(s, pos, _C_X_DD_AUD_ID_LEN)
            pos += _C_X_DD_AUD_ID_LEN
            Me.X_dd_aud_date = Mid(s, pos, _C_X_DD_AUD_DATE_LEN)
            pos += _C_X_DD_AUD_DATE_LEN
            Me.X_dd_aud_time = Mid(s, pos, _C_X_DD_AUD_TIME_LEN)
            pos += _C_X_DD_AUD_TIME_LEN
            Me.Discount_Flag = Mid(s, pos, _C_DISCOUNT_FLAG_LEN)
            pos += _C_DISCOUNT_FLAG_LEN
            ' Description2 is read after Discount_Flag, at positions 189 to 218, not next to
            ' Description. AsString follows the same order.
            Me.Description2 = Mid(s, pos, _C_DESCRIPTION2_LEN)
            pos += _C_DESCRIPTION2_LEN
            Me.Filler = Mid(s, pos, _C_FILLER_LEN)
            pos += _C_FILLER_LEN
            ' The last 20 characters, positions 238 to 257, are the flags, one per index. With a
            ' 257-character line, pos ends at 258.
            For i As Integer = 0 To 19
                SetPv_error_flag(i, Mid(s, pos, _C_PV_ERROR_FLAG_LEN))
                pos += _C_PV_ERROR_FLAG_LEN
            Next

            Return Me
        End Function

        ''' <summary>
        ''' Appends the getters in the order FromString reads them, with no separators, so positions
        ''' match the parse. The result is 257 characters only when each getter returns exactly its
        ''' width. ZeroTheVendorAddress changes only how a blank vendor address is written.
        ''' </summary>
        Public Function AsString(Optional ByVal ZeroTheVendorAddress As Boolean = False) As String
            Dim sb As New System.Text.StringBuilder

            sb.Append(Me.Pv_no)
            sb.Append(Me.Vendor_number)
            sb.Append(Me.Ve_addr_no(ZeroTheVendorAddress))
            sb.Append(Me.Description)
            sb.Append(Me.Ten99_flag)
            sb.Append(Me.Use_tax_flag)
            sb.Append(Me.Acctclass)
            sb.Append(Me.Date_Posted)
            sb.Append(Me.Amount)
            sb.Append(Me.Ve_acct_no)
            sb.Append(Me.Separate_check)
            sb.Append(Me.Pay_due_date)
            sb.Append(Me.X_dd_status)
            sb.Append(Me.X_dd_aud_id)
            sb.Append(Me.X_dd_aud_date)
            sb.Append(Me.X_dd_aud_time)
            sb.Append(Me.Discount_Flag)
            sb.Append(Me.Description2)
            sb.Append(Me.Filler)
            ' Each flag goes through GetPv_error_flag, which applies the one-character padding and
            ' gives a space for any index the array lacks, so all 20 flag positions are always
            ' appended.
            For i As Integer = 0 To 19
                sb.Append(GetPv_error_flag(i))
            Next

            Return sb.ToString
        End Function

    End Class

    ''' <summary>
    ''' Parameter record produced only by AsString; this class has no parse method. Its seven
    ''' fields, in output order, are 3, 4, 4, 1, 6, 1 and 30 characters wide, which sum to LENGTH.
    ''' </summary>
    Public Class PVImportVerifyParms
        Public Const LENGTH As Integer = 49
        Private Const _C_DINO_LEN As Integer = 3
        Private Const _C_YEAR_LEN As Integer = 4
        Private Const _C_BATCHNO_LEN As Integer = 4
        Private Const _C_IMPORTMODE_LEN As Integer = 1
        Private Const _C_RECORDCOUNT_LEN As Integer = 6
        Private Const _C_SORTOPTION_LEN As Integer = 1
        Private Const _C_HEADERDESC_LEN As Integer = 30

        ''' <summary>
        ''' Raw text as set; the getters trim and pad on read.
        ''' </summary>
        Private _DiNo As String = ""
        Private _Year As String = ""
        Private _BatchNo As String = ""
        Private _ImportMode As String = ""
        Private _RecordCount As String = ""
        Private _SortOption As String = ""
        Private _HeaderDesc As String = ""

        ''' <summary>
        ''' Blank gives three spaces; otherwise the trimmed text is zero-filled to three.
        ''' </summary>
        Public Property DiNo() As String
            Get
                If Trim(_DiNo) = "" Then
                    Return Space(_C_DINO_LEN)
                Else
                    Return GetFixedLengthString(Trim(_DiNo), _C_DINO_LEN, "0", False)
                End If
            End Get
            Set(ByVal value As String)
                _DiNo = value
            End Set
        End Property

        ''' <summary>
        ''' Passes the trimmed text to GetFullYear instead of padding to _C_YEAR_LEN, so this
        ''' field's width is whatever GetFullYear returns. LENGTH counts it as the 4 of _C_YEAR_LEN.
        ''' </summary>
        Public Property Year() As String
            Get
                Return GetFullYear(Trim(_Year))
            End Get
            Set(ByVal value As String)
                _Year = value
            End Set
        End Property

        ''' <summary>
        ''' Blank gives four spaces; otherwise the trimmed text is zero-filled to four.
        ''' </summary>
        Public Property BatchNo() As String
            Get
                If Trim(_BatchNo) = "" Then
                    Return Space(_C_BATCHNO_LEN)
                Else
                    Return GetFixedLengthString(Trim(_BatchNo), _C_BATCHNO_LEN, "0", False)
                End If
            End Get
            Set(ByVal value As String)
                _BatchNo = value
            End Set
        End Property

        Public Property ImportMode() As String
            Get
                ' Omits the pad and flag arguments, so GetFixedLengthString's own defaults decide
                ' how the single character is padded. There is no blank special case.
                Return GetFixedLengthString(Trim(_ImportMode), _C_IMPORTMODE_LEN, ,)
            End Get
            Set(ByVal value As String)
                _ImportMode = value
            End Set
        End Property

        ''' <summary>
        ''' Has no blank check, unlike DiNo and BatchNo, so an empty count still goes through the
        ''' six-character zero-fill call instead of becoming spaces.
        ''' </summary>
        Public Property RecordCount() As String
            Get
                Return GetFixedLengthString(Trim(_RecordCount), _C_RECORDCOUNT_LEN, "0", False)
            End Get
            Set(ByVal value As String)
                _RecordCount = value
            End Set
        End Property

        Public Property SortOption() As String
            Get
                ' Blank gives one space; otherwise the trimmed text goes through
                ' GetFixedLengthString with its default pad arguments, as ImportMode does.
                If Trim(_SortOption) = "" Then
                    Return Space(_C_SORTOPTION_LEN)
                Else
                    Return GetFixedLengthString(Trim(_SortOption), _C_SORTOPTION_LEN, ,)
                End If
            End Get
            Set(ByVal value As String)
                _SortOption = value
            End Set
        End Property

        Public Property HeaderDesc() As String
            Get
                ' Blank gives 30 spaces; otherwise the trimmed text is space-filled to 30 like the
                ' other text fields.
                If Trim(_HeaderDesc) = "" Then
                    Return Space(_C_HEADERDESC_LEN)
                Else
                    Return GetFixedLengthString(Trim(_HeaderDesc), _C_HEADERDESC_LEN, " "c, True)
                End If
            End Get
            Set(ByVal value As String)
                _HeaderDesc = value
            End Set
        End Property

        ''' <summary>
        ''' Concatenates the seven fields in a fixed order, with DiNo first and HeaderDesc last; the
        ''' order matches the widths listed on the class.
        ''' </summary>
        Public Function AsString() As String
            Dim sb As New System.Text.StringBuilder

            sb.Append(Me.DiNo)
            sb.Append(Me.Year)
            sb.Append(Me.BatchNo)
            sb.Append(Me.ImportMode)
            sb.Append(Me.RecordCount)
            sb.Append(Me.SortOption)
            sb.Append(Me.HeaderDesc)

            Return sb.ToString
        End Function

    End Class

    ' Class to define a PVImportVerify.  The length of this record is defined in LENGTH
    Partial Public Class PVImportVerify
        ''' <summary>
        ''' Field widths sum to this total: 6+6+2+30+30+1+1+64+8+15+20+1+8+1+8+8+8 = 217, plus a
        ''' 50-character filler and twenty one-character flags = 287.
        ''' </summary>
        Public Const LENGTH As Integer = 287
        ''' <summary>
        ''' Compared with PVImport, this layout has no discount flag, a 50-character filler instead
        ''' of 19, and its error flags as twenty separate constants and fields rather than an array.
        ''' </summary>
        Private Const _C_PVNO_LEN As Integer = 6
        Private Const _C_VENDORNO_LEN As Integer = 6
        Private Const _C_VENDORADDRESS_LEN As Integer = 2
        Private Const _C_DESCRIPTION_LEN As Integer = 30
        Private Const _C_DESCRIPTION2_LEN As Integer = 30
        Private Const _C_TEN99FLAG_LEN As Integer = 1
        Private Const _C_USETAXFLAG_LEN As Integer = 1
        Private Const _C_ACCTCLASS_LEN As Integer = 64
        Private Const _C_DATEPOSTED_LEN As Integer = 8
        Private Const _C_AMOUNT_LEN As Integer = 15
        Private Const _C_VENDORACCOUNTNUMBER_LEN As Integer = 20
        Private Const _C_SEPARATECHECK_LEN As Integer = 1
        Private Const _C_PAYMENTDUEDATEX_LEN As Integer = 8
        Private Const _C_XDDSTATUS_LEN As Integer = 1
        Private Const _C_XDDAUDITID_LEN As Integer = 8
        Private Const _C_XDDAUDITDATE_LEN As Integer = 8
        Private Const _C_XDDAUDITTIME_LEN As Integer = 8
        Private Const _C_FILLER_LEN As Integer = 50
        Private Const _C_ERRORFLAG1_LEN As Integer = 1
        Private Const _C_ERRORFLAG2_LEN As Integer = 1
        Private Const _C_ERRORFLAG3_LEN As Integer = 1
        Private Const _C_ERRORFLAG4_LEN As Integer = 1
        Private Const _C_ERRORFLAG5_LEN As Integer = 1
        Private Const _C_ERRORFLAG6_LEN As Integer = 1
        Private Const _C_ERRORFLAG7_LEN As Integer = 1
        Private Const _C_ERRORFLAG8_LEN As Integer = 1
        Private Const _C_ERRORFLAG9_LEN As Integer = 1
        Private Const _C_ERRORFLAG10_LEN As Integer = 1
        Private Const _C_ERRORFLAG11_LEN As Integer = 1
        Private Const _C_ERRORFLAG12_LEN As Integer = 1
        Private Const _C_ERRORFLAG13_LEN As Integer = 1
        Private Const _C_ERRORFLAG14_LEN As Integer = 1
        Private Const _C_ERRORFLAG15_LEN As Integer = 1
        Private Const _C_ERRORFLAG16_LEN As Integer = 1
        Private Const _C_ERRORFLAG17_LEN As Integer = 1
        Private Const _C_ERRORFLAG18_LEN As Integer = 1
        Private Const _C_ERRORFLAG19_LEN As Integer = 1
        Private Const _C_ERRORFLAG20_LEN As Integer = 1

        ' define class variables
        Private _PVNo As String = ""
        ''' <summary>
        ''' Raw text as set; the getters trim and pad on read.
        ''' </summary>
        Private _VendorNo As String = ""
        Private _VendorAddress As String = ""
        Private _Description As String = ""
        Private _Description2 As String = ""
        Private _Ten99Flag As String = ""
        Private _UseTaxFlag As String = ""
        Private _AcctClass As String = ""
        Private _DatePosted As String = ""
        Private _Amount As String = ""
        Private _VendorAccountNumber As String = ""
        Private _SeparateCheck As String = ""
        Private _PaymentDueDateX As String = ""
        Private _XDDStatus As String = ""
        Private _XDDAuditID As String = ""
        Private _XDDAuditDate As String = ""
        Private _XDDAuditTime As String = ""
        Private _Filler As String = ""
        ''' <summary>
        ''' One backing field per error flag, each one character wide by its matching constant.
        ''' </summary>
        Private _ErrorFlag1 As String = ""
        Private _ErrorFlag2 As String = ""
        Private _ErrorFlag3 As String = ""
        Private _ErrorFlag4 As String = ""
        Private _ErrorFlag5 As String = ""
        Private _ErrorFlag6 As String = ""
        Private _ErrorFlag7 As String = ""
        Private _ErrorFlag8 As String = ""
        Private _ErrorFlag9 As String = ""
        Private _ErrorFlag10 As String = ""
        Private _ErrorFlag11 As String = ""
        Private _ErrorFlag12 As String = ""
        Private _ErrorFlag13 As String = ""
        Private _ErrorFlag14 As String = ""
        Private _ErrorFlag15 As String = ""
        Private _ErrorFlag16 As String = ""
        Private _ErrorFlag17 As String = ""
        Private _ErrorFlag18 As String = ""
        Private _ErrorFlag19 As String = ""
        Private _ErrorFlag20 As String = ""

        ''' <summary>
        ''' Has no blank special case, unlike PVImport.Pv_no: an empty number still goes through the
        ''' six-character zero-fill call rather than becoming spaces.
        ''' </summary>
        Public Property PVNo() As String
            Get
                Return GetFixedLengthString(Trim(_PVNo), _C_PVNO_LEN, "0", False)
            End Get
            Set(ByVal value As String)
                _PVNo = value
            End Set
        End Property

        ''' <summary>
        ''' Always zero-filled to six, blank or not, for the same reason as PVNo.
        ''' </summary>
        Public Property VendorNo() As String
            Get
                Return GetFixedLengthString(Trim(_VendorNo), _C_VENDORNO_LEN, "0", False)
            End Get
            Set(ByVal value As String)
                _VendorNo = value
            End Set
        End Property

        ''' <summary>
        ''' Always takes the zero-fill path, which matches PVImport.Ve_addr_no(True) rather than the
        ''' two spaces Ve_addr_no(False) gives for a blank address.
        ''' </summary>
        Public Property VendorAddress() As String
            Get
                Return GetFixedLengthString(Trim(_VendorAddress), _C_VENDORADDRESS_LEN, "0", False)
            End Get
            Set(ByVal value As String)
                _VendorAddress = value
            End Set
        End Property

        ''' <summary>
        ''' Trimmed and space-filled to 30 with the True flag, the same as PVImport.Description.
        ''' </summary>
        Public Property Description() As String
            Get
                Return GetFixedLengthString(Trim(_Description), _C_DESCRIPTION_LEN, " "c, True)
            End Get
            Set(ByVal value As String)
                _Description = value
            End Set
        End Property

        Public Property Description2() As String
            Get
                Return GetFixedLengthString(Trim(_Description2), _C_DESCRIPTION2_LEN, " "c, True)
            End Get
            Set(ByVal value As String)
                _Description2 = value
            End Set
        End Property

        ''' <summary>
        ''' A one-character text flag, trimmed and space-filled with no check on its value.
        ''' </summary>
        Public Property Ten99Flag() As String
            Get
                Return GetFixedLengthString(Trim(_Ten99Flag), _C_TEN99FLAG_LEN, " "c, True)
            End Get
            Set(ByVal value As String)
                _Ten99Flag = value
            End Set
        End Property

    End Class


End Class
