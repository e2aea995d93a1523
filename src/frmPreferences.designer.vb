Partial Class frmPreferences
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPreferences))
        Dim TreeNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Sample Node")
        Dim TreeNode2 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Sample Root", New System.Windows.Forms.TreeNode() {TreeNode1})
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmClose = New System.Windows.Forms.ToolStripMenuItem()
        Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmSaveAndReturn = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmSaveAndStay = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmSelectAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmClearAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmPrintScreen = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tsbSaveAndReturn = New System.Windows.Forms.ToolStripButton()
        Me.tsbSaveAndStay = New System.Windows.Forms.ToolStripButton()
        Me.tsbClose = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbSelectAll = New System.Windows.Forms.ToolStripButton()
        Me.tsbClearAll = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbPrintScreen = New System.Windows.Forms.ToolStripButton()
        Me.chkAppendLB = New System.Windows.Forms.CheckBox()
        Me.chkAppendCL = New System.Windows.Forms.CheckBox()
        Me.chkAppendEP = New System.Windows.Forms.CheckBox()
        Me.chkAppendRC = New System.Windows.Forms.CheckBox()
        Me.chkAppendCM = New System.Windows.Forms.CheckBox()
        Me.chkAppendTC = New System.Windows.Forms.CheckBox()
        Me.chkAppendPV = New System.Windows.Forms.CheckBox()
        Me.chkSaveSearchSettingsLB = New System.Windows.Forms.CheckBox()
        Me.chkSaveSearchSettingsCL = New System.Windows.Forms.CheckBox()
        Me.chkSaveSearchSettingsEP = New System.Windows.Forms.CheckBox()
        Me.chkSaveSearchSettingsRC = New System.Windows.Forms.CheckBox()
        Me.chkSaveSearchSettingsCM = New System.Windows.Forms.CheckBox()
        Me.chkSaveSearchSettingsTC = New System.Windows.Forms.CheckBox()
        Me.chkSaveSearchSettingsPO = New System.Windows.Forms.CheckBox()
        Me.chkSaveSearchSettingsPV = New System.Windows.Forms.CheckBox()
        Me.qlPV = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlTC = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlCM = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlRC = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlEP = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlCL = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlLB = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlHP = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlPO = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.grpAppend = New System.Windows.Forms.GroupBox()
        Me.grpSettings = New System.Windows.Forms.GroupBox()
        Me.chkSaveSearchSettingsAA = New System.Windows.Forms.CheckBox()
        Me.chkSaveSearchSettingsAP = New System.Windows.Forms.CheckBox()
        Me.chkSaveSearchSettingsHP = New System.Windows.Forms.CheckBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.qlBar1 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.TeltanorLabel15 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel16 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlAP = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.chkReuseBatch = New System.Windows.Forms.CheckBox()
        Me.chkReuseInvoice = New System.Windows.Forms.CheckBox()
        Me.qlReuseBatch = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlReuseInvoice = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.chkReuseInvoiceDate = New System.Windows.Forms.CheckBox()
        Me.qlReuseInvoiceDate = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.grpRetainValues = New System.Windows.Forms.GroupBox()
        Me.picInvoiceDateTip = New System.Windows.Forms.PictureBox()
        Me.TeltanorLabel2 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlReuseBatchCurrent = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlBatchInfo = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlReuseInvoiceDateCurrent = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlReuseInvoiceCurrent = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel3 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlBatchDescription = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qchkBatchInfo = New TELTANORSystem.GUI.Controls.TELTANORCheckBox()
        Me.grpMisc = New System.Windows.Forms.GroupBox()
        Me.chkPOAutoSelectSearch = New System.Windows.Forms.CheckBox()
        Me.qlPOAutoSelectSearch = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.chkCLAutoSelectSearch = New System.Windows.Forms.CheckBox()
        Me.qlCLAutoSelectSearch = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.chkCLAutoSelect = New System.Windows.Forms.CheckBox()
        Me.qlCLAutoSelect = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.chkPOAutoSelect = New System.Windows.Forms.CheckBox()
        Me.qlPOAutoSelect = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.chkPVImportVerbose = New System.Windows.Forms.CheckBox()
        Me.qlPVImportVerbose = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.chkPVImportSort = New System.Windows.Forms.CheckBox()
        Me.qlPVImportSort = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.picGridColor = New System.Windows.Forms.PictureBox()
        Me.btnGridColor = New System.Windows.Forms.Button()
        Me.chkGridColor = New System.Windows.Forms.CheckBox()
        Me.qlGridColor = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.chkAutoLoadEDD542CFIfUserCannotChangeDistrict = New System.Windows.Forms.CheckBox()
        Me.qlAutoLoadEDD542CFIfUserCannotChangeDistrict = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.HScrollBar1 = New System.Windows.Forms.HScrollBar()
        Me.chkPin = New System.Windows.Forms.CheckBox()
        Me.picInvoiceDateTipIP = New System.Windows.Forms.PictureBox()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.btnDefault = New System.Windows.Forms.Button()
        Me.chkMainTreeBold = New System.Windows.Forms.CheckBox()
        Me.treeMain = New System.Windows.Forms.TreeView()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnMainTreeForeColor = New System.Windows.Forms.Button()
        Me.btnMainTreeBackColor = New System.Windows.Forms.Button()
        Me.qlAA = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.grpTabbing = New System.Windows.Forms.GroupBox()
        Me.btnSetToQCCGlobalTabbingSettings = New System.Windows.Forms.Button()
        Me.chkLocalSetting_AutoTabAtTheEndOfEntryFields = New System.Windows.Forms.CheckBox()
        Me.chkLocalSetting_UseAsteriskToAddNewRow = New System.Windows.Forms.CheckBox()
        Me.chkLocalSetting_UseSlashToTabBackward = New System.Windows.Forms.CheckBox()
        Me.chkLocalSetting_UseEnterKeyToTabForward = New System.Windows.Forms.CheckBox()
        Me.chkLocalSetting_UsePlusShiftPlusToTabForwardBackward = New System.Windows.Forms.CheckBox()
        Me.qlLocalSetting_AutoTabAtTheEndOfEntryFields = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlLocalSetting_UseAsteriskToAddNewRow = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlLocalSetting_UseSlashToTabBackward = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlLocalSetting_UseEnterKeyToTabForward = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlLocalSetting_UsePlusShiftPlusToTabForwardBackward = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel1 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.qchkInvoicePayment = New System.Windows.Forms.CheckBox()
        Me.TeltanorLabel5 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel4 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlReuseBatchCurrentIP = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.chkReuseBatchIP = New System.Windows.Forms.CheckBox()
        Me.chkReuseInvoiceIP = New System.Windows.Forms.CheckBox()
        Me.chkReuseInvoiceDateIP = New System.Windows.Forms.CheckBox()
        Me.qlReuseBatchIP = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlReuseInvoiceDateIP = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlReuseInvoiceIP = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlReuseInvoiceDateCurrentIP = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlReuseInvoiceCurrentIP = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel12 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlBatchDescriptionIP = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.MenuStrip1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.grpAppend.SuspendLayout()
        Me.grpSettings.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.grpRetainValues.SuspendLayout()
        CType(Me.picInvoiceDateTip, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpMisc.SuspendLayout()
        CType(Me.picGridColor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picInvoiceDateTipIP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        Me.grpTabbing.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.OptionsToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(919, 24)
        Me.MenuStrip1.TabIndex = 19
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmClose})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem.Text = "File"
        '
        'tsmClose
        '
        Me.tsmClose.Name = "tsmClose"
        Me.tsmClose.ShortcutKeyDisplayString = "F12"
        Me.tsmClose.ShortcutKeys = System.Windows.Forms.Keys.F12
        Me.tsmClose.Size = New System.Drawing.Size(128, 22)
        Me.tsmClose.Text = "Close"
        '
        'OptionsToolStripMenuItem
        '
        Me.OptionsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmSaveAndReturn, Me.tsmSaveAndStay, Me.ToolStripSeparator3, Me.tsmSelectAll, Me.tsmClearAll, Me.tsmPrintScreen})
        Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
        Me.OptionsToolStripMenuItem.Size = New System.Drawing.Size(61, 20)
        Me.OptionsToolStripMenuItem.Text = "Options"
        '
        'tsmSaveAndReturn
        '
        Me.tsmSaveAndReturn.Name = "tsmSaveAndReturn"
        Me.tsmSaveAndReturn.ShortcutKeyDisplayString = "F2"
        Me.tsmSaveAndReturn.ShortcutKeys = System.Windows.Forms.Keys.F2
        Me.tsmSaveAndReturn.Size = New System.Drawing.Size(236, 22)
        Me.tsmSaveAndReturn.Text = "Save Preferences and Close"
        '
        'tsmSaveAndStay
        '
        Me.tsmSaveAndStay.Name = "tsmSaveAndStay"
        Me.tsmSaveAndStay.ShortcutKeyDisplayString = "F9"
        Me.tsmSaveAndStay.ShortcutKeys = System.Windows.Forms.Keys.F9
        Me.tsmSaveAndStay.Size = New System.Drawing.Size(236, 22)
        Me.tsmSaveAndStay.Text = "Save Preferences and Stay"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(233, 6)
        '
        'tsmSelectAll
        '
        Me.tsmSelectAll.Name = "tsmSelectAll"
        Me.tsmSelectAll.ShortcutKeyDisplayString = "F7"
        Me.tsmSelectAll.ShortcutKeys = System.Windows.Forms.Keys.F7
        Me.tsmSelectAll.Size = New System.Drawing.Size(236, 22)
        Me.tsmSelectAll.Text = "Select All"
        '
        'tsmClearAll
        '
        Me.tsmClearAll.Name = "tsmClearAll"
        Me.tsmClearAll.ShortcutKeyDisplayString = "F8"
        Me.tsmClearAll.ShortcutKeys = System.Windows.Forms.Keys.F8
        Me.tsmClearAll.Size = New System.Drawing.Size(236, 22)
        Me.tsmClearAll.Text = "Clear All"
        '
        'tsmPrintScreen
        '
        Me.tsmPrintScreen.Name = "tsmPrintScreen"
        Me.tsmPrintScreen.ShortcutKeyDisplayString = "Ctrl+P"
        Me.tsmPrintScreen.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.tsmPrintScreen.Size = New System.Drawing.Size(236, 22)
        Me.tsmPrintScreen.Text = "Print Screen"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbSaveAndReturn, Me.tsbSaveAndStay, Me.tsbClose, Me.ToolStripSeparator1, Me.tsbSelectAll, Me.tsbClearAll, Me.ToolStripSeparator2, Me.tsbPrintScreen})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(919, 31)
        Me.ToolStrip1.TabIndex = 20
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'tsbSaveAndReturn
        '
        Me.tsbSaveAndReturn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSaveAndReturn.Image = CType(resources.GetObject("tsbSaveAndReturn.Image"), System.Drawing.Image)
        Me.tsbSaveAndReturn.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSaveAndReturn.Name = "tsbSaveAndReturn"
        Me.tsbSaveAndReturn.Size = New System.Drawing.Size(28, 28)
        Me.tsbSaveAndReturn.Text = "ToolStripButton1"
        '
        'tsbSaveAndStay
        '
        Me.tsbSaveAndStay.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSaveAndStay.Image = CType(resources.GetObject("tsbSaveAndStay.Image"), System.Drawing.Image)
        Me.tsbSaveAndStay.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSaveAndStay.Name = "tsbSaveAndStay"
        Me.tsbSaveAndStay.Size = New System.Drawing.Size(28, 28)
        Me.tsbSaveAndStay.Text = "ToolStripButton1"
        '
        'tsbClose
        '
        Me.tsbClose.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbClose.Image = CType(resources.GetObject("tsbClose.Image"), System.Drawing.Image)
        Me.tsbClose.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbClose.Name = "tsbClose"
        Me.tsbClose.Size = New System.Drawing.Size(28, 28)
        Me.tsbClose.Text = "ToolStripButton1"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 31)
        '
        'tsbSelectAll
        '
        Me.tsbSelectAll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSelectAll.Image = CType(resources.GetObject("tsbSelectAll.Image"), System.Drawing.Image)
        Me.tsbSelectAll.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSelectAll.Name = "tsbSelectAll"
        Me.tsbSelectAll.Size = New System.Drawing.Size(28, 28)
        Me.tsbSelectAll.Text = "ToolStripButton1"
        '
        'tsbClearAll
        '
        Me.tsbClearAll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbClearAll.Image = CType(resources.GetObject("tsbClearAll.Image"), System.Drawing.Image)
        Me.tsbClearAll.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbClearAll.Name = "tsbClearAll"
        Me.tsbClearAll.Size = New System.Drawing.Size(28, 28)
        Me.tsbClearAll.Text = "ToolStripButton2"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 31)
        '
        'tsbPrintScreen
        '
        Me.tsbPrintScreen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPrintScreen.Image = CType(resources.GetObject("tsbPrintScreen.Image"), System.Drawing.Image)
        Me.tsbPrintScreen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPrintScreen.Name = "tsbPrintScreen"
        Me.tsbPrintScreen.Size = New System.Drawing.Size(28, 28)
        Me.tsbPrintScreen.Text = "ToolStripButton1"
        '
        'chkAppendLB
        '
        Me.chkAppendLB.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkAppendLB.Location = New System.Drawing.Point(8, 232)
        Me.chkAppendLB.Name = "chkAppendLB"
        Me.chkAppendLB.Size = New System.Drawing.Size(13, 18)
        Me.chkAppendLB.TabIndex = 6
        Me.chkAppendLB.UseVisualStyleBackColor = True
        '
        'chkAppendCL
        '
        Me.chkAppendCL.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkAppendCL.Location = New System.Drawing.Point(8, 209)
        Me.chkAppendCL.Name = "chkAppendCL"
        Me.chkAppendCL.Size = New System.Drawing.Size(13, 18)
        Me.chkAppendCL.TabIndex = 5
        Me.chkAppendCL.UseVisualStyleBackColor = True
        '
        'chkAppendEP
        '
        Me.chkAppendEP.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkAppendEP.Location = New System.Drawing.Point(8, 186)
        Me.chkAppendEP.Name = "chkAppendEP"
        Me.chkAppendEP.Size = New System.Drawing.Size(13, 18)
        Me.chkAppendEP.TabIndex = 4
        Me.chkAppendEP.UseVisualStyleBackColor = True
        '
        'chkAppendRC
        '
        Me.chkAppendRC.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkAppendRC.Location = New System.Drawing.Point(8, 163)
        Me.chkAppendRC.Name = "chkAppendRC"
        Me.chkAppendRC.Size = New System.Drawing.Size(13, 18)
        Me.chkAppendRC.TabIndex = 3
        Me.chkAppendRC.UseVisualStyleBackColor = True
        '
        'chkAppendCM
        '
        Me.chkAppendCM.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkAppendCM.Location = New System.Drawing.Point(8, 140)
        Me.chkAppendCM.Name = "chkAppendCM"
        Me.chkAppendCM.Size = New System.Drawing.Size(13, 18)
        Me.chkAppendCM.TabIndex = 2
        Me.chkAppendCM.UseVisualStyleBackColor = True
        '
        'chkAppendTC
        '
        Me.chkAppendTC.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkAppendTC.Location = New System.Drawing.Point(8, 117)
        Me.chkAppendTC.Name = "chkAppendTC"
        Me.chkAppendTC.Size = New System.Drawing.Size(13, 18)
        Me.chkAppendTC.TabIndex = 1
        Me.chkAppendTC.UseVisualStyleBackColor = True
        '
        'chkAppendPV
        '
        Me.chkAppendPV.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkAppendPV.Location = New System.Drawing.Point(8, 94)
        Me.chkAppendPV.Name = "chkAppendPV"
        Me.chkAppendPV.Size = New System.Drawing.Size(13, 18)
        Me.chkAppendPV.TabIndex = 0
        Me.chkAppendPV.UseVisualStyleBackColor = False
        '
        'chkSaveSearchSettingsLB
        '
        Me.chkSaveSearchSettingsLB.Location = New System.Drawing.Point(8, 197)
        Me.chkSaveSearchSettingsLB.Name = "chkSaveSearchSettingsLB"
        Me.chkSaveSearchSettingsLB.Size = New System.Drawing.Size(13, 18)
        Me.chkSaveSearchSettingsLB.TabIndex = 7
        Me.chkSaveSearchSettingsLB.UseVisualStyleBackColor = True
        '
        'chkSaveSearchSettingsCL
        '
        Me.chkSaveSearchSettingsCL.Location = New System.Drawing.Point(8, 174)
        Me.chkSaveSearchSettingsCL.Name = "chkSaveSearchSettingsCL"
        Me.chkSaveSearchSettingsCL.Size = New System.Drawing.Size(13, 18)
        Me.chkSaveSearchSettingsCL.TabIndex = 6
        Me.chkSaveSearchSettingsCL.UseVisualStyleBackColor = True
        '
        'chkSaveSearchSettingsEP
        '
        Me.chkSaveSearchSettingsEP.Location = New System.Drawing.Point(8, 151)
        Me.chkSaveSearchSettingsEP.Name = "chkSaveSearchSettingsEP"
        Me.chkSaveSearchSettingsEP.Size = New System.Drawing.Size(13, 18)
        Me.chkSaveSearchSettingsEP.TabIndex = 5
        Me.chkSaveSearchSettingsEP.UseVisualStyleBackColor = True
        '
        'chkSaveSearchSettingsRC
        '
        Me.chkSaveSearchSettingsRC.Location = New System.Drawing.Point(8, 128)
        Me.chkSaveSearchSettingsRC.Name = "chkSaveSearchSettingsRC"
        Me.chkSaveSearchSettingsRC.Size = New System.Drawing.Size(13, 18)
        Me.chkSaveSearchSettingsRC.TabIndex = 4
        Me.chkSaveSearchSettingsRC.UseVisualStyleBackColor = True
        '
        'chkSaveSearchSettingsCM
        '
        Me.chkSaveSearchSettingsCM.Location = New System.Drawing.Point(8, 105)
        Me.chkSaveSearchSettingsCM.Name = "chkSaveSearchSettingsCM"
        Me.chkSaveSearchSettingsCM.Size = New System.Drawing.Size(13, 18)
        Me.chkSaveSearchSettingsCM.TabIndex = 3
        Me.chkSaveSearchSettingsCM.UseVisualStyleBackColor = True
        '
        'chkSaveSearchSettingsTC
        '
        Me.chkSaveSearchSettingsTC.Location = New System.Drawing.Point(8, 82)
        Me.chkSaveSearchSettingsTC.Name = "chkSaveSearchSettingsTC"
        Me.chkSaveSearchSettingsTC.Size = New System.Drawing.Size(13, 18)
        Me.chkSaveSearchSettingsTC.TabIndex = 2
        Me.chkSaveSearchSettingsTC.UseVisualStyleBackColor = True
        '
        'chkSaveSearchSettingsPO
        '
        Me.chkSaveSearchSettingsPO.Location = New System.Drawing.Point(8, 36)
        Me.chkSaveSearchSettingsPO.Name = "chkSaveSearchSettingsPO"
        Me.chkSaveSearchSettingsPO.Size = New System.Drawing.Size(13, 18)
        Me.chkSaveSearchSettingsPO.TabIndex = 0
        Me.chkSaveSearchSettingsPO.UseVisualStyleBackColor = True
        '
        'chkSaveSearchSettingsPV
        '
        Me.chkSaveSearchSettingsPV.Location = New System.Drawing.Point(8, 59)
        Me.chkSaveSearchSettingsPV.Name = "chkSaveSearchSettingsPV"
        Me.chkSaveSearchSettingsPV.Size = New System.Drawing.Size(13, 18)
        Me.chkSaveSearchSettingsPV.TabIndex = 1
        Me.chkSaveSearchSettingsPV.UseVisualStyleBackColor = True
        '
        'qlPV
        '
        Me.qlPV.AutoSize = True
        Me.qlPV.BorderColor = System.Drawing.Color.Blue
        Me.qlPV.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlPV.BorderWidth = 1.3!
        Me.qlPV.Location = New System.Drawing.Point(22, 174)
        Me.qlPV.Name = "qlPV"
        Me.qlPV.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlPV.Size = New System.Drawing.Size(96, 13)
        Me.qlPV.TabIndex = 9
        Me.qlPV.Text = "Pay Vouchers (PV)"
        Me.qlPV.WillDrawBorder = True
        '
        'qlTC
        '
        Me.qlTC.AutoSize = True
        Me.qlTC.BorderColor = System.Drawing.Color.Blue
        Me.qlTC.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlTC.BorderWidth = 1.3!
        Me.qlTC.Location = New System.Drawing.Point(22, 197)
        Me.qlTC.Name = "qlTC"
        Me.qlTC.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlTC.Size = New System.Drawing.Size(93, 13)
        Me.qlTC.TabIndex = 10
        Me.qlTC.Text = "Travel Claims (TC)"
        Me.qlTC.WillDrawBorder = True
        '
        'qlCM
        '
        Me.qlCM.AutoSize = True
        Me.qlCM.BorderColor = System.Drawing.Color.Blue
        Me.qlCM.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlCM.BorderWidth = 1.3!
        Me.qlCM.Location = New System.Drawing.Point(22, 220)
        Me.qlCM.Name = "qlCM"
        Me.qlCM.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlCM.Size = New System.Drawing.Size(96, 13)
        Me.qlCM.TabIndex = 11
        Me.qlCM.Text = "Credit Memos (CM)"
        Me.qlCM.WillDrawBorder = True
        '
        'qlRC
        '
        Me.qlRC.AutoSize = True
        Me.qlRC.BorderColor = System.Drawing.Color.Blue
        Me.qlRC.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlRC.BorderWidth = 1.3!
        Me.qlRC.Location = New System.Drawing.Point(22, 243)
        Me.qlRC.Name = "qlRC"
        Me.qlRC.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlRC.Size = New System.Drawing.Size(106, 13)
        Me.qlRC.TabIndex = 12
        Me.qlRC.Text = "Revolving Cash (RC)"
        Me.qlRC.WillDrawBorder = True
        '
        'qlEP
        '
        Me.qlEP.AutoSize = True
        Me.qlEP.BorderColor = System.Drawing.Color.Blue
        Me.qlEP.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlEP.BorderWidth = 1.3!
        Me.qlEP.Location = New System.Drawing.Point(22, 266)
        Me.qlEP.Name = "qlEP"
        Me.qlEP.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlEP.Size = New System.Drawing.Size(104, 13)
        Me.qlEP.TabIndex = 13
        Me.qlEP.Text = "Setup Payables (EP)"
        Me.qlEP.WillDrawBorder = True
        '
        'qlCL
        '
        Me.qlCL.AutoSize = True
        Me.qlCL.BorderColor = System.Drawing.Color.Blue
        Me.qlCL.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlCL.BorderWidth = 1.3!
        Me.qlCL.Location = New System.Drawing.Point(22, 289)
        Me.qlCL.Name = "qlCL"
        Me.qlCL.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlCL.Size = New System.Drawing.Size(121, 13)
        Me.qlCL.TabIndex = 14
        Me.qlCL.Text = "Payables Payments (CL)"
        Me.qlCL.WillDrawBorder = True
        '
        'qlLB
        '
        Me.qlLB.AutoSize = True
        Me.qlLB.BorderColor = System.Drawing.Color.Blue
        Me.qlLB.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlLB.BorderWidth = 1.3!
        Me.qlLB.Location = New System.Drawing.Point(22, 312)
        Me.qlLB.Name = "qlLB"
        Me.qlLB.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlLB.Size = New System.Drawing.Size(71, 13)
        Me.qlLB.TabIndex = 15
        Me.qlLB.Text = "Liabilities (LB)"
        Me.qlLB.WillDrawBorder = True
        '
        'qlHP
        '
        Me.qlHP.AutoSize = True
        Me.qlHP.BorderColor = System.Drawing.Color.Blue
        Me.qlHP.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlHP.BorderWidth = 1.3!
        Me.qlHP.Location = New System.Drawing.Point(22, 335)
        Me.qlHP.Name = "qlHP"
        Me.qlHP.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlHP.Size = New System.Drawing.Size(110, 13)
        Me.qlHP.TabIndex = 16
        Me.qlHP.Text = "Move/Hold Payments"
        Me.qlHP.WillDrawBorder = True
        '
        'qlPO
        '
        Me.qlPO.AutoSize = True
        Me.qlPO.BorderColor = System.Drawing.Color.Blue
        Me.qlPO.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlPO.BorderWidth = 1.3!
        Me.qlPO.Location = New System.Drawing.Point(22, 151)
        Me.qlPO.Name = "qlPO"
        Me.qlPO.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlPO.Size = New System.Drawing.Size(110, 13)
        Me.qlPO.TabIndex = 8
        Me.qlPO.Text = "Purchase Orders (PO)"
        Me.qlPO.WillDrawBorder = True
        '
        'grpAppend
        '
        Me.grpAppend.Controls.Add(Me.chkAppendPV)
        Me.grpAppend.Controls.Add(Me.chkAppendTC)
        Me.grpAppend.Controls.Add(Me.chkAppendCM)
        Me.grpAppend.Controls.Add(Me.chkAppendRC)
        Me.grpAppend.Controls.Add(Me.chkAppendEP)
        Me.grpAppend.Controls.Add(Me.chkAppendCL)
        Me.grpAppend.Controls.Add(Me.chkAppendLB)
        Me.grpAppend.ForeColor = System.Drawing.SystemColors.Control
        Me.grpAppend.Location = New System.Drawing.Point(178, 78)
        Me.grpAppend.Name = "grpAppend"
        Me.grpAppend.Size = New System.Drawing.Size(29, 331)
        Me.grpAppend.TabIndex = 1
        Me.grpAppend.TabStop = False
        '
        'grpSettings
        '
        Me.grpSettings.Controls.Add(Me.chkSaveSearchSettingsAA)
        Me.grpSettings.Controls.Add(Me.chkSaveSearchSettingsAP)
        Me.grpSettings.Controls.Add(Me.chkSaveSearchSettingsHP)
        Me.grpSettings.Controls.Add(Me.chkSaveSearchSettingsLB)
        Me.grpSettings.Controls.Add(Me.chkSaveSearchSettingsPV)
        Me.grpSettings.Controls.Add(Me.chkSaveSearchSettingsPO)
        Me.grpSettings.Controls.Add(Me.chkSaveSearchSettingsTC)
        Me.grpSettings.Controls.Add(Me.chkSaveSearchSettingsCM)
        Me.grpSettings.Controls.Add(Me.chkSaveSearchSettingsRC)
        Me.grpSettings.Controls.Add(Me.chkSaveSearchSettingsEP)
        Me.grpSettings.Controls.Add(Me.chkSaveSearchSettingsCL)
        Me.grpSettings.Location = New System.Drawing.Point(207, 113)
        Me.grpSettings.Name = "grpSettings"
        Me.grpSettings.Size = New System.Drawing.Size(29, 296)
        Me.grpSettings.TabIndex = 3
        Me.grpSettings.TabStop = False
        '
        'chkSaveSearchSettingsAA
        '
        Me.chkSaveSearchSettingsAA.Location = New System.Drawing.Point(8, 266)
        Me.chkSaveSearchSettingsAA.Name = "chkSaveSearchSettingsAA"
        Me.chkSaveSearchSettingsAA.Size = New System.Drawing.Size(13, 18)
        Me.chkSaveSearchSettingsAA.TabIndex = 10
        Me.chkSaveSearchSettingsAA.UseVisualStyleBackColor = True
        '
        'chkSaveSearchSettingsAP
        '
        Me.chkSaveSearchSettingsAP.Location = New System.Drawing.Point(8, 243)
        Me.chkSaveSearchSettingsAP.Name = "chkSaveSearchSettingsAP"
        Me.chkSaveSearchSettingsAP.Size = New System.Drawing.Size(13, 18)
        Me.chkSaveSearchSettingsAP.TabIndex = 9
        Me.chkSaveSearchSettingsAP.UseVisualStyleBackColor = True
        '
        'chkSaveSearchSettingsHP
        '
        Me.chkSaveSearchSettingsHP.Location = New System.Drawing.Point(8, 220)
        Me.chkSaveSearchSettingsHP.Name = "chkSaveSearchSettingsHP"
        Me.chkSaveSearchSettingsHP.Size = New System.Drawing.Size(13, 18)
        Me.chkSaveSearchSettingsHP.TabIndex = 8
        Me.chkSaveSearchSettingsHP.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.qlBar1)
        Me.GroupBox6.Location = New System.Drawing.Point(178, 78)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(264, 35)
        Me.GroupBox6.TabIndex = 0
        Me.GroupBox6.TabStop = False
        '
        'qlBar1
        '
        Me.qlBar1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.qlBar1.BorderColor = System.Drawing.Color.Blue
        Me.qlBar1.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlBar1.BorderWidth = 1.3!
        Me.qlBar1.Location = New System.Drawing.Point(2, 29)
        Me.qlBar1.Name = "qlBar1"
        Me.qlBar1.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlBar1.Size = New System.Drawing.Size(26, 13)
        Me.qlBar1.TabIndex = 1
        Me.qlBar1.WillDrawBorder = True
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.TeltanorLabel15)
        Me.GroupBox7.Location = New System.Drawing.Point(207, 107)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(235, 35)
        Me.GroupBox7.TabIndex = 2
        Me.GroupBox7.TabStop = False
        '
        'TeltanorLabel15
        '
        Me.TeltanorLabel15.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TeltanorLabel15.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel15.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel15.BorderWidth = 1.3!
        Me.TeltanorLabel15.Location = New System.Drawing.Point(1, 29)
        Me.TeltanorLabel15.Name = "TeltanorLabel15"
        Me.TeltanorLabel15.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel15.Size = New System.Drawing.Size(27, 13)
        Me.TeltanorLabel15.TabIndex = 1
        Me.TeltanorLabel15.WillDrawBorder = True
        '
        'TeltanorLabel16
        '
        Me.TeltanorLabel16.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TeltanorLabel16.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel16.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel16.BorderWidth = 1.3!
        Me.TeltanorLabel16.Location = New System.Drawing.Point(213, 119)
        Me.TeltanorLabel16.Name = "TeltanorLabel16"
        Me.TeltanorLabel16.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel16.Size = New System.Drawing.Size(222, 13)
        Me.TeltanorLabel16.TabIndex = 2
        Me.TeltanorLabel16.Text = "&Save Search Settings"
        Me.TeltanorLabel16.WillDrawBorder = True
        '
        'qlAP
        '
        Me.qlAP.AutoSize = True
        Me.qlAP.BorderColor = System.Drawing.Color.Blue
        Me.qlAP.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlAP.BorderWidth = 1.3!
        Me.qlAP.Location = New System.Drawing.Point(22, 358)
        Me.qlAP.Name = "qlAP"
        Me.qlAP.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlAP.Size = New System.Drawing.Size(145, 13)
        Me.qlAP.TabIndex = 17
        Me.qlAP.Text = "Approve Due Date Payments"
        Me.qlAP.WillDrawBorder = True
        '
        'chkReuseBatch
        '
        Me.chkReuseBatch.Location = New System.Drawing.Point(170, 50)
        Me.chkReuseBatch.Name = "chkReuseBatch"
        Me.chkReuseBatch.Size = New System.Drawing.Size(13, 18)
        Me.chkReuseBatch.TabIndex = 4
        Me.chkReuseBatch.UseVisualStyleBackColor = True
        '
        'chkReuseInvoice
        '
        Me.chkReuseInvoice.Location = New System.Drawing.Point(170, 75)
        Me.chkReuseInvoice.Name = "chkReuseInvoice"
        Me.chkReuseInvoice.Size = New System.Drawing.Size(13, 18)
        Me.chkReuseInvoice.TabIndex = 9
        Me.chkReuseInvoice.UseVisualStyleBackColor = True
        '
        'qlReuseBatch
        '
        Me.qlReuseBatch.AutoSize = True
        Me.qlReuseBatch.BorderColor = System.Drawing.Color.Blue
        Me.qlReuseBatch.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlReuseBatch.BorderWidth = 1.3!
        Me.qlReuseBatch.Location = New System.Drawing.Point(6, 52)
        Me.qlReuseBatch.Name = "qlReuseBatch"
        Me.qlReuseBatch.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlReuseBatch.Size = New System.Drawing.Size(45, 13)
        Me.qlReuseBatch.TabIndex = 3
        Me.qlReuseBatch.Text = "Batch #"
        Me.qlReuseBatch.WillDrawBorder = True
        '
        'qlReuseInvoice
        '
        Me.qlReuseInvoice.AutoSize = True
        Me.qlReuseInvoice.BorderColor = System.Drawing.Color.Blue
        Me.qlReuseInvoice.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlReuseInvoice.BorderWidth = 1.3!
        Me.qlReuseInvoice.Location = New System.Drawing.Point(6, 77)
        Me.qlReuseInvoice.Name = "qlReuseInvoice"
        Me.qlReuseInvoice.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlReuseInvoice.Size = New System.Drawing.Size(52, 13)
        Me.qlReuseInvoice.TabIndex = 8
        Me.qlReuseInvoice.Text = "Invoice #"
        Me.qlReuseInvoice.WillDrawBorder = True
        '
        'chkReuseInvoiceDate
        '
        Me.chkReuseInvoiceDate.Location = New System.Drawing.Point(170, 100)
        Me.chkReuseInvoiceDate.Name = "chkReuseInvoiceDate"
        Me.chkReuseInvoiceDate.Size = New System.Drawing.Size(13, 18)
        Me.chkReuseInvoiceDate.TabIndex = 12
        Me.chkReuseInvoiceDate.UseVisualStyleBackColor = True
        '
        'qlReuseInvoiceDate
        '
        Me.qlReuseInvoiceDate.AutoSize = True
        Me.qlReuseInvoiceDate.BorderColor = System.Drawing.Color.Blue
        Me.qlReuseInvoiceDate.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlReuseInvoiceDate.BorderWidth = 1.3!
        Me.qlReuseInvoiceDate.Location = New System.Drawing.Point(6, 102)
        Me.qlReuseInvoiceDate.Name = "qlReuseInvoiceDate"
        Me.qlReuseInvoiceDate.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlReuseInvoiceDate.Size = New System.Drawing.Size(68, 13)
        Me.qlReuseInvoiceDate.TabIndex = 11
        Me.qlReuseInvoiceDate.Text = "Invoice Date"
        Me.qlReuseInvoiceDate.WillDrawBorder = True
        '
        'grpRetainValues
        '
        Me.grpRetainValues.Controls.Add(Me.picInvoiceDateTip)
        Me.grpRetainValues.Controls.Add(Me.TeltanorLabel2)
        Me.grpRetainValues.Controls.Add(Me.qlReuseBatchCurrent)
        Me.grpRetainValues.Controls.Add(Me.qlBatchInfo)
        Me.grpRetainValues.Controls.Add(Me.chkReuseBatch)
        Me.grpRetainValues.Controls.Add(Me.chkReuseInvoice)
        Me.grpRetainValues.Controls.Add(Me.chkReuseInvoiceDate)
        Me.grpRetainValues.Controls.Add(Me.qlReuseBatch)
        Me.grpRetainValues.Controls.Add(Me.qlReuseInvoiceDate)
        Me.grpRetainValues.Controls.Add(Me.qlReuseInvoice)
        Me.grpRetainValues.Controls.Add(Me.qlReuseInvoiceDateCurrent)
        Me.grpRetainValues.Controls.Add(Me.qlReuseInvoiceCurrent)
        Me.grpRetainValues.Controls.Add(Me.TeltanorLabel3)
        Me.grpRetainValues.Controls.Add(Me.qlBatchDescription)
        Me.grpRetainValues.Controls.Add(Me.qchkBatchInfo)
        Me.grpRetainValues.Location = New System.Drawing.Point(16, 415)
        Me.grpRetainValues.Name = "grpRetainValues"
        Me.grpRetainValues.Size = New System.Drawing.Size(454, 129)
        Me.grpRetainValues.TabIndex = 4
        Me.grpRetainValues.TabStop = False
        Me.grpRetainValues.Text = "&Retain Values"
        '
        'picInvoiceDateTip
        '
        Me.picInvoiceDateTip.BackColor = System.Drawing.SystemColors.Control
        Me.picInvoiceDateTip.Location = New System.Drawing.Point(168, 100)
        Me.picInvoiceDateTip.Name = "picInvoiceDateTip"
        Me.picInvoiceDateTip.Size = New System.Drawing.Size(16, 16)
        Me.picInvoiceDateTip.TabIndex = 20
        Me.picInvoiceDateTip.TabStop = False
        Me.ToolTip1.SetToolTip(Me.picInvoiceDateTip, "BCUPDT Program Option Column 1 is set to force new transactions to use the curren" & _
                "t software date")
        Me.picInvoiceDateTip.Visible = False
        '
        'TeltanorLabel2
        '
        Me.TeltanorLabel2.AutoSize = True
        Me.TeltanorLabel2.BackColor = System.Drawing.Color.Transparent
        Me.TeltanorLabel2.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel2.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel2.BorderWidth = 1.3!
        Me.TeltanorLabel2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TeltanorLabel2.Location = New System.Drawing.Point(234, 52)
        Me.TeltanorLabel2.Name = "TeltanorLabel2"
        Me.TeltanorLabel2.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel2.Size = New System.Drawing.Size(10, 13)
        Me.TeltanorLabel2.TabIndex = 6
        Me.TeltanorLabel2.Text = "-"
        Me.TeltanorLabel2.WillDrawBorder = True
        '
        'qlReuseBatchCurrent
        '
        Me.qlReuseBatchCurrent.AutoSize = True
        Me.qlReuseBatchCurrent.BackColor = System.Drawing.Color.Transparent
        Me.qlReuseBatchCurrent.BorderColor = System.Drawing.Color.Blue
        Me.qlReuseBatchCurrent.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlReuseBatchCurrent.BorderWidth = 1.3!
        Me.qlReuseBatchCurrent.ForeColor = System.Drawing.SystemColors.ControlText
        Me.qlReuseBatchCurrent.Location = New System.Drawing.Point(197, 52)
        Me.qlReuseBatchCurrent.Name = "qlReuseBatchCurrent"
        Me.qlReuseBatchCurrent.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlReuseBatchCurrent.Size = New System.Drawing.Size(31, 13)
        Me.qlReuseBatchCurrent.TabIndex = 5
        Me.qlReuseBatchCurrent.Text = "0000"
        Me.qlReuseBatchCurrent.WillDrawBorder = True
        '
        'qlBatchInfo
        '
        Me.qlBatchInfo.BackColor = System.Drawing.Color.Firebrick
        Me.qlBatchInfo.BorderColor = System.Drawing.Color.Blue
        Me.qlBatchInfo.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlBatchInfo.BorderWidth = 1.3!
        Me.qlBatchInfo.ForeColor = System.Drawing.Color.AliceBlue
        Me.qlBatchInfo.Location = New System.Drawing.Point(175, 0)
        Me.qlBatchInfo.Name = "qlBatchInfo"
        Me.qlBatchInfo.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlBatchInfo.Size = New System.Drawing.Size(259, 17)
        Me.qlBatchInfo.TabIndex = 1
        Me.qlBatchInfo.Text = "Batch info ..."
        Me.qlBatchInfo.Visible = False
        Me.qlBatchInfo.WillDrawBorder = True
        '
        'qlReuseInvoiceDateCurrent
        '
        Me.qlReuseInvoiceDateCurrent.AutoSize = True
        Me.qlReuseInvoiceDateCurrent.BorderColor = System.Drawing.Color.Blue
        Me.qlReuseInvoiceDateCurrent.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlReuseInvoiceDateCurrent.BorderWidth = 1.3!
        Me.qlReuseInvoiceDateCurrent.Location = New System.Drawing.Point(197, 102)
        Me.qlReuseInvoiceDateCurrent.Name = "qlReuseInvoiceDateCurrent"
        Me.qlReuseInvoiceDateCurrent.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlReuseInvoiceDateCurrent.Size = New System.Drawing.Size(68, 13)
        Me.qlReuseInvoiceDateCurrent.TabIndex = 13
        Me.qlReuseInvoiceDateCurrent.Text = "Invoice Date"
        Me.qlReuseInvoiceDateCurrent.WillDrawBorder = True
        '
        'qlReuseInvoiceCurrent
        '
        Me.qlReuseInvoiceCurrent.AutoSize = True
        Me.qlReuseInvoiceCurrent.BorderColor = System.Drawing.Color.Blue
        Me.qlReuseInvoiceCurrent.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlReuseInvoiceCurrent.BorderWidth = 1.3!
        Me.qlReuseInvoiceCurrent.Location = New System.Drawing.Point(197, 77)
        Me.qlReuseInvoiceCurrent.Name = "qlReuseInvoiceCurrent"
        Me.qlReuseInvoiceCurrent.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlReuseInvoiceCurrent.Size = New System.Drawing.Size(52, 13)
        Me.qlReuseInvoiceCurrent.TabIndex = 10
        Me.qlReuseInvoiceCurrent.Text = "Invoice #"
        Me.qlReuseInvoiceCurrent.WillDrawBorder = True
        '
        'TeltanorLabel3
        '
        Me.TeltanorLabel3.AutoSize = True
        Me.TeltanorLabel3.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel3.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel3.BorderWidth = 1.3!
        Me.TeltanorLabel3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TeltanorLabel3.Location = New System.Drawing.Point(197, 27)
        Me.TeltanorLabel3.Name = "TeltanorLabel3"
        Me.TeltanorLabel3.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel3.Size = New System.Drawing.Size(90, 13)
        Me.TeltanorLabel3.TabIndex = 2
        Me.TeltanorLabel3.Text = "Last used values:"
        Me.TeltanorLabel3.WillDrawBorder = True
        '
        'qlBatchDescription
        '
        Me.qlBatchDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.qlBatchDescription.BackColor = System.Drawing.Color.Transparent
        Me.qlBatchDescription.BorderColor = System.Drawing.Color.Blue
        Me.qlBatchDescription.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlBatchDescription.BorderWidth = 1.3!
        Me.qlBatchDescription.ForeColor = System.Drawing.SystemColors.ControlText
        Me.qlBatchDescription.Location = New System.Drawing.Point(250, 52)
        Me.qlBatchDescription.Name = "qlBatchDescription"
        Me.qlBatchDescription.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlBatchDescription.Size = New System.Drawing.Size(198, 30)
        Me.qlBatchDescription.TabIndex = 7
        Me.qlBatchDescription.Text = "Description"
        Me.qlBatchDescription.WillDrawBorder = True
        '
        'qchkBatchInfo
        '
        Me.qchkBatchInfo.AutoSize = True
        Me.qchkBatchInfo.BackColor = System.Drawing.Color.Firebrick
        Me.qchkBatchInfo.Editable = True
        Me.qchkBatchInfo.ForeColor = System.Drawing.Color.AliceBlue
        Me.qchkBatchInfo.Location = New System.Drawing.Point(100, 0)
        Me.qchkBatchInfo.Name = "qchkBatchInfo"
        Me.qchkBatchInfo.Size = New System.Drawing.Size(75, 17)
        Me.qchkBatchInfo.TabIndex = 0
        Me.qchkBatchInfo.Text = "Batch Info"
        Me.qchkBatchInfo.UseVisualStyleBackColor = False
        Me.qchkBatchInfo.Visible = False
        '
        'grpMisc
        '
        Me.grpMisc.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.grpMisc.Controls.Add(Me.chkPOAutoSelectSearch)
        Me.grpMisc.Controls.Add(Me.qlPOAutoSelectSearch)
        Me.grpMisc.Controls.Add(Me.chkCLAutoSelectSearch)
        Me.grpMisc.Controls.Add(Me.qlCLAutoSelectSearch)
        Me.grpMisc.Controls.Add(Me.chkCLAutoSelect)
        Me.grpMisc.Controls.Add(Me.qlCLAutoSelect)
        Me.grpMisc.Controls.Add(Me.chkPOAutoSelect)
        Me.grpMisc.Controls.Add(Me.qlPOAutoSelect)
        Me.grpMisc.Controls.Add(Me.chkPVImportVerbose)
        Me.grpMisc.Controls.Add(Me.qlPVImportVerbose)
        Me.grpMisc.Controls.Add(Me.chkPVImportSort)
        Me.grpMisc.Controls.Add(Me.qlPVImportSort)
        Me.grpMisc.Controls.Add(Me.picGridColor)
        Me.grpMisc.Controls.Add(Me.btnGridColor)
        Me.grpMisc.Controls.Add(Me.chkGridColor)
        Me.grpMisc.Controls.Add(Me.qlGridColor)
        Me.grpMisc.Controls.Add(Me.chkAutoLoadEDD542CFIfUserCannotChangeDistrict)
        Me.grpMisc.Controls.Add(Me.qlAutoLoadEDD542CFIfUserCannotChangeDistrict)
        Me.grpMisc.Location = New System.Drawing.Point(478, 220)
        Me.grpMisc.Name = "grpMisc"
        Me.grpMisc.Size = New System.Drawing.Size(430, 257)
        Me.grpMisc.TabIndex = 6
        Me.grpMisc.TabStop = False
        Me.grpMisc.Text = "&Miscellaneous Settings"
        '
        'chkPOAutoSelectSearch
        '
        Me.chkPOAutoSelectSearch.Checked = True
        Me.chkPOAutoSelectSearch.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkPOAutoSelectSearch.Location = New System.Drawing.Point(383, 150)
        Me.chkPOAutoSelectSearch.Name = "chkPOAutoSelectSearch"
        Me.chkPOAutoSelectSearch.Size = New System.Drawing.Size(13, 18)
        Me.chkPOAutoSelectSearch.TabIndex = 12
        Me.chkPOAutoSelectSearch.UseVisualStyleBackColor = True
        '
        'qlPOAutoSelectSearch
        '
        Me.qlPOAutoSelectSearch.AutoSize = True
        Me.qlPOAutoSelectSearch.BorderColor = System.Drawing.Color.Blue
        Me.qlPOAutoSelectSearch.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlPOAutoSelectSearch.BorderWidth = 1.3!
        Me.qlPOAutoSelectSearch.Location = New System.Drawing.Point(12, 150)
        Me.qlPOAutoSelectSearch.Name = "qlPOAutoSelectSearch"
        Me.qlPOAutoSelectSearch.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlPOAutoSelectSearch.Size = New System.Drawing.Size(115, 13)
        Me.qlPOAutoSelectSearch.TabIndex = 11
        Me.qlPOAutoSelectSearch.Text = "Auto-select PO Search"
        Me.qlPOAutoSelectSearch.WillDrawBorder = True
        '
        'chkCLAutoSelectSearch
        '
        Me.chkCLAutoSelectSearch.Checked = True
        Me.chkCLAutoSelectSearch.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCLAutoSelectSearch.Location = New System.Drawing.Point(383, 200)
        Me.chkCLAutoSelectSearch.Name = "chkCLAutoSelectSearch"
        Me.chkCLAutoSelectSearch.Size = New System.Drawing.Size(13, 18)
        Me.chkCLAutoSelectSearch.TabIndex = 16
        Me.chkCLAutoSelectSearch.UseVisualStyleBackColor = True
        '
        'qlCLAutoSelectSearch
        '
        Me.qlCLAutoSelectSearch.AutoSize = True
        Me.qlCLAutoSelectSearch.BorderColor = System.Drawing.Color.Blue
        Me.qlCLAutoSelectSearch.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlCLAutoSelectSearch.BorderWidth = 1.3!
        Me.qlCLAutoSelectSearch.Location = New System.Drawing.Point(12, 200)
        Me.qlCLAutoSelectSearch.Name = "qlCLAutoSelectSearch"
        Me.qlCLAutoSelectSearch.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlCLAutoSelectSearch.Size = New System.Drawing.Size(113, 13)
        Me.qlCLAutoSelectSearch.TabIndex = 15
        Me.qlCLAutoSelectSearch.Text = "Auto-select CL Search"
        Me.qlCLAutoSelectSearch.WillDrawBorder = True
        '
        'chkCLAutoSelect
        '
        Me.chkCLAutoSelect.Checked = True
        Me.chkCLAutoSelect.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCLAutoSelect.Location = New System.Drawing.Point(383, 175)
        Me.chkCLAutoSelect.Name = "chkCLAutoSelect"
        Me.chkCLAutoSelect.Size = New System.Drawing.Size(13, 18)
        Me.chkCLAutoSelect.TabIndex = 14
        Me.chkCLAutoSelect.UseVisualStyleBackColor = True
        '
        'qlCLAutoSelect
        '
        Me.qlCLAutoSelect.AutoSize = True
        Me.qlCLAutoSelect.BorderColor = System.Drawing.Color.Blue
        Me.qlCLAutoSelect.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlCLAutoSelect.BorderWidth = 1.3!
        Me.qlCLAutoSelect.Location = New System.Drawing.Point(12, 175)
        Me.qlCLAutoSelect.Name = "qlCLAutoSelect"
        Me.qlCLAutoSelect.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlCLAutoSelect.Size = New System.Drawing.Size(128, 13)
        Me.qlCLAutoSelect.TabIndex = 13
        Me.qlCLAutoSelect.Text = "Auto-select CL Quick Pay"
        Me.qlCLAutoSelect.WillDrawBorder = True
        '
        'chkPOAutoSelect
        '
        Me.chkPOAutoSelect.Checked = True
        Me.chkPOAutoSelect.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkPOAutoSelect.Location = New System.Drawing.Point(383, 125)
        Me.chkPOAutoSelect.Name = "chkPOAutoSelect"
        Me.chkPOAutoSelect.Size = New System.Drawing.Size(13, 18)
        Me.chkPOAutoSelect.TabIndex = 10
        Me.chkPOAutoSelect.UseVisualStyleBackColor = True
        '
        'qlPOAutoSelect
        '
        Me.qlPOAutoSelect.AutoSize = True
        Me.qlPOAutoSelect.BorderColor = System.Drawing.Color.Blue
        Me.qlPOAutoSelect.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlPOAutoSelect.BorderWidth = 1.3!
        Me.qlPOAutoSelect.Location = New System.Drawing.Point(12, 125)
        Me.qlPOAutoSelect.Name = "qlPOAutoSelect"
        Me.qlPOAutoSelect.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlPOAutoSelect.Size = New System.Drawing.Size(130, 13)
        Me.qlPOAutoSelect.TabIndex = 9
        Me.qlPOAutoSelect.Text = "Auto-select PO Quick Pay"
        Me.qlPOAutoSelect.WillDrawBorder = True
        '
        'chkPVImportVerbose
        '
        Me.chkPVImportVerbose.Checked = True
        Me.chkPVImportVerbose.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkPVImportVerbose.Location = New System.Drawing.Point(383, 100)
        Me.chkPVImportVerbose.Name = "chkPVImportVerbose"
        Me.chkPVImportVerbose.Size = New System.Drawing.Size(13, 18)
        Me.chkPVImportVerbose.TabIndex = 8
        Me.chkPVImportVerbose.UseVisualStyleBackColor = True
        '
        'qlPVImportVerbose
        '
        Me.qlPVImportVerbose.AutoSize = True
        Me.qlPVImportVerbose.BorderColor = System.Drawing.Color.Blue
        Me.qlPVImportVerbose.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlPVImportVerbose.BorderWidth = 1.3!
        Me.qlPVImportVerbose.Location = New System.Drawing.Point(12, 100)
        Me.qlPVImportVerbose.Name = "qlPVImportVerbose"
        Me.qlPVImportVerbose.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlPVImportVerbose.Size = New System.Drawing.Size(245, 13)
        Me.qlPVImportVerbose.TabIndex = 7
        Me.qlPVImportVerbose.Text = "Use verbose messages during Pay Voucher Import"
        Me.qlPVImportVerbose.WillDrawBorder = True
        '
        'chkPVImportSort
        '
        Me.chkPVImportSort.Checked = True
        Me.chkPVImportSort.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkPVImportSort.Location = New System.Drawing.Point(383, 75)
        Me.chkPVImportSort.Name = "chkPVImportSort"
        Me.chkPVImportSort.Size = New System.Drawing.Size(13, 18)
        Me.chkPVImportSort.TabIndex = 6
        Me.chkPVImportSort.UseVisualStyleBackColor = True
        '
        'qlPVImportSort
        '
        Me.qlPVImportSort.AutoSize = True
        Me.qlPVImportSort.BorderColor = System.Drawing.Color.Blue
        Me.qlPVImportSort.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlPVImportSort.BorderWidth = 1.3!
        Me.qlPVImportSort.Location = New System.Drawing.Point(12, 75)
        Me.qlPVImportSort.Name = "qlPVImportSort"
        Me.qlPVImportSort.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlPVImportSort.Size = New System.Drawing.Size(157, 13)
        Me.qlPVImportSort.TabIndex = 5
        Me.qlPVImportSort.Text = "Sort imported Pay Voucher lines"
        Me.qlPVImportSort.WillDrawBorder = True
        '
        'picGridColor
        '
        Me.picGridColor.BackColor = System.Drawing.Color.Black
        Me.picGridColor.Location = New System.Drawing.Point(343, 48)
        Me.picGridColor.Name = "picGridColor"
        Me.picGridColor.Size = New System.Drawing.Size(16, 16)
        Me.picGridColor.TabIndex = 9
        Me.picGridColor.TabStop = False
        '
        'btnGridColor
        '
        Me.btnGridColor.Location = New System.Drawing.Point(250, 46)
        Me.btnGridColor.Name = "btnGridColor"
        Me.btnGridColor.Size = New System.Drawing.Size(91, 20)
        Me.btnGridColor.TabIndex = 3
        Me.btnGridColor.Text = "Choose Color"
        Me.btnGridColor.UseVisualStyleBackColor = True
        '
        'chkGridColor
        '
        Me.chkGridColor.Checked = True
        Me.chkGridColor.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkGridColor.Location = New System.Drawing.Point(383, 50)
        Me.chkGridColor.Name = "chkGridColor"
        Me.chkGridColor.Size = New System.Drawing.Size(13, 18)
        Me.chkGridColor.TabIndex = 4
        Me.chkGridColor.UseVisualStyleBackColor = True
        '
        'qlGridColor
        '
        Me.qlGridColor.AutoSize = True
        Me.qlGridColor.BorderColor = System.Drawing.Color.Blue
        Me.qlGridColor.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlGridColor.BorderWidth = 1.3!
        Me.qlGridColor.Location = New System.Drawing.Point(12, 50)
        Me.qlGridColor.Name = "qlGridColor"
        Me.qlGridColor.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlGridColor.Size = New System.Drawing.Size(194, 13)
        Me.qlGridColor.TabIndex = 2
        Me.qlGridColor.Text = "Use gridlines color to indicate grid focus"
        Me.qlGridColor.WillDrawBorder = True
        '
        'chkAutoLoadEDD542CFIfUserCannotChangeDistrict
        '
        Me.chkAutoLoadEDD542CFIfUserCannotChangeDistrict.Location = New System.Drawing.Point(383, 25)
        Me.chkAutoLoadEDD542CFIfUserCannotChangeDistrict.Name = "chkAutoLoadEDD542CFIfUserCannotChangeDistrict"
        Me.chkAutoLoadEDD542CFIfUserCannotChangeDistrict.Size = New System.Drawing.Size(13, 18)
        Me.chkAutoLoadEDD542CFIfUserCannotChangeDistrict.TabIndex = 1
        Me.chkAutoLoadEDD542CFIfUserCannotChangeDistrict.UseVisualStyleBackColor = True
        '
        'qlAutoLoadEDD542CFIfUserCannotChangeDistrict
        '
        Me.qlAutoLoadEDD542CFIfUserCannotChangeDistrict.AutoSize = True
        Me.qlAutoLoadEDD542CFIfUserCannotChangeDistrict.BorderColor = System.Drawing.Color.Blue
        Me.qlAutoLoadEDD542CFIfUserCannotChangeDistrict.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlAutoLoadEDD542CFIfUserCannotChangeDistrict.BorderWidth = 1.3!
        Me.qlAutoLoadEDD542CFIfUserCannotChangeDistrict.Location = New System.Drawing.Point(12, 25)
        Me.qlAutoLoadEDD542CFIfUserCannotChangeDistrict.Name = "qlAutoLoadEDD542CFIfUserCannotChangeDistrict"
        Me.qlAutoLoadEDD542CFIfUserCannotChangeDistrict.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlAutoLoadEDD542CFIfUserCannotChangeDistrict.Size = New System.Drawing.Size(344, 13)
        Me.qlAutoLoadEDD542CFIfUserCannotChangeDistrict.TabIndex = 0
        Me.qlAutoLoadEDD542CFIfUserCannotChangeDistrict.Text = "Auto-load EDD 542 - District Maintenance if user cannot change district"
        Me.qlAutoLoadEDD542CFIfUserCannotChangeDistrict.WillDrawBorder = True
        '
        'HScrollBar1
        '
        Me.HScrollBar1.LargeChange = 1
        Me.HScrollBar1.Location = New System.Drawing.Point(332, 55)
        Me.HScrollBar1.Minimum = 50
        Me.HScrollBar1.Name = "HScrollBar1"
        Me.HScrollBar1.Size = New System.Drawing.Size(131, 16)
        Me.HScrollBar1.TabIndex = 21
        Me.HScrollBar1.TabStop = True
        Me.ToolTip1.SetToolTip(Me.HScrollBar1, "Opacity")
        Me.HScrollBar1.Value = 100
        Me.HScrollBar1.Visible = False
        '
        'chkPin
        '
        Me.chkPin.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkPin.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.chkPin.Location = New System.Drawing.Point(466, 52)
        Me.chkPin.Name = "chkPin"
        Me.chkPin.Size = New System.Drawing.Size(24, 24)
        Me.chkPin.TabIndex = 22
        Me.ToolTip1.SetToolTip(Me.chkPin, "Keep on top of other windows")
        Me.chkPin.UseVisualStyleBackColor = True
        '
        'picInvoiceDateTipIP
        '
        Me.picInvoiceDateTipIP.BackColor = System.Drawing.SystemColors.Control
        Me.picInvoiceDateTipIP.Location = New System.Drawing.Point(168, 100)
        Me.picInvoiceDateTipIP.Name = "picInvoiceDateTipIP"
        Me.picInvoiceDateTipIP.Size = New System.Drawing.Size(16, 16)
        Me.picInvoiceDateTipIP.TabIndex = 20
        Me.picInvoiceDateTipIP.TabStop = False
        Me.ToolTip1.SetToolTip(Me.picInvoiceDateTipIP, "BCUPDT Program Option Column 1 is set to force new transactions to use the curren" & _
                "t software date")
        Me.picInvoiceDateTipIP.Visible = False
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.btnDefault)
        Me.GroupBox4.Controls.Add(Me.chkMainTreeBold)
        Me.GroupBox4.Controls.Add(Me.treeMain)
        Me.GroupBox4.Controls.Add(Me.Label4)
        Me.GroupBox4.Controls.Add(Me.Label5)
        Me.GroupBox4.Controls.Add(Me.btnMainTreeForeColor)
        Me.GroupBox4.Controls.Add(Me.btnMainTreeBackColor)
        Me.GroupBox4.Location = New System.Drawing.Point(478, 91)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(430, 108)
        Me.GroupBox4.TabIndex = 5
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "&Choose Main Tree Colors"
        '
        'btnDefault
        '
        Me.btnDefault.BackColor = System.Drawing.Color.White
        Me.btnDefault.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDefault.ForeColor = System.Drawing.Color.Black
        Me.btnDefault.Location = New System.Drawing.Point(124, 77)
        Me.btnDefault.Name = "btnDefault"
        Me.btnDefault.Size = New System.Drawing.Size(79, 25)
        Me.btnDefault.TabIndex = 5
        Me.btnDefault.Text = "&Default"
        Me.btnDefault.UseVisualStyleBackColor = False
        '
        'chkMainTreeBold
        '
        Me.chkMainTreeBold.AutoSize = True
        Me.chkMainTreeBold.Location = New System.Drawing.Point(19, 82)
        Me.chkMainTreeBold.Name = "chkMainTreeBold"
        Me.chkMainTreeBold.Size = New System.Drawing.Size(71, 17)
        Me.chkMainTreeBold.TabIndex = 4
        Me.chkMainTreeBold.Text = "Bold Fon&t"
        Me.chkMainTreeBold.UseVisualStyleBackColor = True
        '
        'treeMain
        '
        Me.treeMain.BackColor = System.Drawing.Color.White
        Me.treeMain.ForeColor = System.Drawing.Color.Black
        Me.treeMain.Location = New System.Drawing.Point(230, 13)
        Me.treeMain.Name = "treeMain"
        TreeNode1.Name = "Node1"
        TreeNode1.Text = "Sample Node"
        TreeNode2.Name = "Node0"
        TreeNode2.Text = "Sample Root"
        Me.treeMain.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode2})
        Me.treeMain.Size = New System.Drawing.Size(193, 88)
        Me.treeMain.TabIndex = 6
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(124, 27)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(55, 13)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Font &Color"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(18, 27)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(65, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "&Background"
        '
        'btnMainTreeForeColor
        '
        Me.btnMainTreeForeColor.Location = New System.Drawing.Point(124, 43)
        Me.btnMainTreeForeColor.Name = "btnMainTreeForeColor"
        Me.btnMainTreeForeColor.Size = New System.Drawing.Size(79, 25)
        Me.btnMainTreeForeColor.TabIndex = 3
        Me.btnMainTreeForeColor.Tag = "1"
        Me.btnMainTreeForeColor.UseVisualStyleBackColor = True
        '
        'btnMainTreeBackColor
        '
        Me.btnMainTreeBackColor.Location = New System.Drawing.Point(18, 43)
        Me.btnMainTreeBackColor.Name = "btnMainTreeBackColor"
        Me.btnMainTreeBackColor.Size = New System.Drawing.Size(79, 25)
        Me.btnMainTreeBackColor.TabIndex = 1
        Me.btnMainTreeBackColor.Tag = "1"
        Me.btnMainTreeBackColor.UseVisualStyleBackColor = True
        '
        'qlAA
        '
        Me.qlAA.AutoSize = True
        Me.qlAA.BorderColor = System.Drawing.Color.Blue
        Me.qlAA.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlAA.BorderWidth = 1.3!
        Me.qlAA.Location = New System.Drawing.Point(22, 381)
        Me.qlAA.Name = "qlAA"
        Me.qlAA.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlAA.Size = New System.Drawing.Size(119, 13)
        Me.qlAA.TabIndex = 18
        Me.qlAA.Text = "1099 Maintenance (AA)"
        Me.qlAA.WillDrawBorder = True
        '
        'grpTabbing
        '
        Me.grpTabbing.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.grpTabbing.Controls.Add(Me.btnSetToQCCGlobalTabbingSettings)
        Me.grpTabbing.Controls.Add(Me.chkLocalSetting_AutoTabAtTheEndOfEntryFields)
        Me.grpTabbing.Controls.Add(Me.chkLocalSetting_UseAsteriskToAddNewRow)
        Me.grpTabbing.Controls.Add(Me.chkLocalSetting_UseSlashToTabBackward)
        Me.grpTabbing.Controls.Add(Me.chkLocalSetting_UseEnterKeyToTabForward)
        Me.grpTabbing.Controls.Add(Me.chkLocalSetting_UsePlusShiftPlusToTabForwardBackward)
        Me.grpTabbing.Controls.Add(Me.qlLocalSetting_AutoTabAtTheEndOfEntryFields)
        Me.grpTabbing.Controls.Add(Me.qlLocalSetting_UseAsteriskToAddNewRow)
        Me.grpTabbing.Controls.Add(Me.qlLocalSetting_UseSlashToTabBackward)
        Me.grpTabbing.Controls.Add(Me.qlLocalSetting_UseEnterKeyToTabForward)
        Me.grpTabbing.Controls.Add(Me.qlLocalSetting_UsePlusShiftPlusToTabForwardBackward)
        Me.grpTabbing.Location = New System.Drawing.Point(478, 495)
        Me.grpTabbing.Name = "grpTabbing"
        Me.grpTabbing.Size = New System.Drawing.Size(430, 179)
        Me.grpTabbing.TabIndex = 7
        Me.grpTabbing.TabStop = False
        Me.grpTabbing.Text = "&Numeric Keypad/Auto Tab Settings"
        '
        'btnSetToQCCGlobalTabbingSettings
        '
        Me.btnSetToQCCGlobalTabbingSettings.Location = New System.Drawing.Point(9, 17)
        Me.btnSetToQCCGlobalTabbingSettings.Name = "btnSetToQCCGlobalTabbingSettings"
        Me.btnSetToQCCGlobalTabbingSettings.Size = New System.Drawing.Size(387, 28)
        Me.btnSetToQCCGlobalTabbingSettings.TabIndex = 0
        Me.btnSetToQCCGlobalTabbingSettings.Text = "Set to QCC global settings"
        Me.btnSetToQCCGlobalTabbingSettings.UseVisualStyleBackColor = True
        '
        'chkLocalSetting_AutoTabAtTheEndOfEntryFields
        '
        Me.chkLocalSetting_AutoTabAtTheEndOfEntryFields.Location = New System.Drawing.Point(383, 148)
        Me.chkLocalSetting_AutoTabAtTheEndOfEntryFields.Name = "chkLocalSetting_AutoTabAtTheEndOfEntryFields"
        Me.chkLocalSetting_AutoTabAtTheEndOfEntryFields.Size = New System.Drawing.Size(13, 18)
        Me.chkLocalSetting_AutoTabAtTheEndOfEntryFields.TabIndex = 10
        Me.chkLocalSetting_AutoTabAtTheEndOfEntryFields.UseVisualStyleBackColor = True
        '
        'chkLocalSetting_UseAsteriskToAddNewRow
        '
        Me.chkLocalSetting_UseAsteriskToAddNewRow.Location = New System.Drawing.Point(383, 123)
        Me.chkLocalSetting_UseAsteriskToAddNewRow.Name = "chkLocalSetting_UseAsteriskToAddNewRow"
        Me.chkLocalSetting_UseAsteriskToAddNewRow.Size = New System.Drawing.Size(13, 18)
        Me.chkLocalSetting_UseAsteriskToAddNewRow.TabIndex = 8
        Me.chkLocalSetting_UseAsteriskToAddNewRow.UseVisualStyleBackColor = True
        '
        'chkLocalSetting_UseSlashToTabBackward
        '
        Me.chkLocalSetting_UseSlashToTabBackward.Location = New System.Drawing.Point(383, 98)
        Me.chkLocalSetting_UseSlashToTabBackward.Name = "chkLocalSetting_UseSlashToTabBackward"
        Me.chkLocalSetting_UseSlashToTabBackward.Size = New System.Drawing.Size(13, 18)
        Me.chkLocalSetting_UseSlashToTabBackward.TabIndex = 6
        Me.chkLocalSetting_UseSlashToTabBackward.UseVisualStyleBackColor = True
        '
        'chkLocalSetting_UseEnterKeyToTabForward
        '
        Me.chkLocalSetting_UseEnterKeyToTabForward.Location = New System.Drawing.Point(383, 73)
        Me.chkLocalSetting_UseEnterKeyToTabForward.Name = "chkLocalSetting_UseEnterKeyToTabForward"
        Me.chkLocalSetting_UseEnterKeyToTabForward.Size = New System.Drawing.Size(13, 18)
        Me.chkLocalSetting_UseEnterKeyToTabForward.TabIndex = 4
        Me.chkLocalSetting_UseEnterKeyToTabForward.UseVisualStyleBackColor = True
        '
        'chkLocalSetting_UsePlusShiftPlusToTabForwardBackward
        '
        Me.chkLocalSetting_UsePlusShiftPlusToTabForwardBackward.Location = New System.Drawing.Point(383, 48)
        Me.chkLocalSetting_UsePlusShiftPlusToTabForwardBackward.Name = "chkLocalSetting_UsePlusShiftPlusToTabForwardBackward"
        Me.chkLocalSetting_UsePlusShiftPlusToTabForwardBackward.Size = New System.Drawing.Size(13, 18)
        Me.chkLocalSetting_UsePlusShiftPlusToTabForwardBackward.TabIndex = 2
        Me.chkLocalSetting_UsePlusShiftPlusToTabForwardBackward.UseVisualStyleBackColor = True
        '
        'qlLocalSetting_AutoTabAtTheEndOfEntryFields
        '
        Me.qlLocalSetting_AutoTabAtTheEndOfEntryFields.AutoSize = True
        Me.qlLocalSetting_AutoTabAtTheEndOfEntryFields.BorderColor = System.Drawing.Color.Blue
        Me.qlLocalSetting_AutoTabAtTheEndOfEntryFields.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlLocalSetting_AutoTabAtTheEndOfEntryFields.BorderWidth = 1.3!
        Me.qlLocalSetting_AutoTabAtTheEndOfEntryFields.Location = New System.Drawing.Point(12, 150)
        Me.qlLocalSetting_AutoTabAtTheEndOfEntryFields.Name = "qlLocalSetting_AutoTabAtTheEndOfEntryFields"
        Me.qlLocalSetting_AutoTabAtTheEndOfEntryFields.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlLocalSetting_AutoTabAtTheEndOfEntryFields.Size = New System.Drawing.Size(167, 13)
        Me.qlLocalSetting_AutoTabAtTheEndOfEntryFields.TabIndex = 9
        Me.qlLocalSetting_AutoTabAtTheEndOfEntryFields.Text = "Auto Tab at the end of entry fields"
        Me.qlLocalSetting_AutoTabAtTheEndOfEntryFields.WillDrawBorder = True
        '
        'qlLocalSetting_UseAsteriskToAddNewRow
        '
        Me.qlLocalSetting_UseAsteriskToAddNewRow.AutoSize = True
        Me.qlLocalSetting_UseAsteriskToAddNewRow.BorderColor = System.Drawing.Color.Blue
        Me.qlLocalSetting_UseAsteriskToAddNewRow.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlLocalSetting_UseAsteriskToAddNewRow.BorderWidth = 1.3!
        Me.qlLocalSetting_UseAsteriskToAddNewRow.Location = New System.Drawing.Point(12, 125)
        Me.qlLocalSetting_UseAsteriskToAddNewRow.Name = "qlLocalSetting_UseAsteriskToAddNewRow"
        Me.qlLocalSetting_UseAsteriskToAddNewRow.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlLocalSetting_UseAsteriskToAddNewRow.Size = New System.Drawing.Size(155, 13)
        Me.qlLocalSetting_UseAsteriskToAddNewRow.TabIndex = 7
        Me.qlLocalSetting_UseAsteriskToAddNewRow.Text = "Use * (Asterisk) to add new row"
        Me.qlLocalSetting_UseAsteriskToAddNewRow.WillDrawBorder = True
        '
        'qlLocalSetting_UseSlashToTabBackward
        '
        Me.qlLocalSetting_UseSlashToTabBackward.AutoSize = True
        Me.qlLocalSetting_UseSlashToTabBackward.BorderColor = System.Drawing.Color.Blue
        Me.qlLocalSetting_UseSlashToTabBackward.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlLocalSetting_UseSlashToTabBackward.BorderWidth = 1.3!
        Me.qlLocalSetting_UseSlashToTabBackward.Location = New System.Drawing.Point(12, 100)
        Me.qlLocalSetting_UseSlashToTabBackward.Name = "qlLocalSetting_UseSlashToTabBackward"
        Me.qlLocalSetting_UseSlashToTabBackward.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlLocalSetting_UseSlashToTabBackward.Size = New System.Drawing.Size(147, 13)
        Me.qlLocalSetting_UseSlashToTabBackward.TabIndex = 5
        Me.qlLocalSetting_UseSlashToTabBackward.Text = "Use / (slash) to tab backward"
        Me.qlLocalSetting_UseSlashToTabBackward.WillDrawBorder = True
        '
        'qlLocalSetting_UseEnterKeyToTabForward
        '
        Me.qlLocalSetting_UseEnterKeyToTabForward.AutoSize = True
        Me.qlLocalSetting_UseEnterKeyToTabForward.BorderColor = System.Drawing.Color.Blue
        Me.qlLocalSetting_UseEnterKeyToTabForward.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlLocalSetting_UseEnterKeyToTabForward.BorderWidth = 1.3!
        Me.qlLocalSetting_UseEnterKeyToTabForward.Location = New System.Drawing.Point(12, 75)
        Me.qlLocalSetting_UseEnterKeyToTabForward.Name = "qlLocalSetting_UseEnterKeyToTabForward"
        Me.qlLocalSetting_UseEnterKeyToTabForward.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlLocalSetting_UseEnterKeyToTabForward.Size = New System.Drawing.Size(150, 13)
        Me.qlLocalSetting_UseEnterKeyToTabForward.TabIndex = 3
        Me.qlLocalSetting_UseEnterKeyToTabForward.Text = "Use Enter Key to Tab Forward"
        Me.qlLocalSetting_UseEnterKeyToTabForward.WillDrawBorder = True
        '
        'qlLocalSetting_UsePlusShiftPlusToTabForwardBackward
        '
        Me.qlLocalSetting_UsePlusShiftPlusToTabForwardBackward.AutoSize = True
        Me.qlLocalSetting_UsePlusShiftPlusToTabForwardBackward.BorderColor = System.Drawing.Color.Blue
        Me.qlLocalSetting_UsePlusShiftPlusToTabForwardBackward.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlLocalSetting_UsePlusShiftPlusToTabForwardBackward.BorderWidth = 1.3!
        Me.qlLocalSetting_UsePlusShiftPlusToTabForwardBackward.Location = New System.Drawing.Point(12, 50)
        Me.qlLocalSetting_UsePlusShiftPlusToTabForwardBackward.Name = "qlLocalSetting_UsePlusShiftPlusToTabForwardBackward"
        Me.qlLocalSetting_UsePlusShiftPlusToTabForwardBackward.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlLocalSetting_UsePlusShiftPlusToTabForwardBackward.Size = New System.Drawing.Size(193, 13)
        Me.qlLocalSetting_UsePlusShiftPlusToTabForwardBackward.TabIndex = 1
        Me.qlLocalSetting_UsePlusShiftPlusToTabForwardBackward.Text = "Use +|(Shift +) to tab forward/backward"
        Me.qlLocalSetting_UsePlusShiftPlusToTabForwardBackward.WillDrawBorder = True
        '
        'TeltanorLabel1
        '
        Me.TeltanorLabel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TeltanorLabel1.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel1.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel1.BorderWidth = 1.3!
        Me.TeltanorLabel1.Location = New System.Drawing.Point(183, 91)
        Me.TeltanorLabel1.Name = "TeltanorLabel1"
        Me.TeltanorLabel1.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel1.Size = New System.Drawing.Size(251, 13)
        Me.TeltanorLabel1.TabIndex = 0
        Me.TeltanorLabel1.Text = "&Append Added Record To Search Results"
        Me.TeltanorLabel1.WillDrawBorder = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.qchkInvoicePayment)
        Me.GroupBox1.Controls.Add(Me.TeltanorLabel5)
        Me.GroupBox1.Controls.Add(Me.picInvoiceDateTipIP)
        Me.GroupBox1.Controls.Add(Me.TeltanorLabel4)
        Me.GroupBox1.Controls.Add(Me.qlReuseBatchCurrentIP)
        Me.GroupBox1.Controls.Add(Me.chkReuseBatchIP)
        Me.GroupBox1.Controls.Add(Me.chkReuseInvoiceIP)
        Me.GroupBox1.Controls.Add(Me.chkReuseInvoiceDateIP)
        Me.GroupBox1.Controls.Add(Me.qlReuseBatchIP)
        Me.GroupBox1.Controls.Add(Me.qlReuseInvoiceDateIP)
        Me.GroupBox1.Controls.Add(Me.qlReuseInvoiceIP)
        Me.GroupBox1.Controls.Add(Me.qlReuseInvoiceDateCurrentIP)
        Me.GroupBox1.Controls.Add(Me.qlReuseInvoiceCurrentIP)
        Me.GroupBox1.Controls.Add(Me.TeltanorLabel12)
        Me.GroupBox1.Controls.Add(Me.qlBatchDescriptionIP)
        Me.GroupBox1.Location = New System.Drawing.Point(16, 550)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(454, 124)
        Me.GroupBox1.TabIndex = 23
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "&Retain Values: Invoice Payments"
        '
        'qchkInvoicePayment
        '
        Me.qchkInvoicePayment.Location = New System.Drawing.Point(170, 14)
        Me.qchkInvoicePayment.Name = "qchkInvoicePayment"
        Me.qchkInvoicePayment.Size = New System.Drawing.Size(13, 18)
        Me.qchkInvoicePayment.TabIndex = 22
        Me.qchkInvoicePayment.UseVisualStyleBackColor = True
        '
        'TeltanorLabel5
        '
        Me.TeltanorLabel5.AutoSize = True
        Me.TeltanorLabel5.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel5.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel5.BorderWidth = 1.3!
        Me.TeltanorLabel5.Location = New System.Drawing.Point(6, 16)
        Me.TeltanorLabel5.Name = "TeltanorLabel5"
        Me.TeltanorLabel5.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel5.Size = New System.Drawing.Size(142, 13)
        Me.TeltanorLabel5.TabIndex = 21
        Me.TeltanorLabel5.Text = "Enable for Invoice Payments"
        Me.TeltanorLabel5.WillDrawBorder = True
        '
        'TeltanorLabel4
        '
        Me.TeltanorLabel4.AutoSize = True
        Me.TeltanorLabel4.BackColor = System.Drawing.Color.Transparent
        Me.TeltanorLabel4.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel4.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel4.BorderWidth = 1.3!
        Me.TeltanorLabel4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TeltanorLabel4.Location = New System.Drawing.Point(234, 52)
        Me.TeltanorLabel4.Name = "TeltanorLabel4"
        Me.TeltanorLabel4.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel4.Size = New System.Drawing.Size(10, 13)
        Me.TeltanorLabel4.TabIndex = 6
        Me.TeltanorLabel4.Text = "-"
        Me.TeltanorLabel4.WillDrawBorder = True
        '
        'qlReuseBatchCurrentIP
        '
        Me.qlReuseBatchCurrentIP.AutoSize = True
        Me.qlReuseBatchCurrentIP.BackColor = System.Drawing.Color.Transparent
        Me.qlReuseBatchCurrentIP.BorderColor = System.Drawing.Color.Blue
        Me.qlReuseBatchCurrentIP.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlReuseBatchCurrentIP.BorderWidth = 1.3!
        Me.qlReuseBatchCurrentIP.ForeColor = System.Drawing.SystemColors.ControlText
        Me.qlReuseBatchCurrentIP.Location = New System.Drawing.Point(197, 52)
        Me.qlReuseBatchCurrentIP.Name = "qlReuseBatchCurrentIP"
        Me.qlReuseBatchCurrentIP.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlReuseBatchCurrentIP.Size = New System.Drawing.Size(31, 13)
        Me.qlReuseBatchCurrentIP.TabIndex = 5
        Me.qlReuseBatchCurrentIP.Text = "0000"
        Me.qlReuseBatchCurrentIP.WillDrawBorder = True
        '
        'chkReuseBatchIP
        '
        Me.chkReuseBatchIP.Location = New System.Drawing.Point(170, 50)
        Me.chkReuseBatchIP.Name = "chkReuseBatchIP"
        Me.chkReuseBatchIP.Size = New System.Drawing.Size(13, 18)
        Me.chkReuseBatchIP.TabIndex = 4
        Me.chkReuseBatchIP.UseVisualStyleBackColor = True
        '
        'chkReuseInvoiceIP
        '
        Me.chkReuseInvoiceIP.Location = New System.Drawing.Point(170, 75)
        Me.chkReuseInvoiceIP.Name = "chkReuseInvoiceIP"
        Me.chkReuseInvoiceIP.Size = New System.Drawing.Size(13, 18)
        Me.chkReuseInvoiceIP.TabIndex = 9
        Me.chkReuseInvoiceIP.UseVisualStyleBackColor = True
        '
        'chkReuseInvoiceDateIP
        '
        Me.chkReuseInvoiceDateIP.Location = New System.Drawing.Point(170, 100)
        Me.chkReuseInvoiceDateIP.Name = "chkReuseInvoiceDateIP"
        Me.chkReuseInvoiceDateIP.Size = New System.Drawing.Size(13, 18)
        Me.chkReuseInvoiceDateIP.TabIndex = 12
        Me.chkReuseInvoiceDateIP.UseVisualStyleBackColor = True
        '
        'qlReuseBatchIP
        '
        Me.qlReuseBatchIP.AutoSize = True
        Me.qlReuseBatchIP.BorderColor = System.Drawing.Color.Blue
        Me.qlReuseBatchIP.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlReuseBatchIP.BorderWidth = 1.3!
        Me.qlReuseBatchIP.Location = New System.Drawing.Point(6, 52)
        Me.qlReuseBatchIP.Name = "qlReuseBatchIP"
        Me.qlReuseBatchIP.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlReuseBatchIP.Size = New System.Drawing.Size(45, 13)
        Me.qlReuseBatchIP.TabIndex = 3
        Me.qlReuseBatchIP.Text = "Batch #"
        Me.qlReuseBatchIP.WillDrawBorder = True
        '
        'qlReuseInvoiceDateIP
        '
        Me.qlReuseInvoiceDateIP.AutoSize = True
        Me.qlReuseInvoiceDateIP.BorderColor = System.Drawing.Color.Blue
        Me.qlReuseInvoiceDateIP.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlReuseInvoiceDateIP.BorderWidth = 1.3!
        Me.qlReuseInvoiceDateIP.Location = New System.Drawing.Point(6, 102)
        Me.qlReuseInvoiceDateIP.Name = "qlReuseInvoiceDateIP"
        Me.qlReuseInvoiceDateIP.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlReuseInvoiceDateIP.Size = New System.Drawing.Size(68, 13)
        Me.qlReuseInvoiceDateIP.TabIndex = 11
        Me.qlReuseInvoiceDateIP.Text = "Invoice Date"
        Me.qlReuseInvoiceDateIP.WillDrawBorder = True
        '
        'qlReuseInvoiceIP
        '
        Me.qlReuseInvoiceIP.AutoSize = True
        Me.qlReuseInvoiceIP.BorderColor = System.Drawing.Color.Blue
        Me.qlReuseInvoiceIP.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlReuseInvoiceIP.BorderWidth = 1.3!
        Me.qlReuseInvoiceIP.Location = New System.Drawing.Point(6, 77)
        Me.qlReuseInvoiceIP.Name = "qlReuseInvoiceIP"
        Me.qlReuseInvoiceIP.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlReuseInvoiceIP.Size = New System.Drawing.Size(52, 13)
        Me.qlReuseInvoiceIP.TabIndex = 8
        Me.qlReuseInvoiceIP.Text = "Invoice #"
        Me.qlReuseInvoiceIP.WillDrawBorder = True
        '
        'qlReuseInvoiceDateCurrentIP
        '
        Me.qlReuseInvoiceDateCurrentIP.AutoSize = True
        Me.qlReuseInvoiceDateCurrentIP.BorderColor = System.Drawing.Color.Blue
        Me.qlReuseInvoiceDateCurrentIP.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlReuseInvoiceDateCurrentIP.BorderWidth = 1.3!
        Me.qlReuseInvoiceDateCurrentIP.Location = New System.Drawing.Point(197, 102)
        Me.qlReuseInvoiceDateCurrentIP.Name = "qlReuseInvoiceDateCurrentIP"
        Me.qlReuseInvoiceDateCurrentIP.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlReuseInvoiceDateCurrentIP.Size = New System.Drawing.Size(68, 13)
        Me.qlReuseInvoiceDateCurrentIP.TabIndex = 13
        Me.qlReuseInvoiceDateCurrentIP.Text = "Invoice Date"
        Me.qlReuseInvoiceDateCurrentIP.WillDrawBorder = True
        '
        'qlReuseInvoiceCurrentIP
        '
        Me.qlReuseInvoiceCurrentIP.AutoSize = True
        Me.qlReuseInvoiceCurrentIP.BorderColor = System.Drawing.Color.Blue
        Me.qlReuseInvoiceCurrentIP.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlReuseInvoiceCurrentIP.BorderWidth = 1.3!
        Me.qlReuseInvoiceCurrentIP.Location = New System.Drawing.Point(197, 77)
        Me.qlReuseInvoiceCurrentIP.Name = "qlReuseInvoiceCurrentIP"
        Me.qlReuseInvoiceCurrentIP.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlReuseInvoiceCurrentIP.Size = New System.Drawing.Size(52, 13)
        Me.qlReuseInvoiceCurrentIP.TabIndex = 10
        Me.qlReuseInvoiceCurrentIP.Text = "Invoice #"
        Me.qlReuseInvoiceCurrentIP.WillDrawBorder = True
        '
        'TeltanorLabel12
        '
        Me.TeltanorLabel12.AutoSize = True
        Me.TeltanorLabel12.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel12.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel12.BorderWidth = 1.3!
        Me.TeltanorLabel12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TeltanorLabel12.Location = New System.Drawing.Point(197, 27)
        Me.TeltanorLabel12.Name = "TeltanorLabel12"
        Me.TeltanorLabel12.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel12.Size = New System.Drawing.Size(90, 13)
        Me.TeltanorLabel12.TabIndex = 2
        Me.TeltanorLabel12.Text = "Last used values:"
        Me.TeltanorLabel12.WillDrawBorder = True
        '
        'qlBatchDescriptionIP
        '
        Me.qlBatchDescriptionIP.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.qlBatchDescriptionIP.BackColor = System.Drawing.Color.Transparent
        Me.qlBatchDescriptionIP.BorderColor = System.Drawing.Color.Blue
        Me.qlBatchDescriptionIP.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlBatchDescriptionIP.BorderWidth = 1.3!
        Me.qlBatchDescriptionIP.ForeColor = System.Drawing.SystemColors.ControlText
        Me.qlBatchDescriptionIP.Location = New System.Drawing.Point(250, 52)
        Me.qlBatchDescriptionIP.Name = "qlBatchDescriptionIP"
        Me.qlBatchDescriptionIP.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlBatchDescriptionIP.Size = New System.Drawing.Size(198, 30)
        Me.qlBatchDescriptionIP.TabIndex = 7
        Me.qlBatchDescriptionIP.Text = "Description"
        Me.qlBatchDescriptionIP.WillDrawBorder = True
        '
        'frmPreferences
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(919, 683)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.TeltanorLabel16)
        Me.Controls.Add(Me.TeltanorLabel1)
        Me.Controls.Add(Me.grpTabbing)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.HScrollBar1)
        Me.Controls.Add(Me.chkPin)
        Me.Controls.Add(Me.grpMisc)
        Me.Controls.Add(Me.grpRetainValues)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.GroupBox7)
        Me.Controls.Add(Me.qlPO)
        Me.Controls.Add(Me.qlAA)
        Me.Controls.Add(Me.qlAP)
        Me.Controls.Add(Me.qlHP)
        Me.Controls.Add(Me.qlLB)
        Me.Controls.Add(Me.qlCL)
        Me.Controls.Add(Me.qlEP)
        Me.Controls.Add(Me.qlRC)
        Me.Controls.Add(Me.qlCM)
        Me.Controls.Add(Me.qlTC)
        Me.Controls.Add(Me.qlPV)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.grpSettings)
        Me.Controls.Add(Me.grpAppend)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(929, 587)
        Me.Name = "frmPreferences"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "Preferences"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.grpAppend.ResumeLayout(False)
        Me.grpSettings.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.grpRetainValues.ResumeLayout(False)
        Me.grpRetainValues.PerformLayout()
        CType(Me.picInvoiceDateTip, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpMisc.ResumeLayout(False)
        Me.grpMisc.PerformLayout()
        CType(Me.picGridColor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picInvoiceDateTipIP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.grpTabbing.ResumeLayout(False)
        Me.grpTabbing.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
