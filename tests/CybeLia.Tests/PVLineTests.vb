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

    ''' <summary>
    ''' A line typed into the row for adding of a voucher of 1099 vendor 000102 (1099 preset 7, use-tax default N) shows
    ''' its number, the 1099 flag 7 and the use-tax default, and is saved with them: the grid presets the row for adding
    ''' when the user adds the line before it.
    ''' </summary>
    <Fact>
    Public Sub NewRow_OfA1099Vendor_CarriesAndSavesThe1099FlagAndUseTaxDefault()
        Dim f = TCTests.Main()
        AppHarness.Run(Sub()
                           f.tvMain.SelectedNode = f.tvMain.Nodes.Find("PV", True)(0)
                           f.tsbAdd.PerformClick()
                           Dim frm = CybeLia.PayVoucherInfo._frmPVInfoX
                           frm.VendorNumber = "000102"
                           frm.qtbDescription.Text = "J1 LINE 1099"
                           frm.qcbBatchNumber.SelectedIndex = frm.qcbBatchNumber.FindString("0001")
                           Dim g = frm.qgPV
                           g.Focus()
                           For Each cell In {Tuple.Create(0, "colAcctNumber", "0100005800001"), Tuple.Create(0, "colPayment", "10.00"), Tuple.Create(1, "colAcctNumber", "0100004300001"), Tuple.Create(1, "colPayment", "20.00")}
                               g.CurrentCell = g.Rows(cell.Item1).Cells(cell.Item2)
                               g.BeginEdit(True)
                               g.EditingControl.Text = cell.Item3
                               g.EndEdit()
                           Next
                           Assert.Equal({"2", "7", "N"}, {CStr(g.Rows(1).HeaderCell.Value), CStr(g.Rows(1).Cells("col1099Flag").Value), Left(CStr(g.Rows(1).Cells("colUseTaxFlag").Value), 1)})
                           frm.tsbSaveandStay.PerformClick()
                           Dim saved = frm.CurrPVRecord.DetailRecords.Single(Function(d) d.Value.ApdtAmount = 20)
                           Assert.Equal({"7", "N"}, {saved.Value.Apdt1099, saved.Value.ApdtUFlag})
                       End Sub)
    End Sub

End Class
