Imports CybeLia

''' <summary>
''' Established payables (EP node: set up, find, change, delete) and payables payments (CL node: pay last year's
''' payables), through frmMain's tree, toolbar and payables results as a user does.
''' </summary>
Public Class PayablesTests

#Region "Steps"

    ''' <summary>Selects tree node <paramref name="key"/> of the main window.</summary>
    Friend Shared Sub SelectNode(ByVal f As frmMain, ByVal key As String)
        AppHarness.Run(Sub() f.tvMain.SelectedNode = f.tvMain.Nodes.Find(key, True)(0))
        Assert.Equal(key, frmMain.SelectNode)
    End Sub

    ''' <summary>
    ''' Fills the payables criteria (number range, description) and runs the node's search. With <paramref name="twice"/>
    ''' the user clicks Search again before the first search has its answer.
    ''' </summary>
    Friend Shared Sub SearchPayables(ByVal f As frmMain, ByVal numberFrom As String, Optional ByVal numberTo As String = "", Optional ByVal description As String = "", Optional ByVal twice As Boolean = False)
        AppHarness.Run(Sub()
                           f.pCriteria.Controls.Find("txtEPFrom", True)(0).Text = numberFrom
                           f.pCriteria.Controls.Find("txtEPTo", True)(0).Text = numberTo
                           f.pCriteria.Controls.Find("txtEPDescription", True)(0).Text = description
                           If twice Then f.BeginInvoke(New Action(Sub() f.tsbSearch.PerformClick()))
                           f.tsbSearch.PerformClick()
                       End Sub)
    End Sub

    ''' <summary>The payables results: the cells of each row as text.</summary>
    Friend Shared Function ResultRows(ByVal f As frmMain) As List(Of String())
        Return AppHarness.Run(Function()
                                  Dim grid As DataGridView = f.ctlSearchPayablesResults.qgResults
                                  Return grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells.Cast(Of DataGridViewCell).Select(Function(c) If(c.Value, "").ToString).ToArray).ToList
                              End Function)
    End Function

    ''' <summary>Makes row <paramref name="row"/> current and opens it as a double-click does.</summary>
    Friend Shared Sub OpenRow(ByVal f As frmMain, ByVal row As Integer)
        AppHarness.Run(Sub()
                           Dim grid As DataGridView = f.ctlSearchPayablesResults.qgResults
                           grid.CurrentCell = grid.Rows(row).Cells(0)
                           If frmMain.SelectNode = "EP" Then f.ctlSearchPayablesResults.ShowPayablesDetail() Else f.ctlSearchPayablesResults.ShowEMDetail()
                       End Sub)
    End Sub

    ''' <summary>Searches the CL node for payable <paramref name="no"/> and opens it: its payments form.</summary>
    Private Shared Function OpenPayable(ByVal f As frmMain, ByVal no As String) As frmPCL020Info
        SelectNode(f, "CL")
        SearchPayables(f, no)
        OpenRow(f, 0)
        Return OpenForm(Of frmPCL020Info)()
    End Function

    ''' <summary>The open form of type T shown last.</summary>
    Friend Shared Function OpenForm(Of T As Form)() As T
        Return AppHarness.Run(Function() Application.OpenForms.OfType(Of T).LastOrDefault)
    End Function

    ''' <summary>Lets the program's queued work (vendor lookups, replies) run for a moment.</summary>
    Friend Shared Sub Pump(Optional ByVal ms As Integer = 400)
        Dim until As Date = Date.Now.AddMilliseconds(ms)
        While Date.Now < until
            AppHarness.Run(Sub() Application.DoEvents())
            Threading.Thread.Sleep(20)
        End While
    End Sub

    ''' <summary>The last message a form showed under <paramref name="topic"/> (its status line), "" when none.</summary>
    Friend Shared Function LastShown(ByVal topic As String) As String
        Return AppHarness.Run(Function()
                                  If Not modGlobal._DisplayedMessagesDictionary.ContainsKey(topic) Then Return ""
                                  Return Mid(modGlobal._DisplayedMessagesDictionary(topic).Last, 11)
                              End Function)
    End Function

    ''' <summary>Fills an EP form: description, vendor, account and amount of its one line (typed into its cell, and left in edit for the save to end).</summary>
    Private Shared Sub FillPayable(ByVal frm As frmSetupPayables, ByVal desc As String, ByVal vendor As String, ByVal acct As String, ByVal amount As String)
        AppHarness.Run(Sub()
                           frm.qtbDescription.Text = desc
                           frm.VendorNumber = vendor
                           If frm.qgPV.RowCount < 1 Then frm.qgPV.AddRow()
                           frm.qgPV.SetCellValue(1, 0, frm.qacAccount.FormatAcct(acct))
                           frm.qgPV.CurrentCell = frm.qgPV.Rows(0).Cells("colPayment")
                           frm.qgPV.BeginEdit(True)
                           frm.qgPV.EditingControl.Text = amount
                       End Sub)
        Pump()
    End Sub

