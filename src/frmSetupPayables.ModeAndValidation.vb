' Handles the payables entry form's modes, clearing, status messages, field formatting, the
' override password and pre-save validation. SetFormMode decides which fields, grid columns and
' toolbar or menu items are usable from the mode, the user's security and write access, then shows
' the mode on the status strip. ValidateData checks the entry field by field, in order. On the
' first failure it shows a status message, sets the matching _focus flag for that field and
' returns False. Its last steps are a server-side account class check and a budget check. A budget
' error can ask for the override password and then rerun the budget check from the SaveKluge
' label.
Imports CybeLia.modGlobal
Imports QSSNETBase
Imports QSSNETControls
Imports QSSNETPOReqLookup
Imports QSSNETShared
Imports QSSNETWCFServicesWrapper
Imports TELTANORSharedUIControls
Imports TELTANORSystem
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.Databases
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.QSSNETBase.AccountClassValidator
Imports TELTANORSystem.TELTANORNetBase.Enumerations
Imports TELTANORSystem.TELTANORNetBase.TELTANORClass
Imports TELTANORSystem.TELTANORNetBase.TELTANORGlobal
Imports TELTANORSystem.TELTANORNetBase.ServerStatus
Imports TELTANORSystem.TELTANORNetBase.UserFileCodes
Imports TELTANORSystem.Rest
Imports QSSNETAPRestWrappers

