''' <summary>
''' One page shown by frmBrowser: its HTML, the template it was built from, the caller's tag and
''' the key shown in the history menu. Each page gets its own Id, which is what the history stack
''' holds.
''' </summary>
Public Class HTMLPage

    Public ReadOnly Property Id As Guid = Guid.NewGuid()

    Public Property Html As String = ""

    ''' <summary>
    ''' The template the page was built from. Nothing when the page is plain HTML, in which case
    ''' frmBrowser offers no grid output.
    ''' </summary>
    Public Property Template As HTMLTemplate

    Public Property Tag As Object

    ''' <summary>
    ''' The text of the page's entry in the history menu.
    ''' </summary>
    Public Property Key As String = ""

End Class

''' <summary>
''' What frmBrowser needs to know about the template a page came from.
''' </summary>
Public Class HTMLTemplate

    ''' <summary>
    ''' True when the page's data can be shown in a grid (grid output).
    ''' </summary>
    Public Property GridFlag As Boolean

End Class

''' <summary>
''' frmBrowser's page history. Pages are kept in the order they were added: GetPage(0) is the
''' oldest, and PageStack holds their Ids with the newest on top. The display index is the
''' position of the page being shown.
''' </summary>
Public Class HtmlHistory

#Region "Private Members"

    Private _pages As New List(Of HTMLPage)
    Private _pageStack As New Stack(Of Guid)
    Private _displayTable As New Dictionary(Of Guid, HTMLPage)
    Private _displayIndex As Integer = -1

#End Region

#Region "Events"

    Public Event HistoryChanged(ByVal sender As Object, ByVal e As EventArgs)
    Public Event HistoryCleared(ByVal sender As Object, ByVal e As EventArgs)
    Public Event PageAddedToHistory(ByVal sender As Object, ByVal page As HTMLPage)

#End Region

#Region "Constructors / Initializers"

    ''' <summary>
    ''' Starts the history with firstPage, or empty when it is Nothing.
    ''' </summary>
    Public Sub New(ByVal firstPage As HTMLPage)
        If firstPage IsNot Nothing Then AddToStack(firstPage)
    End Sub

#End Region

