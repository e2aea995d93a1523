''' <summary>
''' Liabilities (node LB): search, open, change, add, add from and delete through the main window, on the tests' own
''' liabilities (LB 000501 is paid; LB 000510 and up are the tests' unpaid ones).
''' </summary>
Public Class LBTests

    ''' <summary>Selects node LB, sets the number range and searches, as the user does; returns the LB numbers listed.</summary>
    Private Shared Function Search(ByVal lo As String, ByVal hi As String) As List(Of String)
        Dim f = AppHarness.MainForm()
        Return AppHarness.Run(Function()
                                  f.tvMain.SelectedNode = f.tvMain.Nodes.Find("LB", True)(0)
                                  f.ucLiabilites.LBLoNumber.Text = lo
                                  f.ucLiabilites.LBHiNumber.Text = hi
                                  f.tsmRetrieveData.PerformClick()
                                  Return f.ucLiabilitesResults.qgResults.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(1).Value)).ToList
                              End Function)
    End Function

    ''' <summary>Types <paramref name="text"/> into a cell of the detail grid, as the user does.</summary>
    Private Shared Sub TypeCell(ByVal g As DataGridView, ByVal row As Integer, ByVal col As String, ByVal text As String)
        g.Focus()
        g.CurrentCell = g.Rows(row).Cells(col)
        g.BeginEdit(True)
        g.EditingControl.Text = text
        g.EndEdit()
    End Sub

    <Fact>
    Public Sub ExploreAdd()
        Dim f = AppHarness.MainForm()
        AppHarness.ClearMessages()
        Dim info As String = AppHarness.Run(Function()
                                                f.tvMain.SelectedNode = f.tvMain.Nodes.Find("LB", True)(0)
                                                f.tsbAdd.PerformClick()
                                                Dim frm = CybeLia.My.MyProject.Forms.frmLBInfo
                                                Dim r = frm.Visible & " mode=" & frm.Mode.ToString & " no=" & frm.qtbPayvoucher.Text & " batchVis=" & frm.qcbBatchNumber.Visible & " items=" & frm.qcbBatchNumber.Items.Count &
                                                    " inv=" & frm.qdpInvoiceDate.DateOnScreen & " rows=" & frm.qgLB.RowCount & " trows=" & CybeLia.modGlobal._LBData.PVInfoAsDataset.Tables(0).Rows.Count & " ds=" & If(frm.qgLB.DataSource Is Nothing, "none", frm.qgLB.DataSource.GetType.Name) & " aur=" & frm.qgLB.AllowUserToAddRows & " cols=" & frm.qgLB.Columns.Count & " bsnew=" & CType(frm.qgLB.DataSource, BindingSource).AllowNew & " bscount=" & CType(frm.qgLB.DataSource, BindingSource).Count & " ro=" & frm.qgLB.ReadOnly & " en=" & frm.qgLB.Enabled & " save=" & frm.tsbSaveandReturn.Enabled
                                                frm.ShowLBDetailResults()
                                                r &= " after=" & frm.qgLB.RowCount
                                                Try
                                                frm.VendorNumber = "000101"
                                                frm.qtbDescription.Text = "LB TEST ADDED"
                                                If frm.qcbBatchNumber.Items.Count > 0 Then frm.qcbBatchNumber.SelectedIndex = 0
                                                TypeCell(frm.qgLB, 0, "colAcctNumber", "0100004300001")
                                                TypeCell(frm.qgLB, 0, "colPayment", "75.25")
                                                Catch ex As Exception
                                                    r &= " FILL " & ex.ToString
                                                End Try
                                                r &= " rows=" & frm.qgLB.RowCount & " vv=" & frm.VendorValid & " batch=" & frm.qcbBatchNumber.Text
                                                frm.tsbSaveandReturn.PerformClick()
                                                Dim ss = frm.GetType.GetField("_SSManager", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(frm)
                                                r &= " status=" & If(frm.IsDisposed, "closed", CStr(ss.getStatusMessage())) & " main=" & f.tsslStatus.Text
                                                Return r
                                            End Function)
        Console.WriteLine("ADD: " & info)
        Console.WriteLine("MSGS: " & String.Join("|", AppHarness.Messages))
    End Sub

    <Fact>
    Public Sub Explore()
        AppHarness.ClearMessages()
        Dim found = Search("", "")
        Console.WriteLine("FOUND: " & String.Join(",", found))
        Console.WriteLine("STATUS: " & AppHarness.Run(Function() AppHarness.MainForm().tsslStatus.Text))
        Console.WriteLine("MSGS: " & String.Join("|", AppHarness.Messages))
        Dim f = AppHarness.MainForm()
        Dim info As String = AppHarness.Run(Function()
                                                Dim g = f.ucLiabilitesResults.qgResults
                                                Try
                                                g.GoToRow(found.IndexOf("000510"))
                                                Catch ex As Exception
                                                    Console.WriteLine("GOTO " & ex.ToString)
                                                End Try
                                                Try
                                                f.ucLiabilitesResults.GetLBInfo()
                                                Catch ex As Exception
                                                    Console.WriteLine("GETLB " & ex.ToString)
                                                End Try
                                                Dim frm = CybeLia.My.MyProject.Forms.frmLBInfo
                                                Return frm.Visible & " no=" & frm.qtbPayvoucher.Text & " desc=" & frm.qtbDescription.Text & " ven=" & frm.VendorNumber & " rows=" & frm.qgLB.RowCount &
                                                    " acct=" & CStr(frm.qgLB.GetCellValue(frm.qgLB.Columns("colAcctNumber").Index, 0)) & " amt=" & CStr(frm.qgLB.GetCellValue(frm.qgLB.Columns("colPayment").Index, 0)) &
                                                    " change=" & frm.tsbChange.Enabled & " del=" & frm.tsbDelete.Enabled & " mode=" & frm.Mode.ToString
                                            End Function)
        Console.WriteLine("INFO: " & info)
        Console.WriteLine("MSGS: " & String.Join("|", AppHarness.Messages))
    End Sub

End Class
