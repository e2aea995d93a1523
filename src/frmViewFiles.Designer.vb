<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmViewFiles
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmViewFiles))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.dtpStart = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.dtpEnd = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtKey = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.cboFileType = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cboDistrict = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cboAppID = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboDocType = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.cboYear = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.mnuOptions = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSearch = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDisplayFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuImport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrintGrid = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbPrintForm = New System.Windows.Forms.ToolStripButton()
        Me.mnuMain = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuClose = New System.Windows.Forms.ToolStripMenuItem()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.grdMain = New TELTANORSystem.GUI.Controls.TELTANORGridNET()
        Me.tsbPrintGrid = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbClose = New System.Windows.Forms.ToolStripButton()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tsbSearch = New System.Windows.Forms.ToolStripButton()
        Me.tsbImport = New System.Windows.Forms.ToolStripButton()
        Me.tsbDelete = New System.Windows.Forms.ToolStripButton()
        Me.tsbDisplayFile = New System.Windows.Forms.ToolStripButton()
        Me._AttachmentsBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.GroupBox1.SuspendLayout()
        Me.mnuMain.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.grdMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        CType(Me._AttachmentsBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.dtpStart)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.dtpEnd)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.txtKey)
        Me.GroupBox1.Controls.Add(Me.cboFileType)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.cboDistrict)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.cboAppID)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.cboDocType)
        Me.GroupBox1.Controls.Add(Me.cboYear)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 87)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(701, 96)
        Me.GroupBox1.TabIndex = 30
        Me.GroupBox1.TabStop = False
        '
        'dtpStart
        '
        Me.dtpStart.AssociateLabel = Nothing
        Me.dtpStart.AssociateLabelAutoSize = False
        Me.dtpStart.AssociateLabelHighlightOnFocus = False
        Me.dtpStart.AssociateLabelPadding = 0
        Me.dtpStart.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.CaptionLabelAtLeft
        Me.dtpStart.AssociateLabelText = Nothing
        Me.dtpStart.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.dtpStart.ChangeBackColorOnFocus = True
        Me.dtpStart.CustomFormat = "MM/dd/yyyy"
        Me.dtpStart.DateOnError = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateOnErrorSpecs.ClearDate
        Me.dtpStart.DateOnScreen = New Date(2007, 7, 23, 0, 0, 0, 0)
        Me.dtpStart.DateTimeFormat = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateTimeFormat.US
        Me.dtpStart.Editable = True
        Me.dtpStart.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpStart.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpStart.HasAssociateLabel = False
        Me.dtpStart.Location = New System.Drawing.Point(399, 59)
        Me.dtpStart.Name = "dtpStart"
        Me.dtpStart.Size = New System.Drawing.Size(86, 21)
        Me.dtpStart.Style = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDatePickerStyle.AlwaysDateTimePickerWithEditableDate
        Me.dtpStart.TabIndex = 6
        Me.dtpStart.TabStop = False
        Me.dtpStart.Tag = ""
        Me.dtpStart.Value = New Date(2007, 7, 23, 0, 0, 0, 0)
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(298, 62)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(95, 13)
        Me.Label7.TabIndex = 273
        Me.Label7.Text = "Start Upload Date:"
        '
        'dtpEnd
        '
        Me.dtpEnd.AssociateLabel = Nothing
        Me.dtpEnd.AssociateLabelAutoSize = False
        Me.dtpEnd.AssociateLabelHighlightOnFocus = False
        Me.dtpEnd.AssociateLabelPadding = 0
        Me.dtpEnd.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.CaptionLabelAtLeft
        Me.dtpEnd.AssociateLabelText = Nothing
        Me.dtpEnd.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.dtpEnd.ChangeBackColorOnFocus = True
        Me.dtpEnd.CustomFormat = "MM/dd/yyyy"
        Me.dtpEnd.DateOnError = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateOnErrorSpecs.ClearDate
        Me.dtpEnd.DateOnScreen = New Date(2007, 7, 23, 0, 0, 0, 0)
        Me.dtpEnd.DateTimeFormat = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateTimeFormat.US
        Me.dtpEnd.Editable = True
        Me.dtpEnd.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpEnd.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpEnd.HasAssociateLabel = False
        Me.dtpEnd.Location = New System.Drawing.Point(589, 58)
        Me.dtpEnd.Name = "dtpEnd"
        Me.dtpEnd.Size = New System.Drawing.Size(86, 21)
        Me.dtpEnd.Style = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDatePickerStyle.AlwaysDateTimePickerWithEditableDate
        Me.dtpEnd.TabIndex = 7
        Me.dtpEnd.TabStop = False
        Me.dtpEnd.Tag = ""
        Me.dtpEnd.Value = New Date(2007, 7, 23, 0, 0, 0, 0)
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(491, 62)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(92, 13)
        Me.Label8.TabIndex = 275
        Me.Label8.Text = "End Upload Date:"
        '
        'txtKey
        '
        Me.txtKey.AllowNegativeNumbers = False
        Me.txtKey.AssociateLabel = Nothing
        Me.txtKey.AssociateLabelAutoSize = False
        Me.txtKey.AssociateLabelHighlightOnFocus = False
        Me.txtKey.AssociateLabelPadding = 0
        Me.txtKey.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.CaptionLabelAtLeft
        Me.txtKey.AssociateLabelText = Nothing
        Me.txtKey.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtKey.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtKey.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtKey.ChangeBackColorOnFocus = True
        Me.txtKey.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Other
        Me.txtKey.Editable = True
        Me.txtKey.EnforceLowerCase = False
        Me.txtKey.EnforceNormalCase = False
        Me.txtKey.EnforceUpperCase = False
        Me.txtKey.HasAssociateLabel = False
        Me.txtKey.Location = New System.Drawing.Point(62, 59)
        Me.txtKey.MaxLength = 20
        Me.txtKey.MoneyPrecision = CType(2, Short)
        Me.txtKey.Name = "txtKey"
        Me.txtKey.Size = New System.Drawing.Size(230, 20)
        Me.txtKey.StripTabsAndNewlinesFromClipboardText = False
        Me.txtKey.StripTabsFromClipboardText = True
        Me.txtKey.TabIndex = 5
        '
        'cboFileType
        '
        Me.cboFileType.AssociateLabel = Nothing
        Me.cboFileType.AssociateLabelAutoSize = False
        Me.cboFileType.AssociateLabelHighlightOnFocus = False
        Me.cboFileType.AssociateLabelPadding = 0
        Me.cboFileType.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.CaptionLabelAtLeft
        Me.cboFileType.AssociateLabelText = Nothing
        Me.cboFileType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboFileType.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboFileType.BackColor = System.Drawing.Color.White
        Me.cboFileType.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboFileType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFileType.DropDownWidth = 50
        Me.cboFileType.Editable = True
        Me.cboFileType.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboFileType.FormattingEnabled = True
        Me.cboFileType.GrowOnGotFocus = False
        Me.cboFileType.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.cboFileType.HasAssociateLabel = False
        Me.cboFileType.IsMasterFile = False
        Me.cboFileType.Location = New System.Drawing.Point(618, 19)
        Me.cboFileType.Name = "cboFileType"
        Me.cboFileType.Size = New System.Drawing.Size(53, 22)
        Me.cboFileType.TabIndex = 4
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(28, 62)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(28, 13)
        Me.Label5.TabIndex = 268
        Me.Label5.Text = "Key:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(11, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 261
        Me.Label1.Text = "District :"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(555, 22)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(53, 13)
        Me.Label6.TabIndex = 270
        Me.Label6.Text = "File Type:"
        '
        'cboDistrict
        '
        Me.cboDistrict.AssociateLabel = Nothing
        Me.cboDistrict.AssociateLabelAutoSize = False
        Me.cboDistrict.AssociateLabelHighlightOnFocus = False
        Me.cboDistrict.AssociateLabelPadding = 0
        Me.cboDistrict.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.CaptionLabelAtLeft
        Me.cboDistrict.AssociateLabelText = Nothing
        Me.cboDistrict.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboDistrict.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboDistrict.BackColor = System.Drawing.Color.White
        Me.cboDistrict.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboDistrict.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDistrict.DropDownWidth = 300
        Me.cboDistrict.Editable = True
        Me.cboDistrict.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboDistrict.FormattingEnabled = True
        Me.cboDistrict.GrowOnGotFocus = False
        Me.cboDistrict.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.cboDistrict.HasAssociateLabel = False
        Me.cboDistrict.IsMasterFile = False
        Me.cboDistrict.Location = New System.Drawing.Point(66, 19)
        Me.cboDistrict.Name = "cboDistrict"
        Me.cboDistrict.Size = New System.Drawing.Size(40, 22)
        Me.cboDistrict.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(221, 22)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(76, 13)
        Me.Label3.TabIndex = 265
        Me.Label3.Text = "Application ID:"
        '
        'cboAppID
        '
        Me.cboAppID.AssociateLabel = Nothing
        Me.cboAppID.AssociateLabelAutoSize = False
        Me.cboAppID.AssociateLabelHighlightOnFocus = False
        Me.cboAppID.AssociateLabelPadding = 0
        Me.cboAppID.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.CaptionLabelAtLeft
        Me.cboAppID.AssociateLabelText = Nothing
        Me.cboAppID.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboAppID.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboAppID.BackColor = System.Drawing.Color.White
        Me.cboAppID.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboAppID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAppID.DropDownWidth = 200
        Me.cboAppID.Editable = True
        Me.cboAppID.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboAppID.FormattingEnabled = True
        Me.cboAppID.GrowOnGotFocus = False
        Me.cboAppID.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.cboAppID.HasAssociateLabel = False
        Me.cboAppID.IsMasterFile = False
        Me.cboAppID.Location = New System.Drawing.Point(307, 19)
        Me.cboAppID.Name = "cboAppID"
        Me.cboAppID.Size = New System.Drawing.Size(66, 22)
        Me.cboAppID.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(116, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(32, 13)
        Me.Label2.TabIndex = 263
        Me.Label2.Text = "Year:"
        '
        'cboDocType
        '
        Me.cboDocType.AssociateLabel = Nothing
        Me.cboDocType.AssociateLabelAutoSize = False
        Me.cboDocType.AssociateLabelHighlightOnFocus = False
        Me.cboDocType.AssociateLabelPadding = 0
        Me.cboDocType.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.CaptionLabelAtLeft
        Me.cboDocType.AssociateLabelText = Nothing
        Me.cboDocType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboDocType.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboDocType.BackColor = System.Drawing.Color.White
        Me.cboDocType.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboDocType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDocType.DropDownWidth = 200
        Me.cboDocType.Editable = True
        Me.cboDocType.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboDocType.FormattingEnabled = True
        Me.cboDocType.GrowOnGotFocus = False
        Me.cboDocType.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.cboDocType.HasAssociateLabel = False
        Me.cboDocType.IsMasterFile = False
        Me.cboDocType.Location = New System.Drawing.Point(479, 19)
        Me.cboDocType.Name = "cboDocType"
        Me.cboDocType.Size = New System.Drawing.Size(66, 22)
        Me.cboDocType.TabIndex = 3
        '
        'cboYear
        '
        Me.cboYear.AssociateLabel = Nothing
        Me.cboYear.AssociateLabelAutoSize = False
        Me.cboYear.AssociateLabelHighlightOnFocus = False
        Me.cboYear.AssociateLabelPadding = 0
        Me.cboYear.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.CaptionLabelAtLeft
        Me.cboYear.AssociateLabelText = Nothing
        Me.cboYear.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboYear.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboYear.BackColor = System.Drawing.Color.White
        Me.cboYear.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboYear.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboYear.DropDownWidth = 50
        Me.cboYear.Editable = True
        Me.cboYear.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboYear.FormattingEnabled = True
        Me.cboYear.GrowOnGotFocus = False
        Me.cboYear.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.cboYear.HasAssociateLabel = False
        Me.cboYear.IsMasterFile = False
        Me.cboYear.Location = New System.Drawing.Point(158, 19)
        Me.cboYear.Name = "cboYear"
        Me.cboYear.Size = New System.Drawing.Size(53, 22)
        Me.cboYear.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(383, 22)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(86, 13)
        Me.Label4.TabIndex = 267
        Me.Label4.Text = "Document Type:"
        '
        'mnuOptions
        '
        Me.mnuOptions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSearch, Me.mnuDisplayFile, Me.mnuImport, Me.mnuDelete, Me.mnuPrintGrid, Me.mnuPrint})
        Me.mnuOptions.Name = "mnuOptions"
        Me.mnuOptions.Size = New System.Drawing.Size(61, 20)
        Me.mnuOptions.Text = "Options"
        '
        'mnuSearch
        '
        Me.mnuSearch.Name = "mnuSearch"
        Me.mnuSearch.ShortcutKeys = System.Windows.Forms.Keys.F3
        Me.mnuSearch.Size = New System.Drawing.Size(194, 22)
        Me.mnuSearch.Text = "Search"
        '
        'mnuDisplayFile
        '
        Me.mnuDisplayFile.Name = "mnuDisplayFile"
        Me.mnuDisplayFile.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F11), System.Windows.Forms.Keys)
        Me.mnuDisplayFile.Size = New System.Drawing.Size(194, 22)
        Me.mnuDisplayFile.Text = "Display File"
        '
        'mnuImport
        '
        Me.mnuImport.Name = "mnuImport"
        Me.mnuImport.ShortcutKeys = System.Windows.Forms.Keys.F4
        Me.mnuImport.Size = New System.Drawing.Size(194, 22)
        Me.mnuImport.Text = "Upload File"
        '
        'mnuDelete
        '
        Me.mnuDelete.Name = "mnuDelete"
        Me.mnuDelete.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F8), System.Windows.Forms.Keys)
        Me.mnuDelete.Size = New System.Drawing.Size(194, 22)
        Me.mnuDelete.Text = "Delete File"
        '
        'mnuPrintGrid
        '
        Me.mnuPrintGrid.Name = "mnuPrintGrid"
        Me.mnuPrintGrid.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F11), System.Windows.Forms.Keys)
        Me.mnuPrintGrid.Size = New System.Drawing.Size(194, 22)
        Me.mnuPrintGrid.Text = "Grid Output"
        '
        'mnuPrint
        '
        Me.mnuPrint.Name = "mnuPrint"
        Me.mnuPrint.ShortcutKeys = System.Windows.Forms.Keys.F11
        Me.mnuPrint.Size = New System.Drawing.Size(194, 22)
        Me.mnuPrint.Text = "Print.."
        Me.mnuPrint.ToolTipText = "Print this Form"
        '
        'tsbPrintForm
        '
        Me.tsbPrintForm.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPrintForm.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPrintForm.Name = "tsbPrintForm"
        Me.tsbPrintForm.Size = New System.Drawing.Size(23, 28)
        Me.tsbPrintForm.Text = "Print this Form"
        '
        'mnuMain
        '
        Me.mnuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuOptions})
        Me.mnuMain.Location = New System.Drawing.Point(0, 0)
        Me.mnuMain.Name = "mnuMain"
        Me.mnuMain.Size = New System.Drawing.Size(725, 24)
        Me.mnuMain.TabIndex = 28
        Me.mnuMain.Text = "MenuStrip1"
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuClose})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(37, 20)
        Me.mnuFile.Text = "&File"
        '
        'mnuClose
        '
        Me.mnuClose.Name = "mnuClose"
        Me.mnuClose.ShortcutKeys = System.Windows.Forms.Keys.F12
        Me.mnuClose.Size = New System.Drawing.Size(128, 22)
        Me.mnuClose.Text = "Close"
        Me.mnuClose.ToolTipText = "Close this Form"
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.grdMain)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 189)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(701, 280)
        Me.GroupBox2.TabIndex = 32
        Me.GroupBox2.TabStop = False
        '
        'grdMain
        '
        Me.grdMain.AllowAddNew = False
        Me.grdMain.AllowUserToAddRows = False
        Me.grdMain.AllowUserToDeleteRows = False
        DataGridViewCellStyle8.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.grdMain.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle8
        Me.grdMain.AutoTabInReadOnlyCell = False
        Me.grdMain.ChangeCellOnRightClick = False
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdMain.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.grdMain.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdMain.ColumnType = TELTANORSystem.GUI.Controls.TELTANORGridNET.GridColumnType.AccountNo
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle10.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdMain.DefaultCellStyle = DataGridViewCellStyle10
        Me.grdMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdMain.Editable = False
        Me.grdMain.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.grdMain.FileSaveLocation = ""
        Me.grdMain.GlobalGLDSYSDistrict = Nothing
        Me.grdMain.GridBold = False
        Me.grdMain.GridFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdMain.GrowingCombo = False
        Me.grdMain.HeaderBold = False
        Me.grdMain.HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdMain.ImportAllowFixedLengthFile = False
        Me.grdMain.ImportAppendData = True
        Me.grdMain.ImportBypassRowsWithDuplicateData = False
        Me.grdMain.ImportColumns = 0
        Me.grdMain.ImportFileLocation = Nothing
        Me.grdMain.ImportFixedLengthFileFilter = ""
        Me.grdMain.ImportFixedLengthFileFilterCol = -1
        Me.grdMain.ImportMaximumRows = 10000
        Me.grdMain.ImportProcessEveryAcctLine = False
        Me.grdMain.ImportRemoveHeader = True
        Me.grdMain.ImportReturnFixedLengthFileRow = False
        Me.grdMain.InterceptTabs = True
        Me.grdMain.JustCalculateNoOfPages = False
        Me.grdMain.Location = New System.Drawing.Point(3, 16)
        Me.grdMain.Name = "grdMain"
        Me.grdMain.Persistence = False
        Me.grdMain.PresetNewAccountClassColumnWithWildCards = False
        Me.grdMain.ProcessBackTabKeyPressed = False
        Me.grdMain.RowHeight = 22
        Me.grdMain.Size = New System.Drawing.Size(695, 261)
        Me.grdMain.SmartCombo = False
        Me.grdMain.TabIndex = 0
        Me.grdMain.WordWrap = True
        '
        'tsbPrintGrid
        '
        Me.tsbPrintGrid.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPrintGrid.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPrintGrid.Name = "tsbPrintGrid"
        Me.tsbPrintGrid.Size = New System.Drawing.Size(23, 28)
        Me.tsbPrintGrid.Text = "Print this Form"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 31)
        '
        'tsbClose
        '
        Me.tsbClose.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbClose.Name = "tsbClose"
        Me.tsbClose.Size = New System.Drawing.Size(40, 28)
        Me.tsbClose.Text = "Close"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbSearch, Me.tsbClose, Me.tsbImport, Me.tsbDelete, Me.ToolStripSeparator1, Me.tsbDisplayFile, Me.tsbPrintGrid, Me.tsbPrintForm})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(725, 31)
        Me.ToolStrip1.TabIndex = 29
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'tsbSearch
        '
        Me.tsbSearch.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSearch.Name = "tsbSearch"
        Me.tsbSearch.Size = New System.Drawing.Size(46, 28)
        Me.tsbSearch.Text = "Search"
        Me.tsbSearch.ToolTipText = "Search [F3]"
        '
        'tsbImport
        '
        Me.tsbImport.Image = CType(resources.GetObject("tsbImport.Image"), System.Drawing.Image)
        Me.tsbImport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbImport.Name = "tsbImport"
        Me.tsbImport.Size = New System.Drawing.Size(94, 28)
        Me.tsbImport.Text = "Upload File"
        '
        'tsbDelete
        '
        Me.tsbDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDelete.Name = "tsbDelete"
        Me.tsbDelete.Size = New System.Drawing.Size(44, 28)
        Me.tsbDelete.Text = "Delete"
        '
        'tsbDisplayFile
        '
        Me.tsbDisplayFile.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbDisplayFile.Image = CType(resources.GetObject("tsbDisplayFile.Image"), System.Drawing.Image)
        Me.tsbDisplayFile.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDisplayFile.Name = "tsbDisplayFile"
        Me.tsbDisplayFile.Size = New System.Drawing.Size(28, 28)
        Me.tsbDisplayFile.Text = "ToolStripButton1"
        '
        'frmViewFiles
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(725, 504)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.mnuMain)
        Me.MinimumSize = New System.Drawing.Size(740, 370)
        Me.Name = "frmViewFiles"
        Me.Text = "frmViewFiles"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.mnuMain.ResumeLayout(False)
        Me.mnuMain.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.grdMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me._AttachmentsBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents mnuOptions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPrintGrid As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPrint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbPrintForm As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuMain As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuClose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents grdMain As TELTANORSystem.GUI.Controls.TELTANORGridNET
    Friend WithEvents tsbPrintGrid As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbClose As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboDistrict As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboYear As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cboAppID As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cboDocType As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cboFileType As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtKey As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents dtpEnd As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents dtpStart As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents tsbSearch As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuSearch As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _AttachmentsBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents mnuDisplayFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbDisplayFile As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbDelete As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbImport As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuImport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pdfReader As TELTANORSystem.QSSPDFReader = New TELTANORSystem.QSSPDFReader()
End Class
