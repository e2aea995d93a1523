Partial Class frmLBInfo
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLBInfo))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExitMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveAndReturnMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveAndStayMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DeleteRecordMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ChangeMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.InspectMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.PrintScreenMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuOptions_GridOutput = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuOptions_Instaprint = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.FirstRecordMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PreviousRecordMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.NextRecordMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.LastRecordMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.tsPVInfo = New System.Windows.Forms.ToolStrip
        Me.tsbSaveandReturn = New System.Windows.Forms.ToolStripButton
        Me.tsbSaveandStay = New System.Windows.Forms.ToolStripButton
        Me.tsbDelete = New System.Windows.Forms.ToolStripButton
        Me.tsbChange = New System.Windows.Forms.ToolStripButton
        Me.tsbInspect = New System.Windows.Forms.ToolStripButton
        Me.tsSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.tsbPrintScreen = New System.Windows.Forms.ToolStripButton
        Me.tsbGridOutput = New System.Windows.Forms.ToolStripButton
        Me.tsbInstaprint = New System.Windows.Forms.ToolStripButton
        Me.tsSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbFirst = New System.Windows.Forms.ToolStripButton
        Me.tsbPrevious = New System.Windows.Forms.ToolStripButton
        Me.tsbNext = New System.Windows.Forms.ToolStripButton
        Me.tsbLast = New System.Windows.Forms.ToolStripButton
        Me.tsbStopVendorLookup = New System.Windows.Forms.ToolStripButton
        Me.tsbStopAccountLookup = New System.Windows.Forms.ToolStripButton
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.qtbFY = New TELTANORSystem.GUI.Controls.TELTANORTextBox
        Me.TeltanorLabel6 = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.UcBatchInfoLabel1 = New CybeLia.ucBatchInfoLabel
        Me.qcbBatchNumber = New TELTANORSystem.GUI.Controls.TELTANORComboBox
        Me.lblAuditInfo = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.qdpPaymentDue = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
        Me.UcVendorDisplay1 = New CybeLia.ucVendorDisplay
        Me.inpMain = New TELTANORSystem.TELTANORInstaPrint
        Me.lblBatchEnvironment = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.qacAccount = New TELTANORSystem.GUI.Controls.TELTANORAccountClass
        Me.qcbBatchRefresh = New TELTANORSystem.GUI.Controls.TELTANORCommandButton
        Me.qcbWarrantNo = New TELTANORSystem.GUI.Controls.TELTANORComboBox
        Me.qtbBatchNumber = New TELTANORSystem.GUI.Controls.TELTANORTextBox
        Me.TeltanorLabel2 = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.qtbDiscount = New TELTANORSystem.GUI.Controls.TELTANORTextBox
        Me.qtbPayvoucher = New TELTANORSystem.GUI.Controls.TELTANORTextBox
        Me.TeltanorLabel1 = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.qtbDescription = New TELTANORSystem.GUI.Controls.TELTANORTextBox
        Me.TeltanorLabel8 = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.TeltanorLabel4 = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.TeltanorLabel3 = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.Label2 = New System.Windows.Forms.Label
        Me.qlPaymentDue = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.qdpInvoiceDate = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
        Me.tsGrid = New System.Windows.Forms.ToolStrip
        Me.tsbDeleteRow = New System.Windows.Forms.ToolStripButton
        Me.tslPseudoMode = New System.Windows.Forms.ToolStripLabel
        Me.qgLB = New TELTANORSystem.GUI.Controls.TELTANORGridNET
        Me.colAcctLookup = New System.Windows.Forms.DataGridViewButtonColumn
        Me.colAcctNumber = New TELTANORSystem.GUI.Controls.TELTANORAccountClassColumn
        Me.colPayment = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colDescription = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colUseTax = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.colUseTaxAmt = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.col1099 = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.colDiscount = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.colNetPayment = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colOverdrawnAmt = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colRemainBal = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colFundStatus = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuDefaultColumnOrder = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuDefaultColumnWidths = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuAutoSizeColumns = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuAutoSizeRows = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuAutoSizeColumn = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuAutoSizeSelectedRow = New System.Windows.Forms.ToolStripMenuItem
        Me.ccPVLines = New TELTANORSystem.GUI.Controls.TELTANORControlContainer
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker
        Me.BackgroundWorker2 = New System.ComponentModel.BackgroundWorker
        Me._PVDetailBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.tmrGridAcctFocus = New System.Windows.Forms.Timer(Me.components)
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.tsslTaxIDTitle = New System.Windows.Forms.ToolStripStatusLabel
        Me.tsslTaxID = New System.Windows.Forms.ToolStripStatusLabel
        Me.tsslDatePaidTitle = New System.Windows.Forms.ToolStripStatusLabel
        Me.tsslDatePaid = New System.Windows.Forms.ToolStripStatusLabel
        Me.tsslHoldFlag = New System.Windows.Forms.ToolStripStatusLabel
        Me.tsslWarrantNoTitle = New System.Windows.Forms.ToolStripStatusLabel
        Me.tsslWarrantNo = New System.Windows.Forms.ToolStripStatusLabel
        Me.ContextMenuStrip_MessagePanel = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmsMessagePanel_Copy = New System.Windows.Forms.ToolStripMenuItem
        Me.cmsMessagePanel_Clear = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbAttachments = New System.Windows.Forms.ToolStripButton
        Me.tsmAttachments = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuStrip1.SuspendLayout()
        Me.tsPVInfo.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.tsGrid.SuspendLayout()
        CType(Me.qgLB, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me._PVDetailBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        Me.ContextMenuStrip_MessagePanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.OptionsToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(935, 24)
        Me.MenuStrip1.TabIndex = 37
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExitMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem.Text = "File"
        '
        'ExitMenuItem
        '
        Me.ExitMenuItem.Name = "ExitMenuItem"
        Me.ExitMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F12
        Me.ExitMenuItem.Size = New System.Drawing.Size(117, 22)
        Me.ExitMenuItem.Text = "Exit"
        '
        'OptionsToolStripMenuItem
        '
        Me.OptionsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SaveAndReturnMenuItem, Me.SaveAndStayMenuItem, Me.DeleteRecordMenuItem, Me.ChangeMenuItem, Me.InspectMenuItem, Me.ToolStripSeparator1, Me.PrintScreenMenuItem, Me.mnuOptions_GridOutput, Me.mnuOptions_Instaprint, Me.ToolStripSeparator2, Me.FirstRecordMenuItem, Me.PreviousRecordMenuItem, Me.NextRecordMenuItem, Me.LastRecordMenuItem, Me.tsmAttachments})
        Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
        Me.OptionsToolStripMenuItem.Size = New System.Drawing.Size(61, 20)
        Me.OptionsToolStripMenuItem.Text = "Options"
        '
        'SaveAndReturnMenuItem
        '
        Me.SaveAndReturnMenuItem.Name = "SaveAndReturnMenuItem"
        Me.SaveAndReturnMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F2
        Me.SaveAndReturnMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.SaveAndReturnMenuItem.Text = "Save and Return"
        '
        'SaveAndStayMenuItem
        '
        Me.SaveAndStayMenuItem.Name = "SaveAndStayMenuItem"
        Me.SaveAndStayMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F9
        Me.SaveAndStayMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.SaveAndStayMenuItem.Text = "Save and Stay"
        '
        'DeleteRecordMenuItem
        '
        Me.DeleteRecordMenuItem.Name = "DeleteRecordMenuItem"
        Me.DeleteRecordMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F8), System.Windows.Forms.Keys)
        Me.DeleteRecordMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.DeleteRecordMenuItem.Text = "Delete"
        '
        'ChangeMenuItem
        '
        Me.ChangeMenuItem.Name = "ChangeMenuItem"
        Me.ChangeMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F9), System.Windows.Forms.Keys)
        Me.ChangeMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.ChangeMenuItem.Text = "Change"
        '
        'InspectMenuItem
        '
        Me.InspectMenuItem.Name = "InspectMenuItem"
        Me.InspectMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F5), System.Windows.Forms.Keys)
        Me.InspectMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.InspectMenuItem.Text = "Inspect"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(191, 6)
        '
        'PrintScreenMenuItem
        '
        Me.PrintScreenMenuItem.Name = "PrintScreenMenuItem"
        Me.PrintScreenMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F11
        Me.PrintScreenMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.PrintScreenMenuItem.Text = "Print Screen"
        '
        'mnuOptions_GridOutput
        '
        Me.mnuOptions_GridOutput.Name = "mnuOptions_GridOutput"
        Me.mnuOptions_GridOutput.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F11), System.Windows.Forms.Keys)
        Me.mnuOptions_GridOutput.Size = New System.Drawing.Size(194, 22)
        Me.mnuOptions_GridOutput.Text = "Grid Output"
        '
        'mnuOptions_Instaprint
        '
        Me.mnuOptions_Instaprint.Name = "mnuOptions_Instaprint"
        Me.mnuOptions_Instaprint.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F11), System.Windows.Forms.Keys)
        Me.mnuOptions_Instaprint.Size = New System.Drawing.Size(194, 22)
        Me.mnuOptions_Instaprint.Text = "Instaprint"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(191, 6)
        '
        'FirstRecordMenuItem
        '
        Me.FirstRecordMenuItem.Name = "FirstRecordMenuItem"
        Me.FirstRecordMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F5), System.Windows.Forms.Keys)
        Me.FirstRecordMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.FirstRecordMenuItem.Text = "First Record"
        '
        'PreviousRecordMenuItem
        '
        Me.PreviousRecordMenuItem.Name = "PreviousRecordMenuItem"
        Me.PreviousRecordMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.PreviousRecordMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.PreviousRecordMenuItem.Text = "Previous Record"
        '
        'NextRecordMenuItem
        '
        Me.NextRecordMenuItem.Name = "NextRecordMenuItem"
        Me.NextRecordMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F6
        Me.NextRecordMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.NextRecordMenuItem.Text = "Next Record"
        '
        'LastRecordMenuItem
        '
        Me.LastRecordMenuItem.Name = "LastRecordMenuItem"
        Me.LastRecordMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F6), System.Windows.Forms.Keys)
        Me.LastRecordMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.LastRecordMenuItem.Text = "Last Record"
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
        Me.tsPVInfo.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbSaveandReturn, Me.tsbSaveandStay, Me.tsbDelete, Me.tsbChange, Me.tsbInspect, Me.tsSeparator, Me.tsbPrintScreen, Me.tsbGridOutput, Me.tsbInstaprint, Me.tsSeparator1, Me.tsbFirst, Me.tsbPrevious, Me.tsbNext, Me.tsbLast, Me.ToolStripSeparator8, Me.tsbStopVendorLookup, Me.tsbStopAccountLookup, Me.ToolStripSeparator3, Me.tsbAttachments})
        Me.tsPVInfo.Location = New System.Drawing.Point(0, 24)
        Me.tsPVInfo.Name = "tsPVInfo"
        Me.tsPVInfo.Size = New System.Drawing.Size(935, 31)
        Me.tsPVInfo.TabIndex = 38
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
        'tsbDelete
        '
        Me.tsbDelete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbDelete.Image = CType(resources.GetObject("tsbDelete.Image"), System.Drawing.Image)
        Me.tsbDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDelete.Name = "tsbDelete"
        Me.tsbDelete.Size = New System.Drawing.Size(28, 28)
        Me.tsbDelete.Text = "Delete"
        '
        'tsbChange
        '
        Me.tsbChange.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbChange.Image = CType(resources.GetObject("tsbChange.Image"), System.Drawing.Image)
        Me.tsbChange.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbChange.Name = "tsbChange"
        Me.tsbChange.Size = New System.Drawing.Size(28, 28)
        Me.tsbChange.Text = "Change"
        Me.tsbChange.ToolTipText = "Change Mode"
        '
        'tsbInspect
        '
        Me.tsbInspect.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbInspect.Image = CType(resources.GetObject("tsbInspect.Image"), System.Drawing.Image)
        Me.tsbInspect.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbInspect.Name = "tsbInspect"
        Me.tsbInspect.Size = New System.Drawing.Size(28, 28)
        Me.tsbInspect.Text = "Inspect"
        Me.tsbInspect.ToolTipText = "Inspect Mode"
        '
        'tsSeparator
        '
        Me.tsSeparator.Name = "tsSeparator"
        Me.tsSeparator.Size = New System.Drawing.Size(6, 31)
        '
        'tsbPrintScreen
        '
        Me.tsbPrintScreen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPrintScreen.Image = CType(resources.GetObject("tsbPrintScreen.Image"), System.Drawing.Image)
        Me.tsbPrintScreen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPrintScreen.Name = "tsbPrintScreen"
        Me.tsbPrintScreen.Size = New System.Drawing.Size(28, 28)
        Me.tsbPrintScreen.Text = "Printscreen"
        Me.tsbPrintScreen.ToolTipText = "Print Screen"
        '
        'tsbGridOutput
        '
        Me.tsbGridOutput.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbGridOutput.Image = CType(resources.GetObject("tsbGridOutput.Image"), System.Drawing.Image)
        Me.tsbGridOutput.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbGridOutput.Name = "tsbGridOutput"
        Me.tsbGridOutput.Size = New System.Drawing.Size(28, 28)
        Me.tsbGridOutput.Text = "GridOutput"
        Me.tsbGridOutput.ToolTipText = "Grid Output"
        '
        'tsbInstaprint
        '
        Me.tsbInstaprint.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbInstaprint.Image = CType(resources.GetObject("tsbInstaprint.Image"), System.Drawing.Image)
        Me.tsbInstaprint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbInstaprint.Name = "tsbInstaprint"
        Me.tsbInstaprint.Size = New System.Drawing.Size(28, 28)
        Me.tsbInstaprint.Text = "Instaprint"
        '
        'tsSeparator1
        '
        Me.tsSeparator1.Name = "tsSeparator1"
        Me.tsSeparator1.Size = New System.Drawing.Size(6, 31)
        '
        'tsbFirst
        '
        Me.tsbFirst.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbFirst.Image = CType(resources.GetObject("tsbFirst.Image"), System.Drawing.Image)
        Me.tsbFirst.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbFirst.Name = "tsbFirst"
        Me.tsbFirst.Size = New System.Drawing.Size(28, 28)
        Me.tsbFirst.Text = "First"
        '
        'tsbPrevious
        '
        Me.tsbPrevious.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPrevious.Image = CType(resources.GetObject("tsbPrevious.Image"), System.Drawing.Image)
        Me.tsbPrevious.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPrevious.Name = "tsbPrevious"
        Me.tsbPrevious.Size = New System.Drawing.Size(28, 28)
        Me.tsbPrevious.Text = "Previous"
        '
        'tsbNext
        '
        Me.tsbNext.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbNext.Image = CType(resources.GetObject("tsbNext.Image"), System.Drawing.Image)
        Me.tsbNext.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbNext.Name = "tsbNext"
        Me.tsbNext.Size = New System.Drawing.Size(28, 28)
        Me.tsbNext.Text = "Next"
        '
        'tsbLast
        '
        Me.tsbLast.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbLast.Image = CType(resources.GetObject("tsbLast.Image"), System.Drawing.Image)
        Me.tsbLast.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbLast.Name = "tsbLast"
        Me.tsbLast.Size = New System.Drawing.Size(28, 28)
        Me.tsbLast.Text = "Last"
        '
        'tsbStopVendorLookup
        '
        Me.tsbStopVendorLookup.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tsbStopVendorLookup.Image = CType(resources.GetObject("tsbStopVendorLookup.Image"), System.Drawing.Image)
        Me.tsbStopVendorLookup.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbStopVendorLookup.Name = "tsbStopVendorLookup"
        Me.tsbStopVendorLookup.Size = New System.Drawing.Size(142, 28)
        Me.tsbStopVendorLookup.Text = "Stop Vendor Lookup"
        Me.tsbStopVendorLookup.ToolTipText = "Stop Lookup"
        Me.tsbStopVendorLookup.Visible = False
        '
        'tsbStopAccountLookup
        '
        Me.tsbStopAccountLookup.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tsbStopAccountLookup.Image = CType(resources.GetObject("tsbStopAccountLookup.Image"), System.Drawing.Image)
        Me.tsbStopAccountLookup.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbStopAccountLookup.Name = "tsbStopAccountLookup"
        Me.tsbStopAccountLookup.Size = New System.Drawing.Size(150, 28)
        Me.tsbStopAccountLookup.Text = "Stop Account Lookup"
        Me.tsbStopAccountLookup.ToolTipText = "Stop Lookup"
        Me.tsbStopAccountLookup.Visible = False
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.IsSplitterFixed = True
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 102)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.SplitContainer1.Panel1.Controls.Add(Me.qtbFY)
        Me.SplitContainer1.Panel1.Controls.Add(Me.TeltanorLabel6)
        Me.SplitContainer1.Panel1.Controls.Add(Me.UcBatchInfoLabel1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.qcbBatchNumber)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblAuditInfo)
        Me.SplitContainer1.Panel1.Controls.Add(Me.qdpPaymentDue)
        Me.SplitContainer1.Panel1.Controls.Add(Me.UcVendorDisplay1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.inpMain)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblBatchEnvironment)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Panel1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.qcbBatchRefresh)
        Me.SplitContainer1.Panel1.Controls.Add(Me.qcbWarrantNo)
        Me.SplitContainer1.Panel1.Controls.Add(Me.qtbBatchNumber)
        Me.SplitContainer1.Panel1.Controls.Add(Me.TeltanorLabel2)
        Me.SplitContainer1.Panel1.Controls.Add(Me.qtbDiscount)
        Me.SplitContainer1.Panel1.Controls.Add(Me.qtbPayvoucher)
        Me.SplitContainer1.Panel1.Controls.Add(Me.TeltanorLabel1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.qtbDescription)
        Me.SplitContainer1.Panel1.Controls.Add(Me.TeltanorLabel8)
        Me.SplitContainer1.Panel1.Controls.Add(Me.TeltanorLabel4)
        Me.SplitContainer1.Panel1.Controls.Add(Me.TeltanorLabel3)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label2)
        Me.SplitContainer1.Panel1.Controls.Add(Me.qlPaymentDue)
        Me.SplitContainer1.Panel1.Controls.Add(Me.qdpInvoiceDate)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.tsGrid)
        Me.SplitContainer1.Panel2.Controls.Add(Me.qgLB)
        Me.SplitContainer1.Panel2.Controls.Add(Me.ccPVLines)
        Me.SplitContainer1.Size = New System.Drawing.Size(935, 437)
        Me.SplitContainer1.SplitterDistance = 282
        Me.SplitContainer1.TabIndex = 39
        '
        'qtbFY
        '
        Me.qtbFY.AllowNegativeNumbers = False
        Me.qtbFY.AssociateLabel = Nothing
        Me.qtbFY.AssociateLabelAutoSize = False
        Me.qtbFY.AssociateLabelHighlightOnFocus = False
        Me.qtbFY.AssociateLabelPadding = 0
        Me.qtbFY.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.qtbFY.AssociateLabelText = Nothing
        Me.qtbFY.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbFY.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbFY.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbFY.ChangeBackColorOnFocus = True
        Me.qtbFY.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.AllTextAllowed
        Me.qtbFY.Editable = False
        Me.qtbFY.Enabled = False
        Me.qtbFY.EnforceLowerCase = False
        Me.qtbFY.EnforceNormalCase = False
        Me.qtbFY.EnforceUpperCase = False
        Me.qtbFY.HasAssociateLabel = False
        Me.qtbFY.Location = New System.Drawing.Point(391, 18)
        Me.qtbFY.MoneyPrecision = 2
        Me.qtbFY.Name = "qtbFY"
        Me.qtbFY.ReadOnly = True
        Me.qtbFY.Size = New System.Drawing.Size(25, 20)
        Me.qtbFY.StripTabsAndNewlinesFromClipboardText = False
        Me.qtbFY.StripTabsFromClipboardText = True
        Me.qtbFY.TabIndex = 88
        Me.qtbFY.TabStop = False
        Me.qtbFY.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TeltanorLabel6
        '
        Me.TeltanorLabel6.AutoSize = True
        Me.TeltanorLabel6.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel6.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel6.BorderWidth = 1.3!
        Me.TeltanorLabel6.Location = New System.Drawing.Point(362, 21)
        Me.TeltanorLabel6.Name = "TeltanorLabel6"
        Me.TeltanorLabel6.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel6.Size = New System.Drawing.Size(23, 13)
        Me.TeltanorLabel6.TabIndex = 87
        Me.TeltanorLabel6.Text = "FY:"
        Me.TeltanorLabel6.WillDrawBorder = True
        '
        'UcBatchInfoLabel1
        '
        Me.UcBatchInfoLabel1.BackColor = System.Drawing.SystemColors.Control
        Me.UcBatchInfoLabel1.Location = New System.Drawing.Point(414, 81)
        Me.UcBatchInfoLabel1.Margin = New System.Windows.Forms.Padding(4)
        Me.UcBatchInfoLabel1.Name = "UcBatchInfoLabel1"
        Me.UcBatchInfoLabel1.Size = New System.Drawing.Size(16, 16)
        Me.UcBatchInfoLabel1.TabIndex = 81
        '
        'qcbBatchNumber
        '
        Me.qcbBatchNumber.AssociateLabel = Nothing
        Me.qcbBatchNumber.AssociateLabelAutoSize = False
        Me.qcbBatchNumber.AssociateLabelHighlightOnFocus = False
        Me.qcbBatchNumber.AssociateLabelPadding = 0
        Me.qcbBatchNumber.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.qcbBatchNumber.AssociateLabelText = Nothing
        Me.qcbBatchNumber.BackColor = System.Drawing.Color.White
        Me.qcbBatchNumber.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.qcbBatchNumber.Editable = True
        Me.qcbBatchNumber.FormattingEnabled = True
        Me.qcbBatchNumber.GrowOnGotFocus = False
        Me.qcbBatchNumber.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.LeftOrRight
        Me.qcbBatchNumber.HasAssociateLabel = False
        Me.qcbBatchNumber.IsMasterFile = False
        Me.qcbBatchNumber.Location = New System.Drawing.Point(162, 80)
        Me.qcbBatchNumber.Name = "qcbBatchNumber"
        Me.qcbBatchNumber.Size = New System.Drawing.Size(249, 21)
        Me.qcbBatchNumber.TabIndex = 5
        '
        'lblAuditInfo
        '
        Me.lblAuditInfo.BackColor = System.Drawing.Color.PaleTurquoise
        Me.lblAuditInfo.BorderColor = System.Drawing.Color.Blue
        Me.lblAuditInfo.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.lblAuditInfo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblAuditInfo.BorderWidth = 1.3!
        Me.lblAuditInfo.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblAuditInfo.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAuditInfo.ForeColor = System.Drawing.Color.DarkSlateGray
        Me.lblAuditInfo.Location = New System.Drawing.Point(0, 258)
        Me.lblAuditInfo.Name = "lblAuditInfo"
        Me.lblAuditInfo.OnFocusForeColor = System.Drawing.Color.Blue
        Me.lblAuditInfo.Size = New System.Drawing.Size(935, 24)
        Me.lblAuditInfo.TabIndex = 75
        Me.lblAuditInfo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblAuditInfo.WillDrawBorder = True
        '
        'qdpPaymentDue
        '
        Me.qdpPaymentDue.AssociateLabel = Nothing
        Me.qdpPaymentDue.AssociateLabelAutoSize = False
        Me.qdpPaymentDue.AssociateLabelHighlightOnFocus = False
        Me.qdpPaymentDue.AssociateLabelPadding = 0
        Me.qdpPaymentDue.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.qdpPaymentDue.AssociateLabelText = Nothing
        Me.qdpPaymentDue.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.qdpPaymentDue.ChangeBackColorOnFocus = True
        Me.qdpPaymentDue.CustomFormat = "MM/dd/yyyy"
        Me.qdpPaymentDue.DateOnError = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateOnErrorSpecs.Blank
        Me.qdpPaymentDue.DateOnScreen = New Date(2007, 9, 19, 0, 0, 0, 0)
        Me.qdpPaymentDue.DateTimeFormat = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateTimeFormat.MMddyyyyWithSlashes
        Me.qdpPaymentDue.Editable = False
        Me.qdpPaymentDue.Enabled = False
        Me.qdpPaymentDue.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.qdpPaymentDue.HasAssociateLabel = False
        Me.qdpPaymentDue.Location = New System.Drawing.Point(524, 81)
        Me.qdpPaymentDue.Name = "qdpPaymentDue"
        Me.qdpPaymentDue.Size = New System.Drawing.Size(89, 20)
        Me.qdpPaymentDue.Style = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDatePickerStyle.InputBox
        Me.qdpPaymentDue.TabIndex = 7
        Me.qdpPaymentDue.TabStop = False
        Me.qdpPaymentDue.Value = New Date(2007, 9, 19, 0, 0, 0, 0)
        '
        'UcVendorDisplay1
        '
        Me.UcVendorDisplay1.BackColor = System.Drawing.SystemColors.Control
        Me.UcVendorDisplay1.Location = New System.Drawing.Point(1, 115)
        Me.UcVendorDisplay1.Margin = New System.Windows.Forms.Padding(4)
        Me.UcVendorDisplay1.Name = "UcVendorDisplay1"
        Me.UcVendorDisplay1.Size = New System.Drawing.Size(750, 133)
        Me.UcVendorDisplay1.TabIndex = 12
        '
        'inpMain
        '
        Me.inpMain.Caption = Nothing
        Me.inpMain.FileSaveLocation = Nothing
        Me.inpMain.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.inpMain.FormHeight = 0
        Me.inpMain.FormLeft = 0
        Me.inpMain.FormTop = 0
        Me.inpMain.FormWidth = 0
        Me.inpMain.Location = New System.Drawing.Point(710, 1)
        Me.inpMain.Name = "inpMain"
        Me.inpMain.Size = New System.Drawing.Size(10, 10)
        Me.inpMain.TabIndex = 34
        Me.inpMain.Visible = False
        '
        'lblBatchEnvironment
        '
        Me.lblBatchEnvironment.AutoSize = True
        Me.lblBatchEnvironment.Location = New System.Drawing.Point(129, 84)
        Me.lblBatchEnvironment.Name = "lblBatchEnvironment"
        Me.lblBatchEnvironment.Size = New System.Drawing.Size(131, 13)
        Me.lblBatchEnvironment.TabIndex = 66
        Me.lblBatchEnvironment.Text = "Batch environment not set"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.qacAccount)
        Me.Panel1.Location = New System.Drawing.Point(785, 1)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(145, 49)
        Me.Panel1.TabIndex = 64
        Me.Panel1.Visible = False
        '
        'qacAccount
        '
        Me.qacAccount.AcctTitle = ""
        Me.qacAccount.AllowDropList = False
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
        Me.qacAccount.FldCount = CType(0, Short)
        Me.qacAccount.FldPresetAllFields = ""
        Me.qacAccount.Font = New System.Drawing.Font("Courier New", 8.25!)
        Me.qacAccount.FormattedText = ""
        Me.qacAccount.FormattingEnabled = True
        Me.qacAccount.GrowOnGotFocus = False
        Me.qacAccount.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.LeftOrRight
        Me.qacAccount.HasAssociateLabel = True
        Me.qacAccount.HeaderToolTip = "([Shift]+F1 for Help)"
        Me.qacAccount.IsMasterFile = False
        Me.qacAccount.Location = New System.Drawing.Point(13, 23)
        Me.qacAccount.Name = "qacAccount"
        Me.qacAccount.PromptChar = Global.Microsoft.VisualBasic.ChrW(95)
        Me.qacAccount.PseudoMode = False
        Me.qacAccount.SelLength = CType(0, Short)
        Me.qacAccount.SelStart = CType(0, Short)
        Me.qacAccount.Size = New System.Drawing.Size(119, 22)
        Me.qacAccount.TabIndex = 0
        '
        'qcbBatchRefresh
        '
        Me.qcbBatchRefresh.DisabledImage = Nothing
        Me.qcbBatchRefresh.DisabledImageFileName = Nothing
        Me.qcbBatchRefresh.EnabledImage = Nothing
        Me.qcbBatchRefresh.EnabledImageFileName = Nothing
        Me.qcbBatchRefresh.HighlightColor = System.Drawing.Color.Blue
        Me.qcbBatchRefresh.HighlightOnMouseHover = True
        Me.qcbBatchRefresh.HighlightPattern = System.Drawing.Drawing2D.DashStyle.DashDotDot
        Me.qcbBatchRefresh.HighlightRectOffset = 5
        Me.qcbBatchRefresh.HighlightWidth = 1.0!
        Me.qcbBatchRefresh.Location = New System.Drawing.Point(129, 78)
        Me.qcbBatchRefresh.Name = "qcbBatchRefresh"
        Me.qcbBatchRefresh.Size = New System.Drawing.Size(27, 24)
        Me.qcbBatchRefresh.TabIndex = 5
        Me.qcbBatchRefresh.TabStop = False
        Me.ToolTip1.SetToolTip(Me.qcbBatchRefresh, "Refresh Batches")
        Me.qcbBatchRefresh.UseVisualStyleBackColor = True
        '
        'qcbWarrantNo
        '
        Me.qcbWarrantNo.AssociateLabel = Nothing
        Me.qcbWarrantNo.AssociateLabelAutoSize = False
        Me.qcbWarrantNo.AssociateLabelHighlightOnFocus = False
        Me.qcbWarrantNo.AssociateLabelPadding = 0
        Me.qcbWarrantNo.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.qcbWarrantNo.AssociateLabelText = Nothing
        Me.qcbWarrantNo.BackColor = System.Drawing.Color.LemonChiffon
        Me.qcbWarrantNo.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.qcbWarrantNo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.qcbWarrantNo.Editable = True
        Me.qcbWarrantNo.FormattingEnabled = True
        Me.qcbWarrantNo.GrowOnGotFocus = False
        Me.qcbWarrantNo.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.LeftOrRight
        Me.qcbWarrantNo.HasAssociateLabel = False
        Me.qcbWarrantNo.IsMasterFile = False
        Me.qcbWarrantNo.Location = New System.Drawing.Point(843, 68)
        Me.qcbWarrantNo.Name = "qcbWarrantNo"
        Me.qcbWarrantNo.Size = New System.Drawing.Size(87, 21)
        Me.qcbWarrantNo.TabIndex = 11
        Me.qcbWarrantNo.Visible = False
        '
        'qtbBatchNumber
        '
        Me.qtbBatchNumber.AllowNegativeNumbers = False
        Me.qtbBatchNumber.AssociateLabel = Nothing
        Me.qtbBatchNumber.AssociateLabelAutoSize = False
        Me.qtbBatchNumber.AssociateLabelHighlightOnFocus = False
        Me.qtbBatchNumber.AssociateLabelPadding = 0
        Me.qtbBatchNumber.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.qtbBatchNumber.AssociateLabelText = Nothing
        Me.qtbBatchNumber.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbBatchNumber.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbBatchNumber.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbBatchNumber.ChangeBackColorOnFocus = True
        Me.qtbBatchNumber.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.AllTextAllowed
        Me.qtbBatchNumber.Editable = True
        Me.qtbBatchNumber.EnforceLowerCase = False
        Me.qtbBatchNumber.EnforceNormalCase = False
        Me.qtbBatchNumber.EnforceUpperCase = False
        Me.qtbBatchNumber.HasAssociateLabel = False
        Me.qtbBatchNumber.Location = New System.Drawing.Point(162, 80)
        Me.qtbBatchNumber.MoneyPrecision = 2
        Me.qtbBatchNumber.Name = "qtbBatchNumber"
        Me.qtbBatchNumber.Size = New System.Drawing.Size(249, 20)
        Me.qtbBatchNumber.StripTabsAndNewlinesFromClipboardText = False
        Me.qtbBatchNumber.StripTabsFromClipboardText = True
        Me.qtbBatchNumber.TabIndex = 6
        '
        'TeltanorLabel2
        '
        Me.TeltanorLabel2.AutoSize = True
        Me.TeltanorLabel2.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel2.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel2.BorderWidth = 1.3!
        Me.TeltanorLabel2.Location = New System.Drawing.Point(47, 84)
        Me.TeltanorLabel2.Name = "TeltanorLabel2"
        Me.TeltanorLabel2.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel2.Size = New System.Drawing.Size(76, 13)
        Me.TeltanorLabel2.TabIndex = 17
        Me.TeltanorLabel2.Text = "Batch number:"
        Me.TeltanorLabel2.WillDrawBorder = True
        '
        'qtbDiscount
        '
        Me.qtbDiscount.AllowNegativeNumbers = False
        Me.qtbDiscount.AssociateLabel = Nothing
        Me.qtbDiscount.AssociateLabelAutoSize = False
        Me.qtbDiscount.AssociateLabelHighlightOnFocus = False
        Me.qtbDiscount.AssociateLabelPadding = 0
        Me.qtbDiscount.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.qtbDiscount.AssociateLabelText = Nothing
        Me.qtbDiscount.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbDiscount.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbDiscount.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbDiscount.ChangeBackColorOnFocus = True
        Me.qtbDiscount.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.PercentOnlyAllowed
        Me.qtbDiscount.Editable = True
        Me.qtbDiscount.EnforceLowerCase = False
        Me.qtbDiscount.EnforceNormalCase = False
        Me.qtbDiscount.EnforceUpperCase = False
        Me.qtbDiscount.HasAssociateLabel = False
        Me.qtbDiscount.Location = New System.Drawing.Point(673, 46)
        Me.qtbDiscount.MaxLength = 5
        Me.qtbDiscount.MoneyPrecision = 2
        Me.qtbDiscount.Name = "qtbDiscount"
        Me.qtbDiscount.Size = New System.Drawing.Size(66, 20)
        Me.qtbDiscount.StripTabsAndNewlinesFromClipboardText = False
        Me.qtbDiscount.StripTabsFromClipboardText = True
        Me.qtbDiscount.TabIndex = 4
        Me.qtbDiscount.TabStop = False
        Me.qtbDiscount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'qtbPayvoucher
        '
        Me.qtbPayvoucher.AllowNegativeNumbers = False
        Me.qtbPayvoucher.AssociateLabel = Nothing
        Me.qtbPayvoucher.AssociateLabelAutoSize = False
        Me.qtbPayvoucher.AssociateLabelHighlightOnFocus = False
        Me.qtbPayvoucher.AssociateLabelPadding = 0
        Me.qtbPayvoucher.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.qtbPayvoucher.AssociateLabelText = Nothing
        Me.qtbPayvoucher.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbPayvoucher.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbPayvoucher.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbPayvoucher.ChangeBackColorOnFocus = True
        Me.qtbPayvoucher.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.AllTextAllowed
        Me.qtbPayvoucher.Editable = True
        Me.qtbPayvoucher.EnforceLowerCase = False
        Me.qtbPayvoucher.EnforceNormalCase = False
        Me.qtbPayvoucher.EnforceUpperCase = False
        Me.qtbPayvoucher.HasAssociateLabel = False
        Me.qtbPayvoucher.Location = New System.Drawing.Point(131, 18)
        Me.qtbPayvoucher.MaxLength = 6
        Me.qtbPayvoucher.MoneyPrecision = 2
        Me.qtbPayvoucher.Name = "qtbPayvoucher"
        Me.qtbPayvoucher.Size = New System.Drawing.Size(52, 20)
        Me.qtbPayvoucher.StripTabsAndNewlinesFromClipboardText = False
        Me.qtbPayvoucher.StripTabsFromClipboardText = True
        Me.qtbPayvoucher.TabIndex = 0
        '
        'TeltanorLabel1
        '
        Me.TeltanorLabel1.AutoSize = True
        Me.TeltanorLabel1.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel1.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel1.BorderWidth = 1.3!
        Me.TeltanorLabel1.Location = New System.Drawing.Point(90, 21)
        Me.TeltanorLabel1.Name = "TeltanorLabel1"
        Me.TeltanorLabel1.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel1.Size = New System.Drawing.Size(33, 13)
        Me.TeltanorLabel1.TabIndex = 11
        Me.TeltanorLabel1.Text = "LB #:"
        Me.TeltanorLabel1.WillDrawBorder = True
        '
        'qtbDescription
        '
        Me.qtbDescription.AllowNegativeNumbers = False
        Me.qtbDescription.AssociateLabel = Nothing
        Me.qtbDescription.AssociateLabelAutoSize = False
        Me.qtbDescription.AssociateLabelHighlightOnFocus = False
        Me.qtbDescription.AssociateLabelPadding = 0
        Me.qtbDescription.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.qtbDescription.AssociateLabelText = Nothing
        Me.qtbDescription.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbDescription.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbDescription.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbDescription.ChangeBackColorOnFocus = True
        Me.qtbDescription.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.AllTextAllowed
        Me.qtbDescription.Editable = True
        Me.qtbDescription.EnforceLowerCase = False
        Me.qtbDescription.EnforceNormalCase = False
        Me.qtbDescription.EnforceUpperCase = False
        Me.qtbDescription.HasAssociateLabel = False
        Me.qtbDescription.Location = New System.Drawing.Point(134, 46)
        Me.qtbDescription.MaxLength = 30
        Me.qtbDescription.MoneyPrecision = 2
        Me.qtbDescription.Name = "qtbDescription"
        Me.qtbDescription.Size = New System.Drawing.Size(282, 20)
        Me.qtbDescription.StripTabsAndNewlinesFromClipboardText = False
        Me.qtbDescription.StripTabsFromClipboardText = True
        Me.qtbDescription.TabIndex = 3
        '
        'TeltanorLabel8
        '
        Me.TeltanorLabel8.AutoSize = True
        Me.TeltanorLabel8.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel8.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel8.BorderWidth = 1.3!
        Me.TeltanorLabel8.Location = New System.Drawing.Point(610, 49)
        Me.TeltanorLabel8.Name = "TeltanorLabel8"
        Me.TeltanorLabel8.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel8.Size = New System.Drawing.Size(52, 13)
        Me.TeltanorLabel8.TabIndex = 29
        Me.TeltanorLabel8.Text = "Discount:"
        Me.TeltanorLabel8.WillDrawBorder = True
        '
        'TeltanorLabel4
        '
        Me.TeltanorLabel4.AutoSize = True
        Me.TeltanorLabel4.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel4.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel4.BorderWidth = 1.3!
        Me.TeltanorLabel4.Location = New System.Drawing.Point(62, 49)
        Me.TeltanorLabel4.Name = "TeltanorLabel4"
        Me.TeltanorLabel4.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel4.Size = New System.Drawing.Size(63, 13)
        Me.TeltanorLabel4.TabIndex = 15
        Me.TeltanorLabel4.Text = "Description:"
        Me.TeltanorLabel4.WillDrawBorder = True
        '
        'TeltanorLabel3
        '
        Me.TeltanorLabel3.AutoSize = True
        Me.TeltanorLabel3.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel3.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel3.BorderWidth = 1.3!
        Me.TeltanorLabel3.Location = New System.Drawing.Point(189, 21)
        Me.TeltanorLabel3.Name = "TeltanorLabel3"
        Me.TeltanorLabel3.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel3.Size = New System.Drawing.Size(45, 13)
        Me.TeltanorLabel3.TabIndex = 13
        Me.TeltanorLabel3.Text = "Invoice:"
        Me.TeltanorLabel3.WillDrawBorder = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(741, 49)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(15, 13)
        Me.Label2.TabIndex = 77
        Me.Label2.Text = "%"
        '
        'qlPaymentDue
        '
        Me.qlPaymentDue.BorderColor = System.Drawing.Color.Blue
        Me.qlPaymentDue.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlPaymentDue.BorderWidth = 1.3!
        Me.qlPaymentDue.Location = New System.Drawing.Point(433, 84)
        Me.qlPaymentDue.Name = "qlPaymentDue"
        Me.qlPaymentDue.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlPaymentDue.Size = New System.Drawing.Size(90, 13)
        Me.qlPaymentDue.TabIndex = 80
        Me.qlPaymentDue.Text = "Payment Due:"
        Me.qlPaymentDue.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.qlPaymentDue.WillDrawBorder = True
        '
        'qdpInvoiceDate
        '
        Me.qdpInvoiceDate.AssociateLabel = Nothing
        Me.qdpInvoiceDate.AssociateLabelAutoSize = False
        Me.qdpInvoiceDate.AssociateLabelHighlightOnFocus = False
        Me.qdpInvoiceDate.AssociateLabelPadding = 0
        Me.qdpInvoiceDate.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.qdpInvoiceDate.AssociateLabelText = Nothing
        Me.qdpInvoiceDate.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.qdpInvoiceDate.ChangeBackColorOnFocus = True
        Me.qdpInvoiceDate.CustomFormat = "MM/dd/yyyy"
        Me.qdpInvoiceDate.DateOnError = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateOnErrorSpecs.Blank
        Me.qdpInvoiceDate.DateOnScreen = New Date(2007, 9, 19, 0, 0, 0, 0)
        Me.qdpInvoiceDate.DateTimeFormat = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateTimeFormat.MMddyyyyWithSlashes
        Me.qdpInvoiceDate.Editable = True
        Me.qdpInvoiceDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.qdpInvoiceDate.HasAssociateLabel = False
        Me.qdpInvoiceDate.Location = New System.Drawing.Point(240, 17)
        Me.qdpInvoiceDate.Name = "qdpInvoiceDate"
        Me.qdpInvoiceDate.Size = New System.Drawing.Size(89, 20)
        Me.qdpInvoiceDate.Style = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDatePickerStyle.InputBox
        Me.qdpInvoiceDate.TabIndex = 1
        Me.qdpInvoiceDate.TabStop = False
        Me.qdpInvoiceDate.Value = New Date(2007, 9, 19, 0, 0, 0, 0)
        '
        'tsGrid
        '
        Me.tsGrid.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbDeleteRow, Me.tslPseudoMode})
        Me.tsGrid.Location = New System.Drawing.Point(0, 0)
        Me.tsGrid.Name = "tsGrid"
        Me.tsGrid.Size = New System.Drawing.Size(935, 25)
        Me.tsGrid.TabIndex = 23
        Me.tsGrid.Text = "ToolStrip1"
        '
        'tsbDeleteRow
        '
        Me.tsbDeleteRow.Image = CType(resources.GetObject("tsbDeleteRow.Image"), System.Drawing.Image)
        Me.tsbDeleteRow.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDeleteRow.Name = "tsbDeleteRow"
        Me.tsbDeleteRow.Size = New System.Drawing.Size(133, 22)
        Me.tsbDeleteRow.Text = "Delete Selected Row"
        '
        'tslPseudoMode
        '
        Me.tslPseudoMode.Name = "tslPseudoMode"
        Me.tslPseudoMode.Size = New System.Drawing.Size(80, 22)
        Me.tslPseudoMode.Text = "Pseudo mode"
        Me.tslPseudoMode.Visible = False
        '
        'qgLB
        '
        Me.qgLB.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.qgLB.AllowAddNew = True
        Me.qgLB.AllowUserToOrderColumns = True
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qgLB.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.qgLB.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.qgLB.AutoTabInReadOnlyCell = False
        Me.qgLB.BackgroundColor = System.Drawing.SystemColors.Control
        Me.qgLB.ChangeCellOnRightClick = False
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.NullValue = "L"
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.qgLB.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.qgLB.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.qgLB.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colAcctLookup, Me.colAcctNumber, Me.colPayment, Me.colDescription, Me.colUseTax, Me.colUseTaxAmt, Me.col1099, Me.colDiscount, Me.colNetPayment, Me.colOverdrawnAmt, Me.colRemainBal, Me.colFundStatus})
        Me.qgLB.ColumnType = TELTANORSystem.GUI.Controls.TELTANORGridNET.GridColumnType.User
        Me.qgLB.ContextMenuStrip = Me.ContextMenuStrip1
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.qgLB.DefaultCellStyle = DataGridViewCellStyle3
        Me.qgLB.Editable = True
        Me.qgLB.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.qgLB.FileSaveLocation = ""
        Me.qgLB.GlobalGLDSYSDistrict = Nothing
        Me.qgLB.GridBold = False
        Me.qgLB.GridFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.qgLB.GrowingCombo = False
        Me.qgLB.HeaderBold = False
        Me.qgLB.HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.qgLB.ImportAllowFixedLengthFile = False
        Me.qgLB.ImportAppendData = True
        Me.qgLB.ImportBypassRowsWithDuplicateData = False
        Me.qgLB.ImportColumns = CType(0, Short)
        Me.qgLB.ImportFileLocation = Nothing
        Me.qgLB.ImportFixedLengthFileFilter = ""
        Me.qgLB.ImportFixedLengthFileFilterCol = -1
        Me.qgLB.ImportMaximumRows = 10000
        Me.qgLB.ImportProcessEveryAcctLine = False
        Me.qgLB.ImportRemoveHeader = True
        Me.qgLB.ImportReturnFixedLengthFileRow = False
        Me.qgLB.InterceptTabs = True
        Me.qgLB.JustCalculateNoOfPages = False
        Me.qgLB.Location = New System.Drawing.Point(3, 28)
        Me.qgLB.Name = "qgLB"
        Me.qgLB.Persistence = False
        Me.qgLB.PresetNewAccountClassColumnWithWildCards = False
        Me.qgLB.ProcessBackTabKeyPressed = False
        Me.qgLB.RowHeadersWidth = 50
        Me.qgLB.RowHeight = 22
        Me.qgLB.Size = New System.Drawing.Size(928, 114)
        Me.qgLB.SmartCombo = False
        Me.qgLB.TabIndex = 0
        Me.qgLB.WordWrap = True
        '
        'colAcctLookup
        '
        Me.colAcctLookup.DataPropertyName = "colAcctLookup"
        Me.colAcctLookup.HeaderText = ""
        Me.colAcctLookup.Name = "colAcctLookup"
        Me.colAcctLookup.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colAcctLookup.Text = ""
        Me.colAcctLookup.ToolTipText = "Account Lookup"
        Me.colAcctLookup.Width = 25
        '
        'colAcctNumber
        '
        Me.colAcctNumber.DataPropertyName = "colAcctNumber"
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.Padding = New System.Windows.Forms.Padding(4, 0, 0, 0)
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colAcctNumber.DefaultCellStyle = DataGridViewCellStyle4
        Me.colAcctNumber.HeaderText = "Account Number"
        Me.colAcctNumber.Name = "colAcctNumber"
        Me.colAcctNumber.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colAcctNumber.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.colAcctNumber.Width = 300
        '
        'colPayment
        '
        Me.colPayment.DataPropertyName = "colPayment"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.Format = "N2"
        DataGridViewCellStyle5.NullValue = Nothing
        Me.colPayment.DefaultCellStyle = DataGridViewCellStyle5
        Me.colPayment.HeaderText = "$ Payment"
        Me.colPayment.Name = "colPayment"
        Me.colPayment.Width = 85
        '
        'colDescription
        '
        Me.colDescription.DataPropertyName = "colDescription"
        DataGridViewCellStyle6.NullValue = Nothing
        Me.colDescription.DefaultCellStyle = DataGridViewCellStyle6
        Me.colDescription.HeaderText = "Description"
        Me.colDescription.MaxInputLength = 30
        Me.colDescription.Name = "colDescription"
        Me.colDescription.ReadOnly = True
        Me.colDescription.Visible = False
        Me.colDescription.Width = 190
        '
        'colUseTax
        '
        Me.colUseTax.DataPropertyName = "colUseTax"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.colUseTax.DefaultCellStyle = DataGridViewCellStyle7
        Me.colUseTax.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.Nothing
        Me.colUseTax.DisplayStyleForCurrentCellOnly = True
        Me.colUseTax.HeaderText = FLDN_USETAXFLAG
        Me.colUseTax.Name = "colUseTax"
        Me.colUseTax.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'colUseTaxAmt
        '
        Me.colUseTaxAmt.DataPropertyName = "colUseTaxAmt"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle8.Format = "N2"
        Me.colUseTaxAmt.DefaultCellStyle = DataGridViewCellStyle8
        Me.colUseTaxAmt.HeaderText = "$ Use Tax"
        Me.colUseTaxAmt.Name = "colUseTaxAmt"
        Me.colUseTaxAmt.ReadOnly = True
        Me.colUseTaxAmt.Width = 85
        '
        'col1099
        '
        Me.col1099.DataPropertyName = "col1099"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.col1099.DefaultCellStyle = DataGridViewCellStyle9
        Me.col1099.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.Nothing
        Me.col1099.DisplayStyleForCurrentCellOnly = True
        Me.col1099.HeaderText = FLDN_1099Flag
        Me.col1099.Name = "col1099"
        Me.col1099.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.col1099.Width = 70
        '
        'colDiscount
        '
        Me.colDiscount.DataPropertyName = "colDiscount"
        Me.colDiscount.FalseValue = "False"
        Me.colDiscount.HeaderText = FLDN_DISCOUNTFLAG
        Me.colDiscount.Name = "colDiscount"
        Me.colDiscount.TrueValue = "True"
        Me.colDiscount.Width = 80
        '
        'colNetPayment
        '
        Me.colNetPayment.DataPropertyName = "colNetPayment"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle10.Format = "N2"
        Me.colNetPayment.DefaultCellStyle = DataGridViewCellStyle10
        Me.colNetPayment.HeaderText = "$ Net Payment"
        Me.colNetPayment.Name = "colNetPayment"
        Me.colNetPayment.ReadOnly = True
        Me.colNetPayment.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colNetPayment.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colNetPayment.Width = 85
        '
        'colOverdrawnAmt
        '
        Me.colOverdrawnAmt.DataPropertyName = "colOverdrawnAmt"
        Me.colOverdrawnAmt.HeaderText = "Column1"
        Me.colOverdrawnAmt.Name = "colOverdrawnAmt"
        Me.colOverdrawnAmt.ReadOnly = True
        Me.colOverdrawnAmt.Visible = False
        '
        'colRemainBal
        '
        Me.colRemainBal.DataPropertyName = "colRemainBal"
        Me.colRemainBal.HeaderText = "Column1"
        Me.colRemainBal.Name = "colRemainBal"
        Me.colRemainBal.ReadOnly = True
        Me.colRemainBal.Visible = False
        '
        'colFundStatus
        '
        Me.colFundStatus.DataPropertyName = "colFundStatus"
        Me.colFundStatus.HeaderText = "Column1"
        Me.colFundStatus.Name = "colFundStatus"
        Me.colFundStatus.ReadOnly = True
        Me.colFundStatus.Visible = False
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDefaultColumnOrder, Me.mnuDefaultColumnWidths, Me.ToolStripSeparator4, Me.mnuAutoSizeColumns, Me.mnuAutoSizeRows, Me.mnuAutoSizeColumn, Me.mnuAutoSizeSelectedRow})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(214, 142)
        '
        'mnuDefaultColumnOrder
        '
        Me.mnuDefaultColumnOrder.Name = "mnuDefaultColumnOrder"
        Me.mnuDefaultColumnOrder.Size = New System.Drawing.Size(213, 22)
        Me.mnuDefaultColumnOrder.Text = "Default Column Order"
        '
        'mnuDefaultColumnWidths
        '
        Me.mnuDefaultColumnWidths.Name = "mnuDefaultColumnWidths"
        Me.mnuDefaultColumnWidths.Size = New System.Drawing.Size(213, 22)
        Me.mnuDefaultColumnWidths.Text = "Default Column Widths"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(210, 6)
        '
        'mnuAutoSizeColumns
        '
        Me.mnuAutoSizeColumns.Name = "mnuAutoSizeColumns"
        Me.mnuAutoSizeColumns.Size = New System.Drawing.Size(213, 22)
        Me.mnuAutoSizeColumns.Text = "AutoSize Columns"
        '
        'mnuAutoSizeRows
        '
        Me.mnuAutoSizeRows.Name = "mnuAutoSizeRows"
        Me.mnuAutoSizeRows.Size = New System.Drawing.Size(213, 22)
        Me.mnuAutoSizeRows.Text = "AutoSize Rows"
        '
        'mnuAutoSizeColumn
        '
        Me.mnuAutoSizeColumn.Name = "mnuAutoSizeColumn"
        Me.mnuAutoSizeColumn.Size = New System.Drawing.Size(213, 22)
        Me.mnuAutoSizeColumn.Text = "AutoSize Selected Column"
        '
        'mnuAutoSizeSelectedRow
        '
        Me.mnuAutoSizeSelectedRow.Name = "mnuAutoSizeSelectedRow"
        Me.mnuAutoSizeSelectedRow.Size = New System.Drawing.Size(213, 22)
        Me.mnuAutoSizeSelectedRow.Text = "AutoSize Selected Row"
        '
        'ccPVLines
        '
        Me.ccPVLines.Location = New System.Drawing.Point(0, 0)
        Me.ccPVLines.Margin = New System.Windows.Forms.Padding(4)
        Me.ccPVLines.Name = "ccPVLines"
        Me.ccPVLines.RowCount = 0
        Me.ccPVLines.Size = New System.Drawing.Size(100, 100)
        Me.ccPVLines.TabIndex = 15
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 10000
        Me.ToolTip1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ToolTip1.InitialDelay = 500
        Me.ToolTip1.IsBalloon = True
        Me.ToolTip1.ReshowDelay = 100
        Me.ToolTip1.ShowAlways = True
        Me.ToolTip1.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.ToolTip1.ToolTipTitle = "AP Payments"
        '
        'tmrGridAcctFocus
        '
        Me.tmrGridAcctFocus.Interval = 250
        '
        'StatusStrip1
        '
        Me.StatusStrip1.AutoSize = False
        Me.StatusStrip1.BackColor = System.Drawing.Color.Turquoise
        Me.StatusStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsslTaxIDTitle, Me.tsslTaxID, Me.tsslDatePaidTitle, Me.tsslDatePaid, Me.tsslHoldFlag, Me.tsslWarrantNoTitle, Me.tsslWarrantNo})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 49)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(935, 20)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 40
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'tsslTaxIDTitle
        '
        Me.tsslTaxIDTitle.Name = "tsslTaxIDTitle"
        Me.tsslTaxIDTitle.Size = New System.Drawing.Size(44, 15)
        Me.tsslTaxIDTitle.Text = "Tax ID: "
        Me.tsslTaxIDTitle.TextAlign = System.Drawing.ContentAlignment.TopLeft
        '
        'tsslTaxID
        '
        Me.tsslTaxID.AutoSize = False
        Me.tsslTaxID.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.tsslTaxID.Name = "tsslTaxID"
        Me.tsslTaxID.Size = New System.Drawing.Size(100, 15)
        Me.tsslTaxID.TextAlign = System.Drawing.ContentAlignment.TopLeft
        '
        'tsslDatePaidTitle
        '
        Me.tsslDatePaidTitle.Name = "tsslDatePaidTitle"
        Me.tsslDatePaidTitle.Size = New System.Drawing.Size(63, 15)
        Me.tsslDatePaidTitle.Text = "Date Paid: "
        Me.tsslDatePaidTitle.TextAlign = System.Drawing.ContentAlignment.TopLeft
        '
        'tsslDatePaid
        '
        Me.tsslDatePaid.AutoSize = False
        Me.tsslDatePaid.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.tsslDatePaid.Name = "tsslDatePaid"
        Me.tsslDatePaid.Size = New System.Drawing.Size(100, 15)
        Me.tsslDatePaid.TextAlign = System.Drawing.ContentAlignment.TopLeft
        '
        'tsslHoldFlag
        '
        Me.tsslHoldFlag.AutoSize = False
        Me.tsslHoldFlag.BackColor = System.Drawing.Color.Red
        Me.tsslHoldFlag.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.tsslHoldFlag.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.tsslHoldFlag.Name = "tsslHoldFlag"
        Me.tsslHoldFlag.Size = New System.Drawing.Size(60, 15)
        Me.tsslHoldFlag.Text = "On Hold"
        Me.tsslHoldFlag.Visible = False
        '
        'tsslWarrantNoTitle
        '
        Me.tsslWarrantNoTitle.Name = "tsslWarrantNoTitle"
        Me.tsslWarrantNoTitle.Size = New System.Drawing.Size(102, 15)
        Me.tsslWarrantNoTitle.Text = "Warrant Number: "
        Me.tsslWarrantNoTitle.TextAlign = System.Drawing.ContentAlignment.TopLeft
        '
        'tsslWarrantNo
        '
        Me.tsslWarrantNo.AutoSize = False
        Me.tsslWarrantNo.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.tsslWarrantNo.Name = "tsslWarrantNo"
        Me.tsslWarrantNo.Size = New System.Drawing.Size(511, 15)
        Me.tsslWarrantNo.Spring = True
        Me.tsslWarrantNo.TextAlign = System.Drawing.ContentAlignment.TopLeft
        '
        'ContextMenuStrip_MessagePanel
        '
        Me.ContextMenuStrip_MessagePanel.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmsMessagePanel_Copy, Me.cmsMessagePanel_Clear})
        Me.ContextMenuStrip_MessagePanel.Name = "ContextMenuStrip_MessagePanel"
        Me.ContextMenuStrip_MessagePanel.Size = New System.Drawing.Size(103, 48)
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
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(6, 31)
        '
        'tsbAttachments
        '
        Me.tsbAttachments.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbAttachments.Image = CType(resources.GetObject("tsbAttachments.Image"), System.Drawing.Image)
        Me.tsbAttachments.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbAttachments.Name = "tsbAttachments"
        Me.tsbAttachments.Size = New System.Drawing.Size(28, 28)
        Me.tsbAttachments.Text = "Launch Attachments"
        Me.tsbAttachments.ToolTipText = "Launch Attachments [Ctrl+T]"
        '
        'tsmAttachments
        '
        Me.tsmAttachments.Name = "tsmAttachments"
        Me.tsmAttachments.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.T), System.Windows.Forms.Keys)
        Me.tsmAttachments.Size = New System.Drawing.Size(225, 22)
        Me.tsmAttachments.Text = "Launch Attachments"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 31)
        '
        'frmLBInfo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(935, 554)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.tsPVInfo)
        Me.Controls.Add(Me.MenuStrip1)
        Me.KeyPreview = True
        Me.MinimumSize = New System.Drawing.Size(786, 533)
        Me.Name = "frmLBInfo"
        Me.Text = "Liability"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.tsPVInfo.ResumeLayout(False)
        Me.tsPVInfo.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.tsGrid.ResumeLayout(False)
        Me.tsGrid.PerformLayout()
        CType(Me.qgLB, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me._PVDetailBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ContextMenuStrip_MessagePanel.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
