' Handles several parts of the payment change form: the vendor address lookup, a 60-tick animation
' that moves two picture boxes between the payment and liquidate rows, toggles for what happens
' after saving and for inheriting the PO address, note indicators and note dialogs for PO, RQ and
' PM, a budget balance lookup, and label placement when labels resize. Each note dialog handler
' calls CheckForNotes after closing, but only when its note mode is Enabled, and then raises
' NotesWereViewed. SetIcon, tsmInheritAddressFromPO_CheckedChanged and PresetVendorAddress all
' share the frmChangePOPaymentsInheritAddressFromPO flag. Many handlers silently swallow
' exceptions.
Imports System.Math
Imports TELTANORSystem.Databases
Imports TELTANORSystem.GUI
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.WinDevAPI

Partial Public Class frmChangePOPaymentX
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Disables the button while the lookup dialog is open so it cannot be reopened, and re-enables
	''' it in Finally even if the dialog fails. Only the first space-separated token of the current
	''' address text is passed, so "02 Main St" passes "02".
	''' </summary>
	Private Sub btnVALookup_Click(sender As Object, e As EventArgs) Handles btnVALookup.Click
		Try
			btnVALookup.Enabled = False
			_VALookupForm = New frmVendorAddresses(CurrVendorRecord.Value.No, Split(qcbVendorAddress.Text, " ")(0))
			_VALookupForm.ShowDialog()
		Catch pEx As Exception
		Finally
			btnVALookup.Enabled = True
		End Try
	End Sub

	''' <summary>
	''' Raised by the lookup form opened above; it selects the matching entry in the address combo.
	''' </summary>
	Private Sub _VALookupForm_AddressSelected(address As String) Handles _VALookupForm.AddressSelected
		Try
			SelectItemByString(qcbVendorAddress, address, True, True, 0)
		Catch pEx As Exception
		End Try
	End Sub

	''' <summary>
	''' The Static locals keep their values between ticks, so one animation runs across 61 ticks
	''' (iCount 0 to 60). picBlue slides down from the payment row toward the liquidate row while
	''' picGreen slides up, sways sideways and rotates.
	''' </summary>
	Private Sub tmrMove_Tick(sender As Object, e As EventArgs) Handles tmrMove.Tick
		Static iGreen As Bitmap = Nothing
		Static iCount As Integer
		Static lastRotated As Image = Nothing
		Dim AngleToUse As Double
		Dim SineOffset As Double
		Dim ImageX As Integer
		Dim ImageLeft As Integer
		Dim ImageY As Integer
		Dim ImageTop As Integer
		' The source icon is loaded once and reused; it is never disposed here.
		If iGreen Is Nothing Then iGreen = GetTELTANORIcon("icoREWINDGREEN24").ToBitmap
		ImageLeft = qtbPayment.Left + qtbPayment.Width
		ImageX = qtbPayment.Left + qtbPayment.Width
		ImageY = qtbPayment.Top - 2
		ImageTop = qtbLiquidate.Top - 2
		AngleToUse = (360 - (iCount * 6))
		SineOffset = Sin((iCount * 3) * 0.017458833333333333)
		ImageX = CInt(ImageLeft + 5 + (SineOffset * 40))
		' Integer division spreads the vertical distance over 60 steps. With ImageY 100 and
		' ImageTop 160, at iCount 30 both boxes sit at 130, and at iCount 60 they have fully
		' swapped rows.
		picBlue.Location = New Point(ImageLeft, ImageY + ((iCount * (ImageTop - ImageY)) \ 60))
		' The horizontal sway puts picGreen at ImageLeft + 5 plus up to 40 pixels either way.
		picGreen.Location = New Point(ImageX, ImageTop - ((iCount * (ImageTop - ImageY)) \ 60))
		' The angle drops by 6 degrees per tick, so 60 ticks make one full turn.
		picGreen.Image = RotateBitmap(iGreen, 360 - (iCount * 6))
		' Frees the previous rotated frame once the new one is shown, but never the cached source
		' bitmap, which is displayed again at the end.
		If lastRotated IsNot Nothing AndAlso lastRotated IsNot iGreen Then lastRotated.Dispose()
		lastRotated = picGreen.Image
		picGreen.BackColor = Color.PaleGreen
		' Pumps pending messages so each frame paints before the next tick.
		Application.DoEvents()
		iCount = iCount + 1
		' After the 61st frame the boxes are snapped to their swapped rows and the unrotated image
		' is restored. The counter is reset and the timer stopped, so enabling it again replays
		' the animation from the start.
		If iCount = 61 Then
			picGreen.Image = iGreen
			If lastRotated IsNot Nothing AndAlso lastRotated IsNot iGreen Then lastRotated.Dispose()
			lastRotated = Nothing
			picGreen.Location = New Point(ImageLeft, ImageY)
			picBlue.Location = New Point(ImageLeft, ImageTop)
			iCount = 0
			tmrMove.Enabled = False
		End If
	End Sub

	Private Sub picGreen_Click(sender As Object, e As EventArgs) Handles picGreen.Click, picBlue.Click

	End Sub

	''' <summary>
	''' Shared by the toolbar button and the menu item; it flips the stored preference, then
	''' refreshes the icon and tooltip to match.
	''' </summary>
	Private Sub tsbSamePOLineAfterSave_Click(sender As Object, e As EventArgs) Handles tsbSamePOLineAfterSave.Click, tsmSamePOLineAfterSave.Click
		_PrefSamePOLineAfterSave = Not _PrefSamePOLineAfterSave

		SetIcon()
	End Sub

	''' <summary>
	''' A tacked icon marks the on state. Each tooltip includes the menu item's shortcut text, and
	''' the inherit-address menu image is kept in step with the shared flag.
	''' </summary>
	Private Sub SetIcon()
		Try

			If _PrefSamePOLineAfterSave Then
				SetupMenuAndButtonAuto(tsmSamePOLineAfterSave, tsbSamePOLineAfterSave, "icoTACKED24", Nothing, Nothing)
				tsbSamePOLineAfterSave.ToolTipText = "After saving, choose a Payment Type or Select the Next PO/Line" & Chr(13) & Chr(10) &
				  "Currently set to stay on the same PO Line and choose a Payment Type [" & tsmSamePOLineAfterSave.ShortcutKeyDisplayString & "]"
			Else
				SetupMenuAndButtonAuto(tsmSamePOLineAfterSave, tsbSamePOLineAfterSave, "icoTACK24", Nothing, Nothing)
				tsbSamePOLineAfterSave.ToolTipText = "After saving, choose a Payment Type or Select the Next PO/Line" & Chr(13) & Chr(10) &
				  "Currently set to Select the Next PO/Line [" & tsmSamePOLineAfterSave.ShortcutKeyDisplayString & "]"
			End If

			If frmChangePOPaymentsInheritAddressFromPO Then
				tsmInheritAddressFromPO.Image = GetTELTANORIcon("icoTACKED24").ToBitmap
			Else
				tsmInheritAddressFromPO.Image = GetTELTANORIcon("icoTACK24").ToBitmap
			End If
		Catch pEx As Exception
		End Try
	End Sub

	''' <summary>
	''' Fills in status P and minimal amounts of 0.01 for payment and liquidation.
	''' </summary>
	Private Sub tsmDEVAddP_Click(sender As Object, e As EventArgs) Handles tsmDEVAddP.Click
		Try
			SelectItemByString(qcbStatus, "P", True, True, -1)
			qtbPayment.Text = "0.01"
			qtbLiquidate.Text = "0.01"
		Catch pEx As Exception
		End Try
	End Sub

	''' <summary>
	''' Passes status messages from the batch info label through to the form's own status display.
	''' </summary>
	Private Sub UcBatchInfoLabel1_DisplayStatus(ByVal msg As String) Handles UcBatchInfoLabel1.DisplayStatus
		DisplayStatus(msg)
	End Sub

	''' <summary>
	'''   Displays an indicator to the user as to whether or not any 
	'''   notes exist for this record
	''' </summary>
	Private Sub CheckForNotes()
		' Every indicator is first reset to regular font with an empty tooltip, so a previous PO's
		' bold state does not remain when no PO is selected.
		Try
			'Return to 8 pt non-bold font
			mnuPONote.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
			mnuRQNote.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
			mnuPMNote.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
			tsbNotes.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
			tsmNotes.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
			mnuPONote.ToolTipText = ""
			mnuRQNote.ToolTipText = ""
			mnuPMNote.ToolTipText = ""

			' Each menu is enabled unless the user's note mode for that type is Disabled.
			mnuPMNote.Enabled = (_USERSEC_GLNOTEPM.NoteMode <> UserSecurityManager.Note_Mode.Disabled)
			mnuPONote.Enabled = (_USERSEC_GLNOTEPO.NoteMode <> UserSecurityManager.Note_Mode.Disabled)
			mnuRQNote.Enabled = (_USERSEC_GLNOTERQ.NoteMode <> UserSecurityManager.Note_Mode.Disabled)

			'If a PO is selected
			If Not (_currPurchaseOrderRecord Is Nothing) AndAlso
			   Not (_currPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxNo Is Nothing) Then
				' RQ notes also need a numeric requisition number on the PO.
				mnuRQNote.Enabled = mnuRQNote.Enabled AndAlso IsNumeric(_currPurchaseOrderRecord._PurchaseOrder.ReqNumber)

				'Call UDF to retieve data
				Dim notesToCheck As New GlobalServerCalls.GetNotesExistSearchParms
				With _currPurchaseOrderRecord._PurchaseOrder.POHeaderRec
					notesToCheck.Di = .PohxDist : notesToCheck.Yr = .PohxYear
					notesToCheck.PONumber = .PohxNo
				End With
				notesToCheck.RQNumber = _currPurchaseOrderRecord._PurchaseOrder.ReqNumber
				' PM notes are keyed by the PO number, so one server call can check all three note
				' types at once.
				notesToCheck.PMNumber = _currPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxNo

				Dim qudfNotesExist As GlobalServerCalls.NotesExist = GlobalServerCalls.GetNotesExist(EntryPoint._MySocketProxy, notesToCheck)

				If qudfNotesExist.PONoteExists Then
					mnuPONote.Font = New Font("Tahoma", 8.25!, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
					mnuPONote.ToolTipText = "PO Note found"
				Else
					mnuPONote.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
					mnuPONote.ToolTipText = "No PO Notes yet"
				End If
				If qudfNotesExist.RQNoteExists Then
					' SCR 36084 removing RQ notes from PO
					mnuRQNote.Font = New Font("Tahoma", 8.25!, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
					' The RQ tooltip is set only when a numeric requisition exists; otherwise the
					' block at the end explains why.
					If IsNumeric(_currPurchaseOrderRecord._PurchaseOrder.ReqNumber) Then
						mnuRQNote.ToolTipText = "RQ Note found"
					End If
				Else
					mnuRQNote.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
					If IsNumeric(_currPurchaseOrderRecord._PurchaseOrder.ReqNumber) Then
						mnuRQNote.ToolTipText = "No RQ Notes yet"
					End If
				End If

				If qudfNotesExist.PMNoteExists Then
					mnuPMNote.Font = New Font("Tahoma", 8.25!, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
					mnuPMNote.ToolTipText = "PM Note found"
				Else
					mnuPMNote.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
					mnuPMNote.ToolTipText = "No PM Notes yet"
				End If

				' The Notes button and menu turn bold if any of the three note types exists.
				If qudfNotesExist.PONoteExists Or
				  qudfNotesExist.RQNoteExists Or qudfNotesExist.PMNoteExists Then
					tsbNotes.Font = New Font("Tahoma", 8.25!, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
					tsmNotes.Font = New Font("Tahoma", 8.25!, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
				Else
					tsbNotes.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
					tsmNotes.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
				End If
				' These run after the found/not-found tooltips, so a missing permission replaces
				' them.
				If Not mnuPMNote.Enabled Then
					mnuPMNote.ToolTipText = "Permission to view PM notes has not been granted"
				End If
				If Not mnuPONote.Enabled Then
					mnuPONote.ToolTipText = "Permission to view PO notes has not been granted"
				End If
				' The RQ menu can be disabled either by permission or by a non-numeric
				' requisition, and the tooltip tells the two cases apart.
				If Not mnuRQNote.Enabled Then
					'SCR 9751 removing RQ notes from PO
					If IsNumeric(_currPurchaseOrderRecord._PurchaseOrder.ReqNumber) Then
						mnuRQNote.ToolTipText = "Permission to view RQ notes has not been granted"
					Else
						mnuRQNote.ToolTipText = "No Requisition"
					End If
				End If
			End If
		Catch pEx As Exception
		End Try
	End Sub


	'''-----------------------------------------------------------------------------
	''' <summary>
	''' Show form to view and/or change notes attached with PO record
	''' </summary>
	'''-----------------------------------------------------------------------------
	Private Sub mnuPONote_Click(sender As Object, e As EventArgs) Handles mnuPONote.Click

		' Acts only when a PO with a number is loaded. ViewOnly mode opens the notes read-only and
		' any other mode opens them for update; Disabled cannot reach here because that menu item
		' is disabled.
		If (Not _currPurchaseOrderRecord Is Nothing) AndAlso
		   (Not _currPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxNo Is Nothing) Then

			Dim pono As String
			Dim Dist As String
			Dim yr As String

			With _currPurchaseOrderRecord._PurchaseOrder.POHeaderRec
				pono = .PohxNo
				Dist = .PohxDist
				yr = .PohxYear
			End With

			If _USERSEC_GLNOTEPO.NoteMode = UserSecurityManager.Note_Mode.ViewOnly Then
				_frmNotes = New frmNotes(TELTANOREnumerations.DATA_FORM_MODE.FormMode_ReadOnly, "PO", pono, yr, Dist)
			Else
				_frmNotes = New frmNotes(TELTANOREnumerations.DATA_FORM_MODE.FormMode_Update, "PO", pono, yr, Dist)
			End If
			Try
				_frmNotes.ShowDialog(Me)
			Catch pEx As Exception
			Finally
				' The dialog is disposed in Finally, so it is released even if ShowDialog throws.
				_frmNotes.Dispose()
			End Try

			' Only users who can edit notes trigger a refresh of the indicators and the
			' NotesWereViewed event.
			If _USERSEC_GLNOTEPO.NoteMode = UserSecurityManager.Note_Mode.Enabled Then
				CheckForNotes()
				RaiseEvent NotesWereViewed()
			End If
		End If

	End Sub

	'''-----------------------------------------------------------------------------
	''' <summary>
	''' Show form to view and/or change notes attached with RQ record
	''' </summary>
	'''-----------------------------------------------------------------------------
	Private Sub mnuRQNote_Click(sender As Object, e As EventArgs) Handles mnuRQNote.Click
		If (Not _currPurchaseOrderRecord Is Nothing) AndAlso
		   (Not _currPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxNo Is Nothing) Then

			Dim rqno As String
			Dim Dist As String
			Dim yr As String

			With _currPurchaseOrderRecord._PurchaseOrder
				' A blank requisition number stops here with a message before any dialog opens.
				If Trim(.ReqNumber) = "" Then
					MessageBox.Show("RQ notes cannot be viewed or added if the PO has no associated requisition.", "Notes", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1, "OK", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0)
					Exit Sub
				End If
				' RQ notes use the requisition number but take district and year from the PO
				' header.
				rqno = .ReqNumber : Dist = .POHeaderRec.PohxDist
				yr = .POHeaderRec.PohxYear

			End With

			If _USERSEC_GLNOTERQ.NoteMode = UserSecurityManager.Note_Mode.ViewOnly Then
				_frmNotes = New frmNotes(TELTANOREnumerations.DATA_FORM_MODE.FormMode_ReadOnly, "RQ", rqno, yr, Dist)
			Else
				_frmNotes = New frmNotes(TELTANOREnumerations.DATA_FORM_MODE.FormMode_Update, "RQ", rqno, yr, Dist)
			End If
			Try
				_frmNotes.ShowDialog(Me)
			Catch pEx As Exception
			Finally
				_frmNotes.Dispose()
			End Try

			' As with PO notes, only Enabled mode refreshes the indicators and raises the event.
			If _USERSEC_GLNOTERQ.NoteMode = UserSecurityManager.Note_Mode.Enabled Then
				CheckForNotes()
				RaiseEvent NotesWereViewed()
			End If
		End If

	End Sub

	'''-----------------------------------------------------------------------------
	''' <summary>
	''' Show form to view and/or change notes attached with PM record
	''' </summary>
	'''-----------------------------------------------------------------------------
	Private Sub mnuPMNote_Click(sender As Object, e As EventArgs) Handles mnuPMNote.Click

		' Same flow as the PO notes handler, but with the "PM" type and the PO number as the key.
		If (Not _currPurchaseOrderRecord Is Nothing) AndAlso
		   (Not _currPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxNo Is Nothing) Then

			Dim pmno As String
			Dim Dist As String
			Dim yr As String

			With _currPurchaseOrderRecord._PurchaseOrder.POHeaderRec
				pmno = .PohxNo
				Dist = .PohxDist
				yr = .PohxYear
			End With

			If _USERSEC_GLNOTEPM.NoteMode = UserSecurityManager.Note_Mode.ViewOnly Then
				_frmNotes = New frmNotes(TELTANOREnumerations.DATA_FORM_MODE.FormMode_ReadOnly, "PM", pmno, yr, Dist)

			Else
				_frmNotes = New frmNotes(TELTANOREnumerations.DATA_FORM_MODE.FormMode_Update, "PM", pmno, yr, Dist)
			End If
			Try
				_frmNotes.ShowDialog(Me)
			Catch pEx As Exception
			Finally
				_frmNotes.Dispose()
			End Try


			If _USERSEC_GLNOTEPM.NoteMode = UserSecurityManager.Note_Mode.Enabled Then
				CheckForNotes()
				RaiseEvent NotesWereViewed()
			End If
		End If

	End Sub

	''' <summary>
	''' The menu entry just opens the toolbar button's dropdown, which holds the three note items.
	''' </summary>
	Private Sub tsmNotes_Click(sender As Object, e As EventArgs) Handles tsmNotes.Click
		tsbNotes.ShowDropDown()
	End Sub

	''' <summary>
	''' Stores the checked state in the shared flag that PresetVendorAddress reads, and swaps the
	''' tack icon to match.
	''' </summary>
	Private Sub tsmInheritAddressFromPO_CheckedChanged(sender As Object, e As EventArgs) Handles tsmInheritAddressFromPO.CheckedChanged
		frmChangePOPaymentsInheritAddressFromPO = tsmInheritAddressFromPO.Checked
		If frmChangePOPaymentsInheritAddressFromPO Then
			tsmInheritAddressFromPO.Image = GetTELTANORIcon("icoTACKED24").ToBitmap
		Else
			tsmInheritAddressFromPO.Image = GetTELTANORIcon("icoTACK24").ToBitmap
		End If
	End Sub

	''' <summary>
	''' Adjust the address combobox to default to the PO selected 
	''' when checkbox is checked
	''' </summary>
	Friend Sub PresetVendorAddress()
		' Runs only in update mode with a non-empty list. With no PO loaded, the first address is
		' selected.
		Try
			If Not Mode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.FormMode_Update Then Exit Sub
			If qcbVendorAddress.ListCount <= 0 Then Exit Sub
			If CurrPurchaseOrderRecord Is Nothing Then
				' Setting -1 first makes the final assignment a real change, so selection-changed
				' handling runs even if the target index was already selected.
				qcbVendorAddress.SelectedIndex = -1 : qcbVendorAddress.SelectedIndex = 0
				Exit Sub
			End If
		Catch
		End Try
		' Index 0 is the fallback whenever no matching address is found or inheriting is off.
		Dim i As Integer = 0
		Try
			' Exit Try still runs Finally, so the combo is always set to i.
			If Not frmChangePOPaymentsInheritAddressFromPO Then Exit Try
			Dim VeAddrNo As String = CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxVeAddrNo
			If Not IsNumeric(VeAddrNo) Then Exit Try
			' A missing, non-numeric or zero address number on the PO leaves the first entry
			' selected.
			If CType(VeAddrNo, Integer) = 0 Then Exit Try
			VeAddrNo = GetFixedLengthString(CType(VeAddrNo, Integer), 2, "0"c, False)
			With qcbVendorAddress
				For ii As Integer = 0 To .Items.Count - 1
					' The tag is compared numerically with the PO's address number, so a tag of
					' "3" or "03" matches address 3. The first match wins.
					If IsNumeric(CType(.ListItemTag(ii), String)) AndAlso CType(.ListItemTag(ii), String) = CType(VeAddrNo, Integer) Then
						i = ii : Exit For
					End If
				Next
			End With
		Catch
		Finally
			qcbVendorAddress.SelectedIndex = -1 : qcbVendorAddress.SelectedIndex = i
		End Try
	End Sub

	''' <summary>
	''' Sends a one-item request of type "PV" for the user's district and year and returns the first
	''' value returned. A null or empty reply gives 0, and so does an unparsable value, because
	''' TryParse leaves DblRetval at 0.
	''' </summary>
	Private Function GetBudgetBalance(cliptext As String) As Double
		Dim Retval() As String
		Dim ArrStr(0) As String
		ArrStr(0) = cliptext
		Retval = GlobalServerCalls.BalanceAmt.GetBalance("PV", _
			 TELTANORClass.UserDiNo, _
			 TELTANORClass.UserYear, ArrStr)
		Dim DblRetval As Double
		If Retval Is Nothing OrElse Retval.Length = 0 Then Return 0
		Try : Double.TryParse(Retval(0), DblRetval) : Catch : End Try
		Return DblRetval

	End Function

	''' <summary>
	''' Skipped until the form is initialized. The closed and budget labels are pushed right when
	''' the class label grows into them, but never pulled back left.
	''' </summary>
	Private Sub qlAccountClass_SizeChanged(sender As Object, e As System.EventArgs) Handles qlAccountClass.SizeChanged
		Try
			If Not _FormInitialized Then Exit Sub
			Dim ImageX As Integer = qlAccountClass.Left + qlAccountClass.Width + qlAccountClosed.Margin.Left
			If qlAccountClosed.Left < ImageX Then
				qlAccountClosed.Location = New Point(ImageX, qlAccountClosed.Top)
			End If
			If qlBudgetBalance.Left < ImageX Then
				qlBudgetBalance.Location = New Point(ImageX, qlAccountClass.Top)
			End If
		Catch
		End Try
	End Sub

	Private Sub qlVendorID_SizeChanged(sender As Object, e As System.EventArgs) Handles qlVendorID.SizeChanged
		' FirstChange is False only on the first call, so the labels are always placed once and
		' afterwards are only pushed right.
		Static FirstChange As Boolean
		Try
			If Not _FormInitialized Then Exit Sub
			Dim ImageX As Integer
			' For a deleted vendor, the deleted marker follows the vendor ID and the withhold
			' label follows the marker; otherwise the withhold label follows the vendor ID
			' directly.
			If Not CurrVendorRecord Is Nothing AndAlso Not CurrVendorRecord.Value.No = "" AndAlso CurrVendorRecord.Value.Deleted = "Y" Then
				ImageX = qlVendorID.Left + qlVendorID.Width + qlVendorDeleted.Margin.Left
				If Not FirstChange OrElse qlVendorDeleted.Left < ImageX Then
					qlVendorDeleted.Location = New Point(ImageX, qlVendorDeleted.Top)
					lblWithhold.Location = New Point(qlVendorDeleted.Left + qlVendorDeleted.Width + lblWithhold.Margin.Left, qlVendorDeleted.Top)
				End If

			Else
				ImageX = qlVendorID.Left + qlVendorID.Width + lblWithhold.Margin.Left
				If Not FirstChange OrElse lblWithhold.Left < ImageX Then
					lblWithhold.Location = New Point(ImageX, lblWithhold.Top)
				End If

			End If
			FirstChange = True
		Catch
		End Try
	End Sub

	''' <summary>
	''' The requisition caption is pushed right only when overlapped, while the requisition number
	''' is always placed directly after the caption on the PO number's row.
	''' </summary>
	Private Sub qlPONumber_SizeChanged(sender As Object, e As System.EventArgs) Handles qlPONumber.SizeChanged
		Try
			If Not _FormInitialized Then Exit Sub
			Dim ImageX As Integer
			ImageX = qlPONumber.Left + qlPONumber.Width + qlReqNumLabel.Margin.Left
			If qlReqNumLabel.Left < ImageX Then
				qlReqNumLabel.Location = New Point(ImageX, qlPONumber.Top)
			End If
			ImageX = qlReqNumLabel.Left + qlReqNumLabel.Width + qlReqNum.Margin.Left
			qlReqNum.Location = New Point(ImageX, qlPONumber.Top)
		Catch
		End Try
	End Sub

End Class
