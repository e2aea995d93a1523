' Handles the purchase-order payment invoice form's grid edits, its toolbar and menu commands, and
' viewing of attachments. When override mode is on, edited payment or liquidation cells are
' reformatted to two decimals. A payment edit also re-totals the grid into qtbPayment.
' BuildRecords is the shared step that turns each eligible grid row, plus the header controls,
' into an entry of _POPRecords; cell validation and Show All Payments both call it. The save
' commands close the form or move to the next PO only when SaveData returns True. Attachments open
' either through per-type quick-view dialogs or one attachments form, chosen by a security
' setting.
Imports TELTANORSystem.ModGlobal
Imports TELTANORSystem.UserSecurityManager
Imports TELTANORSystem.GlobalServerCalls
Imports TELTANORSystem.TELTANORNetBase.WebServiceManager
Imports TELTANORSystem.TELTANORNetBase.TELTANORClass
Imports TELTANORSystem.Databases.GLDSYS
Imports TELTANORSystem.Databases.UserDefinedDefaults
Imports CybeLia.GlobalServerCalls
Imports CybeLia.UserSecurityManager
Partial Public Class frmPOPaymentsInvoice
    Inherits System.Windows.Forms.Form

#Region "Grid Events"
    ''' <summary>
    ''' Acts only while override mode is on; otherwise typed values are left untouched. A blank
    ''' payment cell becomes "0.00" and any other value goes through CDec and N2, so in an en-US
    ''' style culture "1234.5" becomes "1,234.50".
    ''' </summary>
    Private Sub qgPOPayments_CellValidated(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles qgPOPayments.CellValidated
        If Not tsmOverrideValues.Checked Then Exit Sub 'otherwise
        Dim dblPaymentTotal As Decimal = 0 ' using decimal to avoid precision issues between floating and fixed point #s
        Dim ixRow As Integer

        'Took out any null reference errors 5/23/07
        Select Case qgPOPayments.Columns(e.ColumnIndex).Name
            Case "colPayment"
                If qgPOPayments.Item("colPayment", e.RowIndex).Value Is Nothing OrElse _
                    qgPOPayments.Item("colPayment", e.RowIndex).Value.ToString = "" Then
                    qgPOPayments.Item("colPayment", e.RowIndex).Value = "0.00"
                Else
                    qgPOPayments.Item("colPayment", e.RowIndex).Value = CDec(qgPOPayments.Item("colPayment", e.RowIndex).Value.ToString).ToString("N2")
                End If
                'Retotal the payments
                For ixRow = 0 To qgPOPayments.RowCount - 1
                    ' Every row is summed, not just the edited one, and blank cells are skipped
                    ' rather than parsed, e.g. rows 10.00, blank and 5.50 give 15.50.
                    If Not (qgPOPayments.Item("colPayment", ixRow).Value Is Nothing OrElse qgPOPayments.Item("colPayment", ixRow).Value.ToString = "") Then
                        dblPaymentTotal = dblPaymentTotal + CType(qgPOPayments.Item("colPayment", ixRow).Value.ToString, Decimal)
                    End If
                Next ixRow

                ' The total is shown first, then the records are rebuilt from the updated grid,
                ' and only after that is use tax redisplayed.
                qtbPayment.Text = dblPaymentTotal.ToString("N2")
                BuildRecords()
                DisplayUseTaxAmount()
            ' Liquidation edits get the same blank-to-"0.00" and N2 handling, but they neither
            ' change the payment total nor redisplay use tax; only the records are rebuilt.
            Case "colLiquidate"
                If qgPOPayments.Item("colLiquidate", e.RowIndex).Value Is Nothing OrElse _
                    qgPOPayments.Item("colLiquidate", e.RowIndex).Value.ToString = "" Then
                    qgPOPayments.Item("colLiquidate", e.RowIndex).Value = "0.00"
                Else
                    qgPOPayments.Item("colLiquidate", e.RowIndex).Value = CDec(qgPOPayments.Item("colLiquidate", e.RowIndex).Value.ToString).ToString("N2")
                End If
                BuildRecords()
        End Select
    End Sub
#End Region

#Region "Menu And Toolstrip Events"

    Private Sub tsbGridOutput_Click(sender As Object, e As System.EventArgs) Handles tsbGridOutput.Click
        qgPOPayments.OutputGrid()
    End Sub

    ''' <summary>
    ''' The toolbar button flips the menu item's check state itself and then applies the same lock
    ''' or unlock logic as the menu handler below. Turning override off commits any in-progress cell
    ''' edit with EndEdit before SplitPaymentAmount runs.
    ''' </summary>
    Private Sub tsbOverrideValue_Click(sender As Object, e As System.EventArgs) Handles tsbOverrideValue.Click
        If tsmOverrideValues.Checked Then tsmOverrideValues.Checked = False Else tsmOverrideValues.Checked = True

        If tsmOverrideValues.Checked Then
            qgPOPayments.Editable = True
        Else
            qgPOPayments.Editable = False
            qgPOPayments.EndEdit()
            SplitPaymentAmount()
        End If
    End Sub
    ''' <summary>
    ''' Unlike the toolbar handler, this one does not toggle Checked; it acts on whatever state the
    ''' menu item holds when its Click event is raised.
    ''' </summary>
    Private Sub tsmOverrideValues_Click(sender As Object, e As System.EventArgs) Handles tsmOverrideValues.Click
        If tsmOverrideValues.Checked Then
            qgPOPayments.Editable = True
        Else
            qgPOPayments.Editable = False
            qgPOPayments.EndEdit()
            SplitPaymentAmount()
        End If
    End Sub

    Private Sub tsbVerifyData_Click(sender As Object, e As System.EventArgs) Handles tsbVerifyData.Click
        ValidateData()
    End Sub

    ''' <summary>
    ''' The If only exits early, so the dialog's result does not change what this method does. Any
    ''' loading of the chosen PO happens outside this method.
    ''' </summary>
    Private Sub tsbNextPOGet_Click(sender As Object, e As System.EventArgs) Handles tsbNextPOGet.Click
        With POLookup
            .ShowDialog()
            If .DialogResult <> System.Windows.Forms.DialogResult.OK Then
                'If there isn't another record, don't need to do anything, just leave
                Exit Sub
            End If

        End With
    End Sub

    ''' <summary>
    ''' Raised by the lookup dialog; the chosen data is displayed and focus moves to the payment
    ''' amount box.
    ''' </summary>
    Private Sub _dlgPOLookup_ReturnData() Handles _dlgPOLookup.ReturnData
        'get data
        DisplayData()
        Me.qtbPayment.Focus()
    End Sub

    ''' <summary>
    ''' Records are rebuilt first so the display matches the grid as it stands now. The display
    ''' opens, modeless, only when element 0 exists and its Amount is not the _minDouble marker that
    ''' BuildRecords stores for a blank payment cell.
    ''' </summary>
    Private Sub tsbShowAllPayments_Click(sender As Object, e As System.EventArgs) Handles tsbShowAllPayments.Click
        With PODisplay
            BuildRecords()
            If _POPRecords IsNot Nothing AndAlso _POPRecords.Length <> 0 AndAlso _POPRecords(0) IsNot Nothing AndAlso _POPRecords(0).Amount <> _minDouble Then
                .CurrPurchaseOrderRecord = CurrPurchaseOrderRecord
                .CurrVendorRecord = CurrVendorRecord

                .POPRecords = _POPRecords
                .Text = "Payment records to be created"
                .Show()
            End If
        End With
    End Sub

    ''' <summary>
    ''' Rebuilds _POPRecords from scratch, one record per grid row whose colStatus is neither "C"
    ''' nor "Max", in grid order. Header values come from the form's controls and are repeated in
    ''' every record. With no eligible rows the array still holds the single element made by ReDim
    ''' _POPRecords(0), which is why tsbShowAllPayments_Click checks element 0.
    ''' </summary>
    Private Function BuildRecords() As String
        Dim ixRecord As Integer
        Dim ixCurrentRecord As Integer
        Dim ixRow As Integer

        ReDim _POPRecords(0)
        ixRecord = 0
        ixCurrentRecord = _LastSeqNum + 1 'need to get cleared records. We cannot preload the values because they may change in this process
        For ixRow = 0 To qgPOPayments.RowCount - 1
            ' Rows in status C or Max get no record and use up no sequence number, since
            ' ixCurrentRecord only advances inside this block.
            If qgPOPayments.Item("colStatus", ixRow).Value.ToString <> "C" AndAlso qgPOPayments.Item("colStatus", ixRow).Value.ToString <> "Max" Then
                ReDim Preserve _POPRecords(ixRecord)
                ' A fresh POPaymentRecord is made for each row. Its Value seeds the array element
                ' and, further down, is the channel through which ComputeUTax receives the record.
                Dim pops As New POManager.POPaymentRecord
                _POPRecords(ixRecord) = pops.Value
                With _POPRecords(ixRecord)
                    ' The element was reset to pops.Value just above (before With takes it), so every field is assigned
                    ' after that line; anything set on the element before it would be wiped.
                    .No = CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxNo
                    .RefDist = UserDiNo
                    .RefYear = UserYear
                    ' ViDi copies RefDist, so it has to be assigned after RefDist.
                    .ViDi = .RefDist
                    .No = CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxNo
                    ' The line number is left-padded to four digits, e.g. "3" becomes "0003".
                    .Line = qgPOPayments.Item("colLineNo", ixRow).Value.ToString.PadLeft(4, "0"c)
                    ' With no vendor loaded, ViVe keeps whatever the fresh record held.
                    If CurrVendorRecord IsNot Nothing Then
                        .ViVe = CurrVendorRecord.Value.No
                    End If
                    ' Sequence numbers continue from _LastSeqNum: with _LastSeqNum 7 and three
                    ' eligible rows, SeqNo runs "0008", "0009", "0010".
                    .SeqNo = ixCurrentRecord.ToString.PadLeft(4, "0"c)
                    ixCurrentRecord = ixCurrentRecord + 1
                    'dtPicker value
                    'Date Invoice
                    Dim dtDate As DateTime = Me.qdpInvoiceDate.DateOnScreen
                    ' A zero date from the picker is stored as the picker's ZERO_DATE constant
                    ' rather than as the raw DateTime.
                    If isZeroDate(dtDate) Then
                        .InvDate = TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2.ZERO_DATE
                    Else
                        .InvDate = dtDate
                    End If
                    ' get the payment date
                    dtDate = New DateTime
                    If qdpPaymentDue.Editable Then
                        dtDate = qdpPaymentDue.DateOnScreen
                    Else
                        qdpPaymentDue.ClearDate()
                    End If
                    If isZeroDate(dtDate) Then
                        .PaymentDueDate = TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2.ZERO_DATE
                    Else
                        .PaymentDueDate = dtDate
                    End If
                    ' Status comes from the calculated status column, not from colStatus, which
                    ' only decides whether the row gets a record.
                    .Status = qgPOPayments.Item("colCalcStatus", ixRow).Value.ToString

                    ' preset the date entered
                    dtDate = GetSoftwareDateForLogonFY()
                    If isZeroDate(dtDate) Then
                        .DateEnt = TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2.ZERO_DATE
                    Else
                        .DateEnt = dtDate
                    End If
                    ' Both invoice number fields take the description box's text.
                    .InvNo = Me.qtbDescription.Text
                    .ViInv = .InvNo

                    ' batchNum stays 0 unless the batch combo is both editable and visible,
                    ' batching is on, and the selected item carries BatchMetaData with a numeric
                    ' BatchNumber. Any exception in the block is swallowed, which also leaves 0.
                    Dim batchNum As Integer = 0
                    If qcbBatchNumber.Editable AndAlso qcbBatchNumber.Visible Then
                        Try
                            ' A number typed into the combo that matches no list item
                            ' (SelectedIndex -1) is first run through the Validating handler with
                            ' a fresh CancelEventArgs, before the selected tag is read. The Cancel
                            ' result is not looked at.
                            If qcbBatchNumber.SelectedIndex = -1 AndAlso IsNumeric(qcbBatchNumber.Text) Then
                                Dim newcancel As New System.ComponentModel.CancelEventArgs
                                qcbBatchNumber_Validating(Nothing, newcancel)
                            End If
                            If CurrBatchEnvironment.BatchType <> GlobalServerCalls.BatchEnvironment.BatchTypes.NoBatching Then
                                Dim md As BatchMetaData = TryCast(GetSelectedListItemTag(qcbBatchNumber), BatchMetaData)
                                If md IsNot Nothing Then Int32.TryParse(md.BatchNumber, batchNum)
                            End If
                        Catch ex As Exception
                        End Try
                    End If
                    .Batch = batchNum
                    ' A blank cell stores the _minDouble marker instead of zero. Otherwise the
                    ' text is parsed by ExtractNumericAmountFromDollarAmount, so N2 text such as
                    ' "1,234.50" is accepted.
                    If String.IsNullOrEmpty(Trim(qgPOPayments.Item("colLiquidate", ixRow).Value.ToString)) Then
                        .Liq = _minDouble
                    Else
                        .Liq = ExtractNumericAmountFromDollarAmount(qgPOPayments.Item("colLiquidate", ixRow).Value.ToString)
                    End If
                    If String.IsNullOrEmpty(Trim(qgPOPayments.Item("colPayment", ixRow).Value.ToString)) Then
                        .Amount = _minDouble
                    Else
                        .Amount = ExtractNumericAmountFromDollarAmount(qgPOPayments.Item("colPayment", ixRow).Value.ToString)
                    End If
                    ' Only status "M" has its positive amounts negated; already-negative values are
                    ' left as they are. A blank status (not yet worked out as F or P) keeps its sign.
                    If .Status IsNot Nothing AndAlso .Status = "M" Then
                        ' With status M, a liquidation of 25.00 becomes -25.00, while -25.00 stays
                        ' -25.00.
                        If .Liq > 0 Then .Liq *= -1
                        If .Amount > 0 Then .Amount *= -1
                    End If
                    ' Flag is set from the use-tax combo here, but the status check below may
                    ' overwrite it with "N".
                    .Flag = GetSelectedListItemTag(qcbUseTax)
                    .Pm1099 = GetSelectedListItemTag(qcb1099)
                    ' The checkbox sets "Y" or "", but when
                    ' frmChangePOPaymentsXUpdateAllSeparateCheck is True its stored value replaces
                    ' the checkbox's, whatever the checkbox shows.
                    If qchkSeparateCheck.Checked Then
                        .DescRfu = "Y"
                    Else
                        .DescRfu = ""
                    End If
                    If frmChangePOPaymentsXUpdateAllSeparateCheck Then
                        .DescRfu = frmChangePOPaymentsXSeparateCheckValue
                    End If
                    .DiscountFlag = BooleanToHPYesNo(qcbDiscountFlag.Checked, False)
                    ' The discount percentage is read with the same dollar-amount parser as the
                    ' grid amounts.
                    .DiscountPct = ExtractNumericAmountFromDollarAmount(qtbDiscount.Text)

                    .VeAddrNo = GetSelectedListItemTag(qcbVendorAddress)
                    ' A blank vendor address tag falls back to address "00".
                    If String.IsNullOrEmpty(Trim(.VeAddrNo)) Then
                        .VeAddrNo = "00"
                    End If
                    ' String.Contains is true for an empty status, so "", "F", "M", "P" and runs
                    ' like "FM" all count as F/M/P. Any other status has its use tax zeroed, and its
                    ' Flag forced to "N" over the qcbUseTax value set above.
                    If .Status IsNot Nothing AndAlso Not "FMP".Contains(.Status) Then
                        .Flag = "N"
                        .UAmount = 0
                        .UTrate = 0
                        ' UOb4 takes the same eight zeros as UOb2.
                        .UOb2 = New String("0"c, 8)
                        .UOb4 = .UOb2
                    End If
                    .Tag = "A" ' entered
                    .WrNo = "00000000"
                    ' This test and the one above split rows into the same two groups. The record
                    ' built so far goes to ComputeUTax through pops.Value, and whatever pops.Value
                    ' holds afterward is written back into the array.
                    If .Status IsNot Nothing AndAlso "FMP".Contains(.Status) Then
                        pops.Value = _POPRecords(ixRecord)
                        ComputeUTax(pops)
                        _POPRecords(ixRecord) = pops.Value
                    End If
                    ' The override map is looked up by the raw colLineNo text, not by the padded
                    ' Line value.
                    .OverrideTrans = IIf(_OverridePaymentAmounts(qgPOPayments.Item("colLineNo", ixRow).Value.ToString), _
                                         "Y", "").ToString
                End With
                ' ixRecord advances only for kept rows, so _POPRecords has no gaps.
                ixRecord = ixRecord + 1
            End If
        Next ixRow 'next record

    End Function
#End Region
#Region "Toolbar Events"
    ''' <summary>
    ''' Serves both the toolbar button and the menu item. On a failed save the form stays open with
    ''' its data as is; the dirty flag is cleared only after a successful save and before the form
    ''' closes.
    ''' </summary>
    Private Sub tsbSaveandReturn_Click(sender As Object, e As System.EventArgs) Handles tsbSaveandReturn.Click, SaveAndReturnMenuItem.Click
        DisplayStatus("Validating and saving PO Payments. Please wait...")
        If Not SaveData() Then
            Exit Sub 'data not saved or not valid
        End If
        ClearDirtyFlag()
        Me.Close() 'data acceptable
    End Sub

    ''' <summary>
    ''' Unlike save-and-return, no status message is shown and the dirty flag is not cleared after a
    ''' successful save.
    ''' </summary>
    Private Sub tsbSaveandStay_Click(sender As Object, e As System.EventArgs) Handles tsbSaveandStay.Click, SaveAndStayMenuItem.Click

        If Not SaveData() Then
            Exit Sub 'data not saved or not valid
        End If

    End Sub

    ''' <summary>
    ''' After a successful save the dirty flag is cleared and the same lookup as tsbNextPOGet_Click
    ''' opens; cancelling it leaves the just-saved PO on screen.
    ''' </summary>
    Private Sub tsbSaveAndNext_Click(sender As Object, e As System.EventArgs) Handles tsbSaveAndNext.Click
        If Not SaveData() Then
            Exit Sub 'data not saved or not valid
        End If
        'data acceptable
        ClearDirtyFlag()

        'display 'next record'
        With POLookup
            .ShowDialog()
            If .DialogResult <> System.Windows.Forms.DialogResult.OK Then
                'If there isn't another record, don't need to do anything, just leave
                Exit Sub
            End If

        End With

    End Sub
