' Shows HTML pages in an embedded WebBrowser and keeps every page it has shown in an HTMLHistory
' so the user can move between them. Pages arrive through the LoadHTML overloads, which push them
' onto the history. The view-navigation, history-menu and close methods then pick a page from that
' history, store it in CurrHTMLPage and assign its Html to the browser. History events rebuild the
' Views dropdown. Toolbar buttons and menu items share a single name-based click dispatcher, and
' each button's Enabled state is copied onto its matching menu item. A shared font-size index is
' reapplied to the body of every document as it finishes loading.
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.TELTANORNetBase

Public Class frmBrowser



#Region "Private Members"

    ''' <summary>
    ''' CSS font-size keywords ordered smallest to largest, seven entries (indexes 0 to 6), each
    ''' ending in ";" so it can be appended directly after "font-size: " in FontStyleString.
    ''' </summary>
    Private Shared _fontStyles As String() = Split("xx-small;|x-small;|small;|medium;|large;|x-large;|xx-large;", "|")

    Private WithEvents _currDoc As HtmlDocument = Nothing
    ''' <summary>
    ''' Index into FontStyles; it starts at 0, so new documents open at xx-small until the user
    ''' enlarges the font.
    ''' </summary>
    Private _currFontIdx As Integer = 0
    Private _currHTMLPage As HTMLPage = Nothing

#End Region

#Region "Constructors / Initializers"

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        PerformStartupChores()

    End Sub


#End Region

