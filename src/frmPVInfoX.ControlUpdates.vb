' Keeps the PV form's buttons, grid cells and totals in step with the current mode, record and
' vendor. A vendor change goes through UpdateVendorInformation and then DisplayCurrentVendor,
' which refreshes use-tax flags, the discount rate and the 1099 flags. It then recomputes use tax
' per row through UpdateUTAmounts, which finally calls DisplayTotals. The qacAccount control is
' shared scratch space: several methods load a grid cell's account text into it to read its clip
' text, so its contents change as a side effect. _1099DataPresent carries state between calls to
' Preset1099Flags.
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.Databases
Imports TELTANORSystem.Routines
Imports TELTANORSystem.TELTANORNetBase

Partial Public Class frmPVInfoX
	Inherits System.Windows.Forms.Form
	Implements IDataForm

	''' <summary>
	''' Becomes True in Preset1099Flags once a vendor record exists; while True, later calls first
	''' save the flags already in the grid so user-set values are not overwritten.
	''' </summary>
	Private _1099DataPresent As Boolean

#Region "String constants"
	'String constants for the grid columns

#End Region


#Region "Form Control procedures"

	''' <summary>
	''' Add, change and delete are enabled only in read-only mode on a writable application, each
	''' also gated by its own per-record check; in any other mode all three pairs are disabled.
	''' </summary>
	Private Sub EnableDisableChangeButton()
		Dim ChangeEnabled As Boolean = (Mode = DATA_FORM_MODE.READONLY_MODE AndAlso IsChangeModeAllowed(CurrPVRecord) AndAlso ApplicationWritable)
		Dim DeleteEnabled As Boolean = (Mode = DATA_FORM_MODE.READONLY_MODE AndAlso IsDeleteModeAllowed(CurrPVRecord) AndAlso ApplicationWritable)
		Dim AddEnabled As Boolean = (Mode = DATA_FORM_MODE.READONLY_MODE AndAlso IsAddModeAllowed(CurrPVRecord) AndAlso ApplicationWritable)
		tsbChange.Enabled = ChangeEnabled
		ChangeMenuItem.Enabled = ChangeEnabled
		tsbDelete.Enabled = DeleteEnabled
		DeleteRecordMenuItem.Enabled = DeleteEnabled
		tsbAdd.Enabled = AddEnabled
		tsmAdd.Enabled = AddEnabled

	End Sub

	Private Sub EnableOverrideMenu()
		' The item stays disabled while override mode is already active, so a successful override
		' cannot be requested twice.
		OverridePWMenuItem.Enabled = (Mode <> 0 AndAlso Not _IsOverrideMode AndAlso UserSecurityManager.USERSEC_PVPYMT.CanChange AndAlso ApplicationWritable AndAlso NodeWritable)
	End Sub

	Private Sub PopulateWarrantNumbers()
		' Asks the server for the warrants of the user's district and year, for type "PV" and the
		' current header number.
		Dim dicWarrants As Dictionary(Of String, GlobalServerCalls.WarrantInfo) = GlobalServerCalls.GetWarrants(_MySocketProxy, New GlobalServerCalls.GetWarrantsRequestBuffer(TELTANORClass.UserDiNo, TELTANORClass.UserYear, "PV", CurrPVRecord.HeaderRecord.Value.AphdNo))
		With qcbWarrantNo
			.Clear()
			' Runs right after Clear, so the extra-info slot shows the emptied combo's text; if no
			' warrants come back, this value is the one left displayed.
			DisplayExtraInfo("not supplied", qcbWarrantNo.Text, "not supplied", "not supplied")
			If (Not dicWarrants Is Nothing) AndAlso dicWarrants.Count > 0 Then
				For Each kvp As KeyValuePair(Of String, GlobalServerCalls.WarrantInfo) In dicWarrants
					Dim wtrnum As String = kvp.Key
					Dim desc As String = kvp.Value.ToString
					' Entries whose key or description is blank are skipped; each kept item passes
					' the description as its first argument and the warrant key as its second.
					If (Not String.IsNullOrEmpty(Trim(wtrnum))) AndAlso (Not String.IsNullOrEmpty(Trim(desc))) Then
						.AddItem(kvp.Value.ToString(), kvp.Key)
					End If
				Next
				If .ListCount > 0 Then
					.SelectedIndex = 0
				End If
				' Called again after the first item is selected, so the extra info reflects the
				' selected warrant rather than the cleared combo.
				DisplayExtraInfo("not supplied", qcbWarrantNo.Text, "not supplied", "not supplied")
			End If
		End With
	End Sub

	''' <summary>
	''' Any failure reading the header's hold flag is treated as not held.
	''' </summary>
	Private Function IsPVHeld(ByVal PVRec As PVManager.PVRecord) As Boolean
		Try
			Return HPYesNoToBoolean(PVRec.HeaderRecord.Value.AphdHoldFlag)
		Catch ex As Exception
			Return False
		End Try
	End Function

	Private Sub DisplayTotals()
		' Commits an in-progress cell edit first, so the value being typed is included in the
		' totals.
		qgPV.EndEdit()
		txtTotalPayment.Clear()
		txtTotalNetPayment.Clear()
		txtTotalUseTax.Clear()
		Dim PaymentTotal As [Decimal] = 0
		Dim UseTaxTotal As [Decimal] = 0
		Dim NetPaymentTotal As [Decimal] = 0
		Dim NetPayDec As [Decimal] = 0
		If (Not qgPV.Rows Is Nothing AndAlso qgPV.Rows.Count > 0) Then
			For rowindex As Int32 = 0 To qgPV.RowCount - 1
				' Each of the three money columns is read the same way: a leading "$" is stripped,
				' then Decimal.TryParse runs; empty, null or unparsable cells add 0. For example,
				' "$1,234.50" becomes "1,234.50" and adds 1234.50.
				Dim PaymentString As String = CStr(qgPV.GetCellValue(qgPV.Columns(COLN_Payment).Index, rowindex))
				Try
					If Not PaymentString Is Nothing Then
						If PaymentString.Length > 0 Then
							If PaymentString.Substring(0, 1) = "$" Then
								PaymentString = PaymentString.Substring(1)
							End If
						End If
					End If
				Catch ex As Exception
				End Try
				' A failed TryParse also yields 0, so a bad cell never carries over the previous
				' column's value.
				NetPayDec = 0
				[Decimal].TryParse(PaymentString, NetPayDec)
				PaymentTotal += NetPayDec
				NetPayDec = 0

				PaymentString = ""
				PaymentString = CStr(qgPV.GetCellValue(qgPV.Columns(COLN_NetPayment).Index, rowindex))
				Try
					If Not PaymentString Is Nothing Then
						If PaymentString.Length > 0 Then
							If PaymentString.Substring(0, 1) = "$" Then
								PaymentString = PaymentString.Substring(1)
							End If
						End If
					End If
				Catch ex As Exception
				End Try
				[Decimal].TryParse(PaymentString, NetPayDec)
				NetPaymentTotal += NetPayDec
				NetPayDec = 0

				PaymentString = ""
				PaymentString = CStr(qgPV.GetCellValue(qgPV.Columns(COLN_UseTax).Index, rowindex))
				Try
					If Not PaymentString Is Nothing Then
						If PaymentString.Length > 0 Then
							If PaymentString.Substring(0, 1) = "$" Then
								PaymentString = PaymentString.Substring(1)
							End If
						End If
					End If
				Catch ex As Exception
				End Try
				[Decimal].TryParse(PaymentString, NetPayDec)
				UseTaxTotal += NetPayDec
			Next
		End If
		' Each total is formatted in its own Try, so a formatting failure leaves only that box
		' empty, since all three were cleared above.
		Try
			txtTotalPayment.Text = "$" & FormatNumericString(PaymentTotal.ToString, "#,##0.00")
		Catch ex As Exception
		End Try
		Try
			txtTotalNetPayment.Text = "$" & FormatNumericString(NetPaymentTotal.ToString, "#,##0.00")
		Catch ex As Exception
		End Try
		Try
			txtTotalUseTax.Text = "$" & FormatNumericString(UseTaxTotal.ToString, "#,##0.00")
		Catch ex As Exception
		End Try
	End Sub


	''' <summary>
	''' A blank vendor number clears the display but skips validation. A vendor is rejected when its
	''' type equals the nonblank employee vendor type and employee vendors are not allowed;
	''' otherwise pending grid edits are committed and use tax is recomputed for every row.
	''' </summary>
	Private Sub UpdateVendorInformation(ByVal newVendorNumber As String)
		VendorNumber = newVendorNumber
		DisplayCurrentVendor()
		If (Not String.IsNullOrEmpty(Trim(newVendorNumber))) Then
			If Not VendorValid Then
				DisplayStatus(UcVendorDisplay1.InValidReason)
			ElseIf CurrVendorRecord.Value.VendorType = UserSecurityManager.USERSEC_GETVND.EmployeeVendorType _
			  AndAlso Not String.IsNullOrEmpty(Trim(UserSecurityManager.USERSEC_GETVND.EmployeeVendorType)) _
			  AndAlso Not UserSecurityManager.USERSEC_GETVND.AllowEmployeeVendorFlag Then
				DisplayStatus("Employee Vendors not allowed")
				MsgBox("Employee Vendors not allowed", MsgBoxStyle.Critical, "Invalid Vendor")
			Else
				DisplayCurrentVendor()
				qgPV.CommitEdit(DataGridViewDataErrorContexts.Commit)
				UpdateUTAmounts(-1)
			End If
		End If
	End Sub

	''' <summary>
	''' A RowIndex of -1 recomputes every row. A value of 0 or more processes only that row: the
	''' first pass jumps the loop variable to RowIndex, and the exit at the end stops after it. For
	''' example, RowIndex 3 in a 5-row grid touches only row 3. With an empty grid nothing is
	''' processed even for a valid index.
	''' </summary>
	Private Sub UpdateUTAmounts(ByVal RowIndex As Integer)
		Try
			qgPV.CommitEdit(DataGridViewDataErrorContexts.Commit)
			For gridRow As Int32 = 0 To qgPV.RowCount - 1
				If RowIndex >= 0 Then gridRow = RowIndex
				Dim AccountRead As Boolean = True
				Try
					' Rows whose account text cannot be loaded, or loads to empty clip text, are
					' skipped and keep their current use-tax cell.
					qacAccount.FormattedText = CStr(qgPV.GetCellValue(qgPV.Columns(COLN_AcctNumber).Index, gridRow))
				Catch ex As Exception
					AccountRead = False
				End Try
				If AccountRead AndAlso qacAccount.ClipText <> "" Then
					Dim ldPVDetRec As New PVManager.PVDetailRecord
					Dim ldDetail As GLDSYS.D_AP_DETAIL = ldPVDetRec.Value
					With ldDetail
						Dim UTFlag As String = Nothing
						Dim UTRate As String = Nothing
						Dim PaymentString As Double = ExtractNumericAmountFromDollarAmount(CStr(qgPV.GetCellValue(qgPV.Columns(COLN_Payment).Index, gridRow)))
						Try
							' The flag is the first character of the cell's displayed text, and
							' the rate is the remainder with " - " removed. For example, "Y -
							' 7.25" gives flag "Y" and rate "7.25". Empty text gives "N" and
							' "0.00"; a single character gives that flag and rate "0.00".
							Dim CellText As String = qgPV.Rows(gridRow).Cells(COLI_USETAXFLAG).EditedFormattedValue.ToString
							If CellText Is Nothing OrElse CellText.Length < 1 Then
								UTFlag = "N"
							Else
								UTFlag = CellText.Substring(0, 1)
							End If
							If CellText Is Nothing OrElse CellText.Length < 2 Then
								UTRate = "0.00"
							Else
								UTRate = Replace(CellText.Substring(1), " - ", "")
							End If
						Catch ex As Exception
						End Try
						Try
							.ApdtUFlag = UTFlag
							' An unparsable rate leaves the rate at 0; a null flag is forced to
							' "N" below.
							[Double].TryParse(UTRate, .ApdtUTrate)
						Catch ex As Exception
							.ApdtUFlag = "N"
						End Try
						If .ApdtUFlag Is Nothing Then
							.ApdtUFlag = "N"
						End If

						' The detail record is built only to feed ComputeUTax and is not stored;
						' the edited detail is assigned back before the computation reads it.
						.ApdtAmount = PaymentString
					End With
					ldPVDetRec.Value = ldDetail
					ComputeUTax(ldPVDetRec)
					' Only the computed use-tax amount is copied back to the grid. Any exception
					' in the method is swallowed, which also skips DisplayTotals.
					qgPV.SetCellValue(qgPV.Columns(COLN_UseTax).Index, gridRow, FormatNumericString(ldPVDetRec.Value.ApdtUAmount, "#,##0.00"))
				End If
				If RowIndex >= 0 AndAlso gridRow = RowIndex Then Exit For
			Next
			DisplayTotals()
		Catch ex As Exception
		End Try
	End Sub

	''' <summary>
	''' Only rows flagged discountable are changed; a non-discountable row keeps whatever net
	''' payment it already has. Totals are refreshed after each changed row.
	''' </summary>
	Private Sub UpdateNetPayments()
		For rowIndex As Int32 = 0 To qgPV.RowCount - 1
			Try
				qacAccount.FormattedText = CStr(qgPV.GetCellValue(qgPV.Columns(COLN_AcctNumber).Index, rowIndex))
			Catch ex As Exception
				Continue For
			End Try

			Dim isDiscountable As Boolean = HPYesNoToBoolean(Convert.ToString(qgPV.GetCellValue(qgPV.Columns(COLN_DiscountFlag).Index, rowIndex)))
			If isDiscountable = True Then
				Dim DiscountPct As Double = 0.0
				Double.TryParse(qtbDiscount.Text, DiscountPct)
				' Net payment is the payment reduced by the discount percent; for example, 200.00
				' at 2 gives 196.00. An unparsable discount counts as 0, so net equals payment.
				Dim NetPayment As Double = ExtractNumericAmountFromDollarAmount(CStr(qgPV.GetCellValue(qgPV.Columns(COLN_Payment).Index, rowIndex))) * (100.0 - DiscountPct) / 100.0
				qgPV.SetCellValue(qgPV.Columns(COLN_NetPayment).Index, rowIndex, FormatNumericString(NetPayment.ToString, "#,##0.00"))
				DisplayTotals()
			End If
		Next
	End Sub

	Private Sub DisplayCurrentVendor()
		' Both ignore flags suppress the vendor change handlers while this method updates
		' controls; Finally clears them even if a step throws.
		_ignoreVendorAddressNoComboChange = True
		_ignoreVendorNumberChanged = True
		Try
		If Not CurrVendorRecord Is Nothing Then
			Dim TaxIDInfo As GlobalServerCalls.TaxIDDisplayInfo = GlobalServerCalls.GetTaxIDDisplayInfo(_MySocketProxy, New GlobalServerCalls.TaxIDDisplayInfoRequestBuffer(TELTANORClass.UserDiNo, CurrVendorRecord))
			' The tax ID is shown only when the server says it may be; otherwise the first slot is
			' blank.
			If Not TaxIDInfo Is Nothing AndAlso TaxIDInfo.ShowTaxID Then
				DisplayExtraInfo(TaxIDInfo.TaxID, "not supplied", "not supplied", "not supplied")
			Else
				DisplayExtraInfo("", "not supplied", "not supplied", "not supplied")
			End If

		Else
			DisplayExtraInfo("", "not supplied", "not supplied", "not supplied")
		End If
		' The order of these steps matters: discount rate and 1099 handling use the vendor just
		' loaded, and the use-tax recompute runs last so it sees the refreshed use-tax flags.
		PopulateUseTaxFlags()
		UpdateDefaultDiscountRate(CurrVendorRecord)
		Check1099Flags(CurrVendorRecord)
		Dim DefaultFlags As Boolean = False
		' DefaultFlags is False, so the 1099 and discount flags are reapplied to every row, not
		' just the last one.
		Preset1099Flags(DefaultFlags)
		If Mode <> 0 Then
			UpdateUTAmounts(-1)
		End If
		Finally
		_ignoreVendorAddressNoComboChange = False
		_ignoreVendorNumberChanged = False
		End Try

	End Sub
	''' <summary>
	''' Puts the district's preset account, formatted by acctCtl, into the account column of each
	''' row whose account is blank; only into the last row when LastRowOnly.
	''' </summary>
	Private Sub PresetAccount(ByVal grid As TELTANORSystem.GUI.Controls.TELTANORGridNET, ByVal acctCtl As TELTANORSystem.GUI.Controls.TELTANORAccountClass, ByVal columnName As String, Optional ByVal LastRowOnly As Boolean = False)
		If grid Is Nothing OrElse acctCtl Is Nothing OrElse grid.Rows.Count = 0 OrElse Not grid.Columns.Contains(columnName) Then Exit Sub
		Dim col As Integer = grid.Columns(columnName).Index
		' With LastRowOnly only the final row is examined.
		Dim firstRow As Integer = If(LastRowOnly, grid.Rows.Count - 1, 0)
		For iRow As Integer = firstRow To grid.Rows.Count - 1
			Dim cellValue As Object = grid.GetCellValue(col, iRow)
			' A non-null value still counts as blank when its clip text is empty once loaded into
			' acctCtl, for example a value holding only format characters.
			Dim blank As Boolean = cellValue Is Nothing OrElse cellValue Is DBNull.Value
			If Not blank Then
				acctCtl.Text = cellValue.ToString
				blank = String.IsNullOrEmpty(Trim(acctCtl.ClipText))
			End If
			If blank Then grid.SetCellValue(col, iRow, acctCtl.FormatAcct(acctCtl.FldPresetAllFields))
		Next
	End Sub

	''' <summary>
	''' Works in two passes. If flags were applied before, the first pass saves each row's current
	''' 1099 flag (first character only) and discount flag, for rows that have required data. The
	''' second pass rewrites rows from RowIndex to the end. A saved 1099 flag is kept. Otherwise a
	''' vendor flagged "Y" gives its nonblank preset, or "Y" when the preset is blank. Anything
	''' else, including no vendor, gives "N".
	''' </summary>
	Private Sub Preset1099Flags(Optional ByRef LastRowOnly As Boolean = False)
		If Not qgPV.Rows Is Nothing AndAlso qgPV.Rows.Count > 0 Then
			Dim LastGridRow As Integer = qgPV.Rows.Count - 1
			Dim FlagDscnt As String = "N"
			Dim RowIndex As Integer
			If LastRowOnly = True Then
				RowIndex = LastGridRow
			Else
				RowIndex = 0
			End If
			Dim RowCount As Integer = qgPV.RowCount
			' VB array bounds are upper bounds, so these arrays have RowCount + 1 slots and index
			' LastGridRow is always valid.
			Dim Flags1099(RowCount) As String
			Dim FlagsDiscount(RowCount) As String
			If _1099DataPresent = True Then
				For iRow As Integer = 0 To RowCount - 1
					If RowHasRequiredData(iRow) = True Then
						If Not qgPV.GetCellValue(qgPV.Columns(COLN_1099Flag).Index, iRow) Is Nothing Then
							Dim Flag1099 As String = qgPV.GetCellValue(qgPV.Columns(COLN_1099Flag).Index, iRow).ToString
							'Column width is now set to allow 2 char in col
							Flag1099 = Mid(Flag1099, 1, 1)
							Flags1099(iRow) = Flag1099
						End If
						If Not qgPV.GetCellValue(qgPV.Columns(COLN_DiscountFlag).Index, iRow) Is Nothing Then
							FlagsDiscount(iRow) = qgPV.GetCellValue(qgPV.Columns(COLN_DiscountFlag).Index, iRow).ToString
						End If
					End If
				Next
			End If

			For iRow As Integer = RowIndex To LastGridRow
				If Not CurrVendorRecord Is Nothing Then
					_1099DataPresent = True
					Dim FlagFromVendor As String = CurrVendorRecord.Value.Ve1099Flag
					Dim DefaultFromVendor As String = CurrVendorRecord.Value.Ve1099Preset
					' Trim of an unset array entry returns "", so rows with nothing saved fall
					' through to the vendor defaults.
					If Trim(Flags1099(iRow)) <> "" Then
						qgPV.SetCellValue(qgPV.Columns(COLN_1099Flag).Index, iRow, Flags1099(iRow))
					ElseIf FlagFromVendor = "Y" Then
						If Trim(DefaultFromVendor) <> "" Then
							qgPV.SetCellValue(qgPV.Columns(COLN_1099Flag).Index, iRow, DefaultFromVendor)
						Else
							qgPV.SetCellValue(qgPV.Columns(COLN_1099Flag).Index, iRow, FlagFromVendor)
						End If
					Else
						qgPV.SetCellValue(qgPV.Columns(COLN_1099Flag).Index, iRow, "N")
					End If
				Else
					qgPV.SetCellValue(qgPV.Columns(COLN_1099Flag).Index, iRow, "N")
				End If
				' A saved discount flag is the text of the cell's earlier value converted back
				' with CBool; rows without one get the "N" default.
				If Trim(FlagsDiscount(iRow)) <> "" Then
					qgPV.SetCellValue(qgPV.Columns(COLN_DiscountFlag).Index, iRow, CBool(FlagsDiscount(iRow)))
				Else
					qgPV.SetCellValue(qgPV.Columns(COLN_DiscountFlag).Index, iRow, HPYesNoToBoolean(FlagDscnt))
				End If
			Next
		End If
	End Sub
	''' <summary>
	''' A row qualifies if its account differs from the district's preset-all-fields pattern, or its
	''' payment parses to a nonzero number. An account equal to the preset counts as blank.
	''' Double.TryParse does not accept a leading "$", so such payment text counts as zero. As a
	''' side effect, qacAccount is left holding the preset pattern.
	''' </summary>
	Private Function RowHasRequiredData(ByVal rowindex As Integer) As Boolean
		If rowindex < 0 OrElse rowindex >= qgPV.RowCount Then
			Return False
		End If
		Dim AcctNotBlank As Boolean
		Dim AmtIsNonZero As Boolean
		Dim class1 As String = ""
		Try
			With qgPV.Rows(rowindex)
				If .Cells(COLN_AcctNumber) Is Nothing OrElse .Cells(COLN_AcctNumber).Value Is Nothing OrElse (.Cells(COLN_AcctNumber).Value Is DBNull.Value) OrElse .Cells(COLN_AcctNumber).Value.ToString = "" Then
					AcctNotBlank = False
				Else
					qacAccount.Text = .Cells(COLN_AcctNumber).Value.ToString
					class1 = qacAccount.ClipText
					If class1 = "" Then
						AcctNotBlank = False
					Else
						qacAccount.Text = qacAccount.FldPresetAllFields
						Dim class2 As String = qacAccount.ClipText
						If class1 = class2 Then
							AcctNotBlank = False
						Else
							AcctNotBlank = True
						End If
					End If
				End If

				If .Cells(COLN_Payment) Is Nothing OrElse .Cells(COLN_Payment).Value Is Nothing OrElse (.Cells(COLN_Payment).Value Is DBNull.Value) OrElse .Cells(COLN_Payment).Value.ToString = "" Then
					AmtIsNonZero = False
				Else
					Dim AmtDbl As Double
					Try
						If Not Double.TryParse(.Cells(COLN_Payment).Value.ToString, AmtDbl) Then
							AmtIsNonZero = False
						Else
							If AmtDbl = 0 Then
								AmtIsNonZero = False
							Else
								AmtIsNonZero = True
							End If
						End If
					Catch ex As Exception
					End Try
				End If
			End With
		Catch ex As Exception
		End Try
		' A real account alone is enough; only without one does the amount decide.
		If AcctNotBlank = True Then
			Return AcctNotBlank
		End If
		Return AmtIsNonZero
	End Function
	''' <summary>
	''' Skipped in mode 0, with no vendor, or while data is being displayed. For a vendor not
	''' flagged "Y", rows are scanned in order: the scan stops at the first empty flag, and warns
	''' and stops at the first flag that is neither a space nor "N".
	''' </summary>
	Private Sub Check1099Flags(ByVal V As GlobalServerCalls.VendorRecord)
		If Mode = 0 OrElse V Is Nothing OrElse _displayingData Then
			Return
		End If
		If V.Value.Ve1099Flag <> "Y" Then

			For rowindex As Int32 = 0 To qgPV.RowCount - 1
				Try
					qacAccount.FormattedText = CStr(qgPV.GetCellValue(qgPV.Columns(COLN_AcctNumber).Index, rowindex))
				Catch ex As Exception
					Continue For
				End Try
				Dim Flag1099 As String = CStr(qgPV.GetCellValue(qgPV.Columns(COLN_1099Flag).Index, rowindex))
				If String.IsNullOrEmpty(Flag1099) Then
					Exit For
				ElseIf Flag1099 <> Space(1) AndAlso Flag1099 <> "N" Then
					DisplayStatus("Warning: Vendor NOT set up for 1099s")
					Exit For
				End If
			Next
		End If
	End Sub

	''' <summary>
	''' Fills the discount only when the box is zero or unparsable, so a nonzero rate the user
	''' entered is kept; the vendor's TermsPcnt is then shown with the STR_00 format.
	''' </summary>
	Private Sub UpdateDefaultDiscountRate(ByVal V As GlobalServerCalls.VendorRecord)
		If Mode = 0 OrElse V Is Nothing OrElse _displayingData Then
			Return
		End If
		Dim discountRate As [Decimal] = 0
		[Decimal].TryParse(qtbDiscount.Text, discountRate)
		If discountRate = 0 Then
			discountRate = V.Value.TermsPcnt
			qtbDiscount.Text = Format(discountRate, STR_00)
		End If
	End Sub

	Private Sub ClearVendor()
		VendorNumber = ""
		DisplayCurrentVendor()
	End Sub

	Private Sub UpdateAccountClass(ByVal clipText As String)
		' Queues UpdateClipText with BeginInvoke instead of calling it directly, then pumps the
		' message queue with Application.DoEvents.
		Me.BeginInvoke(New UpdateAcctClassClipText(AddressOf UpdateClipText), New Object() {clipText})
		Application.DoEvents()
	End Sub

	Private Sub UpdateClipText(ByVal clipText As String)
		Dim dgvr As DataGridViewRow = qgPV.CurrentRow
		If Not dgvr Is Nothing Then
			' "Stop now" is a sentinel meaning the lookup was cancelled: it hides the stop button
			' and restores the cursors. Any other text is written, formatted, into the current
			' row's account cell and editing starts there. Nothing happens when there is no
			' current row.
			If clipText = "Stop now" Then
				DisplayStatus("Account lookup canceled")
				tsbStopAccountLookup.Visible = False
				Cursor = Cursors.Default
				qgPV.Cursor = Cursors.Default
				tsPVInfo.Cursor = Cursor
			Else
				qgPV.SetCellValue(qgPV.Columns(COLN_AcctNumber).Index, dgvr.Index, qacAccount.FormatAcct(clipText))
				qgPV.Focus()
				qgPV.CurrentCell.Selected = True
				qgPV.BeginEdit(True)
				PopulateAccountClassCombo(qacAccount, clipText, False)
			End If
		End If
	End Sub