#End Region

    <Fact>
    Public Sub EP_SetUpFindChangeAndDelete()
        Dim f = AppHarness.MainForm()
        AppHarness.ClearMessages()
        CustomMessageBoxes.Install()
        Try
            SetUpFindChangeAndDelete(f)
        Finally
            CustomMessageBoxes.Remove()
        End Try
    End Sub

    Private Sub SetUpFindChangeAndDelete(ByVal f As frmMain)
        SelectNode(f, "EP")
        ' Set up a new payable: Add on the EP node opens the form in add mode.
        AppHarness.Run(Sub() f.tsbAdd.PerformClick())
        Dim frm As frmSetupPayables = OpenForm(Of frmSetupPayables)()
        Assert.NotNull(frm)
        ' A save without the vendor is refused; then a click opens the account cell's editor, and the line typed (account, Tab, amount, Tab) is the one saved.
        FillPayable(frm, "J5 EP TEST PAYABLE", "", "0100004400001", "900")
        AppHarness.Run(Sub() frm.tsbSaveandReturn.PerformClick())
        Assert.Equal("No Vendor", AppHarness.FormStatus(frm))
        AppHarness.Run(Sub()
                           Dim g = frm.qgPV
                           g.CurrentCell = g.Rows(0).Cells(1)
                           g.BeginEdit(True)
                           Assert.NotNull(g.EditingControl)
                           g.EditingControl.Text = frm.qacAccount.FormatAcct("0100004300001")
                           GridTests.PressTab(g)
                           g.EditingControl.Text = "250"
                           GridTests.PressTab(g)
                           frm.VendorNumber = "000101"
                       End Sub)
        Pump()
        AppHarness.Run(Sub() frm.tsbSaveandReturn.PerformClick())
        Dim added As String = AppHarness.LastMessage()
        Assert.StartsWith("Added Payables No: ", added)
        Dim epNo As String = added.Split(" "c)(3)

        ' A later search finds it, also when the user clicks Search a second time while the first one waits.
        SearchPayables(f, epNo, twice:=True)
        Dim rows = ResultRows(f)
        Assert.Single(rows)
        Assert.Equal(epNo, rows(0)(0))
        Assert.Equal("J5 EP TEST PAYABLE", rows(0)(1).Trim)
        Assert.Equal("0100004300001", rows(0)(7).Trim)
        Assert.Equal("250.00", rows(0)(8))

        ' Open: shown read-only with Change and Delete offered; change the description and amount, save; reopening shows the change.
        OpenRow(f, 0)
        frm = OpenForm(Of frmSetupPayables)()
        Assert.Equal("False True True", AppHarness.Run(Function() $"{frm.qtbDescription.Editable} {frm.tsbChange.Enabled} {frm.tsbDelete.Enabled}"))
        AppHarness.Run(Sub() frm.tsbChange.PerformClick())
        AppHarness.Run(Sub()
                           frm.qtbDescription.Text = "J5 EP TEST CHANGED"
                           frm.qgPV.SetCellValue(2, 0, "300.00")
                       End Sub)
        AppHarness.ClearMessages()
        AppHarness.Run(Sub() frm.tsbSaveandReturn.PerformClick())
        SearchPayables(f, epNo)
        OpenRow(f, 0)
        frm = OpenForm(Of frmSetupPayables)()
        Assert.Equal("J5 EP TEST CHANGED", AppHarness.Run(Function() frm.qtbDescription.Text.Trim))
        Assert.Equal("300.00", AppHarness.Run(Function() CStr(frm.qgPV.GetCellValue(2, 0))))

        ' Delete from the form (confirmed): it leaves the results and a new search finds nothing.
        AppHarness.Run(Sub() frm.tsbDelete.PerformClick())
        Assert.Empty(ResultRows(f))
        SearchPayables(f, epNo)
        Assert.Empty(ResultRows(f))
    End Sub

    <Fact>
    Public Sub EP_AddFromAnEstablishedPayable_TakesTheNextNumber()
        Dim f = AppHarness.MainForm()
        AppHarness.ClearMessages()
        CustomMessageBoxes.Install()
        Try
            ' With autonumbering on, the copy of EP 000701 is added under the counter's next number.
            SelectNode(f, "EP")
            SearchPayables(f, "000701")
            AppHarness.Run(Sub()
                               f.ctlSearchPayablesResults.qgResults.CurrentCell = f.ctlSearchPayablesResults.qgResults.Rows(0).Cells(0)
                               f.tsbAddFrom.PerformClick()
                           End Sub)
            Dim frm As frmSetupPayables = OpenForm(Of frmSetupPayables)()
            ' The copy is of a smaller amount, within the account's balance.
            AppHarness.Run(Sub() frm.qgPV.SetCellValue(2, 0, "25.00"))
            AppHarness.Run(Sub() frm.tsbSaveandReturn.PerformClick())
            Dim added As String = AppHarness.LastMessage()
            Assert.StartsWith("Added Payables No: ", added)
            Dim epNo As String = added.Split(" "c)(3)
            Assert.NotEqual("000701", epNo)

            ' The copy is deleted again.
            SearchPayables(f, epNo)
            OpenRow(f, 0)
            frm = OpenForm(Of frmSetupPayables)()
            AppHarness.Run(Sub() frm.tsbDelete.PerformClick())
            SearchPayables(f, epNo)
            Assert.Empty(ResultRows(f))
        Finally
            CustomMessageBoxes.Remove()
        End Try
    End Sub

    <Fact>
    Public Sub EP_AddFromWhileThePayableIsOpenForViewing_SavesTheCopy()
        Dim f = AppHarness.MainForm()
        AppHarness.ClearMessages()
        CustomMessageBoxes.Install()
        Try
            ' EP 000701 is open for viewing when the user clicks Add From: its form turns to add mode and saves the copy.
            SelectNode(f, "EP")
            SearchPayables(f, "000701")
            OpenRow(f, 0)
            AppHarness.Run(Sub() f.tsbAddFrom.PerformClick())
            Dim frm As frmSetupPayables = OpenForm(Of frmSetupPayables)()
            AppHarness.Run(Sub() frm.qgPV.SetCellValue(2, 0, "25.00"))
            AppHarness.Run(Sub() frm.tsbSaveandReturn.PerformClick())
            Dim added As String = AppHarness.LastMessage()
            Assert.StartsWith("Added Payables No: ", added)

            SearchPayables(f, added.Split(" "c)(3))
            OpenRow(f, 0)
            frm = OpenForm(Of frmSetupPayables)()
            AppHarness.Run(Sub() frm.tsbDelete.PerformClick())
        Finally
            CustomMessageBoxes.Remove()
        End Try
    End Sub

    ''' <summary>Fills the payment form: payment action, amounts, invoice and batch.</summary>
    Private Shared Sub FillPayment(ByVal chg As frmChangePCL020, ByVal action As String, ByVal amount As String, ByVal liquidate As String, ByVal invoice As String, ByVal batch As String)
        AppHarness.Run(Sub()
                           modGlobal.SelectItemByTag(chg.qcbStatus, action)
                           chg.qtbPayment.Text = amount
                           chg.qtbLiquidate.Text = liquidate
                           chg.qtbDescription.Text = invoice
                           modGlobal.SelectItemByString(chg.qcbBatchNumber, batch, True, True, -1)
                       End Sub)
        Pump(800)
    End Sub

    ''' <summary>Add on the payments form: its payment form, for a new line.</summary>
    Private Shared Function StartAdd(ByVal info As frmPCL020Info) As frmChangePCL020
        AppHarness.Run(Sub() info.tsbAdd.PerformClick())
        Pump()
        Return OpenForm(Of frmChangePCL020)()
    End Function

    ''' <summary>Makes line <paramref name="row"/> current and opens it with the grid's Change line: its payment form.</summary>
    Private Shared Function OpenLine(ByVal info As frmPCL020Info, ByVal row As Integer) As frmChangePCL020
        AppHarness.Run(Sub()
                           info.qgPV.CurrentCell = info.qgPV.Rows(row).Cells(1)
                           info.mnuChangeLine.PerformClick()
                       End Sub)
        Pump()
        Return OpenForm(Of frmChangePCL020)()
    End Function

    ''' <summary>Deletes the last payment line of the payments form (confirmed).</summary>
    Private Shared Sub DeleteLastLine(ByVal info As frmPCL020Info)
        AppHarness.Run(Sub()
                           info.qgPV.CurrentCell = Nothing
                           info.qgPV.CurrentCell = info.qgPV.Rows(info.qgPV.RowCount - 1).Cells(1)
                           info.tsbDelete.PerformClick()
                       End Sub)
        Pump()
    End Sub

    <Fact>
    Public Sub CL_PaymentLowersTheOpenBalanceAndIsChangedAndDeleted()
        Dim f = AppHarness.MainForm()
        AppHarness.ClearMessages()
        CustomMessageBoxes.Install()
        Try
            SelectNode(f, "CL")
            ' CL lists last year's payables (FY 2026 pays those of 2025).
            SearchPayables(f, "000801")
            Dim rows = ResultRows(f)
            Assert.Single(rows)
            Assert.Equal("2000.00", rows(0)(8))
            OpenRow(f, 0)
            Dim info As frmPCL020Info = OpenForm(Of frmPCL020Info)()
            Assert.Equal(2000.0, AppHarness.Run(Function() info.CurrBalance))

            ' Add a partial payment of 500 in open batch 0001.
            Dim chg As frmChangePCL020 = StartAdd(info)
            FillPayment(chg, "P", "500.00", "500.00", "J5 INV 1", "0001")
            AppHarness.Run(Sub() chg.tsbSaveandStay.PerformClick())
            Pump()
            Assert.Equal("Payment Saved", LastShown("Payables Payments (CL)"))
            Assert.Equal(1500.0, AppHarness.Run(Function() info.CurrBalance))

            ' More than the balance left is refused by the payment form.
            FillPayment(chg, "P", "1600.00", "1600.00", "J5 INV 2", "0001")
            AppHarness.Run(Sub() chg.tsbSaveandStay.PerformClick())
            Pump()
            Assert.Equal("Cannot liquidate more than balance", LastShown("Change Payables Payments (CL)"))
            AppHarness.Run(Sub() chg.Close())

            ' A later search shows the amount paid; reopening shows the payment and the balance left.
            AppHarness.Run(Sub() info.Close())
            SearchPayables(f, "000801")
            Assert.Equal("500.00", ResultRows(f)(0)(10))
            OpenRow(f, 0)
            info = OpenForm(Of frmPCL020Info)()
            Assert.Equal(1, AppHarness.Run(Function() info.CurrEMPaymentRecords.EMPayments.Length))
            Assert.Equal(1500.0, AppHarness.Run(Function() info.CurrBalance))
            Dim recon As String = AppHarness.Run(Function() info.CurrEMPaymentRecords.EMPayments(0).Value.ReconObject)
            Assert.Equal("00009110", recon)

            ' Change the payment to 800.
            chg = OpenLine(info, 0)
            AppHarness.Run(Sub()
                               chg.qtbPayment.Text = "800.00"
                               chg.qtbLiquidate.Text = "800.00"
                           End Sub)
            Pump(800)
            AppHarness.Run(Sub() chg.tsbSaveandStay.PerformClick())
            Pump()
            AppHarness.Run(Sub() chg.Close())
            AppHarness.Run(Sub() info.Close())
            SearchPayables(f, "000801")
            Assert.Equal("800.00", ResultRows(f)(0)(10))

            ' Delete it: the payable is unpaid again.
            OpenRow(f, 0)
            info = OpenForm(Of frmPCL020Info)()
            ' The change kept the payment's recon object.
            Assert.Equal(recon, AppHarness.Run(Function() info.CurrEMPaymentRecords.EMPayments(0).Value.ReconObject))
            ' A final (F) payment added after it liquidates the balance left, 1,200.00, and leaves 0.00; it is deleted first.
            chg = StartAdd(info)
            FillPayment(chg, "P", "200.00", "", "J5 INV 3", "0001")
            AppHarness.Run(Sub() modGlobal.SelectItemByTag(chg.qcbStatus, "F"))
            Assert.Equal("$1,200.00", AppHarness.Run(Function() chg.qtbLiquidate.Text))
            AppHarness.Run(Sub() chg.tsbSaveandStay.PerformClick())
            Pump()
            Assert.Equal(0.0, AppHarness.Run(Function() info.CurrBalance))
            AppHarness.Run(Sub() chg.Close())
            DeleteLastLine(info)
            DeleteLastLine(info)
            AppHarness.Run(Sub() info.Close())
            SearchPayables(f, "000801")
            Assert.Equal("0.00", ResultRows(f)(0)(10))
        Finally
            CustomMessageBoxes.Remove()
        End Try
    End Sub

    <Fact>
    Public Sub CL_LineOpenedInInspect_ThenChange_OffersThePaymentTypesAndSaves()
        Dim f = AppHarness.MainForm()
        CustomMessageBoxes.Install()
        Dim info As frmPCL020Info = OpenPayable(f, "000802")
        Try
            ' A click on line 2 (a partial payment in open batch 0001) opens it in Inspect; Options > Change then turns that
            ' open dialog to Change, with the payment types listed and the line's own selected.
            AppHarness.Run(Sub()
                               Dim r As Drawing.Rectangle = info.qgPV.GetCellDisplayRectangle(1, 1, False)
                               GetType(Control).GetMethod("OnMouseClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).
                                   Invoke(info.qgPV, New Object() {New MouseEventArgs(MouseButtons.Left, 1, r.X + 2, r.Y + 2, 0)})
                           End Sub)
            Pump()
            Dim chg As frmChangePCL020 = OpenForm(Of frmChangePCL020)()
            AppHarness.Run(Sub() UserClicks.Click(info.ChangeMenuItem))
            Pump()
            Assert.Equal("P", AppHarness.Run(Function() CStr(chg.qcbStatus.GetSelectedListItemTag)))
            AppHarness.Run(Sub() chg.tsbSaveandStay.PerformClick())
            Pump()
            Assert.Equal("Payment Saved", LastShown("Change Payables Payments (CL)"))
            AppHarness.Run(Sub() chg.Close())
        Finally
            AppHarness.Run(Sub() info.Close())
            CustomMessageBoxes.Remove()
        End Try
    End Sub

    <Fact>
    Public Sub CL_NewPayment_DiscountBoxStartsAsAPlainPercent()
        Dim f = AppHarness.MainForm()
        CustomMessageBoxes.Install()
        Dim info As frmPCL020Info = OpenPayable(f, "000801")
        Try
            Dim chg As frmChangePCL020 = StartAdd(info)
            Assert.Equal("0.00", AppHarness.Run(Function() chg.qtbDiscount.Text))
            AppHarness.Run(Sub() chg.Close())
        Finally
            AppHarness.Run(Sub() info.Close())
            CustomMessageBoxes.Remove()
        End Try
    End Sub

    <Fact>
    Public Sub CL_InspectAfterChange_OffersChangeAndAddAgain()
        Dim f = AppHarness.MainForm()
        Dim info As frmPCL020Info = OpenPayable(f, "000801")
        Try
            ' Opened for display, Change and Add are offered; after Change, Inspect shows the payable read-only again and
            ' offers them again.
            Assert.Equal("True True", AppHarness.Run(Function() $"{info.tsbChange.Enabled} {info.tsbAdd.Enabled}"))
            AppHarness.Run(Sub() info.tsbChange.PerformClick())
            Assert.Equal("False True", AppHarness.Run(Function() $"{info.tsbChange.Enabled} {info.tsbInspect.Enabled}"))
            AppHarness.Run(Sub() info.tsbInspect.PerformClick())
            Assert.Equal("True True False", AppHarness.Run(Function() $"{info.tsbChange.Enabled} {info.tsbAdd.Enabled} {info.tsbInspect.Enabled}"))
        Finally
            AppHarness.Run(Sub() info.Close())
        End Try
    End Sub

    <Fact>
    Public Sub CL_AddAfterNextCL_IsSavedOnTheNewPayable()
        Dim f = AppHarness.MainForm()
        CustomMessageBoxes.Install()
        Dim info As frmPCL020Info = OpenPayable(f, "000801")
        Try
            ' A payment added on 000801, its line opened and then deleted.
            Dim chg As frmChangePCL020 = StartAdd(info)
            FillPayment(chg, "P", "100.00", "100.00", "J5 INV 801", "0001")
            AppHarness.Run(Sub() chg.tsbSaveandStay.PerformClick())
            Pump()
            AppHarness.Run(Sub() chg.Close())
            chg = OpenLine(info, 0)
            AppHarness.Run(Sub() chg.Close())
            DeleteLastLine(info)

            ' Next CL 000802, then Add: an empty payment form whose save adds a third line to 000802.
            AppHarness.Run(Sub()
                               info.tstNextCL.Text = "802"
                               info.tsbNextCLGet.PerformClick()
                           End Sub)
            chg = StartAdd(info)
            Assert.Equal("", AppHarness.Run(Function() chg.qtbDescription.Text))
            FillPayment(chg, "P", "100.00", "100.00", "J5 INV 802", "0001")
            AppHarness.Run(Sub() chg.tsbSaveandStay.PerformClick())
            Pump()
            AppHarness.Run(Sub() chg.Close())
            AppHarness.Run(Sub() info.Close())
            info = OpenPayable(f, "000802")
            Assert.Equal("J5 INV 802", AppHarness.Run(Function() info.CurrEMPaymentRecords.EMPayments(2).Value.InvNo.Trim))
            DeleteLastLine(info)
        Finally
            AppHarness.Run(Sub() info.Close())
            CustomMessageBoxes.Remove()
        End Try
    End Sub

End Class
