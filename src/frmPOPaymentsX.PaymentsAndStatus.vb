' Shows a purchase order's payment lines for one account line, either through a dataset or by
' filling the payment detail grid row by row, and also sets up the form's status strip and message
' panel. DisplayPOPayments walks CurrPOPaymentRecords.POPayments in order. For each record it
' fills a row, keeps a running balance and adds to the totals. It then rolls the latest payment
' status up to the account row and to a calling frmPOInfo. It flags unsaved added or changed lines
' and appends a bold totals row. SetUpStatusStrips must run before the message panel handlers are
' useful, since they all read _SSManager.
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORNetBase.TELTANORClass
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports System.Text
Imports System.ComponentModel

Imports CybeLia.POManager
Imports CybeLia.GlobalServerCalls
Imports CybeLia.GlobalServerCalls.BatchRecord
Imports CybeLia.GlobalServerCalls.BatchEnvironment
Imports Log4NetLib
Imports TELTANORSystem

Partial Public Class frmPOPaymentsX
    Inherits System.Windows.Forms.Form

#Region "Public Variables"

    ''' <summary>
    ''' Created once, in SetUpStatusStrips; the message panel handlers check it for Nothing before
    ''' using it.
    ''' </summary>
    Private _SSManager As TELTANORStatusStripManager 'Local status strip manager object

    ''' <summary>
    ''' When True, DisplayPOPayments leaves the save buttons alone in add mode even if unsaved added
    ''' lines exist.
    ''' </summary>
    Private _ChangeFormShowing As Boolean 'Is an input form show in Change mode?
#End Region

#Region "Public Properties"

    'Make this variable accessible by other classes and forms
    Private _currPOPaymentRecord As POPaymentRecord

    'Note: CurrTransactionLineIdx appears to be base 1 for frmPODistribution but base 0 for other PO info/edit forms
    Private _currTransactionLineIdx As Integer


