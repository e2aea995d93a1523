''' <summary>
''' PO quick view (from the PO results' Quick View menu) and its settings form (View, PO Quick View Settings), on the
''' tests' own POs 000501 and 000502.
''' </summary>
Public Class POQuickViewTests

    ''' <summary>
    ''' The main window once its tree is built: AppHarness.MainForm can return while the window's Load still waits
    ''' on the server (pumping messages), before the tree has its nodes.
    ''' </summary>
    Friend Shared Function MainFormWithTree() As CybeLia.frmMain
        Dim f = AppHarness.MainForm()
        Dim until As Date = Date.Now.AddSeconds(60)
        Do Until AppHarness.Run(Function() f.tvMain.Nodes.Find("POIMP", True).Length > 0) OrElse Date.Now > until
            Threading.Thread.Sleep(100)
        Loop
        Return f
    End Function

    ''' <summary>Searches POs <paramref name="lo"/>-<paramref name="hi"/> on node PO and makes <paramref name="po"/> the current row.</summary>
    Private Shared Sub SelectPO(ByVal f As CybeLia.frmMain, ByVal lo As String, ByVal hi As String, ByVal po As String)
        f.tvMain.SelectedNode = f.tvMain.Nodes.Find("PO", True)(0)
        f.ucPOCriteria.SetSimpleParms(TELTANORSystem.TELTANORNetBase.TELTANORClass.UserYear, lo, hi, "", "")
        f.tsmRetrieveData.PerformClick()
        f.ucPurchaseOrderResults.SelectTnx(po)
    End Sub

    ''' <summary>
    ''' Clicks the results' Quick View menu for <paramref name="po"/> and returns the text of the quick view window
    ''' (closed at once), or Nothing when no window came up. With <paramref name="twice"/> the user clicks Quick View
    ''' again before the first has its answer.
    ''' </summary>
    Friend Shared Function QuickViewText(ByVal po As String, Optional ByVal twice As Boolean = False) As String
        Dim f = MainFormWithTree()
        Dim shown As String = Nothing
        AppHarness.DialogHandler = Function(dlg As Form)
                                       Dim tb = dlg.Controls.OfType(Of TextBox).FirstOrDefault
                                       If tb Is Nothing Then Return False
                                       shown = dlg.Text & vbCrLf & tb.Text
                                       dlg.Close()
                                       Return True
                                   End Function
        Try
            AppHarness.Run(Sub()
                               SelectPO(f, po, po, po)
                               If twice Then f.BeginInvoke(New Action(Sub() f.ucPurchaseOrderResults.mnuPOQuickView.PerformClick()))
                               f.ucPurchaseOrderResults.mnuPOQuickView.PerformClick()
                           End Sub)
        Finally
            AppHarness.DialogHandler = Nothing
        End Try
        Return shown
    End Function

    <Fact>
    Public Sub QuickViewShowsEachPOsOwnData()
        Dim first As String = QuickViewText("000501", twice:=True)
        Dim second As String = QuickViewText("000502")
        Console.WriteLine(first)
        Console.WriteLine(second)
        Assert.Contains("PO Quick View 000501", first)
        Assert.Contains("CLASSROOM SUPPLIES", first)
        Assert.DoesNotContain("ELECTRICAL REPAIRS", first)
        Assert.Contains("PO Quick View 000502", second)
        Assert.Contains("ELECTRICAL REPAIRS", second)
        Assert.DoesNotContain("CLASSROOM SUPPLIES", second)
    End Sub

    ''' <summary>Opens View, PO Quick View Settings from the main window and returns the settings form it shows.</summary>
    Private Shared Function OpenSettings(ByVal f As CybeLia.frmMain) As CybeLia.frmPOQuickView
        f.mnuPOQuickViewSettings.PerformClick()
        Return Application.OpenForms.OfType(Of CybeLia.frmPOQuickView).Last
    End Function

    <Fact>
    Public Sub SectionTurnedOffInTheSettingsIsGoneFromTheNextQuickView()
        Dim f = MainFormWithTree()
        Assert.Contains("Payment 0001 INV A-100", QuickViewText("000501"))
        AppHarness.Run(Sub()
                           Dim frm = OpenSettings(f)
                           frm.ckbIIItemReceipt.Checked = False
                           frm.ckbASHeaderLabels.Checked = False
                           frm.tsbSaveAndReturn.PerformClick()
                       End Sub)
        Dim shown As String = QuickViewText("000501")
        ' Exit discards what was changed after the last save.
        AppHarness.Run(Sub()
                           Dim frm = OpenSettings(f)
                           Assert.False(frm.ckbIIItemReceipt.Checked)
                           frm.tsbClearAll.PerformClick()
                           frm.tsbExit.PerformClick()
                       End Sub)
        Dim afterExit As String = QuickViewText("000501")
        AppHarness.Run(Sub()
                           Dim frm = OpenSettings(f)
                           frm.tsbSelectAll.PerformClick()
                           frm.tsbSaveAndReturn.PerformClick()
                       End Sub)
        Console.WriteLine(shown)
        Assert.DoesNotContain("Payment 0001", shown)
        Assert.DoesNotContain("Line Account", shown)
        Assert.Contains("Account 0100004300001", shown)
        Assert.Contains("CLASSROOM SUPPLIES", shown)
        Assert.Equal(shown, afterExit)
        Assert.Contains("Payment 0001 INV A-100", QuickViewText("000501"))
    End Sub

    <Fact>
    Public Sub QuickViewOfAnUnknownPOShowsNothingAndSaysWhy()
        Dim f = MainFormWithTree()
        Dim windows As Integer = 0
        AppHarness.DialogHandler = Function(dlg As Form)
                                       windows += 1
                                       dlg.Close()
                                       Return True
                                   End Function
        Dim msg As String = ""
        Try
            msg = AppHarness.Run(Function()
                                     Dim m As String = ""
                                     CybeLia.modGlobal.CreatePOQuickView(f.inpMain, "999999", TELTANORSystem.TELTANORNetBase.TELTANORClass.UserDiNo, TELTANORSystem.TELTANORNetBase.TELTANORClass.UserYear, "", m)
                                     Return m
                                 End Function)
        Finally
            AppHarness.DialogHandler = Nothing
        End Try
        Assert.Equal(0, windows)
        Assert.Equal("PO/REQ not found", Trim(msg))
    End Sub

End Class
