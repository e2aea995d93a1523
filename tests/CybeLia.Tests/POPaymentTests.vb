Imports CybeLia

''' <summary>
''' PO payments (PO node): find a PO, pay one of its lines, change and delete that payment, and the rules the payment
''' form checks, through frmMain's tree, search and results as a user does. The tests use their own POs 000777-000780.
''' </summary>
Public Class POPaymentTests

#Region "Steps"

    ''' <summary>Selects the PO node once the tree is built.</summary>
    Private Shared Sub SelectPONode(ByVal f As frmMain)
        Dim until As Date = Date.Now.AddSeconds(30)
        While AppHarness.Run(Function() f.tvMain.Nodes.Find("PO", True).Length) = 0 AndAlso Date.Now < until
            PayablesTests.Pump(200)
        End While
        AppHarness.Run(Sub() f.tvMain.SelectedNode = f.tvMain.Nodes.Find("PO", True)(0))
    End Sub

    ''' <summary>Searches POs <paramref name="lo"/> to <paramref name="hi"/> on the PO node; the PO numbers listed.</summary>
    Private Shared Function Search(ByVal f As frmMain, ByVal lo As String, ByVal hi As String) As List(Of String)
        SelectPONode(f)
        AppHarness.Run(Sub()
                           f.pCriteria.Controls.Find("txtPOFrom", True)(0).Text = lo
                           f.pCriteria.Controls.Find("txtPOTo", True)(0).Text = hi
                           f.tsbSearch.PerformClick()
                       End Sub)
        PayablesTests.Pump()
        Return AppHarness.Run(Function() f.ucPurchaseOrderResults.qgPOResults.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(CType(r.DataBoundItem, DataRowView)("colPONumber"))).ToList)
    End Function

    ''' <summary>Searches PO <paramref name="po"/> and opens the first result's payments form.</summary>
    Private Shared Function OpenPO(ByVal f As frmMain, ByVal po As String) As frmPOPaymentsX
        Assert.Equal(1, Search(f, po, po).Count)
        AppHarness.Run(Sub()
                           Dim g = f.ucPurchaseOrderResults.qgPOResults
                           g.CurrentCell = g.Rows(0).Cells(0)
                           f.ucPurchaseOrderResults.GetPaymentRecords()
                       End Sub)
        PayablesTests.Pump(800)
        Return PayablesTests.OpenForm(Of frmPOPaymentsX)()
    End Function

    ''' <summary>Picks account line <paramref name="row"/> and opens the add-payment form on it.</summary>
    Private Shared Function AddOnLine(ByVal frm As frmPOPaymentsX, ByVal row As Integer) As frmChangePOPaymentX
        AppHarness.Run(Sub()
                           frm.qgPOPayments.CurrentCell = frm.qgPOPayments.Rows(row).Cells(0)
                           frm.tsbAdd.PerformClick()
                       End Sub)
        PayablesTests.Pump(600)
        Return PayablesTests.OpenForm(Of frmChangePOPaymentX)()
    End Function

    ''' <summary>Fills the payment form: type, invoice, payment and liquidate, and the first open batch.</summary>
    Private Shared Sub FillPayment(ByVal chg As frmChangePOPaymentX, ByVal type As String, ByVal invoice As String, ByVal amount As String)
        AppHarness.Run(Sub()
                           chg.qcbStatus.SelectItemByTag(type)
                           If invoice IsNot Nothing Then chg.qtbDescription.Text = invoice
                           chg.qtbPayment.Text = amount
                           chg.qtbLiquidate.Text = amount
                           If chg.qcbBatchNumber.Items.Count > 0 AndAlso chg.qcbBatchNumber.SelectedIndex < 0 Then chg.qcbBatchNumber.SelectedIndex = 0
                       End Sub)
    End Sub

    ''' <summary>The stand-in server's payments of PO <paramref name="po"/>, each as (line, amount).</summary>
    Private Shared Function ServerPayments(ByVal po As String) As List(Of Tuple(Of String, Double))
        Return AppHarness.Run(Function() TELTANORSystem.Server.AppServer.Current.Table("PO_PAYMENT").Where(Function(l) l.StartsWith("0526" & po)).Select(
                                  Function(l) Tuple.Create(Mid(l, 11, 4), TELTANORSystem.Databases.GLDSYS.PO_PAYMENT.Parse(l).Amount)).ToList)
    End Function

    ''' <summary>Answers the program's own custom message boxes with Yes (or OK).</summary>
    Private Shared Function AnswerYes(ByVal frm As Form) As Boolean
        If frm.GetType.Name <> "MessageBoxCustom" Then Return False
        For Each name As String In {"Yes", "OK"}
            Dim b = TryCast(frm.Controls.Find(name, True).FirstOrDefault, Button)
            If b IsNot Nothing AndAlso b.Visible Then frm.DialogResult = b.DialogResult : Return True
        Next
        Return False
    End Function

    ''' <summary>Clicks Add Invoice on an open PO payments form and returns the invoice screen it opens.</summary>
    Private Shared Function AddInvoice(ByVal frm As frmPOPaymentsX) As frmPOPaymentsInvoice
        AppHarness.Run(Sub() frm.tsbAddInvoice.PerformClick())
        PayablesTests.Pump(800)
        Return PayablesTests.OpenForm(Of frmPOPaymentsInvoice)()
    End Function

    ''' <summary>
    ''' Opens PO <paramref name="po"/>'s invoice screen, lets <paramref name="fill"/> fill it as the user does, and
    ''' clicks Show All Payments; the view of the payment records the invoice would create.
    ''' </summary>
    Private Shared Function ShowInvoiceRecords(ByVal f As frmMain, ByVal po As String, ByVal fill As Action(Of frmPOPaymentsInvoice)) As frmPOPaymentsInvoiceView
        Dim frm = OpenPO(f, po)
        Dim inv = AddInvoice(frm)
        AppHarness.Run(Sub() fill(inv))
        PayablesTests.Pump(300)
        AppHarness.Run(Sub() inv.tsbShowAllPayments.PerformClick())
        PayablesTests.Pump(300)
        Return PayablesTests.OpenForm(Of frmPOPaymentsInvoiceView)()
    End Function

    ''' <summary>Types an invoice's payment of 320.00 as a partial payment, split over the PO's lines.</summary>
    Private Shared Sub Pay320(ByVal inv As frmPOPaymentsInvoice)
        inv.qcbStatus.SelectItemByTag("P")
        inv.qtbDescription.Text = "J59 INVOICE VIEW"
        inv.qtbPayment.Focus()
        inv.qtbPayment.Text = "320.00"
        inv.qtbDescription.Focus()
    End Sub

    Private Shared Sub CloseForms()
        AppHarness.Run(Sub()
                           ' The invoice screens go first: closing one puts its PO payments form back in display mode.
                           For Each frm As Form In Application.OpenForms.Cast(Of Form).Where(Function(x) TypeOf x Is frmPOPaymentsInvoiceView OrElse TypeOf x Is frmPOPaymentsInvoice).ToArray
                               frm.Close()
                           Next
                           For Each frm As Form In Application.OpenForms.Cast(Of Form).Where(Function(x) TypeOf x Is frmChangePOPaymentX OrElse TypeOf x Is frmPOPaymentsX).ToArray
                               frm.Close()
                           Next
                       End Sub)
        PayablesTests.Pump()
    End Sub

#End Region

    ''' <summary>A narrower search after a lower row was picked lists its PO (the grid lets go of the longer list first).</summary>
    <Fact>
    Public Sub PO_NarrowerSearchAfterALowerRowWasPicked_ListsItsPO()
        Dim f = AppHarness.MainForm()
        Assert.Equal({"000777", "000778", "000779"}, Search(f, "777", "779").ToArray)
        AppHarness.Run(Sub() f.ucPurchaseOrderResults.qgPOResults.CurrentCell = f.ucPurchaseOrderResults.qgPOResults.Rows(2).Cells(0))
        Assert.Equal({"000777"}, Search(f, "777", "777").ToArray)
        Assert.DoesNotContain("Search failed", AppHarness.Run(Function() f.tsslStatus.Text))
    End Sub

    <Fact>
    Public Sub PO_PayALineThenChangeAndDeleteThePayment()
        Dim f = AppHarness.MainForm()
        AppHarness.ClearMessages()
        AppHarness.DialogHandler = AddressOf AnswerYes
        Try
            Dim frm = OpenPO(f, "778")
            Assert.NotNull(frm)
            Assert.Equal("000778", AppHarness.Run(Function() frm.qtbPONumber.Text))
            Assert.Equal(2, AppHarness.Run(Function() frm.qgPOPayments.RowCount))
            Assert.True(AppHarness.Run(Function() frm.tsbAdd.Enabled AndAlso frm.tsbAddInvoice.Enabled))

            ' Add: a partial payment of 100.00 on line 1, saved with Save All and Return.
            Dim chg = AddOnLine(frm, 0)
            Assert.NotNull(chg)
            FillPayment(chg, "P", "J4 INV 778-1", "100.00")
            AppHarness.Run(Sub() chg.tsbSaveAllAndReturn.PerformClick())
            PayablesTests.Pump(1000)
            Assert.Equal({Tuple.Create("0001", 100.0)}, ServerPayments("000778").ToArray)
            Assert.Equal("J4 INV 778-1", AppHarness.Run(Function() CStr(frm.qgPOPaymentDetail.Rows(0).Cells("colPayInvoiceDesc").Value)))
            Assert.Equal("900.00", AppHarness.Run(Function() CStr(frm.qgPOPaymentDetail.Rows(0).Cells("colPayBalance").Value)))

            ' Change: the payment becomes 150.00.
            AppHarness.Run(Sub()
                               frm.qgPOPaymentDetail.CurrentCell = frm.qgPOPaymentDetail.Rows(0).Cells(1)
                               frm.tsmChange.PerformClick()
                           End Sub)
            PayablesTests.Pump(600)
            chg = PayablesTests.OpenForm(Of frmChangePOPaymentX)()
            Assert.Equal("$100.00", AppHarness.Run(Function() chg.qtbPayment.Text))
            ' Closing with the change unsaved asks first; No keeps the form open, and Save and Stay saves it.
            AppHarness.ClearMessages()
            AppHarness.Answers.Enqueue(DialogResult.No)
            AppHarness.Run(Sub()
                               chg.qtbPayment.Text = "150.00"
                               chg.qtbLiquidate.Text = "150.00"
                               chg.Close()
                           End Sub)
            Assert.Contains("have not been saved", AppHarness.LastMessage())
            AppHarness.Run(Sub() chg.tsbSaveandStay.PerformClick())
            PayablesTests.Pump(1000)
            Assert.Equal({Tuple.Create("0001", 150.0)}, ServerPayments("000778").ToArray)
            ' An edit after that save is unsaved again: closing asks again, and Yes drops it.
            AppHarness.ClearMessages()
            AppHarness.Run(Sub()
                               chg.qtbDescription.Text = "J4 NOT KEPT"
                               chg.Close()
                           End Sub)
            Assert.Contains("have not been saved", AppHarness.LastMessage())
            CloseForms()

            ' Reopened, the PO shows the changed payment; then it is deleted.
            frm = OpenPO(f, "778")
            Assert.Equal("150.00", AppHarness.Run(Function() CStr(frm.qgPOPaymentDetail.Rows(0).Cells("colPayPayment").Value)))
            AppHarness.Run(Sub()
                               frm.qgPOPaymentDetail.CurrentCell = frm.qgPOPaymentDetail.Rows(0).Cells(1)
                               frm.tsbDelete.PerformClick()
                           End Sub)
            PayablesTests.Pump(1000)
            Assert.Empty(ServerPayments("000778"))
        Finally
            AppHarness.DialogHandler = Nothing
            CloseForms()
        End Try
    End Sub

    ''' <summary>Inspect with a payment not yet saved asks once whether to drop it, and Yes drops it.</summary>
    <Fact>
    Public Sub PO_InspectWithAnUnsavedPayment_AsksOnce()
        Dim f = AppHarness.MainForm()
        AppHarness.ClearMessages()
        AppHarness.DialogHandler = AddressOf AnswerYes
        Try
            Dim frm = OpenPO(f, "779")
            Dim chg = AddOnLine(frm, 0)
            FillPayment(chg, "P", "J55 INSPECT", "10.00")
            AppHarness.Run(Sub() chg.tsbSaveandReturn.PerformClick())
            PayablesTests.Pump(800)
            AppHarness.ClearMessages()
            AppHarness.Run(Sub() frm.tsbInspect.PerformClick())
            PayablesTests.Pump(300)
            Assert.Equal(1, AppHarness.Messages.Where(Function(m) m.Contains("have not been saved")).Count)
            Assert.Empty(ServerPayments("000779"))
        Finally
            AppHarness.DialogHandler = Nothing
            CloseForms()
        End Try
    End Sub

    ''' <summary>The discount is a percent of the payment: 2 on a payment of 100.00 stays 2 when left, a discount of $2.00 and a net of $98.00.</summary>
    <Fact>
    Public Sub PO_DiscountIsAPercentOfThePayment()
        Dim f = AppHarness.MainForm()
        AppHarness.ClearMessages()
        AppHarness.DialogHandler = AddressOf AnswerYes
        Try
            Dim chg = AddOnLine(OpenPO(f, "778"), 0)
            FillPayment(chg, "P", "J28 DISCOUNT", "100.00")
            AppHarness.Run(Sub()
                               chg.qcbDiscountFlag.Checked = True
                               chg.qtbDiscount.Focus()
                               chg.qtbDiscount.Text = "2"
                               chg.qtbDescription.Focus()
                           End Sub)
            PayablesTests.Pump(300)
            Assert.Equal({"2", "$2.00", "$98.00"}, AppHarness.Run(Function() {chg.qtbDiscount.Text, chg.qlDiscountAmount.Text, chg.qlNetAmount.Text}))
            ' The save formats the amounts and leaves the percent as it is.
            AppHarness.Run(Sub() chg.tsbSaveandStay.PerformClick())
            PayablesTests.Pump(1000)
            Assert.Equal("2", AppHarness.Run(Function() chg.qtbDiscount.Text))
        Finally
            AppHarness.DialogHandler = Nothing
            CloseForms()
            AppHarness.Run(Sub() TELTANORSystem.Server.AppServer.Current.Table("PO_PAYMENT").RemoveAll(Function(l) l.StartsWith("05260007780001")))
        End Try
    End Sub

    ''' <summary>A payment in a due-date (X) batch needs a payment due date, so choosing that batch unlocks it.</summary>
    <Fact>
    Public Sub PO_DueDateBatch_UnlocksThePaymentDue()
        Dim f = AppHarness.MainForm()
        Try
            Dim chg = AddOnLine(OpenPO(f, "778"), 0)
            AppHarness.Run(Sub() chg.qcbBatchNumber.SelectItemByString("0004", True, True, -1))
            Assert.True(AppHarness.Run(Function() chg.qdpPaymentDue.Enabled))
        Finally
            CloseForms()
        End Try
    End Sub

    <Fact>
    Public Sub PO_AccountLines_ShowTheirOpenBalances()
        Dim f = AppHarness.MainForm()
        AppHarness.ClearMessages()
        Try
            ' PO 000779's lines of 1,000.00 and 600.00 have nothing paid.
            Dim frm = OpenPO(f, "779")
            Assert.Equal({"1000.00", "600.00"}, AppHarness.Run(Function() frm.qgPOPayments.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("colBalance").Value)).ToArray))
            ' The balances are read, so the main window no longer says PO is searching.
            Assert.Equal("", AppHarness.Run(Function() f.tsslIndicator.Text))
        Finally
            CloseForms()
        End Try
    End Sub

    ''' <summary>Add on a PO's second line, clicked in the grid, shows that line's balance (600.00 on PO 000779), not the first line's.</summary>
    <Fact>
    Public Sub PO_AddOnTheSecondLine_ShowsThatLinesBalance()
        Dim f = AppHarness.MainForm()
        AppHarness.ClearMessages()
        Try
            Dim frm = OpenPO(f, "779")
            AppHarness.Run(Sub() frm.ActivateAccountLine(1))
            Dim chg = AddOnLine(frm, 1)
            Assert.Equal("$600.00", AppHarness.Run(Function() chg.qtbAcctBal.Text))
        Finally
            CloseForms()
        End Try
    End Sub

    <Fact>
    Public Sub PO_SaveAndStayThenSaveAndNext_SavesEachPaymentOnce()
        Dim f = AppHarness.MainForm()
        AppHarness.ClearMessages()
        AppHarness.DialogHandler = AddressOf AnswerYes
        Try
            ' Payments on the PO's last line (Save and Next opens no further line).
            Dim frm = OpenPO(f, "780")
            Dim chg = AddOnLine(frm, 1)
            Assert.NotNull(chg)
            FillPayment(chg, "P", "J30 INV 780-1", "100.00")
            AppHarness.Run(Sub() chg.tsbSaveandStay.PerformClick())
            PayablesTests.Pump(1000)
            Assert.Equal({Tuple.Create("0002", 100.0)}, ServerPayments("000780").ToArray)
            ' The next payment of the line goes with the first one, which is not added again.
            FillPayment(chg, "P", "J30 INV 780-2", "50.00")
            AppHarness.Run(Sub() chg.tsbSaveAndNext.PerformClick())
            PayablesTests.Pump(1000)
            Assert.Equal({Tuple.Create("0002", 100.0), Tuple.Create("0002", 50.0)}, ServerPayments("000780").ToArray)
        Finally
            AppHarness.DialogHandler = Nothing
            CloseForms()
        End Try
    End Sub

    ''' <summary>Save and Next on a PO's first line saves its payment and opens the add screen of the second line, where the next payment is saved.</summary>
    <Fact>
    Public Sub PO_SaveAndNextFromTheFirstLine_OpensTheNextLinesAddScreen()
        Dim f = AppHarness.MainForm()
        AppHarness.ClearMessages()
        AppHarness.DialogHandler = AddressOf AnswerYes
        Try
            Dim frm = OpenPO(f, "780")
            Dim chg = AddOnLine(frm, 0)
            FillPayment(chg, "P", "J32 INV 780-NEXT", "10.00")
            AppHarness.Run(Sub() chg.tsbSaveAndNext.PerformClick())
            PayablesTests.Pump(1000)
            Assert.Contains(Tuple.Create("0001", 10.0), ServerPayments("000780"))
            Dim nextChg = PayablesTests.OpenForm(Of frmChangePOPaymentX)()
            Assert.NotSame(chg, nextChg)
            Assert.Equal({2, 1}, AppHarness.Run(Function() {frm.CurrAccountLineNumber, frm.qgPOPayments.CurrentCell.RowIndex}))
            ' The next screen is an add screen: its payment is typed and saved.
            Assert.Equal(TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.ADD_MODE, AppHarness.Run(Function() nextChg.Mode))
            FillPayment(nextChg, "P", "J32 INV 780-NEXT2", "20.00")
            AppHarness.Run(Sub() nextChg.tsbSaveAllAndReturn.PerformClick())
            PayablesTests.Pump(1000)
            Assert.Contains(Tuple.Create("0002", 20.0), ServerPayments("000780"))
        Finally
            AppHarness.DialogHandler = Nothing
            CloseForms()
            AppHarness.Run(Sub() TELTANORSystem.Server.AppServer.Current.Table("PO_PAYMENT").RemoveAll(Function(l) l.Contains("J32 INV 780-NEXT")))
        End Try
    End Sub

    <Fact>
    Public Sub PO_PaymentAboveTheLineBalance_IsRefused_AndOverrideAsksThePassword()
        Dim f = AppHarness.MainForm()
        AppHarness.ClearMessages()
        Dim asked As Boolean = False
        AppHarness.DialogHandler = Function(frm As Form)
                                       If TypeOf frm Is frmOverridePassword Then
                                           asked = True
                                           CType(frm, frmOverridePassword).qtbPassword.Text = "NOT-THE-PASSWORD"
                                           CType(frm, frmOverridePassword).cmdOK.PerformClick()
                                           Return True
                                       End If
                                       Return AnswerYes(frm)
                                   End Function
        Try
            Dim frm = OpenPO(f, "779")
            Dim chg = AddOnLine(frm, 1)
            Assert.NotNull(chg)
            ' Line 2 holds 600.00: liquidating 5,000.00 is refused and nothing reaches the server.
            FillPayment(chg, "P", "J4 INV 779-2", "5000.00")
            AppHarness.Run(Sub() chg.tsbSaveAllAndReturn.PerformClick())
            PayablesTests.Pump(800)
            Assert.Equal("Cannot liquidate more than balance", PayablesTests.LastShown("Change PO Payment"))
            Assert.True(AppHarness.Run(Function() chg.Visible))
            Assert.Empty(ServerPayments("000779"))

            ' The override password menu asks for the password; a wrong one is told so.
            AppHarness.Run(Sub() chg.OverridePWMenuItem.PerformClick())
            PayablesTests.Pump(800)
            Assert.True(asked)
            Assert.Equal("Incorrect override password", AppHarness.LastMessage())
            Assert.True(AppHarness.Run(Function() chg.OverridePWMenuItem.Enabled))
        Finally
            AppHarness.DialogHandler = Nothing
            CloseForms()
        End Try
    End Sub


    <Fact>
    Public Sub PO_InvoicePaidAcrossTwoLines_CreatesBothPayments_AndTheHistoryListsThem()
        Dim f = AppHarness.MainForm()
        AppHarness.ClearMessages()
        AppHarness.DialogHandler = AddressOf AnswerYes
        Try
            Dim frm = OpenPO(f, "777")
            Dim before As Integer = ServerPayments("000777").Count
            Dim inv = AddInvoice(frm)
            Assert.NotNull(inv)
            Assert.Equal(2, AppHarness.Run(Function() inv.qgPOPayments.RowCount))
            ' 320.00 split by balance over lines of 1,000.00 and 600.00 gives 200.00 and 120.00.
            AppHarness.Run(Sub()
                               inv.qcbStatus.SelectItemByTag("P")
                               inv.qtbDescription.Text = "J4 INVOICE SPLIT"
                               If inv.qcbBatchNumber.Items.Count > 0 Then inv.qcbBatchNumber.SelectedIndex = 0
                               inv.qtbPayment.Text = "320.00"
                               inv.qtbPayment.Focus()
                               inv.qtbDescription.Focus()
                           End Sub)
            PayablesTests.Pump(600)
            Assert.Equal("200.00", AppHarness.Run(Function() CDec(inv.qgPOPayments.Item("colPayment", 0).Value).ToString("0.00")))
            Assert.Equal("120.00", AppHarness.Run(Function() CDec(inv.qgPOPayments.Item("colPayment", 1).Value).ToString("0.00")))
            AppHarness.Run(Sub() inv.tsbSaveandReturn.PerformClick())
            PayablesTests.Pump(1200)
            Dim added = ServerPayments("000777").Skip(before).ToList
            Assert.Equal({Tuple.Create("0001", 200.0), Tuple.Create("0002", 120.0)}, added.ToArray)

            ' The payment history of line 1 lists the new payment.
            inv = AddInvoice(frm)
            AppHarness.Run(Sub() inv.mnuActionViewHist.PerformClick())
            PayablesTests.Pump(1000)
            Dim hist = PayablesTests.OpenForm(Of frmPODetailView)()
            Assert.NotNull(hist)
            Dim descs = AppHarness.Run(Function() hist.qgPOPaymentDetail.Rows.Cast(Of DataGridViewRow).Select(Function(r) If(r.Cells("colPayInvoiceDesc").Value, "").ToString.Trim).ToList)
            Assert.Contains("J4 INVOICE SPLIT", descs)
            AppHarness.Run(Sub()
                               hist.Close()
                               inv.Close()
                           End Sub)
        Finally
            AppHarness.DialogHandler = Nothing
            CloseForms()
        End Try
    End Sub

    ''' <summary>Text typed as an invoice's payment becomes 0.00 when the box is left.</summary>
    <Fact>
    Public Sub PO_InvoicePaymentTypedAsText_BecomesZero()
        Dim f = AppHarness.MainForm()
        AppHarness.ClearMessages()
        Try
            Dim frm = OpenPO(f, "779")
            Dim inv = AddInvoice(frm)
            AppHarness.Run(Sub()
                               inv.qcbStatus.SelectItemByTag("P")
                               inv.qtbDescription.Text = "J55 TEXT"
                               inv.qtbPayment.Focus()
                               inv.qtbPayment.Text = "ten"
                               inv.qtbDescription.Focus()
                           End Sub)
            PayablesTests.Pump(300)
            Assert.Equal("0.00", AppHarness.Run(Function() inv.qtbPayment.Text))
            Assert.DoesNotContain(AppHarness.Messages, Function(m) m.Contains("exception"))
            AppHarness.Run(Sub() inv.Close())
        Finally
            CloseForms()
        End Try
    End Sub

    ''' <summary>Ticking the hide box of status P hides the account line whose status is P, and only that line.</summary>
    <Fact>
    Public Sub PO_HideBoxOfStatusP_HidesThatLine()
        Dim f = AppHarness.MainForm()
        AppHarness.ClearMessages()
        AppHarness.DialogHandler = AddressOf AnswerYes
        Dim frm As frmPOPaymentsX = Nothing
        Try
            frm = OpenPO(f, "779")
            Dim chg = AddOnLine(frm, 0)
            FillPayment(chg, "P", "J59 HIDE P", "10.00")
            AppHarness.Run(Sub() chg.tsbSaveAllAndReturn.PerformClick())
            PayablesTests.Pump(1000)
            Assert.Equal("P", AppHarness.Run(Function() CStr(frm.qgPOPayments.Item("colStatus", 0).Value)))
            AppHarness.Run(Sub() frm.qchkHideP.Checked = True)
            Assert.Equal({False, True}, AppHarness.Run(Function() frm.qgPOPayments.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Visible).ToArray))
        Finally
            AppHarness.DialogHandler = Nothing
            If frm IsNot Nothing Then AppHarness.Run(Sub() frm.qchkHideP.Checked = False)
            CloseForms()
            AppHarness.Run(Sub() TELTANORSystem.Server.AppServer.Current.Table("PO_PAYMENT").RemoveAll(Function(l) l.Contains("J59 HIDE P")))
        End Try
    End Sub

    ''' <summary>A payment typed by hand on a line whose pay status is not worked out yet stays positive in the records shown.</summary>
    <Fact>
    Public Sub PO_InvoicePaymentWithBlankPayStatus_StaysPositive()
        Dim f = AppHarness.MainForm()
        AppHarness.ClearMessages()
        Try
            Dim view = ShowInvoiceRecords(f, "779", Sub(inv)
                                                        inv.tsbOverrideValue.PerformClick()
                                                        For Each cell As String In {"colPayment", "colLiquidate"}
                                                            inv.qgPOPayments.Item(cell, 0).Value = "50.00"
                                                            inv.qgPOPayments.Item(cell, 1).Value = "0.00"
                                                        Next
                                                    End Sub)
            Assert.Equal(50D, AppHarness.Run(Function() CDec(view.qgPOPaymentDetail("colPayPayment", 0).Value)))
        Finally
            CloseForms()
        End Try
    End Sub

    ''' <summary>A discount percent left with the discount box unticked takes nothing off: the nets and their total equal the payments.</summary>
    <Fact>
    Public Sub PO_InvoiceViewWithTheDiscountUnticked_NetsEqualThePayments()
        Dim f = AppHarness.MainForm()
        AppHarness.ClearMessages()
        Try
            Dim view = ShowInvoiceRecords(f, "779", Sub(inv)
                                                        inv.qcbDiscountFlag.Checked = True
                                                        inv.qtbDiscount.Text = "2"
                                                        inv.qcbDiscountFlag.Checked = False
                                                        Pay320(inv)
                                                    End Sub)
            Assert.Equal({200D, 120D, 320D}, AppHarness.Run(Function() {0, 1, view.qgPOPaymentDetail.RowCount - 1}.Select(Function(i) CDec(view.qgPOPaymentDetail("colNetAmount", i).Value)).ToArray))
        Finally
            CloseForms()
        End Try
    End Sub

    ''' <summary>The Grid Output menu item of the records view outputs the grid once: one save dialog.</summary>
    <Fact>
    Public Sub PO_InvoiceViewGridOutputMenu_AsksForOneFile()
        Dim f = AppHarness.MainForm()
        AppHarness.ClearMessages()
        Dim asked As Integer = 0
        AppHarness.DialogHandler = Function(frm As Form)
                                       Dim buttons = AppHarness.AllControls(frm).OfType(Of Button).ToList
                                       Dim cancel = buttons.FirstOrDefault(Function(b) b.Text.Replace("&", "") = "Cancel")
                                       If cancel Is Nothing OrElse Not buttons.Any(Function(b) b.Text.Replace("&", "") = "Save") Then Return False
                                       asked += 1
                                       cancel.PerformClick()
                                       Return True
                                   End Function
        Try
            Dim view = ShowInvoiceRecords(f, "779", AddressOf Pay320)
            AppHarness.Run(Sub() view.tsmGridOutput.PerformClick())
            PayablesTests.Pump(300)
            Assert.Equal(1, asked)
        Finally
            AppHarness.DialogHandler = Nothing
            CloseForms()
        End Try
    End Sub

    ''' <summary>A payment typed by hand with its liquidate left blank shows in the records: that liquidate and the line left blank show blank cells.</summary>
    <Fact>
    Public Sub PO_InvoicePaymentWithBlankLiquidate_ShowsBlankCells()
        Dim f = AppHarness.MainForm()
        AppHarness.ClearMessages()
        Try
            Dim view = ShowInvoiceRecords(f, "779", Sub(inv)
                                                        inv.tsbOverrideValue.PerformClick()
                                                        inv.qgPOPayments.Item("colPayment", 0).Value = "50.00"
                                                    End Sub)
            Assert.Equal("", AppHarness.LastMessage())
            Assert.Equal({"50", "", "50", "", "", "0"}, AppHarness.Run(Function() {"colPayPayment", "colPayLiquidate"}.SelectMany(Function(c) {0, 1, view.qgPOPaymentDetail.RowCount - 1}.Select(Function(i) Convert.ToString(view.qgPOPaymentDetail(c, i).Value))).ToArray))
        Finally
            CloseForms()
        End Try
    End Sub

    ''' <summary>The invoice screen closes without an error after the user closed its PO payments window first.</summary>
    <Fact>
    Public Sub PO_InvoiceScreenClosedAfterItsPOPaymentsWindow_ClosesWithoutError()
        Dim f = AppHarness.MainForm()
        AppHarness.ClearMessages()
        Try
            Dim frm = OpenPO(f, "779")
            Dim inv = AddInvoice(frm)
            AppHarness.Run(Sub() frm.tsbExit.PerformClick())
            PayablesTests.Pump(300)
            ' Should the program's exception prompt show, it is answered No twice: no report, and keep the program open.
            AppHarness.Answers.Enqueue(DialogResult.No) : AppHarness.Answers.Enqueue(DialogResult.No)
            AppHarness.Run(Sub() inv.tsbExit.PerformClick())
            PayablesTests.Pump(300)
            Assert.Equal("", AppHarness.LastMessage())
            Assert.True(AppHarness.Run(Function() inv.IsDisposed))
        Finally
            CloseForms()
            AppHarness.ClearMessages()
        End Try
    End Sub

End Class
