' Partial form class holding the event handlers and helpers for adding an invoice payment against
' a purchase order line. The load handler subscribes to record-change events, applies security and
' server-type limits, fills the drop-downs, restores reused batch, description and date values,
' and finally clears the dirty flag so none of that setup counts as a user edit. The remaining
' handlers mark the form dirty, keep the discount, net and use-tax displays current, enable the
' due date by batch type, and open notes, attachments, quick views and vendor-address lookups.
' CheckForNotes is rerun after a notes dialog so the menu fonts and tooltips reflect what the
' server now holds.
Imports TELTANORSystem
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.GUI.Controls.SharedClasses
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORNetBase.CoreRoutines

Partial Public Class frmPOPaymentsInvoice
    Inherits System.Windows.Forms.Form

#Region "Form Events and Form Level Support Routines"

#Region "Form Load"

    Private Sub frmChangePOPaymentX_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        ' Subscribe before any other setup so record changes raised by the PO, PM and REQ
        ' quick-view objects reach this form's refresh handlers.
        AddHandler _VFQ_PO.RecordsChanged, AddressOf QuickViewRecordsChangedPO
        AddHandler _VFQ_PM.RecordsChanged, AddressOf QuickViewRecordsChangedPM
        AddHandler _VFQ_REQ.RecordsChanged, AddressOf QuickViewRecordsChangedREQ

        'check and see if the user is allowed access to the separate check flag
        If Not UserSecurityManager.USERSEC_APYSEPCK.POSepCheckVisible Then
            ' Users without separate-check rights get the checkbox both disabled and hidden, so
            ' its value can neither be seen nor changed.
            qchkSeparateCheck.Enabled = False
            qchkSeparateCheck.Visible = False
        End If

        If _MySocketProxy.ServerDataType.Trim = "QDBI" Then
            ' On a QDBI server the payment-line limits are raised. For example, with 1996 existing
            ' payments the status check at the end of load reports "close to the max of 2000
            ' transactions (4 to go!)", because 1996 is above the warning level of 1994 but below
            ' the limit of 1999.
            MAX_PAYMENT_LINES = 1999
            MAX_PAYMENT_LINES_WARNING_LEVEL = 1994
            MAX_PAYMENT_LINES_PLUS_ONE = MAX_PAYMENT_LINES + 1
            MAX_PAYMENT_LINES_PLUS_ONE_CARDINAL = "Two Thousand"
            MAX_PAYMENT_LINES_PLUS_ONE_ORDINAL = "Two Thousandth"
        End If

#Region "Attachments"
        Try
            Me.ToolTip1.SetToolTip(Me.lnkAttachments, "View Attachments")
            ' Each flag says whether the user may open attachments of that document type; if the
            ' security lookup throws, the flags keep their prior values.
            _ATTCHPO = _USERSEC_ATTACH(modViewFilesSupport.DocumentTypeAsValue(modViewFilesSupport.DocumentType.PurchaseOrder))
            _ATTCHRQ = _USERSEC_ATTACH(modViewFilesSupport.DocumentTypeAsValue(modViewFilesSupport.DocumentType.Requisition))
            _ATTCHPM = _USERSEC_ATTACH(modViewFilesSupport.DocumentTypeAsValue(modViewFilesSupport.DocumentType.POPayments))
        Catch ex As Exception

        End Try

        ' One permitted document type is enough to show the attachments link and enable its
        ' toolbar and menu entries.
        If _ATTCHPO Or _ATTCHPM Or _ATTCHRQ Then
            lnkAttachments.Visible = True
            tsbAttachments.Enabled = True
            tsmAttachments.Enabled = True
        Else
            lnkAttachments.Visible = False
            tsbAttachments.Enabled = False
            tsmAttachments.Enabled = False
        End If
