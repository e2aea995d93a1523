' Turns user-security records, each requested by a code string through ProcessRequestForUSERSEC,
' into typed permission flags and settings, with one nested type per code. Each field is read from
' a fixed character position in the returned text. A blank record, or one too short to reach a
' field, leaves that field at its declared default, and most parsers swallow exceptions. Many
' classes read their record in a shared constructor, so it is requested once, when the type is
' first touched, and kept for the process. USERSEC_APYPMT, USERSEC_APYAUDIT and USERSEC_APYSEPCK
' instead load on the first property read by testing their cached text for Nothing, while the
' structures with an Initialize method hold only zero values until the caller invokes it.
Imports TELTANORSystem.TELTANORNetBase.CoreRoutines
Imports TELTANORSystem.TELTANORNetBase.TELTANORClass
''' <summary>
''' Holds no state of its own; it only groups the nested security types and the Note_Mode enum, and
''' being NotInheritable it cannot be extended.
''' </summary>
Public NotInheritable Class UserSecurityManager

    ''' <summary>
    ''' Builds a per-district access map from two records: CHGDIS0 fills districts 1-50 and CHGDIS1
    ''' fills districts 51-99, and then the user's own district is marked. All of this happens once,
    ''' in the shared constructor.
    ''' </summary>
    Public Class USERSEC_CHGDIS

        Const holdID0 As String = "CHGDIS0"
        Const holdID1 As String = "CHGDIS1"
        ''' <summary>
        ''' Once the shared constructor finishes, this holds the padded CHGDIS1 text rather than
        ''' CHGDIS0, because the second read overwrites the first.
        ''' </summary>
        Private Shared holdBuffer As String = Nothing

        ''' <summary>
        ''' One character per district, with position n standing for district n; a "Y" there means
        ''' access. Any other character, including blanks left by a short record, means no access.
        ''' </summary>
        Private Shared holdAccess As String = ""
        Shared Sub New()

            ' The Mid statement overwrites characters in place but never lengthens a string, so
            ' the map must already be 99 characters long before positions 1-99 are written.
            holdAccess = holdAccess.PadRight(99, " ")

            ' BOTH the Requisition System and GL are using this 
            holdBuffer = ProcessRequestForUSERSEC(holdID0, 1, 70).PadRight(60, " ")
            ' Padding to 60 guarantees at least 50 characters, so even an empty CHGDIS0 record
            ' copies cleanly and leaves districts 1-50 blank.
            Mid(holdAccess, 1, 50) = Mid(holdBuffer, 1, 50)

            holdBuffer = ProcessRequestForUSERSEC(holdID1, 1, 70).PadRight(60, " ")
            ' The second record's first 49 characters land at positions 51-99; for example, its
            ' first character decides district 51.
            Mid(holdAccess, 51, 49) = Mid(holdBuffer, 1, 49)
            Try
                ' The user's own district is set to "Y" whatever the records say, whenever
                ' UserDiNo is a usable position; any exception from this write is swallowed and
                ' the map stays as read.
                Mid(holdAccess, UserDiNo, 1) = "Y"
            Catch ex As Exception

            End Try
        End Sub

        ''' <summary>
        ''' Returns the last record the constructor read, the padded CHGDIS1 text; the setter is
        ''' private, so outside code can only read it.
        ''' </summary>
        Public Shared Property Buffer As String
            Get
                Return holdBuffer
            End Get
            Private Set(value As String)
                holdBuffer = value
            End Set
        End Property

        ''' <summary>
        ''' Looks up one character of the map by district number; for example, district 12 reads
        ''' position 12. A district above 99 makes Mid return an empty string and a district below 1
        ''' makes Mid throw, and both cases give False.
        ''' </summary>
        Shared ReadOnly Property HasAccess(District As Integer) As Boolean
            Get
                Try
                    If Mid(holdAccess, District, 1) = "Y" Then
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
        ''' Private, so the class is never instantiated; every member is shared.
        ''' </summary>
        Private Sub New()

        End Sub

    End Class

    ''' <summary>
    ''' Caches one yes/no answer for attachment access, read from the POXDOC record the first time
    ''' CanAccessAttachments is evaluated; the cache is shared, not per instance.
    ''' </summary>
    Friend Structure USERSEC_POXDOC
        Private Const holdID As String = "POXDOC"
        Public x As String
        Private Shared _CanAccessAttachments As Boolean = False
        ''' <summary>
        ''' Set True on the first read of CanAccessAttachments, before the request is made, so the
        ''' record is requested at most once per process even when that request throws.
        ''' </summary>
        Private Shared _Init As Boolean
        Shared ReadOnly Property CanAccessAttachments() As Boolean
            Get
                If _Init = False Then
                    _Init = True
                    Dim holdBuffer As String
                    Try
                        holdBuffer = ProcessRequestForUSERSEC(holdID, 1, 70).PadRight(60, " ")
                        ' Only a "Y" in position 1 turns access on; any other character, including
                        ' a blank, leaves the default False.
                        If Mid(holdBuffer, 1, 1) = "Y" Then
                            _CanAccessAttachments = True
                        End If

                    Catch ex As Exception
                        ' The flag is still False at this point, so a failed request reports no
                        ' access.
                        Return _CanAccessAttachments 'Security Does not grant access
                    End Try
                End If
                Return _CanAccessAttachments
            End Get

        End Property
    End Structure

    ''' <summary>
    ''' Caches the ATTCH records per attachment type string inside each instance, so repeated
    ''' questions about the same type on one instance do not request the record again. _Type holds
    ''' the type names and _TypeBuffer holds the matching records at the same index.
    ''' </summary>
    Friend Structure USERSEC_ATTACH
        Private _Type() As String
        Private _TypeBuffer() As String
        ''' <summary>
        ''' Index of the cache entry for the type most recently passed to Setup; Setup resets it to
        ''' -1 and sets it once the type is found or added.
        ''' </summary>
        Private _CurrentIDIdx As Integer
        ''' <summary>
        ''' Finds the cache entry for thetype, requesting "ATTCH" followed by the type and appending
        ''' it when absent, and leaves its index in _CurrentIDIdx for the caller to read.
        ''' </summary>
        Private Sub Setup(thetype As String)
            System.Diagnostics.Debug.WriteLine("Setup[" & thetype & "]")
            _CurrentIDIdx = -1
            ' First call on this instance: the arrays start with one slot, which is filled with
            ' the first requested type.
            If _Type Is Nothing Then
                ReDim _Type(0)
                ReDim _TypeBuffer(0)
                Dim holdBuffer As String
                ' Padding to 72 ensures that the one-character reads made by the callers never run
                ' past the end of the record.
                holdBuffer = ProcessRequestForUSERSEC("ATTCH" & thetype, 1, 70).PadRight(72, " ")
                _Type(_Type.GetUpperBound(0)) = thetype
                _TypeBuffer(_Type.GetUpperBound(0)) = holdBuffer
                _CurrentIDIdx = _Type.GetUpperBound(0)
            Else
                ' Linear search over the cached names; the first match wins.
                For idx As Integer = 0 To _Type.GetUpperBound(0)
                    If _Type(idx) = thetype Then
                        _CurrentIDIdx = idx
                        Exit For
                    End If
                Next
                If _CurrentIDIdx = -1 Then
                    Dim holdBuffer As String
                    ' Unknown type: the record is fetched and appended at the end, and its new
                    ' last index becomes the current index.
                    holdBuffer = ProcessRequestForUSERSEC("ATTCH" & thetype, 1, 70).PadRight(72, " ")
                    ReDim Preserve _Type(_Type.GetUpperBound(0) + 1)
                    ReDim Preserve _TypeBuffer(_Type.GetUpperBound(0) + 1)
                    _Type(_Type.GetUpperBound(0)) = thetype
                    _TypeBuffer(_Type.GetUpperBound(0)) = holdBuffer
                    _CurrentIDIdx = _Type.GetUpperBound(0)
                End If
            End If
        End Sub

        ''' <summary>
        ''' Returns the padded ATTCH record for the type, or an empty string if the lookup throws.
        ''' </summary>
        Friend Function GetUsersec(thetype As String) As String
            Dim result As String = ""
            Try
                Setup(thetype)
                If _CurrentIDIdx > -1 Then
                    result = _TypeBuffer(_CurrentIDIdx)
                End If
            Catch ex As Exception

            End Try
            Return result
        End Function
        ''' <summary>
        ''' True only when the server data type is "QDBI" and the record's first character is "1" or
        ''' "2"; for example, "2" gives True, while "0" or a blank gives False. As the default
        ''' property, it is also what instance(type) reads.
        ''' </summary>
        Default Friend ReadOnly Property AttachmentsEnabled(thetype As String) As Boolean
            Get
                Try
                    ' Checked before Setup, so for any other server type no ATTCH record is
                    ' requested at all.
                    If _MySocketProxy.ServerDataType <> "QDBI" Then Return False
                    Setup(thetype)
                    If _CurrentIDIdx > -1 Then
                        Return _TypeBuffer(_CurrentIDIdx).Substring(0, 1) = "1" Or _TypeBuffer(_CurrentIDIdx).Substring(0, 1) = "2"
                    Else
                        Return False
                    End If
                Catch ex As Exception
                    Return False
                End Try
            End Get
        End Property

        ''' <summary>
        ''' Reads the same first character: "2" gives False and any other character, such as "1",
        ''' gives True. If the lookup throws, the result is True.
        ''' </summary>
        Friend ReadOnly Property ViewOnly(thetype As String) As Boolean
            Get
                Try
                    Setup(thetype)
                    If _CurrentIDIdx > -1 Then
                        Return _TypeBuffer(_CurrentIDIdx).Substring(0, 1) <> "2"
                    Else
                        Return False
                    End If
                Catch ex As Exception
                    Return True
                End Try
            End Get
        End Property

        ''' <summary>
        ''' The default property AttachmentsEnabled called by name.
        ''' </summary>
        Friend ReadOnly Property Item(thetype As String) As Boolean
            Get
                Return AttachmentsEnabled(thetype)
            End Get
        End Property
    End Structure

    ''' <summary>
    ''' Reads the ATCHNEW record once in the shared constructor; a "Y" in position 1 switches
    ''' UseAPIAttachments on.
    ''' </summary>
    Public Class USERSEC_ATCHNEW
        Private Sub New()

        End Sub
        Shared Sub New()
            ' Do NOT remove legacy security flag from attachment purge
            ' See i/PO Purge Completed PO Items
            Parse(ProcessRequestForUSERSEC("ATCHNEW", 1, 70))
        End Sub

        Private Shared Sub Parse(str As String)
            ' A blank record leaves UseAPIAttachments at its declared False.
            If String.IsNullOrEmpty(Trim(str)) Then Return
            ' From here on, any failing statement is skipped and execution continues with the next
            ' one, so a malformed record cannot stop the type from loading.
            On Error Resume Next

            ' Padding to 60 guarantees that the position 1 read below finds a character even in a
            ' very short record.
            str = str.PadRight(60)

            If Mid(str, 1, 1) = "Y" Then
                ' Writes the hidden backing field of the auto-implemented property directly.
                _UseAPIAttachments = True
            End If

        End Sub

        ''' <summary>
        ''' The setter is public, so other code may change this value after the shared constructor
        ''' has run; any first access runs that constructor before the value is read or written.
        ''' </summary>
        Public Shared Property UseAPIAttachments As Boolean = False

    End Class