#End Region


    ''' <summary>
    ''' idxToChange, AddOne and booSingleBalances are passed only to FillDataSet; the direct grid
    ''' fill below does not use them.
    ''' </summary>
    Friend Sub DisplayPOPayments(Optional ByVal idxToChange As Integer = -1, Optional ByVal AddOne As Integer = 0, Optional ByVal booSingleBalances As Boolean = False)
        ' The dataset path builds and fills its own data and returns, so none of the grid logic
        ' below runs.
        If _UsePOPaymentsDataset Then
            DisplayStatus("displaying PO Payments ...")
            MakeDataSet()
            FillDataSet(idxToChange, AddOne, booSingleBalances)
            DisplayStatus("")
            Exit Sub
        End If

        Dim iStatus As Integer = 0
        Dim PayRec As POPaymentRecord
        Dim AcctInfo As New PurchaseOrderInfo.AccountClassInfo

        Dim TotalLiq As Decimal
        Dim TotalAmount As Decimal
        Dim TotalDiscAmt As Decimal
        Dim TotalUAmount As Decimal

        Dim Discount As Double
        Dim Amt As Double
        Dim AmtDisp As String

        Dim UAmt As Double
        Dim AcctReg As Integer

        Dim UOb4 As String
        Dim UOb2 As String

        ' This local name shadows the form member of the same name: qgPOPayments here is the
        ' detail grid, while Me.qgPOPayments below refers to the form's own grid holding the
        ' account row.
        Dim qgPOPayments As TELTANORGridNET
        qgPOPayments = Me.qgPOPaymentDetail
        qgPOPayments.ClearGrid()
        ' Save buttons start disabled and are turned on only by a row with ChangeFlag set or by
        ' unsaved added lines in add mode.
        EnableDisableSaveButtons(False)

        Try
            ' With no current account line, the first account is used and its line number is
            ' adopted; if POAcctLine is not numeric, TryParse leaves CurrAccountLineNumber at 0.
            If CurrAccountLineNumber <= 0 Then
                AcctInfo = GetFirstAccountInfo()
                If AcctInfo.POAcctLine IsNot Nothing Then
                    Integer.TryParse(AcctInfo.POAcctLine, CurrAccountLineNumber)
                End If
            Else
                AcctInfo = GetAccountInfo(CurrAccountLineNumber)
            End If

            ' No account line means nothing to show; the grid has already been cleared.
            If AcctInfo.POAcctLine Is Nothing Then
                Exit Sub
            End If

            ' CurrBalance starts at the account's original amount and is overwritten after each
            ' payment row with that row's running balance.
            CurrBalance = ExtractNumericAmountFromDollarAmount(AcctInfo.OrigAmount)
        Catch ex As Exception
        End Try

        ' A single space blanks the account's status cell until the status roll-up after the loop
        ' writes the real value.
        Dim Status As String = Space(1)
        Dim AcctRowIdx As Integer = GetAccountRowIndex(CurrAccountLineNumber)

        Try
            AcctInfo.Status = Status
            Me.qgPOPayments.SetCellValue(3, AcctRowIdx, Status)
        Catch ex As Exception

        End Try

        Dim hpAddCount As Integer = 0
        Dim hpChangeCount As Integer = 0
        ' The body always exits, so this acts as a single check rather than a loop.
        While CurrPOPaymentRecords Is Nothing OrElse CurrPOPaymentRecords.POPayments Is Nothing
            ' need to exit sub if CurrPOPaymentRecords set to nothing. This variable is being set to nothing when we come back fromt eh
            ' voucher form after saving. prior to this, we were setting the staptus of checks to "C" even for reset status, hence addign -
            ' there should be no secnario when we try to access CurrPOPaymentRecord  and it is nothing , but still try to display an empty grid.
            Exit Sub
        End While

        ' Only when payment auditing is on: the audit record is looked up by district, PO number
        ' and four-digit year. lblAudit shows only for audit status "N"; a failed lookup puts the
        ' service message in the status bar and leaves the label as it was.
        If UserSecurityManager.USERSEC_APYAUDIT.APYAuditActivated Then
            Dim syncCallAudit As New TELTANORNetRestClients.WebApiSyncCalls(Of TELTANORNetRestClients.DTO.Finance.AccountsPayable.APAuditDetailsDto)
            Dim auditDetailsRequestObj As New TELTANORNetRestClients.DTO.Finance.AccountsPayable.APAuditDetailsRequestDto
            auditDetailsRequestObj.DiNo = CInt(Convert.ToInt16(UserDiNo))
            auditDetailsRequestObj.Reference = CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxNo
            auditDetailsRequestObj.YrNo = Convert.ToInt32(modGlobal.GetFullYear(UserYear))
            Dim auditdetailstatusMessage As String = ""
            Dim audirecord As TELTANORNetRestClients.DTO.Finance.AccountsPayable.APAuditDetailsDto = Nothing
            Dim foundAuditRecord As Boolean = syncCallAudit.GetRecordFromQuery(Of TELTANORNetRestClients.DTO.Finance.AccountsPayable.APAuditDetailsRequestDto)("/accountspayable/GetAPAuditDetails", audirecord, auditdetailstatusMessage, auditDetailsRequestObj)

            If foundAuditRecord Then
                If audirecord.AuditStatus = "N" Then
                    Me.lblAudit.Visible = True
                Else
                    Me.lblAudit.Visible = False
                End If
            Else
                DisplayStatus(auditdetailstatusMessage)
            End If
        End If

        ' Grows by one element per record; it stays Nothing when there are no records, which is
        ' what the check after the loop uses.
        Dim liquListDbl() As String 'find all records in invoice and save the list of status's from db
        Dim liquListIdx As Integer = 0
        Dim rowIdx As Integer
        Dim balChangePoint As Boolean = True
        Try
            Dim tmpStr As String = ""
            For Each PayRec In CurrPOPaymentRecords.POPayments
                tmpStr = ""
                If Not PayRec Is Nothing Then

                    iStatus = 1
                    ' A string tag of "A" or "C" marks an unsaved added or changed line; these
                    ' counts drive the dirty flag and messages after SkipStatusControl.
                    If Not PayRec.Value.Tag Is Nothing Then
                        tmpStr = ""
                        tmpStr = TryCast(PayRec.Value.Tag, String)

                        If Not tmpStr Is Nothing Then
                            If tmpStr = "A" Then
                                hpAddCount += 1
                            ElseIf tmpStr = "C" Then
                                hpChangeCount += 1
                            End If
                        End If
                    End If

                    qgPOPayments.AddRow()
                    ' The row header shows a 1-based line number, so row index 0 shows "1".
                    qgPOPayments.Rows(qgPOPayments.Rows.Count - 1).HeaderCell.Value _
                        = (qgPOPayments.Rows(qgPOPayments.Rows.Count - 1).Index + 1).ToString()
                    'we want to change the style only if the tmpStr contains an error or warning and it is not blank
                    If tmpStr <> "" Then
                        ChangeAGridRowsBackColor(qgPOPaymentDetail, qgPOPayments.RowCount - 1, _StatusMessageWarningColor)
                    End If
                    Discount = PayRec.Value.DiscountPct
                    If rowIdx = 0 Then 'THIS CODE MIGHT WORK ONLY BECAUSE POPAYMENTS ARE ALWAYS ORDERED WITH PREVIOUS FIRST
                        CurrDefaultDiscountPct = Discount
                        qtbDiscount.Text = FormatNumericString(CurrDefaultDiscountPct, "#,##0.00")
                    End If
                    iStatus = 2
                    ' ReDim Preserve keeps earlier statuses while adding one slot, so the array
                    ' ends up in the same order as the payment records.
                    ReDim Preserve liquListDbl(liquListIdx)
                    liquListDbl(liquListIdx) = PayRec.Value.Status
                    Dim actStr As String = PayRec.Value.Status
                    ' The status cell shows the code and its description, for example "P - "
                    ' followed by the description returned for "P".
                    Dim statusDesc As String = UserSecurityManager.USERSEC_POPYMT.GetActionDescription(actStr, True)
                    Dim stausText As String = actStr & " - " & statusDesc
                    qgPOPayments.SetCellValue(0, rowIdx, stausText)

                    Dim dtDate As Date = PayRec.Value.InvDate
                    If Not isZeroDate(dtDate) Then
                        qgPOPayments.SetCellValue(1, rowIdx, FormatTELTANORDateString(dtDate))
                    End If

                    qgPOPayments.SetCellValue(2, rowIdx, PayRec.Value.InvNo)
                    qgPOPayments.SetCellValue(4, rowIdx, PayRec.Value.Liq)

                    AmtDisp = FormatNumericString(PayRec.Value.Amount, "#,##0.00")
                    qgPOPayments.SetCellValue(3, rowIdx, AmtDisp)

                    ' Static, so eBal keeps its value between calls; the first record of each call
                    ' reseeds it from the account's original amount, and if that conversion
                    ' throws, the value left from the previous call stays.
                    Static eBal As Double = 0
                    iStatus = 3
                    Try
                        If balChangePoint Then
                            balChangePoint = False
                            eBal = CType(AcctInfo.OrigAmount, Double)
                            CurrBalanceAtChangePoint = eBal
                        End If
                    Catch ex As Exception
                    End Try

                    ' Running balance rules: "O" sets the balance to the row's Liq, "C" or "F" set
                    ' it to 0, and any other status subtracts Liq. For example, original 1000, a
                    ' "P" row with Liq 200 gives 800, and a following "C" row gives 0. An empty
                    ' status also matches "CF", because every string contains the empty string.
                    If PayRec.Value.Status = "O" Then
                        eBal = PayRec.Value.Liq
                    ElseIf "CF".Contains(PayRec.Value.Status) Then
                        eBal = 0
                    Else
                        eBal = eBal - PayRec.Value.Liq
                    End If
                    iStatus = 4
                    qgPOPayments.SetCellValue(5, rowIdx, PayRec.Value.DiscountFlag)

                    Discount = PayRec.Value.DiscountPct
                    If Discount > 0 Then
                        qgPOPayments.SetCellValue(6, rowIdx, FormatNumericString(Discount, "#,##0.00"))
                    End If

                    Amt = PayRec.Value.Amount
                    ' The discounted amount applies only when the discount flag is yes and the
                    ' percentage is positive: Amount 100 at 2% gives 100 * 98 / 100 = 98.
                    ' Otherwise column 7 repeats the full amount.
                    If HPYesNoToBoolean(PayRec.Value.DiscountFlag) AndAlso Discount > 0 Then
                        Amt = Amt * (100 - Discount) / 100
                    End If

                    qgPOPayments.SetCellValue(7, rowIdx, FormatNumericString(Amt, "#,##0.00"))

                    AmtDisp = FormatNumericString(eBal, "#,##0.00")
                    qgPOPayments.SetCellValue(8, rowIdx, AmtDisp)

                    ' Here CurrTransactionLineIdx is read as 1-based: a value of 3 matches rowIdx
                    ' 2. CurrBalanceAtChangePoint then holds the balance after that line;
                    ' otherwise it keeps the original amount set on the first row.
                    If CurrTransactionLineIdx > 0 AndAlso rowIdx = CurrTransactionLineIdx - 1 Then
                        CurrBalanceAtChangePoint = eBal
                    End If

                    qgPOPayments.SetCellValue(9, rowIdx, PayRec.Value.Flag)

                    UAmt = PayRec.Value.UTrate
                    ' The rate and amount columns stay empty when the rate is zero or negative,
                    ' although UAmount is still added to the totals below.
                    If UAmt > 0 Then
                        qgPOPayments.SetCellValue(10, rowIdx, FormatNumericString(PayRec.Value.UTrate, "#0.000"))
                        qgPOPayments.SetCellValue(11, rowIdx, FormatNumericString(PayRec.Value.UAmount, "#,##0.00"))
                    End If
                    UOb4 = PayRec.Value.UOb4
                    UOb2 = PayRec.Value.UOb2

                    ' ObjectLoc and SubobjectLoc are 1-based positions into AcFieldLen, hence the
                    ' - 1. A zero location or zero length skips column 12 for this row.
                    If objDistrict.ObjectLoc <> 0 Then
                        AcctReg = objDistrict.AcFieldLen(objDistrict.ObjectLoc - 1)
                        If AcctReg <> 0 Then
                            Dim uobNo As Integer
                            Integer.TryParse(UOb4, uobNo)
                            If uobNo <> 0 Then
                                If UOb4.Length < AcctReg Then
                                    UOb4 = CoreRoutines.GetFixedLengthString(UOb4, AcctReg, "0"c, False)
                                End If
                                ' After padding, Right keeps the last AcctReg characters, so with
                                ' a length of 4, "123456" becomes "3456".
                                UOb4 = Microsoft.VisualBasic.Right(UOb4, AcctReg)
                                Dim subObjNo As Integer
                                If objDistrict.SubobjectLoc <> 0 Then
                                    AcctReg = objDistrict.AcFieldLen(objDistrict.SubobjectLoc - 1)
                                    If AcctReg <> 0 Then
                                        Integer.TryParse(UOb2, subObjNo)
                                        If subObjNo <> 0 Then
                                            If UOb2.Length < AcctReg Then
                                                UOb2 = CoreRoutines.GetFixedLengthString(UOb2, AcctReg, "0"c, False)
                                            End If
                                            UOb2 = Microsoft.VisualBasic.Right(UOb2, AcctReg)
                                        End If
                                    End If
                                End If
                                ' subObjNo stays 0 when there is no subobject location, its length
                                ' is zero or UOb2 does not parse as a non-zero number; then only
                                ' the object code is shown.
                                If subObjNo = 0 Then
                                    qgPOPayments.SetCellValue(12, rowIdx, UOb4)
                                Else
                                    qgPOPayments.SetCellValue(12, rowIdx, UOb4 & "-" & UOb2)
                                End If
                            End If

                        End If
                    End If

                    qgPOPayments.SetCellValue(13, rowIdx, PayRec.Value.Pm1099)

                    qgPOPayments.SetCellValue(14, rowIdx, PayRec.Value.VeAddrNo)

                    dtDate = PayRec.Value.DatePaid
                    iStatus = 5
                    If Not isZeroDate(dtDate) Then
                        qgPOPayments.SetCellValue(15, rowIdx, FormatTELTANORDateString(dtDate))
                    End If

                    ' Leading zeros are stripped for display, so "000123" shows as "123".
                    If Not PayRec.Value.WrNo Is Nothing Then qgPOPayments.SetCellValue(16, rowIdx, PayRec.Value.WrNo.TrimStart("0"c))

                    qgPOPayments.SetCellValue(17, rowIdx, PayRec.Value.Batch)
                    If PayRec.HoldFlag IsNot Nothing AndAlso PayRec.HoldFlag = "Y" Then
                        qgPOPayments.SetCellValue(18, rowIdx, "Held")
                    End If

                    If PayRec.WarrantStatusMessage IsNot Nothing Then
                        qgPOPayments.SetCellValue(19, rowIdx, Trim(PayRec.WarrantStatusMessage))
                    End If

                    qgPOPayments.SetCellValue(20, rowIdx, Trim(PayRec.Value.DescRfu))
                    Dim changeFlag As Boolean = PayRec.ChangeFlag
                    iStatus = 6
                    If changeFlag Then
                        ' Only ever turns the buttons on; a later row without ChangeFlag does not
                        ' turn them off again.
                        EnableDisableSaveButtons(changeFlag)
                    End If
                    qgPOPayments.SetCellValue(21, rowIdx, BooleanToHPYesNo(changeFlag, False))
                    'saving the value of the HPPayament object in the Tag property of the grids ROW
                    qgPOPayments.Rows(rowIdx).Tag = PayRec
                    qgPOPayments.SetCellValue(25, rowIdx, PayRec.RecNumber) : qgPOPayments.SetCellValue(26, rowIdx, rowIdx.ToString) ' record number and payment position, as FillDataSet keeps them

                    'Need 3 totals: liq (not liq for 'Ys'), Amount (for display purposes), and Disc column
                    'TotalLiq is (liq for 'Open'; 0 for 'Close' ; prev bal less liq for all other payments)
                    If "Y".Contains(PayRec.Value.Status) Then
                        TotalLiq -= CDec(PayRec.Value.Liq)
                    ElseIf Not "O".Contains(PayRec.Value.Status) Then
                        TotalLiq += CDec(PayRec.Value.Liq)
                    End If

                    TotalAmount += CDec(PayRec.Value.Amount)
                    TotalDiscAmt += CDec(Amt)
                    TotalUAmount += CDec(PayRec.Value.UAmount)

                    ' The audit columns sit in their own Try, so a bad audit date or time leaves
                    ' those cells blank without stopping the row.
                    Try
                        qgPOPayments.SetCellValue(22, rowIdx, Trim(PayRec.Value.AuditId))
                        qgPOPayments.SetCellValue(23, rowIdx, FormatTELTANORDateString(PayRec.Value.AuditDate))
                        qgPOPayments.SetCellValue(24, rowIdx, HPTimetoStrMulti(PayRec.Value.AuditTime, "HH:mm:ss"))
                    Catch ex As Exception

                    End Try
                    iStatus = 7

                    ' rowIdx only advances for non-null records, which keeps it equal to the index
                    ' of the row just added.
                    rowIdx += 1
                    CurrBalance = eBal
                End If
            Next

        Catch ex As Exception
        End Try

        Try
            ' With no payments, the account's own status, or a blank if it has none, is restored
            ' on the account row and on the calling frmPOInfo's current row. The roll-up below is
            ' then skipped.
            If liquListDbl Is Nothing Then
                Dim tmpStr As String
                tmpStr = " "
                If AcctInfo.Status IsNot Nothing Then
                    tmpStr = AcctInfo.Status
                End If
                Me.qgPOPayments.SetCellValue(3, AcctRowIdx, tmpStr)

                Dim calledMainForm As frmPOInfo = Nothing
                If Not CallingForm Is Nothing Then
                    calledMainForm = TryCast(CallingForm, frmPOInfo)
                    If Not calledMainForm Is Nothing Then
                        Dim tmpRow As Integer = calledMainForm.qgPOPayments.GetCurrentRow
                        If tmpRow >= 0 Then
                            calledMainForm.qgPOPayments.SetCellValue(3, tmpRow, tmpStr)
                        End If
                    End If
                End If
                GoTo SkipStatusControl
            End If

            ' Walks from the last payment backwards and uses the first status found in "CFOPLR".
            ' That is the most recent such status, and it becomes the account status shown here
            ' and on the calling frmPOInfo. If no status matches, the blank set earlier stays.
            For I As Integer = liquListDbl.Length - 1 To 0 Step -1
                If "CFOPLR".Contains(liquListDbl(I)) Then 'if the strng doesn't contain one of "cop" revert to display poid transaction's status in information form
                    Try
                        AcctInfo.Status = liquListDbl(I)
                        Me.qgPOPayments.SetCellValue(3, AcctRowIdx, liquListDbl(I))
                        Dim calledMainForm As frmPOInfo = Nothing
                        If Not CallingForm Is Nothing Then
                            calledMainForm = TryCast(CallingForm, frmPOInfo)
                            If Not calledMainForm Is Nothing Then
                                Dim tmpRow As Integer = calledMainForm.qgPOPayments.GetCurrentRow
                                If tmpRow >= 0 Then
                                    calledMainForm.qgPOPayments.SetCellValue(3, tmpRow, liquListDbl(I))
                                End If
                            End If
                        End If
                    Catch ex As Exception
                    End Try
                    Exit For
                End If
            Next

        Catch ex As Exception

        End Try