Partial Public Class frmSetupPayables
  Inherits System.Windows.Forms.Form
  Implements IDataForm



  ''' <summary>
  ''' Sets the form icon and pairs each menu item with its toolbar button and image through
  ''' SetupMenuAndButtonAuto, so both share one icon.
  ''' </summary>
  Private Sub SetupIcons()
    'Set the icon for this form
    Icon = GetTELTANORIcon("icoQSSACCOUNTSPAYABLE24")
    SetupMenuAndButtonAuto(ChangeMenuItem, _
                          tsbChange, "icoUP24", Nothing, Nothing)
    SetupMenuAndButtonAuto(InspectMenuItem, tsbInspect, "icoSEARCH224", Nothing, Nothing)
    SetupMenuAndButtonAuto(SaveAndReturnMenuItem, tsbSaveandReturn, "icoRETURN24", Nothing, Nothing)
    SetupMenuAndButtonAuto(SaveAndStayMenuItem, tsbSaveandStay, "icoFLOPPY24", Nothing, Nothing)
    SetupMenuAndButtonAuto(DeleteRecordMenuItem, _
                           tsbDelete, "icoDELETE24", Nothing, Nothing)
    SetupMenuAndButtonAuto(ExitMenuItem, tsbExit, "icoKILLAPP24", Nothing, Nothing)
    SetupMenuAndButtonAuto(PrintScreenMenuItem, _
                         tsbPrintScreen, "icoPRINTSCREEN24", Nothing, Nothing)
    SetupMenuAndButtonAuto(tsmGridOutput, tsbGridOutput, "icoTABLE24", Nothing, Nothing)
    SetupMenuAndButtonAuto(tsmInstaprint, tsbInstaprint, "icoWRITE24", Nothing, Nothing)
    SetupMenuAndButtonAuto(FirstRecordMenuItem, tsbFirst, _
                           "icoFIRST24", Nothing, Nothing)
    SetupMenuAndButtonAuto(PreviousRecordMenuItem, tsbPrevious, "icoPREVIOUS24", Nothing, Nothing)
    SetupMenuAndButtonAuto(NextRecordMenuItem, tsbNext, _
                           "icoNEXT24", Nothing, Nothing)
    SetupMenuAndButtonAuto(LastRecordMenuItem, tsbLast, "icoLAST24", Nothing, Nothing)
    SetupMenuAndButtonAuto(tsmAttachments, tsbAttachments, "icoFOLDER24", Nothing, Nothing)


    ' The stop-lookup buttons have no paired menu item, so their tooltip and image are set
    ' directly; both use the same alarm icon.
    tsbStopVendorLookup.ToolTipText = "Stop Vendor Lookup"
    tsbStopVendorLookup.Image = GetTELTANORIcon("icoALARM24").ToBitmap
    tsbStopAccountLookup.ToolTipText = "Stop Account Lookup"
    tsbStopAccountLookup.Image = GetTELTANORIcon("icoALARM24").ToBitmap

    cmsMessagePanel_Clear.Image = GetTELTANORIcon("icoERASE16").ToBitmap
    cmsMessagePanel_Copy.Image = GetTELTANORIcon("icoCOPY116").ToBitmap
  End Sub
  ''' <summary>
  ''' Parameterless interface overload that reapplies the form's current Mode.
  ''' </summary>
  Private Sub SetFormMode() Implements IDataForm.SetFormMode
    SetFormMode(Mode)
  End Sub
  ''' <summary>
  ''' Sets editability and enabled state for the given mode, then shows the mode text. In new-record
  ''' mode the block at the end then overrides the number field and the Change and Inspect buttons
  ''' according to the autonumber setting.
  ''' </summary>
  Private Sub SetFormMode(theMode As DATA_FORM_MODE) Implements IDataForm.SetFormMode
    ' CBool turns any nonzero enum value into True, so every mode except the zero-valued one
    ' counts as editable here.
    Dim bIsChangeMode As Boolean = CBool(theMode)
    lblAuditInfo.Visible = True
    'Enable or disable the navigation buttons.
    EnableDisableNavigation(Mode <> DATA_FORM_MODE.NEW_RECORD_MODE)
    ' The fiscal year selector is enabled only while Mode is new-record and the user's security
    ' allows changing the fiscal year.
    tcbFY.Enabled = ((Mode = DATA_FORM_MODE.NEW_RECORD_MODE) And _
       UserSecurityManager.USERSEC_PCL010.AllowFiscalYearChange)


    ' The payables number is the record key, so it can be typed only while adding; the new-record
    ' block below can lock it again when autonumbering is on.
    qtbPayablesNumber.Editable = (theMode = DATA_FORM_MODE.NEW_RECORD_MODE)
    qtbPayablesNumber.TabStop = True
    qtbDescription.Editable = bIsChangeMode
    txtPONumber.Editable = bIsChangeMode
    UcVendorDisplay1.Editable = bIsChangeMode
    qdpInvoiceDate.Editable = bIsChangeMode
    qlAddingInYear.Visible = (theMode = DATA_FORM_MODE.NEW_RECORD_MODE)

    'Enable or disable the QGrid.
    If _mode = DATA_FORM_MODE.REGULAR_MODE Then
      ' In regular mode the visibility of the first grid column also sets whether the grid is
      ' editable. It needs change mode, permission to change account amounts, no inspect-only
      ' restriction, and both application and node writable.
      qgPV.Columns(0).Visible = bIsChangeMode _
         And UserSecurityManager.USERSEC_PCL010.CanChangeAcctAmt _
         And Not UserSecurityManager.USERSEC_PCL010.IsInspectOnly _
         And ApplicationWritable _
         And NodeWritable
      qgPV.Editable = qgPV.Columns(0).Visible
      qgPV.Columns("colPayment").ReadOnly = Not (bIsChangeMode _
         And UserSecurityManager.USERSEC_PCL010.CanChangeAcctAmt _
         And Not UserSecurityManager.USERSEC_PCL010.IsInspectOnly _
         And ApplicationWritable _
         And NodeWritable)
    ElseIf Mode = DATA_FORM_MODE.NEW_RECORD_MODE Then
      ' A new record always gets an editable grid whatever the security settings. The label names
      ' the fiscal year the payable will be added in.
      qlAddingInYear.Text = $"Establishing a Payable in year {GetFullYear(EntryPoint._mainForm.currFY)}"
      qgPV.Columns(0).Visible = True
      qgPV.Editable = True
      qgPV.Columns("colPayment").ReadOnly = False
    Else
      ' In any other mode the grid is read-only and its first column is hidden.
      qgPV.Columns(0).Visible = False
      qgPV.Editable = False
      qgPV.Columns("colPayment").ReadOnly = True
    End If
    'Toolbar Save & Return button
    tsbSaveandReturn.Enabled = bIsChangeMode
    'Menu Save & Return button
    SaveAndReturnMenuItem.Enabled = bIsChangeMode
    'Toolbar Save button
    tsbSaveandStay.Enabled = bIsChangeMode
    'Menu Save button
    SaveAndStayMenuItem.Enabled = bIsChangeMode

    'Toolbar Inspect button
    tsbInspect.Enabled = bIsChangeMode
    'Menu Inspect button
    InspectMenuItem.Enabled = bIsChangeMode


    'Toolbar Change button
    tsbChange.Enabled = Not bIsChangeMode _
        And UserSecurityManager.USERSEC_PCL010.CanChange _
        And Not UserSecurityManager.USERSEC_PCL010.IsInspectOnly _
        And ApplicationWritable _
        And NodeWritable
    'Menu change button
    ChangeMenuItem.Enabled = tsbChange.Enabled
    'Toolbar Delete button
    tsbDelete.Enabled = (Not bIsChangeMode _
     And UserSecurityManager.USERSEC_PCL010.CanDelete _
     And Not UserSecurityManager.USERSEC_PCL010.IsInspectOnly _
     And ApplicationWritable _
     And NodeWritable)
    'Menu Delete Button
    DeleteRecordMenuItem.Enabled = tsbDelete.Enabled

    ' Override needs an editable mode and write access, while Change and Delete above are offered
    ' only when not already editing.
    OverridePWMenuItem.Enabled = bIsChangeMode _
        And Not UserSecurityManager.USERSEC_PCL010.IsInspectOnly _
        And ApplicationWritable _
        And NodeWritable

    ' The status strip gets the mode name before the new-record adjustments below run.
    DisplayMode(theMode)
    ' For a new record this asks the server whether autonumbering is on for this district and
    ' fiscal year. When it is on, the number field is locked and dropped from the tab order.
    ' _AutonumberOn is read again later by FormatPayablesNumber and ValidateData.
    If _mode = DATA_FORM_MODE.NEW_RECORD_MODE Then
      'get autonumber status
      _AutonumberOn = GlobalServerCalls.IsAutonumberOn(UserDiNo,
                    _currFY, "EP", "PCL010")
      lblAuditInfo.Visible = False
      qtbPayablesNumber.Editable = Not _AutonumberOn
      qtbPayablesNumber.TabStop = Not _AutonumberOn
      ' There is no saved record yet to change or inspect, so both actions are disabled while
      ' adding.
      tsbChange.Enabled = False
      tsbInspect.Enabled = False
      ChangeMenuItem.Enabled = False
      InspectMenuItem.Enabled = False

    End If
  End Sub


  ''' <summary>
  ''' Empties the key, description, vendor and grid. The invoice date is refilled from
  ''' ReuseInvoiceDate only when that preference is set; otherwise it keeps its current value.
  ''' </summary>
  Private Sub ClearForm() Implements IDataForm.ClearForm
    qtbPayablesNumber.Clear()
    qtbDescription.Clear()
    VendorNumber = ""
    If _PrefReuseInvoiceDate Then
      qdpInvoiceDate.Value = ReuseInvoiceDate
    End If
    qgPV.ClearGrid()
    ' The grid is always left with at least one row, because formatting and validation read row 0
    ' directly.
    If qgPV.RowCount <= 0 Then
      qgPV.AddRow()
    End If


  End Sub
  ''' <summary>
  ''' Checks run in order: a null record, then a paid date, then a description starting with
  ''' "DELETED ", then a nonblank status. The first match shows its message and returns False.
  ''' </summary>
  Private Function CanDeleteCurrentRecord() As Boolean
    If CurrPayablesRecord Is Nothing Then
      DisplayStatus("Null EP record can't be deleted")
      Return False
    End If
    With CurrPayablesRecord.Value
      If Not isZeroDate(.DatePaid) Then
        Dim testNum As Integer = 0
        Integer.TryParse(.VeNo, testNum)
        ' A paid record whose VeNo does not parse (TryParse leaves testNum at 0), or whose amount
        ' is zero, is reported as void. For example, VeNo "ABC" or Amount 0 gives "VOID".
        If testNum = 0 Or .Amount = 0 Then
          DisplayStatus("Payable is VOID. Cannot change")
        Else
          DisplayStatus("Payable has been paid. Cannot change")
        End If
        Return False
      ElseIf Not String.IsNullOrEmpty(.Desc) _
               AndAlso .Desc.Length >= 8 _
               AndAlso .Desc.Substring(0, 8) = "DELETED " Then
        DisplayStatus("Payable has been deleted. Cannot change!")
        Return False
      ElseIf Not String.IsNullOrEmpty(Trim(.Status)) Then
        DisplayStatus("Payments have been applied. Cannot change")
        Return False
      End If
    End With
    Return True
  End Function
  Private Sub UpdateVendorInformation(newVendorNumber As String)
    VendorNumber = newVendorNumber
  End Sub
  ''' <summary>
  ''' Nonblank messages are also logged under the form's title. The status strip receives every
  ''' message, including blank ones, and any error from the status manager is ignored.
  ''' </summary>
  Private Sub DisplayStatus(message As String) Implements IDataForm.DisplayStatus
    If Trim(message) <> "" Then
      AddDisplayedMessage("Setup Payables (EP)", message)
    End If
    Try
      _SSManager.setStatusMessage(message)
    Catch ex As Exception

    End Try
  End Sub
  ''' <summary>
  ''' Creates the status strips on first use if the manager doesn't exist yet. Failures while
  ''' creating them or setting the panel text are swallowed, so showing the mode never throws.
  ''' extraMessage is appended, for example " - Override Mode".
  ''' </summary>
  Private Sub DisplayMode(theMode As DATA_FORM_MODE,
                          Optional ByVal extraMessage As String = "") Implements IDataForm.DisplayMode
    If _SSManager Is Nothing Then
      Try
        SetUpStatusStrips()
      Catch
      End Try
    End If
    Try
      _SSManager.DataAccessModePanel.Visible = True
      _SSManager.DataAccessModePanel.Text = ModeString(theMode) & extraMessage
    Catch
    End Try
  End Sub
  Private Sub ClearVendor()
    VendorNumber = ""
  End Sub
  Private Sub UpdateAccountClass(clipText As String)
    ' BeginInvoke queues UpdateClipText on the thread that owns the form's handle, and DoEvents
    ' then pumps pending messages so the queued call can run promptly.
    Me.BeginInvoke(New UpdateAcctClassClipText(AddressOf UpdateClipText), New Object() {clipText})
    Application.DoEvents()
  End Sub
  Private Sub UpdateClipText(clipText As String)
    ' The "Stop now" text cancels the lookup: the stop button is hidden, cursors are restored and
    ' nothing is written to the grid.
    If clipText = "Stop now" Then
      DisplayStatus("Account lookup canceled")
      tsbStopAccountLookup.Visible = False
      Me.Cursor = Cursors.Default
      qgPV.Cursor = Cursors.Default
      tsPVInfo.Cursor = Me.Cursor
      Exit Sub
    End If
    ' Otherwise the formatted account goes into row 0, column 1. The cell is opened for editing
    ' and the account class combo is refilled for that account.
    qgPV.SetCellValue(1, 0, qacAccount.FormatAcct(clipText))
    qgPV.Focus()
    qgPV.CurrentCell.Selected = True
    qgPV.BeginEdit(True)
    PopulateAccountClassCombo(qacAccount, clipText, False)
  End Sub
  ''' <summary>
  ''' Formats the key, the PO number and the amount cell, the fields that need it before a save.
  ''' </summary>
  Private Sub FormatNumericFields()
    'All appropriate fields have ever been set (for adds and changes),
    'just format the required ones here
    FormatPayablesNumber()
    FormatPONumber()
    If IsNumeric(VendorNumber) Then
      If VendorNumber.Length < 6 Then
        VendorNumber = VendorNumber
      End If
    End If
    FormatAmount()
  End Sub
  Private Sub FormatAmount()
    Dim qgCellText As String = Nothing
    Try
      ' Ending the grid edit and moving focus out of the grid commits the typed amount before the
      ' cell is read. Errors here are ignored.
      qgPV.EndEdit()
      If qtbPayablesNumber.Editable Then
        qtbPayablesNumber.Focus()
      Else
        qdpInvoiceDate.Focus()
      End If

    Catch ex As Exception

    End Try
    Try
      ' If reading the cell fails, qgCellText stays Nothing and the amount is left unformatted.
      qgCellText = Trim$(CStr(qgPV.GetCellValue(2, 0)))
    Catch ex As Exception

    End Try
    If Not String.IsNullOrEmpty(qgCellText) Then
      Try
        ' The amount is clamped to plus or minus 999,999,999.99. For example, "1234.5" becomes
        ' "1,234.50" and "2000000000" becomes "999,999,999.99".
        qgPV.SetCellValue(2, 0, FormatAsDollar(qgCellText, 999999999.99D, -999999999.99D))
      Catch ex As Exception

      End Try
    End If

  End Sub

  ''' <summary>
  ''' Text that doesn't parse leaves Num at 0, so "abc" formats as "0.00". Clamping happens before
  ''' formatting, and the dollar sign is added only on request.
  ''' </summary>
  Private Function FormatAsDollar(value As String, max As Decimal, min As Decimal, Optional includeDollarSign As Boolean = False) As String
    Dim Result As String
    Dim Num As Decimal
    Decimal.TryParse(value, Num)
    If Num > max Then
      Num = max
    End If
    If Num < min Then
      Num = min
    End If
    If includeDollarSign Then
      Result = Format$(Num, "$ #,##0.00")
    Else
      Result = Format$(Num, "#,##0.00")
    End If


    Return Result
  End Function
  ''' <summary>
  ''' A blank PO number is only trimmed. Otherwise it is formatted against the "000000" pattern, and
  ''' if that throws, the text is left unchanged.
  ''' </summary>
  Private Sub FormatPONumber()
    If String.IsNullOrEmpty(Trim(txtPONumber.Text)) Then
      txtPONumber.Text = Trim(txtPONumber.Text)
      Exit Sub
    End If
    Try
      txtPONumber.Text = FormatNumericString(txtPONumber.Text, "000000")
    Catch ex As Exception

    End Try

  End Sub

  Private Sub FormatPayablesNumber()

    ' Skipped while adding with autonumbering on, since the number field is locked then. In every
    ' other case a nonblank number is formatted like the PO number.
    If _mode <> DATA_FORM_MODE.NEW_RECORD_MODE OrElse Not _AutonumberOn Then
      If String.IsNullOrEmpty(Trim(qtbPayablesNumber.Text)) Then
        qtbPayablesNumber.Text = Trim(qtbPayablesNumber.Text)
        Exit Sub
      End If
      Try
        qtbPayablesNumber.Text = FormatNumericString(qtbPayablesNumber.Text, "000000")
      Catch ex As Exception

      End Try
    End If

  End Sub
  ''' <summary>
  ''' Prompts for a password and compares it with the district's stored override password.
  ''' _IsOverrideMode reflects only this attempt, so a wrong entry clears it. The mode suffix is not
  ''' shown in read mode, and alert decides whether a failure shows a message box.
  ''' </summary>
  Private Sub ValidateOverride(alert As Boolean)
    frmOverridePassword.PromptForPassword(Me)
    Dim enteredPassword = frmOverridePassword.Password
    Dim fpwstatus = MyDistrict.OveridePwd
    _IsOverrideMode = (enteredPassword = fpwstatus)
    If _IsOverrideMode Then
      OverridePWMenuItem.Enabled = False
    End If
    If _IsOverrideMode AndAlso Mode <> DATA_FORM_MODE.READ_MODE Then
      DisplayMode(Mode, " - Override Mode")
    Else
      DisplayMode(Mode)
    End If
    If alert AndAlso Not _IsOverrideMode Then
      MsgBox("Incorrect override password", MsgBoxStyle.Critical, "Override Failed")
    End If
  End Sub
  Private Function ValidateData() As Boolean Implements IDataForm.ValidateData

    Dim methodName As String = "frmSetupPayables.ValidateData[]"


    Dim numeric As Boolean
    Dim keyText As String
    Dim qgAcctClip, qgCellText As String
    keyText = Trim$(qtbPayablesNumber.Text)
    ' The empty branch means the key check and formatting are skipped when a new record is
    ' autonumbered.
    If _mode = DATA_FORM_MODE.NEW_RECORD_MODE And _AutonumberOn Then
    Else
      If String.IsNullOrEmpty(keyText) Then
        DisplayStatus("Please enter the Payables number")
        _focusCLNumber = True
        Return False
      End If
      FormatPayablesNumber()
    End If
    FormatPONumber()
    If isZeroDate(qdpInvoiceDate.DateOnScreen) Then
      DisplayStatus("Please enter the Invoice date")
      _focusInvoiceDate = True
      Return False
    End If
    ' The invoice date must fall inside the fiscal year held in _currFY, not just be present.
    If Not IsDateInFiscalYear(_currFY, qdpInvoiceDate.DateOnScreen) Then
      DisplayStatus("Date must be within the current fiscal year")
      _focusInvoiceDate = True
      Return False
    End If

    If Mode = DATA_FORM_MODE.REGULAR_MODE Then
      ' These are the same paid or void, deleted and applied-payment rules as
      ' CanDeleteCurrentRecord, so an edited record in any of those states cannot be saved.
      With CurrPayablesRecord.Value

        If Not isZeroDate(.DatePaid) Then
          Dim testNum As Integer = 0
          Integer.TryParse(.VeNo, testNum)
          If testNum = 0 Or .Amount = 0 Then
            DisplayStatus("Payable is VOID. Cannot change")
          Else
            DisplayStatus("Payable has been paid. Cannot change")
          End If
          Return False
        ElseIf Not String.IsNullOrEmpty(.Desc) _
                   AndAlso .Desc.Length >= 8 _
                   AndAlso .Desc.Substring(0, 8) = "DELETED " Then
          DisplayStatus("Payable has been deleted. Cannot change!")
          Return False
        ElseIf Not String.IsNullOrEmpty(Trim(.Status)) Then
          DisplayStatus("Payments have been applied. Cannot change")
          Return False
        End If
      End With
    End If

    If Not VendorValid Then
      DisplayStatus(UcVendorDisplay1.InValidReason)
      _focusVendor = True
      Return False
    End If
    If qgPV.GetCellValue(1, 0) Is Nothing Then
      DisplayStatus("Please specify an account")
      _focusAccount = True
      Return False
    End If
    ' Putting the grid text into qacAccount gives the account's clip text, which the
    ' partial-account test and later checks use.
    Dim tempText As String = CStr(qgPV.GetCellValue(1, 0))
    qacAccount.Text = tempText
    qgAcctClip = qacAccount.ClipText
    'make sure the acctClip is in the combo
    If qacAccount.IsPartialAccountNumber Then
      If Trim(qacAccount.CurrGLDSYSDistrict.AcctPreset) = qgAcctClip Then
        DisplayStatus("Please specify an account")
      ElseIf qgAcctClip.Length > 0 Then
        DisplayStatus("The account needs " & qacAccount.CurrGLDSYSDistrict.AcctclassLen & " digits")
      End If
      _focusAccount = True
      Return False
    End If
    If String.IsNullOrEmpty(Trim(tempText)) Then
      DisplayStatus("Please specify an account")
      _focusAccount = True
      Return False
    End If
    qgCellText = Nothing
    Try
      ' A null amount, a non-numeric amount, or an exception while reading the cell each stop
      ' validation at the amount. IsNumeric accepts text such as "1,234.50".
      If qgPV.GetCellValue(2, 0) Is Nothing Then
        DisplayStatus("Please enter an amount")
        _focusAmount = True
        Return False
      End If
      qgCellText = qgPV.GetCellValue(2, 0).ToString
      numeric = IsNumeric(qgCellText)
      If Not numeric Then
        DisplayStatus("Amount must be numeric")
        _focusAmount = True
        Return False
      End If
    Catch ex As Exception
      DisplayStatus("Invalid/Non-numeric amount")
      _focusAmount = True
      Return False
    End Try
    Dim valErrMessage As String = ""
    Dim valInfo As AccountClassFullValidationInfo = Nothing

    ' Account class validation for the clip text, with the failure reason coming back in
    ' valErrMessage.
    If Not ValidateAccountClass(UserDiNo, UserYear, "EP", qgAcctClip, valErrMessage, False, 0, "-1",
                                valInfo, methodName) Then
      DisplayStatus(valErrMessage)
      _focusAccount = True
      Return False
    End If


    With qacAccount
' After a successful override, the GoTo below jumps back here. The budget check then reruns with
' _IsOverrideMode set, so an "SE" error takes the confirmation branch.
SaveKluge:
      .Text = tempText
      Dim acctClip As String = .ClipText
      ' The posting type on the main form is the _BudCheckFlag prefix followed by "PVPYMT", and it
      ' is set before the budget check runs.
      EntryPoint._mainForm.BudgetCheckPostingType = $"{_BudCheckFlag}PVPYMT"
      Dim bcRequest = New GlobalServerCalls.BudgetCheckRequestBuffer(_currFY,
                                                                     UserDiNo,
                                                                     acctClip,
                                                                     qgCellText,
                                                                     _BudgetTypeFlagEP,
                                                                     "PCL010")
      Dim bcResult = GlobalServerCalls.PerformBudgetCheck(EntryPoint._MySocketProxy, bcRequest, 0)
      ' On a warning, Yes saves at once (returns True) and No returns False with focus sent to the
      ' amount.
      If bcResult.IsWarning Then
        If MsgBox(bcResult.ToString & vbCrLf & "Do you want to save this record?", MsgBoxStyle.YesNo, "Budget check warning") = MsgBoxResult.No Then
          DisplayStatus(bcResult.ToString)
          _focusAmount = True
          Return False
        End If
        Return True
      End If
      If bcResult.IsHardError Then
        ' "SE" is the only hard error that can be overridden. Without override mode, OK clicks the
        ' override menu item, and if override mode is then on the check repeats from SaveKluge.
        ' Cancel, or a failed override, returns False.
        Select Case bcResult.StatusCode
          Case "SE"
            If Not _IsOverrideMode Then
              DisplayStatus(bcResult.ToString)
              Select Case MessageBox.Show(bcResult.ToString & vbCrLf & vbCrLf & $"To authorize this transaction, use the override password for your district.  ",
                                          "Budget check error - Requires Override Password",
                                          MessageBoxButtons.OKCancel,
                                          MessageBoxIcon.Exclamation,
                                          MessageBoxDefaultButton.Button1,
                                          "Set the override password",
                                          "Yes", "No", "Cancel", "Abort", "Retry", "Ignore",
                                          0, Nothing, HorizontalAlignment.Left, False, "OK", 0)
                Case DialogResult.Cancel
                Case DialogResult.OK
                  OverridePWMenuItem.PerformClick()
                  If _IsOverrideMode Then GoTo SaveKluge
              End Select
              _focusAmount = True
              Return False
            Else
              ' In override mode the user only confirms. "$ " is shortened to "$" in the prompt,
              ' and Yes falls through to Return True.
              If MsgBox($"{Replace(bcResult.ToString, "$ ", "$")}{vbCrLf}Do you want to save this record?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Budget check warning - Override Mode") = MsgBoxResult.No Then
                DisplayStatus(bcResult.ToString)
                _focusAmount = True
                Return False
              End If
            End If
          ' Every other hard error ends validation with no override offered.
          Case Else
            MsgBox(bcResult.ToString, MsgBoxStyle.Critical, "Budget check error")
            DisplayStatus(bcResult.ToString)
            _focusAmount = True
            Return False
        End Select
      End If
    End With
    Return True
  End Function
  ''' <summary>
  ''' Interface overload that ignores data and runs the same checks.
  ''' </summary>
  Private Function ValidateData(data As Object) As Boolean Implements IDataForm.ValidateData
    Return ValidateData()
  End Function
End Class
