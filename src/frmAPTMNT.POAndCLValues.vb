' Fills the payment form's header fields, batch display, vendor panel, account grid and warrant
' selector from the loaded transaction: SetPOValues reads the PO header and detail arrays in
' _APTMNTData, while SetCLValues reads CurrPayablesRecord and the payment list in
' CurrEMPaymentRecords. Both call ResetValues first to clear the shared controls. They then set
' the vendor number and call DisplayVendorData, which rebuilds the grid's use-tax choices. Each
' fill makes one budget-balance server call, whose results line up by position with the account
' numbers passed in. InvokeVendorSearch picks the vendor number by transaction type the same way
' DisplayVendorData does and returns whether the vendor display accepts it.
Imports TELTANORSystem.Databases
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORNetBase

Partial Public Class frmAPTMNT
    Inherits Form
    Implements IDataForm

    ''' <summary>
    ''' The order of steps matters here. The vendor number is set before DisplayVendorData and
    ''' before the discount is read from VendorDiscountPct, and GetBatchInfo runs before _BatchData
    ''' is read. Any exception outside the inner Try stops the remaining steps, leaves the form
    ''' partly filled and only writes the message to the console.
    ''' </summary>
    Private Sub SetPOValues()

        Try

            ResetValues()

            qtbTNXNo.Text = _APTMNTData._APTMNTPOHeaderData.APTMNTPOHeader.PohxNo

            ' The label shows the transaction type code followed by " #:", for example "PO #:".
            TeltanorLabel1.Text = _TnxType & " #:"

            qtbTXReqNo.Text = _APTMNTData._APTMNTPOHeaderData.APTMNTPOHeader.PohxReqNo

            ' The PO path reads no hold value, so the hold box is always shown unchecked.
            CheckTheHoldBox(False)

            ' The paid label is shown only when the value parses as a date and is not the zero
            ' date. Both other branches hide it, so a label left from an earlier record does not
            ' stay visible.
            If IsDate(_APTMNTData._APTMNTPOHeaderData.APTMNTPOHeader.PohxDatePaid) Then

                If Not isZeroDate(_APTMNTData._APTMNTPOHeaderData.APTMNTPOHeader.PohxDatePaid) Then

                    lblDatePaid.Visible = True

                    lblDatePaid.Text = "Date Paid: " & FormatTELTANORDateString(_APTMNTData._APTMNTPOHeaderData.APTMNTPOHeader.PohxDatePaid)

                Else

                    lblDatePaid.Visible = False

                End If

            Else

                lblDatePaid.Visible = False

            End If

            ' A zero date clears the picker rather than displaying that date.
            If Not isZeroDate(_APTMNTData._APTMNTPOHeaderData.APTMNTPOHeader.PohxDate) Then

                qdpInvoiceDate.Value = _APTMNTData._APTMNTPOHeaderData.APTMNTPOHeader.PohxDate

            Else

                qdpInvoiceDate.ClearDate()

            End If

            ' The batch comes from the colPayBatch cell of the selected PO payment row. A negative
            ' _currPaymentRow or a blank cell falls back to "0000".
            If _currPaymentRow >= 0 Then

                _BatchNumber = qgPOPaymentDetail.GetCellValue(qgPOPaymentDetail.Columns("colPayBatch").Index, _currPaymentRow).ToString

                If BlankStringValue(_BatchNumber) Then

                    _BatchNumber = "0000"

                End If

            Else

                _BatchNumber = "0000"

            End If
            ' GetBatchInfo fills _BatchData, which the next lines read for both the description
            ' and booEnvironmentSet.
            GetBatchInfo(_BatchNumber)

            _BatchDesc = _BatchData.strBatchDesc

            ' An empty description is shown as not found, for example "0000 not found".
            If _BatchDesc <> "" Then
                qtbBatchNumber.Text = _BatchNumber & " - " & _BatchData.strBatchDesc
            Else

                qtbBatchNumber.Text = _BatchNumber & " not found"

            End If

            qtbLocalUse.Text = ""

            ' This must come before DisplayVendorData, which checks IsVendorValid and reads
            ' CurrVendorRecord, and before the discount percentage is read below.
            UcVendorDisplay1.VendorNumber = _APTMNTData._APTMNTPOHeaderData.APTMNTPOHeader.PohxVeNo

            DisplayVendorData()

            ' The top pane is sized to end just below the vendor display plus the audit label's
            ' height. For example, Top 10, Height 120 and a label height of 15 give 145. The value
            ' is only assigned when it differs.
            If SplitContainer1.SplitterDistance <> (UcVendorDisplay1.Top + UcVendorDisplay1.Height + lblAuditInfo.Height) Then
                SplitContainer1.SplitterDistance = UcVendorDisplay1.Top + UcVendorDisplay1.Height + lblAuditInfo.Height
            End If

            qtbMileage.Text = ""

            qtbDescription.Text = _APTMNTData._APTMNTPOHeaderData.APTMNTPOHeader.PohxDesc

            qtbDiscount.Text = Format$(UcVendorDisplay1.VendorDiscountPct, STR_00)

            ' With a batch environment, open batches are loaded and Change is enabled only when at
            ' least one open batch exists, the form is in view mode and the application is
            ' writable. Without one, all three batch controls are hidden and lblBatchEnvironment
            ' is shown instead.
            If _BatchData.booEnvironmentSet Then

                Dim batchesLoaded = LoadOpenBatches()

                tsbChange.Enabled = qcbBatchNumber.Items.Count > 0 AndAlso Mode = DATA_FORM_MODE.VIEW_MODE AndAlso SystemSecurityManager.IsApplicationWritable()
            Else

                qcbBatchRefresh.Visible = False

                qcbBatchNumber.Visible = False
                qtbBatchNumber.Visible = False

            End If

            lblBatchEnvironment.Visible = Not _BatchData.booEnvironmentSet

            ' Change is narrowed further so the user must hold at least one move permission. The
            ' regular-to-regular permission counts only when the application is writable. Or does
            ' not short-circuit, so all three permission flags are evaluated.
            If tsbChange.Enabled Then

                tsbChange.Enabled = _APTMNTUserSec.allow_move_9xxx_to_regularAP Or _APTMNTUserSec.allow_move_held_transaction Or (_APTMNTUserSec.allow_move_regular_to_regularAP AndAlso SystemSecurityManager.IsApplicationWritable())

            End If

            Dim bdgtBal() As String

            ' Inside this inner Try, a failure in the balance or grid steps is logged, and the
            ' fill still goes on to the warrant selector.
            Try
                ' There is one slot per detail entry. If the detail array is Nothing, UBound
                ' throws and the inner Catch handles it.
                Dim acctNumbers(UBound(_APTMNTData._APTMNTPODetailData)) As String

                For i As Integer = 0 To UBound(_APTMNTData._APTMNTPODetailData)

                    acctNumbers(i) = _APTMNTData._APTMNTPODetailData(i).APTMNTPODetail.AcctNumber

                Next

                ' The returned strings line up with acctNumbers by position, so bdgtBal(i) is the
                ' balance for detail entry i.
                bdgtBal = GlobalServerCalls.BalanceAmt.GetBalance(_TnxType, TELTANORClass.UserDiNo, _CurrFY2, acctNumbers)

                qgPV.ClearGrid()


                qgPV.Visible = True

                ' The grid is bound to the dataset's "Table1". DataMember is set after DataSource
                ' so that it names a table in that source.
                _PVDetailBindingSource.DataSource = _APTMNTData.APTMNTInfoAsDataset


                _PVDetailBindingSource.DataMember = "Table1"

                qgPV.DataSource = _PVDetailBindingSource

                ' The account column header takes the district's account title and uses a
                ' fixed-width font.
                qgPV.Columns("colAcctNumber").HeaderText = objDistrict.AcctTitle.Trim

                qgPV.Columns("colAcctNumber").HeaderCell.Style.Font = New Font("Courier New", 9, FontStyle.Regular)

                qgPV.Columns("colAcctNumber").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                ' This is called only after the grid has been bound to the detail table.
                Populate1099Flags()

                ' A balance is written only for rows whose POAcctLine is set, and only when
                ' bdgtBal has a numeric entry at that index. For example, with three detail rows
                ' but two balances, row 2's balance cell is left untouched. Grid rows are assumed
                ' to follow the detail array order.
                If bdgtBal IsNot Nothing Then
                    For rowctr As Integer = 0 To UBound(_APTMNTData._APTMNTPODetailData)
                        If _APTMNTData._APTMNTPODetailData(rowctr).APTMNTPODetail.POAcctLine Is Nothing = False Then

                            If bdgtBal.Length > rowctr AndAlso IsNumeric(bdgtBal(rowctr)) Then

                                qgPV.SetCellValue(qgPV.Columns("colBdgBal").Index, rowctr, CDec(bdgtBal(rowctr)))

                            End If
                        End If
                    Next
                End If

            Catch ex As Exception
                Console.WriteLine(ex.Message)
            End Try

            ' ResetValues cleared the warrant combo, so after this add "00000000" is normally its
            ' only item, and index 0 selects it. The label then copies the combo's text.
            Dim strWarrant As String = "00000000"

            If qcbWarrantNo.Items.Contains(strWarrant) = False Then
                qcbWarrantNo.Items.Add(strWarrant)
            End If

            If qcbWarrantNo.Items.Count > 0 Then

                qcbWarrantNo.SelectedIndex = 0
            End If

            qlWarrantNo.Text = qcbWarrantNo.Text


        Catch ex As Exception
            Console.WriteLine(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' CurrPayablesRecord must be set, because reading .Value on Nothing throws and the outer Catch
    ''' ends the fill. Unlike the PO path, the account grid is unbound and filled cell by cell for
    ''' one row, and the payment grid is built from CurrEMPaymentRecords.
    ''' </summary>
    Private Sub SetCLValues()

        Dim strWarrant As String
        ' One-element arrays are used because a payable carries a single account. Balance is
        ' replaced by the server's result.
        Dim Balance(0) As String
        Dim Accounts(0) As String

        Try

            ResetValues()

            With CurrPayablesRecord.Value 'PayablesRecord

                qtbTNXNo.Text = .No

                TeltanorLabel1.Text = _TnxType & " #:"

                If CurrEMPaymentRecord IsNot Nothing Then

                    ' The batch is made four characters long with '0' fill, and the hold box
                    ' follows the payment record's Hold value.
                    _BatchNumber = GetFixedLengthString(CurrEMPaymentRecord.Value.Batch, 4, "0"c, False)

                    CheckTheHoldBox(HPYesNoToBoolean(CurrEMPaymentRecord.Value.Hold))

                Else

                    _BatchNumber = "0000"

                    CheckTheHoldBox(False)

                End If

                ' The paid label follows the same rule as the PO path: it is shown only for a
                ' parseable, non-zero date.
                If IsDate(.DatePaid) Then

                    If Not isZeroDate(.DatePaid) Then

                        lblDatePaid.Visible = True

                        lblDatePaid.Text = "Date Paid: " & FormatTELTANORDateString(.DatePaid)

                    Else

                        lblDatePaid.Visible = False

                    End If

                Else

                    lblDatePaid.Visible = False

                End If

                If Not isZeroDate(.DateStamp) Then

                    qdpInvoiceDate.Value = .DateStamp

                Else

                    qdpInvoiceDate.ClearDate()

                End If

                qtbLocalUse.Text = ""

                UcVendorDisplay1.VendorNumber = .VeNo

                DisplayVendorData()

                qtbMileage.Text = ""

                qtbDescription.Text = .Desc

                qtbDiscount.Text = Format$(UcVendorDisplay1.VendorDiscountPct, STR_00)

                If _BatchData.booEnvironmentSet Then

                    Dim batchesLoaded = LoadOpenBatches()

                    tsbChange.Enabled = qcbBatchNumber.Items.Count > 0 AndAlso Mode = DATA_FORM_MODE.VIEW_MODE AndAlso SystemSecurityManager.IsApplicationWritable()

                    ' When LoadOpenBatches reports False, the batch description is fetched from
                    ' the server for this fiscal year. No record, an empty description or an
                    ' exception all show "<batch> not found".
                    If Not batchesLoaded Then

                        Try

                            Dim paramsBatch As New GlobalServerCalls.GetBatchRecordParms(TELTANORClass.UserDiNo, _CurrFY2, _BatchNumber)
                            Dim currBatch = GlobalServerCalls.GetBatchRecord(EntryPoint._MySocketProxy, paramsBatch)

                            If currBatch Is Nothing Then

                                qtbBatchNumber.Text = _BatchNumber & " not found"

                            Else

                                _BatchDesc = currBatch.Value.Desc

                                If _BatchDesc <> "" Then
                                    qtbBatchNumber.Text = _BatchNumber & " - " & _BatchDesc
                                Else

                                    qtbBatchNumber.Text = _BatchNumber & " not found"
                                End If

                            End If


                        Catch ex As Exception

                            qtbBatchNumber.Text = _BatchNumber & " not found"

                        End Try

                    End If


                Else

                    qcbBatchRefresh.Visible = False

                    qcbBatchNumber.Visible = False
                    qtbBatchNumber.Visible = False

                End If

                lblBatchEnvironment.Visible = Not _BatchData.booEnvironmentSet

                If tsbChange.Enabled Then

                    tsbChange.Enabled = _APTMNTUserSec.allow_move_9xxx_to_regularAP Or _APTMNTUserSec.allow_move_held_transaction Or (_APTMNTUserSec.allow_move_regular_to_regularAP AndAlso SystemSecurityManager.IsApplicationWritable())

                End If

                ' This balance call sits outside the inner Try, so a server failure skips the grid
                ' and the payment list and goes to the outer Catch.
                Accounts(0) = .Acctclass

                Balance = GlobalServerCalls.BalanceAmt.GetBalance(_TnxType, TELTANORClass.UserDiNo, _CurrFY2, Accounts)

                Try
                    ' The grid is cleared and one row is added by hand. Its binding source and
                    ' DataSource are then detached so the cells set below are not replaced by
                    ' bound data.
                    qgPV.ClearGrid()

                    'append row validates account, seems redundant

                    qgPV.AddRow()

                    SetAccountQ(0)

                    qgPV.Visible = True

                    _PVDetailBindingSource.DataSource = Nothing

                    _PVDetailBindingSource.DataMember = ""

                    qgPV.DataSource = Nothing

                    qgPV.Columns("colAcctNumber").HeaderText = MyDistrict.AcctTitle.Trim

                    qgPV.Columns("colAcctNumber").HeaderCell.Style.Font = New Font("Courier New", 9, FontStyle.Regular)

                    qgPV.Columns("colAcctNumber").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                    ' The same formatted account text goes into both the account box and row 0 of
                    ' the grid.
                    qacAccount.Text = qacAccount.FormatAcct(.Acctclass)

                    qgPV.SetCellValue(qgPV.Columns("colAcctNumber").Index, 0, qacAccount.FormatAcct(.Acctclass))

                    ' Amounts are shown as currency, for example 1234.5 becomes "$1,234.50".
                    qgPV.SetCellValue(qgPV.Columns("colPayment").Index, 0, "$" & Format$(.Amount, "#,##0.00"))

                    qgPV.SetCellValue(qgPV.Columns("colDiscount").Index, 0, .DiscountFlag)

                    ' When the flag means yes, the discount cell is overwritten with the amount
                    ' times the vendor percentage from qtbDiscount divided by 100. For example,
                    ' 200 × 2.5 / 100 gives "$5.00". Otherwise the cell keeps the raw flag. A
                    ' non-numeric qtbDiscount makes CDbl throw, and the inner Catch handles it.
                    If HPYesNoToBoolean(.DiscountFlag) Then

                        Dim dblAMT As Double = .Amount

                        Dim dblPCT As Double = CDbl(qtbDiscount.Text)

                        Dim dblDisc As Double = (dblAMT * dblPCT) / 100

                        qgPV.SetCellValue(qgPV.Columns("colDiscount").Index, 0, "$" & Format$(dblDisc, "#,##0.00"))

                    End If

                    Populate1099Flags()

                    ' The balance is written only when the server returned an array whose first
                    ' entry is numeric.
                    If Balance IsNot Nothing AndAlso IsNumeric(Balance(0)) Then

                        qgPV.SetCellValue(qgPV.Columns("colBdgBal").Index, 0, "$" & Format$(CDec(Balance(0)), "#,##0.00"))

                    End If
                Catch ex As Exception
                    Console.WriteLine(ex.Message)
                End Try

            End With 'PayablesRecord

            strWarrant = "00000000"

            If qcbWarrantNo.Items.Contains(strWarrant) = False Then
                qcbWarrantNo.Items.Add(strWarrant)
            End If

            If qcbWarrantNo.Items.Count > 0 Then

                qcbWarrantNo.SelectedIndex = 0
            End If

            qlWarrantNo.Text = qcbWarrantNo.Text

            ' This is a local alias for the payment grid. Setting it to Nothing at the end only
            ' drops the alias.
            Dim qgCLPmt As TELTANORGridNET = qgCLPaymentDetail

            Try

                ' Each payment record fills the grid row with the same index, and rows are added
                ' only when the grid is shorter. If AddRow fails silently, the next SetCellValue
                ' on the missing row throws, and the empty Catch below ends the loop without a
                ' message.
                If CurrEMPaymentRecords IsNot Nothing AndAlso CurrEMPaymentRecords.EMPayments IsNot Nothing Then

                    Dim currPaymentRowIndex As Integer = 0
                    Dim em As PCL020Manager.EMPaymentRecord

                    For currPaymentRowIndex = 0 To CurrEMPaymentRecords.EMPayments.Length - 1
                        em = CurrEMPaymentRecords.EMPayments(currPaymentRowIndex)


                        If qgCLPmt.RowCount <= currPaymentRowIndex Then
                            Try
                                qgCLPmt.AddRow()
                            Catch ex As Exception
                            End Try
                        End If


                        qgCLPmt.SetCellValue(qgCLPmt.Columns("colCLHold").Index, currPaymentRowIndex, em.Value.Hold)

                        qgCLPmt.SetCellValue(qgCLPmt.Columns("colCLWarrantStatus").Index, currPaymentRowIndex, em.WarrantStatusMessage)

                        qgCLPmt.SetCellValue(qgCLPmt.Columns("colCLPayment").Index, currPaymentRowIndex, "$" & Format$(em.Value.Amount, "#,##0.00"))

                        qgCLPmt.SetCellValue(qgCLPmt.Columns("colCLBatch").Index, currPaymentRowIndex, GetFixedLengthString(em.Value.Batch.ToString.Trim, 4, "0"c, False))

                        ' Zero dates are shown as blank cells rather than formatted dates.
                        If isZeroDate(em.Value.DatePaid) Then

                            qgCLPmt.SetCellValue(qgCLPmt.Columns("colCLPaid").Index, currPaymentRowIndex, "")

                        Else

                            qgCLPmt.SetCellValue(qgCLPmt.Columns("colCLPaid").Index, currPaymentRowIndex, FormatTELTANORDateString(em.Value.DatePaid))

                        End If

                        ' A blank discount flag is displayed as "N".
                        If BlankStringValue(em.Value.DiscountFlag) Then

                            qgCLPmt.SetCellValue(qgCLPmt.Columns("colCLDiscountFlag").Index, currPaymentRowIndex, "N")

                        Else

                            qgCLPmt.SetCellValue(qgCLPmt.Columns("colCLDiscountFlag").Index, currPaymentRowIndex, em.Value.DiscountFlag)

                        End If

                        ' The discount amount is always Amount × DiscountPct / 100, but the net
                        ' payment subtracts it only when the flag means yes. For example, 500 at
                        ' 2% with flag Y gives $10.00 and $490.00, while flag N gives $10.00 and
                        ' $500.00.
                        If HPYesNoToBoolean(em.Value.DiscountFlag) Then

                            qgCLPmt.SetCellValue(qgCLPmt.Columns("colCLDiscountAmt").Index, currPaymentRowIndex, "$" & Format$((em.Value.Amount * em.Value.DiscountPct) / 100, "#,##0.00"))
                            qgCLPmt.SetCellValue(qgCLPmt.Columns("colCLNetPayment").Index, currPaymentRowIndex, "$" & Format$(em.Value.Amount - ((em.Value.Amount * em.Value.DiscountPct) / 100), "#,##0.00"))

                        Else

                            qgCLPmt.SetCellValue(qgCLPmt.Columns("colCLDiscountAmt").Index, currPaymentRowIndex, "$" & Format$((em.Value.Amount * em.Value.DiscountPct) / 100, "#,##0.00"))
                            qgCLPmt.SetCellValue(qgCLPmt.Columns("colCLNetPayment").Index, currPaymentRowIndex, "$" & Format$(em.Value.Amount, "#,##0.00"))

                        End If

                        qgCLPmt.SetCellValue(qgCLPmt.Columns("colCLDiscountPct").Index, currPaymentRowIndex, em.Value.DiscountPct.ToString)

                        qgCLPmt.SetCellValue(qgCLPmt.Columns("colCL1099").Index, currPaymentRowIndex, em.Value.Em1099)

                        If isZeroDate(em.Value.InvDate) Then

                            qgCLPmt.SetCellValue(qgCLPmt.Columns("colCLDate").Index, currPaymentRowIndex, "")

                        Else

                            qgCLPmt.SetCellValue(qgCLPmt.Columns("colCLDate").Index, currPaymentRowIndex, FormatTELTANORDateString(em.Value.InvDate))

                        End If

                        qgCLPmt.SetCellValue(qgCLPmt.Columns("colCLInvoiceDesc").Index, currPaymentRowIndex, em.Value.InvNo)

                        qgCLPmt.SetCellValue(qgCLPmt.Columns("colCLLiq").Index, currPaymentRowIndex, "$" & Format$(em.Value.Liq, "#,##0.00"))

                        qgCLPmt.SetCellValue(qgCLPmt.Columns("colCLStatus").Index, currPaymentRowIndex, em.Value.Status)

                        qgCLPmt.SetCellValue(qgCLPmt.Columns("colCLUTAmount").Index, currPaymentRowIndex, "$" & Format$(em.Value.UAmount, "#,##0.00"))

                        qgCLPmt.SetCellValue(qgCLPmt.Columns("colCLUTRate").Index, currPaymentRowIndex, em.Value.UTrate.ToString)

                        qgCLPmt.SetCellValue(qgCLPmt.Columns("colCLVendorAddressNo").Index, currPaymentRowIndex, em.Value.VeAddrNo)

                        qgCLPmt.SetCellValue(qgCLPmt.Columns("colCLWar").Index, currPaymentRowIndex, em.Value.WrNo)

                    Next

                End If

            Catch ex As Exception

            End Try

            ' Rows beyond the payments (left from a payable with more) are dropped.
            Do While qgCLPmt.RowCount > If(CurrEMPaymentRecords Is Nothing OrElse CurrEMPaymentRecords.EMPayments Is Nothing, 0, CurrEMPaymentRecords.EMPayments.Length)
                ' Rows are removed from the end until the count equals the number of payments, or
                ' zero when there are none.
                qgCLPmt.RemoveRow(qgCLPmt.RowCount - 1)
            Loop

            ' The previously selected payment row is restored when it is still in range, otherwise
            ' the first row is selected. An empty grid gets no selection.
            If qgCLPmt.RowCount > 0 Then
                If _currPaymentRow >= 0 AndAlso qgCLPmt.RowCount > _currPaymentRow Then
                    qgCLPmt.GoToRow(_currPaymentRow)
                Else
                    qgCLPmt.GoToRow(0)
                End If
            End If

            qgCLPmt = Nothing
        Catch ex As Exception
            Console.WriteLine(ex.Message)
        End Try


    End Sub

    ''' <summary>
    ''' This clears the controls both fill paths share. The status message is kept when _KeepMsg is
    ''' set. ClearDirtyFlag runs last, after all the clearing, so the form ends up not flagged as
    ''' changed.
    ''' </summary>
    Private Sub ResetValues()

        If Not _KeepMsg Then

            DisplayStatus("")
        End If

        qtbBatchNumber.Text = ""
        qtbDescription.Text = ""
        qtbDiscount.Text = ""
        qtbLocalUse.Text = ""
        qtbTNXNo.Text = ""

        UcVendorDisplay1.VendorNumber = ""

        qcbBatchNumber.Clear()
        qcbLocalUse.Clear()

        CheckTheHoldBox(False)

        qcbWarrantNo.Clear()
        qlWarrantNo.Text = qcbWarrantNo.Text

        qdpInvoiceDate.ClearDate()

        qgPV.ClearGrid()
        ClearDirtyFlag()
    End Sub

    ''' <summary>
    ''' Returns False without touching controls when no data is loaded or the form is not ready. For
    ''' CL, the payable's vendor is preferred, then the payment record's ViVe, and otherwise an
    ''' empty number. Types other than RC, PO and CL use the general header's AphdViVe. The result
    ''' is the vendor display's own validity check after the number is assigned.
    ''' </summary>
    Private Function InvokeVendorSearch(Optional ByVal ShowErrorMsg As Boolean = True) As Boolean
        Dim strVendorNumber As String

        If _APTMNTData Is Nothing Then Return False


        If _TnxType = "RC" Then
            strVendorNumber = _APTMNTData._APTMNTRCHeaderData.APTMNTRCHeader.VeNo
        ElseIf _TnxType = "PO" Then
            strVendorNumber = _APTMNTData._APTMNTPOHeaderData.APTMNTPOHeader.PohxVeNo
        ElseIf _TnxType = "CL" Then
            If CurrPayablesRecord IsNot Nothing Then
                strVendorNumber = Format$(CurrPayablesRecord.Value.VeNo, "")
            ElseIf CurrEMPaymentRecord Is Nothing Then
                strVendorNumber = ""
            Else
                strVendorNumber = CurrEMPaymentRecord.Value.ViVe
            End If
        Else
            strVendorNumber = _APTMNTData._APTMNTHeaderData.APTMNTHeader.AphdViVe
        End If

        Dim dno As String = TELTANORSystem.TELTANORNetBase.TELTANORClass.UserDiNo & strVendorNumber

        If Not _ReadyToProcessData Then Return False

        ' currentCursor is True only when the wait cursor is not already showing, so a wait cursor
        ' set by a caller is neither replaced nor reset here.
        Dim currentCursor As Boolean = (Not Me.Cursor.Handle = Cursors.WaitCursor.Handle)
        If currentCursor Then Me.Cursor = Cursors.WaitCursor

        UcVendorDisplay1.VendorNumber = strVendorNumber
        If currentCursor Then Me.Cursor = Cursors.Default
        ' Pending UI messages are processed before IsVendorValid is read.
        System.Windows.Forms.Application.DoEvents()
        Return UcVendorDisplay1.IsVendorValid
    End Function

    ''' <summary>
    ''' With no data loaded, this clears the vendor, reports that no records were found and closes
    ''' the progress display. Otherwise it rebuilds the use-tax choices as "N", a default-rate
    ''' entry, then the vendor's first and second rates when they are positive. A CL transaction
    ''' needs CurrPayablesRecord to be set.
    ''' </summary>
    Private Sub DisplayVendorData()

        Dim strVendorNumber As String = ""

        If _APTMNTData Is Nothing Then

            UcVendorDisplay1.VendorNumber = ""

            DisplayStatus("No payment records found")

            TELTANORGlobal.CloseProgress()

            Exit Sub

        End If

        If _TnxType = "RC" Then
            strVendorNumber = _APTMNTData._APTMNTRCHeaderData.APTMNTRCHeader.VeNo
        ElseIf _TnxType = "PO" Then
            strVendorNumber = _APTMNTData._APTMNTPOHeaderData.APTMNTPOHeader.PohxVeNo
        ElseIf _TnxType = "CL" Then
            strVendorNumber = CurrPayablesRecord.Value.VeNo
        Else
            strVendorNumber = _APTMNTData._APTMNTHeaderData.APTMNTHeader.AphdViVe
        End If

        Dim dno As String = TELTANORSystem.TELTANORNetBase.TELTANORClass.UserDiNo & strVendorNumber

        Dim colUseTax As DataGridViewComboBoxColumn = DirectCast(qgPV.Columns(qgPV.Columns("colUseTax").Index), DataGridViewComboBoxColumn)

        colUseTax.Items.Clear()

        colUseTax.Items.Add("N")

        ' The default rate string is split into two integer digits and three decimals. For
        ' example, "07250" becomes "07.250", converts to 7.250 and yields "Y - 7.250". A blank
        ' rate yields "Y - 0.000".
        If BlankStringValue(gDefaultTaxRate) Then

            colUseTax.Items.Add("Y - 0.000")

        Else

            'convert default tax rate to decimal
            Dim strDT = Strings.Left(gDefaultTaxRate, 2) & "." & Strings.Right(gDefaultTaxRate, 3)
            Dim dblDT As Decimal = CDec(strDT)

            colUseTax.Items.Add("Y - " & dblDT)

        End If

        ' Validity is checked after the list is rebuilt, so an invalid vendor still gets the "N"
        ' and default entries.
        If Not UcVendorDisplay1.IsVendorValid Then Exit Sub

        Try
            'changed displayvendor from txnclick to singleclick
            Application.DoEvents()

            ' In add mode, a non-RC transaction rejects a vendor of type RC. The vendor is
            ' cleared, focus returns to the number box if it is editable, and the method exits
            ' before any vendor rates are added.
            If _TnxType <> "RC" AndAlso UcVendorDisplay1.CurrVendorRecord.Value.VendorType = "RC" AndAlso Mode = DATA_FORM_MODE.ADD_MODE Then

                UcVendorDisplay1.VendorNumber = ""

                If UcVendorDisplay1.Editable Then

                    UcVendorDisplay1.FocusVendorNumber()

                End If

                _SSManager.setStatusMessage("Cannot add revolving cash vendor. Please choose another vendor.")

                Exit Sub

            End If

            ' Rates are added only when positive, formatted to three decimals, for example 8.5
            ' gives "1 - 8.500". When a rate is zero, _UseTax1 or _UseTax2 keeps its previous
            ' value.
            If UcVendorDisplay1.CurrVendorRecord.Value.UTaxRate(0) > 0 Then
                _UseTax1 = CDec(UcVendorDisplay1.CurrVendorRecord.Value.UTaxRate(0))

                colUseTax.Items.Add("1 - " & Format$(_UseTax1, "0.000"))

            End If

            If UcVendorDisplay1.CurrVendorRecord.Value.UTaxRate(1) > 0 Then
                _UseTax2 = CDec(UcVendorDisplay1.CurrVendorRecord.Value.UTaxRate(1))
                colUseTax.Items.Add("2 - " & Format$(_UseTax2, "0.000"))

            End If

            TELTANORGlobal.CloseProgress()

        Catch ex As Exception
            Console.WriteLine(ex.Message)
        End Try

    End Sub 'DisplayVendorData

End Class
