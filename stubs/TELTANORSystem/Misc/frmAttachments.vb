' Stand-in for outside code that can't be had: the framework's attachments form, a plain form that lists, adds,
' views and deletes the attachments of the program's documents through the stand-in server (AttachmentStore).
Imports System.IO
Imports TELTANORSystem.WCFServices

Namespace TELTANORSystem

    ''' <summary>The attachments of one or more documents; adding is allowed for the documents of the size list.</summary>
    Public Class frmAttachments
        Inherits Form

#Region "Fields"
        Private ReadOnly _userName As String
        Private ReadOnly _diNo As Integer
        Private ReadOnly _yrNo As Integer
        Private ReadOnly _docs As List(Of ModGlobal.AttachmemtParms)
        Private ReadOnly _appId As String
        Private ReadOnly _superUser As Boolean
        Private ReadOnly _allowChanges As Boolean
        Private ReadOnly _sizes As List(Of ModGlobal.AttachmemtParms)
        Private ReadOnly _cboDocument As New ComboBox With {.Dock = DockStyle.Top, .DropDownStyle = ComboBoxStyle.DropDownList, .Name = "cboDocument"}
        Private ReadOnly _grid As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False,
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .MultiSelect = False, .RowHeadersVisible = False, .Name = "grdAttachments",
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells}
        Private ReadOnly _btnAdd As New Button With {.Text = "&Add...", .Dock = DockStyle.Left, .Name = "btnAdd"}
        Private ReadOnly _btnView As New Button With {.Text = "&View", .Dock = DockStyle.Left, .Name = "btnView"}
        Private ReadOnly _btnDelete As New Button With {.Text = "&Delete", .Dock = DockStyle.Left, .Name = "btnDelete"}
        Private ReadOnly _btnClose As New Button With {.Text = "&Close", .Dock = DockStyle.Right, .Name = "btnClose", .DialogResult = DialogResult.Cancel}
        Private ReadOnly _status As New Label With {.Dock = DockStyle.Bottom, .Height = 20, .Name = "lblStatus"}
#End Region

        ''' <summary>
        ''' <paramref name="docs"/> are the documents whose attachments are shown; <paramref name="sizes"/> the documents a
        ''' file may be added to, each with its size limit. <paramref name="superUser"/> may delete any attachment, others
        ''' only their own; <paramref name="allowChanges"/> False makes the form view-only.
        ''' </summary>
        Public Sub New(ByVal userName As String, ByVal diNo As Integer, ByVal diName As String, ByVal yrNo As Integer,
                       ByVal docs As List(Of ModGlobal.AttachmemtParms), ByVal appId As String, ByVal superUser As Boolean,
                       Optional ByVal allowChanges As Boolean = True, Optional ByVal sizes As List(Of ModGlobal.AttachmemtParms) = Nothing)
            _userName = If(userName, "").Trim : _diNo = diNo : _yrNo = yrNo : _appId = appId
            _docs = If(docs, New List(Of ModGlobal.AttachmemtParms)) : _superUser = superUser : _allowChanges = allowChanges
            _sizes = If(sizes, New List(Of ModGlobal.AttachmemtParms))
            Text = "Attachments - " & diNo.ToString("00") & If(String.IsNullOrEmpty(diName), "", " " & diName.Trim) & " / " & yrNo.ToString("00")
            Size = New Size(720, 420)
            StartPosition = FormStartPosition.CenterParent
            Dim buttons As New Panel With {.Dock = DockStyle.Bottom, .Height = 30}
            buttons.Controls.AddRange(New Control() {_btnClose, _btnDelete, _btnView, _btnAdd})
            Controls.AddRange(New Control() {_grid, _cboDocument, buttons, _status})
            CancelButton = _btnClose
            For Each d As ModGlobal.AttachmemtParms In _docs
                _cboDocument.Items.Add(d.DocType.Trim & " " & d.DocRef.Trim)
            Next
            AddHandler _cboDocument.SelectedIndexChanged, Sub(s, e) RefreshList()
            AddHandler _grid.SelectionChanged, Sub(s, e) EnableButtons()
            AddHandler _grid.CellDoubleClick, Sub(s, e) If e.RowIndex >= 0 Then ViewCurrent()
            AddHandler _btnAdd.Click, Sub(s, e) AddFile()
            AddHandler _btnView.Click, Sub(s, e) ViewCurrent()
            AddHandler _btnDelete.Click, Sub(s, e) DeleteCurrent()
            If _cboDocument.Items.Count > 0 Then _cboDocument.SelectedIndex = 0 Else EnableButtons()
        End Sub

