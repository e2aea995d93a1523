''' <summary>
''' Travel claims (node TC). TC 000350 and 000351 of the tests' data belong to these tests (vendor 000101, travel
''' account 01-0000-5200-001); account 01-0000-5210-001 has a budget of 100.00 and nothing spent.
''' </summary>
Public Class TCTests
    Inherits BeforeBatchEnvironment

    ''' <summary>The main window once its tree is built (the window may show while it still loads).</summary>
    Friend Shared Function Main() As CybeLia.frmMain
        Dim f = AppHarness.MainForm()
        Dim until As Date = Date.Now.AddSeconds(30)
        Do While AppHarness.Run(Function() f.tvMain.Nodes.Find("TC", True).Length = 0 OrElse CybeLia.EntryPoint.__ServerCallInProgress OrElse
                                    Application.OpenForms.Cast(Of Form).Any(Function(w) w.Name = "frmWait" AndAlso w.Visible)) AndAlso Date.Now < until
            Threading.Thread.Sleep(50)
        Loop
        Return f
    End Function

    ''' <summary>Clicks a tool strip item as the mouse does: its MouseUp, its strip's ItemClicked, then its Click (Mono's PerformClick raises only Click).</summary>
    Friend Shared Sub Click(ByVal item As ToolStripItem)
        If Not item.Enabled Then Exit Sub
        GetType(ToolStripItem).GetMethod("OnMouseUp", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(item, New Object() {New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)})
        If item.Owner IsNot Nothing Then
            GetType(ToolStrip).GetMethod("OnItemClicked", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(item.Owner, New Object() {New ToolStripItemClickedEventArgs(item)})
        End If
        item.PerformClick()
    End Sub

    ''' <summary>Selects node TC, searches numbers lo to hi and returns the results' rows as "TC#|description".</summary>
    Private Shared Function Search(ByVal lo As String, ByVal hi As String) As List(Of String)
        Dim f = Main()
        Return AppHarness.Run(Function()
                                  f.tvMain.SelectedNode = f.tvMain.Nodes.Find("TC", True)(0)
                                  f.ucTravelclaims.TCLoNumber.Text = lo
                                  f.ucTravelclaims.TCHiNumber.Text = hi
                                  f.tsbSearch.PerformClick()
                                  Return f.utlTravelClaimsResults.qgResults.Rows.Cast(Of DataGridViewRow).
                                      Select(Function(r) CStr(r.Cells(1).Value) & "|" & CStr(r.Cells(2).Value)).ToList
                              End Function)
    End Function

    ''' <summary>Makes the result row of <paramref name="tcNo"/> the current one, as a click on it does.</summary>
    Private Shared Sub SelectRow(ByVal tcNo As String)
        Dim f = Main()
        AppHarness.Run(Sub()
                           Dim g = f.utlTravelClaimsResults.qgResults
                           g.CurrentCell = g.Rows(f.utlTravelClaimsResults.GetRowIndex(tcNo)).Cells(1)
                       End Sub)
    End Sub

    ''' <summary>Opens the result row of <paramref name="tcNo"/> as a double-click does; returns the claim form.</summary>
    Private Shared Function Open(ByVal tcNo As String) As CybeLia.frmTCInfo
        SelectRow(tcNo)
        Dim f = Main()
        Return AppHarness.Run(Function()
                                  f.utlTravelClaimsResults.GetTCInfo()
                                  Return CybeLia.modGlobal._TCData.TCForm
                              End Function)
    End Function

    ''' <summary>Add From on the selected claim <paramref name="tcNo"/> (main toolbar); returns the claim form in add mode.</summary>
    Private Shared Function AddFrom(ByVal tcNo As String) As CybeLia.frmTCInfo
        SelectRow(tcNo)
        Dim f = Main()
        Return AppHarness.Run(Function()
                                  Click(f.tsbAddFrom)
                                  Return CybeLia.modGlobal._TCData.TCForm
                              End Function)
    End Function

    ''' <summary>The claim form's account lines as "account=amount".</summary>
    Private Shared Function Lines(ByVal frm As CybeLia.frmTCInfo) As String
        Return String.Join(",", frm.qgTC.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).
                           Select(Function(r) Convert.ToString(r.Cells("colAcctNumber").Value) & "=" & Convert.ToString(r.Cells("colPayment").Value)))
    End Function

    ''' <summary>The status messages the claim form showed since the last ClearDisplayedMessages.</summary>
    Private Shared Function FormMessages() As String
        Return AppHarness.Run(Function() If(CybeLia.modGlobal._DisplayedMessagesDictionary.ContainsKey("Travel Claims"),
                                            String.Join(" / ", CybeLia.modGlobal._DisplayedMessagesDictionary("Travel Claims")), ""))
    End Function

    ''' <summary>What a refused save leaves to look at: the form's mode, Change button, batch boxes and messages.</summary>
    Friend Shared Function State(ByVal frm As Form, ByVal combo As ComboBox, ByVal box As TextBox, ByVal area As String) As String
        Return AppHarness.Run(Function()
                                  Dim change = CType(frm.GetType().GetProperty("tsbChange", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(frm), ToolStripItem)
                                  Return "mode=" & Convert.ToString(CallByName(frm, "Mode", CallType.Get)) & " visible=" & frm.Visible & "; change=" & change.Enabled & " " & change.ToolTipText &
                                      "; batch combo visible=" & combo.Visible & " items=" & combo.Items.Count & " text='" & combo.Text & "'; batch box='" & box.Text &
                                      "'; messages: " & If(CybeLia.modGlobal._DisplayedMessagesDictionary.ContainsKey(area), String.Join(" / ", CybeLia.modGlobal._DisplayedMessagesDictionary(area)), "") &
                                      "; boxes: " & String.Join(" / ", AppHarness.Messages)
                              End Function)
    End Function

    Private Shared Sub Reset()
        AppHarness.ClearMessages()
        AppHarness.Run(Sub() CybeLia.modGlobal.ClearDisplayedMessages())
    End Sub

    Private Shared Sub CloseForm(ByVal frm As CybeLia.frmTCInfo)
        AppHarness.Run(Sub()
                           For Each m As Form In Application.OpenForms.OfType(Of CybeLia.frmMessage).ToArray
                               m.Close()
                           Next
                           If Not frm.IsDisposed AndAlso frm.Visible Then Click(frm.tsbExit)
                       End Sub)
    End Sub

    <Fact>
    Public Sub SearchOpenChangeAddFromAndDelete_AsTheUserDoes()
        Reset()
        Assert.Equal({"000350|J2 TRAVEL MEETING", "000351|J2 TRAVEL TO DELETE"}, Search("350", "351"))

        ' Open 350, Change, new description, Save and Return; the search and the reopened claim show it.
        Dim frm = Open("000350")
        AppHarness.Run(Sub()
                           Assert.Equal("J2 TRAVEL MEETING", frm.qtbDescription.Text)
                           Assert.Equal("01-0000-5200-001=45.00", Lines(frm))
                           Click(frm.tsbChange)
                           frm.qtbDescription.Text = "J2 TRAVEL MEETING FRESNO"
                           Click(frm.tsbSaveandReturn)
                       End Sub)
        Assert.True(AppHarness.Messages.Contains("Travel Claim 000350 successfully updated"), State(frm, frm.qcbBatchNumber, frm.qtbBatchNumber, "Travel Claims"))
        Assert.Contains("000350|J2 TRAVEL MEETING FRESNO", Search("350", "351"))
        frm = Open("000350")
        Assert.Equal("J2 TRAVEL MEETING FRESNO", AppHarness.Run(Function() frm.qtbDescription.Text))
        CloseForm(frm)

        ' Add From 350: the copy gets the next number and keeps the lines.
        frm = AddFrom("000350")
        AppHarness.Run(Sub()
                           Assert.Equal("*AUTO*", frm.qtbInvoiceNo.Text)
                           frm.qtbDescription.Text = "J2 COPIED CLAIM"
                           Click(frm.tsbSaveandReturn)
                       End Sub)
        Dim added As String = AppHarness.Messages.Select(Function(m) System.Text.RegularExpressions.Regex.Match(m, "Travel Claim (\d{6}) successfully added")).
            Where(Function(m) m.Success).Select(Function(m) m.Groups(1).Value).Single
        Assert.Contains(added & "|J2 COPIED CLAIM", Search(added, added))
        frm = Open(added)
        Assert.Equal("01-0000-5200-001=45.00", AppHarness.Run(Function() Lines(frm)))
        CloseForm(frm)

        ' Delete 351 from the results; the next search no longer finds it.
        Search("351", "351")
        SelectRow("000351")
        Dim main = TCTests.Main()
        AppHarness.Run(Sub() Click(main.tsbDelete))
        Assert.Empty(Search("351", "351"))
    End Sub

    ''' <summary>Change on claim 350 and Save and Return with its description kept: the claim is saved (its own invoice is no duplicate).</summary>
    <Fact>
    Public Sub ChangedClaimKeepingItsDescription_IsSaved()
        Reset()
        Search("350", "350")
        Dim frm = Open("000350")
        AppHarness.Run(Sub()
                           Click(frm.tsbChange)
                           frm.qcbMileage.Checked = Not frm.qcbMileage.Checked
                           Click(frm.tsbSaveandReturn)
                       End Sub)
        Dim seen As String = State(frm, frm.qcbBatchNumber, frm.qtbBatchNumber, "Travel Claims")
        CloseForm(frm)
        Assert.True(AppHarness.Messages.Contains("Travel Claim 000350 successfully updated"), seen)
    End Sub

    ''' <summary>Types <paramref name="text"/> into cell (row, column) of <paramref name="grid"/> as a user does: enters the cell and edits it (the next cell entered commits it).</summary>
    Friend Shared Sub TypeCell(ByVal grid As DataGridView, ByVal row As Integer, ByVal column As String, ByVal text As String)
        grid.Focus()
        grid.CurrentCell = grid.Rows(row).Cells(column)
        grid.BeginEdit(True)
        grid.EditingControl.Text = text
    End Sub

    ''' <summary>Types the first line of a claim's or memo's grid, account then payment, and moves on to its use-tax cell (which commits the payment).</summary>
    Friend Shared Sub TypeLine(ByVal grid As DataGridView, ByVal account As String, ByVal amount As String)
        TypeCell(grid, 0, "colAcctNumber", account)
        TypeCell(grid, 0, "colPayment", amount)
        grid.CurrentCell = grid.Rows(0).Cells("colUseTax")
    End Sub

    ''' <summary>Add on the main window's TC node: the new claim's form.</summary>
    Private Shared Function StartAdd() As CybeLia.frmTCInfo
        Dim main = TCTests.Main()
        Return AppHarness.Run(Function()
                                  main.tvMain.SelectedNode = main.tvMain.Nodes.Find("TC", True)(0)
                                  Click(main.tsbAdd)
                                  Return CybeLia.modGlobal._TCData.TCForm
                              End Function)
    End Function

    <Fact>
    Public Sub PlainAdd_TypedLineIsSavedAndFoundBySearch()
        Reset()
        Dim frm = StartAdd()
        AppHarness.Run(Sub()
                           frm.qtbDescription.Text = "J2 TYPED CLAIM"
                           frm.VendorNumber = "000101"
                           TypeLine(frm.qgTC, "0100005200001", "25.00")
                           Assert.Equal("01-0000-5200-001=25.00", Lines(frm))
                           Click(frm.tsbSaveandReturn)
                       End Sub)
        Dim added As String = AppHarness.Messages.Select(Function(m) System.Text.RegularExpressions.Regex.Match(m, "Travel Claim (\d{6}) successfully added")).
            Where(Function(m) m.Success).Select(Function(m) m.Groups(1).Value).FirstOrDefault
        Assert.True(added IsNot Nothing, State(frm, frm.qcbBatchNumber, frm.qtbBatchNumber, "Travel Claims"))
        Assert.Contains(added & "|J2 TYPED CLAIM", Search(added, added))
        frm = Open(added)
        Assert.Equal("01-0000-5200-001=25.00", AppHarness.Run(Function() Lines(frm)))
        CloseForm(frm)
    End Sub

    ''' <summary>A claim of 29 lines (the grid takes 40) is saved whole: the line after the 28th was lost.</summary>
    <Fact>
    Public Sub ClaimOf29Lines_IsSavedWhole()
        Reset()
        Dim frm = StartAdd()
        AppHarness.Run(Sub()
                           frm.qtbDescription.Text = "J2 LONG CLAIM"
                           frm.VendorNumber = "000101"
                           TypeLine(frm.qgTC, "0100005200001", "1.00")
                           ' The other 28 lines go straight into the grid's list, with the blank description and use tax N a new line gets.
                           For i As Integer = 1 To 28
                               Dim line = CType(CType(frm.qgTC.DataSource, BindingSource).AddNew(), DataRowView)
                               line("colAcctNumber") = "01-0000-5200-001"
                               line("colPayment") = 1D
                               line("colDescription") = ""
                               line("colUseTax") = "N"
                               line.EndEdit()
                           Next
                           Click(frm.tsbSaveandReturn)
                       End Sub)
        Dim added As String = AppHarness.Messages.Select(Function(m) System.Text.RegularExpressions.Regex.Match(m, "Travel Claim (\d{6}) successfully added")).
            Where(Function(m) m.Success).Select(Function(m) m.Groups(1).Value).FirstOrDefault
        Assert.True(added IsNot Nothing, State(frm, frm.qcbBatchNumber, frm.qtbBatchNumber, "Travel Claims"))
        Search(added, added)
        frm = Open(added)
        Dim saved As String = AppHarness.Run(Function() Lines(frm))
        CloseForm(frm)
        Assert.Equal(String.Join(",", Enumerable.Repeat("01-0000-5200-001=1.00", 29)), saved)
    End Sub

    ''' <summary>A line typed into a claim shows its account's budget balance less its payment (01-0000-5210-001 has 100.00 left).</summary>
    <Fact>
    Public Sub TypedLine_ShowsTheAccountsBalanceLessThePayment()
        Reset()
        Dim frm = StartAdd()
        Dim balance As String = AppHarness.Run(Function()
                                                   frm.VendorNumber = "000101"
                                                   TypeLine(frm.qgTC, "0100005210001", "25.00")
                                                   Return Convert.ToString(frm.qgTC.Rows(0).Cells("colBdgBal").Value)
                                               End Function)
        CloseForm(frm)
        Assert.Equal("$75.00", balance)
    End Sub

    <Fact>
    Public Sub ClaimThatOverdrawsItsAccount_IsRefusedWithTheAmountOverTheBalance()
        Reset()
        Search("350", "351")
        Dim frm = AddFrom("000350")
        AppHarness.Run(Sub()
                           ' 150.00 on an account with 100.00 left.
                           frm.qgTC.Rows(0).Cells("colAcctNumber").Value = "01-0000-5210-001"
                           frm.qgTC.Rows(0).Cells("colPayment").Value = "150.00"
                           frm.qtbDescription.Text = "J2 OVERDRAWN CLAIM"
                           Click(frm.tsbSaveandReturn)
                       End Sub)
        Dim shown As String = AppHarness.LastMessage()
        Dim seen As String = State(frm, frm.qcbBatchNumber, frm.qtbBatchNumber, "Travel Claims")
        Dim warned As Boolean = AppHarness.Messages.Any(Function(m) m.Contains("account balance $100.00 will be overdrawn by $50.00"))
        CloseForm(frm)
        ' The form's own check warns with the amount computed from the account's balance; the server then refuses the save.
        Assert.True(warned, String.Join(" / ", AppHarness.Messages))
        Assert.True(shown.Contains("ACCOUNT OVERDRAWN"), seen)
        Assert.Contains("ACCOUNT OVERDRAWN: 0100005210001 by 50.00", shown)
        Assert.Contains("use the override password", shown)
        Assert.DoesNotContain(Search("", ""), Function(r) r.EndsWith("|J2 OVERDRAWN CLAIM"))
    End Sub

    ''' <summary>No to "Vendor NOT set up for 1099s" stops the save; the next save goes through (it waited for ever for the stopped one).</summary>
    <Fact>
    Public Sub SaveStoppedAtThe1099Question_NextSaveGoesThrough()
        Reset()
        Dim frm = StartAdd()
        AppHarness.Answers.Enqueue(DialogResult.No)
        AppHarness.Run(Sub()
                           frm.qtbDescription.Text = "J2 CLAIM AFTER NO"
                           frm.VendorNumber = "000101"
                           TypeLine(frm.qgTC, "0100005200001", "15.00")
                           ' The blank 1099 code the form gives a line of a vendor not set up for 1099s.
                           frm.qgTC.Rows(0).Cells("col1099").Value = " "
                           Click(frm.tsbSaveandStay)
                       End Sub)
        Assert.Contains("Vendor NOT set up for 1099s.", FormMessages())
        AppHarness.Run(Sub()
                           frm.qgTC.Rows(0).Cells("col1099").Value = "N"
                           Click(frm.tsbSaveandReturn)
                       End Sub)
        Assert.Contains(AppHarness.Messages, Function(m) m.Contains("successfully added"))
        Assert.Contains(Search("", ""), Function(r) r.EndsWith("|J2 CLAIM AFTER NO"))
    End Sub

    <Fact>
    Public Sub ClaimWithoutInvoiceDate_IsRefusedWithTheFormsMessage()
        Reset()
        Dim before As Integer = Search("", "").Count
        Dim frm = AddFrom("000350")
        AppHarness.Run(Sub()
                           frm.qdpInvoiceDate.ClearDate()
                           Click(frm.tsbSaveandReturn)
                       End Sub)
        Dim said As String = FormMessages()
        CloseForm(frm)
        Assert.Contains("Please enter the Invoice date", said)
        Assert.Contains("1 error found", said)
        Assert.DoesNotContain("Saving the header", said)
        Assert.Equal(before, Search("", "").Count)
    End Sub

    ''' <summary>A right-click on a row's header, then a double-click on the claim, opens the claim (double-clicks were ignored from then on).</summary>
    <Fact>
    Public Sub RightClickOnARowHeader_ThenADoubleClickStillOpensTheClaim()
        Reset()
        Search("350", "350")
        CloseForm(AppHarness.Run(Function() CybeLia.modGlobal._TCData.TCForm))
        Dim f = Main()
        Dim frm = AppHarness.Run(Function()
                                     Dim g = f.utlTravelClaimsResults.qgResults
                                     Dim r = g.GetCellDisplayRectangle(-1, 0, False)
                                     GetType(Control).GetMethod("OnMouseDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(g, New Object() {New MouseEventArgs(MouseButtons.Right, 1, r.X + 2, r.Y + 2, 0)})
                                     g.CurrentCell = g.Rows(0).Cells(1)
                                     GetType(DataGridView).GetMethod("OnCellDoubleClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(g, New Object() {New DataGridViewCellEventArgs(1, 0)})
                                     Return CybeLia.modGlobal._TCData.TCForm
                                 End Function)
        Try
            Assert.True(AppHarness.Run(Function() frm.Visible), "the claim did not open")
            Assert.Equal("000350", AppHarness.Run(Function() frm.qtbInvoiceNo.Text.Trim))
        Finally
            CloseForm(frm)
        End Try
    End Sub

End Class
