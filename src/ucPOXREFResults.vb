' Shows PO account records in a grid bound to a list, sorts that list when a header cell is
' clicked, and opens notes or attachment tools for the grid's current row. The sort column and
' direction live in shared fields, so a parameterless ApplySorting call can reapply the last sort
' to newly bound data. A right-click on a cell first moves the current row, so row-based actions
' such as LaunchNotepad and LaunchAttachment read the clicked record. Column layout and widths are
' loaded on Load and saved on every change under the same settings key.
Imports TELTANORSystem.Common
Imports TELTANORSystem.GUI
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.WCFServices.Wrappers.MarshallerObjects
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.ConstantsAndStructures

Public Class ucPOXREFResults
    ''' <summary>
    ''' Shared by every instance of the control; GetDocTypeAccess reads its per-document access
    ''' flags.
    ''' </summary>
    Private Shared ReadOnly CurrentAttachmentInfo As New EndOfYearMassTransactionsManager.POAttachmentInfo()

    ''' <summary>
    ''' Captured in the constructor right after InitializeComponent, so UnHighlightLockedColumns can
    ''' restore the header colour the designer set.
    ''' </summary>
    Private ReadOnly DefaultHederBackColor As Color
    Dim _ATTCHPO As Boolean
    Dim _ATTCHPM As Boolean
    Dim _ATTCHRQ As Boolean
    Private WithEvents _VFQ_PO As New frmViewFilesQuick
    Private WithEvents _VFQ_PM As New frmViewFilesQuick
    Private WithEvents _VFQ_REQ As New frmViewFilesQuick
    Dim WithEvents _frmNotes As frmNotes
    Private dontUseAttachmentsCache As Boolean = False
    Private HeadersHighlighted As Boolean = False
    Private selectedHeaderIndex As Integer = -1

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        DefaultHederBackColor = qgResults.ColumnHeadersDefaultCellStyle.BackColor
        ' Only designer columns are shown, and ApplySorting looks up each column's type by its
        ' index in __columnDataTypes, so the column order must match that list.
        qgResults.AutoGenerateColumns = False
        LoadIcons()
    End Sub

    Public ReadOnly Property ResultsGrid As TELTANORGridNET
        Get
            Return qgResults
        End Get
    End Property

    Private Sub LoadIcons()
        On Error Resume Next
    End Sub

    ''' <summary>
    ''' Colours the headers of frozen columns; with On Error Resume Next, a failure on one column is
    ''' skipped and the loop goes on.
    ''' </summary>
    Private Sub HighlightLockedColumns()
        On Error Resume Next

        Dim columns = qgResults.Columns().Cast(Of DataGridViewColumn).ToList()
        columns.ForEach(Sub(c)
                            If c.Frozen() Then
                                c.HeaderCell.Style.BackColor = Color.SkyBlue
                            End If
                        End Sub)
    End Sub

    Private Sub UnHighlightLockedColumns()
        On Error Resume Next

        Dim columns = qgResults.Columns().Cast(Of DataGridViewColumn).ToList()
        For Each c In columns
                            If c.Frozen() Then
                                c.HeaderCell.Style.BackColor = DefaultHederBackColor
                            End If
        Next
    End Sub

    ''' <summary>
    ''' Picks the note code from the current row, e.g. PurchaseModification gives CodeType "PM" with
    ''' the PO number, Requisition gives "RQ" with ReqNo, and any other type gives "PO" with PONo.
    ''' </summary>
    Private Sub LaunchNotepad(ByVal docType As AttachmentDocType)
        Try
            Dim record As EndOfYearMassTransactionsManager.POAccountRecord = qgResults.CurrentRow.DataBoundItem
            Dim sPoNo As String = record.PONo
            Dim sReqNo As String = record.ReqNo
            Dim sPmNo As String = record.DiNo
            Dim sFyNo As String = record.FY

            Dim enteredCode As String = sPoNo
            Dim CodeType As String = "PO"

            If docType = AttachmentDocType.PurchaseModification Then
                CodeType = "PM"
            ElseIf docType = AttachmentDocType.Requisition Then
                CodeType = "RQ"
                enteredCode = sReqNo
            End If
            ' A blank code shows a message and returns before any notes form is created.
            If String.IsNullOrWhiteSpace(enteredCode) Then
                MessageBox.Show("No " & CodeType & " code selected", "Empty code", MessageBoxButtons.OK, MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1, "OK", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0)
                Exit Sub
            End If


            ' ViewOnly security opens the notes read-only; every other mode opens them for
            ' editing.
            If _USERSEC_GLNOTEPO.NoteMode = UserSecurityManager.Note_Mode.ViewOnly Then
                _frmNotes = New frmNotes(TELTANOREnumerations.DATA_FORM_MODE.View, CodeType, enteredCode, sFyNo, sPmNo)
            Else
                _frmNotes = New frmNotes(TELTANOREnumerations.DATA_FORM_MODE.Edit, CodeType, enteredCode, sFyNo, sPmNo)
            End If
            ' Dispose sits in Finally, so the form is released even if ShowDialog throws; that
            ' exception is swallowed.
            Try
                _frmNotes.ShowDialog(Me)
            Catch ex As Exception
            Finally
                _frmNotes.Dispose()
            End Try
            ' The notes check runs only when the note mode is Enabled, not for ViewOnly or any
            ' other mode.
            If _USERSEC_GLNOTEPO.NoteMode = UserSecurityManager.Note_Mode.Enabled Then
                CheckForNotes()
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub CheckForNotes()
    End Sub

    ''' <summary>
    ''' Click handler for menu items whose Tag holds an AttachmentItemInfo; a failed cast or display
    ''' error is swallowed.
    ''' </summary>
    Private Sub ShowSelectedAttachment(sender As Object, e As EventArgs)
        Try
            Dim attachmentData As EndOfYearMassTransactionsManager.AttachmentItemInfo = DirectCast(DirectCast(sender, ToolStripMenuItem).Tag, EndOfYearMassTransactionsManager.AttachmentItemInfo)
            AttachmentsManager.DisplayAttachment(attachmentData.Docype, attachmentData.Dist, attachmentData.FY, attachmentData.Id, attachmentData.AttachmentIdx)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Builds "type - description", e.g. "REQ - Office supplies"; the "*PO" and "*REQ" types become
    ''' fixed "Traditional" labels; a missing column yields an empty string.
    ''' </summary>
    Private Shared Function GetMenuText(ByVal dr As DataRow) As String
        Dim result As String = String.Empty
        Try
            result = dr("gDocType").ToString & " - " & dr("gDescription").ToString
            If dr("gDocType").ToString = "*PO" Then
                result = "PO - *Traditional*"
            End If
            If dr("gDocType").ToString = "*REQ" Then
                result = "REQ - *Traditional*"
            End If
        Catch ex As Exception
        End Try
        Return result
    End Function
    ''' <summary>
    ''' Example: Requisition with index 3 gives "mnuLoaded2Attach_REQ_3".
    ''' </summary>
    Private Shared Function GetMenuName(ByVal docType As AttachmentDocType, index As Integer) As String
        Return "mnuLoaded2Attach_" & GetDocTypeName(docType) & "_" & index.ToString()
    End Function

    Private Shared Function GetDocTypeName(ByVal docType As AttachmentDocType) As String
        ' Any unlisted document type falls back to the PO name.
        Select Case docType
            Case AttachmentDocType.PurchaseOrder
                Return "PO"
            Case AttachmentDocType.PurchaseModification
                Return "PM"
            Case AttachmentDocType.Requisition
                Return "REQ"
            Case Else
                Return "PO"
        End Select
    End Function

    ''' <summary>
    ''' Same fallback as GetDocTypeName: an unlisted type uses PO access.
    ''' </summary>
    Private Shared Function GetDocTypeAccess(ByVal docType As AttachmentDocType) As Boolean
        Select Case docType
            Case AttachmentDocType.PurchaseOrder
                Return CurrentAttachmentInfo.HasPOAccess
            Case AttachmentDocType.PurchaseModification
                Return CurrentAttachmentInfo.HasPMAccess
            Case AttachmentDocType.Requisition
                Return CurrentAttachmentInfo.HasREQAccess
            Case Else
                Return CurrentAttachmentInfo.HasPOAccess
        End Select
    End Function

    ''' <summary>
    ''' Passes the current row's DiNo, FY and PONo; errors, including having no current row, are
    ''' swallowed.
    ''' </summary>
    Private Sub LaunchAttachment(ByVal docType As AttachmentDocType)
        Try
            Dim record As EndOfYearMassTransactionsManager.POAccountRecord = qgResults.CurrentRow.DataBoundItem
            AttachmentsManager.LaunchAttachmentTool(docType, record.DiNo, record.FY, record.PONo)
        Catch ex As Exception
        End Try
    End Sub

