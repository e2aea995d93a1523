' Switches the travel claim form between its read-only inspect state and its edit state, and runs
' the delete command. Both mode switches call EnableDelete. It decides whether delete is enabled
' from the claim's invoice number, the current row of the main form's results grid, the user's
' security flags and the batch limits, and it puts the blocking reason in the tooltip. cmdChange
' saves the vendor, description and batch index when editing starts, and cmdInspect restores the
' batch selection from that saved index. Each mode command copies toolbar button states onto the
' matching menu items and clears the dirty flag last.
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORNetDatabases

Partial Public Class frmTCInfo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Delete starts allowed and is switched off at the first failing check, so the reason shown
    ''' belongs to the first check that fails. An exception is only written to the console, and the
    ''' button keeps its earlier state.
    ''' </summary>
    Private Sub EnableDelete()
        Try
            Dim boolEnableDelete As Boolean = True
            Dim reason As String = ""

            ' A claim being added has no stored record, so delete is blocked before any grid or
            ' invoice lookups.
            If _mode = TELTANOREnumerations.DATA_FORM_MODE.EDIT_ADD_MODE Then
                boolEnableDelete = False
                reason = "Can't delete in Add mode"

            Else

                Console.WriteLine("TCDeleteButton: row " & EntryPoint._mainForm.utlTravelClaimsResults.qgResults.GetCurrentRow().ToString & " column count " & EntryPoint._mainForm.utlTravelClaimsResults.qgResults.Columns.Count.ToString)
                Dim invoice As String = _TCData._PVHeaderData.PVHeader.AphdNo
                ' A blank or all-space invoice number blocks delete without asking the results
                ' control.
                If Trim(invoice) = "" Then
                    boolEnableDelete = False
                    reason = "No Invoice #"
                Else
                    ' The results control is asked first, and the checks below run only when it
                    ' allows delete.
                    boolEnableDelete = EntryPoint._mainForm.utlTravelClaimsResults.CanDelete(invoice, True, reason)

                    ' searchIdx comes from column 1 of the current grid row and is used only in
                    ' the 9000-range check.
                    If boolEnableDelete Then
                        'Find the grid line in the search data
                        Dim searchIdx As Integer = EntryPoint._mainForm.utlTravelClaimsResults.GetSearchDataIndex(CStr(EntryPoint._mainForm.utlTravelClaimsResults.qgResults.GetCellValue(1, EntryPoint._mainForm.utlTravelClaimsResults.qgResults.GetCurrentRow())))
                        If _mode = TELTANOREnumerations.DATA_FORM_MODE.EDIT_ADD_MODE Then
                            boolEnableDelete = False
                        ElseIf _TCPYMTUserSec.delete_TC = "N" Then
                            boolEnableDelete = False
                            reason = "You do not have permission to delete a Travel Claim"
                        ElseIf EntryPoint._mainForm.utlTravelClaimsResults.qgResults.GetCellValue(8, EntryPoint._mainForm.utlTravelClaimsResults.qgResults.GetCurrentRow()) IsNot DBNull.Value Then
                            boolEnableDelete = False
                            reason = "Cannot delete because this Travel Claim has been paid"
                        ElseIf EntryPoint._mainForm.utlTravelClaimsResults.qgResults.GetCellValue(13, EntryPoint._mainForm.utlTravelClaimsResults.qgResults.GetCurrentRow()) = "Y" Then
                            boolEnableDelete = False
                            reason = "Cannot delete because this Travel Claim is on hold"
                        ElseIf _BatchData.booEnvironmentSet And _BatchData._SearchData Is Nothing Then
                            boolEnableDelete = False
                            reason = "Cannot delete because the batch was not found"
                        ElseIf searchIdx = -1 OrElse CInt(_TCData._SearchData(searchIdx).BatchNumber) > 8999 And _BCUPDTUserSec.super_user_flag <> "Y" Then
                            boolEnableDelete = False
                            reason = "Cannot delete because the batch is in the 9000 range, and you are not a 'SuperUser'"
                        ElseIf _BCUPDTUserSec.super_user_flag <> "Y" AndAlso _BCUPDTUserSec.UseHiLoBatch_flag = "Y" Then
                            Dim batchNumber As Integer
                            batchNumber = _TCData._PVHeaderData.PVHeader.AphdBatch
                            ' Formatted to a fixed length of four with '0' fill, used only in the
                            ' message text.
                            Dim stBatch As String = CoreRoutines.GetFixedLengthString(batchNumber, 4, "0"c, False)
                            Dim hiRange As Integer
                            Integer.TryParse(_BCUPDTUserSec.HiBatch, hiRange)
                            Dim lowRange As Integer
                            Integer.TryParse(_BCUPDTUserSec.LoBatch, lowRange)
                            If (hiRange > 0 AndAlso batchNumber > hiRange) _
                                OrElse (lowRange > 0 AndAlso batchNumber < lowRange) Then
                                boolEnableDelete = False
                                reason = "Cannot delete because batch " & stBatch & " is out of BCUPDT permission range"
                            End If
                        Else
                            ' In the remaining case the batch is looked up from column 5. When the
                            ' distribution batch type is blank or S, delete is blocked if the
                            ' batch type is set to anything but S, or if the environment is set
                            ' and the batch is not open ("O"). No reason text is set in this
                            ' branch.
                            Dim batchKey As String = EntryPoint._mainForm.utlTravelClaimsResults.qgResults.GetCellValue(5, EntryPoint._mainForm.utlTravelClaimsResults.qgResults.GetCurrentRow()).ToString()
                            If Not String.IsNullOrEmpty(batchKey.Trim()) Then
                                ' Fills _BatchData, which the next lines read.
                                GetBatchInfo(batchKey)
                                If String.IsNullOrEmpty(Trim(_BatchData._distBatchType)) Or _BatchData._distBatchType = "S" Or _BatchData._distBatchType = "s" Then
                                    If String.IsNullOrEmpty(Trim(_BatchData._batchType)) = False And _BatchData._batchType <> "S" And _BatchData._batchType <> "s" Then
                                        boolEnableDelete = False
                                    End If
                                    If _BatchData.booEnvironmentSet And _BatchData._batchOpen <> "O" Then
                                        boolEnableDelete = False
                                    End If
                                End If
                            End If
                        End If
                    End If


                End If

            End If


            ' A blocked delete shows its reason as the tooltip. An allowed one still depends on
            ' IsDeleteModeAllowed and on the application being writable.
            If Not boolEnableDelete Then
                tsbDelete.Enabled = False
                tsbDelete.ToolTipText = reason
            Else
                'Disable delete in a foreign batch
                If Not IsDeleteModeAllowed() Then
                    ' The tooltip is not updated here, so it keeps its earlier text.
                    tsbDelete.Enabled = False
                Else

                    tsbDelete.Enabled = _ApplicationWritable
                    tsbDelete.ToolTipText = STR_DELETE
                End If
            End If
            ' The menu item follows the button in every outcome.
            DeleteRecordMenuItem.Enabled = tsbDelete.Enabled

        Catch ex As Exception
            Console.WriteLine("TCDeleteButton error: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Puts the form into read-only inspect mode: editing controls off, record navigation on, and
    ''' header fields reloaded from _TCData.
    ''' </summary>
    Private Sub cmdInspect()
        cmdPaymentInformation(_mode)
        qdpPaymentDue.Enabled = False
        qdpPaymentDue.Editable = False
        tsbInspect.Enabled = False
        EnableChange()

        EnableDelete()

        tsbSaveandReturn.Enabled = False
        tsbSaveandStay.Enabled = False
        tsbFirst.Enabled = True
        tsbNext.Enabled = True
        tsbPrevious.Enabled = True
        tsbLast.Enabled = True

        ' Menu items copy the toolbar buttons after EnableChange and EnableDelete have set them.
        InspectMenuItem.Enabled = tsbInspect.Enabled
        ChangeMenuItem.Enabled = tsbChange.Enabled
        DeleteRecordMenuItem.Enabled = tsbDelete.Enabled
        FirstRecordMenuItem.Enabled = tsbFirst.Enabled
        NextRecordMenuItem.Enabled = tsbNext.Enabled
        PreviousRecordMenuItem.Enabled = tsbPrevious.Enabled
        LastRecordMenuItem.Enabled = tsbLast.Enabled

        qgTC.Columns(C_COL_ACCTLOOKUP).Visible = False
        tsbDeleteRow.Enabled = False

        SetFY()

        ' A zero date clears the picker instead of showing the value.
        If isZeroDate(_TCData._PVHeaderData.PVHeader.AphdInvDate) Then
            qdpInvoiceDate.ClearDate()
        Else
            qdpInvoiceDate.Value = _TCData._PVHeaderData.PVHeader.AphdInvDate
        End If

        If isZeroDate(_TCData._PVHeaderData.PVHeader.AphdPaymentDueDate) Then
            qdpPaymentDue.ClearDate()
        Else
            qdpPaymentDue.Value = _TCData._PVHeaderData.PVHeader.AphdPaymentDueDate
        End If

        qtbDescription.Text = _TCData._PVHeaderData.PVHeader.AphdViInv

        VendorNumber = _TCData._PVHeaderData.PVHeader.AphdViVe
        UcVendorDisplay1.Editable = False

        ' Restores the batch saved by cmdChange. Index 0 is not restored, and the count check
        ' keeps the index inside the list.
        If (lngOrigBatchIdx > 0) AndAlso (qcbBatchNumber.Items.Count > lngOrigBatchIdx) Then
            qcbBatchNumber.SelectedIndex = CInt(lngOrigBatchIdx)
        End If
        VendorAddress = _TCData._PVHeaderData.PVHeader.AphdVeAddrNo


        ' Commits any pending cell edit before rows are rewritten or removed.
        qgTC.EndEdit()
        If Not _TCData._PVDetailData Is Nothing Then
            ' RowCount - 2 is treated as the last data row. When there are more such rows than
            ' detail records, the loop walks backward so that removing a row does not shift rows
            ' still to visit. Example: with 5 grid rows and 2 details, X runs 3 down to 0, rows 3
            ' and 2 are removed, and rows 1 and 0 are reformatted.
            If qgTC.RowCount - 2 > UBound(_TCData._PVDetailData) Then
                For X As Integer = qgTC.RowCount - 2 To 0 Step -1
                    Try
                        If X <= UBound(_TCData._PVDetailData) Then
                            qgTC.Rows(X).Cells(C_COL_ACCTNUMBER).Value = qacAccount.FormatAcct(_TCData._PVDetailData(X).PVDetail.ApdtAcctclass)
                        Else
                            qgTC.RemoveRow(X)
                        End If
                    Catch
                        ' Any failure stops the loop and leaves the remaining rows untouched.
                        Exit For
                    End Try
                Next
            Else
                ' Otherwise every detail that has a grid row gets its account reformatted. The
                ' account class is first set up for the user's district and year if its field ids
                ' are not loaded.
                For X As Integer = 0 To UBound(_TCData._PVDetailData)
                    If qgTC.Rows.Count > X Then
                        If qacAccount.CurrGLDSYSDistrict.AcFieldId Is Nothing Then
                            SetUpAccountClass(qacAccount, GetDistrict(TELTANORClass.UserDiNo, TELTANORClass.UserYear), True)
                        End If
                        qgTC.Rows(X).Cells(C_COL_ACCTNUMBER).Value = qacAccount.FormatAcct(_TCData._PVDetailData(X).PVDetail.ApdtAcctclass)
                    End If
                Next
            End If
        End If

        ' Cleared last so the reloaded values do not count as unsaved edits.
        ClearDirtyFlag()
    End Sub

    ''' <summary>
    ''' Acts only in edit mode. It enables saving when the application is writable, disables
    ''' navigation, shows the account lookup column and saves the starting values.
    ''' </summary>
    Public Sub cmdChange()
        If Mode = TELTANOREnumerations.DATA_FORM_MODE.EDIT_MODE Then
            cmdPaymentInformation(Mode)
            tsbInspect.Enabled = True
            tsbChange.Enabled = False

            EnableDelete()

            tsbSaveandStay.Enabled = _ApplicationWritable
            tsbSaveandReturn.Enabled = _ApplicationWritable

            tsbFirst.Enabled = False
            tsbNext.Enabled = False
            tsbPrevious.Enabled = False
            tsbLast.Enabled = False

            InspectMenuItem.Enabled = tsbInspect.Enabled
            ChangeMenuItem.Enabled = tsbChange.Enabled
            DeleteRecordMenuItem.Enabled = tsbDelete.Enabled
            FirstRecordMenuItem.Enabled = tsbFirst.Enabled
            NextRecordMenuItem.Enabled = tsbNext.Enabled
            PreviousRecordMenuItem.Enabled = tsbPrevious.Enabled
            LastRecordMenuItem.Enabled = tsbLast.Enabled

            qgTC.Columns(C_COL_ACCTLOOKUP).Visible = True
            tsbDeleteRow.Enabled = False

            ' Starting values for this edit. cmdInspect reads lngOrigBatchIdx back to restore the
            ' batch selection.
            origVendor = Me.VendorNumber
            origInvoice = Me.qtbDescription.Text
            lngOrigBatchIdx = qcbBatchNumber.SelectedIndex

            ClearDirtyFlag()
        End If
    End Sub

    ''' <summary>
    ''' Asks for confirmation, deletes by the invoice number text box, and shows the resulting
    ''' status on this form and on the main form.
    ''' </summary>
    Private Sub cmdDelete()
        If MessageBox.Show("Do you want to delete this record?", "Confirm Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1, "OK", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0) = Windows.Forms.DialogResult.Yes Then
            ' Delete from database
            EntryPoint._mainForm.utlTravelClaimsResults.DeleteTC(qtbInvoiceNo.Text.Trim)
            DisplayStatus(strStatusMessage)
            EntryPoint._mainForm.DisplayStatus(strStatusMessage, "", False, False)

            ' A return status of 3 closes the form and refreshes the main form's delete button.
            ' _FormIsClosing is set before Close so it is already true while the form closes.
            If lngReturnStat = 3 Then
                _FormIsClosing = True
                Me.Close()
                EntryPoint._mainForm.searchAfterDelete = True
                _NeedASearch = True
                EntryPoint._mainForm.searchAfterDelete = False
                ' Refreshes the main form's delete button with an empty argument.
                EntryPoint._mainForm.TCDeleteButton("")
            End If
        End If
    End Sub

End Class
