Imports TELTANORSystem
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports CybeLia.modGlobal

Partial Public Class frmLBInfo
	Inherits System.Windows.Forms.Form
#Region "Variables"

	' Variables

	' Save / Cancel Vendor Number and Address if dirty

	' Keep track of closing so we don't pass on form invalidate since close is only being executed

	' Keep track of if this form has data

	' Fiscal Year variable for Security Access to Change moved here

#End Region

#Region "Controls"
#End Region

#Region "Enable Delete"
	''' <summary>
	''' This sets editability for every control by mode. Create unlocks everything, change unlocks
	''' only with security character 4 "Y", and any other mode locks everything. While the form is
	''' closing it returns without doing anything.
	''' </summary>
	Private Sub cmdPaymentInformation(ByVal FormMode As TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE)
		Dim AllControlsOnForm As ArrayList
		Dim CanChangeControls As Boolean
        Dim CanEditPayvoucher As Boolean
        ' VB Booleans start as False, so any mode that does not assign these flags leaves its
        ' controls locked.
        Dim CanEditLocalUse As Boolean
		Dim xCTL As Control

	'********************************************************************************************
	'*                                                                                          *
	'*  Description: This procedure builds the new/change application for the LB Voucher form.  *
	'*                                                                                          *
	'********************************************************************************************
	'* Table Name          Description                         Access Type     Allow /         *
	'*                                                         (m = modify,    Deny Access     *
	'*                                                         d = delete,                     *
	'*                                                         r = read only)                  *
	'********************************************************************************************
	'*                                                         m,d,r                           *
	'********************************************************************************************
		If _FormIsClosing Then Exit Sub
        ' The control list is gathered once up front, and the loop below applies the mode rules to
        ' it after the mode is decided.
        AllControlsOnForm = getAllControlsOnForm(Me)

		' Enable the Data Grid for Editing
		EnableGrid()

		' Set the current Fiscal Year values 
		SetFY()

		' Mode is Create
		If FormMode = TELTANOREnumerations.DATA_FORM_MODE.CREATE_MODE Then
            _AutonumberOn = GlobalServerCalls.IsAutonumberOn(TELTANORNetBase.TELTANORClass.UserDiNo, TELTANORNetBase.TELTANORClass.UserYear, "LB", "LBPYMT")
            DisplayMode(TELTANOREnumerations.DATA_FORM_MODE.CREATE_MODE, "")
			CanChangeControls = True
            CanEditPayvoucher = True
			CanEditLocalUse = True '.local_use_flag = "Y"


            ' Set the Batch Number from Preference
            If _PrefReuseBatch Then
                SelectItemByString(qcbBatchNumber, ReuseBatch, True, True, -1)
            Else
                qcbBatchNumber.SelectedIndex = -1
            End If
            ' Assigning the same SelectedIndex raises no SelectedIndexChanged event, so the
            ' handler is called directly. This makes the batch object follow the selection even
            ' when the index did not change.
            Call qcbBatchNumber_SelectedIndexChanged(Nothing, New System.EventArgs()) ' get the batch object set

			If _PrefReuseInvoiceDescription Then
				qtbDescription.Text = ReuseInvoice
			Else
				qtbDescription.Clear()
			End If

			If _PrefReuseInvoiceDate Then
				qdpInvoiceDate.Value = ReuseInvoiceDate
			Else
				UpdateSoftwareDate(qdpInvoiceDate, __GlobalSoftwareDate)
			End If

			' Mode is Change
        ElseIf FormMode = TELTANOREnumerations.DATA_FORM_MODE.CHANGE_MODE Then

            DisplayMode(TELTANOREnumerations.DATA_FORM_MODE.CHANGE_MODE, "")
			CanEditPayvoucher = False
			' Mid is 1-based, so this reads the fourth character. With "YYNY", change is allowed.
			' If the string is shorter than four characters, Mid returns "" and change is denied.
			If Mid(EntryPoint.LBPYMTUserSec, 4, 1) = "Y" Then
                CanChangeControls = True
			Else
				CanChangeControls = False
			End If


		Else
            DisplayMode(TELTANOREnumerations.DATA_FORM_MODE.INQUIRY_MODE, "")

            ' Disable inspect and Change
            tsbSaveandStay.Enabled = False
            tsbSaveandReturn.Enabled = False
            tsbChange.Enabled = (_currFY = TELTANORNetBase.TELTANORClass.UserYear)
            tsbInspect.Enabled = False

            CanChangeControls = False
			CanEditPayvoucher = False

		End If

		' Display Mode
		If _IsOverrideMode AndAlso Mode <> TELTANOREnumerations.DATA_FORM_MODE.INQUIRY_MODE Then
            ' If the form mode is not equal to INQUIRY and the forms override mode is set to TRUE, 
            ' then show that we are in the override mode
            DisplayMode(Mode, " - Override Mode")
        Else
            ' If the form mode is INQUIRY or forms override mode is FALSE, 
            ' then don't show that we are in the override mode
            DisplayMode(Mode, "")
        End If

		' Enable or Disable the Text Boxes
		For Each xCTL In AllControlsOnForm
			Try
				' Only controls whose direct parent is UcVendorDisplay1 are skipped. Controls
				' nested deeper inside it still go through the rules below.
				If xCTL.Parent IsNot Nothing AndAlso xCTL.Parent Is UcVendorDisplay1 Then
					Continue For
				End If
			Catch ex As Exception

			End Try
			' GetType Is compares exact types, so a subclass of one of these control types matches
			' none of these blocks and keeps its current state.
			If xCTL.[GetType] Is GetType(TELTANORTextBox) Then
				If CType(xCTL, TELTANORTextBox).Name = "qtbVendorName" Then
					CType(xCTL, TELTANORTextBox).Editable = False
				ElseIf CType(xCTL, TELTANORTextBox).Name = "qtbRemitName" Then
					CType(xCTL, TELTANORTextBox).Editable = False
				ElseIf CType(xCTL, TELTANORTextBox).Name = "qtbBatchNumber" Then
					CType(xCTL, TELTANORTextBox).Editable = False
				ElseIf CType(xCTL, TELTANORTextBox).Name = "qtbPayvoucher" Then
                    ' Pay voucher is editable only in create mode with autonumbering off. When
                    ' autonumbering is on, "*AUTO*" is shown in place of a number.
                    CType(xCTL, TELTANORTextBox).Editable = CanEditPayvoucher And (Not _AutonumberOn)
                    xCTL.TabStop = CType(xCTL, TELTANORTextBox).Editable
                    If _AutonumberOn Then qtbPayvoucher.Text = "*AUTO*"
				ElseIf CType(xCTL, TELTANORTextBox).Name = "qtbLocalUse" Then
					CType(xCTL, TELTANORTextBox).Editable = CanEditLocalUse
				Else
					CType(xCTL, TELTANORTextBox).Editable = CanChangeControls
				End If
				xCTL.Enabled = True
			End If
			If xCTL.[GetType] Is GetType(TELTANORDateTimePicker2) Then
				' Payment Due date is editable only for X batches
				If CType(xCTL, TELTANORDateTimePicker2).Name = "qdpPaymentDue" Then
					CType(xCTL, TELTANORDateTimePicker2).Enabled = False
					CType(xCTL, TELTANORDateTimePicker2).Editable = False

                    ' Regardless of mode, the payment due date is first locked and then unlocked
                    ' only when the selected batch is an X batch. That includes inquiry mode.
                    If IsXBatch(qcbBatchNumber, "") Then
                        CType(xCTL, TELTANORDateTimePicker2).Enabled = True
                        CType(xCTL, TELTANORDateTimePicker2).Editable = True
                    End If
                Else

                    CType(xCTL, TELTANORDateTimePicker2).Editable = CanChangeControls
                    xCTL.Enabled = True

                End If
            End If
            If xCTL.[GetType] Is GetType(TELTANORComboBox) Then
                ' qcbWarrantNo is left in whatever state it already has.
                If CType(xCTL, TELTANORComboBox).Name <> "qcbWarrantNo" Then
                    CType(xCTL, TELTANORComboBox).Editable = CanChangeControls
                    xCTL.Enabled = True
                End If
            End If
            If xCTL.[GetType] Is GetType(TELTANORCheckBox) Then
                CType(xCTL, TELTANORCheckBox).Editable = CanChangeControls
                xCTL.Enabled = True
            End If
            If xCTL.[GetType] Is GetType(TELTANORCommandButton) Then
                xCTL.Enabled = CanChangeControls
            End If
        Next xCTL

        ' This runs for every mode and after all the branches above, so tsbChange ends up with the
        ' results grid's openUpdate value and any Enabled value set earlier in this method is
        ' replaced. Callers that need a different state for tsbChange must set it after calling
        ' this method.
        tsbChange.Enabled = EntryPoint._mainForm.ucLiabilitesResults.openUpdate
        If Not tsbChange.Enabled Then
            tsbChange.ToolTipText = "Cannot change because " & EntryPoint._mainForm.ucLiabilitesResults.OpenUpdateReason
        Else
            tsbChange.ToolTipText = "Change LB [Ctrl+F9]"
        End If

    End Sub
#End Region

#Region "Enable Delete (LB HOLD)"
    ''' <summary>
    ''' The checks run in order and the first one that fails supplies the reason. If anything
    ''' throws, the Catch disables tsbDelete and the menu item.
    ''' </summary>
    Private Sub EnableDelete()
        Dim canBeChanged As Boolean
        Dim nReason As String
        Dim previousTNX As String
        Dim dataPVindex As Integer
        Dim pvDCDate As String

        '********************************************************************************************
        '*                                                                                          *
        '*  Description: This procedure determines if the current record can be deleted.            *
        '*                                                                                          *
        '********************************************************************************************
        Try
            System.Console.WriteLine("LBDeleteButton: row " + EntryPoint._mainForm.ucLiabilitesResults.qgResults.GetCurrentRow.ToString _
                + " column count " + EntryPoint._mainForm.ucLiabilitesResults.qgResults.Columns.Count.ToString)

            canBeChanged = True
            nReason = ""
            ' Column 1 of the current results row is the key into the search data. A result of -1
            ' means the key was not found.
            dataPVindex = EntryPoint._mainForm.ucLiabilitesResults.GetSearchDataIndex(CType(EntryPoint._mainForm.ucLiabilitesResults.qgResults.GetCellValue(1, _
            EntryPoint._mainForm.ucLiabilitesResults.qgResults.GetCurrentRow()), String))
            previousTNX = ""
            EntryPoint._mainForm.ucLiabilitesResults.GetCurrentTNXNumber(previousTNX)

            '********************************************************************************************
            ' 1. User must have permission in LB/PYMT to delete.
            '********************************************************************************************
            If Mid(EntryPoint.LBPYMTUserSec, 3, 1) = "N" Then
                canBeChanged = False
                nReason = "You do not have permission to delete a liability"
                '********************************************************************************************
                ' 2. Liability must be in current fiscal year
                '********************************************************************************************
            ElseIf previousTNX <> TELTANORNetBase.TELTANORClass.UserYear Then
                canBeChanged = False
                nReason = "Liability is not in " + GetFullYear(TELTANORNetBase.TELTANORClass.UserYear)

            ElseIf EntryPoint._mainForm.ucLiabilitesResults.qgResults.GetCellValue(8, EntryPoint._mainForm.ucLiabilitesResults.qgResults.GetCurrentRow()) IsNot System.DBNull.Value Then
                '********************************************************************************************
                ' 3. Liability may not be paid.
                '********************************************************************************************
                canBeChanged = False
                nReason = "Liability has been paid"

            ElseIf EntryPoint._mainForm.ucLiabilitesResults.qgResults.GetCellValue(12, EntryPoint._mainForm.ucLiabilitesResults.qgResults.GetCurrentRow()) = "Y" Then
                '********************************************************************************************
                ' 4. Liability should NOT be on Hold.
                '********************************************************************************************
                canBeChanged = False
                nReason = "Liability is held"

            ElseIf _BatchData.booEnvironmentSet And _BatchData._SearchData Is Nothing Then
                '********************************************************************************************
                ' 5. The search data batch data must be loaded
                '********************************************************************************************
                canBeChanged = False
                nReason = "batch not found"

            ElseIf dataPVindex = -1 Then

                ' No reason is set here, so the tooltip reads "Cannot delete because " with
                ' nothing after it.
                canBeChanged = False

            ElseIf Not String.IsNullOrEmpty(_LBData._SearchData(dataPVindex).BatchNumber.Trim) AndAlso CInt(_LBData._SearchData(dataPVindex).BatchNumber) > 8999 And _
            _BCUPDTUserSec.super_user_flag <> "Y" Then

                ' Batch numbers of 9000 and above need super_user_flag "Y". For example, "9000" is
                ' blocked and "8999" passes. A blank BatchNumber skips this check; any other
                ' non-numeric one makes CInt throw, and the Catch below then disables the delete
                ' button.
                canBeChanged = False
                nReason = "You do not have permission to delete from batch " + _LBData._SearchData(dataPVindex).BatchNumber
            Else
                'AP does not keep cash disbursement or receipt batch data hence the code below to get it 
                pvDCDate = EntryPoint._mainForm.ucLiabilitesResults.qgResults.GetCellValue(5, EntryPoint._mainForm.ucLiabilitesResults.qgResults.GetCurrentRow()).ToString()
                ' When the cell is DBNull, ToString gives "". The batch checks below are then
                ' skipped and deletion stays allowed.
                If Not String.IsNullOrEmpty(pvDCDate.Trim) Then
                    GetBatchInfo(pvDCDate)
                    '********************************************************************************************
                    ' 6. The batch must be OPEN
                    '********************************************************************************************
                    If String.IsNullOrEmpty(_BatchData._distBatchType) Or _BatchData._distBatchType = "S" _
                    Or _BatchData._distBatchType = "s" Then

                        'make sure batch type is S
                        If Not String.IsNullOrEmpty(_BatchData._batchType) And _BatchData._batchType <> "S" _
                        And _BatchData._batchType <> "s" Then
                            ' The batch type is compared only when the district type is empty or
                            ' "S" (either case). For example, district "S" with batch "X" is
                            ' refused. Any other district type skips this check and the open check
                            ' too.
                            canBeChanged = False
                            nReason = "Batch type does not match district batch type of '" + _BatchData._distBatchType + "'"
                        ElseIf _BatchData.booEnvironmentSet And _BatchData._batchOpen <> "O" Then
                            ' The open check is applied only once the batch environment is set.
                            canBeChanged = False
                            nReason = "Batch is not open"
                        End If
                    End If
                End If
            End If

            If Not canBeChanged Then
                tsbDelete.Enabled = False
                tsbDelete.ToolTipText = "Cannot delete because " & nReason
            Else
                tsbDelete.Enabled = True
                tsbDelete.ToolTipText = STR_DELETE
            End If

            ' The menu item always mirrors the toolbar button.
            DeleteRecordMenuItem.Enabled = tsbDelete.Enabled
            ' This keeps the last reason, or "" when deletion is allowed.
            OpenDeleteReason = nReason

        Catch ex As Exception
            System.Console.WriteLine("LBDeleteButton error: " + ex.Message)
            tsbDelete.Enabled = False
            DeleteRecordMenuItem.Enabled = False
        End Try

    End Sub
#End Region

#Region "Enable Inspect Button"
    ''' <summary>
    ''' This returns the form to read-only viewing, reloads the header and account lines from
    ''' _LBData, and re-enables navigation.
    ''' </summary>
    Private Sub cmdInspect()
        Dim tcount As Integer

        '********************************************************************************************
        '*                                                                                          *
        '*  Description: This procedure builds the inspection application for the LB Voucher form.  *
        '*                                                                                          *
        '********************************************************************************************
        ' Set the Screen to the Inquiry Mode
        cmdPaymentInformation(Mode)

        ' Disable the Inspection Button
        tsbInspect.Enabled = False

        ' Enable the Change Button
        tsbChange.Enabled = _currFY = TELTANORNetBase.TELTANORClass.UserYear

        tsbSaveandReturn.Enabled = False
        tsbSaveandStay.Enabled = False

        ' Enable the First, Next, Previous and Last Buttons
        tsbFirst.Enabled = True
        tsbNext.Enabled = True
        tsbPrevious.Enabled = True
        tsbLast.Enabled = True

        InspectMenuItem.Enabled = tsbInspect.Enabled
        ChangeMenuItem.Enabled = tsbChange.Enabled
        FirstRecordMenuItem.Enabled = tsbFirst.Enabled
        NextRecordMenuItem.Enabled = tsbNext.Enabled
        PreviousRecordMenuItem.Enabled = tsbPrevious.Enabled
        LastRecordMenuItem.Enabled = tsbLast.Enabled

        If qgLB.Columns.Count > 0 Then
            qgLB.Columns("colAcctLookup").Visible = False
        End If

        'change own copy of the can change to disable the delete row
        Me.tsbDeleteRow.Enabled = False

        ' Put the data in the controls for the Data Display Form.  
        With _LBData._PVHeaderData.PVHeader
            qdpInvoiceDate.Value = .AphdInvDate
            If Not isZeroDate(.AphdPaymentDueDate) Then
                qdpPaymentDue.Value = .AphdPaymentDueDate
            Else
                qdpPaymentDue.ClearDate()
            End If
            qtbDescription.Text = .AphdViInv

            ' Update the vendor and address
            Me.VendorNumber = .AphdViVe
            Me.VendorAddress = .AphdVeAddrNo

            ' Save the vendor number
            If _SaveVendorNumber Is Nothing Then _SaveVendorNumber = Me.VendorNumber

            ' Save the vendor address
            If _SaveVendorAddr Is Nothing Then _SaveVendorAddr = Me.VendorAddress

            Me.UcVendorDisplay1.Editable = False
            ' "0.0#" always shows one decimal and at most two: 2 becomes "2.0", 2.5 becomes "2.5",
            ' and 1.75 becomes "1.75".
            qtbDiscount.Text = Format$(.AphdDiscountPct, STR_00)
            If qcbBatchNumber.Visible Then
                'PAY_ERROR_BACK data has no batch
                If qcbBatchNumber.Items.Count > lngOrigBatchIdx Then
                    qcbBatchNumber.SelectedIndex = CInt(lngOrigBatchIdx)
                End If
            End If

            ' _SaveVendorNumber is captured only while it is Nothing. Once set, these lines put
            ' that earlier vendor back over the header's vendor whenever the two differ. cmdChange
            ' refreshes _SaveVendorAddr but never _SaveVendorNumber.
            If Me.VendorNumber <> _SaveVendorNumber Then Me.VendorNumber = _SaveVendorNumber
            If Me.VendorAddress <> _SaveVendorAddr Then Me.VendorAddress = _SaveVendorAddr

            ' Fill the grid with the Liability Information
            qgLB.EndEdit()
            If _LBData._PVDetailData IsNot Nothing Then
                ' The comparison and the loop stop at RowCount - 2, so the grid's last row is
                ' never filled or removed. Example: RowCount 5 with 3 detail lines (UBound 2)
                ' checks rows 0 to 3, fills rows 0 to 2 and removes row 3.
                If qgLB.RowCount - 2 > UBound(_LBData._PVDetailData) Then
                    For tcount = qgLB.RowCount - 2 To 0 Step -1
                        If tcount <= UBound(_LBData._PVDetailData) Then
                            qgLB.Rows(tcount).Cells("colAcctNumber").Value = qacAccount.FormatAcct(_LBData._PVDetailData(tcount).PVDetail.ApdtAcctclass)
                        Else
                            Me.qgLB.RemoveRow(tcount)

                        End If
                    Next tcount
                Else
                    ' Here the grid has no surplus rows. Only rows that already exist get an
                    ' account, and any extra detail lines get no row.
                    For tcount = 0 To UBound(_LBData._PVDetailData)
                        If qgLB.Rows.Count > tcount Then
                            qgLB.Rows(tcount).Cells("colAcctNumber").Value = qacAccount.FormatAcct(_LBData._PVDetailData(tcount).PVDetail.ApdtAcctclass)
                        End If
                    Next tcount
                End If
            End If

            ' Filling the controls here is loading, not editing, so the form is marked clean
            ' afterwards.
            _isDirty = False

        End With

    End Sub
#End Region

#Region "Enable Add"
	''' <summary>
	''' This acts only in create mode and does nothing in any other mode. Saving is also gated on
	''' the application being writable.
	''' </summary>
	Public Sub cmdAddFrom()
		'********************************************************************************************
		'*                                                                                          *
		'*  Description: This procedure builds the ADD application when executed from main.         *
		'*                                                                                          *
		'********************************************************************************************
		' If the Form Mode is Create, set the Controls to Create Mode
		If Mode = TELTANOREnumerations.DATA_FORM_MODE.CREATE_MODE Then
			cmdPaymentInformation(Mode)

            ' Save stays disabled when the application is not writable, even in create mode.
            tsbSaveandStay.Enabled = SystemSecurityManager.IsApplicationWritable()
            tsbSaveandStay.Visible = True
            tsbSaveandReturn.Enabled = SystemSecurityManager.IsApplicationWritable()
            tsbSaveandReturn.Visible = True

			' Enable Inspect Button
			tsbDelete.Enabled = False
			tsbChange.Enabled = False
			tsbInspect.Enabled = True

			' Disable the navigation buttons
			tsbFirst.Enabled = False
			tsbPrevious.Enabled = False
			tsbNext.Enabled = False
			tsbLast.Enabled = False
            SaveAndReturnMenuItem.Enabled = tsbSaveandReturn.Enabled
            SaveAndStayMenuItem.Enabled = tsbSaveandStay.Enabled
            DeleteRecordMenuItem.Enabled = tsbDelete.Enabled
			ChangeMenuItem.Enabled = tsbChange.Enabled
			InspectMenuItem.Enabled = tsbInspect.Enabled
			FirstRecordMenuItem.Enabled = tsbFirst.Enabled
			PreviousRecordMenuItem.Enabled = tsbPrevious.Enabled
			NextRecordMenuItem.Enabled = tsbNext.Enabled
			LastRecordMenuItem.Enabled = tsbLast.Enabled

		End If

	End Sub
#End Region

#Region "Enable Change"
	''' <summary>
	''' This acts only in change mode. It snapshots vendor, invoice description, batch index and
	''' address so that they can be compared or restored later.
	''' </summary>
	Public Sub cmdChange()
		'********************************************************************************************
		'*                                                                                          *
		'*  Description: This procedure builds the CHANGE application for the LB Voucher form.      *
		'*                                                                                          *
		'********************************************************************************************
		' If the Form Mode is Change, set the Controls to Change Mode
		If Mode = TELTANOREnumerations.DATA_FORM_MODE.CHANGE_MODE Then
			cmdPaymentInformation(Mode)

            ' Enable the Inspect Button
			tsbInspect.Enabled = True
			tsbChange.Enabled = False
            tsbSaveandStay.Enabled = SystemSecurityManager.IsApplicationWritable()
            tsbSaveandReturn.Enabled = SystemSecurityManager.IsApplicationWritable()

			' Disable the navigation buttons
			tsbFirst.Enabled = False
			tsbNext.Enabled = False
			tsbPrevious.Enabled = False
			tsbLast.Enabled = False
			InspectMenuItem.Enabled = tsbInspect.Enabled
			ChangeMenuItem.Enabled = tsbChange.Enabled
			FirstRecordMenuItem.Enabled = tsbFirst.Enabled
			NextRecordMenuItem.Enabled = tsbNext.Enabled
			PreviousRecordMenuItem.Enabled = tsbPrevious.Enabled
			LastRecordMenuItem.Enabled = tsbLast.Enabled

			If qgLB.Columns.Count > 0 Then
				qgLB.Columns("colAcctLookup").Visible = True
			End If
			Me.tsbDeleteRow.Enabled = False
			' This left-pads to six characters: "123" becomes "000123". A value longer than six
			' characters keeps only its last six: "1234567" becomes "234567".
			origVendor = Microsoft.VisualBasic.Right("000000" & VendorNumber, 6)
			origInvoice = qtbDescription.Text
			' This snapshot is what cmdInspect restores when the user leaves change mode.
			lngOrigBatchIdx = qcbBatchNumber.SelectedIndex
			_SaveVendorAddr = VendorAddress

		End If

	End Sub
#End Region

#Region "Enable Delete Button"
    ''' <summary>
    ''' Nothing is deleted unless the user answers Yes.
    ''' </summary>
    Private Sub cmdDelete()
        Dim Response As MsgBoxResult

        '********************************************************************************************
        '*                                                                                          *
        '*  Description: This procedure deletes the LB information in database.                     *
        '*                                                                                          *
        '********************************************************************************************
        'confirm delete
        Response = MessageBox.Show("Do you want to delete this record?", "Confirm Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1, "OK", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0)

        If Response = MsgBoxResult.Yes Then

            'delete record

            EntryPoint._mainForm.ucLiabilitesResults.DeleteLB(qtbPayvoucher.Text.Trim)

            ' Display the status message and the no data returned message
            DisplayStatus(strStatusMessage)
            EntryPoint._mainForm.DisplayStatus(strStatusMessage, "", False, False)

            ' Only a return status of 3 closes the form. Any other status leaves it open after the
            ' status message is shown.
            If lngReturnStat = 3 Then
                ' This is set before Close so that cmdPaymentInformation exits at once if it is
                ' triggered while the form is closing.
                _FormIsClosing = True
                Me.Close()
                If _PrefAppendToGridLB Then
                    EntryPoint._mainForm.searchAfterDelete = True
                    _NeedASearch = True
                    EntryPoint._mainForm.searchAfterDelete = False
                End If

                ' This runs after Close, so the main form's delete button is refreshed against the
                ' results grid rather than this form.
                EntryPoint._mainForm.LBDeleteButton("")

            End If

        End If
    End Sub
#End Region

End Class
