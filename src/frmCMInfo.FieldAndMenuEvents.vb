' Handles the credit memo form's field, menu, grid and vendor-display events. Most edits go
' through SetDirtyFlag, which marks the record unsaved and puts an asterisk in the status strip
' only once the form is loaded, outside search mode, while not closing and not skipping
' validation. The save menu items call cmdCentral only after _SaveEnabled is raised by a mouse-up
' on a save button or item, or by a key release on the form. cmdAdd empties the detail grid,
' switches to entry mode and resets the toolbar and menu items to match. AppendToSearchResultsGrid
' re-runs the main form's credit memo search for the last added transaction and selects its row.
Option Strict Off
Option Explicit On

Imports System.Drawing.Printing
Imports TELTANORSystem
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORNetBase.CoreRoutines
Imports TELTANORSystem.Printing
Imports TELTANORSystem.QSSNETShared
Imports TELTANORSystem.GUIPrinting
Imports TELTANORSystem.TELTANORNetDatabases

Partial Public Class frmCMInfo
	Inherits System.Windows.Forms.Form

	Private WithEvents _AccountsBulkValidation As AccountsBulkValidation

#Region "Grid Grid Grid"

	''' <summary>
	''' When the user cannot add rows and a delete leaves one row or none, this turns on
	''' AllowUserToAddRows so there is a new-row line to type into. For example, deleting the only
	''' detail line leaves RowCount 0, which sets the flag.
	''' </summary>
	Private Sub qgCM_RowsRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles qgCM.RowsRemoved
		' Static keeps its value between calls on this form; it stays set only while a call is
		' running, so only a nested call is skipped.
		Static _ignoreRowCountChange As Boolean '- Used to fix endless loop with row count change
		If _FormIsClosing Or Not _loadFormDone Then Exit Sub
		If Not _loadFormDone Then Exit Sub

		Console.WriteLine("qgCM_RowsRemoved: e.RowCount=" & e.RowCount.ToString & ", e.RowIndex=" & e.RowIndex.ToString)

		Try
			'   Moderate the add a row function to add a row once you delete a row down to 0 rows

			'   It's possible that the rows removed event could occur more than once in a row, which will bang user way too many rows, so
			'	put in a flag to reduce the addition of more than one row until the row count change happens
			'   Don't need & never want to do this if the user is adding rows normally
			If qgCM.AllowUserToAddRows Then
				Exit Sub
			End If
			'   Fixes endless loop on row count change
			If _ignoreRowCountChange Then
				_ignoreRowCountChange = False
				Exit Sub
			Else
				_ignoreRowCountChange = True
			End If
			' The earlier exit means AllowUserToAddRows is off here, so RowCount counts only real
			' rows and no new-row placeholder.
			If qgCM.RowCount <= 1 Then
				qgCM.AllowUserToAddRows = True
			End If
		Catch ex As System.Exception
		Finally
			_ignoreRowCountChange = False
		End Try
	End Sub

#End Region

	Private Sub qtbBatchNumber_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles qtbBatchNumber.TextChanged
		' Mode 0 is skipped, as in qcbBatchNumber_Validating, whose comment marks it as searching.
		If _loadFormDone And Mode <> 0 Then
			SetDirtyFlag()
		End If
	End Sub

	Private Sub qdpPaymentdue_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles qdpPaymentDue.ValueChanged
		If _loadFormDone And Mode <> 0 Then
			SetDirtyFlag()
		End If
	End Sub

	''' <summary>
	''' Puts the district's preset account, formatted by qacAccount, into the given row's account
	''' number cell and shows the lookup column.
	''' </summary>
	Private Sub SetAccountQ(ByVal row As Integer)
		Dim strDefACCT As String = ""
		Dim lenACCT As Integer = objDistrict.AcctclassLen()

		strDefACCT = New String(" "c, lenACCT)
		' qacAccount is set up only when the grid has no district yet, and the next line reads
		' qacAccount.CurrGLDSYSDistrict, so that setup must have run before.
		If qgCM.GlobalGLDSYSDistrict Is Nothing Then Call SetUpAccountClass(qacAccount, objDistrict, True)
		strDefACCT = qacAccount.CurrGLDSYSDistrict.AcctPreset
		Me.qgCM.Columns("colAcctLookup").Visible = True
		qgCM.SetCellValue(Me.qgCM.Columns("colAcctNumber").Index, row, qacAccount.FormatAcct(strDefACCT))
	End Sub

	''' <summary>
	''' Nothing in this code lowers _SaveEnabled; it is raised by Save_MouseUp or Form_KeyUp.
	''' </summary>
	Private Sub SaveAndReturnMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveAndReturnMenuItem.Click
		If Me._SaveEnabled Then
			Call cmdCentral("SaveandReturn")
		End If
	End Sub

	Private Sub SaveAndStayMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveAndStayMenuItem.Click
		If Me._SaveEnabled Then
			Call cmdCentral("SaveandStay")
		End If
	End Sub

	Private Sub Save_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tsbSaveandReturn.MouseUp, tsbSaveandStay.MouseUp, SaveAndStayMenuItem.MouseUp, SaveAndReturnMenuItem.MouseUp
		Me._SaveEnabled = True
	End Sub

	Private Sub Form_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
		Me._SaveEnabled = True
	End Sub

	Private Sub mnuOptions_GridOutput_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuOptions_GridOutput.Click
		' The menu item reuses the toolbar button's Click handler, so both run the same code.
		Me.tsbGridOutput.PerformClick()
	End Sub

	Private Sub mnuOptions_Instaprint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuOptions_Instaprint.Click
		Me.tsbInstaprint.PerformClick()
	End Sub

	''' <summary>
	''' One-shot timer that moves focus to the account number cell of _CurrentGridRow and loads that
	''' cell's value, fully selected, into the account class editing control.
	''' </summary>
	Private Sub tmrGridAcctFocus_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrGridAcctFocus.Tick
		With Me.qgCM
			Try
				Dim colAcctIdx As Integer = .Columns("colAcctNumber").Index
				' Turned off before any other work, so each Enable gives at most one run, even if
				' a later line throws.
				Me.tmrGridAcctFocus.Enabled = False
				' Rows outside 0 to RowCount - 1 are skipped, so a stale row index left after rows
				' are removed does nothing.
				If Me._CurrentGridRow >= 0 AndAlso Me._CurrentGridRow <= .RowCount - 1 Then
					If Not .Focused Then .Focus()
					.CurrentCell = .Rows(Me._CurrentGridRow).Cells(colAcctIdx)
					.CurrentCell.Selected = True

					Dim acctClsEditCtrl As TELTANORAccountClassEditingControl = TryCast(.EditingControl, TELTANORAccountClassEditingControl)
					If acctClsEditCtrl IsNot Nothing Then
						acctClsEditCtrl.Show()
						acctClsEditCtrl.Text = .CurrentCell.Value.ToString()
						acctClsEditCtrl.SelectAll()
					End If
				End If
			Catch ex As Exception
			End Try
		End With
	End Sub

	Private Sub qcbBatchNumber_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles qcbBatchNumber.Validating
		' Mode 0 is the search case, so typed text is not forced to a batch there.
		If Mode = 0 Then Exit Sub    '   Don't do this for Searching

		DisplayStatus("")
		' Only the first four characters are used. For example, " 3x45" gives " 3x4", which trims
		' to "3x4"; keeping only digits gives "34", and padding gives "0034".
		Dim Typed As String = Mid(qcbBatchNumber.Text, 1, 4).Trim
		If Typed = "" Then Exit Sub

		'   Strip out everything but numbers
		Dim num As String = ""
		Dim ch As String
		Dim i As Integer
		For i = 1 To Typed.Length
			ch = Mid(Typed, i, 1)
			If IsNumeric(ch) Then num = num & ch
		Next i
		If num.Length < 4 Then num = num.PadLeft(4, "0"c)

		'   Test to see if this is a valid Batch Number
		SelectItemByString(qcbBatchNumber, num, True, True, -1)
		' The selection handler runs directly with a Nothing sender after the lookup, whether or
		' not a match was found.
		Call qcbBatchNumber_SelectedIndexChanged(Nothing, New System.EventArgs)
		' No match leaves SelectedIndex at -1, so the typed text is cleared and the padded number
		' is reported.
		If qcbBatchNumber.SelectedIndex = -1 Then
			qcbBatchNumber.Text = ""
			DisplayStatus("Batch " & num & " not found")
		End If
	End Sub

	Private Sub tsbStopVendorLookup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbStopVendorLookup.Click
		' The stop button is hidden at once, without waiting for _VendorLookupFinished.
		Me.tsbStopVendorLookup.Visible = False
		Me.UcVendorDisplay1.StopVendorLookup()
	End Sub

	Private Sub UcVendorDisplay1__Message(ByVal Msg As String) Handles UcVendorDisplay1._Message
		DisplayStatus(Msg)
	End Sub

	Private Sub UcVendorDisplay1__VendorAddressChanged(ByVal VendorAddress As String) Handles UcVendorDisplay1._VendorAddressChanged
		If _loadFormDone AndAlso Me.Mode <> DATA_FORM_MODE.SEARCH_MODE Then
			Me.SetDirtyFlag()
		End If
	End Sub

	Private Sub UcVendorDisplay1__VendorLookupFinished() Handles UcVendorDisplay1._VendorLookupFinished
		Me.tsbStopVendorLookup.Visible = False
		DisplayStatus("")
	End Sub

	''' <summary>
	''' The stop button is shown only while a lookup runs. _VendorLookupFinished hides it again and
	''' clears the status text.
	''' </summary>
	Private Sub UcVendorDisplay1__VendorLookupStarted() Handles UcVendorDisplay1._VendorLookupStarted
		Me.tsbStopVendorLookup.Visible = True
		DisplayStatus("Looking up Vendor ...")
	End Sub

	''' <summary>
	''' A vendor change marks the record dirty outside search mode and refreshes the vendor fields.
	''' The detail grid can be edited and used only while the vendor is valid.
	''' </summary>
	Private Sub UcVendorDisplay1__VendorNumberChanged(ByVal VendorNumber As String, ByVal vendorType As String) Handles UcVendorDisplay1._VendorNumberChanged
		If _loadFormDone AndAlso Me.Mode <> DATA_FORM_MODE.SEARCH_MODE Then
			Me.SetDirtyFlag()
		End If
		Me.DisplayVendorData()
		Me.qgCM.Editable = Me.VendorValid
		Me.qgCM.Enabled = Me.VendorValid
	End Sub

