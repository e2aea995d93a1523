' Saves the payment being edited on this form into the calling payments list, sets which controls
' are enabled for each form mode, tracks unsaved edits and shows the form. SaveData first pulls
' the control values into NewPOPaymentRecord through GetData, then runs ValidateData. In add mode
' it appends or replaces entries in the CurrPOPaymentRecords.POPayments array; in modify mode it
' overwrites the entry at CurrTransactionLineIdx. Afterwards it asks a calling frmPOPaymentsX to
' redisplay its list and copies that form's balance back here. SetFormMode ends with
' ClearDirtyFlag, so SetDirtyFlag only marks edits made after the mode was applied.
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.Databases
Imports TELTANORSystem.DB
Imports TELTANORSystem.DB.Commands
Imports TELTANORSystem.TELTANORSharedFunctions
Imports TELTANORSystem.TELTANORSharedProcedures
Imports TELTANORSystem.BusinessObjects
Imports TELTANORSystem.TELTANORNetBase

Partial Public Class frmChangePOPaymentX
    Inherits System.Windows.Forms.Form
    Implements IDataForm

#Region " Class Data "
#End Region

#Region "Member Functions"

    ''' <summary>
    ''' Returns True only when the record was placed in the array; validation failures, a cancelled
    ''' liquidate prompt, an over-limit liquidation and exceptions all return False.
    ''' </summary>
    Public Function SaveData() As Boolean Implements IDataForm.SaveData
        Try
            ' These flags are cleared before GetData runs, so the prompt below reacts only to a
            ' liquidate recalculation flagged during this call.
            _SaveInProgress = True
            _LiqCanChangeDuringSave = False
            _LiqChangedDuringSave = False
            ' A liquidate recalculation is allowed during the save only when focus is still in the
            ' payment box.
            If ActiveControl Is qtbPayment Then _LiqCanChangeDuringSave = True
            ' The menu and toolbar stay disabled until the Finally block re-enables them, which
            ' stops a second save from starting while this one runs.
            MenuStrip1.Enabled = False
            tsPOPayments.Enabled = False
            ' Update the data object
            GetData()
            ' By the time GetData returns, this flag says whether the liquidate value was
            ' recalculated, so the user sees the new figure before it is saved.
            If _LiqChangedDuringSave Then
                Dim liqmsg = "Liquidate has been re-calculated and updated." & vbNewLine & "Continue with Save?"
                Dim rslt = MessageBox.Show(liqmsg, "Saving Payment", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1, "Continue", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0)
                ' Only Cancel stops the save; any other result carries on to validation.
                If rslt = DialogResult.Cancel Then
                    Call DisplayStatus("Liquidate has been re-calculated and updated.  Save has been cancelled.")
                    Return False
                End If
            End If
            ' Validate the data
            If Not ValidateData() Then
                ' The Finally block still runs on this early return, so the flags and menus are
                ' reset.
                Return False
            End If


            ' Add mode: the new record is tagged "A" with a work number of all zeros, then written
            ' into the shared array.
            If Me.Mode = DATA_FORM_MODE.ADD_RECORD_MODE Then
                ' Save the record to disk    
                Dim newPOPayment = NewPOPaymentRecord.Value
                ' Value is read into a local, changed and written back; every field edit in this
                ' method follows the same pattern.
                With newPOPayment
                    .Tag = "A"
                    .WrNo = "00000000"
                End With
                NewPOPaymentRecord.Value = newPOPayment
                ' Creates the collection on the first add, so later code can index POPayments.
                If CurrPOPaymentRecords Is Nothing Then
                    CurrPOPaymentRecords = New POManager.POPaymentRecords()
                End If
                ' A blank vendor address number defaults to "00".
                If String.IsNullOrEmpty(Trim(NewPOPaymentRecord.Value.VeAddrNo)) Then
                    Dim addrPOPayment = NewPOPaymentRecord.Value
                    addrPOPayment.VeAddrNo = "00"
                    NewPOPaymentRecord.Value = addrPOPayment
                End If
                Dim isClosedItem As Boolean = False
                ' Status E or Z turns the entry into two records: a closed one that liquidates the
                ' current balance with a zero amount, and an open one with a zero amount.
                If "EZ".Contains(NewPOPaymentRecord.Value.Status) Then
                    ' user wants to close out this payment by zeroing out the amount and setting the liquidate amount to the balance.
                    isClosedItem = True
                    ' For Z the paid date is copied from the invoice date before the clone is
                    ' taken, so both records carry it.
                    If NewPOPaymentRecord.Value.Status = "Z" Then
                        Dim tmpPOPayment = NewPOPaymentRecord.Value
                        tmpPOPayment.DatePaid = tmpPOPayment.InvDate
                        NewPOPaymentRecord.Value = tmpPOPayment
                    End If

                    Dim newPOPaymentRec = NewPOPaymentRecord
                    ' The clone is made before the status, liquidate and amount edits below, so it
                    ' keeps the record's other fields as they were entered.
                    Dim newPOPaymentRecClosed As POManager.POPaymentRecord = CType(newPOPaymentRec.Clone(), POManager.POPaymentRecord)
                    With newPOPaymentRec
                        Dim closedPOPayment = .Value
                        closedPOPayment.Status = "C"
                        ' Liquidate takes CurrBalance, e.g. a balance of 250.00 gives the closed
                        ' record Liq 250.00 and Amount 0.
                        closedPOPayment.Liq = CurrBalance
                        closedPOPayment.Amount = 0
                        .Value = closedPOPayment
                    End With
                    With newPOPaymentRecClosed
                        Dim openPOPayment = .Value
                        openPOPayment.Status = "O"
                        openPOPayment.Amount = 0
                        .Value = openPOPayment
                    End With
                    ' With no existing array, a two-slot array holds the pair at index 0 (closed)
                    ' and index 1 (open).
                    If CurrPOPaymentRecords.POPayments Is Nothing Then
                        CurrPOPaymentRecords.POPayments = New POManager.POPaymentRecord(1) {}
                        CurrPOPaymentRecords.POPayments(0) = newPOPaymentRec
                        CurrPOPaymentRecords.POPayments(1) = newPOPaymentRecClosed
                        ' The caller is given this form's collection object, so both forms work on
                        ' the same array.
                        If TryCast(CallingForm, frmPOPaymentsX) IsNot Nothing Then CType(CallingForm, frmPOPaymentsX).CurrPOPaymentRecords = CurrPOPaymentRecords
                    Else
                        ' Growing from length n with ReDim Preserve to upper bound n+1 yields n+2
                        ' slots, e.g. length 3 becomes 5 and the pair goes into indices 3 and 4.
                        Dim oldcount = CurrPOPaymentRecords.POPayments.Length
                        ReDim Preserve CurrPOPaymentRecords.POPayments(oldcount + 1)
                        CurrPOPaymentRecords.POPayments(oldcount) = newPOPaymentRec
                        CurrPOPaymentRecords.POPayments(oldcount + 1) = newPOPaymentRecClosed
                    End If
                Else
                    ' Status X becomes closed "C" and Y becomes open "O"; both take the invoice
                    ' date as the paid date.
                    If "XY".Contains(NewPOPaymentRecord.Value.Status) Then
                        Dim tmpPOPayment = NewPOPaymentRecord.Value
                        tmpPOPayment.DatePaid = tmpPOPayment.InvDate
                        tmpPOPayment.Status = IIf(NewPOPaymentRecord.Value.Status = "X", "C", "O")
                        NewPOPaymentRecord.Value = tmpPOPayment
                    End If
                    If CurrPOPaymentRecords.POPayments Is Nothing Then
                        CurrPOPaymentRecords.POPayments = New POManager.POPaymentRecord(0) {}
                        CurrPOPaymentRecords.POPayments(0) = NewPOPaymentRecord
                        If TryCast(CallingForm, frmPOPaymentsX) IsNot Nothing Then CType(CallingForm, frmPOPaymentsX).CurrPOPaymentRecords = CurrPOPaymentRecords
                    Else
                        Dim oldcount = CurrPOPaymentRecords.POPayments.Length
                        ' With no current record, no tag or no line index, the array grows by one
                        ' and the new record is appended, e.g. length 3 becomes 4 with the record
                        ' at index 3.
                        If CurrPOPaymentRecord Is Nothing OrElse CurrPOPaymentRecord.Value.Tag Is Nothing OrElse _currTransactionLineIdx = -1 Then
                            ReDim Preserve CurrPOPaymentRecords.POPayments(oldcount)
                        Else
                            ' Otherwise the current record is found by reference and its slot is
                            ' reused, so the new record replaces it in place.
                            For xecount As Integer = 0 To oldcount - 1
                                If CurrPOPaymentRecords.POPayments(xecount) Is CurrPOPaymentRecord Then
                                    oldcount = xecount
                                    Exit For
                                End If
                            Next
                        End If
                        CurrPOPaymentRecords.POPayments(oldcount) = NewPOPaymentRecord
                        If TryCast(CallingForm, frmPOPaymentsX) IsNot Nothing Then CType(CallingForm, frmPOPaymentsX).CurrPOPaymentRecords = CurrPOPaymentRecords
                        ' Resetting the index means the next add appends rather than replacing
                        ' this slot.
                        _currTransactionLineIdx = -1
                    End If
                End If
                If CallingForm IsNot Nothing Then
                    Dim f = TryCast(CallingForm, frmPOPaymentsX)
                    If f IsNot Nothing Then
                        ' The second argument is 2 when the closed/open pair was appended and 1
                        ' otherwise.
                        If isClosedItem Then ' an extra item was added
                            f.DisplayPOPayments(-1, 2, True)
                        Else
                            f.DisplayPOPayments(-1, 1, True)
                        End If
                        ' The balance comes from the caller after it redisplays, so this form
                        ' shows the total as recalculated there.
                        CurrBalance = f.CurrBalance
                        ' now update balance field on this form
                        DisplayCurrentBalance()
                    End If
                End If

            ElseIf Me.Mode = DATA_FORM_MODE.MODIFY_RECORD_MODE Then
                ' Save the record to disk
                If String.IsNullOrEmpty(Trim(NewPOPaymentRecord.Value.VeAddrNo)) Then
                    Dim addrPOPayment = NewPOPaymentRecord.Value
                    addrPOPayment.VeAddrNo = "00"
                    NewPOPaymentRecord.Value = addrPOPayment
                End If
                Dim modPOPayment = NewPOPaymentRecord.Value
                With modPOPayment
                    ' Modify mode tags the record "C" before it overwrites the existing entry.
                    .Tag = "C"
                End With
                NewPOPaymentRecord.Value = modPOPayment
                ' Any status other than open is rejected when liquidate exceeds _maxliq; the
                ' message formats the limit, e.g. 1234.5 shows as "$1,234.50".
                If NewPOPaymentRecord.Value.Status <> "O" AndAlso NewPOPaymentRecord.Value.Liq > _maxliq Then
                    Dim msg = "Cannot liquidate more than " & Format(_maxliq, "$#,##0.00")
                    MessageBox.Show(msg, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, "OK", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0)
                    Return False
                End If

                ' CurrTransactionLineIdx picks the array slot being edited, so it must point at
                ' the original entry.
                CurrPOPaymentRecords.POPayments(CurrTransactionLineIdx) = NewPOPaymentRecord

                If CallingForm IsNot Nothing Then
                    Dim f = TryCast(CallingForm, frmPOPaymentsX)
                    If f IsNot Nothing Then
                        ' Only the edited line is redisplayed, and the hide check boxes are then
                        ' reapplied on the caller.
                        f.DisplayPOPayments(CurrTransactionLineIdx, 0, True)
                        f.ProcessHideCheckBoxes()
                        ' Modify mode takes the balance as it stood at the changed line, while add
                        ' mode takes the caller's overall balance.
                        CurrBalance = f.CurrBalanceAtChangePoint
                        ' now update balance field on this form
                        DisplayCurrentBalance()
                    End If
                End If
            End If
            ' Pending window messages are processed so the caller's redisplay paints before
            ' control returns.
            System.Windows.Forms.Application.DoEvents()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, "OK", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0)
        Finally
            ' Runs on every exit path, including early returns and exceptions, to clear the save
            ' flags and re-enable the menu and toolbar.
            _SaveInProgress = False
            _LiqChangedDuringSave = False
            _LiqCanChangeDuringSave = False
            MenuStrip1.Enabled = True
            tsPOPayments.Enabled = True
        End Try
        ' Reached only after an exception has been shown to the user.
        Return False
    End Function

    ''' <summary>
    ''' The argument is ignored; saving always works from the form's own controls.
    ''' </summary>
    Public Function SaveData(data As Object) As Boolean Implements IDataForm.SaveData
        Return SaveData()
    End Function

    ''' <summary>
    ''' Edits count only once the form is loaded, outside view mode, while the form is not closing
    ''' and while validation is not being skipped; the status strip item "tsiDirty" then shows "*".
    ''' </summary>
    Public Sub SetDirtyFlag() Implements IDataForm.SetDirtyFlag
        If _FormLoaded AndAlso Me.Mode <> DATA_FORM_MODE.VIEW_RECORD_MODE AndAlso Not _FormIsClosing AndAlso Not _SkipValidation Then
            IsDirty = True
            If _SSManager IsNot Nothing Then
                If _SSManager.UpperStatusStrip.Items.ContainsKey("tsiDirty") Then
                    _SSManager.UpperStatusStrip.Items("tsiDirty").Text = "*"
                End If
            End If
        End If
    End Sub

    Public Sub SetFormMode() Implements IDataForm.SetFormMode
        SetFormMode(Me.Mode)
    End Sub

    ''' <summary>
    ''' Stores the mode, sets the caption and enables controls to match it; add, modify and extend
    ''' enable the same set, except that the next-PO buttons work only in add mode.
    ''' </summary>
    Public Sub SetFormMode(mode As DATA_FORM_MODE) Implements IDataForm.SetFormMode
        _mode = mode
        DisplayMode(Me.Mode, "")
        Select Case Me.Mode
            Case DATA_FORM_MODE.ADD_RECORD_MODE
                _FormCaption = "Add PO Payment "
                btnVALookup.Visible = True
                tsbSaveandReturn.Enabled = True
                tsbSaveAllAndReturn.Enabled = True
                tsbSaveandStay.Enabled = True
                SaveAndReturnMenuItem.Enabled = True
                SaveAllAndReturnMenuItem.Enabled = True
                SaveAndStayMenuItem.Enabled = True
                ' The next-PO fetch is offered only while its text box holds a numeric value.
                tsbNextPOGet.Enabled = IsNumeric(tstNextPO.Text)
                tsmNextPOGet.Enabled = tsbNextPOGet.Enabled
                qcb1099.Enabled = True
                qcbBatchNumber.Enabled = True
                qcbBatchRefresh.Enabled = True
                qcbDiscountFlag.Enabled = True
                qcbStatus.Enabled = True
                qcbUseTax.Enabled = True
                qcbVendorAddress.Enabled = True
                qdpInvoiceDate.Enabled = True
                ' In editable modes the due date's enabled state is left to EnableDueDateByBatch,
                ' while view mode disables it directly.
                EnableDueDateByBatch()
                qtbAcctBal.Enabled = True
                qtbDescription.Enabled = True
                qtbDiscount.Enabled = True
                ' Payment and liquidate stay disabled until a status is chosen, because the status
                ' decides how they are treated on save.
                qtbPayment.Enabled = (qcbStatus.SelectedIndex >= 0)
                qtbLiquidate.Enabled = (qcbStatus.SelectedIndex >= 0)
                qtbRemitName.Enabled = True
            Case DATA_FORM_MODE.MODIFY_RECORD_MODE
                _FormCaption = "Change PO Payment "
                btnVALookup.Visible = True
                tsbSaveandReturn.Enabled = True
                tsbSaveAllAndReturn.Enabled = True
                tsbSaveandStay.Enabled = True
                SaveAndReturnMenuItem.Enabled = True
                SaveAllAndReturnMenuItem.Enabled = True
                SaveAndStayMenuItem.Enabled = True
                tsmNextPOGet.Enabled = False
                tsbNextPOGet.Enabled = False
                qcb1099.Enabled = True
                qcbBatchNumber.Enabled = True
                qcbBatchRefresh.Enabled = True
                qcbDiscountFlag.Enabled = True
                qcbStatus.Enabled = True
                qcbUseTax.Enabled = True
                qcbVendorAddress.Enabled = True
                qdpInvoiceDate.Enabled = True
                EnableDueDateByBatch()
                qtbAcctBal.Enabled = True
                qtbDescription.Enabled = True
                qtbDiscount.Enabled = True
                qtbPayment.Enabled = (qcbStatus.SelectedIndex >= 0)
                qtbLiquidate.Enabled = (qcbStatus.SelectedIndex >= 0)
                qtbRemitName.Enabled = True
            Case DATA_FORM_MODE.VIEW_RECORD_MODE
                _FormCaption = "Inspect PO Payment "
                btnVALookup.Visible = False
                tsbSaveandReturn.Enabled = False
                tsbSaveAllAndReturn.Enabled = False
                tsbSaveandStay.Enabled = False
                SaveAndReturnMenuItem.Enabled = False
                SaveAllAndReturnMenuItem.Enabled = False
                SaveAndStayMenuItem.Enabled = False
                tsmNextPOGet.Enabled = False
                tsbNextPOGet.Enabled = False
                qcb1099.Enabled = False
                qcbBatchNumber.Enabled = False
                qcbBatchRefresh.Enabled = False
                qcbDiscountFlag.Enabled = False
                qcbStatus.Enabled = False
                qcbUseTax.Enabled = False
                qcbVendorAddress.Enabled = False
                qdpInvoiceDate.Enabled = False
                qdpPaymentDue.Enabled = False
                qtbAcctBal.Enabled = False
                qtbDescription.Enabled = False
                qtbDiscount.Enabled = False
                qtbLiquidate.Enabled = False
                qtbPayment.Enabled = False
                qtbRemitName.Enabled = False
            Case DATA_FORM_MODE.EXTEND_RECORD_MODE
                _FormCaption = "Extend PO Payment "
                btnVALookup.Visible = True
                tsbSaveandReturn.Enabled = True
                tsbSaveAllAndReturn.Enabled = True
                tsbSaveandStay.Enabled = True
                SaveAndReturnMenuItem.Enabled = True
                SaveAllAndReturnMenuItem.Enabled = True
                SaveAndStayMenuItem.Enabled = True
                tsmNextPOGet.Enabled = False
                tsbNextPOGet.Enabled = False
                qcb1099.Enabled = True
                qcbBatchNumber.Enabled = True
                qcbBatchRefresh.Enabled = True
                qcbDiscountFlag.Enabled = True
                qcbStatus.Enabled = True
                qcbUseTax.Enabled = True
                qcbVendorAddress.Enabled = True
                qdpInvoiceDate.Enabled = True
                EnableDueDateByBatch()
                qtbAcctBal.Enabled = True
                qtbDescription.Enabled = True
                qtbDiscount.Enabled = True
                qtbPayment.Enabled = (qcbStatus.SelectedIndex >= 0)
                qtbLiquidate.Enabled = (qcbStatus.SelectedIndex >= 0)
                qtbRemitName.Enabled = True
        End Select
        Me.Text = _FormCaption
        ' Applying a mode can change control values, so the dirty flag is cleared after the
        ' caption is set.
        ClearDirtyFlag()
    End Sub

    ''' <summary>
    ''' A Form caller becomes the owner and is kept as the calling form that SaveData reports back
    ''' to; any other caller clears that link. A form that is already visible is only brought to the
    ''' front.
    ''' </summary>
    Public Sub ShowForm(caller As Object) Implements IDataForm.ShowForm
        Dim frm = TryCast(caller, Form)
        Try
            If frm IsNot Nothing Then
                _callingForm = frm
                If Me.Visible Then
                    Me.BringToFront()
                Else
                    Me.Show(frm)
                End If
            Else
                _callingForm = Nothing
                If Me.Visible Then
                    Me.BringToFront()
                Else
                    MyBase.Show()
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The mode is set before the form is shown, so the controls already match it when the form
    ''' appears.
    ''' </summary>
    Public Sub ShowForm(ByVal caller As Object, ByVal mode As TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE) Implements IDataForm.ShowForm
        Me.Mode = mode
        ShowForm(caller)
    End Sub

#End Region


End Class
