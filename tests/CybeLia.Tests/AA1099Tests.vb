''' <summary>
''' 1099 maintenance of warrants (node AA): warrant 00012390 of the tests' data pays PV 000190's two lines, both flagged N.
''' </summary>
Public Class AA1099Tests
    Implements IDisposable

    Public Sub New()
        CustomMessageBoxes.Install()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        CustomMessageBoxes.Remove()
    End Sub

    ''' <summary>
    ''' Selects node AA, types the warrant number and presses Enter, as the user does; returns the 1099 form it opened, if any.
    ''' With <paramref name="twice"/> the user presses Enter again before the first retrieve has its answer.
    ''' </summary>
    Private Shared Function Retrieve(ByVal warrant As String, Optional ByVal twice As Boolean = False) As CybeLia.frmAAUpdate
        Dim f = AppHarness.MainForm()
        ' The main window may still be building its tree (its Load waits on the server) when it first shows.
        Dim until As Date = Date.Now.AddSeconds(60)
        Do While AppHarness.Run(Function() f.tvMain.Nodes.Find("AA", True).Length) = 0 AndAlso Date.Now < until
            Threading.Thread.Sleep(100)
        Loop
        Return AppHarness.Run(Function()
                                  f.tvMain.SelectedNode = f.tvMain.Nodes.Find("AA", True)(0)
                                  f.ucAAUpdate.WarrantNumber.Text = warrant
                                  f.ucAAUpdate.WarrantNumber.Focus()
                                  Dim enter As Action = Sub() f.ucAAUpdate.WarrantNumber.GetType.GetMethod("OnKeyUp", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).
                                      Invoke(f.ucAAUpdate.WarrantNumber, New Object() {New KeyEventArgs(Keys.Enter)})
                                  If twice Then f.BeginInvoke(enter)
                                  enter()
                                  Return Application.OpenForms.OfType(Of CybeLia.frmAAUpdate).LastOrDefault
                              End Function)
    End Function

    ''' <summary>Types <paramref name="flag"/> into the 1099 cell of <paramref name="row"/>, as the user does.</summary>
    Private Shared Sub TypeFlag(ByVal frm As CybeLia.frmAAUpdate, ByVal row As Integer, ByVal flag As String)
        With frm.grdMain
            .Focus()
            .CurrentCell = .Rows(row).Cells(6)
            .BeginEdit(True)
            .EditingControl.Text = flag
            .EndEdit()
        End With
    End Sub

    Private Shared Function Flags(ByVal frm As CybeLia.frmAAUpdate) As String
        Return String.Join(",", frm.grdMain.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(6).Value)))
    End Function

    <Fact>
    Public Sub ChangedFlagsOfTwoLines_AreThereOnTheNextRetrieve()
        AppHarness.ClearMessages()
        Dim frm = Retrieve("12390")
        Assert.NotNull(frm)
        Try
            AppHarness.Run(Sub()
                               Assert.Equal("00012390", frm.txtWarrant.Text)
                               Assert.Equal("N,N", Flags(frm))
                               UserClicks.Click(frm.tsbChange)
                               TypeFlag(frm, 0, "1")
                               TypeFlag(frm, 1, "e")
                               UserClicks.Click(frm.tsbSaveandReturn)
                           End Sub)
            Assert.False(AppHarness.Run(Function() frm.Visible))
        Finally
            AppHarness.Run(Sub() If Not frm.IsDisposed Then frm.Close())
        End Try
        Dim again = Retrieve("12390", twice:=True)
        Try
            Assert.NotSame(frm, again)
            Assert.Equal(1, AppHarness.Run(Function() Application.OpenForms.OfType(Of CybeLia.frmAAUpdate).Count))
            Assert.Equal("1,E", AppHarness.Run(Function() Flags(again)))
        Finally
            AppHarness.Run(Sub() again.Close())
        End Try
    End Sub

    ''' <summary>The account column shows each line's account as its heading lays it out (FD-RESC-OBJT-STE), not as raw digits.</summary>
    <Fact>
    Public Sub AccountColumn_ShowsTheAccountsFormatted()
        Dim frm = Retrieve("12390")
        Try
            Assert.Equal("01-0000-5800-001,01-0000-5800-001", AppHarness.Run(Function() String.Join(",", frm.grdMain.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(2).FormattedValue)))))
        Finally
            AppHarness.Run(Sub() frm.Close())
        End Try
    End Sub

    <Fact>
    Public Sub UnknownWarrant_SaysSoAndOpensNoForm()
        Dim before As Integer = AppHarness.Run(Function() Application.OpenForms.OfType(Of CybeLia.frmAAUpdate).Count)
        Retrieve("99999")
        Dim f = AppHarness.MainForm()
        Assert.Equal(before, AppHarness.Run(Function() Application.OpenForms.OfType(Of CybeLia.frmAAUpdate).Count))
        Assert.Contains("00099999 not found", AppHarness.Run(Function() f.tsslStatus.Text))
    End Sub

    <Fact>
    Public Sub FlagOutsideTheValidOnes_IsRefusedAndNotSaved()
        AppHarness.ClearMessages()
        Dim frm = Retrieve("12390")
        Try
            Dim saved As Boolean = AppHarness.Run(Function()
                                                      UserClicks.Click(frm.tsbChange)
                                                      TypeFlag(frm, 0, "Z")
                                                      Return frm.SaveData()
                                                  End Function)
            Assert.False(saved)
            Assert.Contains("invalid value in the 1099 field (Z)", AppHarness.LastMessage())
        Finally
            AppHarness.Run(Sub() frm.Close())
        End Try
        Dim again = Retrieve("12390")
        Try
            Assert.DoesNotContain("Z", AppHarness.Run(Function() Flags(again)))
        Finally
            AppHarness.Run(Sub() again.Close())
        End Try
    End Sub

End Class

''' <summary>
''' Answers the program's own message box (MessageBoxCustom, which src/MessageBox.vb shows) as AppHarness answers the standard
''' one: its text goes to AppHarness.Messages, and it gets the next AppHarness.Answers entry, else Yes/OK.
''' </summary>
Friend NotInheritable Class CustomMessageBoxes

    Public Shared Sub Install()
        ' The main window shows before the start's last server calls end; a step sent in meanwhile would run inside
        ' their wait loop and wait on them in turn. So the first step waits until no server call has run for a second.
        AppHarness.MainForm()
        Dim quietSince As Date = Date.Now, until As Date = Date.Now.AddSeconds(60)
        Do While (Date.Now - quietSince).TotalMilliseconds < 1000 AndAlso Date.Now < until
            If CybeLia.EntryPoint.__ServerCallInProgress Then quietSince = Date.Now
            Threading.Thread.Sleep(50)
        Loop
        AppHarness.DialogHandler = AddressOf Answer
    End Sub

    Public Shared Sub Remove()
        AppHarness.DialogHandler = Nothing
        Others = Nothing
    End Sub

    ''' <summary>Called for the other modal forms while installed.</summary>
    Public Shared Others As Func(Of Form, Boolean)

    Private Shared Function Answer(ByVal f As Form) As Boolean
        Dim box As CybeLia.MessageBoxCustom = TryCast(f, CybeLia.MessageBoxCustom)
        If box Is Nothing Then Return Others IsNot Nothing AndAlso Others.Invoke(f)
        If box.DialogResult <> DialogResult.None Then Return False
        SyncLock AppHarness.Messages
            AppHarness.Messages.Add(box.TextBox1.Text)
        End SyncLock
        If AppHarness.Answers.Count > 0 Then
            box.DialogResult = AppHarness.Answers.Dequeue()
        Else
            box.DialogResult = If(box.Yes.Visible, DialogResult.Yes, DialogResult.OK)
        End If
        Return True
    End Function

End Class

''' <summary>Clicks as the user can: only an enabled, available item (Mono's PerformClick does not check that itself).</summary>
Friend NotInheritable Class UserClicks

    Public Shared Sub Click(ByVal item As ToolStripItem)
        Assert.True(item.Enabled AndAlso item.Available, item.Name & " cannot be clicked")
        item.PerformClick()
    End Sub

    Public Shared Sub Click(ByVal button As Button)
        Assert.True(button.Enabled AndAlso button.Visible, button.Name & " cannot be clicked")
        button.PerformClick()
    End Sub

End Class