#Region "Legacy AP User Security"


    ''' <summary>
    ''' Until Initialize is called, every field has its zero value (False, 0, Nothing) rather than
    ''' the defaults set by InitilizeValues; each Initialize call requests and parses the AAUPDT
    ''' record again.
    ''' </summary>
    Friend Structure USERSEC_AAUPDT
        ''' <summary>
        ''' The raw record as received, returned by toString; it stays empty when the record is
        ''' blank.
        ''' </summary>
        Private _alldata As String

        Private _allowAccess As Boolean
        Private _updateAllowed As Boolean
        Private _inspectAllowed As Boolean
        Private _allowMultiDist As Boolean

        Private _RestrictCalYear As Boolean
        Private _CalendarYear As Integer

        ''' <summary>
        ''' The non-blank characters found in record positions 8-27, one per element in order of
        ''' appearance.
        ''' </summary>
        Private _valid1099Flags() As String

        Public Sub Initialize()
            ' Parse resets every field before reading, so nothing from an earlier call survives a
            ' later blank record.
            Parse(ProcessRequestForUSERSEC("AAUPDT", 1, 70))
        End Sub

        ''' <summary>
        ''' Access and inspect default to allowed and the other flags to not allowed; the calendar
        ''' year defaults to 0 and the 1099 list to a single empty string.
        ''' </summary>
        Private Sub InitilizeValues()
            _alldata = ""
            _allowAccess = True
            _updateAllowed = False
            _inspectAllowed = True
            _allowMultiDist = False
            _RestrictCalYear = False
            _CalendarYear = 0
            _valid1099Flags = convertFlags("")
        End Sub

        Private Sub Parse(str As String)
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            'User Security Code   : AAUPDT                           '
            'Example              :                                  '
            'Length (Bytes)       :  27                              '
            'Description          : Used by AP Acct Maint            '
            '                       1.Allow Access                   '
            '                       2.Update Allowed                 '
            '                       3.Inspect is allowed             '
            '                       4.Allowed to use multiple dists  '
            '                       5.Restrict Calendar Year         '
            '                       6.Calendar Year                  '
            '                       7.Limit 1099 forms to codes      '
            '                       Q,M,R,S,T,U,W,P,B,N,O,D,I,Y,Z,5  '
            '                       6,7,8,9,H,J,G,E,Y,Z              '
            '                       (HPDIST for legacy users)        '
            '                       Comments: Version 6 or Capital   '
            '                       Security parameter.              '
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            InitilizeValues()
            ' A blank record returns here with every field at the defaults just set.
            If String.IsNullOrEmpty(Trim(str)) Then Return
            Try
                _alldata = str
                ' Positions 1-5 are one-character flags; in each case the second argument given to
                ' HPYesNoToBoolean matches the default InitilizeValues chose for that field.
                _allowAccess = HPYesNoToBoolean(str.Substring(0, 1), True)
                _updateAllowed = HPYesNoToBoolean(str.Substring(1, 1), False)
                _inspectAllowed = HPYesNoToBoolean(str.Substring(2, 1), True)
                _allowMultiDist = HPYesNoToBoolean(str.Substring(3, 1), False)

                _RestrictCalYear = HPYesNoToBoolean(str.Substring(4, 1), False)
                ' Positions 6-7 are read as an integer and kept as two digits with no century
                ' added; for example, "24" gives 24 and "  " gives 0.
                _CalendarYear = convertCalendar(str.Substring(5, 2))

                ' Needs a record of at least 27 characters; a shorter one throws here and the
                ' exception is swallowed, so the 1099 list keeps its default while the fields
                ' above keep their parsed values.
                _valid1099Flags = convertFlags(str.Substring(7, 20))
            Catch ex As Exception

            End Try
        End Sub

        ''' <summary>
        ''' Collects the non-blank characters of the first 20 positions; for example, "QM R" gives
        ''' {"Q","M","R"}.
        ''' </summary>
        Private Function convertFlags(strValue As String) As String()
            Dim result() As String = Nothing
            Dim flagValue As String = ""
            Dim x As Integer = 0
            Dim i As Integer = -1
            For x = 0 To 19
                Try
                    ' Mid returns an empty string past the end of the input, so a shorter input
                    ' simply stops producing values instead of throwing.
                    flagValue = Mid(strValue, x + 1, 1).Trim()
                    If flagValue <> "" Then
                        i = i + 1
                        ReDim Preserve result(i)
                        result(i) = Mid(strValue, x + 1, 1)
                    End If
                Catch ex As Exception

                End Try

            Next
            ' When nothing non-blank was found, the result is a one-element array holding an empty
            ' string, so callers never receive Nothing.
            If result Is Nothing Then
                ReDim result(0)
                result(0) = ""
            End If
            Return result
        End Function

        ''' <summary>
        ''' Integer.TryParse sets the result to 0 when the text is not a number, so "AB" gives 0,
        ''' while surrounding blanks are allowed, so " 5" gives 5.
        ''' </summary>
        Private Function convertCalendar(strValue As String) As Integer
            Dim result As Integer = 0
            Try
                Integer.TryParse(strValue, result)
                Return result
            Catch ex As Exception
                Return result
            End Try
        End Function

        Public ReadOnly Property allowAccess As Boolean
            Get
                Return _allowAccess
            End Get
        End Property

        Public ReadOnly Property updateAllowed As Boolean
            Get
                Return _updateAllowed
            End Get
        End Property

        Public ReadOnly Property inspectAllowed As Boolean
            Get
                Return _inspectAllowed
            End Get
        End Property

        Public ReadOnly Property allowMultiDist As Boolean
            Get
                Return _allowMultiDist
            End Get
        End Property

        Public ReadOnly Property RestrictCalYear As Boolean
            Get
                Return _RestrictCalYear
            End Get
        End Property

        Public ReadOnly Property CalendarYear As Integer
            Get
                Return _CalendarYear
            End Get
        End Property

        Public ReadOnly Property valid1099Flags As String()
            Get
                Return _valid1099Flags
            End Get
        End Property

        ''' <summary>
        ''' Returns the raw record; it is Nothing before Initialize and empty after a blank record.
        ''' </summary>
        Public Overrides Function toString() As String
            Return _alldata
        End Function

    End Structure

    ''' <summary>
    ''' Holds the APYPMT record as raw text for callers to slice; the record is requested lazily by
    ''' Value the first time that property is read.
    ''' </summary>
    Public NotInheritable Class USERSEC_APYPMT
        Private Shared _value As String

        Public Shared Sub Initialize()
            Parse(ProcessRequestForUSERSEC("APYPMT", 1, 70))
        End Sub

        Private Shared Sub Parse(str As String)
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            'User Security Code   : APYPMT                           '
            'Description          : Used by AP payment automation    '
            'Length               : 70                               '
            'Example              : <>                               '
            '  Pos 1                Y/N to Inspect Tag Flag          '
            '  Pos 2                Y/N to Use Prompter at begin     '
            '  Pos 3-6              Default Sort Order               '
            '  Pos 7-8              Default Range of values          '
            '                       1st char may contain <>=         '
            '  Pos 9-14             Start Numeric Value              '
            '  Pos 15               Default range values             '
            '  Pos 16-21            End Numeric Value                '
            '                       Comments: Version 7.2            '
            'Last Update          : 07DEC2011 add field 07FEB2013    '
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            If String.IsNullOrEmpty(Trim(str)) Then
                ' Storing 70 spaces for a blank record, instead of leaving Nothing, is what stops
                ' Value from requesting the record again on every read.
                _value = Space(70)
            Else
                Try
                    _value = str
                Catch ex As Exception

                End Try
            End If

        End Sub
        ''' <summary>
        ''' Loads the record on the first read; later reads return the cached text. Initialize is
        ''' public, so calling it directly requests the record again.
        ''' </summary>
        Public Shared ReadOnly Property Value() As String
            Get
                If _value Is Nothing Then
                    Initialize()
                End If
                Return _value
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Caches the APYAUDIT record and whether auditing is activated, loading lazily on the first
    ''' read of either property.
    ''' </summary>
    Public NotInheritable Class USERSEC_APYAUDIT

        Private Shared _value As String
        Private Shared _APYAuditActivated As Boolean

        Public Shared Sub Initialize()
            Parse(ProcessRequestForUSERSEC("APYAUDIT", 1, 70))
        End Sub

        Private Shared Sub Parse(str As String)
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            'User Security Code   : APYAUDIT                         '
            'Length               : 70                              '
            'Example              : <>                              '
            '  Pos 1 - Activated                                    '
            'Last Update          : 03AUG2010                       '
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

            If String.IsNullOrEmpty(Trim(str)) Then
                _value = Space(70)
            Else
                Try
                    _value = str

                    ' Compares after ToUpper, so "y" and "Y" both activate.
                    If str.Substring(0, 1).ToUpper = "Y" Then
                        _APYAuditActivated = True
                    Else
                        _APYAuditActivated = False
                    End If
                Catch ex As Exception

                End Try
            End If

        End Sub
        ''' <summary>
        ''' Triggers the load if needed; a blank record leaves this False.
        ''' </summary>
        Public Shared ReadOnly Property APYAuditActivated() As Boolean
            Get
                If _value Is Nothing Then
                    Initialize()
                End If
                Return _APYAuditActivated
            End Get

        End Property
        Public Shared ReadOnly Property Value() As String
            Get
                If _value Is Nothing Then
                    Initialize()
                End If
                Return _value
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Pairs a one-letter action code and display name with a changeable permission flag. Code and
    ''' name are fixed at construction, and the private parameterless constructor forces callers to
    ''' supply both.
    ''' </summary>
    Public NotInheritable Class PaymentAction

        Private _actionCode As String = Nothing
        Private _actionName As String = Nothing
        Private _isAllowed As Boolean = False

        Private Sub New()

        End Sub
        Public Sub New(ByVal code As String, ByVal name As String, ByVal allowed As Boolean)
            _actionCode = code
            _actionName = name
            _isAllowed = allowed
        End Sub
        Public Sub New(ByVal code As String, ByVal name As String)
            ' The two-argument form starts the action as not allowed.
            Me.New(code, name, False)
        End Sub

        Public ReadOnly Property [ActionCode]() As String
            Get
                Return _actionCode
            End Get
        End Property
        Public ReadOnly Property [ActionName]() As String
            Get
                Return _actionName
            End Get
        End Property
        Public Property [IsAllowed]() As Boolean
            Get
                Return _isAllowed
            End Get
            Set(ByVal value As Boolean)
                _isAllowed = value
            End Set
        End Property

    End Class

    Public NotInheritable Class USERSEC_CHGFY

        Private Shared _allowChange As Boolean = False
        Private Shared _restrictedRange As Boolean = True
        ''' <summary>
        ''' Shared field initializers run in textual order before the shared constructor body, so
        ''' _logonYear is already set when _loYear and _hiYear copy it.
        ''' </summary>
        Private Shared ReadOnly _logonYear As Integer = GetFullYear(UserYear)
        ''' <summary>
        ''' Low and high both start at the logon year, so a record without a range yields a one-year
        ''' range.
        ''' </summary>
        Private Shared _loYear As Integer = _logonYear
        Private Shared _hiYear As Integer = _logonYear

        Private Sub New()

        End Sub

        Shared Sub New()

            Parse(ProcessRequestForUSERSEC("CHGFY", 1, 70))

        End Sub

        ''' <summary>
        ''' Position 1 allows changing the year and position 2 restricts it to a range. Positions
        ''' 3-4 and 5-6 hold the low and high years as text, which goes through GetFullYear before
        ''' it is parsed.
        ''' </summary>
        Private Shared Sub Parse(str As String)
            If Not String.IsNullOrEmpty(Trim(str)) Then
                Try
                    _allowChange = HPYesNoToBoolean(str.Substring(0, 1), False)
                    _restrictedRange = HPYesNoToBoolean(str.Substring(1, 1), True)
                    Dim tempYear As String = Trim(str.Substring(2, 2))
                    ' A blank low year ends parsing and leaves both bounds at the logon year; a
                    ' blank high year leaves only the high bound at the logon year.
                    If String.IsNullOrEmpty(tempYear) Then Return
                    ' If the text from GetFullYear is not an integer, TryParse sets the bound to
                    ' 0.
                    Integer.TryParse(GetFullYear(tempYear), _loYear)
                    tempYear = Trim(str.Substring(4, 2))
                    If String.IsNullOrEmpty(tempYear) Then Return
                    Integer.TryParse(GetFullYear(tempYear), _hiYear)
                Catch ex As Exception

                End Try

            End If
        End Sub

        Public Shared ReadOnly Property AllowChange As Boolean
            Get
                Return _allowChange
            End Get
        End Property

        Public Shared ReadOnly Property HiYear As Integer
            Get
                Return _hiYear
            End Get
        End Property

        Public Shared ReadOnly Property LogonYear As Integer
            Get
                Return _logonYear
            End Get
        End Property

        Public Shared ReadOnly Property LoYear As Integer
            Get
                Return _loYear
            End Get
        End Property

        Public Shared ReadOnly Property RestrictedRange As Boolean
            Get
                Return _restrictedRange
            End Get
        End Property

        ''' <summary>
        ''' Builds the list of year strings the user may pick: a single year when changing is not
        ''' allowed, a fixed 100-entry list when the range is unrestricted, and otherwise the range
        ''' plus the logon year.
        ''' </summary>
        Public Shared Function GetValidYears() As String()

            Dim validYears(0) As String

            ' Without change permission, the only choice is LoYear passed back through
            ' GetFullYear; this is the logon year unless the record set a low year.
            If Not AllowChange Then

                ReDim validYears(0)
                validYears(0) = GetFullYear(LoYear)
                Return validYears

            End If

            ' Starts four years before the user's year and runs to 2049, then wraps to 1950. For
            ' 2024 that gives 2020-2049 (30 entries) followed by 1950-2019 (70 entries); for any
            ' year from 1954 to 2054, the two loops together yield exactly 100 entries, filling
            ' indices 0-99.
            If Not RestrictedRange Then

                Dim tmpYear As Integer
                Integer.TryParse(GetFullYear(UserYear), tmpYear)

                ReDim validYears(99)
                Dim icount As Integer = 0
                Try
                    For x As Integer = tmpYear - 4 To 2049
                        validYears(icount) = x.ToString
                        icount = icount + 1
                    Next
                    For x As Integer = 1950 To tmpYear - 5
                        validYears(icount) = x.ToString
                        icount = icount + 1
                    Next
                Catch ex As Exception

                End Try


                Return validYears

            End If

            Try
                ' Restricted range: every year from LoYear to HiYear inclusive; for example,
                ' 2022-2024 gives {"2022","2023","2024"}.
                If LoYear <= HiYear Then

                    Dim totalyears As Integer = HiYear - LoYear + 1
                    Dim iCount As Integer = 0
                    ReDim validYears(totalyears - 1)
                    validYears(0) = LoYear.ToString
                    For x As Integer = LoYear To HiYear
                        validYears(iCount) = x.ToString
                        iCount += 1
                    Next

                    ' add legacy logon year if not present in YEARINDX
                    Try
                        ' A logon year outside the range is appended and the array re-sorted; with
                        ' the range above and a logon year of 2025, the result has four entries.
                        ' Sorting four-digit strings gives numeric order.
                        If Array.IndexOf(validYears, _logonYear.ToString) < 0 Then
                            ReDim Preserve validYears(validYears.Length)
                            validYears(validYears.Length - 1) = _logonYear.ToString
                            Array.Sort(validYears)
                        End If
                    Catch ex As Exception
                        ' don't barf on this because of USERSEC_CHGFY
                    End Try

                    Return validYears

                Else

                    ' A low year greater than the high year collapses the list to the logon year
                    ' alone.
                    ReDim validYears(0)
                    validYears(0) = _logonYear.ToString
                    Return validYears

                End If
            Catch ex As Exception
                ' On an unexpected error, returns whatever the array holds at that moment.
                Return validYears
            End Try


        End Function

    End Class
    ''' <summary>
    ''' Parses positions 1-5 of the PCL020 record into access, inspect-only, add, change and delete
    ''' flags. The payment action list is fixed here with all five actions allowed, and Parse never
    ''' changes it.
    ''' </summary>
    Public NotInheritable Class USERSEC_PCL020

        Private Shared _allowAccess As Boolean = True
        Private Shared _inspectOnly As Boolean = False
        Private Shared _addAllowed As Boolean = True
        Private Shared _changeAllowed As Boolean = False
        Private Shared _deleteAllowed As Boolean = False
        ''' <summary>
        ''' The property returns this same array, so a caller that sets IsAllowed on an element
        ''' changes it for every later reader in the process.
        ''' </summary>
        Private Shared _paymentActions() As PaymentAction = New PaymentAction() _
            {New PaymentAction("C", "Close", True), _
             New PaymentAction("F", "Final payment", True), _
             New PaymentAction("P", "Partial payment", True), _
             New PaymentAction("L", "Liquidate", True), _
             New PaymentAction("R", "Relieve", True)}

        Private Sub New()

        End Sub

        Shared Sub New()

            Parse(ProcessRequestForUSERSEC("PCL020", 1, 70))

        End Sub

        ''' <summary>
        ''' Each flag keeps its declared default when the record is blank; a record shorter than 5
        ''' characters throws at the first missing position, and the earlier flags keep their parsed
        ''' values.
        ''' </summary>
        Private Shared Sub Parse(str As String)
            If Not String.IsNullOrEmpty(Trim(str)) Then
                Try
                    _allowAccess = HPYesNoToBoolean(str.Substring(0, 1), True)
                    _inspectOnly = HPYesNoToBoolean(str.Substring(1, 1), False)
                    _addAllowed = HPYesNoToBoolean(str.Substring(2, 1), True)
                    _changeAllowed = HPYesNoToBoolean(str.Substring(3, 1), False)
                    _deleteAllowed = HPYesNoToBoolean(str.Substring(4, 1), False)
                Catch ex As Exception

                End Try
            End If
        End Sub

        Public Shared ReadOnly Property AddAllowed As Boolean
            Get
                Return _addAllowed
            End Get
        End Property

        Public Shared ReadOnly Property AllowAccess As Boolean
            Get
                Return _allowAccess
            End Get
        End Property

        Public Shared ReadOnly Property ChangeAllowed As Boolean
            Get
                Return _changeAllowed
            End Get
        End Property

        Public Shared ReadOnly Property DeleteAllowed As Boolean
            Get
                Return _deleteAllowed
            End Get
        End Property

        Public Shared ReadOnly Property InspectOnly As Boolean
            Get
                Return _inspectOnly
            End Get
        End Property

        Public Shared ReadOnly Property PaymentActions As PaymentAction()
            Get
                Return _paymentActions
            End Get
        End Property

    End Class
    ''' <summary>
    ''' Reads up to 20 tiered records, POCAPS01 to POCAPS20, stopping at the first blank or short
    ''' one. Each accepted record adds one element to each of the four parallel arrays, and
    ''' ValsCount holds how many were read.
    ''' </summary>
    Public NotInheritable Class USERSEC_POCAPS
        Private Shared _highVals() As Double
        Private Shared _paidVals() As Double
        Private Shared _valsCount As Integer = 0
        Private Shared _isFound As Boolean = False
        Private Shared _maxoverpayflag() As Boolean ' Bug 12063
        Private Shared _maxoverpay() As Double

        Private Sub New()

        End Sub

        Shared Sub New()

            Dim holdID As String
            Dim holdBuffer As String

            'Get top value to check agains from user security
            'Does not need to be in sync with CoreLogic as its done on the backend
            For x As Integer = 1 To 20
                ' Format with "00" yields two digits, so the codes run from POCAPS01 through
                ' POCAPS20.
                holdID = "POCAPS" & Format(x, "00")
                holdBuffer = ProcessRequestForUSERSEC(holdID, 1, 70)
                If String.IsNullOrEmpty(Trim(holdBuffer)) Then Exit For
                ' A record must hold at least the two 14-character amount fields; reading stops at
                ' the first gap, so records after a missing one are never requested.
                If holdBuffer.Length < 28 Then Exit For
                ' Padding to 36 lets the flag and the 7-character over-pay amount be read even
                ' when a 28-character record omits them; in that case the flag is blank, giving
                ' False, and the amount fails to parse, giving 0.
                holdBuffer = holdBuffer.PadRight(36, " "c)
                IsFound = True

                ' Layout: characters 1-14 hold the high value, 15-28 the paid value, 29 the
                ' over-pay flag and 30-36 the over-pay amount.
                Dim highval As String = holdBuffer.Substring(0, 14)
                Dim PaidValsString As String = holdBuffer.Substring(14, 14)
                Dim maxoverpayflgstring As String = holdBuffer.Substring(28, 1)
                Dim maxoverpayamtstring As String = holdBuffer.Substring(29, 7)
                ' All four arrays grow together to x elements, so index x-1 lines up across them;
                ' each array stays Nothing when no record is accepted.
                ReDim Preserve HighVals(x - 1)
                ReDim Preserve PaidVals(x - 1)
                ReDim Preserve MaxOverPay(x - 1)
                ReDim Preserve MaxOverPayFlag(x - 1)
                Dim HiVal As Double = 0.0
                Dim PvVal As Double = 0.0
                Dim MaxOverPayValue As Double = 0.0

                ' Double.TryParse sets its output to 0 on failure, so an unreadable amount is
                ' stored as 0.
                Double.TryParse(highval, HiVal)
                Double.TryParse(PaidValsString, PvVal)
                Double.TryParse(maxoverpayamtstring, MaxOverPayValue)
                HighVals(x - 1) = (HiVal)
                PaidVals(x - 1) = (PvVal)
                MaxOverPay(x - 1) = MaxOverPayValue
                ' Only a "Y" sets the flag.
                MaxOverPayFlag(x - 1) = IIf(maxoverpayflgstring = "Y", True, False)

                ' After the loop this equals the number of records accepted, which is also each
                ' array's length; it stays 0 when POCAPS01 is blank.
                _valsCount = x

            Next

        End Sub

        Public Shared Property MaxOverPayFlag() As Boolean()
            Get
                Return _maxoverpayflag
            End Get
            Private Set(ByVal value As Boolean())
                _maxoverpayflag = value
            End Set
        End Property

        Public Shared Property MaxOverPay() As Double()
            Get
                Return _maxoverpay
            End Get
            Private Set(ByVal value As Double())
                _maxoverpay = value
            End Set
        End Property

        Public Shared Property HighVals() As Double()
            Get
                Return _highVals
            End Get
            Private Set(ByVal value As Double())
                _highVals = value
            End Set
        End Property

        ''' <summary>
        ''' True once at least one record has been accepted.
        ''' </summary>
        Public Shared Property IsFound() As Boolean
            Get
                Return _isFound
            End Get
            Private Set(ByVal value As Boolean)
                _isFound = value
            End Set
        End Property

        Public Shared Property PaidVals() As Double()
            Get
                Return _paidVals
            End Get
            Private Set(ByVal value As Double())
                _paidVals = value
            End Set
        End Property

        Public Shared Property ValsCount() As Integer
            Get
                Return _valsCount
            End Get
            Private Set(ByVal value As Integer)
                _valsCount = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Parses the POPYMT record into five access flags, eleven per-action flags, an override code
    ''' and six further switches. The payment action table starts with every action allowed, and the
    ''' shared constructor updates it from the record.
    ''' </summary>
    Public NotInheritable Class USERSEC_POPYMT

        ''' <summary>
        ''' Each value is the index of the matching entry in _paymentActions, which lists the
        ''' actions in this same order; adding an action means keeping both in step.
        ''' </summary>
        Public Enum PaymentActionKeys
            C = 0
            D = 1
            F = 2
            M = 3
            N = 4
            O = 5
            P = 6
            L = 7
            R = 8
            X = 9
            Y = 10
            E = 11
            Z = 12
        End Enum

        ''' <summary>
        ''' One past the last record index that Parse reads (25).
        ''' </summary>
        Public Shared ReadOnly SIZE As Integer = 26

        Private Shared _Accessible As Boolean = True
        Private Shared _InspectAllowed As Boolean = True
        Private Shared _AddAllowed As Boolean = True
        Private Shared _ChangeAllowed As Boolean = True
        Private Shared _ViewRequisitionLines As Boolean = True
        ''' <summary>
        ''' Nothing until a non-blank record is parsed, then the four raw characters from positions
        ''' 17-20.
        ''' </summary>
        Private Shared _paymentOverEncumbranceOverride As String
        Private Shared _alldata As String
        Private Shared _paymentActions() As PaymentAction = New PaymentAction() _
            {New PaymentAction("C", "Close", True), _
             New PaymentAction("D", "Delete Payment", True), _
             New PaymentAction("F", "Final Payment", True), _
             New PaymentAction("M", "Credit Memo", True), _
             New PaymentAction("N", "Notation", True), _
             New PaymentAction("O", "Reopen", True), _
             New PaymentAction("P", "Partial Payment", True), _
             New PaymentAction("L", "Create a Liability", True), _
             New PaymentAction("R", "Carry Forward to Next FY (Rollover)", True), _
             New PaymentAction("X", "Close immediately", True), _
             New PaymentAction("Y", "Reopen immediately", True), _
             New PaymentAction("E", "Encumbrance change", True), _
             New PaymentAction("Z", "Encumbrance change immediately", True)}

        Private Shared _checkAcctStatus As Boolean = True
        Private Shared _deletedVendorFlag As Boolean = True
        Private Shared _payActionEFlag As Boolean = True
        Private Shared _payActionZFlag As Boolean = True
        Private Shared _canUse9xxx As Boolean = False
        Private Shared _POMustBePrinted As Boolean = False

        Private Sub New()

        End Sub
        Shared Sub New()
            Parse(ProcessRequestForUSERSEC("POPYMT", 1, 70))
        End Sub

        Private Shared Sub Parse(str As String)
            ' Stored before the blank test, so ToString returns the record even when it is blank.
            _alldata = str
            If Not String.IsNullOrEmpty(Trim(str)) Then
                ' A short record throws at the first missing position, and the fields and actions
                ' parsed before it keep their new values.
                Try
                    _Accessible = HPYesNoToBoolean(str.Substring(0, 1), True)
                    _InspectAllowed = HPYesNoToBoolean(str.Substring(1, 1), True)
                    _AddAllowed = HPYesNoToBoolean(str.Substring(2, 1), True)
                    _ChangeAllowed = HPYesNoToBoolean(str.Substring(3, 1), True)
                    _ViewRequisitionLines = HPYesNoToBoolean(str.Substring(4, 1), True)
                    ' Positions 6-16 map in order onto the first eleven actions: position 6 to C,
                    ' position 7 to D, and so on up to position 16 for Y.
                    For x As Integer = 5 To 15
                        PaymentActions(x - 5).IsAllowed = HPYesNoToBoolean(str.Substring(x, 1), True)
                    Next
                    ' Kept as raw text, untrimmed.
                    _paymentOverEncumbranceOverride = str.Substring(16, 4)
                    _checkAcctStatus = HPYesNoToBoolean(str.Substring(20, 1), True)
                    _deletedVendorFlag = HPYesNoToBoolean(str.Substring(21, 1), True)
                    _payActionEFlag = HPYesNoToBoolean(str.Substring(22, 1), True)
                    _payActionZFlag = HPYesNoToBoolean(str.Substring(23, 1), True)
                    _canUse9xxx = HPYesNoToBoolean(str.Substring(24, 1), False)
                    _POMustBePrinted = HPYesNoToBoolean(str.Substring(25, 1), False)
                    ' E and Z are not part of the positional run above; they take the switches
                    ' from positions 23 and 24.
                    PaymentActions(PaymentActionKeys.E).IsAllowed = _payActionEFlag
                    PaymentActions(PaymentActionKeys.Z).IsAllowed = _payActionZFlag
                Catch ex As Exception

                End Try
            End If
        End Sub

        Public Shared ReadOnly Property Accessible As Boolean
            Get
                Return _Accessible
            End Get
        End Property

        Public Shared ReadOnly Property AddAllowed As Boolean
            Get
                Return _AddAllowed
            End Get
        End Property

        Public Shared ReadOnly Property CanUse9xxx As Boolean
            Get
                Return _canUse9xxx
            End Get
        End Property

        Public Shared ReadOnly Property ChangeAllowed As Boolean
            Get
                Return _ChangeAllowed
            End Get
        End Property

        Public Shared ReadOnly Property CheckAcctStatus As Boolean
            Get
                Return _checkAcctStatus
            End Get
        End Property

        Public Shared ReadOnly Property DeletedVendorFlag As Boolean
            Get
                Return _deletedVendorFlag
            End Get
        End Property

        Public Shared ReadOnly Property InspectAllowed As Boolean
            Get
                Return _InspectAllowed
            End Get
        End Property

        Public Shared ReadOnly Property PayActionEFlag As Boolean
            Get
                Return _payActionEFlag
            End Get
        End Property

        Public Shared ReadOnly Property PayActionZFlag As Boolean
            Get
                Return _payActionZFlag
            End Get
        End Property

        Public Shared ReadOnly Property PaymentActions As PaymentAction()
            Get
                Return _paymentActions
            End Get
        End Property

        Public Shared ReadOnly Property PaymentOverEncumbranceOverride As String
            Get
                Return _paymentOverEncumbranceOverride
            End Get
        End Property

        Public Shared ReadOnly Property POMustBePrinted As Boolean
            Get
                Return _POMustBePrinted
            End Get
        End Property

        Public Shared ReadOnly Property ViewRequisitionLines As Boolean
            Get
                Return _ViewRequisitionLines
            End Get
        End Property

        ''' <summary>
        ''' Indexes the table directly with the enum value.
        ''' </summary>
        Public Shared Function IsPaymentActionAllowed(ByVal KEY As PaymentActionKeys) As Boolean

            Return PaymentActions(KEY).IsAllowed

        End Function

        Public Shared Function GetActionDescription(ByVal KEY As PaymentActionKeys) As String

            Return PaymentActions(KEY).ActionName

        End Function

        ''' <summary>
        ''' Finds the action by code. With AlternateDescription set, P, F, L and R get shorter
        ''' labels such as "Partial" for P, and every other code returns its normal name; an unknown
        ''' code returns an empty string.
        ''' </summary>
        Public Shared Function GetActionDescription(ByVal KEY As String, ByVal AlternateDescription As Boolean) As String

            Try
                For Each item As PaymentAction In PaymentActions

                    If item.ActionCode = KEY Then

                        If AlternateDescription Then

                            Select Case KEY

                                Case "P"
                                    Return "Partial"

                                Case "F"
                                    Return "Final"

                                Case "L"
                                    Return "Create Liability"

                                Case "R"
                                    Return "Carry Forward"

                            End Select

                        End If

                        Return item.ActionName

                    End If

                Next
            Catch ex As Exception
            End Try

            Return ""

        End Function

        ''' <summary>
        ''' Returns the raw POPYMT record as stored by Parse.
        ''' </summary>
        Public Shared Overloads Function ToString() As String
            Return _alldata
        End Function

    End Class

    ''' <summary>
    ''' Reads the employee vendor type from positions 3-4 and the employee vendor flag from position
    ''' 11 of the GETVND record.
    ''' </summary>
    Public NotInheritable Class USERSEC_GETVND
        'Getvnd
        'PURPOSE OF CHANGES:
        'to check for deleted vendors

        Private Shared _employeeVendorType As String = Space(2)
        Private Shared _allowEmployeeVendorFlag As Boolean = False

        Private Sub New()

        End Sub

        Shared Sub New()

            Parse(ProcessRequestForUSERSEC("GETVND", 1, 70))

        End Sub

        Private Shared Sub Parse(str As String)
            If Not String.IsNullOrEmpty(Trim(str)) Then
                Try
                    ' Two raw characters; the default is two spaces.
                    _employeeVendorType = str.Substring(2, 2)
                    ' A record shorter than 11 characters throws here, so the type above keeps its
                    ' parsed value and the flag stays False.
                    _allowEmployeeVendorFlag = HPYesNoToBoolean(str.Substring(10, 1))
                Catch ex As Exception

                End Try
            End If
        End Sub

        Public Shared ReadOnly Property AllowEmployeeVendorFlag() As Boolean
            Get
                Return _allowEmployeeVendorFlag
            End Get
        End Property

        Public Shared ReadOnly Property EmployeeVendorType() As String
            Get
                Return _employeeVendorType
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Reads one switch from position 1 of the APYUTX record.
    ''' </summary>
    Public NotInheritable Class USERSEC_APYUTX

        Private Shared _APYUTXSwitch As Boolean = False

        Private Sub New()
        End Sub

        Shared Sub New()
            Parse(ProcessRequestForUSERSEC("APYUTX", 1, 70))
        End Sub

        Private Shared Sub Parse(str As String)
            ' No Try is needed here: a record that is not blank has at least one character, so
            ' position 1 always exists.
            If Not String.IsNullOrEmpty(Trim(str)) Then
                _APYUTXSwitch = HPYesNoToBoolean(str.Substring(0, 1))
            End If
        End Sub

        Public Shared ReadOnly Property APYUTXSwitch() As Boolean
            Get
                Return _APYUTXSwitch
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Parses the PCL010 record: flags in positions 1-8, a delete-adjust option in position 13 and
    ''' a fiscal-year switch in position 14.
    ''' </summary>
    Public NotInheritable Class USERSEC_PCL010

        Private Shared _allowAccess As Boolean = True
        Private Shared _canChangeAcctAmt As Boolean = False
        Private Shared _isInspectOnly As Boolean = False
        Private Shared _acctMappingDisabled As Boolean = False
        Private Shared _canAdd As Boolean = True
        Private Shared _canChange As Boolean = True
        Private Shared _canDelete As Boolean = True
        Private Shared _canPrintReport As Boolean = True
        Private Shared _rfu As String = Space(4)
        Private Shared _deleteAdjustOption As String = "0"
        Private Shared _allowFiscalYearChange As Boolean = True

        Private Sub New()

        End Sub

        Shared Sub New()

            Parse(ProcessRequestForUSERSEC("PCL010", 1, 70))

        End Sub

        Private Shared Sub Parse(str As String)
            ' Positions 9-12 are not read.
            If Not String.IsNullOrEmpty(Trim(str)) Then
                Try
                    _allowAccess = HPYesNoToBoolean(str.Substring(0, 1))
                    _canChangeAcctAmt = HPYesNoToBoolean(str.Substring(1, 1))
                    ' Inspect-only is set only by the letter "I", not by the yes/no conversion
                    ' used for the other flags.
                    _isInspectOnly = IIf(str.Substring(2, 1) = "I", True, False)
                    _acctMappingDisabled = HPYesNoToBoolean(str.Substring(3, 1))
                    _canAdd = HPYesNoToBoolean(str.Substring(4, 1))
                    _canChange = HPYesNoToBoolean(str.Substring(5, 1))
                    _canDelete = HPYesNoToBoolean(str.Substring(6, 1))
                    _canPrintReport = HPYesNoToBoolean(str.Substring(7, 1))
                    ' Stored as the raw character; it stays "0" when the record is blank or
                    ' shorter than 13 characters.
                    _deleteAdjustOption = str.Substring(12, 1)
                    Dim switchString As String = str.Substring(13, 1)
                    ' A blank position 14 keeps the default True, so only an explicit value turns
                    ' fiscal-year change off.
                    If Not String.IsNullOrEmpty(Trim(switchString)) Then
                        _allowFiscalYearChange = HPYesNoToBoolean(switchString)
                    End If
                Catch ex As Exception

                End Try
            End If
        End Sub

        Public Shared ReadOnly Property AcctMappingDisabled As Boolean
            Get
                Return _acctMappingDisabled
            End Get
        End Property

        Public Shared ReadOnly Property AllowAccess As Boolean
            Get
                Return _allowAccess
            End Get
        End Property

        Public Shared ReadOnly Property AllowFiscalYearChange As Boolean
            Get
                Return _allowFiscalYearChange
            End Get
        End Property

        Public Shared ReadOnly Property CanAdd As Boolean
            Get
                Return _canAdd
            End Get
        End Property

        Public Shared ReadOnly Property CanChange As Boolean
            Get
                Return _canChange
            End Get
        End Property

        Public Shared ReadOnly Property CanChangeAcctAmt As Boolean
            Get
                Return _canChangeAcctAmt
            End Get
        End Property

        Public Shared ReadOnly Property CanDelete As Boolean
            Get
                Return _canDelete
            End Get
        End Property

        Public Shared ReadOnly Property CanPrintReport As Boolean
            Get
                Return _canPrintReport
            End Get
        End Property

        Public Shared ReadOnly Property DeleteAdjustOption As String
            Get
                Return _deleteAdjustOption
            End Get
        End Property

        Public Shared ReadOnly Property IsInspectOnly As Boolean
            Get
                Return _isInspectOnly
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Parses the seven one-character flags of the PVPYMT record; the first four default to allowed
    ''' and the last three to not allowed.
    ''' </summary>
    Public NotInheritable Class USERSEC_PVPYMT

        Private Shared _allowAccess As Boolean = True
        Private Shared _canAdd As Boolean = True
        Private Shared _canDelete As Boolean = True
        Private Shared _canChange As Boolean = True
        Private Shared _canAddChangeDeleteAccount As Boolean = False
        Private Shared _canChangeLocalUse As Boolean = False
        Private Shared _forceSameFund As Boolean = False

        Private Sub New()

        End Sub

        Shared Sub New()

            Parse(ProcessRequestForUSERSEC("PVPYMT", 1, 70))

        End Sub

        Private Shared Sub Parse(str As String)
            If Not String.IsNullOrEmpty(Trim(str)) Then
                Try
