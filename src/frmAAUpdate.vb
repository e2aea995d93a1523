' Shows one warrant search result, with read-only header fields and a grid of account lines, and
' lets the user change only the one-character 1099 flag on each line and send those flags back to
' the server. The constructor stores the warrant, builds the status strip and grid columns, and
' loads the allowed flag set. It then calls DisplayData, which fills the header and adds one grid
' row per account entry, copying each flag into a hidden column as the original for later
' comparison. Setting Mode runs SetFormMode and EnableDisableFields, which toggle the toolbar, the
' menu and whether the 1099 column is read-only. SaveData validates every row and sends one flag
' per row in row order. It then searches the warrant again and redisplays it in inspect mode.
' IsDirty, _Saving, _Loading and _SaveEnabled are shared across handlers and decide prompts,
' message style and whether a save may start.
Imports System.Text
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORNetBase

Public Class frmAAUpdate
    Implements IDataForm
    ''' <summary>
    ''' Returns a shared value that is computed once, when the class is first used, by asking the
    ''' security manager whether node "CL" is writable.
    ''' </summary>
    Public ReadOnly Property NodeWritable As Boolean
        Get
            Return _NodeWritable
        End Get
    End Property

    Private _closeCaller As Object
    ''' <summary>
    ''' Source of every header field and grid row; SaveData replaces it with a fresh search result
    ''' after a successful update, so the hidden original flags are reloaded too.
    ''' </summary>
    Private _currWarrantRecord As AAUpdateManager.WarrantSearchResult
    Private _SSManager As TELTANORStatusStripManager
    ''' <summary>
    ''' Starts in inspect mode; assign through the Mode property rather than this field so that
    ''' buttons, column locking and the mode panel are refreshed.
    ''' </summary>
    Private _mode As DATA_FORM_MODE = DATA_FORM_MODE.INSPECT_MODE
    Private _isDirty As Boolean
    ''' <summary>
    ''' When true and the form is not in inspect mode, SetUpStatusStrips appends " - Override Mode"
    ''' to the mode panel text.
    ''' </summary>
    Private Shared _IsOverrideMode As Boolean = False
    ''' <summary>
    ''' Evaluated once per process; EnableDisableFields calls IsApplicationWritable afresh instead
    ''' of reading this cached value.
    ''' </summary>
    Private Shared ReadOnly _ApplicationWritable As Boolean = SystemSecurityManager.IsApplicationWritable()
    Private Shared ReadOnly _NodeWritable As Boolean = SystemSecurityManager.IsNodeWritable("CL")
    Private _hatchColor As System.Drawing.Color = System.Drawing.Color.White

    Private _callingForm As Form = Nothing
    ''' <summary>
    ''' Visible, editable flag column; its partner below keeps the value as loaded, and both limit
    ''' typing to one character.
    ''' </summary>
    Private _1099Col As New DataGridViewTextBoxColumn
    Private _1099HCol As New DataGridViewTextBoxColumn
    ''' <summary>
    ''' Configured by SetupAcct with the same district field layout as the grid's own account class.
    ''' </summary>
    Private internalAcctControl As New TELTANORAccountClass
    Private _AcctCol As New TELTANORAccountClassColumn
    ''' <summary>
    ''' Concatenated allowed flag characters, filled by Get1099Flags; IsValid1099 tests membership
    ''' with a substring search.
    ''' </summary>
    Private _Valid1099Flags As String = ""
    Private _numpadPlusDown As Boolean
    Private _TabDirectionBackward As Boolean

    ' grid columns
    Const CReference As Integer = 0
    ''' <summary>
    ''' These indexes must match the order in which FormatMainGrid adds columns, because cells are
    ''' read and written by index; for example C1099 = 6 is the seventh column added.
    ''' </summary>
    Const CInvoice As Integer = 1
    Const CAccount As Integer = 2
    Const CLiability As Integer = 3
    Const CUseTax As Integer = 4
    Const CAmount As Integer = 5
    Const C1099 As Integer = 6
    Const C1099Hidden As Integer = 7

    Private Shared _currBatchEnvironment As GlobalServerCalls.BatchEnvironment
    ''' <summary>
    ''' tsbInspect_Click switches to inspect after a "Yes, save" answer only when this is True.
    ''' </summary>
    Private _booRecordUpdated As Boolean = False

#Region "Property Overrides"

    Event DataFormClosed As IDataForm.DataFormClosedEventHandler Implements IDataForm.DataFormClosed
    Event DataFormClosing As IDataForm.DataFormClosingEventHandler Implements IDataForm.DataFormClosing
    Event DataFormShown As IDataForm.DataFormShownEventHandler Implements IDataForm.DataFormShown
    Event DataObjectChanged As IDataForm.DataObjectChangedEventHandler Implements IDataForm.DataObjectChanged

    Friend Property HatchColor As Color
        Get
            Return _hatchColor
        End Get
        Set
            _hatchColor = Value
        End Set
    End Property

    Friend ReadOnly Property ID As String
        Get
            ' Form name plus the mode text, so the same form gives a different ID in inspect and
            ' update mode.
            Return Name & "." & ModeString(Mode)
        End Get
    End Property

    Friend Property IsDirty As Boolean
        Get
            Return _isDirty
        End Get
        Set
            ' Only setting True raises DataObjectChanged; clearing the flag raises nothing.
            _isDirty = Value
            If Value Then
                RaiseEvent DataObjectChanged(Me, EventArgs.Empty)
            End If
        End Set
    End Property

    Friend Property Mode As DATA_FORM_MODE
        Get
            Return _mode
        End Get
        Set(value As DATA_FORM_MODE)
            ' The field is stored before SetFormMode runs, because SetFormMode and DisplayMode
            ' read the mode back through Me.Mode.
            _mode = value
            SetFormMode()
        End Set
    End Property

    Friend ReadOnly Property CurrDataObject As Object
        Get
            Return _currWarrantRecord
        End Get
    End Property

