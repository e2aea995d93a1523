''' <summary>
''' Revolving cash (node RC) through the main window, on the tests' own data: RC 000601 (vendor 000104, two lines on
''' 0100004300001 and 0100005200001, unpaid); the revolving cash account is 0100009130000. Payments added here go to the RC
''' vendor 000190; 0100005900001 has 100.00 to spend and is used only for the over-balance warning.
''' </summary>
Public Class RCTests

    ''' <summary>
    ''' Node RC, number range lo..hi, Retrieve; "number/type" of each row listed. With <paramref name="twice"/> the user
    ''' retrieves again before the first search has its answer.
    ''' </summary>
    Private Shared Function Search(ByVal lo As String, ByVal hi As String, Optional ByVal twice As Boolean = False) As List(Of String)
        Dim f = AppHarness.MainForm()
        LBTests.SelectNode("RC")
        Return AppHarness.Run(Function()
                                  f.ucRevCashPayments.TNXLoNumber.Text = lo
                                  f.ucRevCashPayments.TNXHiNumber.Text = hi
                                  If twice Then f.BeginInvoke(New Action(Sub() f.tsmRetrieveData.PerformClick()))
                                  f.tsmRetrieveData.PerformClick()
                                  Return f.ucRevCashPaymentsResults.qgResults.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("colItemNo").Value) & "/" & CStr(r.Cells("colTransType").Value)).ToList
                              End Function)
    End Function

    ''' <summary>Add on node RC (main toolbar); the payment form in add mode.</summary>
    Private Shared Function StartAdd() As CybeLia.frmRevCash
        Dim f = AppHarness.MainForm()
        LBTests.SelectNode("RC")
        Return AppHarness.Run(Function()
                                  f.tsbAdd.PerformClick()
                                  Return Application.OpenForms.OfType(Of CybeLia.frmRevCash).Last
                              End Function)
    End Function

    ''' <summary>
    ''' Fills a new payment as the user does: RC vendor 000190, description, invoice date, batch 0003 (when batches show), Add
    ''' Row, and the line's date, account, amount, check 2001 and payee 000104.
    ''' </summary>
    Private Shared Sub FillNew(ByVal frm As CybeLia.frmRevCash, ByVal desc As String, ByVal acct As String, ByVal amount As Decimal)
        AppHarness.Run(Sub()
                           frm.UcVendorDisplay1.VendorNumber = "000190"
                           frm.qtbDescription.Text = desc
                           frm.qdpInvoiceDate.Value = New Date(2025, 9, 20)
                           If frm.qcbBatchNumber.Visible Then frm.qcbBatchNumber.SelectedIndex = Enumerable.Range(0, frm.qcbBatchNumber.Items.Count).First(Function(i) frm.qcbBatchNumber.Items(i).ToString.StartsWith("0003"))
                           frm.tsbAddRow.PerformClick()
                           frm.qgPV.EndEdit()
                           With frm.qgPV
                               .SetCellValue("colTransDate", 0, New Date(2025, 9, 20))
                               .SetCellValue("colAcctNumber", 0, acct)
                               .SetCellValue("colPayment", 0, amount)
                               .SetCellValue("colCheckNo", 0, "2001")
                               .SetCellValue("colVendorNumber", 0, "000104")
                           End With
                       End Sub)
    End Sub

    ''' <summary>Save and Stay of a new payment; its number.</summary>
    Private Shared Function SaveNew(ByVal frm As CybeLia.frmRevCash) As String
        Dim status As String = AppHarness.Run(Function()
                                                  TCTests.Click(frm.tsbSaveandStay)
                                                  Return AppHarness.FormStatus(frm)
                                              End Function)
        Dim m = System.Text.RegularExpressions.Regex.Match(status, "New RC # is (\d{6})")
        Assert.True(m.Success, "Save gave: " & status & " / " & AppHarness.LastMessage())
        Return m.Groups(1).Value
    End Function

    ''' <summary>Opens the first row of the RC results (as a double-click does); the payment form.</summary>
    Private Shared Function OpenFirstResult() As CybeLia.frmRevCash
        Dim f = AppHarness.MainForm()
        Return AppHarness.Run(Function()
                                  f.ucRevCashPaymentsResults.qgResults.GoToRow(0)
                                  f.ucRevCashPaymentsResults.GenerateRCInfo()
                                  Return Application.OpenForms.OfType(Of CybeLia.frmRevCash).Last
                              End Function)
    End Function

    ''' <summary>Change, a new description, Save and Stay; the form's status.</summary>
    Private Shared Function ChangeDescription(ByVal frm As CybeLia.frmRevCash, ByVal desc As String) As String
        Return AppHarness.Run(Function()
                                  LBTests.Click(frm.tsbChange)
                                  frm.qtbDescription.Text = desc
                                  TCTests.Click(frm.tsbSaveandStay)
                                  Return AppHarness.FormStatus(frm)
                              End Function)
    End Function

    <Fact>
    Public Sub IncreaseOfTheBalance_IsSavedAsANewBalanceTransaction_FoundByASearch()
        Assert.Contains("000601/ ", Search("", ""))
        Dim f = AppHarness.MainForm()
        Dim frm = AppHarness.Run(Function()
                                     Assert.True(f.tsmIncreaseRCBalance.Enabled)
                                     f.tsmIncreaseRCBalance.PerformClick()
                                     Return Application.OpenForms.OfType(Of CybeLia.frmIncreaseRCBalance).Last
                                 End Function)
        Dim status As String = AppHarness.Run(Function()
                                                  frm.UcVendorDisplay1.VendorNumber = "000190"
                                                  frm.qtbDescription.Text = "RC J3 INCREASE"
                                                  frm.qdpInvoiceDate.Value = New Date(2025, 9, 20)
                                                  frm.qacAccount.Text = "01-0000-9130-000"
                                                  frm.qtbAmount.Text = "250.00"
                                                  If frm.qcbBatchNumber.Visible Then frm.qcbBatchNumber.SelectedIndex = Enumerable.Range(0, frm.qcbBatchNumber.Items.Count).First(Function(i) frm.qcbBatchNumber.Items(i).ToString.StartsWith("0001"))
                                                  LBTests.Click(frm.tsbSaveandStay)
                                                  Return AppHarness.FormStatus(frm)
                                              End Function)
        Dim m = System.Text.RegularExpressions.Regex.Match(status, "New RC # is (\d{6})")
        Assert.True(m.Success, "Save gave: " & status & " / " & AppHarness.LastMessage())
        AppHarness.Run(Sub() frm.Close())
        Dim no As String = m.Groups(1).Value
        Assert.Equal({no & "/B"}, Search(no, no).ToArray)
    End Sub

    <Fact>
    Public Sub OpeningAPayment_ShowsItsVendorAndLines()
        Assert.Equal({"000601/ "}, Search("000601", "000601", twice:=True).ToArray)
        Dim frm = OpenFirstResult()
        Dim shown As String = AppHarness.Run(Function()
                                                 Dim text As String = frm.qtbTNXNo.Text & "|" & frm.qtbDescription.Text & "|" & frm.qgPV.RowCount
                                                 frm.Close()
                                                 Return text
                                             End Function)
        Assert.StartsWith("000601|RC REIMB SEPT|", shown)
    End Sub

    ''' <summary>A payment opened from the results is changed and saved (a fresh form reads no autonumber setting, and the check that a number is free is for a number typed in add mode).</summary>
    <Fact>
    Public Sub OpenedFromTheResults_AChangeIsSaved()
        Dim added = StartAdd()
        FillNew(added, "RC J3 OPENED", "01-0000-4300-001", 7D)
        Dim no As String = SaveNew(added)
        AppHarness.Run(Sub() added.Close())
        Search(no, no)
        Dim frm = OpenFirstResult()
        Try
            Assert.Equal("Save succeeded", ChangeDescription(frm, "RC J3 OPENED CHANGED"))
        Finally
            AppHarness.Run(Sub() frm.Close())
        End Try
    End Sub

    ''' <summary>
    ''' Delete from the main toolbar: RC 000601 in the revolving batch (type R) is refused, RC 000690 (batch 0001) is deleted
    ''' on the server; a later search with fewer rows than the row that was current still lists its results.
    ''' </summary>
    <Fact>
    Public Sub Delete_RemovesThePaymentUnlessItsBatchIsRevolving_AndTheNextSearchStillWorks()
        Dim f = AppHarness.MainForm()
        Dim deleteRow = Sub(no As String)
                            Dim rows = Search("", "")
                            AppHarness.Run(Sub()
                                               f.ucRevCashPaymentsResults.qgResults.GoToRow(rows.FindIndex(Function(r) r.StartsWith(no)))
                                               f.tsbDelete.PerformClick()
                                           End Sub)
                        End Sub
        AppHarness.ClearMessages()
        deleteRow("000601")
        Assert.StartsWith("Cannot delete #000601", AppHarness.LastMessage())
        Assert.Contains("000690/ ", Search("", ""))
        deleteRow("000690")
        Assert.Equal({"000601/ "}, Search("000601", "000601").ToArray)
        Assert.DoesNotContain("Search failed", AppHarness.Run(Function() f.tsslStatus.Text))
        Assert.Empty(Search("000690", "000690"))
    End Sub

    ''' <summary>
    ''' Two payments added (from the main toolbar, then from inside the form, which hands it to the main window's Add) join the
    ''' results standing in the main window; a change shows after reopening; Add From copies one under a new number.
    ''' </summary>
    <Fact>
    Public Sub AddedPayments_JoinTheResults_AChangeShowsAfterReopening_AndAddFromCopiesOne()
        Dim f = AppHarness.MainForm()
        Search("", "")
        AppHarness.Run(Sub() CybeLia.modGlobal._PrefAppendToGridRC = True)
        Try
            Dim frm = StartAdd()
            FillNew(frm, "RC J3 FIRST", "01-0000-4300-001", 12.5D)
            AppHarness.ClearMessages()
            Dim first As String = SaveNew(frm)
            Assert.Empty(AppHarness.Messages)
            Assert.Contains(first & "/ ", AppHarness.Run(Function() f.ucRevCashPaymentsResults.qgResults.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("colItemNo").Value) & "/" & CStr(r.Cells("colTransType").Value)).ToList))

            Assert.Equal("Save succeeded", ChangeDescription(frm, "RC J3 CHANGED"))

            AppHarness.Run(Sub() LBTests.Click(frm.tsbAdd))
            Dim second = AppHarness.Run(Function() Application.OpenForms.OfType(Of CybeLia.frmRevCash).Last)
            Assert.True(AppHarness.Run(Function() frm.IsDisposed AndAlso second.Mode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.ADD_MODE))
            FillNew(second, "RC J3 SECOND", "01-0000-4300-001", 20D)
            Dim secondNo As String = SaveNew(second)
            AppHarness.Run(Sub() second.Close())

            Search(first, first)
            Dim opened = OpenFirstResult()
            Dim shown As String = AppHarness.Run(Function()
                                                     Dim text As String = opened.qtbDescription.Text & "|" & opened.qdpPaymentDue.Text
                                                     opened.Close()
                                                     Return text
                                                 End Function)
            ' saved with no payment due, it shows none
            Assert.Equal("RC J3 CHANGED|", shown)

            Dim copy = AppHarness.Run(Function()
                                          f.tsbAddFrom.PerformClick()
                                          Return Application.OpenForms.OfType(Of CybeLia.frmRevCash).Last
                                      End Function)
            AppHarness.Run(Sub()
                               Assert.Equal("*AUTO*", copy.qtbTNXNo.Text)
                               Assert.Equal("000190", copy.UcVendorDisplay1.VendorNumber)
                               copy.qtbDescription.Text = "RC J3 COPY"
                               If copy.qcbBatchNumber.Visible Then copy.qcbBatchNumber.SelectedIndex = Enumerable.Range(0, copy.qcbBatchNumber.Items.Count).First(Function(i) copy.qcbBatchNumber.Items(i).ToString.StartsWith("0003"))
                           End Sub)
            Dim copyNo As String = SaveNew(copy)
            AppHarness.Run(Sub() copy.Close())
            Assert.Equal({first, secondNo, copyNo}, Search(first, copyNo).Select(Function(r) r.Split("/"c)(0)).ToArray)
        Finally
            AppHarness.Run(Sub() CybeLia.modGlobal._PrefAppendToGridRC = False)
        End Try
    End Sub

    ''' <summary>
    ''' A payment of 150.00 on an account with 100.00 left gets the form's balance warning, and is saved by the server with its
    ''' own, which the form shows (payments within the balance, as in the test above, are saved without either).
    ''' </summary>
    <Fact>
    Public Sub PaymentOverTheAccountBalance_IsSavedWithTheBalanceWarning()
        Dim frm = StartAdd()
        FillNew(frm, "RC J3 OVER", "01-0000-5900-001", 150D)
        AppHarness.ClearMessages()
        Try
            Dim status As String = AppHarness.Run(Function()
                                                      TCTests.Click(frm.tsbSaveandStay)
                                                      Return AppHarness.FormStatus(frm)
                                                  End Function)
            ' The form's own check first lists the warning computed from the account's balance; the save goes on with it.
            Assert.Equal(2, AppHarness.Messages.Count)
            Assert.Contains("account balance $100.00 will be overdrawn by $50.00", AppHarness.Messages(0))
            Assert.Equal("Balance Check Warning", AppHarness.Messages(1))
            Assert.Matches("New RC # is \d{6}", status)
        Finally
            AppHarness.Run(Sub() frm.Close())
        End Try
    End Sub

    ''' <summary>
    ''' A change of 000601 given up by Previous on the first record (wrap off, the loss confirmed) is dropped: the form shows
    ''' the saved description again and offers no Save.
    ''' </summary>
    <Fact>
    Public Sub ChangeGivenUpByPreviousOnTheFirstRecord_IsDropped()
        Search("000601", "000601")
        Dim frm = OpenFirstResult()
        Try
            Dim shown As String = AppHarness.Run(Function()
                                                     LBTests.Click(frm.tsbChange)
                                                     frm.qtbDescription.Text = "RC J3 GIVEN UP"
                                                     frm.mnuOptions_WrapRecords.PerformClick()
                                                     frm.tsbPrevious.PerformClick()
                                                     Return frm.qtbDescription.Text & "|" & frm.tsbSaveandStay.Enabled
                                                 End Function)
            Assert.Equal("RC REIMB SEPT|False", shown)
        Finally
            AppHarness.Run(Sub() frm.Close())
        End Try
    End Sub

    ''' <summary>
    ''' Entered dates typed on node RC stay when the user looks at node LB and comes back (the first time since the start),
    ''' and the Retrieve keeps to them: January 2025 has no payment.
    ''' </summary>
    <Fact>
    Public Sub EnteredDates_StayAfterAVisitToAnotherNode_AndHoldTheSearch()
        Dim f = AppHarness.MainForm()
        LBTests.SelectNode("RC")
        AppHarness.Run(Sub()
                           CybeLia.modGlobal._RCData.ucRevCashSearchCriteria = Nothing
                           f.ucRevCashPayments.qdpEnteredBegin.Value = New Date(2025, 1, 1)
                           f.ucRevCashPayments.qdpEnteredEnd.Value = New Date(2025, 1, 31)
                       End Sub)
        LBTests.SelectNode("LB")
        Try
            Assert.Empty(Search("", ""))
        Finally
            AppHarness.Run(Sub()
                               f.ucRevCashPayments.qdpEnteredBegin.ClearDate()
                               f.ucRevCashPayments.qdpEnteredEnd.ClearDate()
                               CybeLia.modGlobal._RCData.ucRevCashSearchCriteria = Nothing
                           End Sub)
        End Try
    End Sub

    ''' <summary>Save and Return of a new payment closes the form without asking about unsaved changes.</summary>
    <Fact>
    Public Sub SaveAndReturn_ClosesTheFormWithoutTheUnsavedChangesQuestion()
        Dim frm = StartAdd()
        FillNew(frm, "RC J3 RETURN", "01-0000-4300-001", 5D)
        AppHarness.ClearMessages()
        Dim closed As Boolean = AppHarness.Run(Function()
                                                   TCTests.Click(frm.tsbSaveandReturn)
                                                   Return frm.IsDisposed
                                               End Function)
        Assert.True(closed, "Save gave: " & AppHarness.LastMessage())
        Assert.DoesNotContain(AppHarness.Messages, Function(m) m.Contains("have not been saved"))
    End Sub

    ''' <summary>Batch 0001, the first open batch in the list, is taken by the save.</summary>
    <Fact>
    Public Sub TheFirstBatchInTheList_IsAcceptedOnSave()
        Dim frm = StartAdd()
        FillNew(frm, "RC J3 BATCH 0001", "01-0000-4300-001", 5D)
        Try
            AppHarness.Run(Sub() frm.qcbBatchNumber.SelectedIndex = 0)
            Assert.StartsWith("0001", AppHarness.Run(Function() frm.qcbBatchNumber.Text))
            SaveNew(frm)
        Finally
            AppHarness.Run(Sub() frm.Close())
        End Try
    End Sub

End Class
