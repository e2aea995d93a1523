Option Explicit On

Imports CybeLia.modGlobal
Imports TELTANORNetSecurity.GlobalServerCalls
Imports TELTANORSystem.SystemSecurityManager
Imports TELTANORSystem.GUI.Controls.TELTANORGridNET.ModuleLevelProcedures
Imports TELTANORSystem.GUI.Controls.TELTANORGridNET
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.ModuleLevelProcedures
Imports TELTANORSystem.ConstantsAndStructures
Imports CybeLia.SystemSecurityManager

Partial Public Class frmCMInfo
    Inherits Form

    '--- module constant/enumeration needed for toolbar and menus ---------------------------------------

    '--- form declarations need for data functions ------------------------------------------------------

    '--- flags needed to control setting dirty bit and closing the form ---------------------------------

    '--- data form code section -------------------------------------------------------------------------

    Public Sub cmdAddFrom(Optional DontAskToConfirmChangeOfMode As Boolean = False)

        '--- check for no add CMs security ---
        If Not HPYesNoToBoolean(_CMPYMTUserSec.add_CM, True) Then Exit Sub
        ' The user is asked to confirm only when a memo is already loaded, has unsaved changes,
        ' and the caller did not ask to skip the prompt; declining leaves the form unchanged.
        If Mode <> DATA_FORM_MODE.NOT_LOADED_MODE Then
            If DontAskToConfirmChangeOfMode = False AndAlso _isDirty AndAlso Not ConfirmChangeOfMode(Mode, DATA_FORM_MODE.ADD_MODE) Then
                Exit Sub
            End If
        End If
        ' The dirty flag is cleared here whether or not the user was asked, so unsaved edits are
        ' dropped.
        ClearDirtyFlag()

        '--- set mode to add mode so data section will work ---
        _mode = DATA_FORM_MODE.ADD_MODE

        '--- clear out data section of form ---
        DisplayMode(DATA_FORM_MODE.ADD_MODE, "")

        ' Runs after _mode is set, so it works in add mode.
        cmdPaymentInformation(_mode)

        '--- set buttons ----
        tsbSaveandStay.Enabled = IsApplicationWritable()
        tsbSaveandStay.Visible = True
        tsbSaveandReturn.Enabled = IsApplicationWritable()
        tsbSaveandReturn.Visible = True
        ' The tooltips are reset here because the form may still show a tooltip set elsewhere.
        tsbDelete.ToolTipText = STR_DELETE
        tsbChange.ToolTipText = STR_CHANGE

        ' A memo that is not yet saved cannot be deleted, changed, inspected or navigated.
        tsbDelete.Enabled = False
        tsbChange.Enabled = False
        tsbInspect.Enabled = False
        tsbFirst.Enabled = False
        tsbPrevious.Enabled = False
        tsbNext.Enabled = False
        tsbLast.Enabled = False

        ' The menu items copy the toolbar buttons, so they must be set after the buttons.
        SaveAndReturnMenuItem.Enabled = tsbSaveandReturn.Enabled
        SaveAndStayMenuItem.Enabled = tsbSaveandStay.Enabled
        DeleteRecordMenuItem.Enabled = tsbDelete.Enabled
        ChangeMenuItem.Enabled = tsbChange.Enabled
        InspectMenuItem.Enabled = tsbInspect.Enabled
        FirstRecordMenuItem.Enabled = tsbFirst.Enabled
        PreviousRecordMenuItem.Enabled = tsbPrevious.Enabled
        NextRecordMenuItem.Enabled = tsbNext.Enabled
        LastRecordMenuItem.Enabled = tsbLast.Enabled
        UcVendorDisplay1.Editable = True
    End Sub

    ''' <summary>
    ''' Does nothing unless the form is already in change mode, so callers must set the mode before
    ''' calling this.
    ''' </summary>
    Public Sub cmdChange()

        ' //Change Ability for CM based on Security Rules
        '   - this function sets the form mode to change
        '   - disables and enables necessary controls to allow data to be changed
        'set to change mode so data form section will work

        If _mode = DATA_FORM_MODE.CHANGE_MODE Then
            cmdPaymentInformation(_mode)
            tsbInspect.Enabled = True
            tsbChange.Enabled = False
            tsbSaveandStay.Enabled = IsApplicationWritable()
            tsbSaveandReturn.Enabled = IsApplicationWritable()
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

            'Payment Due Date
            qdpPaymentDue.Enabled = False
            ' The due date stays locked unless the selected batch passes the check below.
            qdpPaymentDue.Editable = False
            qdpPaymentDue.DateTextBox.TabStop = False
            If qcbBatchNumber.Visible Then
                If _mode <> DATA_FORM_MODE.NOT_LOADED_MODE Then
                    ' SelectedIndex is -1 when no batch is chosen, so this skips the lookup.
                    If qcbBatchNumber.SelectedIndex >= 0 Then
                        ' Any failure while reading the batch is swallowed, which leaves the due
                        ' date locked.
                        Try
                            Dim bmd As GlobalServerCalls.BatchMetaData
                            bmd = TryCast(qcbBatchNumber.ListItemTag(qcbBatchNumber.SelectedIndex), GlobalServerCalls.BatchMetaData)
                            If bmd IsNot Nothing Then
                                ' The due date unlocks only for a batch of type "X", and only when
                                ' the user may make a non-zero batch the revolving batch.
                                If bmd.BatchType = "X" And _APDCTLUserSec.Allow_a_Non_Zero_Batch_to_be_the_Revolving_Batch Then
                                    qdpPaymentDue.Enabled = True
                                    qdpPaymentDue.Editable = True
                                    qdpPaymentDue.DateTextBox.TabStop = True
                                End If
                            End If
                        Catch caughtException As Exception
                        End Try
                    End If
                End If
            End If

            'show accLookup button in Grid
            qgCM.Columns("colAcctLookup").Visible = True

            ' Deleting rows needs the exact value "Y"; any other value, including blank, disables
            ' it.
            If _CMPYMTUserSec.change_detail_linesCM = "Y" Then
                tsbDeleteRow.Enabled = True
            Else
                tsbDeleteRow.Enabled = False
            End If

            ' Values captured when editing starts, so later code can tell whether the vendor or
            ' batch changed.
            origVendor = VendorNumber
            origInvoice = qtbDescription.Text
            lngOrigBatchIdx = qcbBatchNumber.SelectedIndex
            _SaveVendorNumber = VendorNumber
            _SaveVendorAddr = VendorAddress
            UcVendorDisplay1.Editable = True
        End If
    End Sub

    ''' <summary>
    ''' Nothing is deleted unless the user answers Yes.
    ''' </summary>
    Private Sub cmdDelete()

        '//////////////////////////////////////////////////////////////////////
        '//////////// CREDIT MEMO  Delete Routine /////////////////////////////
        '//////////////////////////////////////////////////////////////////////

        'make sure user wants to delete record
        If MessageBox.Show("Do you want to delete this record?", "Confirm Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then Exit Sub

        'delete the record
        EntryPoint._mainForm.ucCreditMemosResults.DeleteCM(qtbInvoiceNo.Text.Trim)

        'display status
        Me.DisplayStatus(strStatusMessage)
        ' The same status appears on this form and on the main form.
        EntryPoint._mainForm.DisplayStatus(strStatusMessage)

        'if record successfully deleted return to search screen
        If lngReturnStat = 3 Then
            ' These flags are set before Me.Close, so the close handling sees no unsaved changes
            ' and knows the form is closing on purpose.
            _isDirty = False
            _FormIsClosing = True
            Me.Close()   'this cause a close search form event
            EntryPoint._mainForm.searchAfterDelete = True
            _NeedASearch = True
            EntryPoint._mainForm.searchAfterDelete = False
            EntryPoint._mainForm.CMDeleteButton()
        End If

    End Sub
End Class
