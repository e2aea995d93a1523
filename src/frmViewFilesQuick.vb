' Shows the attachments of one document in a read-only grid, opens the selected file, and for some
' document types lets the user upload or delete files. The caller calls GetAttachmentData first,
' which stores the document keys in the form's AttachmentProcessing instance and runs the lookup.
' Load then binds the grid to that instance's Table1. Refresh, upload and delete each re-run the
' lookup or remove a row, then raise RecordsChanged so the calling screen learns whether any
' attachment rows remain. EnableDisableFields decides which import and delete commands appear, and
' the PDF reader choice is saved on close and restored on load.
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.TELTANORNetBase
Imports QSSNETPOReqLookup

Public Class frmViewFilesQuick

    ''' <summary>
    ''' Created in Load, so it is Nothing until the form loads; the Mode setter relies on its Try to
    ''' absorb that case.
    ''' </summary>
    Dim _SSManager As TELTANORStatusStripManager
    ''' <summary>
    ''' Nothing in this class sets this to True, so the Mode setter always goes on to call
    ''' EnableDisableFields.
    ''' </summary>
    Private _InitialLoad As Boolean = False
    Private _Mode As DATA_FORM_MODE
    ''' <summary>
    ''' Raised by RefreshCallingScreen with True when at least one grid row has a non-blank DocType
    ''' cell, and False for an empty grid.
    ''' </summary>
    Public Event RecordsChanged(ByVal HasAttachment As Boolean)
    ''' <summary>
    ''' Each frmViewFilesQuick has its own AttachmentProcessing. The Key, DocumentType,
    ''' District and Year set by GetAttachmentData on an instance are what Load, RefreshData,
    ''' upload and the read-only properties of that same instance see.
    ''' </summary>
    Private _AttachmentProcessing As New AttachmentProcessing
    ''' <summary>
    ''' Chooses the import and delete rules in EnableDisableFields while the grid is empty, and is
    ''' passed to the upload form as the document type.
    ''' </summary>
    Friend _DocumentType As String
    Dim _DocumentNum As String = ""
    Dim _District As String = ""
    Dim _Year As String = ""
    Dim _TranHasFiles As Boolean = False
    Dim _TranFilesCount As Integer = 0

    Dim _ReqNum As String = ""
    Dim pReqNumber As String = ""

    ''' <summary>
    ''' Declared WithEvents but no handler for it appears in this class; PDF display goes through
    ''' AttachmentProcessing.DisplaySelectedFile, which only receives the checked state of the
    ''' reader menu.
    ''' </summary>
    Friend WithEvents pdfReader As New TELTANORSystem.QSSPDFReader


    ''' <summary>
    ''' Columns are built before any data is bound, because AutoGenerateColumns is off and the bound
    ''' dataset fields reach the grid only through these columns' DataPropertyName values.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Set the Form (Window) Icon
        Me.Icon = TELTANORGlobal.GetTELTANORIcon("icoGLAPPLICATION24")

        'at some point will probably have to limit menu and buttons based on _ViewOnly setting and maybe some of the other _USERSEC_ATTACH properties

        'Setup Icons on Menus
        SetupIcons()

        ' Format prev/next grid prior to adding data
        FormatMainGrid()

    End Sub

    ''' <summary>
    ''' Setting the mode refreshes the status strips and then reapplies the command rules, so
    ''' callers can switch modes after the form is shown.
    ''' </summary>
    Public Property Mode() As DATA_FORM_MODE
        Get
            Return _Mode
        End Get
        Set(ByVal value As DATA_FORM_MODE)
            _Mode = value

            'try to change the states of the statusstrip manager -in case you are in change mode and it is not the initial load (i.e. the mode had already been set once)
            Try
                ' Before Load runs, _SSManager is Nothing and this call throws; the Catch swallows
                ' that, and the same applies while the form is closing.
                _SSManager.SetUpStatusStrips(True, True, True, True, False, True, True, True, True, TELTANORStatusStripMode.Status, Me.Mode)
            Catch ex As Exception
                'Trap this, in case the form is closing and the status strip manager 
                'could have already been destroyed

            End Try

            If Not _InitialLoad Then
                'This disables the non-permitted statuses and enables the permitted statuses
                EnableDisableFields()
            End If

        End Set
    End Property

    ''' <summary>
    ''' Read from this instance's processor, so the result reflects this form's last lookup.
    ''' </summary>
    Public ReadOnly Property FileReceived() As Boolean
        Get
            Return _AttachmentProcessing.FileReceived
        End Get
    End Property

    ''' <summary>
    ''' Like the other read-only properties, this returns whatever the processor's last
    ''' CheckForAttachments left; RefreshData resets the TranHas/TranFiles pair before each lookup.
    ''' </summary>
    Public ReadOnly Property FileReceivedCount() As Integer
        Get
            Return _AttachmentProcessing.FileReceivedCount
        End Get
    End Property

    Public ReadOnly Property TranHasFiles() As Boolean
        Get
            Return _AttachmentProcessing.TranHasFiles
        End Get
    End Property

    Public ReadOnly Property TranFilesCount() As Integer
        Get
            Return _AttachmentProcessing.TranFilesCount
        End Get
    End Property

    Private Sub frmViewFilesQuick_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' Pairs with AddHandlersForTELTANORTextBoxKeyup in Load; failures are ignored so
            ' closing always completes.
            RemoveHandlersForTELTANORTextBoxKeyup(Me)
        Catch
            'do nothing in case this fails for some reason
        End Try
    End Sub
    ''' <summary>
    ''' Persists grid column widths and the PDF reader choice; the settings update is queued and
    ''' then written by UpdateSettings.
    ''' </summary>
    Private Sub frmViewFilesQuick_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Location and size are saved only for a normal window; a maximized or minimized form
        ' passes an empty size key, so only the column widths are kept.
        If Me.WindowState = FormWindowState.Normal Then
            'save column widths and form size in case user wants these saved
            Try
                SaveColumnWidthsLocSize(Me, grdMain, frmViewFilesQuickColumnWidths, frmViewFilesQuickLocSize)
            Catch ex As Exception
                'this always causes problems

            End Try
        Else
            Try
                SaveColumnWidthsLocSize(Me, grdMain, frmViewFilesQuickColumnWidths, "")
            Catch ex As Exception
                'this always causes problems

            End Try
        End If
        ' The setting is stored as "Y" for the non-classic reader and "N" for the classic one, and
        ' Load reads the same GENERAL/ViewFilesPDF entry back.
        Dim strUseQSSPDFReader As String = "N"

        If mnuQSSPDFReader.Checked = True Then
            strUseQSSPDFReader = "Y"
        End If

        QSSXDSProxy.AddSettingsUpdate("GENERAL", "ViewFilesPDF", strUseQSSPDFReader, "ViewFilesPDF", False)
        QSSXDSProxy.UpdateSettings()
    End Sub
    ''' <summary>
    ''' Runs after GetAttachmentData has normally filled the processor, so the grid binds to data
    ''' that is already loaded.
    ''' </summary>
    Private Sub frmViewFilesQuick_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'special menu options for correspondent application
        mnuImport.Visible = False
        mnuImport.Enabled = False
        tsbImport.Visible = False
        tsbImport.Enabled = False
        mnuDelete.Visible = False
        mnuDelete.Enabled = False
        tsbDelete.Visible = False
        tsbDelete.Enabled = False

        InitFormCaption()

        'Setup status strip
        _SSManager = New TELTANORStatusStripManager(Me)
        _SSManager.SetUpStatusStrips(True, True, True, True, False, True, True, True, True, TELTANORStatusStripMode.Status, Me.Mode)

        'Add save file location for grid for viewing files
        grdMain.FileSaveLocation = TELTANORPathDataQCCUser & "\temp\"

        'bind grid
        Me._AttachmentsBindingSource.DataSource = _AttachmentProcessing.Attachment_DataSet
        ' The processor's dataset must hold a table named Table1, whose columns match the
        ' g-prefixed DataPropertyName values set in FormatMainGrid.
        Me._AttachmentsBindingSource.DataMember = "Table1"
        grdMain.DataSource = Me._AttachmentsBindingSource
        'Make the grid read only
        grdMain.ReadOnly = True
        ' Called after binding, so RowCount reflects the loaded rows when choosing between the
        ' empty-grid and record-found rules.
        EnableDisableFields()
        ' The status text uses the processor's DocumentType and Key, so it describes the document
        ' from the last GetAttachmentData call; any failure here leaves the status blank.
        Try
            If _AttachmentProcessing.FileReceived Then
                DisplayStatus("Displaying data for " & _AttachmentProcessing.DocumentType & " " & _AttachmentProcessing.Key)
            Else
                DisplayStatus("No data to display for " & _AttachmentProcessing.DocumentType & " " & _AttachmentProcessing.Key)
            End If
        Catch ex As Exception

        End Try

        'setup column widths for grid
        SetupColumnsLocSize(Me, grdMain, frmViewFilesQuickColumnWidths, frmViewFilesQuickLocSize)

        ' If SettingValue throws, this stays "" and the classic reader is chosen. If the setting
        ' is missing, the default "Y" selects the non-classic reader.
        Dim strUseQSSPDFReader As String = ""

        Try

            strUseQSSPDFReader = QSSXDSProxy.SettingValue("GENERAL", "ViewFilesPDF", "Y")
        Catch ex As Exception

        End Try

        ' Only an exact "Y" selects the non-classic reader; any other stored value, such as "N" or
        ' "", falls through to the classic reader.
        If strUseQSSPDFReader = "Y" Then
            mnuQSSPDFReader.Checked = True
            mnuClassicPDFReader.Checked = False
        Else
            mnuQSSPDFReader.Checked = False
            mnuClassicPDFReader.Checked = True
        End If


        Try
            ' Paired with the removal in FormClosed, so the key-up handlers live exactly as long
            ' as the form is open.
            AddHandlersForTELTANORTextBoxKeyup(Me)
        Catch
            ' do nothing in case this fails
        End Try

    End Sub

    ''' <summary>
    ''' The two reader items act as a radio pair: checking one always unchecks the other, so exactly
    ''' one stays checked for the saved setting.
    ''' </summary>
    Private Sub mnuQSSPDFReader_Click(sender As Object, e As EventArgs) Handles mnuQSSPDFReader.Click
        Try
            mnuQSSPDFReader.Checked = True
            mnuClassicPDFReader.Checked = False
        Catch

        End Try
    End Sub

    Private Sub mnuClassicPDFReader_Click(sender As Object, e As EventArgs) Handles mnuClassicPDFReader.Click
        Try
            mnuQSSPDFReader.Checked = False
            mnuClassicPDFReader.Checked = True
        Catch

        End Try
    End Sub

    ''' <summary>
    ''' EnableMe(True) sits in Finally so the menu, toolbar and grid come back even if RefreshData
    ''' throws.
    ''' </summary>
    Private Sub mnuRefresh_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuRefresh.Click, tsbRefresh.Click

        Try
            'disable everything
            EnableMe(False)


            RefreshData()


        Catch

        Finally
            're-enable buttons & menus for this form
            EnableMe(True)
        End Try
    End Sub
    ''' <summary>
    ''' District and Year come from this form's processor, which GetAttachmentData always sets.
    ''' AttachmentAdded reloads the grid once the upload form reports a new file.
    ''' </summary>
    Private Sub tsmImport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuImport.Click, tsbImport.Click
        ' The upload form gets the district and year the processor holds, so it files the upload
        ' under the same document that GetAttachmentData looked up, with the "APY" app ID also
        ' used for lookups.
        Dim oUploadResults As frmViewFilesUploadQuick
        _District = _AttachmentProcessing.District
        _Year = _AttachmentProcessing.Year
        oUploadResults = New frmViewFilesUploadQuick(_District, _Year, "APY", _DocumentType, _DocumentNum)

        ' The handler is attached only while the modal dialog is open. It is removed in Finally
        ' before Dispose so the disposed dialog keeps no reference to this form.
        AddHandler oUploadResults.AttachmentAdded, AddressOf AttachmentAdded

        Try
            oUploadResults.ShowDialog(Me)
        Catch ex As Exception

        Finally
            RemoveHandler oUploadResults.AttachmentAdded, AddressOf AttachmentAdded
            oUploadResults.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Locks the form during the delete; DeleteSelectedFile shows its own messages and decides
    ''' whether the row leaves the grid.
    ''' </summary>
    Private Sub tsbDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuDelete.Click, tsbDelete.Click
        EnableMe(False)
        DeleteSelectedFile()
        EnableMe(True)

    End Sub
    Private Sub tsbPrintGrid_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuPrintGrid.Click, tsbPrintGrid.Click
        grdMain.OutputGrid()
    End Sub

    Private Sub tsbPrintForm_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuPrint.Click, tsbPrintForm.Click

        TELTANORFormPrinter.PrintForm(Me, True, True)

    End Sub
    Private Sub tsmClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbClose.Click, mnuClose.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Column indices follow the order FormatMainGrid adds columns: 11 is District, 1 is DocID and
    ''' 5 is FileType, taken from the current row.
    ''' </summary>
    Private Sub mnuDisplayFile_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuDisplayFile.Click, tsbDisplayFile.Click
        EnableMe(False)
        ' Passes the form handle for the viewer and the checked state of the non-classic reader,
        ' so the reader menu choice takes effect at once without being saved first.
        _AttachmentProcessing.DisplaySelectedFile(grdMain.GetCellValue(11, grdMain.GetCurrentRow).ToString, grdMain.GetCellValue(1, grdMain.GetCurrentRow).ToString, grdMain.GetCellValue(5, grdMain.GetCurrentRow).ToString, Me.Handle, mnuQSSPDFReader.Checked)
        EnableMe(True)
    End Sub
    Private Sub grdMain_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdMain.CellDoubleClick
        ' A RowIndex or ColumnIndex of -1 means a header cell was double-clicked, so nothing is
        ' opened.
        If e.RowIndex = -1 Then Exit Sub
        If e.ColumnIndex = -1 Then Exit Sub
        EnableMe(False)
        _AttachmentProcessing.DisplaySelectedFile(grdMain.GetCellValue(11, grdMain.GetCurrentRow).ToString, grdMain.GetCellValue(1, grdMain.GetCurrentRow).ToString, grdMain.GetCellValue(5, grdMain.GetCurrentRow).ToString, Me.Handle, mnuQSSPDFReader.Checked)
        EnableMe(True)
    End Sub
    ''' <summary>
    ''' Called by the upload form's AttachmentAdded event while its dialog is open; it reloads the
    ''' grid and raises RecordsChanged through RefreshData.
    ''' </summary>
    Private Sub AttachmentAdded()
        'handles the addition of a new file
        Try
            EnableMe(False)

            'refresh form
            RefreshData()

            'and tell the user what is going on
            DisplayStatus("File added")

        Catch

        Finally
            'And, we are done enable what needs to be enabled
            EnableMe(True)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the current row's file through the processor, then updates the grid, the command
    ''' state and the calling screen.
    ''' </summary>
    Private Sub DeleteSelectedFile()
        Try
            'if record is either a pm or po then it was created by attachment processing
            'therefore it cannot be deleted from here but only from the PO-Payment associated screen
            Select Case grdMain.GetCellValue(0, grdMain.GetCurrentRow).ToString
                Case "*PO", "*REQ"
                    ' Exit Sub inside the Try leaves the whole method, so no DocID is set and no
                    ' delete is attempted for these rows.
                    MsgBox("Traditional files can only be deleted from the Traditional Attachment screen under the options menu.", MsgBoxStyle.OkOnly, "Attachments")
                    Exit Sub
            End Select
        Catch

        End Try


        'set DocId to be the Value of Cell 1 (index 1)
        _AttachmentProcessing.DocID = grdMain.GetCellValue(1, grdMain.GetCurrentRow).ToString

        ' On success only the current row is removed, with no reload. For example, deleting one of
        ' three rows leaves two, and EnableDisableFields then recomputes the commands from the new
        ' current row or from the empty grid.
        If _AttachmentProcessing.DeleteFile = True Then
            grdMain.RemoveRow(grdMain.GetCurrentRow)
            EnableDisableFields()
            DisplayStatus("File Deleted")
        Else
            ' On failure the processor's DBError text is shown and the grid is left unchanged.
            MsgBox(_AttachmentProcessing.DBError, MsgBoxStyle.OkOnly, "View Attachments")
        End If

        'refresh calling screen
        RefreshCallingScreen()

    End Sub

    ''' <summary>
    ''' Re-runs the lookup for the key already stored by GetAttachmentData, then rebinds the grid,
    ''' notifies the caller and reapplies the command rules.
    ''' </summary>
    Private Sub RefreshData()

        Try

            ' The TranHas/TranFiles pair is cleared even when the lookup below is skipped, so a
            ' blank or "000000" key reports no files through the TranHasFiles and TranFilesCount
            ' properties.
            _AttachmentProcessing.TranHasFiles = False
            _AttachmentProcessing.TranFilesCount = 0


            ' A blank key or the key "000000" skips the lookup, but the grid is still rebound to
            ' whatever the dataset already holds.
            If _AttachmentProcessing.Key.Trim <> "" Then
                If _AttachmentProcessing.Key <> "000000" Then
                    With _AttachmentProcessing
                        'set key filters
