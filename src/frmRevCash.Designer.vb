Partial Class frmRevCash
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRevCash))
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
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.lblAuditInfo = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.tsPVInfo = New System.Windows.Forms.ToolStrip()
        Me.tsbSaveandReturn = New System.Windows.Forms.ToolStripButton()
        Me.tsbSaveandStay = New System.Windows.Forms.ToolStripButton()
        Me.tsbExit = New System.Windows.Forms.ToolStripButton()
        Me.tsbAdd = New System.Windows.Forms.ToolStripButton()
        Me.tsbAddFromRC = New System.Windows.Forms.ToolStripButton()
        Me.tsbDelete = New System.Windows.Forms.ToolStripButton()
        Me.tsbChange = New System.Windows.Forms.ToolStripButton()
        Me.tsbInspect = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbPrintScreen = New System.Windows.Forms.ToolStripButton()
        Me.tsbGridOutput = New System.Windows.Forms.ToolStripButton()
        Me.tsbGridImport = New System.Windows.Forms.ToolStripButton()
        Me.tsbInstaprint = New System.Windows.Forms.ToolStripButton()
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
        Me.inpMain = New TELTANORSystem.TELTANORInstaPrint()
        Me.qcbLocalUse = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.qacAccount = New TELTANORSystem.GUI.Controls.TELTANORAccountClass()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFile_OverridePW = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFile_Exit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOptions = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOptions_SaveAndReturn = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOptions_SaveAndStay = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOptions_AddNewRC = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOptions_AddFromRC = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOptions_Change = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOptions_Inspect = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOptions_DeleteRC = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuOptions_PrintScreen = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOptions_GridOutput = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOptions_GridImport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOptions_Instaprint = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuOptions_FirstRecord = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOptions_PreviousRecord = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOptions_NextRecord = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOptions_LastRecord = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOptions_WrapRecords = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuOptions_DoubleClickForLookup = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmAttachments = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUserSec = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUS_AccessFlag = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUS_AllowAddRC = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUS_AllowDeleteRC = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUS_AllowChangeUnpaidRC = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUS_AllowIncreaseRCBalance = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblBatchEnvironment = New System.Windows.Forms.Label()
        Me.qdpInvoiceDate = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2()
        Me.BackgroundWorker2 = New System.ComponentModel.BackgroundWorker()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.ccPVLines = New TELTANORSystem.GUI.Controls.TELTANORControlContainer()
        Me.qcbBatchRefresh = New TELTANORSystem.GUI.Controls.TELTANORCommandButton()
        Me.qcbWarrantNo = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.qtbBatchNumber = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel2 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qtbDiscount = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel8 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qtbLocalUse = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.qtbFY = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel7 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.UcBatchInfoLabel1 = New CybeLia.ucBatchInfoLabel()
        Me.txtLog = New System.Windows.Forms.TextBox()
        Me.qlPaymentDue = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.qdpPaymentDue = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2()
        Me.qtbTNXNo = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.qcbBatchNumber = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.TeltanorLabel1 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qtbDescription = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel4 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel3 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlLocalUse = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.UcVendorDisplay1 = New CybeLia.ucVendorDisplay()
        Me.tsGrid = New System.Windows.Forms.ToolStrip()
        Me.tsbAddRow = New System.Windows.Forms.ToolStripButton()
        Me.tsbDeleteRow = New System.Windows.Forms.ToolStripButton()
        Me.tslPseudoMode = New System.Windows.Forms.ToolStripLabel()
        Me.qgPV = New TELTANORSystem.GUI.Controls.TELTANORGridNET()
        Me.colAcctLookup = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.colAcctNumber = New TELTANORSystem.GUI.Controls.TELTANORAccountClassColumn()
        Me.colVendorLookup = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.colVendorNumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colVendorName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPayment = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCheckNo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTransDate = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2Column()
        Me.col1099 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colDiscount = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colNetPayment = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBdgBal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOverdrawnAmt = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colRemainBal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFundStatus = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFY = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuGridDefaultColumnWidths = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDefaultColumnOrder = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuAutoSizeColumns = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAutoSizeRows = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAutoSizeColumn = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAutoSizeSelectedRow = New System.Windows.Forms.ToolStripMenuItem()
        Me.qtbPaymentTotal = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.qlPaymentTotal = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me._PVDetailBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.tmrGridVendor = New System.Windows.Forms.Timer(Me.components)
        Me.tmrGridAcctFocus = New System.Windows.Forms.Timer(Me.components)
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.tsslTaxIDTitle = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsslTaxID = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsslDatePaidTitle = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsslDatePaid = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsslHoldFlag = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsslWarrantNoTitle = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsslWarrantNo = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ContextMenuStrip_MessagePanel = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmsMessagePanel_Copy = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsMessagePanel_Clear = New System.Windows.Forms.ToolStripMenuItem()
        Me.TeltanorPanel1 = New TELTANORSystem.GUI.Controls.TELTANORPanel()
        Me.tsPVInfo.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.tsGrid.SuspendLayout()
        CType(Me.qgPV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me._PVDetailBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        Me.ContextMenuStrip_MessagePanel.SuspendLayout()
        Me.TeltanorPanel1.SuspendLayout()
        Me.SuspendLayout()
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
        Me.lblAuditInfo.Location = New System.Drawing.Point(0, 312)
        Me.lblAuditInfo.Name = "lblAuditInfo"
        Me.lblAuditInfo.OnFocusForeColor = System.Drawing.Color.Blue
        Me.lblAuditInfo.Size = New System.Drawing.Size(826, 24)
        Me.lblAuditInfo.TabIndex = 26
        Me.lblAuditInfo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblAuditInfo.WillDrawBorder = True
        '
        'tsPVInfo
        '
        Me.tsPVInfo.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.tsPVInfo.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbSaveandReturn, Me.tsbSaveandStay, Me.tsbExit, Me.tsbAdd, Me.tsbAddFromRC, Me.tsbDelete, Me.tsbChange, Me.tsbInspect, Me.ToolStripSeparator3, Me.tsbPrintScreen, Me.tsbGridOutput, Me.tsbGridImport, Me.tsbInstaprint, Me.tsSeparator1, Me.tsbFirst, Me.tsbPrevious, Me.tsbNext, Me.tsbLast, Me.tsbStopVendorLookup, Me.tsbStopAccountLookup, Me.tsbLoadTestAccounts, Me.ToolStripSeparator8, Me.tsbAttachments})
        Me.tsPVInfo.Location = New System.Drawing.Point(0, 24)
        Me.tsPVInfo.Name = "tsPVInfo"
        Me.tsPVInfo.Size = New System.Drawing.Size(826, 31)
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
        Me.tsbAdd.Text = "Add New RC (Ctrl-F6)"
        '
        'tsbAddFromRC
        '
        Me.tsbAddFromRC.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbAddFromRC.Image = CType(resources.GetObject("tsbAddFromRC.Image"), System.Drawing.Image)
        Me.tsbAddFromRC.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbAddFromRC.Name = "tsbAddFromRC"
        Me.tsbAddFromRC.Size = New System.Drawing.Size(28, 28)
        Me.tsbAddFromRC.Text = "ToolStripButton1"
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
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 31)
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
        'tsbGridOutput
        '
        Me.tsbGridOutput.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbGridOutput.Image = CType(resources.GetObject("tsbGridOutput.Image"), System.Drawing.Image)
        Me.tsbGridOutput.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbGridOutput.Name = "tsbGridOutput"
        Me.tsbGridOutput.Size = New System.Drawing.Size(28, 28)
        Me.tsbGridOutput.Text = "GridOutput"
        '
        'tsbGridImport
        '
        Me.tsbGridImport.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbGridImport.Image = CType(resources.GetObject("tsbGridImport.Image"), System.Drawing.Image)
        Me.tsbGridImport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbGridImport.Name = "tsbGridImport"
        Me.tsbGridImport.Size = New System.Drawing.Size(28, 28)
        Me.tsbGridImport.Text = "ToolStripButton1"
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
        Me.tsbPrevious.ToolTipText = "Previous" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(wrap to last record)"
        '
        'tsbNext
        '
        Me.tsbNext.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbNext.Image = CType(resources.GetObject("tsbNext.Image"), System.Drawing.Image)
        Me.tsbNext.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbNext.Name = "tsbNext"
        Me.tsbNext.Size = New System.Drawing.Size(28, 28)
        Me.tsbNext.Text = "Next"
        Me.tsbNext.ToolTipText = "Next" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(wrap to first record)"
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
        Me.tsbLoadTestAccounts.Size = New System.Drawing.Size(114, 19)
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
        'inpMain
        '
        Me.inpMain.Caption = Nothing
        Me.inpMain.FileSaveLocation = Nothing
        Me.inpMain.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.inpMain.FormHeight = 0
        Me.inpMain.FormLeft = 0
        Me.inpMain.FormTop = 0
        Me.inpMain.FormWidth = 0
        Me.inpMain.Location = New System.Drawing.Point(665, 9)
        Me.inpMain.Name = "inpMain"
        Me.inpMain.Size = New System.Drawing.Size(10, 10)
        Me.inpMain.TabIndex = 9
        Me.inpMain.Visible = False
        '
        'qcbLocalUse
        '
        Me.qcbLocalUse.AssociateLabel = Nothing
        Me.qcbLocalUse.AssociateLabelAutoSize = False
        Me.qcbLocalUse.AssociateLabelHighlightOnFocus = False
        Me.qcbLocalUse.AssociateLabelPadding = 0
        Me.qcbLocalUse.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.qcbLocalUse.AssociateLabelText = Nothing
        Me.qcbLocalUse.BackColor = System.Drawing.Color.LemonChiffon
        Me.qcbLocalUse.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.qcbLocalUse.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.qcbLocalUse.Editable = False
        Me.qcbLocalUse.Enabled = False
        Me.qcbLocalUse.FormattingEnabled = True
        Me.qcbLocalUse.GrowOnGotFocus = False
        Me.qcbLocalUse.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.qcbLocalUse.HasAssociateLabel = False
        Me.qcbLocalUse.IsMasterFile = False
        Me.qcbLocalUse.Location = New System.Drawing.Point(529, 13)
        Me.qcbLocalUse.Name = "qcbLocalUse"
        Me.qcbLocalUse.Size = New System.Drawing.Size(123, 21)
        Me.qcbLocalUse.TabIndex = 8
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.qacAccount)
        Me.Panel1.Location = New System.Drawing.Point(681, 18)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(145, 63)
        Me.Panel1.TabIndex = 10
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
        Me.qacAccount.Location = New System.Drawing.Point(13, 23)
        Me.qacAccount.Name = "qacAccount"
        Me.qacAccount.PromptChar = Global.Microsoft.VisualBasic.ChrW(95)
        Me.qacAccount.PseudoMode = False
        Me.qacAccount.SelLength = 0
        Me.qacAccount.SelStart = 0
        Me.qacAccount.Size = New System.Drawing.Size(119, 22)
        Me.qacAccount.TabIndex = 0
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuOptions, Me.mnuHelp, Me.mnuUserSec})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(826, 24)
        Me.MenuStrip1.TabIndex = 2
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile_OverridePW, Me.mnuFile_Exit})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(37, 20)
        Me.mnuFile.Text = "&File"
        '
        'mnuFile_OverridePW
        '
        Me.mnuFile_OverridePW.Enabled = False
        Me.mnuFile_OverridePW.Name = "mnuFile_OverridePW"
        Me.mnuFile_OverridePW.Size = New System.Drawing.Size(211, 22)
        Me.mnuFile_OverridePW.Text = "Enter Override Password..."
        '
        'mnuFile_Exit
        '
        Me.mnuFile_Exit.Name = "mnuFile_Exit"
        Me.mnuFile_Exit.ShortcutKeys = System.Windows.Forms.Keys.F12
        Me.mnuFile_Exit.Size = New System.Drawing.Size(211, 22)
        Me.mnuFile_Exit.Text = "Exit"
        '
        'mnuOptions
        '
        Me.mnuOptions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOptions_SaveAndReturn, Me.mnuOptions_SaveAndStay, Me.mnuOptions_AddNewRC, Me.mnuOptions_AddFromRC, Me.mnuOptions_Change, Me.mnuOptions_Inspect, Me.mnuOptions_DeleteRC, Me.ToolStripSeparator1, Me.mnuOptions_PrintScreen, Me.mnuOptions_GridOutput, Me.mnuOptions_GridImport, Me.mnuOptions_Instaprint, Me.ToolStripSeparator2, Me.mnuOptions_FirstRecord, Me.mnuOptions_PreviousRecord, Me.mnuOptions_NextRecord, Me.mnuOptions_LastRecord, Me.mnuOptions_WrapRecords, Me.ToolStripSeparator4, Me.mnuOptions_DoubleClickForLookup, Me.tsmAttachments})
        Me.mnuOptions.Name = "mnuOptions"
        Me.mnuOptions.Size = New System.Drawing.Size(61, 20)
        Me.mnuOptions.Text = "&Options"
        '
        'mnuOptions_SaveAndReturn
        '
        Me.mnuOptions_SaveAndReturn.Name = "mnuOptions_SaveAndReturn"
        Me.mnuOptions_SaveAndReturn.ShortcutKeys = System.Windows.Forms.Keys.F2
        Me.mnuOptions_SaveAndReturn.Size = New System.Drawing.Size(266, 22)
        Me.mnuOptions_SaveAndReturn.Text = "Save and Return"
        '
        'mnuOptions_SaveAndStay
        '
        Me.mnuOptions_SaveAndStay.Name = "mnuOptions_SaveAndStay"
        Me.mnuOptions_SaveAndStay.ShortcutKeys = System.Windows.Forms.Keys.F9
        Me.mnuOptions_SaveAndStay.Size = New System.Drawing.Size(266, 22)
        Me.mnuOptions_SaveAndStay.Text = "Save and Stay"
        '
        'mnuOptions_AddNewRC
        '
        Me.mnuOptions_AddNewRC.Name = "mnuOptions_AddNewRC"
        Me.mnuOptions_AddNewRC.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F6), System.Windows.Forms.Keys)
        Me.mnuOptions_AddNewRC.Size = New System.Drawing.Size(266, 22)
        Me.mnuOptions_AddNewRC.Text = "Add New RC"
        '
        'mnuOptions_AddFromRC
        '
        Me.mnuOptions_AddFromRC.Name = "mnuOptions_AddFromRC"
        Me.mnuOptions_AddFromRC.ShortcutKeyDisplayString = "Ctrl+Shift+F6"
        Me.mnuOptions_AddFromRC.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.F6), System.Windows.Forms.Keys)
        Me.mnuOptions_AddFromRC.Size = New System.Drawing.Size(266, 22)
        Me.mnuOptions_AddFromRC.Text = "Add From Current RC"
        '
        'mnuOptions_Change
        '
        Me.mnuOptions_Change.Name = "mnuOptions_Change"
        Me.mnuOptions_Change.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F9), System.Windows.Forms.Keys)
        Me.mnuOptions_Change.Size = New System.Drawing.Size(266, 22)
        Me.mnuOptions_Change.Text = "Change"
        '
        'mnuOptions_Inspect
        '
        Me.mnuOptions_Inspect.Name = "mnuOptions_Inspect"
        Me.mnuOptions_Inspect.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F5), System.Windows.Forms.Keys)
        Me.mnuOptions_Inspect.Size = New System.Drawing.Size(266, 22)
        Me.mnuOptions_Inspect.Text = "Inspect"
        '
        'mnuOptions_DeleteRC
        '
        Me.mnuOptions_DeleteRC.Name = "mnuOptions_DeleteRC"
        Me.mnuOptions_DeleteRC.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F8), System.Windows.Forms.Keys)
        Me.mnuOptions_DeleteRC.Size = New System.Drawing.Size(266, 22)
        Me.mnuOptions_DeleteRC.Text = "Delete RC"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(263, 6)
        '
        'mnuOptions_PrintScreen
        '
        Me.mnuOptions_PrintScreen.Name = "mnuOptions_PrintScreen"
        Me.mnuOptions_PrintScreen.ShortcutKeys = System.Windows.Forms.Keys.F11
        Me.mnuOptions_PrintScreen.Size = New System.Drawing.Size(266, 22)
        Me.mnuOptions_PrintScreen.Text = "Print Screen"
        '
        'mnuOptions_GridOutput
        '
        Me.mnuOptions_GridOutput.Name = "mnuOptions_GridOutput"
        Me.mnuOptions_GridOutput.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F11), System.Windows.Forms.Keys)
        Me.mnuOptions_GridOutput.Size = New System.Drawing.Size(266, 22)
        Me.mnuOptions_GridOutput.Text = "Grid Output"
        '
        'mnuOptions_GridImport
        '
        Me.mnuOptions_GridImport.Name = "mnuOptions_GridImport"
        Me.mnuOptions_GridImport.ShortcutKeyDisplayString = "Ctrl+F10"
        Me.mnuOptions_GridImport.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F10), System.Windows.Forms.Keys)
        Me.mnuOptions_GridImport.Size = New System.Drawing.Size(266, 22)
        Me.mnuOptions_GridImport.Text = "Import to Grid"
        '
        'mnuOptions_Instaprint
        '
        Me.mnuOptions_Instaprint.Name = "mnuOptions_Instaprint"
        Me.mnuOptions_Instaprint.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F11), System.Windows.Forms.Keys)
        Me.mnuOptions_Instaprint.Size = New System.Drawing.Size(266, 22)
        Me.mnuOptions_Instaprint.Text = "Instaprint"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(263, 6)
        '
        'mnuOptions_FirstRecord
        '
        Me.mnuOptions_FirstRecord.Name = "mnuOptions_FirstRecord"
        Me.mnuOptions_FirstRecord.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F5), System.Windows.Forms.Keys)
        Me.mnuOptions_FirstRecord.Size = New System.Drawing.Size(266, 22)
        Me.mnuOptions_FirstRecord.Text = "First Record"
        '
        'mnuOptions_PreviousRecord
        '
        Me.mnuOptions_PreviousRecord.Name = "mnuOptions_PreviousRecord"
        Me.mnuOptions_PreviousRecord.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.mnuOptions_PreviousRecord.Size = New System.Drawing.Size(266, 22)
        Me.mnuOptions_PreviousRecord.Text = "Previous Record"
        '
        'mnuOptions_NextRecord
        '
        Me.mnuOptions_NextRecord.Name = "mnuOptions_NextRecord"
        Me.mnuOptions_NextRecord.ShortcutKeys = System.Windows.Forms.Keys.F6
        Me.mnuOptions_NextRecord.Size = New System.Drawing.Size(266, 22)
        Me.mnuOptions_NextRecord.Text = "Next Record"
        '
        'mnuOptions_LastRecord
        '
        Me.mnuOptions_LastRecord.Name = "mnuOptions_LastRecord"
        Me.mnuOptions_LastRecord.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F6), System.Windows.Forms.Keys)
        Me.mnuOptions_LastRecord.Size = New System.Drawing.Size(266, 22)
        Me.mnuOptions_LastRecord.Text = "Last Record"
        '
        'mnuOptions_WrapRecords
        '
        Me.mnuOptions_WrapRecords.Checked = True
        Me.mnuOptions_WrapRecords.CheckOnClick = True
        Me.mnuOptions_WrapRecords.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuOptions_WrapRecords.Name = "mnuOptions_WrapRecords"
        Me.mnuOptions_WrapRecords.Size = New System.Drawing.Size(266, 22)
        Me.mnuOptions_WrapRecords.Text = "Wrap to first/last record"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(263, 6)
        '
        'mnuOptions_DoubleClickForLookup
        '
        Me.mnuOptions_DoubleClickForLookup.Checked = True
        Me.mnuOptions_DoubleClickForLookup.CheckOnClick = True
        Me.mnuOptions_DoubleClickForLookup.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuOptions_DoubleClickForLookup.Name = "mnuOptions_DoubleClickForLookup"
        Me.mnuOptions_DoubleClickForLookup.Size = New System.Drawing.Size(266, 22)
        Me.mnuOptions_DoubleClickForLookup.Text = "Double-Click for Lookup in Grid"
        '
        'tsmAttachments
        '
        Me.tsmAttachments.Name = "tsmAttachments"
        Me.tsmAttachments.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.T), System.Windows.Forms.Keys)
        Me.tsmAttachments.Size = New System.Drawing.Size(266, 22)
        Me.tsmAttachments.Text = "Launch Attachments"
        '
        'mnuHelp
        '
        Me.mnuHelp.Name = "mnuHelp"
        Me.mnuHelp.Size = New System.Drawing.Size(44, 20)
        Me.mnuHelp.Text = "&Help"
        Me.mnuHelp.Visible = False
        '
        'mnuUserSec
        '
        Me.mnuUserSec.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuUS_AccessFlag, Me.mnuUS_AllowAddRC, Me.mnuUS_AllowDeleteRC, Me.mnuUS_AllowChangeUnpaidRC, Me.mnuUS_AllowIncreaseRCBalance})
        Me.mnuUserSec.Name = "mnuUserSec"
        Me.mnuUserSec.Size = New System.Drawing.Size(60, 20)
        Me.mnuUserSec.Text = "&UserSec"
        '
        'mnuUS_AccessFlag
        '
        Me.mnuUS_AccessFlag.BackColor = System.Drawing.Color.LemonChiffon
        Me.mnuUS_AccessFlag.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.mnuUS_AccessFlag.Checked = True
        Me.mnuUS_AccessFlag.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuUS_AccessFlag.ForeColor = System.Drawing.SystemColors.ControlText
        Me.mnuUS_AccessFlag.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.mnuUS_AccessFlag.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnuUS_AccessFlag.Name = "mnuUS_AccessFlag"
        Me.mnuUS_AccessFlag.Size = New System.Drawing.Size(212, 22)
        Me.mnuUS_AccessFlag.Text = "Access Flag"
        '
        'mnuUS_AllowAddRC
        '
        Me.mnuUS_AllowAddRC.BackColor = System.Drawing.Color.LemonChiffon
        Me.mnuUS_AllowAddRC.BackgroundImage = CType(resources.GetObject("mnuUS_AllowAddRC.BackgroundImage"), System.Drawing.Image)
        Me.mnuUS_AllowAddRC.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.mnuUS_AllowAddRC.Checked = True
        Me.mnuUS_AllowAddRC.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuUS_AllowAddRC.Name = "mnuUS_AllowAddRC"
        Me.mnuUS_AllowAddRC.Size = New System.Drawing.Size(212, 22)
        Me.mnuUS_AllowAddRC.Text = "Allow Add RC"
        '
        'mnuUS_AllowDeleteRC
        '
        Me.mnuUS_AllowDeleteRC.BackColor = System.Drawing.Color.LemonChiffon
        Me.mnuUS_AllowDeleteRC.BackgroundImage = CType(resources.GetObject("mnuUS_AllowDeleteRC.BackgroundImage"), System.Drawing.Image)
        Me.mnuUS_AllowDeleteRC.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.mnuUS_AllowDeleteRC.Checked = True
        Me.mnuUS_AllowDeleteRC.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuUS_AllowDeleteRC.Name = "mnuUS_AllowDeleteRC"
        Me.mnuUS_AllowDeleteRC.Size = New System.Drawing.Size(212, 22)
        Me.mnuUS_AllowDeleteRC.Text = "Allow Delete RC"
        '
        'mnuUS_AllowChangeUnpaidRC
        '
        Me.mnuUS_AllowChangeUnpaidRC.BackColor = System.Drawing.Color.LemonChiffon
        Me.mnuUS_AllowChangeUnpaidRC.BackgroundImage = CType(resources.GetObject("mnuUS_AllowChangeUnpaidRC.BackgroundImage"), System.Drawing.Image)
        Me.mnuUS_AllowChangeUnpaidRC.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.mnuUS_AllowChangeUnpaidRC.Checked = True
        Me.mnuUS_AllowChangeUnpaidRC.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuUS_AllowChangeUnpaidRC.Name = "mnuUS_AllowChangeUnpaidRC"
        Me.mnuUS_AllowChangeUnpaidRC.Size = New System.Drawing.Size(212, 22)
        Me.mnuUS_AllowChangeUnpaidRC.Text = "Allow Change Unpaid RC"
        '
        'mnuUS_AllowIncreaseRCBalance
        '
        Me.mnuUS_AllowIncreaseRCBalance.BackColor = System.Drawing.Color.LemonChiffon
        Me.mnuUS_AllowIncreaseRCBalance.BackgroundImage = CType(resources.GetObject("mnuUS_AllowIncreaseRCBalance.BackgroundImage"), System.Drawing.Image)
        Me.mnuUS_AllowIncreaseRCBalance.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.mnuUS_AllowIncreaseRCBalance.Checked = True
        Me.mnuUS_AllowIncreaseRCBalance.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuUS_AllowIncreaseRCBalance.Name = "mnuUS_AllowIncreaseRCBalance"
        Me.mnuUS_AllowIncreaseRCBalance.Size = New System.Drawing.Size(212, 22)
        Me.mnuUS_AllowIncreaseRCBalance.Text = "Allow Increase RC Balance"
        '
        'lblBatchEnvironment
        '
        Me.lblBatchEnvironment.AutoSize = True
        Me.lblBatchEnvironment.Location = New System.Drawing.Point(131, 71)
        Me.lblBatchEnvironment.Name = "lblBatchEnvironment"
        Me.lblBatchEnvironment.Size = New System.Drawing.Size(131, 13)
        Me.lblBatchEnvironment.TabIndex = 17
        Me.lblBatchEnvironment.Text = "Batch environment not set"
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
        Me.qdpInvoiceDate.DateOnError = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateOnErrorSpecs.Null
        Me.qdpInvoiceDate.DateOnScreen = New Date(2007, 9, 19, 0, 0, 0, 0)
        Me.qdpInvoiceDate.DateTimeFormat = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateTimeFormat.MMDDYYYY
        Me.qdpInvoiceDate.Editable = False
        Me.qdpInvoiceDate.Enabled = False
        Me.qdpInvoiceDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.qdpInvoiceDate.HasAssociateLabel = False
        Me.qdpInvoiceDate.Location = New System.Drawing.Point(255, 18)
        Me.qdpInvoiceDate.Name = "qdpInvoiceDate"
        Me.qdpInvoiceDate.Size = New System.Drawing.Size(89, 20)
        Me.qdpInvoiceDate.Style = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDatePickerStyle.Standard
        Me.qdpInvoiceDate.TabIndex = 3
        Me.qdpInvoiceDate.TabStop = False
        Me.qdpInvoiceDate.Value = New Date(2007, 9, 19, 0, 0, 0, 0)
        '
        'ccPVLines
        '
        Me.ccPVLines.Location = New System.Drawing.Point(0, 0)
        Me.ccPVLines.Margin = New System.Windows.Forms.Padding(4)
        Me.ccPVLines.Name = "ccPVLines"
        Me.ccPVLines.RowCount = 0
        Me.ccPVLines.Size = New System.Drawing.Size(100, 100)
        Me.ccPVLines.TabIndex = 1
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
        Me.qcbBatchRefresh.Location = New System.Drawing.Point(131, 66)
        Me.qcbBatchRefresh.Name = "qcbBatchRefresh"
        Me.qcbBatchRefresh.Size = New System.Drawing.Size(27, 24)
        Me.qcbBatchRefresh.TabIndex = 18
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
        Me.qcbWarrantNo.Editable = False
        Me.qcbWarrantNo.Enabled = False
        Me.qcbWarrantNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.qcbWarrantNo.FormattingEnabled = True
        Me.qcbWarrantNo.GrowOnGotFocus = False
        Me.qcbWarrantNo.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.qcbWarrantNo.HasAssociateLabel = False
        Me.qcbWarrantNo.IsMasterFile = False
        Me.qcbWarrantNo.Location = New System.Drawing.Point(707, 93)
        Me.qcbWarrantNo.Name = "qcbWarrantNo"
        Me.qcbWarrantNo.Size = New System.Drawing.Size(116, 21)
        Me.qcbWarrantNo.TabIndex = 24
        Me.qcbWarrantNo.TabStop = False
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
        Me.qtbBatchNumber.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbBatchNumber.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbBatchNumber.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbBatchNumber.ChangeBackColorOnFocus = True
        Me.qtbBatchNumber.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Char_0_9
        Me.qtbBatchNumber.Editable = False
        Me.qtbBatchNumber.Enabled = False
        Me.qtbBatchNumber.EnforceLowerCase = False
        Me.qtbBatchNumber.EnforceNormalCase = False
        Me.qtbBatchNumber.EnforceUpperCase = False
        Me.qtbBatchNumber.HasAssociateLabel = False
        Me.qtbBatchNumber.Location = New System.Drawing.Point(164, 91)
        Me.qtbBatchNumber.MoneyPrecision = 2
        Me.qtbBatchNumber.Name = "qtbBatchNumber"
        Me.qtbBatchNumber.ReadOnly = True
        Me.qtbBatchNumber.Size = New System.Drawing.Size(249, 20)
        Me.qtbBatchNumber.StripTabsAndNewlinesFromClipboardText = False
        Me.qtbBatchNumber.StripTabsFromClipboardText = True
        Me.qtbBatchNumber.TabIndex = 22
        Me.ToolTip1.SetToolTip(Me.qtbBatchNumber, "Batch Number Shows Here")
        Me.qtbBatchNumber.Visible = False
        '
        'TeltanorLabel2
        '
        Me.TeltanorLabel2.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel2.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel2.BorderWidth = 1.3!
        Me.TeltanorLabel2.Location = New System.Drawing.Point(1, 71)
        Me.TeltanorLabel2.Name = "TeltanorLabel2"
        Me.TeltanorLabel2.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel2.Size = New System.Drawing.Size(125, 13)
        Me.TeltanorLabel2.TabIndex = 16
        Me.TeltanorLabel2.Text = "Batch number:"
        Me.TeltanorLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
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
        Me.qtbDiscount.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbDiscount.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbDiscount.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbDiscount.ChangeBackColorOnFocus = True
        Me.qtbDiscount.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Char_0_9
        Me.qtbDiscount.Editable = False
        Me.qtbDiscount.Enabled = False
        Me.qtbDiscount.EnforceLowerCase = False
        Me.qtbDiscount.EnforceNormalCase = False
        Me.qtbDiscount.EnforceUpperCase = False
        Me.qtbDiscount.HasAssociateLabel = False
        Me.qtbDiscount.Location = New System.Drawing.Point(529, 43)
        Me.qtbDiscount.MaxLength = 5
        Me.qtbDiscount.MoneyPrecision = 2
        Me.qtbDiscount.Name = "qtbDiscount"
        Me.qtbDiscount.ReadOnly = True
        Me.qtbDiscount.Size = New System.Drawing.Size(40, 20)
        Me.qtbDiscount.StripTabsAndNewlinesFromClipboardText = False
        Me.qtbDiscount.StripTabsFromClipboardText = True
        Me.qtbDiscount.TabIndex = 14
        Me.qtbDiscount.TabStop = False
        Me.qtbDiscount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TeltanorLabel8
        '
        Me.TeltanorLabel8.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel8.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel8.BorderWidth = 1.3!
        Me.TeltanorLabel8.Location = New System.Drawing.Point(446, 46)
        Me.TeltanorLabel8.Name = "TeltanorLabel8"
        Me.TeltanorLabel8.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel8.Size = New System.Drawing.Size(82, 13)
        Me.TeltanorLabel8.TabIndex = 13
        Me.TeltanorLabel8.Text = "Discount:"
        Me.TeltanorLabel8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TeltanorLabel8.WillDrawBorder = True
        '
        'qtbLocalUse
        '
        Me.qtbLocalUse.AllowNegativeNumbers = False
        Me.qtbLocalUse.AssociateLabel = Nothing
        Me.qtbLocalUse.AssociateLabelAutoSize = False
        Me.qtbLocalUse.AssociateLabelHighlightOnFocus = False
        Me.qtbLocalUse.AssociateLabelPadding = 0
        Me.qtbLocalUse.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.qtbLocalUse.AssociateLabelText = Nothing
        Me.qtbLocalUse.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbLocalUse.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbLocalUse.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbLocalUse.ChangeBackColorOnFocus = True
        Me.qtbLocalUse.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Char_0_9
        Me.qtbLocalUse.Editable = False
        Me.qtbLocalUse.Enabled = False
        Me.qtbLocalUse.EnforceLowerCase = False
        Me.qtbLocalUse.EnforceNormalCase = False
        Me.qtbLocalUse.EnforceUpperCase = False
        Me.qtbLocalUse.HasAssociateLabel = False
        Me.qtbLocalUse.Location = New System.Drawing.Point(529, 4)
        Me.qtbLocalUse.MaxLength = 8
        Me.qtbLocalUse.MoneyPrecision = 2
        Me.qtbLocalUse.Name = "qtbLocalUse"
        Me.qtbLocalUse.ReadOnly = True
        Me.qtbLocalUse.Size = New System.Drawing.Size(95, 20)
        Me.qtbLocalUse.StripTabsAndNewlinesFromClipboardText = False
        Me.qtbLocalUse.StripTabsFromClipboardText = True
        Me.qtbLocalUse.TabIndex = 7
        Me.qtbLocalUse.Visible = False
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
        Me.SplitContainer1.Panel1.Controls.Add(Me.qtbFY)
        Me.SplitContainer1.Panel1.Controls.Add(Me.TeltanorLabel7)
        Me.SplitContainer1.Panel1.Controls.Add(Me.UcBatchInfoLabel1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.txtLog)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblAuditInfo)
        Me.SplitContainer1.Panel1.Controls.Add(Me.qlPaymentDue)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label2)
        Me.SplitContainer1.Panel1.Controls.Add(Me.inpMain)
        Me.SplitContainer1.Panel1.Controls.Add(Me.qdpPaymentDue)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Panel1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.qcbBatchRefresh)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblBatchEnvironment)
        Me.SplitContainer1.Panel1.Controls.Add(Me.qcbLocalUse)
        Me.SplitContainer1.Panel1.Controls.Add(Me.qdpInvoiceDate)
        Me.SplitContainer1.Panel1.Controls.Add(Me.qcbWarrantNo)
        Me.SplitContainer1.Panel1.Controls.Add(Me.qtbBatchNumber)
        Me.SplitContainer1.Panel1.Controls.Add(Me.TeltanorLabel2)
        Me.SplitContainer1.Panel1.Controls.Add(Me.qtbTNXNo)
        Me.SplitContainer1.Panel1.Controls.Add(Me.qcbBatchNumber)
        Me.SplitContainer1.Panel1.Controls.Add(Me.TeltanorLabel1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.qtbDescription)
        Me.SplitContainer1.Panel1.Controls.Add(Me.qtbDiscount)
        Me.SplitContainer1.Panel1.Controls.Add(Me.TeltanorLabel8)
        Me.SplitContainer1.Panel1.Controls.Add(Me.qtbLocalUse)
        Me.SplitContainer1.Panel1.Controls.Add(Me.TeltanorLabel4)
        Me.SplitContainer1.Panel1.Controls.Add(Me.TeltanorLabel3)
        Me.SplitContainer1.Panel1.Controls.Add(Me.qlLocalUse)
        Me.SplitContainer1.Panel1.Controls.Add(Me.UcVendorDisplay1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.BackColor = System.Drawing.SystemColors.Control
        Me.SplitContainer1.Panel2.Controls.Add(Me.tsGrid)
        Me.SplitContainer1.Panel2.Controls.Add(Me.qgPV)
        Me.SplitContainer1.Panel2.Controls.Add(Me.ccPVLines)
        Me.SplitContainer1.Size = New System.Drawing.Size(826, 501)
        Me.SplitContainer1.SplitterDistance = 336
        Me.SplitContainer1.SplitterWidth = 1
        Me.SplitContainer1.TabIndex = 0
        Me.SplitContainer1.TabStop = False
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
        Me.qtbFY.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Char_0_9
        Me.qtbFY.Editable = False
        Me.qtbFY.Enabled = False
        Me.qtbFY.EnforceLowerCase = False
        Me.qtbFY.EnforceNormalCase = False
        Me.qtbFY.EnforceUpperCase = False
        Me.qtbFY.HasAssociateLabel = False
        Me.qtbFY.Location = New System.Drawing.Point(388, 18)
        Me.qtbFY.MoneyPrecision = 2
        Me.qtbFY.Name = "qtbFY"
        Me.qtbFY.ReadOnly = True
        Me.qtbFY.Size = New System.Drawing.Size(25, 20)
        Me.qtbFY.StripTabsAndNewlinesFromClipboardText = False
        Me.qtbFY.StripTabsFromClipboardText = True
        Me.qtbFY.TabIndex = 5
        Me.qtbFY.TabStop = False
        Me.qtbFY.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TeltanorLabel7
        '
        Me.TeltanorLabel7.AutoSize = True
        Me.TeltanorLabel7.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel7.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel7.BorderWidth = 1.3!
        Me.TeltanorLabel7.Location = New System.Drawing.Point(360, 20)
        Me.TeltanorLabel7.Name = "TeltanorLabel7"
        Me.TeltanorLabel7.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel7.Size = New System.Drawing.Size(23, 13)
        Me.TeltanorLabel7.TabIndex = 4
        Me.TeltanorLabel7.Text = "FY:"
        Me.TeltanorLabel7.WillDrawBorder = True
        '
        'UcBatchInfoLabel1
        '
        Me.UcBatchInfoLabel1.BackColor = System.Drawing.Color.PaleTurquoise
        Me.UcBatchInfoLabel1.Location = New System.Drawing.Point(0, 0)
        Me.UcBatchInfoLabel1.Margin = New System.Windows.Forms.Padding(4)
        Me.UcBatchInfoLabel1.Name = "UcBatchInfoLabel1"
        Me.UcBatchInfoLabel1.Size = New System.Drawing.Size(16, 16)
        Me.UcBatchInfoLabel1.TabIndex = 26
        '
        'txtLog
        '
        Me.txtLog.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLog.Location = New System.Drawing.Point(752, 169)
        Me.txtLog.Multiline = True
        Me.txtLog.Name = "txtLog"
        Me.txtLog.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtLog.Size = New System.Drawing.Size(70, 74)
        Me.txtLog.TabIndex = 25
        '
        'qlPaymentDue
        '
        Me.qlPaymentDue.BorderColor = System.Drawing.Color.Blue
        Me.qlPaymentDue.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlPaymentDue.BorderWidth = 1.3!
        Me.qlPaymentDue.Location = New System.Drawing.Point(446, 71)
        Me.qlPaymentDue.Name = "qlPaymentDue"
        Me.qlPaymentDue.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlPaymentDue.Size = New System.Drawing.Size(82, 13)
        Me.qlPaymentDue.TabIndex = 20
        Me.qlPaymentDue.Text = "Payment Due:"
        Me.qlPaymentDue.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.qlPaymentDue.WillDrawBorder = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(571, 46)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(15, 13)
        Me.Label2.TabIndex = 15
        Me.Label2.Text = "%"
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
        Me.qdpPaymentDue.DateOnError = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateOnErrorSpecs.Null
        Me.qdpPaymentDue.DateOnScreen = New Date(2007, 9, 19, 0, 0, 0, 0)
        Me.qdpPaymentDue.DateTimeFormat = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateTimeFormat.MMDDYYYY
        Me.qdpPaymentDue.Editable = False
        Me.qdpPaymentDue.Enabled = False
        Me.qdpPaymentDue.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.qdpPaymentDue.HasAssociateLabel = False
        Me.qdpPaymentDue.Location = New System.Drawing.Point(529, 68)
        Me.qdpPaymentDue.Name = "qdpPaymentDue"
        Me.qdpPaymentDue.Size = New System.Drawing.Size(89, 20)
        Me.qdpPaymentDue.Style = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDatePickerStyle.Standard
        Me.qdpPaymentDue.TabIndex = 21
        Me.qdpPaymentDue.TabStop = False
        Me.qdpPaymentDue.Value = New Date(2007, 9, 19, 0, 0, 0, 0)
        '
        'qtbTNXNo
        '
        Me.qtbTNXNo.AllowNegativeNumbers = False
        Me.qtbTNXNo.AssociateLabel = Nothing
        Me.qtbTNXNo.AssociateLabelAutoSize = False
        Me.qtbTNXNo.AssociateLabelHighlightOnFocus = False
        Me.qtbTNXNo.AssociateLabelPadding = 0
        Me.qtbTNXNo.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.qtbTNXNo.AssociateLabelText = Nothing
        Me.qtbTNXNo.BackColor = System.Drawing.Color.White
        Me.qtbTNXNo.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbTNXNo.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbTNXNo.ChangeBackColorOnFocus = True
        Me.qtbTNXNo.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Char_0_9
        Me.qtbTNXNo.Editable = True
        Me.qtbTNXNo.EnforceLowerCase = False
        Me.qtbTNXNo.EnforceNormalCase = False
        Me.qtbTNXNo.EnforceUpperCase = False
        Me.qtbTNXNo.HasAssociateLabel = False
        Me.qtbTNXNo.Location = New System.Drawing.Point(131, 18)
        Me.qtbTNXNo.MaxLength = 6
        Me.qtbTNXNo.MoneyPrecision = 2
        Me.qtbTNXNo.Name = "qtbTNXNo"
        Me.qtbTNXNo.Size = New System.Drawing.Size(67, 20)
        Me.qtbTNXNo.StripTabsAndNewlinesFromClipboardText = False
        Me.qtbTNXNo.StripTabsFromClipboardText = True
        Me.qtbTNXNo.TabIndex = 1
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
        Me.qcbBatchNumber.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.qcbBatchNumber.HasAssociateLabel = False
        Me.qcbBatchNumber.IsMasterFile = False
        Me.qcbBatchNumber.Location = New System.Drawing.Point(164, 68)
        Me.qcbBatchNumber.Name = "qcbBatchNumber"
        Me.qcbBatchNumber.Size = New System.Drawing.Size(269, 21)
        Me.qcbBatchNumber.TabIndex = 19
        '
        'TeltanorLabel1
        '
        Me.TeltanorLabel1.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel1.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel1.BorderWidth = 1.3!
        Me.TeltanorLabel1.Location = New System.Drawing.Point(1, 20)
        Me.TeltanorLabel1.Name = "TeltanorLabel1"
        Me.TeltanorLabel1.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel1.Size = New System.Drawing.Size(125, 13)
        Me.TeltanorLabel1.TabIndex = 0
        Me.TeltanorLabel1.Text = "RC #:"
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
        Me.qtbDescription.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.qtbDescription.AssociateLabelText = Nothing
        Me.qtbDescription.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbDescription.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbDescription.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbDescription.ChangeBackColorOnFocus = True
        Me.qtbDescription.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Char_0_9
        Me.qtbDescription.Editable = False
        Me.qtbDescription.Enabled = False
        Me.qtbDescription.EnforceLowerCase = False
        Me.qtbDescription.EnforceNormalCase = False
        Me.qtbDescription.EnforceUpperCase = False
        Me.qtbDescription.HasAssociateLabel = False
        Me.qtbDescription.Location = New System.Drawing.Point(131, 43)
        Me.qtbDescription.MaxLength = 30
        Me.qtbDescription.MoneyPrecision = 2
        Me.qtbDescription.Name = "qtbDescription"
        Me.qtbDescription.ReadOnly = True
        Me.qtbDescription.Size = New System.Drawing.Size(282, 20)
        Me.qtbDescription.StripTabsAndNewlinesFromClipboardText = False
        Me.qtbDescription.StripTabsFromClipboardText = True
        Me.qtbDescription.TabIndex = 12
        '
        'TeltanorLabel4
        '
        Me.TeltanorLabel4.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel4.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel4.BorderWidth = 1.3!
        Me.TeltanorLabel4.Location = New System.Drawing.Point(1, 46)
        Me.TeltanorLabel4.Name = "TeltanorLabel4"
        Me.TeltanorLabel4.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel4.Size = New System.Drawing.Size(125, 13)
        Me.TeltanorLabel4.TabIndex = 11
        Me.TeltanorLabel4.Text = "Description:"
        Me.TeltanorLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TeltanorLabel4.WillDrawBorder = True
        '
        'TeltanorLabel3
        '
        Me.TeltanorLabel3.AutoSize = True
        Me.TeltanorLabel3.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel3.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel3.BorderWidth = 1.3!
        Me.TeltanorLabel3.Location = New System.Drawing.Point(204, 20)
        Me.TeltanorLabel3.Name = "TeltanorLabel3"
        Me.TeltanorLabel3.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel3.Size = New System.Drawing.Size(45, 13)
        Me.TeltanorLabel3.TabIndex = 2
        Me.TeltanorLabel3.Text = "Invoice:"
        Me.TeltanorLabel3.WillDrawBorder = True
        '
        'qlLocalUse
        '
        Me.qlLocalUse.BorderColor = System.Drawing.Color.Blue
        Me.qlLocalUse.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlLocalUse.BorderWidth = 1.3!
        Me.qlLocalUse.Location = New System.Drawing.Point(446, 16)
        Me.qlLocalUse.Name = "qlLocalUse"
        Me.qlLocalUse.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlLocalUse.Size = New System.Drawing.Size(82, 13)
        Me.qlLocalUse.TabIndex = 6
        Me.qlLocalUse.Text = "Local use:"
        Me.qlLocalUse.WillDrawBorder = True
        '
        'UcVendorDisplay1
        '
        Me.UcVendorDisplay1.AllowOnlyRevolvingCashVendor = True
        Me.UcVendorDisplay1.AllowRevolvingCashVendor = True
        Me.UcVendorDisplay1.BackColor = System.Drawing.SystemColors.Control
        Me.UcVendorDisplay1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.UcVendorDisplay1.Location = New System.Drawing.Point(1, 118)
        Me.UcVendorDisplay1.Margin = New System.Windows.Forms.Padding(4)
        Me.UcVendorDisplay1.Name = "UcVendorDisplay1"
        Me.UcVendorDisplay1.Size = New System.Drawing.Size(749, 133)
        Me.UcVendorDisplay1.TabIndex = 23
        '
        'tsGrid
        '
        Me.tsGrid.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbAddRow, Me.tsbDeleteRow, Me.tslPseudoMode})
        Me.tsGrid.Location = New System.Drawing.Point(0, 0)
        Me.tsGrid.Name = "tsGrid"
        Me.tsGrid.Size = New System.Drawing.Size(826, 25)
        Me.tsGrid.TabIndex = 0
        Me.tsGrid.Text = "ToolStrip1"
        '
        'tsbAddRow
        '
        Me.tsbAddRow.Image = CType(resources.GetObject("tsbAddRow.Image"), System.Drawing.Image)
        Me.tsbAddRow.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbAddRow.Name = "tsbAddRow"
        Me.tsbAddRow.Size = New System.Drawing.Size(151, 22)
        Me.tsbAddRow.Text = "Open Next Row [Alt+&A]"
        '
        'tsbDeleteRow
        '
        Me.tsbDeleteRow.Image = CType(resources.GetObject("tsbDeleteRow.Image"), System.Drawing.Image)
        Me.tsbDeleteRow.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDeleteRow.Name = "tsbDeleteRow"
        Me.tsbDeleteRow.Size = New System.Drawing.Size(175, 22)
        Me.tsbDeleteRow.Text = "Delete Selected Row [Alt+&D]"
        '
        'tslPseudoMode
        '
        Me.tslPseudoMode.Name = "tslPseudoMode"
        Me.tslPseudoMode.Size = New System.Drawing.Size(80, 22)
        Me.tslPseudoMode.Text = "Pseudo mode"
        Me.tslPseudoMode.Visible = False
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
        Me.qgPV.AutoTabInReadOnlyCell = False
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
        Me.qgPV.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colAcctLookup, Me.colAcctNumber, Me.colVendorLookup, Me.colVendorNumber, Me.colVendorName, Me.colPayment, Me.colCheckNo, Me.colTransDate, Me.col1099, Me.colDiscount, Me.colNetPayment, Me.colBdgBal, Me.colOverdrawnAmt, Me.colRemainBal, Me.colFundStatus, Me.colFY})
        Me.qgPV.ColumnType = TELTANORSystem.GUI.Controls.TELTANORGridNET.GridColumnType.NotSet
        Me.qgPV.ContextMenuStrip = Me.ContextMenuStrip1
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
        Me.qgPV.ImportMaximumRows = 500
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
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.qgPV.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.qgPV.RowHeadersWidth = 80
        Me.qgPV.RowHeight = 22
        Me.qgPV.Size = New System.Drawing.Size(824, 143)
        Me.qgPV.SmartCombo = False
        Me.qgPV.TabIndex = 1
        Me.qgPV.WordWrap = True
        '
        'colAcctLookup
        '
        Me.colAcctLookup.DataPropertyName = COLN_ACCTLOOKUP
        Me.colAcctLookup.HeaderText = ""
        Me.colAcctLookup.Name = COLN_ACCTLOOKUP
        Me.colAcctLookup.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colAcctLookup.Text = ""
        Me.colAcctLookup.ToolTipText = "Account Lookup"
        Me.colAcctLookup.Width = 22
        '
        'colAcctNumber
        '
        Me.colAcctNumber.DataPropertyName = COLN_ACCTNUMBER
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.Padding = New System.Windows.Forms.Padding(4, 0, 0, 0)
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colAcctNumber.DefaultCellStyle = DataGridViewCellStyle5
        Me.colAcctNumber.HeaderText = "Account Number"
        Me.colAcctNumber.Name = COLN_ACCTNUMBER
        Me.colAcctNumber.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colAcctNumber.Width = 300
        '
        'colVendorLookup
        '
        Me.colVendorLookup.DataPropertyName = COLN_VENDORLOOKUP
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle6.NullValue = "L"
        Me.colVendorLookup.DefaultCellStyle = DataGridViewCellStyle6
        Me.colVendorLookup.HeaderText = ""
        Me.colVendorLookup.Name = COLN_VENDORLOOKUP
        Me.colVendorLookup.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colVendorLookup.Text = "L"
        Me.colVendorLookup.ToolTipText = "Vendor Lookup"
        Me.colVendorLookup.Width = 22
        '
        'colVendorNumber
        '
        Me.colVendorNumber.DataPropertyName = COLN_VENDORNUMBER
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.colVendorNumber.DefaultCellStyle = DataGridViewCellStyle7
        Me.colVendorNumber.HeaderText = "Vendor Number"
        Me.colVendorNumber.MaxInputLength = 6
        Me.colVendorNumber.Name = COLN_VENDORNUMBER
        Me.colVendorNumber.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colVendorNumber.Width = 54
        '
        'colVendorName
        '
        Me.colVendorName.DataPropertyName = COLN_VENDORNAME
        Me.colVendorName.HeaderText = "Vendor Name"
        Me.colVendorName.MaxInputLength = 30
        Me.colVendorName.Name = COLN_VENDORNAME
        Me.colVendorName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colVendorName.Width = 150
        '
        'colPayment
        '
        Me.colPayment.DataPropertyName = COLN_PAYMENT
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle8.Format = "N2"
        DataGridViewCellStyle8.NullValue = Nothing
        Me.colPayment.DefaultCellStyle = DataGridViewCellStyle8
        Me.colPayment.HeaderText = "$ Payment"
        Me.colPayment.Name = COLN_PAYMENT
        Me.colPayment.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colPayment.Width = 62
        '
        'colCheckNo
        '
        Me.colCheckNo.DataPropertyName = COLN_CHECKNO
        DataGridViewCellStyle9.Format = "N0"
        DataGridViewCellStyle9.NullValue = Nothing
        Me.colCheckNo.DefaultCellStyle = DataGridViewCellStyle9
        Me.colCheckNo.HeaderText = "Check No"
        Me.colCheckNo.MaxInputLength = 8
        Me.colCheckNo.Name = COLN_CHECKNO
        Me.colCheckNo.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colCheckNo.Width = 62
        '
        'colTransDate
        '
        Me.colTransDate.DataPropertyName = COLN_TRANSDATE
        DataGridViewCellStyle10.Format = "MM/dd/yyyy"
        Me.colTransDate.DefaultCellStyle = DataGridViewCellStyle10
        Me.colTransDate.HeaderText = "Trans Date"
        Me.colTransDate.Name = COLN_TRANSDATE
        Me.colTransDate.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colTransDate.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.colTransDate.Width = 90
        '
        'col1099
        '
        Me.col1099.DataPropertyName = COLN_1099
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.col1099.DefaultCellStyle = DataGridViewCellStyle11
        Me.col1099.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.ComboBox
        Me.col1099.DisplayStyleForCurrentCellOnly = True
        Me.col1099.HeaderText = FLDN_1099Flag
        Me.col1099.MinimumWidth = 25
        Me.col1099.Name = COLN_1099
        Me.col1099.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.col1099.Width = 60
        '
        'colDiscount
        '
        Me.colDiscount.DataPropertyName = COLN_DISCOUNT
        Me.colDiscount.FalseValue = "False"
        Me.colDiscount.HeaderText = FLDN_DISCOUNTFLAG
        Me.colDiscount.Name = COLN_DISCOUNT
        Me.colDiscount.TrueValue = "True"
        Me.colDiscount.Visible = False
        Me.colDiscount.Width = 79
        '
        'colNetPayment
        '
        Me.colNetPayment.DataPropertyName = COLN_NETPAYMENT
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle12.Format = "N2"
        Me.colNetPayment.DefaultCellStyle = DataGridViewCellStyle12
        Me.colNetPayment.HeaderText = "$ Net Payment"
        Me.colNetPayment.Name = COLN_NETPAYMENT
        Me.colNetPayment.ReadOnly = True
        Me.colNetPayment.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colNetPayment.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colNetPayment.Visible = False
        Me.colNetPayment.Width = 60
        '
        'colBdgBal
        '
        Me.colBdgBal.DataPropertyName = COLN_BDGBAL
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle13.Format = "N2"
        Me.colBdgBal.DefaultCellStyle = DataGridViewCellStyle13
        Me.colBdgBal.HeaderText = "$ Budget Balance"
        Me.colBdgBal.Name = COLN_BDGBAL
        Me.colBdgBal.ReadOnly = True
        Me.colBdgBal.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colBdgBal.Width = 150
        '
        'colOverdrawnAmt
        '
        Me.colOverdrawnAmt.DataPropertyName = COLN_OVERDRAWNAMT
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle14.Format = "N2"
        Me.colOverdrawnAmt.DefaultCellStyle = DataGridViewCellStyle14
        Me.colOverdrawnAmt.HeaderText = "$ Overdrawn Amt"
        Me.colOverdrawnAmt.Name = COLN_OVERDRAWNAMT
        Me.colOverdrawnAmt.ReadOnly = True
        Me.colOverdrawnAmt.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colOverdrawnAmt.Width = 150
        '
        'colRemainBal
        '
        Me.colRemainBal.DataPropertyName = COLN_REMAINBAL
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle15.Format = "N2"
        Me.colRemainBal.DefaultCellStyle = DataGridViewCellStyle15
        Me.colRemainBal.HeaderText = "$ Remain Bal"
        Me.colRemainBal.Name = COLN_REMAINBAL
        Me.colRemainBal.ReadOnly = True
        Me.colRemainBal.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colRemainBal.Width = 150
        '
        'colFundStatus
        '
        Me.colFundStatus.DataPropertyName = COLN_FUNDSTATUS
        Me.colFundStatus.HeaderText = "Fund Status"
        Me.colFundStatus.MaxInputLength = 2
        Me.colFundStatus.Name = COLN_FUNDSTATUS
        Me.colFundStatus.ReadOnly = True
        Me.colFundStatus.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colFundStatus.Visible = False
        '
        'colFY
        '
        Me.colFY.DataPropertyName = COLN_FY
        Me.colFY.HeaderText = "FY"
        Me.colFY.Name = COLN_FY
        Me.colFY.ReadOnly = True
        Me.colFY.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colFY.Visible = False
        Me.colFY.Width = 40
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuGridDefaultColumnWidths, Me.mnuDefaultColumnOrder, Me.ToolStripSeparator5, Me.mnuAutoSizeColumns, Me.mnuAutoSizeRows, Me.mnuAutoSizeColumn, Me.mnuAutoSizeSelectedRow})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(214, 142)
        '
        'mnuGridDefaultColumnWidths
        '
        Me.mnuGridDefaultColumnWidths.Name = "mnuGridDefaultColumnWidths"
        Me.mnuGridDefaultColumnWidths.Size = New System.Drawing.Size(213, 22)
        Me.mnuGridDefaultColumnWidths.Text = "Default Column Widths"
        '
        'mnuDefaultColumnOrder
        '
        Me.mnuDefaultColumnOrder.Name = "mnuDefaultColumnOrder"
        Me.mnuDefaultColumnOrder.Size = New System.Drawing.Size(213, 22)
        Me.mnuDefaultColumnOrder.Text = "Default Column Order"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(210, 6)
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
        'qtbPaymentTotal
        '
        Me.qtbPaymentTotal.AllowNegativeNumbers = False
        Me.qtbPaymentTotal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.qtbPaymentTotal.AssociateLabel = Nothing
        Me.qtbPaymentTotal.AssociateLabelAutoSize = False
        Me.qtbPaymentTotal.AssociateLabelHighlightOnFocus = False
        Me.qtbPaymentTotal.AssociateLabelPadding = 0
        Me.qtbPaymentTotal.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.qtbPaymentTotal.AssociateLabelText = Nothing
        Me.qtbPaymentTotal.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbPaymentTotal.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbPaymentTotal.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbPaymentTotal.ChangeBackColorOnFocus = True
        Me.qtbPaymentTotal.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Char_0_9
        Me.qtbPaymentTotal.Editable = False
        Me.qtbPaymentTotal.Enabled = False
        Me.qtbPaymentTotal.EnforceLowerCase = False
        Me.qtbPaymentTotal.EnforceNormalCase = False
        Me.qtbPaymentTotal.EnforceUpperCase = False
        Me.qtbPaymentTotal.HasAssociateLabel = False
        Me.qtbPaymentTotal.Location = New System.Drawing.Point(266, 6)
        Me.qtbPaymentTotal.MaxLength = 0
        Me.qtbPaymentTotal.MoneyPrecision = 2
        Me.qtbPaymentTotal.Name = "qtbPaymentTotal"
        Me.qtbPaymentTotal.ReadOnly = True
        Me.qtbPaymentTotal.Size = New System.Drawing.Size(116, 20)
        Me.qtbPaymentTotal.StripTabsAndNewlinesFromClipboardText = False
        Me.qtbPaymentTotal.StripTabsFromClipboardText = True
        Me.qtbPaymentTotal.TabIndex = 1
        Me.qtbPaymentTotal.TabStop = False
        Me.qtbPaymentTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'qlPaymentTotal
        '
        Me.qlPaymentTotal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.qlPaymentTotal.BorderColor = System.Drawing.Color.Blue
        Me.qlPaymentTotal.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlPaymentTotal.BorderWidth = 1.3!
        Me.qlPaymentTotal.Location = New System.Drawing.Point(137, 9)
        Me.qlPaymentTotal.Name = "qlPaymentTotal"
        Me.qlPaymentTotal.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlPaymentTotal.Size = New System.Drawing.Size(125, 13)
        Me.qlPaymentTotal.TabIndex = 0
        Me.qlPaymentTotal.Text = "Payment Total:"
        Me.qlPaymentTotal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.qlPaymentTotal.WillDrawBorder = True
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
        Me.StatusStrip1.Size = New System.Drawing.Size(826, 20)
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
        Me.tsslWarrantNo.Size = New System.Drawing.Size(402, 15)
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
        'TeltanorPanel1
        '
        Me.TeltanorPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TeltanorPanel1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.TeltanorPanel1.BackColor2 = System.Drawing.SystemColors.ControlDark
        Me.TeltanorPanel1.BorderColor = System.Drawing.Color.Black
        Me.TeltanorPanel1.Controls.Add(Me.qtbPaymentTotal)
        Me.TeltanorPanel1.Controls.Add(Me.qlPaymentTotal)
        Me.TeltanorPanel1.Curvature = 10
        Me.TeltanorPanel1.Location = New System.Drawing.Point(0, 608)
        Me.TeltanorPanel1.Name = "TeltanorPanel1"
        Me.TeltanorPanel1.Padding = New System.Windows.Forms.Padding(10)
        Me.TeltanorPanel1.Size = New System.Drawing.Size(826, 34)
        Me.TeltanorPanel1.TabIndex = 1
        '
        'frmRevCash
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(826, 653)
        Me.Controls.Add(Me.TeltanorPanel1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.tsPVInfo)
        Me.Controls.Add(Me.MenuStrip1)
        Me.KeyPreview = True
        Me.MinimumSize = New System.Drawing.Size(648, 585)
        Me.Name = "frmRevCash"
        Me.Text = "frmRevCash"
        Me.tsPVInfo.ResumeLayout(False)
        Me.tsPVInfo.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.tsGrid.ResumeLayout(False)
        Me.tsGrid.PerformLayout()
        CType(Me.qgPV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me._PVDetailBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ContextMenuStrip_MessagePanel.ResumeLayout(False)
        Me.TeltanorPanel1.ResumeLayout(False)
        Me.TeltanorPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
