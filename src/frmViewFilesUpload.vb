Imports System.IO

''' <summary>
''' The attachment state lives in a Shared field, so every open copy of this form reads and writes
''' the same file data and field values.
''' </summary>
Public Class frmViewFilesUpload

    Private _SSManager As TELTANORSystem.TELTANORNetBase.TELTANORStatusStripManager
    ''' <summary>
    ''' While this is True, setting Mode skips EnableDisableFields.
    ''' </summary>
    Private _InitialLoad As Boolean = False             ' Used to bypass events on the initial load

    ' Class level variables.
    Private Shared _AttachmentProcessing As New AttachmentProcessing

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoGLAPPLICATION24")

    End Sub

    ''' <summary>
    ''' The ADD, EDIT, VIEW or APPROVE operating mode of the form.
    ''' </summary>
    Private _Mode As TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE
    Public Property Mode() As TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE
        Get
            Return Me._Mode
        End Get
        Set(ByVal Value As TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE)
            Me._Mode = Value

            ' Configure the status strip for operations.
            Try
                ' _SSManager is created only in Load, so setting Mode before the form loads throws
                ' here and the error is ignored.
                Me._SSManager.SetUpStatusStrips(True, True, True, True, False, True, True, True, True, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORStatusStripMode.ShowDefault, Me.Mode)
            Catch ex As Exception
                ' Occurs in loading versus normal display on screen
            End Try

            ' Process extended "on screen" value changes here.
            If Not Me._InitialLoad Then
                EnableDisableFields()
            End If
        End Set
    End Property

    Private Sub frmViewFilesUpload_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' Removes the key-up handlers that Load added to the text boxes.
            RemoveHandlersForTELTANORTextBoxKeyup(Me)

        Catch ex As Exception
            ' Ignore error.
        End Try
    End Sub

    Private Sub frmUploadFile_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.SetupIcons()
        Me.setupFormCaption()

        ' ----- Establish a status strip manager.
        Me._SSManager = New TELTANORSystem.TELTANORNetBase.TELTANORStatusStripManager(Me)
        ' Load the default status strip as well as the customized strips. 
        ' True will be for the AppUser panel. True will be for the GLPeriod panel.
        ' False will be to to ensure that the GLFiscal year value does NOT appear on THIS particular form.
        ' True will be the datechanged timer.
        ' The next two values determine whether to position the cursor at the end of the data in the [Address] or [Document] controls.
        ' The order I pass these values has to be the order in which they are picked up or a value will be assigned to the wrong control.

        Me._SSManager.SetUpStatusStrips(True, True, True, True, False, True, True, True, True,
                                                    TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORStatusStripMode.ShowDefault,
                                                    Me.Mode)

        ' The dropdowns must be filled before ImportFile, which reads cboDocType for the size
        ' limit and sets cboFileType and txtDesc from the chosen file.
        LoadDropdowns()
        EnableDisableFields()
        ' Opens the file dialog as soon as the form loads. ImportFile calls EnableDisableFields
        ' itself, so Save stays off if the dialog is cancelled.
        ImportFile()

        Try
            AddHandlersForTELTANORTextBoxKeyup(Me)
        Catch ex As Exception
            ' Ignore this error.
        End Try

    End Sub

    Private Sub tsbSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSave.Click, tsbSave.Click
        SaveData()
    End Sub

    Private Sub tsmImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuImport.Click, tsbImport.Click
        ImportFile()
    End Sub

    Private Sub tsmClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuClose.Click, tsbClose.Click
        Me.Close()
    End Sub

    Private Sub cboAppID_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboAppID.SelectedIndexChanged

        ' Change Application ID could effect the Document Type combobox.
        Try
            ' This also runs while cboAppID is being bound. Any error is ignored and leaves the
            ' previous document type list in place.
            Me.cboDocType.DataSource = CybeLia.modViewFilesSupport.BuildDataTableForDocType(Me.cboAppID.SelectedValue.ToString)
            Me.cboDocType.DisplayMember = "Description"
            Me.cboDocType.ValueMember = "Value"

        Catch ex As Exception
            ' Ignore error.
        End Try

    End Sub

