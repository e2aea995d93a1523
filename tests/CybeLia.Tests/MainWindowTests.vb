Imports System.IO
Imports CybeLia

''' <summary>
''' The main window's own jobs: the fiscal year of the searches (the tests' user may pick 2024-2028, USERSEC CHGFY
''' "YY2428"), preferences, the search-status window, the messages already shown, and About.
''' </summary>
Public Class MainWindowTests
    Implements IDisposable

    ''' <summary>
    ''' Shared and never cleared here, so captions collect across tests; the check at the end only
    ''' needs one caption starting with "About ".
    ''' </summary>
    Private Shared _dialogs As New List(Of String)

    ''' <summary>
    ''' Installs a harness-wide dialog handler for this test; Dispose sets it back to Nothing.
    ''' </summary>
    Public Sub New()
        ' Other modal forms (the about box) are noted by caption and closed.
        AppHarness.DialogHandler = Function(f As Form)
                                       SyncLock _dialogs
                                           _dialogs.Add(f.Text)
                                       End SyncLock
                                       ' Setting DialogResult on a form shown modally closes it.
                                       f.DialogResult = DialogResult.OK
                                       Return True
                                   End Function
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        AppHarness.DialogHandler = Nothing
    End Sub

    ''' <summary>The EP numbers the payables search lists.</summary>
    Private Shared Function SearchEP(ByVal f As frmMain) As String
        ' The search is limited to EP numbers 000801 through 000802.
        PayablesTests.SearchPayables(f, "000801", "000802")
        ' Takes the first column of each result row, joined by commas; "" when nothing is listed.
        Return String.Join(",", PayablesTests.ResultRows(f).Select(Function(r) r(0)))
    End Function

    <Fact>
    Public Sub FiscalYear_TheNextSearchUsesIt_YearsOutsideTheUsersRangeAreRefused()
        Dim f = AppHarness.MainForm()
        PayablesTests.SelectNode(f, "EP")
        Try
            ' The five years of the user's 2024-2028 range, as the combo lists them.
            Assert.Equal({"2024", "2025", "2026", "2027", "2028"}, AppHarness.Run(Function() f.tcbFY.Items.Cast(Of Object).Select(Function(i) i.ToString).ToArray))
            Assert.True(AppHarness.Run(Function() f.tcbFY.Enabled))
            ' EP 000801 and 000802 are payables of FY 2025: none in the sign-on year, both once 2025 is chosen.
            Assert.Equal("", SearchEP(f))
            AppHarness.Run(Sub() f.tcbFY.SelectedItem = "2025")
            Assert.Equal("000801,000802", SearchEP(f))
            ' A year the user may not change to is not offered (the list is the only way to choose).
            Assert.Equal(ComboBoxStyle.DropDownList, AppHarness.Run(Function() f.tcbFY.DropDownStyle))
            Assert.DoesNotContain("2030", AppHarness.Run(Function() f.tcbFY.Items.Cast(Of Object).Select(Function(i) i.ToString).ToList))
            ' Reset goes back to the sign-on year, held as the two digits "26".
            AppHarness.Run(Sub() f.tsbResetFY.PerformClick())
            Assert.Equal("26", AppHarness.Run(Function() f.currFY))
            Assert.Equal("", SearchEP(f))
        Finally
            ' Resets again so later tests search in the sign-on year even if an assert failed.
            AppHarness.Run(Sub() f.tsbResetFY.PerformClick())
        End Try
    End Sub

    <Fact>
    Public Sub Preferences_SavedGoToTheUsersSettingsFile_AndShowWhenTheFormIsOpenedAgain()
        Dim f = AppHarness.MainForm()
        ' Remembered so the Finally block can put the preference back.
        Dim before As Boolean = AppHarness.Run(Function() modGlobal._PrefAppendToGridEP)
        Try
            AppHarness.Run(Sub()
                               f.mnuPreferences.PerformClick()
                               ' The test reads this instance again after reopening the form, so
                               ' it expects the menu to show the same instance each time.
                               Dim p As frmPreferences = EntryPoint.PreferencesForm
                               Assert.True(p.Visible)
                               Assert.Equal(before, p.chkAppendEP.Checked)
                               p.chkAppendEP.Checked = Not before
                               p.tsbSaveAndReturn.PerformClick()
                               Assert.False(p.Visible)
                           End Sub)
            Assert.Equal(Not before, AppHarness.Run(Function() modGlobal._PrefAppendToGridEP))
            ' What a restart reads: the user's settings file.
            Dim settings As String = Directory.GetFiles(Path.Combine(TELTANORSystem.TELTANORNetBase.TELTANORGlobal.TELTANORPathDataQCCUser, "Settings"), "*.settings.txt").Single
            ' The file line ends in tab-separated fields; when before was True the new value False
            ' is stored as "N", otherwise as "Y".
            Assert.Contains(File.ReadAllLines(settings), Function(l) l.EndsWith(vbTab & "GENERAL" & vbTab & "PREFAPPENDTOGRIDEP" & vbTab & If(before, "N", "Y")))
            ' A change closed without saving is dropped: the form shows the saved value again.
            Dim shown As Boolean = AppHarness.Run(Function()
                                                      Dim p As frmPreferences = EntryPoint.PreferencesForm
                                                      f.mnuPreferences.PerformClick()
                                                      ' Sets the box back to the old value and closes
                                                      ' without saving, so the saved value should win on
                                                      ' reopening.
                                                      p.chkAppendEP.Checked = before
                                                      p.tsbClose.PerformClick()
                                                      f.mnuPreferences.PerformClick()
                                                      Dim v As Boolean = p.chkAppendEP.Checked
                                                      p.tsbClose.PerformClick()
                                                      Return v
                                                  End Function)
            Assert.Equal(Not before, shown)
        Finally
            AppHarness.Run(Sub()
                               ' Restores both the in-memory value and the settings file, so the
                               ' file no longer holds the flipped value.
                               modGlobal._PrefAppendToGridEP = before
                               f.SavePreferences()
                           End Sub)
        End Try
    End Sub

    <Fact>
    Public Sub SearchStatus_ShowsTheServerCallLog_MessagesAndAboutOpenFromTheMenus()
        Dim f = AppHarness.MainForm()
        ' The user's GENERAL setting SERVERCALLLOGGING=Y turns this on at start.
        EntryPoint.__ServerCallLoggingEnabled = True
        Try
            PayablesTests.SelectNode(f, "EP")
            SearchEP(f)
            Dim log As String = AppHarness.Run(Function()
                                                   f.mnuViewSearchStatus.PerformClick()
                                                   Application.DoEvents()
                                                   Return Application.OpenForms.OfType(Of frmSearchStatus).Single.qtbServerCallLog.Text
                                               End Function)
            ' The log must show both a START and an END entry from the search above.
            Assert.Contains("START", log)
            Assert.Contains("END", log)
            ' A second click on the same menu item is expected to hide the window.
            Assert.False(AppHarness.Run(Function()
                                            f.mnuViewSearchStatus.PerformClick()
                                            Return Application.OpenForms.OfType(Of frmSearchStatus).Any(Function(x) x.Visible)
                                        End Function))
        Finally
            EntryPoint.__ServerCallLoggingEnabled = False
        End Try

        Dim shown As String = AppHarness.Run(Function()
                                                 ' Adds a message under the caption "Pay Voucher";
                                                 ' the messages window is expected to show it with
                                                 ' that caption and a colon.
                                                 modGlobal.AddDisplayedMessage("Pay Voucher", "J7 vendor is on hold")
                                                 f.mnuViewMessages.PerformClick()
                                                 Dim shownForm As frmDisplayedMessages = Application.OpenForms.OfType(Of frmDisplayedMessages).Single
                                                 Dim text As String = shownForm.qtbMessages.Text
                                                 shownForm.Close()
                                                 Return text
                                             End Function)
        Assert.Contains("Pay Voucher:", shown)
        Assert.Contains("J7 vendor is on hold", shown)

        ' About opens as a modal form; the dialog handler records its caption and closes it.
        AppHarness.Run(Sub() f.mnuAbout.PerformClick())
        Assert.Contains(_dialogs, Function(c) c.StartsWith("About "))
    End Sub

End Class
