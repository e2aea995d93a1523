''' <summary>
''' Revolving cash (node RC) through the main window, on the tests' own data: RC 000601 (vendor 000104, two lines on
''' 0100004300001 and 0100005200001, unpaid); the revolving cash account is 0100009130000.
''' </summary>
Public Class RCTests

    Private Shared ReadOnly Flags As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance

    ''' <summary>Node RC, number range lo..hi, Retrieve; "number/type" of each row listed.</summary>
    Private Shared Function Search(ByVal lo As String, ByVal hi As String) As List(Of String)
        Dim f = AppHarness.MainForm()
        LBTests.SelectNode("RC")
        Return AppHarness.Run(Function()
                                  f.ucRevCashPayments.TNXLoNumber.Text = lo
                                  f.ucRevCashPayments.TNXHiNumber.Text = hi
                                  f.tsmRetrieveData.PerformClick()
                                  Return f.ucRevCashPaymentsResults.qgResults.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("colItemNo").Value) & "/" & CStr(r.Cells("colTransType").Value)).ToList
                              End Function)
    End Function

    ''' <summary>The message the form shows in its status bar.</summary>
    Private Shared Function FormStatus(ByVal frm As Form) As String
        Return CStr(frm.GetType.GetField("_SSManager", Flags).GetValue(frm).getStatusMessage())
    End Function

    <Fact>
    Public Sub IncreaseOfTheBalance_IsSavedAsANewBalanceTransaction_FoundByASearch()
        Assert.Contains("000601/R", Search("", ""))
        Dim f = AppHarness.MainForm()
        Dim frm = AppHarness.Run(Function()
                                     Assert.True(f.tsmIncreaseRCBalance.Enabled)
                                     f.tsmIncreaseRCBalance.PerformClick()
                                     Return Application.OpenForms.OfType(Of CybeLia.frmIncreaseRCBalance).Last
                                 End Function)
        Dim status As String = AppHarness.Run(Function()
                                                  frm.UcVendorDisplay1.VendorNumber = "000190"
                                                  frm.qtbDescription.Text = "RC J3 INCREASE"
                                                  frm.qdpInvoiceDate.Value = New Date(2025, 9, 20)
                                                  frm.qacAccount.Text = "01-0000-9130-000"
                                                  frm.qtbAmount.Text = "250.00"
                                                  If frm.qcbBatchNumber.Visible Then frm.qcbBatchNumber.SelectedIndex = Enumerable.Range(0, frm.qcbBatchNumber.Items.Count).First(Function(i) frm.qcbBatchNumber.Items(i).ToString.StartsWith("0003"))
                                                  LBTests.Click(frm.tsbSaveandStay)
                                                  Return FormStatus(frm)
                                              End Function)
        Dim m = System.Text.RegularExpressions.Regex.Match(status, "New RC # is (\d{6})")
        Assert.True(m.Success, "Save gave: " & status & " / " & AppHarness.LastMessage())
        AppHarness.Run(Sub() frm.Close())
        Dim no As String = m.Groups(1).Value
        Assert.Equal({no & "/B"}, Search(no, no).ToArray)
    End Sub

    <Fact>
    Public Sub OpeningAPayment_ShowsItsVendorAndLines()
        Assert.Equal({"000601/R"}, Search("000601", "000601").ToArray)
        Dim f = AppHarness.MainForm()
        Dim shown As String = AppHarness.Run(Function()
                                                 f.ucRevCashPaymentsResults.qgResults.GoToRow(0)
                                                 f.ucRevCashPaymentsResults.GenerateRCInfo()
                                                 Dim frm = Application.OpenForms.OfType(Of CybeLia.frmRevCash).Last
                                                 Dim text As String = frm.qtbTNXNo.Text & "|" & frm.qtbDescription.Text & "|" & frm.qgPV.RowCount
                                                 frm.Close()
                                                 Return text
                                             End Function)
        Assert.StartsWith("000601|RC REIMB SEPT|", shown)
    End Sub

    ''' <summary>
    ''' Delete from the main toolbar: RC 000601 in the revolving batch (type R) is refused, RC 000690 (batch 0001) is deleted
    ''' on the server; a later search with fewer rows than the row that was current still lists its results.
    ''' </summary>
    <Fact>
    Public Sub Delete_RemovesThePaymentUnlessItsBatchIsRevolving_AndTheNextSearchStillWorks()
        Dim f = AppHarness.MainForm()
        Dim deleteRow = Sub(no As String)
                            Dim rows = Search("", "")
                            AppHarness.Run(Sub()
                                               f.ucRevCashPaymentsResults.qgResults.GoToRow(rows.FindIndex(Function(r) r.StartsWith(no)))
                                               f.tsbDelete.PerformClick()
                                           End Sub)
                        End Sub
        AppHarness.ClearMessages()
        deleteRow("000601")
        Assert.StartsWith("Cannot delete #000601", AppHarness.LastMessage())
        Assert.Contains("000690/R", Search("", ""))
        deleteRow("000690")
        Assert.Equal({"000601/R"}, Search("000601", "000601").ToArray)
        Assert.DoesNotContain("Search failed", AppHarness.Run(Function() f.tsslStatus.Text))
        Assert.Empty(Search("000690", "000690"))
    End Sub

End Class