SkipStatusControl:
        ' Add mode checks added lines; change mode checks changed lines. Either way the dirty flag
        ' is set and the message panel is colored when at least one unsaved line exists, and
        ' cleared when there is none.
        If Mode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.DATA_EDIT_ADD_MODE Then
            If hpAddCount = 1 Then
                SetDirtyFlag()
                If Not _ChangeFormShowing Then
                    ' Only add mode turns the save buttons on here; in change mode they depend on
                    ' the per-row ChangeFlag set in the loop.
                    EnableDisableSaveButtons(True)
                End If

                SetMessagePanelColor(_SSManager, True)

                DisplayStatus("Added payment line has not been saved")
                DisplayUsersec("Added payment line has not been saved")
            ElseIf hpAddCount > 1 Then
                SetDirtyFlag()
                If Not _ChangeFormShowing Then
                    EnableDisableSaveButtons(True)
                End If
                SetMessagePanelColor(_SSManager, True)
                DisplayStatus("Added payment lines have not been saved")
                DisplayUsersec("Added payment lines have not been saved")
            Else
                SetMessagePanelColor(_SSManager, False)
                DisplayUsersec("")
            End If

        ElseIf Mode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.DATA_EDIT_CHANGE_MODE Then
            If hpChangeCount = 1 Then
                SetDirtyFlag()
                SetMessagePanelColor(_SSManager, True)
                DisplayStatus("Changed payment line has not been saved")
                DisplayUsersec("Changed payment line has not been saved")
            ElseIf hpChangeCount > 1 Then
                SetDirtyFlag()
                SetMessagePanelColor(_SSManager, True)
                DisplayStatus("Changed payment lines have not been saved")
                DisplayUsersec("Changed payment lines have not been saved")
            Else
                SetMessagePanelColor(_SSManager, False)
                DisplayUsersec("")
            End If
        End If


        Try
            If qgPOPayments.RowCount > 0 Then
                If Mode <> DATA_FORM_MODE.DATA_EDIT_CHANGE_MODE Then
                    ' This is set before the totals row is appended, so it lands on the last
                    ' payment row.
                    qgPOPayments.CurrentCell = qgPOPayments.Rows(qgPOPayments.RowCount - 1).Cells(0)
                End If

                'fix the totals line with numbers
                qgPOPayments.AddRow(2)
                ' All four totals are written to the row just appended, in the same columns as the
                ' per-row values: Liq 4, Amount 3, discounted amount 7, and the amount in column
                ' 11.
                qgPOPayments.Rows(qgPOPayments.RowCount - 1).Cells(2).Value = "Totals:"
                qgPOPayments.Rows(qgPOPayments.RowCount - 1).Cells(4).Value = FormatNumericString(TotalLiq, "#,##0.00")
                qgPOPayments.Rows(qgPOPayments.RowCount - 1).Cells(3).Value = FormatNumericString(TotalAmount, "#,##0.00")
                qgPOPayments.Rows(qgPOPayments.RowCount - 1).Cells(7).Value = FormatNumericString(TotalDiscAmt, "#,##0.00")
                qgPOPayments.Rows(qgPOPayments.RowCount - 1).Cells(11).Value = FormatNumericString(TotalUAmount, "#,##0.00")


                If Mode <> DATA_FORM_MODE.DATA_EDIT_CHANGE_MODE Then
                    SelectLastPaymentRow()
                End If

                ' Here CurrTransactionLineIdx is used directly as a row index. The check against
                ' Rows.Count keeps it inside the grid, which now includes the totals row.
                If CurrPOPaymentRecord IsNot Nothing AndAlso CurrTransactionLineIdx >= 0 AndAlso qgPOPayments.Rows.Count > CurrTransactionLineIdx Then
                    If Mode = DATA_FORM_MODE.DATA_EDIT_CHANGE_MODE Then
                        qgPOPayments.CurrentCell = qgPOPayments.Rows(CurrTransactionLineIdx).Cells(0)
                        qgPOPayments.CurrentRow.Selected = True
                    End If
                End If

                If Mode = DATA_FORM_MODE.DATA_EDIT_CHANGE_MODE Then
                    If qgPOPayments.CurrentRow IsNot Nothing Then
                        Try
                            ' Scrolls so the selected change row is visible; a failure here is
                            ' ignored.
                            qgPOPayments.TopDisplayRow(qgPOPayments.CurrentRow.Index)
                        Catch ex As Exception
                        End Try
                    End If
                End If

                'set the alignment and font formating for totals line
                Dim transCellStyle As DataGridViewCellStyle = qgPOPayments.Rows(qgPOPayments.RowCount - 1).Cells(2).Style
                ' Only the "Totals:" label cell is restyled; the total amounts keep the grid's
                ' default style.
                transCellStyle.Alignment = DataGridViewContentAlignment.BottomRight


                Dim fntDef As New Font(qgPOPayments.DefaultCellStyle.Font, FontStyle.Bold)

                transCellStyle.Font = fntDef
                qgPOPayments.Rows(qgPOPayments.RowCount - 1).Cells(2).Style = transCellStyle

            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub FormatNumericFields()

    End Sub


