' Edits one payment line on a payable in add, change or query mode, keeping the payment,
' liquidation, discount and use-tax fields formatted and consistent with the chosen status. The
' save buttons, menu items and the F2 and F9 keys go through SaveData; on a save-and-stay, the
' calling frmPCL020Info is then asked to save too. Shared flags coordinate the handlers:
' _SaveEnabled, _F2 and _F9 block re-entrant saves, _fillOutLiq and _fillOutAmt each force one
' formatting pass, and most edits set the dirty flag. The batch combo decides whether the payment
' due date may be edited, and batch, description and invoice date changes are passed to
' ChangeReuseValues.
Imports TELTANORSystem.Databases
Imports TELTANORSystem
Imports TELTANORSystem.DBAccess
Imports TELTANORSystem.GUI.Controls.SharedClasses
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.GUI
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports System.ComponentModel
Imports TELTANORSystem.TELTANORNetBase.TELTANORStatusStripManager
Imports CybeLia.GlobalServerCalls.BatchEnvironment

Partial Public Class frmChangePCL020
	Inherits System.Windows.Forms.Form
	Implements IDataForm

#Region "Properties"

	''' <summary>
	''' The getter reads the record back from the vendor display control. The setter assigns
	''' VendorNumber to that control first and reads its address combo count only afterwards, so the
	''' count reflects the control's state after the assignment.
	''' </summary>
	Public Property CurrVendorRecord() As GlobalServerCalls.VendorRecord
		Get
			Return UcVendorDisplay1.CurrVendorRecord
		End Get
		Set(ByVal value As GlobalServerCalls.VendorRecord)

			' A missing record or a record without a vendor number blanks the vendor labels and
			' hides the deleted marker.
			If value Is Nothing OrElse value.Value.No Is Nothing Then
				UcVendorDisplay1.VendorNumber = ""
				qlVendorID.Text = ""
				lblWithhold.Text = ""
				qlVendorDeleted.Visible = False
			Else
				UcVendorDisplay1.VendorNumber = value.Value.No
				qlVendorID.Text = value.Value.No & " - " & value.Value.Name
				Try
					' Chooses the address text by count, for example 0 gives "No Addresses", 1
					' gives "1 Address" and 3 gives "3 Addresses". Any exception here is swallowed
					' and leaves the previous text.
					Select Case UcVendorDisplay1.qcbVendorAddress.Items.Count
						Case 0
							qlAddressCount.Text = "No Addresses"
						Case 1
							qlAddressCount.Text = "1 Address"
						Case Else
							qlAddressCount.Text = UcVendorDisplay1.qcbVendorAddress.Items.Count.ToString & " Addresses"
					End Select
				Catch ex As Exception

				End Try
				lblWithhold.Text = value.HoldMessage
				' The deleted marker shows only when the Deleted field is exactly "Y".
				qlVendorDeleted.Visible = value.Value.Deleted = "Y"
				qlVendorID_SizeChanged(Nothing, New System.EventArgs)
			End If

		End Set
	End Property

	Public Property DisplayingData As Boolean
		Get
			Return _displayingData
		End Get
		Private Set(ByVal value As Boolean)
			_displayingData = value
		End Set
	End Property


	''' <summary>
	''' These flags can be read from outside, but only this class can set them.
	''' </summary>
	Public Property IgnoreVendorAddressNoComboChange As Boolean
		Get
			Return _ignoreVendorAddressNoComboChange
		End Get
		Private Set(ByVal value As Boolean)
			_ignoreVendorAddressNoComboChange = value
		End Set
	End Property

	Public Property IgnoreVendorNumberChanged As Boolean
		Get
			Return _ignoreVendorNumberChanged
		End Get
		Private Set(ByVal value As Boolean)
			_ignoreVendorNumberChanged = value
		End Set
	End Property

	Public Property NewEMRecord As PCL020Manager.EMPaymentRecord
		Get
			Return _newEMRecord
		End Get
		Set(ByVal value As PCL020Manager.EMPaymentRecord)
			_newEMRecord = value
		End Set
	End Property

	Public Property SSManager As TELTANORSystem.TELTANORNetBase.TELTANORStatusStripManager
		Get
			Return _SSManager
		End Get
		Set(ByVal value As TELTANORSystem.TELTANORNetBase.TELTANORStatusStripManager)
			_SSManager = value
		End Set
	End Property


	''' <summary>
	''' Open batches are fetched before the drop-down is rebuilt from them.
	''' </summary>
	Private Sub qcbBatchRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles qcbBatchRefresh.Click
		GetAllOpenBatches()
		PopulateBatchesDropDown()
	End Sub

	''' <summary>
	''' The form closes only after a successful save. On failure the save timer is re-enabled so the
	''' user can try again.
	''' </summary>
	Private Sub tsbSaveandReturn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSaveandReturn.Click, _
					SaveAndReturnMenuItem.Click

		If SaveData() Then
			ClearDirtyFlag()
			Me.Close()
		Else
			tmrEnableSave.Enabled = True   ' try again
		End If
	End Sub

	''' <summary>
	''' Runs when saving is enabled, or when the F9 handler is driving it. That handler clears
	''' _SaveEnabled before clicking, so _F9 is what lets its call through. _SaveEnabled is cleared
	''' here to block a second save until a failure or the timer path.
	''' </summary>
	Private Sub tsbSaveandStay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveAndStayMenuItem.Click, tsbSaveandStay.Click
		If Not (_F9 OrElse _SaveEnabled) Then Exit Sub

		_SaveEnabled = False
		If SaveData() Then

			Dim frmPCL020 As frmPCL020Info

			' After this form saves, a calling frmPCL020Info saves as well. Its _StayInAddMode is
			' set to whether this form is adding, and it is reset to False whether that save
			' succeeds, fails or throws.
			If Not CallingForm Is Nothing Then
				frmPCL020 = TryCast(CallingForm, frmPCL020Info)
				If Not frmPCL020 Is Nothing Then
					' now see if we should just add the item or also refresh the calling window
					frmPCL020._StayInAddMode = (Mode = DATA_FORM_MODE.ADD_MODE)
					Try
						If frmPCL020.SaveData Then
							DisplayStatus("Payment Saved")
							' After an add, a payment array length equal to
							' MAX_PAYMENT_LINES_PLUS_ONE means the payable is full, and the user
							' is told so.
							If Mode = DATA_FORM_MODE.ADD_MODE AndAlso CurrEMPaymentRecords.EMPayments.Length = MAX_PAYMENT_LINES_PLUS_ONE Then
								MessageBox.Show("That was the One Thousandth payment.  No more payments can be added to this Payable.", _
									"Save", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, _
										  MessageBoxDefaultButton.Button1, "OK", "Yes", "No", "Cancel", "Abort", _
									   "Retry", "Ignore")
							End If
						Else
							DisplayStatus("Save failed")
						End If
					Catch ex As Exception
						DisplayStatus("Save failed: " & ex.Message)
					End Try
					frmPCL020._StayInAddMode = False

				End If
			End If
			ClearDirtyFlag()
			_CtlToSelect = Nothing
			' In add mode the amounts are cleared and the reuse values refreshed for the next
			' payment. The length check warns again whenever the count is at or above the limit.
			If Mode = DATA_FORM_MODE.ADD_MODE Then
				qtbLiquidate.Clear()
				qtbPayment.Clear()
				ChangeReuseValues(ReuseChoices.All)
				PopulatePaymentActions()
				If _currEMPaymentRecords.EMPayments.Length >= MAX_PAYMENT_LINES_PLUS_ONE Then DisplayStatus("Cannot add. There are already " & (_currEMPaymentRecords.EMPayments.Length).ToString & " payments on this payable.")

			ElseIf Mode = DATA_FORM_MODE.CHANGE_MODE Then

				' In change mode the current status is reselected and the record redisplayed. This
				' can fire qcbStatus_SelectedIndexChanged, which sets the dirty flag.
				PopulatePaymentActions()
				If Not CurrEMPaymentRecord Is Nothing AndAlso
				   Not CurrEMPaymentRecord.Value.Status Is Nothing Then
					SelectItemByString(qcbStatus, CurrEMPaymentRecord.Value.Status)
					DisplayData()
				End If
			End If
			' Cleared a second time because the reselection and redisplay above can set the dirty
			' flag again.
			ClearDirtyFlag()
		Else
			_SaveEnabled = True   ' try again
		End If
		Try
			Me.BringToFront()
			If Me.Enabled = False Then
				Me.Enabled = True
			End If

			' The status strip message is captured once and shown on this form and on a calling
			' frmPCL020Info. Focus goes to _CtlToSelect, which is cleared after a successful save,
			' or else to the status combo.
			Dim msg As String = ""
			If Not _SSManager Is Nothing Then
				msg = _SSManager.getStatusMessage
			End If

			If Not _CtlToSelect Is Nothing Then
				_CtlToSelect.Focus()
			Else
				qcbStatus.Focus()
			End If
			DisplayStatus(msg)
			If Not CallingForm Is Nothing Then
				Dim pcl020Info As frmPCL020Info = TryCast(CallingForm, frmPCL020Info)
				If Not pcl020Info Is Nothing Then
					pcl020Info.DisplayStatus(msg)
				End If
			End If
		Catch ex As Exception

		End Try
		' The save timer is re-enabled on every path, whether the save succeeded or failed.
		tmrEnableSave.Enabled = True   ' try again
	End Sub

	Private Sub frmChangePCL020_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated


	End Sub

	Private Sub tsbPrintScreen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbPrintScreen.Click, PrintScreenMenuItem.Click
		PrintForm(Me)
	End Sub


	Private Sub qtbPayment_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles qtbPayment.Validated
		DisplayUseTaxAmount()
	End Sub
	''' <summary>
	''' Shows use tax only when the selected status tag is found in "FMP", such as "F", "M" or "P",
	''' and a use-tax flag is selected. A scratch payment record gets the amount, flag and status
	''' and is passed to ComputeUTax, whose UAmount is shown. Any early exit or exception leaves AMT
	''' at 0, displayed as currency zero.
	''' </summary>
	Private Sub DisplayUseTaxAmount()
		Dim AMT As Double
		Try
			Dim sbStatus As Object
			sbStatus = (GetSelectedListItemTag(qcbStatus))
			If sbStatus Is Nothing OrElse "FMP".Contains(sbStatus.ToString) = False Then Exit Try
			' First Amount and Use Tax only
			Dim oFlag As Object
			oFlag = (GetSelectedListItemTag(qcbUseTax))
			If oFlag Is Nothing Then Exit Try
			Dim amts As New PCL020Manager.EMPaymentRecord
			' The fields are set on a local and assigned back to Value before ComputeUTax reads
			' the record.
			Dim pmt As GLDSYS.EP_PAYMENT = amts.Value
			pmt.Amount = ExtractNumericAmountFromDollarAmount(qtbPayment.Text)
			pmt.Flag = oFlag.ToString
			pmt.Status = sbStatus.ToString
			amts.Value = pmt
			ComputeUTax(amts)
			AMT = amts.Value.UAmount
		Catch ex As Exception

		End Try
		qlUseTaxAmount.Text = AMT.ToString("C")
	End Sub

	Private Sub qtbDiscount_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles qtbDiscount.TextChanged
		DisplayDiscNet()
	End Sub

	Private Sub DisplayDiscNet()
		Try
			Dim DiscRate As Double
			' A failed parse leaves the rate or amount at 0. Both texts have only "$"
			' removed; thousands separators are accepted by the parse. For example, $1,000.00 at a
			' rate of 2 gives discount $20.00 and net $980.00.
			Double.TryParse(Replace(qtbDiscount.Text, "$", ""), DiscRate)
			Dim PmtAmt As Double
			Double.TryParse(Replace(qtbPayment.Text, "$", ""), PmtAmt)
			' With the discount unchecked or a zero rate, the net label shows the payment text
			' exactly as typed.
			If qcbDiscountFlag.Checked Then
				If DiscRate = 0 Then
					qlDiscountAmount.Text = ""
					qlNetAmount.Text = qtbPayment.Text
				Else
					Dim da As Double = PmtAmt * (DiscRate / 100)
					qlDiscountAmount.Text = FormatNumericString(da, "$#,##0.00")
					qlNetAmount.Text = FormatNumericString(PmtAmt - da, "$#,##0.00")
				End If
			Else
				qlDiscountAmount.Text = ""
				qlNetAmount.Text = qtbPayment.Text
			End If
		Catch ex As Exception

		End Try
		' Outside query mode the dirty flag is set on every call, even when neither value parsed.
		If Not Mode = DATA_FORM_MODE.QUERY_MODE Then SetDirtyFlag()
	End Sub
	''' <summary>
	''' Handles the Validating event of three text boxes and is also called directly with a fresh
	''' CancelEventArgs to force formatting. The Cancel flag is never set, so focus is never held.
	''' </summary>
	Private Sub ValidateNumericFields(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles qtbPayment.Validating, _
						   qtbLiquidate.Validating, _
						   qtbDiscount.Validating
		Dim qtbCurr As TELTANORTextBox = sender

		If Not qtbCurr Is Nothing Then
			Dim s As String
			s = qtbCurr.Text
			Dim num As Double = 0
			' Auto-fills an empty liquidation from the payment when the status is "P" and the
			' amount is positive, capped at CurrBalance. For example, a payment of $500 against a
			' balance of $300 gives a liquidation of $300.00.
			If (qtbCurr.Name = qtbLiquidate.Name Or qtbCurr.Name = qtbPayment.Name) AndAlso String.IsNullOrEmpty(qtbLiquidate.Text) = True Then
				If Not String.IsNullOrEmpty(qtbPayment.Text) Then
					If status() = "P" Then
						s = qtbPayment.Text
						num = ExtractNumericAmountFromDollarAmount(s)
						If num > 0 Then
							If num <= CurrBalance Then
								s = "$" & FormatNumericString(num, "#,##0.00")
								qtbLiquidate.Text = s
							Else
								s = "$" & FormatNumericString(CurrBalance, "#,##0.00")
								qtbLiquidate.Text = s
							End If
							_fillOutLiq = False
						End If
					End If
				End If
			End If
			' An empty liquidation or payment stays blank unless its fill-out flag is set. Any
			' pass that does not match a flag clears it, so each flag works for one validation
			' only. An empty discount is always formatted as 0.00.
			If qtbCurr.Name = qtbLiquidate.Name AndAlso Not _fillOutLiq Then
				If String.IsNullOrEmpty(qtbCurr.Text) = True Then
					Exit Sub
				End If
			Else
				_fillOutLiq = False
			End If

			If qtbCurr.Name = qtbPayment.Name AndAlso Not _fillOutAmt Then
				If String.IsNullOrEmpty(qtbCurr.Text) = True Then
					Exit Sub
				End If
			Else
				_fillOutAmt = False
			End If
			' Parses the text as a dollar amount first and falls back to Double.TryParse when that
			' yields 0. A text that parses neither way becomes 0 and is shown as "$0.00".
			s = qtbCurr.Text
			num = 0
			If Not String.IsNullOrEmpty(s) Then num = ExtractNumericAmountFromDollarAmount(s)
			If num = 0 Then
				Double.TryParse(s, num)
			End If
			' The discount is a percent: it is formatted as a plain number, without the dollar sign.
			s = If(qtbCurr Is qtbDiscount, "", "$") & FormatNumericString(num, "#,##0.00")
			qtbCurr.Text = s
		End If
	End Sub

	Private Sub ExitMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitMenuItem.Click, tsbExit.Click
		Me.Close()
	End Sub

	''' <summary>
	''' Use tax is recomputed before the query-mode check, so it updates even when the form is only
	''' inspecting. Every other change starts by clearing the liquidation field.
	''' </summary>
	Private Sub qcbStatus_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles qcbStatus.SelectedIndexChanged
		DisplayUseTaxAmount()
		If Mode = DATA_FORM_MODE.QUERY_MODE Then Exit Sub
		Dim curStatus As TELTANORComboBox
		curStatus = qcbStatus
		If curStatus.SelectedIndex < 0 Then Exit Sub
		SetDirtyFlag()
		Dim s As String = curStatus.ListItemTag(curStatus.SelectedIndex)
		Try
			qtbLiquidate.Text = ""

			' Status "C" locks both amounts, sets the liquidation to MaxLiquidatable and forces
			' the payment to "0". Setting _fillOutAmt makes the direct validation format it as
			' "$0.00". Status "F" locks only the liquidation at the maximum, and every other
			' status unlocks both fields.
			If s = "C" Then
				Dim qtb As TELTANORTextBox
				qtb = qtbLiquidate
				qtb.Editable = False
				_maxliq = MaxLiquidatable()
				qlMaxLiq.Text = "Max Liquidatable = " & _
					Format(_maxliq, "$#,##0.00")
				qtb.Text = Format(_maxliq, "$#,##0.00")
				Dim qpmt As TELTANORTextBox
				qpmt = qtbPayment
				qpmt.Editable = False
				qpmt.Text = "0"
				_fillOutAmt = True
				ValidateNumericFields(qtbPayment, New System.ComponentModel.CancelEventArgs)
				_fillOutAmt = False
			ElseIf s = "F" Then
				Dim qtb As TELTANORTextBox
				qtb = qtbLiquidate
				qtb.Editable = False
				_maxliq = MaxLiquidatable()
				qlMaxLiq.Text = "Max Liquidatable = " & _
					Format(_maxliq, "$#,##0.00")
				qtb.Text = Format(_maxliq, "$#,##0.00")
				qtbPayment.Editable = True
			Else
				qtbLiquidate.Editable = True
				qtbPayment.Editable = True
			End If
			' Applies only when a batch environment is active: status "R" clears and locks the
			' batch combo, and any other status unlocks it.
			If CurrBatchEnvironment.BatchType <> BatchTypes.NONE Then
				If "R".Contains(s) Then
					With qcbBatchNumber
						.SelectedIndex = -1
						.Editable = False
					End With
				Else
					qcbBatchNumber.Editable = True
				End If
			End If
		Catch ex As Exception

		End Try
	End Sub

	Private Sub tsbSaveandReturn_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbSaveandReturn.MouseEnter, _
	tsbSaveandStay.MouseEnter, tsbPrintScreen.MouseEnter, tsCLPayments.MouseEnter
	End Sub

	''' <summary>
	''' Unchecking the discount locks the field and sets it to "0", which the direct validation
	''' formats as "0.00".
	''' </summary>
	Private Sub qcbDiscountFlag_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles qcbDiscountFlag.CheckedChanged
		If qcbDiscountFlag.Checked Then
			qtbDiscount.Editable = True
		Else
			With qtbDiscount
				.Editable = False
				.Text = "0"
			End With

			ValidateNumericFields(qtbDiscount, New System.ComponentModel.CancelEventArgs)
		End If
		SetDirtyFlag()
	End Sub
#End Region

	''' <summary>
	''' Errors from closing the wait form are ignored, so the closed event is still raised.
	''' </summary>
	Private Sub frmChangePCL020_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		Try
			frmWait.Close()
		Catch ex As Exception

		End Try

		RaiseEvent DataFormClosed(sender, e)

		WindowMenu_Add(Me, "")

	End Sub

	''' <summary>
	''' Listeners get the closing event before the form's settings are saved.
	''' </summary>
	Private Sub frmChangePCL020_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		RaiseEvent DataFormClosing(sender, e)
		' save positions for next time.

		SaveSettings()
	End Sub

	''' <summary>
	''' F2 and F9 run only when no such save is already in progress and saving is enabled. The
	''' in-progress flag is set and saving disabled before the simulated click. The flag is reset
	''' even if the click throws. The Add key is passed to HandleFormKeyDown.
	''' </summary>
	Private Sub frmChangePCL020_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
		DisplayStatus(Nothing)
		Select Case e.KeyCode
			Case Keys.F2
				If Not (_F2 OrElse Not _SaveEnabled) Then
					_F2 = True
					_SaveEnabled = False
					Try
						tsbSaveAllAndReturn.PerformClick()
					Catch ex As Exception
					End Try
					_F2 = False
				End If
			Case Keys.F9
				If Not (_F9 OrElse Not _SaveEnabled) Then
					_F9 = True
					_SaveEnabled = False

					Try
						SaveAndStayMenuItem.PerformClick()
					Catch ex As Exception
					End Try
					_F9 = False
				End If
			Case Keys.Add
				HandleFormKeyDown(sender, e)
				If e.SuppressKeyPress Then Exit Sub
			Case Else

		End Select
	End Sub

	Private Sub frmChangePCL020_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
	End Sub

	''' <summary>
	''' In add mode the due date is cleared. The wait form is then closed, the status combo is
	''' targeted for focus and Timer1 is started. The reversed-fields note is flashed and moved by
	''' timers unless the user has dismissed it.
	''' </summary>
	Private Sub frmChangePCL020_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
		Try
			If Mode = DATA_FORM_MODE.ADD_MODE Then ClearDate(qdpPaymentDue)
			frmWait.Close()
			Activate()
			_CtlToSelect = qcbStatus
			Timer1.Enabled = True
		Catch ex As Exception
		End Try

		RaiseEvent DataFormShown(sender, e)

		EnableNextCLButtons()
		If _SettingDontShowMsg2 Then
			qlFieldsReversed.Visible = False
			picBlue.Visible = False
			picGreen.Visible = False
			LinkLabel1.Visible = False
			qlPicBackground.Visible = False
		Else
			tmrFlashNote.Enabled = True
			tmrMove.Enabled = True
		End If

	End Sub

	''' <summary>
	''' Hides the note and records the choice, so later Shown events hide it at once.
	''' </summary>
	Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
		qlFieldsReversed.Visible = False
		picBlue.Visible = False
		picGreen.Visible = False
		LinkLabel1.Visible = False
		qlPicBackground.Visible = False
		_SettingDontShowMsg2 = True
	End Sub

	''' <summary>
	''' Settings load first, then the caption and window-menu entry are set by mode. In add mode, a
	''' batch whose first four characters are not numeric is replaced by the reused batch. The
	''' invoice date falls back to CurrSoftwareDate when date reuse is off or the reused date is
	''' zero.
	''' </summary>
	Private Sub frmChangePCL020_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

		LoadSettings()

		frmChangePCL020ClosingWithSaveALL = False

		If Mode = DATA_FORM_MODE.CHANGE_MODE Then
			_FormCaption = "Change Payable "

			WindowMenu_Add(Me, "Change Payable", False)

		ElseIf Mode = DATA_FORM_MODE.ADD_MODE Then
			ClearDate(qdpPaymentDue)
			_FormCaption = "Add Payable "


			WindowMenu_Add(Me, "Add Payable", False)
			If _PrefReuseBatch Then
				If Not IsNumeric(Mid(Me.qcbBatchNumber.Text, 1, 4)) Then
					' Means not all numbers, nor is it even nullstring
					SelectItemByString(qcbBatchNumber, ReuseBatch)
					qcbBatchNumber_SelectedIndexChanged(Nothing, New System.EventArgs)
				End If
			End If
			If _PrefReuseInvoiceDescription Then
				If qtbDescription.Text.Trim = "" Then
					' then reuse Memo version
					qtbDescription.Text = ReuseInvoice
				End If
			End If
			If _PrefReuseInvoiceDate = False OrElse isZeroDate(ReuseInvoiceDate) = True Then
				qdpInvoiceDate.Value = frmChangePOPaymentX.CurrSoftwareDate
			Else
				qdpInvoiceDate.Value = ReuseInvoiceDate
			End If


		ElseIf Mode = DATA_FORM_MODE.QUERY_MODE Then
			_FormCaption = "Inspect Payable "

			WindowMenu_Add(Me, "Inspect Payable", False)
		End If
		Me.Text = _FormCaption


		EnableNextCLButtons()
	End Sub

	''' <summary>
	''' Resolves a typed batch that matches no list item. Digits are taken from the first four
	''' characters and left-padded to four, for example "12a" gives "0012". When no item matches,
	''' the text is cleared and a not-found message is shown. The early exits skip
	''' EnableDueDateByBatch.
	''' </summary>
	Private Sub qcbBatchNumber_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles qcbBatchNumber.Validating


		If _FormClosing OrElse Mode = DATA_FORM_MODE.QUERY_MODE Then Exit Sub

		DisplayStatus("")
		With qcbBatchNumber

			If .SelectedIndex < 0 Then
				Dim s As String

				s = Mid(.Text, 1, 4).Trim
				If s = "" Then Exit Sub
				Dim sTemp As String = ""
				For i As Integer = 1 To s.Length
					If IsNumeric(Mid(s, i, 1)) Then sTemp &= Mid(s, i, 1)
				Next
				If IsNumeric(sTemp) Then
					If sTemp.Length < 4 Then sTemp = sTemp.PadLeft(4, "0"c)
					SelectItemByString(qcbBatchNumber, sTemp)
					qcbBatchNumber_SelectedIndexChanged(Nothing, New System.EventArgs)
					If qcbBatchNumber.SelectedIndex = -1 Then
						.Text = ""
						DisplayStatus("Batch " & sTemp & " not found")
					End If
				End If
			End If
		End With
		EnableDueDateByBatch()
	End Sub

	''' <summary>
	''' Returns the selected status tag as text, or "" when nothing is selected or the item has no
	''' tag.
	''' </summary>
	Private Function status() As String
		If qcbStatus.SelectedItem Is Nothing Then Return ""
		Dim item As TELTANORListItem = TryCast(qcbStatus.SelectedItem, TELTANORListItem)
		If Not item Is Nothing AndAlso Not item.ListItemTag Is Nothing Then
			Return item.ListItemTag.ToString
		Else
			Return ""
		End If
	End Function

	''' <summary>
	''' The due date is locked on every change. It is unlocked only when the combo is visible, the
	''' form is not in query mode, the selected batch has type "X" and the user's security allows a
	''' non-zero batch to be the revolving batch.
	''' </summary>
	Private Sub qcbBatchNumber_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles qcbBatchNumber.SelectedIndexChanged
		SetDirtyFlag()
		qdpPaymentDue.Enabled = False
		qdpPaymentDue.Editable = False
		qdpPaymentDue.DateTextBox.TabStop = False
		If qcbBatchNumber.Visible AndAlso Not _mode = DATA_FORM_MODE.QUERY_MODE Then
			If qcbBatchNumber.SelectedIndex >= 0 Then
				Try
					Dim batch As GlobalServerCalls.BatchMetaData = TryCast(qcbBatchNumber.ListItemTag(qcbBatchNumber.SelectedIndex), GlobalServerCalls.BatchMetaData)
					If Not batch Is Nothing AndAlso (batch.BatchType = "X" And _APDCTLUserSec.Allow_a_Non_Zero_Batch_to_be_the_Revolving_Batch) Then
						qdpPaymentDue.Enabled = True
						qdpPaymentDue.Editable = True
						qdpPaymentDue.DateTextBox.TabStop = True

					End If
				Catch ex As Exception
				End Try
			End If
		End If
	End Sub

	''' <summary>
	''' Selecting all the text on entry lets typing replace the whole value.
	''' </summary>
	Private Sub qtb_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles qtbPayment.Enter, qtbLiquidate.Enter, qtbDiscount.Enter, qtbDescription.Enter, _
	txtRecon.Enter
		Dim qtb As TELTANORTextBox
		qtb = TryCast(sender, TELTANORTextBox)
		If Not qtb Is Nothing Then qtb.SelectAll()

	End Sub

	Private Sub qtbDescription_TextChanged(sender As Object, e As EventArgs) Handles qtbDescription.TextChanged
		SetDirtyFlag()

	End Sub
	''' <summary>
	''' Skipped while closing or in query mode, so neither case updates the reused description.
	''' </summary>
	Private Sub qtbDescription_Validating(sender As Object, e As CancelEventArgs) Handles qtbDescription.Validating
		If _FormClosing OrElse Mode = DATA_FORM_MODE.QUERY_MODE Then Exit Sub

		ChangeReuseValues(ReuseChoices.InvoiceDescription)

	End Sub

	Private Sub qdpInvoiceDate_Enter(sender As Object, e As EventArgs) Handles qdpInvoiceDate.Enter
	End Sub

	Private Sub qdpInvoiceDate_GotFocus(sender As Object, e As EventArgs) Handles qdpInvoiceDate.GotFocus
	End Sub

	Private Sub qdpInvoiceDate_Leave(sender As Object, e As EventArgs) Handles qdpInvoiceDate.Leave
	End Sub

	Private Sub qdpInvoiceDate_LostFocus(sender As Object, e As EventArgs) Handles qdpInvoiceDate.LostFocus
	End Sub

	Private Sub qdpInvoiceDate_Validating(sender As Object, e As CancelEventArgs) Handles qdpInvoiceDate.Validating
		If _FormClosing OrElse Mode = DATA_FORM_MODE.QUERY_MODE Then Exit Sub

		SetDirtyFlag()
		ChangeReuseValues(ReuseChoices.InvoiceDate)
	End Sub

	''' <summary>
	''' The dirty flag and the reused invoice date are updated on every value change, not only on
	''' validation.
	''' </summary>
	Private Sub qdpInvoiceDate_ValueChanged(sender As Object, e As EventArgs) Handles qdpInvoiceDate.ValueChanged
		SetDirtyFlag()
		ChangeReuseValues(ReuseChoices.InvoiceDate)
	End Sub

	''' <summary>
	''' Closing the drop-down and committing a selection both re-check the due-date lock and update
	''' the reused batch.
	''' </summary>
	Private Sub qcbBatchNumber_DropDownClosed(sender As Object, e As EventArgs) Handles qcbBatchNumber.DropDownClosed
		EnableDueDateByBatch()
		SetDirtyFlag()
		ChangeReuseValues(ReuseChoices.Batch)
	End Sub

	Private Sub qcbBatchNumber_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles qcbBatchNumber.SelectionChangeCommitted
		EnableDueDateByBatch()
		SetDirtyFlag()
		ChangeReuseValues(ReuseChoices.Batch)
	End Sub

End Class
