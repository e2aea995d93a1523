' Handles batch assignment and hold-flag changes for the form's current transaction, reading it
' from a source chosen by transaction type: the RC header, the selected row of the PO payment
' grid, the current EM payment record for CL, or the regular AP header for any other type.
' LoadOpenBatches fills the batch combo through PopulateBatchesDropDown and shows the current
' batch with its description. SetEnabled uses the same transaction data to turn the Move To Batch,
' Set Hold and Reset Hold menu items and toolbar buttons on or off. MoveToBatch, SetHoldFlag and
' ResetHoldFlag each read the batch and hold flag again, check update mode and user permissions,
' and send one UpdateHeader call. After a successful call they resync the form and the move/hold
' results list on the main form, and they store the batch they read in the shared _BatchNumber
' field.
Option Explicit On
Option Infer Off
Option Compare Binary
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.GUI
Imports TELTANORSystem.TELTANORNetBase
Partial Public Class frmAPTMNT
    Inherits System.Windows.Forms.Form

#Region "Load Open Batches"
    ''' <summary>
    ''' Fills the batch combo and shows the current batch number with its description in
    ''' qtbBatchNumber, returning True when a description was found. Until _ReadyToProcessData is
    ''' set it returns False and leaves the controls untouched.
    ''' </summary>
    Private Function LoadOpenBatches() As Boolean
        Dim Index As Integer

        If Not _ReadyToProcessData Then Return False

        ' The combo is populated first because the CL lookup below searches its items.
        PopulateBatchesDropDown()

        ' For CL transactions the description comes first from the matching combo item's
        ' BatchMetaData tag, and a server call is made only when the batch is not in the list.
        If TnxType = "CL" Then
            If Mode = TELTANOREnumerations.DATA_FORM_MODE.dfUpdate Then
                qcbBatchNumber.Editable = True
            Else
                qcbBatchNumber.Editable = False
            End If
            ' FindString returns -1 when no item starts with the batch number, for example a batch
            ' that is not among the batches loaded into the combo.
            Index = qcbBatchNumber.FindString(_BatchNumber)
            If Index >= 0 Then
                Dim bmd As GlobalServerCalls.BatchMetaData = TryCast(qcbBatchNumber.ListItemTag(Index), GlobalServerCalls.BatchMetaData)

                qtbBatchNumber.Text = _BatchNumber & " - " & bmd.Description.Trim
                Return True
            End If

            Try
                ' The server lookup is keyed by the user's DiNo, _CurrFY2 and the batch number. A
                ' missing record, an empty description or any exception all end with the "not
                ' found" text and a False result.
                Dim GetBatchRecordParms As New GlobalServerCalls.GetBatchRecordParms(TELTANORClass.UserDiNo, _CurrFY2, _BatchNumber)
                Dim BatchRecord As GlobalServerCalls.BatchRecord
                BatchRecord = GlobalServerCalls.GetBatchRecord(EntryPoint._MySocketProxy, GetBatchRecordParms)
                If BatchRecord Is Nothing Then
                    qtbBatchNumber.Text = _BatchNumber & " not found"
                    Exit Try
                Else
                    _BatchDesc = BatchRecord.Value.Desc
                    If _BatchDesc <> "" Then
                        qtbBatchNumber.Text = _BatchNumber & " - " & _BatchDesc
                        Return True
                    Else
                        qtbBatchNumber.Text = _BatchNumber & " not found"
                    End If
                End If
            Catch ex As Exception
                qtbBatchNumber.Text = _BatchNumber & " not found"
            End Try

            Return False
        End If

        ' A non-numeric batch number is not selected in the combo.
        If IsNumeric(_BatchNumber) Then
            SelectItemByString(qcbBatchNumber, _BatchNumber, True, True, -1)
        End If

        ' Only update mode lets the user type or pick a different batch; in other modes the combo
        ' cannot be edited.
        If Mode = TELTANOREnumerations.DATA_FORM_MODE.dfUpdate Then
            qcbBatchNumber.Editable = True
        Else
            qcbBatchNumber.Editable = False
            If Index = 0 Then
                ' The description shown here is read from _BatchData after GetBatchInfo runs for
                ' this batch number. This path returns False even when a description is found.
                GetBatchInfo(_BatchNumber)
                _BatchDesc = _BatchData.strBatchDesc

                If _BatchDesc <> "" Then
                    qtbBatchNumber.Text = _BatchNumber & " - " & _BatchData.strBatchDesc
                Else
                    qtbBatchNumber.Text = _BatchNumber & " not found"
                End If
                Return False
            End If
            qcbBatchNumber.SelectedIndex = Index + 1
            qcbBatchRefresh.Visible = qcbBatchNumber.Visible
        End If
        Return True
    End Function

    ''' <summary>
    ''' Loads the batches into qcbBatchNumber for the current batch environment and user year. It
    ''' then sets the drop-down width, links the batch info label to the combo for application AP,
    ''' and realigns the controls with SetLefts.
    ''' </summary>
    Private Sub PopulateBatchesDropDown()
        Const ApplicationID As String = "AP"
        ' The batch environment is read here too when GetAuditInfo has not read it yet.
        If _currBatchEnvironment Is Nothing Then
            Try
                ' Only the first environment returned for the user's DiNo and fiscal year is used.
                ' If the call throws, the error is ignored and _currBatchEnvironment is still
                ' Nothing when the combo is populated.
                _currBatchEnvironment = GlobalServerCalls.GetBatchEnvironments(_MySocketProxy, New GlobalServerCalls.GetBatchEnvironmentParms(UserDiNo, _CurrFY2, False))(0)
            Catch ex As Exception
            End Try
        End If
        modGlobal.PopulateBatchesDropDown(qcbBatchNumber, _currBatchEnvironment, TELTANORClass.UserYear, True, "")
        SetDroppedWidth(qcbBatchNumber, True)
        UcBatchInfoLabel1.SetBatchCombo(qcbBatchNumber, ApplicationID, True)
        SetLefts()
    End Sub
