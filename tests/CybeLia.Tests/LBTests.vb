''' <summary>
''' Liabilities (node LB) through the main window, on the tests' own liabilities: LB 000501 is paid, LB 000510 and 000511
''' are unpaid (vendor 000103, account 0100004300001), and numbers are given from the LB counter.
''' </summary>
Public Class LBTests

    Private Shared ReadOnly Flags As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance

#Region "Steps as the user takes them"

    ''' <summary>
    ''' Selects tree node <paramref name="key"/> once the main window is fully shown: under Mono it is Visible while its Load
    ''' still waits for the server, and a node opened then would wait inside that wait.
    ''' </summary>
    Friend Shared Sub SelectNode(ByVal key As String)
        Dim f = AppHarness.MainForm()
        Dim until As Date = Date.Now.AddSeconds(60)
        Do Until AppHarness.Run(Function() f.tvMain.Nodes.Find(key, True).Length > 0 AndAlso Not Application.OpenForms.OfType(Of CybeLia.frmWait).Any(Function(w) w.Visible)) OrElse Date.Now > until
            Threading.Thread.Sleep(50)
        Loop
        AppHarness.Run(Sub() f.tvMain.SelectedNode = f.tvMain.Nodes.Find(key, True)(0))
    End Sub

    ''' <summary>
    ''' Clicks a toolbar button as the mouse does: the tool strip's ItemClicked, the button's Click, then its MouseUp
    ''' (Mono's PerformClick raises only the Click).
    ''' </summary>
    Friend Shared Sub Click(ByVal item As ToolStripItem)
        GetType(ToolStrip).GetMethod("OnItemClicked", Flags).Invoke(item.Owner, New Object() {New ToolStripItemClickedEventArgs(item)})
        item.PerformClick()
        GetType(ToolStripItem).GetMethod("OnMouseUp", Flags).Invoke(item, New Object() {New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)})
    End Sub

    ''' <summary>Node LB, number range lo..hi, Retrieve; the LB numbers listed.</summary>
    Private Shared Function Search(ByVal lo As String, ByVal hi As String) As List(Of String)
        Dim f = AppHarness.MainForm()
        SelectNode("LB")
        Return AppHarness.Run(Function()
                                  f.ucLiabilites.LBLoNumber.Text = lo
                                  f.ucLiabilites.LBHiNumber.Text = hi
                                  f.tsmRetrieveData.PerformClick()
                                  Return f.ucLiabilitesResults.qgResults.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(1).Value)).ToList
                              End Function)
    End Function

    ''' <summary>Searches <paramref name="no"/> and selects its row in the results.</summary>
    Private Shared Sub SearchAndSelect(ByVal no As String)
        Dim found = Search(no, no)
        Assert.Equal({no}, found.ToArray)
        AppHarness.Run(Sub() AppHarness.MainForm().ucLiabilitesResults.qgResults.GoToRow(0))
    End Sub

    ''' <summary>Searches <paramref name="no"/> and opens it as a double-click on its row does; returns the liability form.</summary>
    Private Shared Function Open(ByVal no As String) As CybeLia.frmLBInfo
        SearchAndSelect(no)
        Return AppHarness.Run(Function()
                                  AppHarness.MainForm().ucLiabilitesResults.GetLBInfo()
                                  Return CybeLia.My.MyProject.Forms.frmLBInfo
                              End Function)
    End Function

    ''' <summary>Fills detail line 0 of the form: account, amount, line description, no discount, no use tax, 1099 N.</summary>
    Private Shared Sub FillLine(ByVal frm As CybeLia.frmLBInfo, ByVal acct As String, ByVal amount As Decimal, ByVal desc As String)
        With frm.qgLB
            ' the user enters the line first (its new record gets the form's defaults)
            .CurrentCell = .Rows(0).Cells("colAcctNumber")
            .SetCellValue("colAcctNumber", 0, acct)
            .SetCellValue("colPayment", 0, amount)
            .SetCellValue("colDescription", 0, desc)
            .SetCellValue("colDiscount", 0, False)
            .SetCellValue("colUseTax", 0, "N")
            .SetCellValue("col1099", 0, "N")
        End With
    End Sub

    ''' <summary>Add on node LB with vendor, description, batch 0001 and one line; the form, not yet saved.</summary>
    Private Shared Function StartAdd(ByVal vendor As String, ByVal desc As String, ByVal amount As Decimal) As CybeLia.frmLBInfo
        Dim f = AppHarness.MainForm()
        SelectNode("LB")
        Return AppHarness.Run(Function()
                                  f.tsbAdd.PerformClick()
                                  Dim frm = CybeLia.My.MyProject.Forms.frmLBInfo
                                  frm.VendorNumber = vendor
                                  frm.qtbDescription.Text = desc
                                  frm.qcbBatchNumber.SelectedIndex = Enumerable.Range(0, frm.qcbBatchNumber.Items.Count).First(Function(i) frm.qcbBatchNumber.Items(i).ToString.StartsWith("0001"))
                                  FillLine(frm, "01-0000-4300-001", amount, "J3 LINE")
                                  Return frm
                              End Function)
    End Function

    ''' <summary>Save and Return; the number in the form's "successfully added/updated" message.</summary>
    Private Shared Function SaveAndReturn(ByVal frm As CybeLia.frmLBInfo) As String
        AppHarness.ClearMessages()
        AppHarness.Run(Sub() Click(frm.tsbSaveandReturn))
        Dim m = System.Text.RegularExpressions.Regex.Match(AppHarness.LastMessage(), "Liability (\d{6}) successfully (added|updated)")
        Assert.True(m.Success, "Save gave: " & AppHarness.LastMessage() & " / status: " & AppHarness.Run(Function() If(frm.IsDisposed, "closed", AppHarness.FormStatus(frm))) &
                    " / forms: " & AppHarness.Run(Function() String.Join(",", Application.OpenForms.Cast(Of Form).Select(Function(x) x.Name & If(x.Visible, "+", "-")))))
        Return m.Groups(1).Value
    End Function

