' Lets a user filter stored attachments by district, year, application, document type, key, file
' type and upload-date range, list the matches in a grid, and open, delete or upload them.
' Searches, opens and deletes run through the shared _AttachmentProcessing object. The form also
' holds three Friend request routines that each turn a nested data class into a fixed-width
' request with ToString and send it through EntryPoint's socket proxy as command "14" with a
' distinct option. Each routine then pumps Application.DoEvents until its callback or
' HandleTimeout clears the Shared _IsViewFilesProcessing flag. Because the target object, error
' text and progress counters are Shared fields, only one request may be in flight at a time across
' all instances of this form.
Imports System.Windows.Forms
Imports TELTANORSystem
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.QSSNETBase.CoreRoutines
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.QSSSQLNET

Public Class frmViewFiles
    ''' <summary>
    ''' Set to True by RetrieveFile before it sends. ProcessRetrieveFile sends the first record of
    ''' the download to AddHeaderInformation and then clears this flag, so every later record, even
    ''' in later reply blocks, is treated as file content.
    ''' </summary>
    Private Shared FirstReturn As Boolean = False
    ''' <summary>
    ''' Created in frmViewFiles_Load; it stays Nothing until then, which is why the Mode setter
    ''' wraps its use in a Try.
    ''' </summary>
    Private _SSManager As TELTANORNetBase.TELTANORStatusStripManager
    ''' <summary>
    ''' When True, assigning Mode stores the value without recalculating which menu items and
    ''' buttons are enabled.
    ''' </summary>
    Private _InitialLoad As Boolean = False
    Private _Mode As ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE
    ''' <summary>
    ''' Reassigned from EntryPoint._MySocketProxy at the start of every request, so all three
    ''' request routines drive the same proxy object.
    ''' </summary>
    Private Shared mySocket As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy
    ''' <summary>
    ''' Number of records received so far in the current download, including the header record; it
    ''' is reset to 0 before each RetrieveFile send and feeds PercentComplete.
    ''' </summary>
    Private Shared numOfReturns As Integer
    ''' <summary>
    ''' Last percentage pushed to the progress form, so the form is redrawn only when the rounded
    ''' percentage actually changes.
    ''' </summary>
    Private Shared prevPercent As Integer
    ''' <summary>
    ''' Target of the search callback, since the callback signature carries no reference to the
    ''' caller's data.
    ''' </summary>
    Private Shared holdAttachmentData As frmViewFiles.AttachmentLookupData
    ''' <summary>
    ''' Target of the download callback, which adds the header and the file chunks to it.
    ''' </summary>
    Private Shared holdRetreiveData As frmViewFiles.RetrieveFileData
    ''' <summary>
    ''' Progress window shown during a download; RetrieveFile replaces it with a fresh instance on
    ''' every call.
    ''' </summary>
    Private _frmViewFilesProgress As New frmViewFilesProgress
    ''' <summary>
    ''' Win32 ShellExecuteA import; the Ansi modifier marshals every string argument as ANSI text,
    ''' and nShowCmd takes a Win32 show-window value.
    ''' </summary>
    Public Declare Ansi Function ShellExecuteA Lib "shell32.dll" (ByVal hWnd As IntPtr, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Integer) As IntPtr
    ''' <summary>
    ''' Error text from the last request: the server's reply text for a failure status, or the
    ''' timeout message set in HandleTimeout. Each request clears it before sending.
    ''' </summary>
    Private Shared holdDBError As String = ""
    ''' <summary>
    ''' True once a request has failed or timed out. The callbacks set it back to False for each
    ''' data record they parse.
    ''' </summary>
    Private Shared hadDBError As Boolean = False
    ''' <summary>
    ''' Busy flag shared by all requests. A request waits until it is False, sets it to True, sends,
    ''' and then waits again until a callback or HandleTimeout sets it back to False.
    ''' </summary>
    Private Shared _IsViewFilesProcessing As Boolean = False
    ''' <summary>
    ''' Shared, so the search criteria and the last result set persist across every instance of this
    ''' form.
    ''' </summary>
    Private Shared _AttachmentProcessing As New AttachmentProcessing

    ''' <summary>
    ''' InitializeComponent must run first, because the icon is assigned to the form the designer
    ''' code has just built.
    ''' </summary>
    Public Sub New()
        Me.InitializeComponent()

        ' ********************************************************************************
        '   Now set the icon for this screen.
        ' ********************************************************************************
        Me.Icon = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoGLAPPLICATION24")
    End Sub

    ''' <summary>
    ''' Setting the mode also refreshes the status strips and, unless _InitialLoad is set, the
    ''' enabled state of the display, delete and related commands.
    ''' </summary>
    Public Property Mode() As ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE
        Get
            Return _Mode
        End Get
        Set(ByVal value As ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE)
            _Mode = value
            Try
                ' Before Load runs, _SSManager is Nothing and this call throws; the error is
                ' swallowed and the stored mode is applied when Load builds the status strip.
                _SSManager.SetUpStatusStrips(True, True, True, True, False, True, True, True, True, ConstantsAndStructures.TELTANOREnumerations.TELTANORStatusStripMode.Edit, Mode)
            Catch ex As Exception
            End Try
            If Not _InitialLoad Then
                EnableDisableFields()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Undoes the keyup handlers added at the end of frmViewFiles_Load; errors during teardown are
    ''' ignored so closing cannot fail here.
    ''' </summary>
    Private Sub frmViewFiles_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        '
        ' ******************************************************************************
        '   Clean up ALL handles between this form and anything else.
        ' ******************************************************************************
        Try
            Call modGlobal.RemoveHandlersForTELTANORTextBoxKeyup(Me)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Runs before FormClosed, so settings are saved while the controls still exist.
    ''' </summary>
    Private Sub frmViewFiles_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        '
        ' ********************************************************************************
        '   Save the settings to persist from session to session.
        ' ********************************************************************************
        Call SaveSettings()
    End Sub


    ''' <summary>
    ''' The order matters: district records are fetched before LoadDropdowns builds the district
    ''' list from them, and the grid columns are built before any search binds data to the grid.
    ''' </summary>
    Private Sub frmViewFiles_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load

        '
        ' *******************************************************************************
        '   Do form specific properties and abilities.
        ' *******************************************************************************
        Call modViewFilesSupport._DistrictRecord.RetrieveRecordsFromServer()

        ' Icons are assigned to each menu item and toolbar button pair before the form is shown.
        Call SetupIcons()
        ' Columns must exist before the first search, because automatic column generation is
        ' turned off and binding then adds no columns.
        Call FormatMainGrid()
        Call setupFormCaption()

        ' *******************************************************************************
        '   Set up status strip...
        ' *******************************************************************************
        _SSManager = New TELTANORSystem.TELTANORNetBase.TELTANORStatusStripManager(Me)
        ' Uses whatever Mode was assigned before Load, because the Mode setter could not reach the
        ' manager earlier.
        _SSManager.SetUpStatusStrips(True, True, True, True, False, True, True, True, True, ConstantsAndStructures.TELTANOREnumerations.TELTANORStatusStripMode.Edit, Mode)

        ' LoadSettings runs before the dropdowns are filled, so any default selections
        ' LoadDropdowns makes win over it.
        Call LoadSettings()
        Call LoadDropdowns()
        ' Both date pickers start with no date chosen, so a search is not limited by upload date
        ' unless the user picks one.
        Call Me.dtpStart.ClearDate()
        Call Me.dtpEnd.ClearDate()

        ' The grid is empty at this point, so this turns off the display and delete commands until
        ' a search returns rows.
        Call EnableDisableFields()

        ' *******************************************************************************
        '   Establish the location of the temporary folder where the files will be stored.
        ' *******************************************************************************
        Me.grdMain.FileSaveLocation = TELTANORGlobal.TELTANORPathDataQCCUser & "\temp\"

        ' *******************************************************************************
        '   Set up the common key press (Alt+a, Alt+n, F9 and F10) abilities.
        ' *******************************************************************************
        Try
            ' Errors are ignored so that a failure to hook the shortcut keys does not stop the
            ' form from opening.
            Call modGlobal.AddHandlersForTELTANORTextBoxKeyup(Me)
        Catch
        End Try

    End Sub

    ''' <summary>
    ''' Opens the upload dialog modally; the grid is not re-searched afterwards, so new uploads
    ''' appear only after the next search.
    ''' </summary>
    Private Sub tsmImport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbImport.Click, mnuImport.Click
        Dim holdForm As frmViewFilesUpload = New frmViewFilesUpload
        Try
            ' Any exception raised while the dialog runs is swallowed.
            holdForm.ShowDialog(Me)
        Catch ex As Exception
        Finally
            ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here
            ' explicitly.
            holdForm.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The form is disabled for the length of the delete, so no other command can start while the
    ''' request's DoEvents loop is pumping messages.
    ''' </summary>
    Private Sub tsbDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbDelete.Click, mnuDelete.Click

        ' Turns off the menu, toolbar, criteria box and grid; EnableMe(True) afterwards turns them
        ' all back on.
        EnableMe(False)
        DeleteSelectedFile()
        EnableMe(True)
    End Sub

    Private Sub tsbPrintGrid_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPrintGrid.Click, tsbPrintGrid.Click
        Me.grdMain.OutputGrid()
    End Sub

    Private Sub tsbPrintForm_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbPrintForm.Click, mnuPrint.Click
        Call TELTANORFormPrinter.PrintForm(Me, True, True)
    End Sub

    Private Sub tsmClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuClose.Click, tsbClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The form is disabled during the search so the user cannot change criteria or start another
    ''' command while the request is waiting for the server.
    ''' </summary>
    Private Sub tsbSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbSearch.Click, mnuSearch.Click
        EnableMe(False)
        LoadSearch()
        EnableMe(True)
    End Sub

    ''' <summary>
    ''' Changing the application clears any results first, so rows found under another application
    ''' are never shown against the new one.
    ''' </summary>
    Private Sub cboAppID_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboAppID.SelectedIndexChanged
        Try
            Me.grdMain.DataSource = Nothing
            ' The document-type list depends on the application, so it is rebuilt from the newly
            ' selected AppID. The Try absorbs errors such as SelectedValue being Nothing while
            ' nothing is selected.
            Me.cboDocType.DataSource = modViewFilesSupport.BuildDataTableForDocType(Me.cboAppID.SelectedValue.ToString)
            Me.cboDocType.DisplayMember = "Description"
            Me.cboDocType.ValueMember = "Value"
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The column indices follow the column order built in FormatMainGrid: 10 is District, 0 is
    ''' DocID and 4 is FileType. If that order changes, these indices must change too.
    ''' </summary>
    Private Sub mnuDisplayFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDisplayFile.Click, tsbDisplayFile.Click
        EnableMe(False)
        _AttachmentProcessing.DisplaySelectedFile(Me.grdMain.GetCellValue(10, Me.grdMain.GetCurrentRow()).ToString, Me.grdMain.GetCellValue(0, Me.grdMain.GetCurrentRow()).ToString, Me.grdMain.GetCellValue(4, Me.grdMain.GetCurrentRow()).ToString, Me.Handle, True)
        EnableMe(True)
    End Sub

    ''' <summary>
    ''' Double-clicking does the same as the Display File command. It opens the file of the grid's
    ''' current row, not e.RowIndex.
    ''' </summary>
    Private Sub grdMain_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdMain.CellDoubleClick

        EnableMe(False)
        '  call the routine to display the file
        _AttachmentProcessing.DisplaySelectedFile(Me.grdMain.GetCellValue(10, Me.grdMain.GetCurrentRow()).ToString, Me.grdMain.GetCellValue(0, Me.grdMain.GetCurrentRow()).ToString, Me.grdMain.GetCellValue(4, Me.grdMain.GetCurrentRow()).ToString, Me.Handle, True)
        EnableMe(True)

    End Sub

#Region " Private routines "

    ''' <summary>
    ''' Each control is checked for Nothing and any error is swallowed, so this can be called during
    ''' load or teardown without failing.
    ''' </summary>
    Private Sub EnableMe(ByVal enable As Boolean)
        Try
            If Me.mnuMain IsNot Nothing Then
                Me.mnuMain.Enabled = enable
            End If
            If Me.ToolStrip1 IsNot Nothing Then
                Me.ToolStrip1.Enabled = enable
            End If
            If Me.GroupBox1 IsNot Nothing Then
                Me.GroupBox1.Enabled = enable
            End If
            If Me.grdMain IsNot Nothing Then
                Me.grdMain.Enabled = enable
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the current row's document through _AttachmentProcessing. On success the row is
    ''' removed from the grid in place instead of searching again. On failure the error text from
    ''' _AttachmentProcessing is shown in a message box.
    ''' </summary>
    Private Sub DeleteSelectedFile()
        ' *****************************************************************************************
        '   Delete the selected file.
        ' *****************************************************************************************
        _AttachmentProcessing.DocID = Me.grdMain.GetCellValue(0, Me.grdMain.GetCurrentRow()).ToString
        ' The DocID must be set before DeleteFile is called, because DeleteFile reads it from the
        ' shared object.
        If _AttachmentProcessing.DeleteFile = True Then
            Me.grdMain.RemoveRow(Me.grdMain.GetCurrentRow())
            ' If that was the last row, the display and delete commands are turned off.
            EnableDisableFields()
        Else
            MsgBox(_AttachmentProcessing.DBError, , "View Attachments")
        End If
    End Sub

    ''' <summary>
    ''' Copies the on-screen criteria onto the shared _AttachmentProcessing object, runs the lookup,
    ''' and binds the returned data set to the grid. If any combo has nothing selected,
    ''' SelectedValue.ToString throws, the Catch swallows the error, and no search runs.
    ''' </summary>
    Private Sub LoadSearch()

        Try
            With _AttachmentProcessing
                ' **********************************************************************************
                '   Set up variables needed for the Search function.
                ' **********************************************************************************
                .FileReceived = False
                .FileReceivedCount = 0
                .District = Me.cboDistrict.SelectedValue.ToString
                .Year = Me.cboYear.SelectedValue.ToString
                .AppID = Me.cboAppID.SelectedValue.ToString
                .DocumentType = Me.cboDocType.SelectedValue.ToString
                .Key = Me.txtKey.Text
                .FileType = Me.cboFileType.SelectedValue.ToString()
                .StartUploadDate = Me.dtpStart.DateOnScreen
                .EndUploadDate = Me.dtpEnd.DateOnScreen
            End With

            ' Must run after every criterion is assigned, because it reads them from the shared
            ' object.
            _AttachmentProcessing.CheckForAttachments()

            _AttachmentsBindingSource.DataSource = _AttachmentProcessing.Attachment_DataSet
            ' "Table1" is the name ADO.NET gives to the first unnamed table added to a DataSet,
            ' and it is the same name AddAttachmentToDataset writes rows to.
            _AttachmentsBindingSource.DataMember = "Table1"
            Me.grdMain.DataSource = _AttachmentsBindingSource
            ' Applied after binding; FormatMainGrid already marks every column ReadOnly, so this
            ' also locks the grid as a whole.
            Me.grdMain.ReadOnly = True

            ' ******************************************************************************
            '   See if we should enable/disable any able fields (menu items).
            ' ******************************************************************************
            EnableDisableFields()

        Catch
        End Try

    End Sub


    ''' <summary>
    ''' Builds the fixed set of 11 columns. Because AutoGenerateColumns is off, each column's
    ''' DataPropertyName maps it to one of the "g" columns created in
    ''' SetupDataSetForAttachmentRecords. The order of the Add calls fixes the column indices the
    ''' display handlers read. A fixed-pitch font keeps the padded server values lined up.
    ''' </summary>
    Private Sub FormatMainGrid()

        With Me.grdMain
            '  Allow for dynamic buildup of columns.
            .AutoGenerateColumns = False
            .AutoTabInReadOnlyCell = True
            ' Courier New is fixed-pitch, so values padded with spaces in fixed-width fields line
            ' up in the cells.
            .GridFont = New Font("Courier New", 9.0!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
            .HeaderFont = New Font("Courier New", 9.0!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
            ' Editing is turned back off per column here and for the whole grid after each search
            ' binds.
            .Editable = True
            .ReadOnly = False
            .AllowUserToOrderColumns = False
            .RowHeadersWidth = 25
            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing

            '  Set up the DocID column.
            .Columns.Add("DocID", "DocID")
            .Columns("DocID").HeaderText = "Doc ID"
            .Columns("DocID").Width = 75
            .Columns("DocID").ReadOnly = True
            .Columns("DocID").Visible = True
            .Columns("DocID").SortMode = DataGridViewColumnSortMode.Automatic
            .Columns("DocID").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("DocID").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            ' Each DataPropertyName must match a column name in SetupDataSetForAttachmentRecords
            ' exactly, or the grid column stays blank.
            .Columns("DocID").DataPropertyName = "gDocID"

            '  Doc Date
            .Columns.Add("DocDate", "DocDate")
            .Columns("DocDate").HeaderText = "Doc Date"
            .Columns("DocDate").Width = 80
            .Columns("DocDate").ReadOnly = True
            .Columns("DocDate").Visible = True
            .Columns("DocDate").SortMode = DataGridViewColumnSortMode.Automatic
            .Columns("DocDate").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("DocDate").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("DocDate").DataPropertyName = "gDocDate"

            '  Key
            .Columns.Add("Key", "Key")
            .Columns("Key").HeaderText = "Key"
            .Columns("Key").Width = 150
            .Columns("Key").ReadOnly = True
            .Columns("Key").Visible = True
            .Columns("Key").SortMode = DataGridViewColumnSortMode.Automatic
            .Columns("Key").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("Key").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("Key").DataPropertyName = "gKey"

            '  Description
            .Columns.Add("Description", "Description")
            .Columns("Description").HeaderText = "Description"
            .Columns("Description").Width = 150
            .Columns("Description").ReadOnly = True
            .Columns("Description").Visible = True
            .Columns("Description").SortMode = DataGridViewColumnSortMode.Automatic
            .Columns("Description").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("Description").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("Description").DataPropertyName = "gDescription"

            '  File Type
            .Columns.Add("FileType", "FileType")
            .Columns("FileType").HeaderText = "Type"
            .Columns("FileType").Width = 40
            .Columns("FileType").ReadOnly = True
            .Columns("FileType").Visible = True
            .Columns("FileType").SortMode = DataGridViewColumnSortMode.Automatic
            .Columns("FileType").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("FileType").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("FileType").DataPropertyName = "gFileType"

            '   Upload Date
            .Columns.Add("UploadDate", "UploadDate")
            .Columns("UploadDate").HeaderText = "Upload Date"
            .Columns("UploadDate").Width = 80
            .Columns("UploadDate").ReadOnly = True
            .Columns("UploadDate").Visible = True
            .Columns("UploadDate").SortMode = DataGridViewColumnSortMode.Automatic
            ' The upload date is right-aligned in its cells while its header stays left-aligned.
            .Columns("UploadDate").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("UploadDate").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("UploadDate").DataPropertyName = "gUploadDate"

            '   Times Viewed
            .Columns.Add("TimesViewed", "TimesViewed")
            .Columns("TimesViewed").HeaderText = "Times Viewed"
            .Columns("TimesViewed").Width = 55
            .Columns("TimesViewed").ReadOnly = True
            .Columns("TimesViewed").Visible = True
            .Columns("TimesViewed").SortMode = DataGridViewColumnSortMode.Automatic
            .Columns("TimesViewed").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("TimesViewed").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("TimesViewed").DataPropertyName = "gTimesViewed"

            '  Last User
            .Columns.Add("LastUser", "LastUser")
            .Columns("LastUser").HeaderText = "Last User"
            .Columns("LastUser").Width = 100
            .Columns("LastUser").ReadOnly = True
            .Columns("LastUser").Visible = True
            .Columns("LastUser").SortMode = DataGridViewColumnSortMode.Automatic
            .Columns("LastUser").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("LastUser").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("LastUser").DataPropertyName = "gLastUser"

            '  Last Date
            .Columns.Add("LastUserDate", "LastUserDate")
            .Columns("LastUserDate").HeaderText = "Last Date"
            .Columns("LastUserDate").Width = 80
            .Columns("LastUserDate").ReadOnly = True
            .Columns("LastUserDate").Visible = True
            .Columns("LastUserDate").SortMode = DataGridViewColumnSortMode.Automatic
            .Columns("LastUserDate").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("LastUserDate").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("LastUserDate").DataPropertyName = "gLastUserDate"

            '  Last Time
            .Columns.Add("LastUserTime", "LastUserTime")
            .Columns("LastUserTime").HeaderText = "Last Time"
            .Columns("LastUserTime").Width = 50
            .Columns("LastUserTime").ReadOnly = True
            .Columns("LastUserTime").Visible = True
            .Columns("LastUserTime").SortMode = DataGridViewColumnSortMode.Automatic
            .Columns("LastUserTime").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("LastUserTime").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("LastUserTime").DataPropertyName = "gLastUserTime"

            '  District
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

    Private Sub DisplayStatus(ByVal msg As String)
        TELTANORStatusStripManager.setStatusMessage(Me, msg)
    End Sub

    ''' <summary>
    ''' With no rows, display and delete are both turned off. With rows, display is always on and
    ''' delete follows CanUploadAndDelete. cboDocType_SelectedValueChanged also sets the delete
    ''' command by its own rule, so whichever of the two runs last decides its state.
    ''' </summary>
    Private Sub EnableDisableFields()
        If Me.grdMain.RowCount < 1 Then
            mnuDisplayFile.Enabled = False
            tsbDisplayFile.Enabled = False
            mnuDelete.Enabled = False
            tsbDelete.Enabled = False
        Else
            mnuDisplayFile.Enabled = True
            tsbDisplayFile.Enabled = True
            mnuDelete.Enabled = CanUploadAndDelete()
            ' Keeps the toolbar button in step with the menu item.
            tsbDelete.Enabled = mnuDelete.Enabled
        End If
    End Sub

    ''' <summary>
    ''' Each call pairs a menu item with its toolbar button and gives both the same icon resource.
    ''' </summary>
    Private Sub SetupIcons()

        Call SetupMenuAndButtonAuto(Me.mnuSearch, Me.tsbSearch, "icoBINOCULR24", Nothing, Nothing)
        Call SetupMenuAndButtonAuto(Me.mnuPrint, Me.tsbPrintForm, "icoPRINTSCREEN24", Nothing, Nothing)
        Call SetupMenuAndButtonAuto(Me.mnuClose, Me.tsbClose, "icoEXITS24", Nothing, Nothing)
        Call SetupMenuAndButtonAuto(Me.mnuPrintGrid, Me.tsbPrintGrid, "icoGRIDOUTPUT24", Nothing, Nothing)

        Call SetupMenuAndButtonAuto(Me.mnuDisplayFile, Me.tsbDisplayFile, "icoDOC24", Nothing, Nothing)
        Call SetupMenuAndButtonAuto(Me.mnuDelete, Me.tsbDelete, "icoDELETE24", Nothing, Nothing)
        Call SetupMenuAndButtonAuto(Me.mnuImport, Me.tsbImport, "icoQUICKADD24", Nothing, Nothing)

    End Sub

    ''' <summary>
    ''' Builds the caption from the user's district number and the current district's name.
    ''' </summary>
    Private Sub setupFormCaption()
        Try
            CoreRoutines.SetupFormCaption(Me, "View Attachments", TELTANORNetBase.TELTANORClass.UserDiNo & " - " & modGlobal.CurrentDistRecord.Name, "TELTANOR/OASIS")
        Catch
            ' If building the full caption throws, for example because no current district record
            ' is set, the caption falls back to " - NO NAME" after the district number.
            CoreRoutines.SetupFormCaption(Me, "View Attachments", TELTANORNetBase.TELTANORClass.UserDiNo & " - NO NAME", "TELTANOR/OASIS")
        End Try
    End Sub
    ''' <summary>
    ''' No body; FormClosing still calls it.
    ''' </summary>
    Private Sub SaveSettings()
    End Sub

    ''' <summary>
    ''' No body; Load still calls it.
    ''' </summary>
    Private Sub LoadSettings()
    End Sub
    ''' <summary>
    ''' Fills four lists (district, year, application and file type), plus the document-type list
    ''' for the default application. Each list is loaded in its own Try, so a failure in one leaves
    ''' the others intact.
    ''' </summary>
    Private Sub LoadDropdowns()

        '  Load the Dist dropdown
        Try
            ' The district list comes from the records fetched at the start of Load for the user's
            ' year.
            Me.cboDistrict.DataSource = modViewFilesSupport._DistrictRecord.DistrictDropdown(TELTANORNetBase.TELTANORClass.UserYear, False, True)
            Me.cboDistrict.DisplayMember = "Display"
            Me.cboDistrict.ValueMember = "No"
            ' Selects the user's own district by default; the value is matched against the "No"
            ' column.
            Me.cboDistrict.SelectedValue = TELTANORNetBase.TELTANORClass.UserDiNo
        Catch
        End Try

        '  Load the Year dropdown
        Try
            Dim holdDS As DataTable = New DataTable("holdDataSet")
            holdDS.Columns.Add("Value", Type.GetType("System.String"))
            holdDS.Columns.Add("Description", Type.GetType("System.String"))
            Dim holdRow As DataRow
            ' This starting value is overwritten on the first pass of the loop.
            Dim holdStr As String = "  "

            '  Add a blank one
            holdRow = holdDS.NewRow()
            ' A single space stands for no year filter; it is the default selection set below.
            holdRow.Item("Value") = " "
            holdRow.Item("Description") = " "
            holdDS.Rows.Add(holdRow)

            ' The loop runs for i = 1995 through 2043 and adds 49 years. PadLeft(2) has no effect
            ' on four-digit years.
            Dim i As Integer = 1995
            Do
                holdStr = i.ToString.PadLeft(2, "0"c)
                holdRow = holdDS.NewRow()
                holdRow.Item("Value") = holdStr
                holdRow.Item("Description") = holdStr
                holdDS.Rows.Add(holdRow)
                i += 1
            Loop While i < 2044

            Me.cboYear.DataSource = holdDS
            Me.cboYear.DisplayMember = "Description"
            Me.cboYear.ValueMember = "Value"
            ' The search then sends " " as the year. In the request, the Mid statement replaces
            ' only one character of the four-character slot, so the slot stays all spaces.
            Me.cboYear.SelectedValue = " "
        Catch
        End Try

        '  Load the AppId dropdown.
        Try
            Dim holdDS As DataTable = New DataTable("holdDataSet")
            holdDS.Columns.Add("Value", Type.GetType("System.String"))
            holdDS.Columns.Add("Description", Type.GetType("System.String"))
            Dim holdRow As DataRow

            ' Each application is a code plus a description that begins with the same code, so
            ' sorting by description also sorts by code.
            holdRow = holdDS.NewRow()
            holdRow.Item("Value") = "APY"
            holdRow.Item("Description") = "APY    - AP/Purchasing"
            holdDS.Rows.Add(holdRow)

            holdRow = holdDS.NewRow()
            holdRow.Item("Value") = "PER"
            holdRow.Item("Description") = "PER    - Personnel"
            holdDS.Rows.Add(holdRow)

            holdRow = holdDS.NewRow()
            holdRow.Item("Value") = "PAY"
            holdRow.Item("Description") = "PAY    - Payroll"
            holdDS.Rows.Add(holdRow)

            holdRow = holdDS.NewRow()
            holdRow.Item("Value") = "RET"
            holdRow.Item("Description") = "RET    - Retirement"
            holdDS.Rows.Add(holdRow)

            holdRow = holdDS.NewRow()
            holdRow.Item("Value") = "VND"
            holdRow.Item("Description") = "VND    - Vendors"
            holdDS.Rows.Add(holdRow)

            ' The combo binds to the table's default view, so the list appears in the order APY,
            ' PAY, PER, RET, VND.
            holdDS.DefaultView.Sort = String.Format("{0} {1}", "Description", " ASC")

            Me.cboAppID.DataSource = holdDS
            Me.cboAppID.DisplayMember = "Description"
            Me.cboAppID.ValueMember = "Value"
            ' APY is the default application, so the document-type list below is built for APY to
            ' match it.
            Me.cboAppID.SelectedValue = "APY"

            ' Loaded here explicitly, so the document-type list is filled even if the AppID change
            ' handler did not rebuild it during binding.
            Me.cboDocType.DataSource = modViewFilesSupport.BuildDataTableForDocType("APY")
            Me.cboDocType.DisplayMember = "Description"
            Me.cboDocType.ValueMember = "Value"
        Catch
        End Try

        '  Load the File Type dropdown.
        '     PDF, .JPG, .XLS, ".XLSX", ".DOC", "DOCX", ".TIF", ".TXT"
        Try
            Dim holdDS As DataTable = New DataTable("holdDataSet")
            holdDS.Columns.Add("Value", Type.GetType("System.String"))
            holdDS.Columns.Add("Description", Type.GetType("System.String"))
            Dim holdRow As DataRow

            '  Add a blank one first.
            holdRow = holdDS.NewRow()
            ' A space means no file-type filter; in the request it becomes four spaces in the
            ' file-type slot.
            holdRow.Item("Value") = " "
            holdRow.Item("Description") = " "
            holdDS.Rows.Add(holdRow)

            holdRow = holdDS.NewRow()
            holdRow.Item("Value") = "PDF"
            holdRow.Item("Description") = "PDF"
            holdDS.Rows.Add(holdRow)

            holdRow = holdDS.NewRow()
            holdRow.Item("Value") = "JPG"
            holdRow.Item("Description") = "JPG"
            holdDS.Rows.Add(holdRow)

            holdRow = holdDS.NewRow()
            holdRow.Item("Value") = "XLS"
            holdRow.Item("Description") = "XLS"
            holdDS.Rows.Add(holdRow)

            holdRow = holdDS.NewRow()
            holdRow.Item("Value") = "XLSX"
            holdRow.Item("Description") = "XLSX"
            holdDS.Rows.Add(holdRow)

            holdRow = holdDS.NewRow()
            holdRow.Item("Value") = "DOC"
            holdRow.Item("Description") = "DOC"
            holdDS.Rows.Add(holdRow)

            holdRow = holdDS.NewRow()
            holdRow.Item("Value") = "DOCX"
            holdRow.Item("Description") = "DOCX"
            holdDS.Rows.Add(holdRow)

            holdRow = holdDS.NewRow()
            holdRow.Item("Value") = "TIF"
            holdRow.Item("Description") = "TIF"
            holdDS.Rows.Add(holdRow)

            holdRow = holdDS.NewRow()
            holdRow.Item("Value") = "TXT"
            holdRow.Item("Description") = "TXT"
            holdDS.Rows.Add(holdRow)

            ' The combo shows the file types in alphabetical order by description.
            holdDS.DefaultView.Sort = String.Format("{0} {1}", "Description", " ASC")

            Me.cboFileType.DataSource = holdDS
            Me.cboFileType.DisplayMember = "Description"
            Me.cboFileType.ValueMember = "Value"
            ' Starts with no file-type filter.
            Me.cboFileType.SelectedValue = " "
        Catch
        End Try

    End Sub
#End Region

#Region "Server Socket Communications - CheckForAttachments"
    ''' <summary>
    ''' Sends a search request (command "14", option "01") and fills holdData with the reply records
    ''' through ProcessCheckForAttachments. It returns hadDBError, so True means the search failed,
    ''' which is the reverse of RetrieveFile and DeleteFile.
    ''' </summary>
    Friend Function CheckForAttachments(ByRef holdData As AttachmentLookupData) As Boolean
        '
        ' ****************************************************************************************
        '   Process all incoming socket communications.
        ' ****************************************************************************************
        holdDBError = ""
        hadDBError = False

        ' Serialized before waiting, so the request text reflects the criteria as they stood when
        ' the call began.
        Dim sendTxt As String = holdData.ToString()

        ' Waits for any other request to finish. Application.DoEvents keeps the UI pumping, which
        ' is also how the socket callbacks get a chance to run.
        While _IsViewFilesProcessing = True
            Application.DoEvents()
        End While
        _IsViewFilesProcessing = True
        ' The socket callback carries no reference to the caller's object, so the target is kept
        ' in a Shared field. This works only because the wait loop above lets one request run at a
        ' time across every instance of this form.
        holdAttachmentData = holdData
        ' The callback object is set to no caching and its records are reset before each request,
        ' so replies from an earlier request are not mixed into this one.
        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = False
        ' The handlers are attached only for this request and removed after the wait loop, so
        ' replies to later requests do not reach this callback.
        AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessCheckForAttachments
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        mySocket = EntryPoint._MySocketProxy

        ' *******************************************************************************
        '   Set up the task and command information here.
        ' *******************************************************************************
        mySocket.TaskInfo = New ConstantsAndStructures.TELTANORDataStructures.ServerTaskInfo("GLD", "GLPXCM", "GENERAL")
        ' The "14"/"01" pair identifies this request; ProcessCheckForAttachments ignores any reply
        ' that does not carry the same pair.
        Dim holdCmdInfo As ConstantsAndStructures.TELTANORDataStructures.ServerCommandInfo = New ConstantsAndStructures.TELTANORDataStructures.ServerCommandInfo(mySocket.TaskInfo, "14", "01", "00", "N", sendTxt)
        With mySocket
            .CommandInfo = holdCmdInfo
            .SendCommand(.TaskInfo, .CommandInfo)
        End With
        ' *******************************************************************************
        '   End of Server information
        ' *******************************************************************************

        While _IsViewFilesProcessing = True
            Application.DoEvents()
        End While

        Try
            ' Each removal has its own Try, so a failure to detach one handler does not skip
            ' detaching the other.
            RemoveHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessCheckForAttachments
        Catch
        End Try

        Try
            RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch
        End Try

        Return hadDBError
    End Function

    ''' <summary>
    ''' Handles search replies. A status "02" block carries NoOfRecs records of RecSize characters
    ''' each, and each record is parsed into one grid row. For example, RecSize 165 and NoOfRecs 3
    ''' gives records starting at positions 1, 166 and 331. Statuses "01" and "02" keep the wait
    ''' going, "03" ends it, and any other status ends it with an error.
    ''' </summary>
    Private Sub ProcessCheckForAttachments(ByVal sender As Object, ByRef MH As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy.ServerRequestStatus)

        If MH.strCmd = "14" And MH.strOption = "01" Then
            ' CInt throws if the header's size or count field is not numeric. This happens before
            ' the status is checked.
            Dim RecSize As Integer = CInt(MH.strRec_Size)
            Dim NoOfRecs As Integer = CInt(MH.strNum_Recs)
            Select Case MH.strStatus
                Case "01" 'accepted
                    '
                    ' *******************************************************************************
                    '   Accepted.
                    ' *******************************************************************************
                    _IsViewFilesProcessing = True
                Case "02"
                    '
                    ' *******************************************************************************
                    '   Success.
                    ' *******************************************************************************
                    Try
                        ' The flag stays set after a data block, so the caller keeps waiting for
                        ' further blocks or the "03" completion.
                        _IsViewFilesProcessing = True

                        Dim StartData As Integer = 1

                        For intCtr As Integer = 1 To NoOfRecs
                            ' Mid is 1-based and returns a shorter or empty string when a record
                            ' runs past the end of strInfo, so a short block gives blank trailing
                            ' fields rather than an error.
                            Call holdAttachmentData.AddAttachmentToDataset(Mid(strInfo, StartData, RecSize))
                            ' Cleared for every record parsed; only the error statuses and
                            ' HandleTimeout set it to True.
                            hadDBError = False
                            StartData += RecSize
                        Next

                    Catch ex As Exception
                        '
                        ' *******************************************************************************
                        '   No data in the return.
                        ' *******************************************************************************
                    End Try
                Case "03"
                    '
                    ' ******************************************************************************
                    '   Request completed successfully.
                    ' *******************************************************************************
                    _IsViewFilesProcessing = False
                Case "04"
                    '
                    ' ******************************************************************************
                    '   Error in data.
                    ' *******************************************************************************
                    hadDBError = True
                    ' The server's reply text becomes the error message.
                    holdDBError = strInfo
                    _IsViewFilesProcessing = False
                Case Else
                    '
                    ' ******************************************************************************
                    '   Anything else is an error.
                    ' ******************************************************************************
                    hadDBError = True
                    holdDBError = strInfo
                    _IsViewFilesProcessing = False
            End Select

        End If

    End Sub

