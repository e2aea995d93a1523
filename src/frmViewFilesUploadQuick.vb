Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORNetBase.CoreRoutines
Imports TELTANORSystem.TELTANORNetBase.TELTANORGlobal
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports System.Environment
Imports System.IO

Public Class frmViewFilesUploadQuick
    Private _SSManager As TELTANORStatusStripManager 'basic status strip manager for form
    Private _InitialLoad As Boolean = False 'attempt to keep from processing controls twice (enabling/disabling).
    Private _Mode As DATA_FORM_MODE 'One of the TELTANORNetBase.TELTANOREnumerations.DATA_FORM_MODE choices
    Private _holdFileName As String = ""

    Public Event AttachmentAdded()

    ''' <summary>
    ''' These four are read once for the whole type, not once per window. SaveSettings writes back
    ''' into them, so later windows in the same session reuse the last saved geometry without
    ''' reading the store again. The size defaults equal MinimumSize (626 x 298).
    ''' </summary>
    Private Shared formLocationX As String = QSSXDSProxy.SettingValue("GENERAL", "frmUploadFileQuickLocX", "0")
    Private Shared formLocationY As String = QSSXDSProxy.SettingValue("GENERAL", "frmUploadFileQuickLocY", "0")
    Private Shared formWidth As String = QSSXDSProxy.SettingValue("GENERAL", "frmUploadFileQuickWidth", "626")
    Private Shared formHeight As String = QSSXDSProxy.SettingValue("GENERAL", "frmUploadFileQuickHeight", "298")

    ''' <summary>
    ''' Shared, so every open instance of this form reads and writes the same record keys and file
    ''' data. The constructor of a second window replaces the first one's values.
    ''' </summary>
    Private Shared _AttachmentProcessing As New AttachmentProcessing

#Region "Form Methods"

    ''' <summary>
    ''' constructor to set up form information.  The district, year, application id, document type and key
    ''' identify the record that the uploaded attachment belongs to.
    ''' </summary>
    ''' <param name="pDistrict"></param>
    ''' <param name="pYear"></param>
    ''' <param name="pAppID"></param>
    ''' <param name="pTransactionType"></param>
    ''' <param name="pKey"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal pDistrict As String, ByVal pYear As String, ByVal pAppID As String, ByVal pTransactionType As String, ByVal pKey As String)

        InitializeComponent()
        Me.Icon = TELTANORGlobal.GetTELTANORIcon("icoGLAPPLICATION24")

        ' The constructor fills the shared record keys here. A window opened later overwrites
        ' them.
        _AttachmentProcessing.District = pDistrict
        _AttachmentProcessing.Year = pYear
        _AttachmentProcessing.AppID = pAppID
        _AttachmentProcessing.DocumentType = pTransactionType
        _AttachmentProcessing.Key = pKey

    End Sub

    Public Property Mode() As DATA_FORM_MODE
        Get
            Return _Mode
        End Get
        Set(ByVal value As DATA_FORM_MODE)

            _Mode = value
            ' If Mode is set before Load, _SSManager is still Nothing, so this call throws and the
            ' error is ignored. Load then sets up the status strips using the current Mode.
            Try
                'NOTE: Users of lovely form template should set constraint checkers in the form for Me.Mode = DATA_FORM_MODE.FM_EDIT when form 
                _SSManager.SetUpStatusStrips(True, True, True, True, False, True, True, True, True, TELTANORStatusStripMode.Sum2, Me.Mode)
            Catch ex As Exception
                'do nothing
            End Try

            'If the form is already loaded  and we are switching modes we need to re-enable/disable some fields
            If Not _InitialLoad Then EnableDisableFields()

        End Set
    End Property

    Private Sub frmViewFilesUploadQuick_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        'turn off enter-to-tab for this text box
        Try
            ' Removes the enter-to-tab handlers that Load added, so they do not outlive the form.
            modGlobal.RemoveHandlersForTELTANORTextBoxKeyup(Me)
        Catch ex As Exception
            'do nothing
        End Try
    End Sub

    Private Sub frmUploadFileQuick_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Set up the Icons then load the form settings
        SetupIcons()
        ' Must run before ImportFile, because ImportFile selects a row in cboFileType by the
        ' file's extension.
        LoadDropdowns()
        setupFormCaption()

        'Set up the form's status strip manager
        _SSManager = New TELTANORStatusStripManager(Me)
        _SSManager.SetUpStatusStrips(True, True, True, True, False, True, True, True, True, TELTANORStatusStripMode.Sum2, Me.Mode)

        LoadSettings()
        EnableDisableFields()

        'set up the enter-to-tab functionality
        Try
            modGlobal.AddHandlersForTELTANORTextBoxKeyup(Me)
        Catch ex As Exception
            'Do nothing
        End Try
        ' Opens the file dialog as soon as the window loads. Upload stays disabled until a file
        ' has been read.
        Call ImportFile()

    End Sub

    Private Sub frmUploadFileQuick_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'Save loaded settings and update with current form state (e.g. maximized)
        SaveSettings()

    End Sub
