' Moves a pay voucher between the screen and CurrPVRecord, and saves it through PVManager. GetData
' copies header controls and the qgPV grid rows into the record. SaveData runs GetData and
' validation, then calls AddPVRecord or ChangePVRecord depending on _mode. It runs GetData a
' second time when _ValidationTagChanged is set, so row tags set after SaveData cleared them are
' read into the details. The Mode setter and SetDirtyFlag share _mode and _isDirty: the setter
' asks before leaving a dirty record, and forces NO_DISP_MODE for a voucher from another fiscal
' year.
Imports System.Text
Imports CybeLia.UserSecurityManager
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.DataUtilities
Imports TELTANORSystem.ExtensionMethods
Imports TELTANORSystem.FileUtilities
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORNetBase.CoreRoutines
Imports TELTANORSystem.TELTANORNetBase.TELTANORClass
Imports TELTANORSystem.TELTANORNetControls.CoreControls
Imports TELTANORSystem.TELTANORNetControlsAPI
Imports TELTANORNetRestClients
Imports TELTANORNetRestClients.DTO.Finance.AccountsPayable
Imports TELTANORNetRestClients.Helpers
Imports TELTANORSystem.StringUtilities
Imports TELTANORSystem.Databases
Imports TELTANORSystem.Databases.GLDSYS
Imports CybeLia.GlobalServerCalls


Partial Public Class frmPVInfoX
    Inherits System.Windows.Forms.Form
    Implements IDataForm


#Region "Public Properties, enumerations, and structures"


#End Region

