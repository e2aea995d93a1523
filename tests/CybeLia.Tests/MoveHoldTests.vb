Imports CybeLia

''' <summary>
''' Move / hold transactions (HP node): pick a transaction type, search, open an item, set or reset its hold flag and
''' move it to another open batch, through frmMain's criteria and results as a user does.
''' </summary>
Public Class MoveHoldTests

#Region "Steps"

    ''' <summary>Chooses transaction type <paramref name="type"/> and number <paramref name="no"/> and runs the HP search.</summary>
    Private Shared Sub Search(ByVal f As frmMain, ByVal type As String, ByVal no As String)
        AppHarness.Run(Sub()
                           Dim crit As ucTMMoveHoldPayments = f.ucTMMoveHoldPayments
                           For i As Integer = 0 To crit.qdlTNXType.Items.Count - 1
                               If crit.qdlTNXType.Items(i).ToString.StartsWith(type) Then crit.qdlTNXType.SelectedIndex = i
                           Next
                           crit.qtbTNXLo.Text = no
                           crit.qtbTNXHi.Text = no
                           f.tsbSearch.PerformClick()
                       End Sub)
    End Sub

    ''' <summary>Hold flag (a blank flag is not held: N) and batch of the results row of <paramref name="no"/> (Nothing when it is not listed).</summary>
    Private Shared Function HoldAndBatch(ByVal f As frmMain, ByVal type As String, ByVal no As String) As String()
        Return AppHarness.Run(Function()
                                  Dim r As ucTMMoveHoldPaymentsResults = f.ucTMMoveHoldPaymentsResults
                                  Dim row As Integer = r.GetRowByTnxNo(type, no)
                                  If row < 0 Then Return Nothing
                                  Dim hold As String = CStr(r.qgResults.GetCellValue(r.qgResults.Columns("colHoldFlag").Index, row)).Trim
                                  Return New String() {If(hold = "", "N", hold),
                                                       CStr(r.qgResults.GetCellValue(r.qgResults.Columns("colBatch").Index, row)).Trim}
                              End Function)
    End Function

    ''' <summary>
    ''' Opens the listed item (as a double-click does), activates its form as a window manager does (a PO form then shows
    ''' the payments of its current line) and puts it in change mode.
    ''' </summary>
    Private Shared Function Open(ByVal f As frmMain, ByVal type As String, ByVal no As String) As frmAPTMNT
        AppHarness.Run(Sub()
                           Dim r As ucTMMoveHoldPaymentsResults = f.ucTMMoveHoldPaymentsResults
                           r.qgResults.CurrentCell = r.qgResults.Rows(r.GetRowByTnxNo(type, no)).Cells(0)
                           r.GenerateAPInfo()
                       End Sub)
        PayablesTests.Pump()
        Dim frm As frmAPTMNT = AppHarness.Run(Function() _APTMNTData.APTMNTForm)
        AppHarness.Run(Sub() GetType(Form).GetMethod("OnActivated", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(frm, New Object() {EventArgs.Empty}))
        AppHarness.Run(Sub() frm.tsbChange.PerformClick())
        Return frm
    End Function

    ''' <summary>Hold flag and batch of the first payment in a PO form's payments grid.</summary>
    Private Shared Function PaymentHoldAndBatch(ByVal frm As frmAPTMNT) As String()
        Return AppHarness.Run(Function() {"colPayHoldFlag", "colPayBatch"}.Select(Function(c) CStr(frm.qgPOPaymentDetail.GetCellValue(frm.qgPOPaymentDetail.Columns(c).Index, 0)).Trim).ToArray)
    End Function

    Private Shared Function Shown() As String
        Return PayablesTests.LastShown("Move/Hold Payments")
    End Function

#End Region

    <Fact>
    Public Sub HP_HoldTwoMoveOneAndRefuseAClosedOrUnknownBatch()
        Dim f = AppHarness.MainForm()
        AppHarness.ClearMessages()
        PayablesTests.SelectNode(f, "HP")

        ' Hold a travel claim.
        Search(f, "TC", "000370")
        Assert.Equal({"N", "0001"}, HoldAndBatch(f, "TC", "000370"))
        Dim frm As frmAPTMNT = Open(f, "TC", "000370")
        AppHarness.Run(Sub() frm.tsbSetHoldFlag.PerformClick())
        Assert.Equal("Y", HoldAndBatch(f, "TC", "000370")(0))
        AppHarness.Run(Sub() frm.Close())

        ' Hold a pay voucher and move it to open batch 0005: the results show the new batch, no longer held.
        Search(f, "PV", "000170")
        frm = Open(f, "PV", "000170")
        AppHarness.Run(Sub() frm.tsbSetHoldFlag.PerformClick())
        Assert.Equal("Y", HoldAndBatch(f, "PV", "000170")(0))
        AppHarness.Run(Sub()
                           modGlobal.SelectItemByString(frm.qcbBatchNumber, "0005", True, True, -1)
                           frm.tsbMoveToBatch.PerformClick()
                       End Sub)
        Assert.Equal("Update Successful", Shown())
        Assert.Equal({"N", "0005"}, HoldAndBatch(f, "PV", "000170"))
        AppHarness.Run(Sub() frm.Close())

        ' Later searches of each type show the same.
        Search(f, "PV", "000170")
        Assert.Equal({"N", "0005"}, HoldAndBatch(f, "PV", "000170"))
        Search(f, "TC", "000370")
        Assert.Equal({"Y", "0001"}, HoldAndBatch(f, "TC", "000370"))

        ' The held claim cannot go to closed batch 0002 nor to 9999, which does not exist: neither is among the
        ' open batches offered, so the form refuses them and it stays in its batch.
        frm = Open(f, "TC", "000370")
        For Each batch As String In {"0002", "9999"}
            ' Typed into the batch box; leaving the box validates it (raised here as the focus change raises it).
            AppHarness.Run(Sub()
                               frm.qcbBatchNumber.SelectedIndex = -1
                               frm.qcbBatchNumber.Text = batch
                               GetType(Control).GetMethod("OnValidating", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).
                                   Invoke(frm.qcbBatchNumber, New Object() {New ComponentModel.CancelEventArgs})
                           End Sub)
            Assert.Equal("Batch " & batch & " not found", Shown())
            Assert.Equal("", AppHarness.Run(Function() frm.qcbBatchNumber.Text))
        Next
        Assert.Equal({"Y", "0001"}, HoldAndBatch(f, "TC", "000370"))
        ' Reset its hold.
        AppHarness.Run(Sub() frm.tsbResetHoldFlag.PerformClick())
        Assert.Equal({"N", "0001"}, HoldAndBatch(f, "TC", "000370"))
        AppHarness.Run(Sub() frm.Close())
    End Sub

    ''' <summary>
    ''' PO 000502's one payment (line 1, sequence 1) is the third row of the payments table; held and moved to open batch
    ''' 0005, it shows so when searched and opened again; its line 0002, with no payments, then lists none, Set Hold and
    ''' Change on it find no payment selected, and after a hold on line 0001 Move to Batch and Reset Hold on it do nothing.
    ''' </summary>
    <Fact>
    Public Sub HP_HoldAndMoveAPOPaymentThatIsNotTheFirstRow()
        Dim f = AppHarness.MainForm()
        PayablesTests.SelectNode(f, "HP")
        Search(f, "PO", "000502")
        Dim frm As frmAPTMNT = Open(f, "PO", "000502")
        AppHarness.Run(Sub() UserClicks.Click(frm.tsbSetHoldFlag))
        Assert.Equal("Update Successful", Shown())
        Assert.Equal({"Y", "0001"}, PaymentHoldAndBatch(frm))
        AppHarness.Run(Sub()
                           modGlobal.SelectItemByString(frm.qcbBatchNumber, "0005", True, True, -1)
                           UserClicks.Click(frm.tsbMoveToBatch)
                       End Sub)
        Assert.Equal({"N", "0005"}, PaymentHoldAndBatch(frm))
        AppHarness.Run(Sub() frm.Close())
        Search(f, "PO", "000502")
        frm = Open(f, "PO", "000502")
        Assert.Equal({"N", "0005"}, PaymentHoldAndBatch(frm))
        ' Line 0002 has no payments: none are listed. Set Hold on it (in the change mode chosen on line 0001), and Change on
        ' it (after Inspect, which shows line 0001 again), raise no error, and a hold finds no payment selected.
        Dim selectLine2 = Sub()
                              AppHarness.Run(Sub() frm.qgPV.CurrentCell = frm.qgPV.Rows(1).Cells(1))
                              Assert.Equal(0, AppHarness.Run(Function() frm.qgPOPaymentDetail.RowCount))
                          End Sub
        selectLine2()
        AppHarness.ClearMessages()
        AppHarness.Run(Sub() UserClicks.Click(frm.tsbSetHoldFlag))
        Assert.Equal("no payment selected", Shown())
        AppHarness.Run(Sub() UserClicks.Click(frm.tsbInspect))
        selectLine2()
        AppHarness.Run(Sub() UserClicks.Click(frm.tsbChange))
        AppHarness.Run(Sub() UserClicks.Click(frm.tsbSetHoldFlag))
        Assert.Equal("no payment selected", Shown())
        Assert.Equal("", AppHarness.LastMessage())
        ' Back on line 0001 its payment is held and batch 0001 picked; then on line 0002 Move to Batch and Reset Hold (a
        ' click acts only where the item is enabled) raise no error and write nothing.
        AppHarness.Run(Sub() frm.qgPV.CurrentCell = frm.qgPV.Rows(0).Cells(1))
        AppHarness.Run(Sub() UserClicks.Click(frm.tsbSetHoldFlag))
        Assert.Equal({"Y", "0005"}, PaymentHoldAndBatch(frm))
        AppHarness.Run(Sub() modGlobal.SelectItemByString(frm.qcbBatchNumber, "0001", True, True, -1))
        Dim stored = Function() AppHarness.Run(Function() String.Join(vbLf, TELTANORSystem.Server.AppServer.Current.Table("PO_PAYMENT")))
        Dim before As String = stored()
        selectLine2()
        AppHarness.Run(Sub()
                           For Each item As ToolStripItem In {frm.tsbMoveToBatch, frm.tsbResetHoldFlag}
                               If item.Enabled Then item.PerformClick()
                           Next
                       End Sub)
        Assert.Equal("", AppHarness.LastMessage())
        Assert.Equal(before, stored())
        AppHarness.Run(Sub() frm.Close())
    End Sub

    ''' <summary>
    ''' A narrower search after a lower row was picked lists its item (the grid lets go of the longer list first), and a
    ''' search that finds nothing lists nothing.
    ''' </summary>
    <Fact>
    Public Sub HP_NarrowerSearchAfterALowerRowWasPicked_ListsItsItem_AndNoMatchListsNothing()
        Dim f = AppHarness.MainForm()
        PayablesTests.SelectNode(f, "HP")
        Search(f, "TC", "")
        Dim rows As Integer = AppHarness.Run(Function() f.ucTMMoveHoldPaymentsResults.qgResults.RowCount)
        Assert.True(rows > 1)
        AppHarness.Run(Sub() f.ucTMMoveHoldPaymentsResults.qgResults.CurrentCell = f.ucTMMoveHoldPaymentsResults.qgResults.Rows(rows - 1).Cells(0))
        Search(f, "TC", "000370")
        Assert.DoesNotContain("Search failed", AppHarness.Run(Function() f.tsslStatus.Text))
        Assert.Equal(1, AppHarness.Run(Function() f.ucTMMoveHoldPaymentsResults.qgResults.RowCount))
        Assert.NotNull(HoldAndBatch(f, "TC", "000370"))
        Search(f, "TC", "000999")
        Assert.Equal("No records found", AppHarness.Run(Function() f.tsslStatus.Text.Trim))
        Assert.Equal(0, AppHarness.Run(Function() f.ucTMMoveHoldPaymentsResults.qgResults.RowCount))
    End Sub

    ''' <summary>
    ''' A payables payment (CL) opened from the results can be changed: its second payment is held and reset where it
    ''' stands; Next Record from it to a payable with one payment shows that payment alone, and Last Record from it to
    ''' a payable with none shows no rows.
    ''' </summary>
    <Fact>
    Public Sub HP_CL_HoldTheSecondPaymentThenMoveToPayablesWithOneAndNone()
        Dim f = AppHarness.MainForm()
        PayablesTests.SelectNode(f, "HP")
        Search(f, "CL", "")
        Dim frm As frmAPTMNT = Open(f, "CL", "000802")
        Dim held = Function() AppHarness.Run(Function() CStr(frm.qgCLPaymentDetail.GetCellValue(frm.qgCLPaymentDetail.Columns("colCLHold").Index, 1)))
        Dim numberAndRows = Function() AppHarness.Run(Function() $"{frm.qtbTNXNo.Text} {frm.qgCLPaymentDetail.RowCount}")
        Dim selectSecondPayment = Sub() AppHarness.Run(Sub() frm.qgCLPaymentDetail.CurrentCell = frm.qgCLPaymentDetail.Rows(1).Cells(1))
        selectSecondPayment()
        AppHarness.Run(Sub() frm.tsbSetHoldFlag.PerformClick())
        Assert.Equal("Y", held())
        AppHarness.Run(Sub() frm.tsbResetHoldFlag.PerformClick())
        Assert.Equal("N", held())

        ' Next Record from that second payment: 000803 and its one payment.
        AppHarness.Run(Sub() frm.tsbNext.PerformClick())
        Assert.Equal("000803 1", numberAndRows())

        ' Back to 000802's second payment, then Last Record to 000804, which has no payments: no rows and no error.
        AppHarness.Run(Sub() frm.tsbPrevious.PerformClick())
        Assert.Equal("000802 2", numberAndRows())
        selectSecondPayment()
        AppHarness.Run(Sub() frm.tsbLast.PerformClick())
        Assert.Equal("000804 0", numberAndRows())
        AppHarness.Run(Sub() frm.Close())
    End Sub

End Class
