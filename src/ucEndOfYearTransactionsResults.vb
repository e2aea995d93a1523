' A user control that lists end-of-year PO account records in the qgResults grid. It offers a row
' menu for notes, attachments, payment history and PO quick view, and a header menu that freezes
' columns up to a chosen header and briefly tints their headers. Clicking a header sorts the bound
' List of POAccountRecord and rebinds it, keeping the sort column and direction in shared fields
' so ApplySorting() can replay them later. Each time the row menu opens, cmsMain_Opening refreshes
' the attachment access flags; the attachment list builders and the attachments click handler then
' read those flags. The attachments submenu is built from the row's cached Attachments list, which
' the Refresh List item rebuilds through either AttachmentsManager or the API lookup, chosen by
' UseAPIAttachments.
Imports TELTANORSystem
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.ConstantsAndStructures
Imports System.ComponentModel
Imports TELTANORSystem.WCFServices
Imports TELTANORSystem.WCFServices.Wrappers
Imports TELTANORSystem.WCFServices.Wrappers.MarshallerObjects

Public Class ucEndOfYearTransactionsResults
    ''' <summary>
    ''' Header colour captured right after designer setup, so UnHighlightLockedColumns can restore
    ''' frozen headers to the colour they had before highlighting.
    ''' </summary>
    Private ReadOnly DefaultHederBackColor As Color
    ''' <summary>
    ''' Access flags copied from CurrentAttachmentInfo in cmsMain_Opening. They stay False until the
    ''' row menu has opened once, so the attachment paths see no access before that.
    ''' </summary>
    Private _ATTCHPO As Boolean
    Private _ATTCHPM As Boolean
    Private _ATTCHRQ As Boolean
    ''' <summary>
    ''' Quick-view forms created with the control. csmAttachments_Click recreates one if it has been
    ''' disposed, and each form's RecordsChanged event updates one segment of lnkAttachments.
    ''' </summary>
    Private WithEvents _VFQ_PO As New frmViewFilesQuick
    Private WithEvents _VFQ_PM As New frmViewFilesQuick
    Private WithEvents _VFQ_REQ As New frmViewFilesQuick
    ''' <summary>
    ''' Replaced on every LaunchNotepad call and disposed once its dialog closes.
    ''' </summary>
    Dim WithEvents _frmNotes As frmNotes
    ''' <summary>
    ''' Set to True only while the refresh handler reopens the menu, so
    ''' csmAttachments_DropDownOpening does not clear and rebuild the list the handler is about to
    ''' fill.
    ''' </summary>
    Private dontUseAttachmentsCache As Boolean = False
    Private dtAttachments As New DataTable("dtAttachments")
    ''' <summary>
    ''' Whether frozen headers are currently tinted. It is read and written under SyncLock Me
    ''' because the delayed continuation in WaitAndUnHighlightLockedColumns also reads it.
    ''' </summary>
    Private HeadersHighlighted As Boolean = False
    ''' <summary>
    ''' Column index of the header last right-clicked, set in qgResults_MouseUp and used by the
    ''' header menu. -1 means none.
    ''' </summary>
    Private selectedHeaderIndex As Integer = -1
    ''' <summary>
    ''' Shared, so every instance of the control uses one set of access flags, holding whatever the
    ''' most recently opened row menu loaded.
    ''' </summary>
    Private Shared ReadOnly CurrentAttachmentInfo As New EndOfYearMassTransactionsManager.POAttachmentInfo
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Read before any highlighting changes the header style, so it holds the designer's
        ' colour.
        DefaultHederBackColor = qgResults.ColumnHeadersDefaultCellStyle.BackColor
        ' Add any initialization after the InitializeComponent() call.
        qgResults.AutoGenerateColumns = False
        ' These handlers rewrite the PO, PM and REQ segments of lnkAttachments when a quick-view
        ' form reports changed records.
        AddHandler _VFQ_PO.RecordsChanged, AddressOf QuickViewRecordsChangedPO
        AddHandler _VFQ_PM.RecordsChanged, AddressOf QuickViewRecordsChangedPM
        AddHandler _VFQ_REQ.RecordsChanged, AddressOf QuickViewRecordsChangedREQ
        LoadIcons()
        ' Reapplies the shared frozen index. LockColumnHeaders ignores negative values, so -1
        ' leaves every column unfrozen.
        LockColumnHeaders(__emSearchFrozenColumnHeaderIndex)
    End Sub
    ''' <summary>
    ''' Exposes the internal grid to the hosting code.
    ''' </summary>
    Public ReadOnly Property ResultsGrid As GUI.Controls.TELTANORGridNET
        Get
            Return qgResults
        End Get
    End Property
    Private Sub LoadIcons()
        ' With On Error Resume Next, a missing icon skips only its own assignment and the
        ' remaining icons still load.
        On Error Resume Next
        tsbAddItem.Image = TELTANORGlobal.GetTELTANORIcon("icoCREATE24").ToBitmap
        csmPOQuickView.Image = TELTANORGlobal.GetTELTANORIcon("icoWRITE24").ToBitmap
        csmNotepad.Image = TELTANORGlobal.GetTELTANORIcon("icoBOOK24").ToBitmap
        csmAttachments.Image = TELTANORGlobal.GetTELTANORIcon("icoFOLDER24").ToBitmap
        csmPaymentHistory.Image = TELTANORGlobal.GetTELTANORIcon("icoWHOLEPAGE24").ToBitmap
        csmShowLockedColumns.Image = TELTANORGlobal.GetTELTANORIcon("icoHELPME24").ToBitmap
        csmLockColumns.Image = TELTANORGlobal.GetTELTANORIcon("icoLOCK24").ToBitmap
        csmLockUnlockColumns.Image = TELTANORGlobal.GetTELTANORIcon("icoQSSBDE24").ToBitmap
    End Sub
    ''' <summary>
    ''' Tints each frozen header sky blue. A DataGridView freezes every column to the left of a
    ''' frozen one, so this colours the whole locked block.
    ''' </summary>
    Private Sub HighlightLockedColumns()
        On Error Resume Next
        qgResults.Columns.Cast(Of DataGridViewColumn).ToList().
            ForEach(Sub(c)
                        If (c.Frozen) Then
                            c.HeaderCell.Style.BackColor = Color.SkyBlue
                        End If
                    End Sub)
    End Sub
    ''' <summary>
    ''' Only frozen columns are reset. Columns must therefore still be frozen when this runs, which
    ''' is why UnlockColumnHeaders turns highlighting off before clearing Frozen.
    ''' </summary>
    Private Sub UnHighlightLockedColumns()
        On Error Resume Next
        qgResults.Columns.Cast(Of DataGridViewColumn).ToList().
            ForEach(Sub(c)
                        If (c.Frozen) Then
                            c.HeaderCell.Style.BackColor = DefaultHederBackColor
                        End If
                    End Sub)
    End Sub
    ''' <summary>
    ''' Opens the notes dialog for the current row. PO and PM notes are keyed by the row's PO number
    ''' and RQ notes by its requisition number, together with FY and district. For example, a
    ''' Requisition request on a row with an empty ReqNo shows "No RQ code selected" and opens
    ''' nothing.
    ''' </summary>
    Private Sub LaunchNotepad(docType As AttachmentDocType)
        Try
            ' Throws if there is no current row. The outer Catch swallows that, so nothing
            ' happens.
            Dim ar = DirectCast(qgResults.CurrentRow.DataBoundItem, EndOfYearMassTransactionsManager.POAccountRecord)
            Dim PONo = ar.PONo
            Dim ReqNo = ar.ReqNo
            Dim DiNo = ar.DiNo
            Dim FY = ar.FY
            Dim strCurrentCode As String = PONo
            Dim strDocType As String = "PO"
            If (docType = AttachmentDocType.PurchaseMemo) Then
                strDocType = "PM"
            ElseIf (docType = AttachmentDocType.Requisition) Then
                strDocType = "RQ"
                strCurrentCode = ReqNo
            End If
            If (String.IsNullOrWhiteSpace(strCurrentCode)) Then
                MessageBox.Show("No " + strDocType + " code selected", "Empty code", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End If
            ' ViewOnly mode opens the dialog read-only; every other note mode opens it for update.
            If (_USERSEC_GLNOTEPO.NoteMode = UserSecurityManager.Note_Mode.ViewOnly) Then
                _frmNotes = New frmNotes(TELTANOREnumerations.DATA_FORM_MODE.VIEW_ONLY, strDocType, strCurrentCode, FY, DiNo)
            Else
                _frmNotes = New frmNotes(TELTANOREnumerations.DATA_FORM_MODE.UPDATE_INITIALIZE, strDocType, strCurrentCode, FY, DiNo)
            End If
            ' Disposing in Finally releases the dialog even if ShowDialog throws.
            Try
                _frmNotes.ShowDialog(Me)
            Catch ex As Exception
            Finally
                _frmNotes.Dispose()
            End Try
            ' CheckForNotes runs only when note mode is Enabled, after the dialog has closed.
            If (_USERSEC_GLNOTEPO.NoteMode = UserSecurityManager.Note_Mode.Enabled) Then
                CheckForNotes()
            End If

            'be sure to check for any new notes after leaving LaunchNotepad
        Catch ex As Exception

        End Try
    End Sub
    Private Sub CheckForNotes()
    End Sub
    ''' <summary>
    ''' The sender's Tag holds the AttachmentItemInfo stored when the submenu item was built. The
    ''' classic path opens the file by doc type, district, FY, id and index; the API path uses the
    ''' Key and FileType taken from the API list rows.
    ''' </summary>
    Private Sub ShowSelectedAttachment(sender As Object, e As EventArgs)
        Try
            If (Not UserSecurityManager.USERSEC_ATCHNEW.UseAPIAttachments) Then
                Dim ai = CType(CType(sender, ToolStripMenuItem).Tag, EndOfYearMassTransactionsManager.AttachmentItemInfo)
                AttachmentsManager.DisplayAttachment(ai.Docype, ai.Dist, ai.FY, ai.Id, ai.AttachmentIdx)
            Else
                Dim ai = CType(CType(sender, ToolStripMenuItem).Tag, EndOfYearMassTransactionsManager.AttachmentItemInfo)
                ' The control's window handle is passed so the viewer has an owner window.
                TELTANORSystem.ModGlobal.DisplaySelectedFile(Handle, ai.Id, ai.Key, GetDocTypeName(ai.Docype), ai.FileType)
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Builds "gDocType - gDescription". Rows whose doc type is "*PO" or "*REQ" read "PO -
    ''' *Traditional*" or "REQ - *Traditional*". If the gDocType column is missing, the exception is
    ''' swallowed and an empty string is returned.
    ''' </summary>
    Private Shared Function GetMenuText(dr As DataRow) As String
        Dim menuText As String = String.Empty
        Try
            menuText = dr("gDocType").ToString + " - " + dr("gDescription").ToString
            If (dr("gDocType").ToString = "*PO") Then menuText = "PO - *Traditional*"
            If (dr("gDocType").ToString = "*REQ") Then menuText = "REQ - *Traditional*"
        Catch ex As Exception

        End Try
        Return menuText
    End Function
    ''' <summary>
    ''' Example: Requisition with index 2 gives "mnuLoaded2Attach_REQ_2".
    ''' </summary>
    Private Shared Function GetMenuName(docType As AttachmentDocType, index As Integer) As String
        Return "mnuLoaded2Attach_" + GetDocTypeName(docType) + "_" + index.ToString()
    End Function
    ''' <summary>
    ''' Any doc type other than the three listed maps to "PO".
    ''' </summary>
    Private Shared Function GetDocTypeName(docType As AttachmentDocType) As String
        Select Case docType
            Case docType.Purchase_Order
                Return "PO"
            Case docType.PurchaseMemo
                Return "PM"
            Case docType.Requisition
                Return "REQ"
            Case Else
                Return "PO"
        End Select
    End Function
    ''' <summary>
    ''' Reads the shared flags filled by cmsMain_Opening, so it reports False until the row menu has
    ''' opened. Unlisted doc types use PO access.
    ''' </summary>
    Private Shared Function GetDocTypeAccess(docType As AttachmentDocType) As Boolean
        Select Case docType
            Case docType.Purchase_Order
                Return CurrentAttachmentInfo.HasPOAccess
            Case docType.PurchaseMemo
                Return CurrentAttachmentInfo.HasPMAccess
            Case docType.Requisition
                Return CurrentAttachmentInfo.HasREQAccess
            Case Else
                Return CurrentAttachmentInfo.HasPOAccess
        End Select
    End Function
    Private Sub LaunchAttachment(docType As AttachmentDocType)
        Try
            Dim ar = DirectCast(qgResults.CurrentRow.DataBoundItem, EndOfYearMassTransactionsManager.POAccountRecord)
            AttachmentsManager.LaunchAttachmentTool(docType, ar.DiNo, ar.FY, ar.PONo)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' If headers are tinted, the toggle turns the tint off first, while the columns are still
    ''' frozen; UnHighlightLockedColumns only touches frozen columns and would miss them afterwards.
    ''' Every column is then unfrozen and the shared index is set to -1.
    ''' </summary>
    Private Sub UnlockColumnHeaders()
        On Error Resume Next
        Dim booAreFrozen As Boolean = False
        SyncLock Me
            booAreFrozen = HeadersHighlighted
        End SyncLock
        If (booAreFrozen) Then csmShowLockedColumns_Click(Me, EventArgs.Empty)
        qgResults.Columns.Cast(Of DataGridViewColumn).Reverse().
            ToList().
            ForEach(Sub(c)
                        c.Frozen = False
                    End Sub)
        __emSearchFrozenColumnHeaderIndex = -1
    End Sub
    ''' <summary>
    ''' The task sleeps off the UI thread, and the continuation runs on the synchronization context
    ''' captured here, so the click handler touches controls on the UI thread.
    ''' FromCurrentSynchronizationContext throws when called from a thread without a context, so
    ''' this must be called from the UI thread. The continuation turns highlighting off only if it
    ''' is still on, so a user who already hid it sees no second toggle.
    ''' </summary>
    Private Sub WaitAndUnHighlightLockedColumns(milliSeconds As Integer)
        Dim tsk = New Task(Sub() Threading.Thread.Sleep(milliSeconds))
        tsk.Start()
        tsk.ContinueWith(Sub()
                             Dim booAreFrozen As Boolean = False
                             SyncLock Me
                                 booAreFrozen = HeadersHighlighted
                             End SyncLock
                             If (booAreFrozen) Then csmShowLockedColumns_Click(Me, EventArgs.Empty)
                         End Sub, Threading.Tasks.TaskScheduler.FromCurrentSynchronizationContext)
    End Sub
    ''' <summary>
    ''' Sorts only when the grid is bound to a List of POAccountRecord and no sort is in progress. A
    ''' negative index replays the stored column and direction. A click on the stored column flips
    ''' the direction, and a click on any other column stores it and starts descending. For example,
    ''' stored column 3 descending: clicking 3 gives ascending, then clicking 5 gives column 5
    ''' descending.
    ''' </summary>
    Private Sub ApplySorting(columnIndex As Integer)
        Dim lItems = TryCast(qgResults.DataSource, List(Of EndOfYearMassTransactionsManager.POAccountRecord))
        If (lItems Is Nothing OrElse _inSorting) Then Return
        Dim propName = qgResults.Columns(__emSearchSortColumnIndex).DataPropertyName
        ' __columnDataTypes is indexed by column index, so it needs one entry per grid column, in
        ' grid order.
        Dim propDType = EndOfYearMassTransactionsManager.__columnDataTypes.ElementAt(__emSearchSortColumnIndex)
        Dim sortDescending = __emSearchSortDescending
        If (columnIndex >= 0) Then
            propName = qgResults.Columns(columnIndex).DataPropertyName
            propDType = EndOfYearMassTransactionsManager.__columnDataTypes.ElementAt(columnIndex)
            If (__emSearchSortColumnIndex = columnIndex) Then
                sortDescending = Not sortDescending
            Else
                __emSearchSortColumnIndex = columnIndex
                sortDescending = True
            End If
            __emSearchSortDescending = sortDescending
        End If
        ' For an unbound column the method returns here, but the stored column and direction have
        ' already been updated above.
        If (String.IsNullOrEmpty(propName)) Then Return
        ' Guards against a nested call while the list is re-sorted and rebound.
        _inSorting = True
        Try
            ' PO number sorts add LineNo2Digit as a Decimal secondary key, so lines of the same PO
            ' keep their line order.
            If (propName = "PONo") Then
                lItems = EndOfYearMassTransactionsManager.POAccountRecordsViewModel.ApplySorting(lItems, propName, "LineNo2Digit", propDType, GetType(Decimal), sortDescending)
            Else
                lItems = EndOfYearMassTransactionsManager.POAccountRecordsViewModel.ApplySorting(lItems, propName, propDType, sortDescending)
            End If
            ' The sorted list replaces the DataSource. If sorting throws, the previous list stays
            ' bound and Finally still clears the guard.
            qgResults.DataSource = lItems
        Catch ex As Exception

        Finally
            _inSorting = False
        End Try
    End Sub
    ''' <summary>
    ''' Replays the stored sort, for example after new data has been bound.
    ''' </summary>
    Public Sub ApplySorting()
        ApplySorting(-1)
    End Sub
    ''' <summary>
    ''' A negative index is ignored. Otherwise all columns are unfrozen, the given column and
    ''' everything left of it is frozen, and the index is stored. Highlighting is then switched on,
    ''' which also schedules it to switch off after 1000 ms, so the locked block flashes briefly.
    ''' </summary>
    Public Sub LockColumnHeaders(headerIdx As Integer)
        On Error Resume Next
        If (headerIdx < 0) Then Return
        UnlockColumnHeaders()
        qgResults.Columns(headerIdx).Frozen = True
        __emSearchFrozenColumnHeaderIndex = headerIdx
        Dim booAreFrozen As Boolean = False
        SyncLock Me
            booAreFrozen = HeadersHighlighted
        End SyncLock
        If (Not booAreFrozen) Then csmShowLockedColumns_Click(Me, EventArgs.Empty)
    End Sub
