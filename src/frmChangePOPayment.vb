Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.GUI.Controls
Imports VB = Microsoft.VisualBasic

Public Class frmChangePOPayment
  ''' <summary>
  ''' Created by SetUpStatusStrips. DisplayMode and the message panel handlers check it for Nothing,
  ''' because they can run before it exists.
  ''' </summary>
  Private _SSManager As TELTANORSystem.TELTANORNetBase.TELTANORStatusStripManager
  Private _numpadPlusDown As Boolean
  Private _TabDirectionBackward As Boolean
  ''' <summary>
  ''' Window caption. DisplayMode replaces it for the four listed modes and keeps it for any other
  ''' mode.
  ''' </summary>
  Private _FormCaption As String = "Inspect PO Payment "
  Private Sub cmdCentral(ByVal strCommand As String)
    ' Re-entrancy guard. While a command runs, any nested toolbar command is ignored. The flag is
    ' cleared when the Select finishes, also when a command throws.
    Static EnteredAlready As Boolean
    If EnteredAlready Then Exit Sub
    EnteredAlready = True
    Try
    ' The text of the clicked toolbar item picks the command. Instaprint and any text matching no
    ' case do nothing.
    Select Case strCommand
      Case "Return"
        Call cmdAdd("Return")
      Case "Cancel"
        Call cmdCancel()
      Case "Add"
        Call cmdAdd("Stay")
      Case "Clear"
        ClearFields()
      Case "Instaprint"
    End Select
    Finally
      EnteredAlready = False
    End Try
  End Sub
  Private Sub cmdAdd(ByVal strOption As String)
    ' Nothing is added, and no message is shown, unless the batch prefix, payment and liquidation
    ' are numeric. FieldsFilledIn does not test the batch, so Add can be enabled and still add
    ' nothing.
    If Not IsNumeric(VB.Left(qcbBatchNumber.Text, 4)) OrElse Not IsNumeric(qtbPayment.Text) OrElse Not IsNumeric(qtbLiquidate.Text) Then Exit Sub
    'Intialize the search data so that it can be redimensioned
    ReDim Preserve _POData._SearchData(UBound(_POData._SearchData, 1) + 1)

    'Populate Grid with search criteria
    _POData._SearchData(UBound(_POData._SearchData, 1)).ju.Status = VB.Left(qcbStatus.Text, 1)
    _POData._SearchData(UBound(_POData._SearchData, 1)).ju.InvNo = qtbDescription.Text
    _POData._SearchData(UBound(_POData._SearchData, 1)).ju.InvDate = CDate(qdpInvoiceDate.ValueOnScreen)
    _POData._SearchData(UBound(_POData._SearchData, 1)).ju.PaymentDueDate = CDate(qdpPaymentDue.ValueOnScreen)
    _POData._SearchData(UBound(_POData._SearchData, 1)).ju.PaymentDueDate = CDate(qdpPaymentDue.ValueOnScreen)
    ' The first four characters of the batch text are the batch number, e.g. "0012 - Desc" gives
    ' 12. Text that is not numeric there ends cmdAdd at its start.
    _POData._SearchData(UBound(_POData._SearchData, 1)).ju.Batch = CInt(VB.Left(qcbBatchNumber.Text, 4))
    ' Flag keeps the first letter, N or Y. The item "N" has length 1 and gives UAmount 0.
    ' Otherwise the rate is read from the fifth character on, e.g. "Y - 6.250" gives 6.25.
    _POData._SearchData(UBound(_POData._SearchData, 1)).ju.Flag = VB.Left(qcbUseTax.Text, 1)
    If Len(qcbUseTax.Text) = 1 Then
      _POData._SearchData(UBound(_POData._SearchData, 1)).ju.UAmount = 0
    Else
      _POData._SearchData(UBound(_POData._SearchData, 1)).ju.UAmount = CDbl(VB.Mid(qcbUseTax.Text, 5, Len(qcbUseTax.Text)))
    End If

    _POData._SearchData(UBound(_POData._SearchData, 1)).ju.Pm1099 = qcb1099.Text
    ' Every row added here gets the same eight-zero WrNo.
    _POData._SearchData(UBound(_POData._SearchData, 1)).ju.WrNo = "00000000"
    _POData._SearchData(UBound(_POData._SearchData, 1)).ju.Liq = CDbl(qtbLiquidate.Text)
    _POData._SearchData(UBound(_POData._SearchData, 1)).ju.Amount = CDbl(qtbPayment.Text)

    _POData._SearchData(UBound(_POData._SearchData, 1)).ju.VeAddrNo = qcbVendorAddress.Text
    'Close me and switch back to form POPayments
    _POData.AddPOPaymentDetailToGrid()
    ' The new row is the last array element, so its index, UBound, is the grid row to select after
    ' the rebuild.
    frmPOPayments.qgPOPaymentDetail.GoToRow(UBound(_POData._SearchData, 1))
    ' Recording the count here is what lets a later cmdCancel keep the rows. Add ("Stay") leaves
    ' the count unchanged.
    If strOption = "Return" Then
      _POData._POPaymentDetailSearchCount = UBound(_POData._SearchData, 1) + 1
      frmPOPayments.tsPOPayments.Enabled = True
      Me.Close()
    Else
      ' Stay keeps the form open with reset fields and starts the next entry at the status combo.
      ClearFields()
      qcbStatus.Focus()
    End If
  End Sub
  ''' <summary>
  ''' Drops every element past the recorded count, e.g. count 3 with UBound grown to 4 by two Adds
  ''' leaves UBound 2, and a count of 0 leaves an empty array. The grid is then rebuilt from the
  ''' trimmed array.
  ''' </summary>
  Private Sub cmdCancel()
    'Intialize the search data so that it can be redimensioned
    ReDim Preserve _POData._SearchData(_POData._POPaymentDetailSearchCount - 1)
    _POData.AddPOPaymentDetailToGrid()
    frmPOPayments.tsPOPayments.Enabled = True
    Me.Close()
  End Sub

  ''' <summary>
  ''' Set the text for the DataAccessMode label on the status strip
  ''' </summary>
  ''' <param name="theMode"></param>
  ''' <remarks></remarks>
  Private Sub DisplayMode(ByVal theMode As TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE _
      , Optional ByVal extraMessage As String = "")
    ' Builds the strip manager when it is missing. SetUpStatusStrips calls back here only after
    ' assigning _SSManager, so this branch is not taken again. If building fails, the panel update
    ' below fails inside its own Try.
    If _SSManager Is Nothing Then
      Try
        SetUpStatusStrips()
      Catch
      End Try
    End If
    Try
      _SSManager.DataAccessModePanel.Text = ModeString(theMode) & extraMessage
    Catch
    End Try
    ' Modes other than these four keep the previous caption.
    Select Case theMode
      Case TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.Add_Mode
        _FormCaption = "Add PO Payment "
      Case TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.Change_Mode
        _FormCaption = "Change PO Payment "

      Case TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.Extend_Mode
        _FormCaption = "Extend PO Payment "
      Case TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.Inspect_Mode
        _FormCaption = "Inspect PO Payment "
    End Select
    Me.Text = _FormCaption
  End Sub
  Private Sub SetUpStatusStrips()
    _SSManager = New TELTANORSystem.TELTANORNetBase.TELTANORStatusStripManager(Me)
    ' All nine Boolean options are on, with auto-hide and Inspect mode. The DisplayMode call that
    ' follows therefore sets the caption to the Inspect text before the mode panel is hidden.
    _SSManager.SetUpStatusStrips(True, True, True, True, True, True, True, True, True, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORStatusStripMode.TELTANOR_AutoHide, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.Inspect_Mode)
    DisplayMode(TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.Inspect_Mode)
    _SSManager.DataAccessModePanel.TextAlign = System.Drawing.ContentAlignment.TopLeft
    _SSManager.DataAccessModePanel.Visible = False
    AddMessagePanelHandlers()

  End Sub
  ''' <summary>
  ''' Add handlers for Message Panel events
  ''' </summary>
  ''' <remarks></remarks>
  Private Sub AddMessagePanelHandlers()
    Try
      ' Any error while attaching is ignored, and the panel then has no click or menu behaviour.
      AddHandler _SSManager.MessagePanel.Click, AddressOf MessagePanel_Click
      AddHandler _SSManager.MessagePanel.MouseUp, AddressOf MessagePanel_MouseUp
    Catch ex As Exception

    End Try
  End Sub
  Private Sub MessagePanel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Dim errmsg As String
    Try
      errmsg = _SSManager.getStatusMessage
      If errmsg = "" Then Exit Sub
      ' Each ".  " (period and two spaces) becomes a line break and the period is dropped, e.g.
      ' "Saved.  Posted" shows as two lines, Saved and Posted. An empty message shows nothing.
      MessageBox.Show(Replace(errmsg, ".  ", vbCrLf), _
             "Status Message (Press Ctrl+C to Copy)", _
                        MessageBoxButtons.OK, MessageBoxIcon.Information)
    Catch ex As Exception

    End Try
  End Sub
  Private Sub MessagePanel_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    Try
      If e.Button = Windows.Forms.MouseButtons.Right Then
        ' The mouse point is relative to the panel, so the panel's offset in its strip is added.
        ' For example, a click at X 5 on a panel at X 200 opens the menu at X 205 of the owner
        ' strip.
        Me.ContextMenuStrip_MessagePanel.Show(_SSManager.MessagePanel.Owner, New Point(e.X + _SSManager.MessagePanel.Bounds.X, e.Y + _SSManager.MessagePanel.Bounds.Y))
      End If
    Catch ex As Exception

    End Try
  End Sub

  Private Sub ContextMenuStrip_MessagePanel_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip_MessagePanel.Opening
    Try
      ' Clear and Copy stay disabled while there is no manager or no message. They are only
      ' offered when there is text to act on.
      If _SSManager Is Nothing Then

        cmsMessagePanel_Clear.Enabled = False
        cmsMessagePanel_Copy.Enabled = False
        Exit Sub
      End If
      If _SSManager.getStatusMessage = "" Then
        cmsMessagePanel_Clear.Enabled = False
        cmsMessagePanel_Copy.Enabled = False
        Exit Sub
      End If
      cmsMessagePanel_Clear.Enabled = True
      cmsMessagePanel_Copy.Enabled = True

    Catch ex As Exception

    End Try
  End Sub

  Private Sub cmsMessagePanel_Clear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsMessagePanel_Clear.Click
    Try
      If _SSManager Is Nothing Then Exit Sub
      _SSManager.clearStatusMessage()
    Catch ex As Exception

    End Try
  End Sub

  Private Sub cmsMessagePanel_Copy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsMessagePanel_Copy.Click

    Try
      If _SSManager Is Nothing Then Exit Sub
      Dim txt As String
      txt = _SSManager.getStatusMessage
      If txt = "" Then Exit Sub

      ' An empty message returns above and leaves the clipboard untouched. Otherwise the clipboard
      ' content is replaced by the message.
      My.Computer.Clipboard.Clear()
      My.Computer.Clipboard.SetText(txt)
    Catch ex As Exception

    End Try
  End Sub
  ''' <summary>
  ''' Sets images and tooltip text only. The shortcut keys named in the tooltips are not bound here.
  ''' </summary>
  Private Sub SetupIcons()
    Me.Icon = __AppIcon
    tsbReturn.Image = TELTANORGlobal.GetTELTANORIcon("icoRETURN24").ToBitmap
    tsbReturn.ToolTipText = "Return [F2]"
    tsbCancel.ToolTipText = "Cancel [F12]"
    tsbCancel.Image = TELTANORGlobal.GetTELTANORIcon("icoKILLAPP24").ToBitmap
    tsbPrintScreen.ToolTipText = "Print Screen [F11]"
    tsbPrintScreen.Image = TELTANORGlobal.GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap
    tsbClear.Image = TELTANORGlobal.GetTELTANORIcon("icoERASE24").ToBitmap
    tsbClear.ToolTipText = "Clear Selection [Ctrl+F1]"
    tsbAdd.Image = TELTANORGlobal.GetTELTANORIcon("icoCREATE24").ToBitmap
    tsbAdd.ToolTipText = "Add [Ctrl+F6]"
    tsbFirst.ToolTipText = "First Record [Shift + F5]"
    tsbFirst.Image = TELTANORGlobal.GetTELTANORIcon("icoFIRST24").ToBitmap
    tsbPrevious.ToolTipText = "Previous Record [F5]"
    tsbPrevious.Image = TELTANORGlobal.GetTELTANORIcon("icoPREVIOUS24").ToBitmap
    tsbNext.ToolTipText = "Next Record [F6]"
    tsbNext.Image = TELTANORGlobal.GetTELTANORIcon("icoNEXT24").ToBitmap
    tsbLast.ToolTipText = "Last Record [Shift + F6]"
    tsbLast.Image = TELTANORGlobal.GetTELTANORIcon("icoLAST24").ToBitmap
    qcbBatchRefresh.Image = TELTANORGlobal.GetTELTANORIcon("icoREFRESH16").ToBitmap
    cmsMessagePanel_Clear.Image = TELTANORGlobal.GetTELTANORIcon("icoERASE16").ToBitmap
    cmsMessagePanel_Copy.Image = TELTANORGlobal.GetTELTANORIcon("icoCOPY116").ToBitmap

  End Sub
  Private Sub LoadPOChangeScreen()
    'Set up combo boxes for changing an item
    qcbStatus.Clear()
    ' cmdAdd stores only the first letter of the chosen item as Status, so each code letter must
    ' stay first and distinct.
    qcbStatus.AddItem("P - Partial Payment")
    qcbStatus.AddItem("F - Final Payment")
    qcbStatus.AddItem("C - Close")
    qcbStatus.AddItem("X - Close and Post Immediately")
    qcbStatus.AddItem("O - Reopen")
    qcbStatus.AddItem("Y - Reopen and Post Immediately")
    qcbStatus.AddItem("M - Credit Memo")
    qcbStatus.AddItem("N - Notation")
    qcbStatus.AddItem("D - Delete")
    qcbStatus.AddItem("R - Relieve")
    qcbStatus.AddItem("L - Liquidate")
    qcbStatus.SelectedIndex = 0

    qdpInvoiceDate.Value = Today.Date
    'Set the default Payment Due Date to "zero" date
    qdpPaymentDue.ClearDate()

    'Determine security access for vendors
    _VendorData.GetVendorSecurity()

    qcb1099.Items.Clear()
    ' Blank presets are skipped. Setting SelectedIndex to 0 below needs at least one non-blank
    ' preset, because an empty combo rejects index 0.
    For I As Integer = 0 To UBound(_VendorData._Vendor1099Preset, 1)
      If BlankStringValue(_VendorData._Vendor1099Preset(I).li) = False Then
        qcb1099.Items.Add(_VendorData._Vendor1099Preset(I).li)
      End If
    Next
    qcb1099.SelectedIndex = 0 ' Default

    qcbUseTax.Items.Clear()
    qcbUseTax.Items.Add("N")
    If BlankStringValue(gDefaultTaxRate) Then
      qcbUseTax.Items.Add("Y - 0.000")
    Else
      ' The default rate is split into two integer digits and three decimals, e.g. "06250" becomes
      ' 6.250 and the item "Y - 6.250". cmdAdd reads this back from the fifth character.
      qcbUseTax.Items.Add("Y - " & _
          CStr(CDec(VB.Left(gDefaultTaxRate, 2) & "." & VB.Right(gDefaultTaxRate, 3))))
    End If
    qcbUseTax.SelectedIndex = 0

    ' Open batches are loaded only when none are cached. If loading still leaves none, the batch
    ' combo is not touched.
    If _BatchData._SearchData Is Nothing Then
      GetAllOpenBatches()
    End If

    If Not _BatchData._SearchData Is Nothing Then
      qcbBatchNumber.Clear()
      ' Only the first _RecordCount entries are listed. Each item starts with the batch number,
      ' and cmdAdd and the Validating handler read its first four characters.
      For I As Integer = 0 To _BatchData._RecordCount - 1
        qcbBatchNumber.AddItem(_BatchData._SearchData(I).BatchNo & " - " & _BatchData._SearchData(I).Description)
      Next

      If qcbBatchNumber.Items.Count > 0 Then qcbBatchNumber.SelectedIndex = 0
    End If

    qcbVendorAddress.AddItem("00")
    ' This check numerous times thruout the program
    If Not _VendorData._AddlAddressData Is Nothing Then
      ' Address 00 always comes first, and the extra addresses are read from index 1 upward.
      ' Element 0 of _AddlAddressData is never listed, e.g. UBound 3 lists elements 1 to 3.
      For I As Integer = 0 To UBound(_VendorData._AddlAddressData, 1) - 1
        qcbVendorAddress.AddItem(_VendorData._AddlAddressData(I + 1).AddrNumber)
      Next
    End If
    ' When the index changes, SelectedIndexChanged fires, which sets the dirty flag and fills the
    ' remit name.
    qcbVendorAddress.SelectedIndex = 0
    ' Add starts disabled, and the field handlers enable it once FieldsFilledIn holds.
    tsbAdd.Enabled = False

  End Sub
  ''' <summary>
  ''' True when the description, liquidation and payment are non-blank and the invoice date's screen
  ''' text is not the empty mask "  /  /". Batch, status and use tax are not checked.
  ''' </summary>
  Private Function FieldsFilledIn() As Boolean
    With Me
      If Not BlankStringValue(qtbDescription.Text) And _
       Not BlankStringValue(qtbLiquidate.Text) And _
       Not BlankStringValue(qtbPayment.Text) And qdpInvoiceDate.ValueOnScreen <> "  /  /" Then
        FieldsFilledIn = True
      Else
        FieldsFilledIn = False
      End If
    End With

  End Function
  Private Sub ClearFields()
    Dim allControls As ArrayList = getAllControlsOnForm(Me)
    With Me


      ' Only controls whose exact type matches are reset, so a subclass of these control types is
      ' skipped.
      For Each C As Control In allControls
        If C.GetType Is GetType(TELTANORTextBox) Then
          ' qtbVendorName is cleared only while an additional address is selected. The index is
          ' read when this control is reached. If the address combo came earlier in the list, it
          ' is already back at 0 and the name is kept.
          If CType(C, TELTANORTextBox).Name = "qtbVendorName" Then
            ' In this case, anything not selected in the addr combobox...
            ' With addr number and addr itself, we can keep vendor name!!!
            If qcbVendorAddress.SelectedIndex > 0 Then
              CType(C, TELTANORTextBox).Clear()
            End If
          Else
            CType(C, TELTANORTextBox).Clear()
          End If
        End If
        If C.GetType Is GetType(TELTANORDateTimePicker2) Then
          CType(C, TELTANORDateTimePicker2).Value = Today.Date
        End If
        If C.GetType Is GetType(TELTANORComboBox) Then
          ' Probably don't want to leave this failsafe; any combo box should either
          ' have a "none" selection or
          ' should be populated with valid data
          ' probably just need to throw error if no items (which shouldn't happen) 
          If CType(C, TELTANORComboBox).Items.Count > 0 Then
            ' When the index actually changes, SelectedIndexChanged fires. The address combo then
            ' sets the dirty flag and reloads the remit name, and the batch combo decides again
            ' whether Payment Due is editable.
            CType(C, TELTANORComboBox).SelectedIndex = 0
          End If
        End If
        If C.GetType Is GetType(TELTANORCheckBox) Then
          ' Checkboxes are reset to checked, not unchecked.
          CType(C, TELTANORCheckBox).Checked = True
        End If
      Next
    End With
  End Sub

  Private _isDirty As Boolean
  ''' <summary>
  ''' Readable from outside but settable only within the class. SetDirtyFlag sets it to True.
  ''' </summary>
  Public Property IsDirty() As Boolean
    Get
      Return _isDirty
    End Get
    Private Set(ByVal value As Boolean)
      _isDirty = value
    End Set
  End Property

  ''' <summary>
  ''' Pairs with the window menu registration and the key-up handler setup made in Load.
  ''' </summary>
  Private Sub frmChangePOPayment_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
    WindowMenu_Add(Me, "", True)
    Try
      RemoveHandlersForTELTANORTextBoxKeyup(Me)
    Catch ex As Exception

    End Try
  End Sub

  Private Sub frmChangePOPayment_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    ' The status strip is built first so that SetDirtyFlag, raised by combo selections in
    ' LoadPOChangeScreen, finds _SSManager.
    SetUpStatusStrips()
    LoadPOChangeScreen()
    SetupIcons()
    WindowMenu_Add(Me, "Change PO Payment", False)
    Try
      AddHandlersForTELTANORTextBoxKeyup(Me)
    Catch ex As Exception

    End Try

  End Sub

  Private Sub qtbLiquidate_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles qtbLiquidate.KeyPress

    ' Only a digit or Backspace gets through. Any other key, including the decimal point and minus
    ' sign, is discarded.
    If Not IsNumeric(e.KeyChar) Then
      If e.KeyChar = ChrW(Keys.Back) Then
        e.Handled = False
      Else
        e.Handled = True
      End If
    Else
      e.Handled = False
    End If
    ' KeyPress runs before the character reaches the box, so FieldsFilledIn sees the old text.
    ' Typing the first digit into an empty box leaves Add disabled until Validating or the next
    ' key.
    If e.Handled = False Then
      tsbAdd.Enabled = FieldsFilledIn()
    End If

  End Sub

  ''' <summary>
  ''' Same digit filter and pre-keystroke check as qtbLiquidate_KeyPress.
  ''' </summary>
  Private Sub qtbPayment_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles qtbPayment.KeyPress

    If Not IsNumeric(e.KeyChar) Then
      If e.KeyChar = ChrW(Keys.Back) Then
        e.Handled = False
      Else
        e.Handled = True
      End If
    Else
      e.Handled = False
    End If
    If e.Handled = False Then
      tsbAdd.Enabled = FieldsFilledIn()
    End If

  End Sub

  Private Sub qtbLiquidate_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles qtbLiquidate.Validating
    tsbAdd.Enabled = FieldsFilledIn()
  End Sub

  Private Sub qtbDescription_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles qtbDescription.KeyPress
    ' This check also sees the description as it was before the key.
    tsbAdd.Enabled = FieldsFilledIn()
  End Sub

  Private Sub qtbDescription_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles qtbDescription.Validating
    tsbAdd.Enabled = FieldsFilledIn()
  End Sub

  Private Sub qtbPayment_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles qtbPayment.Validating
    tsbAdd.Enabled = FieldsFilledIn()
  End Sub

  Private Sub qdpInvoiceDate_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
    tsbAdd.Enabled = FieldsFilledIn()
  End Sub

  Private Sub qdpInvoiceDate_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
    tsbAdd.Enabled = FieldsFilledIn()
  End Sub

  Private Sub tsPOPayments_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles tsPOPayments.ItemClicked
    ' The clicked item's Text is the command name, e.g. an item with the text Return runs
    ' cmdAdd("Return").
    cmdCentral(e.ClickedItem.Text)
  End Sub

  Private Sub qdpInvoiceDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles qdpInvoiceDate.ValueChanged
    tsbAdd.Enabled = FieldsFilledIn()
  End Sub

  Private Sub qcbVendorAddress_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles qcbVendorAddress.SelectedIndexChanged
    SetDirtyFlag()
    ' The remit name follows the chosen address number, which is looked up in the loaded vendor
    ' data.
    qtbRemitName.Text = ResolvedRemitNameAndAddress(_VendorData, qcbVendorAddress.Text, False, True)

  End Sub

  Private Sub qcbBatchNumber_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles qcbBatchNumber.SelectedIndexChanged
    ' Payment Due is locked by default. It is unlocked only when the combo is visible, the form is
    ' not in Inspect mode, and IsXBatch accepts the selected batch.
    qdpPaymentDue.Enabled = False
    qdpPaymentDue.Editable = False
    qdpPaymentDue.DateTextBox.TabStop = False

    If qcbBatchNumber.Visible = True _
    AndAlso _POMode <> TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.Inspect_Mode Then
      Dim xnum As String = ""
      If IsXBatch(qcbBatchNumber, xnum) Then
        qdpPaymentDue.Enabled = True
        qdpPaymentDue.Editable = True
        qdpPaymentDue.DateTextBox.TabStop = True
      End If
    End If
  End Sub

  Private Sub qcbBatchNumber_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles qcbBatchNumber.Validating
    Dim bnum As String
    Dim bnumOnly As String
    Dim i As Integer
    If _POMode <> TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.Inspect_Mode Then
      ' The typed prefix is reduced to its digits and left-padded to four, e.g. "12 - x" gives "12
      ' -" and then "0012". Text with no digits gives "0000".
      bnum = VB.Mid(qcbBatchNumber.Text, 1, 4).Trim
      If bnum <> "" Then
        bnumOnly = ""
        For i = 1 To bnum.Length
          If IsNumeric(VB.Mid(bnum, i, 1)) Then bnumOnly = bnumOnly & VB.Mid(bnum, i, 1)
        Next
        If bnumOnly.Length < 4 Then
          bnumOnly = bnumOnly.PadLeft(4, "0"c)
        End If
        SelectItemByString(qcbBatchNumber, bnumOnly, True, True, -1)
        ' The change handler is run directly, so Payment Due is re-evaluated even when the
        ' selection did not change.
        Call qcbBatchNumber_SelectedIndexChanged(Nothing, New EventArgs)
        ' A prefix that matches no batch empties the combo text, and cmdAdd's numeric check then
        ' refuses to add.
        If qcbBatchNumber.SelectedIndex = -1 Then qcbBatchNumber.Text = ""
      Else
        ' Hit Validating and nothing is entered in batch # combo, tab OK.....no \
        ' message
      End If
    End If
  End Sub
  Private Sub form_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
    HandleFormKeyDown(sender, e)
    If e.SuppressKeyPress Then Return
  End Sub

  Public Sub SetDirtyFlag()
    IsDirty = True
    If Not _SSManager Is Nothing Then
      If _SSManager.UpperStatusStrip.Items.ContainsKey("tsiDirty") Then
        ' The upper strip shows "*" in its tsiDirty item when that item exists. The flag itself is
        ' set even when there is no strip.
        _SSManager.UpperStatusStrip.Items("tsiDirty").Text = "*"
      End If
    End If
  End Sub

  Private Sub qdpPaymentDue_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles qdpPaymentDue.ValueChanged
    ' Payment Due changes mark the form dirty, unlike the text boxes and the invoice date.
    SetDirtyFlag()
  End Sub

End Class