#End Region

        ' Restore the saved size first, then validate it, so a stored size that no longer fits is
        ' corrected before the form is shown.
        TELTANORSystem.TELTANORNetBase.SaveCustomSettings.LoadFormSettings(Me, Me.Width, Me.Height)
        TELTANORSystem.TELTANORNetBase.CoreRoutines.ValidateFormSizing(Me)

        'Set Base Variables:
        _FormCaption = "Add PO Invoice Payments "

        WindowMenu_Add(Me, "Add PO Invoice Payment")

        ''''make sure combo boxes are populated
        PopulateBatchesDropDown()
        Populate1099Flags()
        PopulateUseTaxFlags()
        ' The ignore flag brackets the fill so that the vendor-address combo's change handling is
        ' skipped while its items are being loaded.
        _ignoreVendorAddressNoComboChange = True
        PopulateVendorAddressNumbers()
        _ignoreVendorAddressNoComboChange = False
        PopulatePaymentActionsTemp()
        PopulateSplit()

        ' InstaPrint preferences and the ordinary reuse preferences draw on separate saved values;
        ' only one set is applied.
        If _PrefReuseIP Then
            'We are using InstaPrint values...
            If _PrefReuseBatchIP Then
                SelectItemByString(qcbBatchNumber, ReuseBatchIP)
                ' The handler is called directly so that the due-date enabling, dirty flag and
                ' save-button check all run for the restored batch, without relying on the
                ' selection raising its event.
                qcbBatchNumber_SelectedIndexChanged(Nothing, New EventArgs)
            End If
            ' A reused description is applied only when the box is still blank, so text already
            ' present is never overwritten.
            If _PrefReuseInvoiceDescriptionIP AndAlso qtbDescription.Text.Trim = "" Then
                qtbDescription.Text = ReuseInvoiceIP
            End If
            ' A zero (unset) saved invoice date falls back to the current software date, as does
            ' the preference being off.
            If _PrefReuseInvoiceDateIP AndAlso Not isZeroDate(ReuseInvoiceDateIP) Then
                qdpInvoiceDate.Value = ReuseInvoiceDateIP
            Else
                qdpInvoiceDate.Value = CurrSoftwareDate
            End If
        Else
            If _PrefReuseBatch Then
                SelectItemByString(qcbBatchNumber, ReuseBatch)
                qcbBatchNumber_SelectedIndexChanged(Nothing, New EventArgs)
            End If
            If _PrefReuseInvoiceDescription AndAlso qtbDescription.Text.Trim = "" Then
                qtbDescription.Text = ReuseInvoice
            End If
            If _PrefReuseInvoiceDate AndAlso Not isZeroDate(ReuseInvoiceDate) Then
                qdpInvoiceDate.Value = ReuseInvoiceDate
            Else
                qdpInvoiceDate.Value = CurrSoftwareDate
            End If
        End If

        'set the discount and net amount fields from qtbPayment
        DisplayDiscNet()

        'Load current cur into the caption
        Me.Text = _FormCaption

        ' This must come after every field assignment above and after DisplayDiscNet, all of which
        ' set the dirty flag; otherwise a freshly loaded form would count as modified.
        Call ClearDirtyFlag()

        Try
            Call AddHandlersForTELTANORTextBoxKeyup(Me)
        Catch ex As Exception
        End Try


        ' The grid is set editable and then back to non-editable, so it always ends up read-only
        ' after load.
        qgPOPayments.Editable = True
        qgPOPayments.Editable = False

        EnableDisableSaveButtons(False)

        ' The three tiers are checked from the highest down, so only one message is shown. The
        ' limit itself (plus one) blocks further payments, exactly the limit allows only a final
        ' payment, and anything above the warning level shows how many remain.
        If Not CurrPOPaymentRecords Is Nothing AndAlso Not CurrPOPaymentRecords.POPayments Is Nothing Then
            If CurrPOPaymentRecords.POPayments.Length >= MAX_PAYMENT_LINES_PLUS_ONE Then
                Me.DisplayStatus("No more payments allowed on this account line")
            ElseIf CurrPOPaymentRecords.POPayments.Length = MAX_PAYMENT_LINES Then
                Me.DisplayStatus("This is the last payment - only 'F'inal is allowed")
            ElseIf CurrPOPaymentRecords.POPayments.Length > MAX_PAYMENT_LINES_WARNING_LEVEL Then
                Me.DisplayStatus("Warning: You are close to the max of " + MAX_PAYMENT_LINES_PLUS_ONE.ToString + " transactions (" + (MAX_PAYMENT_LINES_PLUS_ONE - CurrPOPaymentRecords.POPayments.Length).ToString + " to go!)")
            End If
        End If

        ' Set FormLoaded flag to note that the form has been fully loaded
        _FormLoaded = True

    End Sub

#End Region

#Region "Use Tax Dropdown changed"

    ''' <summary>
    ''' A use-tax change marks the form dirty and recomputes the displayed use-tax amount.
    ''' </summary>
    Private Sub qcbUseTax_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles qcbUseTax.SelectedIndexChanged
        Call SetDirtyFlag()
        DisplayUseTaxAmount()
    End Sub
