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

End Class