#End Region

    ''' <summary>
    ''' The call order matters: InitializeComponent must create grdMain before it is touched,
    ''' Get1099Flags must fill the flag set before DisplayValidValues formats it, and FormatMainGrid
    ''' must create the columns before DisplayData writes cells by index. EnableDisableFields runs
    ''' last so the buttons match the starting inspect mode.
    ''' </summary>
    Public Sub New(ByVal Warrant As AAUpdateManager.WarrantSearchResult)
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        _currWarrantRecord = Warrant

        ' Folder used by the grid's output feature: the user's data path plus a temp subfolder.
        grdMain.FileSaveLocation = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.TELTANORPathDataQCCUser & "\temp\"

        SetupIcons()
        SetUpStatusStrips()
        ClearForm()
        FormatMainGrid()
        Get1099Flags()
        lblValidValues.Text = DisplayValidValues()
        DisplayData()
        EnableDisableFields()

    End Sub

    ''' <summary>
    ''' After an edit in the 1099 column outside inspect mode, the value is trimmed and upper-cased,
    ''' for example " y" becomes "Y". It is written back only when it changed. Then that single row
    ''' is validated; _Saving is false here, so any problem goes to the status bar rather than a
    ''' message box.
    ''' </summary>
    Private Sub grdMain_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles grdMain.CellEndEdit
        If Mode <> DATA_FORM_MODE.INSPECT_MODE Then
            If e.ColumnIndex = C1099 Then
                Dim sNewValue As String = grdMain.Rows(e.RowIndex).Cells(grdMain.Columns(C1099).Index).Value
                Try
                    If sNewValue <> Trim(sNewValue).ToUpper Then
                        sNewValue = Trim(sNewValue).ToUpper
                        grdMain.Rows(e.RowIndex).Cells(grdMain.Columns(C1099).Index).Value = sNewValue
                    End If
                Catch ex As Exception
                End Try
                ValidUpdateData(e.RowIndex)
            End If
        End If


    End Sub

    Private Sub grdMain_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles grdMain.CellEnter

    End Sub

    Private Sub grdMain_Dirty(ByVal Reason As String) Handles grdMain.Dirty
        ' Grid dirty notifications are ignored while _Loading is set, so filling the grid does not
        ' mark the form changed.
        If Not _Loading Then
            IsDirty = True
            EnableDisableFields()
        End If
    End Sub

    Private Sub grdMain_BeforeColumSort(ColumnNumber As Integer, Cancel As Boolean) Handles grdMain.BeforeColumSort
        Cancel = True
    End Sub

    ''' <summary>
    ''' The toolbar button and the menu item share one handler, which sends the grid contents to the
    ''' grid's own output routine.
    ''' </summary>
    Private Sub tsbGridOutput_Click(sender As Object, e As EventArgs) Handles tsbGridOutput.Click, tsmGridOutput.Click
        grdMain.OutputGrid()
    End Sub

    ''' <summary>
    ''' Guards against starting a second save from repeated clicks or key repeats. It is cleared
    ''' when a save starts and restored only if the save fails. A mouse-up on any save control, or
    ''' any form key-up, re-arms it.
    ''' </summary>
    Private _SaveEnabled As Boolean = True
    Private Sub tsbSaveandReturn_Click(sender As Object, e As EventArgs) Handles tsbSaveandReturn.Click, SaveAndReturnMenuItem.Click
        If _SaveEnabled Then
            _SaveEnabled = False
            If SaveData() Then
                ' SaveData has already redisplayed the data, which clears the flag; clearing it
                ' again ensures FormClosing does not ask to confirm the close.
                IsDirty = False
                Close()
            Else
                _SaveEnabled = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same guarded save as Save and Return, but the form stays open; a successful SaveData has
    ''' already switched it to inspect mode.
    ''' </summary>
    Private Sub tsbSaveandStay_Click(sender As Object, e As EventArgs) Handles tsbSaveandStay.Click, SaveAndStayMenuItem.Click
        If _SaveEnabled Then
            _SaveEnabled = False
            If SaveData() Then
                IsDirty = False
            Else
                _SaveEnabled = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Re-arms saving once the button or menu press is released, so the next deliberate click can
    ''' save again.
    ''' </summary>
    Private Sub Save_MouseUp(sender As Object, e As MouseEventArgs) Handles tsbSaveandReturn.MouseUp, tsbSaveandStay.MouseUp, _
        SaveAndReturnMenuItem.MouseUp, SaveAndStayMenuItem.MouseUp

        _SaveEnabled = True

    End Sub
    ''' <summary>
    ''' Any key release also re-arms saving, which covers saves started from keyboard shortcuts.
    ''' </summary>
    Private Sub Form_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        _SaveEnabled = True
    End Sub
    Private Sub tsbPrintScreen_Click(sender As Object, e As EventArgs) Handles tsbPrintScreen.Click, PrintScreenMenuItem.Click
        PrintForm(Me)
    End Sub

    Private Sub tsbChange_Click(sender As Object, e As EventArgs) Handles tsbChange.Click, ChangeMenuItem.Click
        ' Switching to update mode unlocks the 1099 column and puts the cell cursor in it through
        ' SetFormMode.
        Mode = DATA_FORM_MODE.UPDATE_MODE
    End Sub

    ''' <summary>
    ''' With unsaved changes the user chooses Yes, No or Cancel. Cancel stays in update mode. Yes
    ''' saves and switches only if _booRecordUpdated is set. No discards the edits by redisplaying
    ''' _currWarrantRecord, which also clears IsDirty. Without changes the form simply switches and
    ''' redisplays.
    ''' </summary>
    Private Sub tsbInspect_Click(sender As Object, e As EventArgs) Handles tsbInspect.Click, InspectMenuItem.Click
        If IsDirty Then
            Dim proceed As DialogResult = MessageBox.Show("There are unsaved changes to the 1099 flags. Do you want to save them before changing to inspect?", "1099 Maintenance", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
            If proceed = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If
            If proceed = Windows.Forms.DialogResult.Yes Then
                ' The Boolean result of SaveData is not read here; the switch depends on
                ' _booRecordUpdated alone.
                SaveData()
                If _booRecordUpdated Then
                    Mode = DATA_FORM_MODE.INSPECT_MODE
                    DisplayData()
                Else
                    Exit Sub
                End If
            End If
            If proceed = Windows.Forms.DialogResult.No Then
                Mode = DATA_FORM_MODE.INSPECT_MODE
                DisplayData()
                Exit Sub
            End If
        Else
            Mode = DATA_FORM_MODE.INSPECT_MODE
            DisplayData()
        End If

    End Sub

    Private Sub ExitMenuItem_Click(sender As Object, e As EventArgs) Handles ExitMenuItem.Click, tsbExit.Click
        ' Ends any pending cell edit before closing, so CellEndEdit normalizes the value and
        ' FormClosing sees the current dirty state.
        grdMain.EndEdit()
        Close()
    End Sub

    Private Sub frmAAUpdate_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Listeners are notified first; then the form is removed from the window menu (the True
        ' argument) and the text box key-up handlers added in Load are detached, with any failure
        ' ignored.
        RaiseEvent DataFormClosed(sender, e)
        WindowMenu_Add(Me, "", True)
        Try
            RemoveHandlersForTELTANORTextBoxKeyup(Me)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub frmAAUpdate_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' When changes are pending and the user declines to close, the close is cancelled, and the
        ' column layout is neither saved nor announced through DataFormClosing.
        If _isDirty Then
            If Not ConfirmClose("1099 Maintenance (AA)") Then
                e.Cancel = True
                Exit Sub
            End If
        End If

        ' Save column widths and display order
        Dim locSz(0 To grdMain.Columns.Count - 1) As String
        Dim i As Integer = 0
        Dim colitem As DataGridViewColumn
        For Each colitem In grdMain.Columns
            ' Each entry holds name, width and display index separated by single spaces; for
            ' example, the Amount column at its default width and position gives "Amount 120 5".
            locSz(i) = colitem.Name & " " & colitem.Width.ToString & " " & colitem.DisplayIndex.ToString
            i += 1
        Next
        ' Stores column widths and form location and size in the frmAAUPDT settings pair;
        ' SetupColumnsLocSize in Load reads the same pair back.
        modGlobal.SaveColumnWidthsLocSize(Me, grdMain, modGlobal.frmAAUPDTColumnWidths, modGlobal.frmAAUPDTlocsize, Nothing, Nothing)
        ' Raised only once the close can no longer be cancelled by this form.
        RaiseEvent DataFormClosing(sender, e)

    End Sub

    Private Sub frmAAUpdate_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        ' Any key press clears the status message.
        DisplayStatus("")
    End Sub

    Private Sub frmAAUpdate_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' Registers the form in the window menu under the caption "AA Update"; FormClosed removes
        ' it again.
        WindowMenu_Add(Me, "AA Update", False)


        SetupGridColumnHeaderAlignments(grdMain, -1)
        ' Restores the saved column widths and window location and size written by FormClosing.
        SetupColumnsLocSize(Me, grdMain, modGlobal.frmAAUPDTColumnWidths, modGlobal.frmAAUPDTlocsize, Nothing, Nothing)
        Try
            ' Adds key-up handling to this form's text boxes; FormClosed removes it.
            AddHandlersForTELTANORTextBoxKeyup(Me)
        Catch ex As Exception

        End Try

    End Sub

    Private Sub frmAAUpdate_MouseClick(sender As Object, e As MouseEventArgs) Handles Me.MouseClick
        ' A click on the form surface clears the status message.
        DisplayStatus("")
    End Sub

    Private Sub frmAAUpdate_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        ' Listeners hear of the show first; then the cell cursor is placed on row 0, in the
        ' Reference column in inspect mode or in the 1099 column otherwise, so typing can start at
        ' once. Any failure is ignored.
        RaiseEvent DataFormShown(sender, e)
        Try
            With grdMain
                If .RowCount > 0 Then
                    If Mode = DATA_FORM_MODE.INSPECT_MODE Then
                        .CurrentCell = .Rows(0).Cells(CReference)
                    Else
                        .CurrentCell = .Rows(0).Cells(C1099)
                    End If
                End If
            End With
            Me.BringToFront()
        Catch ex As Exception

        End Try
    End Sub

#Region "Utility routines"

    ''' <summary>
    ''' Builds the allowed flag string. A non-blank program option "001099" gives "NY" plus the
    ''' option text; a blank option gives the built-in default. If the user's security record has
    ''' any non-blank flag, that result is discarded and rebuilt as "NY" plus each user flag not
    ''' already present. Example: option "12" gives "NY12", but user flags "", "5", "5" then give
    ''' "NY5".
    ''' </summary>
    Private Sub Get1099Flags()
        Const sOptsDefault As String = "NY123467E"
        Dim po = GlobalServerCalls.GetProgramOption("", "001099")
        Dim opts = Trim(po.Data)
        If opts = "" Then
            _Valid1099Flags = sOptsDefault
        Else
            _Valid1099Flags = "NY" & opts
        End If
        Dim someSet As Boolean
        For Each EachFlag In _USERSEC_AAUPDT.valid1099Flags
            If Trim(EachFlag) <> "" Then
                someSet = True
                ' Restarting from "NY" here means the program option is ignored whenever the user
                ' has flags of their own.
                _Valid1099Flags = "NY"
                Exit For
            End If
        Next
        If someSet Then
            For Each EachFlag In _USERSEC_AAUPDT.valid1099Flags
                ' The Contains test keeps duplicates out, so a flag listed twice is appended once.
                If EachFlag <> "" AndAlso Not _Valid1099Flags.Contains(EachFlag) Then
                    _Valid1099Flags += EachFlag
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Formats the allowed flags as a comma-separated list for the label, skipping NUL and space
    ''' characters; for example "NY5" becomes "N, Y, 5". An empty flag string gives UBound -1, so
    ''' the loop does not run and "" is returned.
    ''' </summary>
    Private Function DisplayValidValues() As String
        Dim sReturn As String = ""
        Dim lpCtr As Integer = 0
        Dim chrReturn() As Char = _Valid1099Flags.ToCharArray
        Dim First As Boolean = True
        For lpCtr = 0 To UBound(chrReturn)
            If chrReturn(lpCtr) <> Chr(0) AndAlso chrReturn(lpCtr) <> " "c Then
                If First Then
                    sReturn = chrReturn(lpCtr)
                    First = False
                Else
                    sReturn = sReturn & ", " & chrReturn(lpCtr)
                End If
            End If
        Next

        Return sReturn
    End Function

    ''' <summary>
    ''' Commits any pending edit, then checks rows from the top and stops at the first failure, so
    ''' only one line is reported per attempt. A grid with no rows is valid.
    ''' </summary>
    Private Function ValidUpdateData() As Boolean
        Dim lpCtr As Integer = 0

        grdMain.EndEdit()
        For lpCtr = 0 To grdMain.RowCount - 1
            If ValidUpdateData(lpCtr) Then Continue For
            Return False

        Next

        Return True
    End Function

    ''' <summary>
    ''' Normalizes the row's flag to trimmed upper case and rejects an empty value. A value equal to
    ''' the hidden original passes even if it is not in the allowed set, so a flag loaded from the
    ''' record stays acceptable while untouched. Only a changed value must pass IsValid1099.
    ''' </summary>
    Private Function ValidUpdateData(ByVal rowindex As Integer) As Boolean
        Dim sCurrent As String = grdMain.Rows(rowindex).Cells(grdMain.Columns(C1099).Index).Value
        Try
            If sCurrent <> Trim(sCurrent).ToUpper Then
                sCurrent = Trim(sCurrent).ToUpper
                grdMain.Rows(rowindex).Cells(grdMain.Columns(C1099).Index).Value = sCurrent
            End If
        Catch ex As Exception
        End Try
        If sCurrent = "" Then
            ' During a save, problems are shown in a modal message box; during editing, they go to
            ' the status bar.
            If _Saving Then
                MessageBox.Show("Line " & CStr(rowindex + 1) & " must have a value in the 1099 field.", "1099 Maintenance", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                DisplayStatus("Line " & CStr(rowindex + 1) & " must have a value in the 1099 field.")
            End If
            Return False
        End If

        ' Original flag as loaded by DisplayData; the Reference column is never compared, only
        ' this hidden copy.
        Dim sOriginal As String = grdMain.Rows(rowindex).Cells(grdMain.Columns(C1099Hidden).Index).Value


        If sCurrent <> sOriginal Then
            If Not IsValid1099(sCurrent) Then
                ' While saving, focus also returns to the offending cell and editing starts there,
                ' so the user can correct it at once.
                If _Saving Then
                    MessageBox.Show("Line " & rowindex + 1 & " has an invalid value in the 1099 field (" & sCurrent & ").", "1099 Maintenance", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    With grdMain
                        If .RowCount > 0 Then
                            Try
                                .Focus()
                                .CurrentCell = .Rows(rowindex).Cells(C1099)
                                .BeginEdit(True)
                            Catch ex As Exception
                            End Try
                        End If
                    End With

                Else
                    DisplayStatus("Line " & rowindex + 1 & " has an invalid value in the 1099 field (" & sCurrent & ").")
                End If

                Return False

            End If
        End If

        Return True

    End Function

    Private Function IsValid1099(ByVal value As String) As Boolean
        ' Substring search on the allowed string, for example "Y" in "NY5" gives True and "Z"
        ' gives False. Callers pass single characters, because typing is capped at one character
        ' and empty values are rejected first.
        Return _Valid1099Flags.Contains(value)
    End Function

    ''' <summary>
    ''' Adds the eight columns in the order the index constants assume, using a monospaced font.
    ''' Every column starts read-only; EnableDisableFields unlocks only the 1099 column in update
    ''' mode. The widths set here match DefaultColumnWidth.
    ''' </summary>
    Private Sub FormatMainGrid()

        With grdMain
            .GridFont = New Font("Courier New", 9, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
            .HeaderFont = New Font("Courier New", 9, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
            .Editable = True
            .ReadOnly = False

            .RowHeadersWidth = 55

            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing

            .Columns.Add("Reference", "Reference")
            .Columns("Reference").HeaderText = "Reference"
            .Columns("Reference").Width = 95
            .Columns("Reference").ReadOnly = True
            .Columns("Reference").Visible = True
            .Columns("Reference").DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopLeft
            .Columns("Reference").HeaderCell.Style.Alignment = DataGridViewContentAlignment.TopLeft
            .Columns("Reference").DefaultCellStyle.WrapMode = DataGridViewTriState.[False]

            .Columns.Add("Invoice", "Invoice")
            .Columns("Invoice").HeaderText = "Invoice"
            .Columns("Invoice").Width = 130
            .Columns("Invoice").ReadOnly = True
            .Columns("Invoice").Visible = True
            .Columns("Invoice").DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopLeft
            .Columns("Invoice").HeaderCell.Style.Alignment = DataGridViewContentAlignment.TopLeft
            .Columns("Invoice").DefaultCellStyle.WrapMode = DataGridViewTriState.[False]

            ' Configures the grid's account class from CurrentDistRecord as it stands now;
            ' DisplayData reloads that record afterwards through GetDistrictName.
            SetupGridAcct()

            .Columns.Add(_AcctCol)
            .Columns(CAccount).Name = "Account"
            ' Uses the district's own account title as the header when a district has been found.
            If _booDistrictFound Then
                .Columns(CAccount).HeaderText = CurrentDistRecord.AcctTitle
            Else
                .Columns(CAccount).HeaderText = "Account"
            End If
            .Columns("Account").Width = 350
            .Columns("Account").ReadOnly = True
            .Columns("Account").Visible = True
            .Columns("Account").DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopLeft
            .Columns("Account").HeaderCell.Style.Alignment = DataGridViewContentAlignment.TopLeft
            .Columns("Account").DefaultCellStyle.Padding = New Padding(3)
            .Columns("Account").DefaultCellStyle.WrapMode = DataGridViewTriState.[False]

            .Columns.Add("Liability", "Liability")
            .Columns("Liability").HeaderText = "Lb"
            .Columns("Liability").Width = 35
            .Columns("Liability").ReadOnly = True
            .Columns("Liability").Visible = True
            .Columns("Liability").DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopCenter
            .Columns("Liability").HeaderCell.Style.Alignment = DataGridViewContentAlignment.TopLeft
            .Columns("Liability").DefaultCellStyle.WrapMode = DataGridViewTriState.[False]

            .Columns.Add("UseTax", "UseTax")
            .Columns("UseTax").HeaderText = "UT"
            .Columns("UseTax").Width = 35
            .Columns("UseTax").ReadOnly = True
            .Columns("UseTax").Visible = True
            .Columns("UseTax").DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopCenter
            .Columns("UseTax").HeaderCell.Style.Alignment = DataGridViewContentAlignment.TopLeft
            .Columns("UseTax").DefaultCellStyle.WrapMode = DataGridViewTriState.[False]

            .Columns.Add("Amount", "Amount")
            .Columns("Amount").HeaderText = "Amount"
            .Columns("Amount").Width = 120
            .Columns("Amount").ReadOnly = True
            .Columns("Amount").Visible = True
            .Columns("Amount").DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopRight
            .Columns("Amount").HeaderCell.Style.Alignment = DataGridViewContentAlignment.TopLeft
            .Columns("Amount").DefaultCellStyle.WrapMode = DataGridViewTriState.[False]

            With _1099Col
                ' Limits the editor to one character, which the single-character membership test
                ' in IsValid1099 relies on.
                .MaxInputLength = 1
            End With
            .Columns.Add(_1099Col)
            .Columns(C1099).Name = "1099"
            .Columns(C1099).HeaderText = "1099"
            .Columns("1099").Width = 40
            .Columns("1099").ReadOnly = True
            .Columns("1099").Visible = True
            .Columns("1099").DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopCenter
            .Columns("1099").HeaderCell.Style.Alignment = DataGridViewContentAlignment.TopLeft
            .Columns("1099").DefaultCellStyle.WrapMode = DataGridViewTriState.[False]

            With _1099HCol
                .MaxInputLength = 1
            End With
            .Columns.Add(_1099HCol)
            .Columns(C1099Hidden).Name = "1099H"
            .Columns(C1099Hidden).HeaderText = "1099H"
            .Columns("1099H").Width = 40
            .Columns("1099H").ReadOnly = True
            ' Hidden, because it only holds the flag as loaded for comparison in ValidUpdateData.
            .Columns("1099H").Visible = False
            .Columns("1099H").DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopCenter
            .Columns("1099H").HeaderCell.Style.Alignment = DataGridViewContentAlignment.TopLeft
            .Columns("1099H").DefaultCellStyle.WrapMode = DataGridViewTriState.[False]
        End With
    End Sub

    ''' <summary>
    ''' Resets the grid's account class and rebuilds its field layout from the current district:
    ''' each field gets a length, a delimiter and a "?" fill, and is numeric unless its type is "A".
    ''' The loop runs 0 To AcNoFields inclusive, so AcNoFields + 1 entries are set. The district is
    ''' then stored on the grid and the internal account control gets the same layout.
    ''' </summary>
    Private Sub SetupGridAcct()

        With grdMain
            '  this could mess up the account info if there was one in grid
            .GlobalAccountClass.ClearAcctInfo()
            .GlobalAccountClass.AllowQuestionMark = True
            .GlobalAccountClass.AllowLookUp = False
            .GlobalAccountClass.AllowDropList = False
            .GlobalAccountClass.FldCount = CurrentDistRecord.AcNoFields
            Dim iCtr As Integer
            Dim ThisFillerChar As Char = "?"c
            For iCtr = 0 To CurrentDistRecord.AcNoFields
                .GlobalAccountClass.FldLen(iCtr) = CurrentDistRecord.AcFieldLen(iCtr)
                .GlobalAccountClass.FldDelimiter(iCtr) = CChar(CurrentDistRecord.AcFieldDelim(iCtr))
                .GlobalAccountClass.FldDefaultFillChar(iCtr) = ThisFillerChar
                If UCase(CurrentDistRecord.AcFieldType(iCtr)) = "A" Then
                    .GlobalAccountClass.FldNumeric(iCtr) = False
                Else
                    .GlobalAccountClass.FldNumeric(iCtr) = True
                End If
            Next
            Dim AsmComp As String = ""
            ' Preset is AcctclassLen spaces, for example twelve spaces for a length of 12;
            ' SetupAcct presets with "?" instead.
            AsmComp = AsmComp.PadRight(CurrentDistRecord.AcctclassLen, " "c)
            .GlobalAccountClass.FldPresetAllFields() = AsmComp
            .GlobalAccountClass.Setup()
            .GlobalGLDSYSDistrict = CurrentDistRecord
        End With

        SetupAcct(internalAcctControl, CurrentDistRecord)

    End Sub

    ''' <summary>
    ''' Applies the district's field layout to the given account control. Flags are set before
    ''' ClearAcctInfo here, the reverse of SetupGridAcct, and all fields are preset to AcctclassLen
    ''' question marks.
    ''' </summary>
    Private Shared Sub SetupAcct(ByVal theCombo As TELTANORAccountClass, ByVal holdDist As TELTANORSystem.Databases.GLDSYS.DISTRICT)
        theCombo.AllowQuestionMark = True
        theCombo.AllowLookUp = False
        theCombo.AllowDropList = False
        theCombo.ClearAcctInfo()
        theCombo.FldCount = holdDist.AcNoFields
        Dim iCtr As Integer
        Dim ThisFillerChar As Char
        ThisFillerChar = "?"c
        With holdDist
            For iCtr = 0 To .AcNoFields
                theCombo.FldLen(iCtr) = .AcFieldLen(iCtr)
                theCombo.FldDelimiter(iCtr) = CChar(.AcFieldDelim(iCtr))
                theCombo.FldDefaultFillChar(iCtr) = ThisFillerChar
                If UCase(.AcFieldType(iCtr)) = "A" Then
                    theCombo.FldNumeric(iCtr) = False
                Else
                    theCombo.FldNumeric(iCtr) = True
                End If
            Next

            Dim AsmComp As String = ""
            AsmComp = AsmComp.PadRight(CInt(.AcctclassLen), "?"c)
            theCombo.FldPresetAllFields() = AsmComp
            theCombo.Setup()


        End With

    End Sub

    ''' <summary>
    ''' Has the side effect of replacing CurrentDistRecord with the looked-up district. It returns
    ''' the name only when the record's number and year both match the request, otherwise "", so the
    ''' district box then shows, for example, "05 - ".
    ''' </summary>
    Private Function GetDistrictName(ByVal District As String, ByVal Year As String) As String
        Dim vTR As String = ""
        CurrentDistRecord = GetDistrict(District, Year)
        If CurrentDistRecord.No = District AndAlso CurrentDistRecord.YrNo = Year Then
            vTR = CurrentDistRecord.Name
        End If
        Return vTR
    End Function


    ''' <summary>
    ''' When set, EnableDisableFields and the grid dirty handler do nothing.
    ''' </summary>
    Dim _Loading As Boolean
    ''' <summary>
    ''' Set only for the duration of SaveData, so that validation reports through message boxes
    ''' instead of the status bar.
    ''' </summary>
    Dim _Saving As Boolean
    Private Sub EnableDisableFields()
        ' The static flag blocks reentry, for example when changing the column's ReadOnly raises
        ' grid events that come back here.
        Static EnableIsWorking As Boolean
        If _Loading Then Exit Sub
        If EnableIsWorking Then
        Else
            EnableIsWorking = True
            ' Inspect mode: Inspect is off, Change is on only when the application is writable and
            ' the user's security allows updates, and all save controls are off.
            If Mode = DATA_FORM_MODE.INSPECT_MODE Then
                tsbInspect.Enabled = False
                InspectMenuItem.Enabled = False
                If SystemSecurityManager.IsApplicationWritable() AndAlso _USERSEC_AAUPDT.updateAllowed Then
                    tsbChange.Enabled = True
                    ChangeMenuItem.Enabled = True
                Else
                    tsbChange.Enabled = False
                    ChangeMenuItem.Enabled = False
                End If
                tsbSaveandReturn.Enabled = False
                tsbSaveandStay.Enabled = False
                SaveAndReturnMenuItem.Enabled = False
                SaveAndStayMenuItem.Enabled = False
            End If
            ' Update mode: Inspect is on and Change is off; the save controls follow the
            ' application's writable state, but only once there are unsaved changes.
            If Mode = DATA_FORM_MODE.UPDATE_MODE Then
                tsbInspect.Enabled = True
                InspectMenuItem.Enabled = True
                tsbChange.Enabled = False
                ChangeMenuItem.Enabled = False
                If IsDirty Then
                    tsbSaveandReturn.Enabled = SystemSecurityManager.IsApplicationWritable()
                    tsbSaveandStay.Enabled = SystemSecurityManager.IsApplicationWritable()
                    SaveAndReturnMenuItem.Enabled = SystemSecurityManager.IsApplicationWritable()
                    SaveAndStayMenuItem.Enabled = SystemSecurityManager.IsApplicationWritable()
                Else
                    tsbSaveandReturn.Enabled = False
                    tsbSaveandStay.Enabled = False
                    SaveAndReturnMenuItem.Enabled = False
                    SaveAndStayMenuItem.Enabled = False
                End If
            End If

            Try
                If Not grdMain.Columns("1099") Is Nothing Then
                    If Mode = DATA_FORM_MODE.INSPECT_MODE Then
                        grdMain.Columns("1099").ReadOnly = True
                    Else
                        ' ReadOnly is cleared only when currently set, which avoids raising a
                        ' needless property change on every refresh.
                        If grdMain.Columns("1099").ReadOnly = True Then grdMain.Columns("1099").ReadOnly = False
                    End If
                End If
            Catch ex As Exception

            End Try

            EnableIsWorking = False
        End If

    End Sub


    ''' <summary>
    ''' Builds a line of the form "EP last updated &lt;date&gt; at &lt;time&gt; by &lt;id&gt;"; a
    ''' zero date is shown as "&lt;unknown date&gt;", and the time goes through MakeTime.
    ''' </summary>
    Private Function GetAuditInfo(ByVal auditDate As Date, ByVal auditTime As Integer, ByVal auditID As String) As String

        Dim sb As New StringBuilder
        With sb
            .Append("EP last updated ")
            If Not isZeroDate(auditDate) Then
                .Append(FormatTELTANORDateString(auditDate))
            Else
                .Append("<unknown date>")
            End If
            .Append(" at ")
            .Append(MakeTime(auditTime))
            .Append(" by  ")
            .Append(auditID)
        End With

        Return sb.ToString

    End Function

#Region "Status Bar"

    Private Sub SetUpStatusStrips()
        ' The manager is created once and reused. It must exist before DisplayMode below, because
        ' DisplayMode itself calls this routine when the manager is missing.
        If _SSManager Is Nothing Then
            _SSManager = New TELTANORStatusStripManager(Me)
        End If
        _SSManager.SetUpStatusStrips(True, True, True, True, True, True, True, True, True, TELTANORStatusStripMode.StandardMode, _mode)
        If _IsOverrideMode AndAlso Mode <> DATA_FORM_MODE.INSPECT_MODE Then
            DisplayMode(Mode, " - Override Mode")
        Else
            DisplayMode(Mode)
        End If
        _SSManager.DataAccessModePanel.TextAlign = ContentAlignment.TopLeft
        ' Adds the click and right-click handlers for the message panel after the strip is built.
        AddMessagePanelHandlers()
    End Sub

    Private Sub AddMessagePanelHandlers()
        Try
            AddHandler _SSManager.MessagePanel.Click, New EventHandler(AddressOf MessagePanel_Click)
            AddHandler _SSManager.MessagePanel.MouseUp, New MouseEventHandler(AddressOf MessagePanel_MouseUp)
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Shows the full status message in a dialog; each ".  " becomes a line break, so "Saved.
    ''' Done." shows "Saved" and "Done." on separate lines. An empty message shows nothing.
    ''' </summary>
    Private Sub MessagePanel_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim statusMsg As String = _SSManager.getStatusMessage()
            If statusMsg = "" Then
                Exit Sub
            End If
            statusMsg = Replace(statusMsg, ".  ", vbCrLf)
            MessageBox.Show(statusMsg, "Status Message (Press Ctrl+C to Copy)", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub MessagePanel_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try
            If e.Button = Windows.Forms.MouseButtons.Right Then
                ' Converts the mouse position from panel coordinates to the owning strip's
                ' coordinates by adding the panel's bounds offset.
                ContextMenuStrip_MessagePanel.Show(_SSManager.MessagePanel.Owner, New Point(e.X + _SSManager.MessagePanel.Bounds.X, e.Y + _SSManager.MessagePanel.Bounds.Y))
            End If
        Catch ex As Exception

        End Try
    End Sub

#Region "Message Context Strip Controls"

    Private Sub ContextMenuStrip_MessagePanel_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip_MessagePanel.Opening
        ' Clear and Copy are offered only when a status manager exists and it holds a non-empty
        ' message.
        Try
            If _SSManager Is Nothing Then
                cmsMessagePanel_Clear.Enabled = False
                cmsMessagePanel_Copy.Enabled = False
                Exit Sub
            End If
            If _SSManager.getStatusMessage = "" Then
                cmsMessagePanel_Clear.Enabled = False
                cmsMessagePanel_Copy.Enabled = False
                Exit Sub
            End If
            cmsMessagePanel_Clear.Enabled = True
            cmsMessagePanel_Copy.Enabled = True
        Catch ex As Exception

        End Try
    End Sub

    Private Sub cmsMessagePanel_Clear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmsMessagePanel_Clear.Click
        Try
            If _SSManager Is Nothing Then Exit Sub
            ' Clearing goes through the manager so its panel and stored text stay in step.
            _SSManager.clearStatusMessage()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub cmsMessagePanel_Copy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmsMessagePanel_Copy.Click
        Try
            If _SSManager Is Nothing Then Exit Sub
            Dim statusMsg As String = _SSManager.getStatusMessage()
            If statusMsg = "" Then
                Exit Sub
            End If
            ' The clipboard is cleared first; an empty message returns earlier and never reaches
            ' SetText.
            My.Computer.Clipboard.Clear()
            My.Computer.Clipboard.SetText(statusMsg)
        Catch ex As Exception

        End Try
    End Sub

#End Region

#End Region

    Private Sub SetupIcons()
        ' Each call pairs a menu item with its toolbar button so both show the same icon.
        Me.Icon = TELTANORGlobal.GetTELTANORIcon("icoQSSACCOUNTSPAYABLE24")
        SetupMenuAndButtonAuto(ChangeMenuItem, tsbChange, "icoUP24", Nothing, Nothing)
        SetupMenuAndButtonAuto(InspectMenuItem, tsbInspect, "icoSEARCH224", Nothing, Nothing)
        SetupMenuAndButtonAuto(SaveAndReturnMenuItem, tsbSaveandReturn, "icoRETURN24", Nothing, Nothing)
        SetupMenuAndButtonAuto(SaveAndStayMenuItem, tsbSaveandStay, "icoFLOPPY24", Nothing, Nothing)
        SetupMenuAndButtonAuto(ExitMenuItem, tsbExit, "icoKILLAPP24", Nothing, Nothing)
        SetupMenuAndButtonAuto(PrintScreenMenuItem, tsbPrintScreen, "icoPRINTSCREEN24", Nothing, Nothing)
        SetupMenuAndButtonAuto(tsmGridOutput, tsbGridOutput, "icoTABLE24", Nothing, Nothing)

        Me.cmsMessagePanel_Clear.Image = TELTANORGlobal.GetTELTANORIcon("icoERASE16").ToBitmap
        Me.cmsMessagePanel_Copy.Image = TELTANORGlobal.GetTELTANORIcon("icoCOPY116").ToBitmap
    End Sub

#End Region

#Region "IDataForm Methods"

    Public Sub ClearDirtyFlag() Implements IDataForm.ClearDirtyFlag
    End Sub

    Public Sub ClearForm() Implements IDataForm.ClearForm
    End Sub

    Public Sub CloseForm() Implements IDataForm.CloseForm
        Me.Close()
    End Sub

    Public Sub CloseForm(ByVal caller As Object) Implements IDataForm.CloseForm
        ' Records who asked for the close before closing.
        _closeCaller = caller
        CloseForm()
    End Sub

    Public Function DeleteData() As Boolean Implements IDataForm.DeleteData
    End Function

    Public Function DeleteData(ByVal data As Object) As Boolean Implements IDataForm.DeleteData
        DeleteData()
    End Function

    Public Sub DisplayData() Implements IDataForm.DisplayData
        ' Returns early, leaving every field and the grid as they were, when the warrant has no
        ' number. An unknown status code leaves the status box showing its previous text. Filling
        ' the district box reloads CurrentDistRecord. Each account entry becomes one row, in array
        ' order, with the same flag in the visible and hidden columns, and IsDirty ends False.
        Dim waRecord As TELTANORSystem.Databases.GLDSYS.WARRANT = _currWarrantRecord.WarrantRecord
        If waRecord.No Is Nothing Then
            Exit Sub
        End If
        txtWarrant.Text = waRecord.No
        qtbWarrantAmount.Text = FormatNumericString(waRecord.Amount, "#,##0.00")
        If waRecord.Status.Trim = "O" Then
            txtStatus.Text = "O - Outstanding"
        ElseIf waRecord.Status.Trim = "C" Then
            txtStatus.Text = "C - Cancelled"
        ElseIf waRecord.Status.Trim = "S" Then
            txtStatus.Text = "S - Stopped"
        ElseIf waRecord.Status.Trim = "V" Then
            txtStatus.Text = "V - Voided"
        ElseIf waRecord.Status.Trim = "X" Then
            txtStatus.Text = "X - Outlawed"
        ElseIf waRecord.Status.Trim = "R" Then
            txtStatus.Text = "R - Redeemed"
        End If
        txtDatePaid.Text = getMMDDYYYYDateFromDate(waRecord.DatePaid)
        txtDistrict.Text = waRecord.DiNo & " - " & GetDistrictName(waRecord.DiNo, waRecord.YrNo)
        txtVendor.Text = waRecord.VeNo & " - " & waRecord.Name
        waRecord = Nothing
        grdMain.ClearGrid()

        If Not _currWarrantRecord.AccountInformation Is Nothing Then
            Dim lpCtr As Integer = 0
            ' UBound is inclusive, so an array of three entries adds rows 0 to 2.
            For lpCtr = 0 To UBound(_currWarrantRecord.AccountInformation)
                grdMain.AddRow()
                ' The row header shows the 1-based line number, so the third row added reads "3",
                ' matching the "Line n" messages from validation.
                grdMain.Rows(grdMain.Rows.Count - 1).HeaderCell.Value = grdMain.Rows.Count.ToString
                With _currWarrantRecord.AccountInformation(lpCtr)
                    grdMain.SetCellValue(CReference, lpCtr, .ReferenceType.Trim & " - " & .ReferenceNumber.Trim)
                    grdMain.SetCellValue(CInvoice, lpCtr, Trim(.InvoiceNumber))
                    grdMain.SetCellValue(CAccount, lpCtr, Trim(.AccountClass))
                    grdMain.SetCellValue(CLiability, lpCtr, Trim(.LiabilityFlag))
                    grdMain.SetCellValue(CUseTax, lpCtr, Trim(.UseTaxFlag))
                    grdMain.SetCellValue(CAmount, lpCtr, Trim(.Amount))
                    grdMain.SetCellValue(C1099, lpCtr, Trim(.The1099Flag))
                    ' The hidden copy marks this flag as unchanged, which lets ValidUpdateData
                    ' accept it without checking it against the allowed set.
                    grdMain.SetCellValue(C1099Hidden, lpCtr, Trim(.The1099Flag))
                End With
            Next
        End If
        ' Loading data is not a user change, so the dirty flag is reset after the rows are
        ' written.
        IsDirty = False
    End Sub

    Public Sub DisplayData(ByVal data As Object) Implements IDataForm.DisplayData
        ' The data argument is not read; the stored warrant is displayed.
        DisplayData()

    End Sub

    Public Sub DisplayData(ByVal data As Object, ByVal mode As TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE) Implements IDataForm.DisplayData
        ' The mode is applied first, running SetFormMode against the current grid, and then the
        ' stored warrant is redisplayed.
        Me.Mode = mode
        DisplayData()
    End Sub

    Public Sub DisplayStatus(msg As String) Implements IDataForm.DisplayStatus
        ' Non-blank messages are also recorded in the displayed-message log under "1099
        ' Maintenance"; a blank message still reaches the strip and clears the panel.
        If Trim(msg) <> "" Then
            AddDisplayedMessage("1099 Maintenance", msg)
        End If
        Try
            _SSManager.setStatusMessage(msg)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub DisplayMode(theMode As DATA_FORM_MODE, Optional extraMessage As String = "") Implements IDataForm.DisplayMode
        ' Builds the status strip on demand, then shows the mode text followed by any extra
        ' suffix; failures are ignored.
        If _SSManager Is Nothing Then
            Try
                SetUpStatusStrips()
            Catch
            End Try
        End If
        Try
            _SSManager.DataAccessModePanel.Visible = True
            _SSManager.DataAccessModePanel.Text = ModeString(theMode) & extraMessage
        Catch
        End Try
    End Sub

    Public Sub GetData() Implements IDataForm.GetData
    End Sub

    Public Sub GetData(ByVal parms As Object) Implements IDataForm.GetData
        ' The parms argument is not read.
        GetData()
    End Sub


    Public Function SaveData() As Boolean Implements IDataForm.SaveData
        Try
            ' Moving focus off the grid first makes it end any cell edit before validation.
            txtWarrant.Focus()
        Catch ex As Exception

        End Try
        ' Set before validation so problems appear as message boxes; every return path below
        ' resets it.
        _Saving = True
        If Not ValidUpdateData() Then
            _Saving = False
            Return False
        End If

        ' save the info to the database
        Dim request As New AAUpdateManager.UpdateWarrantRequestBuffer(_currWarrantRecord.WarrantRecord.DiNo,
                                                                      _currWarrantRecord.WarrantRecord.YrNo,
                                                                      _currWarrantRecord.WarrantRecord.DatePaid,
                                                                      _currWarrantRecord.WarrantRecord.No)
        Dim lpCtr As Integer = 0
        For lpCtr = 0 To grdMain.RowCount - 1
            ' Flags are collected in grid row order, which DisplayData built from
            ' AccountInformation in array order.
            Dim sValue As String = grdMain.Rows(lpCtr).Cells(grdMain.Columns(C1099).Index).Value
            Try
                sValue = sValue.ToUpper
            Catch ex As Exception

            End Try
            ' Validation has already written trimmed upper-case values back into these cells and
            ' rejected empty ones, so each value sent is one allowed or unchanged character.
            request.Add1099Flag(sValue.Trim)
        Next

        ' On a failed server update, the form stays in update mode with the user's edits intact.
        If Not AAUpdateManager.UpdateWarrant(EntryPoint._MySocketProxy, request) Then
            Me.DisplayStatus("Update falied.")
            _Saving = False
            Return False
        End If

        ' refresh the data
        Mode = DATA_FORM_MODE.INSPECT_MODE
        ' A fresh search by warrant number and year replaces the stored record, so the display and
        ' the hidden originals reflect the saved values.
        _currWarrantRecord = AAUpdateManager.SearchWarrants(EntryPoint._MySocketProxy, _currWarrantRecord.WarrantRecord.No, _currWarrantRecord.WarrantRecord.YrNo)

        DisplayData()
        DisplayStatus("Update successful.")
        _Saving = False
        Return True

    End Function

    Public Function SaveData(ByVal data As Object) As Boolean Implements IDataForm.SaveData
        ' The data argument is not read.
        Return SaveData()
    End Function

    Public Sub SetDirtyFlag() Implements IDataForm.SetDirtyFlag
        ' Writes the field directly, so unlike the IsDirty setter it raises no DataObjectChanged
        ' event and does not refresh the buttons.
        _isDirty = True
    End Sub

    Public Sub SetFormMode() Implements IDataForm.SetFormMode
        ' Uses the stored mode.
        SetFormMode(_mode)
    End Sub

    Public Sub SetFormMode(ByVal mode As DATA_FORM_MODE) Implements IDataForm.SetFormMode
        ' The parameter only decides whether the cell cursor moves; the buttons and the mode panel
        ' always follow Me.Mode.
        Dim bNoModeChange As Boolean = mode = DATA_FORM_MODE.INSPECT_MODE
        EnableDisableFields()
        DisplayMode(Me.Mode)

        If Not bNoModeChange Then
            Try
                With grdMain
                    If .RowCount > 0 Then
                        If Not .CurrentCell Is Nothing Then
                            ' Keeps the user's current row but moves to its 1099 cell, falling
                            ' back to row 0 when there is no current cell, and starts editing with
                            ' the text selected.
                            .CurrentCell = .CurrentRow.Cells(C1099)
                        Else
                            .CurrentCell = .Rows(0).Cells(C1099)
                        End If
                        .BeginEdit(True)
                    End If

                End With
            Catch ex As Exception

            End Try

        End If
    End Sub

    Public Sub ShowForm(ByVal caller As Object) Implements IDataForm.ShowForm
        ' When the caller is a form, this form is shown modeless and owned by it; otherwise it is
        ' shown with no owner.
        Dim callerForm As Form = TryCast(caller, Form)
        If Not callerForm Is Nothing Then
            _callingForm = callerForm
            MyBase.Show(callerForm)
        Else
            _callingForm = Nothing
            MyBase.Show()
        End If
    End Sub

    Public Sub ShowForm(ByVal caller As Object, ByVal mode As TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE) Implements IDataForm.ShowForm
        ' The mode is set before showing so that the Shown handler places the cell cursor
        ' accordingly.
        Me.Mode = mode
        ShowForm(caller)
    End Sub

    Public Function ValidateData() As Boolean Implements IDataForm.ValidateData
    End Function

    Public Function ValidateData(ByVal data As Object) As Boolean Implements IDataForm.ValidateData
        ' Delegates to the parameterless overload; the data argument is not read.
        Return ValidateData()
    End Function

#End Region

#Region "Column Order & Size Context Menu Handlers"
    '-- start "grid column setup" code 
    Private Sub mnuDefaultColumnOrder_Click(sender As Object, e As EventArgs) Handles mnuDefaultColumnOrder.Click

        ' Restores the order in which FormatMainGrid added the columns by setting each column's
        ' DisplayIndex to its own index; layout is suspended during the loop.
        Try
            With grdMain
                .SuspendLayout()

                Dim lpCtr As Integer = 0
                For lpCtr = 0 To .ColumnCount - 1
                    .Columns(lpCtr).DisplayIndex = lpCtr
                Next

                .ResumeLayout()
            End With
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Resets every column to the width DefaultColumnWidth gives for its name.
    ''' </summary>
    Private Sub mnuDefaultColumnWidths_Click(sender As Object, e As EventArgs) Handles mnuDefaultColumnWidths.Click
        Try
            With grdMain
                .SuspendLayout()

                Dim iLpCtr As IEnumerator = .Columns.GetEnumerator
                While iLpCtr.MoveNext
                    With CType(iLpCtr.Current, DataGridViewColumn)
                        .Width = DefaultColumnWidth(.Name)
                    End With
                End While

                .ResumeLayout()

            End With
        Catch ex As Exception

        End Try

    End Sub

    Private Sub mnuAutoSizeColumns_Click(sender As Object, e As EventArgs) Handles mnuAutoSizeColumns.Click
        'NOTE: we cannot call grdMain.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)
        ' Otherwise, the column header will be cut off vertically. I do not see the cause of
        ' this bug and the MS obviously does not care enough to fix it.
        ' I suspect the row height has something to do with it.
        With grdMain
            Try
                ' Rows are first reset to the grid's standard height, and the header is sized to
                ' RowHeight + 3 before auto-sizing; afterwards header height returns to automatic.
                For Each gridRow As DataGridViewRow In .Rows
                    gridRow.Height = .RowHeight
                Next
                .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.EnableResizing
                .ColumnHeadersHeight = .RowHeight + 3
                .AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)
                ' The special width rule applies only when the grid has a column named
                ' "colAcctNumber".
                If Not .Columns("colAcctNumber") Is Nothing Then
                    ' resize the acct num col to 3 chars less than the acct title
                    Dim colindex As Integer = .Columns("colAcctNumber").Index
                    Dim colFont As Font = .Columns(colindex).InheritedStyle.Font
                    Dim newwidth As Integer = modGlobal.GetGridColumnHeaderTextWidth(grdMain, "", colindex, colFont, 3, "X"c)
                    If .Columns("colAcctNumber").Width <> newwidth Then
                        .Columns("colAcctNumber").Width = newwidth
                    End If
                End If
                .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
            Catch ex As Exception

            End Try
        End With
    End Sub

    ''' <summary>
    ''' Auto-sizes only the column of the current cell, applying the same special width rule to a
    ''' column named "colAcctNumber".
    ''' </summary>
    Private Sub mnuAutoSizeColumn_Click(sender As Object, e As EventArgs) Handles mnuAutoSizeColumn.Click, mnuAutoSizeColumn.Click
        With grdMain
            If Not .CurrentCell Is Nothing Then
                Try
                    If .CurrentCell.OwningColumn.Name = "colAcctNumber" Then
                        ' resize the acct num col to 3 chars less than the acct title
                        Dim colindex As Integer = .Columns("colAcctNumber").Index
                        Dim colFont As Font = .Columns(colindex).InheritedStyle.Font
                        Dim newwidth As Integer = modGlobal.GetGridColumnHeaderTextWidth(grdMain, "", colindex, colFont, 3, "X"c)
                        If .Columns(colindex).Width <> newwidth Then
                            .Columns(colindex).Width = newwidth
                        End If
                    Else
                        .AutoResizeColumn(.CurrentCell.ColumnIndex, DataGridViewAutoSizeColumnMode.AllCells)
                    End If
                Catch ex As Exception

                End Try
            End If
        End With
    End Sub

    Private Sub mnuAutoSizeRows_Click(sender As Object, e As EventArgs) Handles mnuAutoSizeRows.Click
        With grdMain
            Try
                ' Fits every row's height to its cell contents.
                .AutoResizeRows(DataGridViewAutoSizeRowsMode.AllCells)
            Catch ex As Exception

            End Try
        End With

    End Sub

    Private Sub mnuAutoSizeSelectedRow_Click(sender As Object, e As EventArgs) Handles mnuAutoSizeSelectedRow.Click
        With grdMain
            Try
                ' Does nothing when no row is current.
                If .CurrentRow Is Nothing Then Exit Sub
                If .CurrentRow.Index < 0 Then Exit Sub

                .AutoResizeRow(.CurrentRow.Index, DataGridViewAutoSizeRowMode.AllCells)

            Catch ex As Exception

            End Try
        End With

    End Sub


    ''' <summary>
    ''' Widths match those set in FormatMainGrid; any other column name gets 100.
    ''' </summary>
    Private Function DefaultColumnWidth(ByVal colname As String) As Integer

        Select Case colname
            Case "Reference"
                DefaultColumnWidth = 95
            Case "Invoice"
                DefaultColumnWidth = 130
            Case "Account"
                DefaultColumnWidth = 350
            Case "Liability"
                DefaultColumnWidth = 35
            Case "UseTax"
                DefaultColumnWidth = 35
            Case "Amount"
                DefaultColumnWidth = 120
            Case "1099"
                DefaultColumnWidth = 40
            Case "1099H"
                DefaultColumnWidth = 40

            Case Else
                DefaultColumnWidth = 100
        End Select

    End Function
#End Region

    Private Sub form_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Key handling is delegated to the shared form key-down routine.
        HandleFormKeyDown(sender, e)
        If e.SuppressKeyPress = True Then Exit Sub

    End Sub

    Private Sub grdMain_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles grdMain.EditingControlShowing
        ' The grid reuses its editing controls, so the handler is removed before being added; this
        ' keeps one subscription per control and marks the form dirty once per text change.
        If e.Control.GetType Is GetType(DataGridViewTextBoxEditingControl) Then
            RemoveHandler CType(e.Control, DataGridViewTextBoxEditingControl).TextChanged, AddressOf GridTextBoxCellTextChanged
            AddHandler CType(e.Control, DataGridViewTextBoxEditingControl).TextChanged, AddressOf GridTextBoxCellTextChanged
        End If
    End Sub

    ' Sets dirty flag when text in a dgv cell which is a dgv textbox control changes.
    Private Sub GridTextBoxCellTextChanged(sender As Object, e As EventArgs)
        ' Typing in inspect mode does not mark the form dirty; in update mode each keystroke sets
        ' IsDirty and refreshes the save controls.
        If Mode <> DATA_FORM_MODE.INSPECT_MODE Then
            IsDirty = True
            EnableDisableFields()
        End If

    End Sub

    Private Sub grdMain_Enter(sender As Object, e As EventArgs) Handles grdMain.Enter
        ' Entering and leaving the grid go through the shared grid focus routines.
        TELTANORGridEnter(sender, e)
    End Sub

    Private Sub grdMain_Leave(sender As Object, e As EventArgs) Handles grdMain.Leave
        TELTANORGridLeave(sender, e)
    End Sub

End Class