#If DEBUG Then
                        Debug.Print(_AttachmentProcessing.District & " - " & _AttachmentProcessing.Year)
                        Debug.Print(_AttachmentProcessing.DocumentType & " - " & _AttachmentProcessing.Key)
                        Debug.Print(_AttachmentProcessing.FileType)
#End If
                        ' Uses the same "APY" app ID and empty file type as GetAttachmentData, so
                        ' a refresh repeats the original query. DocumentType is not reset here and
                        ' keeps its last value.
                        .AppID = "APY"
                        .FileType = ""

                        'see if there are any attachments attached to this WIP #
                        .FileReceived = False
                        .FileReceivedCount = 0
                        .CheckForAttachments()


                    End With
                End If

            End If
            'bind grid
            Me._AttachmentsBindingSource.DataSource = _AttachmentProcessing.Attachment_DataSet
            Me._AttachmentsBindingSource.DataMember = "Table1"
            grdMain.DataSource = Me._AttachmentsBindingSource
            grdMain.ReadOnly = True

            ' Notifies the caller before EnableDisableFields; any error anywhere in this method is
            ' swallowed, and the steps after it are skipped.
            RefreshCallingScreen()
            EnableDisableFields()
        Catch
            'we don't really care about the reason just
            'trap the error so everything can continue
        End Try

    End Sub
    ''' <summary>
    ''' Scans column 0, DocType, from the top and stops at the first non-blank cell. With rows "",
    ''' "", "PM" the result is True at the third row, and with zero rows the loop never runs and
    ''' False is raised.
    ''' </summary>
    Private Sub RefreshCallingScreen()
        'determine if data is present

        Try
            'raise event to inform calling screen whether attachments exist
            Dim intCounter As Integer
            Dim bHasAttach As Boolean = False
            ' If reading a cell throws partway through, the scan stops there, and whatever was
            ' found so far is still raised.
            Try
                For intCounter = 0 To grdMain.RowCount - 1
                    If grdMain.GetCellValue(0, intCounter).ToString.Trim <> "" Then
                        bHasAttach = True
                        Exit For
                    End If
                Next
            Catch ex As Exception
                'do nothing
            End Try
            RaiseEvent RecordsChanged(bHasAttach)
        Catch

        End Try
    End Sub

    ''' <summary>
    ''' The order of Columns.Add fixes the indices used elsewhere: 0 DocType, 1 DocID, 5 FileType,
    ''' 11 District; inserting or reordering columns would change which cells DisplaySelectedFile
    ''' and DeleteSelectedFile read.
    ''' </summary>
    Private Sub FormatMainGrid()
        'Add Columns to the main grid        
        With grdMain
            ' With auto-generation off, only these twelve columns appear, each mapped to a dataset
            ' field through its g-prefixed DataPropertyName.
            .AutoGenerateColumns = False
            .AutoTabInReadOnlyCell = True

            .GridFont = New Font("Courier New", 9, FontStyle.Regular, GraphicsUnit.Point, 0)
            .HeaderFont = New Font("Courier New", 9, FontStyle.Regular, GraphicsUnit.Point, 0)
            ' These editable settings are overridden after binding, when Load and RefreshData set
            ' ReadOnly to True.
            .Editable = True
            .ReadOnly = False
            .AllowUserToOrderColumns = False

            .RowHeadersWidth = 25
            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing


            'DocType
            .Columns.Add("DocType", "DocType")
            .Columns("DocType").HeaderText = "Doc Type"
            .Columns("DocType").Width = 40
            .Columns("DocType").ReadOnly = True
            .Columns("DocType").Visible = True
            .Columns("DocType").SortMode = DataGridViewColumnSortMode.Automatic
            .Columns("DocType").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("DocType").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("DocType").DataPropertyName = "gDocType"
            'DocID
            .Columns.Add("DocID", "DocID")
            .Columns("DocID").HeaderText = "Doc ID"
            .Columns("DocID").Width = 90
            .Columns("DocID").ReadOnly = True
            .Columns("DocID").Visible = True
            .Columns("DocID").SortMode = DataGridViewColumnSortMode.Automatic
            .Columns("DocID").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("DocID").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("DocID").DataPropertyName = "gDocID"
            'DocDate
            .Columns.Add("DocDate", "DocDate")
            .Columns("DocDate").HeaderText = "Doc Date"
            .Columns("DocDate").Width = 80
            .Columns("DocDate").ReadOnly = True
            .Columns("DocDate").Visible = True
            .Columns("DocDate").SortMode = DataGridViewColumnSortMode.Automatic
            .Columns("DocDate").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("DocDate").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("DocDate").DataPropertyName = "gDocDate"
            'Key
            .Columns.Add("Key", "Key")
            .Columns("Key").HeaderText = "Key"
            .Columns("Key").Width = 150
            .Columns("Key").ReadOnly = True
            ' Key is bound but hidden; its DataPropertyName still has to match a dataset column
            ' for the binding to fill it.
            .Columns("Key").Visible = False
            .Columns("Key").SortMode = DataGridViewColumnSortMode.Automatic
            .Columns("Key").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("Key").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("Key").DataPropertyName = "gKey"
            'Description
            .Columns.Add("Description", "Description")
            .Columns("Description").HeaderText = "Description"
            .Columns("Description").Width = 150
            .Columns("Description").ReadOnly = True
            .Columns("Description").Visible = True
            .Columns("Description").SortMode = DataGridViewColumnSortMode.Automatic
            .Columns("Description").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("Description").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("Description").DataPropertyName = "gDescription"
            'FileType
            .Columns.Add("FileType", "FileType")
            .Columns("FileType").HeaderText = "Type"
            .Columns("FileType").Width = 40
            .Columns("FileType").ReadOnly = True
            .Columns("FileType").Visible = True
            .Columns("FileType").SortMode = DataGridViewColumnSortMode.Automatic
            .Columns("FileType").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("FileType").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("FileType").DataPropertyName = "gFileType"
            'UploadDate
            .Columns.Add("UploadDate", "UploadDate")
            .Columns("UploadDate").HeaderText = "Upload Date"
            .Columns("UploadDate").Width = 80
            .Columns("UploadDate").ReadOnly = True
            .Columns("UploadDate").Visible = True
            .Columns("UploadDate").SortMode = DataGridViewColumnSortMode.Automatic
            .Columns("UploadDate").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("UploadDate").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("UploadDate").DataPropertyName = "gUploadDate"
            'TimesViewed
            .Columns.Add("TimesViewed", "TimesViewed")
            .Columns("TimesViewed").HeaderText = "Times Viewed"
            .Columns("TimesViewed").Width = 55
            .Columns("TimesViewed").ReadOnly = True
            .Columns("TimesViewed").Visible = True
            .Columns("TimesViewed").SortMode = DataGridViewColumnSortMode.Automatic
            .Columns("TimesViewed").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("TimesViewed").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("TimesViewed").DataPropertyName = "gTimesViewed"
            'LastUser
            .Columns.Add("LastUser", "LastUser")
            .Columns("LastUser").HeaderText = "Last User"
            .Columns("LastUser").Width = 100
            .Columns("LastUser").ReadOnly = True
            .Columns("LastUser").Visible = True
            .Columns("LastUser").SortMode = DataGridViewColumnSortMode.Automatic
            .Columns("LastUser").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("LastUser").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("LastUser").DataPropertyName = "gLastUser"
            'LastUserDate
            .Columns.Add("LastUserDate", "LastUserDate")
            .Columns("LastUserDate").HeaderText = "Last Date"
            .Columns("LastUserDate").Width = 80
            .Columns("LastUserDate").ReadOnly = True
            .Columns("LastUserDate").Visible = True
            .Columns("LastUserDate").SortMode = DataGridViewColumnSortMode.Automatic
            .Columns("LastUserDate").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("LastUserDate").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("LastUserDate").DataPropertyName = "gLastUserDate"
            'LastUserTime
            .Columns.Add("LastUserTime", "LastUserTime")
            .Columns("LastUserTime").HeaderText = "Last Time"
            .Columns("LastUserTime").Width = 50
            .Columns("LastUserTime").ReadOnly = True
            .Columns("LastUserTime").Visible = True
            .Columns("LastUserTime").SortMode = DataGridViewColumnSortMode.Automatic
            .Columns("LastUserTime").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("LastUserTime").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("LastUserTime").DataPropertyName = "gLastUserTime"
            'District
            .Columns.Add("District", "District")
            .Columns("District").HeaderText = "Dist"
            .Columns("District").Width = 40
            .Columns("District").ReadOnly = True
            .Columns("District").Visible = True
            .Columns("District").SortMode = DataGridViewColumnSortMode.Automatic
            .Columns("District").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("District").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("District").DataPropertyName = "gDistrict"


        End With

    End Sub

    ''' <summary>
    ''' Writes through the status strip manager's shared setStatusMessage using this form, not the
    ''' _SSManager instance.
    ''' </summary>
    Private Sub DisplayStatus(ByVal msg As String)
        ' alerts the user
        TELTANORStatusStripManager.setStatusMessage(Me, msg)
    End Sub

    ''' <summary>
    ''' Sets the display, import and delete commands from the grid contents and the user's
    ''' attachment permission; it runs after every bind, delete and mode change.
    ''' </summary>
    Private Sub EnableDisableFields()

        ' Display needs at least one row, because it reads cells from the current row.
        If grdMain.RowCount < 1 Then
            mnuDisplayFile.Enabled = False
            tsbDisplayFile.Enabled = False

        Else
            mnuDisplayFile.Enabled = True
            tsbDisplayFile.Enabled = True
        End If

        ' create ability to "attach files"
        Try


            ' With no rows, the decision rests on the form's _DocumentType; with rows it rests on
            ' the current row's DocType cell. Types outside PO, PM, RQ and REQ match no Case and
            ' leave the commands as they were.
            If grdMain.RowCount < 1 Then
                Select Case _DocumentType
                    Case "PO"
                        mnuImport.Visible = False
                        tsbImport.Visible = False
                        mnuDelete.Visible = False
                        tsbDelete.Visible = False
                        mnuImport.Enabled = False
                        tsbImport.Enabled = False
                        mnuDelete.Enabled = False
                        tsbDelete.Enabled = False

                    Case "PM"
                        ' ViewOnly is checked against the PO payments document type; view-only
                        ' users get neither import nor delete.
                        If _USERSEC_ATTACH.ViewOnly(DocumentTypeAsValue(DocumentType.POPayments, False)) Then
                            mnuImport.Visible = False
                            tsbImport.Visible = False
                            mnuDelete.Visible = False
                            tsbDelete.Visible = False
                            mnuImport.Enabled = False
                            tsbImport.Enabled = False
                            mnuDelete.Enabled = False
                            tsbDelete.Enabled = False
                        Else
                            mnuImport.Visible = True
                            tsbImport.Visible = True
                            mnuDelete.Visible = True
                            tsbDelete.Visible = True
                            mnuImport.Enabled = True
                            tsbImport.Enabled = True
                            ' On an empty PM grid import is offered but delete stays disabled,
                            ' since there is no row to delete.
                            mnuDelete.Enabled = False
                            tsbDelete.Enabled = False
                        End If
                    Case "RQ", "REQ"
                        mnuImport.Visible = False
                        tsbImport.Visible = False
                        mnuDelete.Visible = False
                        tsbDelete.Visible = False
                        mnuImport.Enabled = False
                        tsbImport.Enabled = False
                        mnuDelete.Enabled = False
                        tsbDelete.Enabled = False

                End Select


            Else ' record found

                ' The cell is trimmed before matching. Only the current row is examined, so
                ' selecting a different row does not rerun this logic by itself.
                Select Case grdMain.GetCellValue(0, grdMain.GetCurrentRow).ToString.Trim

                    Case "PO"
                        mnuDelete.Visible = False
                        tsbDelete.Visible = False
                        mnuImport.Visible = False
                        tsbImport.Visible = False
                        mnuDelete.Enabled = False
                        tsbDelete.Enabled = False
                        mnuImport.Enabled = False
                        tsbImport.Enabled = False

                    Case "PM"
                        If _USERSEC_ATTACH.ViewOnly(DocumentTypeAsValue(DocumentType.POPayments, False)) Then
                            mnuDelete.Visible = False
                            tsbDelete.Visible = False
                            mnuImport.Visible = False
                            tsbImport.Visible = False
                            mnuDelete.Enabled = False
                            tsbDelete.Enabled = False
                            mnuImport.Enabled = False
                            tsbImport.Enabled = False
                        Else
                            mnuDelete.Visible = True
                            tsbDelete.Visible = True
                            mnuImport.Visible = True
                            tsbImport.Visible = True
                            mnuDelete.Enabled = True
                            tsbDelete.Enabled = True
                            mnuImport.Enabled = True
                            tsbImport.Enabled = True
                        End If
                    Case "RQ", "REQ"
                        mnuDelete.Visible = False
                        tsbDelete.Visible = False
                        mnuImport.Visible = False
                        tsbImport.Visible = False
                        mnuDelete.Enabled = False
                        tsbDelete.Enabled = False
                        mnuImport.Enabled = False
                        tsbImport.Enabled = False
                End Select
            End If
        Catch
            'do nothing

        End Try

    End Sub
    ''' <summary>
    ''' Pairs each menu item with its toolbar button and gives both the same icon.
    ''' </summary>
    Private Sub SetupIcons()
        'this code was generated using the Macro=>AutoSetupDefault
        'procedure the macro is in QSSDOCLib.QSSVBA.AllClasses
        SetupMenuAndButtonAuto(mnuPrint, tsbPrintForm, "icoPRINTSCREEN24")
        SetupMenuAndButtonAuto(mnuClose, tsbClose, "icoEXITS24")
        SetupMenuAndButtonAuto(mnuPrintGrid, tsbPrintGrid, "icoGRIDOUTPUT24")
        SetupMenuAndButtonAuto(mnuDisplayFile, tsbDisplayFile, "icoDOC24")
        SetupMenuAndButtonAuto(mnuDelete, tsbDelete, "icoDELETE24")
        SetupMenuAndButtonAuto(mnuImport, tsbImport, "icoQUICKADD24")
        SetupMenuAndButtonAuto(mnuRefresh, tsbRefresh, "icoREFRESH24")
    End Sub

    Private Sub InitFormCaption()
        Try
            ' If building the caption with the district name throws, for example when there is no
            ' current district record, the caption falls back to "NO NAME".
            CoreRoutines.SetupFormCaption(Me, "View Attachments", TELTANORClass.UserDiNo & " - " & CurrentDistRecord.Name, "TELTANOR/OASIS")
        Catch
            CoreRoutines.SetupFormCaption(Me, "View Attachments", TELTANORClass.UserDiNo & " - NO NAME", "TELTANOR/OASIS")
        End Try
    End Sub

    ''' <summary>
    ''' Disables the menu, toolbar and grid together so no second command can start while a display,
    ''' delete or refresh is running; callers must pair False with True.
    ''' </summary>
    Private Sub EnableMe(ByVal allow As Boolean)
        'disables whole form to prevent user from clicking on other items on the form
        ' while display function runs.  form is disabled/enabled before/after display 
        'is called
        Try
            mnuMain.Enabled = allow
            ToolStrip1.Enabled = allow
            grdMain.Enabled = allow

        Catch

        End Try
    End Sub
    ''' <summary>
    ''' Call this before the form is shown so Load's status message and bound grid reflect this
    ''' document. It writes straight into this form's processor. A blank key only posts "No data". A
    ''' key of "000000" skips the lookup and posts no status at all. In both cases the dataset keeps
    ''' whatever it held from the previous call.
    ''' </summary>
    Public Sub GetAttachmentData(pDocumentType As String, pDocumentNumber As String, pDistrict As String, pYear As String)
        'gets the attachemnts for the document

        'just display the pm part
        _DocumentType = pDocumentType
        _DocumentNum = pDocumentNumber
        _ReqNum = pReqNumber
        _District = pDistrict
        ' The year is passed through GetFullYear before it is stored, while the district is stored
        ' exactly as given.
        _Year = GetFullYear(pYear)
        _TranHasFiles = False
        _TranFilesCount = 0
        ' Set outside the Try, and before a blank or 000000 key skips the lookup, so the key, district
        ' and year are stored even if a later step throws.
        _AttachmentProcessing.Key = pDocumentNumber
        _AttachmentProcessing.District = pDistrict
        _AttachmentProcessing.Year = _Year
        Try
            ' Clears any earlier status first, so a "000000" key, which posts nothing later,
            ' leaves the status line empty.
            DisplayStatus("")
            _AttachmentProcessing.DocumentType = _DocumentType

            If _AttachmentProcessing.Key.Trim <> "" Then
                If _AttachmentProcessing.Key <> "000000" Then
                    With _AttachmentProcessing
                        'set key filters
#If DEBUG Then
                        Debug.Print(_AttachmentProcessing.District & " - " & _AttachmentProcessing.Year)
                        Debug.Print(_AttachmentProcessing.DocumentType & " - " & _AttachmentProcessing.Key)
                        Debug.Print(_AttachmentProcessing.FileType)
#End If
                        .AppID = "APY"
                        ' Set again to the same value as above so the With block holds the
                        ' complete filter for CheckForAttachments: app ID, document type, key,
                        ' district, year and an empty file type.
                        .DocumentType = pDocumentType
                        .FileType = ""

                        'see if there are any attachments attached to this WIP #
                        .FileReceived = False
                        .FileReceivedCount = 0
                        .CheckForAttachments()
                        ' FileReceived is read after the lookup; it was reset to False just
                        ' before, so True can only come from this call.
                        If _AttachmentProcessing.FileReceived = True Then
                            DisplayStatus("Displaying data for " & pDocumentType & " " & _AttachmentProcessing.Key)
                        Else
                            DisplayStatus("No data to display for " & pDocumentType & " " & _AttachmentProcessing.Key)
                        End If

                    End With
                End If

            Else
                ' A blank key skips the lookup entirely; the message then ends with the blank key.
                DisplayStatus("No data to display for " & pDocumentType & " " & _AttachmentProcessing.Key)
            End If

        Catch

        End Try

    End Sub

    ''' <summary>
    ''' Focus entering and leaving the grid is handed to shared grid routines, so it behaves like
    ''' the application's other grids.
    ''' </summary>
    Private Sub grdMain_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdMain.Enter
        TELTANORGridEnter(sender, e)
    End Sub

    Private Sub grdMain_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdMain.Leave
        TELTANORGridLeave(sender, e)
    End Sub
End Class
