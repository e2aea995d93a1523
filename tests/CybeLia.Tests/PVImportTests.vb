Imports System.IO

''' <summary>
''' Import of pay vouchers from a file (node PVIMP): the import screen opened from the node's button reads a file of PV
''' lines, the server verifies each line, and the save creates the pay vouchers, which a PV search then finds.
''' </summary>
Public Class PVImportTests
    Implements IDisposable

    ''' <summary>The file the open-file dialog picks next.</summary>
    Private Shared _pickFile As String
    ''' <summary>Texts of the program's own message boxes (MessageBoxCustom) answered.</summary>
    Private Shared ReadOnly _boxes As New List(Of String)

    Public Sub New()
        AppHarness.DialogHandler = AddressOf Answer
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        AppHarness.DialogHandler = Nothing
        _pickFile = Nothing
        AppHarness.Run(Sub()
                           For Each m In Application.OpenForms.OfType(Of CybeLia.frmMessage).ToArray
                               m.Close()
                           Next
                       End Sub)
    End Sub

    ''' <summary>Picks _pickFile in the open-file dialog; the program's own message boxes get OK.</summary>
    Private Shared Function Answer(ByVal f As Form) As Boolean
        Dim box = TryCast(f, CybeLia.MessageBoxCustom)
        If box IsNot Nothing Then
            _boxes.Add(box.TextBox1.Text)
            f.DialogResult = DialogResult.OK
            Return True
        End If
        Return AppHarness.AnswerFileDialog(f, "Open", _pickFile)
    End Function

    ''' <summary>
    ''' A file of PV lines (blank PV number, vendor, description, account, amount), one per vendor given; Nothing gives a line
    ''' that holds only a zero amount, which the import skips.
    ''' </summary>
    Private Shared Function MakeFile(ByVal name As String, ByVal ParamArray lines As String()()) As String
        Dim p As String = Path.Combine(Path.GetTempPath(), "j1-" & Process.GetCurrentProcess().Id & "-" & name & ".csv")
        File.WriteAllLines(p, lines.Select(Function(l) If(l Is Nothing, ",,,,,,,,,0.00,,,,", "," & l(0) & ",00," & l(1) & ",,N,N," & l(2) & ",20250915," & l(3) & ",,N,,N")))
        Return p
    End Function

    ''' <summary>Waits until the main window is built and no start-up server call is waiting (a step run inside that wait would wait in turn).</summary>
    Private Shared Sub WaitReady()
        Dim f = AppHarness.MainForm()
        For i As Integer = 1 To 600
            If AppHarness.Run(Function() Not Environment.StackTrace.Contains("DoEvents") AndAlso f.tvMain.Nodes.Find("PVIMP", True).Length > 0) Then Exit For
            Threading.Thread.Sleep(50)
        Next
    End Sub

    ''' <summary>Error column of each grid line, in line order.</summary>
    ''' <summary>The Import PV node's Import button: the import form (call on the UI thread).</summary>
    Private Shared Function OpenImportForm(ByVal f As CybeLia.frmMain) As CybeLia.frmImportPV
        f.tvMain.SelectedNode = f.tvMain.Nodes.Find("PVIMP", True)(0)
        f.ucPVImport.btnImport.PerformClick()
        Return CybeLia.My.MyProject.Forms.frmImportPV
    End Function

    Private Shared Function Errors(ByVal frm As CybeLia.frmImportPV) As List(Of String)
        Return frm.qgPV.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) Convert.ToString(r.Cells("colError").Value).Trim).ToList
    End Function

    ''' <summary>
    ''' The job: a file of three lines with one unknown vendor verifies with exactly that line flagged; with the vendor
    ''' corrected (and a skipped zero line before the last) the file verifies clean with all three lines, the save creates
    ''' the pay vouchers and a PV search finds them with their amounts.
    ''' </summary>
    <Fact>
    Public Sub Import_UnknownVendorFlaggedThenSaveCreatesVouchers()
        Dim bad = MakeFile("bad", {"000101", "J1 IMPORT ONE", "0100004300001", "100.00"}, {"000999", "J1 IMPORT BAD", "0100004300001", "200.00"},
                           {"000102", "J1 IMPORT TWO", "0100004400001", "300.00"})
        Dim good = MakeFile("good", {"000101", "J1 IMPORT ONE", "0100004300001", "100.00"}, {"000104", "J1 IMPORT FIXED", "0100004300001", "200.00"},
                            Nothing, {"000102", "J1 IMPORT TWO", "0100004400001", "300.00"})
        WaitReady()
        _boxes.Clear()
        Dim f = AppHarness.MainForm()
        Dim added As String = AppHarness.Run(Function()
                                                 Dim frm = OpenImportForm(f)
                                                 Assert.True(frm.Visible)
                                                 frm.qcbBatchNumber.SelectedIndex = frm.qcbBatchNumber.FindString("0001")
                                                 frm.qtbHeaderDesc.Text = "J1 IMPORT"

                                                 _pickFile = bad
                                                 frm.tsbImport.PerformClick()
                                                 frm.tsbVerifyData.PerformClick()
                                                 Dim flags = Errors(frm)
                                                 Assert.Equal(3, flags.Count)
                                                 Assert.Equal("", flags(0))
                                                 Assert.Contains("000999", flags(1))
                                                 Assert.Equal("", flags(2))

                                                 _pickFile = good
                                                 frm.tsbImport.PerformClick()
                                                 frm.tsbVerifyData.PerformClick()
                                                 Assert.Equal({"", "", ""}.ToList, Errors(frm))
                                                 AppHarness.ClearMessages()
                                                 frm.tsbSaveandReturn.PerformClick()
                                                 Dim ss = frm.GetType.GetField("_SSManager", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(frm)
                                                 Return String.Join("|", _boxes.Concat(AppHarness.Messages)) & " status=" & If(frm.IsDisposed, "closed", CStr(ss.getStatusMessage()))
                                             End Function)
        Dim numbers = Text.RegularExpressions.Regex.Matches(added, "\b\d{6}\b").Cast(Of Text.RegularExpressions.Match).Select(Function(m) m.Value).ToList
        Assert.True(numbers.Count >= 1, "no PV numbers reported: " & added)

        ' The new vouchers are found by a PV search, with the imported amounts.
        Dim found As List(Of String) = AppHarness.Run(Function()
                                                          f.tvMain.SelectedNode = f.tvMain.Nodes.Find("PV", True)(0)
                                                          f.ucPayvoucher.PVLoNumber.Text = numbers.Min
                                                          f.ucPayvoucher.PVHiNumber.Text = numbers.Max
                                                          f.tsmRetrieveData.PerformClick()
                                                          Return f.ucPayVoucherResults.qgResults.Rows.Cast(Of DataGridViewRow).Select(
                                                              Function(r) Trim(CStr(r.Cells("colVendor").Value)).Substring(0, 6) & " " & CDec(r.Cells("colAmount").Value).ToString("0.00")).ToList
                                                      End Function)
        Assert.Contains("000101 100.00", found)
        Assert.Contains("000104 200.00", found)
        Assert.Contains("000102 300.00", found)
        File.Delete(bad)
        File.Delete(good)
    End Sub

    ''' <summary>
    ''' A saved import opens on the PV form with the header description typed on the import form, the line's invoice number
    ''' and additional description in their own columns, and the software date as date entered.
    ''' </summary>
    <Fact>
    Public Sub Import_SavedVoucherOpensWithItsFieldsInPlace()
        Dim p As String = Path.Combine(Path.GetTempPath(), "e2-" & Process.GetCurrentProcess().Id & ".csv")
        File.WriteAllLines(p, {",000101,00,E2 INV 7781,E2 PAPER SHIPPING,N,N,0100004300001,20250915,12.34,E2VENDORKEY,N,,N"})
        WaitReady()
        _boxes.Clear()
        Dim f = AppHarness.MainForm()
        Dim shown As String = AppHarness.Run(Function()
                                                 Dim frm = OpenImportForm(f)
                                                 frm.qcbBatchNumber.SelectedIndex = frm.qcbBatchNumber.FindString("0001")
                                                 frm.qtbHeaderDesc.Text = "E2 HEADER DESC"
                                                 _pickFile = p
                                                 frm.tsbImport.PerformClick()
                                                 frm.tsbVerifyData.PerformClick()
                                                 AppHarness.ClearMessages()
                                                 frm.tsbSaveandReturn.PerformClick()
                                                 Dim no As String = Text.RegularExpressions.Regex.Match(String.Join("|", _boxes.Concat(AppHarness.Messages)), "\b\d{6}\b").Value
                                                 f.tvMain.SelectedNode = f.tvMain.Nodes.Find("PV", True)(0)
                                                 f.ucPayvoucher.PVLoNumber.Text = no
                                                 f.ucPayvoucher.PVHiNumber.Text = no
                                                 f.tsmRetrieveData.PerformClick()
                                                 Dim g = f.ucPayVoucherResults.qgResults
                                                 g.CurrentCell = g.Rows(0).Cells("colPVNumber")
                                                 f.ucPayVoucherResults.ShowPVDetail()
                                                 Dim pv = CybeLia.PayVoucherInfo._frmPVInfoX
                                                 Dim read As String = pv.qtbDescription.Text.Trim & "|" & CStr(pv.qgPV.Rows(0).Cells("colDescription").Value).Trim & "|" &
                                                                      CStr(pv.qgPV.Rows(0).Cells("colDescription2").Value).Trim & "|" & CStr(g.Rows(0).Cells("colDateEntered").Value)
                                                 pv.Close()
                                                 Return read
                                             End Function)
        Assert.Equal("E2 HEADER DESC|E2 INV 7781|E2 PAPER SHIPPING|10/15/2025", shown)
        File.Delete(p)
    End Sub

    ''' <summary>Importing without choosing a batch is refused with the screen's own message, and nothing is read.</summary>
    <Fact>
    Public Sub Import_WithoutBatch_IsRefused()
        Dim one = MakeFile("nobatch", {"000101", "J1 IMPORT NO BATCH", "0100004300001", "5.00"})
        WaitReady()
        AppHarness.ClearMessages()
        Dim f = AppHarness.MainForm()
        Dim rows As Integer = AppHarness.Run(Function()
                                                 Dim frm = OpenImportForm(f)
                                                 frm.qcbBatchNumber.SelectedIndex = 0
                                                 _pickFile = one
                                                 frm.tsbImport.PerformClick()
                                                 _pickFile = Nothing
                                                 Dim n = frm.qgPV.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow)
                                                 frm.Close()
                                                 Return n
                                             End Function)
        Assert.Equal(0, rows)
        Assert.Contains("Please select a batch", AppHarness.Messages.Concat(_boxes))
        File.Delete(one)
    End Sub

End Class
