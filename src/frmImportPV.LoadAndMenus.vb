' Prepares the pay-voucher import form as it loads and handles its menus and status strip. On load
' it styles the account column header, builds the status strips and toolbar icons, and fills the
' fiscal-year and district labels. It then applies any reused batch and invoice values and tells
' grid qgPV how each of the fourteen fields in an import row is checked. _Loading is held True
' while DiFyChanged and the reuse selections run. _IsLoaded is set in a Finally, so it ends up
' True even if a column definition throws. Save-and-return calls SaveData, reports the PV numbers
' gathered in _PVNumbersToAddToPVSearchResultsSL, and closes the form only when the save
' succeeded.
Imports System.ComponentModel
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.ConstantsAndStructures.GUI
Imports TELTANORSystem.Utilities
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.GUI.Tables
Imports TELTANORSystem.DataInterface
Imports TELTANORSystem.DataInterface.TELTANORDatabaseProperties
Imports TELTANORSystem.DataInterface.TELTANORCreateTable
Imports TELTANORSystem.DataInterface.QSSDBAdoInterfaceBase.UserDatabase
Imports TELTANORSystem.DataInterface.QSSDBDataSet
Imports TELTANORSystem.DataInterface.QSSDBDataTable

Partial Public Class frmImportPV
    Inherits Form

