''' <summary>
''' Credit memos (node CM). CM 000450 and 000451 of the tests' data belong to these tests (vendor 000101, account
''' 01-0000-4300-001).
''' </summary>
Public Class CMTests
    Inherits BeforeBatchEnvironment

    ''' <summary>
    ''' Selects node CM, searches numbers lo to hi and returns the results' rows as "CM#|description". With
    ''' <paramref name="twice"/> the user clicks Search again before the first search has its answer.
    ''' </summary>
    Private Shared Function Search(ByVal lo As String, ByVal hi As String, Optional ByVal twice As Boolean = False) As List(Of String)
        ' Each call asks TCTests.Main for the main window afresh. With twice set, BeginInvoke
        ' posts a second Search click to the window's message queue, so that click runs only when
        ' queued messages are next processed, not before the click two lines down.
        Dim f = TCTests.Main()
        Return AppHarness.Run(Function()
                                  f.tvMain.SelectedNode = f.tvMain.Nodes.Find("CM", True)(0)
                                  f.ucCreditmemos.CMLoNumber.Text = lo
                                  f.ucCreditmemos.CMHiNumber.Text = hi
                                  If twice Then f.BeginInvoke(New Action(Sub() f.tsbSearch.PerformClick()))
                                  f.tsbSearch.PerformClick()
                                  ' Each result row becomes the CM number and trimmed description
                                  ' joined by a bar, for example "000450|J2 CREDIT RETURN". The
                                  ' list is read from the grid once the click returns, so it shows
                                  ' whatever the search or searches left there.
                                  Return f.ucCreditMemosResults.qgResults.Rows.Cast(Of DataGridViewRow).
                                      Select(Function(r) CStr(r.Cells("colPVNumber").Value) & "|" & Trim(CStr(r.Cells("colDesc").Value))).ToList
                              End Function)
    End Function

    ''' <summary>Makes the result row of <paramref name="cmNo"/> the current one, as a click on it does.</summary>
    Private Shared Sub SelectRow(ByVal cmNo As String)
        Dim f = TCTests.Main()
        AppHarness.Run(Sub()
                           Dim g = f.ucCreditMemosResults.qgResults
                           ' GetRowIndex maps the CM number to its row in the current results. The
                           ' number must therefore be in the last search's range, or the Rows
                           ' lookup fails. Cell 1 is the one made current, as a click on the row
                           ' does.
                           g.CurrentCell = g.Rows(f.ucCreditMemosResults.GetRowIndex(cmNo)).Cells(1)
                       End Sub)
    End Sub

    ''' <summary>Opens the result row of <paramref name="cmNo"/> as a double-click does; returns the memo form.</summary>
    Private Shared Function Open(ByVal cmNo As String) As CybeLia.frmCMInfo
        ' The row is made current first because GetCMInfo opens the current row. The project's
        ' default frmCMInfo instance is then taken as the opened memo form.
        SelectRow(cmNo)
        Dim f = TCTests.Main()
        Return AppHarness.Run(Function()
                                  f.ucCreditMemosResults.GetCMInfo()
                                  Return CybeLia.My.MyProject.Forms.frmCMInfo
                              End Function)
    End Function

    Private Shared Function Lines(ByVal frm As CybeLia.frmCMInfo) As String
        ' The grid's new-row placeholder is skipped. Each remaining line is written as
        ' account=payment and the lines are joined by commas; Convert.ToString turns an empty cell
        ' into "". Values are shown as the grid holds them: typed "12.50" reads "12.50", but the
        ' same amount read back after a save reads "12.5".
        Return String.Join(",", frm.qgCM.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).
                           Select(Function(r) Convert.ToString(r.Cells("colAcctNumber").Value) & "=" & Convert.ToString(r.Cells("colPayment").Value)))
    End Function

    ''' <summary>The status messages the memo form showed since the last ClearDisplayedMessages.</summary>
    Private Shared Function FormMessages() As String
        ' This gives "" when nothing was shown under "Credit Memos". Several messages are joined
        ' with " / ".
        Return AppHarness.Run(Function() If(CybeLia.modGlobal._DisplayedMessagesDictionary.ContainsKey("Credit Memos"),
                                            String.Join(" / ", CybeLia.modGlobal._DisplayedMessagesDictionary("Credit Memos")), ""))
    End Function

    Private Shared Sub Reset()
        ' Both the harness's captured messages and the application's displayed-message store are
        ' emptied. This keeps each test's message checks, such as the Single on "successfully
        ' added", to that test's own messages.
        AppHarness.ClearMessages()
        AppHarness.Run(Sub() CybeLia.modGlobal.ClearDisplayedMessages())
    End Sub

    ''' <summary>Add From on the selected memo <paramref name="cmNo"/> (main toolbar); returns the memo form in add mode.</summary>
    Private Shared Function AddFrom(ByVal cmNo As String) As CybeLia.frmCMInfo
        ' Add From copies the current row, so callers first search a range that lists the memo
        ' (here the full list).
        SelectRow(cmNo)
        Dim f = TCTests.Main()
        Return AppHarness.Run(Function()
                                  TCTests.Click(f.tsbAddFrom)
                                  Return CybeLia.My.MyProject.Forms.frmCMInfo
                              End Function)
    End Function

    ''' <summary>Add on the main window's CM node: the new memo's form.</summary>
    Private Shared Function StartAdd() As CybeLia.frmCMInfo
        Dim main = TCTests.Main()
        Return AppHarness.Run(Function()
                                  ' The CM node is selected first so that the toolbar's Add starts
                                  ' a credit memo.
                                  main.tvMain.SelectedNode = main.tvMain.Nodes.Find("CM", True)(0)
                                  TCTests.Click(main.tsbAdd)
                                  Return CybeLia.My.MyProject.Forms.frmCMInfo
                              End Function)
    End Function

    Private Shared Sub CloseForm(ByVal frm As CybeLia.frmCMInfo)
        AppHarness.Run(Sub()
                           ' Open message forms are copied to an array before closing, because
                           ' closing them changes Application.OpenForms during the loop. Exit is
                           ' clicked only on a form still shown, so a form that Save and Return
                           ' already closed is left alone.
                           For Each m As Form In Application.OpenForms.OfType(Of CybeLia.frmMessage).ToArray
                               m.Close()
                           Next
                           If Not frm.IsDisposed AndAlso frm.Visible Then frm.ExitMenuItem.PerformClick()
                       End Sub)
    End Sub

    ''' <summary>
    ''' The steps build on each other: memo 450 is changed, a copy of it is added, then 451 is
    ''' deleted. Each check relies on the data the previous step saved.
    ''' </summary>
    <Fact>
    Public Sub SearchOpenChangeAddFromAndDelete_AsTheUserDoes()
        Reset()
        ' The second Search click is queued during the first. Expecting exactly these two rows
        ' checks that the double search lists each memo once, in order.
        Assert.Equal({"000450|J2 CREDIT RETURN", "000451|J2 CREDIT TO DELETE"}, Search("450", "451", twice:=True))

        ' Open 450, Change, new description, Save and Return; the search and the reopened memo show it.
        Dim frm = Open("000450")
        AppHarness.Run(Sub()
                           Assert.Equal("J2 CREDIT RETURN", frm.qtbDescription.Text)
                           Assert.Equal("01-0000-4300-001=30", Lines(frm))
                           TCTests.Click(frm.tsbChange)
                           frm.qtbDescription.Text = "J2 CREDIT RETURN CHANGED"
                           TCTests.Click(frm.tsbSaveandReturn)
                       End Sub)
        ' The second argument is the text shown on failure; TCTests.State builds it from the form
        ' and its two batch number controls.
        Assert.True(AppHarness.Messages.Contains("Credit Memo 000450 successfully updated"), TCTests.State(frm, frm.qcbBatchNumber, frm.qtbBatchNumber, "Credit Memos"))
        ' A new search reads the memo back from the saved data rather than from the form.
        Assert.Contains("000450|J2 CREDIT RETURN CHANGED", Search("450", "451"))
        frm = Open("000450")
        Assert.Equal("J2 CREDIT RETURN CHANGED", AppHarness.Run(Function() frm.qtbDescription.Text))
        CloseForm(frm)

        ' Add From 450 on the full list: the copy gets the next number and shows in the results.
        Search("", "")
        frm = AddFrom("000450")
        AppHarness.Run(Sub()
                           ' "*AUTO*" means the copy has no number yet. The number it gets is read
                           ' from the save message further down.
                           Assert.Equal("*AUTO*", frm.qtbInvoiceNo.Text)
                           frm.qtbDescription.Text = "J2 COPIED CREDIT"
                           TCTests.Click(frm.tsbSaveandReturn)
                       End Sub)
        ' The six digits are taken from a message of the form "Credit Memo nnnnnn successfully
        ' added". Single fails if there is no such message or more than one, which Reset guards
        ' against.
        Dim added As String = AppHarness.Messages.Select(Function(m) System.Text.RegularExpressions.Regex.Match(m, "Credit Memo (\d{6}) successfully added")).
            Where(Function(m) m.Success).Select(Function(m) m.Groups(1).Value).Single
        Dim f = TCTests.Main()
        ' The copy must already appear in the full-list results without a new search.
        Assert.Contains(added, AppHarness.Run(Function() f.ucCreditMemosResults.qgResults.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("colPVNumber").Value)).ToList))
        frm = Open(added)
        ' The copy keeps memo 450's only line, account 01-0000-4300-001 for 30.
        Assert.Equal("01-0000-4300-001=30", AppHarness.Run(Function() Lines(frm)))
        CloseForm(frm)

        ' Delete 451, the only memo listed, from the results; the next search no longer finds it.
        Search("451", "451")
        ' Narrowing the search to 451 leaves it the only row; it is made current because the main
        ' toolbar's Delete works on the current row.
        SelectRow("000451")
        AppHarness.Run(Sub() TCTests.Click(f.tsbDelete))
        ' Only 450 remains in the range, with the description changed earlier in this test.
        Assert.Equal({"000450|J2 CREDIT RETURN CHANGED"}, Search("450", "451"))
    End Sub

    ''' <summary>An Add From's copied lines can be changed: the grid is open for editing, and a changed amount is saved.</summary>
    <Fact>
    Public Sub AddFrom_CopiedLineIsEditable_AndAChangedAmountIsSaved()
        Reset()
        Search("", "")
        Dim frm = AddFrom("000450")
        ' Both Enabled and Editable are required: a grid that is enabled but read-only would still
        ' block the edit.
        Assert.True(AppHarness.Run(Function() frm.qgCM.Enabled AndAlso frm.qgCM.Editable))
        AppHarness.Run(Sub()
                           frm.qtbDescription.Text = "J32 COPY CHANGED"
                           ' After 20.00 is typed, the current cell moves to the use tax column so
                           ' the payment cell's edit ends before Save and Return.
                           TCTests.TypeCell(frm.qgCM, 0, "colPayment", "20.00")
                           frm.qgCM.CurrentCell = frm.qgCM.Rows(0).Cells("colUseTax")
                           TCTests.Click(frm.tsbSaveandReturn)
                       End Sub)
        Dim added As String = AppHarness.Messages.Select(Function(m) System.Text.RegularExpressions.Regex.Match(m, "Credit Memo (\d{6}) successfully added")).
            Where(Function(m) m.Success).Select(Function(m) m.Groups(1).Value).Single
        frm = Open(added)
        ' The saved amount reads back as "20", not the typed "20.00".
        Assert.Equal("01-0000-4300-001=20", AppHarness.Run(Function() Lines(frm)))
        CloseForm(frm)
    End Sub

    <Fact>
    Public Sub PlainAdd_TypedLinesAreSavedAndTheNewNumberShowsInTheResults()
        ' The vendor is set directly through the form's VendorNumber property rather than typed
        ' into a control.
        Reset()
        Dim main = TCTests.Main()
        Dim frm = StartAdd()
        AppHarness.Run(Sub()
                           frm.qtbDescription.Text = "J2 TYPED CREDIT"
                           frm.VendorNumber = "000101"
                           TCTests.TypeCell(frm.qgCM, 0, "colAcctNumber", "0100004300001")
                           TCTests.TypeCell(frm.qgCM, 0, "colPayment", "12.50")
                           ' The second line is typed into NewRowIndex, the placeholder row. That
                           ' row becomes row 1, which is why the next amount goes to row 1.
                           TCTests.TypeCell(frm.qgCM, frm.qgCM.NewRowIndex, "colAcctNumber", "0100004300001")
                           TCTests.TypeCell(frm.qgCM, 1, "colPayment", "2.25")
                           frm.qgCM.CurrentCell = frm.qgCM.Rows(1).Cells("colUseTax")
                           ' Before saving, the grid still holds the typed text, so the amounts
                           ' read "12.50" and "2.25". After the reopen they read "12.5" and
                           ' "2.25".
                           Assert.Equal("01-0000-4300-001=12.50,01-0000-4300-001=2.25", Lines(frm))
                           TCTests.Click(frm.tsbSaveandReturn)
                       End Sub)
        ' FirstOrDefault, followed by the IsNot Nothing check, makes a missing save message fail
        ' with the form's state as the failure text, not with an exception.
        Dim added As String = AppHarness.Messages.Select(Function(m) System.Text.RegularExpressions.Regex.Match(m, "Credit Memo (\d{6}) successfully added")).
            Where(Function(m) m.Success).Select(Function(m) m.Groups(1).Value).FirstOrDefault
        Assert.True(added IsNot Nothing, TCTests.State(frm, frm.qcbBatchNumber, frm.qtbBatchNumber, "Credit Memos"))
        Assert.Contains(added, AppHarness.Run(Function() main.ucCreditMemosResults.qgResults.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("colPVNumber").Value)).ToList))
        frm = Open(added)
        Assert.Equal("01-0000-4300-001=12.5,01-0000-4300-001=2.25", AppHarness.Run(Function() Lines(frm)))
        CloseForm(frm)
    End Sub

    ''' <summary>Another vendor typed on a new memo adds no line: the memo keeps only the line typed and saves.</summary>
    <Fact>
    Public Sub PlainAdd_AnotherVendorTyped_AddsNoLineAndTheMemoSaves()
        Reset()
        Dim frm = StartAdd()
        AppHarness.Run(Sub()
                           frm.qtbDescription.Text = "J2 VENDOR CHANGED"
                           ' The vendor is switched to 000102 and back before any line exists. The
                           ' line check below then shows that neither switch added a line.
                           frm.VendorNumber = "000102"
                           frm.VendorNumber = "000101"
                           TCTests.TypeLine(frm.qgCM, "0100004300001", "4.00")
                           Assert.Equal("01-0000-4300-001=4.00", Lines(frm))
                           TCTests.Click(frm.tsbSaveandReturn)
                       End Sub)
        Assert.True(AppHarness.Messages.Any(Function(m) m.Contains("successfully added")), TCTests.State(frm, frm.qcbBatchNumber, frm.qtbBatchNumber, "Credit Memos"))
    End Sub

    ''' <summary>A use tax picked on a line whose amount was emptied gives a use tax of 0.00, and the memo form goes on.</summary>
    <Fact>
    Public Sub UseTaxPickedOnALineWithoutAnAmount_GivesNoTax()
        Reset()
        Dim frm = StartAdd()
        Dim tax As String = AppHarness.Run(Function()
                                               frm.VendorNumber = "000101"
                                               TCTests.TypeLine(frm.qgCM, "0100004300001", "4.00")
                                               ' The amount is emptied straight in the cell
                                               ' (DBNull) before a use tax is picked. Moving the
                                               ' current cell to the 1099 column ends the use tax
                                               ' edit, so the computed use tax amount can be read.
                                               frm.qgCM.Rows(0).Cells("colPayment").Value = DBNull.Value
                                               TCTests.TypeCell(frm.qgCM, 0, "colUseTax", "1 - 7.25")
                                               frm.qgCM.CurrentCell = frm.qgCM.Rows(0).Cells("col1099")
                                               Return Convert.ToString(frm.qgCM.Rows(0).Cells("colUseTaxAmt").Value)
                                           End Function)
        ' The form is closed before the assertion so a failing check does not leave it open for
        ' later tests.
        CloseForm(frm)
        Assert.Equal("0.00", tax)
    End Sub

    ''' <summary>A memo only viewed closes without asking about changes, with lines of 1099 code N (450) or 7 (460, vendor 000102).</summary>
    <Fact>
    Public Sub MemoOnlyViewed_ClosesWithoutAskingAboutChanges()
        Reset()
        ' The range 450 to 460 lists both memos, so Open can find each row.
        Search("450", "460")
        Dim codes As New List(Of String)
        For Each cmNo As String In {"000450", "000460"}
            Dim frm = Open(cmNo)
            ' The 1099 code of each memo's first line is recorded: N for 450 and 7 for 460.
            codes.Add(AppHarness.Run(Function() Convert.ToString(frm.qgCM.Rows(0).Cells("col1099").Value)))
            AppHarness.Run(Sub() frm.ExitMenuItem.PerformClick())
            ' A form that is only viewed must be hidden by Exit alone, with no "have not been
            ' saved" question among the captured messages.
            Assert.False(AppHarness.Run(Function() frm.Visible))
        Next
        Assert.Equal({"N", "7"}, codes)
        Assert.DoesNotContain(AppHarness.Messages, Function(m) m.Contains("have not been saved"))
    End Sub

    <Fact>
    Public Sub MemoOnAnAccountThatDoesNotExist_IsRefusedByTheValidation()
        Reset()
        ' The row count before the attempt lets the test show afterwards that the refused save
        ' added nothing.
        Dim before As Integer = Search("", "").Count
        Dim frm = AddFrom("000450")
        AppHarness.Run(Sub()
                           ' The account is written straight into the cell with dashes. The
                           ' refusal quotes it as digits only: "Account 0100009999001 does not
                           ' exist".
                           frm.qgCM.Rows(0).Cells("colAcctNumber").Value = "01-0000-9999-001"
                           frm.qtbDescription.Text = "J2 NO SUCH ACCOUNT"
                           TCTests.Click(frm.tsbSaveandReturn)
                       End Sub)
        ' The form's status messages and the harness's captured messages are joined, because the
        ' refusal may show in either place.
        Dim said As String = FormMessages() & " / " & String.Join(" / ", AppHarness.Messages)
        ' The form's state is read before CloseForm, while the form is still open.
        Dim seen As String = TCTests.State(frm, frm.qcbBatchNumber, frm.qtbBatchNumber, "Credit Memos")
        CloseForm(frm)
        Assert.True(said.Contains("does not exist"), seen)
        Assert.Contains("Account 0100009999001 does not exist", said)
        Assert.DoesNotContain("successfully added", said)
        Assert.Equal(before, Search("", "").Count)
    End Sub

    ''' <summary>The account lookup opened from a line ends when the user stops it, and when the memo form is closed.</summary>
    <Fact>
    Public Sub AccountLookupStoppedOrFormClosed_EndsTheLookup()
        Reset()
        Dim frm = StartAdd()
        ' The lookup action sets the vendor, makes row 0's lookup cell current and calls the
        ' grid's protected OnCellContentClick through reflection, as a click on that cell does.
        ' The assertions after it expect this to start BackgroundWorker2.
        Dim lookup As Action = Sub()
                                   frm.VendorNumber = "000101"
                                   frm.qgCM.CurrentCell = frm.qgCM.Rows(0).Cells("colAcctLookup")
                                   GetType(DataGridView).GetMethod("OnCellContentClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).
                                       Invoke(frm.qgCM, New Object() {New DataGridViewCellEventArgs(frm.qgCM.CurrentCell.ColumnIndex, 0)})
                               End Sub
        ' The worker is polled every 100 ms for up to 3 seconds. The function returns whether it
        ' has stopped, so a worker that keeps running fails the test instead of hanging it.
        Dim ended As Func(Of Boolean) = Function()
                                            Dim until As Date = Date.Now.AddSeconds(3)
                                            Do While AppHarness.Run(Function() frm.BackgroundWorker2.IsBusy) AndAlso Date.Now < until
                                                Threading.Thread.Sleep(100)
                                            Loop
                                            Return Not AppHarness.Run(Function() frm.BackgroundWorker2.IsBusy)
                                        End Function
        AppHarness.Run(lookup)
        Assert.True(AppHarness.Run(Function() frm.BackgroundWorker2.IsBusy))
        AppHarness.Run(Sub() TCTests.Click(frm.tsbStopAccountLookup))
        Assert.True(ended())
        ' A second lookup is started to check that closing the form ends it as well.
        AppHarness.Run(lookup)
        Assert.True(AppHarness.Run(Function() frm.BackgroundWorker2.IsBusy))
        CloseForm(frm)
        ' After the form is closed, the lookup wrapper's CloseLookup is also called before waiting
        ' for the worker to end.
        AppHarness.Run(Sub() TELTANORSystem.TELTANORNetBase.GLLookupWrapper.CloseLookup())
        Assert.True(ended())
    End Sub

    <Fact>
    Public Sub MemoWithoutInvoiceDate_IsRefusedWithTheFormsMessage()
        Reset()
        Dim before As Integer = Search("", "").Count
        Dim frm = AddFrom("000450")
        AppHarness.Run(Sub()
                           ' The invoice date is cleared on a copy that is otherwise complete, so
                           ' the missing date is the only thing that can refuse the save.
                           frm.qdpInvoiceDate.ClearDate()
                           TCTests.Click(frm.tsbSaveandReturn)
                       End Sub)
        Dim said As String = FormMessages()
        CloseForm(frm)
        Assert.Contains("Please enter the Invoice date", said)
        Assert.Equal(before, Search("", "").Count)
    End Sub

End Class
