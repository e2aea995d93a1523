Imports System.IO

''' <summary>
''' Pay vouchers (node PV): search, open, change, add, delete and the export of detail lines, through the main window
''' and the pay voucher form as the user drives them. The tests' own vouchers are PV 000160 (changed, exported) and
''' PV 000161 (deleted); PV 000102 is paid; the vouchers added take the next number of the PV counter.
''' </summary>
Public Class PVTests
    Implements IDisposable

    Public Sub New()
        AppHarness.DialogHandler = AddressOf Answer
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        AppHarness.DialogHandler = Nothing
        ' An answer or file queued for a box that never showed must not reach another test.
        _saveAs = Nothing
        AppHarness.Answers.Clear()
        AppHarness.Run(Sub()
                           Dim frm = CybeLia.PayVoucherInfo._frmPVInfoX
                           If frm IsNot Nothing AndAlso Not frm.IsDisposed Then
                               frm.ClearDirtyFlag()
                               frm.Close()
                           End If
                           For Each m In Application.OpenForms.OfType(Of CybeLia.frmMessage).ToArray
                               m.Close()
                           Next
                       End Sub)
    End Sub

#Region "Helpers"
    ''' <summary>The file the save dialog is given next.</summary>
    Private Shared _saveAs As String
    ''' <summary>Texts of the program's own message boxes (MessageBoxCustom) answered.</summary>
    Private Shared ReadOnly _customMessages As New List(Of String)

    ''' <summary>Answers the save dialog with _saveAs and the program's own message boxes: OK to create a folder, Yes to a delete, else Cancel.</summary>
    Private Shared Function Answer(ByVal f As Form) As Boolean
        Dim box = TryCast(f, CybeLia.MessageBoxCustom)
        If box IsNot Nothing Then
            _customMessages.Add(box.TextBox1.Text)
            f.DialogResult = If(box.TextBox1.Text.Contains("not found"), DialogResult.OK, If(box.TextBox1.Text.Contains("delete this record"), DialogResult.Yes, DialogResult.Cancel))
            Return True
        End If
        Return AppHarness.AnswerFileDialog(f, "Save", _saveAs)
    End Function

    ''' <summary>
    ''' Selects node PV, sets the number range and searches, as the user does; returns the PV numbers listed. With
    ''' <paramref name="twice"/> the user clicks Search again before the first search has its answer.
    ''' </summary>
    Private Shared Function Search(ByVal lo As String, ByVal hi As String, Optional ByVal twice As Boolean = False) As List(Of String)
        Dim f = AppHarness.MainForm()
        '' The main window may show before its tree is built, and while a start-up server call is still waiting for its answer
        ' (a step run inside that wait would wait for it in turn).
        For i As Integer = 1 To 600
            If AppHarness.Run(Function() Not Environment.StackTrace.Contains("DoEvents") AndAlso f.tvMain.Nodes.Find("PV", True).Length > 0) Then Exit For
            Threading.Thread.Sleep(50)
        Next
        Return AppHarness.Run(Function()
                                  f.tvMain.SelectedNode = f.tvMain.Nodes.Find("PV", True)(0)
                                  f.ucPayvoucher.PVLoNumber.Text = lo
                                  f.ucPayvoucher.PVHiNumber.Text = hi
                                  If twice Then f.BeginInvoke(New Action(Sub() f.tsmRetrieveData.PerformClick()))
                                  f.tsmRetrieveData.PerformClick()
                                  Return f.ucPayVoucherResults.qgResults.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("colPVNumber").Value)).ToList
                              End Function)
    End Function

    ''' <summary>Makes the results row of <paramref name="pvNo"/> current (on the UI thread).</summary>
    Private Shared Sub SelectRow(ByVal pvNo As String)
        Dim g = AppHarness.MainForm().ucPayVoucherResults.qgResults
        Dim row = g.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("colPVNumber").Value) = pvNo)
        g.CurrentCell = row.Cells("colPVNumber")
    End Sub

    ''' <summary>Opens <paramref name="pvNo"/> from the results as a double-click does (on the UI thread); returns the form.</summary>
    Private Shared Function Open(ByVal pvNo As String) As CybeLia.frmPVInfoX
        SelectRow(pvNo)
        AppHarness.MainForm().ucPayVoucherResults.ShowPVDetail()
        Return CybeLia.PayVoucherInfo._frmPVInfoX
    End Function

    ''' <summary>The account and payment of each detail line shown (the row for adding left out).</summary>
    Private Shared Function Lines(ByVal frm As CybeLia.frmPVInfoX) As List(Of String)
        Return frm.qgPV.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(
            Function(r) Trim(CStr(r.Cells("colAcctNumber").Value)) & " " & Trim(CStr(r.Cells("colPayment").Value))).ToList
    End Function

    ''' <summary>Types <paramref name="text"/> into a cell of the detail grid, as the user does.</summary>
    Friend Shared Sub TypeCell(ByVal g As DataGridView, ByVal row As Integer, ByVal col As String, ByVal text As String)
        g.Focus()
        g.CurrentCell = g.Rows(row).Cells(col)
        g.BeginEdit(True)
        g.EditingControl.Text = text
        g.EndEdit()
    End Sub

    ''' <summary>Save and Stay, then closes the form; the voucher's number (call on the UI thread).</summary>
    Private Shared Function SaveAndClose(ByVal frm As CybeLia.frmPVInfoX) As String
        frm.tsbSaveandStay.PerformClick()
        Dim no As String = frm.qtbPayvoucher.Text.Trim
        frm.Close()
        Return no
    End Function

    ''' <summary>Main window Add: a new voucher of vendor 000102 in batch 0001 with one line; returns the form, not saved.</summary>
    Private Shared Function FillNewVoucher(ByVal description As String, ByVal account As String, ByVal amount As String) As CybeLia.frmPVInfoX
        Dim f = AppHarness.MainForm()
        f.tsbAdd.PerformClick()
        Dim frm = CybeLia.PayVoucherInfo._frmPVInfoX
        frm.VendorNumber = "000102"
        frm.qtbDescription.Text = description
        frm.qcbBatchNumber.SelectedIndex = frm.qcbBatchNumber.FindString("0001")
        TypeCell(frm.qgPV, 0, "colAcctNumber", account)
        TypeCell(frm.qgPV, 0, "colPayment", amount)
        Return frm
    End Function