#Region "Status Strip Set-up"
    ''' <summary>
    ''' Format large audit date info
    ''' </summary>
    ''' <param name="auditDate"></param>
    ''' <param name="auditTime"></param>
    ''' <param name="auditID"></param>
    ''' <param name="BatchNumber"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetAuditInfo(ByVal auditDate As Date, ByVal auditTime As Integer, ByVal auditID As String, ByVal batchNumber As String) As String
        'AUDIT+WRITE: WRITE (modPOPayment.GetAuditInfo)

        Dim MsgStr As New System.Text.StringBuilder
        ' Called before the batch type and _currBatch are read below.
        GetBatchInfo(batchNumber)

        With MsgStr
            .Append("PO Payments last updated ")
            ' A zero date prints "<unknown date>" instead of a formatted date, and the time and
            ' user still follow.
            If (Not isZeroDate(auditDate)) Then
                .Append(FormatTELTANORDateString(auditDate))
            Else
                .Append("<unknown date>")
            End If
            .Append(" at ")
            .Append(MakeTime(auditTime))
            .Append(" by  ")
            .Append(auditID)

            ' The batch part is added only when a batch type is set. Its leading ".  " is the
            ' separator MessagePanel_Click turns into a line break.
            If Not CurrBatchEnvironment.BatchType = BatchTypes.NONE Then
                .Append(".  [Batch: ")
                .Append(batchNumber)
                .Append("; Status: ")
                Dim currStatus As BatchStatus = BatchStatus.UNKNOWN
                ' If reading the batch status throws, UNKNOWN is reported instead.
                Try
                    currStatus = _currBatch.Status
                Catch ex As Exception
                End Try
                .Append(currStatus.ToString)
                .Append("]")
            End If
        End With

        Return MsgStr.ToString

    End Function


    ''' <summary>
    ''' Set up all status strips on the form
    ''' </summary>
    ''' 
    ''' <remarks></remarks>
    Private Sub SetUpStatusStrips()
        ' Created only once, so calling this again reuses the same manager and its panels.
        If _SSManager Is Nothing Then
            _SSManager = New TELTANORStatusStripManager(Me)
        End If

        'Sets the background colors of the left and right status
        'Sets the Data Access strip background color

        'Also create right-click menu for messages (CNtrl+C to copy)

        _SSManager.SetUpStatusStrips(True, True, True, True, True, True, True, True, True, _
             TELTANORStatusStripMode.TELTANOR_MINI_UPPER_RIGHT, _mode)

        ' The suffix is added only when override mode is on and Mode is not the enumeration's zero
        ' value.
        If _IsOverrideMode AndAlso Not Mode = Nothing Then
            DisplayMode(Mode, " - Override Mode")
        Else
            DisplayMode(Mode, "")
        End If

        _SSManager.DataAccessModePanel.TextAlign = ContentAlignment.TopLeft

        'force splitter to the front
        POPayments.BringToFront()


        'SEt up right-click (menu) handling for message panel
        AddMessagePanelHandlers()
    End Sub

    ''' <summary>
    ''' Adds click event and mouse up handling for messagePanel
    ''' </summary>
    Private Sub AddMessagePanelHandlers()
        ' Each call attaches another pair of handlers; none are removed here.
        Try
            'Add handler for click in messagePanel
            AddHandler _SSManager.MessagePanel.Click, AddressOf MessagePanel_Click

            'Add handler for MouseUp to message panel 
            AddHandler _SSManager.MessagePanel.MouseUp, AddressOf MessagePanel_MouseUp
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Click handler for message panel
    ''' </summary>
    Private Sub MessagePanel_Click(sender As Object, e As EventArgs)
        Try
            Dim msg As String = _SSManager.getStatusMessage
            ' An empty message shows nothing.
            If msg = "" Then Exit Sub

            ' Each ".  " sentence break becomes a new line, so batch details from GetAuditInfo
            ' appear on their own line.
            MessageBox.Show(Replace(msg, ".  ", ControlChars.CrLf), _
                 "Status Message (Press Ctrl+C to Copy)", _
                 MessageBoxButtons.OK, MessageBoxIcon.Information, _
                 MessageBoxDefaultButton.Button1, _
                 "OK", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, _
                 HorizontalAlignment.Left, False, "OK", 0)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Mouse up handler for message panel (Right click brings up menu)
    ''' </summary>
    Private Sub MessagePanel_MouseUp(sender As Object, e As MouseEventArgs)
        Try
            ' Only a right click opens the menu. It is positioned relative to the status strip that
            ' holds the panel, at the mouse location offset by the panel's bounds.
            If e.Button = Windows.Forms.MouseButtons.Right Then
                Me.ContextMenuStrip_MessagePanel.Show(_SSManager.MessagePanel.Owner, New Point(e.X + _SSManager.MessagePanel.Bounds.X, e.Y + _SSManager.MessagePanel.Bounds.Y))
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Determine if there is a message to clear or copy and disable the menu commands if there is not
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ContextMenuStrip_MessagePanel_Opening(sender As Object, e As CancelEventArgs) Handles ContextMenuStrip_MessagePanel.Opening
        Try

            ' Without a status strip manager, both menu commands are disabled, since there is no
            ' message to act on.
            If _SSManager Is Nothing Then
                Me.cmsMessagePanel_Clear.Enabled = False
                Me.cmsMessagePanel_Copy.Enabled = False
                Exit Sub
            End If

            ' Clear and Copy are enabled together, and only while a status message exists.
            If (_SSManager.getStatusMessage = "") Then
                Me.cmsMessagePanel_Clear.Enabled = False
                Me.cmsMessagePanel_Copy.Enabled = False
            Else
                Me.cmsMessagePanel_Clear.Enabled = True
                Me.cmsMessagePanel_Copy.Enabled = True
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Click handler for clear command in status message panel context menu
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cmsMessagePanel_Clear_Click(sender As Object, e As EventArgs) Handles cmsMessagePanel_Clear.Click
        Try
            ' Does nothing until SetUpStatusStrips has created the manager.
            If _SSManager Is Nothing Then Exit Sub
            _SSManager.clearStatusMessage()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Click handler for copy command in status message panel context menu
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cmsMessagePanel_Copy_Click(sender As Object, e As EventArgs) Handles cmsMessagePanel_Copy.Click
        Try
            If _SSManager Is Nothing Then Exit Sub

            Dim msg As String = _SSManager.getStatusMessage
            ' The empty check keeps Clipboard.SetText from being called with an empty string,
            ' which it rejects.
            If msg = "" Then Exit Sub

            ' The clipboard is emptied first, so only the status text is left on it.
            My.Computer.Clipboard.Clear()
            My.Computer.Clipboard.SetText(msg)

        Catch ex As Exception
        End Try
    End Sub

#End Region

End Class
