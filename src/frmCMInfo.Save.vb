' Validates a credit memo entry form and, if it passes, builds one header record and one detail
' record per grid row, then sends them to the server as a header command, one or more chunked
' account-line commands, and an end-of-data command. Validation runs in a fixed order: number,
' date, vendor, batch, duplicates, line count, account class, payment. The first blocking failure
' shows a status message, focuses the offending control and returns. Sending is serialized through
' the shared __ServerCallInProgress flag, and the method then pumps messages until _IsProcessing
' is cleared elsewhere. Afterwards lngReturnStat decides whether the dirty flag is cleared, the
' form mode changes and the saved records are copied into _CMData.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Strings
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.Databases
Imports TELTANORSystem.Business
Imports TELTANORSystem.Business.AccountNumberInfo


Partial Public Class frmCMInfo
    Inherits System.Windows.Forms.Form

#Region "Support Methods"
    ''' <summary>
    ''' SaveOption is kept in strSaveOption and later compared with "Stay" and "Return".
    ''' _SaveEnabled acts as an entry gate: this method only sets it False and never sets it back,
    ''' so a second call returns at once until other code re-enables it. This also blocks re-entry
    ''' from the DoEvents loops below.
    ''' </summary>
    Private Sub cmdSaveCMInfo(ByVal SaveOption As String)
        If Not _SaveEnabled Then
            Exit Sub
        End If
        Dim validationFailed As Boolean
        ' procName only identifies this caller, including the save option, when passed to
        ' ValidateAccountClass.
        Dim procName As String = "frmCMInfo.cmdSaveCMInfo[" + SaveOption + "]"
        _SaveEnabled = False
        Dim tmpPVHeaderRecord As New GLDSYS.D_AP_HEADER(Nothing)
        Dim tmpPVDetailRecord(0) As GLDSYS.D_AP_DETAIL
        Dim RecordCount As Integer
        Dim tmpData() As String
        Dim RowAdjustment As Integer

        Dim serverTaskInfo As TELTANORDataStructures.ServerTaskInfo
        ' ServerCommand is used only as a label for the server-call logger. Update mode selects
        ' the label that matches the 06/03 command group sent later.
        Dim ServerCommand As String = "frmCMInfo.cmdSaveCMInfo GLD.AP.GENERAL.06.02.01"
        If _mode = DATA_FORM_MODE.UPDATE_MODE Then
            ServerCommand = "frmCMInfo.cmdSaveCMInfo GLD.AP.GENERAL.06.03.01"
        End If

        ' Clear search results, no longer valid
        _NeedASearch = True
        ' Saving makes earlier search results stale, so a new search is requested. The end of this
        ' method may reset _NeedASearch when _AppendAddedCM is set.
        _SSManager.clearStatusMessage()

        ' Clear Last Added Transaction Number
        _LastAddedTnxNumber = ""

        ' Close down the Accounts Grid
        qgCM.EndEdit()
        ' EndEdit commits any pending cell edit, and moving to the account cell of row 0 leaves
        ' edit mode, so the grid values read below match what the user typed.
        qgCM.GotoCell(0, COLI_ACCTNUMBER, True)

        Try

            ' The memo number is checked only when autonumbering is off. With it on, AphdNo and
            ' ApdtNo keep whatever value the record constructors give them.
            If _AutonumberOn = False Then
                ' Validate Transaction Number
                If BlankStringValue(qtbInvoiceNo.Text) Then
                    DisplayStatus("Credit Memo number cannot be blank")
                    validationFailed = True
                ElseIf qtbInvoiceNo.Text.PadLeft(6, "0"c) = "000000" Then
                    DisplayStatus("Credit Memo number cannot be zero")
                    validationFailed = True
                ElseIf Not IsNumeric(qtbInvoiceNo.Text) Then
                    DisplayStatus("Invalid Credit Memo number")
                    validationFailed = True
                End If

                If validationFailed Then
                    qtbInvoiceNo.Focus()
                    Exit Sub
                Else
                    ' Make the number canonical in format prior to accepting it
                    qtbInvoiceNo.Text = GetFixedLengthString(qtbInvoiceNo.Text.Trim(), 6, "0"c, False)
                End If

                Try
                    ' Any exception from storing the number in the header is reported as an
                    ' invalid number and stops the save.
                    tmpPVHeaderRecord.AphdNo = qtbInvoiceNo.Text.PadLeft(6, "0"c)
                Catch ex As Exception
                    DisplayStatus("Invalid Credit Memo number")
                    qtbInvoiceNo.Focus()
                    Exit Sub
                End Try

            End If

            ' Validate Invoice Date
            If isZeroDate(qdpInvoiceDate.DateOnScreen) Then
                ' The date test, like the others, stops the save at the first failure and leaves
                ' focus on the field to correct.
                DisplayStatus("Please enter the Invoice date")
                qdpInvoiceDate.Focus()
                Exit Sub
            End If

            'Put globals in their place for remembering field settings
            Dim strTempBatch As String = ""
            ' Batch, description and invoice date are stored for reuse before the vendor and batch
            ' checks, so they are remembered even when a later check rejects the save.
            SetReuseValues(GetBatchNumber(qcbBatchNumber, strTempBatch), qtbDescription.Text, qdpInvoiceDate.DateOnScreen, strTempBatch)


            ' Validate Vendor
            If CurrVendorRecord Is Nothing AndAlso IsNumeric(VendorNumber) Then
                VendorNumber = (CStr(VendorNumber))
            End If

            ' The vendor control decides validity and supplies the reason text. Focus goes to the
            ' control and then to its vendor-number field.
            If Not UcVendorDisplay1.IsVendorValid Then
                DisplayStatus(UcVendorDisplay1.InValidReason)
                UcVendorDisplay1.Focus()
                UcVendorDisplay1.FocusVendorNumber()
                Exit Sub
            End If

            ' Validate Batch Number
            If _BatchData.booEnvironmentSet Then
                ' The batch comes from the combo box when it is visible and from the text box
                ' otherwise. Only the combo path also checks the batch against the payment due
                ' date, and on failure focus goes to the due-date picker rather than the batch.
                If qcbBatchNumber.Visible Then
                    If BlankStringValue(qcbBatchNumber.Text) Then
                        DisplayStatus("Batch number cannot be blank")
                        Exit Sub
                    Else
                        Dim BatchMsg = ""
                        If Not modGlobal.IsXBatchAndDueDateIsOk(qcbBatchNumber, qdpPaymentDue.DateOnScreen, BatchMsg) Then
                            DisplayStatus(BatchMsg)
                            modGlobal.FocusDate(qdpPaymentDue)
                            Exit Sub
                        End If
                    End If
                Else
                    If BlankStringValue(qtbBatchNumber.Text) Then
                        DisplayStatus("Batch number cannot be blank")
                        Exit Sub
                    End If
                End If
            End If

            ' Check for Duplicates
            If Mode = DATA_FORM_MODE.ADD_MODE Then
                ' Duplicate numbers are checked only when adding, because an update rewrites an
                ' existing memo.
                If checkForDuplicateNum() Then
                    DisplayStatus("Credit Memo #" & _
                    String.Format("{0:000000}", qtbInvoiceNo.Text) & _
                    " already exists")
                    Exit Sub
                End If
            End If


            ' Validate Account Lines
            If qgCM.AllowAddNew Then
                ' With AllowAddNew the grid holds a trailing new-row placeholder, so the last real
                ' row index is RowCount - 2, otherwise RowCount - 1. Example: 3 real rows plus the
                ' placeholder gives RowCount 4, adjustment 2, and rows 0 to 2 are processed.
                RowAdjustment = 2
            Else
                RowAdjustment = 1
            End If
            ' No real rows means RowCount 1 with the placeholder, or 0 without it.
            If qgCM.RowCount = RowAdjustment - 1 Then
                DisplayStatus("You have no valid account lines")
                Exit Sub
            End If

            ' Clear All Validation Errors
            AddValidationError("", "", "", True, False)

            ' Validate all Account Classifications
            Dim tmpMsg As String = ""

            ' Only row 0 is checked for account class here. A failure does not return: it sets
            ' validationFailed and records an error, so the saved-errors form below handles it,
            ' and this focus takes priority over the payment focus.
            If qgCM.RowCount > 0 AndAlso qgCM.Editable Then

                qgCM.EndEdit()

                Dim acctclass = GetUnformattedAcctClass(0)

                If Not ValidateAccountClass(TELTANORClass.UserDiNo, TELTANORClass.UserYear, "CM", acctclass, tmpMsg, False, 0, "-1", Nothing, procName) Then
                    validationFailed = True
                    AddValidationError("1", tmpMsg, "invalid Account", False, True)

                    qgCM.Focus()

                    ' Deselecting a cell removes it from SelectedCells, so this loop drains the
                    ' collection one cell at a time until it is empty.
                    While qgCM.SelectedCells IsNot Nothing AndAlso qgCM.SelectedCells.Count > 0
                        qgCM.SelectedCells(0).Selected = False
                    End While

                    ' The current cell is cleared before selecting, so the cell chosen next
                    ' becomes the only selected cell and edit begins there.
                    qgCM.CurrentCell = Nothing
                    qgCM.Rows(0).Cells("colAcctNumber").Selected = True

                    qgCM.CurrentCell = qgCM.Rows(0).Cells("colAcctNumber")
                    qgCM.BeginEdit(True) 'Start editing

                    DisplayStatus(tmpMsg)
                End If
            End If

            ' Validate Payment
            Dim tmpPayment As String = ""
            Dim PaymentError As Boolean
            ' The row-0 payment is rejected when it is DBNull, not numeric, or not positive.
            ' Example: "-5" is numeric, CDbl gives -5, and -5 <= 0 gives the "greater than 0"
            ' message.
            If qgCM.GetCellValue(qgCM.Columns("colPayment").Index, 0) Is DBNull.Value Then
                PaymentError = True
                tmpPayment = "Invalid payment"
            ElseIf Not IsNumeric(CStr(qgCM.GetCellValue(qgCM.Columns("colPayment").Index, 0))) Then
                PaymentError = True
                tmpPayment = "Invalid payment"
            ElseIf CDbl(qgCM.GetCellValue(qgCM.Columns("colPayment").Index, 0)) <= 0 Then
                PaymentError = True
                tmpPayment = "Payment amount must be greater than 0"
            End If

            ' A payment error is always recorded. It returns immediately only when no account
            ' error already took focus. Otherwise it falls through to the error form below with
            ' both messages.
            If PaymentError Then
                AddValidationError("1", tmpPayment, "", False, True)
                If validationFailed = False Then
                    qgCM.Focus()

                    While qgCM.SelectedCells IsNot Nothing AndAlso qgCM.SelectedCells.Count > 0
                        qgCM.SelectedCells(0).Selected = False
                    End While

                    qgCM.CurrentCell = Nothing
                    qgCM.Rows(0).Cells("colPayment").Selected = True

                    qgCM.CurrentCell = qgCM.Rows(0).Cells("colPayment")
                    qgCM.BeginEdit(True) 'Start editing

                    DisplayStatus(tmpPayment)
                    Exit Sub
                End If
            End If

            ' This check returns without a message of its own here, so any feedback comes from
            ' CancelSaveBecauseDuplicateInvoice.
            If CancelSaveBecauseDuplicateInvoice() Then Exit Sub

            ' Any messages left in our collection?  Then we continue
            If Not colErrors Is Nothing AndAlso colErrors.Count > 0 Then
                ' Any recorded errors are shown with a "Continue with Save" choice, and this call
                ' ends without sending anything.
                _MessageForm = New frmMessage(colErrors, "Continue with Save", False)
                _MessageForm.Show()
                Exit Sub
            End If

            ' These fields keep the batch index, vendor, address and save option beyond this call,
            ' for code that runs after the save.
            lngOrigBatchIdx = qcbBatchNumber.SelectedIndex
            _SaveVendorNumber = VendorNumber
            _SaveVendorAddr = VendorAddress
            strSaveOption = SaveOption

            ' CREDIT MEMO HEADER
            tmpPVHeaderRecord.AphdRefDist = TELTANORClass.UserDiNo
            ' Header reference and ownership fields all come from the user's district and year,
            ' with type "CM".
            tmpPVHeaderRecord.AphdRefYear = TELTANORClass.UserYear
            tmpPVHeaderRecord.AphdRefType = "CM"

            If _AutonumberOn = False Then

                Try
                    tmpPVHeaderRecord.AphdNo = qtbInvoiceNo.Text.PadLeft(6, "0"c)
                Catch ex As Exception
                    DisplayStatus("Invalid Credit Memo number")
                    Exit Sub
                End Try

            End If

            tmpPVHeaderRecord.AphdDist = TELTANORClass.UserDiNo
            tmpPVHeaderRecord.AphdYear = TELTANORClass.UserYear
            tmpPVHeaderRecord.AphdType = "CM"

            tmpPVHeaderRecord.AphdDiNo = TELTANORClass.UserDiNo
            tmpPVHeaderRecord.AphdYrNo = TELTANORClass.UserYear
            tmpPVHeaderRecord.AphdViDi = TELTANORClass.UserDiNo

            Try
                ' If assigning the vendor number throws, the header falls back to "00". Each
                ' detail line does the same below.
                tmpPVHeaderRecord.AphdViVe = VendorNumber
            Catch ex As Exception
                tmpPVHeaderRecord.AphdViVe = "00"
            End Try

            tmpPVHeaderRecord.AphdViInv = qtbDescription.Text
            tmpPVHeaderRecord.AphdVeAddrNo = VendorAddress


            ' The entered date is set in both modes, but the paid date only when adding. In update
            ' mode it keeps the value the new record's constructor gives.
            tmpPVHeaderRecord.AphdDateEnt = __GlobalSoftwareDate 'set for both pyment types
            If Mode = DATA_FORM_MODE.ADD_MODE Then
                tmpPVHeaderRecord.AphdDatePaid = #12/31/1899# 'only used on later dates for checks payment type

            End If
            tmpPVHeaderRecord.AphdInvDate = qdpInvoiceDate.DateOnScreen
            tmpPVHeaderRecord.AphdPaymentDueDate = qdpPaymentDue.DateOnScreen
            ' The batch text supplies the first 4 characters as the batch and the last 30 as
            ' additional description. Example: "0012 Payroll run" gives batch "0012" and
            ' description "0012 Payroll run", since it is shorter than 30. Exceptions are logged
            ' and leave the constructor values.
            If _BatchData.booEnvironmentSet Then
                Try
                    If Not qcbBatchNumber.Visible Then
                        tmpPVHeaderRecord.AphdBatch = VB.Left(qtbBatchNumber.Text, 4)
                        tmpPVHeaderRecord.AphdAddtlDesc = VB.Right(qtbBatchNumber.Text, 30)
                    Else
                        tmpPVHeaderRecord.AphdBatch = VB.Left(qcbBatchNumber.Text, 4)
                        tmpPVHeaderRecord.AphdAddtlDesc = VB.Right(qcbBatchNumber.Text, 30)
                    End If
                Catch ex As Exception
                    Console.WriteLine("frmCMInfo.cmdSaveCMInfo: " + ex.Message)
                    ' This is fine
                End Try
            Else
                tmpPVHeaderRecord.AphdBatch = "0000"
                tmpPVHeaderRecord.AphdAddtlDesc = "Batch Environment Not Set"
            End If

            tmpPVHeaderRecord.AphdHoldFlag = " "
            ' records status
            If _mode = DATA_FORM_MODE.UPDATE_MODE AndAlso _CMData._PVHeaderData.PVHeader.AphdNo = tmpPVHeaderRecord.AphdNo Then
                tmpPVHeaderRecord.AphdXDdAuditDate = _CMData._PVHeaderData.PVHeader.AphdXDdAuditDate
                tmpPVHeaderRecord.AphdXDdAuditId = _CMData._PVHeaderData.PVHeader.AphdXDdAuditId
                tmpPVHeaderRecord.AphdXDdAuditTime = _CMData._PVHeaderData.PVHeader.AphdXDdAuditTime
                tmpPVHeaderRecord.AphdXDdStatus = _CMData._PVHeaderData.PVHeader.AphdXDdStatus
            End If
            ' Reserved fields are filled with fixed-width spaces (8 and 49) to keep the serialized
            ' record's fields filled.
            tmpPVHeaderRecord.AphdRfuFlags = Space(8)
            tmpPVHeaderRecord.AphdRfu = Space(49)      ' spaces

            ' Account Lines - AP.APDT
            ' Credit Memo Detail Information
            RecordCount = 0
            ' Both arrays get one slot per real row. One chunk slot per row is the most the
            ' chunking below can use when each chunk holds at least one record.
            ReDim tmpPVDetailRecord(qgCM.RowCount - RowAdjustment)
            Dim tmpSize As Integer
            Dim ChunkSize As Integer
            Dim RecordsPerChunk As Integer
            Dim ChunkCount As Integer
            tmpSize = GLDSYS.D_AP_DETAIL.GetSize(_MySocketProxy.ServerDataType)
            ' Records are grouped into chunks of at most 8000 characters. Example: a record size
            ' of 300 gives 8000/300 = 26.67, floored to 26 records, so ChunkSize is 7800.
            RecordsPerChunk = CInt(Math.Floor(CDec(8000 / tmpSize)))
            ChunkSize = tmpSize * RecordsPerChunk
            ChunkCount = 0
            ReDim tmpData(qgCM.RowCount - RowAdjustment)
            tmpData(ChunkCount) = ""

            For iDetailRec As Integer = 0 To qgCM.RowCount - RowAdjustment
                tmpPVDetailRecord(iDetailRec) = New GLDSYS.D_AP_DETAIL(Nothing)
                tmpPVDetailRecord(iDetailRec).ApdtRefDist = TELTANORClass.UserDiNo
                tmpPVDetailRecord(iDetailRec).ApdtRefYear = TELTANORClass.UserYear
                tmpPVDetailRecord(iDetailRec).ApdtRefType = "CM"

                ' The number is left unset when autonumbering is on, and any exception while
                ' setting it is ignored, unlike the header, which aborts.
                If _AutonumberOn = False Then
                    Try
                        tmpPVDetailRecord(iDetailRec).ApdtNo = qtbInvoiceNo.Text.PadLeft(6, "0"c)
                    Catch ex As Exception
                        'No number available
                    End Try

                End If
                tmpPVDetailRecord(iDetailRec).ApdtDist = TELTANORClass.UserDiNo
                tmpPVDetailRecord(iDetailRec).ApdtYear = TELTANORClass.UserYear
                tmpPVDetailRecord(iDetailRec).ApdtType = "CM"

                tmpPVDetailRecord(iDetailRec).ApdtDiNo = TELTANORClass.UserDiNo
                tmpPVDetailRecord(iDetailRec).ApdtYrNo = TELTANORClass.UserYear
                tmpPVDetailRecord(iDetailRec).ApdtViDi = TELTANORClass.UserDiNo

                Try
                    tmpPVDetailRecord(iDetailRec).ApdtViVe = VendorNumber
                Catch ex As Exception
                    tmpPVDetailRecord(iDetailRec).ApdtViVe = "00"
                End Try

                tmpPVDetailRecord(iDetailRec).ApdtViInv = qtbDescription.Text
                ' Sequence numbers are 1-based and follow grid row order.
                tmpPVDetailRecord(iDetailRec).ApdtSeqNo = iDetailRec + 1
                If Mode = DATA_FORM_MODE.ADD_MODE Then
                    tmpPVDetailRecord(iDetailRec).ApdtDatePaid = #12/31/1899#
                End If
                ' The warrant number is set only when updating, and a blank stored warrant becomes
                ' "00000000".
                If _mode = DATA_FORM_MODE.UPDATE_MODE Then
                    If BlankStringValue(_CMData.strWarrentNo) Then
                        tmpPVDetailRecord(iDetailRec).ApdtWrNo = "00000000"
                    Else
                        tmpPVDetailRecord(iDetailRec).ApdtWrNo = _CMData.strWarrentNo
                    End If
                End If
                Try

                    qacAccount.FormattedText = qgCM.GetCellValue(qgCM.Columns("colAcctNumber").Index, iDetailRec)
                    tmpPVDetailRecord(iDetailRec).ApdtAcctclass = qacAccount.ClipText
                    tmpPVDetailRecord(iDetailRec).ApdtAmount = CDec(qgCM.GetCellValue(qgCM.Columns("colPayment").Index, iDetailRec))
                    tmpPVDetailRecord(iDetailRec).ApdtAddtlDesc = CStr(qgCM.GetCellValue(qgCM.Columns("colDescription").Index, iDetailRec))
                    tmpPVDetailRecord(iDetailRec).ApdtCustomerAcct = Strings.Space(30)

                    ' An empty or DBNull 1099 cell defaults to "N".
                    If qgCM.GetCellValue(qgCM.Columns("col1099").Index, iDetailRec) Is DBNull.Value OrElse String.IsNullOrEmpty(CStr(qgCM.GetCellValue(qgCM.Columns("col1099").Index, iDetailRec))) Then
                        tmpPVDetailRecord(iDetailRec).Apdt1099 = "N"
                    Else
                        tmpPVDetailRecord(iDetailRec).Apdt1099 = CStr(qgCM.GetCellValue(qgCM.Columns("col1099").Index, iDetailRec))
                    End If

                    ' A line marked for 1099 on a vendor whose flag is not "Y" asks for an
                    ' override. Answering No abandons the whole save before anything is sent.
                    If tmpPVDetailRecord(iDetailRec).Apdt1099 <> "N" Then
                        If CurrVendorRecord.Value.Ve1099Flag <> "Y" Then
                            Dim retVal As MsgBoxResult = MsgBox("Vendor NOT set up for 1099s." + vbCrLf + "Override Vendor?", vbQuestion + vbYesNo, "1099 not set up")
                            If retVal = vbNo Then
                                DisplayStatus("Vendor NOT set up for 1099s.")
                                Exit Sub
                            End If
                        End If
                    End If

                    ' The use-tax flag is the first character of the use-tax cell, or a space when
                    ' the cell is DBNull.
                    If qgCM.GetCellValue(qgCM.Columns("colUseTax").Index, iDetailRec) Is DBNull.Value Then
                        tmpPVDetailRecord(iDetailRec).ApdtUFlag = " "
                    Else
                        tmpPVDetailRecord(iDetailRec).ApdtUFlag = VB.Left(CStr(qgCM.GetCellValue(qgCM.Columns("colUseTax").Index, iDetailRec)), 1)
                    End If
                Catch ex As Exception
                    Console.WriteLine("frmCMInfo.cmdSaveCMInfotmpPVInfoDetailRecord(" + RecordCount.ToString + ": " + ex.Message)
                End Try
                ' A missing use-tax amount is an error only when the flag is "Y": the user is told
                ' the 1-based line number, focus moves to that cell and the save stops. Otherwise
                ' the amount becomes 0.
                If qgCM.GetCellValue(qgCM.Columns("colUseTaxAmt").Index, iDetailRec).Equals(DBNull.Value) Then
                    If tmpPVDetailRecord(iDetailRec).ApdtUFlag = "Y" Then
                        MsgBox("UseTax value needed on line " + CStr(iDetailRec + 1), MsgBoxStyle.Exclamation, "Save")
                        DisplayStatus("UseTax value needed on line " + CStr(iDetailRec + 1))
                        qgCM.Focus()

                        While qgCM.SelectedCells IsNot Nothing AndAlso qgCM.SelectedCells.Count > 0
                            qgCM.SelectedCells(0).Selected = False
                        End While

                        qgCM.Rows(iDetailRec).Cells("colUseTaxAmt").Selected = True
                        qgCM.CurrentCell = qgCM.Rows(iDetailRec).Cells("colUseTaxAmt")
                        qgCM.BeginEdit(True) 'Start editing
                        Exit Sub
                    End If
                    tmpPVDetailRecord(iDetailRec).ApdtUAmount = 0.0
                Else
                    Try

                        ' A non-numeric or Nothing amount, or one that fails conversion, is stored
                        ' as 0 rather than stopping the save.
                        If Not qgCM.GetCellValue(qgCM.Columns("colUseTaxAmt").Index, iDetailRec) Is Nothing AndAlso IsNumeric(CStr(qgCM.GetCellValue(qgCM.Columns("colUseTaxAmt").Index, iDetailRec))) Then
                            tmpPVDetailRecord(iDetailRec).ApdtUAmount = CDec(qgCM.GetCellValue(qgCM.Columns("colUseTaxAmt").Index, iDetailRec))
                        Else
                            tmpPVDetailRecord(iDetailRec).ApdtUAmount = 0.0
                        End If
                    Catch ex As Exception
                        tmpPVDetailRecord(iDetailRec).ApdtUAmount = 0.0
                    End Try
                End If

                ' Each line carries the override flag as "Y" or a space. The header command
                ' carries it as a trailing "Y" or "N".
                If _IsOverrideMode Then
                    tmpPVDetailRecord(iDetailRec).ApdtOverrideTrans = "Y"
                Else
                    tmpPVDetailRecord(iDetailRec).ApdtOverrideTrans = " "
                End If

                tmpPVDetailRecord(iDetailRec).ApdtRfuFlags = Space(6)

                ' The rate is 0 when the cell is DBNull or starts with "N". Otherwise it is parsed
                ' from the cell's last 5 characters: text ending in "6.250" gives 6.25. A parse
                ' failure also gives 0.
                Try
                    If qgCM.GetCellValue(qgCM.Columns("colUseTax").Index, iDetailRec) Is DBNull.Value Then
                        tmpPVDetailRecord(iDetailRec).ApdtUTrate = 0.0
                    Else
                        If Mid(CStr(qgCM.GetCellValue(qgCM.Columns("colUseTax").Index, iDetailRec)), 1, 1) = "N" Then
                            tmpPVDetailRecord(iDetailRec).ApdtUTrate = 0.0
                        Else
                            tmpPVDetailRecord(iDetailRec).ApdtUTrate = CDec(VB.Right(CStr(qgCM.GetCellValue(qgCM.Columns("colUseTax").Index, iDetailRec)), 5))
                        End If
                    End If

                Catch ex As Exception
                    tmpPVDetailRecord(iDetailRec).ApdtUTrate = 0.0
                End Try
                ' compute UseTax amount - This value isn't really useful (or correct as it turns out), but
                ' it does protect the database from bad values.
                ComputeUTax(tmpPVDetailRecord(iDetailRec))
                ' The reserved field is space-filled before serialization, like the header's.
                tmpPVDetailRecord(iDetailRec).ApdtRfu = Space(50)
                ' Now, move the record to the buffer

                tmpData(ChunkCount) += tmpPVDetailRecord(iDetailRec).AsString(_MySocketProxy.ServerDataType)
                ' Records are appended to the current chunk, and a new chunk starts once it
                ' reaches ChunkSize. Example with 26 per chunk: 30 lines give chunk 0 with 26
                ' records and chunk 1 with 4. Unused or empty slots are skipped when sending.
                If tmpData(ChunkCount).Length >= ChunkSize Then
                    ChunkCount += 1
                    tmpData(ChunkCount) = ""
                End If

            Next

            ' Only one server call runs at a time. If another is active, this either abandons the
            ' save or pumps messages until the flag clears, then claims the flag itself.
            If __ServerCallInProgress Then
                If DontWaitForServer Then
                    Exit Sub
                End If
                ServerCallInProgressLogger(ServerCommand + " waiting for an in-progress server call to complete", False, True)
                While __ServerCallInProgress
                    Application.DoEvents()
                End While
                ServerCallInProgressLogger(ServerCommand + " is OK to continue", False, True)
            End If
            __ServerCallInProgress = True
            ServerCallInProgressLogger(ServerCommand, True, False)
            ' Queue a call to the server

            'clean up any lingering data
            _SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
            ' Handlers are removed before being added, so each is subscribed exactly once however
            ' many times this method runs. _IsProcessing is set before any command is sent, so the
            ' wait loop below cannot finish before the response.
            _SCB.ResetRecords()
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessCMInfo
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
            AddHandler _SCB.NotifyReceiveComplete, AddressOf ProcessCMInfo
            AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
            _IsProcessing = True


            'NOTE: Send command is starting here.
            serverTaskInfo = New TELTANORDataStructures.ServerTaskInfo("GLD", "AP", "GENERAL")
            ' Header
            If Mode = DATA_FORM_MODE.UPDATE_MODE Then
                ' The header goes first. The second code selects update (03) or add (02), the
                ' third code marks the part: 01 header, 02 account lines, 03 end marker.
                _MySocketProxy.SendCommand(serverTaskInfo, New TELTANORDataStructures.ServerCommandInfo(serverTaskInfo, "06", "03", "01", "N", tmpPVHeaderRecord.AsString(_MySocketProxy.ServerDataType) + " " + IIf(_IsOverrideMode, "Y", "N")))
            Else
                _MySocketProxy.SendCommand(serverTaskInfo, New TELTANORDataStructures.ServerCommandInfo(serverTaskInfo, "06", "02", "01", "N", tmpPVHeaderRecord.AsString(_MySocketProxy.ServerDataType) + " " + IIf(_IsOverrideMode, "Y", "N")))
            End If

            ' Account Lines
            For index As Integer = 0 To tmpData.Length - 1
                If Not String.IsNullOrEmpty(tmpData(index)) Then


                    Dim sCmd As TELTANORDataStructures.ServerCommandInfo

                    If Mode = DATA_FORM_MODE.UPDATE_MODE Then
                        sCmd = New TELTANORDataStructures.ServerCommandInfo(serverTaskInfo, "06", "03", "02", "N", (tmpData(index)))
                    Else
                        sCmd = New TELTANORDataStructures.ServerCommandInfo(serverTaskInfo, "06", "02", "02", "N", (tmpData(index)))
                    End If
                    ' NumberOfRecords is the chunk length divided by the record size. Example: a
                    ' 7800-character chunk with size 300 gives "26".
                    sCmd.RecordSize = tmpSize.ToString
                    sCmd.NumberOfRecords = ((tmpData(index).Length / tmpSize)).ToString
                    _MySocketProxy.SendCommand(serverTaskInfo, sCmd)
                End If
            Next

            ' End of Data
            If Mode = DATA_FORM_MODE.UPDATE_MODE Then
                _MySocketProxy.SendCommand(serverTaskInfo, New TELTANORDataStructures.ServerCommandInfo(serverTaskInfo, "06", "03", "03", "N", "End of Data"))
            Else
                _MySocketProxy.SendCommand(serverTaskInfo, New TELTANORDataStructures.ServerCommandInfo(serverTaskInfo, "06", "02", "03", "N", "End of Data"))
            End If

            ' The method blocks here, keeping the UI alive, until _IsProcessing is set False
            ' outside this method.
            While _IsProcessing
                System.Windows.Forms.Application.DoEvents()
            End While

        Catch ex As Exception
            ' Any exception in the validation or send steps aborts with this message. The Finally
            ' block then releases the server-call flag and logs completion.
            DisplayStatus("The record was not saved: " & ex.Message)
            Exit Sub
        Finally
            __ServerCallInProgress = False
            ServerCallInProgressLogger(ServerCommand, False, False)
        End Try

        ' lngReturnStat is not assigned in this method. It is read as the server's result, with
        ' "03" treated as accepted.
        If lngReturnStat <> "03" Then
            ' If the update was rejected, there is no sense in leaving before the user
            ' can make the necessary corrections.
            strSaveOption = "Stay"

        Else
            ' Update was accepted - un-dirty the data now
            ClearDirtyFlag()
        End If

        ' An accepted update returns to lookup mode unless the user chose "Return". For an add,
        ' every option other than "Return" reaches the next branch.
        If Mode = DATA_FORM_MODE.UPDATE_MODE Then
            If lngReturnStat = "03" AndAlso strSaveOption <> "Return" Then
                Mode = DATA_FORM_MODE.LOOKUP_MODE
            End If
        Else
            If strSaveOption <> "Return" Then
                Try
                    ' The built records are copied into _CMData so the form shows what was sent.
                    ' Details are replaced only when the first line has an account class, and
                    ' exceptions here are ignored.
                    _CMData._PVHeaderData.PVHeader = tmpPVHeaderRecord
                    If Not tmpPVDetailRecord Is Nothing AndAlso tmpPVDetailRecord.Length > 0 AndAlso Not tmpPVDetailRecord(0).ApdtAcctclass Is Nothing Then
                        ReDim _CMData._PVDetailData(tmpPVDetailRecord.Length - 1)
                        For index As Integer = 0 To tmpPVDetailRecord.Length - 1
                            _CMData._PVDetailData(index).PVDetail = tmpPVDetailRecord(index)
                        Next
                    End If


                Catch ex As Exception

                End Try
                Mode = DATA_FORM_MODE.LOOKUP_MODE
                cmdPaymentInformation(_mode)
                ' _LastAddedTnxNumber was cleared at the start, so a numeric value here can only
                ' come from processing during this save. It is then shown and optionally appended
                ' to the search grid.
                If Microsoft.VisualBasic.IsNumeric(_LastAddedTnxNumber) Then
                    Try
                        qtbInvoiceNo.Text = _LastAddedTnxNumber

                        If _PrefAppendToGridCM Then
                            AppendToSearchResultsGrid(True)
                        End If
                    Catch ex As Exception

                    End Try

                End If
            ElseIf strSaveOption = "Return" Then
                If Microsoft.VisualBasic.IsNumeric(_LastAddedTnxNumber) Then
                    If _PrefAppendToGridCM Then
                        AppendToSearchResultsGrid(False)
                    End If
                End If
            End If
        End If


        ' With _AppendAddedCM set, no new search is needed. Otherwise the main form's delete
        ' handler is invoked with searchAfterDelete False. The flag is reset so it applies to this
        ' save only.
        If _CMData._AppendAddedCM Then
            _NeedASearch = False
            _mainForm.searchAfterDelete = False
        Else
            _mainForm.searchAfterDelete = True
            _NeedASearch = True

            _mainForm.searchAfterDelete = False
            _mainForm.CMDeleteButton()
        End If

        _CMData._AppendAddedCM = False

        If strSaveOption = "Stay" Then Me.BringToFront()

        ' The dirty flag is cleared again after the mode changes and data copies above.
        If lngReturnStat = "03" Then
            ClearDirtyFlag()
        End If

    End Sub

#End Region

End Class