#End Region

#Region "Move To Batch"
    ''' <summary>
    ''' Moves the current held transaction to the batch typed or picked in qcbBatchNumber, whose
    ''' first four characters are the target batch. The move is refused with a status message when
    ''' that target is not numeric, equals the current batch, the hold flag is off, or the user
    ''' lacks the permission for that kind of move.
    ''' </summary>
    Private Sub MoveToBatch()
        Dim TransDefFound As Boolean
        Dim mstrAcctCodeSeq As String = ""
        Dim mstrLineNo As String = ""
        Dim mstrNewBatchNo As String = ""
        Dim llngBatchNumber As Integer
        Dim postedFlag As Boolean

        TransDefFound = False
        ' The current batch and hold flag come from a different source for each transaction type,
        ' and postedFlag holds the hold flag.
        If _TnxType = "RC" Then
            _BatchNumber = GetFixedLengthString(_APTMNTData._APTMNTRCHeaderData.APTMNTRCHeader.Batch.ToString, 4, "0"c, False)
            llngBatchNumber = _APTMNTData._APTMNTRCHeaderData.APTMNTRCHeader.Batch
            postedFlag = HPYesNoToBoolean(_APTMNTData._APTMNTRCHeaderData.APTMNTRCHeader.Hold)
        ElseIf _TnxType = "PO" Then
            _BatchNumber = qgPOPaymentDetail.GetCellValue(qgPOPaymentDetail.Columns("colPayBatch").Index, _currPaymentRow).ToString
            ' A blank batch cell is treated as batch 0000 so that the CInt below gets a number.
            If BlankStringValue(_BatchNumber) Then _BatchNumber = "0000"
            llngBatchNumber = CInt(_BatchNumber)
            postedFlag = HPYesNoToBoolean(qgPOPaymentDetail.GetCellValue(qgPOPaymentDetail.Columns("colPayHoldFlag").Index, _currPaymentRow).ToString)
        ElseIf _TnxType = "CL" Then
            ' When no EM payment record is current, _BatchNumber keeps its earlier value and
            ' postedFlag stays False, so the hold check below refuses the move.
            If CurrEMPaymentRecord IsNot Nothing Then
                postedFlag = HPYesNoToBoolean(CurrEMPaymentRecord.Value.Hold)
                _BatchNumber = GetFixedLengthString(CurrEMPaymentRecord.Value.Batch, 4, "0"c, False)
            End If
            If BlankStringValue(_BatchNumber) Then _BatchNumber = "0000"
            llngBatchNumber = CInt(_BatchNumber)
        Else
            _BatchNumber = GetFixedLengthString(_APTMNTData._APTMNTHeaderData.APTMNTHeader.AphdBatch.ToString, 4, "0"c, False)
            llngBatchNumber = _APTMNTData._APTMNTHeaderData.APTMNTHeader.AphdBatch
            postedFlag = HPYesNoToBoolean(_APTMNTData._APTMNTHeaderData.APTMNTHeader.AphdHoldFlag)
        End If
        Try
            If Mode = TELTANOREnumerations.DATA_FORM_MODE.dfUpdate Then
                ' For example, the combo text "0123 - Payroll" gives the target "0123". Text
                ' shorter than four characters, or text whose first four characters are not
                ' numeric such as "New batch", is rejected.
                If qcbBatchNumber.Text.Length < 4 OrElse Not IsNumeric(qcbBatchNumber.Text.Substring(0, 4)) Then
                    TransDefFound = False
                    DisplayStatus("Invalid Batch selected")
                Else
                    TransDefFound = True
                End If

                If TransDefFound Then
                    ' The comparison is numeric, so a target of "0123" counts as the same as a
                    ' current batch of 123.
                    If CInt(qcbBatchNumber.Text.Substring(0, 4)) = llngBatchNumber Then
                        TransDefFound = False
                        DisplayStatus("The new batch number is the same as the original.")
                    Else
                        TransDefFound = True
                        mstrNewBatchNo = qcbBatchNumber.Text.Substring(0, 4)
                    End If
                End If
                If TransDefFound Then
                    ' Only transactions whose hold flag is set can be moved.
                    If Not postedFlag Then
                        DisplayStatus("The Hold Flag is not set")
                        TransDefFound = False
                    End If
                End If
                If TransDefFound Then
                    'handle the case of moving FROM and possibly TO a held batch
                    Select Case True
                        Case CInt(mstrNewBatchNo) >= 9000
                            If _APTMNTUserSec.allow_move_held_transaction Then
                                TransDefFound = True
                            Else
                                TransDefFound = False
                                DisplayStatus("You do not have permission to move this transaction to a 9xxx batch.")
                            End If

                        Case llngBatchNumber < 9000
                            If _APTMNTUserSec.allow_move_regular_to_regularAP Then
                                TransDefFound = True
                            Else
                                TransDefFound = False
                                DisplayStatus("You do not have permission to move this transaction from a regular batch to a regular batch.")
                            End If

                        Case llngBatchNumber >= 9000
                            If _APTMNTUserSec.allow_move_9xxx_to_regularAP Then
                                TransDefFound = True
                            Else
                                TransDefFound = False
                                DisplayStatus("You do not have permission to move this transaction from a 9xxx batch to a regular batch.")
                            End If

                    End Select
                End If

                If TransDefFound Then
                    Select Case _TnxType
                        Case "PO"
                            mstrLineNo = qgPV.GetCellValue(qgPV.Columns("colPOAcctLine").Index, qgPV.GetCurrentRow).ToString
                            mstrAcctCodeSeq = GetFixedLengthString(PurchaseOrderRecord._SearchData(_currPaymentRow).ju.SeqNo, 9, "0"c, False)
                        Case "CL"
                            mstrLineNo = "0001"
                            mstrAcctCodeSeq = CurrEMPaymentRecord.RecordNumber
                        Case Else
                            mstrLineNo = ""
                            mstrAcctCodeSeq = ""
                    End Select

                    ' UpdateHeader receives both the new batch and the current batch held in
                    ' _BatchNumber.
                    If _APTMNTData.UpdateHeader(EntryPoint._MySocketProxy, APTMNTInfo.APTMNTHeaderUpdateOptions.Move, TnxType, mstrNewBatchNo, mstrLineNo, mstrAcctCodeSeq, _BatchNumber) Then
                        ClearDirtyFlag()
                        DisplayStatus("Update Successful")
                        ' For PO the payments of the current PV row are shown again; every other
                        ' type reloads the form data.
                        If _TnxType = "PO" Then
                            'resync the TXN
                            ShowPOPayments(qgPV.GetCurrentRow)
                        Else
                            'resync the TXN
                            RefreshData(True, False)
                        End If
                        DisplayStatus("Update Successful")

                        ' The results list on the main form gives this transaction number the new
                        ' batch and shows it as not held.
                        EntryPoint._mainForm.ucTMMoveHoldPaymentsResults.UpdateBatchNo(TnxType, qtbTNXNo.Text, mstrNewBatchNo)
                        EntryPoint._mainForm.ucTMMoveHoldPaymentsResults.UpdateHoldFlag(TnxType, qtbTNXNo.Text, False)

                        ClearDirtyFlag()
                    Else
                        ' A failed update clears the selected payment row for every type except
                        ' CL, so a later SetHoldFlag on a PO reports that no payment is selected.
                        If TnxType <> "CL" Then
                            _currPaymentRow = -1
                        End If
                    End If

                End If
            End If

        Catch exp As Exception
            ' Errors are written to the console and shown in the status bar.
            Console.WriteLine(exp.Message)
            DisplayStatus(exp.Message)
        End Try
    End Sub