#Region " Save - Validate - Fields "

    Private Sub SaveData()
        Try
            ' The file type list starts with a single-space entry, which trims to "" and means no
            ' type was chosen.
            If Me.cboFileType.SelectedValue.ToString.Trim() = "" Then
                MsgBox("A file type must be selected.", MsgBoxStyle.OkOnly, "Upload File")
                Exit Sub
            End If

            If Me.txtDesc.Text.Trim() = "" Then
                MsgBox("A description must be selected.", MsgBoxStyle.OkOnly, "Upload File")
                Exit Sub
            End If

            ' The form is disabled while validating and saving so the user cannot click Save
            ' again. The Finally block re-enables it on every exit, including the size-limit Exit
            ' Subs.
            Me.Enabled = False

            If Not ValidData() Then
                Me.Enabled = True
                Exit Sub
            End If

            ' Assign the ScreenData values to the Class variables.
            With _AttachmentProcessing
                .District = Me.cboDistrict.SelectedValue.ToString
                .Year = Me.cboYear.SelectedValue.ToString
                .AppID = Me.cboAppID.SelectedValue.ToString
                .DocumentType = Me.cboDocType.SelectedValue.ToString
                .Key = Me.txtKey.Text
                .FileDesc = Me.txtDesc.Text
                .FileType = Me.cboFileType.SelectedValue.ToString
                .CompressedFlag = Me.cboCompressed.SelectedValue.ToString
                .FileData = _AttachmentProcessing.FileString
            End With

            ' The document type may have changed since the file was picked, so the per-type limit
            ' is checked again here against the stored data.
            Dim DocType As String = _AttachmentProcessing.DocumentType.Trim

            ' Check for file size limits entered in User Security Attachment File Size Limits.
            Dim FileSizeLen As Integer = _AttachmentProcessing.FileString.Length
            Select Case DocType
                Case "REQ"
                    ' Check for file size limits entered in User Security Attachment File Size Limits.
                    If UserSecurityManager.USERSEC_ATTFS.RQFileSizeLimited Then
                        ' The test is strictly greater, so a file exactly at the limit passes. For
                        ' example, with a limit of 1,000,000, a 1,000,000-byte file is accepted
                        ' and a 1,000,001-byte file is rejected. Types other than REQ, PM and PO
                        ' have no limit.
                        Dim RQFileSize As Integer = UserSecurityManager.USERSEC_ATTFS.RQFileSize
                        If FileSizeLen > RQFileSize Then
                            MsgBox("The file length (" & Format(FileSizeLen, "#,##0") & ") exceeds the maximum allowed size for " & DocType & " (" & Format(RQFileSize, "#,##0") & ").", MsgBoxStyle.Critical, "Upload Attachment")
                            Exit Sub
                        End If
                    End If
                Case "PM"
                    ' Check for file size limits entered in User Security Attachment File Size Limits.
                    If UserSecurityManager.USERSEC_ATTFS.PMFileSizeLimited Then
                        Dim PMFileSize As Integer = UserSecurityManager.USERSEC_ATTFS.PMFileSize
                        If FileSizeLen > PMFileSize Then
                            MsgBox("The file length (" & Format(FileSizeLen, "#,##0") & ") exceeds the maximum allowed size for " & DocType & " (" & Format(PMFileSize, "#,##0") & ").", MsgBoxStyle.Critical, "Upload Attachment")
                            Exit Sub
                        End If
                    End If
                Case "PO"
                    ' Check for file size limits entered in User Security Attachment File Size Limits.
                    If UserSecurityManager.USERSEC_ATTFS.POFileSizeLimited Then
                        Dim POFileSize As Integer = UserSecurityManager.USERSEC_ATTFS.POFileSize
                        If FileSizeLen > POFileSize Then
                            MsgBox("The file length (" & Format(FileSizeLen, "#,##0") & ") exceeds the maximum allowed size for " & DocType & " (" & Format(POFileSize, "#,##0") & ").", MsgBoxStyle.Critical, "Upload Attachment")
                            Exit Sub
                        End If
                    End If
            End Select

            ' The form closes only when AttachmentUpdated is True. Otherwise DBError is shown and
            ' the form stays open with its data, so the user can retry.
            If _AttachmentProcessing.AttachmentUpdated Then
                Me.Enabled = True
                Me.Close()
            Else
                Me.Enabled = True
                MsgBox(_AttachmentProcessing.DBError, MsgBoxStyle.OkOnly, "Upload Attachment")
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Upload Attachment")

        Finally
            Me.Enabled = True

        End Try

    End Sub

    Private Function ValidData() As Boolean

        If Me.cboDocType.SelectedValue.ToString.Trim = "" Then
            MsgBox("A valid Document Type must be selected", MsgBoxStyle.OkOnly, "Upload Attachment")
            Try
                Me.cboDocType.Focus()
            Catch ex As Exception
                ' Ignore error.
            End Try

            Return False
        End If

        Return True

    End Function