#End Region

    ''' <summary>
    ''' Reconfigures internalAcctControl for the current district, then loads it with the account
    ''' last returned by the GL lookup wrapper; the clipText argument plays no part.
    ''' </summary>
    Private Sub UpdateClipText(clipText As String)
        SetUpAccountDataEntry(internalAcctControl, CurrentDistRecord)
        internalAcctControl.ClipText = TELTANORSystem.TELTANORNetBase.GLLookupWrapper.AccountReturned
    End Sub

    ''' <summary>
    ''' Copies the district's account layout into the account control: field count, and each field's
    ''' length, delimiter and numeric flag. Because of On Error Resume Next, a failing step is
    ''' skipped and the remaining assignments and Setup still run.
    ''' </summary>
    Friend Sub SetUpAccountDataEntry(ByRef actin As TELTANORSystem.GUI.Controls.TELTANORAccountClass, Districtin As DISTRICT)
        On Error Resume Next
        actin.FldCount = Districtin.AcNoFields
        For ix As Integer = 0 To Districtin.AcNoFields - 1
            actin.FldLen(ix) = Districtin.AcFieldLen(ix)
            actin.FldDelimiter(ix) = Districtin.AcFieldDelim(ix)
            ' A field counts as numeric only when its type code is exactly "N".
            actin.FldNumeric(ix) = CType(IIf(Districtin.AcFieldType(ix) = "N", True, False), Boolean)
        Next

        actin.AcctTitle = Districtin.AcctTitle
        actin.AllowLookUp = False
        ' set up the account search routine
        actin.DataName = "AccountEntryList" & String.Format("{0:00}", CInt(Districtin.No)) & String.Format("{0:00}", CInt(UserYear))
        ' Setup runs last, after every property it may depend on has been set.
        actin.Setup()
    End Sub

    ''' <summary>
    ''' Only statuses A, F and P re-split the payment amount, and any error while splitting is
    ''' ignored; other statuses leave the amounts alone.
    ''' </summary>
    Private Sub qcbStatus_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles qcbStatus.SelectedIndexChanged
        Dim strStatus As String = CStr(GetSelectedListItemTag(qcbStatus))
        If strStatus = "A" OrElse strStatus = "F" OrElse strStatus = "P" Then
            Try
                SplitPaymentAmount()
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Row index of the last right-click on the grid. Only the mouse-down handler sets it and View
    ''' History reads it; it starts at 0.
    ''' </summary>
    Private _intRowClick As Integer

    ''' <summary>
    ''' Despite its name, this handles CellMouseDown. A right-click on a row stores the row used later by
    ''' View History and opens the menu under the cell.
    ''' </summary>
    Private Sub qgPOPayments_CellContentClick(sender As Object, e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles qgPOPayments.CellMouseDown
        If e.Button = System.Windows.Forms.MouseButtons.Right AndAlso e.RowIndex >= 0 Then
            _intRowClick = e.RowIndex
            ' The menu is placed at the clicked cell's left edge and bottom, relative to the grid.
            Dim intX As Integer = qgPOPayments.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, False).Left + qgPOPayments.Left
            Dim intY As Integer = qgPOPayments.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, False).Bottom

            mnuActionContextMenu.Show(qgPOPayments, intX, intY)
        End If
    End Sub

    ''' <summary>
    ''' Opens a modeless detail view for the row last right-clicked, using the PO number, that row's
    ''' line number as an integer, the current fiscal year and the vendor number. Each use replaces
    ''' the form held in _frmPODetailView.
    ''' </summary>
    Private Sub mnuActionViewHist_Click(sender As System.Object, e As System.EventArgs) Handles mnuActionViewHist.Click
        _frmPODetailView = New frmPODetailView(CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxNo,
                                               CInt(qgPOPayments.Item("colLineNo", _intRowClick).Value.ToString), CurrFY,
                                               CurrVendorRecord.Value.No)
        _frmPODetailView.Show()
    End Sub

    Private Sub Instaprint()
        MsgBox("Under development", MsgBoxStyle.Information)
    End Sub
    ''' <summary>
    ''' The toolbar button and the menu item both route here, and Instaprint only shows an
    ''' information message.
    ''' </summary>
    Private Sub tsbInstaprint_Click(sender As Object, e As EventArgs) Handles tsbInstaprint.Click, tsmInstaprint.Click
        Instaprint()
    End Sub