#Region "Public Methods, functions, and events"

    ''' <summary>
    ''' Copies the screen into CurrPVRecord. An unhandled exception is passed to the caller, and a
    ''' failure part way leaves the record partly updated.
    ''' </summary>
    Public Sub GetData() Implements IDataForm.GetData
        ' The handler only rethrows, so a failure here reaches SaveData's Catch and is shown in
        ' its "Error saving data" box.
        Try
            ' Starts False and only guards the RetryBatch jump below, so the padded batch lookup
            ' is tried at most once per call.
            Dim isCommodityCode As Boolean
            ' A fresh record is created when none is loaded, so every later line can assume
            ' CurrPVRecord exists.
            If CurrPVRecord Is Nothing Then _currPVRecord = New PVManager.PVRecord

            FormatNumericFields()

            ' commit any changes to the spreadsheet
            qgPV.CommitEdit(DataGridViewDataErrorContexts.Commit)

            ShiftFocusFromGrid()


            ' The vendor is only looked up when none is loaded yet and the vendor field holds a
            ' number.
            If CurrVendorRecord Is Nothing _
                    AndAlso IsNumeric(VendorNumber) Then  ' just looking up the vendor based on number entered
                ' maybe it is an organizational restriction
                UpdateVendorInformation(VendorNumber)
                ' GetData returns normally here with the record unchanged, so SaveData goes on to
                ' its own checks.
                If Not VendorValid Then
                    DisplayStatus(ucVendorDisplay1.InValidReason)
                    Exit Sub
                End If
            End If

            ' Header edits are made on currHdr and stored back into HeaderRecord.Value once every
            ' header field is set.
            Dim currHdr As D_AP_HEADER = CurrPVRecord.HeaderRecord.Value

            ' set key fields
            If _mode = DATA_FORM_MODE.ADD_MODE Then
                currHdr.AphdDiNo = UserDiNo
                currHdr.AphdDist = UserDiNo
                currHdr.AphdViDi = UserDiNo
                currHdr.AphdRefDist = UserDiNo
                currHdr.AphdYear = UserYear
                currHdr.AphdRefYear = UserYear
                currHdr.AphdYrNo = UserYear
                currHdr.AphdRefType = "PV"
                currHdr.AphdType = "PV"
                ' With autonumbering, the number is left blank for the add to assign; SaveData
                ' then copies the number returned by AddPVRecord into the header and the text box.
                If _AutonumberOn Then
                    currHdr.AphdNo = ""
                End If
            End If

            ' In every case except add with autonumbering, the number comes from the text box,
            ' change mode included.
            If Not (_mode = DATA_FORM_MODE.ADD_MODE _
                    And _AutonumberOn) Then
                currHdr.AphdNo = qtbPayvoucher.Text
            End If

            ' Audit fields carry over from the loaded _PVData only while the number on screen
            ' still matches it; after a renumber they keep whatever currHdr held.
            If _mode = DATA_FORM_MODE.CHG_MODE AndAlso _PVData._PVHeaderData.PVHeader.AphdNo = currHdr.AphdNo Then
                currHdr.AphdXDdAuditDate = _PVData._PVHeaderData.PVHeader.AphdXDdAuditDate
                currHdr.AphdXDdAuditId = _PVData._PVHeaderData.PVHeader.AphdXDdAuditId
                currHdr.AphdXDdAuditTime = _PVData._PVHeaderData.PVHeader.AphdXDdAuditTime
                currHdr.AphdXDdStatus = _PVData._PVHeaderData.PVHeader.AphdXDdStatus
            End If
            ' set other fields


            currHdr.AphdViInv = qtbDescription.Text
            ' Yes only when the box is both visible and checked, so a hidden but checked box saves
            ' as No.
            currHdr.AphdSeparateCheckFlag = BooleanToHPYesNo(qcbSeparateCheck.Visible _
                And qcbSeparateCheck.Checked)
            currHdr.AphdInvDate = qdpInvoiceDate.DateOnScreen
            currHdr.AphdPaymentDueDate = qdpPaymentDue.DateOnScreen

            ' what should we use for transaction date?
            ' need to discuss how it should be handled with the software date
            Dim softDate As Date = GetSoftwareDateForLogonFY()
            ' A zero software date is stored as the picker's ZERO_DATE rather than as the raw
            ' value.
            If isZeroDate(softDate) Then
                currHdr.AphdDateEnt = TELTANORDateTimePicker2.ZERO_DATE
            Else
                currHdr.AphdDateEnt = softDate
            End If
            ' now the batch number
            If qtbBatchNumber.Visible Then
                ' TryParse stores 0 when the text isn't a whole number, so a blank batch box saves
                ' batch 0.
                Integer.TryParse(qtbBatchNumber.Text, currHdr.AphdBatch)
            Else
                If qcbBatchNumber.Visible Then
                    Dim sBatchNumb As String
                    Dim typeBatchDate As BatchMetaData
