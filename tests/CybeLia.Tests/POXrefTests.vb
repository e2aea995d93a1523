''' <summary>
''' PO / requisition / prior-year-liability cross reference (node PR) and the notes of a PO, on the tests' own POs
''' 000501 and 000502 (requisitions 000900 and 000901) and the prior-year liabilities 000801 and 000802 of FY 25.
''' </summary>
Public Class POXrefTests

    ''' <summary>Selects node PR, fills type, years and reference, searches; returns the rows as "type fy ref account" and the status.</summary>
    Private Shared Function Search(ByVal type As String, ByVal years As String, ByVal ref As String, ByRef status As String) As List(Of String)
        Dim f = POQuickViewTests.MainFormWithTree()
        Dim st As String = ""
        Dim rows = AppHarness.Run(Function()
                                      ' Find with searchAll True looks through every level of the
                                      ' tree; index 0 needs at least one node keyed PR, or the
                                      ' test fails with an index error.
                                      f.tvMain.SelectedNode = f.tvMain.Nodes.Find("PR", True)(0)
                                      f.ucPOXREFSearch.cboType.SelectedValue = type
                                      f.ucPOXREFSearch.qtbYears.Text = years
                                      f.ucPOXREFSearch.qtbReference.Text = ref
                                      f.tsmRetrieveData.PerformClick()
                                      st = f.tsslStatus.Text
                                      ' Each grid row becomes one string of type, year, reference
                                      ' and account separated by single spaces, e.g. "RQ 2026
                                      ' 000900 0100004300001", which is the form the asserts
                                      ' compare against.
                                      Return f.ucPOXREFResults.qgResults.Rows.Cast(Of DataGridViewRow).
                                          Select(Function(r) CStr(r.Cells("colType").Value) & " " & CStr(r.Cells("colFY").Value) & " " & CStr(r.Cells("colRef").Value) & " " & CStr(r.Cells("colAcctNumber").Value)).ToList
                                  End Function)
        ' The status is read inside the UI-thread delegate into a local and copied to the ByRef
        ' parameter only here, because VB does not let a lambda capture a ByRef parameter.
        status = st
        Return rows
    End Function

    <Fact>
    Public Sub CrossReferenceFindsThePOBehindARequisition()
        Dim status As String = ""
        ' The reference is typed as "900", yet the expected rows read 000900, so a short reference
        ' has to match the six-digit one.
        Dim found = Search("RQ", "", "900", status)
        Console.WriteLine(String.Join(vbCrLf, found) & vbCrLf & status)
        Assert.Contains("RQ 2026 000900 0100004300001", found)
        Assert.Contains("PO 2026 000501 0100004300001", found)
        Assert.Contains("PO 2026 000501 0100004400001", found)
        ' Requisition 000900 belongs to PO 000501 alone; any row naming 000502 would show the
        ' other PO's requisition leaking in.
        Assert.DoesNotContain(found, Function(r) r.Contains("000502"))
        ' The status count must agree with the grid: if it shows 3 rows, the status must read
        ' exactly "Received 3 records".
        Assert.Equal("Received " & found.Count & " records", status)
    End Sub

    <Fact>
    Public Sub CrossReferenceSearchesThePriorYearsAskedForAndSaysWhenNoneMatch()
        Dim status As String = ""
        ' The liability 000801 is of FY 25: not found in FY 26 alone, found with one year back.
        Assert.Empty(Search("CL", "", "801", status))
        Assert.Equal("No records found", status)
        ' Years "1" reaches one fiscal year back, from 2026 to 2025, where 801 is, and the whole
        ' result must be that single row.
        Dim found = Search("CL", "1", "801", status)
        Assert.Equal({"CL 2025 000801 0100005800001"}, found)
        ' A PO number nobody has.
        Assert.Empty(Search("PO", "10", "999999", status))
        ' Even ten years back there is no match, and the status is the same as for a blank year
        ' field.
        Assert.Equal("No records found", status)
    End Sub

    <Fact>
    Public Sub CrossReferenceNeedsAReference()
        Dim status As String = ""
        ' A valid search runs first, so the status checked next has to be set by the refused
        ' search itself and not left over from before.
        Search("PO", "", "501", status)
        Dim found = Search("PO", "", "", status)
        Assert.Equal("Reference is required and may not be zero.", status)
        ' The reference "000000" is refused the same way.
        Search("PO", "", "000000", status)
        Assert.Equal("Reference is required and may not be zero.", status)
    End Sub

    <Fact>
    Public Sub POSearchByRequisitionRangeFindsOnlyThePOOfThatRequisition()
        Dim f = POQuickViewTests.MainFormWithTree()
        ' The server is called directly, not through the screen, with the requisition range 000900
        ' to 000900, so exactly one PO must come back.
        Dim parms As New CybeLia.GlobalServerCalls.POSearchParms With {.Di = "05", .FY = "26", .ReqFrom = "000900", .ReqTo = "000900"}
        ' Nothing entries in the returned layouts are dropped before each is reduced to "PO
        ' requisition".
        Dim found = AppHarness.Run(Function() CybeLia.GlobalServerCalls.GetPOSearchLayouts(CybeLia.EntryPoint._MySocketProxy, parms).
                                       Where(Function(l) l IsNot Nothing).Select(Function(l) CStr(l.PONumber) & " " & CStr(l.ReqNumber)).ToArray)
        Assert.Equal({"000501 000900"}, found)
    End Sub

    <Fact>
    Public Sub NoteSavedOnAPOIsThereWhenReopened()
        Dim f = POQuickViewTests.MainFormWithTree()
        Dim typed As String = "Second delivery goes to the annex." & vbCrLf & "Call before noon."
        Dim seen As New List(Of String)
        AppHarness.ClearMessages()
        ' Each notes window is read; the first gets the note typed and saved, the next is only closed.
        AppHarness.DialogHandler = Function(dlg As Form)
                                       Dim n = TryCast(dlg, CybeLia.frmNotes)
                                       If n Is Nothing Then Return False
                                       ' Title, note text and read-only flag are joined by "|", so
                                       ' one string per window holds everything the asserts check.
                                       seen.Add(n.Text & "|" & n.txtNotes.Text & "|" & n.txtNotes.ReadOnly)
                                       ' The first window is still empty (seen(0) ends "||False"),
                                       ' so the note is typed and saved there; the second opens on
                                       ' the saved note and is only closed.
                                       If seen.Count = 1 Then
                                           n.txtNotes.Text = typed
                                           n.cmdSave.PerformClick()
                                       Else
                                           n.cmdClose.PerformClick()
                                       End If
                                       Return True
                                   End Function
        Dim bold As New List(Of Boolean)
        Try
            AppHarness.Run(Sub()
                               f.tvMain.SelectedNode = f.tvMain.Nodes.Find("PO", True)(0)
                               f.ucPOCriteria.SetSimpleParms(TELTANORSystem.TELTANORNetBase.TELTANORClass.UserYear, "000502", "000502", "", "")
                               f.tsmRetrieveData.PerformClick()
                               f.ucPurchaseOrderResults.SelectTnx("000502")
                               f.ucPurchaseOrderResults.mnuOpen.PerformClick()
                               ' First throws if no visible PO form opened, which ends the test
                               ' there.
                               Dim frm = Application.OpenForms.OfType(Of CybeLia.frmPOPaymentsX).First(Function(x) x.Visible)
                               Try
                                   ' The menu font is read before the first click and again after
                                   ' the save, giving the pair {False, True} checked at the end.
                                   bold.Add(frm.mnuPONote.Font.Bold)
                                   frm.mnuPONote.PerformClick()
                                   bold.Add(frm.mnuPONote.Font.Bold)
                                   frm.mnuPONote.PerformClick()
                               Finally
                                   frm.Close()
                               End Try
                           End Sub)
        Finally
            ' Reset in Finally so later tests do not get notes-window answers even when a step
            ' above fails.
            AppHarness.DialogHandler = Nothing
        End Try
        Console.WriteLine(String.Join(vbCrLf, seen))
        ' Two windows, one for each click of the notes menu.
        Assert.Equal(2, seen.Count)
        Assert.Equal("Notes - PO 000502||False", seen(0))
        Assert.Equal("Notes - PO 000502|" & typed & "|False", seen(1))
        ' GLPXCM 06.01 reports the note: the menu turns bold once it is saved.
        Assert.Equal({False, True}, bold)
    End Sub

End Class