#Region "   Control Events"
    ''' <summary>
    ''' Rebuilds the submenu from the row's cached Attachments on each opening; the "Refresh List"
    ''' item always comes first. Before the row has been refreshed, the cache is Nothing and only
    ''' that item shows. The method returns at once while the refresh handler is reopening the menu.
    ''' </summary>
    Private Sub csmAttachments_DropDownOpening(sender As Object, e As EventArgs) Handles csmAttachments.DropDownOpening
        Try
            If (dontUseAttachmentsCache) Then Exit Sub
            Dim ar = DirectCast(qgResults.CurrentRow.DataBoundItem, EndOfYearMassTransactionsManager.POAccountRecord)
            csmAttachments.DropDownItems.Clear()
            csmAttachments.DropDownItems.Add("Refresh List", Nothing, AddressOf csmRefreshAttachmentsList_Click).Name = "csmRefreshAttachmentsList"
            Dim lst = ar.Attachments
            If (lst Is Nothing) Then Exit Sub
            ' A cache that is not a List of AttachmentItemInfo adds nothing beyond the Refresh
            ' item.
            Dim ltm = TryCast(lst, List(Of EndOfYearMassTransactionsManager.AttachmentItemInfo))
            If (ltm IsNot Nothing) AndAlso (ltm.Count > 0) Then
                csmAttachments.DropDownItems.Add(New ToolStripSeparator)
                ltm.ForEach(Sub(ai)
                                Dim mi = CType(csmAttachments.DropDownItems.Add(ai.MenuText, Nothing, AddressOf ShowSelectedAttachment), ToolStripMenuItem)
                                mi.Tag = ai
                                mi.Name = ai.MenuName
                            End Sub)
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Enables Add according to the user's AllowAdd permission. It titles column 7 with the
    ''' district's account title, right-aligns the headers of columns 0 and 8 to 13, loads the saved
    ''' grid layout under "EMSEARCHGRID", and then relocks the saved frozen column. The designer
    ''' column order must match these fixed indexes.
    ''' </summary>
    Private Sub ucEndOfYearTransactionsResults_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' With On Error Resume Next, a missing column index skips only that statement.
        On Error Resume Next
        tsbAddItem.Enabled = UserSecurityManager.USERSEC_EMMNT.AllowAdd
        ' UnlockColumnHeaders resets the frozen index to -1, so it is saved and restored around
        ' the call, and the column is locked again once the saved order is loaded.
        Dim idx As Integer = __emSearchFrozenColumnHeaderIndex
        UnlockColumnHeaders()
        __emSearchFrozenColumnHeaderIndex = idx
        qgResults.GlobalGLDSYSDistrict = objDistrict
        qgResults.Columns(7).HeaderText = CurrentDistRecord.AcctTitle.Trim()
        qgResults.Columns(7).HeaderCell.Style.WrapMode = DataGridViewTriState.False
        qgResults.Columns(7).DefaultCellStyle.WrapMode = DataGridViewTriState.False
        qgResults.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        qgResults.Columns(8).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        qgResults.Columns(9).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        qgResults.Columns(10).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        qgResults.Columns(11).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        qgResults.Columns(12).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        qgResults.Columns(13).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        SaveCustomSettings.LoadGridSettings(qgResults, True, True, False, "EMSEARCHGRID")
        ' Locking after the layout loads makes freezing apply to the restored column order.
        LockColumnHeaders(idx)
    End Sub
    Private Sub qgResults_ColumnDisplayIndexChanged(sender As Object, e As DataGridViewColumnEventArgs) Handles qgResults.ColumnDisplayIndexChanged
        ' Each reorder or resize saves the layout under the same key that Load reads, so it
        ' persists between sessions.
        SaveCustomSettings.SaveGridSettings(qgResults, True, True, False, "EMSEARCHGRID")
    End Sub
    Private Sub qgResults_ColumnWidthChanged(sender As Object, e As DataGridViewColumnEventArgs) Handles qgResults.ColumnWidthChanged
        SaveCustomSettings.SaveGridSettings(qgResults, True, True, False, "EMSEARCHGRID")
    End Sub
    ''' <summary>
    ''' A right-click on a data cell moves the current row there first, so handlers that read
    ''' CurrentRow act on the row under the pointer. Clicks elsewhere leave the current row
    ''' unchanged.
    ''' </summary>
    Private Sub qgResults_MouseDown(sender As Object, e As MouseEventArgs) Handles qgResults.MouseDown
        If (e.Button = MouseButtons.Right) Then
            Dim hti = qgResults.HitTest(e.X, e.Y)
            If (hti.Type = DataGridViewHitTestType.Cell) AndAlso (hti.RowIndex >= 0) Then
                Try
                    qgResults.GoToRow(hti.RowIndex)
                Catch ex As Exception

                End Try
            End If
        End If
    End Sub
    ''' <summary>
    ''' On release, a data cell opens the row menu. A column header records its index and opens the
    ''' header menu. Other areas open nothing.
    ''' </summary>
    Private Sub qgResults_MouseUp(sender As Object, e As MouseEventArgs) Handles qgResults.MouseUp
        If (e.Button = MouseButtons.Right) Then
            Dim hti = qgResults.HitTest(e.X, e.Y)
            If (hti.Type = DataGridViewHitTestType.Cell) AndAlso (hti.RowIndex >= 0) Then
                cmsMain.Show(qgResults, New Point(e.X, e.Y))
            ElseIf (hti.Type = DataGridViewHitTestType.ColumnHeader) Then
                selectedHeaderIndex = hti.ColumnIndex
                cmsHeaderOptions.Show(qgResults, New Point(e.X, e.Y))
            End If
        End If
    End Sub
    Private Sub csmPaymentHistory_Click(sender As Object, e As EventArgs) Handles csmPaymentHistory.Click
        Try
            Dim ar = DirectCast(qgResults.CurrentRow.DataBoundItem, EndOfYearMassTransactionsManager.POAccountRecord)
            ' LineNo is converted with CInt. The detail form opens modeless and is not disposed
            ' here.
            Dim frmPHD = New frmPODetailView(ar.PONo, CInt(ar.LineNo), ar.FY, ar.VendorNo)
            frmPHD.Show()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub csmPOQuickView_Click(sender As Object, e As EventArgs) Handles csmPOQuickView.Click
        Try
            Dim ar = DirectCast(qgResults.CurrentRow.DataBoundItem, EndOfYearMassTransactionsManager.POAccountRecord)
            Dim parentList As String = ""
            With EntryPoint._mainForm
                ' Opens the quick view on the main form's inpMain, passing the row's PO, district
                ' and FY, with empty strings for the remaining arguments.
                CreatePOQuickView(.inpMain, ar.PONo, ar.DiNo, ar.FY, "", parentList)
            End With
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Reloads the PO, RQ and PM access flags into the shared CurrentAttachmentInfo on every
    ''' opening and mirrors them into the instance fields used by the attachment handlers. The
    ''' Attachments item is enabled from HasAttachmentsAccess.
    ''' </summary>
    Private Sub cmsMain_Opening(sender As Object, e As CancelEventArgs) Handles cmsMain.Opening
        Try
            With CurrentAttachmentInfo
                .HasPOAccess = AttachmentsManager.GetAttachmentAccessForModule("PO").HasAccess
                .HasREQAccess = AttachmentsManager.GetAttachmentAccessForModule("RQ").HasAccess
                .HasPMAccess = AttachmentsManager.GetAttachmentAccessForModule("PM").HasAccess
                _ATTCHPO = .HasPOAccess
                _ATTCHRQ = .HasREQAccess
                _ATTCHPM = .HasPMAccess
            End With
            csmAttachments.Enabled = CurrentAttachmentInfo.HasAttachmentsAccess
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The wait cursor doubles as a busy marker, so a second click during a refresh exits at once.
    ''' Finally always restores the default cursor.
    ''' </summary>
    Private Sub csmRefreshAttachmentsList_Click(sender As Object, e As EventArgs)
        Try
            If (Me.Cursor = Cursors.WaitCursor) Then Exit Sub
            Me.Cursor = Cursors.WaitCursor

            Dim ar = DirectCast(qgResults.CurrentRow.DataBoundItem, EndOfYearMassTransactionsManager.POAccountRecord)
            Dim DIno = ar.DiNo
            Dim ponum = ar.PONo
            Dim reqnum = ar.ReqNo
            Dim FYno = ar.FY
            Dim currentAttachIdx As Integer = qgResults.CurrentRow.Index
            Dim currentAttachmentIndex As Integer = 0

            ' District, FY and PO number must be present; each missing one shows its own message
            ' and stops the refresh.
            If (String.IsNullOrWhiteSpace(DIno)) Then
                MessageBox.Show("The Dist # could not be resolved.", "Attachments", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End If
            If (String.IsNullOrWhiteSpace(FYno)) Then
                MessageBox.Show("The FY could not be resolved.", "Attachments", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End If
            If (String.IsNullOrWhiteSpace(ponum)) Then
                MessageBox.Show("The PO # could not be resolved.", "Attachments", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End If
            ' Classic path: each supported doc type the user may access is looked up, using the
            ' requisition number for requisitions and the PO number otherwise. Each row of the
            ' first result table becomes an item. The index restarts at 0 for each doc type,
            ' giving names such as mnuLoaded2Attach_PO_0, mnuLoaded2Attach_PO_1 and
            ' mnuLoaded2Attach_REQ_0.
            If (Not UserSecurityManager.USERSEC_ATCHNEW.UseAPIAttachments) Then
                Dim aiList As New List(Of EndOfYearMassTransactionsManager.AttachmentItemInfo)
                Dim attachmentData As AttachmentLookupdata = Nothing
                EndOfYearMassTransactionsManager.__supportedDocTypes.
                    ForEach(Sub(dt)
                                If (GetDocTypeAccess(dt)) Then
                                    ' IIf evaluates both numbers and returns Object, hence the
                                    ' TryCast back to String. A blank reference skips that doc
                                    ' type.
                                    Dim docRef As String = TryCast(IIf(dt = AttachmentDocType.Requisition, reqnum, ponum), String)
                                    If (Not String.IsNullOrWhiteSpace(docRef)) Then
                                        attachmentData = AttachmentsManager.GetAttachmentsList(dt, DIno, FYno, docRef)
                                        If (attachmentData IsNot Nothing) Then
                                            If (attachmentData.HasFiles) Then
                                                currentAttachmentIndex = 0
                                                attachmentData.Attachment_DataSet.Tables(0).
                                                    Rows.Cast(Of DataRow).ToList().
                                                    ForEach(Sub(dr)
                                                                Dim attachmentKey = GetMenuName(dt, currentAttachmentIndex)
                                                                Dim menuText = GetMenuText(dr)
                                                                Dim ai = New EndOfYearMassTransactionsManager.AttachmentItemInfo(DIno, FYno, docRef, currentAttachmentIndex, dt, attachmentKey, menuText)
                                                                aiList.Add(ai)
                                                                currentAttachmentIndex += 1
                                                            End Sub)
                                            End If
                                        End If
                                    End If
                                End If
                            End Sub)
                Try
                    ' Storing the list on the record makes it the cache that later openings of the
                    ' submenu read without another lookup.
                    ar.Attachments = aiList
                    csmAttachments.DropDownItems.Clear()
                    csmAttachments.DropDownItems.Add("Refresh List", Nothing, AddressOf csmRefreshAttachmentsList_Click).Name = "csmRefreshAttachmentsList"
                    ' The flag makes csmAttachments_DropDownOpening return early while the menu
                    ' and dropdown reopen, so the items appended below go into the dropdown
                    ' already on screen.
                    Me.dontUseAttachmentsCache = True
                    Me.cmsMain.Show()
                    csmAttachments.ShowDropDown()
                    Me.dontUseAttachmentsCache = False
                    ' With no attachments, only the Refresh item remains.
                    If (aiList Is Nothing) OrElse (aiList.Count = 0) Then Exit Sub
                    csmAttachments.DropDownItems.Add(New ToolStripSeparator)
                    aiList.ForEach(Sub(ai)
                                       Dim mi = CType(csmAttachments.DropDownItems.Add(ai.MenuText, Nothing, AddressOf ShowSelectedAttachment), ToolStripMenuItem)
                                       mi.Tag = ai
                                       mi.Name = ai.MenuName
                                   End Sub)
                Catch ex As Exception

                End Try
            Else
                ' API path: a PO entry is added when PO access is set, a REQ entry when RQ access
                ' is set and the requisition number is not blank, and a PM entry keyed by PO
                ' number when PM access is set.
                Dim atts As New List(Of EndOfYearMassTransactionsManager.AttachmentItemInfo)
                Dim tmpparms As New List(Of TELTANORSystem.ModGlobal.AttachmemtParms)
                Dim tmpparms2 As New List(Of TELTANORSystem.ModGlobal.AttachmemtParms)
                Dim tmpparm As New TELTANORSystem.ModGlobal.AttachmemtParms

                If _ATTCHPO AndAlso ponum.Trim <> "" Then
                    tmpparm.DocType = "PO"
                    tmpparm.DocRef = ponum.Trim
                    tmpparms.Add(tmpparm)
                End If
                If _ATTCHRQ AndAlso reqnum.Trim <> "" Then
                    tmpparm = New TELTANORSystem.ModGlobal.AttachmemtParms
                    tmpparm.DocType = "REQ"
                    tmpparm.DocRef = reqnum.Trim
                    tmpparms.Add(tmpparm)
                End If
                If _ATTCHPM Then
                    tmpparm = New TELTANORSystem.ModGlobal.AttachmemtParms
                    tmpparm.DocType = "PM"
                    tmpparm.DocRef = ponum.Trim
                    tmpparms.Add(tmpparm)

                    If Not AttachmentsManager.GetAttachmentAccessForModule("PM").IsReadOnly Then
                        Dim tmpstr As String = TELTANORClass.ProcessRequestForUSERSEC("ATTCHFS", 1, 70).PadRight((70 + 2), " ")
                        Dim tmpstr2 As String = TELTANORClass.ProcessRequestForUSERSEC("ATTFSPM", 1, 70).PadRight((70 + 2), " ")
                        tmpparm = New TELTANORSystem.ModGlobal.AttachmemtParms
                        tmpparm.DocType = "PM"
                        tmpparm.DocRef = ponum.Trim
                        If Mid(tmpstr2, 1, 6).Trim() <> "" Then
                            tmpparm.DocSize = Mid(tmpstr2, 1, 6).Trim()
                        ElseIf IsNumeric(Mid(tmpstr, 1, 6).Trim()) Then
                            tmpparm.DocSize = Mid(tmpstr, 1, 6).Trim()
                        End If
                        tmpparms2.Add(tmpparm)
                    End If

                End If

                ' District and FY must be numeric; Convert.ToInt32 throws otherwise. The Catch
                ' then swallows the error and leaves the row's cached list unchanged.
                dtAttachments = TELTANORSystem.ModGlobal.GetAttachmentList(TELTANORClass.UserName, Convert.ToInt32(DIno), Convert.ToInt32(FYno), tmpparms, "APY")
                For Each row As DataRow In dtAttachments.Rows
                    ' The key is the doc type followed by a running index that does not restart
                    ' per type. For example, rows PO, PO, REQ give "PO0", "PO1", "REQ2".
                    Dim attachmentKey As String = row("gDocType").ToString() & currentAttachmentIndex.ToString()
                    Dim menuText As String = GetMenuText(row)
                    ' A gDocType other than PO, PM or REQ keeps the enum's zero value.
                    Dim attachmentDocType As AttachmentDocType = Nothing
                    Select Case row("gDocType").ToString()
                        Case "PO"
                            attachmentDocType = AttachmentDocType.Purchase_Order
                        Case "PM"
                            attachmentDocType = AttachmentDocType.PurchaseMemo
                        Case "REQ"
                            attachmentDocType = AttachmentDocType.Requisition
                    End Select
                    ' gDocID becomes the item's Id; Key and FileType are read later by
                    ' ShowSelectedAttachment's API branch.
                    Dim attachmentItem = New EndOfYearMassTransactionsManager.AttachmentItemInfo(DIno, FYno, row("gDocID").ToString(), currentAttachmentIndex, attachmentDocType, attachmentKey, menuText)
                    attachmentItem.Key = row("gKey").ToString()
                    attachmentItem.FileType = row("gFileType").ToString()
                    atts.Add(attachmentItem)
                    currentAttachmentIndex += 1
                Next

                ' Same cache, reset and reopen sequence as the classic path.
                ar.Attachments = atts
                csmAttachments.DropDownItems.Clear()
                csmAttachments.DropDownItems.Add("Refresh List", Nothing, AddressOf csmRefreshAttachmentsList_Click).Name = "csmRefreshAttachmentsList"
                Me.dontUseAttachmentsCache = True
                Me.cmsMain.Show()
                csmAttachments.ShowDropDown()
                Me.dontUseAttachmentsCache = False
                If (atts Is Nothing) OrElse (atts.Count = 0) Then Exit Sub
                csmAttachments.DropDownItems.Add(New ToolStripSeparator)
                atts.ForEach(Sub(ai)
                                 Dim mi = CType(csmAttachments.DropDownItems.Add(ai.MenuText, Nothing, AddressOf ShowSelectedAttachment), ToolStripMenuItem)
                                 mi.Tag = ai
                                 mi.Name = ai.MenuName
                             End Sub)
            End If
        Catch ex As Exception

        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' One handler serves all three notes items; the sender selects the doc type, and PO is the
    ''' default.
    ''' </summary>
    Private Sub csmPONotes_Click(sender As Object, e As EventArgs) Handles csmPONotes.Click, csmRQNotes.Click, csmPMNotes.Click
        On Error Resume Next
        Dim docType As AttachmentDocType = AttachmentDocType.Purchase_Order
        If (sender Is csmPMNotes) Then
            docType = AttachmentDocType.PurchaseMemo
        ElseIf (sender Is csmRQNotes) Then
            docType = AttachmentDocType.Requisition
        End If
        LaunchNotepad(docType)
    End Sub
    ''' <summary>
    ''' Toggles the header tint. Turning it on also schedules an automatic turn-off after 1000 ms.
    ''' The item text always matches the resulting state.
    ''' </summary>
    Private Sub csmShowLockedColumns_Click(sender As Object, e As EventArgs) Handles csmShowLockedColumns.Click
        If (Not HeadersHighlighted) Then
            HighlightLockedColumns()
            SyncLock Me
                HeadersHighlighted = True
            End SyncLock
            WaitAndUnHighlightLockedColumns(1000)
        Else
            UnHighlightLockedColumns()
            SyncLock Me
                HeadersHighlighted = False
            End SyncLock
        End If
        csmShowLockedColumns.Text = IIf(HeadersHighlighted, "Hide Locked Columns", "Show Locked Columns")
    End Sub
    Private Sub csmLockUnlockColumns_Click(sender As Object, e As EventArgs) Handles csmLockUnlockColumns.Click
        On Error Resume Next
        UnlockColumnHeaders()
    End Sub
    Private Sub csmLockColumns_Click(sender As Object, e As EventArgs) Handles csmLockColumns.Click
        ' The index comes from the header right-click. Resetting it afterwards means a later call
        ' without a new header click passes -1, which LockColumnHeaders ignores.
        LockColumnHeaders(selectedHeaderIndex)
        selectedHeaderIndex = -1
    End Sub
    ''' <summary>
    ''' Show and Unlock are enabled only when a column is frozen. The lock item names the
    ''' right-clicked header, for example "Lock upto: PO #". If no header was recorded, the lookup
    ''' fails and the previous text stays.
    ''' </summary>
    Private Sub cmsHeaderOptions_Opening(sender As Object, e As CancelEventArgs) Handles cmsHeaderOptions.Opening
        On Error Resume Next
        csmShowLockedColumns.Enabled = __emSearchFrozenColumnHeaderIndex >= 0
        csmLockUnlockColumns.Enabled = __emSearchFrozenColumnHeaderIndex >= 0
        Dim hdrText = "Lock upto: " + qgResults.Columns(selectedHeaderIndex).HeaderText
        csmLockColumns.Text = hdrText
    End Sub
    Private Sub tsbAddItem_Click(sender As Object, e As EventArgs) Handles tsbAddItem.Click
        ' CType requires the grid to be bound to a List of POAccountRecord; the list and district
        ' are handed to the view model shown by frmEMInfo.
        frmEMInfo.DisplayData(New EndOfYearMassTransactionsManager.POAccountRecordsViewModel(CType(qgResults.DataSource, List(Of EndOfYearMassTransactionsManager.POAccountRecord)), objDistrict))
    End Sub