#End Region

    <Fact>
    Public Sub AddedLiability_IsFound_ChangeShowsAfterReopening_DeleteRemovesIt()
        Dim frm = StartAdd("000101", "LB J3 ADDED", 75.25D)
        Dim no As String = SaveAndReturn(frm)
        Assert.True(AppHarness.Run(Function() frm.IsDisposed OrElse Not frm.Visible))

        frm = Open(no)
        AppHarness.Run(Sub()
                           Assert.Equal("LB J3 ADDED", frm.qtbDescription.Text)
                           Assert.Equal("000101", frm.VendorNumber)
                           Assert.Equal(75.25D, CDec(frm.qgLB.GetCellValue("colPayment", 0)))
                           Click(frm.tsbChange)
                           frm.qtbDescription.Text = "LB J3 CHANGED"
                       End Sub)
        ' Closing with the change unsaved asks first; No keeps the form open.
        AppHarness.ClearMessages()
        AppHarness.Answers.Enqueue(DialogResult.No)
        AppHarness.Run(Sub() frm.Close())
        Assert.Contains("have not been saved", AppHarness.LastMessage())
        Assert.True(AppHarness.Run(Function() Not frm.IsDisposed AndAlso frm.Visible))
        AppHarness.ClearMessages()
        AppHarness.Run(Sub() Click(frm.tsbSaveandStay))
        Assert.Equal("Liability " & no & " successfully updated", AppHarness.LastMessage())
        ' An edit after that save is unsaved again: closing asks again, and Yes drops it.
        AppHarness.ClearMessages()
        AppHarness.Run(Sub()
                           Click(frm.tsbChange)
                           frm.qtbDescription.Text = "LB J3 NOT KEPT"
                           frm.Close()
                       End Sub)
        Assert.Contains("have not been saved", AppHarness.LastMessage())

        frm = Open(no)
        Assert.Equal("LB J3 CHANGED", AppHarness.Run(Function() frm.qtbDescription.Text))
        AppHarness.Run(Sub() frm.Close())

        SearchAndSelect(no)
        Dim f = AppHarness.MainForm()
        Dim reason As String = "?"
        Assert.True(AppHarness.Run(Function() f.LBDeleteButton(reason)))
        Assert.Equal("", reason)
        ' Delete on the main window asks first: No keeps it; Yes deletes it, says so, and the list searched again drops it.
        AppHarness.ClearMessages()
        AppHarness.Answers.Enqueue(DialogResult.No)
        AppHarness.Run(Sub() f.tsbDelete.PerformClick())
        Assert.Equal("Do you want to delete this record?", AppHarness.LastMessage())
        Assert.Equal(1, AppHarness.Run(Function() f.ucLiabilitesResults.qgResults.RowCount))
        AppHarness.Run(Sub() f.tsbDelete.PerformClick())
        Assert.Equal("Deleted LB " & no & " successfully", AppHarness.Run(Function() f.tsslStatus.Text.Trim))
        Assert.Equal(0, AppHarness.Run(Function() f.ucLiabilitesResults.qgResults.RowCount))
        Assert.Empty(Search(no, no))
    End Sub

    <Fact>
    Public Sub ViewedLiability_DeletedFromItsForm_ClosesWithoutAskingAboutChanges()
        Dim no As String = SaveAndReturn(StartAdd("000101", "LB J28 VIEWED", 5D))
        Dim frm = Open(no)
        AppHarness.ClearMessages()
        AppHarness.Run(Sub() Click(frm.tsbDelete))
        Assert.DoesNotContain(AppHarness.Messages, Function(m) m.Contains("have not been saved"))
        Assert.Empty(Search(no, no))
    End Sub

    <Fact>
    Public Sub ChangeOfALiabilityWhoseVendorIsOnHold_SaveAndStay_NamesTheLiability()
        ' Vendor 000103 is on hold: the save warns, and the message still names the liability.
        Dim no As String = SaveAndReturn(StartAdd("000103", "LB J36 ON HOLD", 5D))
        Dim frm = Open(no)
        AppHarness.Run(Sub()
                           Click(frm.tsbChange)
                           frm.qtbDescription.Text = "LB J36 ON HOLD CHANGED"
                       End Sub)
        AppHarness.ClearMessages()
        AppHarness.Run(Sub() Click(frm.tsbSaveandStay))
        Assert.Equal("Liability " & no & " successfully updated", AppHarness.LastMessage())
        AppHarness.Run(Sub() frm.Close())
    End Sub

    <Fact>
    Public Sub PaidLiability_CannotBeDeleted_AndTheReasonShows()
        SearchAndSelect("000501")
        Dim f = AppHarness.MainForm()
        Dim reason As String = ""
        Assert.False(AppHarness.Run(Function() f.LBDeleteButton(reason)))
        Assert.Equal("LB #000501 has been paid", reason)
        Assert.False(AppHarness.Run(Function() f.tsbDelete.Enabled))

        ' The results' context menu says it, and the opened liability's Delete is off with the form's own reason.
        Dim menuText As String = AppHarness.Run(Function()
                                                    Dim menu = f.ucLiabilitesResults.ContextMenuStrip1
                                                    GetType(ToolStripDropDown).GetMethod("OnOpening", Flags).Invoke(menu, New Object() {New ComponentModel.CancelEventArgs})
                                                    Return f.ucLiabilitesResults.mnuDeleteLB.Text
                                                End Function)
        Assert.Equal("Cannot delete: LB #000501 has been paid", menuText)
        Dim frm = Open("000501")
        Try
            AppHarness.Run(Sub()
                               Assert.False(frm.tsbDelete.Enabled)
                               Assert.Equal("Cannot delete because Liability has been paid", frm.tsbDelete.ToolTipText)
                           End Sub)
        Finally
            AppHarness.Run(Sub() frm.Close())
        End Try
    End Sub

    <Fact>
    Public Sub MissingInvoiceDateOrVendor_IsRefusedWithTheFormsMessage_AndNothingIsAdded()
        Dim frm = StartAdd("000101", "LB J3 REFUSED", 10D)
        Try
            AppHarness.Run(Sub()
                               frm.qdpInvoiceDate.ClearDate()
                               Click(frm.tsbSaveandReturn)
                               Assert.Equal("Please enter the Invoice date", AppHarness.FormStatus(frm))
                               Assert.True(frm.Visible)

                               frm.qdpInvoiceDate.Value = New Date(2025, 9, 15)
                               frm.VendorNumber = ""
                               Click(frm.tsbSaveandReturn)
                               Assert.Equal("An active vendor must be used", AppHarness.FormStatus(frm))
                               Assert.True(frm.Visible)
                           End Sub)
        Finally
            AppHarness.Run(Sub() frm.Close())
        End Try
        Dim f = AppHarness.MainForm()
        SelectNode("LB")
        Assert.DoesNotContain("LB J3 REFUSED", AppHarness.Run(Function()
                                                                   f.ucLiabilites.LBLoNumber.Text = ""
                                                                   f.ucLiabilites.LBHiNumber.Text = ""
                                                                   f.tsmRetrieveData.PerformClick()
                                                                   Return String.Join("|", f.ucLiabilitesResults.qgResults.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(2).Value)))
                                                               End Function))
    End Sub

    <Fact>
    Public Sub AddFrom_CopiesTheSelectedLiabilityUnderANewNumber()
        SearchAndSelect("000510")
        Dim f = AppHarness.MainForm()
        Dim frm = AppHarness.Run(Function()
                                     f.tsbAddFrom.PerformClick()
                                     Return CybeLia.My.MyProject.Forms.frmLBInfo
                                 End Function)
        ' The copy keeps the vendor and the lines; the number comes from the counter and the description is typed anew.
        AppHarness.Run(Sub()
                           Assert.Equal("*AUTO*", frm.qtbPayvoucher.Text)
                           Assert.Equal("000103", frm.VendorNumber)
                           frm.qtbDescription.Text = "LB J3 COPY"
                           ' Once the batch environment is set (any form that loaded batches sets it) a blank batch is refused.
                           frm.qcbBatchNumber.SelectedIndex = Enumerable.Range(0, frm.qcbBatchNumber.Items.Count).First(Function(i) frm.qcbBatchNumber.Items(i).ToString.StartsWith("0001"))
                       End Sub)
        Dim no As String = SaveAndReturn(frm)
        Assert.NotEqual("000510", no)
        frm = Open(no)
        Try
            AppHarness.Run(Sub()
                               Assert.Equal("LB J3 COPY", frm.qtbDescription.Text)
                               Assert.Equal("000103", frm.VendorNumber)
                               Assert.Equal(350D, CDec(frm.qgLB.GetCellValue("colPayment", 0)))
                           End Sub)
        Finally
            AppHarness.Run(Sub() frm.Close())
        End Try
    End Sub

    <Fact>
    Public Sub ChangeSavedWithSaveAndReturn_ClosesTheForm_AndShowsAfterReopening()
        Dim frm = Open("000511")
        AppHarness.Run(Sub()
                           Click(frm.tsbChange)
                           frm.qtbDescription.Text = "LB J3 RETURNED"
                       End Sub)
        Assert.Equal("000511", SaveAndReturn(frm))
        Assert.True(AppHarness.Run(Function() frm.IsDisposed OrElse Not frm.Visible))

        frm = Open("000511")
        Assert.Equal("LB J3 RETURNED", AppHarness.Run(Function() frm.qtbDescription.Text))
        AppHarness.Run(Sub() frm.Close())
    End Sub

End Class
