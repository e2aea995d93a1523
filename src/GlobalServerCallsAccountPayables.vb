' Lays out fixed-width text records for payables calls. Each property getter trims its stored
' value and reformats it through GetFixedLengthString, and each AsString appends the getters in a
' fixed order, so a field's position in the result is set only by that order. PVImportVerify
' serialises a verify record that ends in twenty error flags. GetNotesExistSearchParms builds a
' search key holding PO, RQ and PM label and number groups, and NotesExist reads a three-character
' reply back into three Boolean flags. Setters store raw text, so formatting happens on every read
' rather than on write.
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORNet.Database.Settings
Imports System.Text
Imports CybeLia.GlobalServerCalls.VenInterface
Imports TELTANORSystem.TELTANORNet.Database
Imports TELTANORSystem.TELTANORNet.Database.Tables
Imports TELTANORSystem.TELTANORNet.Database.GlobalDatabaseDefinitions
Imports TELTANORSystem.TELTANORNet.Database.Columns
Imports TELTANORSystem.TELTANORNet.Database.ColumnTypes
Imports System.IO
Imports TELTANORSystem.TELTANORNetWCFServicesWrapper.APPayments
Imports TELTANORSystem.TELTANORNetWCFServicesWrapper

Partial Public NotInheritable Class GlobalServerCalls

    'This class holds that data that is stored in the Verify.DAT file.
    Partial Public Class PVImportVerify

        ''' <summary>
        ''' Each property below follows one pattern. The setter keeps whatever the caller passes.
        ''' The getter trims it and hands it to GetFixedLengthString with the field's width
        ''' constant, a space pad character and True. Because this happens on each read, reading a
        ''' property back does not give the text that was set, and AsString relies on these getters
        ''' rather than the backing fields for uniform widths.
        ''' </summary>
        Public Property UseTaxFlag() As String
            Get
                'Populate the property from the string.
                Return GetFixedLengthString(Trim(_UseTaxFlag), _C_USETAXFLAG_LEN, " "c, True)
            End Get
            Set(ByVal value As String)
                ' The value is stored as given; surrounding spaces are removed only when the
                ' getter runs. A Nothing value still reads back, because the VB Trim function
                ' turns Nothing into an empty string before it is formatted.
                _UseTaxFlag = value
            End Set
        End Property
        Public Property AcctClass() As String
            Get
                'Populate the property from the string.
                Return GetFixedLengthString(Trim(_AcctClass), _C_ACCTCLASS_LEN, " "c, True)
            End Get
            Set(ByVal value As String)
                _AcctClass = value
            End Set
        End Property
        ''' <summary>
        ''' The date is carried as plain text with space padding, like every other field here. No
        ''' date parsing or validation is done, so the caller must supply it already in the record's
        ''' layout.
        ''' </summary>
        Public Property DatePosted() As String
            Get
                'Populate the property from the string.
                Return GetFixedLengthString(Trim(_DatePosted), _C_DATEPOSTED_LEN, " "c, True)
            End Get
            Set(ByVal value As String)
                _DatePosted = value
            End Set
        End Property
        ''' <summary>
        ''' Amount is held and emitted as text with the same space pad character and flag as the
        ''' other text fields. No numeric formatting happens in this getter.
        ''' </summary>
        Public Property Amount() As String
            Get
                'Populate the property from the string.
                Return GetFixedLengthString(Trim(_Amount), _C_AMOUNT_LEN, " "c, True)
            End Get
            Set(ByVal value As String)
                _Amount = value
            End Set
        End Property
        Public Property VendorAccountNumber() As String
            Get
                'Populate the property from the string.
                Return GetFixedLengthString(Trim(_VendorAccountNumber), _C_VENDORACCOUNTNUMBER_LEN, " "c, True)
            End Get
            Set(ByVal value As String)
                _VendorAccountNumber = value
            End Set
        End Property
        Public Property SeparateCheck() As String
            Get
                'Populate the property from the string.
                Return GetFixedLengthString(Trim(_SeparateCheck), _C_SEPARATECHECK_LEN, " "c, True)
            End Get
            Set(ByVal value As String)
                _SeparateCheck = value
            End Set
        End Property
        Public Property PaymentDueDateX() As String
            Get
                'Populate the property from the string.
                Return GetFixedLengthString(Trim(_PaymentDueDateX), _C_PAYMENTDUEDATEX_LEN, " "c, True)
            End Get
            Set(ByVal value As String)
                _PaymentDueDateX = value
            End Set
        End Property
        ''' <summary>
        ''' The four XDD fields sit together, and AsString appends them in this order: status, audit
        ''' ID, audit date, audit time.
        ''' </summary>
        Public Property XDDStatus() As String
            Get
                'Populate the property from the string.
                Return GetFixedLengthString(Trim(_XDDStatus), _C_XDDSTATUS_LEN, " "c, True)
            End Get
            Set(ByVal value As String)
                _XDDStatus = value
            End Set
        End Property
        Public Property XDDAuditID() As String
            Get
                'Populate the property from the string.
                Return GetFixedLengthString(Trim(_XDDAuditID), _C_XDDAUDITID_LEN, " "c, True)
            End Get
            Set(ByVal value As String)
                _XDDAuditID = value
            End Set
        End Property
        Public Property XDDAuditDate() As String
            Get
                'Populate the property from the string.
                Return GetFixedLengthString(Trim(_XDDAuditDate), _C_XDDAUDITDATE_LEN, " "c, True)
            End Get
            Set(ByVal value As String)
                _XDDAuditDate = value
            End Set
        End Property
        Public Property XDDAuditTime() As String
            Get
                'Populate the property from the string.
                Return GetFixedLengthString(Trim(_XDDAuditTime), _C_XDDAUDITTIME_LEN, " "c, True)
            End Get
            Set(ByVal value As String)
                _XDDAuditTime = value
            End Set
        End Property
        ''' <summary>
        ''' Filler goes through the same width formatting as the data fields, so it occupies its own
        ''' slot just ahead of the error flags.
        ''' </summary>
        Public Property Filler() As String
            Get
                'Populate the property from the string.
                Return GetFixedLengthString(Trim(_Filler), _C_FILLER_LEN, " "c, True)
            End Get
            Set(ByVal value As String)
                _Filler = value
            End Set
        End Property
        ''' <summary>
        ''' ErrorFlag1 through ErrorFlag20 are twenty separately declared flags, each with its own
        ''' width constant. AsString appends them in numeric order as the last fields, so adding or
        ''' removing one changes the record length and the end of the layout.
        ''' </summary>
        Public Property ErrorFlag1() As String
            Get
                'Populate the property from the string.
                Return GetFixedLengthString(Trim(_ErrorFlag1), _C_ERRORFLAG1_LEN, " "c, True)
            End Get
            Set(ByVal value As String)
                _ErrorFlag1 = value
            End Set
        End Property
        Public Property ErrorFlag2() As String
            Get
                'Populate the property from the string.
                Return GetFixedLengthString(Trim(_ErrorFlag2), _C_ERRORFLAG2_LEN, " "c, True)
            End Get
            Set(ByVal value As String)
                _ErrorFlag2 = value
            End Set
        End Property
        Public Property ErrorFlag3() As String
            Get
                'Populate the property from the string.
                Return GetFixedLengthString(Trim(_ErrorFlag3), _C_ERRORFLAG3_LEN, " "c, True)
            End Get
            Set(ByVal value As String)
                _ErrorFlag3 = value
            End Set
        End Property
        Public Property ErrorFlag4() As String
            Get
                'Populate the property from the string.
                Return GetFixedLengthString(Trim(_ErrorFlag4), _C_ERRORFLAG4_LEN, " "c, True)
            End Get
            Set(ByVal value As String)
                _ErrorFlag4 = value
            End Set
        End Property
        Public Property ErrorFlag5() As String
            Get
                'Populate the property from the string.
                Return GetFixedLengthString(Trim(_ErrorFlag5), _C_ERRORFLAG5_LEN, " "c, True)
            End Get
            Set(ByVal value As String)
                _ErrorFlag5 = value
            End Set
        End Property
        Public Property ErrorFlag6() As String
            Get
                'Populate the property from the string.
                Return GetFixedLengthString(Trim(_ErrorFlag6), _C_ERRORFLAG6_LEN, " "c, True)
            End Get
            Set(ByVal value As String)
                _ErrorFlag6 = value
            End Set
        End Property
        Public Property ErrorFlag7() As String
            Get
                'Populate the property from the string.
                Return GetFixedLengthString(Trim(_ErrorFlag7), _C_ERRORFLAG7_LEN, " "c, True)
            End Get
            Set(ByVal value As String)
                _ErrorFlag7 = value
            End Set
        End Property
        Public Property ErrorFlag8() As String
            Get
                'Populate the property from the string.
                Return GetFixedLengthString(Trim(_ErrorFlag8), _C_ERRORFLAG8_LEN, " "c, True)
            End Get
            Set(ByVal value As String)
                _ErrorFlag8 = value
            End Set
        End Property
        Public Property ErrorFlag9() As String
            Get
                'Populate the property from the string.
                Return GetFixedLengthString(Trim(_ErrorFlag9), _C_ERRORFLAG9_LEN, " "c, True)
            End Get
            Set(ByVal value As String)
                _ErrorFlag9 = value
            End Set
        End Property
        Public Property ErrorFlag10() As String
            Get
                'Populate the property from the string.
                Return GetFixedLengthString(Trim(_ErrorFlag10), _C_ERRORFLAG10_LEN, " "c, True)
            End Get
            Set(ByVal value As String)
                _ErrorFlag10 = value
            End Set
        End Property
        Public Property ErrorFlag11() As String
            Get
                'Populate the property from the string.
                Return GetFixedLengthString(Trim(_ErrorFlag11), _C_ERRORFLAG11_LEN, " "c, True)
            End Get
            Set(ByVal value As String)
                _ErrorFlag11 = value
            End Set
        End Property
        Public Property ErrorFlag12() As String
            Get
                'Populate the property from the string.
                Return GetFixedLengthString(Trim(_ErrorFlag12), _C_ERRORFLAG12_LEN, " "c, True)
            End Get
            Set(ByVal value As String)
                _ErrorFlag12 = value
            End Set
        End Property
        Public Property ErrorFlag13() As String
            Get
                'Populate the property from the string.
                Return GetFixedLengthString(Trim(_ErrorFlag13), _C_ERRORFLAG13_LEN, " "c, True)
            End Get
            Set(ByVal value As String)
                _ErrorFlag13 = value
            End Set
        End Property
        Public Property ErrorFlag14() As String
            Get
                'Populate the property from the string.
                Return GetFixedLengthString(Trim(_ErrorFlag14), _C_ERRORFLAG14_LEN, " "c, True)
            End Get
            Set(ByVal value As String)
                _ErrorFlag14 = value
            End Set
        End Property
        Public Property ErrorFlag15() As String
            Get
                'Populate the property from the string.
                Return GetFixedLengthString(Trim(_ErrorFlag15), _C_ERRORFLAG15_LEN, " "c, True)
            End Get
            Set(ByVal value As String)
                _ErrorFlag15 = value
            End Set
        End Property
        Public Property ErrorFlag16() As String
            Get
                'Populate the property from the string.
                Return GetFixedLengthString(Trim(_ErrorFlag16), _C_ERRORFLAG16_LEN, " "c, True)
            End Get
            Set(ByVal value As String)
                _ErrorFlag16 = value
            End Set
        End Property
        Public Property ErrorFlag17() As String
            Get
                'Populate the property from the string.
                Return GetFixedLengthString(Trim(_ErrorFlag17), _C_ERRORFLAG17_LEN, " "c, True)
            End Get
            Set(ByVal value As String)
                _ErrorFlag17 = value
            End Set
        End Property
        Public Property ErrorFlag18() As String
            Get
                'Populate the property from the string.
                Return GetFixedLengthString(Trim(_ErrorFlag18), _C_ERRORFLAG18_LEN, " "c, True)
            End Get
            Set(ByVal value As String)
                _ErrorFlag18 = value
            End Set
        End Property
        Public Property ErrorFlag19() As String
            Get
                'Populate the property from the string.
                Return GetFixedLengthString(Trim(_ErrorFlag19), _C_ERRORFLAG19_LEN, " "c, True)
            End Get
            Set(ByVal value As String)
                _ErrorFlag19 = value
            End Set
        End Property
        ''' <summary>
        ''' This is the final flag and the final field that AsString appends, so anything appended
        ''' after it would extend the record past this flag.
        ''' </summary>
        Public Property ErrorFlag20() As String
            Get
                'Populate the property from the string.
                Return GetFixedLengthString(Trim(_ErrorFlag20), _C_ERRORFLAG20_LEN, " "c, True)
            End Get
            Set(ByVal value As String)
                _ErrorFlag20 = value
            End Set
        End Property

        ''' <summary>
        ''' Appends PVNo, VendorNo, VendorAddress, Description, Description2 and Ten99Flag first,
        ''' then the properties declared here, all through their getters so each piece is already
        ''' width-formatted. Nothing separates the fields, so a reader finds each one only by its
        ''' offset. Moving, dropping or inserting an append shifts every later field.
        ''' </summary>
        Public Function AsString() As String
            'Routine that returns a string based upon the value of the control.
            Dim sRetVal As New StringBuilder
            sRetVal.Append(Me.PVNo)
            sRetVal.Append(Me.VendorNo)
            sRetVal.Append(Me.VendorAddress)
            sRetVal.Append(Me.Description)
            sRetVal.Append(Me.Description2)
            sRetVal.Append(Me.Ten99Flag)
            sRetVal.Append(Me.UseTaxFlag)
            sRetVal.Append(Me.AcctClass)
            sRetVal.Append(Me.DatePosted)
            sRetVal.Append(Me.Amount)
            sRetVal.Append(Me.VendorAccountNumber)
            sRetVal.Append(Me.SeparateCheck)
            sRetVal.Append(Me.PaymentDueDateX)
            sRetVal.Append(Me.XDDStatus)
            sRetVal.Append(Me.XDDAuditID)
            sRetVal.Append(Me.XDDAuditDate)
            sRetVal.Append(Me.XDDAuditTime)
            sRetVal.Append(Me.Filler)
            ' The error flags close the record, appended one after another from 1 to 20.
            sRetVal.Append(Me.ErrorFlag1)
            sRetVal.Append(Me.ErrorFlag2)
            sRetVal.Append(Me.ErrorFlag3)
            sRetVal.Append(Me.ErrorFlag4)
            sRetVal.Append(Me.ErrorFlag5)
            sRetVal.Append(Me.ErrorFlag6)
            sRetVal.Append(Me.ErrorFlag7)
            sRetVal.Append(Me.ErrorFlag8)
            sRetVal.Append(Me.ErrorFlag9)
            sRetVal.Append(Me.ErrorFlag10)
            sRetVal.Append(Me.ErrorFlag11)
            sRetVal.Append(Me.ErrorFlag12)
            sRetVal.Append(Me.ErrorFlag13)
            sRetVal.Append(Me.ErrorFlag14)
            sRetVal.Append(Me.ErrorFlag15)
            sRetVal.Append(Me.ErrorFlag16)
            sRetVal.Append(Me.ErrorFlag17)
            sRetVal.Append(Me.ErrorFlag18)
            sRetVal.Append(Me.ErrorFlag19)
            sRetVal.Append(Me.ErrorFlag20)
            Return sRetVal.ToString
        End Function

    End Class

    ''' <summary>
    ''' Holds search parameters: a Di and Yr prefix, then three groups of label, number and filler
    ''' for PO, RQ and PM, then an RFU tail. AsString joins them into one key.
    ''' </summary>
    Public Class GetNotesExistSearchParms

        ''' <summary>
        ''' LENGTH is the sum of the field widths: 2 + 2 + (4 + 6 + 14) × 3 + 8 = 84.
        ''' </summary>
        Public Const LENGTH As Integer = 84
        ''' <summary>
        ''' The getters below pass literal widths equal to these constants, so a width change must
        ''' be made in both places to keep the key the same size.
        ''' </summary>
        Private Const _C_DI_LEN As Integer = 2
        Private Const _C_YR_LEN As Integer = 2
        Private Const _C_POLABEL_LEN As Integer = 4
        Private Const _C_PONUMBER_LEN As Integer = 6
        Private Const _C_POFILLER_LEN As Integer = 14
        Private Const _C_RQLABEL_LEN As Integer = 4
        Private Const _C_RQNUMBER_LEN As Integer = 6
        Private Const _C_RQFILLER_LEN As Integer = 14
        Private Const _C_PMLABEL_LEN As Integer = 4
        Private Const _C_PMNUMBER_LEN As Integer = 6
        Private Const _C_PMFILLER_LEN As Integer = 14
        Private Const _C_RFU_LEN As Integer = 8

        Private _Di As String = ""
        Private _Yr As String = ""
        ''' <summary>
        ''' The labels are preset and exposed only through read-only properties, so callers can set
        ''' the numbers but never the labels.
        ''' </summary>
        Private _POLabel As String = "PO"
        Private _PONumber As String = ""
        ''' <summary>
        ''' The filler and RFU fields start empty and have no setters. Their slots in the key hold
        ''' only what GetFixedLengthString produces from an empty string.
        ''' </summary>
        Private _POFiller As String = ""
        Private _RQLabel As String = "RQ"
        ''' <summary>
        ''' The default is empty, which IsNumeric rejects, so an unset RQ number leaves both the RQ
        ''' label and the RQ number blank.
        ''' </summary>
        Private _RQNumber As String = ""
        Private _RQFiller As String = ""
        Private _PMLabel As String = "PM"
        Private _PMNumber As String = ""
        Private _PMFiller As String = ""
        Private _RFU As String = ""

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Text fields here use the space pad character and True, like the verify record fields.
        ''' </summary>
        Public Property Di() As String
            Get
                Return GetFixedLengthString(Trim(_Di), 2, " "c, True)
            End Get
            Set(ByVal value As String)
                _Di = value
            End Set
        End Property
        Public Property Yr() As String
            Get
                Return GetFixedLengthString(Trim(_Yr), 2, " "c, True)
            End Get
            Set(ByVal value As String)
                _Yr = value
            End Set
        End Property
        Public ReadOnly Property POLabel() As String
            Get
                Return GetFixedLengthString(Trim(_POLabel), 4, " "c, True)
            End Get
        End Property
        ''' <summary>
        ''' Numbers use a zero pad character and False instead. Unlike RQNumber, the PO number is
        ''' formatted with no numeric check, so the PO label is emitted even when no PO number is
        ''' set.
        ''' </summary>
        Public Property PONumber() As String
            Get
                Return GetFixedLengthString(Trim(_PONumber), 6, "0"c, False)
            End Get
            Set(ByVal value As String)
                _PONumber = value
            End Set
        End Property
        Public ReadOnly Property POFiller() As String
            Get
                Return GetFixedLengthString(Trim(_POFiller), 14, " "c, True)
            End Get
        End Property
        ''' <summary>
        ''' The RQ label depends on the RQ number. If _RQNumber is not numeric, the label becomes
        ''' four spaces, so a key without a usable RQ number carries no RQ label. For example, "12"
        ''' keeps "RQ" formatted to width 4, while "" or "A1" yields four spaces.
        ''' </summary>
        Public ReadOnly Property RQLabel() As String
            Get
                Dim sRetVal As String
                If Not IsNumeric(_RQNumber) Then
                    sRetVal = Space(4)
                Else
                    sRetVal = GetFixedLengthString(Trim(_RQLabel), 4, " "c, True)
                End If
                Return sRetVal
            End Get
        End Property
        ''' <summary>
        ''' Uses the same IsNumeric test on _RQNumber as RQLabel, so the two always blank together.
        ''' A numeric value such as "45" is zero-padded to width 6, while a non-numeric one becomes
        ''' six spaces rather than zeros.
        ''' </summary>
        Public Property RQNumber() As String
            Get
                Dim sRetVal As String
                If Not IsNumeric(_RQNumber) Then
                    sRetVal = Space(6)
                Else
                    sRetVal = GetFixedLengthString(Trim(_RQNumber), 6, "0"c, False)
                End If
                Return sRetVal
            End Get
            Set(ByVal value As String)
                ' Any text is accepted here; the numeric check happens only on read. An unusable
                ' value therefore turns into blanks in the key without raising an error.
                _RQNumber = value
            End Set
        End Property
        Public ReadOnly Property RQFiller() As String
            Get
                Return GetFixedLengthString(Trim(_RQFiller), 14, " "c, True)
            End Get
        End Property
        Public ReadOnly Property PMLabel() As String
            Get
                Return GetFixedLengthString(Trim(_PMLabel), 4, " "c, True)
            End Get
        End Property
        ''' <summary>
        ''' Uses the same zero padding as PONumber with no numeric check, so PMLabel is emitted even
        ''' when no PM number has been set.
        ''' </summary>
        Public Property PMNumber() As String
            Get
                Return GetFixedLengthString(Trim(_PMNumber), 6, "0"c, False)
            End Get
            Set(ByVal value As String)
                _PMNumber = value
            End Set
        End Property
        Public ReadOnly Property PMFiller() As String
            Get
                Return GetFixedLengthString(Trim(_PMFiller), 14, " "c, True)
            End Get
        End Property
        Public ReadOnly Property RFU() As String
            Get
                Return GetFixedLengthString(Trim(_RFU), 8, " "c, True)
            End Get
        End Property

        ''' <summary>
        ''' Joins the twelve parts in fixed order: Di, Yr, the PO, RQ and PM groups, then RFU.
        ''' Nothing delimits the parts, so each is found only by its offset, and the order here must
        ''' match the breakdown behind LENGTH.
        ''' </summary>
        Public Function AsString() As String
            Dim sRetVal As New StringBuilder
            sRetVal.Append(Me.Di)
            sRetVal.Append(Me.Yr)
            sRetVal.Append(Me.POLabel)
            sRetVal.Append(Me.PONumber)
            sRetVal.Append(Me.POFiller)
            sRetVal.Append(Me.RQLabel)
            sRetVal.Append(Me.RQNumber)
            sRetVal.Append(Me.RQFiller)
            sRetVal.Append(Me.PMLabel)
            sRetVal.Append(Me.PMNumber)
            sRetVal.Append(Me.PMFiller)
            sRetVal.Append(Me.RFU)
            Return sRetVal.ToString
        End Function

    End Class

    ''' <summary>
    ''' Holds three flags read from a three-character string, one character each for PO, RQ and PM.
    ''' This matches the order of the groups in GetNotesExistSearchParms.
    ''' </summary>
    Public Class NotesExist

        ''' <summary>
        ''' LENGTH covers three one-character fields. FromString uses the literal 3 rather than this
        ''' constant.
        ''' </summary>
        Public Const LENGTH As Integer = 3
        Private Const _C_PONOTEEXISTS_LEN As Integer = 1
        Private Const _C_RQNOTEEXISTS_LEN As Integer = 1
        Private Const _C_PMNOTEEXISTS_LEN As Integer = 1

        ''' <summary>
        ''' Booleans default to False, so an instance whose FromString is never called reports no
        ''' notes.
        ''' </summary>
        Private _PONoteExists As Boolean
        Private _RQNoteExists As Boolean
        Private _PMNoteExists As Boolean

        Public Sub New()
        End Sub

        Public Property PONoteExists() As Boolean
            Get
                Return _PONoteExists
            End Get
            Set(ByVal value As Boolean)
                _PONoteExists = value
            End Set
        End Property
        Public Property RQNoteExists() As Boolean
            Get
                Return _RQNoteExists
            End Get
            Set(ByVal value As Boolean)
                _RQNoteExists = value
            End Set
        End Property
        Public Property PMNoteExists() As Boolean
            Get
                Return _PMNoteExists
            End Get
            Set(ByVal value As Boolean)
                _PMNoteExists = value
            End Set
        End Property

        ''' <summary>
        ''' Fills this instance from s. Nothing becomes three spaces and a short string is padded on
        ''' the right, so Mid always has three characters to read; characters past the third are
        ''' ignored. For example, "YN" becomes "YN " and each of its three characters goes to
        ''' modGlobal.HPYesNoToBoolean.
        ''' </summary>
        Public Function FromString(ByVal s As String) As GlobalServerCalls.NotesExist
            If s Is Nothing Then
                s = Space(3)
            End If
            If s.Length < 3 Then
                s = s.PadRight(3)
            End If
            ' Mid is one-based, so reading starts at position 1 and moves forward one character
            ' per flag.
            Dim iPos As Integer = 1
            Me.PONoteExists = modGlobal.HPYesNoToBoolean(Mid(s, iPos, 1))
            iPos += 1
            Me.RQNoteExists = modGlobal.HPYesNoToBoolean(Mid(s, iPos, 1))
            iPos += 1
            Me.PMNoteExists = modGlobal.HPYesNoToBoolean(Mid(s, iPos, 1))
            iPos += 1
            ' Returning Me lets a caller write New NotesExist().FromString(reply) in one
            ' expression.
            Return Me
        End Function

    End Class

End Class
