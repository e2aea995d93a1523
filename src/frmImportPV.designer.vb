Partial Class frmImportPV
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmImportPV))
        Dim DataGridViewCellStyle49 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle50 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle51 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle52 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle53 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle54 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OverridePWMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveAndReturnMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveAndStayMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmVerifyData = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmImport = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmSortRecords = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmVerbose = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmGridOutput = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintScreenMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsPVInfo = New System.Windows.Forms.ToolStrip()
        Me.tsbSaveandReturn = New System.Windows.Forms.ToolStripButton()
        Me.tsbSaveandStay = New System.Windows.Forms.ToolStripButton()
        Me.tsbVerifyData = New System.Windows.Forms.ToolStripButton()
        Me.tsbExit = New System.Windows.Forms.ToolStripButton()
        Me.tsSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbImport = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbSortRecords = New System.Windows.Forms.ToolStripButton()
        Me.tsbVerbose = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbGridOutput = New System.Windows.Forms.ToolStripButton()
        Me.tsbPrintScreen = New System.Windows.Forms.ToolStripButton()
        Me.tsSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.qgPV = New TELTANORSystem.GUI.Controls.TELTANORGridNET()
        Me.cmsMessagePanel = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmsMessagePanel_Copy = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsMessagePanel_Clear = New System.Windows.Forms.ToolStripMenuItem()
        Me.qcbBatchRefresh = New TELTANORSystem.GUI.Controls.TELTANORCommandButton()
        Me.lblBatchEnvironment = New System.Windows.Forms.Label()
        Me.TeltanorLabel2 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qcbBatchNumber = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.qtbBatchNumber = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel4 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qcbDiNo = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.qlDiName = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel1 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qcbFY = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.qlXBatchInfo = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlHeaderDesc = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qtbHeaderDesc = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.qacAccount = New TELTANORSystem.GUI.Controls.TELTANORAccountClass()
        Me.grpAccountClass = New System.Windows.Forms.GroupBox()
        Me.qlFY = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlDiNo = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.UcBatchInfoLabel1 = New CybeLia.ucBatchInfoLabel()
        Me.colLine = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPV = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAcctNumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colVendor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colVenAddr = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colVenname = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDescription = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDescription2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col1099 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colUT = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colInvDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAmt = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colVenAcct = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSeparateCheck = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPaymentDueDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDiscountFlag = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colError = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MenuStrip1.SuspendLayout()
        Me.tsPVInfo.SuspendLayout()
        CType(Me.qgPV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmsMessagePanel.SuspendLayout()
        Me.grpAccountClass.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.OptionsToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(844, 24)
        Me.MenuStrip1.TabIndex = 13
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OverridePWMenuItem, Me.ExitMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem.Text = "File"
        '
        'OverridePWMenuItem
        '
        Me.OverridePWMenuItem.Name = "OverridePWMenuItem"
        Me.OverridePWMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.OverridePWMenuItem.Text = "Enter Override Password..."
        '
        'ExitMenuItem
        '
        Me.ExitMenuItem.Name = "ExitMenuItem"
        Me.ExitMenuItem.ShortcutKeyDisplayString = "F12"
        Me.ExitMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F12
        Me.ExitMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.ExitMenuItem.Text = "Exit"
        '
        'OptionsToolStripMenuItem
        '
        Me.OptionsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SaveAndReturnMenuItem, Me.SaveAndStayMenuItem, Me.tsmVerifyData, Me.ToolStripSeparator1, Me.tsmImport, Me.ToolStripSeparator3, Me.tsmSortRecords, Me.tsmVerbose, Me.ToolStripSeparator6, Me.tsmGridOutput, Me.PrintScreenMenuItem, Me.ToolStripSeparator2})
        Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
        Me.OptionsToolStripMenuItem.Size = New System.Drawing.Size(61, 20)
        Me.OptionsToolStripMenuItem.Text = "Options"
        '
        'SaveAndReturnMenuItem
        '
        Me.SaveAndReturnMenuItem.Name = "SaveAndReturnMenuItem"
        Me.SaveAndReturnMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F2
        Me.SaveAndReturnMenuItem.Size = New System.Drawing.Size(240, 22)
        Me.SaveAndReturnMenuItem.Text = "Save and Return"
        '
        'SaveAndStayMenuItem
        '
        Me.SaveAndStayMenuItem.Name = "SaveAndStayMenuItem"
        Me.SaveAndStayMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F9
        Me.SaveAndStayMenuItem.Size = New System.Drawing.Size(240, 22)
        Me.SaveAndStayMenuItem.Text = "Save and Stay"
        '
        'tsmVerifyData
        '
        Me.tsmVerifyData.Name = "tsmVerifyData"
        Me.tsmVerifyData.ShortcutKeyDisplayString = "F7"
        Me.tsmVerifyData.ShortcutKeys = System.Windows.Forms.Keys.F7
        Me.tsmVerifyData.Size = New System.Drawing.Size(240, 22)
        Me.tsmVerifyData.Text = "Verify Data"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(237, 6)
        '
        'tsmImport
        '
        Me.tsmImport.Name = "tsmImport"
        Me.tsmImport.ShortcutKeyDisplayString = "F4"
        Me.tsmImport.ShortcutKeys = System.Windows.Forms.Keys.F4
        Me.tsmImport.Size = New System.Drawing.Size(240, 22)
        Me.tsmImport.Text = "Import"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(237, 6)
        '
        'tsmSortRecords
        '
        Me.tsmSortRecords.CheckOnClick = True
        Me.tsmSortRecords.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsmSortRecords.Name = "tsmSortRecords"
        Me.tsmSortRecords.ShortcutKeyDisplayString = "F6"
        Me.tsmSortRecords.ShortcutKeys = System.Windows.Forms.Keys.F6
        Me.tsmSortRecords.Size = New System.Drawing.Size(240, 22)
        Me.tsmSortRecords.Text = "Sort Records"
        '
        'tsmVerbose
        '
        Me.tsmVerbose.CheckOnClick = True
        Me.tsmVerbose.Name = "tsmVerbose"
        Me.tsmVerbose.ShortcutKeyDisplayString = "Alt+V"
        Me.tsmVerbose.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.tsmVerbose.Size = New System.Drawing.Size(240, 22)
        Me.tsmVerbose.Text = "Verbose status messages"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(237, 6)
        '
        'tsmGridOutput
        '
        Me.tsmGridOutput.Name = "tsmGridOutput"
        Me.tsmGridOutput.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F11), System.Windows.Forms.Keys)
        Me.tsmGridOutput.Size = New System.Drawing.Size(240, 22)
        Me.tsmGridOutput.Text = "Grid Output"
        '
        'PrintScreenMenuItem
        '
        Me.PrintScreenMenuItem.Name = "PrintScreenMenuItem"
        Me.PrintScreenMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F11
        Me.PrintScreenMenuItem.Size = New System.Drawing.Size(240, 22)
        Me.PrintScreenMenuItem.Text = "Print Screen"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(237, 6)
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.HelpToolStripMenuItem.Text = "Help"
        Me.HelpToolStripMenuItem.Visible = False
        '
        'tsPVInfo
        '
        Me.tsPVInfo.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.tsPVInfo.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbSaveandReturn, Me.tsbSaveandStay, Me.tsbVerifyData, Me.tsbExit, Me.tsSeparator, Me.tsbImport, Me.ToolStripSeparator4, Me.tsbSortRecords, Me.tsbVerbose, Me.ToolStripSeparator7, Me.tsbGridOutput, Me.tsbPrintScreen, Me.tsSeparator1})
        Me.tsPVInfo.Location = New System.Drawing.Point(0, 24)
        Me.tsPVInfo.Name = "tsPVInfo"
        Me.tsPVInfo.Size = New System.Drawing.Size(844, 31)
        Me.tsPVInfo.TabIndex = 14
        Me.tsPVInfo.Text = "ToolStrip1"
        '
        'tsbSaveandReturn
        '
        Me.tsbSaveandReturn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSaveandReturn.Image = CType(resources.GetObject("tsbSaveandReturn.Image"), System.Drawing.Image)
        Me.tsbSaveandReturn.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSaveandReturn.Name = "tsbSaveandReturn"
        Me.tsbSaveandReturn.Size = New System.Drawing.Size(28, 28)
        Me.tsbSaveandReturn.Text = "SaveandReturn"
        Me.tsbSaveandReturn.ToolTipText = "Save and Return"
        '
        'tsbSaveandStay
        '
        Me.tsbSaveandStay.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSaveandStay.Image = CType(resources.GetObject("tsbSaveandStay.Image"), System.Drawing.Image)
        Me.tsbSaveandStay.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSaveandStay.Name = "tsbSaveandStay"
        Me.tsbSaveandStay.Size = New System.Drawing.Size(28, 28)
        Me.tsbSaveandStay.Text = "SaveandStay"
        Me.tsbSaveandStay.ToolTipText = "Save and Stay"
        '
        'tsbVerifyData
        '
        Me.tsbVerifyData.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbVerifyData.Image = CType(resources.GetObject("tsbVerifyData.Image"), System.Drawing.Image)
        Me.tsbVerifyData.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbVerifyData.Name = "tsbVerifyData"
        Me.tsbVerifyData.Size = New System.Drawing.Size(28, 28)
        Me.tsbVerifyData.Text = "ToolStripButton1"
        '
        'tsbExit
        '
        Me.tsbExit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbExit.Image = CType(resources.GetObject("tsbExit.Image"), System.Drawing.Image)
        Me.tsbExit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbExit.Name = "tsbExit"
        Me.tsbExit.Size = New System.Drawing.Size(28, 28)
        Me.tsbExit.Text = "ToolStripButton1"
        '
        'tsSeparator
        '
        Me.tsSeparator.Name = "tsSeparator"
        Me.tsSeparator.Size = New System.Drawing.Size(6, 31)
        '
        'tsbImport
        '
        Me.tsbImport.Image = CType(resources.GetObject("tsbImport.Image"), System.Drawing.Image)
        Me.tsbImport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbImport.Name = "tsbImport"
        Me.tsbImport.Size = New System.Drawing.Size(71, 28)
        Me.tsbImport.Text = "Import"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 31)
        '
        'tsbSortRecords
        '
        Me.tsbSortRecords.CheckOnClick = True
        Me.tsbSortRecords.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbSortRecords.Image = CType(resources.GetObject("tsbSortRecords.Image"), System.Drawing.Image)
        Me.tsbSortRecords.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tsbSortRecords.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSortRecords.Name = "tsbSortRecords"
        Me.tsbSortRecords.Size = New System.Drawing.Size(81, 28)
        Me.tsbSortRecords.Text = "Sorting is ON"
        Me.tsbSortRecords.ToolTipText = " "
        '
        'tsbVerbose
        '
        Me.tsbVerbose.CheckOnClick = True
        Me.tsbVerbose.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbVerbose.Image = CType(resources.GetObject("tsbVerbose.Image"), System.Drawing.Image)
        Me.tsbVerbose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tsbVerbose.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbVerbose.Name = "tsbVerbose"
        Me.tsbVerbose.Size = New System.Drawing.Size(87, 28)
        Me.tsbVerbose.Text = "Verbose is OFF"
        Me.tsbVerbose.ToolTipText = " "
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 31)
        '
        'tsbGridOutput
        '
        Me.tsbGridOutput.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbGridOutput.Image = CType(resources.GetObject("tsbGridOutput.Image"), System.Drawing.Image)
        Me.tsbGridOutput.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbGridOutput.Name = "tsbGridOutput"
        Me.tsbGridOutput.Size = New System.Drawing.Size(28, 28)
        Me.tsbGridOutput.Text = "GridOutput"
        '
        'tsbPrintScreen
        '
        Me.tsbPrintScreen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPrintScreen.Image = CType(resources.GetObject("tsbPrintScreen.Image"), System.Drawing.Image)
        Me.tsbPrintScreen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPrintScreen.Name = "tsbPrintScreen"
        Me.tsbPrintScreen.Size = New System.Drawing.Size(28, 28)
        Me.tsbPrintScreen.Text = "Printscreen"
        Me.tsbPrintScreen.ToolTipText = "Print screen"
        '
        'tsSeparator1
        '
        Me.tsSeparator1.Name = "tsSeparator1"
        Me.tsSeparator1.Size = New System.Drawing.Size(6, 31)
        '
        'qgPV
        '
        Me.qgPV.AllowAddNew = False
        Me.qgPV.AllowUserToAddRows = False
        Me.qgPV.AllowUserToOrderColumns = True
        DataGridViewCellStyle49.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qgPV.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle49
        Me.qgPV.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.qgPV.AutoTabInReadOnlyCell = False
        Me.qgPV.ChangeCellOnRightClick = False
        DataGridViewCellStyle50.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle50.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle50.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle50.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle50.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle50.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle50.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.qgPV.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle50
        Me.qgPV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.qgPV.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colLine, Me.colPV, Me.colAcctNumber, Me.colVendor, Me.colVenAddr, Me.colVenname, Me.colDescription, Me.colDescription2, Me.col1099, Me.colUT, Me.colInvDate, Me.colAmt, Me.colVenAcct, Me.colSeparateCheck, Me.colPaymentDueDate, Me.colDiscountFlag, Me.colError})
        Me.qgPV.ColumnType = TELTANORSystem.GUI.Controls.TELTANORGridNET.GridColumnType.Normal
        DataGridViewCellStyle51.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle51.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle51.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle51.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle51.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle51.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle51.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.qgPV.DefaultCellStyle = DataGridViewCellStyle51
        Me.qgPV.Editable = False
        Me.qgPV.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.qgPV.FileSaveLocation = Nothing
        Me.qgPV.GlobalGLDSYSDistrict = Nothing
        Me.qgPV.GridBold = False
        Me.qgPV.GridFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.qgPV.GrowingCombo = False
        Me.qgPV.HeaderBold = False
        Me.qgPV.HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.qgPV.ImportAllowFixedLengthFile = False
        Me.qgPV.ImportAppendData = True
        Me.qgPV.ImportBypassRowsWithDuplicateData = False
        Me.qgPV.ImportColumns = CType(0, Short)
        Me.qgPV.ImportFileLocation = Nothing
        Me.qgPV.ImportFixedLengthFileFilter = ""
        Me.qgPV.ImportFixedLengthFileFilterCol = -1
        Me.qgPV.ImportMaximumRows = 10000
        Me.qgPV.ImportProcessEveryAcctLine = False
        Me.qgPV.ImportRemoveHeader = True
        Me.qgPV.ImportReturnFixedLengthFileRow = False
        Me.qgPV.InterceptTabs = True
        Me.qgPV.JustCalculateNoOfPages = False
        Me.qgPV.Location = New System.Drawing.Point(7, 168)
        Me.qgPV.Name = "qgPV"
        Me.qgPV.Persistence = False
        Me.qgPV.PresetNewAccountClassColumnWithWildCards = False
        Me.qgPV.ProcessBackTabKeyPressed = False
        DataGridViewCellStyle52.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle52.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle52.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle52.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle52.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle52.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle52.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.qgPV.RowHeadersDefaultCellStyle = DataGridViewCellStyle52
        Me.qgPV.RowHeight = 22
        Me.qgPV.Size = New System.Drawing.Size(830, 90)
        Me.qgPV.SmartCombo = False
        Me.qgPV.TabIndex = 12
        Me.qgPV.WordWrap = True
        '
        'cmsMessagePanel
        '
        Me.cmsMessagePanel.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmsMessagePanel_Copy, Me.cmsMessagePanel_Clear})
        Me.cmsMessagePanel.Name = "ContextMenuStrip_MessagePanel"
        Me.cmsMessagePanel.Size = New System.Drawing.Size(103, 48)
        '
        'cmsMessagePanel_Copy
        '
        Me.cmsMessagePanel_Copy.Name = "cmsMessagePanel_Copy"
        Me.cmsMessagePanel_Copy.Size = New System.Drawing.Size(102, 22)
        Me.cmsMessagePanel_Copy.Text = "Copy"
        '
        'cmsMessagePanel_Clear
        '
        Me.cmsMessagePanel_Clear.Name = "cmsMessagePanel_Clear"
        Me.cmsMessagePanel_Clear.Size = New System.Drawing.Size(102, 22)
        Me.cmsMessagePanel_Clear.Text = "Clear"
        '
        'qcbBatchRefresh
        '
        Me.qcbBatchRefresh.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.qcbBatchRefresh.DisabledImage = Nothing
        Me.qcbBatchRefresh.DisabledImageFileName = Nothing
        Me.qcbBatchRefresh.EnabledImage = Nothing
        Me.qcbBatchRefresh.EnabledImageFileName = Nothing
        Me.qcbBatchRefresh.HighlightColor = System.Drawing.Color.Blue
        Me.qcbBatchRefresh.HighlightOnMouseHover = True
        Me.qcbBatchRefresh.HighlightPattern = System.Drawing.Drawing2D.DashStyle.DashDotDot
        Me.qcbBatchRefresh.HighlightRectOffset = 5
        Me.qcbBatchRefresh.HighlightWidth = 1.0!
        Me.qcbBatchRefresh.Location = New System.Drawing.Point(108, 118)
        Me.qcbBatchRefresh.Name = "qcbBatchRefresh"
        Me.qcbBatchRefresh.Size = New System.Drawing.Size(27, 24)
        Me.qcbBatchRefresh.TabIndex = 7
        Me.qcbBatchRefresh.TabStop = False
        Me.qcbBatchRefresh.UseVisualStyleBackColor = True
        '
        'lblBatchEnvironment
        '
        Me.lblBatchEnvironment.AutoSize = True
        Me.lblBatchEnvironment.ForeColor = System.Drawing.Color.Red
        Me.lblBatchEnvironment.Location = New System.Drawing.Point(108, 123)
        Me.lblBatchEnvironment.Name = "lblBatchEnvironment"
        Me.lblBatchEnvironment.Size = New System.Drawing.Size(131, 13)
        Me.lblBatchEnvironment.TabIndex = 6
        Me.lblBatchEnvironment.Text = "Batch environment not set"
        Me.lblBatchEnvironment.Visible = False
        '
        'TeltanorLabel2
        '
        Me.TeltanorLabel2.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel2.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel2.BorderWidth = 1.3!
        Me.TeltanorLabel2.Location = New System.Drawing.Point(16, 124)
        Me.TeltanorLabel2.Name = "TeltanorLabel2"
        Me.TeltanorLabel2.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel2.Size = New System.Drawing.Size(88, 13)
        Me.TeltanorLabel2.TabIndex = 5
        Me.TeltanorLabel2.Text = "Batch Number:"
        Me.TeltanorLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TeltanorLabel2.WillDrawBorder = True
        '
        'qcbBatchNumber
        '
        Me.qcbBatchNumber.AssociateLabel = Nothing
        Me.qcbBatchNumber.AssociateLabelAutoSize = False
        Me.qcbBatchNumber.AssociateLabelHighlightOnFocus = False
        Me.qcbBatchNumber.AssociateLabelPadding = 0
        Me.qcbBatchNumber.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.None
        Me.qcbBatchNumber.AssociateLabelText = Nothing
        Me.qcbBatchNumber.BackColor = System.Drawing.Color.White
        Me.qcbBatchNumber.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.qcbBatchNumber.Editable = True
        Me.qcbBatchNumber.FormattingEnabled = True
        Me.qcbBatchNumber.GrowOnGotFocus = False
        Me.qcbBatchNumber.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.qcbBatchNumber.HasAssociateLabel = False
        Me.qcbBatchNumber.IsMasterFile = False
        Me.qcbBatchNumber.Location = New System.Drawing.Point(141, 120)
        Me.qcbBatchNumber.Name = "qcbBatchNumber"
        Me.qcbBatchNumber.Size = New System.Drawing.Size(249, 21)
        Me.qcbBatchNumber.TabIndex = 8
        '
        'qtbBatchNumber
        '
        Me.qtbBatchNumber.AllowNegativeNumbers = False
        Me.qtbBatchNumber.AssociateLabel = Nothing
        Me.qtbBatchNumber.AssociateLabelAutoSize = False
        Me.qtbBatchNumber.AssociateLabelHighlightOnFocus = False
        Me.qtbBatchNumber.AssociateLabelPadding = 0
        Me.qtbBatchNumber.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.None
        Me.qtbBatchNumber.AssociateLabelText = Nothing
        Me.qtbBatchNumber.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbBatchNumber.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbBatchNumber.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbBatchNumber.ChangeBackColorOnFocus = True
        Me.qtbBatchNumber.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.All
        Me.qtbBatchNumber.Editable = False
        Me.qtbBatchNumber.EnforceLowerCase = False
        Me.qtbBatchNumber.EnforceNormalCase = False
        Me.qtbBatchNumber.EnforceUpperCase = False
        Me.qtbBatchNumber.HasAssociateLabel = False
        Me.qtbBatchNumber.Location = New System.Drawing.Point(141, 120)
        Me.qtbBatchNumber.MoneyPrecision = 2
        Me.qtbBatchNumber.Name = "qtbBatchNumber"
        Me.qtbBatchNumber.ReadOnly = True
        Me.qtbBatchNumber.Size = New System.Drawing.Size(249, 20)
        Me.qtbBatchNumber.StripTabsAndNewlinesFromClipboardText = False
        Me.qtbBatchNumber.StripTabsFromClipboardText = True
        Me.qtbBatchNumber.TabIndex = 9
        Me.qtbBatchNumber.Visible = False
        '
        'TeltanorLabel4
        '
        Me.TeltanorLabel4.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel4.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel4.BorderWidth = 1.3!
        Me.TeltanorLabel4.Location = New System.Drawing.Point(173, 91)
        Me.TeltanorLabel4.Name = "TeltanorLabel4"
        Me.TeltanorLabel4.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel4.Size = New System.Drawing.Size(66, 13)
        Me.TeltanorLabel4.TabIndex = 2
        Me.TeltanorLabel4.Text = "District:"
        Me.TeltanorLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TeltanorLabel4.WillDrawBorder = True
        '
        'qcbDiNo
        '
        Me.qcbDiNo.AssociateLabel = Nothing
        Me.qcbDiNo.AssociateLabelAutoSize = False
        Me.qcbDiNo.AssociateLabelHighlightOnFocus = False
        Me.qcbDiNo.AssociateLabelPadding = 0
        Me.qcbDiNo.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.None
        Me.qcbDiNo.AssociateLabelText = Nothing
        Me.qcbDiNo.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.qcbDiNo.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.qcbDiNo.BackColor = System.Drawing.Color.LemonChiffon
        Me.qcbDiNo.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.qcbDiNo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.qcbDiNo.Editable = False
        Me.qcbDiNo.Enabled = False
        Me.qcbDiNo.FormattingEnabled = True
        Me.qcbDiNo.GrowOnGotFocus = False
        Me.qcbDiNo.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.qcbDiNo.HasAssociateLabel = False
        Me.qcbDiNo.IsMasterFile = False
        Me.qcbDiNo.Location = New System.Drawing.Point(242, 88)
        Me.qcbDiNo.Name = "qcbDiNo"
        Me.qcbDiNo.Size = New System.Drawing.Size(44, 21)
        Me.qcbDiNo.TabIndex = 3
        Me.qcbDiNo.Visible = False
        '
        'qlDiName
        '
        Me.qlDiName.AutoSize = True
        Me.qlDiName.BorderColor = System.Drawing.Color.Blue
        Me.qlDiName.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlDiName.BorderWidth = 1.3!
        Me.qlDiName.Location = New System.Drawing.Point(292, 89)
        Me.qlDiName.Name = "qlDiName"
        Me.qlDiName.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlDiName.Size = New System.Drawing.Size(70, 13)
        Me.qlDiName.TabIndex = 4
        Me.qlDiName.Text = "District Name"
        Me.qlDiName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.qlDiName.WillDrawBorder = True
        '
        'TeltanorLabel1
        '
        Me.TeltanorLabel1.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel1.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel1.BorderWidth = 1.3!
        Me.TeltanorLabel1.Location = New System.Drawing.Point(63, 91)
        Me.TeltanorLabel1.Name = "TeltanorLabel1"
        Me.TeltanorLabel1.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel1.Size = New System.Drawing.Size(42, 13)
        Me.TeltanorLabel1.TabIndex = 0
        Me.TeltanorLabel1.Text = "FY:"
        Me.TeltanorLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TeltanorLabel1.WillDrawBorder = True
        '
        'qcbFY
        '
        Me.qcbFY.AssociateLabel = Nothing
        Me.qcbFY.AssociateLabelAutoSize = False
        Me.qcbFY.AssociateLabelHighlightOnFocus = False
        Me.qcbFY.AssociateLabelPadding = 0
        Me.qcbFY.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.None
        Me.qcbFY.AssociateLabelText = Nothing
        Me.qcbFY.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.qcbFY.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.qcbFY.BackColor = System.Drawing.Color.LemonChiffon
        Me.qcbFY.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.qcbFY.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.qcbFY.Editable = False
        Me.qcbFY.Enabled = False
        Me.qcbFY.FormattingEnabled = True
        Me.qcbFY.GrowOnGotFocus = False
        Me.qcbFY.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.qcbFY.HasAssociateLabel = False
        Me.qcbFY.IsMasterFile = False
        Me.qcbFY.Location = New System.Drawing.Point(108, 88)
        Me.qcbFY.Name = "qcbFY"
        Me.qcbFY.Size = New System.Drawing.Size(44, 21)
        Me.qcbFY.Sorted = True
        Me.qcbFY.TabIndex = 1
        Me.qcbFY.Visible = False
        '
        'qlXBatchInfo
        '
        Me.qlXBatchInfo.AutoSize = True
        Me.qlXBatchInfo.BorderColor = System.Drawing.Color.Blue
        Me.qlXBatchInfo.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlXBatchInfo.BorderWidth = 1.3!
        Me.qlXBatchInfo.Location = New System.Drawing.Point(141, 142)
        Me.qlXBatchInfo.Name = "qlXBatchInfo"
        Me.qlXBatchInfo.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlXBatchInfo.Size = New System.Drawing.Size(68, 13)
        Me.qlXBatchInfo.TabIndex = 11
        Me.qlXBatchInfo.Text = "qlXBatchInfo"
        Me.qlXBatchInfo.WillDrawBorder = True
        '
        'qlHeaderDesc
        '
        Me.qlHeaderDesc.BorderColor = System.Drawing.Color.Blue
        Me.qlHeaderDesc.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlHeaderDesc.BorderWidth = 1.3!
        Me.qlHeaderDesc.Location = New System.Drawing.Point(394, 124)
        Me.qlHeaderDesc.Name = "qlHeaderDesc"
        Me.qlHeaderDesc.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlHeaderDesc.Size = New System.Drawing.Size(93, 12)
        Me.qlHeaderDesc.TabIndex = 9
        Me.qlHeaderDesc.Text = "Header Desc:"
        Me.qlHeaderDesc.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.qlHeaderDesc.WillDrawBorder = True
        '
        'qtbHeaderDesc
        '
        Me.qtbHeaderDesc.AllowNegativeNumbers = False
        Me.qtbHeaderDesc.AssociateLabel = Nothing
        Me.qtbHeaderDesc.AssociateLabelAutoSize = False
        Me.qtbHeaderDesc.AssociateLabelHighlightOnFocus = False
        Me.qtbHeaderDesc.AssociateLabelPadding = 0
        Me.qtbHeaderDesc.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.None
        Me.qtbHeaderDesc.AssociateLabelText = Nothing
        Me.qtbHeaderDesc.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbHeaderDesc.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbHeaderDesc.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbHeaderDesc.ChangeBackColorOnFocus = True
        Me.qtbHeaderDesc.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.All
        Me.qtbHeaderDesc.Editable = True
        Me.qtbHeaderDesc.EnforceLowerCase = False
        Me.qtbHeaderDesc.EnforceNormalCase = False
        Me.qtbHeaderDesc.EnforceUpperCase = False
        Me.qtbHeaderDesc.HasAssociateLabel = False
        Me.qtbHeaderDesc.Location = New System.Drawing.Point(493, 121)
        Me.qtbHeaderDesc.MaxLength = 30
        Me.qtbHeaderDesc.MoneyPrecision = 2
        Me.qtbHeaderDesc.Name = "qtbHeaderDesc"
        Me.qtbHeaderDesc.Size = New System.Drawing.Size(341, 20)
        Me.qtbHeaderDesc.StripTabsAndNewlinesFromClipboardText = False
        Me.qtbHeaderDesc.StripTabsFromClipboardText = True
        Me.qtbHeaderDesc.TabIndex = 10
        '
        'qacAccount
        '
        Me.qacAccount.AcctTitle = "Set Fields"
        Me.qacAccount.AllowDropList = True
        Me.qacAccount.AllowLookUp = False
        Me.qacAccount.AllowPseudo = True
        Me.qacAccount.AllowQuestionMark = True
        Me.qacAccount.AllowQuestionMarksHistory = False
        Me.qacAccount.AssociateLabelAutoSize = False
        Me.qacAccount.AssociateLabelHighlightOnFocus = True
        Me.qacAccount.AssociateLabelPadding = 5
        Me.qacAccount.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Top
        Me.qacAccount.AssociateLabelText = "Set Fields"
        Me.qacAccount.BackColor = System.Drawing.Color.White
        Me.qacAccount.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qacAccount.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.qacAccount.ChangeBackColorOnFocus = True
        Me.qacAccount.ClipText = ""
        Me.qacAccount.DataName = "Account"
        Me.qacAccount.Editable = True
        Me.qacAccount.FldCount = 0
        Me.qacAccount.FldPresetAllFields = ""
        Me.qacAccount.Font = New System.Drawing.Font("Courier New", 8.25!)
        Me.qacAccount.FormattedText = ""
        Me.qacAccount.FormattingEnabled = True
        Me.qacAccount.GrowOnGotFocus = False
        Me.qacAccount.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.qacAccount.HasAssociateLabel = True
        Me.qacAccount.HeaderToolTip = "([Shift]+F1 for Help)"
        Me.qacAccount.IsMasterFile = False
        Me.qacAccount.Location = New System.Drawing.Point(37, 34)
        Me.qacAccount.Name = "qacAccount"
        Me.qacAccount.PromptChar = Global.Microsoft.VisualBasic.ChrW(95)
        Me.qacAccount.PseudoMode = False
        Me.qacAccount.SelLength = 0
        Me.qacAccount.SelStart = 0
        Me.qacAccount.Size = New System.Drawing.Size(121, 22)
        Me.qacAccount.TabIndex = 84
        Me.qacAccount.Visible = False
        '
        'grpAccountClass
        '
        Me.grpAccountClass.BackColor = System.Drawing.Color.NavajoWhite
        Me.grpAccountClass.Controls.Add(Me.qacAccount)
        Me.grpAccountClass.Location = New System.Drawing.Point(670, 52)
        Me.grpAccountClass.Name = "grpAccountClass"
        Me.grpAccountClass.Size = New System.Drawing.Size(164, 63)
        Me.grpAccountClass.TabIndex = 86
        Me.grpAccountClass.TabStop = False
        Me.grpAccountClass.Text = "AccountClass"
        Me.grpAccountClass.Visible = False
        '
        'qlFY
        '
        Me.qlFY.BorderColor = System.Drawing.Color.Blue
        Me.qlFY.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Solid
        Me.qlFY.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.qlFY.BorderWidth = 1.0!
        Me.qlFY.Location = New System.Drawing.Point(111, 88)
        Me.qlFY.Name = "qlFY"
        Me.qlFY.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlFY.Size = New System.Drawing.Size(42, 18)
        Me.qlFY.TabIndex = 87
        Me.qlFY.Text = "FY"
        Me.qlFY.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.qlFY.WillDrawBorder = True
        '
        'qlDiNo
        '
        Me.qlDiNo.BorderColor = System.Drawing.Color.Blue
        Me.qlDiNo.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Solid
        Me.qlDiNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.qlDiNo.BorderWidth = 1.0!
        Me.qlDiNo.Location = New System.Drawing.Point(244, 88)
        Me.qlDiNo.Name = "qlDiNo"
        Me.qlDiNo.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlDiNo.Size = New System.Drawing.Size(42, 18)
        Me.qlDiNo.TabIndex = 88
        Me.qlDiNo.Text = "DiNo"
        Me.qlDiNo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.qlDiNo.WillDrawBorder = True
        '
        'UcBatchInfoLabel1
        '
        Me.UcBatchInfoLabel1.BackColor = System.Drawing.Color.PaleTurquoise
        Me.UcBatchInfoLabel1.Location = New System.Drawing.Point(400, 120)
        Me.UcBatchInfoLabel1.Margin = New System.Windows.Forms.Padding(4)
        Me.UcBatchInfoLabel1.Name = "UcBatchInfoLabel1"
        Me.UcBatchInfoLabel1.Size = New System.Drawing.Size(16, 16)
        Me.UcBatchInfoLabel1.TabIndex = 83
        '
        'colLine
        '
        Me.colLine.HeaderText = "Line"
        Me.colLine.Name = "colLine"
        Me.colLine.ReadOnly = True
        Me.colLine.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colLine.Width = 40
        '
        'colPV
        '
        Me.colPV.HeaderText = "Pay Voucher #"
        Me.colPV.MaxInputLength = 6
        Me.colPV.Name = "colPV"
        Me.colPV.ReadOnly = True
        Me.colPV.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colPV.Width = 50
        '
        'colAcctNumber
        '
        DataGridViewCellStyle53.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle53.Padding = New System.Windows.Forms.Padding(4, 0, 0, 0)
        DataGridViewCellStyle53.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colAcctNumber.DefaultCellStyle = DataGridViewCellStyle53
        Me.colAcctNumber.HeaderText = "Account"
        Me.colAcctNumber.MaxInputLength = 64
        Me.colAcctNumber.Name = "colAcctNumber"
        Me.colAcctNumber.ReadOnly = True
        Me.colAcctNumber.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colAcctNumber.Width = 300
        '
        'colVendor
        '
        Me.colVendor.HeaderText = "Vendor #"
        Me.colVendor.MaxInputLength = 6
        Me.colVendor.Name = "colVendor"
        Me.colVendor.ReadOnly = True
        Me.colVendor.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colVendor.Width = 50
        '
        'colVenAddr
        '
        Me.colVenAddr.HeaderText = "Vendor Address"
        Me.colVenAddr.MaxInputLength = 2
        Me.colVenAddr.Name = "colVenAddr"
        Me.colVenAddr.ReadOnly = True
        Me.colVenAddr.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colVenAddr.Width = 50
        '
        'colVenname
        '
        Me.colVenname.HeaderText = "Vendor Name"
        Me.colVenname.MaxInputLength = 30
        Me.colVenname.Name = "colVenname"
        Me.colVenname.ReadOnly = True
        Me.colVenname.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colDescription
        '
        Me.colDescription.HeaderText = "Invoice Number (Old Description)"
        Me.colDescription.MaxInputLength = 30
        Me.colDescription.Name = "colDescription"
        Me.colDescription.ReadOnly = True
        Me.colDescription.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colDescription.ToolTipText = "This is the old description column."
        Me.colDescription.Width = 150
        '
        'colDescription2
        '
        Me.colDescription2.HeaderText = "Additional Description"
        Me.colDescription2.MaxInputLength = 30
        Me.colDescription2.Name = "colDescription2"
        Me.colDescription2.ToolTipText = "This is the new description column."
        Me.colDescription2.Width = 150
        '
        'col1099
        '
        Me.col1099.HeaderText = "1099 Flag"
        Me.col1099.MaxInputLength = 1
        Me.col1099.Name = "col1099"
        Me.col1099.ReadOnly = True
        Me.col1099.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.col1099.Width = 50
        '
        'colUT
        '
        Me.colUT.HeaderText = "Use Tax Flag"
        Me.colUT.MaxInputLength = 1
        Me.colUT.Name = "colUT"
        Me.colUT.ReadOnly = True
        Me.colUT.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colUT.Width = 50
        '
        'colInvDate
        '
        Me.colInvDate.HeaderText = "Invoice Date"
        Me.colInvDate.MaxInputLength = 8
        Me.colInvDate.Name = "colInvDate"
        Me.colInvDate.ReadOnly = True
        Me.colInvDate.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colInvDate.Width = 60
        '
        'colAmt
        '
        DataGridViewCellStyle54.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colAmt.DefaultCellStyle = DataGridViewCellStyle54
        Me.colAmt.HeaderText = "Payment Amount"
        Me.colAmt.MaxInputLength = 15
        Me.colAmt.Name = "colAmt"
        Me.colAmt.ReadOnly = True
        Me.colAmt.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colVenAcct
        '
        Me.colVenAcct.HeaderText = "Vendor Key"
        Me.colVenAcct.MaxInputLength = 20
        Me.colVenAcct.Name = "colVenAcct"
        Me.colVenAcct.ReadOnly = True
        '
        'colSeparateCheck
        '
        Me.colSeparateCheck.HeaderText = "Separate Check"
        Me.colSeparateCheck.MaxInputLength = 1
        Me.colSeparateCheck.Name = "colSeparateCheck"
        Me.colSeparateCheck.ReadOnly = True
        '
        'colPaymentDueDate
        '
        Me.colPaymentDueDate.HeaderText = "Payment Due Date"
        Me.colPaymentDueDate.MaxInputLength = 8
        Me.colPaymentDueDate.Name = "colPaymentDueDate"
        Me.colPaymentDueDate.ReadOnly = True
        '
        'colDiscountFlag
        '
        Me.colDiscountFlag.HeaderText = "Vendor Discount"
        Me.colDiscountFlag.MaxInputLength = 1
        Me.colDiscountFlag.Name = "colDiscountFlag"
        Me.colDiscountFlag.ReadOnly = True
        '
        'colError
        '
        Me.colError.HeaderText = "Error"
        Me.colError.Name = "colError"
        Me.colError.ReadOnly = True
        '
        'frmImportPV
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(844, 286)
        Me.Controls.Add(Me.qlDiNo)
        Me.Controls.Add(Me.qlFY)
        Me.Controls.Add(Me.qcbBatchRefresh)
        Me.Controls.Add(Me.qtbHeaderDesc)
        Me.Controls.Add(Me.UcBatchInfoLabel1)
        Me.Controls.Add(Me.TeltanorLabel1)
        Me.Controls.Add(Me.qcbFY)
        Me.Controls.Add(Me.TeltanorLabel4)
        Me.Controls.Add(Me.qcbDiNo)
        Me.Controls.Add(Me.qlDiName)
        Me.Controls.Add(Me.lblBatchEnvironment)
        Me.Controls.Add(Me.TeltanorLabel2)
        Me.Controls.Add(Me.qcbBatchNumber)
        Me.Controls.Add(Me.qtbBatchNumber)
        Me.Controls.Add(Me.qgPV)
        Me.Controls.Add(Me.tsPVInfo)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.qlXBatchInfo)
        Me.Controls.Add(Me.qlHeaderDesc)
        Me.Controls.Add(Me.grpAccountClass)
        Me.MinimumSize = New System.Drawing.Size(860, 324)
        Me.Name = "frmImportPV"
        Me.Text = "frmImportPV"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.tsPVInfo.ResumeLayout(False)
        Me.tsPVInfo.PerformLayout()
        CType(Me.qgPV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmsMessagePanel.ResumeLayout(False)
        Me.grpAccountClass.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
