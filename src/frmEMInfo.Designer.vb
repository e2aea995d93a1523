Partial Class frmEMInfo
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEMInfo))
        Me.grpSearchResults = New System.Windows.Forms.GroupBox()
        Me.qgRecords = New TELTANORSystem.GUI.Controls.TELTANORGridNET()
        Me.PONo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colLineNo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDescription = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPODate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colReqNo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colVendorNo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colVendorName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAcctClass = New TELTANORSystem.GUI.Controls.TELTANORAccountClassColumn()
        Me.colAmount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LiabilityPosted = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colLiabilityPending = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAccountToRoll = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colLiability = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colRoll = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colInvoiceDateL = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2Column()
        Me.colInvoiceDescL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colInvoiceDateR = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2Column()
        Me.colInvoiceDescR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.lnkAttachments = New System.Windows.Forms.LinkLabel()
        Me.TeltanorLabel4 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.cmbDateRangeType = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.TeltanorLabel1 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.cmbPONo = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.TeltanorLabel2 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.cmbReqNo = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.TeltanorLabel3 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.cmbVendor = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.TeltanorLabel5 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.cmbAccountClass = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.TeltanorLabel6 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.cmbAccountField = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.TeltanorLabel7 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.cmbFieldValue = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.dtpDateTo = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2()
        Me.TeltanorLabel8 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.dtpDateFrom = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2()
        Me.mnuMain = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuClose = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOptions = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSaveAndReturn = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmClearSelection = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuPrintGrid = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tsbSaveAndReturn = New System.Windows.Forms.ToolStripButton()
        Me.tsbSave = New System.Windows.Forms.ToolStripButton()
        Me.tsbClose = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbClearSelection = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbPrintGrid = New System.Windows.Forms.ToolStripButton()
        Me.tsbPrintForm = New System.Windows.Forms.ToolStripButton()
        Me.cmsHeaderOptions = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.csmShowLockedColumns = New System.Windows.Forms.ToolStripMenuItem()
        Me.csmLockColumns = New System.Windows.Forms.ToolStripMenuItem()
        Me.csmLockUnlockColumns = New System.Windows.Forms.ToolStripMenuItem()
        Me.csmHideThisColumn = New System.Windows.Forms.ToolStripMenuItem()
        Me.csmHideThisAndAllToTheRight = New System.Windows.Forms.ToolStripMenuItem()
        Me.csmUnhideAllColumns = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsMain = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.csmPOQuickView = New System.Windows.Forms.ToolStripMenuItem()
        Me.csmNotepad = New System.Windows.Forms.ToolStripMenuItem()
        Me.csmPONotes = New System.Windows.Forms.ToolStripMenuItem()
        Me.csmRQNotes = New System.Windows.Forms.ToolStripMenuItem()
        Me.csmPMNotes = New System.Windows.Forms.ToolStripMenuItem()
        Me.csmAttachments = New System.Windows.Forms.ToolStripMenuItem()
        Me.csmPaymentHistory = New System.Windows.Forms.ToolStripMenuItem()
        Me.grpFilters = New System.Windows.Forms.GroupBox()
        Me.grpInvoiceDateDesc = New System.Windows.Forms.GroupBox()
        Me.tcInvoiceInfo = New System.Windows.Forms.TabControl()
        Me.tpL = New System.Windows.Forms.TabPage()
        Me.chkHideColumnL = New System.Windows.Forms.CheckBox()
        Me.chkEnableL = New System.Windows.Forms.CheckBox()
        Me.TeltanorLabel13 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel14 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.cmbInvoiceDescGridSettingsL = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.dtpInvoiceDateL = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2()
        Me.TeltanorLabel15 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.cmbInvoiceDateGridSettingsL = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.TeltanorLabel16 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtInvoiceDescriptionL = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.tpR = New System.Windows.Forms.TabPage()
        Me.chkHideColumnR = New System.Windows.Forms.CheckBox()
        Me.chkEnableR = New System.Windows.Forms.CheckBox()
        Me.TeltanorLabel12 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel9 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.cmbInvoiceDescGridSettingsR = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.dtpInvoiceDateR = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2()
        Me.TeltanorLabel11 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.cmbInvoiceDateGridSettingsR = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.TeltanorLabel10 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtInvoiceDescriptionR = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.grpSearchResults.SuspendLayout()
        CType(Me.qgRecords, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mnuMain.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.cmsHeaderOptions.SuspendLayout()
        Me.cmsMain.SuspendLayout()
        Me.grpFilters.SuspendLayout()
        Me.grpInvoiceDateDesc.SuspendLayout()
        Me.tcInvoiceInfo.SuspendLayout()
        Me.tpL.SuspendLayout()
        Me.tpR.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpSearchResults
        '
        Me.grpSearchResults.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grpSearchResults.Controls.Add(Me.qgRecords)
        Me.grpSearchResults.Controls.Add(Me.lnkAttachments)
        Me.grpSearchResults.Location = New System.Drawing.Point(6, 358)
        Me.grpSearchResults.Name = "grpSearchResults"
        Me.grpSearchResults.Size = New System.Drawing.Size(982, 203)
        Me.grpSearchResults.TabIndex = 2
        Me.grpSearchResults.TabStop = False
        '
        'qgRecords
        '
        Me.qgRecords.AllowAddNew = False
        Me.qgRecords.AllowUserToAddRows = False
        Me.qgRecords.AllowUserToDeleteRows = False
        Me.qgRecords.AllowUserToOrderColumns = True
        DataGridViewCellStyle6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qgRecords.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle6
        Me.qgRecords.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.qgRecords.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.qgRecords.AutoTabInReadOnlyCell = False
        Me.qgRecords.BackgroundColor = System.Drawing.SystemColors.Control
        Me.qgRecords.ChangeCellOnRightClick = True
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.qgRecords.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.qgRecords.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.qgRecords.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.PONo, Me.colLineNo, Me.colDescription, Me.colPODate, Me.colReqNo, Me.colVendorNo, Me.colVendorName, Me.colAcctClass, Me.colAmount, Me.LiabilityPosted, Me.colLiabilityPending, Me.colAccountToRoll, Me.colLiability, Me.colRoll, Me.colInvoiceDateL, Me.colInvoiceDescL, Me.colInvoiceDateR, Me.colInvoiceDescR})
        Me.qgRecords.ColumnType = TELTANORSystem.GUI.Controls.TELTANORGridNET.GridColumnType.AcctDist
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.qgRecords.DefaultCellStyle = DataGridViewCellStyle2
        Me.qgRecords.Editable = True
        Me.qgRecords.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.qgRecords.EnableHeadersVisualStyles = False
        Me.qgRecords.FileSaveLocation = ""
        Me.qgRecords.GlobalGLDSYSDistrict = Nothing
        Me.qgRecords.GridBold = False
        Me.qgRecords.GridFont = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.qgRecords.GrowingCombo = False
        Me.qgRecords.HeaderBold = False
        Me.qgRecords.HeaderFont = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.qgRecords.ImportAllowFixedLengthFile = False
        Me.qgRecords.ImportAppendData = True
        Me.qgRecords.ImportBypassRowsWithDuplicateData = False
        Me.qgRecords.ImportColumns = CType(0, Long)
        Me.qgRecords.ImportFileLocation = Nothing
        Me.qgRecords.ImportFixedLengthFileFilter = ""
        Me.qgRecords.ImportFixedLengthFileFilterCol = -1
        Me.qgRecords.ImportMaximumRows = 10000
        Me.qgRecords.ImportProcessEveryAcctLine = False
        Me.qgRecords.ImportRemoveHeader = True
        Me.qgRecords.ImportReturnFixedLengthFileRow = False
        Me.qgRecords.InterceptTabs = True
        Me.qgRecords.JustCalculateNoOfPages = False
        Me.qgRecords.Location = New System.Drawing.Point(3, 16)
        Me.qgRecords.Name = "qgRecords"
        Me.qgRecords.Persistence = False
        Me.qgRecords.PresetNewAccountClassColumnWithWildCards = False
        Me.qgRecords.ProcessBackTabKeyPressed = False
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.qgRecords.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.qgRecords.RowHeadersWidth = 20
        Me.qgRecords.RowHeight = 22
        Me.qgRecords.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.qgRecords.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.qgRecords.Size = New System.Drawing.Size(973, 181)
        Me.qgRecords.SmartCombo = False
        Me.qgRecords.TabIndex = 0
        Me.qgRecords.TabStop = False
        Me.qgRecords.WordWrap = True
        '
        'PONo
        '
        Me.PONo.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.PONo.DataPropertyName = "PONo"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.PONo.DefaultCellStyle = DataGridViewCellStyle4
        Me.PONo.Frozen = True
        Me.PONo.HeaderText = "PO#"
        Me.PONo.Name = "PONo"
        Me.PONo.ReadOnly = True
        Me.PONo.Width = 52
        '
        'colLineNo
        '
        Me.colLineNo.DataPropertyName = "LineNo2Digit"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colLineNo.DefaultCellStyle = DataGridViewCellStyle5
        Me.colLineNo.Frozen = True
        Me.colLineNo.HeaderText = "LN"
        Me.colLineNo.Name = "colLineNo"
        Me.colLineNo.ReadOnly = True
        Me.colLineNo.Width = 48
        '
        'colDescription
        '
        Me.colDescription.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.colDescription.DataPropertyName = "PODescription"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colDescription.DefaultCellStyle = DataGridViewCellStyle7
        Me.colDescription.Frozen = True
        Me.colDescription.HeaderText = "Description"
        Me.colDescription.Name = "colDescription"
        Me.colDescription.ReadOnly = True
        Me.colDescription.Width = 250
        '
        'colPODate
        '
        Me.colPODate.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.colPODate.DataPropertyName = "PODate"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colPODate.DefaultCellStyle = DataGridViewCellStyle8
        Me.colPODate.HeaderText = "PO Date"
        Me.colPODate.Name = "colPODate"
        Me.colPODate.ReadOnly = True
        '
        'colReqNo
        '
        Me.colReqNo.DataPropertyName = "ReqNo"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colReqNo.DefaultCellStyle = DataGridViewCellStyle9
        Me.colReqNo.HeaderText = "Req#"
        Me.colReqNo.Name = "colReqNo"
        Me.colReqNo.ReadOnly = True
        '
        'colVendorNo
        '
        Me.colVendorNo.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.colVendorNo.DataPropertyName = "VendorNo"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colVendorNo.DefaultCellStyle = DataGridViewCellStyle10
        Me.colVendorNo.HeaderText = "Vendor"
        Me.colVendorNo.Name = "colVendorNo"
        Me.colVendorNo.ReadOnly = True
        '
        'colVendorName
        '
        Me.colVendorName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.colVendorName.DataPropertyName = "VendorName"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colVendorName.DefaultCellStyle = DataGridViewCellStyle11
        Me.colVendorName.HeaderText = "Vendor Name"
        Me.colVendorName.Name = "colVendorName"
        Me.colVendorName.ReadOnly = True
        Me.colVendorName.Width = 250
        '
        'colAcctClass
        '
        Me.colAcctClass.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.colAcctClass.DataPropertyName = "FormattedAccountClassNumber"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle12.Padding = New System.Windows.Forms.Padding(4, 0, 0, 0)
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colAcctClass.DefaultCellStyle = DataGridViewCellStyle12
        Me.colAcctClass.HeaderText = "Account Class"
        Me.colAcctClass.Name = "colAcctClass"
        Me.colAcctClass.ReadOnly = True
        Me.colAcctClass.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colAcctClass.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.colAcctClass.Width = 325
        '
        'colAmount
        '
        Me.colAmount.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.colAmount.DataPropertyName = "AccountBalance"
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle13.Format = "N2"
        DataGridViewCellStyle13.NullValue = "0"
        DataGridViewCellStyle13.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colAmount.DefaultCellStyle = DataGridViewCellStyle13
        Me.colAmount.HeaderText = "$ Balance"
        Me.colAmount.Name = "colAmount"
        Me.colAmount.ReadOnly = True
        Me.colAmount.Width = 120
        '
        'LiabilityPosted
        '
        Me.LiabilityPosted.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.LiabilityPosted.DataPropertyName = "AccountLiabilityPostedAmount"
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle14.Format = "N2"
        DataGridViewCellStyle14.NullValue = Nothing
        DataGridViewCellStyle14.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.LiabilityPosted.DefaultCellStyle = DataGridViewCellStyle14
        Me.LiabilityPosted.HeaderText = "'L' Posted"
        Me.LiabilityPosted.Name = "LiabilityPosted"
        Me.LiabilityPosted.ReadOnly = True
        Me.LiabilityPosted.Width = 120
        '
        'colLiabilityPending
        '
        Me.colLiabilityPending.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.colLiabilityPending.DataPropertyName = "AccountLiabilityUnPostedAmount"
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle15.Format = "N2"
        DataGridViewCellStyle15.NullValue = Nothing
        DataGridViewCellStyle15.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colLiabilityPending.DefaultCellStyle = DataGridViewCellStyle15
        Me.colLiabilityPending.HeaderText = "'L' Pending"
        Me.colLiabilityPending.Name = "colLiabilityPending"
        Me.colLiabilityPending.ReadOnly = True
        Me.colLiabilityPending.Width = 120
        '
        'colAccountToRoll
        '
        Me.colAccountToRoll.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.colAccountToRoll.DataPropertyName = "AccountToRollAmount"
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle16.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colAccountToRoll.DefaultCellStyle = DataGridViewCellStyle16
        Me.colAccountToRoll.HeaderText = "'R' On File"
        Me.colAccountToRoll.Name = "colAccountToRoll"
        Me.colAccountToRoll.ReadOnly = True
        Me.colAccountToRoll.Width = 120
        '
        'colLiability
        '
        Me.colLiability.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.colLiability.DataPropertyName = "LiabilityAmount"
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle17.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colLiability.DefaultCellStyle = DataGridViewCellStyle17
        Me.colLiability.HeaderText = "Add $ 'L'"
        Me.colLiability.Name = "colLiability"
        Me.colLiability.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colLiability.Width = 120
        '
        'colRoll
        '
        Me.colRoll.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.colRoll.DataPropertyName = "RollAmount"
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle18.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colRoll.DefaultCellStyle = DataGridViewCellStyle18
        Me.colRoll.HeaderText = "Add $ 'R'"
        Me.colRoll.Name = "colRoll"
        Me.colRoll.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colRoll.Width = 120
        '
        'colInvoiceDateL
        '
        Me.colInvoiceDateL.DataPropertyName = "InvoiceDateStrL"
        DataGridViewCellStyle20.NullValue = "01/01/0001"
        Me.colInvoiceDateL.DefaultCellStyle = DataGridViewCellStyle20
        Me.colInvoiceDateL.HeaderText = "L Invoice Date"
        Me.colInvoiceDateL.Name = "colInvoiceDateL"
        Me.colInvoiceDateL.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colInvoiceDateL.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'colInvoiceDescL
        '
        Me.colInvoiceDescL.DataPropertyName = "InvoiceDescriptionL"
        Me.colInvoiceDescL.HeaderText = "L Invoice Desc"
        Me.colInvoiceDescL.Name = "colInvoiceDescL"
        '
        'colInvoiceDateR
        '
        Me.colInvoiceDateR.DataPropertyName = "InvoiceDateStrR"
        DataGridViewCellStyle21.NullValue = "01/01/0001"
        Me.colInvoiceDateR.DefaultCellStyle = DataGridViewCellStyle21
        Me.colInvoiceDateR.HeaderText = "R Invoice Date"
        Me.colInvoiceDateR.Name = "colInvoiceDateR"
        Me.colInvoiceDateR.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colInvoiceDateR.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'colInvoiceDescR
        '
        Me.colInvoiceDescR.DataPropertyName = "InvoiceDescriptionR"
        Me.colInvoiceDescR.HeaderText = "R Invoice Desc"
        Me.colInvoiceDescR.Name = "colInvoiceDescR"
        Me.colInvoiceDescR.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'lnkAttachments
        '
        Me.lnkAttachments.AutoSize = True
        Me.lnkAttachments.Location = New System.Drawing.Point(423, 131)
        Me.lnkAttachments.Name = "lnkAttachments"
        Me.lnkAttachments.Size = New System.Drawing.Size(80, 13)
        Me.lnkAttachments.TabIndex = 267
        Me.lnkAttachments.TabStop = True
        Me.lnkAttachments.Text = "lnkAttachments"
        Me.lnkAttachments.Visible = False
        '
        'TeltanorLabel4
        '
        Me.TeltanorLabel4.AutoSize = True
        Me.TeltanorLabel4.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel4.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel4.BorderWidth = 1.3!
        Me.TeltanorLabel4.Location = New System.Drawing.Point(6, 28)
        Me.TeltanorLabel4.Name = "TeltanorLabel4"
        Me.TeltanorLabel4.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel4.Size = New System.Drawing.Size(92, 13)
        Me.TeltanorLabel4.TabIndex = 3
        Me.TeltanorLabel4.Text = "Date Range Type"
        Me.TeltanorLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TeltanorLabel4.WillDrawBorder = True
        '
        'cmbDateRangeType
        '
        Me.cmbDateRangeType.AssociateLabel = Nothing
        Me.cmbDateRangeType.AssociateLabelAutoSize = False
        Me.cmbDateRangeType.AssociateLabelHighlightOnFocus = False
        Me.cmbDateRangeType.AssociateLabelPadding = 0
        Me.cmbDateRangeType.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.LeftOrAbove
        Me.cmbDateRangeType.AssociateLabelText = Nothing
        Me.cmbDateRangeType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbDateRangeType.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbDateRangeType.BackColor = System.Drawing.Color.LemonChiffon
        Me.cmbDateRangeType.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cmbDateRangeType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDateRangeType.Editable = True
        Me.cmbDateRangeType.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbDateRangeType.FormattingEnabled = True
        Me.cmbDateRangeType.GrowOnGotFocus = False
        Me.cmbDateRangeType.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.cmbDateRangeType.HasAssociateLabel = False
        Me.cmbDateRangeType.IsMasterFile = False
        Me.cmbDateRangeType.Items.AddRange(New Object() {"Date Range", "Jul 1 - Sep 30", "Oct 1 - Dec 31", "Jan 1 - Mar 31", "Apr 1 - June 30"})
        Me.cmbDateRangeType.Location = New System.Drawing.Point(6, 46)
        Me.cmbDateRangeType.Name = "cmbDateRangeType"
        Me.cmbDateRangeType.Size = New System.Drawing.Size(203, 22)
        Me.cmbDateRangeType.TabIndex = 0
        '
        'TeltanorLabel1
        '
        Me.TeltanorLabel1.AutoSize = True
        Me.TeltanorLabel1.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel1.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel1.BorderWidth = 1.3!
        Me.TeltanorLabel1.Location = New System.Drawing.Point(6, 117)
        Me.TeltanorLabel1.Name = "TeltanorLabel1"
        Me.TeltanorLabel1.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel1.Size = New System.Drawing.Size(32, 13)
        Me.TeltanorLabel1.TabIndex = 5
        Me.TeltanorLabel1.Text = "PO #"
        Me.TeltanorLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TeltanorLabel1.WillDrawBorder = True
        '
        'cmbPONo
        '
        Me.cmbPONo.AssociateLabel = Nothing
        Me.cmbPONo.AssociateLabelAutoSize = False
        Me.cmbPONo.AssociateLabelHighlightOnFocus = False
        Me.cmbPONo.AssociateLabelPadding = 0
        Me.cmbPONo.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.LeftOrAbove
        Me.cmbPONo.AssociateLabelText = Nothing
        Me.cmbPONo.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbPONo.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbPONo.BackColor = System.Drawing.Color.LemonChiffon
        Me.cmbPONo.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cmbPONo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPONo.Editable = True
        Me.cmbPONo.FormattingEnabled = True
        Me.cmbPONo.GrowOnGotFocus = False
        Me.cmbPONo.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.cmbPONo.HasAssociateLabel = False
        Me.cmbPONo.IsMasterFile = False
        Me.cmbPONo.Location = New System.Drawing.Point(6, 135)
        Me.cmbPONo.Name = "cmbPONo"
        Me.cmbPONo.Size = New System.Drawing.Size(98, 21)
        Me.cmbPONo.TabIndex = 3
        '
        'TeltanorLabel2
        '
        Me.TeltanorLabel2.AutoSize = True
        Me.TeltanorLabel2.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel2.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel2.BorderWidth = 1.3!
        Me.TeltanorLabel2.Location = New System.Drawing.Point(110, 117)
        Me.TeltanorLabel2.Name = "TeltanorLabel2"
        Me.TeltanorLabel2.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel2.Size = New System.Drawing.Size(37, 13)
        Me.TeltanorLabel2.TabIndex = 7
        Me.TeltanorLabel2.Text = "Req #"
        Me.TeltanorLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TeltanorLabel2.WillDrawBorder = True
        '
        'cmbReqNo
        '
        Me.cmbReqNo.AssociateLabel = Nothing
        Me.cmbReqNo.AssociateLabelAutoSize = False
        Me.cmbReqNo.AssociateLabelHighlightOnFocus = False
        Me.cmbReqNo.AssociateLabelPadding = 0
        Me.cmbReqNo.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.LeftOrAbove
        Me.cmbReqNo.AssociateLabelText = Nothing
        Me.cmbReqNo.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbReqNo.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbReqNo.BackColor = System.Drawing.Color.LemonChiffon
        Me.cmbReqNo.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cmbReqNo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbReqNo.Editable = True
        Me.cmbReqNo.FormattingEnabled = True
        Me.cmbReqNo.GrowOnGotFocus = False
        Me.cmbReqNo.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.cmbReqNo.HasAssociateLabel = False
        Me.cmbReqNo.IsMasterFile = False
        Me.cmbReqNo.Location = New System.Drawing.Point(113, 135)
        Me.cmbReqNo.Name = "cmbReqNo"
        Me.cmbReqNo.Size = New System.Drawing.Size(98, 21)
        Me.cmbReqNo.TabIndex = 4
        '
        'TeltanorLabel3
        '
        Me.TeltanorLabel3.AutoSize = True
        Me.TeltanorLabel3.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel3.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel3.BorderWidth = 1.3!
        Me.TeltanorLabel3.Location = New System.Drawing.Point(225, 117)
        Me.TeltanorLabel3.Name = "TeltanorLabel3"
        Me.TeltanorLabel3.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel3.Size = New System.Drawing.Size(41, 13)
        Me.TeltanorLabel3.TabIndex = 9
        Me.TeltanorLabel3.Text = "Vendor"
        Me.TeltanorLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TeltanorLabel3.WillDrawBorder = True
        '
        'cmbVendor
        '
        Me.cmbVendor.AssociateLabel = Nothing
        Me.cmbVendor.AssociateLabelAutoSize = False
        Me.cmbVendor.AssociateLabelHighlightOnFocus = False
        Me.cmbVendor.AssociateLabelPadding = 0
        Me.cmbVendor.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.LeftOrAbove
        Me.cmbVendor.AssociateLabelText = Nothing
        Me.cmbVendor.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbVendor.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbVendor.BackColor = System.Drawing.Color.LemonChiffon
        Me.cmbVendor.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cmbVendor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbVendor.Editable = True
        Me.cmbVendor.FormattingEnabled = True
        Me.cmbVendor.GrowOnGotFocus = False
        Me.cmbVendor.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.cmbVendor.HasAssociateLabel = False
        Me.cmbVendor.IsMasterFile = False
        Me.cmbVendor.Location = New System.Drawing.Point(228, 135)
        Me.cmbVendor.Name = "cmbVendor"
        Me.cmbVendor.Size = New System.Drawing.Size(385, 21)
        Me.cmbVendor.TabIndex = 5
        '
        'TeltanorLabel5
        '
        Me.TeltanorLabel5.AutoSize = True
        Me.TeltanorLabel5.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel5.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel5.BorderWidth = 1.3!
        Me.TeltanorLabel5.Location = New System.Drawing.Point(6, 205)
        Me.TeltanorLabel5.Name = "TeltanorLabel5"
        Me.TeltanorLabel5.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel5.Size = New System.Drawing.Size(75, 13)
        Me.TeltanorLabel5.TabIndex = 11
        Me.TeltanorLabel5.Text = "Account Class"
        Me.TeltanorLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TeltanorLabel5.WillDrawBorder = True
        '
        'cmbAccountClass
        '
        Me.cmbAccountClass.AssociateLabel = Nothing
        Me.cmbAccountClass.AssociateLabelAutoSize = False
        Me.cmbAccountClass.AssociateLabelHighlightOnFocus = False
        Me.cmbAccountClass.AssociateLabelPadding = 0
        Me.cmbAccountClass.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.LeftOrAbove
        Me.cmbAccountClass.AssociateLabelText = Nothing
        Me.cmbAccountClass.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbAccountClass.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbAccountClass.BackColor = System.Drawing.Color.LemonChiffon
        Me.cmbAccountClass.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cmbAccountClass.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAccountClass.Editable = True
        Me.cmbAccountClass.FormattingEnabled = True
        Me.cmbAccountClass.GrowOnGotFocus = False
        Me.cmbAccountClass.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.cmbAccountClass.HasAssociateLabel = False
        Me.cmbAccountClass.IsMasterFile = False
        Me.cmbAccountClass.Location = New System.Drawing.Point(6, 223)
        Me.cmbAccountClass.Name = "cmbAccountClass"
        Me.cmbAccountClass.Size = New System.Drawing.Size(279, 21)
        Me.cmbAccountClass.TabIndex = 6
        '
        'TeltanorLabel6
        '
        Me.TeltanorLabel6.AutoSize = True
        Me.TeltanorLabel6.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel6.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel6.BorderWidth = 1.3!
        Me.TeltanorLabel6.Location = New System.Drawing.Point(307, 205)
        Me.TeltanorLabel6.Name = "TeltanorLabel6"
        Me.TeltanorLabel6.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel6.Size = New System.Drawing.Size(72, 13)
        Me.TeltanorLabel6.TabIndex = 13
        Me.TeltanorLabel6.Text = "Account Field"
        Me.TeltanorLabel6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TeltanorLabel6.WillDrawBorder = True
        '
        'cmbAccountField
        '
        Me.cmbAccountField.AssociateLabel = Nothing
        Me.cmbAccountField.AssociateLabelAutoSize = False
        Me.cmbAccountField.AssociateLabelHighlightOnFocus = False
        Me.cmbAccountField.AssociateLabelPadding = 0
        Me.cmbAccountField.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.LeftOrAbove
        Me.cmbAccountField.AssociateLabelText = Nothing
        Me.cmbAccountField.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbAccountField.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbAccountField.BackColor = System.Drawing.Color.LemonChiffon
        Me.cmbAccountField.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cmbAccountField.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAccountField.Editable = True
        Me.cmbAccountField.FormattingEnabled = True
        Me.cmbAccountField.GrowOnGotFocus = False
        Me.cmbAccountField.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.cmbAccountField.HasAssociateLabel = False
        Me.cmbAccountField.IsMasterFile = False
        Me.cmbAccountField.Location = New System.Drawing.Point(307, 223)
        Me.cmbAccountField.Name = "cmbAccountField"
        Me.cmbAccountField.Size = New System.Drawing.Size(89, 21)
        Me.cmbAccountField.TabIndex = 7
        '
        'TeltanorLabel7
        '
        Me.TeltanorLabel7.AutoSize = True
        Me.TeltanorLabel7.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel7.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel7.BorderWidth = 1.3!
        Me.TeltanorLabel7.Location = New System.Drawing.Point(423, 205)
        Me.TeltanorLabel7.Name = "TeltanorLabel7"
        Me.TeltanorLabel7.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel7.Size = New System.Drawing.Size(59, 13)
        Me.TeltanorLabel7.TabIndex = 15
        Me.TeltanorLabel7.Text = "Field Value"
        Me.TeltanorLabel7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TeltanorLabel7.WillDrawBorder = True
        '
        'cmbFieldValue
        '
        Me.cmbFieldValue.AssociateLabel = Nothing
        Me.cmbFieldValue.AssociateLabelAutoSize = False
        Me.cmbFieldValue.AssociateLabelHighlightOnFocus = False
        Me.cmbFieldValue.AssociateLabelPadding = 0
        Me.cmbFieldValue.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.LeftOrAbove
        Me.cmbFieldValue.AssociateLabelText = Nothing
        Me.cmbFieldValue.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbFieldValue.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbFieldValue.BackColor = System.Drawing.Color.LemonChiffon
        Me.cmbFieldValue.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cmbFieldValue.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFieldValue.Editable = True
        Me.cmbFieldValue.FormattingEnabled = True
        Me.cmbFieldValue.GrowOnGotFocus = False
        Me.cmbFieldValue.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.cmbFieldValue.HasAssociateLabel = False
        Me.cmbFieldValue.IsMasterFile = False
        Me.cmbFieldValue.Location = New System.Drawing.Point(422, 223)
        Me.cmbFieldValue.Name = "cmbFieldValue"
        Me.cmbFieldValue.Size = New System.Drawing.Size(191, 21)
        Me.cmbFieldValue.TabIndex = 8
        '
        'dtpDateTo
        '
        Me.dtpDateTo.AssociateLabel = Nothing
        Me.dtpDateTo.AssociateLabelAutoSize = False
        Me.dtpDateTo.AssociateLabelHighlightOnFocus = False
        Me.dtpDateTo.AssociateLabelPadding = 0
        Me.dtpDateTo.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.LeftOrAbove
        Me.dtpDateTo.AssociateLabelText = Nothing
        Me.dtpDateTo.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.dtpDateTo.ChangeBackColorOnFocus = True
        Me.dtpDateTo.CustomFormat = "MM/dd/yyyy"
        Me.dtpDateTo.DateOnError = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateOnErrorSpecs.CurrentDate
        Me.dtpDateTo.DateOnScreen = New Date(2011, 3, 22, 0, 0, 0, 0)
        Me.dtpDateTo.DateTimeFormat = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateTimeFormat.MM_DD_YYYY
        Me.dtpDateTo.Editable = True
        Me.dtpDateTo.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpDateTo.HasAssociateLabel = False
        Me.dtpDateTo.Location = New System.Drawing.Point(357, 47)
        Me.dtpDateTo.Name = "dtpDateTo"
        Me.dtpDateTo.Size = New System.Drawing.Size(93, 20)
        Me.dtpDateTo.Style = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDatePickerStyle.TELTANORDate
        Me.dtpDateTo.TabIndex = 2
        Me.dtpDateTo.TabStop = False
        Me.dtpDateTo.Value = New Date(2011, 3, 22, 0, 0, 0, 0)
        '
        'TeltanorLabel8
        '
        Me.TeltanorLabel8.AutoSize = True
        Me.TeltanorLabel8.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel8.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel8.BorderWidth = 1.3!
        Me.TeltanorLabel8.Location = New System.Drawing.Point(330, 51)
        Me.TeltanorLabel8.Name = "TeltanorLabel8"
        Me.TeltanorLabel8.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel8.Size = New System.Drawing.Size(16, 13)
        Me.TeltanorLabel8.TabIndex = 23
        Me.TeltanorLabel8.Text = "to"
        Me.TeltanorLabel8.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.TeltanorLabel8.WillDrawBorder = True
        '
        'dtpDateFrom
        '
        Me.dtpDateFrom.AssociateLabel = Nothing
        Me.dtpDateFrom.AssociateLabelAutoSize = False
        Me.dtpDateFrom.AssociateLabelHighlightOnFocus = False
        Me.dtpDateFrom.AssociateLabelPadding = 0
        Me.dtpDateFrom.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.LeftOrAbove
        Me.dtpDateFrom.AssociateLabelText = Nothing
        Me.dtpDateFrom.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.dtpDateFrom.ChangeBackColorOnFocus = True
        Me.dtpDateFrom.CustomFormat = "MM/dd/yyyy"
        Me.dtpDateFrom.DateOnError = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateOnErrorSpecs.CurrentDate
        Me.dtpDateFrom.DateOnScreen = New Date(2011, 3, 22, 0, 0, 0, 0)
        Me.dtpDateFrom.DateTimeFormat = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateTimeFormat.MM_DD_YYYY
        Me.dtpDateFrom.Editable = True
        Me.dtpDateFrom.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpDateFrom.HasAssociateLabel = False
        Me.dtpDateFrom.Location = New System.Drawing.Point(236, 47)
        Me.dtpDateFrom.Name = "dtpDateFrom"
        Me.dtpDateFrom.Size = New System.Drawing.Size(93, 20)
        Me.dtpDateFrom.Style = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDatePickerStyle.TELTANORDate
        Me.dtpDateFrom.TabIndex = 1
        Me.dtpDateFrom.TabStop = False
        Me.dtpDateFrom.Value = New Date(2011, 3, 22, 0, 0, 0, 0)
        '
        'mnuMain
        '
        Me.mnuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuOptions})
        Me.mnuMain.Location = New System.Drawing.Point(0, 0)
        Me.mnuMain.Name = "mnuMain"
        Me.mnuMain.Size = New System.Drawing.Size(993, 24)
        Me.mnuMain.TabIndex = 25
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
        'mnuOptions
        '
        Me.mnuOptions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSaveAndReturn, Me.mnuSave, Me.ToolStripSeparator2, Me.tsmClearSelection, Me.ToolStripSeparator4, Me.mnuPrintGrid, Me.mnuPrint})
        Me.mnuOptions.Name = "mnuOptions"
        Me.mnuOptions.Size = New System.Drawing.Size(61, 20)
        Me.mnuOptions.Text = "Options"
        '
        'mnuSaveAndReturn
        '
        Me.mnuSaveAndReturn.Name = "mnuSaveAndReturn"
        Me.mnuSaveAndReturn.ShortcutKeys = System.Windows.Forms.Keys.F2
        Me.mnuSaveAndReturn.Size = New System.Drawing.Size(194, 22)
        Me.mnuSaveAndReturn.Text = "Save and Return"
        '
        'mnuSave
        '
        Me.mnuSave.Name = "mnuSave"
        Me.mnuSave.ShortcutKeys = System.Windows.Forms.Keys.F9
        Me.mnuSave.Size = New System.Drawing.Size(194, 22)
        Me.mnuSave.Text = "Save"
        Me.mnuSave.ToolTipText = "Save this Form"
        Me.mnuSave.Visible = False
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(191, 6)
        '
        'tsmClearSelection
        '
        Me.tsmClearSelection.Name = "tsmClearSelection"
        Me.tsmClearSelection.ShortcutKeyDisplayString = "Ctrl+F1"
        Me.tsmClearSelection.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F1), System.Windows.Forms.Keys)
        Me.tsmClearSelection.Size = New System.Drawing.Size(194, 22)
        Me.tsmClearSelection.Text = "Clear Filters"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(191, 6)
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
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbSaveAndReturn, Me.tsbSave, Me.tsbClose, Me.ToolStripSeparator3, Me.tsbClearSelection, Me.ToolStripSeparator1, Me.tsbPrintGrid, Me.tsbPrintForm})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(993, 31)
        Me.ToolStrip1.TabIndex = 26
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'tsbSaveAndReturn
        '
        Me.tsbSaveAndReturn.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSaveAndReturn.Name = "tsbSaveAndReturn"
        Me.tsbSaveAndReturn.Size = New System.Drawing.Size(96, 28)
        Me.tsbSaveAndReturn.Text = "Save and Return"
        '
        'tsbSave
        '
        Me.tsbSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSave.Name = "tsbSave"
        Me.tsbSave.Size = New System.Drawing.Size(35, 28)
        Me.tsbSave.Text = "Save"
        Me.tsbSave.ToolTipText = "Close this Form"
        Me.tsbSave.Visible = False
        '
        'tsbClose
        '
        Me.tsbClose.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbClose.Name = "tsbClose"
        Me.tsbClose.Size = New System.Drawing.Size(40, 28)
        Me.tsbClose.Text = "Close"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 31)
        '
        'tsbClearSelection
        '
        Me.tsbClearSelection.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbClearSelection.Image = CType(resources.GetObject("tsbClearSelection.Image"), System.Drawing.Image)
        Me.tsbClearSelection.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbClearSelection.Name = "tsbClearSelection"
        Me.tsbClearSelection.Size = New System.Drawing.Size(28, 28)
        Me.tsbClearSelection.Text = "ToolStripButton1"
        Me.tsbClearSelection.ToolTipText = "Clear Filters[Ctrl+F1]"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 31)
        '
        'tsbPrintGrid
        '
        Me.tsbPrintGrid.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPrintGrid.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPrintGrid.Name = "tsbPrintGrid"
        Me.tsbPrintGrid.Size = New System.Drawing.Size(23, 28)
        Me.tsbPrintGrid.Text = "Print this Form"
        '
        'tsbPrintForm
        '
        Me.tsbPrintForm.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPrintForm.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPrintForm.Name = "tsbPrintForm"
        Me.tsbPrintForm.Size = New System.Drawing.Size(23, 28)
        Me.tsbPrintForm.Text = "Print this Form"
        '
        'cmsHeaderOptions
        '
        Me.cmsHeaderOptions.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.csmShowLockedColumns, Me.csmLockColumns, Me.csmLockUnlockColumns, Me.csmHideThisColumn, Me.csmHideThisAndAllToTheRight, Me.csmUnhideAllColumns})
        Me.cmsHeaderOptions.Name = "cmsHeaderOptions"
        Me.cmsHeaderOptions.Size = New System.Drawing.Size(312, 136)
        '
        'csmShowLockedColumns
        '
        Me.csmShowLockedColumns.Name = "csmShowLockedColumns"
        Me.csmShowLockedColumns.Size = New System.Drawing.Size(311, 22)
        Me.csmShowLockedColumns.Text = "Show Locked Columns"
        '
        'csmLockColumns
        '
        Me.csmLockColumns.Name = "csmLockColumns"
        Me.csmLockColumns.Size = New System.Drawing.Size(311, 22)
        Me.csmLockColumns.Text = "Lock Columns"
        '
        'csmLockUnlockColumns
        '
        Me.csmLockUnlockColumns.Name = "csmLockUnlockColumns"
        Me.csmLockUnlockColumns.Size = New System.Drawing.Size(311, 22)
        Me.csmLockUnlockColumns.Text = "Unlock Columns"
        '
        'csmHideThisColumn
        '
        Me.csmHideThisColumn.Name = "csmHideThisColumn"
        Me.csmHideThisColumn.Size = New System.Drawing.Size(311, 22)
        Me.csmHideThisColumn.Text = "Hide this Column"
        '
        'csmHideThisAndAllToTheRight
        '
        Me.csmHideThisAndAllToTheRight.Name = "csmHideThisAndAllToTheRight"
        Me.csmHideThisAndAllToTheRight.Size = New System.Drawing.Size(311, 22)
        Me.csmHideThisAndAllToTheRight.Text = "Hide this Column && all Columns on the right"
        '
        'csmUnhideAllColumns
        '
        Me.csmUnhideAllColumns.Name = "csmUnhideAllColumns"
        Me.csmUnhideAllColumns.Size = New System.Drawing.Size(311, 22)
        Me.csmUnhideAllColumns.Text = "Unhide all Columns"
        '
        'cmsMain
        '
        Me.cmsMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.csmPOQuickView, Me.csmNotepad, Me.csmAttachments, Me.csmPaymentHistory})
        Me.cmsMain.Name = "cmsMain"
        Me.cmsMain.Size = New System.Drawing.Size(191, 92)
        '
        'csmPOQuickView
        '
        Me.csmPOQuickView.Name = "csmPOQuickView"
        Me.csmPOQuickView.Size = New System.Drawing.Size(190, 22)
        Me.csmPOQuickView.Text = "PO Quick View"
        '
        'csmNotepad
        '
        Me.csmNotepad.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.csmPONotes, Me.csmRQNotes, Me.csmPMNotes})
        Me.csmNotepad.Name = "csmNotepad"
        Me.csmNotepad.Size = New System.Drawing.Size(190, 22)
        Me.csmNotepad.Text = "Notes"
        '
        'csmPONotes
        '
        Me.csmPONotes.Name = "csmPONotes"
        Me.csmPONotes.Size = New System.Drawing.Size(126, 22)
        Me.csmPONotes.Text = "PO Notes"
        '
        'csmRQNotes
        '
        Me.csmRQNotes.Name = "csmRQNotes"
        Me.csmRQNotes.Size = New System.Drawing.Size(126, 22)
        Me.csmRQNotes.Text = "RQ Notes"
        '
        'csmPMNotes
        '
        Me.csmPMNotes.Name = "csmPMNotes"
        Me.csmPMNotes.Size = New System.Drawing.Size(126, 22)
        Me.csmPMNotes.Text = "PM Notes"
        '
        'csmAttachments
        '
        Me.csmAttachments.Name = "csmAttachments"
        Me.csmAttachments.Size = New System.Drawing.Size(190, 22)
        Me.csmAttachments.Text = "Attachments"
        '
        'csmPaymentHistory
        '
        Me.csmPaymentHistory.Name = "csmPaymentHistory"
        Me.csmPaymentHistory.Size = New System.Drawing.Size(190, 22)
        Me.csmPaymentHistory.Text = "View Payment History"
        '
        'grpFilters
        '
        Me.grpFilters.Controls.Add(Me.TeltanorLabel8)
        Me.grpFilters.Controls.Add(Me.TeltanorLabel7)
        Me.grpFilters.Controls.Add(Me.TeltanorLabel1)
        Me.grpFilters.Controls.Add(Me.cmbFieldValue)
        Me.grpFilters.Controls.Add(Me.cmbPONo)
        Me.grpFilters.Controls.Add(Me.TeltanorLabel6)
        Me.grpFilters.Controls.Add(Me.cmbAccountField)
        Me.grpFilters.Controls.Add(Me.dtpDateFrom)
        Me.grpFilters.Controls.Add(Me.dtpDateTo)
        Me.grpFilters.Controls.Add(Me.TeltanorLabel5)
        Me.grpFilters.Controls.Add(Me.cmbAccountClass)
        Me.grpFilters.Controls.Add(Me.TeltanorLabel3)
        Me.grpFilters.Controls.Add(Me.TeltanorLabel4)
        Me.grpFilters.Controls.Add(Me.cmbVendor)
        Me.grpFilters.Controls.Add(Me.cmbDateRangeType)
        Me.grpFilters.Controls.Add(Me.TeltanorLabel2)
        Me.grpFilters.Controls.Add(Me.cmbReqNo)
        Me.grpFilters.Location = New System.Drawing.Point(6, 78)
        Me.grpFilters.Name = "grpFilters"
        Me.grpFilters.Size = New System.Drawing.Size(625, 274)
        Me.grpFilters.TabIndex = 0
        Me.grpFilters.TabStop = False
        Me.grpFilters.Text = "Filters"
        '
        'grpInvoiceDateDesc
        '
        Me.grpInvoiceDateDesc.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpInvoiceDateDesc.Controls.Add(Me.tcInvoiceInfo)
        Me.grpInvoiceDateDesc.Location = New System.Drawing.Point(637, 78)
        Me.grpInvoiceDateDesc.Name = "grpInvoiceDateDesc"
        Me.grpInvoiceDateDesc.Size = New System.Drawing.Size(351, 274)
        Me.grpInvoiceDateDesc.TabIndex = 1
        Me.grpInvoiceDateDesc.TabStop = False
        '
        'tcInvoiceInfo
        '
        Me.tcInvoiceInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.tcInvoiceInfo.Controls.Add(Me.tpL)
        Me.tcInvoiceInfo.Controls.Add(Me.tpR)
        Me.tcInvoiceInfo.Location = New System.Drawing.Point(6, 19)
        Me.tcInvoiceInfo.Name = "tcInvoiceInfo"
        Me.tcInvoiceInfo.SelectedIndex = 0
        Me.tcInvoiceInfo.Size = New System.Drawing.Size(339, 249)
        Me.tcInvoiceInfo.TabIndex = 0
        '
        'tpL
        '
        Me.tpL.Controls.Add(Me.chkHideColumnL)
        Me.tpL.Controls.Add(Me.chkEnableL)
        Me.tpL.Controls.Add(Me.TeltanorLabel13)
        Me.tpL.Controls.Add(Me.TeltanorLabel14)
        Me.tpL.Controls.Add(Me.cmbInvoiceDescGridSettingsL)
        Me.tpL.Controls.Add(Me.dtpInvoiceDateL)
        Me.tpL.Controls.Add(Me.TeltanorLabel15)
        Me.tpL.Controls.Add(Me.cmbInvoiceDateGridSettingsL)
        Me.tpL.Controls.Add(Me.TeltanorLabel16)
        Me.tpL.Controls.Add(Me.txtInvoiceDescriptionL)
        Me.tpL.Location = New System.Drawing.Point(4, 22)
        Me.tpL.Name = "tpL"
        Me.tpL.Padding = New System.Windows.Forms.Padding(3)
        Me.tpL.Size = New System.Drawing.Size(331, 223)
        Me.tpL.TabIndex = 1
        Me.tpL.Text = "L"
        Me.tpL.UseVisualStyleBackColor = True
        '
        'chkHideColumnL
        '
        Me.chkHideColumnL.AutoSize = True
        Me.chkHideColumnL.Location = New System.Drawing.Point(173, 39)
        Me.chkHideColumnL.Name = "chkHideColumnL"
        Me.chkHideColumnL.Size = New System.Drawing.Size(133, 17)
        Me.chkHideColumnL.TabIndex = 32
        Me.chkHideColumnL.Text = "Hide L Columns in Grid"
        Me.chkHideColumnL.UseVisualStyleBackColor = True
        '
        'chkEnableL
        '
        Me.chkEnableL.AutoSize = True
        Me.chkEnableL.Checked = True
        Me.chkEnableL.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkEnableL.Location = New System.Drawing.Point(173, 15)
        Me.chkEnableL.Name = "chkEnableL"
        Me.chkEnableL.Size = New System.Drawing.Size(68, 17)
        Me.chkEnableL.TabIndex = 31
        Me.chkEnableL.Text = "Enable L"
        Me.chkEnableL.UseVisualStyleBackColor = True
        '
        'TeltanorLabel13
        '
        Me.TeltanorLabel13.AutoSize = True
        Me.TeltanorLabel13.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel13.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel13.BorderWidth = 1.3!
        Me.TeltanorLabel13.Location = New System.Drawing.Point(16, 164)
        Me.TeltanorLabel13.Name = "TeltanorLabel13"
        Me.TeltanorLabel13.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel13.Size = New System.Drawing.Size(161, 13)
        Me.TeltanorLabel13.TabIndex = 30
        Me.TeltanorLabel13.Text = "Invoice Description Grid Settings"
        Me.TeltanorLabel13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TeltanorLabel13.WillDrawBorder = True
        '
        'TeltanorLabel14
        '
        Me.TeltanorLabel14.AutoSize = True
        Me.TeltanorLabel14.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel14.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel14.BorderWidth = 1.3!
        Me.TeltanorLabel14.Location = New System.Drawing.Point(16, 15)
        Me.TeltanorLabel14.Name = "TeltanorLabel14"
        Me.TeltanorLabel14.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel14.Size = New System.Drawing.Size(68, 13)
        Me.TeltanorLabel14.TabIndex = 27
        Me.TeltanorLabel14.Text = "Invoice Date"
        Me.TeltanorLabel14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TeltanorLabel14.WillDrawBorder = True
        '
        'cmbInvoiceDescGridSettingsL
        '
        Me.cmbInvoiceDescGridSettingsL.AssociateLabel = Nothing
        Me.cmbInvoiceDescGridSettingsL.AssociateLabelAutoSize = False
        Me.cmbInvoiceDescGridSettingsL.AssociateLabelHighlightOnFocus = False
        Me.cmbInvoiceDescGridSettingsL.AssociateLabelPadding = 0
        Me.cmbInvoiceDescGridSettingsL.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.LeftOrAbove
        Me.cmbInvoiceDescGridSettingsL.AssociateLabelText = Nothing
        Me.cmbInvoiceDescGridSettingsL.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbInvoiceDescGridSettingsL.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbInvoiceDescGridSettingsL.BackColor = System.Drawing.Color.LemonChiffon
        Me.cmbInvoiceDescGridSettingsL.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cmbInvoiceDescGridSettingsL.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbInvoiceDescGridSettingsL.Editable = True
        Me.cmbInvoiceDescGridSettingsL.FormattingEnabled = True
        Me.cmbInvoiceDescGridSettingsL.GrowOnGotFocus = False
        Me.cmbInvoiceDescGridSettingsL.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.cmbInvoiceDescGridSettingsL.HasAssociateLabel = False
        Me.cmbInvoiceDescGridSettingsL.IsMasterFile = False
        Me.cmbInvoiceDescGridSettingsL.Items.AddRange(New Object() {"Allow Edits", "Allow Edits - No Tabstop", "Use Invoice Description"})
        Me.cmbInvoiceDescGridSettingsL.Location = New System.Drawing.Point(19, 182)
        Me.cmbInvoiceDescGridSettingsL.Name = "cmbInvoiceDescGridSettingsL"
        Me.cmbInvoiceDescGridSettingsL.Size = New System.Drawing.Size(282, 21)
        Me.cmbInvoiceDescGridSettingsL.TabIndex = 3
        '
        'dtpInvoiceDateL
        '
        Me.dtpInvoiceDateL.AssociateLabel = Nothing
        Me.dtpInvoiceDateL.AssociateLabelAutoSize = False
        Me.dtpInvoiceDateL.AssociateLabelHighlightOnFocus = False
        Me.dtpInvoiceDateL.AssociateLabelPadding = 0
        Me.dtpInvoiceDateL.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.LeftOrAbove
        Me.dtpInvoiceDateL.AssociateLabelText = Nothing
        Me.dtpInvoiceDateL.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.dtpInvoiceDateL.ChangeBackColorOnFocus = True
        Me.dtpInvoiceDateL.CustomFormat = "MM/dd/yyyy"
        Me.dtpInvoiceDateL.DateOnError = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateOnErrorSpecs.CurrentDate
        Me.dtpInvoiceDateL.DateOnScreen = New Date(2011, 3, 22, 0, 0, 0, 0)
        Me.dtpInvoiceDateL.DateTimeFormat = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateTimeFormat.MM_DD_YYYY
        Me.dtpInvoiceDateL.Editable = True
        Me.dtpInvoiceDateL.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpInvoiceDateL.HasAssociateLabel = False
        Me.dtpInvoiceDateL.Location = New System.Drawing.Point(19, 34)
        Me.dtpInvoiceDateL.Name = "dtpInvoiceDateL"
        Me.dtpInvoiceDateL.Size = New System.Drawing.Size(93, 20)
        Me.dtpInvoiceDateL.Style = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDatePickerStyle.TELTANORDate
        Me.dtpInvoiceDateL.TabIndex = 0
        Me.dtpInvoiceDateL.TabStop = False
        Me.dtpInvoiceDateL.Value = New Date(2011, 3, 22, 0, 0, 0, 0)
        '
        'TeltanorLabel15
        '
        Me.TeltanorLabel15.AutoSize = True
        Me.TeltanorLabel15.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel15.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel15.BorderWidth = 1.3!
        Me.TeltanorLabel15.Location = New System.Drawing.Point(16, 65)
        Me.TeltanorLabel15.Name = "TeltanorLabel15"
        Me.TeltanorLabel15.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel15.Size = New System.Drawing.Size(131, 13)
        Me.TeltanorLabel15.TabIndex = 29
        Me.TeltanorLabel15.Text = "Invoice Date Grid Settings"
        Me.TeltanorLabel15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TeltanorLabel15.WillDrawBorder = True
        '
        'cmbInvoiceDateGridSettingsL
        '
        Me.cmbInvoiceDateGridSettingsL.AssociateLabel = Nothing
        Me.cmbInvoiceDateGridSettingsL.AssociateLabelAutoSize = False
        Me.cmbInvoiceDateGridSettingsL.AssociateLabelHighlightOnFocus = False
        Me.cmbInvoiceDateGridSettingsL.AssociateLabelPadding = 0
        Me.cmbInvoiceDateGridSettingsL.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.LeftOrAbove
        Me.cmbInvoiceDateGridSettingsL.AssociateLabelText = Nothing
        Me.cmbInvoiceDateGridSettingsL.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbInvoiceDateGridSettingsL.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbInvoiceDateGridSettingsL.BackColor = System.Drawing.Color.LemonChiffon
        Me.cmbInvoiceDateGridSettingsL.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cmbInvoiceDateGridSettingsL.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbInvoiceDateGridSettingsL.Editable = True
        Me.cmbInvoiceDateGridSettingsL.FormattingEnabled = True
        Me.cmbInvoiceDateGridSettingsL.GrowOnGotFocus = False
        Me.cmbInvoiceDateGridSettingsL.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.cmbInvoiceDateGridSettingsL.HasAssociateLabel = False
        Me.cmbInvoiceDateGridSettingsL.IsMasterFile = False
        Me.cmbInvoiceDateGridSettingsL.Items.AddRange(New Object() {"Allow Edits", "Allow Edits - No Tabstop", "Use Invoice Date"})
        Me.cmbInvoiceDateGridSettingsL.Location = New System.Drawing.Point(19, 83)
        Me.cmbInvoiceDateGridSettingsL.Name = "cmbInvoiceDateGridSettingsL"
        Me.cmbInvoiceDateGridSettingsL.Size = New System.Drawing.Size(282, 21)
        Me.cmbInvoiceDateGridSettingsL.TabIndex = 1
        '
        'TeltanorLabel16
        '
        Me.TeltanorLabel16.AutoSize = True
        Me.TeltanorLabel16.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel16.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel16.BorderWidth = 1.3!
        Me.TeltanorLabel16.Location = New System.Drawing.Point(16, 115)
        Me.TeltanorLabel16.Name = "TeltanorLabel16"
        Me.TeltanorLabel16.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel16.Size = New System.Drawing.Size(98, 13)
        Me.TeltanorLabel16.TabIndex = 28
        Me.TeltanorLabel16.Text = "Invoice Description"
        Me.TeltanorLabel16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TeltanorLabel16.WillDrawBorder = True
        '
        'txtInvoiceDescriptionL
        '
        Me.txtInvoiceDescriptionL.AllowNegativeNumbers = False
        Me.txtInvoiceDescriptionL.AssociateLabel = Nothing
        Me.txtInvoiceDescriptionL.AssociateLabelAutoSize = False
        Me.txtInvoiceDescriptionL.AssociateLabelHighlightOnFocus = False
        Me.txtInvoiceDescriptionL.AssociateLabelPadding = 0
        Me.txtInvoiceDescriptionL.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.LeftOrAbove
        Me.txtInvoiceDescriptionL.AssociateLabelText = Nothing
        Me.txtInvoiceDescriptionL.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtInvoiceDescriptionL.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtInvoiceDescriptionL.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtInvoiceDescriptionL.ChangeBackColorOnFocus = True
        Me.txtInvoiceDescriptionL.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.None
        Me.txtInvoiceDescriptionL.Editable = True
        Me.txtInvoiceDescriptionL.EnforceLowerCase = False
        Me.txtInvoiceDescriptionL.EnforceNormalCase = False
        Me.txtInvoiceDescriptionL.EnforceUpperCase = False
        Me.txtInvoiceDescriptionL.HasAssociateLabel = False
        Me.txtInvoiceDescriptionL.Location = New System.Drawing.Point(19, 133)
        Me.txtInvoiceDescriptionL.MaxLength = 30
        Me.txtInvoiceDescriptionL.MoneyPrecision = 2
        Me.txtInvoiceDescriptionL.Name = "txtInvoiceDescriptionL"
        Me.txtInvoiceDescriptionL.Size = New System.Drawing.Size(282, 20)
        Me.txtInvoiceDescriptionL.StripTabsAndNewlinesFromClipboardText = False
        Me.txtInvoiceDescriptionL.StripTabsFromClipboardText = True
        Me.txtInvoiceDescriptionL.TabIndex = 2
        '
        'tpR
        '
        Me.tpR.Controls.Add(Me.chkHideColumnR)
        Me.tpR.Controls.Add(Me.chkEnableR)
        Me.tpR.Controls.Add(Me.TeltanorLabel12)
        Me.tpR.Controls.Add(Me.TeltanorLabel9)
        Me.tpR.Controls.Add(Me.cmbInvoiceDescGridSettingsR)
        Me.tpR.Controls.Add(Me.dtpInvoiceDateR)
        Me.tpR.Controls.Add(Me.TeltanorLabel11)
        Me.tpR.Controls.Add(Me.cmbInvoiceDateGridSettingsR)
        Me.tpR.Controls.Add(Me.TeltanorLabel10)
        Me.tpR.Controls.Add(Me.txtInvoiceDescriptionR)
        Me.tpR.Location = New System.Drawing.Point(4, 22)
        Me.tpR.Name = "tpR"
        Me.tpR.Padding = New System.Windows.Forms.Padding(3)
        Me.tpR.Size = New System.Drawing.Size(331, 223)
        Me.tpR.TabIndex = 0
        Me.tpR.Text = "R"
        Me.tpR.UseVisualStyleBackColor = True
        '
        'chkHideColumnR
        '
        Me.chkHideColumnR.AutoSize = True
        Me.chkHideColumnR.Location = New System.Drawing.Point(173, 39)
        Me.chkHideColumnR.Name = "chkHideColumnR"
        Me.chkHideColumnR.Size = New System.Drawing.Size(135, 17)
        Me.chkHideColumnR.TabIndex = 34
        Me.chkHideColumnR.Text = "Hide R Columns in Grid"
        Me.chkHideColumnR.UseVisualStyleBackColor = True
        '
        'chkEnableR
        '
        Me.chkEnableR.AutoSize = True
        Me.chkEnableR.Checked = True
        Me.chkEnableR.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkEnableR.Location = New System.Drawing.Point(173, 15)
        Me.chkEnableR.Name = "chkEnableR"
        Me.chkEnableR.Size = New System.Drawing.Size(70, 17)
        Me.chkEnableR.TabIndex = 33
        Me.chkEnableR.Text = "Enable R"
        Me.chkEnableR.UseVisualStyleBackColor = True
        '
        'TeltanorLabel12
        '
        Me.TeltanorLabel12.AutoSize = True
        Me.TeltanorLabel12.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel12.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel12.BorderWidth = 1.3!
        Me.TeltanorLabel12.Location = New System.Drawing.Point(16, 164)
        Me.TeltanorLabel12.Name = "TeltanorLabel12"
        Me.TeltanorLabel12.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel12.Size = New System.Drawing.Size(161, 13)
        Me.TeltanorLabel12.TabIndex = 22
        Me.TeltanorLabel12.Text = "Invoice Description Grid Settings"
        Me.TeltanorLabel12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TeltanorLabel12.WillDrawBorder = True
        '
        'TeltanorLabel9
        '
        Me.TeltanorLabel9.AutoSize = True
        Me.TeltanorLabel9.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel9.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel9.BorderWidth = 1.3!
        Me.TeltanorLabel9.Location = New System.Drawing.Point(16, 15)
        Me.TeltanorLabel9.Name = "TeltanorLabel9"
        Me.TeltanorLabel9.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel9.Size = New System.Drawing.Size(68, 13)
        Me.TeltanorLabel9.TabIndex = 16
        Me.TeltanorLabel9.Text = "Invoice Date"
        Me.TeltanorLabel9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TeltanorLabel9.WillDrawBorder = True
        '
        'cmbInvoiceDescGridSettingsR
        '
        Me.cmbInvoiceDescGridSettingsR.AssociateLabel = Nothing
        Me.cmbInvoiceDescGridSettingsR.AssociateLabelAutoSize = False
        Me.cmbInvoiceDescGridSettingsR.AssociateLabelHighlightOnFocus = False
        Me.cmbInvoiceDescGridSettingsR.AssociateLabelPadding = 0
        Me.cmbInvoiceDescGridSettingsR.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.LeftOrAbove
        Me.cmbInvoiceDescGridSettingsR.AssociateLabelText = Nothing
        Me.cmbInvoiceDescGridSettingsR.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbInvoiceDescGridSettingsR.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbInvoiceDescGridSettingsR.BackColor = System.Drawing.Color.LemonChiffon
        Me.cmbInvoiceDescGridSettingsR.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cmbInvoiceDescGridSettingsR.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbInvoiceDescGridSettingsR.Editable = True
        Me.cmbInvoiceDescGridSettingsR.FormattingEnabled = True
        Me.cmbInvoiceDescGridSettingsR.GrowOnGotFocus = False
        Me.cmbInvoiceDescGridSettingsR.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.cmbInvoiceDescGridSettingsR.HasAssociateLabel = False
        Me.cmbInvoiceDescGridSettingsR.IsMasterFile = False
        Me.cmbInvoiceDescGridSettingsR.Items.AddRange(New Object() {"Allow Edits", "Allow Edits - No Tabstop", "Use Invoice Description"})
        Me.cmbInvoiceDescGridSettingsR.Location = New System.Drawing.Point(19, 182)
        Me.cmbInvoiceDescGridSettingsR.Name = "cmbInvoiceDescGridSettingsR"
        Me.cmbInvoiceDescGridSettingsR.Size = New System.Drawing.Size(282, 21)
        Me.cmbInvoiceDescGridSettingsR.TabIndex = 0
        '
        'dtpInvoiceDateR
        '
        Me.dtpInvoiceDateR.AssociateLabel = Nothing
        Me.dtpInvoiceDateR.AssociateLabelAutoSize = False
        Me.dtpInvoiceDateR.AssociateLabelHighlightOnFocus = False
        Me.dtpInvoiceDateR.AssociateLabelPadding = 0
        Me.dtpInvoiceDateR.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.LeftOrAbove
        Me.dtpInvoiceDateR.AssociateLabelText = Nothing
        Me.dtpInvoiceDateR.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.dtpInvoiceDateR.ChangeBackColorOnFocus = True
        Me.dtpInvoiceDateR.CustomFormat = "MM/dd/yyyy"
        Me.dtpInvoiceDateR.DateOnError = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateOnErrorSpecs.CurrentDate
        Me.dtpInvoiceDateR.DateOnScreen = New Date(2011, 3, 22, 0, 0, 0, 0)
        Me.dtpInvoiceDateR.DateTimeFormat = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateTimeFormat.MM_DD_YYYY
        Me.dtpInvoiceDateR.Editable = True
        Me.dtpInvoiceDateR.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpInvoiceDateR.HasAssociateLabel = False
        Me.dtpInvoiceDateR.Location = New System.Drawing.Point(19, 34)
        Me.dtpInvoiceDateR.Name = "dtpInvoiceDateR"
        Me.dtpInvoiceDateR.Size = New System.Drawing.Size(93, 20)
        Me.dtpInvoiceDateR.Style = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDatePickerStyle.TELTANORDate
        Me.dtpInvoiceDateR.TabIndex = 5
        Me.dtpInvoiceDateR.TabStop = False
        Me.dtpInvoiceDateR.Value = New Date(2011, 3, 22, 0, 0, 0, 0)
        '
        'TeltanorLabel11
        '
        Me.TeltanorLabel11.AutoSize = True
        Me.TeltanorLabel11.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel11.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel11.BorderWidth = 1.3!
        Me.TeltanorLabel11.Location = New System.Drawing.Point(16, 65)
        Me.TeltanorLabel11.Name = "TeltanorLabel11"
        Me.TeltanorLabel11.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel11.Size = New System.Drawing.Size(131, 13)
        Me.TeltanorLabel11.TabIndex = 20
        Me.TeltanorLabel11.Text = "Invoice Date Grid Settings"
        Me.TeltanorLabel11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TeltanorLabel11.WillDrawBorder = True
        '
        'cmbInvoiceDateGridSettingsR
        '
        Me.cmbInvoiceDateGridSettingsR.AssociateLabel = Nothing
        Me.cmbInvoiceDateGridSettingsR.AssociateLabelAutoSize = False
        Me.cmbInvoiceDateGridSettingsR.AssociateLabelHighlightOnFocus = False
        Me.cmbInvoiceDateGridSettingsR.AssociateLabelPadding = 0
        Me.cmbInvoiceDateGridSettingsR.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.LeftOrAbove
        Me.cmbInvoiceDateGridSettingsR.AssociateLabelText = Nothing
        Me.cmbInvoiceDateGridSettingsR.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbInvoiceDateGridSettingsR.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbInvoiceDateGridSettingsR.BackColor = System.Drawing.Color.LemonChiffon
        Me.cmbInvoiceDateGridSettingsR.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cmbInvoiceDateGridSettingsR.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbInvoiceDateGridSettingsR.Editable = True
        Me.cmbInvoiceDateGridSettingsR.FormattingEnabled = True
        Me.cmbInvoiceDateGridSettingsR.GrowOnGotFocus = False
        Me.cmbInvoiceDateGridSettingsR.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.cmbInvoiceDateGridSettingsR.HasAssociateLabel = False
        Me.cmbInvoiceDateGridSettingsR.IsMasterFile = False
        Me.cmbInvoiceDateGridSettingsR.Items.AddRange(New Object() {"Allow Edits", "Allow Edits - No Tabstop", "Use Invoice Date"})
        Me.cmbInvoiceDateGridSettingsR.Location = New System.Drawing.Point(19, 83)
        Me.cmbInvoiceDateGridSettingsR.Name = "cmbInvoiceDateGridSettingsR"
        Me.cmbInvoiceDateGridSettingsR.Size = New System.Drawing.Size(282, 21)
        Me.cmbInvoiceDateGridSettingsR.TabIndex = 6
        '
        'TeltanorLabel10
        '
        Me.TeltanorLabel10.AutoSize = True
        Me.TeltanorLabel10.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel10.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel10.BorderWidth = 1.3!
        Me.TeltanorLabel10.Location = New System.Drawing.Point(16, 115)
        Me.TeltanorLabel10.Name = "TeltanorLabel10"
        Me.TeltanorLabel10.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel10.Size = New System.Drawing.Size(98, 13)
        Me.TeltanorLabel10.TabIndex = 19
        Me.TeltanorLabel10.Text = "Invoice Description"
        Me.TeltanorLabel10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TeltanorLabel10.WillDrawBorder = True
        '
        'txtInvoiceDescriptionR
        '
        Me.txtInvoiceDescriptionR.AllowNegativeNumbers = False
        Me.txtInvoiceDescriptionR.AssociateLabel = Nothing
        Me.txtInvoiceDescriptionR.AssociateLabelAutoSize = False
        Me.txtInvoiceDescriptionR.AssociateLabelHighlightOnFocus = False
        Me.txtInvoiceDescriptionR.AssociateLabelPadding = 0
        Me.txtInvoiceDescriptionR.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.LeftOrAbove
        Me.txtInvoiceDescriptionR.AssociateLabelText = Nothing
        Me.txtInvoiceDescriptionR.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtInvoiceDescriptionR.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtInvoiceDescriptionR.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtInvoiceDescriptionR.ChangeBackColorOnFocus = True
        Me.txtInvoiceDescriptionR.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.None
        Me.txtInvoiceDescriptionR.Editable = True
        Me.txtInvoiceDescriptionR.EnforceLowerCase = False
        Me.txtInvoiceDescriptionR.EnforceNormalCase = False
        Me.txtInvoiceDescriptionR.EnforceUpperCase = False
        Me.txtInvoiceDescriptionR.HasAssociateLabel = False
        Me.txtInvoiceDescriptionR.Location = New System.Drawing.Point(19, 133)
        Me.txtInvoiceDescriptionR.MaxLength = 30
        Me.txtInvoiceDescriptionR.MoneyPrecision = 2
        Me.txtInvoiceDescriptionR.Name = "txtInvoiceDescriptionR"
        Me.txtInvoiceDescriptionR.Size = New System.Drawing.Size(282, 20)
        Me.txtInvoiceDescriptionR.StripTabsAndNewlinesFromClipboardText = False
        Me.txtInvoiceDescriptionR.StripTabsFromClipboardText = True
        Me.txtInvoiceDescriptionR.TabIndex = 7
        '
        'frmEMInfo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(993, 584)
        Me.Controls.Add(Me.grpInvoiceDateDesc)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.mnuMain)
        Me.Controls.Add(Me.grpSearchResults)
        Me.Controls.Add(Me.grpFilters)
        Me.KeyPreview = True
        Me.Name = "frmEMInfo"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "EM Maintenance"
        Me.grpSearchResults.ResumeLayout(False)
        Me.grpSearchResults.PerformLayout()
        CType(Me.qgRecords, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mnuMain.ResumeLayout(False)
        Me.mnuMain.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.cmsHeaderOptions.ResumeLayout(False)
        Me.cmsMain.ResumeLayout(False)
        Me.grpFilters.ResumeLayout(False)
        Me.grpFilters.PerformLayout()
        Me.grpInvoiceDateDesc.ResumeLayout(False)
        Me.tcInvoiceInfo.ResumeLayout(False)
        Me.tpL.ResumeLayout(False)
        Me.tpL.PerformLayout()
        Me.tpR.ResumeLayout(False)
        Me.tpR.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
