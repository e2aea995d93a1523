''' <summary>
''' A line typed into a payment grid with the Tab key between its cells, as the keyboard gives it (the grid's ProcessDialogKey),
''' on the revolving cash form (node RC, Add), whose grid Enter handler re-selects the current cell and starts editing it.
''' </summary>
Public Class GridTests

    ''' <summary>Presses Tab in grid g as the keyboard gives it (the grid's ProcessDialogKey).</summary>
    Friend Shared Sub PressTab(ByVal g As TELTANORSystem.GUI.Controls.TELTANORGridNET)
        GetType(TELTANORSystem.GUI.Controls.TELTANORGridNET).GetMethod("ProcessDialogKey", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(g, New Object() {Keys.Tab})
    End Sub

    <Fact>
    Public Sub LineTypedWithTabBetweenCells_KeepsEachValue()
        Dim f = AppHarness.MainForm()
        LBTests.SelectNode("RC")
        Dim frm = AppHarness.Run(Function()
                                     f.tsbAdd.PerformClick()
                                     Return Application.OpenForms.OfType(Of CybeLia.frmRevCash).Last
                                 End Function)
        Try
            Dim line As String = AppHarness.Run(Function()
                                                    Dim g = frm.qgPV
                                                    frm.UcVendorDisplay1.VendorNumber = "000190"
                                                    frm.tsbAddRow.PerformClick()
                                                    ' account, Tab past the account lookup button to the vendor, the vendor's name, then the amount
                                                    g.EditingControl.Text = "0100004300001"
                                                    PressTab(g)
                                                    PressTab(g)
                                                    g.EditingControl.Text = "000104"
                                                    PressTab(g)
                                                    PressTab(g)
                                                    g.EditingControl.Text = "25.00"
                                                    PressTab(g)
                                                    Return Convert.ToString(g.GetCellValue("colAcctNumber", 0)) & "|" & Convert.ToString(g.GetCellValue("colVendorNumber", 0)) & "|" &
                                                        Convert.ToString(g.GetCellValue("colPayment", 0)) & "|" & g.CurrentCell.OwningColumn.Name
                                                End Function)
            Assert.Equal("01-0000-4300-001|000104|25.00|colCheckNo", line)
        Finally
            ' closed unsaved (the question whether to lose the changes is answered Yes)
            AppHarness.Run(Sub() frm.Close())
        End Try
    End Sub

End Class
