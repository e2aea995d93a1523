Imports CybeLia

''' <summary>
''' The district's batch setting, read at the start and when a move/hold (HP) item is opened, and the open batches read with it, which
''' the travel claim and credit memo results check a transaction's batch against. TC 000301 and CM 000401 (batch 0001,
''' open) are only read here.
''' </summary>
Public Class BatchTests

    ''' <summary>Opens travel claim <paramref name="tcNo"/> from node HP as a double-click does, then closes its form.</summary>
    Private Shared Sub OpenInMoveHold(ByVal f As frmMain, ByVal tcNo As String)
        PayablesTests.SelectNode(f, "HP")
        AppHarness.Run(Sub()
                           Dim crit As ucTMMoveHoldPayments = f.ucTMMoveHoldPayments
                           For i As Integer = 0 To crit.qdlTNXType.Items.Count - 1
                               If crit.qdlTNXType.Items(i).ToString.StartsWith("TC") Then crit.qdlTNXType.SelectedIndex = i
                           Next
                           crit.qtbTNXLo.Text = tcNo
                           crit.qtbTNXHi.Text = tcNo
                           f.tsbSearch.PerformClick()
                           Dim r As ucTMMoveHoldPaymentsResults = f.ucTMMoveHoldPaymentsResults
                           r.qgResults.CurrentCell = r.qgResults.Rows(r.GetRowByTnxNo("TC", tcNo)).Cells(0)
                           r.GenerateAPInfo()
                       End Sub)
        PayablesTests.Pump()
        AppHarness.Run(Sub() _APTMNTData.APTMNTForm.Close())
    End Sub

    ''' <summary>Searches node <paramref name="node"/> for number <paramref name="no"/>, makes its row current and returns whether Change is allowed, and why not.</summary>
    Private Shared Function MayChange(ByVal f As frmMain, ByVal node As String, ByVal no As String) As String
        Return AppHarness.Run(Function()
                                  f.tvMain.SelectedNode = f.tvMain.Nodes.Find(node, True)(0)
                                  If node = "TC" Then
                                      f.ucTravelclaims.TCLoNumber.Text = no
                                      f.ucTravelclaims.TCHiNumber.Text = no
                                      f.tsbSearch.PerformClick()
                                      Dim r = f.utlTravelClaimsResults
                                      r.qgResults.CurrentCell = r.qgResults.Rows(r.GetRowIndex(no)).Cells(1)
                                      r.OpenUpdateButton()
                                      Return r.openUpdate & " " & r.OpenUpdateReason
                                  End If
                                  f.ucCreditmemos.CMLoNumber.Text = no
                                  f.ucCreditmemos.CMHiNumber.Text = no
                                  f.tsbSearch.PerformClick()
                                  Dim c = f.ucCreditMemosResults
                                  c.qgResults.CurrentCell = c.qgResults.Rows(c.GetRowIndex(no)).Cells(1)
                                  c.OpenUpdateButton()
                                  Return c.openUpdate & " " & c.OpenUpdateReason
                              End Function).Trim
    End Function

    <Fact>
    Public Sub AfterAnHPItemIsOpened_BatchingIsOn_AndTransactionsInAnOpenBatchMayStillBeChanged()
        Dim f = TCTests.Main()
        OpenInMoveHold(f, "000301")
        Assert.True(AppHarness.Run(Function() modGlobal._BatchData.booEnvironmentSet))
        Assert.Equal("True", MayChange(f, "TC", "000301"))
        Assert.Equal("True", MayChange(f, "CM", "000401"))
    End Sub

    ''' <summary>
    ''' The start (the main window's Load, raised again here on a batch state not yet read) reads the district's batch
    ''' setting and its open batches, so the data forms offer and check batches before any move/hold item is opened.
    ''' </summary>
    <Fact>
    Public Sub AtTheStart_BatchingIsOn_AndTheOpenBatchesAreRead()
        Dim f = TCTests.Main()
        Dim before As BatchInfo = AppHarness.Run(Function() modGlobal._BatchData)
        Try
            AppHarness.Run(Sub()
                               modGlobal._BatchData = New BatchInfo
                               GetType(Form).GetMethod("OnLoad", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(f, New Object() {EventArgs.Empty})
                           End Sub)
            Assert.True(AppHarness.Run(Function() modGlobal._BatchData.booEnvironmentSet))
            Assert.Equal({"0001", "0003", "0004", "0005"}, AppHarness.Run(Function() modGlobal._BatchData._SearchData.Select(Function(b) CStr(b.BatchNo).Trim).ToArray))
        Finally
            AppHarness.Run(Sub() modGlobal._BatchData = before)
        End Try
    End Sub

    ''' <summary>The over-encumbrance percent is each program's own: POPYMT's option says 10.00; a program with no option record gets 0.</summary>
    <Fact>
    Public Sub GoPercentIsReadForEachProgramAsked()
        TCTests.Main()
        Assert.Equal(10.0, AppHarness.Run(Function() GlobalServerCalls.GetGoPercent("POPYMT")))
        Assert.Equal(0.0, AppHarness.Run(Function() GlobalServerCalls.GetGoPercent("NOOPTN")))
    End Sub

End Class