#End Region

#Region "Set Hold Flag"
    ''' <summary>
    ''' Sets the hold flag on the current transaction, in update mode only and only for users with
    ''' allow_held_transaction. Here paidflag is True when the transaction has a non-zero paid date,
    ''' and holding a paid transaction also requires allow_hold_paidAP.
    ''' </summary>
    Private Sub SetHoldFlag()

        Dim mstrLineNo As String = ""
        Dim mstrAcctCodeSeq As String = ""
        Dim postedFlag As Boolean
        Dim paidflag As Boolean

        Try
            If Mode = TELTANOREnumerations.DATA_FORM_MODE.dfUpdate Then
                If _TnxType = "RC" Then
                    postedFlag = HPYesNoToBoolean(_APTMNTData._APTMNTRCHeaderData.APTMNTRCHeader.Hold)
                    _BatchNumber = GetFixedLengthString(_APTMNTData._APTMNTRCHeaderData.APTMNTRCHeader.Batch.ToString, 4, "0"c, False)
                    If IsDate(_APTMNTData._APTMNTRCHeaderData.APTMNTRCHeader.DatePaid) Then
                        paidflag = Not isZeroDate(_APTMNTData._APTMNTRCHeaderData.APTMNTRCHeader.DatePaid)
                    Else
                        paidflag = False
                    End If
                ElseIf _TnxType = "PO" Then
                    ' A PO needs a selected payment row; a value of -1 means none is selected,
                    ' which is also the state left after a failed update.
                    If _currPaymentRow = -1 Then
                        DisplayStatus("no payment selected")
                        Exit Sub
                    End If
                    postedFlag = HPYesNoToBoolean(qgPOPaymentDetail.GetCellValue(qgPOPaymentDetail.Columns("colPayHoldFlag").Index, _currPaymentRow).ToString)
                    _BatchNumber = qgPOPaymentDetail.GetCellValue(qgPOPaymentDetail.Columns("colPayBatch").Index, _currPaymentRow).ToString
                    If BlankStringValue(_BatchNumber) Then _BatchNumber = "0000"
                    ' A paid-date cell that is not a date counts as unpaid.
                    If IsDate(qgPOPaymentDetail.GetCellValue(qgPOPaymentDetail.Columns("colPayDatePaid").Index, _currPaymentRow)) Then
                        paidflag = Not isZeroDate(qgPOPaymentDetail.GetCellValue(qgPOPaymentDetail.Columns("colPayDatePaid").Index, _currPaymentRow).ToString)
                    Else
                        paidflag = False
                    End If
                ElseIf _TnxType = "CL" Then
                    Dim datepaid As Date
                    ' For CL this handler stops when no EM payment record is current, whereas
                    ' MoveToBatch and ResetHoldFlag continue.
                    If CurrEMPaymentRecord IsNot Nothing Then
                        postedFlag = HPYesNoToBoolean(CurrEMPaymentRecord.Value.Hold)
                        _BatchNumber = GetFixedLengthString(CurrEMPaymentRecord.Value.Batch, 4, "0"c, False)
                        datepaid = CurrEMPaymentRecord.Value.DatePaid
                    Else
                        DisplayStatus("Current EM Payment record not set")
                        Exit Sub
                    End If
                    If BlankStringValue(_BatchNumber) Then _BatchNumber = "0000"
                    If IsDate(datepaid) Then
                        paidflag = Not isZeroDate(datepaid)
                    Else
                        paidflag = False
                    End If
                Else
                    postedFlag = HPYesNoToBoolean(_APTMNTData._APTMNTHeaderData.APTMNTHeader.AphdHoldFlag)
                    _BatchNumber = GetFixedLengthString(_APTMNTData._APTMNTHeaderData.APTMNTHeader.AphdBatch.ToString, 4, "0"c, False)
                    If IsDate(_APTMNTData._APTMNTHeaderData.APTMNTHeader.AphdDatePaid) Then
                        paidflag = Not isZeroDate(_APTMNTData._APTMNTHeaderData.APTMNTHeader.AphdDatePaid)
                    Else
                        paidflag = False
                    End If
                End If
                If _APTMNTUserSec.allow_held_transaction Then
                    'Allow users to hold if they have permission set to
                    'true for their login id in table apsecurityaccponly.
                    'This field is set in Payment Processing Options.
                    If postedFlag Then
                        ' For a transaction that is already held, only a message is shown and
                        ' nothing is sent.
                        DisplayStatus("The Hold Flag is already set")
                    Else
                        ' For example, a transaction with a paid date is refused before any server
                        ' call when the user lacks allow_hold_paidAP.
                        If paidflag And Not _APTMNTUserSec.allow_hold_paidAP Then
                            DisplayStatus("You do not have permission to hold a paid transaction")
                            Return
                        End If
                        Select Case _TnxType
                            Case "PO"
                                mstrLineNo = qgPV.GetCellValue(qgPV.Columns("colPOAcctLine").Index, qgPV.GetCurrentRow).ToString
                                mstrAcctCodeSeq = GetFixedLengthString(PurchaseOrderRecord._SearchData(_currPaymentRow).ju.SeqNo, 9, "0"c, False)
                                ' The PO batch is read from the payment grid again just before the
                                ' call, and a blank value again becomes 0000.
                                _BatchNumber = qgPOPaymentDetail.GetCellValue(qgPOPaymentDetail.Columns("colPayBatch").Index, _currPaymentRow).ToString
                                If BlankStringValue(_BatchNumber) Then _BatchNumber = "0000"
                            Case "CL"
                                mstrLineNo = "0001"
                                mstrAcctCodeSeq = CurrEMPaymentRecord.RecordNumber
                            Case Else
                                mstrLineNo = ""
                                mstrAcctCodeSeq = ""
                        End Select

                        ' Hold sends an empty new batch; the line, the sequence and the current
                        ' batch identify the transaction.
                        If _APTMNTData.UpdateHeader(EntryPoint._MySocketProxy, APTMNTInfo.APTMNTHeaderUpdateOptions.Hold, TnxType, "", mstrLineNo, mstrAcctCodeSeq, _BatchNumber) Then
                            ClearDirtyFlag()
                            DisplayStatus("Update Successful")
                            If _TnxType = "PO" Then
                                'resync the TXN
                                ShowPOPayments(qgPV.GetCurrentRow)
                            Else
                                'resync the TXN
                                RefreshData(True, False)
                            End If
                            DisplayStatus("Update Successful")

                            ' Only the hold flag of the results row changes, because a hold leaves
                            ' the batch as it was.
                            EntryPoint._mainForm.ucTMMoveHoldPaymentsResults.UpdateHoldFlag(TnxType, qtbTNXNo.Text, True)

                            ClearDirtyFlag()
                        Else
                            If TnxType <> "CL" Then
                                _currPaymentRow = -1
                            End If
                        End If
                    End If
                End If
            End If
        Catch exp As Exception
            Console.WriteLine(exp.Message)
            ' Unlike the reset handler, this handler also shows the exception text in
            ' the status bar.
            DisplayStatus(exp.Message)
        End Try
    End Sub
#End Region

#Region "Reset Hold Flag"
    ''' <summary>
    ''' Clears the hold flag on the current transaction, reading the batch and hold flag the same
    ''' way as SetHoldFlag but without any paid-date check.
    ''' </summary>
    Private Sub ResetHoldFlag()
        Dim mstrLineNo As String = ""
        Dim mstrAcctCodeSeq As String = ""
        Dim postedFlag As Boolean

        Try
            If Mode = TELTANOREnumerations.DATA_FORM_MODE.dfUpdate Then
                ' This checks allow_unhold_transaction, the same permission SetEnabled uses to
                ' enable the Reset Hold menu item.
                If _APTMNTUserSec.allow_unhold_transaction Then
                    'Allow user to hold if they have permission set to
                    'true for their login id in table apsecurityaccponly.
                    'This field is set in Payment Processing Options.
                    If _TnxType = "RC" Then
                        postedFlag = HPYesNoToBoolean(_APTMNTData._APTMNTRCHeaderData.APTMNTRCHeader.Hold)
                        _BatchNumber = GetFixedLengthString(_APTMNTData._APTMNTRCHeaderData.APTMNTRCHeader.Batch.ToString, 4, "0"c, False)
                    ElseIf _TnxType = "PO" Then
                        postedFlag = HPYesNoToBoolean(qgPOPaymentDetail.GetCellValue(qgPOPaymentDetail.Columns("colPayHoldFlag").Index, _currPaymentRow).ToString)
                        _BatchNumber = qgPOPaymentDetail.GetCellValue(qgPOPaymentDetail.Columns("colPayBatch").Index, _currPaymentRow).ToString
                        If BlankStringValue(_BatchNumber) Then _BatchNumber = "0000"
                    ElseIf _TnxType = "CL" Then
                        If CurrEMPaymentRecord IsNot Nothing Then
                            postedFlag = HPYesNoToBoolean(CurrEMPaymentRecord.Value.Hold)
                            _BatchNumber = GetFixedLengthString(CurrEMPaymentRecord.Value.Batch, 4, "0"c, False)
                        End If
                        If BlankStringValue(_BatchNumber) Then _BatchNumber = "0000"
                    Else
                        postedFlag = HPYesNoToBoolean(_APTMNTData._APTMNTHeaderData.APTMNTHeader.AphdHoldFlag)
                        _BatchNumber = GetFixedLengthString(_APTMNTData._APTMNTHeaderData.APTMNTHeader.AphdBatch.ToString, 4, "0"c, False)
                    End If

                    ' A transaction that is not held is left unchanged and a status message is
                    ' shown.
                    If Not postedFlag Then
                        DisplayStatus("The Hold Flag is already off")
                    Else
                        Select Case _TnxType
                            Case "PO"
                                mstrLineNo = qgPV.GetCellValue(qgPV.Columns("colPOAcctLine").Index, qgPV.GetCurrentRow).ToString
                                mstrAcctCodeSeq = GetFixedLengthString(PurchaseOrderRecord._SearchData(_currPaymentRow).ju.SeqNo, 9, "0"c, False)
                            Case "CL"
                                mstrLineNo = "0001"
                                mstrAcctCodeSeq = CurrEMPaymentRecord.RecordNumber
                            Case Else
                                mstrLineNo = ""
                                mstrAcctCodeSeq = ""
                        End Select
                        'new update procedure
                        If _APTMNTData.UpdateHeader(EntryPoint._MySocketProxy, APTMNTInfo.APTMNTHeaderUpdateOptions.UnHold, TnxType, "", mstrLineNo, mstrAcctCodeSeq, _BatchNumber) Then
                            ClearDirtyFlag()
                            DisplayStatus("Update Successful")
                            If _TnxType = "PO" Then
                                'resync the TXN
                                ShowPOPayments(qgPV.GetCurrentRow)
                            Else
                                'resync the TXN
                                RefreshData(True, False)
                            End If
                            DisplayStatus("Update Successful")

                            ' The results row for this transaction number is shown as not held.
                            EntryPoint._mainForm.ucTMMoveHoldPaymentsResults.UpdateHoldFlag(TnxType, qtbTNXNo.Text, False)

                            ClearDirtyFlag()
                        Else
                            ' As in the other handlers, a failed update clears the selected
                            ' payment row for every type except CL.
                            If TnxType <> "CL" Then
                                _currPaymentRow = -1
                            End If
                        End If
                    End If
                End If
            End If
        Catch exp As Exception
            Console.WriteLine(exp.Message)
        End Try
    End Sub
#End Region

#Region "Set Enabled"
    ''' <summary>
    ''' Turns the Move To Batch, Set Hold and Reset Hold menu items on or off, then copies each
    ''' state to its toolbar button. POPaymentRow selects the PO or CL payment row to judge and
    ''' falls back to _currPaymentRow when it is -1; for CL that row also becomes
    ''' CurrEMPaymentRecord.
    ''' </summary>
    Private Sub SetEnabled(Optional ByVal POPaymentRow As Integer = -1)
        Dim mstrCurrBatch As String
        Dim llngBatchNumber As Integer
        Dim postedFlag As Boolean
        Dim paidflag As Boolean
        Dim setHoldFlagAllowed As Boolean
        Dim resetHoldFlagAllowed As Boolean

        ' Both hold actions require a writable application plus the matching user permission, and
        ' these are computed once here for use below.
        setHoldFlagAllowed = SystemSecurityManager.IsApplicationWritable AndAlso _APTMNTUserSec.allow_held_transaction
        resetHoldFlagAllowed = SystemSecurityManager.IsApplicationWritable AndAlso _APTMNTUserSec.allow_unhold_transaction

        ' The target batch is the first four characters of the combo text, and a non-numeric or
        ' zero value counts as no target. For example, "0123 - Payroll" gives "0123", and "0000 -
        ' Unassigned" gives an empty string.
        mstrCurrBatch = qcbBatchNumber.Text
        ' paidflag starts as True, so RC and regular AP transactions are never held back by it.
        ' For CL and PO it is True when the payment has no paid date, which is the opposite
        ' meaning from paidflag in SetHoldFlag.
        paidflag = True
        If mstrCurrBatch.Length > 4 Then mstrCurrBatch = mstrCurrBatch.Substring(0, 4)
        If Not IsNumeric(mstrCurrBatch) Then
            mstrCurrBatch = ""
        ElseIf CInt(mstrCurrBatch) = 0 Then
            mstrCurrBatch = ""
        End If
        If _TnxType = "RC" Then
            postedFlag = HPYesNoToBoolean(_APTMNTData._APTMNTRCHeaderData.APTMNTRCHeader.Hold)
            _BatchNumber = GetFixedLengthString(_APTMNTData._APTMNTRCHeaderData.APTMNTRCHeader.Batch.ToString, 4, "0"c, False)
            llngBatchNumber = _APTMNTData._APTMNTRCHeaderData.APTMNTRCHeader.Batch
        ElseIf _TnxType = "CL" Then
            If POPaymentRow = -1 Then POPaymentRow = _currPaymentRow
            If POPaymentRow >= 0 Then
                CurrEMPaymentRecord = CurrEMPaymentRecords.EMPayments(POPaymentRow)
                postedFlag = HPYesNoToBoolean(CurrEMPaymentRecord.Value.Hold)
                _BatchNumber = GetFixedLengthString(CurrEMPaymentRecord.Value.Batch, 4, "0"c, False)
                If BlankStringValue(_BatchNumber) Then _BatchNumber = "0000"
                llngBatchNumber = CInt(_BatchNumber)
                ' This is True when the EM payment's paid date is a zero date.
                paidflag = isZeroDate(CurrEMPaymentRecord.Value.DatePaid)
            Else
                ' With no row chosen, the transaction is treated as not held and in batch 0000.
                postedFlag = False
                _BatchNumber = "0000"
                llngBatchNumber = 0
            End If
        ElseIf _TnxType = "PO" Then
            If POPaymentRow = -1 Then POPaymentRow = _currPaymentRow
            If POPaymentRow >= 0 Then
                postedFlag = HPYesNoToBoolean(qgPOPaymentDetail.GetCellValue(qgPOPaymentDetail.Columns("colPayHoldFlag").Index, POPaymentRow).ToString)
                _BatchNumber = GetFixedLengthString(qgPOPaymentDetail.GetCellValue(qgPOPaymentDetail.Columns("colPayBatch").Index, POPaymentRow).ToString.Trim, 4, "0"c, False)
                If BlankStringValue(_BatchNumber) Then _BatchNumber = "0000"
                llngBatchNumber = CInt(_BatchNumber)

                ' A DBNull paid date and a zero paid date both count as no paid date.
                paidflag = qgPOPaymentDetail.GetCellValue(qgPOPaymentDetail.Columns("colPayDatePaid").Index, POPaymentRow) Is DBNull.Value OrElse isZeroDate(qgPOPaymentDetail.GetCellValue(qgPOPaymentDetail.Columns("colPayDatePaid").Index, POPaymentRow).ToString)

            Else
                postedFlag = False
                _BatchNumber = "0000"
                llngBatchNumber = 0
            End If
        Else
            postedFlag = HPYesNoToBoolean(_APTMNTData._APTMNTHeaderData.APTMNTHeader.AphdHoldFlag)
            _BatchNumber = GetFixedLengthString(_APTMNTData._APTMNTHeaderData.APTMNTHeader.AphdBatch.ToString, 4, "0"c, False)
            llngBatchNumber = _APTMNTData._APTMNTHeaderData.APTMNTHeader.AphdBatch
        End If

        If Mode = TELTANOREnumerations.DATA_FORM_MODE.dfUpdate Then
            ' Move To Batch stays off until the batch environment has been set in _BatchData.
            If _BatchData.booEnvironmentSet Then
                ' A move needs a held transaction with paidflag True and a target batch that
                ' differs in number from the current one.
                If postedFlag And paidflag Then
                    qcbBatchNumber.Editable = True
                    If mstrCurrBatch.Length > 0 Then
                        If llngBatchNumber = CInt(mstrCurrBatch) Then
                            mnuOptions_MoveToBatch.Enabled = False
                        ElseIf CInt(mstrCurrBatch) >= 9000 Then
                            mnuOptions_MoveToBatch.Enabled = SystemSecurityManager.IsApplicationWritable
                        Else
                            ' For example, a current batch of 9005 with a target of 0123 needs
                            ' allow_move_9xxx_to_regularAP, while a current batch of 0050 with a
                            ' target of 0123 needs allow_move_regular_to_regularAP.
                            If llngBatchNumber < 9000 Then
                                mnuOptions_MoveToBatch.Enabled = SystemSecurityManager.IsApplicationWritable AndAlso _APTMNTUserSec.allow_move_regular_to_regularAP
                            ElseIf llngBatchNumber >= 9000 Then
                                mnuOptions_MoveToBatch.Enabled = SystemSecurityManager.IsApplicationWritable AndAlso _APTMNTUserSec.allow_move_9xxx_to_regularAP
                            End If
                        End If
                    Else
                        mnuOptions_MoveToBatch.Enabled = False
                    End If
                Else
                    mnuOptions_MoveToBatch.Enabled = False
                End If
            Else
                mnuOptions_MoveToBatch.Enabled = False
            End If
            ' Set Hold is enabled only for a transaction that is not yet held, and Reset Hold only
            ' for one that is already held; both also need paidflag to be True.
            If setHoldFlagAllowed And (Not postedFlag) And paidflag Then
                mnuOptions_SetHoldFlag.Enabled = True
            Else
                mnuOptions_SetHoldFlag.Enabled = False
            End If
            If resetHoldFlagAllowed And postedFlag And paidflag Then
                mnuOptions_ResetHoldFlag.Enabled = True
            Else
                mnuOptions_ResetHoldFlag.Enabled = False
            End If
        Else
            ' Outside update mode all three actions are turned off.
            mnuOptions_SetHoldFlag.Enabled = False
            mnuOptions_ResetHoldFlag.Enabled = False
            mnuOptions_MoveToBatch.Enabled = False
        End If
        ' The toolbar buttons always take the state of their menu items.
        tsbMoveToBatch.Enabled = mnuOptions_MoveToBatch.Enabled
        tsbSetHoldFlag.Enabled = mnuOptions_SetHoldFlag.Enabled
        tsbResetHoldFlag.Enabled = mnuOptions_ResetHoldFlag.Enabled

    End Sub
#End Region

End Class
