' Fills the Pay Voucher form's local-use and batch selectors, decides whether the loaded voucher
' may be changed or deleted, and copies a voucher record into the form's controls and detail grid.
' DisplayPVRecord is the main path. It clears the form, restores the header fields, loads the
' header's batch into _currBatch and selects it, picks the local-use entry, fills one grid row per
' detail record with budget balances, and finally calls EnableDisableChangeButton. The change and
' delete checks read the shared fields _currBatchEnvironment, _currBatch and _currPVRecord, so
' they only give meaningful batch answers after DisplayPVRecord has set _currBatch. Both checks
' also write their reason into a toolbar tooltip as a side effect.
#Region "Imports"

Imports TELTANORSystem
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.Databases
Imports TELTANORSystem.Databases.GLDSYS
Imports System.Windows.Forms
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.ConstantsAndStructures
Imports CybeLia.GlobalServerCalls

#End Region ' Imports

Partial Public Class frmPVInfoX
    Inherits System.Windows.Forms.Form

#Region "Pop dropdowns"

    ''' <summary>
    ''' Matches the stored local-use value against the combo items by trimmed text, so " ABC "
    ''' selects "ABC". The scan starts at index 1, which skips the blank placeholder that
    ''' PopulateLocalUseDropdown puts at index 0. When nothing matches, the current selection is
    ''' left unchanged.
    ''' </summary>
    Private Sub SelectLocalUseField(ByVal val As String)
        With qcbLocalUse
            ' With only the placeholder present, ListCount is 1 and the loop runs zero times.
            If .ListCount >= 1 Then
                For i As Integer = 1 To (.ListCount - 1)
                    If Trim(.Items(i).ToString()) = Trim(val) Then
                        .SelectedIndex = i
                        Exit Sub
                    End If
                Next i
            End If
        End With
    End Sub '

    ''' <summary>
    ''' Selects the list entry whose tagged batch number equals the record's number. If none
    ''' matches, the batch description is looked up and either "nnnn - description" or "nnnn not
    ''' found" is written into both the combo and the text box. A Nothing batch clears both
    ''' controls.
    ''' </summary>
    Private Sub SelectBatch(ByVal theBatch As BatchRecord)

        If theBatch Is Nothing Then
            qcbBatchNumber.SelectedIndex = -1
            qtbBatchNumber.Text = ""
            Exit Sub
        End If

        ' theBatch.batchNo may either be a straight 4-digit string like 0001 or 9999
        ' it could also be punk, like "A" or 00-1
        ' for this reason we have to verify that it is a legit batch no
        With qcbBatchNumber

            ' The batch number is brought to the four-character form, filled with "0", that is
            ' compared with each item's BatchMetaData.BatchNumber.
            Dim batchNumber As String = GetFixedLengthString(theBatch.Value.No, 4, "0"c, False)

            Dim metaData As BatchMetaData

            For j As Integer = 0 To (.ListCount - 1)

                ' TryCast gives Nothing for items whose tag is not BatchMetaData, and the test
                ' below skips those items.
                metaData = TryCast(.ListItemTag(j), BatchMetaData)

                If Not (metaData Is Nothing) AndAlso batchNumber = metaData.BatchNumber Then
                    ' The text is cleared before the index is set, so the combo shows the selected
                    ' item's own text, which is then mirrored into qtbBatchNumber.
                    .Text = Nothing
                    .SelectedIndex = j
                    qtbBatchNumber.Text = .Text
                    Exit Sub
                End If
            Next j

            ' The number is trimmed and padded again, so a value with surrounding spaces is
            ' normalized before the numeric test.
            If Trim(batchNumber) <> "" Then
                'Handle if batch number is typed in
                batchNumber = GetFixedLengthString(Trim(batchNumber), 4, "0"c, False)
            End If

            ' Only numeric values are looked up. Any other value leaves no selection and an empty
            ' text box.
            If IsNumeric(batchNumber) Then
                'Get the description for typed in batch number. The description will be displayed in adjacent drop down
                GetBatchInfo(batchNumber)

                ' GetBatchInfo fills _BatchData. An empty description is treated as "not found".
                If _BatchData.strBatchDesc <> "" Then
                    qtbBatchNumber.Text = batchNumber & " - " & _BatchData.strBatchDesc
                    qcbBatchNumber.Text = batchNumber & " - " & _BatchData.strBatchDesc
                Else
                    'batch number entered is not found in table
                    qtbBatchNumber.Text = batchNumber & " not found"
                    qcbBatchNumber.Text = batchNumber & " not found"
                End If
            Else
                .SelectedIndex = -1
                qtbBatchNumber.Text = ""
            End If

        End With

    End Sub '

    ''' <summary>
    ''' The local-use setting decides the input style. When ListOrRange is 0, a combo is shown with
    ''' a blank entry followed by each configured value. Otherwise a length-limited text box is
    ''' shown. The configured default is applied only in add mode.
    ''' </summary>
    Private Sub PopulateLocalUseDropdown()

        qlLocalUse.Text = UserSecurityManager.USERSEC_PVLU.Label & ":"

        ' PV Local Use can either be an enumerated drop-down or a fill-in field
        If UserSecurityManager.USERSEC_PVLU.ListOrRange = 0 Then

            ' list selection
            Dim localUseDefault As Integer = 0  ' assume first item -- zero based array
            ' The counter is incremented after each value is added behind the blank, so it equals
            ' that value's combo index. For example, with values {"A","B"} and default "B", "B"
            ' sits at index 2 and localUseDefault becomes 2. With no matching default it stays 0,
            ' which selects the blank entry.
            Dim localUseCounter As Integer = 0
            ' these two lines don't do anything to make it look required ... just want to copy the legacy code
            qcbLocalUse.Visible = True
            qtbLocalUse.Visible = False

            ' populate list
            With qcbLocalUse

                ' Clearing first keeps repeated calls from duplicating entries.
                .Clear()

                ' This blank placeholder at index 0 is the entry SelectLocalUseField deliberately
                ' skips.
                .AddItem(" ", " ")

                If UserSecurityManager.USERSEC_PVLU.ValidVals IsNot Nothing Then
                    For Each thisVal As String In UserSecurityManager.USERSEC_PVLU.ValidVals
                        .AddItem(thisVal, thisVal)

                        localUseCounter += 1
                        'Default
                        If thisVal = UserSecurityManager.USERSEC_PVLU.DefaultValue Then
                            localUseDefault = localUseCounter
                        End If
                    Next

                    ' select default
                    If Mode = DATA_FORM_MODE.ADD_MODE Then ' add mode
                        ' Any exception from setting the index simply ends the method, leaving the
                        ' list as filled.
                        Try
                            .SelectedIndex = localUseDefault
                        Catch ex As System.Exception
                            ' in case selected index is 0 at this point... nothing to re-select because the list is empty
                            Exit Sub
                        End Try
                    End If
                End If

            End With

        Else
            ' text box > fill
            qcbLocalUse.Visible = False
            qtbLocalUse.Visible = True
            ' Typed local-use values are limited to the configured maximum length.
            qtbLocalUse.MaxLength = UserSecurityManager.USERSEC_PVLU.MaxLength
            If Mode = DATA_FORM_MODE.ADD_MODE Then ' add mode
                qtbLocalUse.Text = UserSecurityManager.USERSEC_PVLU.DefaultValue
            End If

        End If

    End Sub '  

    ''' <summary>
    ''' Fills the batch combo for the current batch environment and user year, widens its drop-down,
    ''' and binds it to UcBatchInfoLabel1 with "PV" before calling SetLefts.
    ''' </summary>
    Private Sub PopulateBatchesDropDown()
        modGlobal.PopulateBatchesDropDown(qcbBatchNumber, _currBatchEnvironment, TELTANORClass.UserYear, True, "")
        modGlobal.SetDroppedWidth(qcbBatchNumber, True)
        UcBatchInfoLabel1.SetBatchCombo(qcbBatchNumber, "PV", True)
        SetLefts()
    End Sub ' 

#End Region '  Pop dropdowns

#Region "Display/Change/Delete Mode"

    ''' <summary>
    ''' The checks run in a fixed order: rights, year, not paid, not held, batch rules, then
    ''' due-date status. The first failure writes its reason into the Change tooltip and returns
    ''' False. The tooltip is reset to STR_CHANGE between checks, so on success it shows the default
    ''' text. The batch checks use the form's _currBatch and _currPVRecord, not PVRec.
    ''' </summary>
    Private Function IsChangeModeAllowed(ByVal PVRec As PVManager.PVRecord) As Boolean

        ' And evaluates all three flags, and all of them must be True.
        Dim retVal As Boolean = (_ApplicationWritable And _NodeWritable And UserSecurityManager.USERSEC_PVPYMT.CanChange)

        tsbChange.ToolTipText = STR_CHANGE  ' reinit

        If Not retVal Then
            tsbChange.ToolTipText = "Can't change this Pay Voucher because you don't have appropriate rights."
            Return False
        End If

        ' and the transaction belongs to current year
        tsbChange.ToolTipText = STR_CHANGE  ' reinit
        ' The stored year is compared in the same form as UserYear. The message shows it expanded
        ' by GetFullYear.
        If Not PVRec.HeaderRecord.Value.AphdYear = TELTANORClass.UserYear Then
            tsbChange.ToolTipText = "Can't change this Pay Voucher because it is not in " & modGlobal.GetFullYear(TELTANORClass.UserYear)
            Return False
        End If

        ' and not paid
        If Not isZeroDate(PVRec.HeaderRecord.Value.AphdDatePaid) Then
            tsbChange.ToolTipText = "Can't change this Pay Voucher because it has been paid."
            Return False
        End If

        ' and not held
        tsbChange.ToolTipText = STR_CHANGE  ' reinit

        If IsPVHeld(PVRec) Then
            tsbChange.ToolTipText = "Can't change this Pay Voucher because this transaction is held."
            Return False
        End If

        ' and not from a non-Open or revolving batch
        tsbChange.ToolTipText = STR_CHANGE  ' reinit

        ' With NoBatching, every batch check is skipped, including the due-date status test.
        If _currBatchEnvironment.BatchType <> GlobalServerCalls.BatchEnvironment.BatchTypes.NoBatching Then

            ' for these cases, _currBatch needs to be populated

            If _currBatch Is Nothing Then
                ' should never happen
                tsbChange.ToolTipText = "Can't change this Pay Voucher because batch is not found."
                Return False
            End If

            tsbChange.ToolTipText = STR_CHANGE  ' reinit

            ' for standard batching
            If _currBatchEnvironment.BatchType = GlobalServerCalls.BatchEnvironment.BatchTypes.Standard Then

                ' Standard batching allows a change only while the batch is OPEN, and the status
                ' chooses the message. A status not listed below still returns False, with the
                ' tooltip left at STR_CHANGE.
                If _currBatch.Status <> GlobalServerCalls.BatchRecord.BatchStatus.OPEN Then  ' insures current batch is open
                    Select Case _currBatch.Status
                        Case GlobalServerCalls.BatchRecord.BatchStatus.CLOSED
                            tsbChange.ToolTipText = "Can't change this Pay Voucher because batch " & _currBatch.Value.No & " is closed."
                        Case GlobalServerCalls.BatchRecord.BatchStatus.HELD
                            tsbChange.ToolTipText = "Can't change this Pay Voucher because this transaction is held."
                        Case GlobalServerCalls.BatchRecord.BatchStatus.PAID
                            tsbChange.ToolTipText = "Can't change this Pay Voucher because it has been paid."
                        Case GlobalServerCalls.BatchRecord.BatchStatus.RELEASED
                            tsbChange.ToolTipText = "Can't change this Pay Voucher because batch " & _currBatch.Value.No & " is not open."
                        Case GlobalServerCalls.BatchRecord.BatchStatus.UNKNOWN
                            tsbChange.ToolTipText = "Can't change this Pay Voucher because batch " & _currBatch.Value.No & " is not open."
                        Case GlobalServerCalls.BatchRecord.BatchStatus.VOIDED
                            tsbChange.ToolTipText = "Can't change this Pay Voucher because batch " & _currBatch.Value.No & " has been voided."
                    End Select
                    Return False
                End If

                tsbChange.ToolTipText = STR_CHANGE  ' reinit

            Else

                ' For a revolving environment, a change is refused only when the batch is both not
                ' open and not itself revolving. A closed revolving batch passes, while a closed
                ' standard batch fails. Any other batching type skips the status tests.
                If _currBatchEnvironment.BatchType = GlobalServerCalls.BatchEnvironment.BatchTypes.StandardRevolving Then
                    ' conditional needs to allow for due date status revolving batch must also be allowed for edits.
                    If _currBatch.Status <> GlobalServerCalls.BatchRecord.BatchStatus.OPEN AndAlso
                       _currBatch.BatchType <> GlobalServerCalls.BatchEnvironment.BatchTypes.StandardRevolving Then
                        tsbChange.ToolTipText = "Can't change this Pay Voucher because batch is not open or revolving."
                        Return False
                    End If

                    tsbChange.ToolTipText = STR_CHANGE  ' reinit
                End If

            End If

            ' The due-date status comes from _currPVRecord and is skipped when that record or its
            ' header is Nothing. resultDdStatus supplies the status text used in the message.
            If Not _currPVRecord Is Nothing AndAlso Not _currPVRecord.HeaderRecord Is Nothing Then
                Dim resultDdStatus As String = ""
                If Not modGlobal.IsOKToDeleteOrChangeConsideringXBatchStatus(_currPVRecord.HeaderRecord.Value.AphdXDdStatus, resultDdStatus) Then
                    tsbChange.ToolTipText = "Can't change this Pay Voucher because the Batch Due-Date Status is " & resultDdStatus
                    Return False
                End If
                tsbChange.ToolTipText = STR_CHANGE  ' reinit
            End If

        End If '' _currBatchEnvironment.BatchType <> GlobalServerCalls.BatchEnvironment.BatchTypes.NoBatching

        Return True

    End Function '

    ''' <summary>
    ''' Follows the same shape as IsChangeModeAllowed but with delete rules. Paid vouchers get a
    ''' separate message when voided. Standard environments reject non-standard batches. In any
    ''' batching environment, a batch that is not open and not revolving is refused, and 9000-range
    ''' batches need the super-user flag.
    ''' </summary>
    Private Function IsDeleteModeAllowed(ByVal PVRec As PVManager.PVRecord) As Boolean

        If Not (_ApplicationWritable And _NodeWritable And UserSecurityManager.USERSEC_PVPYMT.CanDelete) Then
            tsbDelete.ToolTipText = "Can't delete this Pay Voucher because you don't have appropriate rights."
            Return False
        End If

        ' and belongs to current year
        tsbDelete.ToolTipText = STR_DELETE  ' reinit

        If Not PVRec.HeaderRecord.Value.AphdYear = TELTANORClass.UserYear Then
            tsbDelete.ToolTipText = "Can't delete this Pay Voucher because it is not in " & modGlobal.GetFullYear(TELTANORClass.UserYear)
            Return False
        End If

        ' and not paid
        If IsPVPaid(PVRec) Then
            ' Both branches refuse the delete. IsPVVoid can only be True for a paid voucher, so it
            ' only chooses which message is shown.
            If IsPVVoid(PVRec) Then
                ' not from INV screen -- and paid and has at least one invoice voided
                tsbDelete.ToolTipText = "Pay voucher has been VOIDED. can't delete."
            Else
                ' & not from INV screen -- and paid
                tsbDelete.ToolTipText = "Can't delete this Pay Voucher because it has been paid."
            End If
            Return False
        End If

        ' and not held
        tsbDelete.ToolTipText = STR_DELETE  ' reinit

        If IsPVHeld(PVRec) Then
            tsbDelete.ToolTipText = "Can't delete this Pay Voucher because this transaction is held."
            Return False
        End If

        ' and not from a non-Open or non-revolving batch
        tsbDelete.ToolTipText = STR_DELETE  ' reinit

        If _currBatchEnvironment.BatchType <> GlobalServerCalls.BatchEnvironment.BatchTypes.NoBatching Then

            ' for these cases, _currBatch needs to be populated
            If _currBatch Is Nothing Then
                ' should never happen
                tsbDelete.ToolTipText = "Can't delete this Pay Voucher because batch is not found."
                Return False
            End If

            tsbDelete.ToolTipText = STR_DELETE  ' reinit

            ' for standard batching
            If _currBatchEnvironment.BatchType = GlobalServerCalls.BatchEnvironment.BatchTypes.Standard Then

                ' check to see if batch is standard
                If _currBatch.BatchType <> GlobalServerCalls.BatchEnvironment.BatchTypes.Standard Then
                    ' In a Standard environment, a batch of any other type is refused before its
                    ' status is looked at.
                    tsbDelete.ToolTipText = "This is a revolving batch. Only Standard batches are valid for this district!"
                    Return False
                End If

                tsbDelete.ToolTipText = STR_DELETE  ' reinit

            End If

            ' insures current batch is open
            If _currBatch.Status <> GlobalServerCalls.BatchRecord.BatchStatus.OPEN AndAlso _currBatch.BatchType <> GlobalServerCalls.BatchEnvironment.BatchTypes.StandardRevolving Then
                ' If batch is non- revolving and not Open and is not held in 9000 series
                tsbDelete.ToolTipText = "Can't delete this Pay Voucher because the non-revolving batch is not open."
                ' This test runs in every batching environment. A CLOSED standard batch is refused
                ' here, while a CLOSED StandardRevolving batch goes on to the next checks.
                Return False
            End If

            tsbDelete.ToolTipText = STR_DELETE  ' reinit

            ' Sanity check to verify user has right to delete from 9000 series batch
            Dim intBatchNum As Integer = 0
            ' TryParse sets the result to 0 when parsing fails, so a non-numeric batch number is
            ' not treated as 9000-range.
            Integer.TryParse(_currBatch.Value.No, intBatchNum)

            ' For example, batch "9001" parses to 9001, which is above 8999, so it is refused
            ' unless super_user_flag is "Y". Batch "8999" passes.
            If intBatchNum > 8999 And _BCUPDTUserSec.super_user_flag <> "Y" Then
                tsbDelete.ToolTipText = "Can't delete from batches in the 9000 range."
                Return False
            End If
            tsbDelete.ToolTipText = STR_DELETE  ' reinit

            If Not _currPVRecord Is Nothing AndAlso Not _currPVRecord.HeaderRecord Is Nothing Then
                Dim resultDdStatus As String = ""
                If Not modGlobal.IsOKToDeleteOrChangeConsideringXBatchStatus(_currPVRecord.HeaderRecord.Value.AphdXDdStatus, resultDdStatus) Then
                    tsbDelete.ToolTipText = "Can't delete this Pay Voucher because the Batch Due-Date Status is " & resultDdStatus
                    Return False
                End If
                tsbDelete.ToolTipText = STR_DELETE  ' reinit
            End If

        End If '' _currBatchEnvironment.BatchType <> GlobalServerCalls.BatchEnvironment.BatchTypes.NoBatching

        Return True

    End Function '

    ''' <summary>
    ''' A voucher counts as paid exactly when its paid date is not the zero date.
    ''' </summary>
    Private Function IsPVPaid(ByVal PVRec As PVManager.PVRecord) As Boolean
        Return Not isZeroDate(PVRec.HeaderRecord.Value.AphdDatePaid)
    End Function  '

    ''' <summary>
    ''' A voucher counts as void when it is paid, its vendor field parses to 0, and its trimmed
    ''' invoice field is "VOID". Each detail line must also have a warrant number parsing to 0 and a
    ''' use-tax amount that is not positive. With no detail records, the header conditions alone
    ''' decide the result.
    ''' </summary>
    Private Function IsPVVoid(ByVal PVRec As PVManager.PVRecord) As Boolean
        ' not from INV screen -- and paid and has at least one invoice voided

        If Not IsPVPaid(PVRec) Then
            Return False
        End If

        Dim intPVVoType As Integer = 0
        ' A non-numeric vendor field leaves 0 here, which satisfies the test below.
        Integer.TryParse(PVRec.HeaderRecord.Value.AphdViVe, intPVVoType)
        If Not intPVVoType = 0 Then
            Return False
        End If

        If Not Trim(PVRec.HeaderRecord.Value.AphdViInv) = "VOID" Then
            Return False
        End If

        ' plus all detail lines must be warrant-number-0 and amount-0
        If Not PVRec.DetailRecords Is Nothing AndAlso PVRec.DetailRecords.Length > 0 Then
            For Each det As PVManager.PVDetailRecord In PVRec.DetailRecords
                intPVVoType = 0
                ' The counter is reset before each parse so a previous line's value cannot carry
                ' over.
                Integer.TryParse(det.Value.ApdtWrNo, intPVVoType)
                If Not intPVVoType = 0 Then
                    Return False
                End If
                If det.Value.ApdtUAmount > 0 Then
                    Return False
                End If
            Next det
        End If

        Return True

    End Function '

