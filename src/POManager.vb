' Gives client code access to purchase order payment lines and requisition headers held on a
' server, using fixed-width text commands sent through a socket proxy. Each public call builds a
' query string and raises the shared __ServerCallInProgress flag. It then attaches a matching
' Process handler and HandleTimeout to the shared _SCB callback object, sends its command or
' commands, and pumps Application.DoEvents until the handler or HandleTimeout clears
' _IsProcessing. The handler checks the reply's task and command, reads the cached records from
' _SCB and stores the outcome in a shared result field. The caller returns that field after
' lowering the flag in Finally. Because results and flags are shared fields, calls queue on
' __ServerCallInProgress instead of running side by side.
Imports System.Text
Imports TELTANORSystem
Imports TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures
Imports TELTANORSystem.Databases.GLDSYS
Imports TELTANORSystem.TELTANORNetBase
Imports CybeLia.GlobalServerCalls
''' <summary>
''' Apart from the nested types, every field here is Shared, so an instance carries no state of its
''' own.
''' </summary>
Public Class POManager

  ''' <summary>
  ''' Every server command here uses this command code. The option constants fill the option and
  ''' sub-option slots of ServerCommandInfo, and the reply handlers also compare their values with
  ''' MH.strStatus.
  ''' </summary>
  Private Const C_CMD_PO As String = "07"
  Private Const C_OPTION_SEARCH As String = "05"
  Private Const C_OPTION_RECORD As String = "01"
  Private Const C_OPTION_ADD As String = "02"
  Private Const C_OPTION_CHANGE As String = "03"
  Private Const C_OPTION_DELETE As String = "04"

  ''' <summary>
  ''' _IsProcessing is set True just before a request is sent and cleared by the reply handler or
  ''' HandleTimeout, and the sending method spins on it. Both flags are also read on entry, so a
  ''' call made while one of these waits does not start a second wait of its own.
  ''' </summary>
  Private Shared _IsSearching As Boolean
  Private Shared _IsProcessing As Boolean


  ''' <summary>
  ''' Result of GetPOPaymentRecord. It is created before the request is sent and filled in by
  ''' ProcessGetPOPaymentRecord.
  ''' </summary>
  Private Shared _GetPOPaymentRecordResult As POManager.POPaymentRecords


  ''' <summary>
  ''' Groups the payments of one PO line. PONumber and POLineNumber come from the request
  ''' parameters; POPayments comes from the server reply and stays Nothing when the server returned
  ''' none.
  ''' </summary>
  Public NotInheritable Class POPaymentRecords
    Implements ICloneable

    Private _PONumber As String

    Public Property PONumber() As String
      Get
        Return _PONumber
      End Get
      Set(ByVal Value As String)
        _PONumber = Value
      End Set
    End Property

    Private _POLineNumber As String

    Public Property POLineNumber() As String
      Get
        Return _POLineNumber
      End Get
      Set(ByVal Value As String)
        _POLineNumber = Value
      End Set
    End Property

    Private _POPayments() As POPaymentRecord
    Public Property POPayments() As POPaymentRecord()
      Get
        Return _POPayments
      End Get
      Set(ByVal Value As POPaymentRecord())
        _POPayments = Value
      End Set
    End Property

    ''' <summary>
    ''' MemberwiseClone copies only the fields, so the clone shares the same POPayments array, and
    ''' its records, with the original.
    ''' </summary>
    Public Function Clone() As Object Implements System.ICloneable.Clone
      Return Me.MemberwiseClone()
    End Function
  End Class

  ''' <summary>
  ''' One payment line: the server record in Value plus the extra fields that follow it in the
  ''' reply. Each entry on the wire is SIZE characters long: PORECSIZE characters of record, then a
  ''' 50-character tail laid out as Parse reads it.
  ''' </summary>
  Public NotInheritable Class POPaymentRecord
    Implements ICloneable

    Public Shared ReadOnly PORECSIZE As Integer
    Public Shared ReadOnly SIZE As Integer

    ''' <summary>
    ''' Payment statuses that skip the batch checks (liquidated, downpayment), and the "X" batch
    ''' due-date statuses that still allow a change (to be scheduled, released).
    ''' </summary>
    Public Const POP_STATUS_LIQUIDATED As String = "L"
    Public Const POP_STATUS_DOWNPAYMENT As String = "R"
    Public Const XDD_TO_BE_SCHEDULED As String = "T"
    Public Const XDD_RELEASED As String = "R"


    ''' <summary>
    ''' Reads _MySocketProxy.ServerDataType, so the proxy must be set up before this type is first
    ''' touched. SIZE adds the 50-character tail (1 + 9 + 20 + 1 + 19) to the record size.
    ''' </summary>
    Shared Sub New()
      PORECSIZE = TELTANORSystem.Databases.GLDSYS.PO_PAYMENT.GetSize(_MySocketProxy.ServerDataType)
      SIZE = PORECSIZE + 50
    End Sub

    Public Sub New()
      ' Starts from an empty PO_PAYMENT so that Parse can call FromString on it.
      Me.Value = New PO_PAYMENT(Nothing)
    End Sub

    Private _value As PO_PAYMENT
    Public Property Value() As PO_PAYMENT
      Get
        Return _value
      End Get
      Set(ByVal Value As PO_PAYMENT)
        _value = Value
      End Set
    End Property

    ''' <summary>
    ''' AddPORecord and ChangePORecord send this flag after each record, converted by
    ''' BooleanToHPYesNo. Parse always resets it to False.
    ''' </summary>
    Private _changeFlag As Boolean = False
    Public Property ChangeFlag() As Boolean
      Get
        Return _changeFlag
      End Get
      Set(ByVal Value As Boolean)
        _changeFlag = Value
      End Set
    End Property

    ''' <summary>
    ''' Nine characters taken from the reply. DeletePORecord sends it back only when IsNumeric
    ''' accepts it; otherwise it sends nine spaces.
    ''' </summary>
    Private _recNumber As String = Nothing
    Public Property RecNumber() As String
      Get
        Return _recNumber
      End Get
      Set(ByVal Value As String)
        _recNumber = Value
      End Set
    End Property

    Private _warrantStatusMessage As String = Nothing
    Public Property WarrantStatusMessage() As String
      Get
        Return _warrantStatusMessage
      End Get
      Set(ByVal Value As String)
        _warrantStatusMessage = Value
      End Set
    End Property

    Private _holdFlag As String = Nothing
    Public Property HoldFlag() As String
      Get
        Return _holdFlag
      End Get
      Set(ByVal Value As String)
        _holdFlag = Value
      End Set
    End Property

    ''' <summary>
    ''' These 19 spaces match the last 19 characters of the 50-character tail, which Parse does not
    ''' read.
    ''' </summary>
    Private _RFU As String = Space(19)

    Private _batch As BatchRecord = Nothing
    Public Property Batch() As BatchRecord
      Get
        Return _batch
      End Get
      Set(ByVal Value As BatchRecord)
        _batch = Value
      End Set
    End Property

    ''' <summary>
    ''' With P = PORECSIZE, characters 0 to P-1 hold the record, character P is skipped, P+1 to P+9
    ''' hold RecNumber, P+10 to P+29 hold WarrantStatusMessage, and P+30 holds HoldFlag. Fields are
    ''' set in that order and any Substring failure is swallowed, so a short string yields a record
    ''' whose later fields stay Nothing. For example, with P = 300 a 320-character string sets Value
    ''' and RecNumber, but not WarrantStatusMessage, which needs 330 characters.
    ''' </summary>
    Public Shared Function Parse(ByVal theString As String) As POPaymentRecord
      Dim PORec As New POPaymentRecord

      Try
        With PORec
          With PORec
            .Value = .Value.FromString(theString.Substring(0, PORECSIZE), _MySocketProxy.ServerDataType)
          End With
          .ChangeFlag = False
          .RecNumber = theString.Substring(PORECSIZE + 1, 9)
          .WarrantStatusMessage = theString.Substring(PORECSIZE + 10, 20)
          .HoldFlag = theString.Substring(PORECSIZE + 30, 1)
        End With

      Catch ex As Exception
      End Try

      Return PORec

    End Function

    Public Function Clone() As Object Implements System.ICloneable.Clone
      Return Me.MemberwiseClone
    End Function
  End Class

  ''' <summary>
  ''' Query for GetPOPaymentRecord. ToString renders district, year, PO number and line number as 2
  ''' + 2 + 6 + 4 = 14 characters. The private parameterless constructor makes callers supply all
  ''' four values.
  ''' </summary>
  Public NotInheritable Class POPaymentRecordRequestParms

    Private _district As String
    Private _year As String
    Private _poNumber As String
    Private _lineNumber As String

    Public Shared ReadOnly SIZE As Integer = 2 + 2 + 6 + 4

    Private Sub New()

    End Sub

    Public Sub New(ByVal dist As String, ByVal year As String, ByVal poNumber As String, ByVal lineNumber As Integer)

      Me._district = dist
      Me._year = year
      Me._poNumber = poNumber
      ' The line number is zero-padded to four digits here, so 7 becomes "0007" and ToString
      ' appends it unchanged. Values from 0 to 9999 keep it at four characters.
      Me._lineNumber = Format(lineNumber, "0000")

    End Sub

    ''' <summary>
    ''' GetFixedLengthString fits district and year to two characters each and the PO number to six,
    ''' with '0' as the fill character. A blank or whitespace PO number becomes six spaces instead.
    ''' </summary>
    Public Overrides Function ToString() As String
      Dim aString As New StringBuilder(POPaymentRecordRequestParms.SIZE)

      With aString

        .Append(TELTANORNetBase.CoreRoutines.GetFixedLengthString(Me.District, 2, "0"c, False))
        .Append(TELTANORNetBase.CoreRoutines.GetFixedLengthString(Me.Year, 2, "0"c, False))

        If String.IsNullOrEmpty(Trim(Me.PONumber)) Then
          .Append(Space(6))
        Else
          .Append(TELTANORNetBase.CoreRoutines.GetFixedLengthString(Me.PONumber, 6, "0"c, False))
        End If
        .Append(Me.LineNumber)

      End With

      Return aString.ToString()

    End Function

    Public ReadOnly Property District() As String
      Get
        Return _district
      End Get
    End Property

    Public ReadOnly Property LineNumber() As String
      Get
        Return _lineNumber
      End Get
    End Property

    Public ReadOnly Property PONumber() As String
      Get
        Return _poNumber
      End Get
    End Property

    Public ReadOnly Property Year() As String
      Get
        Return _year
      End Get
    End Property
  End Class

  ''' <summary>
  ''' One server error or warning entry of 86 characters: 4 for the line number, 2 for the error
  ''' number and 80 for the message text.
  ''' </summary>
  Public Class CommitErrorDef
    Public Shared ReadOnly SIZE As Integer = 4 + 2 + 80

    ''' <summary>
    ''' Renders as "Line: n message   (e)". Val drops leading zeros and the :0 format prints whole
    ''' numbers, so "0012" and "05" show as 12 and 5.
    ''' </summary>
    Overrides Function ToString() As String
      Dim errorText As New StringBuilder

      errorText.Append("Line: ")
      errorText.Append($"{Val(Trim(_lineNumber)):0}" & " ")
      errorText.Append(Trim(ShrinkMessage(_errorMessage)))
      errorText.Append("   (" & $"{Val(Trim(_errorNumber)):0}" & ")")

      Return errorText.ToString
    End Function

    ''' <summary>
    ''' Collapses each run of spaces into one and keeps every other character, so "Amount  over
    ''' limit" becomes "Amount over limit". A leading run also becomes a single space, which the
    ''' caller's Trim removes. For a Nothing message the Length access throws and the catch returns
    ''' the value unchanged.
    ''' </summary>
    Private Function ShrinkMessage(ByVal mess As String) As String
      Dim newMess As String = ""
      Dim SpaceFlag As Boolean = False
      Try
        Dim ndx As Integer

        For ndx = 0 To mess.Length - 1

          If mess.Substring(ndx, 1) <> " " Then
            newMess &= mess.Substring(ndx, 1)
            SpaceFlag = False
          Else
            If Not SpaceFlag Then newMess &= " "
            SpaceFlag = True
          End If

        Next

        Return newMess

      Catch ex As Exception
        Return mess
      End Try

    End Function

    Private _lineNumber As String = Nothing
    Private _errorNumber As String = Nothing
    Private _errorMessage As String = Nothing


    ''' <summary>
    ''' Blank or Nothing input leaves all three fields Nothing. Input shorter than 86 characters
    ''' makes a Substring throw. The catch then sets line and error number to "0" and keeps the
    ''' trimmed text as the message, so "Server busy" prints as "Line: 0 Server busy   (0)".
    ''' </summary>
    Public Sub New(ByVal str As String)

      If Not String.IsNullOrEmpty(Trim(str)) Then
        Try
          _lineNumber = str.Substring(0, 4)
          _errorNumber = str.Substring(4, 2)
          _errorMessage = str.Substring(6, 80)

        Catch ex As Exception
          _lineNumber = "0"
          _errorNumber = "0"
          _errorMessage = Trim(str)

        End Try
      End If

    End Sub

    Public Shared Function Parse(ByVal str As String) As CommitErrorDef
      Return New CommitErrorDef(str)
    End Function

    ''' <summary>
    ''' Cuts the joined reply text into SIZE-character pieces and builds one entry per piece; 172
    ''' characters give two entries. Blank input, or a Nothing split, returns Nothing. When the call
    ''' failed, the result classes' ToString reports that as an unexplained or unexpected failure.
    ''' </summary>
    Public Shared Function ParseMultiple(ByVal str As String) As CommitErrorDef()
      If String.IsNullOrEmpty(Trim(str)) Then Return Nothing

      Dim aryStrings As String() = SplitStringIntoFixedSizeStringArray(str, SIZE)
      If aryStrings Is Nothing Then Return Nothing

      Dim ndx As Integer
      Dim ary As CommitErrorDef() = New CommitErrorDef(aryStrings.Length - 1) {}
      For ndx = 0 To aryStrings.Length - 1
        ary(ndx) = New CommitErrorDef(aryStrings(ndx))
      Next

      Return ary

    End Function

  End Class

  ''' <summary>
  ''' Outcome of AddPORecord, built by ProcessAddPORecord from the reply status. It holds the
  ''' success flag, the warning flag and the error entries parsed from the reply records.
  ''' </summary>
  Public Class AddPORecordResult
    Private _IsSuccessful As Boolean = False
    Private _errors As POManager.CommitErrorDef() = Nothing
    Private _IsAddedWithWarning As Boolean = False

    Private Sub New() ' can't use default sub

    End Sub

    ''' <summary>
    ''' On success, entries are listed only when the warning flag is set. The loop sits inside a Try
    ''' because Errors can be Nothing in that case. On a failure with no entries, a fixed message is
    ''' returned instead.
    ''' </summary>
    Public Overrides Function ToString() As String

      Dim aString As New StringBuilder
      If Me.IsSuccessful Then
        aString.Append("PO Payment record added successfully")
        If _IsAddedWithWarning Then
          aString.Append(" with warning" & ControlChars.NewLine)
          Try
            For Each err As POManager.CommitErrorDef In Me.Errors
              aString.AppendLine(err.ToString)
            Next
          Catch ex As Exception
          End Try
        End If
      Else
        If Me.Errors Is Nothing Then Return "Unexplained failure"
        For Each err As POManager.CommitErrorDef In Me.Errors
          aString.AppendLine(err.ToString)
        Next
      End If

      Return aString.ToString
    End Function

    ''' <summary>
    ''' Parses entries only on failure, so a success with warning built through this constructor
    ''' keeps Errors as Nothing.
    ''' </summary>
    Public Sub New(ByVal str As String, ByVal success As Boolean, ByVal warning As Boolean)
      If Not success Then
        _errors = POManager.CommitErrorDef.ParseMultiple(str)
      End If

      _IsSuccessful = success
      _IsAddedWithWarning = warning
    End Sub

    ''' <summary>
    ''' Entries are parsed on failure or on success with warning: the records are joined after NUL
    ''' characters are stripped, then parsed as one run of 86-character entries. A plain success
    ''' parses nothing. If anything throws, both flags keep their False defaults, so the result
    ''' reads as a failure.
    ''' </summary>
    Public Sub New(ByVal str As String(), ByVal success As Boolean, ByVal warning As Boolean)
      Try
        If success Then
          If warning Then
            Dim errors As New StringBuilder

            For ndx As Integer = 0 To str.Length - 1
              errors.Append(Replace(str(ndx), vbNullChar, ""))
            Next
            _errors = POManager.CommitErrorDef.ParseMultiple(errors.ToString)
          End If

        Else
          Dim errors As New StringBuilder

          For ndx As Integer = 0 To str.Length - 1
            errors.Append(Replace(str(ndx), vbNullChar, ""))
          Next
          _errors = POManager.CommitErrorDef.ParseMultiple(errors.ToString)

        End If

        _IsSuccessful = success
        _IsAddedWithWarning = warning

      Catch ex As Exception

      End Try
    End Sub

    Public ReadOnly Property Errors() As POManager.CommitErrorDef()
      Get
        Return _errors
      End Get
    End Property

    Public ReadOnly Property IsAddedWithWarning() As Boolean
      Get
        Return _IsAddedWithWarning
      End Get
    End Property

    Public ReadOnly Property IsSuccessful() As Boolean
      Get
        Return _IsSuccessful
      End Get
    End Property

  End Class

  ''' <summary>
  ''' Same shape and parsing as AddPORecordResult, used by ChangePORecord. It also exposes
  ''' IsSuccessful through the TransactionStatus interface.
  ''' </summary>
  Public Class ChangePORecordResult
    Implements TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures.TransactionStatus
    Private _IsSuccessful As Boolean = False
    Private _errors As POManager.CommitErrorDef() = Nothing
    Private _IsAddedWithWarning As Boolean = False

    Private Sub New() ' can't use default sub

    End Sub

    Public Overrides Function ToString() As String

      Dim aString As New StringBuilder
      If Me.IsSuccessful Then
        aString.Append("PO Payment record changed successfully")
        If _IsAddedWithWarning Then
          aString.Append(" with warning" & ControlChars.NewLine)
          Try
            For Each err As POManager.CommitErrorDef In Me.Errors
              aString.AppendLine(err.ToString)
            Next
          Catch ex As Exception
          End Try
        End If
      Else
        If Me.Errors Is Nothing Then Return "Unexpected failure"
        For Each err As POManager.CommitErrorDef In Me.Errors
          aString.AppendLine(err.ToString)
        Next
      End If

      Return aString.ToString
    End Function

    Public Sub New(ByVal str As String, ByVal success As Boolean, ByVal warning As Boolean)
      If Not success Then
        _errors = POManager.CommitErrorDef.ParseMultiple(str)
      End If

      _IsSuccessful = success
      _IsAddedWithWarning = warning
    End Sub

    ''' <summary>
    ''' Same joining and parsing as the add result's array constructor, including the rule that an
    ''' exception leaves both flags False.
    ''' </summary>
    Public Sub New(ByVal str As String(), ByVal success As Boolean, ByVal warning As Boolean)
      Try
        If success Then
          If warning Then
            Dim errors As New StringBuilder

            For ndx As Integer = 0 To str.Length - 1
              errors.Append(Replace(str(ndx), vbNullChar, ""))
            Next
            _errors = POManager.CommitErrorDef.ParseMultiple(errors.ToString)
          End If

        Else
          Dim errors As New StringBuilder

          For ndx As Integer = 0 To str.Length - 1
            errors.Append(Replace(str(ndx), vbNullChar, ""))
          Next
          _errors = POManager.CommitErrorDef.ParseMultiple(errors.ToString)

        End If

        _IsSuccessful = success
        _IsAddedWithWarning = warning

      Catch ex As Exception

      End Try
    End Sub

    Public ReadOnly Property Errors() As POManager.CommitErrorDef()
      Get
        Return _errors
      End Get
    End Property

    Public ReadOnly Property IsAddedWithWarning() As Boolean
      Get
        Return _IsAddedWithWarning
      End Get
    End Property

    Public ReadOnly Property IsSuccessful() As Boolean Implements TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures.TransactionStatus.IsSuccessful
      Get
        Return _IsSuccessful
      End Get
    End Property

  End Class

  ''' <summary>
  ''' Outcome of DeletePORecord, with the same parsing rules as AddPORecordResult. The field named
  ''' for "added with warning" holds the warning flag for a delete as well.
  ''' </summary>
  Public Class DeletePORecordResult
    Private _IsSuccessful As Boolean = False
    Private _errors As POManager.CommitErrorDef() = Nothing
    Private _IsAddedWithWarning As Boolean = False

    Private Sub New() ' can't use default sub

    End Sub

    Public Overrides Function ToString() As String

      Dim aString As New StringBuilder
      If Me.IsSuccessful Then
        aString.Append("PO Payment record deleted successfully")
        If _IsAddedWithWarning Then
          aString.Append(" with warning" & ControlChars.NewLine)
          Try
            For Each err As POManager.CommitErrorDef In Me.Errors
              aString.AppendLine(err.ToString)
            Next
          Catch ex As Exception
          End Try
        End If
      Else
        If Me.Errors Is Nothing Then Return "Unexpected failure"
        For Each err As POManager.CommitErrorDef In Me.Errors
          aString.AppendLine(err.ToString)
        Next
      End If

      Return aString.ToString
    End Function

    Public Sub New(ByVal str As String, ByVal success As Boolean, ByVal warning As Boolean)
      If Not success Then
        _errors = POManager.CommitErrorDef.ParseMultiple(str)
      End If

      _IsSuccessful = success
      _IsAddedWithWarning = warning
    End Sub

    Public Sub New(ByVal str As String(), ByVal success As Boolean, ByVal warning As Boolean)
      Try
        If success Then
          If warning Then
            Dim errors As New StringBuilder

            For ndx As Integer = 0 To str.Length - 1
              errors.Append(Replace(str(ndx), vbNullChar, ""))
            Next
            _errors = POManager.CommitErrorDef.ParseMultiple(errors.ToString)
          End If

        Else
          Dim errors As New StringBuilder

          For ndx As Integer = 0 To str.Length - 1
            errors.Append(Replace(str(ndx), vbNullChar, ""))
          Next
          _errors = POManager.CommitErrorDef.ParseMultiple(errors.ToString)

        End If

        _IsSuccessful = success
        _IsAddedWithWarning = warning

      Catch ex As Exception

      End Try
    End Sub

    Public ReadOnly Property Errors() As POManager.CommitErrorDef()
      Get
        Return _errors
      End Get
    End Property

    Public ReadOnly Property IsAddedWithWarning() As Boolean
      Get
        Return _IsAddedWithWarning
      End Get
    End Property

    Public ReadOnly Property IsSuccessful() As Boolean
      Get
        Return _IsSuccessful
      End Get
    End Property

  End Class

  ''' <summary>
  ''' The reply handlers write these results and the matching public calls return them. Each is
  ''' reset to Nothing just before its commit is sent, so a timeout or an unknown status returns
  ''' Nothing.
  ''' </summary>
  Private Shared _AddPORecordResult As POManager.AddPORecordResult
  Private Shared _ChangePORecordResult As POManager.ChangePORecordResult
  Private Shared _DeletePORecordResult As POManager.DeletePORecordResult

  ''' <summary>
  ''' Holds the first environment GetBatchEnvironment obtained successfully.
  ''' </summary>
  Private Shared _batchEnvironment As BatchEnvironment
  ''' <summary>
  ''' The environment is fetched only once per process. The first call fixes the district and year
  ''' used; a failure returns Nothing and a later call asks again. Only the first returned
  ''' environment is kept.
  ''' </summary>
  Public Shared Function GetBatchEnvironment() As GlobalServerCalls.BatchEnvironment

    Static HaveDone As Boolean = False
    If Not HaveDone Then
      Try
        ' Only element 0 of the returned environments is kept. A Nothing or empty result throws
        ' here and falls into the catch.
        _batchEnvironment = GlobalServerCalls.GetBatchEnvironments(_MySocketProxy, _
                                                                   New GlobalServerCalls.GetBatchEnvironmentParms(TELTANORNetBase.TELTANORClass.UserDiNo, _
                                                                                                           TELTANORNetBase.TELTANORClass.UserYear, _
                                                                                                           False))(0)
        HaveDone = True
      Catch ex As Exception
        _batchEnvironment = Nothing
      End Try
    End If

    Return _batchEnvironment
  End Function

  ''' <summary>
  ''' Sends the 14-character query on SearchSocket and waits for ProcessGetPOPaymentRecord to answer
  ''' through _SCB. The result object is created with the requested PO and line numbers before
  ''' sending. POPayments is filled only when the reply status equals the C_OPTION_CHANGE value;
  ''' otherwise it stays Nothing.
  ''' </summary>
  Public Shared Function GetPOPaymentRecord(ByRef SearchSocket As TELTANORNetBase.TELTANORSocketProxy, _
                                             ByVal Spec As POManager.POPaymentRecordRequestParms) As POManager.POPaymentRecords

    Dim query As String = Spec.ToString
    Const ServerCallInProgressText As String = "POManager.GetPOPaymentRecord GLD.AP.GENERAL.07.01.00"

    ' If another server call holds the flag and DontWaitForServer is set, the call gives up at
    ' once with Nothing.
    If __ServerCallInProgress = True Then
      'display msgbox
      If DontWaitForServer = True Then
        Return Nothing
      End If
      ' A call started while this manager's own call waits gets the failure result, with no
      ' payments, at once; waiting for it would never end. The add, change, delete and
      ' requisition calls below return Nothing then.
      If _IsSearching OrElse _IsProcessing Then
        Return New POManager.POPaymentRecords With {.PONumber = Spec.PONumber, .POLineNumber = Spec.LineNumber}
      End If
      ' Otherwise it waits for the other call to finish, pumping messages with DoEvents so that
      ' pending events keep running while the flag stays raised.
      ServerCallInProgressLogger(ServerCallInProgressText & " waiting for an in-progress server call to complete", False, True)
      While __ServerCallInProgress = True
        Application.DoEvents()
      End While
      ServerCallInProgressLogger(ServerCallInProgressText & " is OK to continue", False, True)
    End If

    ' The flag is raised before setup and lowered in Finally, so an exception during setup or
    ' sending still frees it for the next call.
    __ServerCallInProgress = True
    ServerCallInProgressLogger(ServerCallInProgressText, True, False)
    Try

      ' CACHE_RECORDS mode and ResetRecords prepare _SCB to collect this reply's records, which
      ' the handler reads from _SCB.Records.
      _SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
      _SCB.ResetRecords()
      _SCB.SuppressStatus = True

      ' Handlers are attached before the send so that a quick reply is not missed. Each handler
      ' removes itself, and HandleTimeout removes all of them.
      AddHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetPOPaymentRecord
      AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

      _IsProcessing = True
      _GetPOPaymentRecordResult = New POManager.POPaymentRecords
      With _GetPOPaymentRecordResult
        .PONumber = Spec.PONumber
        .POLineNumber = Spec.LineNumber
        .POPayments = Nothing
      End With

      Dim serverTask As New ServerTaskInfo("GLD", "AP", "GENERAL")
      ' Sent with option C_OPTION_RECORD and sub-option "00". The handler matches the reply on
      ' task GLD.AP.GENERAL, command 07 and option 01.
      SearchSocket.SendCommand(serverTask, New ServerCommandInfo(serverTask, C_CMD_PO, C_OPTION_RECORD, "00", "N", query))
      ' Only a reply handler or HandleTimeout clears _IsProcessing, so one of them must run for
      ' this loop to end.
      While _IsProcessing = True
        Application.DoEvents()
      End While

    Catch ex As Exception
    Finally
      __ServerCallInProgress = False
      ServerCallInProgressLogger(ServerCallInProgressText, False, False)
    End Try

    Return _GetPOPaymentRecordResult
  End Function
  ''' <summary>
  ''' Ignores notifications for other tasks or commands. For its own reply it detaches both handlers
  ''' and then acts on MH.strStatus: the C_OPTION_CHANGE value means records came back, and the
  ''' C_OPTION_DELETE value means none did. Any other status, an exception or an early exit still
  ''' ends the caller's wait, because Finally clears _IsProcessing.
  ''' </summary>
  Friend Shared Sub ProcessGetPOPaymentRecord(ByVal sender As Object, _
                                              ByRef MH As TELTANORNetBase.TELTANORSocketProxy.MessageHeaderNET, _
                                              ByVal strInfo As String, _
                                              ByVal ServerReqStatus As TELTANORNetBase.TELTANORSocketProxy.ServerRequestStatus)
    Const NotificationString As String = "GLD.AP.GENERAL.07.01"

    ' The key is built as App.Module.Task.Cmd.Option, with the first three parts trimmed, so
    ' "GLD", "AP", "GENERAL", "07" and "01" give "GLD.AP.GENERAL.07.01".
    If Trim(MH.strTask_App) & "." & _
       Trim(MH.strTask_Module) & "." & _
       Trim(MH.strTask_Task) & "." & _
       MH.strCmd & "." & _
       MH.strOption _
       = NotificationString Then
      RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetPOPaymentRecord
      RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
      Try

        Select Case MH.strStatus

          Case C_OPTION_CHANGE

            Dim recordArray As String() = _SCB.Records

            ' If nothing was cached, or the first entry is Nothing, POPayments stays Nothing.
            If recordArray Is Nothing OrElse _
              recordArray(0) Is Nothing Then
              _IsProcessing = False
              Exit Sub
            End If

            ' SplitRecords is given POPaymentRecord.SIZE, the record plus its 50-character tail,
            ' as the entry length, which matches the layout Parse reads.
            Dim strArray As String() = SplitRecords(recordArray, POManager.POPaymentRecord.SIZE, False)
            If strArray Is Nothing Then
              _IsProcessing = False
              Exit Sub
            End If

            Dim POPayments As POManager.POPaymentRecord() = Nothing
            ' The array is sized to the split count, so the loop fills each slot once.
            POPayments = New POManager.POPaymentRecord(strArray.Length - 1) {}

            Dim ndx As Integer = 0
            Dim elapsed As TimeSpan
            Dim startTime As DateTime = Now

            For Each rec As String In strArray
              POPayments(ndx) = POPaymentRecord.Parse(rec)
              ndx += 1
            Next

            ' The parse time and record count go to ServerCallInProgressLogger.
            elapsed = Now - startTime

            _GetPOPaymentRecordResult.POPayments = POPayments
            ServerCallInProgressLogger("POManager.ProcessGetPOPaymentRecord took " & elapsed.TotalSeconds.ToString & _
                                             " seconds" & " for " & strArray.Length.ToString & " records", False, True)

          Case C_OPTION_DELETE
            _IsProcessing = False

        End Select

      Catch ex As Exception
      Finally
        ' The removal is repeated inside its own Try, so _IsProcessing is still cleared even if it
        ' throws.
        Try
          RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetPOPaymentRecord
        Catch ex As Exception
        End Try

        _IsProcessing = False
      End Try

    End If
  End Sub



  ''' <summary>
  ''' Checks the input, then sends in three stages on _MySocketProxy: a header query with sub-option
  ''' C_OPTION_RECORD, the payment lines in batches with sub-option C_OPTION_ADD, and an empty
  ''' commit with sub-option C_OPTION_CHANGE. ProcessAddPORecord turns the commit reply into the
  ''' result. It throws on a Nothing container, PO number or line number, or an empty payment array.
  ''' It returns Nothing when another call blocks it, on timeout, or on an unrecognised reply
  ''' status.
  ''' </summary>
  Public Shared Function AddPORecord(ByVal dist As String, ByVal thePOPaymentsRecords As POManager.POPaymentRecords, _
                                     ByVal balChkWarningFlag As String, ByVal [override] As Boolean) As POManager.AddPORecordResult

    If thePOPaymentsRecords Is Nothing Then
      Throw New Exception("The PO Payments record is invalid or empty")
    End If

    If thePOPaymentsRecords.PONumber Is Nothing Then
      Throw New Exception("The Purchase Order record is invalid or empty")
    End If

    If thePOPaymentsRecords.POLineNumber Is Nothing Then
      Throw New Exception("PO line number is missing or empty")
    End If


    If thePOPaymentsRecords.POPayments.Length < 1 Then
      Throw New Exception("No PO Payments records(detail lines) found")
    End If



    ' The header query is the district, the PO line number, one space, the override flag converted
    ' by BooleanToHPYesNo, and then 42 spaces.
    Dim sendText As New StringBuilder(50)
    With sendText
      .Append(dist) : .Append(thePOPaymentsRecords.POLineNumber)
      .Append(Space(1)) : .Append(BooleanToHPYesNo([override], False))
      .Append(Space(42))

    End With

    Dim query As String = sendText.ToString()
    Const ServerCallInProgressText As String = "POManager.AddPORecord GLD.AP.GENERAL.07.02.01"


    If __ServerCallInProgress = True Then
      'display msgbox
      If DontWaitForServer = True OrElse _IsSearching OrElse _IsProcessing Then
        Return Nothing
      End If
      ServerCallInProgressLogger(ServerCallInProgressText & " waiting for an in-progress server call to complete", False, True)
      While __ServerCallInProgress = True
        Application.DoEvents()
      End While
      ServerCallInProgressLogger(ServerCallInProgressText & " is OK to continue", False, True)
    End If

    __ServerCallInProgress = True
    ServerCallInProgressLogger(ServerCallInProgressText, True, False)
    Try

      Dim serverTask As New ServerTaskInfo("GLD", "AP", "GENERAL")
      _MySocketProxy.SendCommand(serverTask, New ServerCommandInfo(serverTask, C_CMD_PO, C_OPTION_ADD, C_OPTION_RECORD, "N", query))


      ' Each payment becomes its record text, the change flag and 49 spaces. That is one SIZE-long
      ' entry when the record text is PORECSIZE characters (flag 1 + 49 = 50).
      sendText = New StringBuilder
      For Each rec As POPaymentRecord In thePOPaymentsRecords.POPayments
        sendText.Append(rec.Value.AsString(_MySocketProxy.ServerDataType))
        sendText.Append(BooleanToHPYesNo(rec.ChangeFlag, False))
        sendText.Append(Space(49))

      Next
      Dim sendCharBuffer As String = sendText.ToString()

      ' The batch length is the largest multiple of SIZE that does not exceed 8000 characters, so
      ' cutting at it never splits an entry across two sends. For example, SIZE 350 gives 22
      ' entries and 7700 characters. Fifty payments (17500 characters) then go out as 7700, 7700
      ' and 2100 characters, with counts 22, 22 and 6.
      Dim numRecs As Integer = Math.Floor(8000 / POManager.POPaymentRecord.SIZE)
      Dim strLength As Integer = POManager.POPaymentRecord.SIZE * numRecs

      Dim subText As String() = SplitStringIntoFixedSizeStringArray(sendCharBuffer, strLength)
      Dim FinalServerCmd As New ServerCommandInfo

      For Each recBatch As String In subText
        Dim NumberOfRecords As Integer = recBatch.Length / POManager.POPaymentRecord.SIZE
        FinalServerCmd = New ServerCommandInfo(serverTask, C_CMD_PO, C_OPTION_ADD, C_OPTION_ADD, "N", recBatch)
        FinalServerCmd.NumberOfRecords = TELTANORNetBase.CoreRoutines.GetFixedLengthString(NumberOfRecords.ToString(), 4, "0"c, False)
        _MySocketProxy.SendCommand(serverTask, FinalServerCmd)
      Next

      ' The cache is reset, and the handler attached, only after the data sends and just before
      ' the commit. The records read later therefore come from what arrives after this point.
      _SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
      _SCB.ResetRecords()
      _SCB.SuppressStatus = True

      AddHandler _SCB.NotifyReceiveComplete, AddressOf ProcessAddPORecord
      AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

      _AddPORecordResult = Nothing

      _IsProcessing = True
      ' The commit carries a single space as data. Its reply, matched on option C_OPTION_ADD, ends
      ' the wait.
      _MySocketProxy.SendCommand(serverTask, New ServerCommandInfo(serverTask, C_CMD_PO, C_OPTION_ADD, C_OPTION_CHANGE, "N", " "))
      While _IsProcessing = True : Application.DoEvents() : End While


    Catch ex As Exception
    Finally
      __ServerCallInProgress = False
      ServerCallInProgressLogger(ServerCallInProgressText, False, False)
    End Try

    Return _AddPORecordResult
  End Function

  ''' <summary>
  ''' Maps the reply status to a result. The C_OPTION_CHANGE value means success, with a warning
  ''' when more than one record came back. The C_OPTION_DELETE value means failure, with the records
  ''' as errors. The C_OPTION_SEARCH value means success with warning. Any other status, or no
  ''' records at all, leaves the result Nothing.
  ''' </summary>
  Private Shared Sub ProcessAddPORecord(ByVal sender As Object, _
                                         ByRef MH As TELTANORNetBase.TELTANORSocketProxy.MessageHeaderNET, _
                                         ByVal strInfo As String, _
                                         ByVal ServerReqStatus As TELTANORNetBase.TELTANORSocketProxy.ServerRequestStatus)

    Const NotificationString As String = "GLD.AP.GENERAL.07.02"

    If Trim(MH.strTask_App) & "." & _
       Trim(MH.strTask_Module) & "." & _
       Trim(MH.strTask_Task) & "." & _
       MH.strCmd & "." & _
       MH.strOption _
       = NotificationString AndAlso
       (MH.strCmd = C_CMD_PO And
       MH.strOption = C_OPTION_ADD) Then
      Try


        RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessAddPORecord
        RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

        Dim recordArray As String() = _SCB.Records

        If recordArray Is Nothing Then
          _IsProcessing = False
          Exit Sub
        End If

        Select Case MH.strStatus

          Case C_OPTION_CHANGE
            ' Two cached records give success with warning, and the array constructor parses both
            ' as error entries. A single record gives plain success with no entries parsed.
            _AddPORecordResult = New AddPORecordResult(recordArray, True, _
                                                         IIf(recordArray.Length > 1, True, False))

          Case C_OPTION_DELETE
            _AddPORecordResult = New AddPORecordResult(recordArray, False, False)

          Case C_OPTION_SEARCH
            _AddPORecordResult = New AddPORecordResult(recordArray, True, True)

          Case Else
            _IsProcessing = False
            Exit Sub

        End Select

      Catch ex As Exception
      Finally
        _IsProcessing = False
      End Try
    End If
  End Sub

  ''' <summary>
  ''' Uses the same three-stage send as AddPORecord, with option C_OPTION_CHANGE throughout, the
  ''' same input checks and the same header query. ProcessChangePORecord builds the result from the
  ''' commit reply.
  ''' </summary>
  Public Shared Function ChangePORecord(ByVal dist As String, ByVal thePOPaymentsRecords As POManager.POPaymentRecords, _
                                         ByVal balChkWarningFlag As String, ByVal [override] As Boolean) As POManager.ChangePORecordResult

    If thePOPaymentsRecords Is Nothing Then
      Throw New Exception("The PO Payments record is invalid or empty")
    End If

    If thePOPaymentsRecords.PONumber Is Nothing Then
      Throw New Exception("The Purchase Order record is invalid or empty")
    End If

    If thePOPaymentsRecords.POLineNumber Is Nothing Then
      Throw New Exception("PO line number is missing or empty")
    End If

    If thePOPaymentsRecords.POPayments.Length < 1 Then
      Throw New Exception("No PO Payments records(detail lines) found")
    End If

    Dim sendText As New StringBuilder(50)
    With sendText
      .Append(dist) : .Append(thePOPaymentsRecords.POLineNumber)
      .Append(Space(1)) : .Append(BooleanToHPYesNo([override], False))
      .Append(Space(42))
    End With

    Dim query As String = sendText.ToString()
    Dim serverTask As New ServerTaskInfo("GLD", "AP", "GENERAL")

    Const ServerCallInProgressText As String = "POManager.ChangePORecord GLD.AP.GENERAL.07.03.01"


    If __ServerCallInProgress = True Then
      'display msgbox
      If DontWaitForServer = True OrElse _IsSearching OrElse _IsProcessing Then
        Return Nothing
      End If
      ServerCallInProgressLogger(ServerCallInProgressText & " waiting for an in-progress server call to complete", False, True)
      While __ServerCallInProgress = True
        Application.DoEvents()
      End While
      ServerCallInProgressLogger(ServerCallInProgressText & " is OK to continue", False, True)
    End If

    __ServerCallInProgress = True
    ServerCallInProgressLogger(ServerCallInProgressText, True, False)
    Try

      _MySocketProxy.SendCommand(serverTask, New ServerCommandInfo(serverTask, C_CMD_PO, C_OPTION_CHANGE, C_OPTION_RECORD, "N", query))
      ' Payment entries carry the same 50-character tail as in AddPORecord: the change flag, then
      ' 49 spaces.
      sendText = New StringBuilder
      For Each rec As POPaymentRecord In thePOPaymentsRecords.POPayments
        sendText.Append(rec.Value.AsString(_MySocketProxy.ServerDataType))
        sendText.Append(BooleanToHPYesNo(rec.ChangeFlag, False))
        sendText.Append(Space(49))

      Next


      Dim sendCharBuffer As String = sendText.ToString()

      ' Same 8000-character batching as AddPORecord; each batch's count travels in
      ' NumberOfRecords.
      Dim numRecs As Integer = Math.Floor(8000 / POManager.POPaymentRecord.SIZE)
      Dim strLength As Integer = POManager.POPaymentRecord.SIZE * numRecs

      Dim subText As String() = SplitStringIntoFixedSizeStringArray(sendCharBuffer, strLength)
      Dim FinalServerCmd As New ServerCommandInfo

      For Each recBatch As String In subText
        Dim NumberOfRecords As Integer = recBatch.Length / POManager.POPaymentRecord.SIZE
        FinalServerCmd = New ServerCommandInfo(serverTask, C_CMD_PO, C_OPTION_CHANGE, C_OPTION_ADD, "N", recBatch)
        FinalServerCmd.NumberOfRecords = TELTANORNetBase.CoreRoutines.GetFixedLengthString(NumberOfRecords.ToString(), 4, "0"c, False)
        _MySocketProxy.SendCommand(serverTask, FinalServerCmd)
      Next

      _SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
      _SCB.ResetRecords()
      _SCB.SuppressStatus = True


      AddHandler _SCB.NotifyReceiveComplete, AddressOf ProcessChangePORecord
      AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

      _ChangePORecordResult = Nothing

      _IsProcessing = True
      ' The empty commit is sent only after the handler is attached and the cache reset.
      _MySocketProxy.SendCommand(serverTask, _
                                  New ServerCommandInfo(serverTask, C_CMD_PO, C_OPTION_CHANGE, C_OPTION_CHANGE, "N", " "))
      While _IsProcessing = True : Application.DoEvents() : End While

    Catch ex As Exception
    Finally
      __ServerCallInProgress = False
      ServerCallInProgressLogger(ServerCallInProgressText, False, False)
    End Try

    Return _ChangePORecordResult
  End Function
  ''' <summary>
  ''' Same status mapping as ProcessAddPORecord, producing a ChangePORecordResult. It answers only
  ''' the reply with option C_OPTION_CHANGE.
  ''' </summary>
  Private Shared Sub ProcessChangePORecord(ByVal sender As Object, _
                                            ByRef MH As TELTANORNetBase.TELTANORSocketProxy.MessageHeaderNET, _
                                            ByVal strInfo As String, _
                                            ByVal ServerReqStatus As TELTANORNetBase.TELTANORSocketProxy.ServerRequestStatus)

    Const NotificationString As String = "GLD.AP.GENERAL.07.03"

    If Trim(MH.strTask_App) & "." & _
       Trim(MH.strTask_Module) & "." & _
       Trim(MH.strTask_Task) & "." & _
       MH.strCmd & "." & _
       MH.strOption _
       = NotificationString AndAlso _
       (MH.strCmd = C_CMD_PO And _
       MH.strOption = C_OPTION_CHANGE) Then
      Try

        RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessChangePORecord
        RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

        Dim recordArray As String() = _SCB.Records

        If recordArray Is Nothing Then
          _IsProcessing = False
          Exit Sub
        End If

        Select Case MH.strStatus

          Case C_OPTION_CHANGE
            _ChangePORecordResult = New ChangePORecordResult(recordArray, True, _
                                                             IIf(recordArray.Length > 1, True, False))

          Case C_OPTION_DELETE
            _ChangePORecordResult = New ChangePORecordResult(recordArray, False, False)

          Case C_OPTION_SEARCH
            _ChangePORecordResult = New ChangePORecordResult(recordArray, True, True)

          Case Else
            _IsProcessing = False
            Exit Sub

        End Select

      Catch ex As Exception
      Finally
        _IsProcessing = False
      End Try
    End If
  End Sub

  ''' <summary>
  ''' Uses the same three-stage send, with option C_OPTION_DELETE, and the same checks, but carries
  ''' no override flag. The header query is the district, the line number and 44 spaces. Each
  ''' payment entry carries its record number instead of a change flag.
  ''' </summary>
  Public Shared Function DeletePORecord(ByVal dist As String, ByVal thePOPaymentsRecords As POManager.POPaymentRecords _
                                         ) As POManager.DeletePORecordResult

    If thePOPaymentsRecords Is Nothing Then
      Throw New Exception("The PO Payments record is invalid or empty")
    End If

    If thePOPaymentsRecords.PONumber Is Nothing Then
      Throw New Exception("The Purchase Order record is invalid or empty")
    End If

    If thePOPaymentsRecords.POLineNumber Is Nothing Then
      Throw New Exception("PO line number is missing or empty")
    End If

    If thePOPaymentsRecords.POPayments.Length < 1 Then
      Throw New Exception("No PO Payments records(detail lines) found")
    End If

    Dim sendText As New StringBuilder(50)
    With sendText
      .Append(dist) : .Append(thePOPaymentsRecords.POLineNumber)
      .Append(Space(44))

    End With

    Dim query As String = sendText.ToString()
    Dim serverTask As New ServerTaskInfo("GLD", "AP", "GENERAL")

    Const ServerCallInProgressText As String = "POManager.DeletePORecord GLD.AP.GENERAL.07.04.01"


    If __ServerCallInProgress = True Then
      'display msgbox
      If DontWaitForServer = True OrElse _IsSearching OrElse _IsProcessing Then
        Return Nothing
      End If
      ServerCallInProgressLogger(ServerCallInProgressText & " waiting for an in-progress server call to complete", False, True)
      While __ServerCallInProgress = True
        Application.DoEvents()
      End While
      ServerCallInProgressLogger(ServerCallInProgressText & " is OK to continue", False, True)
    End If

    __ServerCallInProgress = True
    ServerCallInProgressLogger(ServerCallInProgressText, True, False)
    Try

      _MySocketProxy.SendCommand(serverTask, New ServerCommandInfo(serverTask, C_CMD_PO, C_OPTION_DELETE, C_OPTION_RECORD, "N", query))
      sendText = New StringBuilder
      For Each rec As POPaymentRecord In thePOPaymentsRecords.POPayments
        sendText.Append(rec.Value.AsString(_MySocketProxy.ServerDataType))
        sendText.Append(Space(1))

        ' Each entry is the record text, one space, the nine-character RecNumber (or nine spaces
        ' when it is Nothing or not numeric), then 40 spaces. That gives 1 + 9 + 40 = 50
        ' characters after the record, with RecNumber where Parse reads it.
        If Not IsNumeric(rec.RecNumber) Then
          sendText.Append(Space(9))
        Else
          sendText.Append(rec.RecNumber)

        End If
        sendText.Append(Space(40))

      Next

      Dim sendCharBuffer As String = sendText.ToString()

      Dim numRecs As Integer = Math.Floor(8000 / POManager.POPaymentRecord.SIZE)
      Dim strLength As Integer = POManager.POPaymentRecord.SIZE * numRecs

      Dim subText As String() = SplitStringIntoFixedSizeStringArray(sendCharBuffer, strLength)
      Dim FinalServerCmd As New ServerCommandInfo

      For Each recBatch As String In subText
        Dim NumberOfRecords As Integer = recBatch.Length / POManager.POPaymentRecord.SIZE
        FinalServerCmd = New ServerCommandInfo(serverTask, C_CMD_PO, C_OPTION_DELETE, C_OPTION_ADD, "N", recBatch)
        FinalServerCmd.NumberOfRecords = TELTANORNetBase.CoreRoutines.GetFixedLengthString(NumberOfRecords.ToString(), 4, "0"c, False)
        _MySocketProxy.SendCommand(serverTask, FinalServerCmd)
      Next

      _SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
      _SCB.ResetRecords()
      _SCB.SuppressStatus = True


      AddHandler _SCB.NotifyReceiveComplete, AddressOf ProcessDeletePORecord
      AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

      _DeletePORecordResult = Nothing

      _IsProcessing = True
      _MySocketProxy.SendCommand(serverTask, _
                                  New ServerCommandInfo(serverTask, C_CMD_PO, C_OPTION_DELETE, C_OPTION_CHANGE, "N", " "))
      While _IsProcessing = True : Application.DoEvents() : End While

    Catch ex As Exception
    Finally
      __ServerCallInProgress = False
      ServerCallInProgressLogger(ServerCallInProgressText, False, False)
    End Try

    Return _DeletePORecordResult
  End Function
  ''' <summary>
  ''' Same mapping as the add handler, with one difference on failure: an empty first record is
  ''' replaced by strInfo, so the message delivered with the notification becomes the error text. If
  ''' strInfo is shorter than 86 characters, that entry takes the line "0" fallback form.
  ''' </summary>
  Private Shared Sub ProcessDeletePORecord(ByVal sender As Object, _
                                            ByRef MH As TELTANORNetBase.TELTANORSocketProxy.MessageHeaderNET, _
                                            ByVal strInfo As String, _
                                            ByVal ServerReqStatus As TELTANORNetBase.TELTANORSocketProxy.ServerRequestStatus)

    Const NotificationString As String = "GLD.AP.GENERAL.07.04"

    If Trim(MH.strTask_App) & "." & _
       Trim(MH.strTask_Module) & "." & _
       Trim(MH.strTask_Task) & "." & _
       MH.strCmd & "." & _
       MH.strOption _
       = NotificationString AndAlso
       (MH.strCmd = C_CMD_PO And
       MH.strOption = C_OPTION_DELETE) Then
      Try

        RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessDeletePORecord
        RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

        Dim recordArray As String() = _SCB.Records

        If recordArray Is Nothing Then
          _IsProcessing = False
          Exit Sub
        End If

        Select Case MH.strStatus

          Case C_OPTION_CHANGE
            _DeletePORecordResult = New DeletePORecordResult(recordArray, True, _
                                                             IIf(recordArray.Length > 1, True, False))

          Case C_OPTION_DELETE

            If recordArray(0) Is Nothing Then

              recordArray(0) = strInfo

            End If

            _DeletePORecordResult = New DeletePORecordResult(recordArray, False, False)

          Case C_OPTION_SEARCH
            _DeletePORecordResult = New DeletePORecordResult(recordArray, True, True)

          Case Else
            _IsProcessing = False
            Exit Sub

        End Select

      Catch ex As Exception
      Finally
        _IsProcessing = False
      End Try
    End If
  End Sub

  Public Sub New()
  End Sub


  ''' <summary>
  ''' Result of GetPOReqHeaderRecord. It is reset to Nothing before each request, so a timeout or an
  ''' empty reply returns Nothing.
  ''' </summary>
  Private Shared _GetPOReqHeaderRecordResult As POManager.POReqHeaderRecord

  ''' <summary>
  ''' Sends a search with option C_OPTION_SEARCH and sub-option "00" on SearchSocket and waits for
  ''' ProcessGetPOReqHeaderRecord. Unlike GetPOPaymentRecord, it returns Nothing rather than a
  ''' preset result while another manager call is waiting.
  ''' </summary>
  Public Shared Function GetPOReqHeaderRecord(ByRef SearchSocket As TELTANORNetBase.TELTANORSocketProxy, _
                                              ByVal Spec As POManager.POReqHeaderRecordRequestParms) As POManager.POReqHeaderRecord

    Dim query As String = Spec.ToString
    Const ServerCallInProgressText As String = "POManager.GetPOReqHeaderRecord GLD.AP.GENERAL.07.05.00"

    If __ServerCallInProgress = True Then
      'display msgbox
      If DontWaitForServer = True OrElse _IsSearching OrElse _IsProcessing Then
        Return Nothing
      End If
      ServerCallInProgressLogger(ServerCallInProgressText & " waiting for an in-progress server call to complete", False, True)
      While __ServerCallInProgress = True
        Application.DoEvents()
      End While
      ServerCallInProgressLogger(ServerCallInProgressText & " is OK to continue", False, True)
    End If

    __ServerCallInProgress = True
    ServerCallInProgressLogger(ServerCallInProgressText, True, False)
    Try

      _SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
      _SCB.ResetRecords()
      _SCB.SuppressStatus = True

      AddHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetPOReqHeaderRecord
      AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

      _IsProcessing = True
      _GetPOReqHeaderRecordResult = Nothing

      Dim serverTask As New ServerTaskInfo("GLD", "AP", "GENERAL")
      SearchSocket.SendCommand(serverTask, New ServerCommandInfo(serverTask, C_CMD_PO, C_OPTION_SEARCH, "00", "N", query))
      While _IsProcessing = True
        Application.DoEvents()
      End While

    Catch ex As Exception
    Finally
      __ServerCallInProgress = False
      ServerCallInProgressLogger(ServerCallInProgressText, False, False)
    End Try

    Return _GetPOReqHeaderRecordResult
  End Function
  ''' <summary>
  ''' Keeps only the first entry that SplitRecords gives at POReqHeaderRecord.SIZE; any further
  ''' headers in the reply are dropped. An empty cache, or a Nothing first element, ends the wait
  ''' with the result still Nothing.
  ''' </summary>
  Friend Shared Sub ProcessGetPOReqHeaderRecord(ByVal sender As Object, _
                                                ByRef MH As TELTANORNetBase.TELTANORSocketProxy.MessageHeaderNET, _
                                                ByVal strInfo As String, _
                                                ByVal ServerReqStatus As TELTANORNetBase.TELTANORSocketProxy.ServerRequestStatus)

    Const NotificationString As String = "GLD.AP.GENERAL.07.05"

    If Trim(MH.strTask_App) & "." & _
       Trim(MH.strTask_Module) & "." & _
       Trim(MH.strTask_Task) & "." & _
       MH.strCmd & "." & _
       MH.strOption _
       = NotificationString AndAlso
       (MH.strCmd = C_CMD_PO And
       MH.strOption = C_OPTION_SEARCH) Then
      RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetPOReqHeaderRecord
      RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

      Dim recordArray As String() = _SCB.Records
      If recordArray Is Nothing OrElse recordArray(LBound(recordArray)) Is Nothing Then
        _IsProcessing = False
        Exit Sub
      End If

      _GetPOReqHeaderRecordResult = POManager.POReqHeaderRecord.Parse(SplitRecords(recordArray, POManager.POReqHeaderRecord.SIZE, False)(0))
      _IsProcessing = False
    End If
  End Sub

  ''' <summary>
  ''' Attached alongside every request, so any timeout detaches all five reply handlers and itself,
  ''' then clears both flags to end whichever wait loop is running. The caller then returns its
  ''' result field as it stands: Nothing for the add, change, delete and header calls, and the
  ''' preset result with no payments for GetPOPaymentRecord.
  ''' </summary>
  Private Shared Sub HandleTimeout(ByVal sender As Object)
    Try : RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetPOReqHeaderRecord : Catch ex As Exception : End Try
    Try : RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetPOPaymentRecord : Catch ex As Exception : End Try
    Try : RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessAddPORecord : Catch ex As Exception : End Try
    Try : RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessChangePORecord : Catch ex As Exception : End Try
    Try : RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessDeletePORecord : Catch ex As Exception : End Try
    Try : RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout : Catch ex As Exception : End Try

    _IsSearching = False
    _IsProcessing = False
  End Sub

  ''' <summary>
  ''' Wraps one PO_REQ_HEADER read from a search reply. SIZE comes from the server data type in the
  ''' shared constructor, so _MySocketProxy must exist before this type is first used.
  ''' </summary>
  Public NotInheritable Class POReqHeaderRecord
    Public Shared ReadOnly SIZE As Integer
    ''' <summary>
    ''' Status of a cancelled purchase order, which takes no payments.
    ''' </summary>
    Public Const POR_STATUS_CANCELLED As String = "C"
    Shared Sub New()
      SIZE = TELTANORSystem.Databases.GLDSYS.PO_REQ_HEADER.GetSize(_MySocketProxy.ServerDataType)
    End Sub
    Public Sub New()
      Me.Value = New PO_REQ_HEADER(Nothing)
    End Sub
    Private _value As PO_REQ_HEADER
    Public Property Value() As PO_REQ_HEADER
      Get
        Return _value
      End Get
      Set(ByVal value As PO_REQ_HEADER)
        _value = value
      End Set
    End Property
    ''' <summary>
    ''' Reads the first SIZE characters. A shorter string makes Substring throw, which is swallowed,
    ''' and the returned record keeps the empty PO_REQ_HEADER from the constructor.
    ''' </summary>
    Public Shared Function Parse(ByVal theString As String) As POReqHeaderRecord
      Dim headerRecord As New POReqHeaderRecord
      Try
        With headerRecord
          .Value = .Value.FromString(theString.Substring(0, SIZE), _MySocketProxy.ServerDataType)

        End With
      Catch ex As Exception
      End Try
      Return headerRecord
    End Function
  End Class

  ''' <summary>
  ''' Query for GetPOReqHeaderRecord: district, year and PO number. SIZE only sets the builder's
  ''' starting capacity; ToString produces 2 + 2 + 6 = 10 characters.
  ''' </summary>
  Public NotInheritable Class POReqHeaderRecordRequestParms


    Private _district As String
    Private _year As String
    Private _poNumber As String

    Public Shared ReadOnly SIZE As Integer = 14


    Private Sub New()

    End Sub

    Public Sub New(ByVal dist As String, ByVal year As String, ByVal poNumber As String)

      Me._district = dist
      Me._year = year
      Me._poNumber = poNumber

    End Sub

    ''' <summary>
    ''' Same fitting rules as the payment query, but with no line number. A blank PO number becomes
    ''' six spaces.
    ''' </summary>
    Public Overrides Function ToString() As String
      Dim aString As New StringBuilder(POReqHeaderRecordRequestParms.SIZE)

      With aString

        .Append(TELTANORNetBase.CoreRoutines.GetFixedLengthString(Me.District, 2, "0"c, False))
        .Append(TELTANORNetBase.CoreRoutines.GetFixedLengthString(Me.Year, 2, "0"c, False))

        If String.IsNullOrEmpty(Trim(Me.PONumber)) Then
          .Append(Space(6))
        Else
          .Append(TELTANORNetBase.CoreRoutines.GetFixedLengthString(Me.PONumber, 6, "0"c, False))
        End If

      End With

      Return aString.ToString()

    End Function

    Public ReadOnly Property District() As String
      Get
        Return _district
      End Get
    End Property

    Public ReadOnly Property PONumber() As String
      Get
        Return _poNumber
      End Get
    End Property

    Public ReadOnly Property Year() As String
      Get
        Return _year
      End Get
    End Property
  End Class
End Class