#Region "Form Events"
    ''' <summary>
    ''' The order of steps matters here: the status manager and icons come first, the labels are
    ''' filled before DiFyChanged loads the batch combo, and the reused batch is picked only after
    ''' that combo has been filled.
    ''' </summary>
    Private Sub frmImportPV_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim CurrColIdx As Integer = 0
        Const sBy As String = vbTab & "frmImportPV_Load"

        'Setup Grid Style
        CurrColIdx = 0
        ' A failure while styling the header, such as the grid having no colAcctNumber column, is
        ' swallowed so that the rest of the load still runs.
        Try
            ' A fixed-width font with wrapping off keeps the account header on one line with
            ' evenly spaced characters.
            With qgPV.Columns("colAcctNumber").HeaderCell.Style
                .Font = New Drawing.Font("Courier New", 8)
                .WrapMode = DataGridViewTriState.False
            End With
            qgPV.Columns("colAcctNumber").HeaderCell.Style = qgPV.Columns("colAcctNumber").HeaderCell.Style
        Catch ex As Exception
            'Ignore
        End Try

        'Use this procedure to load the form data
        SetUpStatusStrips()
        ' SetupIcons reads _PrefPVImportVerbose to set the verbose button text, so the preference
        ' must already hold its value at this point.
        SetupIcons()

        ' _Loading stays True through DiFyChanged and the reuse selections below, and is cleared
        ' before column sizing and the grid setup.
        _Loading = True

        With qlXBatchInfo
            .Text = ""
        End With
        With qlDiName
            .Text = ""
        End With

        ' The district and fiscal year come from the session values UserDiNo and UserYear; the
        ' year label shows GetFullYear's form of FY rather than the raw value.
        Dim DI As String = UserDiNo
        Dim FY As String = UserYear

        qlFY.Text = GetFullYear(FY)
        qlDiNo.Text = DI

        'force loading of the batch combo for the selected fy et al
        DiFyChanged()

        ' The saved batch is selected only when the preference is on and ReuseBatch is numeric;
        ' otherwise the combo keeps whatever DiFyChanged left in it.
        If _PrefReuseBatch AndAlso IsNumeric(ReuseBatch) Then
            SelectItemByString(qcbBatchNumber, ReuseBatch, True, True, -1)
        End If
        ' The reused invoice text is written only when the preference is on and the box is empty
        ' or holds only spaces, so text already in the box is never replaced.
        If _PrefReuseInvoiceDescription AndAlso Trim(qtbHeaderDesc.Text) = "" Then
            qtbHeaderDesc.Text = ReuseInvoice
        End If

        _Loading = False
        'INCREASED WIDTHS TO HANDLE SCREEN RESOLUTIONS AT LEAST AS SMALL AS 1024 X 768 AT SCALE OF 100%  
        SetupColumnsLocSize(Me, qgPV, frmImportPVColumnWidths, frmImportPVLocSize, Nothing, Nothing)
        ' The menu item and toolbar button reflect the same preference, so both start in the same
        ' checked state.
        tsmSortRecords.Checked = _PrefPVImportSort
        tsbSortRecords.Checked = _PrefPVImportSort

        ' The verbose pair follows _PrefPVImportVerbose in the same way, matching the "Verbose is
        ' ON/OFF" text that SetupIcons already gave the button.
        tsmVerbose.Checked = _PrefPVImportVerbose
        tsbVerbose.Checked = _PrefPVImportVerbose


        Dim GenericColumnCount As Integer
        Dim gc As DataGridViewColumn
        For Each gc In qgPV.Columns
            GenericColumnCount += 1
        Next gc

        ' All import settings are placed on the grid here, before any import can run; the
        ' per-column properties below are indexed arrays, with slot n describing the nth of the
        ' input fields.
        With qgPV

            ' Saved output goes to the grid's own default location, while imports are read from
            ' _PVImportFolder.
            .FileSaveLocation = .GetDefaultFileSaveLocation
            ' With these two settings an import replaces the grid's rows instead of adding to
            ' them, and rows holding duplicate data are kept.
            .ImportAppendData = False
            .ImportBypassRowsWithDuplicateData = False
            ' ImportColumns must equal the number of column blocks below, which run from slot 0 to
            ' slot 13.
            .ImportColumns = 14 '14 input fields
            .ImportFileLocation = _PVImportFolder
            ' A single import takes at most 2000 rows from the file.
            .ImportMaximumRows = 2000
            .ImportProcessEveryAcctLine = True 'this was false formerly
            ' With ImportRemoveHeader False, the file's first row is not dropped as a header.
            .ImportRemoveHeader = False

            Try
                ' CurrColIdx starts at 0 for colPV and goes up once before each later block,
                ' ending at 13 for colDiscountFlag. Adding a field in the middle shifts every
                ' later slot by one, so ImportColumns must be raised to match.
                CurrColIdx = 0
                .ImportColumnDataName(CurrColIdx) = "colPV"
                .ImportColumnDefaultValue(CurrColIdx) = ""
                .ImportColumnFormat(CurrColIdx) = ""
                .ImportColumnHeader(CurrColIdx) = "Pay Voucher #"
                .ImportColumnInvisible(CurrColIdx) = False
                ' Pay voucher numbers are numeric only, at most 6 characters, and may be blank
                ' since the field is not required.
                .ImportColumnMaxLen(CurrColIdx) = 6
                .ImportColumnMinLen(CurrColIdx) = 0
                .ImportColumnMaxVal(CurrColIdx) = 0
                .ImportColumnMinVal(CurrColIdx) = 0
                .ImportColumnNoDuplicates(CurrColIdx) = False
                .ImportColumnRequired(CurrColIdx) = False
                .ImportColumnStripAcct(CurrColIdx) = False
                .ImportColumnType(CurrColIdx) = TELTANORGridNET.ColumnImportType.octNumberOnly

                CurrColIdx += 1
                ' The vendor number is free text of up to 6 characters and is optional whichever
                ' way _USERSEC_APPVIMP.useVendorAcctNo is set.
                .ImportColumnDataName(CurrColIdx) = "colVendor"
                .ImportColumnDefaultValue(CurrColIdx) = ""
                .ImportColumnFormat(CurrColIdx) = ""
                .ImportColumnHeader(CurrColIdx) = "Vendor #"
                .ImportColumnInvisible(CurrColIdx) = False
                .ImportColumnMaxLen(CurrColIdx) = 6
                .ImportColumnMinLen(CurrColIdx) = 0
                .ImportColumnMaxVal(CurrColIdx) = 0
                .ImportColumnMinVal(CurrColIdx) = 0
                .ImportColumnNoDuplicates(CurrColIdx) = False
                If _USERSEC_APPVIMP.useVendorAcctNo Then
                    .ImportColumnRequired(CurrColIdx) = False ' this was true formerly
                Else
                    .ImportColumnRequired(CurrColIdx) = False 'this was true formerly
                End If

                .ImportColumnStripAcct(CurrColIdx) = False
                .ImportColumnType(CurrColIdx) = TELTANORGridNET.ColumnImportType.octAnyText

                CurrColIdx += 1
                ' The vendor address number allows only 2 characters.
                .ImportColumnDataName(CurrColIdx) = "colVenAddr"
                .ImportColumnDefaultValue(CurrColIdx) = ""
                .ImportColumnFormat(CurrColIdx) = ""
                .ImportColumnHeader(CurrColIdx) = "Vendor Address #"
                .ImportColumnInvisible(CurrColIdx) = False
                .ImportColumnMaxLen(CurrColIdx) = 2
                .ImportColumnMinLen(CurrColIdx) = 0
                .ImportColumnMaxVal(CurrColIdx) = 0
                .ImportColumnMinVal(CurrColIdx) = 0
                .ImportColumnNoDuplicates(CurrColIdx) = False
                .ImportColumnRequired(CurrColIdx) = False
                .ImportColumnStripAcct(CurrColIdx) = False
                .ImportColumnType(CurrColIdx) = TELTANORGridNET.ColumnImportType.octAnyText

                CurrColIdx += 1
                ' The data name, not the header, ties a slot to a grid column; colDescription is
                ' headed "invoice Number" and colDescription2 is headed "Description", so do not
                ' go by the headers when matching fields.
                .ImportColumnDataName(CurrColIdx) = "colDescription"
                .ImportColumnDefaultValue(CurrColIdx) = ""
                .ImportColumnFormat(CurrColIdx) = ""
                .ImportColumnHeader(CurrColIdx) = "invoice Number"
                .ImportColumnInvisible(CurrColIdx) = False
                .ImportColumnMaxLen(CurrColIdx) = 30
                .ImportColumnMinLen(CurrColIdx) = 0
                .ImportColumnMaxVal(CurrColIdx) = 0
                .ImportColumnMinVal(CurrColIdx) = 0
                .ImportColumnNoDuplicates(CurrColIdx) = False
                .ImportColumnRequired(CurrColIdx) = False
                .ImportColumnStripAcct(CurrColIdx) = False
                .ImportColumnType(CurrColIdx) = TELTANORGridNET.ColumnImportType.octAnyText

                CurrColIdx += 1
                .ImportColumnDataName(CurrColIdx) = "colDescription2"
                .ImportColumnDefaultValue(CurrColIdx) = ""
                .ImportColumnFormat(CurrColIdx) = ""
                .ImportColumnHeader(CurrColIdx) = "Description"
                .ImportColumnInvisible(CurrColIdx) = False
                .ImportColumnMaxLen(CurrColIdx) = 30
                .ImportColumnMinLen(CurrColIdx) = 0
                .ImportColumnMaxVal(CurrColIdx) = 0
                .ImportColumnMinVal(CurrColIdx) = 0
                .ImportColumnNoDuplicates(CurrColIdx) = False
                .ImportColumnRequired(CurrColIdx) = False
                .ImportColumnStripAcct(CurrColIdx) = False
                .ImportColumnType(CurrColIdx) = TELTANORGridNET.ColumnImportType.octAnyText

                CurrColIdx += 1
                ' The 1099 flag, like the use tax, separate check and discount flags below, is one
                ' character of any text.
                .ImportColumnDataName(CurrColIdx) = "col1099"
                .ImportColumnDefaultValue(CurrColIdx) = ""
                .ImportColumnFormat(CurrColIdx) = ""
                .ImportColumnHeader(CurrColIdx) = "1099 Flag"
                .ImportColumnInvisible(CurrColIdx) = False
                .ImportColumnMaxLen(CurrColIdx) = 1
                .ImportColumnMinLen(CurrColIdx) = 0
                .ImportColumnMaxVal(CurrColIdx) = 0
                .ImportColumnMinVal(CurrColIdx) = 0
                .ImportColumnNoDuplicates(CurrColIdx) = False
                .ImportColumnRequired(CurrColIdx) = False
                .ImportColumnStripAcct(CurrColIdx) = False
                .ImportColumnType(CurrColIdx) = TELTANORGridNET.ColumnImportType.octAnyText

                CurrColIdx += 1
                .ImportColumnDataName(CurrColIdx) = "colUT"
                .ImportColumnDefaultValue(CurrColIdx) = ""
                .ImportColumnFormat(CurrColIdx) = ""
                .ImportColumnHeader(CurrColIdx) = "Use Tax Flag"
                .ImportColumnInvisible(CurrColIdx) = False
                .ImportColumnMaxLen(CurrColIdx) = 1
                .ImportColumnMinLen(CurrColIdx) = 0
                .ImportColumnMaxVal(CurrColIdx) = 0
                .ImportColumnMinVal(CurrColIdx) = 0
                .ImportColumnNoDuplicates(CurrColIdx) = False
                .ImportColumnRequired(CurrColIdx) = False
                .ImportColumnStripAcct(CurrColIdx) = False
                .ImportColumnType(CurrColIdx) = TELTANORGridNET.ColumnImportType.octAnyText

                CurrColIdx += 1
                ' The account allows up to 64 characters and is the only field typed
                ' octApplicationFy. It is also the column whose header got the fixed-width font at
                ' the start of the load.
                .ImportColumnDataName(CurrColIdx) = "colAcctNumber"
                .ImportColumnDefaultValue(CurrColIdx) = ""
                .ImportColumnFormat(CurrColIdx) = ""
                .ImportColumnHeader(CurrColIdx) = "Account"
                .ImportColumnInvisible(CurrColIdx) = False
                .ImportColumnMaxLen(CurrColIdx) = 64
                .ImportColumnMinLen(CurrColIdx) = 0
                .ImportColumnMaxVal(CurrColIdx) = 0
                .ImportColumnMinVal(CurrColIdx) = 0
                .ImportColumnNoDuplicates(CurrColIdx) = False
                .ImportColumnRequired(CurrColIdx) = False
                .ImportColumnStripAcct(CurrColIdx) = False
                .ImportColumnType(CurrColIdx) = TELTANORGridNET.ColumnImportType.octApplicationFy

                CurrColIdx += 1
                ' Both date fields, invoice date here and payment due date below, are read as
                ' plain text with a max length of 0, so this setup applies no date format to them.
                .ImportColumnDataName(CurrColIdx) = "colInvDate"
                .ImportColumnDefaultValue(CurrColIdx) = ""
                .ImportColumnFormat(CurrColIdx) = ""
                .ImportColumnHeader(CurrColIdx) = "Invoice Date"
                .ImportColumnInvisible(CurrColIdx) = False
                .ImportColumnMaxLen(CurrColIdx) = 0
                .ImportColumnMinLen(CurrColIdx) = 0
                .ImportColumnMaxVal(CurrColIdx) = 0
                .ImportColumnMinVal(CurrColIdx) = 0
                .ImportColumnNoDuplicates(CurrColIdx) = False
                .ImportColumnRequired(CurrColIdx) = False
                .ImportColumnStripAcct(CurrColIdx) = False
                .ImportColumnType(CurrColIdx) = TELTANORGridNET.ColumnImportType.octAnyText

                CurrColIdx += 1
                ' The amount is numeric only, up to 15 characters, with the format "0.00"; it is
                ' the only slot given a format.
                .ImportColumnDataName(CurrColIdx) = "colAmt"
                .ImportColumnDefaultValue(CurrColIdx) = ""
                .ImportColumnFormat(CurrColIdx) = "0.00"
                .ImportColumnHeader(CurrColIdx) = "Payment Amount"
                .ImportColumnInvisible(CurrColIdx) = False
                .ImportColumnMaxLen(CurrColIdx) = 15
                .ImportColumnMinLen(CurrColIdx) = 0
                .ImportColumnMaxVal(CurrColIdx) = 0
                .ImportColumnMinVal(CurrColIdx) = 0
                .ImportColumnNoDuplicates(CurrColIdx) = False
                .ImportColumnRequired(CurrColIdx) = False
                .ImportColumnStripAcct(CurrColIdx) = False
                .ImportColumnType(CurrColIdx) = TELTANORGridNET.ColumnImportType.octNumberOnly

                CurrColIdx += 1
                ' The vendor key is free text of up to 20 characters.
                .ImportColumnDataName(CurrColIdx) = "colVenAcct"
                .ImportColumnDefaultValue(CurrColIdx) = ""
                .ImportColumnFormat(CurrColIdx) = ""
                .ImportColumnHeader(CurrColIdx) = "Vendor Key"
                .ImportColumnInvisible(CurrColIdx) = False
                .ImportColumnMaxLen(CurrColIdx) = 20
                .ImportColumnMinLen(CurrColIdx) = 0
                .ImportColumnMaxVal(CurrColIdx) = 0
                .ImportColumnMinVal(CurrColIdx) = 0
                .ImportColumnNoDuplicates(CurrColIdx) = False
                .ImportColumnRequired(CurrColIdx) = False
                .ImportColumnStripAcct(CurrColIdx) = False
                .ImportColumnType(CurrColIdx) = TELTANORGridNET.ColumnImportType.octAnyText

                CurrColIdx += 1
                .ImportColumnDataName(CurrColIdx) = "colSeparateCheck"
                .ImportColumnDefaultValue(CurrColIdx) = ""
                .ImportColumnFormat(CurrColIdx) = ""
                .ImportColumnHeader(CurrColIdx) = "Separate Check"
                .ImportColumnInvisible(CurrColIdx) = False
                .ImportColumnMaxLen(CurrColIdx) = 1
                .ImportColumnMinLen(CurrColIdx) = 0
                .ImportColumnMaxVal(CurrColIdx) = 0
                .ImportColumnMinVal(CurrColIdx) = 0
                .ImportColumnNoDuplicates(CurrColIdx) = False
                .ImportColumnRequired(CurrColIdx) = False
                .ImportColumnStripAcct(CurrColIdx) = False
                .ImportColumnType(CurrColIdx) = TELTANORGridNET.ColumnImportType.octAnyText

                CurrColIdx += 1
                .ImportColumnDataName(CurrColIdx) = "colPaymentDueDate"
                .ImportColumnDefaultValue(CurrColIdx) = ""
                .ImportColumnFormat(CurrColIdx) = ""
                .ImportColumnHeader(CurrColIdx) = "Payment Due Date"
                .ImportColumnInvisible(CurrColIdx) = False
                .ImportColumnMaxLen(CurrColIdx) = 0
                .ImportColumnMinLen(CurrColIdx) = 0
                .ImportColumnMaxVal(CurrColIdx) = 0
                .ImportColumnMinVal(CurrColIdx) = 0
                .ImportColumnNoDuplicates(CurrColIdx) = False
                .ImportColumnRequired(CurrColIdx) = False
                .ImportColumnStripAcct(CurrColIdx) = False
                .ImportColumnType(CurrColIdx) = TELTANORGridNET.ColumnImportType.octAnyText

                CurrColIdx += 1
                .ImportColumnDataName(CurrColIdx) = "colDiscountFlag"
                .ImportColumnDefaultValue(CurrColIdx) = ""
                .ImportColumnFormat(CurrColIdx) = ""
                .ImportColumnHeader(CurrColIdx) = "Discount Flag"
                .ImportColumnInvisible(CurrColIdx) = False
                .ImportColumnMaxLen(CurrColIdx) = 1
                .ImportColumnMinLen(CurrColIdx) = 0
                .ImportColumnMaxVal(CurrColIdx) = 0
                .ImportColumnMinVal(CurrColIdx) = 0
                .ImportColumnNoDuplicates(CurrColIdx) = False
                .ImportColumnRequired(CurrColIdx) = False
                .ImportColumnStripAcct(CurrColIdx) = False
                .ImportColumnType(CurrColIdx) = TELTANORGridNET.ColumnImportType.octAnyText

            Catch exins As Exception
            Finally
                _IsLoaded = True
            End Try

        End With

        ' Key-up handlers for the form's text boxes are attached last, after every control is set
        ' up; an error while attaching them is ignored.
        Try
            AddHandlersForTELTANORTextBoxKeyup(Me)

        Catch ex As Exception
        End Try


    End Sub

    ''' <summary>
    ''' The static dc keeps the district name between paints of this form, so GetDistrictName is
    ''' called once. A blank result becomes "NO NAME" and is never looked up again; for example, a
    ''' lookup returning "  " gives the caption "&lt;district&gt; - NO NAME". Nothing is drawn into
    ''' the caption while UserDiNo is Nothing.
    ''' </summary>
    Private Sub frmImportPV_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        Static dc As String
        Const sBy = vbTab + "frmImportPV_Paint"

        If UserDiNo IsNot Nothing Then
            If dc Is Nothing Then
                dc = Trim(GetDistrictName(UserDiNo, ""))
            End If
            If dc = "" Then
                dc = "NO NAME"
            End If
            SetupFormCaption(Me, _Description, UserDiNo + " - " + dc, "TELTANOR/OASIS")
        End If

    End Sub

#End Region

#Region "Properties"
    ''' <summary>
    ''' Setting Masterfile also sets _Description from the node's trimmed Description, which Paint
    ''' uses as the caption title. The value must not be Nothing, since its Description is read.
    ''' </summary>
    Public Property Masterfile As LinkNode
        Get
            Return Me._Masterfile
        End Get
        Set(value As LinkNode)
            Me._Masterfile = value
            With value
                _Description = Trim(value.Description)
            End With
        End Set
    End Property

    ''' <summary>
    ''' AutonumberOn, ApplicationWritable and NodeWritable only store and return their backing
    ''' fields; setting them has no other effect in this code.
    ''' </summary>
    Public Property AutonumberOn As Boolean
        Get
            Return _AutonumberOn
        End Get
        Set(value As Boolean)
            _AutonumberOn = value
        End Set
    End Property
    Public Property ApplicationWritable As Boolean
        Get
            Return _ApplicationWritable
        End Get
        Set(value As Boolean)
            _ApplicationWritable = value
        End Set
    End Property

    Public Property NodeWritable As Boolean
        Get
            Return _NodeWritable
        End Get
        Set(value As Boolean)
            _NodeWritable = value
        End Set
    End Property
#End Region

#Region "Managing form Functionality "
    ''' <summary>
    ''' Called at the end of SetUpStatusStrips, once _SSManager and its message panel exist. Each
    ''' call adds another pair of handlers, so it should run only once per form.
    ''' </summary>
    Private Sub AddMessagePanelHandlers()
        Try
            AddHandler _SSManager.MessagePanel.Click, AddressOf MessagePanel_Click
            AddHandler _SSManager.MessagePanel.MouseUp, AddressOf MessagePanel_MouseUp
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Shows the whole status message with each ".  " sentence break turned into a line break. For
    ''' example, "Saved.  3 rows" is shown as "Saved." and "3 rows" on two lines. An empty message
    ''' shows nothing.
    ''' </summary>
    Private Sub MessagePanel_Click(sender As Object, e As EventArgs)
        Dim s As String
        Try
            s = _SSManager.getStatusMessage
            If s = "" Then Exit Sub
            MessageBox.Show(Replace(s, ".  ", vbCrLf), "Status Message (Press Ctrl+C to Copy)", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, "OK", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0)
        Catch ex As Exception
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Only the right button opens the menu. e.X and e.Y are relative to the panel, so the panel's
    ''' Bounds offset is added to place the menu at the pointer inside the owning strip.
    ''' </summary>
    Private Sub MessagePanel_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        'Identify cmsMessagePanel.Show as event procedure to handle a right click (show context menu)
        Try
            If e.Button = Windows.Forms.MouseButtons.Right Then
                cmsMessagePanel.Show(_SSManager.MessagePanel.Owner, New Point(e.X + _SSManager.MessagePanel.Bounds.X, e.Y + _SSManager.MessagePanel.Bounds.Y))
            End If

        Catch ex As Exception

        End Try
    End Sub
    Private Sub ContextMenuStrip_MessagePanel_Opening(sender As Object, e As CancelEventArgs) Handles cmsMessagePanel.Opening

    End Sub
    ''' <summary>
    ''' Clears the status message and does nothing if the status manager was never created.
    ''' </summary>
    Private Sub cmsMessagePanel_Clear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsMessagePanel_Clear.Click
        Try
            If _SSManager Is Nothing Then
                Exit Sub
            End If
            _SSManager.clearStatusMessage()

        Catch ex As Exception
        End Try
    End Sub

    Private Sub cmsMessagePanel_Copy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsMessagePanel_Copy.Click

    End Sub

    ''' <summary>
    ''' Creates _SSManager on the first call and reuses it after that. It lays out the strips in ADO
    ''' mode using _mode, then adds an auto-numbering label and a change indicator to the upper
    ''' strip. Any error skips all remaining steps, including hooking the message panel handlers.
    ''' </summary>
    Private Sub SetUpStatusStrips()
        Const sBy As String = vbTab & "frmImportPV.SetUpStatusStrips"
        Dim lbl As ToolStripLabel
        Dim tslbl As ToolStripStatusLabel
        Dim tslblDirty As ToolStripLabel
        'Setup the Form Status Strips
        Try

            'If strips have not yet been defined, declare the manager
            If _SSManager Is Nothing Then
                'Status strips have not yet been initialized
                _SSManager = New TELTANORStatusStripManager(Me)
            End If

            'setting up lower status strip, shows monthly/budget/actual data and data format
            'Also turned visibility to true
            _SSManager.SetUpStatusStrips(True, True, True, True, True, True, True, True, True, TELTANOREnumerations.TELTANORStatusStripMode.ADOStatusStrip, _mode)
            ' The data access mode panel is turned on, made visible and aligned top-left after the
            ' manager has built it.
            _SSManager.DataAccessModePanel.TextAlign = ContentAlignment.TopLeft
            _SSManager.DataAccessModePanel.Enabled = True
            _SSManager.DataAccessModePanel.Visible = True

            lbl = _SSManager.UpperStatusStrip.Items.Add("")
            lbl.Anchor = AnchorStyles.Right
            lbl.AutoSize = True
            lbl.AutoToolTip = False
            lbl.BackColor = Color.Aqua
            lbl.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
            lbl.DoubleClickEnabled = False

            lbl.Margin = New Padding(0)
            lbl.Padding = New Padding(0, 3, 0, 2)
            lbl.Name = "tsiAutoNumbering"
            lbl.ToolTipText = "Shows whether AutoNumbering is ON"
            lbl.Visible = True
            lbl.Width = 50
            lbl.Text = ""

            ' lbl and tslbl are the same item; treating it as a status label gives it the sunken
            ' border on all sides and a bold font.
            tslbl = CType(lbl, ToolStripStatusLabel)
            tslbl.BorderSides = ToolStripStatusLabelBorderSides.All
            tslbl.BorderStyle = Border3DStyle.Sunken
            tslbl.Font = New Font(tslbl.Font, FontStyle.Bold)

            ' With AutoSize False, the change indicator keeps its set width of 20 whatever text it
            ' shows.
            tslblDirty = _SSManager.UpperStatusStrip.Items.Add("")
            tslblDirty.Anchor = AnchorStyles.Right
            tslblDirty.AutoSize = False
            tslblDirty.AutoToolTip = False
            tslblDirty.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
            tslblDirty.DoubleClickEnabled = False
            tslblDirty.Name = "tsiDirty"
            tslblDirty.ToolTipText = "Shows whether a change has been made on the form"
            tslblDirty.Visible = True
            tslblDirty.Width = 20

            'LOWER STATUS STRIP is now set up by the status strip manager automatically based on the format of the data on disk. and actual/budget/monthly data

            AddMessagePanelHandlers()

        Catch ex As Exception
            'Ignore
        End Try

    End Sub

    ''' <summary>
    ''' Each SetupMenuAndButton call receives a menu item, its matching toolbar button and one icon
    ''' key, so each pair is set up together. The refresh and message-menu images are bitmaps taken
    ''' from 16-pixel icons.
    ''' </summary>
    Private Sub SetupIcons()
        Icon = TELTANORGlobal.GetTELTANORIcon("icoQSSACCOUNTSPAYABLE24")

        qcbBatchRefresh.Image = TELTANORGlobal.GetTELTANORIcon("icoREFRESH16").ToBitmap

        SetupMenuAndButton(SaveAndReturnMenuItem, tsbSaveandReturn, "icoRETURN24", "", Nothing)
        SetupMenuAndButton(SaveAndStayMenuItem, tsbSaveandStay, "icoFLOPPY24", "", Nothing)
        SetupMenuAndButton(ExitMenuItem, tsbExit, "icoKILLAPP24", "", Nothing)
        SetupMenuAndButton(tsmImport, tsbImport, "icoQUICKADD24", "", Nothing)
        SetupMenuAndButton(tsmSortRecords, tsbSortRecords, "icoAscendingTriangle_10", "", Nothing)
        SetupMenuAndButton(tsmVerbose, tsbVerbose, "icoINFORMATION24", "", Nothing)
        ' The verbose button text is set here from the preference at load, using the same flag
        ' that sets its checked state in the load handler.
        If _PrefPVImportVerbose Then
            tsbVerbose.Text = "Verbose is ON"
        Else
            tsbVerbose.Text = "Verbose is OFF"

        End If

        SetupMenuAndButton(tsmVerifyData, tsbVerifyData, "icoCHECKSINGLE24", "", Nothing)
        SetupMenuAndButton(PrintScreenMenuItem, tsbPrintScreen, "icoPRINTSCREEN24", "", Nothing)
        SetupMenuAndButton(tsmGridOutput, tsbGridOutput, "icoTABLE24", "", Nothing)

        cmsMessagePanel_Clear.Image = TELTANORGlobal.GetTELTANORIcon("icoERASE16").ToBitmap

        cmsMessagePanel_Copy.Image = TELTANORGlobal.GetTELTANORIcon("icoCOPY116").ToBitmap

    End Sub

    ''' <summary>
    ''' The Exit menu item and the exit toolbar button share this handler.
    ''' </summary>
    Private Sub ExitMenuItem_Click(sender As Object, e As EventArgs) Handles ExitMenuItem.Click, tsbExit.Click
        Close()
    End Sub


    Private Sub OverridePWMenuItem_Click(sender As Object, e As EventArgs) Handles OverridePWMenuItem.Click
        ValidateOverride(True)
    End Sub
    ''' <summary>
    ''' Saves the data and, only when SaveData returns True, reports the PVs created and closes the
    ''' form. The close runs in the Finally after the cursor is restored, so the Exit Sub in the
    ''' success branch still leads to the form closing.
    ''' </summary>
    Private Sub SaveAndReturnMenuItem_Click(sender As Object, e As EventArgs) Handles SaveAndReturnMenuItem.Click, tsbSaveandReturn.Click
        Dim ReturnToCallingForm As Boolean
        Try

            Me.Cursor = Cursors.WaitCursor
            DisplayStatus("Processing Save And Return ...")

            'SINCE SAVEANDRETURN USES SAVE, NO NEED TO KEEP SUMMARY TABLE HERE

            If _PrefReuseInvoiceDescription AndAlso Trim(qtbHeaderDesc.Text) <> "" Then
                ' The header description is stored for reuse before the save is tried, so it is
                ' kept even if SaveData then fails.
                ChangeReuseValues(ReuseChoices.InvoiceDescription, Nothing, Nothing, qtbHeaderDesc)
            End If
        Catch ex As Exception
        End Try

        Const Sby As String = vbTab + "frmImportPV.SaveAndReturnMenuItem_Click"

        Dim numberOfPVsAdded As Integer = 0
        Dim firstPVCreated As String = ""
        Dim lastPVCreated As String = ""
        Try
            If SaveData() Then
                Dim PVNumberString As String = ""
                If _PVNumbersToAddToPVSearchResultsSL IsNot Nothing Then
                    ' Each entry's Value is used as a PV number. The first becomes firstPVCreated,
                    ' and each later one is added after ", " and becomes lastPVCreated. For values
                    ' 101, 102 and 103 this gives "101, 102, 103", with first 101 and last 103.
                    Dim myEnumerator As IDictionaryEnumerator = _PVNumbersToAddToPVSearchResultsSL.GetEnumerator()
                    While myEnumerator.MoveNext()
                        numberOfPVsAdded += 1
                        If PVNumberString = "" Then
                            PVNumberString = myEnumerator.Value.ToString
                            firstPVCreated = PVNumberString
                        Else
                            PVNumberString += ", " & myEnumerator.Value.ToString
                            lastPVCreated = myEnumerator.Value.ToString
                        End If
                    End While
                End If
                ' More than 10 PVs are reported as a first-to-last range. Exactly 1 names that PV.
                ' Any other count lists PVNumberString in full, which is empty when no PVs were
                ' collected.
                If numberOfPVsAdded > 10 Then
                    DisplayStatus("Save Succeeded.  " & numberOfPVsAdded.ToString & " PV numbers added from " & firstPVCreated & " to " & lastPVCreated)
                    MessageBox.Show(numberOfPVsAdded.ToString + " PV numbers added" + vbCrLf + "from " + firstPVCreated + " through " + lastPVCreated, "Save Succeeded", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, "OK", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0)
                Else
                    If numberOfPVsAdded = 1 Then
                        DisplayStatus("Save Succeeded.  PV number " + firstPVCreated + " added")
                        MessageBox.Show("PV number " + firstPVCreated + " added", "Save Succeeded", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, "OK", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0)
                    Else
                        DisplayStatus("Save Succeeded.  " & numberOfPVsAdded.ToString & " PV numbers added: " & PVNumberString)
                        MessageBox.Show("PV numbers added:" + vbCrLf + PVNumberString, "Save Succeeded", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, "OK", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0)
                    End If
                End If
                ' The flag is read in the Finally, which does the close after Exit Sub leaves the
                ' Try.
                ReturnToCallingForm = True
                Exit Sub
            Else
                'msgbox returned 2 (do not add record) nothing was saved, or there was an error during save.
                If _SSManager.getStatusMessage = "Processing Save And Return ..." Then
                    DisplayStatus("")
                End If
                Exit Sub

            End If
        Catch ex As Exception

        Finally
            ' The cursor is restored on every path, including errors, before the form closes on
            ' success.
            Me.Cursor = Cursors.Default
            If ReturnToCallingForm Then
                Me.Close()
            End If
        End Try
    End Sub

#End Region

End Class
