' Checks a batch of account line items against budget balances in one remote call, then turns the
' replies into per-line errors and warnings. GetMassValidations merges lines that share an account
' class into one request line and sends the request. It checks that the reply matches the request
' line for line, copies the reply fields back onto each original line and passes the result to
' ValidateAccountValidations. That method fills the Errors collection and raises events, so a host
' can show status, tag rows and grant an override. The last request object is kept in _ACSB, which
' GetLineBalances reads, so balances are only returned after GetMassValidations has built a
' request.
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TeltanorNetShared
Imports CybeLia.GlobalServerCalls

Public Class AccountsBulkValidation

#Region " Public Events "

  Public Event DisplayStatus(ByVal msg As String)
  ''' <summary>
  ''' Raised ByRef with _IsOverrideMode itself, so a handler that sets the argument to True switches
  ''' this object into override mode.
  ''' </summary>
  Public Event OverrideRequired(ByRef IsOverrideMode As Boolean)
  ''' <summary>
  ''' tagval is Nothing to clear a row's tag, "W" for a warning or "E" for an error.
  ''' </summary>
  Public Event SetRowTag(ByVal LineNo As String, ByVal tagval As String)
#End Region

#Region " Control Variables "

  Private _IsOverrideMode As Boolean
  Private _ProgramName As String
  ''' <summary>
  ''' Holds ValidationError objects added by AddValidationError and is cleared at the start of every
  ''' run.
  ''' </summary>
  Private _colErrors As Collection

#End Region

#Region " Properties "

  Public ReadOnly Property Errors As Collection
    Get
      Return _colErrors
    End Get
  End Property

#End Region

#Region " Constructor "

  Public Sub New(ByVal ProgramName As String, Optional ByVal IsOverrideMode As Boolean = False)
    Try
      _ProgramName = ProgramName
      _IsOverrideMode = IsOverrideMode
      ' The clearing call also creates the collection, so Errors is not Nothing before the first
      ' validation.
      AddValidationError("", "", "", True)
    Catch ex As Exception

    End Try
  End Sub

#End Region

#Region " Bulk Validation "

  ''' <summary>
  ''' Returns False on empty input, a failed or mismatched service reply, or any exception. It
  ''' returns True once the validation scan finishes, even if hard errors were recorded, so callers
  ''' must inspect Errors for IsHardError entries. Response fields are written into the objects held
  ''' by sl itself.
  ''' </summary>
  Public Function GetMassValidations(ByRef sl As SortedList(Of String, ACSBALCHK_CONTROL_LineItem), budgetType As String) As Boolean
    ' Maps the first line of each merged class to its original Amount, so the Finally block can
    ' undo the summing.
    Dim origAmounts As New Dictionary(Of ACSBALCHK_CONTROL_LineItem, String)
    Try
      AddValidationError("", "", "", True)

      If sl Is Nothing OrElse sl.Count = 0 Then
        Return False
      End If

      'Condense common account classes down to 1 entry
      Dim currentClass As String = ""
      Dim c As Integer
      Dim slCondense As New SortedList(Of String, ACSBALCHK_CONTROL_LineItem)
      For Each kv As KeyValuePair(Of String, ACSBALCHK_CONTROL_LineItem) In sl
        If kv.Value Is Nothing Then
        ElseIf Not slCondense.ContainsKey(kv.Value.AcctClass) Then
          slCondense.Add(kv.Value.AcctClass, kv.Value)
          currentClass = kv.Value.AcctClass
          c += 1
        Else
          ' Lines sharing an account class are summed into one request line, and unparseable
          ' amounts count as 0. For example, "10.50" and "4.25" give "14.75". The first line
          ' object of the class is stored as is, so its Amount in sl holds the sum until this
          ' call ends, when its own value is put back.
          Dim t1, t2, t3 As Decimal
          ' The original amount is saved only the first time a class gets a second line, before
          ' any sum overwrites it.
          If Not origAmounts.ContainsKey(slCondense(kv.Value.AcctClass)) Then origAmounts.Add(slCondense(kv.Value.AcctClass), slCondense(kv.Value.AcctClass).Amount)
          Decimal.TryParse(slCondense(kv.Value.AcctClass).Amount, t1)
          Decimal.TryParse(kv.Value.Amount, t2)
          t3 = t1 + t2
          slCondense(kv.Value.AcctClass).Amount = t3.ToString
        End If
      Next

      Dim ACSBInput As New ACSBALCHK_CONTROL
      Dim ACSBOutput As New ACSBALCHK_CONTROL
      Dim hdr As New ACSBALCHK_CONTROL_Header
      ' slCondense never holds Nothing, so this array is filled completely and its length becomes
      ' the header's RecordCount.
      Dim items(slCondense.Count - 1) As ACSBALCHK_CONTROL_LineItem
      Dim itemsIndex As Integer = 0
      Dim year As String = GetFullYear(TELTANORClass.UserYear)
      Dim district As String = TELTANORClass.UserDiNo


      'Put the sortedlist into a d/c appropr object model
      _ACSB = ACSBInput
      For Each kv As KeyValuePair(Of String, ACSBALCHK_CONTROL_LineItem) In slCondense
        If kv.Value Is Nothing Then
        Else
          items(itemsIndex) = kv.Value
          itemsIndex += 1
        End If
      Next
      ACSBInput.LineItems = items

      hdr.DistrictNo = district
      hdr.YearNo = year

      hdr.ProgramName = _ProgramName
      hdr.BudgetType = budgetType
      hdr.RecordCount = ACSBInput.LineItems.Length.ToString
      ACSBInput.Header = hdr

      'Call to ACSBAL service
      _ACSB = ACSBInput
      ' The condensed request is sent through the shared socket proxy; a Nothing result is treated
      ' as a failed call.
      ACSBOutput = GetACSBALCHK_CONTROL(EntryPoint._MySocketProxy, ACSBInput)

      'Results are now available in 'ACSBOutput'
      If ACSBOutput Is Nothing Then
        RaiseEvent DisplayStatus("Could not perform bulk validation")
        Return False
      End If

      If ACSBOutput.LineItems Is Nothing OrElse ACSBInput.LineItems.Length <> ACSBOutput.LineItems.Length Then
        RaiseEvent DisplayStatus("Bulk validation accounts count and results count are different")
        Return False
      End If

      'Validate the base informatuion of accounts input and results being the same
      For i = 0 To ACSBInput.LineItems.Length - 1
        ' The service must return lines in request order with the same leading 84 characters, or
        ' the replies could be matched to the wrong class.
        If Mid(ACSBInput.LineItems(i).AsString, 1, 84) <> Mid(ACSBOutput.LineItems(i).AsString, 1, 84) Then
          RaiseEvent DisplayStatus("Bulk validation accounts sequence and results sequence are different")
          Return False
        End If
      Next

      ' A non-blank result error message from the service call stops the run before any original
      ' line is updated.
      If Trim(_GetACSBALCHK_CONTROLResultErrorMsg) <> "" Then
        RaiseEvent DisplayStatus(_GetACSBALCHK_CONTROLResultErrorMsg)
        Return False
      End If

      ACSBInput.LineItems = ACSBOutput.LineItems
      _ACSB = ACSBInput

      'Now just add the appropriate elements of the ACSBOutput to the elements of the 'ACSBInput' SOE.
      Dim currentIndex As Integer = -1
      currentClass = ""
      ' This array is indexed in sl order. Nothing entries in sl do not advance itemsIndex, so
      ' those slots are left at the end as Nothing.
      items = New ACSBALCHK_CONTROL_LineItem(sl.Count - 1) {}
      itemsIndex = -1
      For Each kv As KeyValuePair(Of String, ACSBALCHK_CONTROL_LineItem) In sl
        If kv.Value Is Nothing Then
        Else
          itemsIndex += 1
          Dim key As String = kv.Value.AcctClass
          ' Only the class of the previous non-Nothing line is remembered. For keys ordered A1,
          ' A2, B1, A2 reuses A1's reply index, while B1 searches the reply again.
          If currentClass = key Then
            kv.Value.ResponseAccountBalance = ACSBOutput.LineItems(currentIndex).ResponseAccountBalance
            kv.Value.ResponseCheckStatus = ACSBOutput.LineItems(currentIndex).ResponseCheckStatus
            kv.Value.ResponseErrorCode = ACSBOutput.LineItems(currentIndex).ResponseErrorCode
            kv.Value.ResponseErrorFlag = ACSBOutput.LineItems(currentIndex).ResponseErrorFlag
            kv.Value.ResponseFieldNo = ACSBOutput.LineItems(currentIndex).ResponseFieldNo
            kv.Value.ResponseOverdrawnAmount = ACSBOutput.LineItems(currentIndex).ResponseOverdrawnAmount
            items(itemsIndex) = kv.Value
          Else
            currentClass = key
            ' The reply is searched by AcctClass, not by position, because the reply has one entry
            ' per class while sl may have several lines per class.
            For i = 0 To ACSBOutput.LineItems.Length
              If ACSBOutput.LineItems(i).AcctClass = key Then
                currentIndex = i
                kv.Value.ResponseAccountBalance = ACSBOutput.LineItems(i).ResponseAccountBalance
                kv.Value.ResponseCheckStatus = ACSBOutput.LineItems(i).ResponseCheckStatus
                kv.Value.ResponseErrorCode = ACSBOutput.LineItems(i).ResponseErrorCode
                kv.Value.ResponseErrorFlag = ACSBOutput.LineItems(i).ResponseErrorFlag
                kv.Value.ResponseFieldNo = ACSBOutput.LineItems(i).ResponseFieldNo
                kv.Value.ResponseOverdrawnAmount = ACSBOutput.LineItems(i).ResponseOverdrawnAmount
                items(itemsIndex) = kv.Value
                Exit For
              End If
            Next
          End If
        End If
      Next
      ACSBInput.LineItems = items

      _ACSB = ACSBInput
      ' The Finally block runs after this call returns, so the first line of each merged class
      ' still holds the summed amount during validation.
      Return ValidateAccountValidations(ACSBInput)

    Catch ex As Exception
      Return False
    Finally
      ' Restores each merged class's first line to its own amount, also on early returns and
      ' exceptions.
      For Each kvAmt As KeyValuePair(Of ACSBALCHK_CONTROL_LineItem, String) In origAmounts
        kvAmt.Key.Amount = kvAmt.Value
      Next
    End Try
  End Function

  ''' <summary>
  ''' Returns True after a completed scan whether or not errors were found; False only when an
  ''' exception occurs, for example from CInt on a non-numeric LineNo.
  ''' </summary>
  Private Function ValidateAccountValidations(ByVal ACSB As ACSBALCHK_CONTROL) As Boolean
    Try

      Dim line As ACSBALCHK_CONTROL_LineItem = Nothing
      Dim title As String = ""
      Dim msg As String = ""
      Dim bYesNo, bHardError As Boolean
      ' The loop lets Continue While rescan every line after an override is granted, and lets Exit
      ' While stop at the first hard budget error. The Exit While after the For ends a normal
      ' single pass.
      While True
        With ACSB
          For i = 0 To ACSB.LineItems.Length - 1

            title = ""
            msg = ""

            line = .LineItems(i)
            If line Is Nothing Then
            Else
              With line
                ' Clears the row's tag first, so a row that now passes loses any tag from an
                ' earlier run.
                RaiseEvent SetRowTag(line.LineNo, Nothing)
                ' A non-"00" error code and a non-"0000" error flag both record the account
                ' message as a hard error. Both can still be followed by a budget check message
                ' for the same line.
                If .ResponseErrorCode <> "00" Then
                  line.GetAccountErrorMessage(objDistrict, title, msg)
                  AddValidationError(GetFixedLengthString(CInt(line.LineNo) + 1, 4, "0"c, False), msg, title, False, True)
                ElseIf .ResponseErrorFlag <> "0000" Then
                  line.GetAccountErrorMessage(objDistrict, title, msg)
                  AddValidationError(GetFixedLengthString(CInt(line.LineNo) + 1, 4, "0"c, False), msg, title, False, True)
                End If

                Dim tagOpen As String = "Line " & (CInt(line.LineNo) + 1) & ": "
                If Trim(.ResponseCheckStatus) <> "" AndAlso .ResponseCheckStatus <> "OK" Then
                  line.GetBudgetCheckMessage(objDistrict, msg, bYesNo, bHardError)
                  Dim clsfndmsg As String = ""
                  If bYesNo = True Then
                    'This should generate a warning notification
                    title = "Warning"
                    ' Sentences are joined on one line; "Low balance." + CrLf + "Check" becomes
                    ' "Low balance. Check.  ", and the trailing spaces are trimmed when it is
                    ' added.
                    clsfndmsg = Replace(msg.Trim.TrimEnd("."c), vbCrLf, ". ") & ".  "
                    AddValidationError(GetFixedLengthString(CInt(line.LineNo) + 1, 4, "0"c, False), Trim(clsfndmsg), title, False, False)
                    RaiseEvent SetRowTag(line.LineNo, "W")
                  ElseIf bHardError = True Then
                    'This should generate a required Override if not already in Override mode
                    title = "Error"
                    Select Case .ResponseCheckStatus
                      Case "SE"
                        If _IsOverrideMode = False Then
                          clsfndmsg = msg
                          RaiseEvent DisplayStatus(tagOpen & clsfndmsg)

                          ' Moves each "-$" amount onto its own line; "$ 100 -$ 50" shows as "$100
                          ' " then "-$50" on the next line.
                          Dim r = MessageBox.Show(
                            Replace(Replace(msg, "$ ", "$"), "-$", vbCrLf & "-$") & vbCrLf & vbCrLf &
                            "To authorize this transaction, use the override password for your district.  ",
                            "Budget check error - Requires Override Password",
                            MessageBoxButtons.OKCancel, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1,
                            "Enter the override password", "Yes")
                          Select Case r
                            Case DialogResult.OK
                              ' If the handler turns override mode on, the errors are cleared and
                              ' the scan restarts from line one, where "SE" lines now become
                              ' warnings.
                              RaiseEvent OverrideRequired(_IsOverrideMode)
                              If _IsOverrideMode = True Then
                                AddValidationError("", "", "", True)
                                Continue While
                              End If
                            Case DialogResult.Cancel
                              clsfndmsg = msg
                              title = "Error - Override password required"
                          End Select

                          ' Reached on Cancel, or on OK when no override was granted; in the
                          ' latter case the title stays "Error" and the message is the budget
                          ' check message.
                          AddValidationError(GetFixedLengthString(CInt(line.LineNo) + 1, 4, "0"c, False), clsfndmsg, title, False, True)
                          RaiseEvent SetRowTag(line.LineNo, "E")
                          Exit While
                        Else
                          'Budget validations are just warnings
                          title = "Warning"
                          ' In override mode an "SE" status is only a warning, and the scan
                          ' continues with the next line.
                          clsfndmsg = msg
                          AddValidationError(GetFixedLengthString(CInt(line.LineNo) + 1, 4, "0"c, False), Trim(clsfndmsg), title, False, False)
                          RaiseEvent SetRowTag(line.LineNo, "W")
                          RaiseEvent DisplayStatus(tagOpen & clsfndmsg)
                        End If

                        'If this is an override mode and we have already generated a error
                        'one more time through the loop may be required to set the error message
                        'so we will leave this in the loop so we can catch errors on a 2nd call
                        'through the loop
                      Case Else
                        'this is an error condition for something besides an budget error
                        Dim statusMsg As String = "Budget Check Status code = " & .ResponseCheckStatus
                        ' Only "BE" and "LE" get an explanation; any other status code is reported
                        ' by its code alone.
                        If .ResponseCheckStatus = "BE" Then
                          statusMsg &= ": insufficient funds on BB summary record."
                        ElseIf .ResponseCheckStatus = "LE" Then
                          statusMsg &= ": lockout found for acct class - cannot post"
                        End If
                        clsfndmsg = Replace(msg, "$ ", "$")
                        AddValidationError(GetFixedLengthString(CInt(line.LineNo) + 1, 4, "0"c, False), statusMsg & vbCrLf & clsfndmsg, title, False, True)
                        RaiseEvent SetRowTag(line.LineNo, "E")
                        RaiseEvent DisplayStatus(tagOpen & clsfndmsg)
                        ' Any non-"SE" hard error ends the scan, so later lines are not checked or
                        ' tagged.
                        Exit While
                    End Select
                  End If

                End If
              End With
            End If
          Next

        End With
        Exit While
      End While
      ' Hard errors stop the scan but still return True; callers learn of them only through
      ' Errors.
      Return True

    Catch ex As Exception
      Return False
    End Try
  End Function

  ''' <summary>
  ''' Used both to add an entry and, with bClear and an empty msg, only to reset the collection.
  ''' </summary>
  Private Sub AddValidationError(Optional LineNo As String = "", Optional msg As String = "", Optional title As String = "", Optional bClear As Boolean = False, Optional IsHardError As Boolean = False)
    Try
      If _colErrors Is Nothing Then _colErrors = New Collection
      If bClear = True Then _colErrors.Clear()

      ' An empty message adds nothing, which lets the clearing calls pass empty strings.
      If msg = "" Then
        Return
      End If

      Dim ve As New ValidationError
      With ve
        .LineNo = LineNo
        .Msg = msg
        .Title = title
        .IsHardError = IsHardError
      End With
      _colErrors.Add(ve)
    Catch ex As Exception

    End Try
  End Sub

  ''' <summary>
  ''' Set several times in GetMassValidations; it ends up holding the request whose line items are
  ''' the original lines in sl order with reply fields copied in.
  ''' </summary>
  Private _ACSB As ACSBALCHK_CONTROL

  ''' <summary>
  ''' Returns the last request's lines keyed by LineNo. An exception, such as when no request was
  ''' built yet or LineNo keys repeat, is swallowed, and the list holds whatever was added before
  ''' it.
  ''' </summary>
  Public Function GetLineBalances() As SortedList(Of String, ACSBALCHK_CONTROL_LineItem)
    Dim ret As New SortedList(Of String, ACSBALCHK_CONTROL_LineItem)
    Try

      Dim ACSB As New ACSBALCHK_CONTROL

      With _ACSB
        ACSB.Header = .Header
        For Each cls As ACSBALCHK_CONTROL_LineItem In .LineItems
          ret.Add(cls.LineNo, cls)
        Next
      End With
    Catch ex As Exception
    End Try
    Return ret
  End Function

#End Region

End Class