#End Region '  Display/Change/Delete Mode


#Region "Display Invoice Record"

    ''' <summary>
    ''' The batch-environment label is shown in place of the batch combo and refresh control when no
    ''' environment is loaded or batching is off.
    ''' </summary>
    Private Sub EnforceBatchEnvironment()
        If _currBatchEnvironment Is Nothing Then
            lblBatchEnvironment.Visible = True
            qcbBatchNumber.Visible = False
            qcbBatchRefresh.Visible = False
            Exit Sub

        End If

        lblBatchEnvironment.Visible = (_currBatchEnvironment.BatchType = GlobalServerCalls.BatchEnvironment.BatchTypes.NoBatching)
        qcbBatchNumber.Visible = (_currBatchEnvironment.BatchType <> GlobalServerCalls.BatchEnvironment.BatchTypes.NoBatching)
        qcbBatchRefresh.Visible = (_currBatchEnvironment.BatchType <> GlobalServerCalls.BatchEnvironment.BatchTypes.NoBatching)
    End Sub ' 

    ''' <summary>
    ''' Rebuilds the whole display from CurrPVRecord. In add mode the invoice date is first set from
    ''' the reused date or the software date. When there is no record, the method stops once the
    ''' voucher number and date are set.
    ''' </summary>
    Private Sub DisplayPVRecord()

        ClearForm()

        ' set up account grid(account class)
        modGlobal.SetUpAccountClass(qacAccount, objDistrict, True)

        SetFY()

        ' In add mode with autonumbering on, "*AUTO*" is shown instead of a voucher number.
        ' Otherwise the record's AphdNo is shown.
        If Mode = DATA_FORM_MODE.ADD_MODE AndAlso _AutonumberOn Then
            qtbPayvoucher.Text = "*AUTO*"
            If Mode = DATA_FORM_MODE.ADD_MODE Then
                If _PrefReuseInvoiceDate Then
                    qdpInvoiceDate.Value = ReuseInvoiceDate
                Else
                    UpdateSoftwareDate(qdpInvoiceDate, _currFY)
                End If
                qcbSeparateCheck.Checked = False ' don't want to preset to True
            End If
            If CurrPVRecord Is Nothing Then
                Exit Sub
            End If
        Else
            If Mode = DATA_FORM_MODE.ADD_MODE Then
                If _PrefReuseInvoiceDate Then
                    qdpInvoiceDate.Value = ReuseInvoiceDate
                Else
                    UpdateSoftwareDate(qdpInvoiceDate, _currFY)
                End If
            End If
            If CurrPVRecord Is Nothing Then
                Exit Sub
            End If
            qtbPayvoucher.Text = CurrPVRecord.HeaderRecord.Value.AphdNo
        End If

        ' The original vendor, address and invoice values are kept in fields so later code can
        ' compare against them.
        If Not CurrPVRecord Is Nothing Then

            ' Need Vendor Number and Address or Vendor cannot be selected
            _origVendorNumber = CurrPVRecord.HeaderRecord.Value.AphdViVe
            _origVendorAddress = CurrPVRecord.HeaderRecord.Value.AphdVeAddrNo

            ' Need to keep original invoice number for children
            _origInvoice = CurrPVRecord.HeaderRecord.Value.AphdViInv
            qtbDescription.Text = _origInvoice

            qcbSeparateCheck.Checked = HPYesNoToBoolean(CurrPVRecord.HeaderRecord.Value.AphdSeparateCheckFlag)

            ' Audit state and the batch record are loaded only for existing vouchers, not in add
            ' mode.
            If Not Mode = DATA_FORM_MODE.ADD_MODE Then

                ' The audit lookup sends the district, voucher number and full year to the
                ' accounts-payable service. A status of "N" shows lblAudit, and a failed call
                ' shows the error message on the status line.
                If UserSecurityManager.USERSEC_APYAUDIT.APYAuditActivated Then
                    Dim request As New TELTANORNetRestClients.DTO.Finance.AccountsPayable.APAuditDetailsRequestDto
                    request.DiNo = Convert.ToInt16(TELTANORClass.UserDiNo)
                    request.Reference = CurrPVRecord.HeaderRecord.Value.AphdNo
                    request.YrNo = Convert.ToInt32(GetFullYear(TELTANORClass.UserYear))

                    Dim errMessage As String = ""
                    Dim msg As New TELTANORNetRestClients.WebApiSyncCalls(Of TELTANORNetRestClients.DTO.Finance.AccountsPayable.APAuditDetailsDto)

                    Dim dtoAuditRead As TELTANORNetRestClients.DTO.Finance.AccountsPayable.APAuditDetailsDto = Nothing
                    If msg.GetRecordFromQuery("/accountspayable/GetAPAuditDetails", dtoAuditRead, errMessage, request) Then
                        If dtoAuditRead.AuditStatus = "N" Then  'not audited
                            lblAudit.Visible = True
                        Else
                            lblAudit.Visible = False
                        End If
                    Else
                        DisplayStatus(errMessage)
                    End If

                End If

                ' set currbatch for header record
                _currBatch = GetBatchRecord(_MySocketProxy, New GlobalServerCalls.GetBatchRecordParms(TELTANORClass.UserDiNo, TELTANORClass.UserYear, CurrPVRecord.HeaderRecord.Value.AphdBatch.ToString()))

                ' _currBatch has just been set from the header's batch number, and the change and
                ' delete checks read it. The environment is fetched here if it was not already
                ' loaded.
                If _currBatchEnvironment Is Nothing Then _currBatchEnvironment = PVManager.GetBatchEnvironment()

                If _currBatchEnvironment.BatchType <> GlobalServerCalls.BatchEnvironment.BatchTypes.NoBatching Then
                    ' The batch is selected only when batching is on and the batch record was
                    ' found.
                    If Not _currBatch Is Nothing Then SelectBatch(_currBatch)
                End If
            End If

            ' Whichever local-use control PopulateLocalUseDropdown made visible decides whether
            ' the value is typed in or selected from the list.
            If qtbLocalUse.Visible Then  'freeform entry
                qtbLocalUse.Text = CurrPVRecord.HeaderRecord.Value.AphdLocalUse
            Else
                SelectLocalUseField(CurrPVRecord.HeaderRecord.Value.AphdLocalUse)
            End If

            VendorNumber = _origVendorNumber
            VendorAddress = _origVendorAddress
            qtbDiscount.Text = Format(CurrPVRecord.HeaderRecord.Value.AphdDiscountPct, STR_00)

            Try
                If Not Mode = DATA_FORM_MODE.ADD_MODE Then
                    ' In add mode the invoice date set earlier is kept. A zero date, or any error
                    ' while setting it, clears the picker.
                    If Not isZeroDate(CurrPVRecord.HeaderRecord.Value.AphdInvDate) Then ' invoice date
                        qdpInvoiceDate.Value = CurrPVRecord.HeaderRecord.Value.AphdInvDate
                    Else
                        qdpInvoiceDate.ClearDate()
                    End If
                End If
            Catch ex As System.Exception
                qdpInvoiceDate.ClearDate()
            End Try

            Try
                If Not isZeroDate(CurrPVRecord.HeaderRecord.Value.AphdPaymentDueDate) Then ' PV due date
                    qdpPaymentDue.Value = CurrPVRecord.HeaderRecord.Value.AphdPaymentDueDate
                Else
                    qdpPaymentDue.ClearDate()
                End If
            Catch ex As System.Exception
                qdpPaymentDue.ClearDate()
            End Try

            Try
                ' The paid date is shown in the extra info only for existing paid vouchers. Any
                ' error here is ignored.
                If Not Mode = DATA_FORM_MODE.ADD_MODE AndAlso Not isZeroDate(CurrPVRecord.HeaderRecord.Value.AphdDatePaid) Then
                    DisplayExtraInfo("not supplied", "not supplied", FormatTELTANORDateString(CurrPVRecord.HeaderRecord.Value.AphdDatePaid), "not supplied")
                Else
                    DisplayExtraInfo("not supplied", "not supplied", "", "not supplied")
                End If
            Catch ex As System.Exception
            End Try

            PopulateWarrantNumbers()

            DisplayCurrentVendor()

            ' The grid is cleared before rows are added. If it has no columns, the method returns
            ' early, which also skips the totals, button state and audit display.
            qgPV.ClearGrid()

            If Not CurrPVRecord.DetailRecords Is Nothing Then
                If qgPV.Columns.Count = 0 Then Exit Sub
                Dim k As Integer = 0
                Dim accts() As String = Nothing
                Try
                    If Not CurrPVRecord.DetailRecords Is Nothing AndAlso CurrPVRecord.DetailRecords.Length > 0 Then
                        ' All rows are created up front so that index k addresses row k in the
                        ' loop below.
                        qgPV.AddRow(CurrPVRecord.DetailRecords.Length)
                    End If
                Catch ex As Exception
                End Try

                For Each R As PVManager.PVDetailRecord In CurrPVRecord.DetailRecords

                    ' The account class is formatted and assigned to qacAccount so its ClipText
                    ' can be stored in the row's Tag.
                    Dim temp As String = qacAccount.FormatAcct(R.Value.ApdtAcctclass)

                    qacAccount.Text = temp
                    Dim clipText As String = qacAccount.ClipText

                    With qgPV

                        .SetCellValue(qgPV.Columns(COLN_AcctNumber).Index, k, temp)
                        ' The same value goes into both the current and the "Old" columns, so the
                        ' two start out equal.
                        .SetCellValue(qgPV.Columns(COLN_AccountOld).Index, k, temp)

                        Dim curAmount As Double = R.Value.ApdtAmount

                        .SetCellValue(qgPV.Columns(COLN_Payment).Index, k, FormatNumericString(curAmount, "#,##0.00"))
                        .SetCellValue(qgPV.Columns(COLN_PaymentOld).Index, k, FormatNumericString(curAmount, "#,##0.00"))
                        .SetCellValue(qgPV.Columns(COLN_Description).Index, k, R.Value.ApdtAddtlDesc)
                        .Item(qgPV.Columns(COLN_Description).Index, k).ToolTipText = "This is the old description column."

                        .SetCellValue(qgPV.Columns(COLN_Description2).Index, k, R.Value.ApdtCustomerAcct)
                        .Item(qgPV.Columns(COLN_Description2).Index, k).ToolTipText = "This is the new description column."

                        .SetCellValue(qgPV.Columns(COLN_UseTaxFlag).Index, k, R.Value.ApdtUFlag & " - " & R.Value.ApdtUTrate.ToString)
                        .SetCellValue(qgPV.Columns(COLN_UseTax).Index, k, FormatNumericString(R.Value.ApdtUAmount, "#,##0.00"))
                        .SetCellValue(qgPV.Columns(COLN_1099Flag).Index, k, R.Value.Apdt1099)

                        Dim bThisFlag As Boolean = HPYesNoToBoolean(R.Value.ApdtDiscountFlag)
                        .SetCellValue(qgPV.Columns(COLN_DiscountFlag).Index, k, bThisFlag)
                        If (bThisFlag) Then
                            Dim dPercent As Double = CurrPVRecord.HeaderRecord.Value.AphdDiscountPct
                            ' The net payment applies the header discount percentage only to
                            ' flagged lines. For example, an amount of 200 with a 2 percent
                            ' discount gives 200 × 98 / 100 = 196.
                            curAmount = curAmount * (100 - dPercent) / 100
                        End If
                        .SetCellValue(qgPV.Columns(COLN_NetPayment).Index, k, FormatNumericString(curAmount.ToString(), "#,##0.00"))

                        ' accts grows by one per row, so entry k holds row k's account class for
                        ' the balance lookup below.
                        ReDim Preserve accts(k)
                        accts(k) = R.Value.ApdtAcctclass

                        .SetCellValue(qgPV.Columns(COLN_SeqNo).Index, k, R.Value.ApdtSeqNo)

                        ' The warrant number is shown only for paid vouchers. Unpaid ones show
                        ' "00000000".
                        If IsPVPaid(CurrPVRecord) Then
                            .SetCellValue(qgPV.Columns(COLN_WarrantNo).Index, k, R.Value.ApdtWrNo)
                        Else
                            .SetCellValue(qgPV.Columns(COLN_WarrantNo).Index, k, "00000000")
                        End If

                        .CommitEdit(DataGridViewDataErrorContexts.Commit)
                        .Rows(k).Tag = clipText
                    End With

                    k += 1
                Next R

                ' while we are logically looping through all records
                ' let's do balance calls if necessary
                k = 0
                ' Balances are written to rows by position, so the kth balance goes into row k. An
                ' exception stops filling the remaining rows.
                Dim balances() As String = BalanceAmt.GetBalance("PV", TELTANORClass.UserDiNo, TELTANORClass.UserYear, accts)
                Try
                    If Not balances Is Nothing Then
                        For Each bal As String In balances
                            qgPV.SetCellValue(qgPV.Columns(COLN_BdgBal).Index, k, FormatNumericString(bal, "#,##0.00"))
                            k += 1
                        Next
                    End If
                Catch ex As System.Exception
                End Try

            End If

            ' Runs only once the record is fully displayed: totals, change-button state, audit
            ' info, then the header's hold flag in the extra info.
            DisplayTotals()
            EnableDisableChangeButton()
            DisplayAuditInfo()
            DisplayExtraInfo("not supplied", "not supplied", "not supplied", CurrPVRecord.HeaderRecord.Value.AphdHoldFlag)

        End If  '

    End Sub ' 

#End Region '  Display PV Record

End Class ' 
