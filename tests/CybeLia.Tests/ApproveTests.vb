''' <summary>
''' Approve / change due-date status (node AP): PV 000191 and 000192 of the tests' data lie in due-date batch 0004, due
''' 08/20/2025, entered (no approval status yet); so does CL payment 000802 0001.
''' </summary>
Public Class ApproveTests
    Implements IDisposable

    ''' <summary>
    ''' The install here and the removal in Dispose run around each test, since xUnit builds a fresh
    ''' instance of the class for every test and disposes it afterwards.
    ''' </summary>
    Public Sub New()
        CustomMessageBoxes.Install()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        CustomMessageBoxes.Remove()
    End Sub

    ''' <summary>Shows node AP and fills its criteria as the user does: batch 0004, PV only, the status, the due dates.</summary>
    Private Shared Sub Criteria(ByVal f As CybeLia.frmMain, ByVal status As String, ByVal dueFrom As Date, ByVal dueTo As Date)
        ' Node AP may appear only after the tree is filled. Each check runs on the UI thread, but
        ' the sleep runs on the test thread so the UI thread stays free. After 60 seconds the loop
        ' gives up, and the Find(...)(0) below then fails the test.
        Dim until As Date = Date.Now.AddSeconds(60)
        Do While AppHarness.Run(Function() f.tvMain.Nodes.Find("AP", True).Length) = 0 AndAlso Date.Now < until
            Threading.Thread.Sleep(100)
        Loop
        ' The criteria load their lists when first shown, so they are filled after that.
        AppHarness.Run(Sub()
                           ' Selecting the node shows the criteria control. DoEvents lets the
                           ' handlers it triggers run inside this step.
                           f.tvMain.SelectedNode = f.tvMain.Nodes.Find("AP", True)(0)
                           Application.DoEvents()
                       End Sub)
        ' This is a second step, queued only after the first has returned, so the batch and status
        ' lists have loaded before items are picked from them.
        AppHarness.Run(Sub()
                           With f.ucApproveTransaction
                               .qdlBatch.SelectItemByTag("0004")
                               ' Clearing every type and then ticking PV alone leaves PV as the
                               ' only type searched.
                               UserClicks.Click(.btnSelectNone)
                               .qchkPV.Checked = True
                               ' An empty status clears the selection (index -1).
                               ' SearchWithoutMatchOrWithoutStatus_SaysSo uses this to search
                               ' without a status.
                               If status = "" Then .qdlStatus.SelectedIndex = -1 Else .qdlStatus.SelectItemByTag(status)
                               .qdpDueDateBegin.Value = dueFrom
                               .qdpDueDateEnd.Value = dueTo
                           End With
                       End Sub)
    End Sub

    ''' <summary>Search (toolbar); the PV numbers listed, in order.</summary>
    Private Shared Function Search(ByVal f As CybeLia.frmMain) As String
        ' Clicking and reading happen in one UI step, so the grid is read only after the click
        ' handler has finished. Each row gives type plus number, e.g. "PV" & "000191" =
        ' "PV000191". No rows gives "".
        Return AppHarness.Run(Function()
                                  UserClicks.Click(f.tsbSearch)
                                  Return String.Join(",", f.ucApproveTransactionResults.qgResults.Rows.Cast(Of DataGridViewRow).
                                                     Select(Function(r) CStr(r.Cells("colTnxType").Value) & CStr(r.Cells("colTnxNo").Value)))
                              End Function)
    End Function

    <Fact>
    Public Sub TwoTicked_ChangeToHeldForAuditApproval_ShowInALaterSearch()
        Dim f = AppHarness.MainForm()
        AppHarness.ClearMessages()
        Criteria(f, "T", #8/1/2025#, #8/31/2025#)
        Assert.Equal("PV000191,PV000192", Search(f))
        ' The answer is queued before the click because the harness timer answers message boxes
        ' while btnChangeStatus's handler is still running on the UI thread. The next box takes
        ' it.
        AppHarness.Answers.Enqueue(DialogResult.Yes)
        Dim after As String = AppHarness.Run(Function()
                                                 With f.ucApproveTransactionResults
                                                     For Each r As DataGridViewRow In .qgResults.Rows
                                                         r.Cells("colChangeStatus").Value = True
                                                     Next
                                                     .qdlChangeStatus.SelectItemByTag("N")
                                                     UserClicks.Click(.btnChangeStatus)
                                                     ' RowCount is read after the click handler,
                                                     ' including any search it ran, has returned.
                                                     Return .qgResults.RowCount
                                                 End With
                                             End Function)
        ' Assert.Contains over a list needs an element equal to this text, not one that merely
        ' contains it.
        Assert.Contains("Update successful", AppHarness.Messages)
        ' Yes searched again: nothing is left in the entered status.
        Assert.Equal(0, after)
        ' The same two PVs now match only under the new status "N".
        Criteria(f, "N", #8/1/2025#, #8/31/2025#)
        Assert.Equal("PV000191,PV000192", Search(f))
        Assert.Equal("Held for Audit Approval,Held for Audit Approval", AppHarness.Run(Function() String.Join(",", f.ucApproveTransactionResults.qgResults.Rows.Cast(Of DataGridViewRow).
                                                                    Select(Function(r) CStr(r.Cells("colXDueDateStatus").Value).Trim))))
    End Sub

    <Fact>
    Public Sub SearchWithoutMatchOrWithoutStatus_SaysSo()
        Dim f = AppHarness.MainForm()
        ' No transaction of batch 0004 is due in January 2024.
        Criteria(f, "T", #1/1/2024#, #1/31/2024#)
        Assert.Equal("", Search(f))
        Assert.Equal("No transactions found", AppHarness.Run(Function() f.tsslStatus.Text))
        ' With no results the change button stays hidden.
        Assert.False(AppHarness.Run(Function() f.ucApproveTransactionResults.btnChangeStatus.Visible))
        Criteria(f, "", #8/1/2025#, #8/31/2025#)
        ' The returned list is ignored; only the status bar text matters here.
        Search(f)
        Assert.Equal("No status selected.", AppHarness.Run(Function() f.tsslStatus.Text))
    End Sub

    <Fact>
    Public Sub ChangeWithoutTickedRows_IsRefused()
        Dim f = AppHarness.MainForm()
        ' The two PVs are entered, or held for audit approval once the change test has run.
        Criteria(f, "T", #8/1/2025#, #8/31/2025#)
        ' xUnit fixes no order between tests, so the PVs may carry either status. An empty result
        ' under "T" means the change test already ran.
        If Search(f) = "" Then
            Criteria(f, "N", #8/1/2025#, #8/31/2025#)
            Search(f)
        End If
        Dim status As String = AppHarness.Run(Function()
                                                  With f.ucApproveTransactionResults
                                                      ' The rows come ticked; the user unticks them all.
                                                      UserClicks.Click(.mnuCheckNone)
                                                      ' A status is chosen so that the only thing refused
                                                      ' is the lack of ticked rows.
                                                      .qdlChangeStatus.SelectItemByTag("A")
                                                      UserClicks.Click(.btnChangeStatus)
                                                  End With
                                                  ' The status is read in the same step, right after
                                                  ' the click handler returns.
                                                  Return f.tsslStatus.Text
                                              End Function)
        Assert.Equal("No transactions have been selected to be changed", status)
    End Sub

    <Fact>
    Public Sub CLPaymentOfLastYearsPayable_ShowsThePayablesAccount()
        Dim f = AppHarness.MainForm()
        ' CL 000802 0001 of the tests' data, in batch 0004, pays EP 000802 of FY 25 (account 0100004300001).
        Criteria(f, "T", #8/1/2025#, #8/31/2025#)
        AppHarness.Run(Sub()
                           ' PV is swapped for CL after Criteria has ticked PV, so only CL
                           ' transactions are searched.
                           f.ucApproveTransaction.qchkPV.Checked = False
                           f.ucApproveTransaction.qchkCL.Checked = True
                       End Sub)
        Assert.Equal("CL000802", Search(f))
        ' Dashes and surrounding spaces are removed, so only the account's digits are compared.
        Assert.Equal("0100004300001", AppHarness.Run(Function() CStr(f.ucApproveTransactionResults.qgResults.Rows(0).Cells("colAcctClass").Value).Replace("-", "").Trim))
    End Sub

    <Fact>
    Public Sub Browser_PagesBetweenItsPages()
        Dim f = AppHarness.MainForm()
        Dim pages As String = AppHarness.Run(Function()
                                                 ' The browser is built and used on the UI thread
                                                 ' without being shown. The Finally block closes it
                                                 ' even when a step throws.
                                                 Dim b As New CybeLia.frmBrowser
                                                 Try
                                                     Dim one As New CybeLia.HTMLPage With {.Html = "<html><body>one</body></html>", .Key = "one"}
                                                     Dim two As New CybeLia.HTMLPage With {.Html = "<html><body>two</body></html>", .Key = "two"}
                                                     b.LoadHTML(one)
                                                     b.LoadHTML(two)
                                                     ' The page loaded last is the current one. The
                                                     ' expected trace is: two, then previous gives one,
                                                     ' next gives two, and first gives one.
                                                     Dim seen As String = b.CurrHTMLPage.Key
                                                     UserClicks.Click(b.tsbViewPrevious)
                                                     seen &= "," & b.CurrHTMLPage.Key
                                                     UserClicks.Click(b.tsbViewNext)
                                                     seen &= "," & b.CurrHTMLPage.Key
                                                     UserClicks.Click(b.tsbViewFirst)
                                                     seen &= "," & b.CurrHTMLPage.Key
                                                     ' The Views menu lists each page after its eight fixed items; picking one shows it.
                                                     Dim history = b.mnuViews.DropDownItems.Cast(Of ToolStripItem).Skip(8).ToList
                                                     seen &= "|" & String.Join("/", history.Select(Function(i) i.Text))
                                                     ' Picking the second entry should show "two". With
                                                     ' any other count the suffix is left off, and the
                                                     ' assert below fails.
                                                     If history.Count = 2 Then UserClicks.Click(history(1)) : seen &= "," & b.CurrHTMLPage.Key
                                                     Return seen
                                                 Finally
                                                     b.Close()
                                                 End Try
                                             End Function)
        Assert.Equal("two,one,two,one|one/two,two", pages)
    End Sub

End Class