#Region "View Files"
    Private Sub lnkAttachments_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles lnkAttachments.PreviewKeyDown
        ' True only when the last previewed key was Enter (key code 13); a mouse click resets it
        ' to False, so the flag tells keyboard activation apart from a click.
        _lnkEnterPressed = (e.KeyValue = 13)
    End Sub
    Private Sub lnkAttachments_MouseClick(sender As Object, e As MouseEventArgs) Handles lnkAttachments.MouseClick
        _lnkEnterPressed = False
    End Sub

    ''' <summary>
    ''' Uses one of two paths, chosen by USERSEC_ATCHNEW.UseAPIAttachments. In the older path, the
    ''' dialog result stands for the attachment type: Yes for PO, No for payment attachments, OK for
    ''' requisition.
    ''' </summary>
    Private Sub tsbAttachments_Click(sender As Object, e As EventArgs) Handles tsbAttachments.Click, tsmAttachments.Click
        If Not USERSEC_ATCHNEW.UseAPIAttachments Then

            'Old Attachments
            Try
                Const POAttach As String = "&PO"
                Const REQAttach As String = "&REQ"
                Const PMAttach As String = "P&M"
                Const PONotAllowed As String = "PO not allowed"
                Const REQNotAllowed As String = "REQ not allowed"
                Const PMNotAllowed As String = "PM not allowed"
                Dim choiceType As MessageBoxButtons = MessageBoxButtons.OK
                Dim choiceIcon As MessageBoxIcon = MessageBoxIcon.Question
                Dim defButton As MessageBoxDefaultButton = MessageBoxDefaultButton.Button1
                Dim button1Text As String = ""
                Dim button2Text As String = ""
                Dim button3Text As String = ""
                Dim msgDetail As String = "Which attachment type would you like to view?"
                Dim choice As System.Windows.Forms.DialogResult = System.Windows.Forms.DialogResult.None
                ' All eight combinations of the three permissions are covered. With one type
                ' allowed, the dialog is skipped by presetting choice; with none allowed, a
                ' warning shows and the method ends; otherwise a three-button dialog shows, and a
                ' disallowed type's button reads "... not allowed". The default button is the PO
                ' button, or Button2 (payment attachments) when PO isn't allowed.
                If _ATTCHPO And _ATTCHRQ And _ATTCHPM Then
                    choiceType = MessageBoxButtons.YesNoCancel
                    defButton = MessageBoxDefaultButton.Button1
                    button1Text = POAttach
                    button3Text = REQAttach
                    button2Text = PMAttach
                ElseIf _ATTCHPO And _ATTCHRQ And _ATTCHPM = False Then
                    choiceType = MessageBoxButtons.YesNoCancel
                    defButton = MessageBoxDefaultButton.Button1
                    button1Text = POAttach
                    button3Text = REQAttach
                    button2Text = PMNotAllowed
                ElseIf _ATTCHPO And _ATTCHRQ = False And _ATTCHPM Then
                    choiceType = MessageBoxButtons.YesNoCancel
                    defButton = MessageBoxDefaultButton.Button1
                    button1Text = POAttach
                    button3Text = REQNotAllowed
                    button2Text = PMAttach
                ElseIf _ATTCHPO And _ATTCHRQ = False And _ATTCHPM = False Then
                    choice = System.Windows.Forms.DialogResult.Yes
                ElseIf _ATTCHPO = False And _ATTCHRQ And _ATTCHPM Then
                    choiceType = MessageBoxButtons.YesNoCancel
                    defButton = MessageBoxDefaultButton.Button2
                    button1Text = PONotAllowed
                    button3Text = REQAttach
                    button2Text = PMAttach
                ElseIf _ATTCHPO = False And _ATTCHRQ And _ATTCHPM = False Then
                    choice = System.Windows.Forms.DialogResult.OK
                ElseIf _ATTCHPO = False And _ATTCHRQ = False And _ATTCHPM Then
                    choice = System.Windows.Forms.DialogResult.No
                ElseIf _ATTCHPO = False And _ATTCHRQ = False And _ATTCHPM = False Then
                    choiceType = MessageBoxButtons.OK
                    choiceIcon = MessageBoxIcon.Exclamation
                    msgDetail = "You don't have viewing permission"
                    MessageBox.Show(msgDetail, "View Attachments", choiceType, choiceIcon, MessageBoxDefaultButton.Button1, _
                                    "OK", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0)
                    Exit Sub
                End If
                If choice = System.Windows.Forms.DialogResult.None Then
                    ' Reached only from the branches that set button3Text, so the flag passed as
                    ' button3Text <> "" is True in every case that gets here.
                    choice = MessageBox.Show(msgDetail, "View Attachments", choiceType, choiceIcon, defButton, _
                                             "OK", button1Text, button2Text, "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, button3Text <> "", button3Text, 3)
                End If
                Select Case choice
                    Case System.Windows.Forms.DialogResult.OK
                        ' A requisition can only be viewed when the PO carries a requisition
                        ' number; blank or "000000" gets a message instead.
                        If _ATTCHRQ Then
                            If Me.CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxReqNo.Trim = "" OrElse _
                            Me.CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxReqNo.Trim = "000000" Then
                                MessageBox.Show("This Purchase Order does not have a requistion number.", "", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, _
                                                "OK", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0)
                                Exit Sub
                            Else
                                ' Each quick-view form is created once and reused until it is
                                ' disposed. RemoveHandler before AddHandler keeps exactly one
                                ' subscription; on a new form the removal does nothing.
                                If _VFQ_REQ Is Nothing OrElse _VFQ_REQ.IsDisposed Then
                                    _VFQ_REQ = New frmViewFilesQuick
                                    RemoveHandler _VFQ_REQ.RecordsChanged, AddressOf QuickViewRecordsChangedREQ
                                    AddHandler _VFQ_REQ.RecordsChanged, AddressOf QuickViewRecordsChangedREQ
                                End If
                                _VFQ_REQ.GetAttachmentData(modViewFilesSupport.DocumentTypeAsValue(modViewFilesSupport.DocumentType.Requisition, False), _
                                                           Me.CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxReqNo, _
                                                           UserDiNo, CurrFY)
                                _VFQ_REQ.ShowDialog()
                            End If
                        End If


                    Case System.Windows.Forms.DialogResult.Yes
                        ' The Else covers a press of a "not allowed" button, which shows nothing.
                        If _ATTCHPO Then
                            If _VFQ_PO Is Nothing OrElse _VFQ_PO.IsDisposed Then
                                _VFQ_PO = New frmViewFilesQuick
                                RemoveHandler _VFQ_PO.RecordsChanged, AddressOf QuickViewRecordsChangedPO
                                AddHandler _VFQ_PO.RecordsChanged, AddressOf QuickViewRecordsChangedPO
                            End If
                            _VFQ_PO.GetAttachmentData(modViewFilesSupport.DocumentTypeAsValue(modViewFilesSupport.DocumentType.PurchaseOrder, False), _
                                                      CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxNo, _
                                                      UserDiNo, CurrFY)
                            _VFQ_PO.ShowDialog()
                        Else
                            Exit Sub
                        End If
                    Case System.Windows.Forms.DialogResult.No
                        If _ATTCHPM Then
                            If _VFQ_PM Is Nothing OrElse _VFQ_PM.IsDisposed Then
                                _VFQ_PM = New frmViewFilesQuick
                                RemoveHandler _VFQ_PM.RecordsChanged, AddressOf QuickViewRecordsChangedPM
                                AddHandler _VFQ_PM.RecordsChanged, AddressOf QuickViewRecordsChangedPM
                            End If
                            _VFQ_PM.GetAttachmentData(modViewFilesSupport.DocumentTypeAsValue(modViewFilesSupport.DocumentType.POPayments, False), _
                                                      CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxNo, _
                                                      UserDiNo, CurrFY)
                            _VFQ_PM.ShowDialog()
                        Else
                            Exit Sub
                        End If
                End Select
            Catch ex As Exception
                ' Any error in the older path is shown as a message rather than thrown.
                MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            End Try
        Else

            'New Attachments
            Dim secList As New List(Of TELTANORSystem.ModGlobal.AttachmemtParms)
            ' secList holds the types that may be viewed, while secListAttachInfo only gets an
            ' entry when payment attachments may be added.
            Dim secListAttachInfo As New List(Of TELTANORSystem.ModGlobal.AttachmemtParms)
            Dim attcList As New TELTANORSystem.ModGlobal.AttachmemtParms()
            ' PO and requisition entries are added only when their numbers are non-blank; the
            ' payment entry has no such check and uses the PO number.
            If _ATTCHPO AndAlso CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxNo.Trim <> "" Then
                attcList.DocType = "PO"
                attcList.DocRef = CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxNo
                secList.Add(attcList)
            End If
            If _ATTCHRQ AndAlso CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxReqNo.Trim <> "" Then
                attcList = New TELTANORSystem.ModGlobal.AttachmemtParms()
                attcList.DocType = "REQ"
                attcList.DocRef = CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxReqNo
                secList.Add(attcList)
            End If
            If _ATTCHPM Then
                attcList = New TELTANORSystem.ModGlobal.AttachmemtParms()
                attcList.DocType = "PM"
                attcList.DocRef = CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxNo
                secList.Add(attcList)
                If Not AttachmentsManager.GetAttachmentAccessForModule("PM").IsReadOnly Then
                    ' Both settings are padded to 72 characters so Mid(..., 1, 6) always has six
                    ' characters to read.
                    Dim usrPrefData1 As String = (ProcessRequestForUSERSEC("ATTCHFS", 1, 70)).PadRight(72, " "c)
                    Dim usrPrefData2 As String = (ProcessRequestForUSERSEC("ATTFSPM", 1, 70)).PadRight(72, " "c)
                    attcList = New TELTANORSystem.ModGlobal.AttachmemtParms()
                    attcList.DocType = "PM"
                    attcList.DocRef = CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxNo
                    ' The size from ATTFSPM takes precedence when its first six characters aren't
                    ' blank; otherwise the ATCHFS value is used, but only when it is numeric.
                    If Mid(usrPrefData2, 1, 6).Trim <> "" Then
                        attcList.DocSize = CInt(Mid(usrPrefData2, 1, 6).Trim)
                    ElseIf IsNumeric(Mid(usrPrefData1, 1, 6).Trim) Then
                        attcList.DocSize = CInt(Mid(usrPrefData1, 1, 6).Trim)
                    End If
                    secListAttachInfo.Add(attcList)
                End If

            End If
            ' Only the first character matters here: "Y" turns on the flag passed to the
            ' attachments form.
            Dim sysoptData1 As String = (ProcessRequestForUSERSEC("ATCHSU", 1, 70)).PadRight(72, " "c)
            Cursor.Current = Cursors.WaitCursor
            ' The attachments form is built with the user, district, district name, year, the
            ' allowed types and the "APY" code; it is shown modally and disposed once it closes.
            Dim attForm As New TELTANORSystem.frmAttachments(UserName, Convert.ToInt32(UserDiNo), CurrentDistRecord.Name, Convert.ToInt32(UserYear),
                                                        secList, "APY", Mid(sysoptData1, 1, 1) = "Y", True, secListAttachInfo)
            attForm.ShowDialog()
            attForm.Dispose()

        End If

    End Sub

#End Region

End Class