#End Region
#Region "   Old Code"
    Private Sub csmAttachments_Click(sender As Object, e As EventArgs) Handles csmAttachments.Click
        ' Classic path: the user chooses the doc type in a custom dialog where Yes means PO, OK
        ' means REQ and No means PM. When exactly one type is allowed, the result is preset and
        ' the dialog skipped; with none allowed, a message is shown and nothing opens.
        If (Not UserSecurityManager.USERSEC_ATCHNEW.UseAPIAttachments) Then
            Try
                Dim strOptionText_Primary As String = "&PO"
                Dim strOptionText_Secondary As String = "&REQ"
                Dim strOptionText_Tertiary As String = "P&M"
                Dim strNotAllowedText_Primary As String = "PO not allowed"
                Dim strNotAllowedText_Secondary As String = "REQ not allowed"
                Dim strNotAllowedText_Tertiary As String = "PM not allowed"
                Dim xButtons As MessageBoxButtons = MessageBoxButtons.OK
                Dim xIcon As MessageBoxIcon = MessageBoxIcon.Question
                Dim xDefaultButton As MessageBoxDefaultButton = MessageBoxDefaultButton.Button1
                Dim xPrimary As String = ""
                Dim xSecondary As String = ""
                Dim xTertiary As String = ""
                Dim strPrompt As String = "Which attachment type would you like to view?"

                Dim ar = DirectCast(qgResults.CurrentRow.DataBoundItem, EndOfYearMassTransactionsManager.POAccountRecord)
                Dim DIno = ar.DiNo
                Dim ponum = ar.PONo
                Dim reqnum = ar.ReqNo
                Dim FYno = ar.FY

                Dim dlgResult As DialogResult = DialogResult.None
                ' Each branch covers one combination of the three flags. Denied types get a "not
                ' allowed" label instead of their option text.
                If (_ATTCHPO And _ATTCHRQ) And (_ATTCHPM = True) Then
                    xButtons = MessageBoxButtons.YesNoCancel
                    xDefaultButton = MessageBoxDefaultButton.Button1
                    xPrimary = strOptionText_Primary
                    xTertiary = strOptionText_Tertiary
                    xSecondary = strOptionText_Secondary
                ElseIf (_ATTCHPO And _ATTCHRQ) And (_ATTCHPM = False) Then
                    xButtons = MessageBoxButtons.YesNoCancel
                    xDefaultButton = MessageBoxDefaultButton.Button1
                    xPrimary = strOptionText_Primary
                    xTertiary = strNotAllowedText_Tertiary
                    xSecondary = strOptionText_Secondary
                ElseIf (_ATTCHPO And Not _ATTCHRQ) And (_ATTCHPM = True) Then
                    xButtons = MessageBoxButtons.YesNoCancel
                    xDefaultButton = MessageBoxDefaultButton.Button1
                    xPrimary = strOptionText_Primary
                    xTertiary = strOptionText_Tertiary
                    xSecondary = strNotAllowedText_Secondary
                ElseIf (_ATTCHPO And Not _ATTCHRQ) And (_ATTCHPM = False) Then
                    'only purchase orders are allowed
                    dlgResult = DialogResult.Yes
                ElseIf (Not _ATTCHPO And _ATTCHRQ) And (_ATTCHPM = True) Then
                    xButtons = MessageBoxButtons.YesNoCancel
                    xDefaultButton = MessageBoxDefaultButton.Button2
                    xPrimary = strNotAllowedText_Primary
                    xTertiary = strOptionText_Tertiary
                    xSecondary = strOptionText_Secondary
                ElseIf (Not _ATTCHPO And _ATTCHRQ) And (_ATTCHPM = False) Then
                    'only requisitions are allowed
                    dlgResult = DialogResult.OK
                ElseIf (Not _ATTCHPO And Not _ATTCHRQ) And (_ATTCHPM = True) Then
                    'only purchase memos are allowed
                    dlgResult = DialogResult.No
                ElseIf (Not _ATTCHPO And Not _ATTCHRQ) And (Not _ATTCHPM = True) Then
                    xButtons = MessageBoxButtons.OK
                    xIcon = MessageBoxIcon.Exclamation
                    strPrompt = "You don't have viewing permission"
                    MessageBox.Show(strPrompt, "View Attachments", xButtons, xIcon, xDefaultButton)
                    Exit Sub
                End If

                If (dlgResult = DialogResult.None) Then
                    ' The secondary option button is enabled only when xSecondary has text.
                    dlgResult = MessageBox.Show(strPrompt, "View Attachments", xButtons, xIcon, xDefaultButton, "OK", xPrimary, xTertiary, "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, If(xSecondary <> "", True, False), xSecondary, 3)
                End If

                Select Case dlgResult

                    Case DialogResult.OK

                        If Not _ATTCHRQ Then Exit Sub
                        ' A blank requisition number, or "000000", shows a message and jumps past
                        ' the other cases.
                        If reqnum = "" Or reqnum = "000000" Then
                            MessageBox.Show("This Purchase Order does not have a requistion number.")
                            GoTo ShowSelectedAttachments
                        End If

                        'ensure instance variable is always working with latest reqnum changes
                        If _VFQ_REQ Is Nothing OrElse _VFQ_REQ.IsDisposed Then
                            ' A new form has no subscription, so this handler pair leaves exactly
                            ' one RecordsChanged handler attached.
                            _VFQ_REQ = New frmViewFilesQuick
                            RemoveHandler _VFQ_REQ.RecordsChanged, AddressOf QuickViewRecordsChangedREQ
                            AddHandler _VFQ_REQ.RecordsChanged, AddressOf QuickViewRecordsChangedREQ
                        End If

                        ' The district comes from the logged-in user, while the FY comes from the
                        ' row.
                        _VFQ_REQ.GetAttachmentData(DocumentTypeAsValue(DocumentType.Requisition, False), reqnum, TELTANORClass.UserDiNo, FYno)
                        _VFQ_REQ.ShowDialog()

                    Case DialogResult.Yes

                        If Not _ATTCHPO Then Exit Sub

                        'ensure instance variable is always working with latest ponum changes
                        If _VFQ_PO Is Nothing OrElse _VFQ_PO.IsDisposed Then
                            _VFQ_PO = New frmViewFilesQuick
                            RemoveHandler _VFQ_PO.RecordsChanged, AddressOf QuickViewRecordsChangedPO
                            AddHandler _VFQ_PO.RecordsChanged, AddressOf QuickViewRecordsChangedPO
                        End If

                        _VFQ_PO.GetAttachmentData(DocumentTypeAsValue(DocumentType.PurchaseOrder, False), ponum, TELTANORClass.UserDiNo, FYno)
                        _VFQ_PO.ShowDialog()

                    Case DialogResult.No

                        If Not _ATTCHPM Then Exit Sub

                        'ensure instance variable is always working with latest ponum changes
                        If _VFQ_PM Is Nothing OrElse _VFQ_PM.IsDisposed Then
                            _VFQ_PM = New frmViewFilesQuick
                            RemoveHandler _VFQ_PM.RecordsChanged, AddressOf QuickViewRecordsChangedPM
                            AddHandler _VFQ_PM.RecordsChanged, AddressOf QuickViewRecordsChangedPM
                        End If

                        ' PM attachments are looked up as POPayments documents under the PO
                        ' number.
                        _VFQ_PM.GetAttachmentData(DocumentTypeAsValue(DocumentType.POPayments, False), ponum, TELTANORClass.UserDiNo, FYno)
                        _VFQ_PM.ShowDialog()

                End Select
ShowSelectedAttachments:
            Catch ex As Exception
                MessageBox.Show(ex.Message, "View Attachments", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        Else
            ' API path: builds the same PO, REQ and PM entries as the refresh handler and opens
            ' frmAttachments modally, disposing it afterwards.
            Dim ar = DirectCast(qgResults.CurrentRow.DataBoundItem, EndOfYearMassTransactionsManager.POAccountRecord)

            Dim tmpparms As New List(Of TELTANORSystem.ModGlobal.AttachmemtParms)
            Dim tmpparms2 As New List(Of TELTANORSystem.ModGlobal.AttachmemtParms)
            Dim tmpparm As New TELTANORSystem.ModGlobal.AttachmemtParms

            If _ATTCHPO AndAlso ar.PONo <> "" Then
                tmpparm.DocType = "PO"
                tmpparm.DocRef = ar.PONo
                tmpparms.Add(tmpparm)
            End If
            If _ATTCHRQ AndAlso ar.ReqNo <> "" Then
                tmpparm = New TELTANORSystem.ModGlobal.AttachmemtParms
                tmpparm.DocType = "REQ"
                tmpparm.DocRef = ar.ReqNo
                tmpparms.Add(tmpparm)
            End If
            If _ATTCHPM = True Then
                tmpparm = New TELTANORSystem.ModGlobal.AttachmemtParms
                tmpparm.DocType = "PM"
                tmpparm.DocRef = ar.PONo
                tmpparms.Add(tmpparm)
                ' When PM access is not read-only, a second PM entry carrying a size limit goes
                ' into tmpparms2. Each setting is padded to 72 characters so Mid can always take
                ' six. ATTFSPM's first six characters win when not blank; otherwise ATTCHFS's are
                ' used if numeric; otherwise DocSize stays unset.
                If Not AttachmentsManager.GetAttachmentAccessForModule("PM").IsReadOnly Then
                    Dim tmpstr As String = TELTANORClass.ProcessRequestForUSERSEC("ATTCHFS", 1, 70).PadRight((70 + 2), " ")
                    Dim tmpstr2 As String = TELTANORClass.ProcessRequestForUSERSEC("ATTFSPM", 1, 70).PadRight((70 + 2), " ")
                    tmpparm = New TELTANORSystem.ModGlobal.AttachmemtParms
                    tmpparm.DocType = "PM"
                    tmpparm.DocRef = ar.PONo
                    If Mid(tmpstr2, 1, 6).Trim() <> "" Then
                        tmpparm.DocSize = Mid(tmpstr2, 1, 6).Trim()
                    ElseIf IsNumeric(Mid(tmpstr, 1, 6).Trim()) Then
                        tmpparm.DocSize = Mid(tmpstr, 1, 6).Trim()
                    End If
                    tmpparms2.Add(tmpparm)
                End If
            End If

            ' The first character of the ATCHSU setting being "Y" becomes the True/False flag
            ' passed to frmAttachments.
            Dim atchSU = TELTANORClass.ProcessRequestForUSERSEC("ATCHSU", 1, 70).PadRight((70 + 2), " ")

            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            ' District and year come from the logged-in user, not from the row.
            Dim tmpfrm As New frmAttachments(TELTANORClass.UserName, Convert.ToInt32(TELTANORClass.UserDiNo), CurrentDistRecord.Name, Convert.ToInt32(TELTANORClass.UserYear), tmpparms, "APY", (Mid(atchSU, 1, 1) = "Y"), True, tmpparms2)

            tmpfrm.ShowDialog()
            tmpfrm.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Splits the link text on commas and rewrites the first segment containing "PO:". The segment
    ''' is kept through one character past the colon, then gets "Y (count)" or "N". For example,
    ''' "PO: N, REQ: N" with 3 files becomes "PO: Y (3), REQ: N".
    ''' </summary>
    Private Sub QuickViewRecordsChangedPO(ByVal booHasAttach As Boolean)
        ' 1 or more attachment exist, display link to view and email attachments
        Dim indicator = "N"
        If (booHasAttach) Then indicator = "Y"

        Dim parts As String() = Split(lnkAttachments.Text, ",")
        For i = 0 To parts.Length - 1
            If parts(i).Contains("PO:") Then
                ' InStr is 1-based, so adding 3 to its result keeps the label, the colon and the
                ' one character after it.
                Dim prevText = parts(i).Substring(0, InStr(parts(i), "PO:") + 3)
                If (booHasAttach) Then
                    parts(i) = prevText + indicator + " (" + CStr(_VFQ_PO.FileReceivedCount()) + ")"
                Else
                    parts(i) = prevText + indicator
                End If
                Exit For
            End If
        Next

        lnkAttachments.Text = Join(parts, ",")
    End Sub
    ''' <summary>
    ''' Same rewrite for the "PM:" segment, using the PM quick-view form's received-file count.
    ''' </summary>
    Private Sub QuickViewRecordsChangedPM(ByVal booHasAttach As Boolean)
        ' 1 or more attachment exist, display link to view and email attachments
        Dim indicator = "N"
        If (booHasAttach) Then indicator = "Y"

        Dim parts As String() = Split(lnkAttachments.Text, ",")
        For i = 0 To parts.Length - 1
            If parts(i).Contains("PM:") Then
                Dim prevText = parts(i).Substring(0, InStr(parts(i), "PM:") + 3)
                If (booHasAttach) Then
                    parts(i) = prevText + indicator + " (" + CStr(_VFQ_PM.FileReceivedCount()) + ")"
                Else
                    parts(i) = prevText + indicator
                End If
                Exit For
            End If
        Next

        lnkAttachments.Text = Join(parts, ",")
    End Sub
    ''' <summary>
    ''' Same rewrite for "REQ:". The offset is 4 because the label is one character longer.
    ''' </summary>
    Private Sub QuickViewRecordsChangedREQ(ByVal booHasAttach As Boolean)
        ' 1 or more attachment exist, display link to view and email attachments
        Dim indicator = "N"
        If (booHasAttach) Then indicator = "Y"

        Dim parts As String() = Split(lnkAttachments.Text, ",")
        For i = 0 To parts.Length - 1
            If parts(i).Contains("REQ:") Then
                Dim prevText = parts(i).Substring(0, InStr(parts(i), "REQ:") + 4)
                If (booHasAttach) Then
                    parts(i) = prevText + indicator + " (" + CStr(_VFQ_REQ.FileReceivedCount()) + ")"
                Else
                    parts(i) = prevText + indicator
                End If
                Exit For
            End If
        Next

        lnkAttachments.Text = Join(parts, ",")
    End Sub
#End Region
    ''' <summary>
    ''' True only while ApplySorting re-sorts and rebinds.
    ''' </summary>
    Private _inSorting As Boolean
    ''' <summary>
    ''' Only clicks on the header row (RowIndex -1) sort. A click on the top-left corner has
    ''' ColumnIndex -1 and replays the stored sort.
    ''' </summary>
    Private Sub qgRecords_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles qgResults.CellClick
        On Error Resume Next
        If (e.RowIndex >= 0) Then Exit Sub
        ApplySorting(e.ColumnIndex)
    End Sub
End Class