#End Region

#Region "Description Changed"

    ''' <summary>
    ''' The save buttons are rechecked on each edit because the description can decide whether
    ''' saving is allowed.
    ''' </summary>
    Private Sub qtbDescription_TextChanged(sender As System.Object, e As System.EventArgs) Handles qtbDescription.TextChanged
        Call SetDirtyFlag()
        Call CheckSaveEnabled()
    End Sub
#End Region

    Private Sub qdpInvoiceDate_ValueChanged(sender As Object, e As System.EventArgs) Handles qdpInvoiceDate.ValueChanged
        Call SetDirtyFlag()
    End Sub

    ''' <summary>
    ''' The batch combo recomputes the due-date state from three events (drop-down closed, index
    ''' changed, selection committed), so every path that changes the batch ends in the same state.
    ''' </summary>
    Private Sub qcbBatchNumber_DropDownClosed(sender As Object, e As EventArgs) Handles qcbBatchNumber.DropDownClosed
        Call EnableDueDateByBatch()
        Call SetDirtyFlag()
    End Sub

    ''' <summary>
    ''' Only this batch handler also rechecks the save buttons and swallows errors; the load handler
    ''' calls it directly with a Nothing sender.
    ''' </summary>
    Private Sub qcbBatchNumber_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles qcbBatchNumber.SelectedIndexChanged
        Try
            Call EnableDueDateByBatch()
            Call SetDirtyFlag()
            Call CheckSaveEnabled()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub qcbBatchNumber_SelectionChangeCommitted(ByVal sender As Object, ByVal e As EventArgs) Handles qcbBatchNumber.SelectionChangeCommitted
        Call EnableDueDateByBatch()
        Call SetDirtyFlag()
    End Sub

    ''' <summary>
    ''' In view-only mode nothing changes. Otherwise the selected item's tag is read as batch
    ''' metadata, and the payment due date is enabled, editable and tab-reachable only when the
    ''' batch type is "X"; every other type turns all three off. With no selection or no tag, the
    ''' due date is left as it was.
    ''' </summary>
    Private Sub EnableDueDateByBatch()
        If Not Me.Mode = TELTANOREnumerations.DATA_FORM_MODE.VIEW_ONLY_MODE Then
            ' convert the current selected item in the drop down to a TELTANORListItem:
            Dim qComboBox As TELTANORComboBox = qcbBatchNumber

            Dim TELTANORListItemToUse As TELTANORListItem = qComboBox.SelectedItem
            If Not TELTANORListItemToUse Is Nothing Then

                ' Convert the Tag object contained within the TELTANORListItem to a specific type:
                Dim SelectedBatch As GlobalServerCalls.BatchMetaData = TELTANORListItemToUse.ListItemTag
                If Not SelectedBatch Is Nothing Then

                    qdpPaymentDue.Enabled = (SelectedBatch.BatchType = "X")
                    qdpPaymentDue.Editable = (SelectedBatch.BatchType = "X")
                    qdpPaymentDue.DateTextBox.TabStop = (SelectedBatch.BatchType = "X")


                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Every edit to the due date marks the form dirty.
    ''' </summary>
    Private Sub qdpPaymentDue_ValueChanged(sender As Object, e As EventArgs) Handles qdpPaymentDue.ValueChanged
        Call SetDirtyFlag()
    End Sub

    ''' <summary>
    ''' Payment text changes mark the form dirty, refresh the discount and net labels, and recheck
    ''' the save buttons, in that order.
    ''' </summary>
    Private Sub qtbPayment_TextChanged(sender As Object, e As EventArgs) Handles qtbPayment.TextChanged
        Call SetDirtyFlag()
        Call DisplayDiscNet()
        Call CheckSaveEnabled()
    End Sub

    Private Sub qcb1099_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles qcb1099.SelectedIndexChanged
        Call SetDirtyFlag()
    End Sub

    ''' <summary>
    ''' Unlike the payment handler, a discount change only refreshes the display; DisplayDiscNet
    ''' itself sets the dirty flag.
    ''' </summary>
    Private Sub qtbDiscount_TextChanged(sender As Object, e As EventArgs) Handles qtbDiscount.TextChanged
        Call DisplayDiscNet()
    End Sub

    ''' <summary>
    ''' Text that fails to parse leaves the discount or payment at zero. The dollar sign is stripped
    ''' from the payment before parsing. Example: payment "$250.00" with discount 2 and the flag
    ''' checked gives Round(250 × 0.02, 2) = 5.00, shown as $5.00, and a net of $245.00. When the
    ''' flag is off, or the percentage is zero, the discount label is blanked and the net simply
    ''' copies the payment text unchanged.
    ''' </summary>
    Private Sub DisplayDiscNet()
        Try
            Dim DiscountPercentage As Decimal
            'use discount and payment amounts to determine and display discount and net amounts payment

            'Discount Pct
            Decimal.TryParse(qtbDiscount.Text, DiscountPercentage)

            Dim PaymentAmount As Decimal
            Decimal.TryParse(Replace(qtbPayment.Text, "$", ""), PaymentAmount)

            'check that the discount flag is checked
            If qcbDiscountFlag.Checked Then

                If DiscountPercentage = 0 Then
                    qlDiscountAmount.Text = ""
                    qlNetAmount.Text = qtbPayment.Text
                Else

                Dim DiscAmount As Decimal = Math.Round(PaymentAmount * (DiscountPercentage / 100), 2)
                qlDiscountAmount.Text = FormatNumericString(DiscAmount, "$#,##0.00")

                qlNetAmount.Text = FormatNumericString(PaymentAmount - DiscAmount, "$#,##0.00")
                End If
            Else
                'set disc amount to 0, net = payment amount
                qlDiscountAmount.Text = ""
                qlNetAmount.Text = qtbPayment.Text
            End If

        Catch ex As Exception
            'keyboard hangout - don't do anything
        End Try
        ' The dirty flag is set on every call outside view-only mode, which is why the load
        ' handler clears it only after this runs.
        If Not Me.Mode = TELTANOREnumerations.DATA_FORM_MODE.VIEW_ONLY_MODE Then
            Call SetDirtyFlag()
        End If

    End Sub

    ''' <summary>
    ''' Both the menu item and the toolbar button open a quick view keyed by the current PO number,
    ''' the user's district, the current fiscal year and the PO's requisition number. The status
    ''' line is then cleared.
    ''' </summary>
    Private Sub POQuickViewCurrent_Click(sender As Object, e As EventArgs) Handles tsmPOQuickViewCurrent.Click, tsbPOQuickViewCurrent.Click
        Dim RetMsg As String = ""
        Call modGlobal.CreatePOQuickView(inpMain, CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxNo, TELTANORClass.UserDiNo, CurrFY, CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxReqNo, RetMsg)
        Call DisplayStatus("")
    End Sub

#Region "Vendor Address Lookup"

    ''' <summary>
    ''' The button stays disabled while the modal lookup is open, which blocks re-entry. The lookup
    ''' receives the vendor number and the first space-separated token of the current address text,
    ''' the address number the combo shows first.
    ''' </summary>
    Private Sub btnVALookup_Click(sender As Object, e As System.EventArgs) Handles btnVALookup.Click

        Try
            btnVALookup.Enabled = False

            _VALookupForm = New frmVendorAddresses(CurrVendorRecord.Value.No, Split(qcbVendorAddress.Text, " ")(0))
            _VALookupForm.ShowDialog()

            btnVALookup.Enabled = True

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The address chosen in the lookup dialog is selected in the combo by matching its string.
    ''' </summary>
    Private Sub _VALookupForm_AddressSelected(ByVal address As String) Handles _VALookupForm.AddressSelected
        Try
            SelectItemByString(qcbVendorAddress, address, True, True, 0)
        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "PerformStartupChores"

    Private Sub PerformStartupChores(transactionLineIdx As Integer, mode As TELTANOREnumerations.DATA_FORM_MODE, PurchaseOrderRec As PurchaseOrderInfo, lineNum As Integer, POPayments As POManager.POPaymentRecords, ByRef POPayment As POManager.POPaymentRecord, vendorRec As GlobalServerCalls.VendorRecord,
                                            ByVal vendorAddlAddresses As SortedDictionary(Of String, GlobalServerCalls.VendorAddtlAddressRecord), accountRecord As GlobalServerCalls.AccountRecord, ByVal accountBalance As Double,
                                            ByVal defaultDiscount As Double, ByVal budgetBalance As Double, ByVal isLastPaymentLine As Boolean, ByVal IsPaymentLinePriorToCFX As Boolean)

    End Sub

#End Region

#Region "InstaPrint Batch Values Defaulting Logic"
    ''' <summary>
    ''' Status messages from the batch info label are relayed to this form's status display.
    ''' </summary>
    Private Sub UcBatchInfoLabel1_DisplayStatus(ByVal msg As String) Handles UcBatchInfoLabel1.DisplayStatus
        DisplayStatus(msg)
    End Sub

#End Region

#Region "Menus and Note Handling"
    ''' <summary>
    ''' All three note menus are first reset to regular font and enabled per the user's note mode.
    ''' The RQ menu additionally requires a numeric requisition number. A single server call then
    ''' reports which notes exist; existing ones are bolded, and the Notes toolbar and menu turn
    ''' bold if any exist. The permission tooltips are applied last so they override the
    ''' found/not-found text. Without a current PO number only the reset and enabling happen, and
    ''' any error is swallowed.
    ''' </summary>
    Private Sub CheckForNotes()
        Try
            'Search for PO Note
            Me.mnuPONote.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.mnuRQNote.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.mnuPMNote.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))

            Me.mnuPMNote.Enabled = CType(_USERSEC_GLNOTEPM.NoteMode, Int32) <> CType(UserSecurityManager.Note_Mode.Disabled, Int32)
            Me.mnuPONote.Enabled = CType(_USERSEC_GLNOTEPO.NoteMode, Int32) <> CType(UserSecurityManager.Note_Mode.Disabled, Int32)
            Me.mnuRQNote.Enabled = CType(_USERSEC_GLNOTERQ.NoteMode, Int32) <> CType(UserSecurityManager.Note_Mode.Disabled, Int32)

            If _currPurchaseOrderRecord IsNot Nothing AndAlso _currPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxNo IsNot Nothing Then
                Me.mnuRQNote.Enabled = Me.mnuRQNote.Enabled AndAlso IsNumeric(_currPurchaseOrderRecord._PurchaseOrder.ReqNumber)

                Dim searchParms As New GlobalServerCalls.GetNotesExistSearchParms
                searchParms.Di = Me._currPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxDist
                searchParms.Yr = Me._currPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxYear
                searchParms.PONumber = Me._currPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxNo
                searchParms.RQNumber = Me._currPurchaseOrderRecord._PurchaseOrder.ReqNumber
                ' PM notes are looked up with the PO number as their key, the same key the PM note
                ' dialog is opened with.
                searchParms.PMNumber = Me._currPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxNo

                Dim notesExist As GlobalServerCalls.NotesExist = GlobalServerCalls.GetNotesExist(_MySocketProxy, searchParms)

                If notesExist.PONoteExists Then
                    Me.mnuPONote.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                    Me.mnuPONote.ToolTipText = "PO Note found"
                Else
                    Me.mnuPONote.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                    Me.mnuPONote.ToolTipText = "No PO Notes yet"
                End If

                If notesExist.RQNoteExists Then
                    Me.mnuRQNote.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                    If IsNumeric(_currPurchaseOrderRecord._PurchaseOrder.ReqNumber) Then Me.mnuRQNote.ToolTipText = "RQ Note found"
                Else
                    Me.mnuRQNote.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                    If IsNumeric(_currPurchaseOrderRecord._PurchaseOrder.ReqNumber) Then Me.mnuRQNote.ToolTipText = "No RQ Notes yet"
                End If

                If notesExist.PMNoteExists Then
                    Me.mnuPMNote.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                    Me.mnuPMNote.ToolTipText = "PM Note found"
                Else
                    Me.mnuPMNote.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                    Me.mnuPMNote.ToolTipText = "No PM Notes yet"
                End If

                If notesExist.PONoteExists Or notesExist.RQNoteExists Or notesExist.PMNoteExists Then
                    Me.tsbNotes.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                    Me.tsmNotes.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                Else
                    Me.tsbNotes.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                    Me.tsmNotes.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                End If

                If Not Me.mnuPMNote.Enabled Then Me.mnuPMNote.ToolTipText = "Permission to view PM notes has not been granted"
                If Not Me.mnuPONote.Enabled Then Me.mnuPONote.ToolTipText = "Permission to view PO notes has not been granted"
                If Not Me.mnuRQNote.Enabled Then If IsNumeric(_currPurchaseOrderRecord._PurchaseOrder.ReqNumber) Then Me.mnuRQNote.ToolTipText = "Permission to view RQ notes has not been granted" Else Me.mnuRQNote.ToolTipText = "No Requisition"
            End If
        Catch ex As Exception
            'egad!!
        End Try
    End Sub
    ''' <summary>
    ''' In view-only note mode the dialog opens read-only; any other mode opens it for change. The
    ''' dialog is disposed even if showing it throws. Only in fully enabled mode are the note
    ''' indicators refreshed and NotesWereViewed raised, since only then could a note have been
    ''' added.
    ''' </summary>
    Private Sub mnuPONote_Click(sender As Object, e As EventArgs) Handles mnuPONote.Click
        If _currPurchaseOrderRecord IsNot Nothing AndAlso _currPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxNo IsNot Nothing Then
            Dim strPONo As String, strDi As String, strFY As String
            With _currPurchaseOrderRecord._PurchaseOrder.POHeaderRec
                strPONo = .PohxNo
                strDi = .PohxDist
                strFY = .PohxYear
            End With
            If _USERSEC_GLNOTEPO.NoteMode = UserSecurityManager.Note_Mode.ViewOnly Then
                _frmNotes = New frmNotes(TELTANOREnumerations.DATA_FORM_MODE.VIEW_ONLY_MODE, "PO", strPONo, strFY, strDi)
            Else
                _frmNotes = New frmNotes(TELTANOREnumerations.DATA_FORM_MODE.CHANGE_MODE, "PO", strPONo, strFY, strDi)
            End If
            Try
                _frmNotes.ShowDialog(Me)
            Catch ex As Exception
            Finally
                _frmNotes.Dispose()
            End Try
            If _USERSEC_GLNOTEPO.NoteMode = UserSecurityManager.Note_Mode.Enabled Then
                Call CheckForNotes()
                RaiseEvent NotesWereViewed()
            End If
        End If
    End Sub
    ''' <summary>
    ''' RQ notes need a requisition; a blank requisition number shows an information message and
    ''' stops before any dialog is created. The rest follows the PO note handler, keyed by
    ''' requisition number instead.
    ''' </summary>
    Private Sub mnuRQNote_Click(sender As Object, e As EventArgs) Handles mnuRQNote.Click
        If _currPurchaseOrderRecord IsNot Nothing AndAlso _currPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxNo IsNot Nothing Then
            Dim strRQNo As String, strDi As String, strFY As String
            With _currPurchaseOrderRecord._PurchaseOrder
                If Trim(.ReqNumber) = "" Then
                    MessageBox.Show("RQ notes cannot be viewed or added if the PO has no associated requisition.", "Notes", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, "OK", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0)
                    Exit Sub
                End If
                strRQNo = .ReqNumber
                strDi = .POHeaderRec.PohxDist
                strFY = .POHeaderRec.PohxYear
            End With
            If _USERSEC_GLNOTERQ.NoteMode = UserSecurityManager.Note_Mode.ViewOnly Then
                _frmNotes = New frmNotes(TELTANOREnumerations.DATA_FORM_MODE.VIEW_ONLY_MODE, "RQ", strRQNo, strFY, strDi)
            Else
                _frmNotes = New frmNotes(TELTANOREnumerations.DATA_FORM_MODE.CHANGE_MODE, "RQ", strRQNo, strFY, strDi)
            End If
            Try
                _frmNotes.ShowDialog(Me)
            Catch ex As Exception
            Finally
                _frmNotes.Dispose()
            End Try
            If _USERSEC_GLNOTERQ.NoteMode = UserSecurityManager.Note_Mode.Enabled Then
                Call CheckForNotes()
                RaiseEvent NotesWereViewed()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same flow as the PO note handler, but opens the dialog with the "PM" note type, keyed by the
    ''' PO number and checked against the PM note permission.
    ''' </summary>
    Private Sub mnuPMNote_Click(sender As Object, e As EventArgs) Handles mnuPMNote.Click
        If _currPurchaseOrderRecord IsNot Nothing AndAlso _currPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxNo IsNot Nothing Then
            Dim strPONo As String, strDi As String, strFY As String
            With _currPurchaseOrderRecord._PurchaseOrder.POHeaderRec
                strPONo = .PohxNo
                strDi = .PohxDist
                strFY = .PohxYear
            End With
            If _USERSEC_GLNOTEPM.NoteMode = UserSecurityManager.Note_Mode.ViewOnly Then
                _frmNotes = New frmNotes(TELTANOREnumerations.DATA_FORM_MODE.VIEW_ONLY_MODE, "PM", strPONo, strFY, strDi)
            Else
                _frmNotes = New frmNotes(TELTANOREnumerations.DATA_FORM_MODE.CHANGE_MODE, "PM", strPONo, strFY, strDi)
            End If
            Try
                _frmNotes.ShowDialog(Me)
            Catch ex As Exception
            Finally
                _frmNotes.Dispose()
            End Try
            If _USERSEC_GLNOTEPM.NoteMode = UserSecurityManager.Note_Mode.Enabled Then
                Call CheckForNotes()
                RaiseEvent NotesWereViewed()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The Notes menu entry just drops down the toolbar button's PO/RQ/PM note list.
    ''' </summary>
    Private Sub tsmNotes_Click(sender As Object, e As EventArgs) Handles tsmNotes.Click
        tsbNotes.ShowDropDown()
    End Sub