#Region "Sorting"

    ''' <summary>
    ''' An index of -1 reapplies the stored sort; a header index either toggles the direction or
    ''' switches column. Example: stored column 2 descending, then clicking 2 sorts ascending, and
    ''' clicking 5 sorts column 5 descending.
    ''' </summary>
    Private Sub ApplySorting(ByVal columnIndex As Integer)
        ' Static flag kept across calls: it stays set while the grid's DataSource is reassigned,
        ' so any nested call during that returns at once.
        Static DoingSort As Boolean
        ' Nothing happens unless the grid is bound to a List(Of POAccountRecord).
        Dim currentDataSource = TryCast(qgResults.DataSource, List(Of EndOfYearMassTransactionsManager.POAccountRecord))
        If currentDataSource IsNot Nothing AndAlso Not DoingSort Then
            Dim colName As String = qgResults.Columns(__emSearchSortColumnIndex).DataPropertyName
            Dim colType As Type = EndOfYearMassTransactionsManager.__columnDataTypes.ElementAt(__emSearchSortColumnIndex)
            Dim sortDescending As Boolean = __emSearchSortDescending
            If columnIndex >= 0 Then
                colName = qgResults.Columns(columnIndex).DataPropertyName
                colType = EndOfYearMassTransactionsManager.__columnDataTypes.ElementAt(columnIndex)
                If __emSearchSortColumnIndex = columnIndex Then
                    sortDescending = Not sortDescending
                Else
                    __emSearchSortColumnIndex = columnIndex
                    sortDescending = True
                End If
                ' Stored in the shared field so the next click or parameterless call sees the new
                ' direction.
                __emSearchSortDescending = sortDescending
            End If
            If Not String.IsNullOrEmpty(colName) Then
                DoingSort = True
                Try
                    ' PONo sorts with LineNo2Digit as a Decimal second key, so lines of one PO
                    ' stay in line order.
                    If colName = "PONo" Then
                        currentDataSource = EndOfYearMassTransactionsManager.POAccountRecordsViewModel.ApplySorting(currentDataSource, colName, "LineNo2Digit", colType, GetType(Decimal), sortDescending)
                    Else
                        currentDataSource = EndOfYearMassTransactionsManager.POAccountRecordsViewModel.ApplySorting(currentDataSource, colName, colType, sortDescending)
                    End If
                    ' Rebinding to the sorted list refreshes the grid; a sort error leaves the old
                    ' binding in place.
                    qgResults.DataSource = currentDataSource
                Catch ex As Exception
                Finally
                    DoingSort = False
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reapplies the saved column and direction, e.g. after new results are bound.
    ''' </summary>
    Public Sub ApplySorting()
        ApplySorting(-1)
    End Sub