#Region "Grid Menu Handlers"

	''' <summary>
	''' Puts every column back at its collection position by setting DisplayIndex to its index.
	''' SuspendLayout and ResumeLayout wrap the loop so the grid does not lay out again after each
	''' change.
	''' </summary>
	Private Sub mnuDefaultColumnOrder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDefaultColumnOrder.Click
		Try
			With qgCM
				.SuspendLayout()
				For i As Integer = 0 To .ColumnCount - 1
					.Columns.Item(i).DisplayIndex = i
				Next i
				.ResumeLayout()
			End With
		Catch ex As Exception
		End Try
	End Sub

	''' <summary>
	''' Resets each column to the width from DefaultColumnWidth; names not listed there get 100.
	''' </summary>
	Private Sub mnuDefaultColumnWidths_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDefaultColumnWidths.Click
		Try
			With qgCM
				.SuspendLayout()
				For Each c As System.Windows.Forms.DataGridViewColumn In .Columns
					c.Width = DefaultColumnWidth(c.Name)
				Next
				.ResumeLayout()
			End With
		Catch ex As Exception
		End Try
	End Sub

	''' <summary>
	''' Resets row heights, lets the header height be set to RowHeight + 3, and sizes every column
	''' to its content. The account number column is then set to the width from
	''' GetGridColumnHeaderTextWidth, and header sizing goes back to AutoSize.
	''' </summary>
	Private Sub mnuAutoSizeColumns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAutoSizeColumns.Click
		With Me.qgCM
			Try
				For Each row As System.Windows.Forms.DataGridViewRow In .Rows
					row.Height = qgCM.RowHeight
				Next row
				' Header height can be assigned only while the size mode is EnableResizing, so the
				' mode is switched first and restored at the end.
				.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.EnableResizing
				.ColumnHeadersHeight = qgCM.RowHeight + 3
				.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)

				If .Columns("colAcctNumber") IsNot Nothing Then
					Dim idx As Integer = .Columns("colAcctNumber").Index
					Dim acctfont As Font = .Columns(idx).InheritedStyle.Font
					Dim sz As Integer = GetGridColumnHeaderTextWidth(qgCM, "", idx, acctfont, 3, "X"c)
					If .Columns("colAcctNumber").Width <> sz Then .Columns("colAcctNumber").Width = sz
				End If

				.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
			Catch ex As Exception

			End Try
		End With
	End Sub

	Private Sub mnuAutoSizeColumn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAutoSizeColumn.Click
		With Me.qgCM
			If .CurrentCell Is Nothing Then Return
			Try
				' The account number column gets the same computed width as in
				' mnuAutoSizeColumns_Click instead of a content-based width.
				If .CurrentCell.OwningColumn.Name = "colAcctNumber" Then
					Dim idx As Integer = .Columns("colAcctNumber").Index
					Dim acctfont As Font = .Columns(idx).InheritedStyle.Font
					Dim sz As Integer = GetGridColumnHeaderTextWidth(qgCM, "", idx, acctfont, 3, "X"c)
					If .Columns(idx).Width <> sz Then .Columns(idx).Width = sz
					Exit Sub
				End If
				.AutoResizeColumn(.CurrentCell.ColumnIndex, DataGridViewAutoSizeColumnMode.AllCells)
			Catch ex As Exception
			End Try
		End With
	End Sub

	Private Sub mnuAutoSizeRows_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAutoSizeRows.Click
		With qgCM
			Try
				.AutoResizeRows(DataGridViewAutoSizeRowsMode.AllCells)
			Catch ex As Exception
			End Try
		End With
	End Sub

	Private Sub mnuAutoSizeSelectedRow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAutoSizeSelectedRow.Click
		With qgCM
			Try
				' A grid with no current row, or one whose index is negative, is left alone.
				If .CurrentRow Is Nothing OrElse .CurrentRow.Index < 0 Then Exit Sub
				.AutoResizeRow(.CurrentRow.Index, DataGridViewAutoSizeRowMode.AllCells)
			Catch ex As Exception
			End Try
		End With
	End Sub

	''' <summary>
	''' Grid column widths in pixels, keyed by column name. For example, "colAcctNumber" gives 300
	''' and any name not listed gives 100.
	''' </summary>
	Private Function DefaultColumnWidth(ByVal colname As String) As Integer
		Select Case colname
			Case "colAcctLookup" : Return 25
			Case "colAcctNumber" : Return 300
			Case "colPayment" : Return 80
			Case "colDescription" : Return 190
			Case "colUseTax" : Return 100
			Case "colUseTaxAmt" : Return 80
			Case "col1099" : Return 70
			Case "colNetPayment" : Return 80
			Case "colOverdrawnAmt" : Return 100
			Case "colRemainBal" : Return 100
			Case "colFundStatus" : Return 100
			Case Else : Return 100
		End Select
	End Function

#End Region

	''' <summary>
	''' A blank or all-space entry becomes an empty string. Any other entry is trimmed and passed to
	''' GetFixedLengthString with length 6 and the fill character "0".
	''' </summary>
	Private Sub qtbInvoiceNo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles qtbInvoiceNo.Validating
		Dim invNo As String = Trim(qtbInvoiceNo.Text)
		If invNo = "" Then
			Me.qtbInvoiceNo.Text = ""
			Exit Sub
		End If
		invNo = GetFixedLengthString(invNo, 6, "0"c, False)
		Me.qtbInvoiceNo.Text = invNo
	End Sub

	Private Sub form_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
		HandleFormKeyDown(sender, e)
	End Sub

	''' <summary>
	''' Clears the flag and the status strip asterisk without the guards that SetDirtyFlag checks,
	''' so it works in any mode.
	''' </summary>
	Public Sub ClearDirtyFlag()
		_isDirty = False
		If _SSManager IsNot Nothing Then
			If (_SSManager.UpperStatusStrip.Items.ContainsKey("tsiDirty")) Then
				_SSManager.UpperStatusStrip.Items("tsiDirty").Text = ""
			End If
		End If
	End Sub

	Public Sub SetDirtyFlag()
		' Text and value changes during load, in search mode, while closing or with
		' _SkipValidation set do not mark the record as changed.
		If _FormLoaded AndAlso (Me.Mode <> DATA_FORM_MODE.SEARCH_MODE) AndAlso Not _FormIsClosing AndAlso Not _SkipValidation Then
			_isDirty = True

			If _SSManager IsNot Nothing Then
				If (_SSManager.UpperStatusStrip.Items.ContainsKey("tsiDirty")) Then
					_SSManager.UpperStatusStrip.Items("tsiDirty").Text = "*"
				End If
			End If
		End If
	End Sub

	Private Sub qtbDescription_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles qtbDescription.TextChanged
		' Calls SetDirtyFlag with no check, relying on SetDirtyFlag's own guards for load and
		' mode.
		Call SetDirtyFlag()
	End Sub

	Private Sub qtbDescription_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles qtbDescription.Validating
		ChangeReuseValues(ReuseChoices.InvoiceDescription)
	End Sub

	Private Sub qdpInvoiceDate_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles qdpInvoiceDate.Validating
		' Validating and ValueChanged both update the dirty flag and the reused invoice date, so a
		' change is recorded by whichever event fires.
		Call SetDirtyFlag()
		ChangeReuseValues(ReuseChoices.InvoiceDate)
	End Sub

	Private Sub qdpInvoiceDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles qdpInvoiceDate.ValueChanged
		Call SetDirtyFlag()
		ChangeReuseValues(ReuseChoices.InvoiceDate)
	End Sub

	Private Sub qcbBatchNumber_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles qcbBatchNumber.DropDownClosed
		' Closing the drop-down and committing a selection both mark the form dirty and store the
		' batch for reuse.
		Call SetDirtyFlag()
		ChangeReuseValues(ReuseChoices.Batch)
	End Sub

	Private Sub qcbBatchNumber_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles qcbBatchNumber.SelectionChangeCommitted
		Call SetDirtyFlag()
		ChangeReuseValues(ReuseChoices.Batch)
	End Sub

	''' <summary>
	''' Passes modGlobal.ChangeReuseValues only the control for the chosen value and Nothing for the
	''' others; All passes all three. It does nothing before the form loads, in search mode, or for
	''' any other choice.
	''' </summary>
	Private Sub ChangeReuseValues(ByVal reuseWhat As ReuseChoices)
		If _FormLoaded AndAlso (Me.Mode <> DATA_FORM_MODE.SEARCH_MODE) Then
			If reuseWhat = ReuseChoices.All Then : modGlobal.ChangeReuseValues(ReuseChoices.All, qcbBatchNumber, qdpInvoiceDate, qtbDescription)
			ElseIf reuseWhat = ReuseChoices.Batch Then : modGlobal.ChangeReuseValues(ReuseChoices.Batch, qcbBatchNumber, Nothing, Nothing)
			ElseIf reuseWhat = ReuseChoices.InvoiceDate Then : modGlobal.ChangeReuseValues(ReuseChoices.InvoiceDate, Nothing, qdpInvoiceDate, Nothing)
			ElseIf reuseWhat = ReuseChoices.InvoiceDescription Then : modGlobal.ChangeReuseValues(ReuseChoices.InvoiceDescription, Nothing, Nothing, qtbDescription)
			End If
		End If
	End Sub

	Private Sub qg_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles qgCM.CellPainting
		' Only cells in the lookup column get the binoculars image.
		If e.ColumnIndex = COLACCTLOOKUPINDEX Then
			modGlobal.PaintBinocsOnGridCellLookupButton(qgCM, e, "icoBINOCULR16")
		End If
	End Sub

	Private Sub tsmAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmAdd.Click
		Call cmdCentral("Add")
	End Sub

	''' <summary>
	''' Starts a new entry: it checks add permission, asks before dropping unsaved changes, and
	''' empties the detail lines. It then sets entry mode and enables only the save buttons and
	''' their menu items.
	''' </summary>
	Private Sub cmdAdd()
		If Not HPYesNoToBoolean(_CMPYMTUserSec.add_CM, True) Then Exit Sub

		If Me.Mode <> DATA_FORM_MODE.SEARCH_MODE AndAlso _isDirty Then
			If Not ConfirmChangeOfMode(Me.Mode, DATA_FORM_MODE.ENTRY_MODE) Then Exit Sub
		End If

		' A bound grid's rows cannot be cleared through Rows.Clear, so the rows are removed from
		' the DataTable behind _PVDetailBindingSource. That table is the first table of a DataSet
		' or the DataTable itself.
		If qgCM.DataSource IsNot Nothing Then
			Dim tbl As DataTable = Nothing
			Try
				If _PVDetailBindingSource IsNot Nothing AndAlso _PVDetailBindingSource.DataSource IsNot Nothing Then
					Dim ds As DataSet = TryCast(_PVDetailBindingSource.DataSource, DataSet)
					If ds Is Nothing Then
						tbl = TryCast(_PVDetailBindingSource.DataSource, DataTable)
					Else
						If ds.Tables.Count > 0 Then tbl = ds.Tables(0)
					End If
				End If
				If tbl IsNot Nothing Then tbl.Rows.Clear()
			Catch ex As Exception
			End Try
		Else
			Try
				qgCM.Rows.Clear()
			Catch ex As Exception
			End Try
		End If

		' The dirty flag is cleared after the grid has been emptied and before the mode changes.
		Call ClearDirtyFlag()
		Me.Mode = DATA_FORM_MODE.ENTRY_MODE

		Call DisplayMode(DATA_FORM_MODE.ENTRY_MODE, "")
		Call cmdPaymentInformation(DATA_FORM_MODE.ENTRY_MODE)

		' Both save buttons are shown, but they are enabled only when SystemSecurityManager
		' reports the application as writable.
		tsbSaveandStay.Enabled = SystemSecurityManager.IsApplicationWritable()
		tsbSaveandStay.Visible = True
		tsbSaveandReturn.Enabled = SystemSecurityManager.IsApplicationWritable()
		tsbSaveandReturn.Visible = True
		tsbDelete.ToolTipText = STR_DELETE
		tsbChange.ToolTipText = STR_CHANGE

		tsbDelete.Enabled = False
		tsbChange.Enabled = False
		tsbInspect.Enabled = False

		tsbFirst.Enabled = False
		tsbPrevious.Enabled = False
		tsbNext.Enabled = False
		tsbLast.Enabled = False

		' Each menu item takes the Enabled state its toolbar button has just been given.
		Me.SaveAndReturnMenuItem.Enabled = Me.tsbSaveandReturn.Enabled
		Me.SaveAndStayMenuItem.Enabled = Me.tsbSaveandStay.Enabled
		Me.DeleteRecordMenuItem.Enabled = Me.tsbDelete.Enabled
		Me.ChangeMenuItem.Enabled = Me.tsbChange.Enabled
		Me.InspectMenuItem.Enabled = Me.tsbInspect.Enabled
		Me.FirstRecordMenuItem.Enabled = Me.tsbFirst.Enabled
		Me.PreviousRecordMenuItem.Enabled = Me.tsbPrevious.Enabled
		Me.NextRecordMenuItem.Enabled = Me.tsbNext.Enabled
		Me.LastRecordMenuItem.Enabled = Me.tsbLast.Enabled

		Me.UcVendorDisplay1.Editable = True
	End Sub

	Private Sub tsmAddFrom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmAddFrom.Click
		Call cmdCentral("Add From")
	End Sub

	''' <summary>
	''' Runs the same permission and unsaved-changes checks as cmdAdd without changing any state. A
	''' thrown exception counts as not allowed.
	''' </summary>
	Private Function CanAdd() As Boolean
		Dim rtn As Boolean = False
		Try
			If Not HPYesNoToBoolean(_CMPYMTUserSec.add_CM, True) Then Return False

			If Mode <> DATA_FORM_MODE.SEARCH_MODE AndAlso _isDirty Then
				If Not ConfirmChangeOfMode(Mode, DATA_FORM_MODE.ENTRY_MODE) Then
					Return False
				End If
			End If
			rtn = True
		Catch ex As Exception
			rtn = False
		End Try
		Return rtn
	End Function

	''' <summary>
	''' Runs only while the main form's selected node is "CM". The search is limited to
	''' _LastAddedTnxNumber as both low and high number, and _AddedCM and _AppendAddedCM are set on
	''' _CMData before cmdSearch runs.
	''' </summary>
	Private Sub AppendToSearchResultsGrid(ByVal UpdateAuditInfo As Boolean)
		Try
			If frmMain.SelectNode <> "CM" Then Exit Sub
			Dim parms As New CreditMemosInfo.PVSearchParms
			parms.District = TELTANORClass.UserDiNo
			parms.FiscalYear = TELTANORClass.UserYear
			parms.PVLoNumber = _LastAddedTnxNumber
			parms.PVHiNumber = _LastAddedTnxNumber
			parms.UnpaidFlag = "N"
			_CMData._AddedCM = _LastAddedTnxNumber
			_CMData._AppendAddedCM = True
			_CMData.SearchParms = parms
			' A failing search is swallowed, so _AddedCM is still reset and the row lookup below
			' is still tried.
			Try
				EntryPoint._mainForm.cmdSearch("CM", _LastAddedTnxNumber, True)
			Catch ex As Exception
			End Try
			_CMData._AddedCM = ""

			Try
				If EntryPoint._mainForm.ucCreditMemosResults.qgResults.RowCount > 0 Then
					Dim rwIdx As Integer = EntryPoint._mainForm.ucCreditMemosResults.GetRowIndex(_LastAddedTnxNumber)
					If rwIdx >= 0 Then
						EntryPoint._mainForm.ucCreditMemosResults.qgResults.GoToRow(rwIdx)
						' When UpdateAuditInfo is False, the method stops once the new row is
						' selected.
						If UpdateAuditInfo = False Then Exit Sub
						Dim strAuditInfo As String = ""
						If _CMData._SearchData IsNot Nothing AndAlso _CMData._SearchData.Length > 0 Then
							' The audit label is filled only when the last search record is the
							' added transaction.
							If _CMData._SearchData(_CMData._SearchData.Length - 1).PVNumber = _LastAddedTnxNumber Then
								strAuditInfo = FormatAuditInfo("CM", CDate(_CMData._SearchData(_CMData._SearchData.Length - 1).AuditDate), CInt(_CMData._SearchData(_CMData._SearchData.Length - 1).AuditTime), _CMData._SearchData(_CMData._SearchData.Length - 1).AuditID, _CMData._SearchData(_CMData._SearchData.Length - 1).BatchNumber, "null", False)
								lblAuditInfo.Text = strAuditInfo
								lblAuditInfo.Visible = True
							End If
						End If
					End If
				End If
			Catch ex As Exception
			End Try
		Catch ex As Exception
		End Try
	End Sub

End Class
