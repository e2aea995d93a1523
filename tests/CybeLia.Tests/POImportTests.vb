Imports System.IO

''' <summary>
''' Import of PO payments from a file (node Import PO Payments, frmPOPaymentsImport): import into the grid, verify and
''' save through the web API, on the tests' own PO 000560 (line 1 1000.00, line 2 300.00).
''' </summary>
Public Class POImportTests

    ''' <summary>The texts of the program's own message boxes shown during the last WithImportForm.</summary>
    Private Shared ReadOnly ProgramMessages As New List(Of String)

    ''' <summary>Lines of an import file: PO, line, type, invoice date, invoice, due date, amount, liquidation, flags, discount %, address, separate check.</summary>
    Private Shared Function ImportFile(ByVal ParamArray lines() As String) As String
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "j4b-poimport-" & Guid.NewGuid.ToString("N") & ".csv")
        File.WriteAllLines(path, lines)
        Return path
    End Function

    ''' <summary>Each grid row as "PO line ticked: status".</summary>
    Private Shared Function GridRows(ByVal frm As CybeLia.frmPOPaymentsImport) As List(Of String)
        Return frm.grdMain.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).
            Select(Function(r) CStr(r.Cells("PONumber").FormattedValue) & " " & CStr(r.Cells("AcctLine").FormattedValue) & " " & CStr(r.Cells("Checkbox").FormattedValue) & ": " & CStr(r.Cells("Status").FormattedValue)).ToList
    End Function

    ''' <summary>
    ''' Opens the import from the import node's button, as the user does, and runs <paramref name="steps"/> on the form
    ''' (which is then closed).
    ''' </summary>
    Private Shared Sub WithImportForm(ByVal steps As Action(Of CybeLia.frmPOPaymentsImport))
        Dim f = POQuickViewTests.MainFormWithTree()
        Dim failure As Exception = Nothing
        Dim ran As Boolean = False
        ProgramMessages.Clear()
        AppHarness.DialogHandler = Function(dlg As Form)
                                       ' The program's own message box (MessageBoxCustom): its text is kept and OK given.
                                       Dim box = TryCast(dlg, CybeLia.MessageBoxCustom)
                                       If box IsNot Nothing Then
                                           ProgramMessages.Add(box.TextBox1.Text)
                                           box.DialogResult = DialogResult.OK
                                           Return True
                                       End If
                                       Dim frm = TryCast(dlg, CybeLia.frmPOPaymentsImport)
                                       If frm Is Nothing OrElse ran Then Return False
                                       ' Not before its Load (which waits on the server) has filled the batches.
                                       If Not frm.Visible OrElse frm.qcbBatchNumber.Items.Count = 0 Then Return False
                                       ran = True
                                       ' The steps run from the form's own message loop, where the message boxes they bring up are answered.
                                       frm.BeginInvoke(New Action(Sub()
                                                                      Try
                                                                          steps(frm)
                                                                      Catch ex As Exception
                                                                          failure = ex
                                                                      Finally
                                                                          frm.Close()
                                                                      End Try
                                                                  End Sub))
                                       Return True
                                   End Function
        Try
            AppHarness.Run(Sub()
                               f.tvMain.SelectedNode = f.tvMain.Nodes.Find("POIMP", True)(0)
                               f.ucPOImport.btnImport.PerformClick()
                           End Sub)
        Finally
            AppHarness.DialogHandler = Nothing
        End Try
        Assert.True(ran, "The import form did not open")
        If failure IsNot Nothing Then Throw New Exception("Import form step failed", failure)
    End Sub

    ''' <summary>Picks batch 0001 and types the description.</summary>
    Private Shared Sub FillHeader(ByVal frm As CybeLia.frmPOPaymentsImport, ByVal description As String)
        For i As Integer = 0 To frm.qcbBatchNumber.Items.Count - 1
            If frm.qcbBatchNumber.Items(i).ToString.StartsWith("0001") Then frm.qcbBatchNumber.SelectedIndex = i
        Next
        frm.qtbDescription.Text = description
    End Sub

    <Fact>
    Public Sub ImportVerifyAndSaveCreatesTheGoodPayments()
        Dim file As String = ImportFile("000560,1,P,09/15/2025,J4B IMP ONE,10/15/2025,100.00,100.00,N,N,N,0,1,N",
                                        "000560,2,P,09/16/2025,J4B IMP TWO,10/16/2025,50.00,40.00,N,N,N,0,1,N",
                                        "000999,1,P,09/17/2025,J4B IMP BAD,10/17/2025,25.00,25.00,N,N,N,0,1,N")
        Dim imported, verified, saved As List(Of String)
        Dim verifyStatus As String = "", saveStatus As String = ""
        AppHarness.ClearMessages()
        WithImportForm(Sub(frm)
                           FillHeader(frm, "J4B IMPORT")
                           frm.grdMain.ImportFileLocation = file
                           frm.tsbImport.PerformClick()
                           imported = GridRows(frm)
                           frm.tsbVerify.PerformClick()
                           verifyStatus = AppHarness.FormStatus(frm)
                           verified = GridRows(frm)
                           frm.tsbSave.PerformClick()
                           saveStatus = AppHarness.FormStatus(frm)
                           saved = GridRows(frm)
                       End Sub)
        Console.WriteLine(String.Join(vbCrLf, imported) & vbCrLf & verifyStatus & vbCrLf & String.Join(vbCrLf, verified) & vbCrLf & saveStatus & vbCrLf & String.Join(vbCrLf, saved))
        Assert.Equal(3, imported.Count)
        Assert.Equal("3 records were verified with 1 errors.", verifyStatus)
        Assert.Equal("560 1 True: ", verified(0))
        Assert.Equal("560 2 True: ", verified(1))
        Assert.Equal("999 1 False: PO 000999 not found", verified(2))
        Assert.Equal("2 records were updated with 0 errors.", saveStatus)
        Assert.Equal({"560 1 False: Record Updated", "560 2 False: Record Updated"}, saved)
        ' The PO's payments now show the two imported ones.
        Dim qv As String = POQuickViewTests.QuickViewText("000560")
        Assert.Matches("Payment 0001 J4B IMP ONE +09/15/2025 +100\.00 +100\.00", qv)
        Assert.Matches("Payment 0001 J4B IMP TWO +09/16/2025 +50\.00 +40\.00", qv)
        Assert.DoesNotContain("J4B IMP BAD", qv)
        Assert.Empty(AppHarness.Messages)
        Assert.Empty(ProgramMessages)
    End Sub

    <Fact>
    Public Sub ImportNeedsABatchAndADescription()
        Dim file As String = ImportFile("000560,1,P,09/18/2025,J4B IMP NONE,10/18/2025,10.00,10.00,N,N,N,0,1,N")
        Dim rows As Integer = -1
        AppHarness.ClearMessages()
        WithImportForm(Sub(frm)
                           frm.grdMain.ImportFileLocation = file
                           frm.qtbDescription.Text = "J4B NO BATCH"
                           frm.tsbImport.PerformClick()
                           FillHeader(frm, "")
                           frm.tsbImport.PerformClick()
                           rows = frm.grdMain.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow)
                       End Sub)
        ' The program's own message boxes reach the DialogHandler, or the harness when it takes them first.
        Assert.Equal({"A batch must be selected.", "A description must be entered."}, ProgramMessages.Concat(AppHarness.Messages).ToArray)
        Assert.Equal(0, rows)
    End Sub

    <Fact>
    Public Sub OnlyTheRowsThatPassTheVerifyAreSaved()
        ' PO 000560 line 3 holds 200.00: the second line liquidates more than the first leaves open; the third leaves its amounts blank.
        Dim file As String = ImportFile("000560,3,F,09/20/2025,J4B IMP OVER A,10/20/2025,150.00,150.00,N,N,N,0,1,N",
                                        "000560,3,F,09/21/2025,J4B IMP OVER B,10/21/2025,60.00,60.00,N,N,N,0,1,N",
                                        "000560,3,X,,J4B IMP OVER C,10/21/2025,,,Q,N,N,0,1,N")
        Dim verified As List(Of String) = Nothing
        Dim saved As List(Of String) = Nothing
        Dim saveStatus As String = ""
        AppHarness.ClearMessages()
        WithImportForm(Sub(frm)
                           FillHeader(frm, "J4B OVER")
                           frm.grdMain.ImportFileLocation = file
                           frm.tsbImport.PerformClick()
                           frm.tsbVerify.PerformClick()
                           verified = GridRows(frm)
                           frm.tsbSave.PerformClick()
                           saveStatus = AppHarness.FormStatus(frm)
                           saved = GridRows(frm)
                       End Sub)
        Console.WriteLine(String.Join(vbCrLf, verified) & vbCrLf & String.Join(vbCrLf, saved))
        Assert.Equal("560 3 True: ", verified(0))
        Assert.Equal("560 3 False: Liquidation 60.00 exceeds the open encumbrance 50.00 of the line", verified(1))
        Assert.Equal("560 3 False: Payment type must be P or F|Invoice date is required|Payment amount must be greater than zero|Use tax flag must be Y or N",
                     verified(2).Replace(vbCrLf, "|"))
        Assert.Equal("1 records were updated with 0 errors.", saveStatus)
        Assert.Equal({"560 3 False: Record Updated"}, saved)
        Dim qv As String = POQuickViewTests.QuickViewText("000560")
        Assert.Contains("J4B IMP OVER A", qv)
        Assert.DoesNotContain("J4B IMP OVER B", qv)
        Assert.DoesNotContain("J4B IMP OVER C", qv)
    End Sub

End Class
