Partial Class frmPVInfoX
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPVInfoX))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.tsPVInfo = New System.Windows.Forms.ToolStrip()
        Me.tsbSaveandReturn = New System.Windows.Forms.ToolStripButton()
        Me.tsbSaveandStay = New System.Windows.Forms.ToolStripButton()
        Me.tsbExit = New System.Windows.Forms.ToolStripButton()
        Me.tsbAdd = New System.Windows.Forms.ToolStripButton()
        Me.tsbDelete = New System.Windows.Forms.ToolStripButton()
        Me.tsbChange = New System.Windows.Forms.ToolStripButton()
        Me.tsbInspect = New System.Windows.Forms.ToolStripButton()
        Me.tsSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbImport = New System.Windows.Forms.ToolStripButton()
        Me.tsbExport = New System.Windows.Forms.ToolStripButton()
        Me.tsbOpenExportFolder = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbGridOutput = New System.Windows.Forms.ToolStripButton()
        Me.tsbInstaprint = New System.Windows.Forms.ToolStripButton()
        Me.tsbPrintScreen = New System.Windows.Forms.ToolStripButton()
        Me.tsSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbFirst = New System.Windows.Forms.ToolStripButton()
        Me.tsbPrevious = New System.Windows.Forms.ToolStripButton()
        Me.tsbNext = New System.Windows.Forms.ToolStripButton()
        Me.tsbLast = New System.Windows.Forms.ToolStripButton()
        Me.tsbStopVendorLookup = New System.Windows.Forms.ToolStripButton()
        Me.tsbStopAccountLookup = New System.Windows.Forms.ToolStripButton()
        Me.tsbLoadTestAccounts = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbAttachments = New System.Windows.Forms.ToolStripButton()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OverridePWMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveAndReturnMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveAndStayMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmAdd = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteRecordMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChangeMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InspectMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmImport = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmExport = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmOpenExportFolder = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmGridOutput = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmInstaprint = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintScreenMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.FirstRecordMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PreviousRecordMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NextRecordMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LastRecordMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmAttachments = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.lblAudit = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.UcBatchInfoLabel1 = New CybeLia.ucBatchInfoLabel()
        Me.lblAuditInfo = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qtbFY = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.qcbBatchRefresh = New TELTANORSystem.GUI.Controls.TELTANORCommandButton()
        Me.lblBatchEnvironment = New System.Windows.Forms.Label()
        Me.qdpPaymentDue = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2()
        Me.inpMain = New TELTANORSystem.TELTANORInstaPrint()
        Me.qlPercent = New System.Windows.Forms.Label()
        Me.qcbLocalUse = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.qdpInvoiceDate = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.qacAccount = New TELTANORSystem.GUI.Controls.TELTANORAccountClass()
        Me.qcbWarrantNo = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.TeltanorLabel2 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qcbBatchNumber = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.qtbPayvoucher = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.qcbSeparateCheck = New TELTANORSystem.GUI.Controls.TELTANORCheckBox()
        Me.TeltanorLabel1 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qtbDescription = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.qtbDiscount = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.qlDiscount = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qtbLocalUse = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel4 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel3 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlLocalUse = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qtbBatchNumber = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.UcVendorDisplay1 = New CybeLia.ucVendorDisplay()
        Me.TeltanorLabel5 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlPaymentDue = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qgPV = New TELTANORSystem.GUI.Controls.TELTANORGridNET()
        Me.colAcctLookup = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.colAcctNumber = New TELTANORSystem.GUI.Controls.TELTANORAccountClassColumn()
        Me.colPayment = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDescription = New TELTANORSystem.GUI.Controls.TELTANORTextBoxColumn()
        Me.colDescription2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colUseTaxFlag = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colUseTax = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col1099Flag = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colDiscountFlag = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colNetPayment = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBdgBal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSeqNo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colWarrantNo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colRowNumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPaymentOld = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAccountOld = New TELTANORSystem.GUI.Controls.TELTANORAccountClassColumn()
        Me.cmsMessagePanel = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmsMessagePanel_Copy = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsMessagePanel_Clear = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsGrid = New System.Windows.Forms.ToolStrip()
        Me.tsbAddRow = New System.Windows.Forms.ToolStripButton()
        Me.tsbDeleteRow = New System.Windows.Forms.ToolStripButton()
        Me.tslPseudoMode = New System.Windows.Forms.ToolStripLabel()
        Me.ccPVLines = New TELTANORSystem.GUI.Controls.TELTANORControlContainer()
        Me.TeltanorPanel1 = New TELTANORSystem.GUI.Controls.TELTANORPanel()
        Me.txtTotalPayment = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.txtTotalUseTax = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.txtTotalNetPayment = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmsGrid = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuOpenNextRow = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSelectRow = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDeleteSelectedRow = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuDefaultColumnOrder = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDefaultColumnWidths = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuAutoSizeColumns = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAutoSizeRows = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAutoSizeColumn = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAutoSizeSelectedRow = New System.Windows.Forms.ToolStripMenuItem()
        Me.BackgroundWorker2 = New System.ComponentModel.BackgroundWorker()
        Me.tmrGridAcctFocus = New System.Windows.Forms.Timer(Me.components)
        Me.tmrCheckBox = New System.Windows.Forms.Timer(Me.components)
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.tsslTaxIDTitle = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsslTaxID = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsslDatePaidTitle = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsslDatePaid = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsslHoldFlag = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsslWarrantNoTitle = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsslWarrantNo = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.tsPVInfo.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.qgPV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmsMessagePanel.SuspendLayout()
        Me.tsGrid.SuspendLayout()
        Me.TeltanorPanel1.SuspendLayout()
        Me.cmsGrid.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'tsPVInfo
        '
        Me.tsPVInfo.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.tsPVInfo.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbSaveandReturn, Me.tsbSaveandStay, Me.tsbExit, Me.tsbAdd, Me.tsbDelete, Me.tsbChange, Me.tsbInspect, Me.tsSeparator, Me.tsbImport, Me.tsbExport, Me.tsbOpenExportFolder, Me.ToolStripSeparator7, Me.tsbGridOutput, Me.tsbInstaprint, Me.tsbPrintScreen, Me.tsSeparator1, Me.tsbFirst, Me.tsbPrevious, Me.tsbNext, Me.tsbLast, Me.tsbStopVendorLookup, Me.tsbStopAccountLookup, Me.tsbLoadTestAccounts, Me.ToolStripSeparator8, Me.tsbAttachments})
        Me.tsPVInfo.Location = New System.Drawing.Point(0, 24)
        Me.tsPVInfo.Name = "tsPVInfo"
        Me.tsPVInfo.Size = New System.Drawing.Size(1156, 31)
        Me.tsPVInfo.TabIndex = 3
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
        'tsbExit
        '
        Me.tsbExit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbExit.Image = CType(resources.GetObject("tsbExit.Image"), System.Drawing.Image)
        Me.tsbExit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbExit.Name = "tsbExit"
        Me.tsbExit.Size = New System.Drawing.Size(28, 28)
        Me.tsbExit.Text = "ToolStripButton1"
        '
        'tsbAdd
        '
        Me.tsbAdd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbAdd.Image = CType(resources.GetObject("tsbAdd.Image"), System.Drawing.Image)
        Me.tsbAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbAdd.Name = "tsbAdd"
        Me.tsbAdd.Size = New System.Drawing.Size(28, 28)
        Me.tsbAdd.Text = "Add"
        '
        'tsbDelete
        '
        Me.tsbDelete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbDelete.Image = CType(resources.GetObject("tsbDelete.Image"), System.Drawing.Image)
        Me.tsbDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDelete.Name = "tsbDelete"
        Me.tsbDelete.RightToLeftAutoMirrorImage = True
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
        'tsbImport
        '
        Me.tsbImport.Image = CType(resources.GetObject("tsbImport.Image"), System.Drawing.Image)
        Me.tsbImport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbImport.Name = "tsbImport"
        Me.tsbImport.Size = New System.Drawing.Size(71, 28)
        Me.tsbImport.Text = "Import"
        '
        'tsbExport
        '
        Me.tsbExport.Image = CType(resources.GetObject("tsbExport.Image"), System.Drawing.Image)
        Me.tsbExport.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tsbExport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbExport.Name = "tsbExport"
        Me.tsbExport.Size = New System.Drawing.Size(69, 28)
        Me.tsbExport.Text = "Export"
        '
        'tsbOpenExportFolder
        '
        Me.tsbOpenExportFolder.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbOpenExportFolder.Image = CType(resources.GetObject("tsbOpenExportFolder.Image"), System.Drawing.Image)
        Me.tsbOpenExportFolder.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbOpenExportFolder.Name = "tsbOpenExportFolder"
        Me.tsbOpenExportFolder.Size = New System.Drawing.Size(28, 28)
        Me.tsbOpenExportFolder.Text = "Open export folder"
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
        'tsbInstaprint
        '
        Me.tsbInstaprint.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbInstaprint.Image = CType(resources.GetObject("tsbInstaprint.Image"), System.Drawing.Image)
        Me.tsbInstaprint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbInstaprint.Name = "tsbInstaprint"
        Me.tsbInstaprint.Size = New System.Drawing.Size(28, 28)
        Me.tsbInstaprint.Text = "Instaprint"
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
        'tsbLoadTestAccounts
        '
        Me.tsbLoadTestAccounts.BackColor = System.Drawing.Color.Gold
        Me.tsbLoadTestAccounts.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbLoadTestAccounts.Image = CType(resources.GetObject("tsbLoadTestAccounts.Image"), System.Drawing.Image)
        Me.tsbLoadTestAccounts.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbLoadTestAccounts.Name = "tsbLoadTestAccounts"
        Me.tsbLoadTestAccounts.Size = New System.Drawing.Size(113, 28)
        Me.tsbLoadTestAccounts.Text = "Load Test Accounts"
        Me.tsbLoadTestAccounts.ToolTipText = "Load Test Accounts"
        Me.tsbLoadTestAccounts.Visible = False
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
        'MenuStrip1
        '
        Me.MenuStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.OptionsToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1156, 24)
        Me.MenuStrip1.TabIndex = 2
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
        Me.OverridePWMenuItem.Size = New System.Drawing.Size(211, WM_ENDSESSION)
        Me.OverridePWMenuItem.Text = "Enter Override Password..."
        '
        'ExitMenuItem
        '
        Me.ExitMenuItem.Name = "ExitMenuItem"
        Me.ExitMenuItem.ShortcutKeyDisplayString = "F12"
        Me.ExitMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F12
        Me.ExitMenuItem.Size = New System.Drawing.Size(211, WM_ENDSESSION)
        Me.ExitMenuItem.Text = "Exit"
        '
        'OptionsToolStripMenuItem
        '
        Me.OptionsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SaveAndReturnMenuItem, Me.SaveAndStayMenuItem, Me.tsmAdd, Me.DeleteRecordMenuItem, Me.ChangeMenuItem, Me.InspectMenuItem, Me.ToolStripSeparator1, Me.tsmImport, Me.tsmExport, Me.tsmOpenExportFolder, Me.ToolStripSeparator6, Me.tsmGridOutput, Me.tsmInstaprint, Me.PrintScreenMenuItem, Me.ToolStripSeparator2, Me.FirstRecordMenuItem, Me.PreviousRecordMenuItem, Me.NextRecordMenuItem, Me.LastRecordMenuItem, Me.ToolStripSeparator3, Me.tsmAttachments})
        Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
        Me.OptionsToolStripMenuItem.Size = New System.Drawing.Size(61, 20)
        Me.OptionsToolStripMenuItem.Text = "Options"
        '
        'SaveAndReturnMenuItem
        '
        Me.SaveAndReturnMenuItem.Name = "SaveAndReturnMenuItem"
        Me.SaveAndReturnMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F2
        Me.SaveAndReturnMenuItem.Size = New System.Drawing.Size(224, WM_ENDSESSION)
        Me.SaveAndReturnMenuItem.Text = "Save and Return"
        '
        'SaveAndStayMenuItem
        '
        Me.SaveAndStayMenuItem.Name = "SaveAndStayMenuItem"
        Me.SaveAndStayMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F9
        Me.SaveAndStayMenuItem.Size = New System.Drawing.Size(224, WM_ENDSESSION)
        Me.SaveAndStayMenuItem.Text = "Save and Stay"
        '
        'tsmAdd
        '
        Me.tsmAdd.Name = "tsmAdd"
        Me.tsmAdd.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F6), System.Windows.Forms.Keys)
        Me.tsmAdd.Size = New System.Drawing.Size(224, WM_ENDSESSION)
        Me.tsmAdd.Text = "Add"
        '
        'DeleteRecordMenuItem
        '
        Me.DeleteRecordMenuItem.Name = "DeleteRecordMenuItem"
        Me.DeleteRecordMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F8), System.Windows.Forms.Keys)
        Me.DeleteRecordMenuItem.Size = New System.Drawing.Size(224, WM_ENDSESSION)
        Me.DeleteRecordMenuItem.Text = "Delete"
        '
        'ChangeMenuItem
        '
        Me.ChangeMenuItem.Name = "ChangeMenuItem"
        Me.ChangeMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F9), System.Windows.Forms.Keys)
        Me.ChangeMenuItem.Size = New System.Drawing.Size(224, WM_ENDSESSION)
        Me.ChangeMenuItem.Text = "Change"
        '
        'InspectMenuItem
        '
        Me.InspectMenuItem.Name = "InspectMenuItem"
        Me.InspectMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F5), System.Windows.Forms.Keys)
        Me.InspectMenuItem.Size = New System.Drawing.Size(224, WM_ENDSESSION)
        Me.InspectMenuItem.Text = "Inspect"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(221, 6)
        '
        'tsmImport
        '
        Me.tsmImport.Name = "tsmImport"
        Me.tsmImport.ShortcutKeyDisplayString = "F4"
        Me.tsmImport.ShortcutKeys = System.Windows.Forms.Keys.F4
        Me.tsmImport.Size = New System.Drawing.Size(224, WM_ENDSESSION)
        Me.tsmImport.Text = "Import"
        '
        'tsmExport
        '
        Me.tsmExport.Name = "tsmExport"
        Me.tsmExport.ShortcutKeyDisplayString = "Shift+F4"
        Me.tsmExport.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.tsmExport.Size = New System.Drawing.Size(224, WM_ENDSESSION)
        Me.tsmExport.Text = "Export"
        '
        'tsmOpenExportFolder
        '
        Me.tsmOpenExportFolder.Name = "tsmOpenExportFolder"
        Me.tsmOpenExportFolder.ShortcutKeyDisplayString = "Ctrl+O"
        Me.tsmOpenExportFolder.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.tsmOpenExportFolder.Size = New System.Drawing.Size(224, WM_ENDSESSION)
        Me.tsmOpenExportFolder.Text = "Open export folder"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(221, 6)
        '
        'tsmGridOutput
        '
        Me.tsmGridOutput.Name = "tsmGridOutput"
        Me.tsmGridOutput.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F11), System.Windows.Forms.Keys)
        Me.tsmGridOutput.Size = New System.Drawing.Size(224, WM_ENDSESSION)
        Me.tsmGridOutput.Text = "Grid Output"
        '
        'tsmInstaprint
        '
        Me.tsmInstaprint.Name = "tsmInstaprint"
        Me.tsmInstaprint.ShortcutKeyDisplayString = "Ctrl+F11"
        Me.tsmInstaprint.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F11), System.Windows.Forms.Keys)
        Me.tsmInstaprint.Size = New System.Drawing.Size(224, WM_ENDSESSION)
        Me.tsmInstaprint.Text = "InstaPrint"
        '
        'PrintScreenMenuItem
        '
        Me.PrintScreenMenuItem.Name = "PrintScreenMenuItem"
        Me.PrintScreenMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F11
        Me.PrintScreenMenuItem.Size = New System.Drawing.Size(224, WM_ENDSESSION)
        Me.PrintScreenMenuItem.Text = "Print Screen"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(221, 6)
        '
        'FirstRecordMenuItem
        '
        Me.FirstRecordMenuItem.Name = "FirstRecordMenuItem"
        Me.FirstRecordMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F5), System.Windows.Forms.Keys)
        Me.FirstRecordMenuItem.Size = New System.Drawing.Size(224, WM_ENDSESSION)
        Me.FirstRecordMenuItem.Text = "First Record"
        '
        'PreviousRecordMenuItem
        '
        Me.PreviousRecordMenuItem.Name = "PreviousRecordMenuItem"
        Me.PreviousRecordMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.PreviousRecordMenuItem.Size = New System.Drawing.Size(224, WM_ENDSESSION)
        Me.PreviousRecordMenuItem.Text = "Previous Record"
        '
        'NextRecordMenuItem
        '
        Me.NextRecordMenuItem.Name = "NextRecordMenuItem"
        Me.NextRecordMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F6
        Me.NextRecordMenuItem.Size = New System.Drawing.Size(224, WM_ENDSESSION)
        Me.NextRecordMenuItem.Text = "Next Record"
        '
        'LastRecordMenuItem
        '
        Me.LastRecordMenuItem.Name = "LastRecordMenuItem"
        Me.LastRecordMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F6), System.Windows.Forms.Keys)
        Me.LastRecordMenuItem.Size = New System.Drawing.Size(224, WM_ENDSESSION)
        Me.LastRecordMenuItem.Text = "Last Record"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(221, 6)
        '
        'tsmAttachments
        '
        Me.tsmAttachments.Name = "tsmAttachments"
        Me.tsmAttachments.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.T), System.Windows.Forms.Keys)
        Me.tsmAttachments.Size = New System.Drawing.Size(224, WM_ENDSESSION)
        Me.tsmAttachments.Text = "Launch Attachments"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.HelpToolStripMenuItem.Text = "Help"
        Me.HelpToolStripMenuItem.Visible = False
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
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblAudit)
        Me.SplitContainer1.Panel1.Controls.Add(Me.UcBatchInfoLabel1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblAuditInfo)
        Me.SplitContainer1.Panel1.Controls.Add(Me.qtbFY)
        Me.SplitContainer1.Panel1.Controls.Add(Me.qcbBatchRefresh)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblBatchEnvironment)
        Me.SplitContainer1.Panel1.Controls.Add(Me.qdpPaymentDue)
        Me.SplitContainer1.Panel1.Controls.Add(Me.inpMain)
        Me.SplitContainer1.Panel1.Controls.Add(Me.qlPercent)
        Me.SplitContainer1.Panel1.Controls.Add(Me.qcbLocalUse)
        Me.SplitContainer1.Panel1.Controls.Add(Me.qdpInvoiceDate)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Panel1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.qcbWarrantNo)
        Me.SplitContainer1.Panel1.Controls.Add(Me.TeltanorLabel2)
        Me.SplitContainer1.Panel1.Controls.Add(Me.qcbBatchNumber)
        Me.SplitContainer1.Panel1.Controls.Add(Me.qtbPayvoucher)
        Me.SplitContainer1.Panel1.Controls.Add(Me.qcbSeparateCheck)
        Me.SplitContainer1.Panel1.Controls.Add(Me.TeltanorLabel1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.qtbDescription)
        Me.SplitContainer1.Panel1.Controls.Add(Me.qtbDiscount)
        Me.SplitContainer1.Panel1.Controls.Add(Me.qlDiscount)
        Me.SplitContainer1.Panel1.Controls.Add(Me.qtbLocalUse)
        Me.SplitContainer1.Panel1.Controls.Add(Me.TeltanorLabel4)
        Me.SplitContainer1.Panel1.Controls.Add(Me.TeltanorLabel3)
        Me.SplitContainer1.Panel1.Controls.Add(Me.qlLocalUse)
        Me.SplitContainer1.Panel1.Controls.Add(Me.qtbBatchNumber)
        Me.SplitContainer1.Panel1.Controls.Add(Me.UcVendorDisplay1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.TeltanorLabel5)
        Me.SplitContainer1.Panel1.Controls.Add(Me.qlPaymentDue)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.BackColor = System.Drawing.SystemColors.Control
        Me.SplitContainer1.Panel2.Controls.Add(Me.qgPV)
        Me.SplitContainer1.Panel2.Controls.Add(Me.tsGrid)
        Me.SplitContainer1.Panel2.Controls.Add(Me.ccPVLines)
        Me.SplitContainer1.Size = New System.Drawing.Size(1156, 525)
        Me.SplitContainer1.SplitterDistance = 261
        Me.SplitContainer1.TabIndex = 0
        Me.SplitContainer1.TabStop = False
        '
        'lblAudit
        '
        Me.lblAudit.BorderColor = System.Drawing.Color.Blue
        Me.lblAudit.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.lblAudit.BorderWidth = 1.3!
        Me.lblAudit.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAudit.Location = New System.Drawing.Point(800, 120)
        Me.lblAudit.Name = "lblAudit"
        Me.lblAudit.OnFocusForeColor = System.Drawing.Color.Blue
        Me.lblAudit.Size = New System.Drawing.Size(265, 33)
        Me.lblAudit.TabIndex = 85
        Me.lblAudit.Text = "Item Flagged for Audit."
        Me.lblAudit.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblAudit.Visible = False
        Me.lblAudit.WillDrawBorder = True
        '
        'UcBatchInfoLabel1
        '
        Me.UcBatchInfoLabel1.BackColor = System.Drawing.Color.PaleTurquoise
        Me.UcBatchInfoLabel1.Location = New System.Drawing.Point(0, 0)
        Me.UcBatchInfoLabel1.Margin = New System.Windows.Forms.Padding(4)
        Me.UcBatchInfoLabel1.Name = "UcBatchInfoLabel1"
        Me.UcBatchInfoLabel1.Size = New System.Drawing.Size(16, 16)
        Me.UcBatchInfoLabel1.TabIndex = 82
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
        Me.lblAuditInfo.Location = New System.Drawing.Point(0, 237)
        Me.lblAuditInfo.Name = "lblAuditInfo"
        Me.lblAuditInfo.OnFocusForeColor = System.Drawing.Color.Blue
        Me.lblAuditInfo.Size = New System.Drawing.Size(1156, 24)
        Me.lblAuditInfo.TabIndex = 73
        Me.lblAuditInfo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblAuditInfo.WillDrawBorder = True
        '
        'qtbFY
        '
        Me.qtbFY.AllowNegativeNumbers = False
        Me.qtbFY.AssociateLabel = Nothing
        Me.qtbFY.AssociateLabelAutoSize = False
        Me.qtbFY.AssociateLabelHighlightOnFocus = False
        Me.qtbFY.AssociateLabelPadding = 0
        Me.qtbFY.AssociateLabelPosition = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition)
        Me.qtbFY.AssociateLabelText = Nothing
        Me.qtbFY.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbFY.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbFY.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbFY.ChangeBackColorOnFocus = True
        Me.qtbFY.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.None
        Me.qtbFY.Editable = False
        Me.qtbFY.Enabled = False
        Me.qtbFY.EnforceLowerCase = False
        Me.qtbFY.EnforceNormalCase = False
        Me.qtbFY.EnforceUpperCase = False
        Me.qtbFY.HasAssociateLabel = False
        Me.qtbFY.Location = New System.Drawing.Point(388, WM_QUIT)
        Me.qtbFY.MoneyPrecision = 2
        Me.qtbFY.Name = "qtbFY"
        Me.qtbFY.ReadOnly = True
        Me.qtbFY.Size = New System.Drawing.Size(25, 20)
        Me.qtbFY.StripTabsAndNewlinesFromClipboardText = False
        Me.qtbFY.StripTabsFromClipboardText = True
        Me.qtbFY.TabIndex = 84
        Me.qtbFY.TabStop = False
        Me.qtbFY.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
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
        Me.qcbBatchRefresh.Location = New System.Drawing.Point(131, 65)
        Me.qcbBatchRefresh.Name = "qcbBatchRefresh"
        Me.qcbBatchRefresh.Size = New System.Drawing.Size(27, 24)
        Me.qcbBatchRefresh.TabIndex = 6
        Me.qcbBatchRefresh.TabStop = False
        Me.ToolTip1.SetToolTip(Me.qcbBatchRefresh, "Refresh Batches")
        Me.qcbBatchRefresh.UseVisualStyleBackColor = True
        '
        'lblBatchEnvironment
        '
        Me.lblBatchEnvironment.AutoSize = True
        Me.lblBatchEnvironment.ForeColor = System.Drawing.Color.Red
        Me.lblBatchEnvironment.Location = New System.Drawing.Point(131, 71)
        Me.lblBatchEnvironment.Name = "lblBatchEnvironment"
        Me.lblBatchEnvironment.Size = New System.Drawing.Size(131, 13)
        Me.lblBatchEnvironment.TabIndex = 66
        Me.lblBatchEnvironment.Text = "Batch environment not set"
        Me.lblBatchEnvironment.Visible = False
        '
        'qdpPaymentDue
        '
        Me.qdpPaymentDue.AssociateLabel = Nothing
        Me.qdpPaymentDue.AssociateLabelAutoSize = False
        Me.qdpPaymentDue.AssociateLabelHighlightOnFocus = False
        Me.qdpPaymentDue.AssociateLabelPadding = 0
        Me.qdpPaymentDue.AssociateLabelPosition = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition)
        Me.qdpPaymentDue.AssociateLabelText = Nothing
        Me.qdpPaymentDue.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.qdpPaymentDue.ChangeBackColorOnFocus = True
        Me.qdpPaymentDue.CustomFormat = "MM/dd/yyyy"
        Me.qdpPaymentDue.DateOnError = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateOnErrorSpecs)
        Me.qdpPaymentDue.DateOnScreen = New Date(2007, 9, 19, 0, 0, 0, 0)
        Me.qdpPaymentDue.DateTimeFormat = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateTimeFormat.MMddyyyy
        Me.qdpPaymentDue.Editable = False
        Me.qdpPaymentDue.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.qdpPaymentDue.HasAssociateLabel = False
        Me.qdpPaymentDue.Location = New System.Drawing.Point(505, 68)
        Me.qdpPaymentDue.Name = "qdpPaymentDue"
        Me.qdpPaymentDue.Size = New System.Drawing.Size(89, 20)
        Me.qdpPaymentDue.Style = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDatePickerStyle.DropDown
        Me.qdpPaymentDue.TabIndex = 8
        Me.qdpPaymentDue.TabStop = False
        Me.qdpPaymentDue.Value = New Date(2007, 9, 19, 0, 0, 0, 0)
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
        Me.inpMain.HTMLText = Nothing
        Me.inpMain.Location = New System.Drawing.Point(804, 3)
        Me.inpMain.Name = "inpMain"
        Me.inpMain.Size = New System.Drawing.Size(10, 10)
        Me.inpMain.TabIndex = 34
        Me.inpMain.Visible = False
        '
        'qlPercent
        '
        Me.qlPercent.AutoSize = True
        Me.qlPercent.Location = New System.Drawing.Point(737, 71)
        Me.qlPercent.Name = "qlPercent"
        Me.qlPercent.Size = New System.Drawing.Size(15, 13)
        Me.qlPercent.TabIndex = 78
        Me.qlPercent.Text = "%"
        '
        'qcbLocalUse
        '
        Me.qcbLocalUse.AssociateLabel = Nothing
        Me.qcbLocalUse.AssociateLabelAutoSize = False
        Me.qcbLocalUse.AssociateLabelHighlightOnFocus = False
        Me.qcbLocalUse.AssociateLabelPadding = 0
        Me.qcbLocalUse.AssociateLabelPosition = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition)
        Me.qcbLocalUse.AssociateLabelText = Nothing
        Me.qcbLocalUse.BackColor = System.Drawing.Color.White
        Me.qcbLocalUse.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.qcbLocalUse.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.qcbLocalUse.Editable = True
        Me.qcbLocalUse.FormattingEnabled = True
        Me.qcbLocalUse.GrowOnGotFocus = False
        Me.qcbLocalUse.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.qcbLocalUse.HasAssociateLabel = False
        Me.qcbLocalUse.IsMasterFile = False
        Me.qcbLocalUse.Location = New System.Drawing.Point(665, 42)
        Me.qcbLocalUse.Name = "qcbLocalUse"
        Me.qcbLocalUse.Size = New System.Drawing.Size(123, 21)
        Me.qcbLocalUse.TabIndex = 4
        '
        'qdpInvoiceDate
        '
        Me.qdpInvoiceDate.AssociateLabel = Nothing
        Me.qdpInvoiceDate.AssociateLabelAutoSize = False
        Me.qdpInvoiceDate.AssociateLabelHighlightOnFocus = False
        Me.qdpInvoiceDate.AssociateLabelPadding = 0
        Me.qdpInvoiceDate.AssociateLabelPosition = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition)
        Me.qdpInvoiceDate.AssociateLabelText = Nothing
        Me.qdpInvoiceDate.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.qdpInvoiceDate.ChangeBackColorOnFocus = True
        Me.qdpInvoiceDate.CustomFormat = "MM/dd/yyyy"
        Me.qdpInvoiceDate.DateOnError = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateOnErrorSpecs)
        Me.qdpInvoiceDate.DateOnScreen = New Date(2007, 9, 19, 0, 0, 0, 0)
        Me.qdpInvoiceDate.DateTimeFormat = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateTimeFormat.MMddyyyy
        Me.qdpInvoiceDate.Editable = True
        Me.qdpInvoiceDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.qdpInvoiceDate.HasAssociateLabel = False
        Me.qdpInvoiceDate.Location = New System.Drawing.Point(255, WM_QUIT)
        Me.qdpInvoiceDate.Name = "qdpInvoiceDate"
        Me.qdpInvoiceDate.Size = New System.Drawing.Size(89, 20)
        Me.qdpInvoiceDate.Style = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDatePickerStyle.DropDown
        Me.qdpInvoiceDate.TabIndex = 1
        Me.qdpInvoiceDate.TabStop = False
        Me.qdpInvoiceDate.Value = New Date(2007, 9, 19, 0, 0, 0, 0)
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.Color.Orange
        Me.Panel1.Controls.Add(Me.qacAccount)
        Me.Panel1.Location = New System.Drawing.Point(820, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(324, 63)
        Me.Panel1.TabIndex = 64
        Me.Panel1.Visible = False
        '
        'qacAccount
        '
        Me.qacAccount.AcctTitle = ""
        Me.qacAccount.AllowDropList = True
        Me.qacAccount.AllowLookUp = False
        Me.qacAccount.AllowPseudo = True
        Me.qacAccount.AllowQuestionMark = True
        Me.qacAccount.AllowQuestionMarksHistory = False
        Me.qacAccount.AssociateLabelAutoSize = False
        Me.qacAccount.AssociateLabelHighlightOnFocus = True
        Me.qacAccount.AssociateLabelPadding = 5
        Me.qacAccount.AssociateLabelPosition = CType(2, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition)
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
        Me.qacAccount.Location = New System.Drawing.Point(13, 20)
        Me.qacAccount.Name = "qacAccount"
        Me.qacAccount.PromptChar = Global.Microsoft.VisualBasic.ChrW(95)
        Me.qacAccount.PseudoMode = False
        Me.qacAccount.SelLength = 0
        Me.qacAccount.SelStart = 0
        Me.qacAccount.Size = New System.Drawing.Size(297, WM_ENDSESSION)
        Me.qacAccount.TabIndex = 64
        Me.qacAccount.TabStop = False
        '
        'qcbWarrantNo
        '
        Me.qcbWarrantNo.AssociateLabel = Nothing
        Me.qcbWarrantNo.AssociateLabelAutoSize = False
        Me.qcbWarrantNo.AssociateLabelHighlightOnFocus = False
        Me.qcbWarrantNo.AssociateLabelPadding = 0
        Me.qcbWarrantNo.AssociateLabelPosition = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition)
        Me.qcbWarrantNo.AssociateLabelText = Nothing
        Me.qcbWarrantNo.BackColor = System.Drawing.Color.LemonChiffon
        Me.qcbWarrantNo.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.qcbWarrantNo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.qcbWarrantNo.Editable = True
        Me.qcbWarrantNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.qcbWarrantNo.FormattingEnabled = True
        Me.qcbWarrantNo.GrowOnGotFocus = False
        Me.qcbWarrantNo.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.qcbWarrantNo.HasAssociateLabel = False
        Me.qcbWarrantNo.IsMasterFile = False
        Me.qcbWarrantNo.Location = New System.Drawing.Point(804, 96)
        Me.qcbWarrantNo.Name = "qcbWarrantNo"
        Me.qcbWarrantNo.Size = New System.Drawing.Size(304, 21)
        Me.qcbWarrantNo.TabIndex = 11
        Me.qcbWarrantNo.Visible = False
        '
        'TeltanorLabel2
        '
        Me.TeltanorLabel2.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel2.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel2.BorderWidth = 1.3!
        Me.TeltanorLabel2.Location = New System.Drawing.Point(12, 71)
        Me.TeltanorLabel2.Name = "TeltanorLabel2"
        Me.TeltanorLabel2.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel2.Size = New System.Drawing.Size(113, 19)
        Me.TeltanorLabel2.TabIndex = WM_QUERYENDSESSION
        Me.TeltanorLabel2.Text = "Batch Number:"
        Me.TeltanorLabel2.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.TeltanorLabel2.WillDrawBorder = True
        '
        'qcbBatchNumber
        '
        Me.qcbBatchNumber.AssociateLabel = Nothing
        Me.qcbBatchNumber.AssociateLabelAutoSize = False
        Me.qcbBatchNumber.AssociateLabelHighlightOnFocus = False
        Me.qcbBatchNumber.AssociateLabelPadding = 0
        Me.qcbBatchNumber.AssociateLabelPosition = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition)
        Me.qcbBatchNumber.AssociateLabelText = Nothing
        Me.qcbBatchNumber.BackColor = System.Drawing.Color.White
        Me.qcbBatchNumber.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.qcbBatchNumber.Editable = True
        Me.qcbBatchNumber.FormattingEnabled = True
        Me.qcbBatchNumber.GrowOnGotFocus = False
        Me.qcbBatchNumber.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.qcbBatchNumber.HasAssociateLabel = False
        Me.qcbBatchNumber.IsMasterFile = False
        Me.qcbBatchNumber.Location = New System.Drawing.Point(164, 67)
        Me.qcbBatchNumber.Name = "qcbBatchNumber"
        Me.qcbBatchNumber.Size = New System.Drawing.Size(249, 21)
        Me.qcbBatchNumber.TabIndex = 7
        '
        'qtbPayvoucher
        '
        Me.qtbPayvoucher.AllowNegativeNumbers = False
        Me.qtbPayvoucher.AssociateLabel = Nothing
        Me.qtbPayvoucher.AssociateLabelAutoSize = False
        Me.qtbPayvoucher.AssociateLabelHighlightOnFocus = False
        Me.qtbPayvoucher.AssociateLabelPadding = 0
        Me.qtbPayvoucher.AssociateLabelPosition = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition)
        Me.qtbPayvoucher.AssociateLabelText = Nothing
        Me.qtbPayvoucher.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbPayvoucher.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbPayvoucher.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbPayvoucher.ChangeBackColorOnFocus = True
        Me.qtbPayvoucher.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Currency
        Me.qtbPayvoucher.Editable = True
        Me.qtbPayvoucher.EnforceLowerCase = False
        Me.qtbPayvoucher.EnforceNormalCase = False
        Me.qtbPayvoucher.EnforceUpperCase = False
        Me.qtbPayvoucher.HasAssociateLabel = False
        Me.qtbPayvoucher.Location = New System.Drawing.Point(131, WM_QUIT)
        Me.qtbPayvoucher.MaxLength = 6
        Me.qtbPayvoucher.MoneyPrecision = 2
        Me.qtbPayvoucher.Name = "qtbPayvoucher"
        Me.qtbPayvoucher.Size = New System.Drawing.Size(67, 20)
        Me.qtbPayvoucher.StripTabsAndNewlinesFromClipboardText = False
        Me.qtbPayvoucher.StripTabsFromClipboardText = True
        Me.qtbPayvoucher.TabIndex = 0
        '
        'qcbSeparateCheck
        '
        Me.qcbSeparateCheck.AutoSize = True
        Me.qcbSeparateCheck.CheckAlign = System.Drawing.ContentAlignment.BottomRight
        Me.qcbSeparateCheck.Editable = True
        Me.qcbSeparateCheck.Location = New System.Drawing.Point(525, WM_QUERYENDSESSION)
        Me.qcbSeparateCheck.Name = "qcbSeparateCheck"
        Me.qcbSeparateCheck.Size = New System.Drawing.Size(154, WM_QUERYENDSESSION)
        Me.qcbSeparateCheck.TabIndex = 2
        Me.qcbSeparateCheck.Text = "Place on separate check:  "
        Me.qcbSeparateCheck.UseVisualStyleBackColor = True
        '
        'TeltanorLabel1
        '
        Me.TeltanorLabel1.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel1.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel1.BorderWidth = 1.3!
        Me.TeltanorLabel1.Location = New System.Drawing.Point(12, 21)
        Me.TeltanorLabel1.Name = "TeltanorLabel1"
        Me.TeltanorLabel1.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel1.Size = New System.Drawing.Size(113, 19)
        Me.TeltanorLabel1.TabIndex = 11
        Me.TeltanorLabel1.Text = "Pay Voucher:"
        Me.TeltanorLabel1.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.TeltanorLabel1.WillDrawBorder = True
        '
        'qtbDescription
        '
        Me.qtbDescription.AllowNegativeNumbers = False
        Me.qtbDescription.AssociateLabel = Nothing
        Me.qtbDescription.AssociateLabelAutoSize = False
        Me.qtbDescription.AssociateLabelHighlightOnFocus = False
        Me.qtbDescription.AssociateLabelPadding = 0
        Me.qtbDescription.AssociateLabelPosition = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition)
        Me.qtbDescription.AssociateLabelText = Nothing
        Me.qtbDescription.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbDescription.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbDescription.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbDescription.ChangeBackColorOnFocus = True
        Me.qtbDescription.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.None
        Me.qtbDescription.Editable = True
        Me.qtbDescription.EnforceLowerCase = False
        Me.qtbDescription.EnforceNormalCase = False
        Me.qtbDescription.EnforceUpperCase = False
        Me.qtbDescription.HasAssociateLabel = False
        Me.qtbDescription.Location = New System.Drawing.Point(131, 44)
        Me.qtbDescription.MaxLength = 30
        Me.qtbDescription.MoneyPrecision = 2
        Me.qtbDescription.Name = "qtbDescription"
        Me.qtbDescription.Size = New System.Drawing.Size(282, 20)
        Me.qtbDescription.StripTabsAndNewlinesFromClipboardText = False
        Me.qtbDescription.StripTabsFromClipboardText = True
        Me.qtbDescription.TabIndex = 3
        '
        'qtbDiscount
        '
        Me.qtbDiscount.AllowNegativeNumbers = False
        Me.qtbDiscount.AssociateLabel = Nothing
        Me.qtbDiscount.AssociateLabelAutoSize = False
        Me.qtbDiscount.AssociateLabelHighlightOnFocus = False
        Me.qtbDiscount.AssociateLabelPadding = 0
        Me.qtbDiscount.AssociateLabelPosition = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition)
        Me.qtbDiscount.AssociateLabelText = Nothing
        Me.qtbDiscount.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbDiscount.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbDiscount.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbDiscount.ChangeBackColorOnFocus = True
        Me.qtbDiscount.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.AllPositive
        Me.qtbDiscount.Editable = True
        Me.qtbDiscount.EnforceLowerCase = False
        Me.qtbDiscount.EnforceNormalCase = False
        Me.qtbDiscount.EnforceUpperCase = False
        Me.qtbDiscount.HasAssociateLabel = False
        Me.qtbDiscount.Location = New System.Drawing.Point(665, 67)
        Me.qtbDiscount.MaxLength = 5
        Me.qtbDiscount.MoneyPrecision = 2
        Me.qtbDiscount.Name = "qtbDiscount"
        Me.qtbDiscount.Size = New System.Drawing.Size(66, 20)
        Me.qtbDiscount.StripTabsAndNewlinesFromClipboardText = False
        Me.qtbDiscount.StripTabsFromClipboardText = True
        Me.qtbDiscount.TabIndex = 8
        Me.qtbDiscount.TabStop = False
        Me.qtbDiscount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'qlDiscount
        '
        Me.qlDiscount.BorderColor = System.Drawing.Color.Blue
        Me.qlDiscount.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlDiscount.BorderWidth = 1.3!
        Me.qlDiscount.Location = New System.Drawing.Point(594, 71)
        Me.qlDiscount.Name = "qlDiscount"
        Me.qlDiscount.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlDiscount.Size = New System.Drawing.Size(69, 19)
        Me.qlDiscount.TabIndex = 29
        Me.qlDiscount.Text = "Discount:"
        Me.qlDiscount.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.qlDiscount.WillDrawBorder = True
        '
        'qtbLocalUse
        '
        Me.qtbLocalUse.AllowNegativeNumbers = False
        Me.qtbLocalUse.AssociateLabel = Nothing
        Me.qtbLocalUse.AssociateLabelAutoSize = False
        Me.qtbLocalUse.AssociateLabelHighlightOnFocus = False
        Me.qtbLocalUse.AssociateLabelPadding = 0
        Me.qtbLocalUse.AssociateLabelPosition = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition)
        Me.qtbLocalUse.AssociateLabelText = Nothing
        Me.qtbLocalUse.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbLocalUse.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbLocalUse.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbLocalUse.ChangeBackColorOnFocus = True
        Me.qtbLocalUse.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.None
        Me.qtbLocalUse.Editable = True
        Me.qtbLocalUse.EnforceLowerCase = False
        Me.qtbLocalUse.EnforceNormalCase = False
        Me.qtbLocalUse.EnforceUpperCase = False
        Me.qtbLocalUse.HasAssociateLabel = False
        Me.qtbLocalUse.Location = New System.Drawing.Point(665, 43)
        Me.qtbLocalUse.MaxLength = 8
        Me.qtbLocalUse.MoneyPrecision = 2
        Me.qtbLocalUse.Name = "qtbLocalUse"
        Me.qtbLocalUse.Size = New System.Drawing.Size(95, 20)
        Me.qtbLocalUse.StripTabsAndNewlinesFromClipboardText = False
        Me.qtbLocalUse.StripTabsFromClipboardText = True
        Me.qtbLocalUse.TabIndex = 9
        '
        'TeltanorLabel4
        '
        Me.TeltanorLabel4.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel4.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel4.BorderWidth = 1.3!
        Me.TeltanorLabel4.Location = New System.Drawing.Point(12, 47)
        Me.TeltanorLabel4.Name = "TeltanorLabel4"
        Me.TeltanorLabel4.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel4.Size = New System.Drawing.Size(113, 19)
        Me.TeltanorLabel4.TabIndex = 15
        Me.TeltanorLabel4.Text = "Description:"
        Me.TeltanorLabel4.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.TeltanorLabel4.WillDrawBorder = True
        '
        'TeltanorLabel3
        '
        Me.TeltanorLabel3.AutoSize = True
        Me.TeltanorLabel3.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel3.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel3.BorderWidth = 1.3!
        Me.TeltanorLabel3.Location = New System.Drawing.Point(204, 21)
        Me.TeltanorLabel3.Name = "TeltanorLabel3"
        Me.TeltanorLabel3.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel3.Size = New System.Drawing.Size(45, 13)
        Me.TeltanorLabel3.TabIndex = 13
        Me.TeltanorLabel3.Text = "Invoice:"
        Me.TeltanorLabel3.WillDrawBorder = True
        '
        'qlLocalUse
        '
        Me.qlLocalUse.BorderColor = System.Drawing.Color.Blue
        Me.qlLocalUse.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlLocalUse.BorderWidth = 1.3!
        Me.qlLocalUse.Location = New System.Drawing.Point(594, 47)
        Me.qlLocalUse.Name = "qlLocalUse"
        Me.qlLocalUse.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlLocalUse.Size = New System.Drawing.Size(69, 19)
        Me.qlLocalUse.TabIndex = 19
        Me.qlLocalUse.Text = "Local Use:"
        Me.qlLocalUse.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.qlLocalUse.WillDrawBorder = True
        '
        'qtbBatchNumber
        '
        Me.qtbBatchNumber.AllowNegativeNumbers = False
        Me.qtbBatchNumber.AssociateLabel = Nothing
        Me.qtbBatchNumber.AssociateLabelAutoSize = False
        Me.qtbBatchNumber.AssociateLabelHighlightOnFocus = False
        Me.qtbBatchNumber.AssociateLabelPadding = 0
        Me.qtbBatchNumber.AssociateLabelPosition = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition)
        Me.qtbBatchNumber.AssociateLabelText = Nothing
        Me.qtbBatchNumber.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbBatchNumber.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbBatchNumber.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbBatchNumber.ChangeBackColorOnFocus = True
        Me.qtbBatchNumber.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.None
        Me.qtbBatchNumber.Editable = False
        Me.qtbBatchNumber.EnforceLowerCase = False
        Me.qtbBatchNumber.EnforceNormalCase = False
        Me.qtbBatchNumber.EnforceUpperCase = False
        Me.qtbBatchNumber.HasAssociateLabel = False
        Me.qtbBatchNumber.Location = New System.Drawing.Point(164, 67)
        Me.qtbBatchNumber.MoneyPrecision = 2
        Me.qtbBatchNumber.Name = "qtbBatchNumber"
        Me.qtbBatchNumber.ReadOnly = True
        Me.qtbBatchNumber.Size = New System.Drawing.Size(249, 20)
        Me.qtbBatchNumber.StripTabsAndNewlinesFromClipboardText = False
        Me.qtbBatchNumber.StripTabsFromClipboardText = True
        Me.qtbBatchNumber.TabIndex = 5
        Me.qtbBatchNumber.Visible = False
        '
        'UcVendorDisplay1
        '
        Me.UcVendorDisplay1.BackColor = System.Drawing.SystemColors.Control
        Me.UcVendorDisplay1.Location = New System.Drawing.Point(1, 94)
        Me.UcVendorDisplay1.Margin = New System.Windows.Forms.Padding(4)
        Me.UcVendorDisplay1.Name = "UcVendorDisplay1"
        Me.UcVendorDisplay1.Size = New System.Drawing.Size(750, 133)
        Me.UcVendorDisplay1.TabIndex = 13
        '
        'TeltanorLabel5
        '
        Me.TeltanorLabel5.AutoSize = True
        Me.TeltanorLabel5.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel5.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel5.BorderWidth = 1.3!
        Me.TeltanorLabel5.Location = New System.Drawing.Point(359, 21)
        Me.TeltanorLabel5.Name = "TeltanorLabel5"
        Me.TeltanorLabel5.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel5.Size = New System.Drawing.Size(23, 13)
        Me.TeltanorLabel5.TabIndex = 83
        Me.TeltanorLabel5.Text = "FY:"
        Me.TeltanorLabel5.WillDrawBorder = True
        '
        'qlPaymentDue
        '
        Me.qlPaymentDue.AutoSize = True
        Me.qlPaymentDue.BorderColor = System.Drawing.Color.Blue
        Me.qlPaymentDue.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlPaymentDue.BorderWidth = 1.3!
        Me.qlPaymentDue.Location = New System.Drawing.Point(430, 71)
        Me.qlPaymentDue.Name = "qlPaymentDue"
        Me.qlPaymentDue.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlPaymentDue.Size = New System.Drawing.Size(74, 13)
        Me.qlPaymentDue.TabIndex = 81
        Me.qlPaymentDue.Text = "Payment Due:"
        Me.qlPaymentDue.WillDrawBorder = True
        '
        'qgPV
        '
        Me.qgPV.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.qgPV.AllowAddNew = True
        Me.qgPV.AllowUserToOrderColumns = True
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qgPV.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.qgPV.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.qgPV.AutoTabInReadOnlyCell = True
        Me.qgPV.BackgroundColor = System.Drawing.SystemColors.Control
        Me.qgPV.ChangeCellOnRightClick = False
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.NullValue = "L"
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.qgPV.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.qgPV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.qgPV.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colAcctLookup, Me.colAcctNumber, Me.colPayment, Me.colDescription, Me.colDescription2, Me.colUseTaxFlag, Me.colUseTax, Me.col1099Flag, Me.colDiscountFlag, Me.colNetPayment, Me.colBdgBal, Me.colSeqNo, Me.colWarrantNo, Me.colRowNumber, Me.colPaymentOld, Me.colAccountOld})
        Me.qgPV.ColumnType = TELTANORSystem.GUI.Controls.TELTANORGridNET.GridColumnType.PayVoucherDetail
        Me.qgPV.ContextMenuStrip = Me.cmsMessagePanel
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.qgPV.DefaultCellStyle = DataGridViewCellStyle3
        Me.qgPV.Editable = True
        Me.qgPV.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.qgPV.FileSaveLocation = ""
        Me.qgPV.GlobalGLDSYSDistrict = Nothing
        Me.qgPV.GridBold = False
        Me.qgPV.GridFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.qgPV.GrowingCombo = False
        Me.qgPV.HeaderBold = False
        Me.qgPV.HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.qgPV.ImportAllowFixedLengthFile = False
        Me.qgPV.ImportAppendData = True
        Me.qgPV.ImportBypassRowsWithDuplicateData = False
        Me.qgPV.ImportColumns = 0
        Me.qgPV.ImportFileLocation = Nothing
        Me.qgPV.ImportFixedLengthFileFilter = ""
        Me.qgPV.ImportFixedLengthFileFilterCol = -1
        Me.qgPV.ImportMaximumRows = 80
        Me.qgPV.ImportProcessEveryAcctLine = False
        Me.qgPV.ImportRemoveHeader = True
        Me.qgPV.ImportReturnFixedLengthFileRow = False
        Me.qgPV.InterceptTabs = True
        Me.qgPV.JustCalculateNoOfPages = False
        Me.qgPV.Location = New System.Drawing.Point(0, 25)
        Me.qgPV.Name = "qgPV"
        Me.qgPV.Persistence = False
        Me.qgPV.PresetNewAccountClassColumnWithWildCards = False
        Me.qgPV.ProcessBackTabKeyPressed = False
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.Format = "N0"
        DataGridViewCellStyle4.NullValue = Nothing
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.qgPV.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.qgPV.RowHeadersWidth = 50
        Me.qgPV.RowHeight = WM_ENDSESSION
        Me.qgPV.Size = New System.Drawing.Size(1155, 226)
        Me.qgPV.SmartCombo = False
        Me.qgPV.TabIndex = 1
        Me.qgPV.WordWrap = True
        '
        'colAcctLookup
        '
        Me.colAcctLookup.DataPropertyName = COLN_AcctLookup
        Me.colAcctLookup.HeaderText = ""
        Me.colAcctLookup.MinimumWidth = 6
        Me.colAcctLookup.Name = COLN_AcctLookup
        Me.colAcctLookup.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colAcctLookup.Text = ""
        Me.colAcctLookup.ToolTipText = "Account Lookup"
        Me.colAcctLookup.Width = 25
        '
        'colAcctNumber
        '
        Me.colAcctNumber.DataPropertyName = COLN_AcctNumber
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.Padding = New System.Windows.Forms.Padding(4, 0, 0, 0)
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colAcctNumber.DefaultCellStyle = DataGridViewCellStyle5
        Me.colAcctNumber.HeaderText = "Account Number"
        Me.colAcctNumber.MinimumWidth = 6
        Me.colAcctNumber.Name = COLN_AcctNumber
        Me.colAcctNumber.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colAcctNumber.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.colAcctNumber.Width = 340
        '
        'colPayment
        '
        Me.colPayment.DataPropertyName = COLN_Payment
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle6.Format = "N2"
        DataGridViewCellStyle6.NullValue = Nothing
        Me.colPayment.DefaultCellStyle = DataGridViewCellStyle6
        Me.colPayment.HeaderText = "$ Payment"
        Me.colPayment.MinimumWidth = 6
        Me.colPayment.Name = COLN_Payment
        Me.colPayment.Width = 125
        '
        'colDescription
        '
        Me.colDescription.DataPropertyName = COLN_Description
        Me.colDescription.HeaderText = "Invoice Number (Old Description)"
        Me.colDescription.MinimumWidth = 6
        Me.colDescription.Name = COLN_Description
        Me.colDescription.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colDescription.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.colDescription.StripTabsAndNewlinesFromClipboard = True
        Me.colDescription.ToolTipText = "This is the old description column."
        Me.colDescription.Width = 300
        '
        'colDescription2
        '
        Me.colDescription2.HeaderText = "Additional Description"
        Me.colDescription2.MaxInputLength = 30
        Me.colDescription2.MinimumWidth = 6
        Me.colDescription2.Name = COLN_Description2
        Me.colDescription2.ToolTipText = "This is the new description column."
        Me.colDescription2.Width = 300
        '
        'colUseTaxFlag
        '
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colUseTaxFlag.DefaultCellStyle = DataGridViewCellStyle7
        Me.colUseTaxFlag.HeaderText = STR_UseTaxFlag
        Me.colUseTaxFlag.MinimumWidth = 6
        Me.colUseTaxFlag.Name = COLN_UseTaxFlag
        Me.colUseTaxFlag.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colUseTaxFlag.Width = 125
        '
        'colUseTax
        '
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle8.Format = "N2"
        Me.colUseTax.DefaultCellStyle = DataGridViewCellStyle8
        Me.colUseTax.HeaderText = "$ Use Tax"
        Me.colUseTax.MinimumWidth = 6
        Me.colUseTax.Name = COLN_UseTax
        Me.colUseTax.ReadOnly = True
        Me.colUseTax.Width = 125
        '
        'col1099Flag
        '
        Me.col1099Flag.DataPropertyName = "col1099"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.col1099Flag.DefaultCellStyle = DataGridViewCellStyle9
        Me.col1099Flag.HeaderText = STR_1099Flag
        Me.col1099Flag.MinimumWidth = 6
        Me.col1099Flag.Name = COLN_1099Flag
        Me.col1099Flag.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.col1099Flag.Width = 125
        '
        'colDiscountFlag
        '
        Me.colDiscountFlag.DataPropertyName = "colDiscount"
        Me.colDiscountFlag.FalseValue = "False"
        Me.colDiscountFlag.HeaderText = STR_DiscountFlag
        Me.colDiscountFlag.MinimumWidth = 6
        Me.colDiscountFlag.Name = COLN_DiscountFlag
        Me.colDiscountFlag.TrueValue = "True"
        Me.colDiscountFlag.Width = 125
        '
        'colNetPayment
        '
        Me.colNetPayment.DataPropertyName = COLN_NetPayment
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle10.Format = "N2"
        Me.colNetPayment.DefaultCellStyle = DataGridViewCellStyle10
        Me.colNetPayment.HeaderText = "$ Net Payment"
        Me.colNetPayment.MinimumWidth = 6
        Me.colNetPayment.Name = COLN_NetPayment
        Me.colNetPayment.ReadOnly = True
        Me.colNetPayment.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colNetPayment.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colNetPayment.Width = 125
        '
        'colBdgBal
        '
        Me.colBdgBal.DataPropertyName = COLN_BdgBal
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle11.Format = "N2"
        Me.colBdgBal.DefaultCellStyle = DataGridViewCellStyle11
        Me.colBdgBal.HeaderText = "$ Budget Balance"
        Me.colBdgBal.MinimumWidth = 6
        Me.colBdgBal.Name = COLN_BdgBal
        Me.colBdgBal.ReadOnly = True
        Me.colBdgBal.Width = 125
        '
        'colSeqNo
        '
        Me.colSeqNo.HeaderText = "SeqNo"
        Me.colSeqNo.MinimumWidth = 6
        Me.colSeqNo.Name = COLN_SeqNo
        Me.colSeqNo.ReadOnly = True
        Me.colSeqNo.Visible = False
        Me.colSeqNo.Width = 125
        '
        'colWarrantNo
        '
        Me.colWarrantNo.HeaderText = "WarrantNo"
        Me.colWarrantNo.MinimumWidth = 6
        Me.colWarrantNo.Name = COLN_WarrantNo
        Me.colWarrantNo.ReadOnly = True
        Me.colWarrantNo.Visible = False
        Me.colWarrantNo.Width = 125
        '
        'colRowNumber
        '
        Me.colRowNumber.HeaderText = "Row #"
        Me.colRowNumber.MinimumWidth = 6
        Me.colRowNumber.Name = COLN_RowNumber
        Me.colRowNumber.ReadOnly = True
        Me.colRowNumber.Visible = False
        Me.colRowNumber.Width = 125
        '
        'colPaymentOld
        '
        Me.colPaymentOld.HeaderText = "Old Payment Amount"
        Me.colPaymentOld.MinimumWidth = 6
        Me.colPaymentOld.Name = COLN_PaymentOld
        Me.colPaymentOld.Visible = False
        Me.colPaymentOld.Width = 125
        '
        'colAccountOld
        '
        Me.colAccountOld.HeaderText = "old account"
        Me.colAccountOld.MinimumWidth = 6
        Me.colAccountOld.Name = COLN_AccountOld
        Me.colAccountOld.Visible = False
        Me.colAccountOld.Width = 125
        '
        'cmsMessagePanel
        '
        Me.cmsMessagePanel.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.cmsMessagePanel.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmsMessagePanel_Copy, Me.cmsMessagePanel_Clear})
        Me.cmsMessagePanel.Name = "ContextMenuStrip_MessagePanel"
        Me.cmsMessagePanel.Size = New System.Drawing.Size(103, 48)
        '
        'cmsMessagePanel_Copy
        '
        Me.cmsMessagePanel_Copy.Name = "cmsMessagePanel_Copy"
        Me.cmsMessagePanel_Copy.Size = New System.Drawing.Size(102, WM_ENDSESSION)
        Me.cmsMessagePanel_Copy.Text = "Copy"
        '
        'cmsMessagePanel_Clear
        '
        Me.cmsMessagePanel_Clear.Name = "cmsMessagePanel_Clear"
        Me.cmsMessagePanel_Clear.Size = New System.Drawing.Size(102, WM_ENDSESSION)
        Me.cmsMessagePanel_Clear.Text = "Clear"
        '
        'tsGrid
        '
        Me.tsGrid.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.tsGrid.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbAddRow, Me.tsbDeleteRow, Me.tslPseudoMode})
        Me.tsGrid.Location = New System.Drawing.Point(0, 0)
        Me.tsGrid.Name = "tsGrid"
        Me.tsGrid.Size = New System.Drawing.Size(1156, 27)
        Me.tsGrid.TabIndex = 0
        Me.tsGrid.Text = "ToolStrip1"
        '
        'tsbAddRow
        '
        Me.tsbAddRow.Image = CType(resources.GetObject("tsbAddRow.Image"), System.Drawing.Image)
        Me.tsbAddRow.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbAddRow.Name = "tsbAddRow"
        Me.tsbAddRow.Size = New System.Drawing.Size(156, 24)
        Me.tsbAddRow.Text = "Open Next Row [Alt+&A]"
        '
        'tsbDeleteRow
        '
        Me.tsbDeleteRow.Image = CType(resources.GetObject("tsbDeleteRow.Image"), System.Drawing.Image)
        Me.tsbDeleteRow.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDeleteRow.Name = "tsbDeleteRow"
        Me.tsbDeleteRow.Size = New System.Drawing.Size(179, 24)
        Me.tsbDeleteRow.Text = "Delete Selected Row [Alt+&D]"
        '
        'tslPseudoMode
        '
        Me.tslPseudoMode.Name = "tslPseudoMode"
        Me.tslPseudoMode.Size = New System.Drawing.Size(80, 24)
        Me.tslPseudoMode.Text = "Pseudo mode"
        Me.tslPseudoMode.Visible = False
        '
        'ccPVLines
        '
        Me.ccPVLines.Location = New System.Drawing.Point(0, 0)
        Me.ccPVLines.Margin = New System.Windows.Forms.Padding(4)
        Me.ccPVLines.Name = "ccPVLines"
        Me.ccPVLines.RowCount = 0
        Me.ccPVLines.Size = New System.Drawing.Size(100, 100)
        Me.ccPVLines.TabIndex = 15
        Me.ccPVLines.TabStop = False
        '
        'TeltanorPanel1
        '
        Me.TeltanorPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TeltanorPanel1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.TeltanorPanel1.BackColor2 = System.Drawing.SystemColors.ControlDark
        Me.TeltanorPanel1.BorderColor = System.Drawing.Color.Black
        Me.TeltanorPanel1.Controls.Add(Me.txtTotalPayment)
        Me.TeltanorPanel1.Controls.Add(Me.txtTotalUseTax)
        Me.TeltanorPanel1.Controls.Add(Me.txtTotalNetPayment)
        Me.TeltanorPanel1.Controls.Add(Me.Label2)
        Me.TeltanorPanel1.Controls.Add(Me.Label1)
        Me.TeltanorPanel1.Controls.Add(Me.Label3)
        Me.TeltanorPanel1.Curvature = 10
        Me.TeltanorPanel1.CurveMode = TELTANORSystem.GUI.Controls.CornerCurveMode.None
        Me.TeltanorPanel1.Location = New System.Drawing.Point(1, 628)
        Me.TeltanorPanel1.Name = "TeltanorPanel1"
        Me.TeltanorPanel1.Padding = New System.Windows.Forms.Padding(10)
        Me.TeltanorPanel1.Size = New System.Drawing.Size(1155, 34)
        Me.TeltanorPanel1.TabIndex = 1
        '
        'txtTotalPayment
        '
        Me.txtTotalPayment.AllowNegativeNumbers = False
        Me.txtTotalPayment.AssociateLabel = Nothing
        Me.txtTotalPayment.AssociateLabelAutoSize = False
        Me.txtTotalPayment.AssociateLabelHighlightOnFocus = False
        Me.txtTotalPayment.AssociateLabelPadding = 0
        Me.txtTotalPayment.AssociateLabelPosition = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition)
        Me.txtTotalPayment.AssociateLabelText = Nothing
        Me.txtTotalPayment.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtTotalPayment.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtTotalPayment.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtTotalPayment.ChangeBackColorOnFocus = True
        Me.txtTotalPayment.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.None
        Me.txtTotalPayment.Editable = False
        Me.txtTotalPayment.EnforceLowerCase = False
        Me.txtTotalPayment.EnforceNormalCase = False
        Me.txtTotalPayment.EnforceUpperCase = False
        Me.txtTotalPayment.HasAssociateLabel = False
        Me.txtTotalPayment.Location = New System.Drawing.Point(266, 6)
        Me.txtTotalPayment.MoneyPrecision = 2
        Me.txtTotalPayment.Name = "txtTotalPayment"
        Me.txtTotalPayment.ReadOnly = True
        Me.txtTotalPayment.Size = New System.Drawing.Size(116, 20)
        Me.txtTotalPayment.StripTabsAndNewlinesFromClipboardText = False
        Me.txtTotalPayment.StripTabsFromClipboardText = True
        Me.txtTotalPayment.TabIndex = 1
        Me.txtTotalPayment.TabStop = False
        Me.txtTotalPayment.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTotalUseTax
        '
        Me.txtTotalUseTax.AllowNegativeNumbers = False
        Me.txtTotalUseTax.AssociateLabel = Nothing
        Me.txtTotalUseTax.AssociateLabelAutoSize = False
        Me.txtTotalUseTax.AssociateLabelHighlightOnFocus = False
        Me.txtTotalUseTax.AssociateLabelPadding = 0
        Me.txtTotalUseTax.AssociateLabelPosition = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition)
        Me.txtTotalUseTax.AssociateLabelText = Nothing
        Me.txtTotalUseTax.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtTotalUseTax.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtTotalUseTax.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtTotalUseTax.ChangeBackColorOnFocus = True
        Me.txtTotalUseTax.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.None
        Me.txtTotalUseTax.Editable = False
        Me.txtTotalUseTax.EnforceLowerCase = False
        Me.txtTotalUseTax.EnforceNormalCase = False
        Me.txtTotalUseTax.EnforceUpperCase = False
        Me.txtTotalUseTax.HasAssociateLabel = False
        Me.txtTotalUseTax.Location = New System.Drawing.Point(666, 6)
        Me.txtTotalUseTax.MoneyPrecision = 2
        Me.txtTotalUseTax.Name = "txtTotalUseTax"
        Me.txtTotalUseTax.ReadOnly = True
        Me.txtTotalUseTax.Size = New System.Drawing.Size(116, 20)
        Me.txtTotalUseTax.StripTabsAndNewlinesFromClipboardText = False
        Me.txtTotalUseTax.StripTabsFromClipboardText = True
        Me.txtTotalUseTax.TabIndex = 5
        Me.txtTotalUseTax.TabStop = False
        Me.txtTotalUseTax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTotalNetPayment
        '
        Me.txtTotalNetPayment.AllowNegativeNumbers = False
        Me.txtTotalNetPayment.AssociateLabel = Nothing
        Me.txtTotalNetPayment.AssociateLabelAutoSize = False
        Me.txtTotalNetPayment.AssociateLabelHighlightOnFocus = False
        Me.txtTotalNetPayment.AssociateLabelPadding = 0
        Me.txtTotalNetPayment.AssociateLabelPosition = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition)
        Me.txtTotalNetPayment.AssociateLabelText = Nothing
        Me.txtTotalNetPayment.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtTotalNetPayment.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtTotalNetPayment.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtTotalNetPayment.ChangeBackColorOnFocus = True
        Me.txtTotalNetPayment.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.None
        Me.txtTotalNetPayment.Editable = False
        Me.txtTotalNetPayment.EnforceLowerCase = False
        Me.txtTotalNetPayment.EnforceNormalCase = False
        Me.txtTotalNetPayment.EnforceUpperCase = False
        Me.txtTotalNetPayment.HasAssociateLabel = False
        Me.txtTotalNetPayment.Location = New System.Drawing.Point(466, 6)
        Me.txtTotalNetPayment.MoneyPrecision = 2
        Me.txtTotalNetPayment.Name = "txtTotalNetPayment"
        Me.txtTotalNetPayment.ReadOnly = True
        Me.txtTotalNetPayment.Size = New System.Drawing.Size(116, 20)
        Me.txtTotalNetPayment.StripTabsAndNewlinesFromClipboardText = False
        Me.txtTotalNetPayment.StripTabsFromClipboardText = True
        Me.txtTotalNetPayment.TabIndex = 3
        Me.txtTotalNetPayment.TabStop = False
        Me.txtTotalNetPayment.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(167, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(97, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Payment Total:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(567, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(97, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Use Tax Total:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(367, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(97, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Net Total:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmsGrid
        '
        Me.cmsGrid.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.cmsGrid.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOpenNextRow, Me.mnuSelectRow, Me.mnuDeleteSelectedRow, Me.ToolStripSeparator5, Me.mnuDefaultColumnOrder, Me.mnuDefaultColumnWidths, Me.ToolStripSeparator4, Me.mnuAutoSizeColumns, Me.mnuAutoSizeRows, Me.mnuAutoSizeColumn, Me.mnuAutoSizeSelectedRow})
        Me.cmsGrid.Name = "ContextMenuStrip1"
        Me.cmsGrid.Size = New System.Drawing.Size(219, 214)
        '
        'mnuOpenNextRow
        '
        Me.mnuOpenNextRow.Name = "mnuOpenNextRow"
        Me.mnuOpenNextRow.ShortcutKeyDisplayString = "Alt+A"
        Me.mnuOpenNextRow.Size = New System.Drawing.Size(218, WM_ENDSESSION)
        Me.mnuOpenNextRow.Text = "Open Next Row"
        '
        'mnuSelectRow
        '
        Me.mnuSelectRow.Name = "mnuSelectRow"
        Me.mnuSelectRow.Size = New System.Drawing.Size(218, WM_ENDSESSION)
        Me.mnuSelectRow.Text = "Select Row"
        '
        'mnuDeleteSelectedRow
        '
        Me.mnuDeleteSelectedRow.Name = "mnuDeleteSelectedRow"
        Me.mnuDeleteSelectedRow.ShortcutKeyDisplayString = "Alt+D"
        Me.mnuDeleteSelectedRow.Size = New System.Drawing.Size(218, WM_ENDSESSION)
        Me.mnuDeleteSelectedRow.Text = "Delete Selected Row"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(215, 6)
        '
        'mnuDefaultColumnOrder
        '
        Me.mnuDefaultColumnOrder.Name = "mnuDefaultColumnOrder"
        Me.mnuDefaultColumnOrder.Size = New System.Drawing.Size(218, WM_ENDSESSION)
        Me.mnuDefaultColumnOrder.Text = "Default Column Order"
        '
        'mnuDefaultColumnWidths
        '
        Me.mnuDefaultColumnWidths.Name = "mnuDefaultColumnWidths"
        Me.mnuDefaultColumnWidths.Size = New System.Drawing.Size(218, WM_ENDSESSION)
        Me.mnuDefaultColumnWidths.Text = "Default Column Widths"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(215, 6)
        '
        'mnuAutoSizeColumns
        '
        Me.mnuAutoSizeColumns.Name = "mnuAutoSizeColumns"
        Me.mnuAutoSizeColumns.Size = New System.Drawing.Size(218, WM_ENDSESSION)
        Me.mnuAutoSizeColumns.Text = "AutoSize Columns"
        '
        'mnuAutoSizeRows
        '
        Me.mnuAutoSizeRows.Name = "mnuAutoSizeRows"
        Me.mnuAutoSizeRows.Size = New System.Drawing.Size(218, WM_ENDSESSION)
        Me.mnuAutoSizeRows.Text = "AutoSize Rows"
        '
        'mnuAutoSizeColumn
        '
        Me.mnuAutoSizeColumn.Name = "mnuAutoSizeColumn"
        Me.mnuAutoSizeColumn.Size = New System.Drawing.Size(218, WM_ENDSESSION)
        Me.mnuAutoSizeColumn.Text = "AutoSize Selected Column"
        '
        'mnuAutoSizeSelectedRow
        '
        Me.mnuAutoSizeSelectedRow.Name = "mnuAutoSizeSelectedRow"
        Me.mnuAutoSizeSelectedRow.Size = New System.Drawing.Size(218, WM_ENDSESSION)
        Me.mnuAutoSizeSelectedRow.Text = "AutoSize Selected Row"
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
        Me.StatusStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsslTaxIDTitle, Me.tsslTaxID, Me.tsslDatePaidTitle, Me.tsslDatePaid, Me.tsslHoldFlag, Me.tsslWarrantNoTitle, Me.tsslWarrantNo})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 49)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1156, 20)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 4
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
        Me.tsslWarrantNo.Size = New System.Drawing.Size(732, 15)
        Me.tsslWarrantNo.Spring = True
        Me.tsslWarrantNo.TextAlign = System.Drawing.ContentAlignment.TopLeft
        '
        'frmPVInfoX
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(1156, 686)
        Me.Controls.Add(Me.TeltanorPanel1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.tsPVInfo)
        Me.Controls.Add(Me.MenuStrip1)
        Me.KeyPreview = True
        Me.MinimumSize = New System.Drawing.Size(810, 566)
        Me.Name = "frmPVInfoX"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.Text = "Pay Voucher"
        Me.tsPVInfo.ResumeLayout(False)
        Me.tsPVInfo.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.qgPV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmsMessagePanel.ResumeLayout(False)
        Me.tsGrid.ResumeLayout(False)
        Me.tsGrid.PerformLayout()
        Me.TeltanorPanel1.ResumeLayout(False)
        Me.TeltanorPanel1.PerformLayout()
        Me.cmsGrid.ResumeLayout(False)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