#End Region

    Private Sub tsbSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbSave.Click, mnuSave.Click
        ' Save our work.
        SaveData()

    End Sub

    Private Sub tsmImport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuImport.Click, tsbImport.Click
        ' Select the file to upload.
        ImportFile()

    End Sub
    Private Sub tsmClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbClose.Click, mnuClose.Click
        ' close this form
        Me.Close()

    End Sub

    Private Sub LoadDropdowns()

        Try
            Dim dsFTY As New DataTable("holdDataSet")
            With dsFTY
                .Columns.Add("Value", Type.GetType("System.String"))
                .Columns.Add("Description", Type.GetType("System.String"))
                Dim myDataRow As DataRow

                myDataRow = .NewRow
                ' The blank row stands for "no type chosen". SaveData rejects it because " " trims
                ' to "". An ascending sort keeps it first, since a space sorts before letters.
                myDataRow.Item("Value") = " "
                myDataRow.Item("Description") = " "
                .Rows.Add(myDataRow)

                myDataRow = .NewRow
                myDataRow.Item("Value") = "PDF"
                myDataRow.Item("Description") = "PDF"
                .Rows.Add(myDataRow)

                myDataRow = .NewRow
                myDataRow.Item("Value") = "JPG"
                myDataRow.Item("Description") = "JPG"
                .Rows.Add(myDataRow)

                myDataRow = .NewRow
                myDataRow.Item("Value") = "XLS"
                myDataRow.Item("Description") = "XLS"
                .Rows.Add(myDataRow)

                myDataRow = .NewRow
                myDataRow.Item("Value") = "XLSX"
                myDataRow.Item("Description") = "XLSX"
                .Rows.Add(myDataRow)

                myDataRow = .NewRow
                myDataRow.Item("Value") = "DOC"
                myDataRow.Item("Description") = "DOC"
                .Rows.Add(myDataRow)

                myDataRow = .NewRow
                myDataRow.Item("Value") = "DOCX"
                myDataRow.Item("Description") = "DOCX"
                .Rows.Add(myDataRow)

                myDataRow = .NewRow
                myDataRow.Item("Value") = "TIF"
                myDataRow.Item("Description") = "TIF"
                .Rows.Add(myDataRow)

                myDataRow = .NewRow
                myDataRow.Item("Value") = "TXT"
                myDataRow.Item("Description") = "TXT"
                .Rows.Add(myDataRow)

                Dim sortColumn As String = "Description"
                Dim sortDirection As String = " ASC"
                Dim sortFormat As String = "{0} {1}"

                ' default sort criteria 
                .DefaultView.Sort = String.Format(sortFormat, sortColumn, sortDirection)
            End With
            With cboFileType
                .DataSource = dsFTY
                .DisplayMember = "Description"
                .ValueMember = "Value"
                ' Starts with the blank row selected, so the user or ImportFile has to choose a
                ' type.
                .SelectedValue = " "
            End With

        Catch ex As Exception
            'do nothing
        End Try

    End Sub