#End Region

#Region "Misc Utils"

	Private Sub FormatNumericFields()
		FormatPVNumber()
		FormatDiscountPct()
	End Sub

	Private Sub FormatPVNumber()
		' Formatting is skipped only in add mode with autonumbering on. Blank text is just
		' trimmed; other text is passed through the "000000" pattern, and a failure leaves the
		' text unchanged.
		If Mode <> TELTANOREnumerations.DATA_FORM_MODE.DM_ADD OrElse Not _AutonumberOn Then
			If (String.IsNullOrEmpty(Trim((qtbPayvoucher.Text)))) Then
				qtbPayvoucher.Text = Trim(qtbPayvoucher.Text)
			Else
				Try
					qtbPayvoucher.Text = FormatNumericString(qtbPayvoucher.Text, "000000")
				Catch ex As Exception
				End Try
			End If
		End If
	End Sub

	Private Sub FormatDiscountPct()
		Try
			Dim discountRate As [Decimal] = 0
			[Decimal].TryParse(qtbDiscount.Text, discountRate)
			' Rates of 100 or more reset to "0.00". Unparsable text becomes 0 and is shown in the
			' STR_00 format.
			If discountRate < 100 Then
				qtbDiscount.Text = Format(discountRate, STR_00)
			Else
				qtbDiscount.Text = "0.00"
			End If
		Catch ex As Exception
			qtbDiscount.Text = "0.00"
		End Try
	End Sub
	Private Sub ValidateOverride(ByVal alert As Boolean)
		Dim passwProvidedByUser As String = frmOverridePassword.PromptForPassword(Me)
		Dim passwFromApp As String = objDistrict.OveridePwd
		' Override mode is on exactly when the entered password equals the district's override
		' password; on failure the menu item's state is worked out again.
		_IsOverrideMode = (passwProvidedByUser = passwFromApp)
		If _IsOverrideMode Then
			OverridePWMenuItem.Enabled = False
		Else
			EnableOverrideMenu()
		End If
		' The " - Override Mode" suffix is added only when the form's mode is initialized; with
		' alert False a failed password gives no message box.
		If _IsOverrideMode AndAlso Mode <> TELTANOREnumerations.DATA_FORM_MODE.DM_UNINITIALIZED Then
			DisplayMode(Mode, " - Override Mode")
		Else
			DisplayMode(Mode, "")
		End If
		If alert AndAlso Not _IsOverrideMode Then
			MsgBox("Incorrect override password", MsgBoxStyle.Critical, "Override Failed")
		End If

	End Sub
	Private Sub ShiftFocusFromGrid()
		'Need to leave the grid to get the other fields to format/display properly
		Try
			qgPV.EndEdit()
			' Focus goes to the PV number box when it is editable, otherwise to the invoice date;
			' errors are ignored.
			If (qtbPayvoucher.Editable) Then
				qtbPayvoucher.Focus()
			Else
				qdpInvoiceDate.Focus()
			End If
		Catch ex As Exception
		End Try
	End Sub

	''' <summary>
	''' The only check made is that a current PV record exists.
	''' </summary>
	Private Function CanDeleteCurrentRecord() As Boolean
		If CurrPVRecord Is Nothing Then
			DisplayStatus("Null PV record can't be deleted")
			Return False
		End If
		Return True
	End Function


#End Region

End Class