#End Region

    ''' <summary>
    ''' The job: a voucher added in the form is found by a later search with its line and amount; a change shows after
    ''' reopening; a delete from the results removes the voucher.
    ''' </summary>
    <Fact>
    Public Sub PayVoucher_AddFindChangeReopenAndDelete()
        AppHarness.ClearMessages()
        Search("", "")
        ' Add: main window Add, fill, Save and Stay; the form shows the new number in inspect mode.
        Dim newNo As String = AppHarness.Run(Function()
                                                 Dim frm = FillNewVoucher("J1 OFFICE CHAIRS", "0100005800001", "245.10")
                                                 frm.tsbSaveandStay.PerformClick()
                                                 Assert.True(AppHarness.FormStatus(frm).Contains("added"), "not added: status=" & AppHarness.FormStatus(frm) & " msgs=" & String.Join("|", AppHarness.Messages) & " mf=" & String.Join("|", Application.OpenForms.OfType(Of CybeLia.frmMessage).SelectMany(Function(m) m.qg1.Rows.Cast(Of DataGridViewRow)).SelectMany(Function(r) r.Cells.Cast(Of DataGridViewCell)).Select(Function(c) Convert.ToString(c.Value))) & " forms=" & String.Join(",", Application.OpenForms.Cast(Of Form).Select(Function(x) x.Name & If(x.Visible, "+", "-"))))
                                                 Dim no As String = frm.qtbPayvoucher.Text.Trim
                                                 frm.Close()
                                                 Return no
                                             End Function)
        Assert.Matches("^\d{6}$", newNo)
        Assert.Equal({newNo}.ToList, Search(newNo, newNo, twice:=True))
        AppHarness.Run(Sub()
                           Dim frm = Open(newNo)
                           Assert.Equal("J1 OFFICE CHAIRS", frm.qtbDescription.Text.Trim)
                           Assert.Equal("000102", frm.VendorNumber)
                           Assert.Equal({"01-0000-5800-001 245.10"}.ToList, Lines(frm))
                           frm.Close()
                       End Sub)

        ' Change PV 000160 and reopen it.
        Search("000160", "000161")
        AppHarness.Run(Sub()
                           Dim frm = Open("000160")
                           Assert.Equal({"01-0000-4300-001 1,250.50", "01-0000-4400-001 399.99"}.ToList, Lines(frm))
                           frm.tsbChange.PerformClick()
                           frm.qtbDescription.Text = "J1 PV CHANGED"
                           TypeCell(frm.qgPV, 1, "colPayment", "400.01")
                           frm.tsbSaveandReturn.PerformClick()
                       End Sub)
        Search("000160", "000161")
        AppHarness.Run(Sub()
                           Dim frm = Open("000160")
                           Assert.Equal("J1 PV CHANGED", frm.qtbDescription.Text.Trim)
                           Assert.Equal({"01-0000-4300-001 1,250.50", "01-0000-4400-001 400.01"}.ToList, Lines(frm))
                           frm.Close()
                       End Sub)

        ' Delete PV 000161 from the results (main window Delete).
        Dim afterDelete = AppHarness.Run(Function()
                                             SelectRow("000161")
                                             AppHarness.MainForm().tsbDelete.PerformClick()
                                             Return AppHarness.MainForm().ucPayVoucherResults.qgResults.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("colPVNumber").Value)).ToList
                                         End Function)
        Assert.Equal({"000160"}.ToList, afterDelete)
        Assert.Equal({"000160"}.ToList, Search("000160", "000161"))
    End Sub

    ''' <summary>
    ''' Errors the user meets: a search without a match says so and lists nothing; a save without a vendor, of lines with a
    ''' 1099 flag, is refused with the form's own message and adds nothing; a paid voucher cannot be deleted from the results.
    ''' </summary>
    <Fact>
    Public Sub Errors_NoMatchMissingVendorAndPaidVoucherAreReported()
        AppHarness.ClearMessages()
        Assert.NotEmpty(Search("", ""))
        Assert.Empty(Search("000900", "000999"))
        Assert.Equal("No records found", AppHarness.Run(Function() AppHarness.MainForm().tsslStatus.Text.Trim))

        Dim before = Search("", "")
        Dim refused As String = AppHarness.Run(Function()
                                                   Dim frm = FillNewVoucher("J1 NO VENDOR", "0100004300001", "10.00")
                                                   ' A second line of the 1099 vendor carries its 1099 flag when the vendor is taken out.
                                                   TypeCell(frm.qgPV, 1, "colAcctNumber", "0100004400001")
                                                   TypeCell(frm.qgPV, 1, "colPayment", "20.00")
                                                   frm.VendorNumber = ""
                                                   frm.tsbSaveandReturn.PerformClick()
                                                   Assert.False(frm.IsDisposed, "the form closed")
                                                   Dim msgForm = Application.OpenForms.OfType(Of CybeLia.frmMessage).FirstOrDefault
                                                   If msgForm Is Nothing Then Return "NO MESSAGE FORM; status=" & AppHarness.FormStatus(frm) & " forms=" & String.Join(",", Application.OpenForms.Cast(Of Form).Select(Function(x) x.Name))
                                                   Return String.Join("|", msgForm.qg1.Rows.Cast(Of DataGridViewRow).SelectMany(Function(r) r.Cells.Cast(Of DataGridViewCell)).Select(Function(c) Convert.ToString(c.Value)))
                                               End Function)
        Assert.Contains("Please specify the Vendor", refused)
        Assert.DoesNotContain("NO MESSAGE FORM", refused)
        Assert.Equal(before, Search("", ""))

        ' PV 000102 is paid: the server refuses, the row stays.
        Dim rows = AppHarness.Run(Function()
                                      SelectRow("000102")
                                      AppHarness.MainForm().tsbDelete.PerformClick()
                                      Return AppHarness.MainForm().ucPayVoucherResults.qgResults.RowCount
                                  End Function)
        Assert.Equal(before.Count, rows)
        Assert.Contains("000102", Search("000102", "000102"))

        ' A voucher with a detail line that failed to parse is not sent, and the server is free again for the next call.
        Dim unparsed As New CybeLia.PVManager.PVRecord With {.DetailRecords = New CybeLia.PVManager.PVDetailRecord() {Nothing}}
        Assert.ThrowsAny(Of Exception)(Sub() AppHarness.Run(Sub() CybeLia.PVManager.AddPVRecord(unparsed, Space(1), False)))
        Assert.False(CybeLia.EntryPoint.__ServerCallInProgress, "the server stays busy")
    End Sub

    ''' <summary>Add From fills a new voucher from the selected one: saved, it gets a new number and the same lines.</summary>
    <Fact>
    Public Sub AddFrom_NewVoucherTakesTheLinesOfTheSelectedOne()
        Search("000101", "000101")
        Dim result = AppHarness.Run(Function()
                                        SelectRow("000101")
                                        AppHarness.MainForm().tsbAddFrom.PerformClick()
                                        Dim frm = CybeLia.PayVoucherInfo._frmPVInfoX
                                        Assert.Equal("*AUTO*", frm.qtbPayvoucher.Text)
                                        Dim copied = Lines(frm)
                                        frm.qtbDescription.Text = "J1 COPY OF 000101"
                                        frm.qcbBatchNumber.SelectedIndex = frm.qcbBatchNumber.FindString("0001")
                                        Return Tuple.Create(SaveAndClose(frm), copied)
                                    End Function)
        Assert.Matches("^\d{6}$", result.Item1)
        Assert.NotEqual("000101", result.Item1)
        Assert.Equal({"01-0000-4300-001 1,250.50", "01-0000-4400-001 399.99"}.ToList, result.Item2)
        Search(result.Item1, result.Item1)
        AppHarness.Run(Sub()
                           Dim frm = Open(result.Item1)
                           Assert.Equal(result.Item2, Lines(frm))
                           Assert.Equal("000101", frm.VendorNumber)
                           frm.Close()
                       End Sub)
    End Sub

    ''' <summary>The vendor box shows where the payment goes: the vendor's remit-to name and address, or the additional address picked.</summary>
    <Fact>
    Public Sub VendorBox_ShowsTheRemitToNameAndAddress()
        Search("000160", "000160")
        Dim shown = AppHarness.Run(Function()
                                       AppHarness.MainForm().tsbAdd.PerformClick()
                                       Dim frm = CybeLia.PayVoucherInfo._frmPVInfoX
                                       frm.VendorNumber = "000104"
                                       Dim own As String = frm.UcVendorDisplay1.qtbRemitName.Text
                                       frm.VendorAddress = "02"
                                       Return {own, frm.UcVendorDisplay1.qtbRemitName.Text}
                                   End Function)
        Assert.Equal({"DELTA TRAVEL SERVICES" & vbCrLf & "5 DELTA RD" & vbCrLf & "RIVERTON CA 95030", "DELTA TRAVEL - REMIT" & vbCrLf & "PO BOX 450" & vbCrLf & "RIVERTON CA 95031"}, shown)
    End Sub

    ''' <summary>
    ''' The vendor lookup, with another vendor in the box: vendor 000104 address 02 picked there stays selected, and the
    ''' saved voucher carries address 02.
    ''' </summary>
    <Fact>
    Public Sub VendorLookup_PickedAddressIsKeptAndSaved()
        Search("", "")
        Dim frm As CybeLia.frmPVInfoX = Nothing
        Dim lookup As Form = AppHarness.Run(Function()
                                                frm = FillNewVoucher("J2 LOOKUP ADDRESS", "0100005800001", "12.00")
                                                frm.UcVendorDisplay1.qbtnVendorLookup.PerformClick()
                                                Return Application.OpenForms.Cast(Of Form).First(Function(x) x.Text = "Vendor Lookup")
                                            End Function)
        AppHarness.Run(Sub()
                           Dim g = AppHarness.AllControls(lookup).OfType(Of DataGridView).First
                           g.CurrentCell = g.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("Vendor").Value) = "000104" AndAlso CStr(r.Cells("Address").Value) = "02").Cells(0)
                           lookup.AcceptButton.PerformClick()
                       End Sub)
        ' The lookup's worker hands the pick to the vendor box, which loads the vendor.
        For i As Integer = 1 To 100
            If AppHarness.Run(Function() frm.VendorNumber = "000104" AndAlso Not CybeLia.EntryPoint.__ServerCallInProgress AndAlso Not Environment.StackTrace.Contains("DoEvents")) Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Dim newNo As String = AppHarness.Run(Function()
                                                 Assert.Equal("000104/02", frm.VendorNumber & "/" & frm.VendorAddress)
                                                 Return SaveAndClose(frm)
                                             End Function)
        Assert.Matches("^\d{6}$", newNo)
        Search(newNo, newNo)
        Assert.Equal("02", AppHarness.Run(Function()
                                              Dim saved = Open(newNo)
                                              Dim address As String = saved.VendorAddress
                                              saved.Close()
                                              Return address
                                          End Function))
    End Sub

    ''' <summary>Export writes the lines shown to the CSV file the user picks: one row per line with the PV, vendor, account and amount.</summary>
    <Fact>
    Public Sub Export_CsvHoldsTheLinesShown()
        Dim file As String = Path.Combine(Path.GetTempPath(), "j1-pv-export-" & Process.GetCurrentProcess().Id & ".csv")
        If IO.File.Exists(file) Then IO.File.Delete(file)
        _customMessages.Clear()
        Search("000160", "000160")
        AppHarness.ClearMessages()
        ' The message that the file is written asks what to open next: Cancel opens nothing.
        AppHarness.Answers.Enqueue(DialogResult.Cancel)
        Dim flags As List(Of String) = Nothing
        Dim shown = AppHarness.Run(Function()
                                       Dim frm = Open("000160")
                                       _saveAs = file
                                       frm.tsbExport.PerformClick()
                                       flags = frm.qgPV.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) CStr(r.Cells("col1099Flag").Value)).ToList
                                       Return Lines(frm)
                                   End Function)
        Assert.True(IO.File.Exists(file), "no file; messages: " & String.Join("|", _customMessages))
        Dim csv = IO.File.ReadAllLines(file)
        Assert.StartsWith("PV #,Vendor,", csv(0))
        Assert.Equal(shown.Count, csv.Length - 1)
        ' Each row has a field under every heading, and the 1099 field holds the line's 1099 flag.
        Dim fields = csv.Select(Function(l) New Microsoft.VisualBasic.FileIO.TextFieldParser(New StringReader(l)) With {.Delimiters = {","}, .HasFieldsEnclosedInQuotes = True}.ReadFields()).ToList
        Assert.All(fields, Sub(f) Assert.Equal(fields(0).Length, f.Length))
        Assert.Equal(flags, fields.Skip(1).Select(Function(f) f(Array.IndexOf(fields(0), "1099"))).ToList)
        For i As Integer = 0 To shown.Count - 1
            Dim acct = shown(i).Split(" "c)(0), amount = shown(i).Split(" "c)(1)
            Assert.StartsWith("000160,000101,", csv(i + 1))
            Assert.Contains("""" & acct & """", csv(i + 1))
            Assert.Contains(amount.Replace(",", ""), csv(i + 1).Replace("""", "").Replace(",", ""))
        Next
        Assert.Contains(AppHarness.Messages.Concat(_customMessages), Function(m) m.Contains("Data has been exported"))
        IO.File.Delete(file)
    End Sub

    ''' <summary>Import reads lines from a CSV file (made from an exported voucher's accounts and amounts) into a new voucher, twice: saved and reopened, each import's lines are there once.</summary>
    <Fact>
    Public Sub Import_LinesFromFileAreSavedWithTheVoucher()
        Dim exported As String = Path.Combine(Path.GetTempPath(), "k4-pv-export-" & Process.GetCurrentProcess().Id & ".csv")
        Dim import As String = Path.ChangeExtension(exported, ".import.csv")
        If IO.File.Exists(exported) Then IO.File.Delete(exported)
        Search("000101", "000101")
        AppHarness.Answers.Enqueue(DialogResult.Cancel)
        Dim shown = AppHarness.Run(Function()
                                       Dim frm = Open("000101")
                                       _saveAs = exported
                                       frm.tsbExport.PerformClick()
                                       Dim l = Lines(frm)
                                       frm.Close()
                                       Return l
                                   End Function)
        ' The import file holds a header line, then the account, amount, invoice, description, use tax, 1099 and discount of each exported line.
        Dim rows = IO.File.ReadAllLines(exported).Skip(1).Select(Function(l) New Microsoft.VisualBasic.FileIO.TextFieldParser(New StringReader(l)) With {.Delimiters = {","}, .HasFieldsEnclosedInQuotes = True}.ReadFields())
        IO.File.WriteAllLines(import, {"Account,Amount,Invoice,Description,Use Tax,1099,Discount"}.Concat(rows.Select(Function(f) f(7) & "," & f(9).Replace(",", "") & ",K4INV,K4 IMPORTED,N,N,N")))
        Search("", "")
        Dim newNo As String = AppHarness.Run(Function()
                                                 AppHarness.MainForm().tsbAdd.PerformClick()
                                                 Dim frm = CybeLia.PayVoucherInfo._frmPVInfoX
                                                 frm.VendorNumber = "000102"
                                                 frm.qtbDescription.Text = "K4 IMPORTED LINES"
                                                 frm.qcbBatchNumber.SelectedIndex = frm.qcbBatchNumber.FindString("0001")
                                                 frm.qgPV.ImportFileLocation = import
                                                 frm.tsbImport.PerformClick()
                                                 Assert.Equal(shown.Select(Function(l) l.Replace(",", "")), Lines(frm).Select(Function(l) l.Replace(",", "")))
                                                 ' A second import adds its own file's lines once, not the first import's again.
                                                 frm.qgPV.ImportFileLocation = import
                                                 frm.tsbImport.PerformClick()
                                                 Assert.Equal(shown.Concat(shown).Select(Function(l) l.Replace(",", "")), Lines(frm).Select(Function(l) l.Replace(",", "")))
                                                 Return SaveAndClose(frm)
                                             End Function)
        Assert.Matches("^\d{6}$", newNo)
        Search(newNo, newNo)
        AppHarness.Run(Sub()
                           Dim frm = Open(newNo)
                           Assert.Equal(shown.Concat(shown), Lines(frm))
                           frm.Close()
                       End Sub)
        IO.File.Delete(exported)
        IO.File.Delete(import)
    End Sub

    ''' <summary>A line added to a saved voucher is listed after its old lines when the voucher is opened again.</summary>
    <Fact>
    Public Sub Change_AddedLineIsListedAfterTheOldLines()
        Search("", "")
        Dim no As String = AppHarness.Run(Function()
                                              Dim frm = FillNewVoucher("E3 LINE ORDER", "0100004300001", "10.00")
                                              TypeCell(frm.qgPV, 1, "colAcctNumber", "0100004400001")
                                              TypeCell(frm.qgPV, 1, "colPayment", "20.00")
                                              Return SaveAndClose(frm)
                                          End Function)
        Search(no, no)
        AppHarness.Run(Sub()
                           Dim frm = Open(no)
                           frm.tsbChange.PerformClick()
                           TypeCell(frm.qgPV, 2, "colAcctNumber", "0100005800001")
                           TypeCell(frm.qgPV, 2, "colPayment", "30.00")
                           frm.tsbSaveandReturn.PerformClick()
                       End Sub)
        Search(no, no)
        AppHarness.Run(Sub()
                           Dim frm = Open(no)
                           Assert.Equal({"01-0000-4300-001 10.00", "01-0000-4400-001 20.00", "01-0000-5800-001 30.00"}.ToList, Lines(frm))
                           frm.Close()
                       End Sub)
    End Sub

    ''' <summary>
    ''' A line of 80.00 ticked for discount in Change, with Discount 2 in the header: its net payment and the net total
    ''' become 78.40, it is saved with the discount flag Y, and it shows ticked when the voucher is opened again.
    ''' </summary>
    <Fact>
    Public Sub Change_TickedDiscountLine_IsDiscountedAndSavedY()
        Search("", "")
        Dim no As String = AppHarness.Run(Function() SaveAndClose(FillNewVoucher("A1 LINE DISCOUNT", "0100004300001", "80.00")))
        Search(no, no)
        AppHarness.Run(Sub()
                           Dim frm = Open(no)
                           frm.tsbChange.PerformClick()
                           frm.qtbDiscount.Focus()
                           frm.qtbDiscount.Text = "2"
                           Dim g = frm.qgPV
                           g.Focus()
                           g.CurrentCell = g.Rows(0).Cells("colDiscountFlag")
                           g.BeginEdit(True)
                           CType(g.CurrentCell, DataGridViewCheckBoxCell).EditingCellFormattedValue = True
                           g.NotifyCurrentCellDirty(True)
                           g.EndEdit()
                           g.CurrentCell = g.Rows(0).Cells("colPayment")
                           Assert.Equal({"78.40", "$78.40"}, {CStr(g.Rows(0).Cells("colNetPayment").Value), frm.txtTotalNetPayment.Text.Trim})
                           frm.tsbSaveandStay.PerformClick()
                           Assert.Equal("Y", frm.CurrPVRecord.DetailRecords(0).Value.ApdtDiscountFlag)
                           frm.Close()
                       End Sub)
        Search(no, no)
        Assert.True(AppHarness.Run(Function() CBool(Open(no).qgPV.Rows(0).Cells("colDiscountFlag").Value)))
    End Sub

End Class