#End Region

#Region " Support Functions "

    ''' <summary>
    ''' Clears any earlier file first. A cancelled dialog, a failed size check or an error therefore
    ''' leaves no file, and EnableDisableFields turns Save off.
    ''' </summary>
    Private Sub ImportFile()
        Try
            ' Load the label.
            lblFile.Text = "File :"

            ' Empty the array holding the Attachment.
            _AttachmentProcessing.FileString = ""

            ' Load the variable with the import file name.
            Dim impFile As String = ""

            ' Pick the import file.
            With Me.OpenFileDialog1
                .CheckFileExists = True
                .ShowReadOnly = False
                .Multiselect = False
                ' These are the same extensions as the non-blank entries in the File Type list, so
                ' the extension of a picked file normally matches a list value.
                .Filter = "Select File|*.DOC;*.DOCX;*.TIF;*.JPG;*.PDF;*.TXT;*.XLS;*.XLSX"
                .FilterIndex = 2
                .FileName = ""

                If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                    Using Strm As Stream = .OpenFile

                    ' The size is checked only when a document type is selected, and only for REQ,
                    ' PM and PO.
                    If Me.cboDocType.SelectedValue IsNot Nothing Then
                        ' Check for file size limits entered in User Security Attachment File Size Limits.
                        Select Case Me.cboDocType.SelectedValue.ToString
                            Case "REQ"
                                If UserSecurityManager.USERSEC_ATTFS.RQFileSizeLimited Then
                                    If Strm.Length > UserSecurityManager.USERSEC_ATTFS.RQFileSize Then
                                        MsgBox("The file length exceeds the maximum allowed size.", MsgBoxStyle.OkOnly, "Upload Attachment")
                                        ' Exit Try skips the read, so FileString stays "" and Save
                                        ' stays disabled.
                                        Exit Try
                                    End If
                                End If
                            Case "PM"
                                ' Check for file size limits entered in User Security Attachment File Size Limits.
                                If UserSecurityManager.USERSEC_ATTFS.PMFileSizeLimited Then
                                    If Strm.Length > UserSecurityManager.USERSEC_ATTFS.PMFileSize Then
                                        MsgBox("The file length exceeds the maximum allowed size.", MsgBoxStyle.OkOnly, "Upload Attachment")
                                        Exit Try
                                    End If
                                End If
                            Case "PO"
                                ' Check for file size limits entered in User Security Attachment File Size Limits.
                                If UserSecurityManager.USERSEC_ATTFS.POFileSizeLimited Then
                                    If Strm.Length > UserSecurityManager.USERSEC_ATTFS.POFileSize Then
                                        MsgBox("The file length exceeds the maximum allowed size.", MsgBoxStyle.OkOnly, "Upload Attachment")
                                        Exit Try
                                    End If
                                End If
                        End Select
                    End If

                    ' In VB the bound is the upper index, so a 0-byte file gives an empty array,
                    ' an empty FileString and a disabled Save. A stream longer than
                    ' Integer.MaxValue makes CInt throw, and the catch below ignores it.
                    Dim ArrayBytes(CInt(Strm.Length) - 1) As Byte

                    ' ----- Get the non-HTML picture values into an array.
                    Strm.Read(ArrayBytes, 0, CInt(Strm.Length))
                    Strm.Close()

                    ' Store the binary value of the picture in the form variable.
                    _AttachmentProcessing.FileString = ByteArrayToString(ArrayBytes)

                    impFile = .FileName

                    ' Display in heading the name of the file.
                    lblFile.Text &= " " & .FileName

                    ' Get the file extension.
                    Dim intExtPos As Integer = (impFile.LastIndexOf(".") + 1)
                    ' Worked example: for "C:\Docs\inv.pdf", LastIndexOf(".") is 11, so intExtPos
                    ' is 12 and Mid$(path, 13, 3) gives "pdf". With no dot, intExtPos is 0 and the
                    ' whole path is returned.
                    Dim FileExt As String = Mid$(impFile, intExtPos + 1, Len(impFile) - intExtPos).Trim

                    ' Filter by extension the correct picture type.
                    Me.cboFileType.SelectedValue = FileExt.ToUpper

                    ' Get the file description.
                    Dim intDescPos As Integer = (impFile.LastIndexOf("\") + 1)
                    ' Worked example: for "C:\Docs\inv.pdf", LastIndexOf("\") is 7, so Mid$(path,
                    ' 9, 7) gives "inv.pdf". The description keeps the extension.
                    Dim FileDesc As String = Mid$(impFile, intDescPos + 1, Len(impFile) - intDescPos).Trim

                    ' Populate the file description.
                    txtDesc.Text = FileDesc
                    End Using

                End If
            End With

        Catch ex As Exception
            ' Ignore this error.

        End Try

        EnableDisableFields()

    End Sub

    ''' <summary>
    ''' Produces exactly one Char per byte, so the string length equals the file size in bytes. The
    ''' size checks in SaveData rely on this.
    ''' </summary>
    Private Shared Function ByteArrayToString(ByVal byteArray As Byte()) As String

        Try
            Dim ArrayLength As Integer = byteArray.Length()
            If byteArray Is Nothing Then

                Return New String(CChar(Space(1)), ArrayLength)

            Else
                Dim stringBuilder As System.Text.StringBuilder = New System.Text.StringBuilder

                For Each cell As Byte In byteArray
                    stringBuilder.Append(Chr(cell))
                Next

                Return stringBuilder.ToString
            End If

        Catch expException As Exception
            ' The error is shown and then rethrown. ImportFile catches the rethrown exception and
            ' ignores it, leaving FileString empty.
            MsgBox("Error in ByteArrayToString.  Class>BDEVOL and structure>D_ACCOUNT." & _
                           "  message>" & expException.Message.ToString & _
                           "<stacktrace>" & expException.StackTrace.ToString)
            Throw New ApplicationException("Error in ByteArrayToString.  Class>BDEVOL and structure>D_ACCOUNT." & _
                           "  message>" & expException.Message.ToString & _
                           "<stacktrace>" & expException.StackTrace.ToString)

        End Try

    End Function

    Private Sub DisplayStatus(ByVal msg As String)
        TELTANORSystem.TELTANORNetBase.TELTANORStatusStripManager.setStatusMessage(Me, msg)
    End Sub

    Private Sub EnableDisableFields()
        ' Save is allowed only while a file's data is held. This is what stops an upload with no
        ' file.
        If _AttachmentProcessing.FileString.Trim() = "" Then
            Me.mnuSave.Enabled = False
            Me.tsbSave.Enabled = False
        Else
            Me.mnuSave.Enabled = True
            Me.tsbSave.Enabled = True
        End If
    End Sub

    Private Sub SetupIcons()

        SetupMenuAndButtonAuto(mnuClose, tsbClose, "icoEXITS24", Nothing, Nothing)
        SetupMenuAndButtonAuto(mnuImport, tsbImport, "icoQUICKADD24", Nothing, Nothing)
        SetupMenuAndButtonAuto(mnuSave, tsbSave, "icoDISJ24", Nothing, Nothing)

    End Sub


    Private Sub setupFormCaption()

        ' ----- Establish the form caption, displaying the current district if possible.
        Try
            ' CurrentDistRecord may be unavailable, in which case the caption falls back to "NO
            ' NAME".
            TELTANORSystem.TELTANORNetBase.CoreRoutines.SetupFormCaption(Me, "Upload Attachment", TELTANORSystem.TELTANORNetBase.TELTANORClass.UserDiNo & " - " & CurrentDistRecord.Name, "TELTANOR/OASIS")

        Catch ex As Exception
            TELTANORSystem.TELTANORNetBase.CoreRoutines.SetupFormCaption(Me, "Upload Attachment", TELTANORSystem.TELTANORNetBase.TELTANORClass.UserDiNo & " - NO NAME", "TELTANOR/OASIS")

        End Try

    End Sub

#End Region

#Region " Load Screen for New/Copy/Edit/Delete/View "

    Private Sub LoadDropdowns()

        ' Populate the District No combobox.
        Try
            With Me.cboDistrict
                .DataSource = _DistrictRecord.DistrictDropdown(TELTANORSystem.TELTANORNetBase.TELTANORClass.UserYear, False, True)
                .DisplayMember = "Display"
                .ValueMember = "No"
                ' The district defaults to the user's current district.
                .SelectedValue = TELTANORSystem.TELTANORNetBase.TELTANORClass.UserDiNo
            End With

        Catch ex As Exception
            ' Ignore error.
        End Try

        ' Populate the Compressed combobox.
        Try
            Dim holdDataSet As New DataTable("holdDataSet")
            holdDataSet.Columns.Add("Value", Type.GetType("System.String"))
            holdDataSet.Columns.Add("Description", Type.GetType("System.String"))

            Dim dtRow As DataRow = holdDataSet.NewRow()
            dtRow("Value") = "N"
            dtRow("Description") = "N - No"
            holdDataSet.Rows.Add(dtRow)

            dtRow = holdDataSet.NewRow()
            dtRow("Value") = "Y"
            dtRow("Description") = "Y - Yes"
            holdDataSet.Rows.Add(dtRow)

            With Me.cboCompressed
                .DataSource = holdDataSet
                .DisplayMember = "Description"
                .ValueMember = "Value"
                ' Compression defaults to Y.
                .SelectedValue = "Y"
            End With

        Catch ex As Exception
            ' Ignore error.
        End Try

        ' Populate the Fiscal Year combobox.
        Try
            Dim holdtable As New DataTable("holdDataSet")
            holdtable.Columns.Add("Value", System.Type.GetType("System.String"))
            holdtable.Columns.Add("Description", System.Type.GetType("System.String"))

            Dim holdValue As String = "  "
            ' Values are four-digit strings from 1995 to 2044. The user's year must convert to one
            ' of these for a year to be preselected.
            For FYR As Integer = 1995 To 2044
                holdValue = FYR.ToString.PadLeft(2, CChar("0"))
                Dim dtRow As DataRow = holdtable.NewRow()
                dtRow("Value") = holdValue
                dtRow("Description") = holdValue
                holdtable.Rows.Add(dtRow)
            Next

            With Me.cboYear
                .DataSource = holdtable
                .DisplayMember = "Description"
                .ValueMember = "Value"
                .SelectedValue = GetFourDigitYear(TELTANORSystem.TELTANORNetBase.TELTANORClass.UserYear)
            End With

        Catch ex As Exception
            ' Ignore this error.
        End Try

        ' Populate the Application combobox.
        Try
            Dim holdtable As New DataTable("holdDataSet")
            holdtable.Columns.Add("Value", System.Type.GetType("System.String"))
            holdtable.Columns.Add("Description", System.Type.GetType("System.String"))

            Dim dtRow As DataRow = holdtable.NewRow()
            dtRow("Value") = "APY"
            dtRow("Description") = "APY    - AP/Purchasing"
            holdtable.Rows.Add(dtRow)

            dtRow = holdtable.NewRow()
            dtRow("Value") = "PER"
            dtRow("Description") = "PER    - Personnel"
            holdtable.Rows.Add(dtRow)

            dtRow = holdtable.NewRow()
            dtRow("Value") = "PAY"
            dtRow("Description") = "PAY    - Payroll"
            holdtable.Rows.Add(dtRow)

            dtRow = holdtable.NewRow()
            dtRow("Value") = "RET"
            dtRow("Description") = "RET    - Retirement"
            holdtable.Rows.Add(dtRow)

            dtRow = holdtable.NewRow()
            dtRow("Value") = "VND"
            dtRow("Description") = "VND    - Vendors"
            holdtable.Rows.Add(dtRow)

            ' Sort table.
            Dim sortColumns As String = "Description"
            Dim sAscDesc As String = " ASC"
            ' Binding goes through DefaultView, so the list shows in Description order: APY, PAY,
            ' PER, RET, VND.
            holdtable.DefaultView.Sort = String.Format("{0} {1}", sortColumns, sAscDesc)

            ' Fill Application dropdown.
            With Me.cboAppID
                .DataSource = holdtable
                .DisplayMember = "Description"
                .ValueMember = "Value"
                .SelectedValue = "APY"
            End With

            ' Populate the Document Type combobox.
            With Me.cboDocType
                ' This is built directly for APY so the document types match the default
                ' application, even if the change handler failed during binding.
                .DataSource = CybeLia.modViewFilesSupport.BuildDataTableForDocType("APY")
                .DisplayMember = "Description"
                .ValueMember = "Value"
            End With

        Catch ex As Exception
            ' Ignore this error.
        End Try

        ' Populate the File Type combobox.
        Try
            Dim holdDataSet As New DataTable("holdDataSet")
            holdDataSet.Columns.Add("Value", Type.GetType("System.String"))
            holdDataSet.Columns.Add("Description", Type.GetType("System.String"))

            Dim dtRow As DataRow = holdDataSet.NewRow()
            ' The single-space entry sorts first and is the "nothing chosen" value that SaveData
            ' rejects.
            dtRow("Value") = " "
            dtRow("Description") = " "
            holdDataSet.Rows.Add(dtRow)

            dtRow = holdDataSet.NewRow()
            dtRow("Value") = "PDF"
            dtRow("Description") = "PDF"
            holdDataSet.Rows.Add(dtRow)

            dtRow = holdDataSet.NewRow()
            dtRow("Value") = "JPG"
            dtRow("Description") = "JPG"
            holdDataSet.Rows.Add(dtRow)

            dtRow = holdDataSet.NewRow()
            dtRow("Value") = "XLS"
            dtRow("Description") = "XLS"
            holdDataSet.Rows.Add(dtRow)

            dtRow = holdDataSet.NewRow()
            dtRow("Value") = "XLSX"
            dtRow("Description") = "XLSX"
            holdDataSet.Rows.Add(dtRow)

            dtRow = holdDataSet.NewRow()
            dtRow("Value") = "DOC"
            dtRow("Description") = "DOC"
            holdDataSet.Rows.Add(dtRow)

            dtRow = holdDataSet.NewRow()
            dtRow("Value") = "DOCX"
            dtRow("Description") = "DOCX"
            holdDataSet.Rows.Add(dtRow)

            dtRow = holdDataSet.NewRow()
            dtRow("Value") = "TIF"
            dtRow("Description") = "TIF"
            holdDataSet.Rows.Add(dtRow)

            dtRow = holdDataSet.NewRow()
            dtRow("Value") = "TXT"
            dtRow("Description") = "TXT"
            holdDataSet.Rows.Add(dtRow)

            ' Sort table.
            Dim sortColumns As String = "Description"
            Dim sAscDesc As String = " ASC"
            holdDataSet.DefaultView.Sort = String.Format("{0} {1}", sortColumns, sAscDesc)

            With Me.cboFileType
                .DataSource = holdDataSet
                .DisplayMember = "Description"
                .ValueMember = "Value"
                ' This starts with no file type. ImportFile replaces it with the upper-cased
                ' extension of the picked file.
                .SelectedValue = " "
            End With

        Catch ex As Exception
            ' Ignore this error.
        End Try

    End Sub

#End Region

    '** NOT USED IN TELTANOR/OASIS **
    ' ----- Update the progress bar.
    Private Sub UpdateProgressBar(ByVal Percent As Integer, ByVal ProgressBarOn As Boolean)

        ' ----- Either show or hide the progressbar.
        If (ProgressBarOn = True) Then
            Me._SSManager.ProgressbarPanel.Visible = True
        Else
            Me._SSManager.ProgressbarPanel.Visible = False
        End If

        ' ----- Show the percentage progress.
        Me._SSManager.ProgressbarPanel.Value = Percent

    End Sub

End Class
