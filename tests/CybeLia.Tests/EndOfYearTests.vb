''' <summary>
''' End-of-year mass transactions (node EM): PO 000880 of the tests' data has two open lines, 400.00 and 300.00.
''' </summary>
Public Class EndOfYearTests
    Implements IDisposable

    ''' <summary>The rows of the update results dialog, as "po line type amount date message" each.</summary>
    Private ReadOnly _results As New List(Of String)

    ''' <summary>
    ''' xUnit builds a new instance for each test, so _results starts empty every time; this
    ''' constructor and Dispose bracket each test with the message-box hook.
    ''' </summary>
    Public Sub New()
        CustomMessageBoxes.Install()
        ' Returns False for any form that is not the update results dialog, or when that dialog
        ' carries no SaveResult; it returns True only after the dialog's rows have been recorded
        ' and the dialog has been closed.
        CustomMessageBoxes.Others = Function(f As Form)
                                        Dim dlg = TryCast(f, CybeLia.frmEndOfYearMassTransactionsUpdateResults)
                                        If dlg Is Nothing OrElse dlg.SaveResult Is Nothing Then Return False
                                        ' Each status becomes one space-separated row, trimmed so
                                        ' the asserts can compare whole strings such as "000880
                                        ' 0001 L 100.00 06/30/2026 LIABILITY POSTED".
                                        For Each st In dlg.SaveResult.PORecordUpdateStatusList
                                            _results.Add(Trim(st.PONo) & " " & Trim(st.LineNo) & " " & st.TransactionType & " " & Trim(st.AmountPosted) & " " & Trim(st.InvoiceDate) & " " & Trim(st.StatusMessage))
                                        Next
                                        ' Clearing SaveResult makes the guard above return False
                                        ' if the same dialog is handed over again, so its rows are
                                        ' never added twice.
                                        dlg.SaveResult = Nothing
                                        UserClicks.Click(dlg.btnOK)
                                        Return True
                                    End Function
    End Sub

    ''' <summary>
    ''' Undoes Install so the hook set in the constructor does not outlive this test.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        CustomMessageBoxes.Remove()
    End Sub

    ''' <summary>
    ''' Node EM, PO range 880, Search; the results as "line balance" each. With <paramref name="twice"/> the user
    ''' clicks Search again before the first search has its answer.
    ''' </summary>
    Private Shared Function Search(Optional ByVal twice As Boolean = False) As String
        Dim f = AppHarness.MainForm()
        Dim until As Date = Date.Now.AddSeconds(60)
        ' Polls every 100 ms, for at most 60 seconds, until node EM exists; if it never appears,
        ' the Find(...)(0) below throws.
        Do While AppHarness.Run(Function() f.tvMain.Nodes.Find("EM", True).Length) = 0 AndAlso Date.Now < until
            Threading.Thread.Sleep(100)
        Loop
        AppHarness.Run(Sub()
                           f.tvMain.SelectedNode = f.tvMain.Nodes.Find("EM", True)(0)
                           ' Pumps pending messages so the selection's handlers run before the
                           ' search fields are filled.
                           Application.DoEvents()
                       End Sub)
        Return AppHarness.Run(Function()
                                  f.ucEndOfYearTransactions.txtPOFrom_1.Text = "880"
                                  ' The second click is only posted to the UI queue; it runs the
                                  ' next time the UI thread processes messages, which can be while
                                  ' the first search is still waiting.
                                  If twice Then f.BeginInvoke(New Action(Sub() UserClicks.Click(f.tsbSearch)))
                                  UserClicks.Click(f.tsbSearch)
                                  ' The grid is read only after the click or clicks have returned.
                                  Return Lines(f.ucEndOfYearTransactionsResults.qgResults)
                              End Function)
    End Function

    ''' <summary>
    ''' Gives "" when the grid is not bound to a POAccountRecord list; otherwise "line balance"
    ''' pairs joined by commas, e.g. LineNo "0001" with balance 400 gives "1 400.00".
    ''' </summary>
    Private Shared Function Lines(ByVal grid As DataGridView) As String
        Dim recs = TryCast(grid.DataSource, List(Of CybeLia.EndOfYearMassTransactionsManager.POAccountRecord))
        If recs Is Nothing Then Return ""
        Return String.Join(",", recs.Select(Function(r) CInt(r.LineNo) & " " & r.AccountBalanceAsDecimal.ToString("0.00")))
    End Function

    ''' <summary>The results as "line liabilityPosted liabilityPending rollOnFile" each.</summary>
    Private Shared Function Sums(ByVal grid As DataGridView) As String
        ' Same binding check as Lines; the three amounts are trimmed but not reformatted, e.g. "1
        ' 100.00 0.00 0.00".
        Dim recs = TryCast(grid.DataSource, List(Of CybeLia.EndOfYearMassTransactionsManager.POAccountRecord))
        If recs Is Nothing Then Return ""
        Return String.Join(",", recs.Select(Function(r) CInt(r.LineNo) & " " & Trim(r.AccountLiabilityPostedAmount) & " " & Trim(r.AccountLiabilityUnPostedAmount) & " " & Trim(r.AccountToRollAmount)))
    End Function

    ''' <summary>Opens the results in frmEMInfo (Add Item) and enters a liquidation and a roll amount per line, each dated 063026 (six digits).</summary>
    Private Shared Function Enter(ByVal liq1 As String, ByVal roll2 As String) As CybeLia.frmEMInfo
        Dim f = AppHarness.MainForm()
        Return AppHarness.Run(Function()
                                  UserClicks.Click(f.ucEndOfYearTransactionsResults.tsbAddItem)
                                  Application.DoEvents()
                                  ' Single throws unless exactly one frmEMInfo is open, so a
                                  ' leftover form from another test fails here.
                                  Dim em = Application.OpenForms.OfType(Of CybeLia.frmEMInfo).Single
                                  For Each r As DataGridViewRow In em.qgRecords.Rows
                                      Dim rec = CType(r.DataBoundItem, CybeLia.EndOfYearMassTransactionsManager.POAccountRecord)
                                      If CInt(rec.LineNo) = 1 Then rec.LiabilityAmount = liq1 : rec.InvoiceDateStrL = "063026"
                                      If CInt(rec.LineNo) = 2 Then rec.RollAmount = roll2 : rec.InvoiceDateStrR = "063026"
                                  Next
                                  Return em
                              End Function)
    End Function

    <Fact>
    Public Sub LiquidateOneLineAndRollAnother_BalancesFall_ResultsListBoth_AndTheirSumsShow()
        ' A precondition: the two open lines must be at their starting balances of 400.00 and
        ' 300.00.
        Assert.Equal("1 400.00,2 300.00", Search())
        Dim em = Enter("100.00", "50.00")
        Try
            ' Saving raises the results dialog, which the constructor's hook records into _results
            ' and closes.
            AppHarness.Run(Sub() UserClicks.Click(em.tsbSaveAndReturn))
            Assert.Equal(2, _results.Count)
            Assert.Contains("000880 0001 L 100.00 06/30/2026 LIABILITY POSTED", _results)
            Assert.Contains("000880 0002 R 50.00 06/30/2026 ROLLED", _results)
            ' Save and return searched again.
            Assert.Equal("1 300.00,2 250.00", AppHarness.Run(Function() Lines(AppHarness.MainForm().ucEndOfYearTransactionsResults.qgResults)))
            ' The posted liquidation and the roll are on file against their lines.
            Assert.Equal("1 100.00 0.00 0.00,2 0.00 0.00 50.00", AppHarness.Run(Function() Sums(AppHarness.MainForm().ucEndOfYearTransactionsResults.qgResults)))
            Assert.True(AppHarness.Run(Function() em.IsDisposed))
        Finally
            ' Closes the form only when an assert failed before the save closed it.
            AppHarness.Run(Sub() If Not em.IsDisposed Then em.Close())
        End Try
    End Sub

    ''' <summary>The Jul 1 - Sep 30 range is the first quarter of fiscal year 26: it lists PO 000880 of 08/01/2025.</summary>
    <Fact>
    Public Sub TheFirstQuarterRange_ListsThePOsOfJulyToSeptemberOfTheFiscalYear()
        ' Search is called only to open the results panel; its text is not checked.
        Search()
        Dim f = AppHarness.MainForm()
        Dim em = AppHarness.Run(Function()
                                    UserClicks.Click(f.ucEndOfYearTransactionsResults.tsbAddItem)
                                    Application.DoEvents()
                                    Return Application.OpenForms.OfType(Of CybeLia.frmEMInfo).Single
                                End Function)
        Try
            AppHarness.Run(Sub() em.cmbDateRangeType.SelectedIndex = 1)
            ' Two rows are the two open lines of PO 000880.
            Assert.Equal(2, AppHarness.Run(Function() em.qgRecords.Rows.Count))
        Finally
            AppHarness.Run(Sub() If Not em.IsDisposed Then em.Close())
        End Try
    End Sub

    <Fact>
    Public Sub ASecondSearchClickWhileTheFirstWaits_ListsTheLinesAndDoesNotHang()
        Dim once As String = Search()
        ' A hang would keep AppHarness.Run from returning, and a changed listing fails the
        ' comparison.
        Assert.Equal(once, Search(twice:=True))
    End Sub

    <Fact>
    Public Sub SortingByLiability_PutsLinesWithoutOneLast()
        Dim recs As New List(Of CybeLia.EndOfYearMassTransactionsManager.POAccountRecord) From {
            New CybeLia.EndOfYearMassTransactionsManager.POAccountRecord() With {.LineNo = "1", .LiabilityAmount = ""},
            New CybeLia.EndOfYearMassTransactionsManager.POAccountRecord() With {.LineNo = "2", .LiabilityAmount = "25.00"}}
        Dim sorted = CybeLia.EndOfYearMassTransactionsManager.POAccountRecordsViewModel.ApplySorting(recs, "LiabilityAmount", GetType(Decimal), True)
        Assert.Equal("2,1", String.Join(",", sorted.Select(Function(r) r.LineNo)))
    End Sub

    <Fact>
    Public Sub AmountsAboveTheBalance_AreRefusedAndNothingIsPosted()
        Dim before As String = Search()
        Dim em = Enter("250.00", "9999.00")
        Try
            Dim status As String = AppHarness.Run(Function()
                                                      UserClicks.Click(em.tsbSaveAndReturn)
                                                      ' Joins the text of every item on every StatusStrip
                                                      ' of the form, so Contains finds the message
                                                      ' whichever item shows it.
                                                      Return String.Join("|", em.Controls.OfType(Of StatusStrip).SelectMany(Function(s) s.Items.Cast(Of ToolStripItem)).Select(Function(i) i.Text))
                                                  End Function)
            Assert.Contains("Liquidation amount exceeds the account balance for 1 record(s)", status)
            ' No results dialog appeared, so nothing was posted.
            Assert.Empty(_results)
            Assert.False(AppHarness.Run(Function() em.IsDisposed))
        Finally
            AppHarness.Run(Sub() If Not em.IsDisposed Then em.Close())
        End Try
        ' The balances are unchanged from before the refused save.
        Assert.Equal(before, Search())
    End Sub

End Class
