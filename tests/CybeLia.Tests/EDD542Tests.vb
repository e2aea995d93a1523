''' <summary>
''' EDD 542 (nodes CF and ED): district 05's configuration record, and the reporting records of the independent
''' contractors 000150 (SMITH, JOHN A; no record yet) and 000151 (GARCIA, MARIA L; a record) of the tests' data.
''' </summary>
Public Class EDD542Tests
    Implements IDisposable

    ''' <summary>
    ''' xUnit creates a new instance of the class for each test and disposes it afterwards. The
    ''' custom message boxes are therefore installed for each test and removed after it.
    ''' </summary>
    Public Sub New()
        CustomMessageBoxes.Install()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        CustomMessageBoxes.Remove()
    End Sub

    ''' <summary>Picks the node, types the vendor number (ED) and searches, as the user does; returns the data form shown.</summary>
    Private Shared Function Open(Of T As Form)(ByVal node As String, Optional ByVal vendor As String = "") As T
        ' The node is polled for up to 60 seconds, every 100 ms, searching all levels of the tree.
        ' If it never appears, the Find(...)(0) below fails.
        Dim f = AppHarness.MainForm()
        Dim until As Date = Date.Now.AddSeconds(60)
        Do While AppHarness.Run(Function() f.tvMain.Nodes.Find(node, True).Length) = 0 AndAlso Date.Now < until
            Threading.Thread.Sleep(100)
        Loop
        AppHarness.Run(Sub()
                           f.tvMain.SelectedNode = f.tvMain.Nodes.Find(node, True)(0)
                           ' DoEvents lets the work queued by selecting the node run before the
                           ' search.
                           Application.DoEvents()
                       End Sub)
        Return AppHarness.Run(Function()
                                  ' The vendor number is typed only when one is given; the CF node
                                  ' is opened without one.
                                  If vendor <> "" Then f.ucEDD542.qtbVendorNumber.Text = vendor
                                  UserClicks.Click(f.tsbSearch)
                                  Application.DoEvents()
                                  ' The last open form of type T is returned, or Nothing if there
                                  ' is none, which is why callers assert NotNull.
                                  Return Application.OpenForms.OfType(Of T).LastOrDefault
                              End Function)
    End Function

    ''' <summary>The texts of a form's status strips.</summary>
    Private Shared Function Status(ByVal frm As Form) As String
        ' The items of the status strips placed directly on the form are joined with bars.
        Return String.Join("|", frm.Controls.OfType(Of StatusStrip).SelectMany(Function(s) s.Items.Cast(Of ToolStripItem)).Select(Function(i) i.Text))
    End Function

    Private Shared Sub Close(ByVal frm As Form)
        AppHarness.Run(Sub()
                           If frm IsNot Nothing AndAlso Not frm.IsDisposed Then
                               ' A private _IsDirty field, if the form has one, is set to False
                               ' through reflection before Close, so the form is not treated as
                               ' changed. If there is no such field, the ?. skips the call.
                               frm.GetType.GetField("_IsDirty", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)?.SetValue(frm, False)
                               frm.Close()
                           End If
                       End Sub)
    End Sub

    <Fact>
    Public Sub DistrictConfiguration_ChangeIsThereWhenReopened_AndMissingNameIsRefused()
        Dim cf = Open(Of CybeLia.frmEDD542CF)("CF")
        Assert.NotNull(cf)
        Try
            ' The status is captured while the name is still empty. The name is then restored and
            ' the city changed, and the second save has to succeed for the reopen check.
            Dim refused As String = AppHarness.Run(Function()
                                                       Assert.Equal("LAKEVIEW UNIFIED SCHOOL DISTRICT", cf.qtbName.Text.Trim)
                                                       Dim oldName As String = cf.qtbName.Text
                                                       cf.qtbName.Text = ""
                                                       UserClicks.Click(cf.tsbSave)
                                                       Dim s As String = Status(cf)
                                                       cf.qtbName.Text = oldName
                                                       cf.qtbCity.Text = "NORTH LAKEVIEW"
                                                       UserClicks.Click(cf.tsbSave)
                                                       Return s
                                                   End Function)
            Assert.Contains("Name is required", refused)
        Finally
            Close(cf)
        End Try
        Dim again = Open(Of CybeLia.frmEDD542CF)("CF")
        Try
            ' NotSame shows the reopened form is a new instance, so the city it shows comes from
            ' the saved record.
            Assert.NotSame(cf, again)
            Assert.Equal("NORTH LAKEVIEW", AppHarness.Run(Function() again.qtbCity.Text.Trim))
        Finally
            Close(again)
        End Try
    End Sub

    <Fact>
    Public Sub VendorRecords_ResetFromVendor_ChangeTwoVendors_ThenDelete()
        ' 000150 has no record: the reset fills name, address and SSN from the vendor master, and the save adds it.
        Dim ed = Open(Of CybeLia.frmEDD542ED)("ED", "150")
        Assert.NotNull(ed)
        Try
            Dim reset As String = AppHarness.Run(Function()
                                                     ' The reset fills name, address, city and SSN from
                                                     ' the vendor master; the SSN's dashes are removed
                                                     ' before comparing.
                                                     UserClicks.Click(ed.tsbResetVendorAll3)
                                                     Dim s As String = ed.qtbLastName.Text & "/" & ed.qtbFirstName.Text & "/" & ed.qtbMI.Text & "/" & ed.qtbAddress1.Text & "/" &
                                                                       ed.qtbCity.Text & "/" & ed.qmtbSSN.Text.Replace("-", "")
                                                     ' The values saved here read back later as
                                                     ' "2,500.00" and "07/01/2025".
                                                     ed.qdpStartDate.Value = #7/1/2025#
                                                     ed.qmbAmount.FormattedValue = "2500.00"
                                                     UserClicks.Click(ed.tsbSave)
                                                     Return s
                                                 End Function)
            Assert.Equal("SMITH/JOHN/A/410 ELM ST/LAKEVIEW/512345678", reset)
        Finally
            Close(ed)
        End Try
        ' 000151 has a record: its contract amount is changed.
        Dim ed2 = Open(Of CybeLia.frmEDD542ED)("ED", "151")
        Try
            AppHarness.Run(Sub()
                               Assert.Equal("GARCIA", ed2.qtbLastName.Text)
                               ' The stored amount is shown with a thousands separator, and a
                               ' plain "13000.00" is typed over it.
                               Assert.Equal("12,000.00", ed2.qmbAmount.FormattedValue)
                               ed2.qmbAmount.FormattedValue = "13000.00"
                               UserClicks.Click(ed2.tsbSave)
                           End Sub)
        Finally
            Close(ed2)
        End Try
        Dim back150 = Open(Of CybeLia.frmEDD542ED)("ED", "150")
        Try
            Assert.Equal("SMITH|2,500.00|07/01/2025", AppHarness.Run(Function() back150.qtbLastName.Text & "|" & back150.qmbAmount.FormattedValue & "|" &
                                                                                 back150.qdpStartDate.DateOnScreen.ToString("MM/dd/yyyy")))
        Finally
            Close(back150)
        End Try
        Dim back151 = Open(Of CybeLia.frmEDD542ED)("ED", "151")
        Try
            Assert.Equal("13,000.00", AppHarness.Run(Function() back151.qmbAmount.FormattedValue))
            ' Delete removes the record: it reads back empty.
            Dim after As String = AppHarness.Run(Function()
                                                     UserClicks.Click(back151.tsbDelete)
                                                     ' After Delete the last name is empty and Delete is
                                                     ' disabled, giving "|False".
                                                     Return back151.qtbLastName.Text & "|" & back151.tsbDelete.Enabled
                                                 End Function)
            Assert.Equal("|False", after)
        Finally
            Close(back151)
        End Try
    End Sub

    <Fact>
    Public Sub VendorRecord_MissingLastNameOrUnknownVendor_IsRefused()
        Dim ed = Open(Of CybeLia.frmEDD542ED)("ED", "150")
        Try
            Dim s As String = AppHarness.Run(Function()
                                                 ed.qtbLastName.Text = ""
                                                 UserClicks.Click(ed.tsbSave)
                                                 Return Status(ed)
                                             End Function)
            Assert.Contains("Last Name is required", s)
        Finally
            Close(ed)
        End Try
        Dim f = AppHarness.MainForm()
        AppHarness.Run(Sub()
                           f.ucEDD542.qtbVendorNumber.Text = "999"
                           ' The protected OnValidating is called through reflection, as leaving
                           ' the field does, so the typed vendor number is looked up and "Vendor
                           ' not on file" is shown for 999.
                           f.ucEDD542.qtbVendorNumber.GetType.GetMethod("OnValidating", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).
                               Invoke(f.ucEDD542.qtbVendorNumber, New Object() {New ComponentModel.CancelEventArgs()})
                       End Sub)
        Assert.Equal("Vendor not on file", AppHarness.Run(Function() f.ucEDD542.qlVendorName.Text))
    End Sub

End Class
