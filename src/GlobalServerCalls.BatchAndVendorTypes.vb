' Builds fixed-width text buffers for server requests about warrants, purchase orders, batches,
' duplicate invoices, vendors and vendor addresses. It also parses fixed-width server replies into
' read-only objects for batch metadata, batch records, the batch environment, vendor hold messages
' and additional vendor addresses. Request classes take their values in constructors or setters
' and lay them out only when ToString or AsString is called, each field fitted to its width by
' GetFixedLengthString. Reply classes expose a shared Parse or FromString that checks the text,
' cuts it at fixed offsets and fills private fields behind read-only properties. Batch kind codes
' go through BatchEnvironment.StringToBatchType, which both the environment and single batch
' records use.
Option Strict Off
Option Explicit On

Imports TELTANORSystem.TELTANORNetBase.CoreRoutines
Imports TELTANORSystem.Databases
Imports System.Text
Imports System.Windows.Forms
Imports TELTANORSystem.Databases.GLDSYS
Imports TELTANORSystem
Imports TELTANORSystem.Databases.CLASSES

Imports System.Linq


Imports TELTANORSystem.QSSNETAPEditLookup
Imports TELTANORSystem.TELTANORNetAppayWcfServices
Imports TELTANORSystem.QSSNETControls
Imports TELTANORSystem.TELTANORNetBase