#Region "Public Properties"

    Public ReadOnly Property PageCount As Integer
        Get
            Return _pages.Count
        End Get
    End Property

    ''' <summary>
    ''' The Ids of the pages, newest on top.
    ''' </summary>
    Public ReadOnly Property PageStack As Stack(Of Guid)
        Get
            Return _pageStack
        End Get
    End Property

    Public ReadOnly Property DisplayIndex As Integer
        Get
            Return _displayIndex
        End Get
    End Property

    ''' <summary>
    ''' Set by the form before it shows a page the user picked (first, previous, next, last), so
    ''' the next AddToDisplayTableDictionary moves the display index to that page instead of
    ''' resetting it to the newest page. It is cleared again there.
    ''' </summary>
    Public Property DontResetDisplayIndex As Boolean

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Adds page as the newest page and returns the page to show. A page already in the history
    ''' is not added twice; it becomes the current one. Nothing adds nothing and returns the page
    ''' at the display index (Nothing when the history is empty).
    ''' </summary>
    Public Function AddToStack(ByVal page As HTMLPage) As HTMLPage
        If page Is Nothing Then Return GetPage(_displayIndex)
        Dim idx As Integer = IndexOf(page)
        If idx >= 0 Then
            _displayIndex = idx
            Return page
        End If
        _pages.Add(page)
        _pageStack.Push(page.Id)
        _displayIndex = _pages.Count - 1
        RaiseEvent PageAddedToHistory(Me, page)
        RaiseEvent HistoryChanged(Me, EventArgs.Empty)
        Return page
    End Function

    ''' <summary>
    ''' Removes currentPage from the history and returns the page to show instead: the one before
    ''' it, or the new first page when it was the first. Nothing when no page is left.
    ''' </summary>
    Public Function RemoveCurrentPageFromStackAndGetPageToDisplay(ByVal currentPage As HTMLPage) As HTMLPage
        Dim idx As Integer = IndexOf(currentPage)
        If idx < 0 Then Return GetPage(_displayIndex)
        _pages.RemoveAt(idx)
        _displayTable.Remove(currentPage.Id)
        ' A Stack cannot drop an inner element, so it is rebuilt from the remaining pages.
        _pageStack.Clear()
        For Each aPage As HTMLPage In _pages
            _pageStack.Push(aPage.Id)
        Next
        If _pages.Count = 0 Then
            _displayIndex = -1
            RaiseEvent HistoryCleared(Me, EventArgs.Empty)
            Return Nothing
        End If
        _displayIndex = Math.Max(0, idx - 1)
        RaiseEvent HistoryChanged(Me, EventArgs.Empty)
        Return _pages(_displayIndex)
    End Function

    ''' <summary>
    ''' The oldest page, or Nothing when currentPage already is the oldest or the history is empty.
    ''' </summary>
    Public Function GetFirstPage(ByVal currentPage As HTMLPage) As HTMLPage
        Return PageAt(0, currentPage)
    End Function

    ''' <summary>
    ''' The page before currentPage, or Nothing at the start of the history.
    ''' </summary>
    Public Function GetPreviousPage(ByVal currentPage As HTMLPage) As HTMLPage
        Return PageAt(CurrentIndex(currentPage) - 1, currentPage)
    End Function

    ''' <summary>
    ''' The page after currentPage, or Nothing at the end of the history.
    ''' </summary>
    Public Function GetNextPage(ByVal currentPage As HTMLPage) As HTMLPage
        Return PageAt(CurrentIndex(currentPage) + 1, currentPage)
    End Function

    ''' <summary>
    ''' The newest page, or Nothing when currentPage already is the newest or the history is empty.
    ''' </summary>
    Public Function GetLastPage(ByVal currentPage As HTMLPage) As HTMLPage
        Return PageAt(_pages.Count - 1, currentPage)
    End Function

    ''' <summary>
    ''' The page at position index (0 = oldest), or Nothing when index is out of range.
    ''' </summary>
    Public Function GetPage(ByVal index As Integer) As HTMLPage
        If index < 0 OrElse index >= _pages.Count Then Return Nothing
        Return _pages(index)
    End Function

    ''' <summary>
    ''' Records that page has been displayed. The display index moves to page when
    ''' DontResetDisplayIndex is set (and the flag is cleared), otherwise it is reset to the
    ''' newest page. Pages not in the history are ignored.
    ''' </summary>
    Public Sub AddToDisplayTableDictionary(ByVal page As HTMLPage)
        Dim idx As Integer = IndexOf(page)
        If idx < 0 Then Exit Sub
        _displayTable(page.Id) = page
        If DontResetDisplayIndex Then
            _displayIndex = idx
            DontResetDisplayIndex = False
        Else
            _displayIndex = _pages.Count - 1
        End If
    End Sub

#End Region

#Region "Private Helpers"

    Private Function IndexOf(ByVal page As HTMLPage) As Integer
        If page Is Nothing Then Return -1
        Return _pages.FindIndex(Function(p) p.Id = page.Id)
    End Function

    ''' <summary>
    ''' The position of currentPage, or the display index when it is not in the history.
    ''' </summary>
    Private Function CurrentIndex(ByVal currentPage As HTMLPage) As Integer
        Dim idx As Integer = IndexOf(currentPage)
        If idx < 0 Then idx = _displayIndex
        Return idx
    End Function

    ''' <summary>
    ''' The page at index, unless it is currentPage itself (nothing to move to).
    ''' </summary>
    Private Function PageAt(ByVal index As Integer, ByVal currentPage As HTMLPage) As HTMLPage
        Dim aPage As HTMLPage = GetPage(index)
        If aPage Is Nothing OrElse (currentPage IsNot Nothing AndAlso aPage.Id = currentPage.Id) Then Return Nothing
        Return aPage
    End Function

#End Region

End Class