#Region "Private methods"
        Private ReadOnly Property CurrentDoc As ModGlobal.AttachmemtParms
            Get
                Return If(_cboDocument.SelectedIndex < 0, Nothing, _docs(_cboDocument.SelectedIndex))
            End Get
        End Property

        ''' <summary>The size entry of the current document (Nothing when files may not be added to it).</summary>
        Private Function SizeEntry() As ModGlobal.AttachmemtParms
            Dim d As ModGlobal.AttachmemtParms = CurrentDoc
            If d Is Nothing OrElse Not _allowChanges Then Return Nothing
            Return _sizes.FirstOrDefault(Function(x) String.Equals(x.DocType.Trim, d.DocType.Trim, StringComparison.OrdinalIgnoreCase) AndAlso x.DocRef.Trim = d.DocRef.Trim)
        End Function

        Private Sub RefreshList()
            Dim d As ModGlobal.AttachmemtParms = CurrentDoc
            _grid.DataSource = If(d Is Nothing, Nothing, AttachmentStore.ToTable(AttachmentStore.List(_diNo.ToString, _yrNo.ToString, d.DocType, d.DocRef)))
            _status.Text = If(d Is Nothing, "", _grid.Rows.Count & " attachment(s)")
            EnableButtons()
        End Sub

        Private Function CurrentRow() As DataRow
            If _grid.CurrentRow Is Nothing Then Return Nothing
            Return CType(_grid.CurrentRow.DataBoundItem, DataRowView).Row
        End Function

        Private Sub EnableButtons()
            Dim r As DataRow = CurrentRow()
            _btnAdd.Enabled = SizeEntry() IsNot Nothing
            _btnView.Enabled = r IsNot Nothing
            _btnDelete.Enabled = r IsNot Nothing AndAlso _allowChanges AndAlso (_superUser OrElse String.Equals(CStr(r("gUser")).Trim, _userName, StringComparison.OrdinalIgnoreCase))
        End Sub

        Private Sub AddFile()
            Dim limit As ModGlobal.AttachmemtParms = SizeEntry()
            If limit Is Nothing Then Exit Sub
            Using dlg As New OpenFileDialog With {.Title = "Add Attachment"}
                If dlg.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
                Dim kb As Long = (New FileInfo(dlg.FileName).Length + 1023) \ 1024
                If limit.DocSize > 0 AndAlso kb > limit.DocSize Then
                    MessageBox.Show(Me, "The file is " & kb & " KB; at most " & limit.DocSize & " KB may be attached.", Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
                Dim desc As String = InputBox("Description:", "Add Attachment", Path.GetFileNameWithoutExtension(dlg.FileName))
                AttachmentStore.Add(_diNo.ToString, _yrNo.ToString, _appId, CurrentDoc.DocType, CurrentDoc.DocRef, desc, dlg.FileName, _userName)
            End Using
            RefreshList()
        End Sub

        Private Sub ViewCurrent()
            Dim r As DataRow = CurrentRow()
            If r Is Nothing Then Exit Sub
            Try
                AttachmentStore.Display(CInt(r("gDocID")))
            Catch ex As Exception
                _status.Text = ex.Message
            End Try
        End Sub

        Private Sub DeleteCurrent()
            Dim r As DataRow = CurrentRow()
            If r Is Nothing OrElse Not _btnDelete.Enabled Then Exit Sub
            If MessageBox.Show(Me, "Delete attachment """ & CStr(r("gDescription")).Trim & """?", Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
            AttachmentStore.Delete(CInt(r("gDocID")))
            RefreshList()
        End Sub
#End Region

    End Class

End Namespace