#Region "Utilities"

    Private Sub SaveSettings()

        'If the form's window state is NORMAL, then we save the upper left hand corner to the settings file
        'NOTE: For testing current INI is "TELTANOR Oasis.ini"
        If Me.WindowState = FormWindowState.Normal Then
            formLocationX = Me.Location.X.ToString
            QSSXDSProxy.AddSettingsUpdate("GENERAL", "frmUploadFileQuickLocX", formLocationX, "frmUploadFileQuickLocX", False)

            formLocationY = Me.Location.Y.ToString
            QSSXDSProxy.AddSettingsUpdate("GENERAL", "frmUploadFileQuickLocY", formLocationY, "frmUploadFileQuickLocY", False)

            formWidth = Me.Width.ToString
            QSSXDSProxy.AddSettingsUpdate("GENERAL", "frmUploadFileQuickWidth", formWidth, "frmUploadFileQuickWidth", False)

            formHeight = Me.Height.ToString
            QSSXDSProxy.AddSettingsUpdate("GENERAL", "frmUploadFileQuickHeight", formHeight, "frmUploadFileQuickHeight", False)

            'finally, we tell XMLDataStorage class to update persistant memory
            QSSXDSProxy.UpdateSettings()
        End If

    End Sub

    ''' <summary>
    ''' Private method used to set up location and sizing of the Form.
    ''' </summary>
    ''' <remarks>Global variables formLocationX, formLocationY, formWidth and formHeight are used in the method</remarks>
    Private Sub LoadSettings()
        '----------------------------------------------------------------------------------------------------
        ' NOTE: For testing the current INI is "TELTANOR Oasis.ini"
        '----------------------------------------------------------------------------------------------------
        ' Use XMLDataStorage class method SettingValue to grab the formLocationX, formLocationY, formWidth and formHeight
        'variables
        '----------------------------------------------------------------------------------------------------

        '----------------------------------------------------------------------------------------------------
        'Set the location of the form
        'NOTE: try-catch is used to capture any error regarding the current location not being available.

        Dim screenLocX As Integer
        Dim screenLocY As Integer
        Dim screenWidth As Integer
        Dim screenHeight As Integer

        ' A non-numeric stored value makes CType throw. The form then goes to (0, 0), and the
        ' width and height keep whatever they had when the error occurred.
        Try
            screenLocX = CType(formLocationX, Integer)
            screenLocY = CType(formLocationY, Integer)
            Dim loc As New Point
            loc.X = screenLocX
            loc.Y = screenLocY
            Me.Location = loc

            screenWidth = CType(formWidth, Integer)
            screenHeight = CType(formHeight, Integer)

            Me.Width = screenWidth
            Me.Height = screenHeight

        Catch ex As Exception
            'Potential error is out of display window.  We detect here by setting the form to the
            'far upper corner of the screen (along with the title bar).
            Me.Location = New Point(0, 0)
        End Try

        'Validate that we are definitely within the parameters of the given window
        Call CoreRoutines.ValidateFormSizing(Me,
                                             Me.MinimumSize.Width,
                                             Me.MinimumSize.Height,
                                             0, 0, -1, -1, -1, -1)

    End Sub

    Private Sub SaveData()

        Try


            ' then validate all of the input fields in the UI
            If cboFileType.SelectedValue.ToString.Trim = "" Then
                MsgBox("A file type must be selected.", MsgBoxStyle.OkOnly, "Upload File")

                Exit Sub
            End If

            If txtDesc.Text.Trim = "" Then
                MsgBox("A description must be selected.", MsgBoxStyle.OkOnly, "Upload File")

                Exit Sub
            End If
            ' Disabling the form stops a second click from starting another upload while this one
            ' runs. The Finally block re-enables it on every path, including exceptions.
            Me.Enabled = False
            With _AttachmentProcessing
                .FileDesc = txtDesc.Text
                .FileType = cboFileType.SelectedValue.ToString
                .CompressedFlag = "Y"
                .FileData = _AttachmentProcessing.FileString
            End With

            ' AttachmentAdded is raised only on success, and before Close, so handlers run while
            ' this form still exists.
            If _AttachmentProcessing.AttachmentUpdated Then

                RaiseEvent AttachmentAdded()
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

    Private Sub ImportFile()

        Try
            ' Clearing the label and FileString first means a cancelled dialog, an oversized file
            ' or a read error leaves no file loaded. Upload is then disabled again by
            ' EnableDisableFields at the end.
            lblFile.Text = "File :"
            _AttachmentProcessing.FileString = ""
            With OpenFileDialog1
                .CheckFileExists = True
                .ShowReadOnly = False
                .Multiselect = False
                ' These extensions match the dropdown values, so a picked file's extension finds
                ' its row in cboFileType.
                .Filter = "Select File|*.DOC;*.DOCX;*.TIF;*.JPG;*.PDF;*.TXT;*.XLS;*.XLSX"
                .FilterIndex = 2
                .FileName = ""

                If .ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    ' The length is checked before anything is read, so an oversized file is never
                    ' loaded into memory.
                    Using fileReader As Stream = .OpenFile()
                    'include check to see if file size limited
                    'check for file size limitation for type
                    Select Case _AttachmentProcessing.DocumentType
                        Case "REQ"
                            If Not UserSecurityManager.USERSEC_ATTFS.RQFileSizeLimited Then
                                'proceed
                            Else
                                If fileReader.Length > UserSecurityManager.USERSEC_ATTFS.RQFileSize Then
                                    'disallowed
                                    MsgBox("The file length exceeds the maximum allowed size.", MsgBoxStyle.OkOnly, "Upload Attachment")
                                    ' Exit Try jumps to EnableDisableFields. FileString is still
                                    ' empty, so Upload stays disabled.
                                    Exit Try
                                End If
                            End If
                        Case "PM"
                            If Not UserSecurityManager.USERSEC_ATTFS.PMFileSizeLimited Then
                                'proceed
                            Else
                                If fileReader.Length > UserSecurityManager.USERSEC_ATTFS.PMFileSize Then
                                    'disallowed
                                    MsgBox("The file length exceeds the maximum allowed size.", MsgBoxStyle.OkOnly, "Upload Attachment")
                                    Exit Try
                                End If
                            End If
                        Case "PO"
                            If Not UserSecurityManager.USERSEC_ATTFS.POFileSizeLimited Then
                                'proceed
                            Else

                                If fileReader.Length > UserSecurityManager.USERSEC_ATTFS.POFileSize Then
                                    'disallowed
                                    MsgBox("The file length exceeds the maximum allowed size.", MsgBoxStyle.OkOnly, "Upload Attachment")
                                    Exit Try
                                End If
                            End If
                    End Select

                    ' VB array bounds are upper bounds, so Length - 1 gives exactly Length bytes.
                    ' A zero-byte file gives an empty array. A file over Integer.MaxValue bytes
                    ' makes CInt throw, the empty Catch ignores it, and no file is loaded.
                    Dim b(CInt(fileReader.Length - 1)) As Byte
                    fileReader.Read(b, 0, CInt(fileReader.Length))
                    fileReader.Close()

                    ' One character per byte, so the string length equals the file length. For
                    ' example, a 1,024-byte file gives 1,024 characters.
                    _AttachmentProcessing.FileString = ByteArrayToString(b)
                    _holdFileName = .FileName
                    lblFile.Text = "File : " & .FileName
                    ' extPos is the 1-based position of the last dot. For "C:\docs\a.pdf", extPos =
                    ' 10, and Mid(s, 11, 3) gives "pdf". With no dot, extPos = 0 and the whole path
                    ' is taken.
                    Dim extPos As Integer = _holdFileName.LastIndexOf(".") + 1
                    Dim fileExt As String = Mid(_holdFileName, extPos + 1, Len(_holdFileName) - extPos).Trim
                    ' Upper-cased to match the dropdown values, for example "pdf" becomes "PDF".
                    cboFileType.SelectedValue = fileExt.ToUpper
                    ' The description defaults to the file name with its extension. For
                    ' "C:\docs\a.pdf", descPos = 8, and Mid(s, 9, 5) gives "a.pdf".
                    Dim descPos As Integer = _holdFileName.LastIndexOf("\") + 1
                    Dim fileDesc As String = Mid(_holdFileName, descPos + 1, Len(_holdFileName) - descPos).Trim
                    txtDesc.Text = fileDesc
                    End Using

                End If
            End With
        Catch ex As Exception
        End Try
        EnableDisableFields()

    End Sub
    ''' <summary>
    ''' Maps each byte to Chr(b), keeping the byte order and count.
    ''' </summary>
    Private Shared Function ByteArrayToString(ByVal byteArray() As Byte) As String

        Try
            Dim holdLen As Integer = byteArray.Length
            If byteArray Is Nothing Then Return New String(CType(Space(1), Char), holdLen)

            Dim sb As New System.Text.StringBuilder
            For Each b As Byte In byteArray
                sb.Append(Chr(b))
            Next

            Return sb.ToString
        Catch ex As Exception
            MsgBox("Error in ByteArrayToString.  Class>BDEVOL and structure>D_ACCOUNT." & _
                   "  message>" & ex.Message.ToString & _
                   "<stacktrace>" & ex.StackTrace.ToString, , Nothing)
            Throw New ApplicationException("Error in ByteArrayToString.  Class>BDEVOL and structure>D_ACCOUNT." & _
                                           "  message>" & ex.Message.ToString & _
                                           "<stacktrace>" & ex.StackTrace.ToString)
        End Try

    End Function
    Private Sub DisplayStatus(ByVal msg As String)
        'Use the TELTANORStatusStripManager class method SetStatusMessage to display the 
        'status message in the form
        TELTANORStatusStripManager.setStatusMessage(Me, msg)

    End Sub

#End Region

    Private Sub EnableDisableFields()
        'This method is called to either enable or disable the upload controls based on whether a file has been loaded.

        With _AttachmentProcessing
            ' Upload is enabled only after a file's contents have been loaded into FileString.
            If .FileString.Trim = "" Then
                mnuSave.Enabled = False
                tsbSave.Enabled = False

            Else
                mnuSave.Enabled = True
                tsbSave.Enabled = True
            End If
        End With

    End Sub

    Private Sub SetupIcons()

        SetupMenuAndButtonAuto(mnuClose, tsbClose, "icoEXITS24", Nothing, Nothing)
        SetupMenuAndButtonAuto(mnuImport, tsbImport, "icoQUICKADD24", Nothing, Nothing)
        SetupMenuAndButtonAuto(mnuSave, tsbSave, "icoDISJ24", Nothing, Nothing)

    End Sub

    Private Sub setupFormCaption()
        'sets the form caption for the upload window

        Try
            Call CoreRoutines.SetupFormCaption(Me, "Upload Attachment", _
                                           TELTANORClass.UserDiNo & " - " & _
                                           CurrentDistRecord.Name, _
                                           "TELTANOR/OASIS")
        Catch ex As Exception
            ' Falls back to "NO NAME" when the district name cannot be read.
            Call CoreRoutines.SetupFormCaption(Me, "Upload Attachment", _
                                           TELTANORClass.UserDiNo & " - " & _
                                           "NO NAME", _
                                           "TELTANOR/OASIS")
        End Try

    End Sub

    ''' <summary>
    ''' updates the progress bar of the form's status strip
    ''' </summary>
    ''' <param name="Percent"></param>
    ''' <param name="ProgressBarOn"></param>
    ''' <remarks></remarks>
    Private Sub UpdateProgressBar(ByVal Percent As Integer, ByVal ProgressBarOn As Boolean)
        If ProgressBarOn Then
            _SSManager.ProgressbarPanel.Visible = True
        Else
            _SSManager.ProgressbarPanel.Visible = False

        End If
        _SSManager.ProgressbarPanel.Value = Percent

    End Sub
End Class