#End Region

    ''' <summary>
    ''' With On Error Resume Next, a failing step is skipped and the rest still run.
    ''' </summary>
    Private Sub ucEndOfYearTransactionsResults_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        On Error Resume Next

        qgResults.GlobalGLDSYSDistrict = objDistrict


        ' Column 3's header shows the current district's account title, unwrapped.
        qgResults.Columns(3).HeaderText = CurrentDistRecord.AcctTitle.Trim
        qgResults.Columns(3).HeaderCell.Style.WrapMode = DataGridViewTriState.False
        qgResults.Columns(3).DefaultCellStyle.WrapMode = DataGridViewTriState.False

        ' Loads layout under "PRSEARCHGRID", the key the two handlers below save to.
        SaveCustomSettings.LoadGridSettings(qgResults, True, True, False, "PRSEARCHGRID")
    End Sub

    ''' <summary>
    ''' Saves after every column reorder.
    ''' </summary>
    Private Sub qgResults_ColumnDisplayIndexChanged(sender As Object, e As DataGridViewColumnEventArgs) Handles qgResults.ColumnDisplayIndexChanged
        SaveCustomSettings.SaveGridSettings(qgResults, True, True, False, "PRSEARCHGRID")
    End Sub
    Private Sub qgResults_ColumnWidthChanged(sender As Object, e As DataGridViewColumnEventArgs) Handles qgResults.ColumnWidthChanged
        SaveCustomSettings.SaveGridSettings(qgResults, True, True, False, "PRSEARCHGRID")
    End Sub

    ''' <summary>
    ''' Right-clicking a cell moves the current row first; header hits and negative row indexes are
    ''' ignored.
    ''' </summary>
    Private Sub qgResults_MouseDown(sender As Object, e As MouseEventArgs) Handles qgResults.MouseDown
        If e.Button = MouseButtons.Right Then
            ' Get the current cell location from the hit test.
            Dim ht As Windows.Forms.DataGridView.HitTestInfo = qgResults.HitTest(e.X, e.Y)
            If ht.Type = DataGridViewHitTestType.Cell Then
                If ht.RowIndex >= 0 Then
                    Try
                        qgResults.GoToRow(ht.RowIndex)
                    Catch ex As Exception
                    End Try
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Header cells have negative row indexes, so only a header click sorts by its column.
    ''' </summary>
    Private Sub qgRecords_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles qgResults.CellClick
        On Error Resume Next
        'If the cell clicked is on the header row, then we are going to sort on that column.
        If e.RowIndex < 0 Then
            ApplySorting(e.ColumnIndex)
        End If
    End Sub

End Class