Partial Public NotInheritable Class GlobalServerCalls

  '
  ' Class to form the necessary server call to get back warrant data for a given year
  '
  Friend Class GetWarrantsRequestBuffer
    ''' <summary>
    ''' The four field widths ToString writes are district 2, year 2, record type 2 and number 6.
    ''' The total is used only as the StringBuilder's starting capacity.
    ''' </summary>
    Public Shared ReadOnly SIZE As Integer = 12 '2+2+2+6

    Private _district As String
    Private _year As String
    Private _APRecordType As String
    Private _APNumber As String

    ''' <summary>
    ''' Values are stored as given; no padding or checking happens until ToString lays them out.
    ''' </summary>
    Public Sub New(ByVal dist As String, ByVal ipYear As String, ByVal ipRecordType As String, ByVal ipNumber As String)
      _district = dist
      _year = ipYear
      _APRecordType = ipRecordType
      _APNumber = ipNumber
    End Sub


    '
    ' Return the string value of the buffer
    '
    Public Overrides Function ToString() As String
      ' Fields are written in server order: district, year, record type, number. The record type
      ' is the only one filled with spaces and passed True; the other parts are filled with "0"
      ' and passed False.
      Dim bu As New System.Text.StringBuilder(SIZE)
      bu.Append(GetFixedLengthString(District, 2, "0"c, False))
      bu.Append(GetFixedLengthString(Year, 2, "0"c, False))
      bu.Append(GetFixedLengthString(APRecordType, 2, " "c, True))
      bu.Append(GetFixedLengthString(APNumber, 6, "0"c, False))
      Return bu.ToString
    End Function

    Public ReadOnly Property APNumber() As String
      Get
        Return _APNumber
      End Get
    End Property

    Public ReadOnly Property APRecordType() As String
      Get
        Return _APRecordType
      End Get
    End Property

    Public ReadOnly Property District() As String
      Get
        Return _district
      End Get
    End Property

    Public ReadOnly Property Year() As String
      Get
        Return _year
      End Get
    End Property
  End Class

  '
  ' A class to represent a PO Search Parm record
  '
  Public Class POSearchParms
    ''' <summary>
    ''' AsString builds its text from the per-field getters and does not read this constant.
    ''' </summary>
    Public Const LENGTH As Integer = 98
    ''' <summary>
    ''' Per-field widths, in the order AsString appends them. The two paid-date widths are listed
    ''' here, but AsString formats the dates through getCCYYMMDDStringFromDate instead of these
    ''' constants.
    ''' </summary>
    Private Const _C_POMODE_LEN As Integer = 1
    Private Const _C_DI_LEN As Integer = 2
    Private Const _C_FY_LEN As Integer = 2

    Private Const _C_POFROM_LEN As Integer = 6
    Private Const _C_POTO_LEN As Integer = 6
    Private Const _C_REQFROM_LEN As Integer = 6
    Private Const _C_REQTO_LEN As Integer = 6
    Private Const _C_FILLER_LEN As Integer = 52
    Private Const _C_PAIDDATEFROM_LEN As Integer = 8
    Private Const _C_FILLER2_LEN As Integer = 2
    Private Const _C_PAIDDATETO_LEN As Integer = 8
    Private Const _C_FILLER3_LEN As Integer = 2

    ''' <summary>
    ''' Each setter keeps the raw value. Each getter trims it and fits it to its width on every
    ''' read, so the stored text may be any length.
    ''' </summary>
    Private _POMode As String = ""
    Public Property POMode() As String
      Get
        ' The one-character mode is filled with spaces and passed True, unlike the numeric fields.
        Return GetFixedLengthString(Trim(_POMode), _C_POMODE_LEN, " "c, True)
      End Get
      Set(ByVal Value As String)
        _POMode = Value
      End Set
    End Property

    Private _Di As String = ""
    Public Property Di() As String
      Get
        ' District and fiscal year always go through "0" fill, even when never set. An empty value
        ' is therefore handed to GetFixedLengthString instead of becoming spaces.
        Return GetFixedLengthString(Trim(_Di), _C_DI_LEN, "0"c, False)
      End Get
      Set(ByVal Value As String)
        _Di = Value
      End Set
    End Property

    Private _FY As String = ""
    Public Property FY() As String
      Get
        Return GetFixedLengthString(Trim(_FY), _C_FY_LEN, "0"c, False)
      End Get
      Set(ByVal Value As String)
        _FY = Value
      End Set
    End Property

    Private _POFrom As String = ""
    Public Property POFrom() As String
      Get
        ' An unset or empty lower PO bound is sent as six spaces rather than zeros, so the server
        ' gets a blank instead of a number. Any other value, even one of only blanks, is trimmed
        ' and "0"-filled. POTo, ReqFrom and ReqTo follow the same rule.
        If _POFrom = "" Then
          Return Space(_C_POFROM_LEN)
        Else
          Return GetFixedLengthString(Trim(_POFrom), _C_POFROM_LEN, "0"c, False)
        End If
      End Get
      Set(ByVal Value As String)
        _POFrom = Value
      End Set
    End Property

    Private _POTo As String = ""
    Public Property POTo() As String
      Get
        ' Same blank-versus-filled choice as POFrom, applied to the upper PO bound.
        If _POTo = "" Then
          Return Space(_C_POTO_LEN)
        Else
          Return GetFixedLengthString(Trim(_POTo), _C_POTO_LEN, "0"c, False)
        End If
      End Get
      Set(ByVal Value As String)
        _POTo = Value
      End Set
    End Property

    Private _ReqFrom As String = ""
    Public Property ReqFrom() As String
      Get
        ' Same blank-versus-filled choice, applied to the lower requisition bound.
        If _ReqFrom = "" Then
          Return Space(_C_REQFROM_LEN)
        Else
          Return GetFixedLengthString(Trim(_ReqFrom), _C_REQFROM_LEN, "0"c, False)
        End If
      End Get
      Set(ByVal Value As String)
        _ReqFrom = Value
      End Set
    End Property

    Private _ReqTo As String = ""
    Public Property ReqTo() As String
      Get
        ' Same blank-versus-filled choice, applied to the upper requisition bound.
        If _ReqTo = "" Then
          Return Space(_C_REQTO_LEN)
        Else
          Return GetFixedLengthString(Trim(_ReqTo), _C_REQTO_LEN, "0"c, False)
        End If
      End Get
      Set(ByVal Value As String)
        _ReqTo = Value
      End Set
    End Property

    Private _Filler As String = ""
    Public ReadOnly Property Filler() As String
      Get
        ' Fillers carry no data. Each getter returns spaces of its fixed width so that later
        ' fields land at their offsets.
        Return Space(_C_FILLER_LEN)
      End Get
    End Property

    ''' <summary>
    ''' A paid date left unset keeps the Date default, and AsString still formats and sends it.
    ''' </summary>
    Private _PaidDateFrom As Date
    Public Property PaidDateFrom() As Date
      Get
        Return _PaidDateFrom
      End Get
      Set(ByVal Value As Date)
        _PaidDateFrom = Value
      End Set
    End Property

    Private _Filler2 As String = ""
    Public ReadOnly Property Filler2() As String
      Get
        Return Space(_C_FILLER2_LEN)
      End Get
    End Property

    Private _PaidDateTo As Date
    Public Property PaidDateTo() As Date
      Get
        Return _PaidDateTo
      End Get
      Set(ByVal Value As Date)
        _PaidDateTo = Value
      End Set
    End Property

    Private _Filler3 As String = ""
    Public ReadOnly Property Filler3() As String
      Get
        Return Space(_C_FILLER3_LEN)
      End Get
    End Property

    ''' <summary>
    ''' Every field is concatenated through its getter, so all trimming, filling and blank-range
    ''' handling happens here at call time. The order of the Append calls is the record layout;
    ''' moving one shifts every later field.
    ''' </summary>
    Public Function AsString() As String
      Dim bu As New StringBuilder()
      bu.Append(POMode)
      bu.Append(Di)
      bu.Append(FY)
      bu.Append(POFrom)
      bu.Append(POTo)
      bu.Append(ReqFrom)
      bu.Append(ReqTo)
      bu.Append(Filler)
      bu.Append(getCCYYMMDDStringFromDate(PaidDateFrom))
      bu.Append(Filler2)
      bu.Append(getCCYYMMDDStringFromDate(PaidDateTo))
      bu.Append(Filler3)
      Return bu.ToString()
    End Function

  End Class

  '
  ' BatchMetaData class - The meta data of the Batch data - just has metadata and NOT all of the data.
  '
  Public NotInheritable Class BatchMetaData
    ' size is used by the receiving code                                                        '     
    ' dist       2                                                                              '
    ' year       2                                                                              '
    ' batchNumber     4                                                                         '
    ' description          30                                                                   '
    ' batchOpenDate               8                                                             '
    ' batchAuditID                 4                                                            '
    ' batchType                     1                                                           '
    ' batchStatus                   1                                                           '
    ' sum of all these #'s = 52                                                                 '
    '--------------------------------------------------------------------------------------------'

    Public Shared ReadOnly SIZE As Integer = 52

    ''' <summary>
    ''' Empty constructor; instances get their values only through Parse, which writes the private
    ''' fields directly.
    ''' </summary>
    Public Sub New()
    End Sub


    ''' <summary>
    ''' Blank text, or text shorter than SIZE (52), returns Nothing. Otherwise eight fields are read
    ''' at fixed offsets; for example, the 30-character description sits at 8 through 37, and the
    ''' eight-character open date at 38 is converted by getDateFromCCYYMMDDString. Characters past
    ''' 52 are ignored, and the string fields keep their padding.
    ''' </summary>
    Public Shared Function Parse(ByVal str As String) As BatchMetaData
      ' Trim is used only for the blank test; the substrings below are cut from the untrimmed
      ' text.
      If String.IsNullOrEmpty(Trim(str)) Then
        Return Nothing
      End If
      If str.Length < SIZE Then
        Return Nothing
      End If

      Dim bd As New BatchMetaData()

      bd._district = str.Substring(0, 2)
      bd._year = str.Substring(2, 2)
      bd._batchNumber = str.Substring(4, 4)
      bd._description = str.Substring(8, 30)
      bd._batchOpenDate = getDateFromCCYYMMDDString(str.Substring(38, 8))
      bd._batchAuditID = str.Substring(46, 4)
      bd._batchType = str.Substring(50, 1)
      bd._batchStatus = str.Substring(51, 1)

      Return bd
    End Function


    Private _district As String
    Private _year As String
    Private _batchNumber As String
    Private _description As String
    Private _batchOpenDate As Date
    Private _batchAuditID As String
    Private _batchType As String
    Private _batchStatus As String

    Public ReadOnly Property BatchAuditID() As String
      Get
        Return _batchAuditID
      End Get
    End Property

    Public ReadOnly Property BatchNumber() As String
      Get
        Return _batchNumber
      End Get
    End Property

    Public ReadOnly Property BatchOpenDate() As Date
      Get
        Return _batchOpenDate
      End Get
    End Property

    Public ReadOnly Property Description() As String
      Get
        Return _description
      End Get
    End Property

    Public ReadOnly Property District() As String
      Get
        Return _district
      End Get
    End Property

    Public ReadOnly Property Year() As String
      Get
        Return _year
      End Get
    End Property

    Public ReadOnly Property BatchType() As String
      Get
        Return _batchType
      End Get
    End Property

    Public ReadOnly Property BatchStatus() As String
      Get
        Return _batchStatus
      End Get
    End Property



  End Class
  '--------------------------------------------------------------------------------------------------
  ' BatchRecord Class - Represents a single BATCH DB Record
  '--------------------------------------------------------------------------------------------------

  Public NotInheritable Class BatchRecord
    ''' <summary>
    ''' Shared ReadOnly, so this size is computed once, using the server data type in effect when
    ''' the class is first used. VendorRecord.SIZE, by contrast, reads the size again on every
    ''' access.
    ''' </summary>
    Public Shared ReadOnly SIZE As Integer = TELTANORSystem.Databases.GLDSYS.BATCH.GetSize(_MySocketProxy.ServerDataType)

    ''' <summary>
    ''' Kind code of an "X" (revolving year, due-date controlled) batch.
    ''' </summary>
    Public Const XBAT_KIND As String = "X"


    ''' <summary>
    ''' Decoded from the record's one-letter status code. UNKNOWN covers both blank and unrecognized
    ''' codes.
    ''' </summary>
    Public Enum BatchStatus As Integer
      UNKNOWN
      OPEN
      CLOSED
      RELEASED
      PAID
      HELD
      VOIDED
    End Enum


    ''' <summary>
    ''' The underlying BATCH record. _batchStatus and _batchType are derived from it in Parse and
    ''' are not recomputed when Value is replaced through its setter.
    ''' </summary>
    Private _value As TELTANORSystem.Databases.GLDSYS.BATCH = Nothing
    Private _batchStatus As BatchStatus = GlobalServerCalls.BatchRecord.BatchStatus.UNKNOWN
    Private _batchType As BatchEnvironment.BatchTypes = GlobalServerCalls.BatchEnvironment.BatchTypes.NoBatching

    Public Sub New()
      MyBase.New()

      ' An empty BATCH is created here so that Parse has an instance on which to call FromString.
      Me.Value = New TELTANORSystem.Databases.GLDSYS.BATCH(CType(Nothing, String))

    End Sub

    ''' <summary>
    ''' Fills the BATCH from text using the server data type, then derives the status from Status
    ''' and the batch type from Kind. Any exception in these steps returns Nothing rather than a
    ''' partly built record. A Kind of "X" or "R" becomes StandardRevolving; "S", an empty string or
    ''' a single space becomes Standard.
    ''' </summary>
    Public Shared Function Parse(ByVal theString As String) As BatchRecord
      Dim br As New BatchRecord

      Try
        br.Value = br.Value.FromString(theString, _MySocketProxy.ServerDataType)

        br._batchStatus = br.GetBatchStatusFromCode(br.Value.Status)

        br._batchType = GlobalServerCalls.BatchEnvironment.StringToBatchType(br.Value.Kind)

      Catch exc As Exception
        Return Nothing
      End Try

      Return br

    End Function

    Public Overrides Function ToString() As String
      ' Displays as number, " - ", description. For example, batch 0012 with description SUPPLIES
      ' shows as "0012 - SUPPLIES", plus any padding the fields carry.
      Return Value.No & " - " & Value.Desc
    End Function

    Public ReadOnly Property BatchType() As BatchEnvironment.BatchTypes
      Get
        Return _batchType
      End Get
    End Property


    Public ReadOnly Property Status() As BatchStatus
      Get
        Return Me._batchStatus
      End Get
    End Property

    ''' <summary>
    ''' Setting Value does not update Status or BatchType; only Parse sets those.
    ''' </summary>
    Public Property Value() As TELTANORSystem.Databases.GLDSYS.BATCH
      Get
        Return _value
      End Get
      Set(ByVal value As TELTANORSystem.Databases.GLDSYS.BATCH)
        _value = value
      End Set
    End Property

    ''' <summary>
    ''' A blank or whitespace-only code gives UNKNOWN. Any other code must equal one of the six
    ''' letters exactly, so "C" gives CLOSED while " C" gives UNKNOWN.
    ''' </summary>
    Private Function GetBatchStatusFromCode(ByVal code As String) As BatchStatus
      If String.IsNullOrEmpty(Trim(code)) Then
        GetBatchStatusFromCode = BatchStatus.UNKNOWN
      Else
        Select Case code
          Case "O"
            GetBatchStatusFromCode = BatchStatus.OPEN
          Case "C"
            GetBatchStatusFromCode = BatchStatus.CLOSED
          Case "R"
            GetBatchStatusFromCode = BatchStatus.RELEASED
          Case "P"
            GetBatchStatusFromCode = BatchStatus.PAID
          Case "H"
            GetBatchStatusFromCode = BatchStatus.HELD
          Case "V"
            GetBatchStatusFromCode = BatchStatus.VOIDED
          Case Else
            GetBatchStatusFromCode = BatchStatus.UNKNOWN
        End Select

      End If
    End Function


  End Class

  '--------------------------------------------------------------------------------------------------
  ' BatchEnvironment Class
  ' A class to hold the current batching status of the given APP installation
  '--------------------------------------------------------------------------------------------------
  ''' <summary>
  ''' The batch kinds by the names the import and PO payment forms use; values match
  ''' BatchEnvironment.BatchTypes (an offline or unbatched environment needs no batch).
  ''' </summary>
  Public Enum BatchTypeEnum
    ''' <summary>
    ''' All three members carry the NoBatching value, so they compare equal to each other and, as
    ''' numbers, to BatchEnvironment.BatchTypes.NoBatching.
    ''' </summary>
    None = BatchEnvironment.BatchTypes.NoBatching
    UnBatched = BatchEnvironment.BatchTypes.NoBatching
    OffLineBatch = BatchEnvironment.BatchTypes.NoBatching
  End Enum

  Public NotInheritable Class BatchEnvironment

    ''' <summary>
    ''' Parse reads exactly these 47 characters: district 2, year 2, kind 1, description 30, open
    ''' date 8 and audit ID 4.
    ''' </summary>
    Public Shared ReadOnly SIZE As Integer = 47  '2+2+1+30+8+4

    ' Batch types
    '   S = standard
    '   R = revolving periods
    '   X = revolving year (2 years can be open at a time - current year paid items and receipts vs. encumbrance/requisitions or warrant batches)
    Public Enum BatchTypes
      ''' <summary>
      ''' Only the first three members are distinct values; every later member is an alias of one of
      ''' them. Equality and Select Case therefore treat Expense exactly as StandardRevolving, and
      ''' None, NotBatched, BatchType_Manual and SpecialMaster exactly as NoBatching.
      ''' </summary>
      NoBatching
      Standard
      StandardRevolving
      ' Names the forms use for the same kinds: an environment or batch without batch rules,
      ' and a batch whose status is not checked.
      None = NoBatching
      NotBatched = NoBatching
      BatchType_Manual = NoBatching
      SpecialMaster = NoBatching
      Expense = StandardRevolving
    End Enum

    ''' <summary>
    ''' The batch kinds by the names frmAPTMNT and frmIncreaseRCBalance use; values match BatchTypes.
    ''' </summary>
    Public Enum BatchTypeMode
      ''' <summary>
      ''' Alias of NoBatching for callers that use this enum; it has the same numeric value.
      ''' </summary>
      NoTracking = BatchTypes.NoBatching
    End Enum

    Public Enum BatchEnvironmentType
      ''' <summary>
      ''' Another alias with the NoBatching value.
      ''' </summary>
      None = BatchTypes.NoBatching
    End Enum

    ''' <summary>
    ''' A new environment starts without batching; Parse overwrites the kind from the reply text.
    ''' </summary>
    Public Sub New()
      _batchType = GlobalServerCalls.BatchEnvironment.BatchTypes.NoBatching
    End Sub

    ''' <summary>
    ''' Blank or short text returns Nothing. Otherwise the kind character at offset 4 goes through
    ''' StringToBatchType, so an "R" there gives StandardRevolving and an unrecognized letter gives
    ''' NoBatching. The other fields stay raw substrings, except the open date at offset 35.
    ''' </summary>
    Public Shared Function Parse(ByVal str As String) As BatchEnvironment
      If String.IsNullOrEmpty(Trim(str)) Then
        Return Nothing
      End If
      If str.Length < SIZE Then
        Return Nothing
      End If

      Dim be As New BatchEnvironment()
      be._district = str.Substring(0, 2)
      be._year = str.Substring(2, 2)
      be._batchType = StringToBatchType(str.Substring(4, 1))
      be._description = str.Substring(5, 30)
      be._batchOpenDate = getDateFromCCYYMMDDString(str.Substring(35, 8))
      be._auditID = str.Substring(43, 4)

      Return be

    End Function

    ''' <summary>
    ''' "S", an empty string or a single space gives Standard, and Nothing also gives Standard
    ''' because VB compares it equal to the empty string. "R" and "X" both give StandardRevolving,
    ''' so the two revolving kinds are not told apart here. Anything else, including multi-character
    ''' text such as two spaces, gives NoBatching.
    ''' </summary>
    Public Shared Function StringToBatchType(ByVal str As String) As GlobalServerCalls.BatchEnvironment.BatchTypes
      Select Case str
        Case "S", "", " "
          StringToBatchType = GlobalServerCalls.BatchEnvironment.BatchTypes.Standard

        Case "R"
          StringToBatchType = GlobalServerCalls.BatchEnvironment.BatchTypes.StandardRevolving
        Case "X"
          StringToBatchType = GlobalServerCalls.BatchEnvironment.BatchTypes.StandardRevolving
        Case Else
          StringToBatchType = GlobalServerCalls.BatchEnvironment.BatchTypes.NoBatching
      End Select
    End Function

    Private _district As String
    Private _year As String
    ''' <summary>
    ''' Defaults to NoBatching, matching the constructor.
    ''' </summary>
    Private _batchType As BatchTypes = GlobalServerCalls.BatchEnvironment.BatchTypes.NoBatching
    Private _description As String
    Private _batchOpenDate As Date
    Private _auditID As String

    Public ReadOnly Property AuditID() As String
      Get
        Return _auditID
      End Get
    End Property

    Public ReadOnly Property BatchOpenDate() As Date
      Get
        Return _batchOpenDate
      End Get
    End Property

    Public ReadOnly Property BatchType() As BatchTypes
      Get
        Return _batchType
      End Get
    End Property

    Public ReadOnly Property Description() As String
      Get
        Return _description
      End Get
    End Property

    Public ReadOnly Property District() As String
      Get
        Return _district
      End Get
    End Property

    Public ReadOnly Property Year() As String
      Get
        Return _year
      End Get
    End Property

  End Class

  '
  ' One section of the request buffer to get the batch environment
  '
  Public Class GetBatchEnvironmentParms

    ''' <summary>
    ''' Counts district 2, year 2 and one character for the all-districts flag; used as the
    ''' builder's starting capacity.
    ''' </summary>
    Public Shared ReadOnly SIZE As Integer = 5 '2+2+1

    Private _district As String
    Private _year As String
    Private _allDistricts As Boolean

    Public Sub New(ByVal dist As String, ByVal ipYear As String, ByVal allDists As Boolean)
      _district = dist
      _year = ipYear
      _allDistricts = allDists
    End Sub

    '
    ' Return the string value of the buffer
    '
    Public Overrides Function ToString() As String
      ' District and year are "0"-filled to two characters. The flag is appended as whatever
      ' BooleanToHPYesNo returns for AllDistricts with a second argument of False; the SIZE count
      ' takes that to be one character.
      Dim bu As New System.Text.StringBuilder(SIZE)
      bu.Append(GetFixedLengthString(District, 2, "0"c, False))
      bu.Append(GetFixedLengthString(Year, 2, "0"c, False))
      bu.Append(BooleanToHPYesNo(AllDistricts, False))
      Return bu.ToString
    End Function

    Public ReadOnly Property AllDistricts() As Boolean
      Get
        Return _allDistricts
      End Get
    End Property

    Public ReadOnly Property District() As String
      Get
        Return _district
      End Get
    End Property

    Public ReadOnly Property Year() As String
      Get
        Return _year
      End Get
    End Property

  End Class
  ''' <summary>
  '''Object to form server call for getting a specific batch record data
  ''' </summary>
  ''' <remarks></remarks>
  Public Class GetBatchRecordParms

    Private _district As String
    Private _year As String
    Private _batchNumber As String

    Public Sub New(ByVal dist As String, ByVal ipYear As String, ByVal batchNo As String)
      MyBase.New()
      _district = dist
      _year = ipYear
      _batchNumber = batchNo
    End Sub

    ''' <summary>
    ''' Counts district 2, year 2 and batch number 4.
    ''' </summary>
    Public Shared ReadOnly SIZE As Integer = 8 '2+2+4

    ''' <summary>
    ''' District and batch number are "0"-filled. The year alone is first trimmed, then cut to its
    ''' last two characters if longer. A four-digit year therefore sends only its final two digits,
    ''' while a one-digit year such as "5" goes to the "0" fill.
    ''' </summary>
    Public Overrides Function ToString() As String
      Dim bu As New System.Text.StringBuilder(SIZE)
      bu.Append(GetFixedLengthString(District, 2, "0"c, False))
      Dim yr As String = Trim(Year)
      If yr.Length > 2 Then
        ' Right keeps the trailing characters; for example, a year of four digits ending in 25
        ' becomes "25".
        yr = Right(yr, 2)
      End If

      bu.Append(GetFixedLengthString(yr, 2, "0"c, False))
      bu.Append(GetFixedLengthString(BatchNumber, 4, "0"c, False))
      Return bu.ToString
    End Function


    Public ReadOnly Property BatchNumber() As String
      Get
        Return _batchNumber
      End Get
    End Property

    Public ReadOnly Property District() As String
      Get
        Return _district
      End Get
    End Property

    Public ReadOnly Property Year() As String
      Get
        Return _year
      End Get
    End Property


  End Class


  ''' <summary>
  ''' Object to form request parameters for server call that gets the batch info for all 
  ''' open batches for the given district/year
  ''' </summary>
  ''' <remarks></remarks>
  Public Class GetOpenBatchesParms

    Private _district As String
    Private _year As String

    Public Sub New(ByVal dist As String, ByVal ipYear As String)
      MyBase.New()
      _district = dist
      _year = ipYear
    End Sub

    ''' <summary>
    ''' Counts district 2 and year 2.
    ''' </summary>
    Public Shared ReadOnly SIZE As Integer = 4 '2+2

    ''' <summary>
    ''' Unlike GetBatchRecordParms, the year is passed to GetFixedLengthString as given, with no
    ''' trimming or cutting to two characters.
    ''' </summary>
    Public Overrides Function ToString() As String
      Dim bu As New System.Text.StringBuilder(SIZE)
      bu.Append(GetFixedLengthString(District, 2, "0"c, False))
      bu.Append(GetFixedLengthString(Year, 2, "0"c, False))
      Return bu.ToString
    End Function

    Public ReadOnly Property District() As String
      Get
        Return _district
      End Get
    End Property

    Public ReadOnly Property Year() As String
      Get
        Return _year
      End Get
    End Property

  End Class

  ''' <summary>
  ''' Used to communicate with the server to find out if an invoice is a duplicate
  ''' </summary>
  ''' <remarks></remarks>
  Public NotInheritable Class CheckDuplicateInvoiceRequestParms
    ''' <summary>
    ''' Equals the five widths ToString writes, as the layout comment lists.
    ''' </summary>
    Public Shared ReadOnly SIZE As Integer = 74
    '--------------------------------------------------------------
    ' request size = 74 characters total
    ' district             2
    ' vendor number        6
    ' invoiceInfo         30
    ' originalvendorNumber 6  (zero filled for additional invoices)                         
    ' originalinvoiceInfo  30 (same number as invoice number for additional P/O)             
    ' total = 74
    '--------------------------------------------------------------

    Private Sub New()
      'Nothing
    End Sub

    ''' <summary>
    ''' The three-value form sets both original fields to Nothing, which ToString sends as spaces.
    ''' </summary>
    Public Sub New(ByVal dist As String, ByVal vendorNo As String, ByVal invoiceInfo As String)
      Me.New()
      _district = dist
      _vendorNumber = vendorNo
      _invoiceInfo = invoiceInfo
      _originalVendorNumber = Nothing
      _originalInvoiceInfo = Nothing
    End Sub

    ''' <summary>
    ''' Chains to the three-value form, then overwrites the Nothing it left in the original fields.
    ''' </summary>
    Public Sub New(ByVal dist As String, ByVal vendorNo As String, ByVal invoiceInfo As String, _
                   ByVal origVendorNo As String, ByVal origInvoiceInfo As String)
      Me.New(dist, vendorNo, invoiceInfo)
      _originalVendorNumber = origVendorNo
      _originalInvoiceInfo = origInvoiceInfo
    End Sub


    ''' <summary>
    ''' Writes five fields in order. District and vendor numbers are "0"-filled; invoice texts are
    ''' space-filled and passed True. With no originals, the 38 characters of current data are
    ''' followed by 36 spaces.
    ''' </summary>
    Public Overrides Function ToString() As String
      Dim bu As New Text.StringBuilder(SIZE)
      With bu

        ' 1. district
        .Append(GetFixedLengthString(District, 2, "0"c, False))

        '2. vendor number
        .Append(GetFixedLengthString(VendorNumber, 6, "0"c, False))

        '3. invoice info (search text)
        .Append(GetFixedLengthString(InvoiceInfo, 30, " "c, True))

        '4. original vendor number
        If (OriginalVendorNumber Is Nothing) OrElse BlankStringValue(OriginalVendorNumber) Then
          ' A missing or blank original vendor becomes six spaces rather than going through the
          ' "0" fill.
          .Append(Space(6))
        Else
          .Append(GetFixedLengthString(OriginalVendorNumber, 6, "0"c, False))
        End If

        '5. original invoice info
        If OriginalInvoiceInfo Is Nothing Then
          ' Only Nothing becomes spaces here; an empty original invoice string goes through
          ' GetFixedLengthString like any other value.
          .Append(Space(30))
        Else
          .Append(GetFixedLengthString(OriginalInvoiceInfo, 30, " "c, True))
        End If

      End With
      Return bu.ToString
    End Function

    Private _district As String
    Public ReadOnly Property District() As String
      Get
        Return _district
      End Get
    End Property

    Private _vendorNumber As String
    Public ReadOnly Property VendorNumber() As String
      Get
        Return _vendorNumber
      End Get
    End Property

    Private _invoiceInfo As String
    Public ReadOnly Property InvoiceInfo() As String
      Get
        Return _invoiceInfo
      End Get
    End Property


    Private _originalVendorNumber As String
    Public ReadOnly Property OriginalVendorNumber() As String
      Get
        Return _originalVendorNumber
      End Get
    End Property

    Private _originalInvoiceInfo As String
    Public ReadOnly Property OriginalInvoiceInfo() As String
      Get
        Return _originalInvoiceInfo
      End Get
    End Property
  End Class

  Public NotInheritable Class CheckDuplicateInvoiceResult
    ''' <summary>
    ''' Private, so every result is built through a public constructor that takes a message.
    ''' </summary>
    Private Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' IsDuplicateInvoice stays False with this form; only the two-value form sets it.
    ''' </summary>
    Public Sub New(ByVal errmsg As String)
      MyBase.New()
      _errMessage = errmsg
    End Sub
    Public Sub New(ByVal errMsg As String, ByVal isDuplicate As Boolean)
      Me.New(errMsg)
      _isDuplicateInvoice = isDuplicate
    End Sub

    ''' <summary>
    ''' The whole reply text becomes ErrMessage, and IsDuplicateInvoice is always False. Nothing in
    ''' the reply text sets the flag.
    ''' </summary>
    Public Overloads Shared Function Parse(ByVal str As String) As CheckDuplicateInvoiceResult
      Return New CheckDuplicateInvoiceResult(str, False)
    End Function

    ''' <summary>
    ''' Returns the message, so the result prints as the server's text.
    ''' </summary>
    Public Overrides Function ToString() As String
      Return ErrMessage
    End Function

    Private _errMessage As String
    Public ReadOnly Property ErrMessage() As String
      Get
        Return _errMessage
      End Get
    End Property


    Private _isDuplicateInvoice As Boolean
    Public ReadOnly Property IsDuplicateInvoice() As Boolean
      Get
        Return _isDuplicateInvoice
      End Get
    End Property

  End Class

  '--------------------------------------------------------------------------------------------------
  ' VendorRecord Class - Represents a single Vendor DB Record
  '--------------------------------------------------------------------------------------------------

  Public Class VendorRecord
    ''' <summary>
    ''' Set to an empty VENDOR by the constructor, then replaced by whatever VENDOR.FromString
    ''' returns.
    ''' </summary>
    Private _value As VENDOR
    ''' <summary>
    ''' Not read from the record text; it stays Nothing until a caller assigns HoldMessage.
    ''' </summary>
    Private _holdMessage As String = Nothing

    Public Sub New()
      MyBase.New()
      _value = New VENDOR(CType(Nothing, String))
    End Sub

    ''' <summary>
    ''' Me.New runs first so that _value is an instance before FromString calls through it.
    ''' </summary>
    Public Sub New(ByVal theString As String)
      Me.New()
      Me.FromString(theString)
    End Sub

    Public Property HoldMessage() As String
      Get
        Return _holdMessage
      End Get
      Set(ByVal value As String)
        _holdMessage = value
      End Set
    End Property

    Public ReadOnly Property Value() As VENDOR
      Get
        Return _value
      End Get

    End Property

    ''' <summary>
    ''' True when the record holds a vendor.
    ''' </summary>
    Public ReadOnly Property HasValue() As Boolean
      Get
        ' True unless _value has become Nothing, which can only happen here through the result of
        ' FromString.
        Return _value IsNot Nothing
      End Get
    End Property

    ''' <summary>
    ''' Evaluated on every access, so it follows the current server data type.
    ''' </summary>
    Public Shared ReadOnly Property SIZE() As Integer
      Get
        Return VENDOR.GetSize(_MySocketProxy.ServerDataType)
      End Get
    End Property


    ' Input is a record and output is a structure
    Public Sub FromString(ByVal theString As String)
      ' Calls FromString on the current instance and keeps the returned object, so _value must not
      ' be Nothing when this runs.
      _value = _value.FromString(theString, _MySocketProxy.ServerDataType)
    End Sub

  End Class


  '--------------------------------------------------------------------------------------------------
  ' DistrictRecord Class - Represents a single DISTRICT DB Record
  '--------------------------------------------------------------------------------------------------

  Public Class DistrictRecord
    Private _value As DISTRICT

    ''' <summary>
    ''' Wraps the given DISTRICT as is, with no checks.
    ''' </summary>
    Public Sub New(ByVal theValue As DISTRICT)
      _value = theValue
    End Sub

    Public ReadOnly Property Value() As DISTRICT
      Get
        Return _value
      End Get
    End Property

    ''' <summary>
    ''' A district record, such as the account control's CurrGLDSYSDistrict, converts to a
    ''' DistrictRecord around it.
    ''' </summary>
    Public Shared Widening Operator CType(ByVal theValue As DISTRICT) As DistrictRecord
      ' Widening, so a DISTRICT can be assigned or passed where a DistrictRecord is expected
      ' without an explicit CType.
      Return New DistrictRecord(theValue)
    End Operator

  End Class

  '
  ' One section of the request buffer to get the vendor record
  '
  Public Class GetVendorRecordParms

    ''' <summary>
    ''' Counts district 2 and vendor number 6.
    ''' </summary>
    Public Shared ReadOnly SIZE As Integer = 8 '2+6

    Private _district As String
    Private _vendorNumber As String

    Public Sub New(ByVal dist As String, ByVal ipVendorNumber As String)
      _district = dist
      _vendorNumber = ipVendorNumber
    End Sub

    '
    ' Return the string value of the buffer
    '
    Public Overrides Function ToString() As String
      ' Both parts use "0" fill with False, the same way district and vendor number are written in
      ' CheckDuplicateInvoiceRequestParms.
      Dim bu As New System.Text.StringBuilder(SIZE)
      bu.Append(GetFixedLengthString(District, 2, "0"c, False))
      bu.Append(GetFixedLengthString(VendorNumber, 6, "0"c, False))
      Return bu.ToString
    End Function

    Public ReadOnly Property District() As String
      Get
        Return _district
      End Get
    End Property

    Public ReadOnly Property VendorNumber() As String
      Get
        Return _vendorNumber
      End Get
    End Property

  End Class
  ''' <summary>
  ''' Holds the object version of VM record (VEND message) plus extra info (security flags, 
  ''' the NY 1099 info, and the default vendor holdmessage, the prog option hold messages, 
  ''' and Yes/No flags to indicate if certain object section
  ''' should be displayed on the screen.
  ''' </summary>
  ''' <remarks></remarks>
  Public Class VendorHoldMessageInfo

    '--------------------------------------------------------------------------------------------
    'message size = 407
    '   district         2
    '   year             2
    '   securityFlags   31 (copy from vendor message)
    '   1099Stuff       18 (copy from vendor message)
    '   def. hold msg   30
    '   prog opt hold msgs        300
    '   objectStuff     24 (copy from OBJECT MESSAGE)
    Public Shared ReadOnly SIZE As Integer = 407 '2+2+31+18+30+300+24


    ''' <summary>
    ''' Empty constructor; Parse fills the fields directly.
    ''' </summary>
    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Blank text returns Nothing, but short text is not rejected. It is first filled with spaces
    ''' to SIZE so that every substring below stays in range, and missing trailing fields hold
    ''' whatever that fill produced. Offsets follow the layout comment: flags at 4, 1099 data at 35,
    ''' default message at 53, program option messages at 83 and object data at 383.
    ''' </summary>
    Public Shared Function Parse(ByVal str As String) As VendorHoldMessageInfo
      If String.IsNullOrEmpty(Trim(str)) Then
        Return Nothing
      End If

      If str.Length < SIZE Then
        str = GetFixedLengthString(str, SIZE, " "c, True)
      End If

      Dim info As New VendorHoldMessageInfo()


      info._district = str.Substring(0, 2)
      info._year = str.Substring(2, 2)
      info._securityFlags = str.Substring(4, 31)
      info._1099Stuff = str.Substring(35, 18)
      info._defaultMessage = str.Substring(53, 30)
      ' The 300-character block is passed to SplitStringIntoFixedSizeStringArray with a piece size
      ' of 30, the same width as the default message.
      info._progOptionMessages = SplitStringIntoFixedSizeStringArray(str.Substring(83, 300), 30)

      info._objectStuff = str.Substring(383, 24)

      Return info
    End Function

    Private _defaultMessage As String
    ''' <summary>
    ''' ProgOptionMessages returns this same array, so any change a caller makes to its elements is
    ''' seen by every later reader.
    ''' </summary>
    Private _progOptionMessages() As String


    Public ReadOnly Property DefaultMessage() As String
      Get
        Return _defaultMessage
      End Get
    End Property

    Public ReadOnly Property ObjectStuff() As String
      Get
        Return _objectStuff
      End Get
    End Property

    Public ReadOnly Property ProgOptionMessages() As String()
      Get
        Return _progOptionMessages
      End Get
    End Property

    Private _1099Stuff As String

    Public ReadOnly Property The1099Stuff() As String
      Get
        Return _1099Stuff
      End Get
    End Property


    Private _district As String
    Private _year As String
    Private _securityFlags As String



    Public ReadOnly Property District() As String
      Get
        Return _district
      End Get
    End Property

    Public ReadOnly Property SecurityFlags() As String
      Get
        Return _securityFlags
      End Get
    End Property

    Public ReadOnly Property Year() As String
      Get
        Return _year
      End Get
    End Property

    Private _objectStuff As String

  End Class


  Public Class VendorHoldMessageInfoRequestBuffer
    Private _district As String
    Private _year As String

    Public Sub New(ByVal dist As String, ByVal year As String)
      MyBase.New()
      _district = dist
      _year = year
    End Sub

    ''' <summary>
    ''' Writes district and year, each "0"-filled to two characters, giving a four-character
    ''' request. With no SIZE member, the builder starts at default capacity.
    ''' </summary>
    Public Overrides Function ToString() As String
      Dim bu As New Text.StringBuilder
      bu.Append(GetFixedLengthString(_district, 2, "0"c, False))
      bu.Append(GetFixedLengthString(_year, 2, "0"c, False))
      Return bu.ToString
    End Function

  End Class
  '-----------------------------------------------------------------------------------------------
  '   Vendor Address Data Structure
  '   Supports VENAD message
  '-----------------------------------------------------------------------------------------------
  Public Class VendorAddtlAddressRecord

    ''' <summary>
    ''' Size to read from server call
    ''' </summary>
    Public Shared ReadOnly SIZE As Integer = 282

    ''' <summary>
    ''' Filled only by FromString and kept with their fixed-width padding; only ToString trims them.
    ''' </summary>
    Private _diNo As String
    Private _vendorNumber As String
    Private _vendorAddressNumber As String
    Private _vendorName As String
    Private _vendorAddress1 As String
    Private _vendorAddress2 As String
    Private _vendorAddress3 As String
    Private _vendorCity As String
    Private _vendorState As String
    Private _vendorZIP As String
    Private _comment As String
    Private _type As String

    Private _parmData As String
    Private _auditDate As Date
    Private _auditID As String
    Private _auditTime As String

    ''' <summary>
    ''' Null, empty or text shorter than 282 characters returns Nothing. Otherwise the fields are
    ''' cut at offsets that run without gaps from 0 to 281. The audit date at 262 goes through
    ''' getDateFromCCYYMMDDString, and the eight-character audit time sits at 274.
    ''' </summary>
    Public Shared Function FromString(ByVal theString As String) As VendorAddtlAddressRecord
      If String.IsNullOrEmpty(theString) Then
        Return Nothing
      End If
      If (theString.Length < SIZE) Then
        Return Nothing
      End If

      'parse string in to different elements
      Dim retVal As New VendorAddtlAddressRecord

      retVal._diNo = theString.Substring(0, 2)
      retVal._vendorNumber = theString.Substring(2, 6)
      retVal._vendorAddressNumber = theString.Substring(8, 2)
      retVal._vendorName = theString.Substring(10, 30)
      retVal._vendorAddress1 = theString.Substring(40, 30)
      retVal._vendorAddress2 = theString.Substring(70, 30)
      retVal._vendorAddress3 = theString.Substring(100, 30)
      retVal._vendorCity = theString.Substring(130, 18)
      retVal._vendorState = theString.Substring(148, 2)
      retVal._vendorZIP = theString.Substring(150, 10)
      retVal._comment = theString.Substring(160, 50)
      retVal._type = theString.Substring(210, 2)
      retVal._parmData = theString.Substring(212, 50)
      retVal._auditDate = getDateFromCCYYMMDDString(theString.Substring(262, 8))
      retVal._auditID = theString.Substring(270, 4)
      Dim auditTimeValue As Integer
      ' If the time is not numeric, TryParse leaves auditTimeValue at 0, and 0 is what gets formatted.
      Integer.TryParse(theString.Substring(274, 8), auditTimeValue)
      ' The numeric time is turned into text by HPTimetoStrMulti with the "HH:mm:ss" pattern.
      retVal._auditTime = HPTimetoStrMulti(auditTimeValue, "HH:mm:ss")

      Return retVal
    End Function

    ''' <summary>
    ''' Builds a label: the name line always, each non-blank address line on its own line, then
    ''' city, state and ZIP on a final line. For city ALBANY, state NY and ZIP 12207, the final line
    ''' reads "ALBANY, NY 12207".
    ''' </summary>
    Public Overrides Function ToString() As String
      Dim bu As New System.Text.StringBuilder
      With bu
        .AppendLine(Trim(_vendorName))
        If Not String.IsNullOrEmpty(Trim(_vendorAddress1)) Then
          .AppendLine(_vendorAddress1.Trim)
        End If
        If Not String.IsNullOrEmpty(Trim(_vendorAddress2)) Then
          .AppendLine(_vendorAddress2.Trim)
        End If
        If Not String.IsNullOrEmpty(Trim(_vendorAddress3)) Then
          .AppendLine(_vendorAddress3.Trim)
        End If
        If Not String.IsNullOrEmpty(Trim(_vendorCity)) Then
          .Append(_vendorCity.Trim)
          .Append(", ")
        End If
        If Not String.IsNullOrEmpty(Trim(_vendorState)) Then
          .Append(_vendorState.Trim)
          .Append(" ")
        Else
          ' With no state, the last two characters are removed and a space is added. After a city,
          ' this drops the ", " so the line reads "ALBANY 12207". Any exception from Remove is
          ' swallowed so that the label is still returned.
          Try
            .Remove(.Length - 2, 2)
            .Append(" ")
          Catch ex As Exception
          End Try
        End If

        If Not String.IsNullOrEmpty(Trim(_vendorZIP)) Then
          .Append(_vendorZIP.Trim)
        End If
      End With

      Return bu.ToString
    End Function

    'Public Properties
    Public ReadOnly Property AuditDate() As Date
      Get
        Return _auditDate
      End Get
    End Property

    Public ReadOnly Property AuditID() As String
      Get
        Return _auditID
      End Get
    End Property

    Public ReadOnly Property AuditTime() As String
      Get
        Return _auditTime
      End Get
    End Property

    Public ReadOnly Property Comment() As String
      Get
        Return _comment
      End Get
    End Property

    Public ReadOnly Property DiNo() As String
      Get
        Return _diNo
      End Get
    End Property

    Public ReadOnly Property ParmData() As String
      Get
        Return _parmData
      End Get
    End Property

    Public ReadOnly Property Type() As String
      Get
        Return _type
      End Get
    End Property

    Public ReadOnly Property VendorAddress1() As String
      Get
        Return _vendorAddress1
      End Get
    End Property

    Public ReadOnly Property VendorAddress2() As String
      Get
        Return _vendorAddress2
      End Get
    End Property

    Public ReadOnly Property VendorAddress3() As String
      Get
        Return _vendorAddress3
      End Get
    End Property

    Public ReadOnly Property VendorAddressNumber() As String
      Get
        Return _vendorAddressNumber
      End Get
    End Property

    Public ReadOnly Property VendorCity() As String
      Get
        Return _vendorCity
      End Get
    End Property

    Public ReadOnly Property VendorName() As String
      Get
        Return _vendorName
      End Get
    End Property

    Public ReadOnly Property VendorNumber() As String
      Get
        Return _vendorNumber
      End Get
    End Property

    Public ReadOnly Property VendorState() As String
      Get
        Return _vendorState
      End Get
    End Property

    Public ReadOnly Property VendorZIP() As String
      Get
        Return _vendorZIP
      End Get
    End Property

  End Class

  Partial Public Class GetVendorAddtlAddressRecordParms

    ''' <summary>
    ''' Counts district 2 and vendor number 6.
    ''' </summary>
    Public Shared ReadOnly SIZE As Integer = 8   '2+6
    Private _district As String
    Private _vendorNumber As String
    Private _vendorAddressNumber As String

    ''' <summary>
    ''' Stores all three values as given, with no padding or checks.
    ''' </summary>
    Public Sub New(ByVal ipDist As String, ByVal ipVendorNumber As String, ByVal ipVendorAddressNumber As String)
      _district = ipDist
      _vendorNumber = ipVendorNumber
      _vendorAddressNumber = ipVendorAddressNumber
    End Sub

  End Class


End Class