RetryBatch:
                    If qcbBatchNumber.SelectedIndex >= 0 Then
                        sBatchNumb = Nothing
                        Try
                            ' If the item's tag is not BatchMetaData, or reading it throws,
                            ' sBatchNumb stays Nothing and the batch becomes 0.
                            typeBatchDate = TryCast(qcbBatchNumber.ListItemTag(qcbBatchNumber.SelectedIndex), BatchMetaData)
                            If Not typeBatchDate Is Nothing Then sBatchNumb = typeBatchDate.BatchNumber
                        Catch ex As Exception
                        End Try
                        Integer.TryParse(sBatchNumb, currHdr.AphdBatch)
                    Else
                        ' With nothing selected but a number typed, the text is made four
                        ' characters long with "0" padding and selected by string. The jump then
                        ' retries once; if still unselected, the batch is 0.
                        If Not isCommodityCode _
                                AndAlso IsNumeric(qcbBatchNumber.Text) Then
                            Dim sTemp As String = GetFixedLengthString(Trim(qcbBatchNumber.Text), 4, "0"c)
                            SelectItemByString(qcbBatchNumber, sTemp)
                            isCommodityCode = True
                            GoTo RetryBatch
                        Else
                            currHdr.AphdBatch = 0
                        End If
                    End If
                Else
                    currHdr.AphdBatch = 0
                End If
            End If
            ' The same 12/31/1899 date is used for the detail rows' paid date and for an unset
            ' audit date below.
            currHdr.AphdDatePaid = #12/31/1899#
            Dim tLocalUseValue As String = Nothing
            ' The text box wins when visible; otherwise the selected combo item's tag is used.
            ' With neither, the value stays Nothing and is blanked to eight spaces below.
            If qtbLocalUse.Visible Then
                tLocalUseValue = qtbLocalUse.Text
            ElseIf qcbLocalUse.Visible _
                    AndAlso qcbLocalUse.SelectedIndex >= 0 Then
                tLocalUseValue = CStr(qcbLocalUse.ListItemTag(qcbLocalUse.SelectedIndex))
            End If
            currHdr.AphdLocalUse = tLocalUseValue

            Try
                ' Blank or unparseable discount text throws in the conversion and is stored as 0.
                currHdr.AphdDiscountPct = CDbl(FormatNumericString(qtbDiscount.Text, "#,##0.00"))
            Catch ex As Exception
                currHdr.AphdDiscountPct = 0.0#
            End Try


            ' fill other fields manually
            If currHdr.AphdAddtlDesc Is Nothing Then currHdr.AphdAddtlDesc = Space(30)
            If currHdr.AphdAuditId Is Nothing Then currHdr.AphdAuditId = Space(4)
            If currHdr.AphdHoldFlag Is Nothing Then currHdr.AphdHoldFlag = " "
            If currHdr.AphdLocalUse Is Nothing Then currHdr.AphdLocalUse = Space(8)
            If currHdr.AphdMileageFlag Is Nothing Then currHdr.AphdMileageFlag = " "
            If currHdr.AphdRfu Is Nothing Then currHdr.AphdRfu = Space(47)
            If currHdr.AphdRfuFlags Is Nothing Then currHdr.AphdRfuFlags = Space(8)
            If currHdr.AphdAuditDate = Date.MinValue Then currHdr.AphdAuditDate = #12/31/1899#

            ' Without a loaded vendor record the vendor fields keep their previous values; an
            ' error reading VendorAddress likewise leaves the address number unchanged.
            If Not CurrVendorRecord Is Nothing Then
                currHdr.AphdViVe = CurrVendorRecord.Value.No
                Try
                    currHdr.AphdVeAddrNo = VendorAddress
                Catch ex As Exception
                End Try
            End If
            _currPVRecord.HeaderRecord.Value = currHdr

            ' Grows by one slot per kept row and stays Nothing if no row is kept; in add mode
            ' SaveData then reports "No detail lines".
            Dim detailRecords() As PVManager.PVDetailRecord = Nothing
            Dim indx As Integer = 0

            Dim numberAcctKeys As Integer = objDistrict.AcctclassLen
            ' The account control is reset to its preset so tString holds the clip text of an
            ' untouched row, used below to recognise rows the user never filled in.
            qacAccount.Text = qacAccount.FldPresetAllFields

            Dim tString As String = qacAccount.ClipText
            Dim curAcctString As String
            For x As Integer = 0 To qgPV.RowCount - 1
                If qgPV.GetCellValue(qgPV.Columns(COLN_AcctNumber).Index, x) Is Nothing Then
                    Continue For
                End If
                Try
                    ' Each row's account goes through qacAccount to get its unformatted clip text;
                    ' a row that can't be formatted is skipped.
                    qacAccount.FormattedText() = CType(qgPV.GetCellValue(qgPV.Columns(COLN_AcctNumber).Index, x), String)
                    curAcctString = qacAccount.ClipText
                Catch ex As Exception
                    Continue For
                End Try

                ' screen out the valid entries that get skipped
                If String.IsNullOrEmpty(Trim(qacAccount.ClipText)) Then
                    Continue For

                End If
                ' skipping
                If tString <> "" AndAlso tString = curAcctString Then
                    If curAcctString.Length <> numberAcctKeys Then
                        Continue For
                    End If

                    Dim tPay As Decimal = 0
                    If Not qgPV.GetCellValue(qgPV.Columns(COLN_Payment).Index, x) Is Nothing Then
                        If IsNumeric(qgPV.GetCellValue(qgPV.Columns(COLN_Payment).Index, x).ToString) Then Decimal.TryParse(qgPV.GetCellValue(qgPV.Columns(COLN_Payment).Index, x).ToString, tPay)
                    End If
                    If tPay = 0 Then
                        Continue For
                    End If
                End If

                ' resize record
                ReDim Preserve detailRecords(indx)
                Dim itemRecord As New PVManager.PVDetailRecord
                detailRecords(indx) = itemRecord
                Dim theDetail As New D_AP_DETAIL(Nothing)
                theDetail.ApdtAcctclass = qacAccount.ClipText
                theDetail.ApdtRefDist = UserDiNo
                theDetail.ApdtDist = UserDiNo
                theDetail.ApdtDiNo = UserDiNo
                theDetail.ApdtViDi = UserDiNo
                theDetail.ApdtRefYear = UserYear
                theDetail.ApdtYear = UserYear
                theDetail.ApdtYrNo = UserYear
                theDetail.ApdtRefType = "PV"
                theDetail.ApdtType = "PV"
                theDetail.ApdtDatePaid = #12/31/1899#
                ' ApdtNo is left unset whenever _AutonumberOn is true, in change mode as well;
                ' only the header carries the number then.
                If Not _AutonumberOn Then
                    theDetail.ApdtNo = currHdr.AphdNo
                End If
                theDetail.ApdtViVe = currHdr.AphdViVe
                theDetail.ApdtViInv = currHdr.AphdViInv
                theDetail.ApdtAmount = ExtractNumericAmountFromDollarAmount(qgPV.GetCellValue(qgPV.Columns(COLN_Payment).Index, x))

                theDetail.ApdtAddtlDesc = Convert.ToString(qgPV.GetCellValue(qgPV.Columns(COLN_Description).Index, x))
                theDetail.ApdtCustomerAcct = Convert.ToString(qgPV.GetCellValue(qgPV.Columns(COLN_Description2).Index, x))
                Dim sUTFlag As String = Nothing
                Dim sUTRate As String = Nothing
                Try
                    ' The use-tax cell holds the flag followed by the rate. For example, "Y -
                    ' 7.25" gives flag "Y", and Substring(1) " - 7.25" with " - " removed gives
                    ' rate "7.25". Empty gives "N" and "0.00".
                    If qgPV.GetCellValue(qgPV.Columns(COLN_UseTaxFlag).Index, x) Is Nothing OrElse qgPV.GetCellValue(qgPV.Columns(COLN_UseTaxFlag).Index, x).ToString.Length < 1 Then
                        sUTFlag = "N"
                    Else
                        sUTFlag = CType(qgPV.GetCellValue(qgPV.Columns(COLN_UseTaxFlag).Index, x), String).Substring(0, 1)
                    End If
                    If qgPV.GetCellValue(qgPV.Columns(COLN_UseTaxFlag).Index, x) Is Nothing OrElse qgPV.GetCellValue(qgPV.Columns(COLN_UseTaxFlag).Index, x).ToString.Length < 2 Then
                        sUTRate = "0.00"
                    Else
                        sUTRate = Replace(CType(qgPV.GetCellValue(qgPV.Columns(COLN_UseTaxFlag).Index, x), String).Substring(1), " - ", "")
                    End If

                Catch ex As Exception
                End Try
                ' If the cast above threw, the values set so far stand. A Nothing rate fails
                ' TryParse, which leaves 0.
                theDetail.ApdtUFlag = sUTFlag
                theDetail.ApdtUTrate = 0.0#
                Double.TryParse(sUTRate, theDetail.ApdtUTrate)
                theDetail.Apdt1099 = CType(qgPV.GetCellValue(qgPV.Columns(COLN_1099Flag).Index, x), String)


                Dim tDiscAmount As Boolean
                ' The cell value is passed through HPYesNoToBoolean and back, so the stored flag
                ' is always the Yes/No form, with an empty cell counting as No.
                If qgPV(COLN_DiscountFlag, x).Value Is Nothing Then
                    tDiscAmount = False
                Else
                    tDiscAmount = HPYesNoToBoolean(qgPV(COLN_DiscountFlag, x).Value.ToString)
                End If
                theDetail.ApdtDiscountFlag = BooleanToHPYesNo(tDiscAmount)
                ' sequence number is set to zero if its an ADD_MODE, and to the seq# for CHG_MODE

                If _mode = DATA_FORM_MODE.ADD_MODE Then
                    theDetail.ApdtSeqNo = 0
                Else
                    theDetail.ApdtSeqNo = 0    ' zero out to start
                    Integer.TryParse(CType(qgPV.GetCellValue(qgPV.Columns(COLN_SeqNo).Index, x), String), theDetail.ApdtSeqNo)
                End If

                ' SaveData clears every row tag before its first GetData, so only a "W" tag set
                ' after that marks the line as an override.
                If Format(qgPV.Rows(x).Tag, "") = "W" Then  ' maxled
                    theDetail.ApdtOverrideTrans = "Y"
                Else
                    theDetail.ApdtOverrideTrans = "N"
                End If
                ' A warrant number from the grid is kept only when changing a voucher that
                ' IsPVPaid reports as paid; otherwise it is eight zeros.
                If _mode = DATA_FORM_MODE.ADD_MODE Then
                    theDetail.ApdtWrNo = "00000000"
                Else
                    If Not IsPVPaid(CurrPVRecord) Then
                        theDetail.ApdtWrNo = "00000000"
                    Else
                        theDetail.ApdtWrNo = GetFixedLengthString(CStr(qgPV.GetCellValue(qgPV.Columns(COLN_WarrantNo).Index, x)), 8, "0"c)
                    End If

                End If

                detailRecords(indx).Value = theDetail

                ' utaxFlag
                ComputeUTax(detailRecords(indx))
                indx = indx + 1

            Next

            ' sort the detail records by their sequence number to make sure that
            ' they are originally stored in the order that that their displayed in
            Try
                ' OrderBy is a stable sort. In add mode every sequence is 0 and grid order is
                ' kept; in change mode, rows with sequence 0 come first. For example, sequences 3,
                ' 0, 1 become 0, 1, 3. A failed sort leaves the unsorted array.
                If Not detailRecords Is Nothing Then
                    detailRecords = detailRecords.OrderBy(Function(pet)
                                                              Return pet.Value.ApdtSeqNo
                                                          End Function).ToArray
                End If
            Catch ex As Exception
            End Try

            ' May be Nothing when no grid row qualified.
            CurrPVRecord.DetailRecords = detailRecords


        Catch ex As Exception
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' The parameterised overload does nothing; SaveData uses the parameterless one.
    ''' </summary>
    Public Sub GetData(ByVal parms As Object) Implements IDataForm.GetData


    End Sub

    ''' <summary>
    ''' The getter has no Return, so it yields the default Color, and the setter discards its value.
    ''' </summary>
    Public Property HatchColor As Color
        Get
        End Get
        Set(ByVal value As Color)
        End Set
    End Property

    ''' <summary>
    ''' Combines the form name with the text of the current mode, so one form gives a different ID
    ''' in each mode.
    ''' </summary>
    Public ReadOnly Property ID As String
        Get
            Return Name & "." & ModeString(Mode)
        End Get
    End Property

    ''' <summary>
    ''' DataObjectChanged is raised only when the flag is set to True, never on clearing.
    ''' </summary>
    Public Property IsDirty As Boolean
        Get
            Return _isDirty
        End Get
        Private Set(ByVal value As Boolean)
            _isDirty = value
            If value Then
                RaiseEvent DataObjectChanged(Me, EventArgs.Empty)
            End If
        End Set
    End Property


    Public Property Mode As TELTANOREnumerations.DATA_FORM_MODE
        Get
            Return _mode
        End Get
        Set(ByVal value As TELTANOREnumerations.DATA_FORM_MODE)
            Dim displayRecord As Boolean
            Dim tMessage As String = ""

            ' Confirmation is only asked when the mode actually changes from a displayed mode with
            ' unsaved edits. Declining leaves the mode as it was.
            If value <> _mode AndAlso _mode <> TELTANOREnumerations.DATA_FORM_MODE.NO_DISP_MODE Then
                If _isDirty Then

                    If Not ConfirmChangeOfMode(_mode, value) Then Exit Property
                    ' After a confirmed switch the record is redisplayed, which discards the edits
                    ' on screen, and the dirty flag is cleared.
                    displayRecord = True
                End If
            End If
            ' warn the user if the year is not the user's current logon year

            If _mode <> TELTANOREnumerations.DATA_FORM_MODE.ADD_MODE _
                    AndAlso Not CurrPVRecord Is Nothing _
                    AndAlso Not CurrPVRecord.HeaderRecord Is Nothing _
                    AndAlso CurrPVRecord.HeaderRecord.Value.AphdYear <> UserYear Then
                value = TELTANOREnumerations.DATA_FORM_MODE.NO_DISP_MODE
                tMessage = "PV not in FY " & GetFullYear(UserYear) & " cannot be changed"
            Else  ' otherwise set the year to the logon year
                ' we do this to make sure that any previous change mode which set the year value
                qtbFY.Text = UserYear
            End If
            _mode = value
            SetFormMode()
            If displayRecord Then

                Try
                    DisplayPVRecord()
                    ClearDirtyFlag()

                Catch ex As Exception

                End Try
            End If
            DisplayStatus(tMessage)
        End Set
    End Property

    Public Function SaveData() As Boolean Implements IDataForm.SaveData
        Dim tFlag As Boolean
        Dim successful As Boolean
        Dim validationFailedString As String
        ' Messages from an earlier save are reset so the Finally block only reports this attempt.
        _successmsg = ""
        Try
            _ValidationFailedMsg = ""   ' clear out any existing message
            qgPV.EndEdit()
            qgPV.GotoCell(0, 1)
            ' The form stays disabled for the whole save; Finally re-enables it on every path,
            ' including Exit Try and errors.
            Me.Enabled = False
            ' Read-only mode counts as a successful save without writing anything.
            If _mode = TELTANOREnumerations.DATA_FORM_MODE.READONLY_MODE Then tFlag = True : Exit Try ' nothing to save
            _NeedASearch = True
            ' is the row in edit mode

            If Not qgPV.CurrentCell Is Nothing AndAlso qgPV.CurrentCell.IsInEditMode Then
                Dim tRow As Integer
                Dim tCol As Integer
                tRow = qgPV.CurrentCell.RowIndex
                tCol = qgPV.CurrentCell.ColumnIndex
                qgPV.CurrentCell = Nothing
                qgPV.CurrentCell = qgPV.Rows(tRow).Cells(0)
            End If

            Dim rIndex As Integer
            ' Tags are cleared so a "W" left from an earlier save does not mark rows as overrides
            ' in GetData.
            For rIndex = 0 To qgPV.RowCount - 1
                qgPV.Rows(rIndex).Tag = Nothing
            Next

            Dim i As Integer = 1
            ' Add path: gather, check the number when not autonumbering, check for duplicates,
            ' validate, gather again if tags changed, check details, then add.
            If _mode = TELTANOREnumerations.DATA_FORM_MODE.ADD_MODE Then
                GetData()
                i = 2
                If Not AutonumberOn Then
                    validationFailedString = ""
                    If Not IsNumeric(qtbPayvoucher.Text) Then
                        validationFailedString = "Pay Voucher # required"
                        DisplayStatus(Trim(validationFailedString))
                        FocusText(qtbPayvoucher)
                        tFlag = False
                        Exit Try
                    End If
                    ' A True result means the number is already in use, with the reason returned
                    ' in validationFailedString.
                    If checkForDuplicateNum(validationFailedString) Then
                        DisplayStatus(Trim(validationFailedString))
                        MessageBox.Show(Trim(validationFailedString), "SaveData: Add PV #" & qtbPayvoucher.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        FocusText(qtbPayvoucher)
                        tFlag = False
                        Exit Try
                    End If
                End If
                i = 3
                If Not ValidateData() Then
                    tFlag = False
                    Exit Try
                End If

                ' A second gather picks up row tags set since the first GetData, so override lines
                ' are sent as such.
                If _ValidationTagChanged Then
                    GetData()
                End If

                i = 4
                If CurrPVRecord.DetailRecords Is Nothing Then
                    DisplayStatus("No detail lines")
                    tFlag = False
                    Exit Try
                End If

                Dim tResult As PVManager.AddPVRecordResult
                tResult = PVManager.AddPVRecord(CurrPVRecord, Space(1), _IsOverrideMode)

                If tResult.IsSuccessful Then

                    ' APY Audit 
                    If USERSEC_APYAUDIT.APYAuditActivated Then
                        Dim auditRequest As New APAuditRequestDto
                        Dim apyAuditDto As APAuditDto = Nothing
                        Dim csPVNum As String = tResult.PVNumber.Trim
                        auditRequest.DiNo = Convert.ToInt32(UserDiNo)
                        auditRequest.RefNo = Convert.ToInt32(tResult.PVNumber.Trim)
                        auditRequest.TransType = "PV"
                        auditRequest.ValidateOnly = False
                        auditRequest.YrNo = Convert.ToInt32(GetFullYear(UserYear))

                        Dim apyDtoMsg As String = ""
                        Dim apyAuditQuery As New WebApiSyncCalls(Of APAuditDto)

                        If apyAuditQuery.UpDateSingleRecord(Of APAuditRequestDto)("/accountspayable/APAuditEvaluate", apyAuditDto, apyDtoMsg, auditRequest) = True Then
                            If apyAuditDto.Qualified = True Then
                                DisplayStatus("Apy Audit required.")
                                MsgBox("Item flagged for audit.", MsgBoxStyle.Information, "APY Audit")
                                lblAudit.Visible = True
                            Else
                                lblAudit.Visible = False
                            End If
                        Else
                            DisplayStatus(apyDtoMsg)
                        End If
                    End If
                    ' end APY Audit
                    i = 5
                    successful = True
                    ' Trailing CR/LF from the result text are removed before it is shown.
                    _successmsg = tResult.ToString().TrimEnd(ControlChars.Cr, ControlChars.Lf) & ".  "
                    DisplayStatus(_successmsg)
                    _mainForm.DisplayStatus(tResult.ToString().TrimEnd(ControlChars.Cr, ControlChars.Lf), "", False, False)
                    Dim tHeader As D_AP_HEADER
                    ' The number the add returned replaces the header number and the text box, so
                    ' an autonumbered voucher shows its assigned number.
                    tHeader = CurrPVRecord.HeaderRecord.Value
                    tHeader.AphdNo = Trim(tResult.PVNumber)
                    CurrPVRecord.HeaderRecord.Value = tHeader
                    _NewPVNumber = Trim(tResult.PVNumber)
                    qtbPayvoucher.Text = Trim(tResult.PVNumber)

                    ' The Mode setter asks for confirmation only while _isDirty is set, so the
                    ' dirty flag is cleared before switching to read-only.
                    ClearDirtyFlag()
                    Mode = TELTANOREnumerations.DATA_FORM_MODE.READONLY_MODE
                Else
                    i = 6
                    successful = False
                    Dim sb As StringBuilder = New StringBuilder
                    With sb
                        .AppendLine("The following errors occurred: ")
                        .AppendLine(tResult.ToString)
                        ' When the error text mentions an overdrawn account, the user is also told
                        ' how to authorise it with the override password.
                        If tResult.ToString.ToUpper.Contains("ACCOUNT OVERDRAWN") Then
                            .AppendLine("" & vbCrLf & "" & vbCrLf & "To authorize this transaction, use the override password for your district.  ")
                        End If
                    End With
                    MsgBox(sb.ToString, MsgBoxStyle.Critical, "Error adding data")
                    DisplayStatus(Nothing)
                End If
                i = 7
                If successful AndAlso _PrefAppendToGridPV Then
                    _mainForm.AppendRecordToGrid("PV", tResult.PVNumber)
                End If
                tFlag = successful
                Exit Try
            End If    ' add mode
            ' Every mode other than add and read-only reaches this change path. Unlike the add
            ' path, it does not check for missing detail lines.
            i = 8
            GetData()
            If Not ValidateData() Then
                tFlag = False
                Exit Try
            End If
            If _ValidationTagChanged Then
                GetData()
            End If
            Dim tChangeResult As PVManager.ChangePVRecordResult = PVManager.ChangePVRecord(CurrPVRecord, Space(1), _IsOverrideMode)
            i = 9
            If tChangeResult.IsSuccessful Then
                successful = True
                _successmsg = tChangeResult.ToString().TrimEnd(ControlChars.Cr, ControlChars.Lf) & ".  "
                DisplayStatus(_successmsg)
                _mainForm.DisplayStatus(_successmsg, "", False, False)

            Else
                i = 10
                successful = False
                Dim sb As StringBuilder = New StringBuilder
                With sb
                    .AppendLine("The following errors occurred: ")
                    .AppendLine(tChangeResult.ToString)
                    If tChangeResult.ToString.ToUpper.Contains("ACCOUNT OVERDRAWN") Then
                        .AppendLine("" & vbCrLf & "" & vbCrLf & "To authorize this transaction, use the override password for your district.  ")
                    End If
                End With
                i = 11
                MsgBox(sb.ToString, MsgBoxStyle.Critical, "Error saving data")

                DisplayStatus(sb.ToString.Trim)
            End If
            tFlag = tChangeResult.IsSuccessful
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error saving data")
        Finally
            Me.Enabled = True
            ' The status is only rewritten when validation left a message: success text if the
            ' save worked, otherwise the validation message.
            If _ValidationFailedMsg <> "" Then
                If successful Then
                    DisplayStatus(_successmsg)
                Else
                    DisplayStatus(_ValidationFailedMsg)
                End If
            End If

        End Try
        Return tFlag
    End Function

    Public Function SaveData(ByVal data As Object) As Boolean _
            Implements IDataForm.SaveData
        ' The argument is ignored; this overload behaves exactly like SaveData().
        Return SaveData()
    End Function

    Public Sub SetDirtyFlag() Implements IDataForm.SetDirtyFlag
        ' Changes made before the form has loaded, in read-only mode, while closing or while
        ' validation is skipped never mark the record dirty.
        If Not _FormLoaded Then Exit Sub
        If _mode = TELTANOREnumerations.DATA_FORM_MODE.READONLY_MODE Then
            Exit Sub
        End If
        If _formClosing Then
            Exit Sub
        End If
        If _SkipValidation Then Exit Sub
        ' The field is set directly, so unlike the IsDirty setter this does not raise
        ' DataObjectChanged.
        _isDirty = True

        ' The "*" marker is only shown when a status strip manager exists and has a "tsiDirty"
        ' item.
        If _SSManager IsNot Nothing AndAlso _SSManager.UpperStatusStrip.Items.ContainsKey("tsiDirty") Then
            _SSManager.UpperStatusStrip.Items("tsiDirty").Text = "*"
        End If

    End Sub

    Public Sub SetFormMode() Implements IDataForm.SetFormMode
        ' Applies the control state for the current Mode through the overload that takes a mode.
        SetFormMode(Mode)
    End Sub


#End Region

End Class