#End Region
#Region "Server Socket Communications - RetrieveFile"
    ''' <summary>
    ''' Sends a download request (command "14", option "02") for holdData and collects the header
    ''' and file chunks into it through ProcessRetrieveFile, while a progress window shows how far
    ''' it has got. Returns True when no error or timeout occurred.
    ''' </summary>
    Friend Function RetrieveFile(ByRef holdData As RetrieveFileData) As Boolean
        '
        ' ****************************************************************************************
        '   Process all incoming socket communications.
        ' ****************************************************************************************
        holdDBError = ""
        hadDBError = False


        '
        ' ******************************************************************************************
        '   Pop up the progress bar.
        ' ******************************************************************************************
        _frmViewFilesProgress = Nothing
        _frmViewFilesProgress = New frmViewFilesProgress

        Me._frmViewFilesProgress.SetFormCaption("Downloading File")
        Me._frmViewFilesProgress.Show()
        ' The form is shown before it is centred, then set to 0% so it does not carry over any
        ' earlier value.
        Me._frmViewFilesProgress.CenterForm()
        Me._frmViewFilesProgress.UpdateStatusPercent(0)

        DisplayStatus("Loading File...")

        Dim sendTxt As String = holdData.ToString()

        While _IsViewFilesProcessing = True
            Application.DoEvents()
        End While
        _IsViewFilesProcessing = True
        holdRetreiveData = holdData

        ' The shared counters are reset before sending, so each download starts at 0% and treats
        ' its first record as the header.
        numOfReturns = 0
        prevPercent = 0
        FirstReturn = True
        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = False
        AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessRetrieveFile
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        mySocket = EntryPoint._MySocketProxy

        ' *******************************************************************************
        '   Set up the task and command information here.
        ' *******************************************************************************
        mySocket.TaskInfo = New ConstantsAndStructures.TELTANORDataStructures.ServerTaskInfo("GLD", "GLPXCM", "GENERAL")
        ' The "14"/"02" pair identifies this request; ProcessRetrieveFile ignores any other pair.
        Dim holdCmdInfo As ConstantsAndStructures.TELTANORDataStructures.ServerCommandInfo = New ConstantsAndStructures.TELTANORDataStructures.ServerCommandInfo(mySocket.TaskInfo, "14", "02", "00", "N", sendTxt)
        With mySocket
            .CommandInfo = holdCmdInfo
            .SendCommand(.TaskInfo, .CommandInfo)
        End With
        ' *******************************************************************************
        '   End of Server information
        ' *******************************************************************************

        While _IsViewFilesProcessing = True
            Application.DoEvents()
        End While


        '
        ' ******************************************************************************************
        '   Close the progress bar.
        ' ******************************************************************************************
        Me._frmViewFilesProgress.CloseForm()
        DisplayStatus("")
        Try
            RemoveHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessRetrieveFile
        Catch
        End Try

        Try
            RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch
        End Try

        ' True means the download finished without a failure status or a timeout.
        Return Not hadDBError
    End Function
    ''' <summary>
    ''' Handles download replies. Across all blocks, the first record is the header (file type,
    ''' document code, size, description and estimated record count), and every later record is a
    ''' chunk of the file. After each record it recomputes the progress percentage from the running
    ''' count and the estimate.
    ''' </summary>
    Private Sub ProcessRetrieveFile(ByVal sender As Object, ByRef MH As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy.ServerRequestStatus)

        If MH.strCmd = "14" And MH.strOption = "02" Then
            Dim RecSize As Integer = CInt(MH.strRec_Size)
            Dim NoOfRecs As Integer = CInt(MH.strNum_Recs)
            Select Case MH.strStatus
                Case "01" 'accepted
                    '
                    ' *******************************************************************************
                    '   Accepted.
                    ' *******************************************************************************
                    _IsViewFilesProcessing = True
                Case "02"
                    '
                    ' *******************************************************************************
                    '   Success.
                    ' *******************************************************************************
                    Try
                        _IsViewFilesProcessing = True

                        Dim StartData As Integer = 1

                        For intCtr As Integer = 1 To NoOfRecs
                            '
                            ' ******************************************************************************
                            '   The first record holds the header, the rest hold the file contents.
                            ' ******************************************************************************
                            If FirstReturn = True Then
                                Call holdRetreiveData.AddHeaderInformation(Mid(strInfo, StartData, RecSize))
                                FirstReturn = False
                            Else
                                ' Chunks are appended in arrival order; FileAsString later joins
                                ' them in that same order.
                                Call holdRetreiveData.AddFileString(Mid(strInfo, StartData, RecSize))
                            End If

                            ' The count includes the header record. For example, with an estimate
                            ' of 8, after 3 records PercentComplete returns CInt(3/8*100+0.5) =
                            ' 38.
                            numOfReturns += 1
                            ' The window is updated only when the rounded percentage changes, not
                            ' on every record.
                            If (prevPercent <> holdRetreiveData.PercentComplete(numOfReturns)) Then
                                Me._frmViewFilesProgress.UpdateStatusPercent(holdRetreiveData.PercentComplete(numOfReturns))
                                prevPercent = holdRetreiveData.PercentComplete(numOfReturns)
                            End If
                            hadDBError = False
                            StartData += RecSize
                        Next

                    Catch ex As Exception
                        '
                        ' *******************************************************************************
                        '   No data in the return.
                        ' *******************************************************************************
                    End Try
                Case "03"
                    '
                    ' ******************************************************************************
                    '   Request completed successfully.
                    ' *******************************************************************************
                    _IsViewFilesProcessing = False
                Case "04"
                    '
                    ' ******************************************************************************
                    '   Error in data.
                    ' *******************************************************************************
                    hadDBError = True
                    holdDBError = strInfo
                    _IsViewFilesProcessing = False
                Case Else
                    '
                    ' ******************************************************************************
                    '   Anything else is an error.
                    ' ******************************************************************************
                    hadDBError = True
                    holdDBError = strInfo
                    _IsViewFilesProcessing = False
            End Select

        End If

    End Sub
#End Region
#Region "Server Socket Communications - DeleteFile"
    ''' <summary>
    ''' Sends a delete request (command "14", option "04") for holdData.DocID. Unlike the other two
    ''' requests, the reply carries no data to keep, so no Shared target object is needed. Returns
    ''' True when neither an error status nor a timeout occurred.
    ''' </summary>
    Friend Function DeleteFile(ByRef holdData As DeleteFileData) As Boolean
        '
        ' ****************************************************************************************
        '   Process all incoming socket communications.
        ' ****************************************************************************************
        holdDBError = ""
        hadDBError = False

        DisplayStatus("Deleting File...")

        Dim sendTxt As String = holdData.ToString()

        While _IsViewFilesProcessing = True
            Application.DoEvents()
        End While
        _IsViewFilesProcessing = True
        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = False
        AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessDeleteFile
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        mySocket = EntryPoint._MySocketProxy

        ' *******************************************************************************
        '   Set up the task and command information here.
        ' *******************************************************************************
        mySocket.TaskInfo = New ConstantsAndStructures.TELTANORDataStructures.ServerTaskInfo("GLD", "GLPXCM", "GENERAL")
        ' The "14"/"04" pair identifies this request; ProcessDeleteFile ignores any other pair.
        Dim holdCmdInfo As ConstantsAndStructures.TELTANORDataStructures.ServerCommandInfo = New ConstantsAndStructures.TELTANORDataStructures.ServerCommandInfo(mySocket.TaskInfo, "14", "04", "00", "N", sendTxt)
        With mySocket
            .CommandInfo = holdCmdInfo
            .SendCommand(.TaskInfo, .CommandInfo)
        End With
        ' *******************************************************************************
        '   End of Server information
        ' *******************************************************************************

        While _IsViewFilesProcessing = True
            Application.DoEvents()
        End While

        DisplayStatus("")
        Try
            RemoveHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessDeleteFile
        Catch
        End Try

        Try
            RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch
        End Try

        Return Not hadDBError
    End Function

    ''' <summary>
    ''' Handles delete replies, which only signal progress or failure: "01" and "02" keep the wait
    ''' going, "03" ends it successfully, and any other status ends it with an error and keeps the
    ''' server's text.
    ''' </summary>
    Private Sub ProcessDeleteFile(ByVal sender As Object, ByRef MH As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy.ServerRequestStatus)

        If MH.strCmd = "14" And MH.strOption = "04" Then
            Dim RecSize As Integer = CInt(MH.strRec_Size)
            Dim NoOfRecs As Integer = CInt(MH.strNum_Recs)
            Select Case MH.strStatus
                Case "01" 'accepted
                    '
                    ' *******************************************************************************
                    '   Accepted.
                    ' *******************************************************************************
                    _IsViewFilesProcessing = True
                Case "02"
                    '
                    ' *******************************************************************************
                    '   Success.
                    ' *******************************************************************************
                    _IsViewFilesProcessing = True
                    ' Leaving here has the same effect as falling through the Select, because
                    ' nothing follows it.
                    Exit Sub
                Case "03"
                    '
                    ' ******************************************************************************
                    '   Request completed successfully.
                    ' *******************************************************************************
                    _IsViewFilesProcessing = False
                Case "04"
                    '
                    ' ******************************************************************************
                    '   Error in data.
                    ' *******************************************************************************
                    hadDBError = True
                    holdDBError = strInfo
                    _IsViewFilesProcessing = False
                Case Else
                    '
                    ' ******************************************************************************
                    '   Anything else is an error.
                    ' ******************************************************************************
                    hadDBError = True
                    holdDBError = strInfo
                    _IsViewFilesProcessing = False
            End Select

        End If

    End Sub
#End Region

#Region "Timeout error"
    ''' <summary>
    ''' The callback object raises this on a server timeout; it works for whichever of the three
    ''' requests is waiting.
    ''' </summary>
    Private Sub HandleTimeout(ByVal sender As Object)

        ' *****************************************************************************
        '   This routine is called when the server times out.
        ' *****************************************************************************
        Try
            ' Clearing the flag ends the wait loop of whichever request is running, and that
            ' request then removes its own handlers after its loop. This routine sets hadDBError
            ' so the request reports that it did not complete.
            RemoveHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessCheckForAttachments
        Catch
        End Try

        Try
            ' This routine removes itself, so a second timeout does not run it again; the request
            ' that was waiting also tries to remove it, and that error is ignored.
            RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch
        End Try

        ' With hadDBError set, CheckForAttachments returns True while RetrieveFile and DeleteFile
        ' return False, so every caller sees the timeout as a failure.
        hadDBError = True
        holdDBError = "The server did not respond in time."
        ' Must come after the error fields are set, because clearing the flag lets the waiting
        ' request read them.
        _IsViewFilesProcessing = False
        Try
            ' Closes the program-wide progress display; RetrieveFile closes its own progress
            ' window after its wait loop ends.
            Call TELTANORGlobal.CloseProgress()
        Catch
        End Try

    End Sub
#End Region

    Private Sub grdMain_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdMain.Enter
        '
        ' *******************************************************************************
        '   Handle whatever we do with the grid when the attempt to enter the grid.
        ' *******************************************************************************
        TELTANORGridEnter(sender, e)
    End Sub

    Private Sub grdMain_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdMain.Leave
        '
        ' *******************************************************************************
        '   Handle whatever we do with the grid when we leave the grid.
        ' *******************************************************************************
        TELTANORGridLeave(sender, e)
    End Sub

    ''' <summary>
    ''' Clears the grid and then sets the import and delete commands for the chosen document type.
    ''' REQ, PO and PM are gated by CanUploadAndDelete; RCT, WARR, POCO and every other code enable
    ''' import unconditionally. When import is allowed, delete follows whether the grid has rows.
    ''' </summary>
    Private Sub cboDocType_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDocType.SelectedValueChanged
        Dim docType As String = ""
        '
        ' *******************************************************************************
        '   Enable the Upload function if a specific doc code is selected.
        ' *******************************************************************************
        Try
            Me.grdMain.DataSource = Nothing
            ' No selected item is treated as an empty code, which falls into Case Else.
            If Me.cboDocType.SelectedItem Is Nothing Then
                docType = ""
            Else
                docType = Me.cboDocType.SelectedValue.ToString
            End If

            Select Case docType
                Case "REQ"
                    '  Allow uploads and deletes only if the user has the rights for this document type.
                    If CanUploadAndDelete() Then
                        Me.mnuImport.Enabled = True
                        Me.tsbImport.Enabled = True
                        Me.mnuDelete.Enabled = (Me.grdMain.RowCount > 0)
                        Me.tsbDelete.Enabled = Me.mnuDelete.Enabled
                    Else
                        Me.mnuImport.Enabled = False
                        Me.tsbImport.Enabled = False
                        Me.mnuDelete.Enabled = False
                        Me.tsbDelete.Enabled = False
                    End If
                Case "PO"
                    '  Allow uploads and deletes only if the user has the rights for this document type.
                    If CanUploadAndDelete() Then
                        Me.mnuImport.Enabled = True
                        Me.tsbImport.Enabled = True
                        Me.mnuDelete.Enabled = (Me.grdMain.RowCount > 0)
                        Me.tsbDelete.Enabled = Me.mnuDelete.Enabled
                    Else
                        Me.mnuImport.Enabled = False
                        Me.tsbImport.Enabled = False
                        Me.mnuDelete.Enabled = False
                        Me.tsbDelete.Enabled = False
                    End If
                Case "PM"
                    '  Allow uploads and deletes only if the user has the rights for this document type.
                    If CanUploadAndDelete() Then
                        Me.mnuImport.Enabled = True
                        Me.tsbImport.Enabled = True
                        Me.mnuDelete.Enabled = (Me.grdMain.RowCount > 0)
                        Me.tsbDelete.Enabled = Me.mnuDelete.Enabled
                    Else
                        Me.mnuImport.Enabled = False
                        Me.tsbImport.Enabled = False
                        Me.mnuDelete.Enabled = False
                        Me.tsbDelete.Enabled = False
                    End If
                Case "RCT"
                    Me.mnuImport.Enabled = True
                    Me.tsbImport.Enabled = True
                    Me.mnuDelete.Enabled = (Me.grdMain.RowCount > 0)
                    Me.tsbDelete.Enabled = Me.mnuDelete.Enabled
                Case "WARR"
                    Me.mnuImport.Enabled = True
                    Me.tsbImport.Enabled = True
                    Me.mnuDelete.Enabled = (Me.grdMain.RowCount > 0)
                    Me.tsbDelete.Enabled = Me.mnuDelete.Enabled
                Case "POCO"
                    Me.mnuImport.Enabled = True
                    Me.tsbImport.Enabled = True
                    Me.mnuDelete.Enabled = (Me.grdMain.RowCount > 0)
                    Me.tsbDelete.Enabled = Me.mnuDelete.Enabled
                Case Else
                    '  Allow uploads and deletes always for all other document types.
                    Me.mnuImport.Enabled = True
                    Me.tsbImport.Enabled = True
                    Me.mnuDelete.Enabled = (Me.grdMain.RowCount > 0)
                    Me.tsbDelete.Enabled = Me.mnuDelete.Enabled
            End Select
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Returns False when nothing is determined. Under APY, REQ returns False, PO and PM return
    ''' True unless the user's rights for that document are view-only, and every other code returns
    ''' True. Any other application returns True. An exception, for example from a combo with
    ''' nothing selected, leaves the value it had at that moment.
    ''' </summary>
    Private Function CanUploadAndDelete() As Boolean
        '
        ' *********************************************************************************************
        '   Determine if the user has upload and delete capabilities based on document level security
        '   and the AppID.
        ' *********************************************************************************************
        CanUploadAndDelete = False
        Try
            Dim holdDocType As String = ""
            If Me.cboAppID.SelectedValue.ToString = "APY" Then
                '  We allow uploads for REQ and PO docs only for users with Update permissions in document level security.
                Try
                    If Me.cboDocType.SelectedItem Is Nothing Then
                        holdDocType = ""
                    Else
                        holdDocType = Me.cboDocType.SelectedValue.ToString
                    End If

                    Select Case holdDocType
                        Case "PO"
                            ' PO and PM are checked against the same POPayments security entry, so
                            ' both follow the same rights.
                            If modViewFilesSupport._USERSEC_ATTACH.ViewOnly(DocumentTypeAsValue(DocumentType.POPayments, True)) = True Then
                                '  If user only has view only rights to this document (PO or PM), then they cannot upload,
                                '  only REQ.
                                CanUploadAndDelete = False
                            Else
                                CanUploadAndDelete = True
                            End If
                        Case "PM"
                            If modViewFilesSupport._USERSEC_ATTACH.ViewOnly(DocumentTypeAsValue(DocumentType.POPayments, True)) = True Then
                                '  If user only has view only rights to this document (PO or PM), then they cannot upload,
                                '  only REQ.
                                CanUploadAndDelete = False
                            Else
                                CanUploadAndDelete = True
                            End If
                        Case "REQ"
                            CanUploadAndDelete = False
                        Case "RCT"
                            CanUploadAndDelete = True
                        Case "WARR"
                            CanUploadAndDelete = True
                        Case "POCO"
                            CanUploadAndDelete = True
                        Case Else
                            CanUploadAndDelete = True
                    End Select
                Catch
                End Try
            Else
                CanUploadAndDelete = True
            End If
        Catch
        End Try
    End Function

    ''' <summary>
    ''' Clears the grid so results are never shown against a district that no longer matches them.
    ''' </summary>
    Private Sub cboDistrict_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDistrict.SelectedIndexChanged
        Try
            Me.grdMain.DataSource = Nothing
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Clears the grid so results are never shown against a year that no longer matches them.
    ''' </summary>
    Private Sub cboYear_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboYear.SelectedIndexChanged
        Try
            Me.grdMain.DataSource = Nothing
        Catch
        End Try
    End Sub