1:                  _allowAccess = HPYesNoToBoolean(str.Substring(0, 1), True)
2:                  _canAdd = HPYesNoToBoolean(str.Substring(1, 1), True)
3:                  _canDelete = HPYesNoToBoolean(str.Substring(2, 1), True)
4:                  _canChange = HPYesNoToBoolean(str.Substring(3, 1), True)
5:                  _canAddChangeDeleteAccount = HPYesNoToBoolean(str.Substring(4, 1), False)
6:                  _canChangeLocalUse = HPYesNoToBoolean(str.Substring(5, 1), False)
                    ' Position 7 is read last; a 6-character record throws here, leaving
                    ' ForceSameFund False while the first six flags keep their parsed values.
                    _forceSameFund = HPYesNoToBoolean(str.Substring(6, 1), False)
                Catch ex As Exception

                End Try
            End If
        End Sub

        Public Shared ReadOnly Property AllowAccess As Boolean
            Get
                Return _allowAccess
            End Get
        End Property

        Public Shared ReadOnly Property CanAdd As Boolean
            Get
                Return _canAdd
            End Get
        End Property

        Public Shared ReadOnly Property CanDelete As Boolean
            Get
                Return _canDelete
            End Get
        End Property

        Public Shared ReadOnly Property CanChange As Boolean
            Get
                Return _canChange
            End Get
        End Property

        Public Shared ReadOnly Property CanAddChangeDeleteAccount As Boolean
            Get
                Return _canAddChangeDeleteAccount
            End Get
        End Property

        Public Shared ReadOnly Property CanChangeLocalUse As Boolean
            Get
                Return _canChangeLocalUse
            End Get
        End Property

        Public Shared ReadOnly Property ForceSameFund As Boolean
            Get
                Return _forceSameFund
            End Get
        End Property

    End Class

    ''' <summary>
    ''' The header record PVLU supplies the label, maximum length, data type, required flag, default
    ''' value and list-or-range choice. Up to four further records supply the allowed values, and
    ''' everything is loaded once by the shared constructor.
    ''' </summary>
    Public NotInheritable Class USERSEC_PVLU

#Region "user security wiki"
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'User Security Code   : PVLU                                       
    'Example              : Label 8,entry mask 8 characters 
    '                       +  w/N in 12,entry required
    '                       +"default value"
    'Length (Bytes)       : 70 each for 4 substrings totaling 280 bytes
    'Position             : (Bytes) Field Name(Contents)               
    '                       1-10 Local Use label to be shown
    '                       on the data entry screen
    '                       12 alpha/numeric indicator
    '                       for entry into LU - A for either,
    '                       N for numeric only, D for date only
    '                       13 required entry indicator R=required
    '                       14-21 Default value up to 8 chars
    '                       22 List or Range values

    'Description          : Public Function is ValidateValue
    '                       Whether or not an entered Local use value 
    '                       is valid
    '
    'Last Update          : 01/23/2014                      

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

#End Region

        Public Enum LocalUseDataType
            Alpha = 0
            Numeric = 1
            DateValue = 2
        End Enum

        Public Enum LocalUserDataCategory
            List = 0
            Range = 1
        End Enum

        Private Shared _label As String = "Local Use"
        Private Shared _maxLength As Integer = 8
        Private Shared _dataType As LocalUseDataType = LocalUseDataType.Alpha
        Private Shared _required As Boolean = False
        Private Shared _defaultValue As String
        ''' <summary>
        ''' Defaults to List, the enum's zero value, when the record is blank.
        ''' </summary>
        Private Shared _listOrRange As LocalUserDataCategory
        ''' <summary>
        ''' The allowed single values; Nothing means no list was given.
        ''' </summary>
        Private Shared _validVals() As String = Nothing
        ''' <summary>
        ''' One row per allowed range; Nothing means no ranges were given.
        ''' </summary>
        Private Shared _validRanges(,) As String = Nothing
        ''' <summary>
        ''' The continuation records in the order they were read, kept for the list and range
        ''' parsing.
        ''' </summary>
        Private Shared _userSecSubStrings() As String = Nothing

        ''' <summary>
        ''' Accepts a blank only when the field is not required; otherwise it checks the data type
        ''' and then the list or ranges. For example, with Numeric type and a range "00000100" to
        ''' "00000500", "250" is accepted and "600" is rejected.
        ''' </summary>
        Public Shared Function ValidateValue(val As String) As Boolean
            If String.IsNullOrEmpty(Trim(val)) Then
                If _required Then
                    Return False
                Else
                    Return True
                End If
            Else
                If _dataType = LocalUseDataType.Numeric AndAlso Not IsNumeric(val) Then
                    Return False
                ElseIf _dataType = LocalUseDataType.DateValue AndAlso Not IsDate(val) Then
                    Return False
                End If
            End If

            Select Case _listOrRange
                Case LocalUserDataCategory.List
                    ' With no list values, any value that passed the type check is accepted.
                    If _validVals Is Nothing Then
                        Return True
                    Else
                        Return Array.IndexOf(_validVals, val) >= 0
                    End If

                Case Else
                    ' Likewise, with no ranges, any value of the right type is accepted.
                    If _validRanges Is Nothing Then
                        Return True
                    Else
                        For x As Integer = 0 To UBound(_validRanges)
                            ' Column 0 holds the low bound and column 1 the high bound, as Parse
                            ' stores them.
                            Dim lowVal As String = _validRanges(x, 0)
                            Dim hiVal As String = _validRanges(x, 1)
                            If _dataType = LocalUseDataType.Alpha Then
                                ' String.Compare returns less than zero when its first argument
                                ' sorts first, so lowcheck <= 0 and hicheck >= 0 mean low <= value
                                ' <= high, with both bounds inclusive.
                                Dim lowcheck As Integer = String.Compare(lowVal, val)
                                Dim hicheck As Integer = String.Compare(hiVal, val)
                                If lowcheck <= 0 AndAlso hicheck >= 0 Then
                                    Return True
                                End If
                            ElseIf _dataType = LocalUseDataType.Numeric Then
                                Dim numval As Double = 0
                                ' Numeric bounds that fail to parse become 0.
                                Double.TryParse(val, numval)
                                Dim numLow As Double = 0
                                Double.TryParse(lowVal, numLow)
                                Dim numHi As Double = 0
                                Double.TryParse(hiVal, numHi)
                                If numval >= numLow AndAlso numval <= numHi Then
                                    Return True
                                End If
                            Else
                                ' IsDate has already been checked above, so CDate does not fail
                                ' here.
                                Dim dateval As Date = CDate(val)
                                Dim dateLow As Date
                                Date.TryParse(lowVal, dateLow)
                                Dim dateHi As Date
                                Date.TryParse(hiVal, dateHi)
                                If dateval >= dateLow AndAlso dateval <= dateHi Then
                                    Return True
                                End If
                            End If
                        Next
                    End If

                    ' No range contained the value.
                    Return False

            End Select

        End Function

        ''' <summary>
        ''' "N" gives Numeric, "D" gives DateValue and any other character gives Alpha.
        ''' </summary>
        Private Shared Function StringToLocalUseDataType(str As String) As LocalUseDataType
            Dim result As LocalUseDataType = LocalUseDataType.Alpha
            Try
                If str = "N" Then
                    result = LocalUseDataType.Numeric
                ElseIf str = "D" Then
                    result = LocalUseDataType.DateValue
                End If
            Catch ex As Exception

            End Try
            Return result
        End Function

        ''' <summary>
        ''' Only "R" selects ranges; anything else, including a blank, selects a list.
        ''' </summary>
        Private Shared Function StringToLocalUseDataCategory(str As String) As LocalUserDataCategory
            Dim result As LocalUserDataCategory = LocalUserDataCategory.List
            Try
                If str = "R" Then
                    result = LocalUserDataCategory.Range
                End If
            Catch ex As Exception

            End Try
            Return result
        End Function

        Private Sub New()
        End Sub

        Shared Sub New()

            Parse(ProcessRequestForUSERSEC("PVLU", 1, 70))

        End Sub

        Private Shared Sub Parse(str As String)
            Try
                ' Blank header: every setting keeps its declared default and no continuation
                ' record is requested.
                If String.IsNullOrEmpty(Trim(str)) Then Return

                ' The fixed-position reads below reach index 21, so a shorter header is first
                ' passed to GetFixedLengthString with a length of 22.
                If str.Length < 22 Then str = GetFixedLengthString(str, 22, " "c, True)

                ' Positions 1-10 give the label; a blank label keeps "Local Use".
                Dim theLabel As String = Trim(str.Substring(0, 10))
                Dim theMaxLength As Integer = 0
                If Not String.IsNullOrEmpty(theLabel) Then
                    _label = theLabel
                End If
                ' Position 11 is a single digit, so the maximum length ranges from 0 to 9; a
                ' non-digit keeps 8.
                If Integer.TryParse(str.Substring(10, 1), theMaxLength) Then
                    _maxLength = theMaxLength
                End If
                _dataType = StringToLocalUseDataType(str.Substring(11, 1))
                _required = (str.Substring(12, 1) = "R")
                ' Positions 14-21, raw, with any padding kept.
                _defaultValue = str.Substring(13, 8)

                _listOrRange = StringToLocalUseDataCategory(str.Substring(21, 1))

                'Get the substrings array, for easier handling of some tedious parsing
                Dim substrCount As Integer = 0
                ' Reads at most four continuation records, stopping at the first blank one.
                For x As Integer = 1 To 4
                    Dim substr = ProcessRequestForUSERSEC("PVLU" & GetFormattedNumericValue(x.ToString, 0, 2), 1, 70)
                    If String.IsNullOrEmpty(Trim(substr)) Then Exit For
                    ReDim Preserve _userSecSubStrings(substrCount)
                    _userSecSubStrings(substrCount) = substr
                    substrCount += 1
                Next

                'now handle ranges or Lists

                substrCount = 0
                ' With no continuation records both value lists stay Nothing, which ValidateValue
                ' treats as accepting any value of the right type.
                If _userSecSubStrings Is Nothing Then Exit Try
                If ListOrRange = LocalUserDataCategory.List Then 'parsing far easier
                    For Each substr As String In _userSecSubStrings
                        ' The first 56 characters of each record are cut into 8-character entries,
                        ' up to seven values per record, and blank entries are skipped. A record
                        ' shorter than 56 characters throws, which ends parsing with the values
                        ' gathered so far.
                        Dim ss() As String = SplitStringIntoFixedSizeStringArray(substr.Substring(0, 56), 8)
                        If ss Is Nothing Then Continue For
                        For Each s As String In ss
                            If Not String.IsNullOrEmpty(Trim(s)) Then
                                ReDim Preserve _validVals(substrCount)
                                _validVals(substrCount) = s
                                substrCount += 1
                            End If
                        Next
                    Next
                Else
                    For Each substr As String In _userSecSubStrings
                        ' For ranges, the first 48 characters are cut into three 16-character
                        ' pairs, each split into an 8-character low and high bound; for example,
                        ' "0000010000000500" gives "00000100" to "00000500".
                        Dim ss() As String = SplitStringIntoFixedSizeStringArray(substr.Substring(0, 48), 16)
                        If ss Is Nothing Then Continue For
                        For Each s As String In ss
                            If Not String.IsNullOrEmpty(Trim(s)) Then
                                Dim rangeVals() As String = SplitStringIntoFixedSizeStringArray(s, 8)
                                If rangeVals Is Nothing Then Continue For
                                Dim lowVal As String = rangeVals(0)
                                Dim hiVal As String = rangeVals(1)
                                ' A pair with either half blank is skipped.
                                If Not String.IsNullOrEmpty(Trim(lowVal)) AndAlso Not String.IsNullOrEmpty(Trim(hiVal)) Then
                                    ' ReDim Preserve can resize only the last dimension of a
                                    ' two-dimensional array, so adding a row means allocating a
                                    ' larger array and copying the existing rows across.
                                    Dim newRanges(substrCount, 1) As String
                                    If _validRanges IsNot Nothing Then
                                        For r As Integer = 0 To _validRanges.GetUpperBound(0)
                                            newRanges(r, 0) = _validRanges(r, 0)
                                            newRanges(r, 1) = _validRanges(r, 1)
                                        Next
                                    End If
                                    _validRanges = newRanges
                                    _validRanges(substrCount, 0) = lowVal
                                    _validRanges(substrCount, 1) = hiVal
                                    substrCount += 1
                                End If
                            End If

                        Next
                    Next
                End If

            Catch ex As Exception
            End Try
        End Sub

        Public Shared ReadOnly Property DataType As LocalUseDataType
            Get
                Return _dataType
            End Get
        End Property

        Public Shared ReadOnly Property DefaultValue As String
            Get
                Return _defaultValue
            End Get
        End Property

        Public Shared ReadOnly Property Label As String
            Get
                Return _label
            End Get
        End Property

        Public Shared ReadOnly Property ListOrRange As LocalUserDataCategory
            Get
                Return _listOrRange
            End Get
        End Property

        Public Shared ReadOnly Property MaxLength As Integer
            Get
                Return _maxLength
            End Get
        End Property

        Public Shared ReadOnly Property Required As Boolean
            Get
                Return _required
            End Get
        End Property

        Public Shared ReadOnly Property UserSecSubStrings As String()
            Get
                Return _userSecSubStrings
            End Get
        End Property

        Public Shared ReadOnly Property ValidRanges As String(,)
            Get
                Return _validRanges
            End Get
        End Property

        Public Shared ReadOnly Property ValidVals As String()
            Get
                Return _validVals
            End Get
        End Property

    End Class

#End Region

    ''' <summary>
    ''' Holds the APPVIMP flags. Initialize must be called before they are read, and each call
    ''' requests the record again.
    ''' </summary>
    Friend Structure USERSEC_APPVIMP
        Private _allowAccess As Boolean
        Private _HideAccess As Boolean
        Private _updateAllowed As Boolean
        Private _useVendorAcctNo As Boolean
        Private _MyString As String

        Public Sub Initialize()
            Parse(ProcessRequestForUSERSEC("APPVIMP", 1, 70))
        End Sub

        Private Sub InitilizeValues()
            _allowAccess = True
            _updateAllowed = False
            _useVendorAcctNo = True
        End Sub

        Private Sub Parse(str As String)
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            'User Security Code   : APPVIMP                         '
            'Description          : Used by VENDOR IMPORT FILE.     '
            'Length               : 70                              '
            'Example              :   <>                            '
            '  Pos 1                Allow Access                    '
            '  Pos 2                Update Allowed                  '
            '  Pos 3                Use Vendor Acct No              '
            '                       Comments: Version 6             '
            'Last Update          :  01apr2007                         '
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

            InitilizeValues()
            _MyString = str
            If Not String.IsNullOrEmpty(Trim(str)) Then
                Try
                    ' Position 1 is three-way: "Y" allows access, "H" hides, and any other
                    ' character leaves both False. A blank record keeps the allowAccess default of
                    ' True.
                    _allowAccess = (str.Substring(0, 1) = "Y")
                    _HideAccess = (str.Substring(0, 1) = "H")
                    ' Positions 2 and 3 give update permission and whether the vendor account
                    ' number is used; a shorter record stops after the last position present.
                    _updateAllowed = HPYesNoToBoolean(str.Substring(1, 1), False)
                    _useVendorAcctNo = HPYesNoToBoolean(str.Substring(2, 1), False)
                Catch ex As Exception

                End Try
            End If
        End Sub
        ''' <summary>
        ''' Returns the raw record, blank or not.
        ''' </summary>
        Public Function AsString() As String
            Return _MyString
        End Function
        Public ReadOnly Property allowAccess As Boolean
            Get
                Return _allowAccess
            End Get
        End Property
        Public ReadOnly Property HideAccess As Boolean
            Get
                Return _HideAccess
            End Get
        End Property


        Public ReadOnly Property updateAllowed As Boolean
            Get
                Return _updateAllowed
            End Get
        End Property

        Public ReadOnly Property useVendorAcctNo As Boolean
            Get
                Return _useVendorAcctNo
            End Get
        End Property

    End Structure

    ''' <summary>
    ''' Same position 1 scheme as USERSEC_APPVIMP, read from the APPOIMP record; Initialize must run
    ''' before the flags mean anything.
    ''' </summary>
    Friend Structure USERSEC_APPOIMP
        Private _allowAccess As Boolean
        Private _HideAccess As Boolean
        Private _MyString As String

        Public Sub Initialize()
            Parse(ProcessRequestForUSERSEC("APPOIMP", 1, 70))
        End Sub

        Private Sub InitilizeValues()
            _allowAccess = True
        End Sub

        Private Sub Parse(str As String)
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            'User Security Code   : APPOIMP                         '
            'Description          : Used by PURCHASE ORDER IMPORT FILE.    '
            'Length               : 70                              '
            'Example              :   <>                            '
            '  Pos 1                Allow Access                    '
            '                       Comments: New for Version 6     '
            'Last Update          : 25oct2007                         '
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

            InitilizeValues()
            _MyString = str
            If Not String.IsNullOrEmpty(Trim(str)) Then
                Try
                    _allowAccess = (str.Substring(0, 1) = "Y")
                    _HideAccess = (str.Substring(0, 1) = "H")
                Catch ex As Exception

                End Try
            End If
        End Sub
        Public Function AsString() As String
            Return _MyString
        End Function
        Public ReadOnly Property allowAccess As Boolean
            Get
                Return _allowAccess
            End Get
        End Property
        Public ReadOnly Property HideAccess As Boolean
            Get
                Return _HideAccess
            End Get
        End Property

    End Structure

    ''' <summary>
    ''' Holds the GLNOTEPM record and the note mode taken from its first character. Initialize
    ''' resets the mode to Disabled, requests the record and converts it, and may be called again to
    ''' refresh.
    ''' </summary>
    Friend Structure USERSEC_GLNOTEPM
        Private _theBuffer As String
        Private _NoteMode As Note_Mode
        Public Sub Initialize()
            SetDefaults()
            ' Padding to 50 keeps Buffer non-empty and lets the first-character read succeed even
            ' for an empty record.
            _theBuffer = ProcessRequestForUSERSEC("GLNOTEPM", 1, 70).PadRight(50, " ")
            FromString(_theBuffer)
        End Sub
        Private Sub SetDefaults()
            _theBuffer = Nothing
            _NoteMode = Note_Mode.Disabled
        End Sub
        Private Sub FromString(ByVal theString As String)
            ' A blank record returns here and the mode stays Disabled.
            If String.IsNullOrEmpty(Trim(theString)) Then Return
            Try
                ' "1" gives ViewOnly, "2" or "3" gives Enabled, and any other character gives
                ' Disabled.
                If theString.Substring(0, 1) = "1" Then
                    _NoteMode = Note_Mode.ViewOnly
                ElseIf theString.Substring(0, 1) = "2" Or theString.Substring(0, 1) = "3" Then
                    _NoteMode = Note_Mode.Enabled
                Else
                    _NoteMode = Note_Mode.Disabled
                End If
            Catch ex As Exception

            End Try
        End Sub
        Friend ReadOnly Property Buffer() As String
            Get
                Return _theBuffer
            End Get
        End Property

        Friend ReadOnly Property NoteMode() As Note_Mode
            Get
                Return _NoteMode
            End Get
        End Property
    End Structure

    ''' <summary>
    ''' Same scheme as USERSEC_GLNOTEPM, reading the GLNOTEPO record.
    ''' </summary>
    Friend Structure USERSEC_GLNOTEPO
        Private _theBuffer As String
        Private _NoteMode As Note_Mode
        Public Sub Initialize()
            SetDefaults()
            _theBuffer = ProcessRequestForUSERSEC("GLNOTEPO", 1, 70).PadRight(50, " ")
            FromString(_theBuffer)
        End Sub
        Private Sub SetDefaults()
            _theBuffer = Nothing
            _NoteMode = Note_Mode.Disabled
        End Sub
        Private Sub FromString(ByVal theString As String)
            If String.IsNullOrEmpty(Trim(theString)) Then Return
            Try
                If theString.Substring(0, 1) = "1" Then
                    _NoteMode = Note_Mode.ViewOnly
                ElseIf theString.Substring(0, 1) = "2" Or theString.Substring(0, 1) = "3" Then
                    _NoteMode = Note_Mode.Enabled
                Else
                    _NoteMode = Note_Mode.Disabled
                End If
            Catch ex As Exception

            End Try
        End Sub
        Friend ReadOnly Property Buffer() As String
            Get
                Return _theBuffer
            End Get
        End Property

        Friend ReadOnly Property NoteMode() As Note_Mode
            Get
                Return _NoteMode
            End Get
        End Property
    End Structure

    ''' <summary>
    ''' Same scheme again, reading the GLNOTERQ record.
    ''' </summary>
    Friend Structure USERSEC_GLNOTERQ
        Private _theBuffer As String
        Private _NoteMode As Note_Mode
        Public Sub Initialize()
            SetDefaults()
            _theBuffer = ProcessRequestForUSERSEC("GLNOTERQ", 1, 70).PadRight(50, " ")
            FromString(_theBuffer)
        End Sub
        Private Sub SetDefaults()
            _theBuffer = Nothing
            _NoteMode = Note_Mode.Disabled
        End Sub
        Private Sub FromString(ByVal theString As String)
            If String.IsNullOrEmpty(Trim(theString)) Then Return
            Try
                If theString.Substring(0, 1) = "1" Then
                    _NoteMode = Note_Mode.ViewOnly
                ElseIf theString.Substring(0, 1) = "2" Or theString.Substring(0, 1) = "3" Then
                    _NoteMode = Note_Mode.Enabled
                Else
                    _NoteMode = Note_Mode.Disabled
                End If
            Catch ex As Exception

            End Try
        End Sub
        Friend ReadOnly Property Buffer() As String
            Get
                Return _theBuffer
            End Get
        End Property

        Friend ReadOnly Property NoteMode() As Note_Mode
            Get
                Return _NoteMode
            End Get
        End Property
    End Structure

    ''' <summary>
    ''' Holds attachment size limits for three areas: RQ, PO and PM. The shared constructor applies
    ''' the ATTFS record to all three first, then the ATTFSRQ, ATTFSPO and ATTFSPM records, so a
    ''' positive per-area value overrides the global one.
    ''' </summary>
    Friend Class USERSEC_ATTFS
        ''' <summary>
        ''' Only a scratch buffer for the constructor; it is Nothing once construction ends.
        ''' </summary>
        Private Shared _theBuffer As String = ""
        Private Shared _RQFileSizeLimited As Boolean = False
        Private Shared _RQFileSize As Integer = 0
        Private Shared _POFileSizeLimited As Boolean = False
        Private Shared _POFileSize As Integer = 0
        Private Shared _PMFileSizeLimited As Boolean = False
        Private Shared _PMFileSize As Integer = 0

        ''' <summary>
        ''' The order matters: reading the area records before ATTFS would let the global value
        ''' overwrite the area limits.
        ''' </summary>
        Shared Sub New()
            _theBuffer = Nothing
            _theBuffer = ProcessRequestForUSERSEC("ATTFS", 1, 70).PadRight(72, " ")
            GlobalString(_theBuffer)
            _theBuffer = Nothing

            _theBuffer = ProcessRequestForUSERSEC("ATTFSRQ", 1, 70).PadRight(72, " ")
            RQFromString(_theBuffer)
            _theBuffer = Nothing

            _theBuffer = ProcessRequestForUSERSEC("ATTFSPO", 1, 70).PadRight(72, " ")
            POFromString(_theBuffer)
            _theBuffer = Nothing

            _theBuffer = ProcessRequestForUSERSEC("ATTFSPM", 1, 70).PadRight(72, " ")
            PMFromString(_theBuffer)
            _theBuffer = Nothing


        End Sub
        Private Shared Sub GlobalString(ByVal theString As String)
            Try
                If String.IsNullOrEmpty(Trim(theString)) Then Return
                Dim KB As Integer = 0
                ' The first six characters are converted and multiplied by 1024; for example,
                ' "000500" gives 512000. Text that is not a number makes CInt throw, which is
                ' caught and leaves the limits unchanged. The largest six-digit value, 999999,
                ' gives 1023998976, which still fits in an Integer.
                If IsNumeric(CInt(Mid(theString, 1, 6))) Then
                    KB = CInt(Mid(theString, 1, 6)) * 1024
                End If
                ' Zero or a negative number leaves every limit off.
                If KB > 0 Then
                    _RQFileSizeLimited = True
                    _RQFileSize = KB
                    _POFileSizeLimited = True
                    _POFileSize = KB
                    _PMFileSizeLimited = True
                    _PMFileSize = KB
                End If
            Catch ex As Exception

            End Try

        End Sub
        ''' <summary>
        ''' Same conversion as GlobalString, but it sets only the RQ limit; POFromString and
        ''' PMFromString do the same for PO and PM.
        ''' </summary>
        Private Shared Sub RQFromString(ByVal theString As String)
            Try
                If String.IsNullOrEmpty(Trim(theString)) Then Return
                Dim KB As Integer = 0
                If IsNumeric(CInt(Mid(theString, 1, 6))) Then
                    KB = CInt(Mid(theString, 1, 6)) * 1024
                End If
                If KB > 0 Then
                    _RQFileSizeLimited = True
                    _RQFileSize = KB
                End If
            Catch ex As Exception

            End Try

        End Sub
        Private Shared Sub POFromString(ByVal theString As String)
            Try
                If String.IsNullOrEmpty(Trim(theString)) Then Return
                Dim KB As Integer = 0
                If IsNumeric(CInt(Mid(theString, 1, 6))) Then
                    KB = CInt(Mid(theString, 1, 6)) * 1024
                End If
                If KB > 0 Then
                    _POFileSizeLimited = True
                    _POFileSize = KB
                End If
            Catch ex As Exception

            End Try

        End Sub
        Private Shared Sub PMFromString(ByVal theString As String)
            Try
                If String.IsNullOrEmpty(Trim(theString)) Then Return
                Dim KB As Integer = 0
                If IsNumeric(CInt(Mid(theString, 1, 6))) Then
                    KB = CInt(Mid(theString, 1, 6)) * 1024
                End If
                If KB > 0 Then
                    _PMFileSizeLimited = True
                    _PMFileSize = KB
                End If
            Catch ex As Exception

            End Try

        End Sub

        Friend Shared ReadOnly Property RQFileSizeLimited() As Boolean
            Get
                Return _RQFileSizeLimited
            End Get
        End Property

        Friend Shared ReadOnly Property RQFileSize() As Integer
            Get
                Return _RQFileSize
            End Get
        End Property
        Friend Shared ReadOnly Property POFileSizeLimited() As Boolean
            Get
                Return _POFileSizeLimited
            End Get
        End Property

        Friend Shared ReadOnly Property POFileSize() As Integer
            Get
                Return _POFileSize
            End Get
        End Property
        Friend Shared ReadOnly Property PMFileSizeLimited() As Boolean
            Get
                Return _PMFileSizeLimited
            End Get
        End Property

        Friend Shared ReadOnly Property PMFileSize() As Integer
            Get
                Return _PMFileSize
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Parses the EMMNT record into a visibility setting and an add permission, comparing letters
    ''' case-insensitively.
    ''' </summary>
    Public NotInheritable Class USERSEC_EMMNT

        Private Shared _visibility As FeatureVisibility = FeatureVisibility.OnTreeNoUse
        Private Shared _allowAdd As Boolean = False

        Private Sub New()

        End Sub

        Shared Sub New()

            Parse(ProcessRequestForUSERSEC("EMMNT", 1, 70))

        End Sub

        Private Shared Sub Parse(str As String)
            If Not String.IsNullOrEmpty(Trim(str)) Then
                Try
                    ' "Y" gives OnTreeCanUse, "H" gives OnTreeHide and any other character keeps
                    ' OnTreeNoUse.
                    Select Case str.Substring(0, 1).ToUpper
                        Case "Y"
                            _visibility = FeatureVisibility.OnTreeCanUse
                        Case "H"
                            _visibility = FeatureVisibility.OnTreeHide
                    End Select
                    ' Position 2 must be "Y" to allow adding; a one-character record throws here,
                    ' after the visibility has already been set.
                    _allowAdd = (str.Substring(1, 1).ToUpper = "Y")
                Catch ex As Exception

                End Try
            End If
        End Sub

        Public Shared ReadOnly Property AllowAdd() As Boolean
            Get
                Return _allowAdd
            End Get
        End Property

        Public Shared ReadOnly Property Visibility() As FeatureVisibility
            Get
                Return _visibility
            End Get
        End Property

        Public Enum FeatureVisibility
            OnTreeNoUse
            OnTreeCanUse
            OnTreeHide
        End Enum
    End Class


    ''' <summary>
    ''' Holds layout font sizes for print verification: a base size in pixels and six percentages of
    ''' it. The values are loaded once from the POQVLO record and, because the setters are public,
    ''' can be changed afterwards by other code.
    ''' </summary>
    Public Class USERSEC_POQVLO
        ''' <summary>
        ''' Covers the six fields in positions 1-17; the V1/V2 field in positions 18-20 lies beyond
        ''' it.
        ''' </summary>
        Public Const SIZE As Integer = 17
        Private Shared _BaseFontSizeInPx As Integer = 15
        Private Shared _TitleFontPct As Integer = 115
        Private Shared _HeaderFontPct As Integer = 105
        Private Shared _Section1FontPct As Integer = 100
        Private Shared _Section2FontPct As Integer = 100
        Private Shared _Section3FontPct As Integer = 100
        Private Shared _V1V2FontPct As Integer = 105

        Public Shared Property BaseFontSizeInPx As Integer
            Get
                Return _BaseFontSizeInPx
            End Get
            Set(value As Integer)
                _BaseFontSizeInPx = value
            End Set
        End Property
        Public Shared Property TitleFontPct As Integer
            Get
                Return _TitleFontPct
            End Get
            Set(value As Integer)
                _TitleFontPct = value
            End Set
        End Property
        Public Shared Property HeaderFontPct As Integer
            Get
                Return _HeaderFontPct
            End Get
            Set(value As Integer)
                _HeaderFontPct = value
            End Set
        End Property
        Public Shared Property Section1FontPct As Integer
            Get
                Return _Section1FontPct
            End Get
            Set(value As Integer)
                _Section1FontPct = value
            End Set
        End Property
        Public Shared Property Section2FontPct As Integer
            Get
                Return _Section2FontPct
            End Get
            Set(value As Integer)
                _Section2FontPct = value
            End Set
        End Property
        Public Shared Property Section3FontPct As Integer
            Get
                Return _Section3FontPct
            End Get
            Set(value As Integer)
                _Section3FontPct = value
            End Set
        End Property
        Public Shared Property V1V2FontPct As Integer
            Get
                Return _V1V2FontPct
            End Get
            Set(value As Integer)
                _V1V2FontPct = value
            End Set
        End Property

        Private Sub New()

        End Sub

        Shared Sub New()

            Parse(ProcessRequestForUSERSEC("POQVLO", 1, 70))

        End Sub

        ''' <summary>
        ''' Security record for Print Verification layout
        ''' </summary>
        ''' <param name="str">raw security data</param>
        ''' <remarks>
        '''    Pos 1-2   Base font size in pixels
        '''    Pos 3-5   Title Caption font size
        '''    Pos 6-8   Header Caption font size
        '''    Pos 9-11  Section 1 Caption size
        '''    Pos 12-14 Section 2 Caption size  
        '''    Pos 15-17 Section 3 Caption size
        '''    Pos 18-20 V1/V2 header details
        '''    All fields in pct of base font size
        ''' </remarks>
        Private Shared Sub Parse(str As String)
            If String.IsNullOrEmpty(Trim(str)) Then Return
            ' Any statement that fails is skipped and execution continues with the next one, so
            ' one bad field does not stop the rest.
            On Error Resume Next

            str = str.PadRight(USERSEC_POQVLO.SIZE)

            Dim tmpStr As String = str.Substring(0, 2).Trim
            ' Integer.TryParse sets its output to 0 whenever parsing fails, so a blank or
            ' non-numeric field becomes 0 here and is restored to its default by the checks at the
            ' end; for example, a blank title field gives 0 and then 115.
            Dim tmpInt As Integer = BaseFontSizeInPx
            Integer.TryParse(tmpStr, tmpInt)
            BaseFontSizeInPx = tmpInt

            tmpStr = str.Substring(2, 3).Trim
            tmpInt = TitleFontPct
            Integer.TryParse(tmpStr, tmpInt)
            TitleFontPct = tmpInt

            tmpStr = str.Substring(5, 3).Trim
            tmpInt = HeaderFontPct
            Integer.TryParse(tmpStr, tmpInt)
            HeaderFontPct = tmpInt

            tmpStr = str.Substring(8, 3).Trim
            tmpInt = Section1FontPct
            Integer.TryParse(tmpStr, tmpInt)
            Section1FontPct = tmpInt

            tmpStr = str.Substring(11, 3).Trim
            tmpInt = Section2FontPct
            Integer.TryParse(tmpStr, tmpInt)
            Section2FontPct = tmpInt

            tmpStr = str.Substring(14, 3).Trim
            tmpInt = Section3FontPct
            Integer.TryParse(tmpStr, tmpInt)
            Section3FontPct = tmpInt

            If str.Substring(USERSEC_POQVLO.SIZE, 3).Trim = "" Then
                ' A blank V1/V2 field follows the header percentage just parsed instead of taking
                ' its own default.
                V1V2FontPct = HeaderFontPct
            Else
                tmpStr = str.Substring(USERSEC_POQVLO.SIZE, 3).Trim
                tmpInt = V1V2FontPct
                Integer.TryParse(tmpStr, tmpInt)
                V1V2FontPct = tmpInt
            End If

            ' Zero or negative values, including fields that failed to parse, fall back to the
            ' initial defaults.
            If BaseFontSizeInPx <= 0 Then BaseFontSizeInPx = 15
            If TitleFontPct <= 0 Then TitleFontPct = 115
            If HeaderFontPct <= 0 Then HeaderFontPct = 105
            If Section1FontPct <= 0 Then Section1FontPct = 100
            If Section2FontPct <= 0 Then Section2FontPct = 100
            If Section3FontPct <= 0 Then Section3FontPct = 100
            If V1V2FontPct <= 0 Then V1V2FontPct = 105

        End Sub

    End Class

    ''' <summary>
    ''' Caches the APYSEPCK record and two switches for separate-check PO and PV payments, loaded
    ''' lazily by the first read of any property.
    ''' </summary>
    Public NotInheritable Class USERSEC_APYSEPCK

        Private Shared _value As String
        Private Shared _poSepCheckVisible As Boolean
        Private Shared _pvSepCheckVisible As Boolean

        Public Shared Sub Initialize()

            Parse(ProcessRequestForUSERSEC("APYSEPCK", 1, 70))

        End Sub

        Private Shared Sub Parse(str As String)
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            'User Security Code   : APYSEPCK                                                       '
            'Description          : Used by separate check payment screens.                        '
            'Length               : 70                                                             '
            'Example              : <>                                                             '
            '  Pos 1                Y/N process separate check PO payments.                        '
            '  Pos 2                Y/N process separate check PV payments.                        '
            '                       Comments: New for Version 7                                      '
            'Last Update          : 13OCT2008                                                      '
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

            If String.IsNullOrEmpty(Trim(str)) Then
                ' Storing 70 spaces marks the record as loaded, so a blank record is not requested
                ' again; both switches stay False.
                _value = Space(70)
            Else
                Try
                    _value = str
                    ' Accepts "Y" in either case.
                    If str.Substring(0, 1) = "Y" Or str.Substring(0, 1) = "y" Then
                        _poSepCheckVisible = True
                    Else
                        _poSepCheckVisible = False
                    End If

                    If str.Substring(1, 1) = "Y" Or str.Substring(1, 1) = "y" Then
                        _pvSepCheckVisible = True
                    Else
                        _pvSepCheckVisible = False
                    End If
                Catch ex As Exception

                End Try
            End If

        End Sub
        Public Shared ReadOnly Property POSepCheckVisible() As Boolean
            Get
                If _value Is Nothing Then
                    Initialize()
                End If
                Return _poSepCheckVisible
            End Get
        End Property
        Public Shared ReadOnly Property PVSepCheckVisible() As Boolean
            Get
                If _value Is Nothing Then
                    Initialize()
                End If
                Return _pvSepCheckVisible
            End Get
        End Property
        Public Shared ReadOnly Property Value() As String
            Get
                If _value Is Nothing Then
                    Initialize()
                End If
                Return _value
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Declared at this level so that all three GL note structures share one type for their
    ''' NoteMode property; Disabled, the zero value, is also what an uninitialized structure
    ''' reports.
    ''' </summary>
    Public Enum Note_Mode
        Disabled = 0
        ViewOnly = 1
        Enabled = 2
    End Enum

End Class
