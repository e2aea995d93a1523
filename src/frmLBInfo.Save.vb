' Validates the liability entry on this form and, when every check passes, sends it to the server
' as three kinds of command: one header record, then batches of detail records built from the grid
' rows, then an end-of-data marker. Add and update use different command codes. The shared
' __ServerCallInProgress flag keeps saves from overlapping; it is cleared in Finally. After
' sending, the method pumps the message loop until _IsProcessing turns False, then changes the
' form's mode and the main form's state according to the save option.
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.GUI.ControlHelpers
Imports TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures
Imports TELTANORSystem.QSSNETPOReqLookup
Imports TELTANORSystem.Databases.GLDSYS
Imports VENDOR
Imports CONTROL
Imports TELTANORSystem.DataTypeConversions
Imports TELTANORSystem.TELTANORShared
Partial Public Class frmLBInfo
    Inherits System.Windows.Forms.Form


#Region " Declarations"

#End Region


#Region " Save LBInfo Routine"

    ''' <summary>
    ''' SaveOption is copied into strSaveOption; after the save, "Stay" brings the form to the front
    ''' and "Return" skips the payment-information step when adding. Any check that fails shows a
    ''' status message and leaves before anything is sent.
    ''' </summary>
    Private Sub cmdSaveLBInfo(ByVal SaveOption As String)

        Dim objD_AP_Header As New D_AP_HEADER(Nothing)
        Dim objD_AP_Detail() As D_AP_DETAIL
        Dim strXMLSend As String = ""
        Dim lngProcessCounter As Integer
        Dim strCurrentMethod As String
        strCurrentMethod = "frmLBInfo.cmdSaveLBInfo GLD.AP.GENERAL.05.03.01"

        If Mode <> DATA_FORM_MODE.UpdateRecord Then
            strCurrentMethod = "frmLBInfo.cmdSaveLBInfo GLD.AP.GENERAL.05.02.01"
        End If

        If _PrefAppendToGridLB = True Then
            _NeedASearch = True
        End If
        _SSManager.clearStatusMessage()

        ' Commits the pending grid edit and moves to the first row so the values read below
        ' include the user's last change.
        qgLB.EndEdit()
        qgLB.GotoCell(0 _
                      , 1, True)
        'STOP SAVE IF NO INVOICE DATE
        If modGlobal.isZeroDate(qdpInvoiceDate.DateOnScreen) Then
            DisplayStatus("Please enter the Invoice date")

            Exit Sub
        End If

        'Set Reuse Values:
        Dim strBatchDescription As String = ""
        ' GetBatchNumber returns the batch number and fills strBatchDescription by reference.
        ' Reuse values are stored before the remaining checks, so they are kept even when the save
        ' is rejected later.
        Dim strBatchNumber As String = GetBatchNumber(qcbBatchNumber, strBatchDescription)
        SetReuseValues(strBatchNumber, qtbDescription.Text, qdpInvoiceDate.DateOnScreen, strBatchDescription)

        'SET LIBS SAVE FOR THE VENDOR RECORDS INFO
        If CurrVendorRecord Is Nothing Then
            ' This check must come before the checks below, which all read CurrVendorRecord.Value.
            DisplayStatus("An active vendor must be used")
            Exit Sub
        End If

        If CurrVendorRecord.Value.Deleted = "Y" Then
            DisplayStatus(CurrVendorRecord.Value.No & " is not an active Vendor")
            Exit Sub
        End If

        ' Prevent revolving vendors from being used
        If CurrVendorRecord.Value.VendorType = "RC" Then
            DisplayStatus("Revolving Cash Vendors cannot be used!")
            Exit Sub
        End If


        ' This reads the vendor record on UcVendorDisplay1, not the form's CurrVendorRecord. A
        ' vendor flagged for 1099 needs no check. Otherwise only row 0 is examined: a non-blank
        ' 1099 value other than "N" asks whether to override, and answering No stops the save.
        If UcVendorDisplay1.CurrVendorRecord.Value.Ve1099Flag = "Y" Then
        ElseIf Not qgLB.GetCellValue(qgLB.Columns("col1099").Index, 0) Is DBNull.Value Then
            If Trim(qgLB.GetCellValue(qgLB.Columns("col1099").Index, 0).ToString) <> "" Then
                If qgLB.GetCellValue(qgLB.Columns("col1099").Index, 0).ToString <> "N" Then
                    If MsgBox("Vendor NOT set up for 1099s." & vbCrLf & _
                              "Override Vendor?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, _
                              "1099 not set up") = MsgBoxResult.No Then
                        DisplayStatus("Vendor NOT set up for 1099s.")
                        Exit Sub
                    End If
                End If
            End If
        End If
        'Alert the user if a batch has not yet been selected...
        If _BatchData.booEnvironmentSet = True Then
            If qcbBatchNumber.Visible = True Then
                If BlankStringValue(qcbBatchNumber.Text) = True Then
                    DisplayStatus("Batch number cannot be blank")
                    Exit Sub
                End If
                Dim msg As String = ""
                If IsXBatchAndDueDateIsOk(qcbBatchNumber, qdpPaymentDue.DateOnScreen, msg) = False Then
                    DisplayStatus(msg)
                    modGlobal.FocusDate(qdpPaymentDue)
                    Exit Sub
                End If
            Else
                If BlankStringValue(qtbBatchNumber.Text) = True Then
                    DisplayStatus("Batch number cannot be blank")
                    Exit Sub
                End If
            End If
        End If

        ' Validate the account data

        If ValidateAccounts() = False Then
            ' On an account failure, focus goes to the account column of the first row when the
            ' grid can be edited; either way the save stops.
            If ((qgLB.RowCount > 0) AndAlso qgLB.Editable) Then
                qgLB.GotoCell(0, qgLB.Columns("colAcctNumber").Index, True)
                Exit Sub
            Else
                Exit Sub
            End If
        End If

        ' The liability number is checked only with autonumbering off. Because of the padding, "0"
        ' becomes "000000" and is rejected as zero. A non-numeric entry such as "12A" fails
        ' IsNumeric.
        If _AutonumberOn = False Then
            If BlankStringValue(qtbPayvoucher.Text) = True Then
                DisplayStatus("Liability number cannot be blank")
                Exit Sub

            ElseIf qtbPayvoucher.Text.PadLeft(6, "0"c) = "000000" Then
                DisplayStatus("Liability number cannot be zero")
                Exit Sub
            End If

            If Not IsNumeric(qtbPayvoucher.Text) Then
                DisplayStatus("Invalid Liability number")
                Exit Sub
            Else
                Try
                    objD_AP_Header.AphdNo = qtbPayvoucher.Text.PadLeft(6, "0"c)
                Catch ex As Exception

                    DisplayStatus("Invalid Liability number")
                    Exit Sub
                End Try
            End If
        End If

        'FORCE USER TO ENTER A VALID LIBS VENDOR
        If Not CBool(VendorValid) Then
            DisplayStatus("Must have a valid vendor")
            Exit Sub
        End If

        ' With AllowAddNew the grid carries an extra new-entry row, so CheckValue 2 excludes it
        ' from the counts and loops. For example, 4 rows give data rows 0 to 2; RowCount 1 (only
        ' the new-entry row) means there are no lines.
        Dim CheckValue As Integer
        If qgLB.AllowAddNew Then
            CheckValue = 2
        Else
            CheckValue = 1
        End If

        If qgLB.RowCount = (CheckValue - 1) Then
            DisplayStatus("You have no valid account lines")
            Exit Sub
        End If

        'Make sure the user was not trying to apply a a payment to a vendor without putting in any ACCOUNT lines
        If qgLB.GetCellValue(1, 0) Is DBNull.Value Then
            DisplayStatus("Invalid account line")
            Exit Sub
        ElseIf String.IsNullOrEmpty(CStr(qgLB.GetCellValue(1, 0))) Then
            DisplayStatus("Invalid account line")
            Exit Sub
        ElseIf String.IsNullOrEmpty(qgLB.GetCellValue(1, 0).ToString.Replace("-", "").Trim) Then
            DisplayStatus("Invalid account line")
            Exit Sub
        ElseIf qgLB.GetCellValue(1, 0).ToString.Replace("-", "").Replace(" ", "").Length < _
            objDistrict.AcctclassLen Then
            DisplayStatus("Invalid account line")
            Exit Sub
        Else
            Dim s As String = CStr(qgLB.GetCellValue(1, 0))
        End If

        ' Only the first row's payment is checked here: it must be present, numeric and greater
        ' than 0.
        If qgLB.GetCellValue(qgLB.Columns("colPayment").Index, 0) Is DBNull.Value Then
            DisplayStatus("Invalid payment")
            Exit Sub
        ElseIf Not IsNumeric(qgLB.GetCellValue(qgLB.Columns("colPayment").Index, 0).ToString) Then
            DisplayStatus("Invalid payment")
            Exit Sub
        Else
            If CDbl(qgLB.GetCellValue(qgLB.Columns("colPayment").Index, 0)) <= 0 Then
                DisplayStatus("Payment amount must be greater than 0")
                Exit Sub
            End If
        End If

        'Check for duplicate Invoice
        If CancelSaveBecauseDuplicateInvoice() = True Then
            Exit Sub
            'PROCEED WITH SAVE IF USER WANTED TO PROCEED ANYWAY
        End If

        ' validate the Discount Rate that must be between 0 and 100 
        If (BlankStringValue(qtbDiscount.Text) = False And IsNumeric(qtbDiscount.Text)) Then
            If (CDbl(qtbDiscount.Text) > 100) Then
                MessageBox.Show("Discount Rate can not be greater than 100", "", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, "OK", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0)
                qtbDiscount.Focus()
                Exit Sub
            End If

            If (CDbl(qtbDiscount.Text) < 0) Then
                MessageBox.Show("Discount Rate can not be less than 0", "", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, "OK", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0)
                qtbDiscount.Focus()
                Exit Sub
            End If

        End If

        ' Before anything is sent, every data row whose use tax flag starts with "Y" must have a
        ' use tax amount; the message gives the 1-based line number.
        For intRowCount As Integer = 0 To (qgLB.RowCount - CheckValue)
            If Not qgLB.GetCellValue(qgLB.Columns("colUseTax").Index, intRowCount) Is DBNull.Value AndAlso _
               Microsoft.VisualBasic.Left(CStr(qgLB.GetCellValue(qgLB.Columns("colUseTax").Index, intRowCount)), 1) = "Y" AndAlso _
               qgLB.GetCellValue(qgLB.Columns("colUseTaxAmt").Index, intRowCount).Equals(DBNull.Value) Then
                MsgBox("UseTax value needed on line " & (intRowCount + 1).ToString, MsgBoxStyle.Exclamation, "Save")
                Exit Sub
            End If
        Next

        'save the original batch index
        qgLB.EndEdit()
        ' The original batch index, vendor address and save option are kept in fields for use
        ' after the server exchange.
        lngOrigBatchIdx = qcbBatchNumber.SelectedIndex
        _SaveVendorAddr = VendorAddress

        strSaveOption = SaveOption

        If __ServerCallInProgress Then
            ' While another server call runs, the save either stops at once without a message (also
            ' when this form's own save is the one waiting) or pumps the UI message loop until that
            ' call ends.
            If modGlobal.DontWaitForServer OrElse _IsProcessing Then Exit Sub
            ServerCallInProgressLogger(strCurrentMethod & " waiting for an in-progress server call to complete", False, True)
            While __ServerCallInProgress
                Application.DoEvents()
            End While
            ServerCallInProgressLogger(strCurrentMethod & " is OK to continue", False, True)
        End If

        ' Marks a server call as running so other saves wait or leave; Finally clears it whether
        ' or not the send succeeds.
        __ServerCallInProgress = True
        ServerCallInProgressLogger(strCurrentMethod, True, False)
        Try
            ' The callback is switched to record caching and reset before the header goes out.
            ' Replies are handled by ProcessLBInfo, and timeouts by HandleTimeout.
            _SCB.Caching = _
                MySocketCallBack.CACHING_MODE.CACHE_RECORDS
            _SCB.ResetRecords()

            AddHandler _SCB.NotifyReceiveComplete, _
                New MySocketCallBack.NotifyReceiveCompleteEventHandler(AddressOf ProcessLBInfo)

            AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

            ' Stays True until cleared outside this method; the loop before Catch waits for that.
            _IsProcessing = True

            objD_AP_Header.AphdRefDist = UserDiNo
            objD_AP_Header.AphdRefYear = UserYear
            objD_AP_Header.AphdRefType = "LB"
            If (_AutonumberOn <> True) Then
                ' The number is zero-padded to six digits, so 42 becomes "000042". With
                ' autonumbering on, the number is set only when the text is numeric; otherwise
                ' AphdNo is not assigned here.
                objD_AP_Header.AphdNo = String.Format("{0:000000}", CType(qtbPayvoucher.Text, Integer))

            Else
                If IsNumeric(qtbPayvoucher.Text) Then
                    objD_AP_Header.AphdNo = String.Format("{0:000000}", CType(qtbPayvoucher.Text, Integer))
                End If
            End If
            objD_AP_Header.AphdDist = UserDiNo
            objD_AP_Header.AphdYear = UserYear
            objD_AP_Header.AphdType = "LB"
            objD_AP_Header.AphdDiNo = UserDiNo
            objD_AP_Header.AphdYrNo = UserYear
            objD_AP_Header.AphdViDi = UserDiNo
            objD_AP_Header.AphdViVe = VendorNumber
            objD_AP_Header.AphdViInv = qtbDescription.Text
            If (IsNumeric(qtbDiscount.Text)) Then
                objD_AP_Header.AphdDiscountPct = (CDbl(qtbDiscount.Text))
            Else
                objD_AP_Header.AphdDiscountPct = 0.0
            End If


            ' The address number is formatted to two digits, so 3 becomes "03".
            objD_AP_Header.AphdVeAddrNo = String.Format("{0:00}", CInt(VendorAddress))
            objD_AP_Header.AphdDateEnt = __GlobalSoftwareDate

            If (Mode = DATA_FORM_MODE.AddRecord) Then
                ' New records get 12/31/1899 as the date-paid value; updates leave it unassigned.
                objD_AP_Header.AphdDatePaid = CDate("12/31/1899")
            End If
            objD_AP_Header.AphdInvDate = qdpInvoiceDate.DateOnScreen
            objD_AP_Header.AphdPaymentDueDate = qdpPaymentDue.DateOnScreen
            If _BatchData.booEnvironmentSet = True Then
                If qcbBatchNumber.Visible = False Then
                    ' The first four characters of the batch text are parsed as the batch number,
                    ' and the last 30 become the additional description. For example, "0012
                    ' Payroll" gives batch 12.
                    objD_AP_Header.AphdBatch = CInt(Microsoft.VisualBasic.Left(qtbBatchNumber.Text, 4))
                    objD_AP_Header.AphdAddtlDesc = Microsoft.VisualBasic.Right(qtbBatchNumber.Text, 30)
                Else
                    objD_AP_Header.AphdBatch = CInt(Microsoft.VisualBasic.Left(qcbBatchNumber.Text, 4))
                    objD_AP_Header.AphdAddtlDesc = Microsoft.VisualBasic.Right(qcbBatchNumber.Text, 30)
                End If
            Else

                ' Without a batch environment, batch 0 and a fixed description are sent.
                objD_AP_Header.AphdBatch = 0
                objD_AP_Header.AphdAddtlDesc = "Batch Environment Not Set"
            End If

            objD_AP_Header.AphdHoldFlag = " "
            objD_AP_Header.AphdMileageFlag = " "
            objD_AP_Header.AphdRfuFlags = Space(8)
            objD_AP_Header.AphdLocalUse = ""
            objD_AP_Header.AphdAuditId = ""

            ' When an update keeps the loaded liability number, the audit date, id, time and
            ' status from the loaded header are carried over unchanged.
            If _mode = DATA_FORM_MODE.UpdateRecord AndAlso _LBData._PVHeaderData.PVHeader.AphdNo = objD_AP_Header.AphdNo Then
                objD_AP_Header.AphdXDdAuditDate = _LBData._PVHeaderData.PVHeader.AphdXDdAuditDate
                objD_AP_Header.AphdXDdAuditId = _LBData._PVHeaderData.PVHeader.AphdXDdAuditId
                objD_AP_Header.AphdXDdAuditTime = _LBData._PVHeaderData.PVHeader.AphdXDdAuditTime
                objD_AP_Header.AphdXDdStatus = _LBData._PVHeaderData.PVHeader.AphdXDdStatus
            End If
            objD_AP_Header.AphdRfu = Space(49)
            objD_AP_Header.AphdSeparateCheckFlag = " "

            Dim serverTask As New TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures.ServerTaskInfo("GLD", "AP", "GENERAL")
            If Mode = DATA_FORM_MODE.UpdateRecord Then
                ' The header string is followed by a space and a Y or N override flag. The command
                ' codes are 03 for update and 02 for add, with step 01 for the header.
                _MySocketProxy.SendCommand(serverTask, New ServerCommandInfo(serverTask, "05", "03", "01", "N", objD_AP_Header.AsString(_MySocketProxy.ServerDataType) & " " & CStr(IIf(_IsOverrideMode = True, "Y", "N"))))
            Else
                _MySocketProxy.SendCommand(serverTask, New ServerCommandInfo(serverTask, "05", "02", "01", "N", objD_AP_Header.AsString(_MySocketProxy.ServerDataType) & " " & CStr(IIf(_IsOverrideMode = True, "Y", "N"))))
            End If


            lngProcessCounter = 0

            ' Starts the detail array with one slot; it grows by one for each record in the
            ' current batch.
            ReDim Preserve objD_AP_Detail(lngProcessCounter)

            ' Each detail batch reports this per-record size along with its record count.
            Dim detailSize As Integer = D_AP_DETAIL.GetSize(_MySocketProxy.ServerDataType)

            For intRowCount As Integer = 0 To (qgLB.RowCount - CheckValue)


                ' A batch holds up to 28 records (counter 0 to 27). For 30 rows, rows 0 to 27 are
                ' built, row 28 triggers sending those 28 and is then rebuilt, and rows 28 and 29
                ' go in the final send after the loop.
                If lngProcessCounter <= 27 Then        ' determined by trial and error

                    ReDim Preserve objD_AP_Detail(lngProcessCounter)
                    objD_AP_Detail(lngProcessCounter) = New D_AP_DETAIL(Nothing)
                    objD_AP_Detail(lngProcessCounter).ApdtRefDist = UserDiNo
                    objD_AP_Detail(lngProcessCounter).ApdtRefYear = UserYear

                    objD_AP_Detail(lngProcessCounter).ApdtRefType = "LB"
                    ' The detail number is set only with autonumbering off, the same rule used for
                    ' the header.
                    If (_AutonumberOn <> True) Then
                        objD_AP_Detail(lngProcessCounter).ApdtNo = String.Format("{0:000000}", CType(qtbPayvoucher.Text, Integer))
                    End If
                    objD_AP_Detail(lngProcessCounter).ApdtDist = UserDiNo

                    objD_AP_Detail(lngProcessCounter).ApdtYear = UserYear
                    objD_AP_Detail(lngProcessCounter).ApdtType = "LB"
                    objD_AP_Detail(lngProcessCounter).ApdtDiNo = UserDiNo

                    objD_AP_Detail(lngProcessCounter).ApdtYrNo = UserYear
                    objD_AP_Detail(lngProcessCounter).ApdtViDi = UserDiNo

                    ' The vendor number is zero-padded to six digits in the detail, while the
                    ' header stores VendorNumber as is.
                    objD_AP_Detail(lngProcessCounter).ApdtViVe = String.Format("{0:000000}", CInt(VendorNumber))
                    objD_AP_Detail(lngProcessCounter).ApdtViInv = qtbDescription.Text

                    ' Sequence numbers come from the grid row index, so they stay 1-based and
                    ' continuous across batches.
                    objD_AP_Detail(lngProcessCounter).ApdtSeqNo = intRowCount + 1

                    If Mode = DATA_FORM_MODE.AddRecord Then
                        objD_AP_Detail(lngProcessCounter).ApdtDatePaid = CDate("12/31/1899")
                    End If
                    If Mode = DATA_FORM_MODE.UpdateRecord Then
                        ' In update mode a blank warrant number is sent as eight zeros; add mode
                        ' leaves it unassigned.
                        If BlankStringValue(_LBData.strWarrentNo) Then
                            objD_AP_Detail(lngProcessCounter).ApdtWrNo = "00000000"
                        Else
                            objD_AP_Detail(lngProcessCounter).ApdtWrNo = _LBData.strWarrentNo
                        End If

                    End If
                    ' The grid's account text goes through the qacAccount control, and that
                    ' control's ClipText is stored as the account class.
                    qacAccount.FormattedText = CStr(qgLB.GetCellValue(qgLB.Columns("colAcctNumber").Index, intRowCount))
                    objD_AP_Detail(lngProcessCounter).ApdtAcctclass = qacAccount.ClipText
                    objD_AP_Detail(lngProcessCounter).ApdtAmount = CDec(qgLB.GetCellValue(qgLB.Columns("colPayment").Index, intRowCount))

                    objD_AP_Detail(lngProcessCounter).ApdtAddtlDesc = CStr(qgLB.GetCellValue(qgLB.Columns("colDescription").Index, intRowCount))

                    objD_AP_Detail(lngProcessCounter).ApdtDiscountFlag = CStr(qgLB.GetCellValue(qgLB.Columns("colDiscount").Index, intRowCount))
                    objD_AP_Detail(lngProcessCounter).ApdtCustomerAcct = Space(30)
                    ' A null or empty 1099 cell is sent as "N"; any other value is sent unchanged.
                    If qgLB.GetCellValue(qgLB.Columns("col1099").Index, intRowCount) Is DBNull.Value OrElse
                       String.IsNullOrEmpty(CStr(qgLB.GetCellValue(qgLB.Columns("col1099").Index, intRowCount))) Then
                        objD_AP_Detail(lngProcessCounter).Apdt1099 = "N"
                    Else
                        objD_AP_Detail(lngProcessCounter).Apdt1099 = CStr(qgLB.GetCellValue(qgLB.Columns("col1099").Index, intRowCount))
                    End If

                    ' Only the first character of the use tax cell is kept as the flag.
                    objD_AP_Detail(lngProcessCounter).ApdtUFlag = Microsoft.VisualBasic.Left(CStr(qgLB.GetCellValue(qgLB.Columns("colUseTax").Index, intRowCount)), 1)

                    If qgLB.GetCellValue(qgLB.Columns("colUseTaxAmt").Index, intRowCount).Equals(DBNull.Value) Then
                        ' A missing use tax amount with flag Y is already caught before the
                        ' header is sent. Finally still clears
                        ' the server flag.
                        If objD_AP_Detail(lngProcessCounter).ApdtUFlag = "Y" Then
                            MsgBox("UseTax value needed on line " & (intRowCount + 1).ToString, MsgBoxStyle.Exclamation, "Save")
                            Exit Sub
                        End If
                        objD_AP_Detail(lngProcessCounter).ApdtUAmount = 0
                    Else
                        Try
                            ' An amount that cannot be converted is sent as 0, not rejected.
                            objD_AP_Detail(lngProcessCounter).ApdtUAmount = CDbl(qgLB.GetCellValue(qgLB.Columns("colUseTaxAmt").Index, intRowCount))
                        Catch ex As Exception
                            objD_AP_Detail(lngProcessCounter).ApdtUAmount = 0.0
                        End Try

                    End If
                    If (qgLB.GetCellValue(qgLB.Columns("colDiscount").Index, intRowCount) = False) Then
                        objD_AP_Detail(lngProcessCounter).ApdtDiscountFlag = "N"
                    Else
                        objD_AP_Detail(lngProcessCounter).ApdtDiscountFlag = "Y"

                    End If
                    If _IsOverrideMode = True Then
                        objD_AP_Detail(lngProcessCounter).ApdtOverrideTrans = "Y"
                    Else

                        objD_AP_Detail(lngProcessCounter).ApdtOverrideTrans = " "
                    End If
                    objD_AP_Detail(lngProcessCounter).ApdtRfuFlags = Space(6)
                    Try

                        ' A null cell or one starting with "N" means a rate of 0. Otherwise the
                        ' text from the fifth character on is parsed as the rate, and a parse
                        ' failure also gives 0.
                        If qgLB.GetCellValue(qgLB.Columns("colUseTax").Index, intRowCount) Is DBNull.Value OrElse (Mid(CStr(qgLB.GetCellValue(qgLB.Columns("colUseTax").Index, intRowCount)), 1, 1) = "N") Then

                            objD_AP_Detail(lngProcessCounter).ApdtUTrate = 0.0
                        Else
                            objD_AP_Detail(lngProcessCounter).ApdtUTrate = CDec(Mid(CStr(qgLB.GetCellValue(qgLB.Columns("colUseTax").Index, intRowCount)), 5))
                        End If
                    Catch ex As Exception
                        objD_AP_Detail(lngProcessCounter).ApdtUTrate = 0.0
                    End Try

                    ' Called only after the use tax flag, amount and rate are set on the record,
                    ' so ComputeUTax receives them filled in.
                    ComputeUTax(objD_AP_Detail(lngProcessCounter))

                    Try
                        ' Each line repeats the header discount rate, with 0 when the text does
                        ' not convert.
                        objD_AP_Detail(lngProcessCounter).ApdtDiscountPct = CDbl(qtbDiscount.Text)
                    Catch ex As Exception
                        objD_AP_Detail(lngProcessCounter).ApdtDiscountPct = 0
                    End Try

                    objD_AP_Detail(lngProcessCounter).ApdtRfu = Space(50)
                    objD_AP_Detail(lngProcessCounter).ApdtAuditId = ""


                    'Build the string
                    strXMLSend += objD_AP_Detail(lngProcessCounter).AsString(_MySocketProxy.ServerDataType)
                    lngProcessCounter = lngProcessCounter + 1

                Else

                    If strXMLSend.Length <= 7952 Then  ' determined by trial and error
                        'Send the XML STRING to the server

                        Dim ci As ServerCommandInfo
                        If Mode = DATA_FORM_MODE.UpdateRecord Then
                            ' Step 02 carries a batch of detail records; RecordSize and
                            ' NumberOfRecords let the server split the concatenated string.
                            ci = New ServerCommandInfo(serverTask, "05", "03", "02", "N", strXMLSend)
                        Else
                            ci = New ServerCommandInfo(serverTask, "05", "02", "02", "N", strXMLSend)
                        End If
                        ci.RecordSize = detailSize.ToString()
                        ci.NumberOfRecords = CStr(lngProcessCounter)
                        _MySocketProxy.SendCommand(serverTask, ci)

                        strXMLSend = ""
                        lngProcessCounter = 0
                        ' process this row again in the next batch
                        intRowCount = intRowCount - 1
                    End If
                End If
            Next

            ' Sends whatever the loop built after its last batch send, which is every record when
            ' there were 28 or fewer.
            If strXMLSend.Length > 0 Then
                ' Send the Data
                Dim ci As ServerCommandInfo
                If Mode = DATA_FORM_MODE.UpdateRecord Then
                    ci = New ServerCommandInfo(serverTask, "05", "03", "02", "N", strXMLSend)
                Else
                    ci = New ServerCommandInfo(serverTask, "05", "02", "02", "N", strXMLSend)
                End If
                ci.RecordSize = detailSize.ToString()
                ci.NumberOfRecords = CStr(lngProcessCounter)
                _MySocketProxy.SendCommand(serverTask, ci)
                strXMLSend = ""
            End If


            If Mode = DATA_FORM_MODE.UpdateRecord Then
                ' Step 03 with "End of Data" closes the sequence that the header command opened.
                _MySocketProxy.SendCommand(serverTask, New ServerCommandInfo(serverTask, "05", "03", "03", "N", "End of Data"))
            Else
                _MySocketProxy.SendCommand(serverTask, New ServerCommandInfo(serverTask, "05", "02", "03", "N", "End of Data"))
            End If
            ' The form is marked clean as soon as all commands are sent, before the reply arrives.
            _isDirty = False

            ' Pumps UI messages until _IsProcessing turns False; nothing in this method clears it.
            While _IsProcessing
                Application.DoEvents()
            End While
        Catch ex As Exception
            ' Any exception while building or sending stops here with its message, the mode is
            ' left unchanged, and Finally still clears the server-call flag.
            DisplayStatus("The record was not saved: " & ex.Message)
            Exit Sub
        Finally
            __ServerCallInProgress = False
            ServerCallInProgressLogger(strCurrentMethod, False, False)
        End Try
        ' A completed update returns the form to view-only. A completed add opens the payment
        ' information step unless the option was "Return".
        If Mode = DATA_FORM_MODE.UpdateRecord Then
            Mode = DATA_FORM_MODE.ViewOnly
        Else

            If strSaveOption <> "Return" Then
                cmdPaymentInformation(Mode)
            End If

        End If
        _mainForm.searchAfterDelete = True
        _mainForm.searchAfterDelete = False

        ' this is a hack to get it to refresh

        _mainForm.LBDeleteButton("")
        ' "Stay" brings the form to the front; otherwise the form closes only when it was already
        ' closing.
        If strSaveOption = "Stay" Then
            Me.BringToFront()
        ElseIf _FormIsClosing Then
            Me.Close()
        End If
    End Sub

#End Region

End Class