#End Region

    ''' <summary>
    ''' Runs only in change mode on a non-empty address list. With no current PO the first address
    ''' is chosen. With a PO and the inherit setting on, the PO's nonzero numeric address number is
    ''' padded to two characters and matched against each item's tag; no match, a zero or
    ''' non-numeric number, or any error leaves index 0.
    ''' </summary>
    Friend Sub PresetVendorAddress()
        Try
            If Me.Mode = TELTANOREnumerations.DATA_FORM_MODE.CHANGE_MODE Then
                If qcbVendorAddress.ListCount > 0 Then
                    If Me.CurrPurchaseOrderRecord Is Nothing Then
                        qcbVendorAddress.SelectedIndex = -1
                        qcbVendorAddress.SelectedIndex = 0
                    Else
                        Dim addrIndex As Integer = 0
                        Try
                            If frmChangePOPaymentsInheritAddressFromPO Then
                                Try
                                    Dim addrNumberAsString As String = Me.CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxVeAddrNo
                                    If IsNumeric(addrNumberAsString) AndAlso addrNumberAsString <> 0 Then
                                        addrNumberAsString = GetFixedLengthString(addrNumberAsString, 2)

                                        With qcbVendorAddress
                                            For i As Integer = 0 To qcbVendorAddress.Items.Count - 1
                                                If IsNumeric(qcbVendorAddress.ListItemTag(i).ToString) AndAlso qcbVendorAddress.ListItemTag(i).ToString = addrNumberAsString Then
                                                    addrIndex = i
                                                    Exit For
                                                End If
                                            Next
                                        End With
                                    End If
                                Catch ex As Exception
                                    'egad, but don't let it bother us too much...
                                End Try
                            End If
                        Catch ex As Exception
                            'egad
                        Finally
                            ' The index is reset to -1 before the target index is set, so the
                            ' selection actually changes, even when the target is already
                            ' selected. Being in Finally, the selection is applied even if the
                            ' matching code throws.
                            qcbVendorAddress.SelectedIndex = -1
                            qcbVendorAddress.SelectedIndex = addrIndex
                        End Try
                    End If
                End If
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Once the discount entry is validated on leaving the field, the payment amount is split again
    ''' using the new percentage.
    ''' </summary>
    Private Sub qtbDiscount_Validated(sender As Object, e As EventArgs) Handles qtbDiscount.Validated
        SplitPaymentAmount()
    End Sub

    ''' <summary>
    ''' Grid rows whose status is "C" or "Max" cannot be edited; any other status lets the edit
    ''' begin.
    ''' </summary>
    Private Sub qgPOPayments_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles qgPOPayments.CellBeginEdit
        If (qgPOPayments.Item("colStatus", e.RowIndex).Value.ToString = "C") OrElse (qgPOPayments.Item("colStatus", e.RowIndex).Value.ToString = "Max") Then
            e.Cancel = True
        End If
    End Sub
#End Region

End Class
