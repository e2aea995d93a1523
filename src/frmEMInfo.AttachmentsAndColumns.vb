' Sets up the records grid, its menus and its status strip, then acts on the grid's current row:
' it opens attachments or notes for the row's purchase order, requisition, distribution and fiscal
' year, and builds the attachment menu entries. It also freezes, highlights, hides and shows grid
' columns. The constructor must run InitializeComponent before touching any control. The
' column-lock methods keep __emMaintFrozenColumnHeaderIndex in step with the frozen column. They
' read HeadersHighlighted under SyncLock Me to decide whether to call csmShowLockedColumns_Click.
' LColumns and RColumns are column groups that are shown or hidden together and can never be
' hidden one by one.
Imports System.Threading
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.WCFServices.Wrappers.MarshallerObjects

Partial Public Class frmEMInfo
    Inherits System.Windows.Forms.Form

    Dim _isDirty As Boolean = False
    Dim dontUseAttachmentsCache As Boolean = False
    Dim selectedColumnIndex As Integer = -1
    ''' <summary>
    ''' Read under SyncLock Me by the lock and unlock methods. When they see it set (or clear), they
    ''' call the show-locked-columns click handler.
    ''' </summary>
    Dim HeadersHighlighted As Boolean = False
    ''' <summary>
    ''' Both lists are filled in the constructor. IsColumnHidable refuses any column they contain,
    ''' and the Show/Hide L/R methods change Visible for the whole group at once.
    ''' </summary>
    Dim LColumns As New List(Of DataGridViewColumn)
    Dim RColumns As New List(Of DataGridViewColumn)

    ''' <summary>
    ''' One quick-view form for each attachment type, created with the form. WithEvents lets Handles
    ''' clauses bind to their events.
    ''' </summary>
    Private WithEvents _VFQ_PO As New frmViewFilesQuick
    Private WithEvents _VFQ_PM As New frmViewFilesQuick
    Private WithEvents _VFQ_REQ As New frmViewFilesQuick
    ''' <summary>
    ''' Starts True and is cleared only as the constructor's last step. Any code that checks it will
    ''' treat control changes made during setup, such as selecting the first date range type, as
    ''' needing no validation.
    ''' </summary>
    Dim _ignoreValidation As Boolean = True
    Private WithEvents _frmNotes As frmNotes


#Region " Methods of Initialisation "

    Sub New()

        ' Initializes generated designs
        InitializeComponent()
        ' Must follow InitializeComponent, because the menu items and buttons it assigns icons to
        ' are created there.
        SetupMenuIcons()

        ' Overrides the standard status strips managers help setup a standard status strip
        setUpStatusStrips()

        ' Sends grid binding and format errors to the shared handler instead of the grid's default
        ' error dialog.
        AddHandler CType(Me.qgRecords, DataGridView).DataError, AddressOf DataGridViewDataErrorEventHandler
        Me.qgRecords.AutoTabInReadOnlyCell = True

        ' Define behaviour of the grid that is known at design ime
        CType(Me.qgRecords, DataGridView).AutoGenerateColumns = False

        'Adjust account column header
        CType(Me.qgRecords, DataGridView).Columns(7).HeaderText = CurrentDistRecord.AcctTitle.Trim

        ' Columns are addressed by position, so these calls depend on the designer's column order.
        ' Column 7 gets its header from CurrentDistRecord.AcctTitle, and wrapping is turned off so
        ' that header and its cells stay on one line.
        CType(Me.qgRecords, DataGridView).Columns(7).HeaderCell.Style.WrapMode = DataGridViewTriState.False
        CType(Me.qgRecords, DataGridView).Columns(7).DefaultCellStyle.WrapMode = DataGridViewTriState.False
        ' Right-aligns the headers of column 0 and columns 8 through 13.
        CType(Me.qgRecords, DataGridView).Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        CType(Me.qgRecords, DataGridView).Columns(8).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        CType(Me.qgRecords, DataGridView).Columns(9).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        CType(Me.qgRecords, DataGridView).Columns(10).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        CType(Me.qgRecords, DataGridView).Columns(11).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        CType(Me.qgRecords, DataGridView).Columns(12).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        CType(Me.qgRecords, DataGridView).Columns(13).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight


        'Disable the default: display zero when empty
        Me.qgRecords.GlobalMoneyTextBox.DisplayZeroWhenEmpty = False

        'Disable $ sign
        Me.qgRecords.GlobalMoneyTextBox.DisplayDollarSign = False
        ' Money cells are edited with no thousands separators, exactly two decimals, and no
        ' negative values.
        Me.qgRecords.GlobalMoneyTextBox.DisplayCommas = False
        Me.qgRecords.GlobalMoneyTextBox.MoneyPrecision = 2
        Me.qgRecords.GlobalMoneyTextBox.AllowNegativeNumbers = False

        'Make sure all temporary files  downloaded
        'go to the correct "temp" directory
        Me.qgRecords.FileSaveLocation = TELTANORGlobal.TELTANORPathDataQCCUser & "\temp\"


        ' Both date pickers' text boxes share one TextChanged handler, so typing a date into
        ' either box takes the same path.
        AddHandler CType(Me.dtpDateFrom.DateTextBox, Control).TextChanged, AddressOf HandleDateTextChanged
        AddHandler CType(Me.dtpDateTo.DateTextBox, Control).TextChanged, AddressOf HandleDateTextChanged
        ' Fills the two column groups that are shown or hidden together.
        LColumns.AddRange({colLiability, colInvoiceDateL, colInvoiceDescL, colLiability})
        RColumns.AddRange({colRoll, colInvoiceDateR, colInvoiceDescR, colRoll})

        ' NotifyBatchSent is raised on the manager type itself, so this handler stays attached
        ' until it is removed.
        AddHandler EndOfYearMassTransactionsManager.NotifyBatchSent, AddressOf HandleNotifyBatchUpdateSent
        ' Setting the index can raise the combo's change events while _ignoreValidation is still
        ' True.
        CType(cmbDateRangeType, ComboBox).SelectedIndex = 0
        _ignoreValidation = False
    End Sub

    ''' <summary>
    ''' Menu items and toolbar buttons share the same icons. Only the toolbar tooltips show the
    ''' keyboard shortcuts.
    ''' </summary>
    Private Sub SetupMenuIcons()
        Icon = TELTANORGlobal.GetTELTANORIcon("icoGLAPPLICATION24")
        mnuSave.ToolTipText = "Save"
        mnuSave.Image = TELTANORGlobal.GetTELTANORIcon("icoDISJ24").ToBitmap
        mnuPrint.ToolTipText = "Print this Form"
        mnuPrint.Image = TELTANORGlobal.GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap
        mnuClose.ToolTipText = "Close this Form"
        mnuClose.Image = TELTANORGlobal.GetTELTANORIcon("icoEXITS24").ToBitmap
        mnuPrintGrid.ToolTipText = "Grid Output"
        mnuPrintGrid.Image = TELTANORGlobal.GetTELTANORIcon("icoGRIDOUTPUT24").ToBitmap
        mnuSaveAndReturn.ToolTipText = "Save and Return"
        mnuSaveAndReturn.Image = TELTANORGlobal.GetTELTANORIcon("icoRETURN24").ToBitmap
        tsbSave.ToolTipText = "Save [F9]"
        tsbSave.Image = TELTANORGlobal.GetTELTANORIcon("icoDISJ24").ToBitmap
        tsbClose.ToolTipText = "Close [F12]"
        tsbClose.Image = TELTANORGlobal.GetTELTANORIcon("icoEXITS24").ToBitmap
        tsbPrintForm.ToolTipText = "Print this Form [F11]"
        tsbPrintForm.Image = TELTANORGlobal.GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap
        tsbPrintGrid.ToolTipText = "Grid Output [Shift + F11]"
        tsbPrintGrid.Image = TELTANORGlobal.GetTELTANORIcon("icoGRIDOUTPUT24").ToBitmap
        tsbSaveAndReturn.ToolTipText = "Save and Return [F2]"
        tsbSaveAndReturn.Image = TELTANORGlobal.GetTELTANORIcon("icoRETURN24").ToBitmap

        SetupMenuAndButtonAuto(tsmClearSelection, tsbClearSelection, "icoERASE24", Nothing, Nothing)

        'Popup Menus
        csmPOQuickView.Image = TELTANORGlobal.GetTELTANORIcon("icoWRITE24").ToBitmap
        ' Icons for the grid's right-click menu.
        csmNotepad.Image = TELTANORGlobal.GetTELTANORIcon("icoBOOK24").ToBitmap
        csmAttachments.Image = TELTANORGlobal.GetTELTANORIcon("icoFOLDER24").ToBitmap
        csmPaymentHistory.Image = TELTANORGlobal.GetTELTANORIcon("icoWHOLEPAGE24").ToBitmap
        csmShowLockedColumns.Image = TELTANORGlobal.GetTELTANORIcon("icoHELPME24").ToBitmap
        csmLockColumns.Image = TELTANORGlobal.GetTELTANORIcon("icoLOCK24").ToBitmap
        csmLockUnlockColumns.Image = TELTANORGlobal.GetTELTANORIcon("icoQSSBDE24").ToBitmap
    End Sub

    Private Sub setUpStatusStrips()
        ' The manager is created here, so _SSManager exists before DisplayStatus or anything else
        ' uses it. The strip starts in Searching mode with the form in Add_Mode.
        _SSManager = New TELTANORStatusStripManager(Me)
        _SSManager.SetUpStatusStrips(True, True, True, False, True, True, True, True, True, TELTANOREnumerations.TELTANORStatusStripMode.Searching, TELTANOREnumerations.DATA_FORM_MODE.Add_Mode)
    End Sub

    Private Sub DisplayStatus(msg As String)
        _SSManager.setStatusMessage(msg)
    End Sub

#End Region

    Private Sub LaunchAttachment(docType As AttachmentDocType)
        Try

            ' The current row's bound item must be a POAccountRecord. If there is no current row,
            ' or the item is of another type, the exception is swallowed and nothing opens.
            Dim mp = CType(CType(qgRecords, DataGridView).CurrentRow.DataBoundItem, EndOfYearMassTransactionsManager.POAccountRecord)
            AttachmentsManager.LaunchAttachmentTool(docType, mp.DiNo, mp.FY, mp.PONo)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ShowSelectedAttachment(sender As Object, e As EventArgs)
        Try
            Dim tag = CType(sender, ToolStripMenuItem).Tag
            ' A menu item with no Tag falls back to a default AttachmentItemInfo, which is still
            ' passed to DisplayAttachment.
            Dim ai = If(tag Is Nothing, New EndOfYearMassTransactionsManager.AttachmentItemInfo, CType(tag, EndOfYearMassTransactionsManager.AttachmentItemInfo))

            AttachmentsManager.DisplayAttachment(ai.Docype, ai.Dist, ai.FY, ai.Id, ai.AttachmentIdx)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Builds "type - description" from the row. For example, gDocType "INV" with gDescription
    ''' "Receipt" gives "INV - Receipt". The "*PO" and "*REQ" types are relabelled as traditional
    ''' entries. If a column is missing, the exception is swallowed and an empty string is returned.
    ''' </summary>
    Private Shared Function GetMenuText(dr As DataRow) As String
        Dim menuText As String = String.Empty
        Try
            menuText = dr("gDocType").ToString & " - " & dr("gDescription").ToString
            If dr("gDocType").ToString = "*PO" Then
                menuText = "PO - *Traditional*"
            End If
            If dr("gDocType").ToString = "*REQ" Then
                menuText = "REQ - *Traditional*"
            End If
        Catch ex As Exception

        End Try
        Return menuText
    End Function

    ''' <summary>
    ''' Makes menu names unique per type and position. For example, Requisition at index 3 gives
    ''' "mnuLoaded2Attach_REQ_3".
    ''' </summary>
    Private Shared Function GetMenuName(docType As AttachmentDocType, index As Integer) As String
        Return "mnuLoaded2Attach_" & GetDocTypeName(docType) & "_" & index.ToString
    End Function

    ''' <summary>
    ''' Any type other than the three listed is named "PO".
    ''' </summary>
    Private Shared Function GetDocTypeName(docType As AttachmentDocType) As String
        Dim result As String
        Select Case docType
            Case AttachmentDocType.Purchase_Order
                result = "PO"
            Case AttachmentDocType.Payment_Information
                result = "PM"
            Case AttachmentDocType.Requisition
                result = "REQ"
            Case Else
                result = "PO"
        End Select
        Return result
    End Function
    ''' <summary>
    ''' Reads the access flag for the type from CurrentAttachmentInfo. Unlisted types use the PO
    ''' flag, matching GetDocTypeName.
    ''' </summary>
    Private Shared Function GetDocTypeAccess(docType As AttachmentDocType) As Boolean
        Dim result As Boolean
        Select Case docType
            Case AttachmentDocType.Purchase_Order
                result = CurrentAttachmentInfo.HasPOAccess
            Case AttachmentDocType.Payment_Information
                result = CurrentAttachmentInfo.HasPMAccess
            Case AttachmentDocType.Requisition
                result = CurrentAttachmentInfo.HasREQAccess
            Case Else
                result = CurrentAttachmentInfo.HasPOAccess
        End Select
        Return result
    End Function

    ''' <summary>
    ''' One menu entry for a document type, counting its attachments. Requisitions are looked up by
    ''' the requisition number and every other type by the PO number. Choosing the entry shows the
    ''' attachment at colIndex.
    ''' </summary>
    Private Shared Function GetAttchmentItemForDoc(docType As AttachmentDocType, dist As String, po As String, req As String, fy As String, colIndex As Integer) As EndOfYearMassTransactionsManager.AttachmentItemInfo
        Dim docRef As String = If(docType = AttachmentDocType.Requisition, req, po)
        Dim count As Integer = AttachmentsManager.GetAttachmentsCount(docType, dist, fy, docRef)
        ' The label joins the type name and the count. For example, a purchase order with 2
        ' attachments reads "PO - 2 attachment(s)".
        Return New EndOfYearMassTransactionsManager.AttachmentItemInfo(dist, fy, docRef, colIndex, docType, GetMenuName(docType, colIndex),
                                                                       GetDocTypeName(docType) & " - " & count.ToString & " attachment(s)")
    End Function

    Private Sub LaunchNotepad(docType As AttachmentDocType)
        Try
            ' Any failure here, including having no current row, is swallowed, so the notes form
            ' simply does not appear.
            Dim mp = CType(CType(qgRecords, DataGridView).CurrentRow.DataBoundItem, EndOfYearMassTransactionsManager.POAccountRecord)
            Dim poNo As String = mp.PONo
            Dim reqNo As String = mp.ReqNo
            Dim diNo As String = mp.DiNo
            Dim fy As String = mp.FY
            ' Payment notes use the PO number with code "PM". Only requisitions switch to the
            ' requisition number, with code "RQ".
            Dim sCode As String = poNo
            Dim whichCode = "PO"
            If docType = AttachmentDocType.Payment_Information Then
                whichCode = "PM"
            ElseIf docType = AttachmentDocType.Requisition Then
                whichCode = "RQ" : sCode = reqNo
            End If
            ' A blank code stops the method with an error message before any notes form is
            ' created.
            If String.IsNullOrWhiteSpace(sCode) Then
                MessageBox.Show("No " & whichCode & " code selected", "Empty code", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, "OK", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0)
                Exit Sub
            End If

            ' View-only users get the notes form in Display_Mode. Every other note mode opens it
            ' in Update_Mode.
            If _USERSEC_GLNOTEPO.NoteMode = UserSecurityManager.Note_Mode.ViewOnly Then
                _frmNotes = New frmNotes(TELTANOREnumerations.DATA_FORM_MODE.Display_Mode, whichCode, sCode, fy, diNo)
            Else
                _frmNotes = New frmNotes(TELTANOREnumerations.DATA_FORM_MODE.Update_Mode, whichCode, sCode, fy, diNo)
            End If

            Try
                _frmNotes.ShowDialog(Me)
            Catch ex As Exception
            Finally
                ' The form is shown modally, so it is disposed here once closed, and also if
                ' ShowDialog throws.
                _frmNotes.Dispose()
            End Try
            ' CheckForNotes runs only when the note mode is Enabled, not for view-only or other
            ' modes.
            If _USERSEC_GLNOTEPO.NoteMode = UserSecurityManager.Note_Mode.Enabled Then CheckForNotes()
        Catch ex As Exception

        End Try

    End Sub

    Private Sub CheckForNotes()

    End Sub
    ''' <summary>
    ''' Colours the header of every frozen column SkyBlue. Errors are ignored, so a failure leaves
    ''' the headers unchanged.
    ''' </summary>
    Private Sub HighlightLockedColumns()
        On Error Resume Next
        CType(qgRecords, DataGridView).Columns.Cast(Of DataGridViewColumn).ToList.ForEach(Sub(c)
                                                                                              If c.Frozen Then _
                                                                                                  c.HeaderCell.Style.BackColor = Color.SkyBlue
                                                                                          End Sub)
    End Sub
    ''' <summary>
    ''' Puts frozen headers back to DefaultHederBackColor, undoing HighlightLockedColumns.
    ''' </summary>
    Private Sub UnHighlightLockedColumns()
        On Error Resume Next
        CType(qgRecords, DataGridView).Columns.Cast(Of DataGridViewColumn).ToList.ForEach(Sub(c)
                                                                                              If c.Frozen Then _
                                                                                                  c.HeaderCell.Style.BackColor = DefaultHederBackColor
                                                                                          End Sub)
    End Sub

    ''' <summary>
    ''' If headers are highlighted, the highlight handler is called first, before the freeze is
    ''' cleared. Columns are then unfrozen from last to first, and -1 is stored to mean no column is
    ''' locked.
    ''' </summary>
    Private Sub UnlockColumnHeaders()
        On Error Resume Next
        Dim highlighted As Boolean = False
        SyncLock Me
            highlighted = HeadersHighlighted
        End SyncLock
        If highlighted Then csmShowLockedColumns_Click(Me, EventArgs.Empty)

        CType(qgRecords, DataGridView).Columns.Cast(Of DataGridViewColumn).Reverse.ToList.ForEach(Sub(c) c.Frozen = False)
        __emMaintFrozenColumnHeaderIndex = -1
    End Sub

    ''' <summary>
    ''' A negative index is ignored. Any earlier lock is cleared first. In a DataGridView, freezing
    ''' one column also fixes every column displayed to its left. For example, locking column 3
    ''' keeps it and the columns before it in place while scrolling. The new index is recorded, and
    ''' the headers are highlighted if they are not already.
    ''' </summary>
    Friend Sub LockColumnHeaders(headerIdx As Integer)
        On Error Resume Next
        If headerIdx < 0 Then Exit Sub

        UnlockColumnHeaders()

        CType(qgRecords, DataGridView).Columns(headerIdx).Frozen = True
        __emMaintFrozenColumnHeaderIndex = headerIdx

        Dim highlighted As Boolean = False
        SyncLock Me
            highlighted = HeadersHighlighted
        End SyncLock
        If Not highlighted Then csmShowLockedColumns_Click(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Unlike the other column methods, this one has no error suppression, so an index past the
    ''' last column throws. With hideAllToRight, the cutoff is DisplayIndex, not collection index.
    ''' For example, a column displayed fifth hides every column displayed after it.
    ''' </summary>
    Friend Sub HideColumnHeaders(headerIdx As Integer, Optional hideAllToRight As Boolean = False)
        If headerIdx < 0 Then Exit Sub

        Dim lvalue As Integer

        Dim column = CType(qgRecords, DataGridView).Columns(headerIdx)
        column.Visible = False

        If hideAllToRight Then
            lvalue = column.DisplayIndex
            Try
                CType(qgRecords, DataGridView).Columns.Cast(Of DataGridViewColumn).Where(Function(dgvc) dgvc.DisplayIndex > lvalue).ToList.ForEach(Sub(c) If c.Visible Then c.Visible = False)
            Catch ex As Exception

            End Try

        End If
    End Sub
    ''' <summary>
    ''' Negative indexes, and columns in either LColumns or RColumns, are not hidable.
    ''' </summary>
    Private Function IsColumnHidable(headerIdx As Integer) As Boolean
        On Error Resume Next
        If headerIdx < 0 Then Return False

        Dim column = CType(qgRecords, DataGridView).Columns(headerIdx)
        Return Not LColumns.Contains(column) AndAlso Not RColumns.Contains(column)

    End Function

    ''' <summary>
    ''' The wait runs on a pool thread. The continuation uses the synchronization context captured
    ''' at call time, so this must be called on the UI thread to change the headers safely.
    ''' </summary>
    Private Sub WaitAndUnHighlightLockedColumns(milliSeconds As Integer)
        Dim t = New Task(Sub() Thread.Sleep(milliSeconds))
        t.Start()
        t.ContinueWith(Sub() UnHighlightLockedColumns, TaskScheduler.FromCurrentSynchronizationContext())
    End Sub
    ''' <summary>
    ''' Makes every column in the group visible. Errors are ignored.
    ''' </summary>
    Private Sub ShowLColumns()
        On Error Resume Next
        LColumns.ForEach(Sub(c) c.Visible = True)
    End Sub

    Private Sub ShowRColumns()
        On Error Resume Next
        RColumns.ForEach(Sub(c) c.Visible = True)
    End Sub

    Private Sub HideLColumns()
        On Error Resume Next
        LColumns.ForEach(Sub(c) c.Visible = False)
    End Sub

    Private Sub HideRColumns()
        On Error Resume Next
        RColumns.ForEach(Sub(c) c.Visible = False)
    End Sub

    ''' <summary>
    ''' Returns an empty list if the query fails, because errors are ignored after the list is
    ''' created.
    ''' </summary>
    Private Function GetHiddenColumns() As List(Of DataGridViewColumn)
        Dim hiddenColumns As New List(Of DataGridViewColumn)
        On Error Resume Next
        hiddenColumns = CType(qgRecords, DataGridView).Columns.Cast(Of DataGridViewColumn)().Where(Function(dgvc) Not dgvc.Visible).ToList()

        Return hiddenColumns
    End Function
End Class
