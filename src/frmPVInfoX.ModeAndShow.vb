' Sets which fields, grid columns, toolbar buttons and menu items of a pay-voucher form can be
' edited or used for a data-form mode, and shows the form with or without an owner. SetFormMode
' first works out an editable flag from the mode and ApplicationWritable. It clears that flag when
' an existing record's fiscal year differs from UserYear, then applies it to the header fields,
' the grid and the commands. In ADD_MODE it also fills in reused batch, description and date
' values and sets up voucher autonumbering. Several branches read _mode or Me.Mode instead of
' theMode, so the result depends on the form's stored mode when this runs.
Imports qssnetwcfserviceswrapper
Imports TELTANORSystem
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.GUI.Controls
Imports CybeLia.PVManager

Partial Public Class frmPVInfoX
    Inherits System.Windows.Forms.Form
    Implements IDataForm

#Region "Private Constants"

#End Region

#Region "Private Field Variables"

#End Region

#Region "Controls"

#End Region

#Region "Properties"
#End Region

#Region " Form Processing "

    ''' <summary>
    ''' Any exception thrown here is caught and ignored by the outer Try, so a failure partway
    ''' through leaves some controls in their earlier state.
    ''' </summary>
    Public Sub SetFormMode(ByVal theMode As TELTANOREnumerations.DATA_FORM_MODE) Implements IDataForm.SetFormMode
        Try

            ' Example: EDIT_MODE with ApplicationWritable True gives True, and READONLY_MODE
            ' always gives False.
            Dim bEditable As Boolean = theMode <> TELTANOREnumerations.DATA_FORM_MODE.READONLY_MODE AndAlso ApplicationWritable
            ' bAbleToChange only gates the Change and Delete commands further down, independent of
            ' whether the fields can be edited.
            Dim bAbleToChange As Boolean = True

            ' SetFY runs before _currFY is compared with UserYear below and before _currFY feeds
            ' the autonumber query and the default invoice date.
            SetFY()

            If theMode <> TELTANOREnumerations.DATA_FORM_MODE.ADD_MODE Then
                If Not CurrPVRecord Is Nothing Then
                    If Not CurrPVRecord.HeaderRecord Is Nothing Then
                        ' Outside ADD_MODE, a loaded record from another fiscal year becomes fully
                        ' locked, with no field editing, Change or Delete; if there is no record
                        ' or header, this check is skipped.
                        If _currFY <> UserYear Then
                            bAbleToChange = False
                            bEditable = False
                        End If
                    End If

                End If
            End If

            UcVendorDisplay1.ShowWarningColor = False

            qtbDescription.BackColor = Color.White
            qcbSeparateCheck.Editable = bEditable
            lblAuditInfo.Visible = True

            EnableDisableNavigation(True)

            ' The voucher number is editable only in ADD_MODE. The autonumber step below can lock
            ' it again.
            qtbPayvoucher.Editable = theMode = TELTANOREnumerations.DATA_FORM_MODE.ADD_MODE
            qtbPayvoucher.TabStop = True

            qtbDescription.Editable = bEditable

            UcVendorDisplay1.Editable = bEditable

            qdpInvoiceDate.Editable = bEditable
            qcbBatchNumber.Editable = bEditable
            ' The batch refresh button is enabled exactly when the batch combo can be edited.
            qcbBatchRefresh.Enabled = qcbBatchNumber.Editable

            ' The payment due date starts locked, and only the batch check below can unlock it.
            qdpPaymentDue.Enabled = False
            qdpPaymentDue.Editable = False

            qdpPaymentDue.DateTextBox.TabStop = False


            If qcbBatchNumber.Visible Then

                If _mode <> TELTANOREnumerations.DATA_FORM_MODE.ADD_MODE Then

                    ' Checking SelectedIndex first keeps ListItemTag from being read with -1 when
                    ' no batch is selected.
                    If qcbBatchNumber.SelectedIndex >= 0 Then
                        Dim bmeta As GlobalServerCalls.BatchMetaData
                        Try
                            ' TryCast gives Nothing when the item tag is not BatchMetaData, and
                            ' any exception here is ignored, so in both cases the due date stays
                            ' locked.
                            bmeta = (TryCast(qcbBatchNumber.ListItemTag(qcbBatchNumber.SelectedIndex), GlobalServerCalls.BatchMetaData))
                            If bmeta IsNot Nothing Then
                                ' All three must hold, because the And is not short-circuiting:
                                ' the batch combo is editable, the batch type is "X", and the
                                ' user's security allows a non-zero revolving batch.
                                If qcbBatchNumber.Editable And bmeta.BatchType = "X" And _APDCTLUserSec.Allow_a_Non_Zero_Batch_to_be_the_Revolving_Batch Then
                                    qdpPaymentDue.Enabled = True
                                    qdpPaymentDue.Editable = True
                                    qdpPaymentDue.DateTextBox.TabStop = True
                                End If
                            End If
                        Catch ex As Exception

                        End Try

                    End If
                End If
            End If

            qtbDiscount.Editable = bEditable

            qcbLocalUse.Editable = bEditable


            If _mode = TELTANOREnumerations.DATA_FORM_MODE.EDIT_MODE Then
                ' In EDIT_MODE the grid is editable only if bEditable, both PVPYMT account rights,
                ' ApplicationWritable and NodeWritable are all true, and the first column's
                ' visibility and the Payment column's ReadOnly follow the same condition.
                qgPV.Editable = bEditable And UserSecurityManager.USERSEC_PVPYMT.CanAddChangeDeleteAccount And UserSecurityManager.USERSEC_PVPYMT.CanChange And ApplicationWritable And NodeWritable
                If qgPV.Columns.Count > 0 Then
                    qgPV.Columns(0).Visible = bEditable And UserSecurityManager.USERSEC_PVPYMT.CanAddChangeDeleteAccount And UserSecurityManager.USERSEC_PVPYMT.CanChange And ApplicationWritable And NodeWritable
                    qgPV.Columns(COLN_Payment).ReadOnly = Not (bEditable And UserSecurityManager.USERSEC_PVPYMT.CanAddChangeDeleteAccount And UserSecurityManager.USERSEC_PVPYMT.CanChange And ApplicationWritable And NodeWritable)
                End If

                ' Account presetting is skipped when the grid is locked.
                If qgPV.Editable Then PresetAccount(qgPV, qacAccount, COLN_AcctNumber, True)
                tsmImport.Enabled = qgPV.Editable
                tsbImport.Enabled = qgPV.Editable
            ElseIf Me.Mode = TELTANOREnumerations.DATA_FORM_MODE.ADD_MODE Then
                qgPV.Editable = bEditable
                If qgPV.Columns.Count > 0 Then
                    qgPV.Columns(0).Visible = True
                    qgPV.Columns(COLN_Payment).ReadOnly = False
                End If
                If qgPV.Editable Then PresetAccount(qgPV, qacAccount, COLN_AcctNumber, True)

                If Me.Mode = TELTANOREnumerations.DATA_FORM_MODE.ADD_MODE Then
                    Dim bAddNewRow As Boolean
                    ' bAddNewRow records whether any reused value was placed on the form; if none
                    ' was, the dirty flag is cleared so an untouched new voucher is not treated as
                    ' changed.
                    If _PrefReuseBatch Then
                        SelectItemByString(qcbBatchNumber, ReuseBatch, True, True, -1)
                        qcbBatchNumber_SelectedIndexChanged(Nothing, New EventArgs)
                        bAddNewRow = True
                    Else
                        ' Without batch reuse, the combo is emptied in both its index and its
                        ' text.
                        qcbBatchNumber.SelectedIndex = -1
                        qcbBatchNumber.Text = ""
                    End If
                    qcbBatchNumber_SelectedIndexChanged(Nothing, New EventArgs)

                    If _PrefReuseInvoiceDescription Then
                        qtbDescription.Text = ReuseInvoice
                        bAddNewRow = True
                    Else
                        qtbDescription.Clear()
                    End If


                    If _PrefReuseInvoiceDate Then
                        qdpInvoiceDate.Value = ReuseInvoiceDate
                        bAddNewRow = True
                    Else
                        ' With no reused date, the invoice date is set from the current fiscal
                        ' year.
                        UpdateSoftwareDate(qdpInvoiceDate, _currFY)
                    End If


                    If Not bAddNewRow Then
                        ClearDirtyFlag()
                    End If


                End If

                tsmImport.Enabled = qgPV.Editable
                tsbImport.Enabled = qgPV.Editable
            Else
                qgPV.Editable = False
                If qgPV.Columns.Count > 0 Then
                    qgPV.Columns(0).Visible = False
                    qgPV.Columns(COLN_Payment).ReadOnly = True
                End If
            End If


            ' Delete Row also needs at least one selected grid row, not just an editable grid.
            tsbDeleteRow.Enabled = qgPV.Editable AndAlso qgPV.SelectedRows.Count > 0

            tsbAddRow.Enabled = qgPV.Editable

            tsbSaveandReturn.Enabled = bEditable
            SaveAndReturnMenuItem.Enabled = bEditable

            tsbSaveandStay.Enabled = bEditable
            SaveAndStayMenuItem.Enabled = bEditable

            tsbInspect.Enabled = bEditable
            InspectMenuItem.Enabled = bEditable

            ' Add is offered only while viewing in READONLY_MODE and with add permission and
            ' writable application and node.
            tsbAdd.Enabled = theMode = TELTANOREnumerations.DATA_FORM_MODE.READONLY_MODE And UserSecurityManager.USERSEC_PVPYMT.CanAdd And ApplicationWritable And NodeWritable
            tsmAdd.Enabled = tsbAdd.Enabled

            ' Change is offered only when the form is not already editable, so it turns a
            ' read-only view into an editable one.
            tsbChange.Enabled = bAbleToChange AndAlso Not bEditable AndAlso UserSecurityManager.USERSEC_PVPYMT.CanChange AndAlso ApplicationWritable AndAlso NodeWritable
            If tsbChange.Enabled Then tsbChange.ToolTipText = STR_CHANGE
            ChangeMenuItem.Enabled = tsbChange.Enabled

            ' Delete is never offered in ADD_MODE.
            tsbDelete.Enabled = bAbleToChange AndAlso UserSecurityManager.USERSEC_PVPYMT.CanDelete AndAlso Me.Mode <> TELTANOREnumerations.DATA_FORM_MODE.ADD_MODE AndAlso ApplicationWritable AndAlso NodeWritable
            DeleteRecordMenuItem.Enabled = tsbDelete.Enabled

            EnableOverrideMenu()
            ' The override suffix is shown only outside ADD_MODE; otherwise the title shows
            ' theMode with no suffix.
            If _IsOverrideMode AndAlso Me.Mode <> TELTANOREnumerations.DATA_FORM_MODE.ADD_MODE Then
                DisplayMode(Me.Mode, " - Override Mode")
            Else
                DisplayMode(theMode, "")
            End If

            ' This block runs last so that, in ADD_MODE, its settings override the button and
            ' menu states set above. Add, Change and Inspect always end up disabled here.
            If _mode = TELTANOREnumerations.DATA_FORM_MODE.ADD_MODE Then
                ' Autonumbering is looked up for this user's UserDiNo and fiscal year with the
                ' "PV" and "PVPYMT" keys, and it decides whether the voucher number can be typed.
                AutonumberOn = GlobalServerCalls.IsAutonumberOn(UserDiNo, _currFY, "PV", "PVPYMT")
                lblAuditInfo.Visible = False
                qtbPayvoucher.Editable = Not AutonumberOn
                qtbPayvoucher.TabStop = Not AutonumberOn
                If AutonumberOn Then
                    ' With autonumbering on, the voucher box shows the "*AUTO*" placeholder and is
                    ' locked, so focus goes to the description instead.
                    qtbPayvoucher.Text = "*AUTO*"
                    FocusText(qtbDescription)
                Else
                    qtbPayvoucher.Clear()
                    FocusText(qtbPayvoucher)
                End If
                tsbAdd.Enabled = False
                tsbChange.Enabled = False
                tsbInspect.Enabled = False
                tsmAdd.Enabled = False
                ChangeMenuItem.Enabled = False
                InspectMenuItem.Enabled = False
                tsmImport.Enabled = qgPV.Editable
                tsbImport.Enabled = qgPV.Editable
            End If

        Catch ex As Exception

        End Try
    End Sub


#End Region
#Region "Form Launching"
    Public Sub ShowForm(ByVal caller As Object) Implements IDataForm.ShowForm
        Try
            ' A caller that is not a Form, including Nothing, yields Nothing here, and the form is
            ' then shown with no owner.
            Dim frmCaller As Form = TryCast(caller, Form)

            If Not frmCaller Is Nothing Then
                ' _callingForm keeps the owning form, and it is cleared in the other branch so a
                ' value from an earlier call is not kept.
                _callingForm = frmCaller
                ' Show with an owner keeps this form above the caller without making it modal.
                Me.Show(frmCaller)
            Else
                _callingForm = Nothing
                Me.Show()
            End If

        Catch ex As Exception

        End Try

    End Sub

    Public Sub ShowForm(caller As Object, mode As TELTANOREnumerations.DATA_FORM_MODE) Implements IDataForm.ShowForm
        ' Mode is assigned before the form is shown, so the form opens in the requested mode.
        Me.Mode = mode
        Me.ShowForm(caller)

    End Sub

#End Region


End Class
