' Event handlers for the frmEMInfo form: the record grid's context menus, attachment viewing,
' column locking and hiding, the invoice date and description settings, and saving. Attachment
' menu items come from a list cached on the current row's POAccountRecord; the Refresh item
' rebuilds that list, and the dontUseAttachmentsCache flag stops the DropDownOpening handler from
' overwriting the menu while it is reshown. Several handlers share selectedColumnIndex, which is
' set to -1 after a lock or hide so later header-menu actions cannot reuse a stale column. Most
' handlers use On Error Resume Next, so a failing statement is skipped and the rest still run.
Imports TELTANORSystem.GUI.Wrappers
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.Utilities
Imports TELTANORSystem.WCFServices.Wrappers
Imports TELTANORSystem.WCFServices.Wrappers.MarshallerObjects
Imports System.ComponentModel
Imports System.Linq.Expressions
Imports TELTANORSystem.WCFServices.Serialization
Imports CybeLia.EndOfYearMassTransactionsManager

Partial Public Class frmEMInfo
    Inherits System.Windows.Forms.Form

#Region "Context Menu Event Handlers"


#Region "Attachments Sub-Menu Items"

    ''' <summary>
    ''' Rebuilds the current row's attachment list, one entry per supported document type, stores it
    ''' on the row as the new cache, and rebuilds the Attachments submenu. The wait cursor doubles
    ''' as a busy flag: a second click while it is showing returns at once.
    ''' </summary>
    Private Sub csmRefreshAttachmentsList_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim targetRow As POAccountRecord
            Dim newList As List(Of AttachmentItemInfo)

            If ((Me.Cursor = Cursors.WaitCursor)) Then Exit Sub
            Me.Cursor = Cursors.WaitCursor
            ' The current row must be bound to a POAccountRecord; any other item makes the cast
            ' throw, and the outer Catch swallows it.
            targetRow = CType(qgRecords.CurrentRow.DataBoundItem, POAccountRecord)

            ' Resolve the necessary values from the target row.
            Dim dist As String = targetRow.DINo
            Dim po As String = targetRow.PONo
            Dim req As String = targetRow.ReqNo
            Dim fy As String = targetRow.FY

            ' rowIndex is not used again in this method; colIndex is passed to each attachment
            ' lookup.
            Dim rowIndex As Integer = qgRecords.CurrentRow.Index
            Dim colIndex As Integer = 0

            ' Validate the distribution, FY and PO values.
            If (String.IsNullOrWhiteSpace(dist)) Then
                ' Dist, FY and PO are required, while the requisition number may be blank; each
                ' failure shows its own message and leaves the cached list unchanged.
                MessageBox.Show("The Dist # could not be resolved.", "Attachments", MessageBoxButtons.OK, MessageBoxIcon.Error) : Exit Sub
            ElseIf (String.IsNullOrWhiteSpace(fy)) Then
                MessageBox.Show("The FY could not be resolved.", "Attachments", MessageBoxButtons.OK, MessageBoxIcon.Error) : Exit Sub
            ElseIf (String.IsNullOrWhiteSpace(po)) Then
                MessageBox.Show("The PO # could not be resolved.", "Attachments", MessageBoxButtons.OK, MessageBoxIcon.Error) : Exit Sub
            End If

            newList = New List(Of AttachmentItemInfo)

            ' Resolve the attachments info for each of the supported document types.
            Dim foundItem As AttachmentItemInfo = Nothing
            ' Each result from GetAttchmentItemForDoc is added to the list as returned, so the
            ' list always has one entry per supported type, in the order of __supportedDocTypes.
            __supportedDocTypes.ForEach(Sub(docType As AttachmentDocType)
                                            foundItem = GetAttchmentItemForDoc(docType, dist, po, req, fy, colIndex)
                                            newList.Add(foundItem)
                                        End Sub)
            Try
                ' Storing the list on the row lets csmAttachments_DropDownOpening rebuild the same
                ' menu later without another lookup.
                targetRow.Attachments = newList

                ' The Refresh item is re-added first so it always stays at the top of the submenu.
                csmAttachments.DropDownItems.Clear()
                Dim menuItem As ToolStripMenuItem = CType(csmAttachments.DropDownItems.Add("Refresh List", Nothing, AddressOf csmRefreshAttachmentsList_Click), ToolStripMenuItem)
                menuItem.Name = "csmRefreshAttachmentsList"
                ' Showing the menu again raises DropDownOpening. With this flag set, that handler
                ' exits before clearing the menu, so the items added below are the ones the user
                ' sees.
                dontUseAttachmentsCache = True

                cmsMain.Show()
                csmAttachments.ShowDropDown()
                dontUseAttachmentsCache = False

                ' The separator and the attachment items are added only when the list has entries;
                ' each item keeps its AttachmentItemInfo in Tag for ShowSelectedAttachment.
                If (Not (newList Is Nothing) AndAlso (newList.Count > 0)) Then
                    csmAttachments.DropDownItems.Add(New ToolStripSeparator)
                    newList.ForEach(Sub(ai As AttachmentItemInfo)
                                        Dim item As ToolStripMenuItem = CType(csmAttachments.DropDownItems.Add(ai.MenuText, Nothing, AddressOf ShowSelectedAttachment), ToolStripMenuItem)
                                        item.Tag = ai
                                        item.Name = ai.MenuName
                                    End Sub)
                End If
            Catch ex As Exception
            End Try
        Catch ex As Exception
        Finally
            ' Restores the default cursor after validation failures and after any exception caught
            ' above.
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves all three Notes items; the sender decides the document type, and any
    ''' other sender falls back to PurchaseOrder.
    ''' </summary>
    Private Sub csmPONotes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles csmPONotes.Click, csmRQNotes.Click, _
                                                                                                     csmPMNotes.Click
        On Error Resume Next

        Dim docType As AttachmentDocType = AttachmentDocType.PurchaseOrder

        If (sender Is csmPMNotes) Then
            docType = AttachmentDocType.POPayments

        ElseIf (sender Is csmRQNotes) Then
            docType = AttachmentDocType.Requisition
        End If

        LaunchNotepad(docType)

    End Sub

#End Region ' "Attachments Sub-Menu Items"


#Region "Column Lock Sub-menu options"
    ''' <summary>
    ''' Toggles the highlight on locked column headers and updates the menu text to match the new
    ''' HeadersHighlighted value.
    ''' </summary>
    Private Sub csmShowLockedColumns_Click(sender As System.Object, e As System.EventArgs) Handles csmShowLockedColumns.Click
        If (Not HeadersHighlighted) Then
            HighlightLockedColumns()
            ' Writes to HeadersHighlighted are made while holding a lock on the form.
            SyncLock Me
                HeadersHighlighted = True
            End SyncLock

            ' Called with 1000 right after the headers are highlighted.
            WaitAndUnHighlightLockedColumns(1000)
        Else
            UnHighlightLockedColumns()
            SyncLock Me
                HeadersHighlighted = False
            End SyncLock
        End If

        csmShowLockedColumns.Text = CType(IIf(HeadersHighlighted, "Hide Locked Columns", "Show Locked Columns"), String)
    End Sub

    Private Sub csmLockUnlockColumns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles csmLockUnlockColumns.Click
        On Error Resume Next

        ' Errors are ignored, so a failed unlock leaves the form running.
        UnlockColumnHeaders()
    End Sub

    Private Sub csmLockColumns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles csmLockColumns.Click
        ' Locks columns up to the column chosen when the header menu opened, then clears that
        ' choice.
        LockColumnHeaders(selectedColumnIndex)
        ' Reset the selection after locking column(s).
        selectedColumnIndex = -1
    End Sub

    Private Sub csmHideThisColumn_Click(sender As System.Object, e As System.EventArgs) Handles csmHideThisColumn.Click
        ' False hides only the chosen column; the next handler passes True to also hide every
        ' column to its right.
        HideColumnHeaders(selectedColumnIndex, False)
        selectedColumnIndex = -1
    End Sub

    Private Sub csmHideThisAndAllToTheRight_Click(sender As System.Object, e As System.EventArgs) Handles csmHideThisAndAllToTheRight.Click
        HideColumnHeaders(selectedColumnIndex, True)
        ' Reset the selection after hiding column(s).
        selectedColumnIndex = -1
    End Sub

    Private Sub csmUnhideAllColumns_Click(sender As System.Object, e As System.EventArgs) Handles csmUnhideAllColumns.Click
        UnHideAllColums()
    End Sub

    ''' <summary>
    ''' Sets each header-menu item's text and enabled state from the current lock and hide state
    ''' before the menu is shown.
    ''' </summary>
    Private Sub cmsHeaderOptions_Opening(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles cmsHeaderOptions.Opening
        On Error Resume Next

        ' A frozen header index of 0 or more means some columns are locked, so only then can they
        ' be shown or unlocked.
        csmShowLockedColumns.Enabled = (__emMaintFrozenColumnHeaderIndex >= 0)
        csmLockUnlockColumns.Enabled = (__emMaintFrozenColumnHeaderIndex >= 0)
        ' If selectedColumnIndex is out of range, such as -1 after an earlier lock or hide, this
        ' lookup fails and On Error Resume Next moves on to the remaining settings.
        Dim text As String = "Lock upto: " + qgRecords.Columns(selectedColumnIndex).HeaderText
        csmLockColumns.Text = text

        csmUnhideAllColumns.Enabled = AreColumnsHidden()

        ' Both hide options depend on the same check for the selected column.
        Dim itemsHidable As Boolean = IsColumnHidable(selectedColumnIndex)
        csmHideThisColumn.Enabled = itemsHidable
        csmHideThisAndAllToTheRight.Enabled = itemsHidable
    End Sub

#End Region


    ''' <summary>
    ''' Shows attachments in one of two ways, depending on the user's UseAPIAttachments setting: a
    ''' choice dialog followed by a quick-view form for a single document type, or one
    ''' frmAttachments dialog covering every permitted type at once.
    ''' </summary>
    Private Sub csmAttachments_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles csmAttachments.Click
        If (Not UserSecurityManager.USERSEC_ATCHNEW.UseAPIAttachments) Then

            Try
                ' The & in each label marks its keyboard access key; the ErrText versions replace
                ' a label when the user lacks that permission.
                Dim field1Text As String = "&PO"
                Dim field2Text As String = "&REQ"
                Dim field3Text As String = "P&M"
                Dim field1ErrText As String = "PO not allowed"
                Dim field2ErrText As String = "REQ not allowed"
                Dim field3ErrText As String = "PM not allowed"

                Dim paInfo As POAccountRecord

                Dim butType As MessageBoxButtons = MessageBoxButtons.OK
                Dim iconType As MessageBoxIcon = MessageBoxIcon.Question
                Dim defaultBut As MessageBoxDefaultButton = MessageBoxDefaultButton.Button1
                Dim lbl1Text As String = ""
                Dim lbl2Text As String = ""
                Dim lbl3Text As String = ""
                Dim messText As String = "Which attachment type would you like to view?"
                Dim doDefault As Boolean

                Dim poNumber As String
                Dim reqNumber As String
                Dim distNumber As String
                Dim yearNumber As String

                ' The PO, requisition, dist and year numbers are read once from the current grid
                ' row.
                paInfo = CType(qgRecords.CurrentRow.DataBoundItem, POAccountRecord)

                distNumber = paInfo.DiNo
                poNumber = paInfo.PONo
                reqNumber = paInfo.ReqNo
                yearNumber = paInfo.FY

                'Determine Labels
                If _ATTCHPO And _ATTCHRQ And _ATTCHPM Then
                    butType = MessageBoxButtons.YesNoCancel
                    defaultBut = MessageBoxDefaultButton.Button1
                    lbl1Text = field1Text
                    lbl2Text = field2Text
                    lbl3Text = field3Text

                ElseIf _ATTCHPO And _ATTCHRQ And Not _ATTCHPM Then
                    butType = MessageBoxButtons.YesNoCancel
                    defaultBut = MessageBoxDefaultButton.Button1
                    lbl1Text = field1Text
                    lbl2Text = field2Text
                    lbl3Text = field3ErrText

                ElseIf _ATTCHPO And Not _ATTCHRQ And _ATTCHPM Then
                    butType = MessageBoxButtons.YesNoCancel
                    defaultBut = MessageBoxDefaultButton.Button1
                    lbl1Text = field1Text
                    lbl2Text = field2ErrText
                    lbl3Text = field3Text

                ElseIf _ATTCHPO And Not _ATTCHRQ And Not _ATTCHPM Then
                    ' Only PO is allowed, so no dialog is shown and control falls through to the
                    ' PO block below.
                    doDefault = True

                ElseIf Not _ATTCHPO And _ATTCHRQ And _ATTCHPM Then
                    butType = MessageBoxButtons.YesNoCancel
                    ' When PO is denied, the second button becomes the default instead of the PO
                    ' button.
                    defaultBut = MessageBoxDefaultButton.Button2
                    lbl1Text = field1ErrText
                    lbl2Text = field2Text
                    lbl3Text = field3Text

                ElseIf Not _ATTCHPO And _ATTCHRQ And Not _ATTCHPM Then
                    GoTo REQ

                ElseIf Not _ATTCHPO And Not _ATTCHRQ And _ATTCHPM Then
                    GoTo PM

                ElseIf Not _ATTCHPO And Not _ATTCHRQ And Not _ATTCHPM Then
                    butType = MessageBoxButtons.OK
                    iconType = MessageBoxIcon.Exclamation
                    messText = "You don't have viewing permission"

                    MessageBox.Show(messText, "View Attachments", butType, iconType)
                    Exit Sub

                End If

                If doDefault Then
                    'do nothing
                Else
                    'Display messagebox
                    Select Case MessageBox.Show(messText, "View Attachments", butType, iconType, defaultBut, "OK", lbl1Text, lbl3Text, "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, lbl2Text <> "", lbl2Text, 3)
                        Case DialogResult.Yes
                        Case DialogResult.OK
                            GoTo REQ
                        Case DialogResult.No
                            GoTo PM
                        Case Else
                            Exit Sub
                    End Select
                End If

PO:
                If _ATTCHPO Then
                    ' Each quick-view form is kept in a field and created again only when it is
                    ' missing or disposed. The handler is removed before it is added, so it stays
                    ' attached once however often this runs.
                    If (_VFQ_PO Is Nothing) OrElse (_VFQ_PO.IsDisposed) Then
                        _VFQ_PO = New frmViewFilesQuick
                        RemoveHandler _VFQ_PO.RecordsChanged, AddressOf QuickViewRecordsChangedPO
                        AddHandler _VFQ_PO.RecordsChanged, AddressOf QuickViewRecordsChangedPO
                    End If
                    ' The lookup uses TELTANORClass.UserDiNo, not the row's DiNo.
                    _VFQ_PO.GetAttachmentData(DocumentTypeAsValue(DocumentType.PurchaseOrder, False), poNumber, TELTANORClass.UserDiNo, yearNumber)
                    _VFQ_PO.ShowDialog()
                End If

                ' Ends the method here; without this, control would fall through into the PM and
                ' REQ blocks.
                Exit Sub

PM:
                If _ATTCHPM Then
                    If (_VFQ_PM Is Nothing) OrElse (_VFQ_PM.IsDisposed) Then
                        _VFQ_PM = New frmViewFilesQuick
                        RemoveHandler _VFQ_PM.RecordsChanged, AddressOf QuickViewRecordsChangedPM
                        AddHandler _VFQ_PM.RecordsChanged, AddressOf QuickViewRecordsChangedPM
                    End If
                    ' PM attachments are looked up by the PO number, with the user's dist number
                    ' and the row's year.
                    _VFQ_PM.GetAttachmentData(DocumentTypeAsValue(DocumentType.POPayments, False), poNumber, TELTANORClass.UserDiNo, yearNumber)
                    _VFQ_PM.ShowDialog()
                End If

                ' Ends the method here; without this, control would fall through into the REQ
                ' block.
                Exit Sub

REQ:
                If _ATTCHRQ Then
                    ' A requisition number that is empty or "000000" counts as none, so no lookup
                    ' is made.
                    If (reqNumber = "") OrElse (reqNumber = "000000") Then
                        MessageBox.Show("This Purchase Order does not have a requistion number.", "")
                        Exit Sub
                    End If

                    If (_VFQ_REQ Is Nothing) OrElse (_VFQ_REQ.IsDisposed) Then
                        _VFQ_REQ = New frmViewFilesQuick
                        RemoveHandler _VFQ_REQ.RecordsChanged, AddressOf QuickViewRecordsChangedREQ
                        AddHandler _VFQ_REQ.RecordsChanged, AddressOf QuickViewRecordsChangedREQ
                    End If
                    ' The requisition lookup uses reqNumber instead of the PO number used by the
                    ' PO and PM blocks.
                    _VFQ_REQ.GetAttachmentData(DocumentTypeAsValue(DocumentType.Requisition, False), reqNumber, TELTANORClass.UserDiNo, yearNumber)
                    _VFQ_REQ.ShowDialog()
                End If

            Catch excError As Exception
                ' Any failure in the legacy path is shown to the user instead of being ignored.
                MessageBox.Show(excError.Message, "View Attachments", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        Else
            ' Builds Atchs with one entry per permitted document type. PO and REQ need a non-empty
            ' reference on the row; PM always uses the PO number.
            Dim pa As POAccountRecord = CType(qgRecords.CurrentRow.DataBoundItem, POAccountRecord)
            Dim Atchs As New List(Of TELTANORSystem.ModGlobal.AttachmemtParms)
            Dim atchsSum As New List(Of TELTANORSystem.ModGlobal.AttachmemtParms)
            Dim pai As New TELTANORSystem.ModGlobal.AttachmemtParms

            If _ATTCHPO AndAlso pa.PONo <> "" Then
                pai.DocType = "PO"
                pai.DocRef = pa.PONo
                Atchs.Add(pai)
            End If

            If _ATTCHRQ AndAlso pa.ReqNo <> "" Then
                pai = New TELTANORSystem.ModGlobal.AttachmemtParms
                pai.DocType = "REQ"
                pai.DocRef = pa.ReqNo
                Atchs.Add(pai)
            End If

            If _ATTCHPM Then
                pai = New TELTANORSystem.ModGlobal.AttachmemtParms
                pai.DocType = "PM"
                pai.DocRef = pa.PONo
                Atchs.Add(pai)

                ' Only when PM access is not read-only is a second PM entry built, with a size
                ' limit, and added to atchsSum.
                If Not AttachmentsManager.GetAttachmentAccessForModule("PM").IsReadOnly Then
                    Dim atchfs_default, atchfs_pm As String
                    ' Padding to 72 characters keeps every fixed position the Mid calls below
                    ' read.
                    atchfs_default = TELTANORSystem.TELTANORNetBase.TELTANORClass.ProcessRequestForUSERSEC("ATTCHFS", 1, 70).PadRight(72, " "c)
                    atchfs_pm = TELTANORSystem.TELTANORNetBase.TELTANORClass.ProcessRequestForUSERSEC("ATTFSPM", 1, 70).PadRight(72, " "c)
                    pai = New TELTANORSystem.ModGlobal.AttachmemtParms
                    pai.DocType = "PM"
                    pai.DocRef = pa.PONo
                    ' The size comes from the first six characters of ATTFSPM, or from ATTCHFS
                    ' when those are blank. A value that is not numeric leaves DocSize unset.
                    If Mid(atchfs_pm, 1, 6).Trim() <> "" Then
                        ' Example: an ATTFSPM value of "2048" pads to "2048  ..."; characters 1 to
                        ' 6 trim to "2048", so DocSize is 2048. If those six characters are blank,
                        ' the ATTCHFS value is used instead.
                        If IsNumeric(Mid(atchfs_pm, 1, 6).Trim()) Then pai.DocSize = CInt(Mid(atchfs_pm, 1, 6).Trim())
                    Else
                        If IsNumeric(Mid(atchfs_default, 1, 6).Trim()) Then pai.DocSize = CInt(Mid(atchfs_default, 1, 6).Trim())
                    End If
                    atchsSum.Add(pai)
                End If
            End If

            ' The first character of the ATCHSU setting is read below; "Y" turns on the matching
            ' frmAttachments option.
            Dim atchSU As String = TELTANORSystem.TELTANORNetBase.TELTANORClass.ProcessRequestForUSERSEC("ATCHSU", 1, 70).PadRight(72, " "c)

            Cursor.Current = Cursors.WaitCursor
            ' User name, dist number and year come from the signed-in user, not from the row; only
            ' the row's document references go into Atchs.
            Dim frm As New TELTANORSystem.frmAttachments(TELTANORSystem.TELTANORNetBase.TELTANORClass.UserName, Convert.ToInt32(TELTANORSystem.TELTANORNetBase.TELTANORClass.UserDiNo), CurrentDistRecord.Name, Convert.ToInt32(TELTANORSystem.TELTANORNetBase.TELTANORClass.UserYear), Atchs, "APY", Mid(atchSU, 1, 1) = "Y", True, atchsSum)
            frm.ShowDialog()
            ' ShowDialog does not dispose the form on close, so it is disposed here.
            frm.Dispose()

        End If

    End Sub


    ''' <summary>
    ''' Rebuilds the submenu from the row's cached list whenever it opens, so the list is not
    ''' fetched again on each open.
    ''' </summary>
    Private Sub csmAttachments_DropDownOpening(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles csmAttachments.DropDownOpening
        ' Populate the "Attachments" item from the row's cached attachment items.
        Try

            ' Set by csmRefreshAttachmentsList_Click while it reshows the menu, so its freshly
            ' built items are not cleared here.
            If (dontUseAttachmentsCache) Then Exit Sub

            Dim targetRow As POAccountRecord = CType(qgRecords.CurrentRow.DataBoundItem, POAccountRecord)

            csmAttachments.DropDownItems.Clear()
            Dim menuItem As ToolStripMenuItem = CType(csmAttachments.DropDownItems.Add("Refresh List", Nothing, AddressOf csmRefreshAttachmentsList_Click), ToolStripMenuItem)
            menuItem.Name = "csmRefreshAttachmentsList"

            Dim alist As Object = targetRow.Attachments
            If Not (alist Is Nothing) Then
                ' If the cached value is not a List(Of AttachmentItemInfo), TryCast gives Nothing
                ' and only the Refresh item is shown.
                Dim newList As List(Of AttachmentItemInfo) = TryCast(alist, List(Of AttachmentItemInfo))

                If Not (newList Is Nothing) AndAlso (newList.Count > 0) Then
                    csmAttachments.DropDownItems.Add(New ToolStripSeparator)
                    newList.ForEach(Sub(ai As AttachmentItemInfo)
                                        Dim item As ToolStripMenuItem = CType(csmAttachments.DropDownItems.Add(ai.MenuText, Nothing, AddressOf ShowSelectedAttachment), ToolStripMenuItem)
                                        item.Tag = ai
                                        item.Name = ai.MenuName
                                    End Sub)
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Rewrites the value in the columns at index 12 or 13 with two decimals after each edit.
    ''' Example: "1234.5" becomes "1234.50"; text that does not parse leaves curValue at 0, so the
    ''' cell becomes "0.00".
    ''' </summary>
    Private Sub qgResults_CellValidated(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles qgRecords.CellValidated
        On Error Resume Next

        Dim sCellValue As String
        Dim curValue As Decimal = 0.00D
        Dim sNewValue As String
        If e.ColumnIndex = 12 OrElse e.ColumnIndex = 13 Then
            sCellValue = CStr(qgRecords.Item(e.ColumnIndex, e.RowIndex).Value)
            Decimal.TryParse(sCellValue, curValue)
            ' The "#0.00" pattern keeps at least one integer digit and adds no group separators,
            ' so 0.5 becomes "0.50".
            sNewValue = Format(curValue, "#0.00")
            qgRecords.SetCellValue(e.ColumnIndex, e.RowIndex, sNewValue)
        End If
    End Sub

    ''' <summary>
    ''' Saves the form layout and the grid's settings under the "EMMAINTGRID" key; errors are
    ''' ignored so a failed save does not stop the form from closing.
    ''' </summary>
    Private Sub frmEMInfo_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        On Error Resume Next

        SaveCustomSettings.SaveFormSettings(Me, "frmEMInfo")
        SaveCustomSettings.SaveGridSettings(qgRecords, True, True, True, "EMMAINTGRID")
    End Sub

    ''' <summary>
    ''' Updates the PO part of the comma-separated lnkAttachments text after the PO quick view
    ''' reports a change: Y plus the received file count, or N when nothing is attached.
    ''' </summary>
    Private Sub QuickViewRecordsChangedPO(ByVal booHasAttach As Boolean)
        Dim attStat As String = "N"
        Dim str() As String
        Dim lngCounter As Integer

        If booHasAttach Then
            attStat = "Y"
        End If
        str = Split(lnkAttachments.Text, ",")
        For lngCounter = 0 To str.Length - 1
            If str(lngCounter).Contains("PO:") Then
                ' InStr is 1-based, so adding 3 keeps the text through "PO:" plus one more
                ' character. Example: for " PO: N", InStr gives 2, the prefix is " PO: ", and the
                ' result is " PO: Y (3)" when three files were received.
                Dim prevText As String = str(lngCounter).Substring(0, InStr(str(lngCounter), "PO:") + 3)
                If booHasAttach Then
                    str(lngCounter) = prevText & attStat & " (" & CStr(_VFQ_PO.FileReceivedCount) & ")"
                Else
                    str(lngCounter) = prevText & attStat
                End If

                Exit For
            End If
        Next
        ' If no segment contains "PO:", the text is joined back unchanged.
        lnkAttachments.Text = Join(str, ",")
    End Sub

    ''' <summary>
    ''' Same update as the PO handler, for the "PM:" segment and the PM quick view's file count.
    ''' </summary>
    Private Sub QuickViewRecordsChangedPM(ByVal booHasAttach As Boolean)
        Dim attStat As String = "N"
        Dim str() As String
        Dim lngCounter As Integer

        If booHasAttach Then
            attStat = "Y"
        End If
        str = Split(lnkAttachments.Text, ",")
        For lngCounter = 0 To str.Length - 1
            If str(lngCounter).Contains("PM:") Then
                ' As with "PO:", InStr plus 3 keeps "PM:" and the one character after it.
                Dim prevText As String = str(lngCounter).Substring(0, InStr(str(lngCounter), "PM:") + 3)
                If booHasAttach Then
                    str(lngCounter) = prevText & attStat & " (" & CStr(_VFQ_PM.FileReceivedCount) & ")"
                Else
                    str(lngCounter) = prevText & attStat
                End If
                Exit For
            End If
        Next
        lnkAttachments.Text = Join(str, ",")
    End Sub

    ''' <summary>
    ''' Same update as the PO handler, for the "REQ:" segment and the REQ quick view's file count.
    ''' </summary>
    Private Sub QuickViewRecordsChangedREQ(ByVal booHasAttach As Boolean)
        Dim attStat As String = "N"
        Dim str() As String
        Dim lngCounter As Integer

        If booHasAttach Then
            attStat = "Y"
        End If
        str = Split(lnkAttachments.Text, ",")
        For lngCounter = 0 To str.Length - 1
            If str(lngCounter).Contains("REQ:") Then
                ' The marker is four characters long here, so the offset is 4, which keeps "REQ:"
                ' and the one character after it.
                Dim prevText As String = str(lngCounter).Substring(0, InStr(str(lngCounter), "REQ:") + 4)
                If booHasAttach Then
                    str(lngCounter) = prevText & attStat & " (" & CStr(_VFQ_REQ.FileReceivedCount) & ")"
                Else
                    str(lngCounter) = prevText & attStat
                End If
                Exit For
            End If
        Next
        lnkAttachments.Text = Join(str, ",")
    End Sub

    ''' <summary>
    ''' A row index below 0 means the column header was clicked, so only header clicks change the
    ''' sort; clicks on data cells are ignored here.
    ''' </summary>
    Private Sub qgRecords_CellClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles qgRecords.CellClick
        On Error Resume Next

        Dim cellRowIdx As Integer

        cellRowIdx = e.RowIndex

        ' NOTE: If the column header is clicked, process the sort order.
        If (cellRowIdx < 0) Then
            ApplySorting(e.ColumnIndex)
        End If
    End Sub

    Private Sub qgRecords_LostFocus(sender As Object, e As System.EventArgs) Handles qgRecords.LostFocus
        On Error Resume Next

    End Sub



    ''' <summary>
    ''' The type check is an exact match, so only editors of exactly this type get the DoNothing
    ''' date-error setting.
    ''' </summary>
    Private Sub qgRecords_EditingControlShowing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles qgRecords.EditingControlShowing
        On Error Resume Next

        If (e.Control.GetType() Is (GetType(TELTANORDateTimePicker2EditingControl))) Then
            Dim dtpe As TELTANORDateTimePicker2EditingControl = CType(e.Control, TELTANORDateTimePicker2EditingControl)
            dtpe.DateOnError = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateOnErrorSpecs.DoNothing

        ElseIf e.Control.GetType() Is GetType(TELTANORMoneyTextBoxEditingControl) Then
            ' Perhaps when editing the amount text of Paid or Encumb.
        End If


    End Sub


#Region "Header Hide/Unhide Columns"

    ''' <summary>
    ''' Showing or hiding the L column group also shows or hides the checkbox that toggles it.
    ''' </summary>
    Private Sub chkEnableL_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkEnableL.CheckedChanged
        On Error Resume Next

        Dim checkedState As Boolean = chkEnableL.Checked

        If (checkedState) Then
            ' chkHideColumnL is still hidden at this point, so its handler ignores this reset and
            ' does not change the columns a second time.
            chkHideColumnL.Checked = False ' Start out showing PO columns.
            ShowLColumns()
        Else
            HideLColumns()

        End If

        chkHideColumnL.Visible = checkedState
    End Sub

    Private Sub chkHideColumnL_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkHideColumnL.CheckedChanged
        On Error Resume Next

        ' Changes made while the checkbox is hidden, such as the reset in
        ' chkEnableL_CheckedChanged, are ignored.
        If Not chkHideColumnL.Visible Then Exit Sub

        If (chkHideColumnL.Checked) Then
            HideLColumns()
        Else
            ShowLColumns()
        End If

    End Sub

    ''' <summary>
    ''' Same as the L group, for the R columns and chkHideColumnR.
    ''' </summary>
    Private Sub chkEnableR_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkEnableR.CheckedChanged
        On Error Resume Next

        Dim checkedState As Boolean = chkEnableR.Checked

        If (checkedState) Then
            chkHideColumnR.Checked = False ' Start out showing PY columns.
            ShowRColumns()
        Else
            HideRColumns()
        End If

        chkHideColumnR.Visible = checkedState
    End Sub

    Private Sub chkHideColumnR_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkHideColumnR.CheckedChanged
        On Error Resume Next

        ' Ignores changes made while the checkbox is hidden, as chkEnableR_CheckedChanged resets
        ' it before showing it.
        If Not chkHideColumnR.Visible Then Exit Sub

        If (chkHideColumnR.Checked) Then
            HideRColumns()
        Else
            ShowRColumns()
        End If

    End Sub

#End Region ' Header Hide/Unhide Columns

#Region " Invoice Date Manager "
    ''' <summary>
    ''' The item indexes of the invoice date and description setting combos: "Allow Edits",
    ''' "Allow Edits - No Tabstop", "Use Invoice Date/Description".
    ''' </summary>
    Private Enum InvoiceDateManageVariants
        AllowDifferentDates = 0
        AllowDifferentDatesNoTabstop = 1
        SetToDefaultDate = 2
    End Enum

    ''' <summary>
    ''' Index 2 makes the L invoice date column read-only and applies the default date to every
    ''' record; index 0 or 1 keeps the column editable, with no further change here.
    ''' </summary>
    Private Sub cmbInvoiceDateGridSettingsL_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) _
        Handles cmbInvoiceDateGridSettingsL.SelectedIndexChanged
        On Error Resume Next

        ' ReadOnly is set before the early exit so that switching away from index 2 makes the
        ' column editable again.
        qgRecords.Columns.Item(colInvoiceDateL.Name).ReadOnly = (cmbInvoiceDateGridSettingsL.SelectedIndex = (CInt(InvoiceDateManageVariants.SetToDefaultDate)))

        If (cmbInvoiceDateGridSettingsL.SelectedIndex = (CInt(InvoiceDateManageVariants.AllowDifferentDates))) Then Exit Sub

        If (cmbInvoiceDateGridSettingsL.SelectedIndex = (CInt(InvoiceDateManageVariants.SetToDefaultDate))) Then _
            UpdateInvoiceDateLForAllRecords()

    End Sub

    Private Sub cmbInvoiceDateGridSettingsR_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) _
        Handles cmbInvoiceDateGridSettingsR.SelectedIndexChanged
        On Error Resume Next

        ' Same rules as the L combo, for the R invoice date column.
        qgRecords.Columns.Item(colInvoiceDateR.Name).ReadOnly = (cmbInvoiceDateGridSettingsR.SelectedIndex = (CInt(InvoiceDateManageVariants.SetToDefaultDate)))

        If (cmbInvoiceDateGridSettingsR.SelectedIndex = (CInt(InvoiceDateManageVariants.AllowDifferentDates))) Then Exit Sub

        If (cmbInvoiceDateGridSettingsR.SelectedIndex = (CInt(InvoiceDateManageVariants.SetToDefaultDate))) Then _
        UpdateInvoiceDateRForAllRecords()

    End Sub

    ''' <summary>
    ''' A new default date is applied to all records only while the L setting is at index 2;
    ''' otherwise each row keeps its own date.
    ''' </summary>
    Private Sub dtpInvoiceDateL_ValueChanged(sender As System.Object, e As System.EventArgs) _
        Handles dtpInvoiceDateL.ValueChanged
        On Error Resume Next

        If (cmbInvoiceDateGridSettingsL.SelectedIndex = (CInt(InvoiceDateManageVariants.SetToDefaultDate))) Then
            UpdateInvoiceDateLForAllRecords()
        End If
    End Sub

    ''' <summary>
    ''' Same as the L picker, for the R records.
    ''' </summary>
    Private Sub dtpInvoiceDateR_ValueChanged(sender As System.Object, e As System.EventArgs) _
        Handles dtpInvoiceDateR.ValueChanged
        On Error Resume Next

        If (cmbInvoiceDateGridSettingsR.SelectedIndex = (CInt(InvoiceDateManageVariants.SetToDefaultDate))) Then
            UpdateInvoiceDateRForAllRecords()
        End If
    End Sub

#End Region ' Invoice Date Manager

#Region " Invoice Description Manager "
    ''' <summary>
    ''' The description combos use the same index meanings as the date combos: index 2 makes the L
    ''' description column read-only and applies the default description to all records.
    ''' </summary>
    Private Sub cmbInvoiceDescGridSettingsL_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) _
        Handles cmbInvoiceDescGridSettingsL.SelectedIndexChanged
        On Error Resume Next

        ' ReadOnly is set before the early exit so leaving index 2 makes the column editable
        ' again.
        qgRecords.Columns.Item(colInvoiceDescL.Name).ReadOnly = (cmbInvoiceDescGridSettingsL.SelectedIndex = (CInt(InvoiceDateManageVariants.SetToDefaultDate)))

        If (cmbInvoiceDescGridSettingsL.SelectedIndex = (CInt(InvoiceDateManageVariants.AllowDifferentDates))) Then Exit Sub

        If (cmbInvoiceDescGridSettingsL.SelectedIndex = (CInt(InvoiceDateManageVariants.SetToDefaultDate))) Then _
            UpdateInvoiceDescLForAllRecords()

    End Sub

    Private Sub cmbInvoiceDescGridSettingsR_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) _
        Handles cmbInvoiceDescGridSettingsR.SelectedIndexChanged
        On Error Resume Next

        ' Same rules as the L combo, for the R description column.
        qgRecords.Columns.Item(colInvoiceDescR.Name).ReadOnly = (cmbInvoiceDescGridSettingsR.SelectedIndex = (CInt(InvoiceDateManageVariants.SetToDefaultDate)))

        If (cmbInvoiceDescGridSettingsR.SelectedIndex = (CInt(InvoiceDateManageVariants.AllowDifferentDates))) Then Exit Sub

        If (cmbInvoiceDescGridSettingsR.SelectedIndex = (CInt(InvoiceDateManageVariants.SetToDefaultDate))) Then _
            UpdateInvoiceDescRForAllRecords()

    End Sub

    ''' <summary>
    ''' Runs once the description box has passed validation, so the text is applied to all records
    ''' when focus leaves, not on each keystroke, and only at index 2.
    ''' </summary>
    Private Sub txtInvoiceDescriptionL_Validated(sender As Object, e As System.EventArgs) Handles txtInvoiceDescriptionL.Validated
        On Error Resume Next

        If (cmbInvoiceDescGridSettingsL.SelectedIndex = (CInt(InvoiceDateManageVariants.SetToDefaultDate))) Then
            UpdateInvoiceDescLForAllRecords()
        End If
    End Sub

    ''' <summary>
    ''' Same as the L box, for the R records.
    ''' </summary>
    Private Sub txtInvoiceDescriptionR_Validated(sender As Object, e As System.EventArgs) Handles txtInvoiceDescriptionR.Validated
        On Error Resume Next

        If (cmbInvoiceDescGridSettingsR.SelectedIndex = (CInt(InvoiceDateManageVariants.SetToDefaultDate))) Then
            UpdateInvoiceDescRForAllRecords()
        End If

    End Sub

#End Region


    ''' <summary>
    ''' Shows each batch progress message, then processes pending window messages so the status can
    ''' repaint before control returns to the sender.
    ''' </summary>
    Private Sub HandleNotifyBatchUpdateSent(ByVal sender As Object, ByVal msg As String)
        On Error Resume Next

        DisplayStatus(msg)
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' The toolbar button and the menu item both save through SaveData.
    ''' </summary>
    Private Sub tsbSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSave.Click, mnuSave.Click
        SaveData()
    End Sub

#End Region


End Class