#Region "AttachmentProcessing"
    ''' <summary>
    ''' Search criteria plus the data set that receives the results. The constructor builds an empty
    ''' result table, ToString turns the criteria into the fixed-width request text, and
    ''' AddAttachmentToDataset turns each fixed-width reply record into a row.
    ''' </summary>
    Public Class AttachmentLookupData
        Private _Attachment_DataSet As DataSet = New DataSet
        Public District As String = ""
        Public Year As String = ""
        Public AppID As String = ""
        Public DocumentType As String = ""
        Public Key As String = ""
        Public FileType As String = ""
        ''' <summary>
        ''' ZERO_DATE means no bound: ToString leaves that date slot as spaces.
        ''' </summary>
        Public StartUploadDate As Date = TELTANORDateTimePicker2.ZERO_DATE
        Public EndUploadDate As Date = TELTANORDateTimePicker2.ZERO_DATE

        Public Property Attachment_DataSet() As DataSet
            ' *************************************************************************************
            '   Data set that will store the returned attachment info.
            ' *************************************************************************************
            Get
                Return _Attachment_DataSet
            End Get
            Set(ByVal value As DataSet)
                _Attachment_DataSet = value
            End Set
        End Property

        ''' <summary>
        ''' Builds one table of 11 string columns whose names match the grid's DataPropertyName
        ''' values. If building it throws, the data set becomes Nothing, and every later
        ''' AddAttachmentToDataset call then fails inside its own Catch.
        ''' </summary>
        Private Sub SetupDataSetForAttachmentRecords()
            '
            ' *************************************************************************************
            '   Build the table that will hold the attachment records.
            ' *************************************************************************************
            Dim holdDataTable As New DataTable
            Dim holdDataColumn As DataColumn
            Try
                _Attachment_DataSet = New DataSet
                holdDataColumn = New DataColumn
                holdDataColumn.ColumnName = "gDocID"
                holdDataColumn.DataType = System.Type.GetType("System.String")
                holdDataTable.Columns.Add(holdDataColumn)

                holdDataColumn = New DataColumn
                holdDataColumn.ColumnName = "gDocDate"
                holdDataColumn.DataType = System.Type.GetType("System.String")
                holdDataTable.Columns.Add(holdDataColumn)

                holdDataColumn = New DataColumn
                holdDataColumn.ColumnName = "gKey"
                holdDataColumn.DataType = System.Type.GetType("System.String")
                holdDataTable.Columns.Add(holdDataColumn)

                holdDataColumn = New DataColumn
                holdDataColumn.ColumnName = "gDescription"
                holdDataColumn.DataType = System.Type.GetType("System.String")
                holdDataTable.Columns.Add(holdDataColumn)

                holdDataColumn = New DataColumn
                holdDataColumn.ColumnName = "gFileType"
                holdDataColumn.DataType = System.Type.GetType("System.String")
                holdDataTable.Columns.Add(holdDataColumn)

                holdDataColumn = New DataColumn
                holdDataColumn.ColumnName = "gUploadDate"
                holdDataColumn.DataType = System.Type.GetType("System.String")
                holdDataTable.Columns.Add(holdDataColumn)

                holdDataColumn = New DataColumn
                holdDataColumn.ColumnName = "gTimesViewed"
                holdDataColumn.DataType = System.Type.GetType("System.String")
                holdDataTable.Columns.Add(holdDataColumn)

                holdDataColumn = New DataColumn
                holdDataColumn.ColumnName = "gLastUser"
                holdDataColumn.DataType = System.Type.GetType("System.String")
                holdDataTable.Columns.Add(holdDataColumn)

                holdDataColumn = New DataColumn
                holdDataColumn.ColumnName = "gLastUserDate"
                holdDataColumn.DataType = System.Type.GetType("System.String")
                holdDataTable.Columns.Add(holdDataColumn)

                holdDataColumn = New DataColumn
                holdDataColumn.ColumnName = "gLastUserTime"
                holdDataColumn.DataType = System.Type.GetType("System.String")
                holdDataTable.Columns.Add(holdDataColumn)

                holdDataColumn = New DataColumn
                holdDataColumn.ColumnName = "gDistrict"
                holdDataColumn.DataType = System.Type.GetType("System.String")
                holdDataTable.Columns.Add(holdDataColumn)

                holdDataTable.AcceptChanges()
                ' The table has no name, so adding it as the first table of a new DataSet names it
                ' "Table1", the name the other code looks it up by.
                _Attachment_DataSet.Tables.Add(holdDataTable)
            Catch
                _Attachment_DataSet = Nothing
            End Try
        End Sub

        ''' <summary>
        ''' Parses one 165-character record: DocID 1-9, DocDate 10-19, Key 20-39, Description 40-99,
        ''' FileType 100-103, UploadDate 104-113, TimesViewed 114-117, LastUser 118-147,
        ''' LastUserDate 148-157, LastUserTime 158-162, District 163-165. Every field is trimmed. A
        ''' record that fails to parse is skipped silently.
        ''' </summary>
        Public Sub AddAttachmentToDataset(ByVal pData As String)
            '
            ' ******************************************************************************************
            ' Add a record to the dataset
            ' ******************************************************************************************
            Try
                Dim holdRow As DataRow = _Attachment_DataSet.Tables("Table1").NewRow

                ' Mid returns an empty string when the start is past the end of pData, so a short
                ' record yields blank trailing fields instead of an exception.
                holdRow("gDocID") = Mid(pData, 1, 9).Trim
                holdRow("gDocDate") = Mid(pData, 10, 10).Trim
                holdRow("gKey") = Mid(pData, 20, 20).Trim
                holdRow("gDescription") = Mid(pData, 40, 60).Trim
                holdRow("gFileType") = Mid(pData, 100, 4).Trim
                holdRow("gUploadDate") = Mid(pData, 104, 10).Trim
                holdRow("gTimesViewed") = Mid(pData, 114, 4).Trim
                holdRow("gLastUser") = Mid(pData, 118, 30).Trim
                holdRow("gLastUserDate") = Mid(pData, 148, 10).Trim
                holdRow("gLastUserTime") = Mid(pData, 158, 5).Trim
                holdRow("gDistrict") = Mid(pData, 163, 3).Trim

                _Attachment_DataSet.Tables("Table1").Rows.Add(holdRow)
            Catch ex As Exception
            End Try
        End Sub

        ''' <summary>
        ''' Builds the 113-character request: District 1-3, Year 4-7, AppID 8-13, DocumentType
        ''' 14-19, Key 20-39, FileType 40-43, start date 44-53, end date 54-63, and spaces after
        ''' that. The function name serves as the result variable; if an exception occurs, the
        ''' partly filled string is returned.
        ''' </summary>
        Public Overrides Function ToString() As String
            '
            ' *******************************************************************************
            '   Override ToString so that we construct only what we want to send to the server.
            ' *******************************************************************************
            ToString = ""
            Try
                ' The string is padded to full length first, because the Mid statement replaces
                ' characters in place and never lengthens the string.
                ToString = ToString.PadRight(113, " "c)
                ' District "7" becomes "007". A value longer than 3 characters is not shortened by
                ' PadLeft, but the Mid statement writes only the first 3, so "1234" becomes "123".
                Mid(ToString, 1, 3) = Me.District.PadLeft(3, "0"c)
                ' Not padded: the Mid statement replaces only as many characters as the value has,
                ' so the padding spaces fill the rest of the slot.
                Mid(ToString, 4, 4) = Me.Year
                Mid(ToString, 8, 6) = Me.AppID.PadRight(6, " "c)
                Mid(ToString, 14, 6) = Me.DocumentType.PadRight(6, " "c)
                ' PadRight fills short keys with spaces, and the Mid statement cuts longer keys at
                ' 20 characters.
                Mid(ToString, 20, 20) = Me.Key.PadRight(20, " "c)
                Mid(ToString, 40, 4) = Me.FileType.PadRight(4, " "c)

                '  Start Upload Date
                If Not isZeroDate(Me.StartUploadDate) Then
                    ' The date slot is written only when a real date is set; otherwise it stays as
                    ' spaces.
                    Mid(ToString, 44, 10) = getMMDDYYYYDateFromDate(Me.StartUploadDate)
                End If

                '  End Upload Date
                If Not isZeroDate(Me.EndUploadDate) Then
                    Mid(ToString, 54, 10) = getMMDDYYYYDateFromDate(Me.EndUploadDate)
                End If
            Catch ex As Exception
            End Try
            Return ToString
        End Function


        Public Sub New()
            ' The result table exists from construction on, so search replies can be added
            ' straight away.
            SetupDataSetForAttachmentRecords()
        End Sub
    End Class

    ''' <summary>
    ''' A download request plus the downloaded content. ToString builds the request,
    ''' AddHeaderInformation records the first reply record, AddFileString collects every later
    ''' record, and FileName and FileAsString give the result.
    ''' </summary>
    Public Class RetrieveFileData
        Public District As String = ""
        Public Year As String = ""
        Public AppID As String = ""
        Public DocID As String = ""
        Public RecordType As String = ""
        Public RecordKey As String = ""

        '  Used for managing the encoding of the string sent from the 
        '    server to a usable string for us, not something to be sent
        '    back and forth.
        Private holdFileType As String = ""
        ''' <summary>
        ''' Document code from the header; FileName puts it in front of the extension.
        ''' </summary>
        Private holdDocIDCode As String = ""
        Private holdFileSize As Integer = 0
        Private holdFileDesc As String = ""
        ''' <summary>
        ''' Estimated record count from the header; PercentComplete divides by it.
        ''' </summary>
        Private holdEstimate As Integer = 0
        ''' <summary>
        ''' Stays Nothing until the first file chunk arrives.
        ''' </summary>
        Private holdRecords() As String = Nothing

        ''' <summary>
        ''' For example, a code of "123" and a type of "PDF" give "123.PDF"; before the header
        ''' arrives the result is ".".
        ''' </summary>
        Public Function FileName() As String
            Return holdDocIDCode & "." & holdFileType
        End Function

        ''' <summary>
        ''' Joins the chunks in arrival order. If no chunk has arrived, the result is an empty
        ''' string.
        ''' </summary>
        Public Function FileAsString() As String
            '
            ' ************************************************************************************
            '   Return the ENTIRE string as just ONE STRING.
            '   (NOT an array).
            ' ************************************************************************************
            If IsNothing(holdRecords) Then Return ""

            Dim holdStr As New System.Text.StringBuilder

            For i As Integer = 0 To UBound(holdRecords)
                holdStr.Append(holdRecords(i))
            Next

            Return holdStr.ToString
        End Function

        ''' <summary>
        ''' Rounds by adding 0.5 before CInt. If holdEstimate is 0 (no header, or a non-numeric
        ''' estimate field), the division gives infinity or NaN, and CInt throws.
        ''' </summary>
        Public Function PercentComplete(ByVal pRecCount As Integer) As Integer
            '
            ' ************************************************************************************
            '   Get the percent complete based on the estimate.
            ' ************************************************************************************
            Return CInt((pRecCount / holdEstimate) * 100 + 0.5)
        End Function
        ''' <summary>
        ''' Each call copies the existing array into a new one that is one slot larger and puts the
        ''' chunk in the last slot.
        ''' </summary>
        Public Sub AddFileString(ByVal pData As String)
            '
            ' ******************************************************************************************
            ' Add to the array of records
            ' ******************************************************************************************
            Try
                If IsNothing(holdRecords) Then
                    '
                    ' Build the FIRST code element -
                    ' *************************************************************************************
                    ReDim holdRecords(0)
                    holdRecords(0) = pData
                Else
                    Dim ubnd As Integer = UBound(holdRecords) + 1

                    ReDim Preserve holdRecords(ubnd)

                    holdRecords(ubnd) = pData
                End If
            Catch ex As Exception
            End Try
        End Sub

        ''' <summary>
        ''' Parses the header: FileType 1-4, document code 5-13, FileSize 14-25, description 26-85,
        ''' estimate 86-95. A non-numeric size or estimate is ignored and leaves the earlier value,
        ''' which is 0 for a new object.
        ''' </summary>
        Public Sub AddHeaderInformation(ByVal pData As String)
            '
            ' ******************************************************************************************
            ' Add header data to the string
            ' ******************************************************************************************
            Try
                holdFileType = Mid(pData, 1, 4).Trim
                holdDocIDCode = Mid(pData, 5, 9).Trim
                Try
                    holdFileSize = CInt(Mid(pData, 14, 12).Trim)
                Catch ex As Exception
                End Try
                holdFileDesc = Mid(pData, 26, 60).Trim
                Try
                    holdEstimate = CInt(Mid(pData, 86, 10).Trim)
                Catch ex As Exception
                End Try

            Catch ex As Exception
            End Try
        End Sub

        ''' <summary>
        ''' Builds the 98-character request: District 1-3, Year 4-7, DocID 8-16, AppID 17-22,
        ''' RecordType 23-28, RecordKey 29-48, and spaces after that. DocID comes before AppID here,
        ''' unlike the search request.
        ''' </summary>
        Public Overrides Function ToString() As String
            '
            ' *******************************************************************************
            '   Override ToString so that we construct only what we want to send to the server.
            ' *******************************************************************************
            ToString = ""
            Try
                ToString = ToString.PadRight(98, " "c)
                ' Zero-padded on the left exactly as in the search request, so "7" becomes "007".
                Mid(ToString, 1, 3) = Me.District.PadLeft(3, "0"c)
                Mid(ToString, 4, 4) = Me.Year
                Mid(ToString, 8, 9) = Me.DocID.PadRight(9, " "c)
                Mid(ToString, 17, 6) = Me.AppID.PadRight(6, " "c)
                Mid(ToString, 23, 6) = Me.RecordType.PadRight(6, " "c)
                ' Values longer than their slot are cut by the Mid statement; shorter ones are
                ' padded with spaces.
                Mid(ToString, 29, 20) = Me.RecordKey.PadRight(20, " "c)

            Catch ex As Exception
            End Try
            Return ToString
        End Function
    End Class

    ''' <summary>
    ''' Carries only the document ID for a delete request.
    ''' </summary>
    Public Class DeleteFileData
        Public DocID As String = ""

        Public Overrides Function ToString() As String
            '
            ' *******************************************************************************
            '   Override ToString so that we construct only what we want to send to the server.
            ' *******************************************************************************
            ToString = ""
            Try
                ' A 30-character request whose first 9 characters are the DocID and whose
                ' remaining 21 are spaces; a longer DocID is cut at 9 characters.
                ToString = ToString.PadRight(30, " "c)
                Mid(ToString, 1, 9) = Me.DocID.PadRight(9, " "c)
            Catch ex As Exception
            End Try
            Return ToString
        End Function
    End Class
#End Region

End Class
