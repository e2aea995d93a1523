''' <summary>
''' Detail lines of a pay voucher typed as the user does: Open Next Row opens the account cell of the next empty line, and
''' what the user types next goes there, wherever the focus was before.
''' </summary>
Public Class PVLineTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        AppHarness.Run(Sub()
                           Dim frm = CybeLia.PayVoucherInfo._frmPVInfoX
                           If frm IsNot Nothing AndAlso Not frm.IsDisposed Then
                               frm.ClearDirtyFlag()
                               frm.Close()
                           End If
                       End Sub)
    End Sub

    ''' <summary>
    ''' From the batch box, Open Next Row takes the focus to the account cell of the first empty line, so the digits the user
    ''' types next go into the grid and not into the batch box.
    ''' </summary>
    <Fact>
    Public Sub OpenNextRow_FromTheBatchBox_TakesTheFocusToTheAccountCell()
        Dim f = TCTests.Main()
        AppHarness.Run(Sub()
                           f.tvMain.SelectedNode = f.tvMain.Nodes.Find("PV", True)(0)
                           f.tsbAdd.PerformClick()
                           Dim frm = CybeLia.PayVoucherInfo._frmPVInfoX
                           frm.qtbDescription.Text = "J1 LINE FOCUS"
                           frm.qcbBatchNumber.Focus()
                           Assert.True(frm.qcbBatchNumber.Focused)
                           frm.tsbAddRow.PerformClick()
                           Dim g = frm.qgPV
                           Assert.True(g.IsCurrentCellInEditMode)
                           Assert.Equal("colAcctNumber", g.CurrentCell.OwningColumn.Name)
                           Assert.True(g.EditingControl.Focused, "focus is on " & If(frm.ActiveControl Is Nothing, "nothing", frm.ActiveControl.Name))
                           Assert.False(frm.qcbBatchNumber.Focused)
                       End Sub)
    End Sub

    ''' <summary>Types an account and an amount into line <paramref name="row"/> of the detail grid, as the user does.</summary>
    Private Shared Sub TypeLine(ByVal g As DataGridView, ByVal row As Integer, ByVal account As String, ByVal amount As String)
        PVTests.TypeCell(g, row, "colAcctNumber", account)
        PVTests.TypeCell(g, row, "colPayment", amount)
    End Sub

    ''' <summary>Searches PV <paramref name="no"/> from the main window and opens it from the results, as a double-click does.</summary>
    Private Shared Function Open(ByVal f As CybeLia.frmMain, ByVal no As String) As CybeLia.frmPVInfoX
        f.tvMain.SelectedNode = f.tvMain.Nodes.Find("PV", True)(0)
        f.ucPayvoucher.PVLoNumber.Text = no
        f.ucPayvoucher.PVHiNumber.Text = no
        f.tsmRetrieveData.PerformClick()
        f.ucPayVoucherResults.qgResults.CurrentCell = f.ucPayVoucherResults.qgResults.Rows(0).Cells("colPVNumber")
        f.ucPayVoucherResults.ShowPVDetail()
        Return CybeLia.PayVoucherInfo._frmPVInfoX
    End Function

    ''' <summary>
    ''' A line typed into the row for adding of a voucher of 1099 vendor 000102 (1099 preset 7, use-tax default N) shows
    ''' its number, the 1099 flag 7 and the use-tax default, and is saved with them: the grid presets the row for adding
    ''' when the user adds the line before it. The first line added in Change to the voucher opened again carries them too,
    ''' saved and opened once more: the form presets the row for adding while it loads the lines, before it is shown.
    ''' </summary>
    <Fact>
    Public Sub NewRow_OfA1099Vendor_CarriesAndSavesThe1099FlagAndUseTaxDefault()
        Dim f = TCTests.Main()
        Dim no As String = Nothing
        AppHarness.Run(Sub()
                           f.tvMain.SelectedNode = f.tvMain.Nodes.Find("PV", True)(0)
                           f.tsbAdd.PerformClick()
                           Dim frm = CybeLia.PayVoucherInfo._frmPVInfoX
                           frm.VendorNumber = "000102"
                           frm.qtbDescription.Text = "J1 LINE 1099"
                           frm.qcbBatchNumber.SelectedIndex = frm.qcbBatchNumber.FindString("0001")
                           Dim g = frm.qgPV
                           TypeLine(g, 0, "0100005800001", "10.00")
                           TypeLine(g, 1, "0100004300001", "20.00")
                           Assert.Equal({"2", "7", "N"}, {CStr(g.Rows(1).HeaderCell.Value), CStr(g.Rows(1).Cells("col1099Flag").Value), Left(CStr(g.Rows(1).Cells("colUseTaxFlag").Value), 1)})
                           frm.tsbSaveandStay.PerformClick()
                           Dim saved = frm.CurrPVRecord.DetailRecords.Single(Function(d) d.Value.ApdtAmount = 20)
                           Assert.Equal({"7", "N"}, {saved.Value.Apdt1099, saved.Value.ApdtUFlag})
                           no = frm.qtbPayvoucher.Text.Trim
                           frm.Close()
                       End Sub)
        AppHarness.Run(Sub()
                           Dim frm = Open(f, no)
                           frm.tsbChange.PerformClick()
                           TypeLine(frm.qgPV, 2, "0100004400001", "30.00")
                           frm.tsbSaveandReturn.PerformClick()
                           Dim line = Open(f, no).qgPV.Rows(2)
                           Assert.Equal({"30.00", "7", "N"}, {CStr(line.Cells("colPayment").Value), CStr(line.Cells("col1099Flag").Value), Left(CStr(line.Cells("colUseTaxFlag").Value), 1)})
                       End Sub)
    End Sub

    ''' <summary>The second and third of four lines cleared before the save: the voucher is saved with the other two lines.</summary>
    <Fact>
    Public Sub ClearedLines_AreLeftOutAndTheVoucherIsSaved()
        Dim f = TCTests.Main()
        AppHarness.Run(Sub()
                           f.tvMain.SelectedNode = f.tvMain.Nodes.Find("PV", True)(0)
                           f.tsbAdd.PerformClick()
                           Dim frm = CybeLia.PayVoucherInfo._frmPVInfoX
                           frm.VendorNumber = "000102"
                           frm.qtbDescription.Text = "C2 CLEARED LINES"
                           frm.qcbBatchNumber.SelectedIndex = frm.qcbBatchNumber.FindString("0001")
                           Dim g = frm.qgPV
                           TypeLine(g, 0, "0100004300001", "10.00")
                           TypeLine(g, 1, "0100004400001", "20.00")
                           TypeLine(g, 2, "0100005800001", "30.00")
                           TypeLine(g, 3, "0100004300001", "40.00")
                           PVTests.TypeCell(g, 1, "colAcctNumber", "")
                           PVTests.TypeCell(g, 2, "colAcctNumber", "")
                           frm.tsbSaveandStay.PerformClick()
                           Assert.Matches("^\d{6}$", frm.qtbPayvoucher.Text.Trim)
                           Assert.Equal({10D, 40D}, frm.CurrPVRecord.DetailRecords.Select(Function(d) CDec(d.Value.ApdtAmount)))
                       End Sub)
    End Sub

End Class