#Region "Public Methods"

    ''' <summary>
    ''' A non-blank message is also recorded under "Browser". A blank or Nothing message (Trim
    ''' returns "" for Nothing) skips that record but is still passed to the status strip, which is
    ''' how GridOutput clears the status.
    ''' </summary>
    Public Sub DisplayStatus(msg As String)

        If Trim(msg) <> "" Then
            AddDisplayedMessage("Browser", msg)
        End If

        ' Errors are swallowed so callers can report status even when the status strip manager is
        ' not usable, for example before PerformStartupChores has created it.
        Try
            SSManager.setStatusMessage(msg)
        Catch ex As Exception
            'Nothing...
        End Try

    End Sub

    ''' <summary>
    ''' Shows the session's client-server status (server and port, user, district and year) in the
    ''' status strip, after title.
    ''' </summary>
    Private Sub ShowStatus(ByVal title As String)
        DisplayStatus(title & ": server " & TELTANORSystem.TELTANORNetBase.TELTANORClass.Server & ":" & TELTANORSystem.TELTANORNetBase.TELTANORClass.Port &
                      ", user " & TELTANORSystem.TELTANORNetBase.TELTANORClass.UserName & ", district " & TELTANORSystem.TELTANORNetBase.TELTANORClass.UserDiNo &
                      ", year " & TELTANORSystem.TELTANORNetBase.TELTANORClass.UserYear)
    End Sub

    ''' <summary>
    ''' Entry point for raw HTML: wraps the text in a new HTMLPage and passes it down the overload
    ''' chain, which ends in LoadHTML(page).
    ''' </summary>
    Public Sub LoadHTML(obj As Object, html As String)

        Dim newPage = New HTMLPage() With {.Html = html}
        LoadHTML(obj, newPage)

    End Sub

    ''' <summary>
    ''' The obj argument is stored as the page's Tag; RefreshHistoryButtons later shows an empty
    ''' caption for tagged pages. A Nothing page is ignored without any effect.
    ''' </summary>
    Public Sub LoadHTML(obj As Object, page As HTMLPage)

        If page IsNot Nothing Then
            page.Tag = obj
            LoadHTML(page)
        End If

    End Sub

    ''' <summary>
    ''' Shorthand for loading untagged HTML; it goes through LoadHTML(obj, html) with a Nothing tag.
    ''' </summary>
    Public Sub LoadHTML(html As String)

        LoadHTML(Nothing, html)

    End Sub

    Public Sub LoadHTML(page As HTMLPage)

        ' AddToStack returns the page that should now be displayed, and that page, not necessarily
        ' the argument, becomes CurrHTMLPage.
        CurrHTMLPage = MyHistory.AddToStack(page)  ' Now returns the current page
        Try
            Show()
        Catch ex As Exception
            ' If Show fails, the form is hidden and shown again as a second attempt; any failure
            ' after that is ignored so the page still gets loaded.
            Try
                Me.Visible = False
                Show()
            Catch ex2 As Exception
                'Whatever...
            End Try
        End Try
        With wbBrowser1
            ' A pending navigation is halted before the new DocumentText is assigned, so the
            ' earlier load does not finish over the new page. The same pattern appears in every
            ' method that changes the displayed page.
            If .IsBusy Then
                Try
                    .Stop()
                Catch ex As Exception
                    'NOP
                End Try
            End If
            .DocumentText = CurrHTMLPage.Html
            Try
                If WindowState = FormWindowState.Minimized Then
                    WindowState = FormWindowState.Normal
                End If
                ' The grid button follows the page template's GridFlag. Because this call is
                ' inside the Try, a page with no Template simply skips it and BringToFront.
                EnableDisableGridOutput(CurrHTMLPage.Template.GridFlag)
                BringToFront()
            Catch ex As Exception
                'Whatever...
            End Try

        End With

        Try
            Text = "Online Tracking"
        Catch ex As Exception
            'Nothing?
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the Views dropdown from the history. Existing items are first cleared, then one
    ''' item is added per page key, and each item is recorded in CurrHistoryMenuItemsDictionary.
    ''' </summary>
    Private Sub RefreshHistoryButtons()

        ClearAllHistoryMenuItems()
        If MyHistory.PageCount > 0 Then
            tssHistory.Visible = True
            Dim somePages = MyHistory.PageStack.ToArray

            If somePages Is Nothing Then
                ClearAllHistoryMenuItems()
                Exit Sub
            End If

            ' Reversing swaps the array to the opposite of ToArray's order, so position pageIdx in
            ' the loop lines up with GetPage(pageIdx) below.
            Array.Reverse(somePages) 'By dint of the fact this is also a stack, but one which cannot reduce in size, rearranging the order will always work. Why dump elements when their position can be easily tracked.

            Dim pageIdx As Integer = -1
            For Each aPage In somePages

                pageIdx += 1
                ' Each key's caption comes from the page at the same index. If GetPage returns
                ' Nothing, that key gets no menu item.
                Dim anHTMLPage As HTMLPage = MyHistory.GetPage(pageIdx)

                If anHTMLPage IsNot Nothing Then
                    Dim theText As String = anHTMLPage.Key
                    ' Tagged pages (those loaded with a non-Nothing obj) get an empty caption
                    ' instead of their Key.
                    If anHTMLPage.Tag IsNot Nothing Then
                        theText = ""
                    End If

                    ' The dictionary check stops a key from being added twice within one rebuild.
                    If Not CurrHistoryMenuItemsDictionary.ContainsKey(aPage) Then
                        Dim anItem = New ToolStripMenuItem(theText, Nothing, AddressOf HandleHistoryItemsClick)

                        mnuViews.DropDownItems.Add(anItem)
                        CurrHistoryMenuItemsDictionary.Add(aPage, anItem)
                    End If

                End If

            Next
        End If

    End Sub

    ''' <summary>
    ''' Detaches the click handler from every recorded history item, removes the item from mnuViews,
    ''' then empties the dictionary and hides the history separator. Each item is handled in its own
    ''' Try, so one failure does not stop the rest.
    ''' </summary>
    Private Sub ClearAllHistoryMenuItems()

        ' History -  unlikely that there will be more than a few items. 
        'No worries if the click items are not actually removed from the mnuViews.DropDownItems, since each time a reload takes place, the item is not added if its already there. 
        Try
            tssHistory.Visible = False
            If CurrHistoryMenuItemsDictionary.Count <= 0 Then Exit Sub
            For Each pair In CurrHistoryMenuItemsDictionary
                Try
                    If pair.Value Is Nothing Then Continue For
                    With pair.Value
                        Try
                            RemoveHandler .Click, AddressOf HandleHistoryItemsClick
                        Catch ex As Exception
                            'NOP - because it should work...
                        End Try
                        mnuViews.DropDownItems.Remove(pair.Value)

                    End With
                Catch ex As Exception
                    'NOP - because it should not affect the rebuild since this is transparent to the rest. 
                End Try
            Next pair
            CurrHistoryMenuItemsDictionary.Clear()
        Catch ex As Exception
            'Whatever...
        End Try

    End Sub

    ''' <summary>
    ''' Closes the whole form when at most one page is in history. Otherwise it removes the current
    ''' page and shows whatever the history returns. A Nothing result also closes the form.
    ''' </summary>
    Private Sub CloseCurrentPage()
        'If the first thing you do is remove the page, you can never get the last page if this is a brand new instance of the TMS object. 
        'Only pop the currenthtmlpage if there is something else in the stack?
        If MyHistory.PageCount <= 1 Then
            Close()
            Exit Sub
        End If
        Dim anHTMLPage As HTMLPage

        Try
            anHTMLPage = MyHistory.RemoveCurrentPageFromStackAndGetPageToDisplay(CurrHTMLPage)

            If anHTMLPage Is Nothing Then
                Close()
                Exit Sub
            End If
            MyHistory.DontResetDisplayIndex = True 'Prevent the display index being adjusted unnecessarily. 
            CurrHTMLPage = anHTMLPage
            With wbBrowser1
                If .IsBusy Then
                    Try
                        .Stop()
                    Catch ex As Exception
                        'NOP
                    End Try
                End If
                .DocumentText = CurrHTMLPage.Html
            End With
            Try
                Text = "Online Tracking"
            Catch ex As Exception
                'Nothing?
            End Try
        Catch ex As Exception
            'Not found? 
        End Try

    End Sub

    ''' <summary>
    ''' Closing the form is the only step; no pages are removed from the history here.
    ''' </summary>
    Private Sub CloseAllPages()

        Close() 'Tidies up everything
    End Sub

    ''' <summary>
    ''' Moves one step up FontStyles and stops at the last entry. For example, index 3 ("medium;")
    ''' becomes 4, and the body style becomes "font-size: large;". The new style is applied to the
    ''' current document at once; later documents pick it up in DocumentCompleted.
    ''' </summary>
    Private Sub IncreaseFont()

        If CurrFontIdx <> FontStyles.Length - 1 Then
            CurrFontIdx += 1
            Try
                If wbBrowser1.Document IsNot Nothing Then
                    wbBrowser1.Document.Body.Style = FontStyleString
                End If
            Catch ex As Exception
                'Nothing could mean an error.
            End Try

        End If

    End Sub

    ''' <summary>
    ''' Mirror of IncreaseFont: steps down one entry and stops at index 0.
    ''' </summary>
    Private Sub DecreaseFont()

        If CurrFontIdx <> 0 Then
            CurrFontIdx -= 1
            Try
                If wbBrowser1.Document IsNot Nothing Then
                    wbBrowser1.Document.Body.Style = FontStyleString
                End If
            Catch ex As Exception
                'Nothing could mean an error.
            End Try
        End If

    End Sub

    ''' <summary>
    ''' The status strip is created first so later DisplayStatus calls can reach it. All steps share
    ''' one Try, so an exception skips the remaining steps.
    ''' </summary>
    Private Sub PerformStartupChores()

        Try
            setUpStatusStrips()
            wbBrowser1.BringToFront()
            SetupMenuIcons()
            SetupIcons()
            EnableDisableNavigationKeys(False)

        Catch ex As Exception
            'Whatever...
        End Try


    End Sub


    Private Sub EnableDisableGridOutput(enable As Boolean)

        Try
            tsbGridOutput.Enabled = enable
        Catch ex As Exception
            'Whatever...
        End Try

    End Sub

    ''' <summary>
    ''' The four view buttons are always enabled whatever the flag; only the four page buttons
    ''' follow the enable argument. Through CentralEnabledChangedHandler, the matching menu items
    ''' follow too.
    ''' </summary>
    Private Sub EnableDisableNavigationKeys(enable As Boolean)

        'Allow all group navigation - for the time being.
        Try
            tsbViewFirst.Enabled = True
            tsbViewPrevious.Enabled = True
            tsbViewNext.Enabled = True
            tsbViewLast.Enabled = True

            tsbPageFirst.Enabled = enable
            tsbPagePrevious.Enabled = enable
            tsbPageNext.Enabled = enable
            tsbPageLast.Enabled = enable

        Catch ex As Exception
            'Whatever...
        End Try

    End Sub

    ''' <summary>
    ''' SSManager is created for this form, and the data-access-mode panel is hidden after the
    ''' strips are set up.
    ''' </summary>
    Private Sub setUpStatusStrips()
        'Only used for the status bar
        SSManager = New TELTANORSystem.TELTANORNetBase.TELTANORStatusStripManager(Me)

        SSManager.SetUpStatusStrips(True, True, True,
         False, True,
         False, True, True, True,
         TELTANOREnumerations.TELTANORStatusStripMode.TELTANOR_SS_EMB, TELTANOREnumerations.DATA_FORM_MODE.SELECT_MODE)


        SSManager.DataAccessModePanel.Visible = False

    End Sub

    ''' <summary>
    ''' Menu items use the same icon keys as their toolbar counterparts in SetupIcons, so each pair
    ''' looks alike.
    ''' </summary>
    Private Sub SetupMenuIcons()

        tsmPrintScreen.Image = GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap
        tsmPrintWebpage.Image = GetTELTANORIcon("icoPRINT24").ToBitmap
        tsmInspectStock.Image = GetTELTANORIcon("icoBINOCULRGO124").ToBitmap
        tsmFontSmaller.Image = GetTELTANORIcon("icoFONTSMALLB24").ToBitmap
        tsmFontLarger.Image = GetTELTANORIcon("icoFONTLARGEB24").ToBitmap
        tsmExit.Image = GetTELTANORIcon("icoEXITS24").ToBitmap

        tsmViewFirst.Image = GetTELTANORIcon("icoSTART24").ToBitmap
        tsmViewPrevious.Image = GetTELTANORIcon("icoPREVIOUS24").ToBitmap
        tsmViewNext.Image = GetTELTANORIcon("icoNEXT24").ToBitmap
        tsmViewLast.Image = GetTELTANORIcon("icoLAST24").ToBitmap
        tsmCloseCurrent.Image = GetTELTANORIcon("icoCancelReqn_24").ToBitmap
        tsmCloseAll.Image = GetTELTANORIcon("icoFOLDERSCLOSE24_D").ToBitmap

        tsmPageFirst.Image = GetTELTANORIcon("icoSTART24").ToBitmap
        tsmPagePrevious.Image = GetTELTANORIcon("icoPREVIOUS24").ToBitmap
        tsmPageNext.Image = GetTELTANORIcon("icoNEXT24").ToBitmap
        tsmPageLast.Image = GetTELTANORIcon("icoLAST24").ToBitmap
        tsmGridOutput.Image = GetTELTANORIcon("icoTABLE24").ToBitmap


    End Sub

    Private Sub SetupIcons()

        ' Form icon comes from the application-wide icon held in modGlobal.
        Me.Icon = modGlobal.__AppIcon

        tsbPrintScreen.Image = GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap
        tsbPrintScreen.ToolTipText = "Print screen [F11]"

        tsbPrintWebpage.Image = GetTELTANORIcon("icoPRINT24").ToBitmap
        tsbPrintWebpage.ToolTipText = "Print webpage [Ctrl+F11]"

        tsbInspectStock.ToolTipText = "Inspect stock [Ctrl + K]"
        tsbInspectStock.Image = GetTELTANORIcon("icoBINOCULRGO124").ToBitmap
        tsbFontSmaller.Image = GetTELTANORIcon("icoFONTSMALLB24").ToBitmap
        tsbFontSmaller.ToolTipText = "Font smaller [F2]"
        tsbFontLarger.Image = GetTELTANORIcon("icoFONTLARGEB24").ToBitmap
        tsbFontLarger.ToolTipText = "Font larger [F3]"

        tsbViewFirst.Image = GetTELTANORIcon("icoSTART24").ToBitmap
        tsbViewFirst.ToolTipText = "First view [Shift+F5]"
        tsbViewPrevious.Image = GetTELTANORIcon("icoPREVIOUS24").ToBitmap
        tsbViewPrevious.ToolTipText = "Previous view [F5]"
        tsbViewNext.Image = GetTELTANORIcon("icoNEXT24").ToBitmap
        tsbViewNext.ToolTipText = "Next view [F6]"
        tsbViewLast.Image = GetTELTANORIcon("icoLAST24").ToBitmap
        tsbViewLast.ToolTipText = "Last view [Shift+F6]"

        tsbCloseCurrent.Image = GetTELTANORIcon("icoCancelReqn_24").ToBitmap
        tsbCloseCurrent.ToolTipText = "Close current [F9]"
        tsbCloseAll.Image = GetTELTANORIcon("icoFOLDERSCLOSE24_D").ToBitmap
        tsbCloseAll.ToolTipText = "Close all [Ctrl+F9]"

        tsbPageFirst.Image = GetTELTANORIcon("icoSTART24").ToBitmap
        tsbPageFirst.ToolTipText = "First page [Shift+F7]"
        tsbPagePrevious.Image = GetTELTANORIcon("icoPREVIOUS24").ToBitmap
        tsbPagePrevious.ToolTipText = "Previous page [F7]"
        tsbPageNext.Image = GetTELTANORIcon("icoNEXT24").ToBitmap
        tsbPageNext.ToolTipText = "Next page [F8]"
        tsbPageLast.Image = GetTELTANORIcon("icoLAST24").ToBitmap
        tsbPageLast.ToolTipText = "Last page [Shift+F8]"

        tsbGridOutput.Image = GetTELTANORIcon("icoTABLE24").ToBitmap

    End Sub

    ''' <summary>
    ''' Displays a page chosen from the Views dropdown. Unlike the ViewFirst, ViewPrevious, ViewNext
    ''' and ViewLast handlers, it does not set DontResetDisplayIndex.
    ''' </summary>
    Private Sub ViewPage(page As HTMLPage)
        Try

            If page Is Nothing Then Exit Sub

            CurrHTMLPage = page

            With wbBrowser1
                If .IsBusy Then
                    Try
                        .Stop()
                    Catch ex As Exception
                        'NOP
                    End Try
                End If
                .DocumentText = CurrHTMLPage.Html
            End With
            Try
                Text = "Online Tracking"
            Catch ex2 As Exception
                'Nothing?
            End Try
        Catch ex As Exception
            'Whatever...
        End Try


    End Sub

    ''' <summary>
    ''' ViewFirst, ViewPrevious, ViewNext and ViewLast differ only in which HTMLHistory lookup they
    ''' call with the current page. A Nothing result, such as asking for the previous page while on
    ''' the first, leaves the display unchanged.
    ''' </summary>
    Private Sub ViewFirst(sender As Object, e As EventArgs)

        Try
            Dim anHTMLPage As HTMLPage = MyHistory.GetFirstPage(CurrHTMLPage)
            If anHTMLPage Is Nothing Then Exit Sub

            MyHistory.DontResetDisplayIndex = True ' The user is doing this manually
            CurrHTMLPage = anHTMLPage
            With wbBrowser1
                If .IsBusy Then
                    Try
                        .Stop()
                    Catch ex As Exception
                        'NOP
                    End Try
                End If
                .DocumentText = CurrHTMLPage.Html
            End With
            Try
                Text = "Online Tracking"
            Catch ex2 As Exception
                'Nothing?
            End Try
        Catch ex As Exception
            ''Whatever....
        End Try


    End Sub

    ''' <summary>
    ''' Also reached from the browser when a link to about:back is clicked; in that case the event
    ''' arguments come from the Navigating event.
    ''' </summary>
    Private Sub ViewPrevious(sender As Object, e As EventArgs)

        Try
            Dim anHTMLPage As HTMLPage = MyHistory.GetPreviousPage(CurrHTMLPage)
            If anHTMLPage Is Nothing Then Exit Sub

            MyHistory.DontResetDisplayIndex = True ' The user is doing this manually
            CurrHTMLPage = anHTMLPage
            With wbBrowser1
                If .IsBusy Then
                    Try
                        .Stop()
                    Catch ex As Exception
                        'NOP
                    End Try
                End If
                .DocumentText = CurrHTMLPage.Html
            End With
            Try
                Text = "Online Tracking"
            Catch ex2 As Exception
                'Nothing?
            End Try
        Catch ex As Exception
            ''Whatever....
        End Try


    End Sub

    Private Sub ViewNext(sender As Object, e As EventArgs)

        Try
            Dim anHTMLPage As HTMLPage = MyHistory.GetNextPage(CurrHTMLPage)
            If anHTMLPage Is Nothing Then Exit Sub

            MyHistory.DontResetDisplayIndex = True ' The user is doing this manually
            CurrHTMLPage = anHTMLPage
            With wbBrowser1
                If .IsBusy Then
                    Try
                        .Stop()
                    Catch ex As Exception
                        'NOP
                    End Try
                End If
                .DocumentText = CurrHTMLPage.Html
            End With
            Try
                Text = "Online Tracking"
            Catch ex2 As Exception
                'Nothing?
            End Try
        Catch ex As Exception
            ''Whatever....
        End Try


    End Sub

    Private Sub ViewLast(sender As Object, e As EventArgs)

        Try
            Dim anHTMLPage As HTMLPage = MyHistory.GetLastPage(CurrHTMLPage)
            If anHTMLPage Is Nothing Then Exit Sub

            MyHistory.DontResetDisplayIndex = True ' The user is doing this manually
            CurrHTMLPage = anHTMLPage
            With wbBrowser1
                If .IsBusy Then
                    Try
                        .Stop()
                    Catch ex As Exception
                        'NOP
                    End Try
                End If
                .DocumentText = CurrHTMLPage.Html
            End With
            Try
                Text = "Online Tracking"
            Catch ex2 As Exception
                'Nothing?
            End Try
        Catch ex As Exception
            ''Whatever....
        End Try


    End Sub

#End Region

#Region "Public Properties"

    Public Property CurrHTMLPage As HTMLPage
        Get
            Return _currHTMLPage
        End Get
        Set(value As HTMLPage)
            _currHTMLPage = value
        End Set
    End Property

    Public Shared Property FontStyles As String()
        Get
            Return _fontStyles
        End Get
        Set(value As String())
            _fontStyles = value
        End Set
    End Property

    Public ReadOnly Property FontStyleString As String
        Get
            ' Example: CurrFontIdx 1 gives "font-size: x-small;". CurrFontIdx must stay inside
            ' FontStyles' bounds; IncreaseFont and DecreaseFont keep it there.
            Return "font-size: " & FontStyles(CurrFontIdx)

        End Get
    End Property

    Public Property CurrFontIdx As Integer
        Get
            Return _currFontIdx
        End Get
        Set(value As Integer)
            _currFontIdx = value
        End Set
    End Property

    Public Property CurrDoc As HtmlDocument
        Get
            Return _currDoc
        End Get
        Set(value As HtmlDocument)
            _currDoc = value
        End Set
    End Property

    ''' <summary>
    ''' Created in setUpStatusStrips; DisplayStatus reaches the status strip through it.
    ''' </summary>
    Public Property SSManager As TELTANORStatusStripManager


#End Region

#Region "Handlers"

    ''' <summary>
    ''' Runs after every load, including those started by assigning DocumentText. It reapplies the
    ''' chosen font size, so the size carries over from page to page.
    ''' </summary>
    Private Sub wbBrowser1_DocumentCompleted(sender As Object, e As WebBrowserDocumentCompletedEventArgs) Handles wbBrowser1.DocumentCompleted

        CurrDoc = wbBrowser1.Document
        CurrDoc.Body.Style = FontStyleString

        tsbInspectStock.Enabled = False

        'Events CAN go off AFTER the shutdown has started. If this is a problem then the best bet is to alter the code that is executing when this handler is being entered for the last time. 
        If CurrHTMLPage IsNot Nothing Then
            ' Registers the page that has just finished showing with the history's display table.
            MyHistory.AddToDisplayTableDictionary(CurrHTMLPage)
        End If

    End Sub

    Private Sub wbBrowser1_Navigating(sender As Object, e As WebBrowserNavigatingEventArgs) Handles wbBrowser1.Navigating

        'This handler handles special uris / links.
        Static listening As Boolean = False

        If listening Then Exit Sub
        listening = True
        Try
            Dim NewURI = e.Url.AbsoluteUri


            Dim localURI = New Uri("C:\test.html")
            Dim emptyURI = New Uri("about:blank")
            Dim inspectKey = New Uri("about:inspect")
            Dim histBack = New Uri("about:back")



            ' Special links are compared by AbsoluteUri, so differences in spelling such as letter
            ' case in the scheme are normalised. about:inspect is cancelled with no further
            ' action. about:back shows the previous history page and is cancelled. about:blank
            ' must be allowed through, because loads made by assigning DocumentText navigate to
            ' about:blank.
            If NewURI = inspectKey.AbsoluteUri Then
                e.Cancel = True
                ' Each early exit resets the guard itself, because it skips the reset at the end
                ' of the method.
                listening = False
                Exit Sub
            ElseIf NewURI = histBack.AbsoluteUri Then

                ViewPrevious(sender, e)

                e.Cancel = True
                listening = False
                Exit Sub

            ElseIf NewURI = emptyURI.AbsoluteUri Then
                listening = False
                Exit Sub

            End If

            If Not String.IsNullOrEmpty(NewURI) Then

                Dim anIndex = NewURI.IndexOf("#")
                If anIndex >= 0 Then
                    NewURI = NewURI.Substring(anIndex + 1)
                End If

            End If


        Catch ex As Exception

        End Try

        listening = False

    End Sub

    ''' <summary>
    ''' Converts the clicked item's position in mnuViews into a history index by subtracting 8. For
    ''' example, the item at index 10 shows history page 2. An item not found gives -9, and GetPage
    ''' decides the result.
    ''' </summary>
    Private Sub HandleHistoryItemsClick(sender As Object, e As EventArgs)


        Try

            If sender Is Nothing Then Exit Sub

            Dim nextCount = 8

            Dim anItem = mnuViews.DropDownItems.IndexOf(sender) - nextCount

            Dim aPage As HTMLPage = MyHistory.GetPage(anItem)

            If aPage Is Nothing Then Exit Sub

            'Set up a browser to display the page
            ViewPage(aPage)

        Catch ex As Exception

            'Whatever

        End Try


    End Sub

    Private Sub CentralMenuClickHandler(sender As Object, e As EventArgs) Handles tsmPrintScreen.Click, tsmFontSmaller.Click, tsmFontLarger.Click, tsmGridOutput.Click,
            tsmExit.Click, tsmViewFirst.Click, tsmViewPrevious.Click, tsmViewNext.Click, tsmViewLast.Click, tsmCloseCurrent.Click, tsmCloseAll.Click,
            tsmPageFirst.Click, tsmPagePrevious.Click, tsmPageNext.Click, tsmPageLast.Click, tsmInspectStock.Click, tsmPrintWebpage.Click,
            tsbPrintScreen.Click, tsbFontSmaller.Click, tsbFontLarger.Click, tsbGridOutput.Click, tsbViewFirst.Click, tsbViewPrevious.Click, tsbViewNext.Click, tsbViewLast.Click,
            tsbCloseCurrent.Click, tsbCloseAll.Click, tsbPageFirst.Click, tsbPagePrevious.Click, tsbPageNext.Click, tsbPageLast.Click, tsbInspectStock.Click, tsbPrintWebpage.Click

        HandleMenuItemClick(sender, e)

    End Sub

    ''' <summary>
    ''' Mirrors a toolbar button's Enabled state onto the menu item with the same name after the
    ''' prefix. For example, tsbViewNext maps to tsmViewNext, which is searched for in the dropdown
    ''' of every top-level menu.
    ''' </summary>
    Private Sub CentralEnabledChangedHandler(sender As Object, e As EventArgs) Handles tsbPrintScreen.EnabledChanged, tsbFontSmaller.EnabledChanged, tsbFontLarger.EnabledChanged, tsbGridOutput.EnabledChanged,
            tsbViewFirst.EnabledChanged, tsbViewPrevious.EnabledChanged, tsbViewNext.EnabledChanged, tsbViewLast.EnabledChanged,
            tsbCloseCurrent.EnabledChanged, tsbCloseAll.EnabledChanged, tsbPageFirst.EnabledChanged, tsbPagePrevious.EnabledChanged, tsbPageNext.EnabledChanged, tsbPageLast.EnabledChanged,
            tsbInspectStock.EnabledChanged, tsbPrintWebpage.EnabledChanged

        If sender Is Nothing Then Exit Sub

        Dim tsbSender = DirectCast(sender, ToolStripButton)
        Dim tsmName = "tsm" & tsbSender.Name.Substring(3) ''Remove the tsb bit and put in the tsm bit.

        Dim MenuItem As ToolStripMenuItem = Nothing

        For i = 0 To mnuMain.Items.Count - 1
            Try
                ' A top-level item that is not a ToolStripMenuItem makes DirectCast throw, and
                ' that item is skipped.
                MenuItem = DirectCast(mnuMain.Items(i), ToolStripMenuItem).DropDownItems(tsmName)
            Catch ex As Exception
                Continue For
            End Try

            If MenuItem IsNot Nothing Then
                MenuItem.Enabled = tsbSender.Enabled

            End If
        Next

    End Sub

    ''' <summary>
    ''' Menu items and toolbar buttons share this dispatcher because it matches on part of the
    ''' control name, not the tsm/tsb prefix. The first matching branch wins, so the test order
    ''' matters for names that contain more than one key.
    ''' </summary>
    Private Sub HandleMenuItemClick(ByVal sender As Object, ByVal e As System.EventArgs)

        If sender Is Nothing Then Exit Sub

        Dim clickItem As ToolStripItem = TryCast(sender, ToolStripItem)

        If clickItem Is Nothing Then Exit Sub

        Dim theName = clickItem.Name

        ' For example, both tsmGridOutput and tsbGridOutput contain "GridOutput" and reach
        ' GridOutput.
        If theName.Contains("GridOutput") Then
            GridOutput(sender, e)
        ElseIf theName.Contains("FontSmaller") Then
            DecreaseFont()
        ElseIf theName.Contains("FontLarger") Then
            IncreaseFont()
        ElseIf theName.Contains("ViewFirst") Then
            ViewFirst(sender, e)
        ElseIf theName.Contains("ViewPrevious") Then
            ViewPrevious(sender, e)
        ElseIf theName.Contains("ViewNext") Then
            ViewNext(sender, e)
        ElseIf theName.Contains("ViewLast") Then
            ViewLast(sender, e)
        ElseIf theName.Contains("PageFirst") Then
        ElseIf theName.Contains("PagePrevious") Then
        ElseIf theName.Contains("PageNext") Then
        ElseIf theName.Contains("PageLast") Then
        ElseIf theName.Contains("PrintScreen") Then
            TELTANORFormPrinter.PrintForm(Me, True, True)
        ElseIf theName.Contains("PrintWebpage") Then
            wbBrowser1.Print()
        ElseIf theName.Contains("Exit") Then
            Close()
        ElseIf theName.Contains("CloseCurrent") Then
            CloseCurrentPage()
        ElseIf theName.Contains("CloseAll") Then
            CloseAllPages()
        ElseIf theName.Contains("InspectStock") Then

        ElseIf theName.Contains("ShowStatus") Then
            ShowStatus("Client-Server Status")
        End If

    End Sub

    ''' <summary>
    ''' Does nothing without a current page or template. It shows a message when the template has no
    ''' grid support. Otherwise it posts a status message and lets the form repaint with DoEvents
    ''' before the data work starts.
    ''' </summary>
    Private Sub GridOutput(sender As Object, e As EventArgs)

        If CurrHTMLPage Is Nothing Then Exit Sub
        If CurrHTMLPage.Template Is Nothing Then Exit Sub

        If CurrHTMLPage.Template.GridFlag = False Then
            MsgBox("No grid output support")
            Exit Sub
        End If

        DisplayStatus("Launching grid output. Please wait...")
        Application.DoEvents()

        Dim ctrlObject As Object = Nothing

        If ctrlObject Is Nothing Then
            DisplayStatus(Nothing)
            MsgBox("Unable to retrieve grid data", MsgBoxStyle.Critical, Title:="Grid output")
            Exit Sub
        End If

        Try
            ' ctrlObject is typed Object, so RawBuffer, DataGrid and the grid methods below are
            ' resolved at run time. Any failure lands in the Catch. The Exit Sub here still runs
            ' the Finally, which clears the status.
            Dim result As String = Join(ctrlObject.RawBuffer)
            If String.IsNullOrEmpty(result) Then
                MsgBox("Unable to retrieve grid data", MsgBoxStyle.Critical, Title:="Grid output")
                Exit Sub
            End If

            ' "<EOL>" markers in the buffer become line breaks before the text is split into
            ' lines.
            result = result.Replace("<EOL>", vbNewLine)

            With ctrlObject.DataGrid
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .AllowUserToAddRows = False


                Dim lines = Split(result, vbNewLine)

                If lines Is Nothing Then

                    MsgBox("Unable to retrieve grid data", MsgBoxStyle.Critical, Title:="Grid output")
                    Exit Sub

                End If

                ' The first line holds tab-separated headers. Each header becomes a read-only text
                ' column, trimmed of spaces.
                Dim fields = Split(lines(0), vbTab)

                If fields Is Nothing Then

                    MsgBox("Unable to retrieve grid data", MsgBoxStyle.Critical, Title:="Grid output")
                    Exit Sub

                End If

                Dim cols(fields.Length - 1) As DataGridViewTextBoxColumn

                .Columns.Clear()

                Dim i As Integer = 0
                For Each field In fields
                    cols(i) = New DataGridViewTextBoxColumn
                    With cols(i)
                        .HeaderText = Trim(field)
                        .ReadOnly = True
                    End With
                    i += 1
                Next

                .Columns.AddRange(cols)
                .ClearGrid()

                'Add in the actual rows 

                Dim rowIdx As Integer = -1
                ' Each later non-blank line becomes one row. Fields beyond the header count are
                ' dropped. For example, with headers "A\tB", the line "1\t2\t3" fills only 1 and
                ' 2.
                For j = 1 To lines.Length - 1

                    Dim fields2 = Split(lines(j), vbTab)

                    If fields2 IsNot Nothing AndAlso Not String.IsNullOrEmpty(Trim(lines(j))) Then

                        .AddRow()
                        rowIdx += 1

                        Dim k As Integer = 0

                        For Each field In fields2

                            If k >= cols.Length Then
                                Exit For
                            End If

                            .SetCellValue(k, rowIdx, Trim(field))

                            k += 1

                        Next

                    End If

                Next

                .AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)
                .OutputGrid()

            End With

        Catch ex As Exception

            'Type error - should not happen.
            MsgBox("Unable to display grid output", MsgBoxStyle.Critical, Title:="Grid output")

        Finally

            DisplayStatus(Nothing)

        End Try

    End Sub

#End Region

    ''' <summary>
    ''' WithEvents ties this field's HistoryChanged, HistoryCleared and PageAddedToHistory events to
    ''' the handlers below. Assigning a new history through MyHistory moves those handlers onto the
    ''' new object.
    ''' </summary>
    Private WithEvents _myHistory As New HTMLHistory(Nothing)

    ''' <summary>
    ''' Maps each history key to its Views menu item. RefreshHistoryButtons uses it to avoid
    ''' duplicates, and ClearAllHistoryMenuItems uses it to find the items to remove.
    ''' </summary>
    Public Property CurrHistoryMenuItemsDictionary As New Dictionary(Of Guid, ToolStripMenuItem)

    Public Property MyHistory As HTMLHistory
        Get
            Return _myHistory
        End Get
        Set(value As HTMLHistory)
            _myHistory = value
        End Set
    End Property

    ''' <summary>
    ''' Both change events rebuild the Views dropdown completely, not incrementally.
    ''' </summary>
    Private Sub _myHistory_HistoryChanged(sender As Object, e As EventArgs) Handles _myHistory.HistoryChanged

        RefreshHistoryButtons()

    End Sub

    Private Sub _myHistory_HistoryCleared(sender As Object, e As EventArgs) Handles _myHistory.HistoryCleared

        ClearAllHistoryMenuItems()

    End Sub

    Private Sub _myHistory_PageAddedToHistory(sender As Object, page As HTMLPage) Handles _myHistory.PageAddedToHistory

        RefreshHistoryButtons()

    End Sub


    ''' <summary>
    ''' When this form first appears, a visible wait form is closed. The Try also covers the case
    ''' where the wait form cannot be reached.
    ''' </summary>
    Private Sub frmBrowser_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            If My.Forms.frmWait.Visible Then
                My.Forms.frmWait.Close()

            End If
        Catch ex As Exception
            'Nothing - it may not have been created yet, plus this keeps popping up. 
        End Try

    End Sub
End Class
