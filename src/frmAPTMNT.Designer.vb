Partial Class frmAPTMNT
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAPTMNT))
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
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle24 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle25 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle26 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle27 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle28 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle29 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle30 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle31 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle32 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle33 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle34 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle35 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle36 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle37 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle38 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle39 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle40 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle41 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.lblAuditInfo = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.tsPVInfo = New System.Windows.Forms.ToolStrip()
        Me.tsbSaveandReturn = New System.Windows.Forms.ToolStripButton()
        Me.tsbSaveandStay = New System.Windows.Forms.ToolStripButton()
        Me.tsbExit = New System.Windows.Forms.ToolStripButton()
        Me.tsbChange = New System.Windows.Forms.ToolStripButton()
        Me.tsbInspect = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbSetHoldFlag = New System.Windows.Forms.ToolStripButton()
        Me.tsbResetHoldFlag = New System.Windows.Forms.ToolStripButton()
        Me.tsbMoveToBatch = New System.Windows.Forms.ToolStripButton()
        Me.tsSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbPrintScreen = New System.Windows.Forms.ToolStripButton()
        Me.tsbGridOutput = New System.Windows.Forms.ToolStripButton()
        Me.tsbInstaprint = New System.Windows.Forms.ToolStripButton()
        Me.tsSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbFirst = New System.Windows.Forms.ToolStripButton()
        Me.tsbPrevious = New System.Windows.Forms.ToolStripButton()
        Me.tsbNext = New System.Windows.Forms.ToolStripButton()
        Me.tsbLast = New System.Windows.Forms.ToolStripButton()
        Me.inpMain = New TELTANORSystem.TELTANORInstaPrint()
        Me.qcbLocalUse = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.qacAccount = New TELTANORSystem.GUI.Controls.TELTANORAccountClass()
        Me.lblDatePaid = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFile_OverridePW = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFile_Exit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOptions = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOptions_SaveAndReturn = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOptions_SaveAndStay = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOptions_Change = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOptions_Inspect = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuOptions_SetHoldFlag = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOptions_ResetHoldFlag = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOptions_MoveToBatch = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuOptions_PrintScreen = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOptions_GridOutput = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOptions_Instaprint = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuOptions_FirstRecord = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOptions_PreviousRecord = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOptions_NextRecord = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOptions_LastRecord = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOptions_WrapRecords = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUserSec = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUS_AccessFlag = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUS_CleanupMode = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUS_AllowHoldPaid = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUS_AllowMove9xxxToRegular = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUS_AllowMoveRegularToRegular = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUS_AllowMoveHeldTransaction = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUS_AllowHeldTransaction = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUS_AllowUnholdTransaction = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblBatchEnvironment = New System.Windows.Forms.Label()
        Me.qdpInvoiceDate = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2()
        Me.BackgroundWorker2 = New System.ComponentModel.BackgroundWorker()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.ccPVLines = New TELTANORSystem.GUI.Controls.TELTANORControlContainer()
        Me.qcbBatchRefresh = New TELTANORSystem.GUI.Controls.TELTANORCommandButton()
        Me.qcbWarrantNo = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.TeltanorLabel21 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qtbBatchNumber = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel2 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qcbHoldFlag = New TELTANORSystem.GUI.Controls.TELTANORCheckBox()
        Me.qtbDiscount = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel8 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qtbLocalUse = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.UcBatchInfoLabel1 = New ucBatchInfoLabel()
        Me.qtbTXReqNo = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.UcVendorDisplay1 = New ucVendorDisplay()
        Me.qlTXReqNo = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qcbSeparateCheck = New TELTANORSystem.GUI.Controls.TELTANORCheckBox()
        Me.qtbMileage = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.lblMileage = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlWarrantNo = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlHoldFlag = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel5 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qtbTNXNo = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.qcbBatchNumber = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.qlLocalUse = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel1 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qtbDescription = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel3 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel4 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.qgPV = New TELTANORSystem.GUI.Controls.TELTANORGridNET()
        Me.colAcctLookup = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.colAcctNumber = New TELTANORSystem.GUI.Controls.TELTANORAccountClassColumn()
        Me.colPayment = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDescription = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colUseTax = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.col1099 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colDiscount = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colNetPayment = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBdgBal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOverdrawnAmt = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colRemainBal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFundStatus = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOriginalAmount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOverrideFlag = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colPOAcctLine = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colStatus = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuDefaultColumnOrder = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDefaultColumnWidths = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuAutoSizeColumns = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAutoSizeRows = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAutoSizeColumn = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAutoSizeSelectedRow = New System.Windows.Forms.ToolStripMenuItem()
        Me.qgCLPaymentDetail = New TELTANORSystem.GUI.Controls.TELTANORGridNET()
        Me.colCLStatus = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCLDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCLInvoiceDesc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCLLiq = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCLPayment = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCLBalance = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCLPaid = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCLWar = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCLBatch = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCLHold = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCLVendorAddressNo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCLUT = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCLUTAmount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCLUTRate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCLUTPctChar = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCL1099 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCLDiscountFlag = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCLDiscountPct = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCLDiscountAmt = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCLNetPayment = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCLWarrantStatus = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.qgPOPaymentDetail = New TELTANORSystem.GUI.Controls.TELTANORGridNET()
        Me.colPayStatus = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPayDate = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2Column()
        Me.colPayInvoiceDesc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPayLiquidate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPayPayment = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPayBalance = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPayUT = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPay1099 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPayDatePaid = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2Column()
        Me.colPayWarrant = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPayBatch = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPayHoldFlag = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colWarrantStatus = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPayRecStat = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._PVDetailBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me._POPaymentsDetailBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.ContextMenuStrip_MessagePanel = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmsMessagePanel_Copy = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsMessagePanel_Clear = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsPVInfo.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        CType(Me.qgPV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.qgCLPaymentDetail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.qgPOPaymentDetail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._PVDetailBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._POPaymentsDetailBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip_MessagePanel.SuspendLayout()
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
        Me.lblAuditInfo.Location = New System.Drawing.Point(0, 276)
        Me.lblAuditInfo.Name = "lblAuditInfo"
        Me.lblAuditInfo.OnFocusForeColor = System.Drawing.Color.Blue
        Me.lblAuditInfo.Size = New System.Drawing.Size(826, 24)
        Me.lblAuditInfo.TabIndex = 36
        Me.lblAuditInfo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblAuditInfo.WillDrawBorder = True
        '
        'tsPVInfo
        '
        Me.tsPVInfo.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.tsPVInfo.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbSaveandReturn, Me.tsbSaveandStay, Me.tsbExit, Me.tsbChange, Me.tsbInspect, Me.ToolStripSeparator3, Me.tsbSetHoldFlag, Me.tsbResetHoldFlag, Me.tsbMoveToBatch, Me.tsSeparator, Me.tsbPrintScreen, Me.tsbGridOutput, Me.tsbInstaprint, Me.tsSeparator1, Me.tsbFirst, Me.tsbPrevious, Me.tsbNext, Me.tsbLast})
        Me.tsPVInfo.Location = New System.Drawing.Point(0, 24)
        Me.tsPVInfo.Name = "tsPVInfo"
        Me.tsPVInfo.Size = New System.Drawing.Size(826, 31)
        Me.tsPVInfo.TabIndex = 35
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
        Me.tsbSaveandStay.Visible = False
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
        'tsbSetHoldFlag
        '
        Me.tsbSetHoldFlag.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSetHoldFlag.Image = CType(resources.GetObject("tsbSetHoldFlag.Image"), System.Drawing.Image)
        Me.tsbSetHoldFlag.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSetHoldFlag.Name = "tsbSetHoldFlag"
        Me.tsbSetHoldFlag.Size = New System.Drawing.Size(28, 28)
        Me.tsbSetHoldFlag.Text = "ToolStripButton1"
        '
        'tsbResetHoldFlag
        '
        Me.tsbResetHoldFlag.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbResetHoldFlag.Image = CType(resources.GetObject("tsbResetHoldFlag.Image"), System.Drawing.Image)
        Me.tsbResetHoldFlag.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbResetHoldFlag.Name = "tsbResetHoldFlag"
        Me.tsbResetHoldFlag.Size = New System.Drawing.Size(28, 28)
        Me.tsbResetHoldFlag.Text = "ToolStripButton1"
        '
        'tsbMoveToBatch
        '
        Me.tsbMoveToBatch.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbMoveToBatch.Image = CType(resources.GetObject("tsbMoveToBatch.Image"), System.Drawing.Image)
        Me.tsbMoveToBatch.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbMoveToBatch.Name = "tsbMoveToBatch"
        Me.tsbMoveToBatch.Size = New System.Drawing.Size(28, 28)
        Me.tsbMoveToBatch.Text = "ToolStripButton1"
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
        'inpMain
        '
        Me.inpMain.Caption = Nothing
        Me.inpMain.FileSaveLocation = Nothing
        Me.inpMain.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.inpMain.FormHeight = 0
        Me.inpMain.FormLeft = 0
        Me.inpMain.FormTop = 0
        Me.inpMain.FormWidth = 0
        Me.inpMain.Location = New System.Drawing.Point(786, 71)
        Me.inpMain.Name = "inpMain"
        Me.inpMain.Size = New System.Drawing.Size(10, 10)
        Me.inpMain.TabIndex = 33
        Me.inpMain.Visible = False
        '
        'qcbLocalUse
        '
        Me.qcbLocalUse.AssociateLabel = Nothing
        Me.qcbLocalUse.AssociateLabelAutoSize = False
        Me.qcbLocalUse.AssociateLabelHighlightOnFocus = False
        Me.qcbLocalUse.AssociateLabelPadding = 0
        Me.qcbLocalUse.AssociateLabelPosition = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition)
        Me.qcbLocalUse.AssociateLabelText = Nothing
        Me.qcbLocalUse.BackColor = System.Drawing.Color.LemonChiffon
        Me.qcbLocalUse.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.qcbLocalUse.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.qcbLocalUse.Editable = False
        Me.qcbLocalUse.Enabled = False
        Me.qcbLocalUse.FormattingEnabled = True
        Me.qcbLocalUse.GrowOnGotFocus = False
        Me.qcbLocalUse.GrowToFit = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs)
        Me.qcbLocalUse.HasAssociateLabel = False
        Me.qcbLocalUse.IsMasterFile = False
        Me.qcbLocalUse.Location = New System.Drawing.Point(517, 43)
        Me.qcbLocalUse.Name = "qcbLocalUse"
        Me.qcbLocalUse.Size = New System.Drawing.Size(123, 21)
        Me.qcbLocalUse.TabIndex = 26
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.qacAccount)
        Me.Panel1.Location = New System.Drawing.Point(802, 18)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(124, 63)
        Me.Panel1.TabIndex = 35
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
        Me.qacAccount.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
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
        Me.qacAccount.GrowToFit = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs)
        Me.qacAccount.HasAssociateLabel = True
        Me.qacAccount.IsMasterFile = False
        Me.qacAccount.Location = New System.Drawing.Point(13, 27)
        Me.qacAccount.Name = "qacAccount"
        Me.qacAccount.PromptChar = Global.Microsoft.VisualBasic.ChrW(95)
        Me.qacAccount.PseudoMode = False
        Me.qacAccount.SelLength = 0
        Me.qacAccount.SelStart = 0
        Me.qacAccount.Size = New System.Drawing.Size(119, 22)
        Me.qacAccount.TabIndex = 0
        '
        'lblDatePaid
        '
        Me.lblDatePaid.AutoSize = True
        Me.lblDatePaid.BorderColor = System.Drawing.Color.Blue
        Me.lblDatePaid.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.lblDatePaid.BorderWidth = 1.3!
        Me.lblDatePaid.Location = New System.Drawing.Point(460, 119)
        Me.lblDatePaid.Name = "lblDatePaid"
        Me.lblDatePaid.OnFocusForeColor = System.Drawing.Color.Blue
        Me.lblDatePaid.Size = New System.Drawing.Size(60, 13)
        Me.lblDatePaid.TabIndex = 31
        Me.lblDatePaid.Text = "Date Paid: "
        Me.lblDatePaid.Visible = False
        Me.lblDatePaid.WillDrawBorder = True
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuOptions, Me.mnuHelp, Me.mnuUserSec})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(826, 24)
        Me.MenuStrip1.TabIndex = 36
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile_OverridePW, Me.mnuFile_Exit})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(37, 20)
        Me.mnuFile.Text = "File"
        '
        'mnuFile_OverridePW
        '
        Me.mnuFile_OverridePW.Name = "mnuFile_OverridePW"
        Me.mnuFile_OverridePW.Size = New System.Drawing.Size(211, 22)
        Me.mnuFile_OverridePW.Text = "Enter Override Password..."
        Me.mnuFile_OverridePW.Visible = False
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
        Me.mnuOptions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOptions_SaveAndReturn, Me.mnuOptions_SaveAndStay, Me.mnuOptions_Change, Me.mnuOptions_Inspect, Me.ToolStripMenuItem2, Me.mnuOptions_SetHoldFlag, Me.mnuOptions_ResetHoldFlag, Me.mnuOptions_MoveToBatch, Me.ToolStripSeparator1, Me.mnuOptions_PrintScreen, Me.mnuOptions_GridOutput, Me.mnuOptions_Instaprint, Me.ToolStripSeparator2, Me.mnuOptions_FirstRecord, Me.mnuOptions_PreviousRecord, Me.mnuOptions_NextRecord, Me.mnuOptions_LastRecord, Me.mnuOptions_WrapRecords})
        Me.mnuOptions.Name = "mnuOptions"
        Me.mnuOptions.Size = New System.Drawing.Size(61, 20)
        Me.mnuOptions.Text = "Options"
        '
        'mnuOptions_SaveAndReturn
        '
        Me.mnuOptions_SaveAndReturn.Name = "mnuOptions_SaveAndReturn"
        Me.mnuOptions_SaveAndReturn.ShortcutKeys = System.Windows.Forms.Keys.F2
        Me.mnuOptions_SaveAndReturn.Size = New System.Drawing.Size(199, 22)
        Me.mnuOptions_SaveAndReturn.Text = "Save and Return"
        '
        'mnuOptions_SaveAndStay
        '
        Me.mnuOptions_SaveAndStay.Name = "mnuOptions_SaveAndStay"
        Me.mnuOptions_SaveAndStay.ShortcutKeys = System.Windows.Forms.Keys.F9
        Me.mnuOptions_SaveAndStay.Size = New System.Drawing.Size(199, 22)
        Me.mnuOptions_SaveAndStay.Text = "Save and Stay"
        '
        'mnuOptions_Change
        '
        Me.mnuOptions_Change.Name = "mnuOptions_Change"
        Me.mnuOptions_Change.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F9), System.Windows.Forms.Keys)
        Me.mnuOptions_Change.Size = New System.Drawing.Size(199, 22)
        Me.mnuOptions_Change.Text = "Change"
        '
        'mnuOptions_Inspect
        '
        Me.mnuOptions_Inspect.Name = "mnuOptions_Inspect"
        Me.mnuOptions_Inspect.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F5), System.Windows.Forms.Keys)
        Me.mnuOptions_Inspect.Size = New System.Drawing.Size(199, 22)
        Me.mnuOptions_Inspect.Text = "Inspect"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(196, 6)
        '
        'mnuOptions_SetHoldFlag
        '
        Me.mnuOptions_SetHoldFlag.Name = "mnuOptions_SetHoldFlag"
        Me.mnuOptions_SetHoldFlag.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.mnuOptions_SetHoldFlag.Size = New System.Drawing.Size(199, 22)
        Me.mnuOptions_SetHoldFlag.Text = "Set Hold Flag"
        '
        'mnuOptions_ResetHoldFlag
        '
        Me.mnuOptions_ResetHoldFlag.Name = "mnuOptions_ResetHoldFlag"
        Me.mnuOptions_ResetHoldFlag.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.U), System.Windows.Forms.Keys)
        Me.mnuOptions_ResetHoldFlag.Size = New System.Drawing.Size(199, 22)
        Me.mnuOptions_ResetHoldFlag.Text = "Reset Hold Flag"
        '
        'mnuOptions_MoveToBatch
        '
        Me.mnuOptions_MoveToBatch.Name = "mnuOptions_MoveToBatch"
        Me.mnuOptions_MoveToBatch.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.M), System.Windows.Forms.Keys)
        Me.mnuOptions_MoveToBatch.Size = New System.Drawing.Size(199, 22)
        Me.mnuOptions_MoveToBatch.Text = "Move to Batch"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(196, 6)
        '
        'mnuOptions_PrintScreen
        '
        Me.mnuOptions_PrintScreen.Name = "mnuOptions_PrintScreen"
        Me.mnuOptions_PrintScreen.ShortcutKeys = System.Windows.Forms.Keys.F11
        Me.mnuOptions_PrintScreen.Size = New System.Drawing.Size(199, 22)
        Me.mnuOptions_PrintScreen.Text = "Print Screen"
        '
        'mnuOptions_GridOutput
        '
        Me.mnuOptions_GridOutput.Name = "mnuOptions_GridOutput"
        Me.mnuOptions_GridOutput.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F11), System.Windows.Forms.Keys)
        Me.mnuOptions_GridOutput.Size = New System.Drawing.Size(199, 22)
        Me.mnuOptions_GridOutput.Text = "Grid Output"
        '
        'mnuOptions_Instaprint
        '
        Me.mnuOptions_Instaprint.Name = "mnuOptions_Instaprint"
        Me.mnuOptions_Instaprint.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F11), System.Windows.Forms.Keys)
        Me.mnuOptions_Instaprint.Size = New System.Drawing.Size(199, 22)
        Me.mnuOptions_Instaprint.Text = "Instaprint"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(196, 6)
        '
        'mnuOptions_FirstRecord
        '
        Me.mnuOptions_FirstRecord.Name = "mnuOptions_FirstRecord"
        Me.mnuOptions_FirstRecord.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F5), System.Windows.Forms.Keys)
        Me.mnuOptions_FirstRecord.Size = New System.Drawing.Size(199, 22)
        Me.mnuOptions_FirstRecord.Text = "First Record"
        '
        'mnuOptions_PreviousRecord
        '
        Me.mnuOptions_PreviousRecord.Name = "mnuOptions_PreviousRecord"
        Me.mnuOptions_PreviousRecord.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.mnuOptions_PreviousRecord.Size = New System.Drawing.Size(199, 22)
        Me.mnuOptions_PreviousRecord.Text = "Previous Record"
        '
        'mnuOptions_NextRecord
        '
        Me.mnuOptions_NextRecord.Name = "mnuOptions_NextRecord"
        Me.mnuOptions_NextRecord.ShortcutKeys = System.Windows.Forms.Keys.F6
        Me.mnuOptions_NextRecord.Size = New System.Drawing.Size(199, 22)
        Me.mnuOptions_NextRecord.Text = "Next Record"
        '
        'mnuOptions_LastRecord
        '
        Me.mnuOptions_LastRecord.Name = "mnuOptions_LastRecord"
        Me.mnuOptions_LastRecord.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F6), System.Windows.Forms.Keys)
        Me.mnuOptions_LastRecord.Size = New System.Drawing.Size(199, 22)
        Me.mnuOptions_LastRecord.Text = "Last Record"
        '
        'mnuOptions_WrapRecords
        '
        Me.mnuOptions_WrapRecords.Checked = True
        Me.mnuOptions_WrapRecords.CheckOnClick = True
        Me.mnuOptions_WrapRecords.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuOptions_WrapRecords.Name = "mnuOptions_WrapRecords"
        Me.mnuOptions_WrapRecords.Size = New System.Drawing.Size(199, 22)
        Me.mnuOptions_WrapRecords.Text = "Wrap to first/last record"
        '
        'mnuHelp
        '
        Me.mnuHelp.Name = "mnuHelp"
        Me.mnuHelp.Size = New System.Drawing.Size(44, 20)
        Me.mnuHelp.Text = "Help"
        Me.mnuHelp.Visible = False
        '
        'mnuUserSec
        '
        Me.mnuUserSec.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuUS_AccessFlag, Me.mnuUS_CleanupMode, Me.mnuUS_AllowHoldPaid, Me.mnuUS_AllowMove9xxxToRegular, Me.mnuUS_AllowMoveRegularToRegular, Me.mnuUS_AllowMoveHeldTransaction, Me.mnuUS_AllowHeldTransaction, Me.mnuUS_AllowUnholdTransaction})
        Me.mnuUserSec.Name = "mnuUserSec"
        Me.mnuUserSec.Size = New System.Drawing.Size(60, 20)
        Me.mnuUserSec.Text = "UserSec"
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
        Me.mnuUS_AccessFlag.Size = New System.Drawing.Size(237, 22)
        Me.mnuUS_AccessFlag.Text = "Access Flag"
        '
        'mnuUS_CleanupMode
        '
        Me.mnuUS_CleanupMode.BackColor = System.Drawing.Color.LemonChiffon
        Me.mnuUS_CleanupMode.BackgroundImage = CType(resources.GetObject("mnuUS_CleanupMode.BackgroundImage"), System.Drawing.Image)
        Me.mnuUS_CleanupMode.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.mnuUS_CleanupMode.Checked = True
        Me.mnuUS_CleanupMode.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuUS_CleanupMode.Name = "mnuUS_CleanupMode"
        Me.mnuUS_CleanupMode.Size = New System.Drawing.Size(237, 22)
        Me.mnuUS_CleanupMode.Text = "Cleanup Mode"
        '
        'mnuUS_AllowHoldPaid
        '
        Me.mnuUS_AllowHoldPaid.BackColor = System.Drawing.Color.LemonChiffon
        Me.mnuUS_AllowHoldPaid.BackgroundImage = CType(resources.GetObject("mnuUS_AllowHoldPaid.BackgroundImage"), System.Drawing.Image)
        Me.mnuUS_AllowHoldPaid.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.mnuUS_AllowHoldPaid.Checked = True
        Me.mnuUS_AllowHoldPaid.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuUS_AllowHoldPaid.Name = "mnuUS_AllowHoldPaid"
        Me.mnuUS_AllowHoldPaid.Size = New System.Drawing.Size(237, 22)
        Me.mnuUS_AllowHoldPaid.Text = "Allow Hold Paid"
        '
        'mnuUS_AllowMove9xxxToRegular
        '
        Me.mnuUS_AllowMove9xxxToRegular.BackColor = System.Drawing.Color.LemonChiffon
        Me.mnuUS_AllowMove9xxxToRegular.BackgroundImage = CType(resources.GetObject("mnuUS_AllowMove9xxxToRegular.BackgroundImage"), System.Drawing.Image)
        Me.mnuUS_AllowMove9xxxToRegular.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.mnuUS_AllowMove9xxxToRegular.Checked = True
        Me.mnuUS_AllowMove9xxxToRegular.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuUS_AllowMove9xxxToRegular.Name = "mnuUS_AllowMove9xxxToRegular"
        Me.mnuUS_AllowMove9xxxToRegular.Size = New System.Drawing.Size(237, 22)
        Me.mnuUS_AllowMove9xxxToRegular.Text = "Allow Move 9xxx to Regular"
        '
        'mnuUS_AllowMoveRegularToRegular
        '
        Me.mnuUS_AllowMoveRegularToRegular.BackColor = System.Drawing.Color.LemonChiffon
        Me.mnuUS_AllowMoveRegularToRegular.BackgroundImage = CType(resources.GetObject("mnuUS_AllowMoveRegularToRegular.BackgroundImage"), System.Drawing.Image)
        Me.mnuUS_AllowMoveRegularToRegular.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.mnuUS_AllowMoveRegularToRegular.Checked = True
        Me.mnuUS_AllowMoveRegularToRegular.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuUS_AllowMoveRegularToRegular.Name = "mnuUS_AllowMoveRegularToRegular"
        Me.mnuUS_AllowMoveRegularToRegular.Size = New System.Drawing.Size(237, 22)
        Me.mnuUS_AllowMoveRegularToRegular.Text = "Allow Move Regular to Regular"
        '
        'mnuUS_AllowMoveHeldTransaction
        '
        Me.mnuUS_AllowMoveHeldTransaction.BackColor = System.Drawing.Color.LemonChiffon
        Me.mnuUS_AllowMoveHeldTransaction.BackgroundImage = CType(resources.GetObject("mnuUS_AllowMoveHeldTransaction.BackgroundImage"), System.Drawing.Image)
        Me.mnuUS_AllowMoveHeldTransaction.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.mnuUS_AllowMoveHeldTransaction.Checked = True
        Me.mnuUS_AllowMoveHeldTransaction.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuUS_AllowMoveHeldTransaction.Name = "mnuUS_AllowMoveHeldTransaction"
        Me.mnuUS_AllowMoveHeldTransaction.Size = New System.Drawing.Size(237, 22)
        Me.mnuUS_AllowMoveHeldTransaction.Text = "Allow Move Held Transaction"
        '
        'mnuUS_AllowHeldTransaction
        '
        Me.mnuUS_AllowHeldTransaction.BackColor = System.Drawing.Color.LemonChiffon
        Me.mnuUS_AllowHeldTransaction.BackgroundImage = CType(resources.GetObject("mnuUS_AllowHeldTransaction.BackgroundImage"), System.Drawing.Image)
        Me.mnuUS_AllowHeldTransaction.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.mnuUS_AllowHeldTransaction.Checked = True
        Me.mnuUS_AllowHeldTransaction.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuUS_AllowHeldTransaction.Name = "mnuUS_AllowHeldTransaction"
        Me.mnuUS_AllowHeldTransaction.Size = New System.Drawing.Size(237, 22)
        Me.mnuUS_AllowHeldTransaction.Text = "Allow Held Transaction"
        '
        'mnuUS_AllowUnholdTransaction
        '
        Me.mnuUS_AllowUnholdTransaction.BackColor = System.Drawing.Color.LemonChiffon
        Me.mnuUS_AllowUnholdTransaction.BackgroundImage = CType(resources.GetObject("mnuUS_AllowUnholdTransaction.BackgroundImage"), System.Drawing.Image)
        Me.mnuUS_AllowUnholdTransaction.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.mnuUS_AllowUnholdTransaction.Checked = True
        Me.mnuUS_AllowUnholdTransaction.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuUS_AllowUnholdTransaction.Name = "mnuUS_AllowUnholdTransaction"
        Me.mnuUS_AllowUnholdTransaction.Size = New System.Drawing.Size(237, 22)
        Me.mnuUS_AllowUnholdTransaction.Text = "Allow Unhold Transaction"
        '
        'lblBatchEnvironment
        '
        Me.lblBatchEnvironment.AutoSize = True
        Me.lblBatchEnvironment.Location = New System.Drawing.Point(131, 71)
        Me.lblBatchEnvironment.Name = "lblBatchEnvironment"
        Me.lblBatchEnvironment.Size = New System.Drawing.Size(131, 13)
        Me.lblBatchEnvironment.TabIndex = 10
        Me.lblBatchEnvironment.Text = "Batch environment not set"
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
        Me.qdpInvoiceDate.DateTimeFormat = CType(1, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateTimeFormat)
        Me.qdpInvoiceDate.Editable = False
        Me.qdpInvoiceDate.Enabled = False
        Me.qdpInvoiceDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.qdpInvoiceDate.HasAssociateLabel = False
        Me.qdpInvoiceDate.Location = New System.Drawing.Point(414, 18)
        Me.qdpInvoiceDate.Name = "qdpInvoiceDate"
        Me.qdpInvoiceDate.Size = New System.Drawing.Size(89, 20)
        Me.qdpInvoiceDate.Style = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDatePickerStyle)
        Me.qdpInvoiceDate.TabIndex = 3
        Me.qdpInvoiceDate.TabStop = False
        Me.qdpInvoiceDate.Value = New Date(2007, 9, 19, 0, 0, 0, 0)
        '
        'BackgroundWorker2
        '
        '
        'BackgroundWorker1
        '
        '
        'ccPVLines
        '
        Me.ccPVLines.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ccPVLines.Location = New System.Drawing.Point(0, 0)
        Me.ccPVLines.Margin = New System.Windows.Forms.Padding(4)
        Me.ccPVLines.Name = "ccPVLines"
        Me.ccPVLines.RowCount = 0
        Me.ccPVLines.Size = New System.Drawing.Size(826, 141)
        Me.ccPVLines.TabIndex = 15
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
        Me.qcbBatchRefresh.Location = New System.Drawing.Point(131, 93)
        Me.qcbBatchRefresh.Name = "qcbBatchRefresh"
        Me.qcbBatchRefresh.Size = New System.Drawing.Size(27, 24)
        Me.qcbBatchRefresh.TabIndex = 12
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
        Me.qcbWarrantNo.AssociateLabelPosition = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition)
        Me.qcbWarrantNo.AssociateLabelText = Nothing
        Me.qcbWarrantNo.BackColor = System.Drawing.Color.LemonChiffon
        Me.qcbWarrantNo.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.qcbWarrantNo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.qcbWarrantNo.Editable = False
        Me.qcbWarrantNo.Enabled = False
        Me.qcbWarrantNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.qcbWarrantNo.FormattingEnabled = True
        Me.qcbWarrantNo.GrowOnGotFocus = False
        Me.qcbWarrantNo.GrowToFit = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs)
        Me.qcbWarrantNo.HasAssociateLabel = False
        Me.qcbWarrantNo.IsMasterFile = False
        Me.qcbWarrantNo.Location = New System.Drawing.Point(730, 93)
        Me.qcbWarrantNo.Name = "qcbWarrantNo"
        Me.qcbWarrantNo.Size = New System.Drawing.Size(93, 21)
        Me.qcbWarrantNo.TabIndex = 30
        Me.qcbWarrantNo.Visible = False
        '
        'TeltanorLabel21
        '
        Me.TeltanorLabel21.AutoSize = True
        Me.TeltanorLabel21.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel21.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel21.BorderWidth = 1.3!
        Me.TeltanorLabel21.Location = New System.Drawing.Point(452, 99)
        Me.TeltanorLabel21.Name = "TeltanorLabel21"
        Me.TeltanorLabel21.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel21.Size = New System.Drawing.Size(65, 13)
        Me.TeltanorLabel21.TabIndex = 29
        Me.TeltanorLabel21.Text = "Warrant No:"
        Me.TeltanorLabel21.WillDrawBorder = True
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
        Me.qtbBatchNumber.ContentSpec = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec)
        Me.qtbBatchNumber.Editable = False
        Me.qtbBatchNumber.Enabled = False
        Me.qtbBatchNumber.EnforceLowerCase = False
        Me.qtbBatchNumber.EnforceNormalCase = False
        Me.qtbBatchNumber.EnforceUpperCase = False
        Me.qtbBatchNumber.HasAssociateLabel = False
        Me.qtbBatchNumber.Location = New System.Drawing.Point(164, 68)
        Me.qtbBatchNumber.MoneyPrecision = 2
        Me.qtbBatchNumber.Name = "qtbBatchNumber"
        Me.qtbBatchNumber.ReadOnly = True
        Me.qtbBatchNumber.Size = New System.Drawing.Size(269, 20)
        Me.qtbBatchNumber.TabIndex = 13
        Me.ToolTip1.SetToolTip(Me.qtbBatchNumber, "Batch Number Shows Here")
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
        Me.TeltanorLabel2.TabIndex = 11
        Me.TeltanorLabel2.Text = "Current Batch number:"
        Me.TeltanorLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TeltanorLabel2.WillDrawBorder = True
        '
        'qcbHoldFlag
        '
        Me.qcbHoldFlag.BackColor = System.Drawing.SystemColors.Control
        Me.qcbHoldFlag.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.qcbHoldFlag.Editable = False
        Me.qcbHoldFlag.Enabled = False
        Me.qcbHoldFlag.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.qcbHoldFlag.Location = New System.Drawing.Point(671, 45)
        Me.qcbHoldFlag.Name = "qcbHoldFlag"
        Me.qcbHoldFlag.Size = New System.Drawing.Size(83, 17)
        Me.qcbHoldFlag.TabIndex = 7
        Me.qcbHoldFlag.Text = "On Hold:"
        Me.qcbHoldFlag.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.qcbHoldFlag.UseVisualStyleBackColor = False
        Me.qcbHoldFlag.Visible = False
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
        Me.qtbDiscount.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbDiscount.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbDiscount.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbDiscount.ChangeBackColorOnFocus = True
        Me.qtbDiscount.ContentSpec = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec)
        Me.qtbDiscount.Editable = False
        Me.qtbDiscount.Enabled = False
        Me.qtbDiscount.EnforceLowerCase = False
        Me.qtbDiscount.EnforceNormalCase = False
        Me.qtbDiscount.EnforceUpperCase = False
        Me.qtbDiscount.HasAssociateLabel = False
        Me.qtbDiscount.Location = New System.Drawing.Point(517, 68)
        Me.qtbDiscount.MaxLength = 4
        Me.qtbDiscount.MoneyPrecision = 2
        Me.qtbDiscount.Name = "qtbDiscount"
        Me.qtbDiscount.ReadOnly = True
        Me.qtbDiscount.Size = New System.Drawing.Size(66, 20)
        Me.qtbDiscount.TabIndex = 28
        Me.qtbDiscount.TabStop = False
        '
        'TeltanorLabel8
        '
        Me.TeltanorLabel8.AutoSize = True
        Me.TeltanorLabel8.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel8.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel8.BorderWidth = 1.3!
        Me.TeltanorLabel8.Location = New System.Drawing.Point(459, 71)
        Me.TeltanorLabel8.Name = "TeltanorLabel8"
        Me.TeltanorLabel8.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel8.Size = New System.Drawing.Size(52, 13)
        Me.TeltanorLabel8.TabIndex = 27
        Me.TeltanorLabel8.Text = "Discount:"
        Me.TeltanorLabel8.WillDrawBorder = True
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
        Me.qtbLocalUse.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbLocalUse.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbLocalUse.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbLocalUse.ChangeBackColorOnFocus = True
        Me.qtbLocalUse.ContentSpec = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec)
        Me.qtbLocalUse.Editable = False
        Me.qtbLocalUse.Enabled = False
        Me.qtbLocalUse.EnforceLowerCase = False
        Me.qtbLocalUse.EnforceNormalCase = False
        Me.qtbLocalUse.EnforceUpperCase = False
        Me.qtbLocalUse.HasAssociateLabel = False
        Me.qtbLocalUse.Location = New System.Drawing.Point(517, 44)
        Me.qtbLocalUse.MaxLength = 8
        Me.qtbLocalUse.MoneyPrecision = 2
        Me.qtbLocalUse.Name = "qtbLocalUse"
        Me.qtbLocalUse.ReadOnly = True
        Me.qtbLocalUse.Size = New System.Drawing.Size(95, 20)
        Me.qtbLocalUse.TabIndex = 25
        Me.qtbLocalUse.Visible = False
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.IsSplitterFixed = True
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 55)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.UcBatchInfoLabel1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.qtbTXReqNo)
        Me.SplitContainer1.Panel1.Controls.Add(Me.UcVendorDisplay1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.qlTXReqNo)
        Me.SplitContainer1.Panel1.Controls.Add(Me.qcbSeparateCheck)
        Me.SplitContainer1.Panel1.Controls.Add(Me.qtbMileage)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblMileage)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblAuditInfo)
        Me.SplitContainer1.Panel1.Controls.Add(Me.qcbLocalUse)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Panel1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.inpMain)
        Me.SplitContainer1.Panel1.Controls.Add(Me.qcbBatchRefresh)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblBatchEnvironment)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblDatePaid)
        Me.SplitContainer1.Panel1.Controls.Add(Me.qdpInvoiceDate)
        Me.SplitContainer1.Panel1.Controls.Add(Me.qcbWarrantNo)
        Me.SplitContainer1.Panel1.Controls.Add(Me.TeltanorLabel21)
        Me.SplitContainer1.Panel1.Controls.Add(Me.qlWarrantNo)
        Me.SplitContainer1.Panel1.Controls.Add(Me.qtbBatchNumber)
        Me.SplitContainer1.Panel1.Controls.Add(Me.qlHoldFlag)
        Me.SplitContainer1.Panel1.Controls.Add(Me.TeltanorLabel2)
        Me.SplitContainer1.Panel1.Controls.Add(Me.TeltanorLabel5)
        Me.SplitContainer1.Panel1.Controls.Add(Me.qtbDiscount)
        Me.SplitContainer1.Panel1.Controls.Add(Me.TeltanorLabel8)
        Me.SplitContainer1.Panel1.Controls.Add(Me.qtbLocalUse)
        Me.SplitContainer1.Panel1.Controls.Add(Me.qcbHoldFlag)
        Me.SplitContainer1.Panel1.Controls.Add(Me.qtbTNXNo)
        Me.SplitContainer1.Panel1.Controls.Add(Me.qcbBatchNumber)
        Me.SplitContainer1.Panel1.Controls.Add(Me.qlLocalUse)
        Me.SplitContainer1.Panel1.Controls.Add(Me.TeltanorLabel1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.qtbDescription)
        Me.SplitContainer1.Panel1.Controls.Add(Me.TeltanorLabel3)
        Me.SplitContainer1.Panel1.Controls.Add(Me.TeltanorLabel4)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainer2)
        Me.SplitContainer1.Size = New System.Drawing.Size(826, 598)
        Me.SplitContainer1.SplitterDistance = 300
        Me.SplitContainer1.TabIndex = 0
        Me.SplitContainer1.TabStop = False
        '
        'UcBatchInfoLabel1
        '
        Me.UcBatchInfoLabel1.BackColor = System.Drawing.Color.PaleTurquoise
        Me.UcBatchInfoLabel1.Location = New System.Drawing.Point(433, 96)
        Me.UcBatchInfoLabel1.Margin = New System.Windows.Forms.Padding(4)
        Me.UcBatchInfoLabel1.Name = "UcBatchInfoLabel1"
        Me.UcBatchInfoLabel1.Size = New System.Drawing.Size(16, 16)
        Me.UcBatchInfoLabel1.TabIndex = 40
        '
        'qtbTXReqNo
        '
        Me.qtbTXReqNo.AllowNegativeNumbers = False
        Me.qtbTXReqNo.AssociateLabel = Nothing
        Me.qtbTXReqNo.AssociateLabelAutoSize = False
        Me.qtbTXReqNo.AssociateLabelHighlightOnFocus = False
        Me.qtbTXReqNo.AssociateLabelPadding = 0
        Me.qtbTXReqNo.AssociateLabelPosition = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition)
        Me.qtbTXReqNo.AssociateLabelText = Nothing
        Me.qtbTXReqNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbTXReqNo.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbTXReqNo.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbTXReqNo.ChangeBackColorOnFocus = True
        Me.qtbTXReqNo.ContentSpec = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec)
        Me.qtbTXReqNo.Editable = False
        Me.qtbTXReqNo.Enabled = False
        Me.qtbTXReqNo.EnforceLowerCase = False
        Me.qtbTXReqNo.EnforceNormalCase = False
        Me.qtbTXReqNo.EnforceUpperCase = False
        Me.qtbTXReqNo.HasAssociateLabel = False
        Me.qtbTXReqNo.Location = New System.Drawing.Point(251, 18)
        Me.qtbTXReqNo.MaxLength = 6
        Me.qtbTXReqNo.MoneyPrecision = 2
        Me.qtbTXReqNo.Name = "qtbTXReqNo"
        Me.qtbTXReqNo.ReadOnly = True
        Me.qtbTXReqNo.Size = New System.Drawing.Size(67, 20)
        Me.qtbTXReqNo.TabIndex = 38
        '
        'UcVendorDisplay1
        '
        Me.UcVendorDisplay1.BackColor = System.Drawing.SystemColors.Control
        Me.UcVendorDisplay1.Editable = False
        Me.UcVendorDisplay1.Location = New System.Drawing.Point(1, 133)
        Me.UcVendorDisplay1.Margin = New System.Windows.Forms.Padding(4)
        Me.UcVendorDisplay1.Name = "UcVendorDisplay1"
        Me.UcVendorDisplay1.Size = New System.Drawing.Size(752, 133)
        Me.UcVendorDisplay1.TabIndex = 39
        '
        'qlTXReqNo
        '
        Me.qlTXReqNo.BorderColor = System.Drawing.Color.Blue
        Me.qlTXReqNo.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlTXReqNo.BorderWidth = 1.3!
        Me.qlTXReqNo.Location = New System.Drawing.Point(205, 22)
        Me.qlTXReqNo.Name = "qlTXReqNo"
        Me.qlTXReqNo.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlTXReqNo.Size = New System.Drawing.Size(41, 13)
        Me.qlTXReqNo.TabIndex = 37
        Me.qlTXReqNo.Text = "Req #"
        Me.qlTXReqNo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.qlTXReqNo.WillDrawBorder = True
        '
        'qcbSeparateCheck
        '
        Me.qcbSeparateCheck.CheckAlign = System.Drawing.ContentAlignment.BottomRight
        Me.qcbSeparateCheck.Checked = True
        Me.qcbSeparateCheck.CheckState = System.Windows.Forms.CheckState.Checked
        Me.qcbSeparateCheck.Editable = False
        Me.qcbSeparateCheck.Enabled = False
        Me.qcbSeparateCheck.Location = New System.Drawing.Point(600, 70)
        Me.qcbSeparateCheck.Name = "qcbSeparateCheck"
        Me.qcbSeparateCheck.Size = New System.Drawing.Size(154, 17)
        Me.qcbSeparateCheck.TabIndex = 4
        Me.qcbSeparateCheck.Text = "Place on separate check:"
        Me.qcbSeparateCheck.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.qcbSeparateCheck.UseVisualStyleBackColor = True
        '
        'qtbMileage
        '
        Me.qtbMileage.AllowNegativeNumbers = False
        Me.qtbMileage.AssociateLabel = Nothing
        Me.qtbMileage.AssociateLabelAutoSize = False
        Me.qtbMileage.AssociateLabelHighlightOnFocus = False
        Me.qtbMileage.AssociateLabelPadding = 0
        Me.qtbMileage.AssociateLabelPosition = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition)
        Me.qtbMileage.AssociateLabelText = Nothing
        Me.qtbMileage.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbMileage.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbMileage.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbMileage.ChangeBackColorOnFocus = True
        Me.qtbMileage.ContentSpec = CType(4, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec)
        Me.qtbMileage.Editable = False
        Me.qtbMileage.Enabled = False
        Me.qtbMileage.EnforceLowerCase = False
        Me.qtbMileage.EnforceNormalCase = False
        Me.qtbMileage.EnforceUpperCase = True
        Me.qtbMileage.HasAssociateLabel = False
        Me.qtbMileage.Location = New System.Drawing.Point(642, 19)
        Me.qtbMileage.MaxLength = 4
        Me.qtbMileage.MoneyPrecision = 2
        Me.qtbMileage.Name = "qtbMileage"
        Me.qtbMileage.ReadOnly = True
        Me.qtbMileage.Size = New System.Drawing.Size(20, 20)
        Me.qtbMileage.TabIndex = 6
        Me.qtbMileage.TabStop = False
        Me.qtbMileage.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblMileage
        '
        Me.lblMileage.AutoSize = True
        Me.lblMileage.BorderColor = System.Drawing.Color.Blue
        Me.lblMileage.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.lblMileage.BorderWidth = 1.3!
        Me.lblMileage.Location = New System.Drawing.Point(525, 21)
        Me.lblMileage.Name = "lblMileage"
        Me.lblMileage.OnFocusForeColor = System.Drawing.Color.Blue
        Me.lblMileage.Size = New System.Drawing.Size(111, 13)
        Me.lblMileage.TabIndex = 5
        Me.lblMileage.Text = "Mileage Pymt for W-2:"
        Me.lblMileage.WillDrawBorder = True
        '
        'qlWarrantNo
        '
        Me.qlWarrantNo.AutoSize = True
        Me.qlWarrantNo.BorderColor = System.Drawing.Color.Blue
        Me.qlWarrantNo.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlWarrantNo.BorderWidth = 1.3!
        Me.qlWarrantNo.Location = New System.Drawing.Point(520, 99)
        Me.qlWarrantNo.Name = "qlWarrantNo"
        Me.qlWarrantNo.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlWarrantNo.Size = New System.Drawing.Size(65, 13)
        Me.qlWarrantNo.TabIndex = 29
        Me.qlWarrantNo.Text = "Warrant No:"
        Me.qlWarrantNo.WillDrawBorder = True
        '
        'qlHoldFlag
        '
        Me.qlHoldFlag.BackColor = System.Drawing.Color.OrangeRed
        Me.qlHoldFlag.BorderColor = System.Drawing.Color.Blue
        Me.qlHoldFlag.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlHoldFlag.BorderWidth = 1.3!
        Me.qlHoldFlag.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.qlHoldFlag.Location = New System.Drawing.Point(683, 19)
        Me.qlHoldFlag.Name = "qlHoldFlag"
        Me.qlHoldFlag.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlHoldFlag.Size = New System.Drawing.Size(85, 20)
        Me.qlHoldFlag.TabIndex = 29
        Me.qlHoldFlag.Text = "On Hold"
        Me.qlHoldFlag.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.qlHoldFlag.WillDrawBorder = True
        '
        'TeltanorLabel5
        '
        Me.TeltanorLabel5.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel5.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel5.BorderWidth = 1.3!
        Me.TeltanorLabel5.Location = New System.Drawing.Point(1, 97)
        Me.TeltanorLabel5.Name = "TeltanorLabel5"
        Me.TeltanorLabel5.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel5.Size = New System.Drawing.Size(125, 13)
        Me.TeltanorLabel5.TabIndex = 11
        Me.TeltanorLabel5.Text = "New Batch number:"
        Me.TeltanorLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TeltanorLabel5.WillDrawBorder = True
        '
        'qtbTNXNo
        '
        Me.qtbTNXNo.AllowNegativeNumbers = False
        Me.qtbTNXNo.AssociateLabel = Nothing
        Me.qtbTNXNo.AssociateLabelAutoSize = False
        Me.qtbTNXNo.AssociateLabelHighlightOnFocus = False
        Me.qtbTNXNo.AssociateLabelPadding = 0
        Me.qtbTNXNo.AssociateLabelPosition = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition)
        Me.qtbTNXNo.AssociateLabelText = Nothing
        Me.qtbTNXNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbTNXNo.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbTNXNo.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbTNXNo.ChangeBackColorOnFocus = True
        Me.qtbTNXNo.ContentSpec = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec)
        Me.qtbTNXNo.Editable = False
        Me.qtbTNXNo.Enabled = False
        Me.qtbTNXNo.EnforceLowerCase = False
        Me.qtbTNXNo.EnforceNormalCase = False
        Me.qtbTNXNo.EnforceUpperCase = False
        Me.qtbTNXNo.HasAssociateLabel = False
        Me.qtbTNXNo.Location = New System.Drawing.Point(131, 18)
        Me.qtbTNXNo.MaxLength = 6
        Me.qtbTNXNo.MoneyPrecision = 2
        Me.qtbTNXNo.Name = "qtbTNXNo"
        Me.qtbTNXNo.ReadOnly = True
        Me.qtbTNXNo.Size = New System.Drawing.Size(67, 20)
        Me.qtbTNXNo.TabIndex = 1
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
        Me.qcbBatchNumber.GrowToFit = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs)
        Me.qcbBatchNumber.HasAssociateLabel = False
        Me.qcbBatchNumber.IsMasterFile = False
        Me.qcbBatchNumber.Location = New System.Drawing.Point(164, 93)
        Me.qcbBatchNumber.Name = "qcbBatchNumber"
        Me.qcbBatchNumber.Size = New System.Drawing.Size(269, 21)
        Me.qcbBatchNumber.TabIndex = 14
        '
        'qlLocalUse
        '
        Me.qlLocalUse.AutoSize = True
        Me.qlLocalUse.BorderColor = System.Drawing.Color.Blue
        Me.qlLocalUse.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlLocalUse.BorderWidth = 1.3!
        Me.qlLocalUse.Location = New System.Drawing.Point(455, 46)
        Me.qlLocalUse.Name = "qlLocalUse"
        Me.qlLocalUse.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlLocalUse.Size = New System.Drawing.Size(56, 13)
        Me.qlLocalUse.TabIndex = 24
        Me.qlLocalUse.Text = "Local use:"
        Me.qlLocalUse.WillDrawBorder = True
        '
        'TeltanorLabel1
        '
        Me.TeltanorLabel1.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel1.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel1.BorderWidth = 1.3!
        Me.TeltanorLabel1.Location = New System.Drawing.Point(1, 22)
        Me.TeltanorLabel1.Name = "TeltanorLabel1"
        Me.TeltanorLabel1.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel1.Size = New System.Drawing.Size(125, 13)
        Me.TeltanorLabel1.TabIndex = 0
        Me.TeltanorLabel1.Text = "PV #:"
        Me.TeltanorLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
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
        Me.qtbDescription.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbDescription.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbDescription.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbDescription.ChangeBackColorOnFocus = True
        Me.qtbDescription.ContentSpec = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec)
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
        Me.qtbDescription.TabIndex = 9
        '
        'TeltanorLabel3
        '
        Me.TeltanorLabel3.AutoSize = True
        Me.TeltanorLabel3.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel3.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel3.BorderWidth = 1.3!
        Me.TeltanorLabel3.Location = New System.Drawing.Point(339, 21)
        Me.TeltanorLabel3.Name = "TeltanorLabel3"
        Me.TeltanorLabel3.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel3.Size = New System.Drawing.Size(69, 13)
        Me.TeltanorLabel3.TabIndex = 2
        Me.TeltanorLabel3.Text = "Invoice date:"
        Me.TeltanorLabel3.WillDrawBorder = True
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
        Me.TeltanorLabel4.TabIndex = 8
        Me.TeltanorLabel4.Text = "Description:"
        Me.TeltanorLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TeltanorLabel4.WillDrawBorder = True
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.qgPV)
        Me.SplitContainer2.Panel1.Controls.Add(Me.ccPVLines)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.qgCLPaymentDetail)
        Me.SplitContainer2.Panel2.Controls.Add(Me.qgPOPaymentDetail)
        Me.SplitContainer2.Size = New System.Drawing.Size(826, 294)
        Me.SplitContainer2.SplitterDistance = 141
        Me.SplitContainer2.TabIndex = 75
        '
        'qgPV
        '
        Me.qgPV.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.qgPV.AllowAddNew = True
        Me.qgPV.AllowUserToOrderColumns = True
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qgPV.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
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
        Me.qgPV.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colAcctLookup, Me.colAcctNumber, Me.colPayment, Me.colDescription, Me.colUseTax, Me.col1099, Me.colDiscount, Me.colNetPayment, Me.colBdgBal, Me.colOverdrawnAmt, Me.colRemainBal, Me.colFundStatus, Me.colOriginalAmount, Me.colOverrideFlag, Me.colPOAcctLine, Me.colStatus})
        Me.qgPV.ColumnType = TELTANORSystem.GUI.Controls.TELTANORGridNET.GridColumnType.SortOnClick
        Me.qgPV.ContextMenuStrip = Me.ContextMenuStrip1
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.qgPV.DefaultCellStyle = DataGridViewCellStyle3
        Me.qgPV.Dock = System.Windows.Forms.DockStyle.Fill
        Me.qgPV.Editable = False
        Me.qgPV.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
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
        Me.qgPV.ImportMaximumRows = 10000
        Me.qgPV.ImportProcessEveryAcctLine = False
        Me.qgPV.ImportRemoveHeader = True
        Me.qgPV.ImportReturnFixedLengthFileRow = False
        Me.qgPV.InterceptTabs = True
        Me.qgPV.JustCalculateNoOfPages = False
        Me.qgPV.Location = New System.Drawing.Point(0, 0)
        Me.qgPV.MultiSelect = False
        Me.qgPV.Name = "qgPV"
        Me.qgPV.Persistence = False
        Me.qgPV.PresetNewAccountClassColumnWithWildCards = False
        Me.qgPV.ProcessBackTabKeyPressed = False
        Me.qgPV.RowHeadersWidth = 50
        Me.qgPV.RowHeight = 22
        Me.qgPV.Size = New System.Drawing.Size(826, 141)
        Me.qgPV.SmartCombo = False
        Me.qgPV.TabIndex = 0
        Me.qgPV.WordWrap = True
        '
        'colAcctLookup
        '
        Me.colAcctLookup.DataPropertyName = "colAcctLookup"
        Me.colAcctLookup.HeaderText = ""
        Me.colAcctLookup.Name = "colAcctLookup"
        Me.colAcctLookup.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colAcctLookup.Text = ""
        Me.colAcctLookup.ToolTipText = "Account Lookup"
        Me.colAcctLookup.Visible = False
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
        Me.colPayment.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colDescription
        '
        Me.colDescription.DataPropertyName = "colDescription"
        DataGridViewCellStyle6.NullValue = Nothing
        Me.colDescription.DefaultCellStyle = DataGridViewCellStyle6
        Me.colDescription.HeaderText = "Description"
        Me.colDescription.MaxInputLength = 30
        Me.colDescription.Name = "colDescription"
        Me.colDescription.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colDescription.Width = 200
        '
        'colUseTax
        '
        Me.colUseTax.DataPropertyName = "colUseTax"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colUseTax.DefaultCellStyle = DataGridViewCellStyle7
        Me.colUseTax.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.ComboBox
        Me.colUseTax.DisplayStyleForCurrentCellOnly = True
        Me.colUseTax.HeaderText = FLDN_USETAXFLAG
        Me.colUseTax.Name = "colUseTax"
        Me.colUseTax.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'col1099
        '
        Me.col1099.DataPropertyName = "col1099"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.col1099.DefaultCellStyle = DataGridViewCellStyle8
        Me.col1099.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.ComboBox
        Me.col1099.DisplayStyleForCurrentCellOnly = True
        Me.col1099.HeaderText = FLDN_1099Flag
        Me.col1099.Name = "col1099"
        Me.col1099.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'colDiscount
        '
        Me.colDiscount.DataPropertyName = "colDiscount"
        Me.colDiscount.FalseValue = "False"
        Me.colDiscount.HeaderText = FLDN_DISCOUNTFLAG
        Me.colDiscount.Name = "colDiscount"
        Me.colDiscount.TrueValue = "True"
        '
        'colNetPayment
        '
        Me.colNetPayment.DataPropertyName = "colNetPayment"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle9.Format = "N2"
        Me.colNetPayment.DefaultCellStyle = DataGridViewCellStyle9
        Me.colNetPayment.HeaderText = "$ Net Payment"
        Me.colNetPayment.Name = "colNetPayment"
        Me.colNetPayment.ReadOnly = True
        Me.colNetPayment.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colNetPayment.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colBdgBal
        '
        Me.colBdgBal.DataPropertyName = "colBdgBal"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle10.Format = "N2"
        Me.colBdgBal.DefaultCellStyle = DataGridViewCellStyle10
        Me.colBdgBal.HeaderText = "$ Budget Balance"
        Me.colBdgBal.Name = "colBdgBal"
        Me.colBdgBal.ReadOnly = True
        Me.colBdgBal.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colOverdrawnAmt
        '
        Me.colOverdrawnAmt.DataPropertyName = "colOverdrawnAmt"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle11.Format = "N2"
        Me.colOverdrawnAmt.DefaultCellStyle = DataGridViewCellStyle11
        Me.colOverdrawnAmt.HeaderText = "$ Overdrawn Amt"
        Me.colOverdrawnAmt.Name = "colOverdrawnAmt"
        Me.colOverdrawnAmt.ReadOnly = True
        Me.colOverdrawnAmt.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colOverdrawnAmt.Visible = False
        '
        'colRemainBal
        '
        Me.colRemainBal.DataPropertyName = "colRemainBal"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle12.Format = "N2"
        Me.colRemainBal.DefaultCellStyle = DataGridViewCellStyle12
        Me.colRemainBal.HeaderText = "$ Remaining Balance"
        Me.colRemainBal.Name = "colRemainBal"
        Me.colRemainBal.ReadOnly = True
        Me.colRemainBal.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colRemainBal.Visible = False
        '
        'colFundStatus
        '
        Me.colFundStatus.DataPropertyName = "colFundStatus"
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle13.Format = "N2"
        Me.colFundStatus.DefaultCellStyle = DataGridViewCellStyle13
        Me.colFundStatus.HeaderText = "$ Fund Status"
        Me.colFundStatus.MaxInputLength = 2
        Me.colFundStatus.Name = "colFundStatus"
        Me.colFundStatus.ReadOnly = True
        Me.colFundStatus.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colFundStatus.Visible = False
        '
        'colOriginalAmount
        '
        Me.colOriginalAmount.DataPropertyName = "colOriginalAmount"
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle14.Format = "N2"
        Me.colOriginalAmount.DefaultCellStyle = DataGridViewCellStyle14
        Me.colOriginalAmount.HeaderText = "$ Original Amount"
        Me.colOriginalAmount.Name = "colOriginalAmount"
        Me.colOriginalAmount.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colOriginalAmount.Visible = False
        '
        'colOverrideFlag
        '
        Me.colOverrideFlag.DataPropertyName = "colOverrideFlag"
        Me.colOverrideFlag.FalseValue = "False"
        Me.colOverrideFlag.HeaderText = FLDN_OVERRIDEFLAG
        Me.colOverrideFlag.Name = "colOverrideFlag"
        Me.colOverrideFlag.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colOverrideFlag.TrueValue = "True"
        Me.colOverrideFlag.Visible = False
        '
        'colPOAcctLine
        '
        Me.colPOAcctLine.DataPropertyName = "colPOAcctLine"
        Me.colPOAcctLine.HeaderText = "PO Acct Line"
        Me.colPOAcctLine.Name = "colPOAcctLine"
        Me.colPOAcctLine.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colPOAcctLine.Visible = False
        '
        'colStatus
        '
        Me.colStatus.DataPropertyName = "colStatus"
        Me.colStatus.HeaderText = "Status"
        Me.colStatus.Name = "colStatus"
        Me.colStatus.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colStatus.Visible = False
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
        'qgCLPaymentDetail
        '
        Me.qgCLPaymentDetail.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.qgCLPaymentDetail.AllowAddNew = False
        Me.qgCLPaymentDetail.AllowUserToAddRows = False
        Me.qgCLPaymentDetail.AllowUserToOrderColumns = True
        DataGridViewCellStyle15.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qgCLPaymentDetail.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle15
        Me.qgCLPaymentDetail.AutoTabInReadOnlyCell = False
        Me.qgCLPaymentDetail.BackgroundColor = System.Drawing.SystemColors.Control
        Me.qgCLPaymentDetail.ChangeCellOnRightClick = False
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle16.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle16.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle16.NullValue = "L"
        DataGridViewCellStyle16.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle16.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle16.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.qgCLPaymentDetail.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle16
        Me.qgCLPaymentDetail.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.qgCLPaymentDetail.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colCLStatus, Me.colCLDate, Me.colCLInvoiceDesc, Me.colCLLiq, Me.colCLPayment, Me.colCLBalance, Me.colCLPaid, Me.colCLWar, Me.colCLBatch, Me.colCLHold, Me.colCLVendorAddressNo, Me.colCLUT, Me.colCLUTAmount, Me.colCLUTRate, Me.colCLUTPctChar, Me.colCL1099, Me.colCLDiscountFlag, Me.colCLDiscountPct, Me.colCLDiscountAmt, Me.colCLNetPayment, Me.colCLWarrantStatus})
        Me.qgCLPaymentDetail.ColumnType = TELTANORSystem.GUI.Controls.TELTANORGridNET.GridColumnType.SortOnClick
        Me.qgCLPaymentDetail.ContextMenuStrip = Me.ContextMenuStrip1
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle17.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle17.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle17.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle17.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle17.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.qgCLPaymentDetail.DefaultCellStyle = DataGridViewCellStyle17
        Me.qgCLPaymentDetail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.qgCLPaymentDetail.Editable = True
        Me.qgCLPaymentDetail.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.qgCLPaymentDetail.FileSaveLocation = ""
        Me.qgCLPaymentDetail.GlobalGLDSYSDistrict = Nothing
        Me.qgCLPaymentDetail.GridBold = False
        Me.qgCLPaymentDetail.GridFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.qgCLPaymentDetail.GrowingCombo = False
        Me.qgCLPaymentDetail.HeaderBold = False
        Me.qgCLPaymentDetail.HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.qgCLPaymentDetail.ImportAllowFixedLengthFile = False
        Me.qgCLPaymentDetail.ImportAppendData = True
        Me.qgCLPaymentDetail.ImportBypassRowsWithDuplicateData = False
        Me.qgCLPaymentDetail.ImportColumns = 0
        Me.qgCLPaymentDetail.ImportFileLocation = Nothing
        Me.qgCLPaymentDetail.ImportFixedLengthFileFilter = ""
        Me.qgCLPaymentDetail.ImportFixedLengthFileFilterCol = -1
        Me.qgCLPaymentDetail.ImportMaximumRows = 10000
        Me.qgCLPaymentDetail.ImportProcessEveryAcctLine = False
        Me.qgCLPaymentDetail.ImportRemoveHeader = True
        Me.qgCLPaymentDetail.ImportReturnFixedLengthFileRow = False
        Me.qgCLPaymentDetail.InterceptTabs = True
        Me.qgCLPaymentDetail.JustCalculateNoOfPages = False
        Me.qgCLPaymentDetail.Location = New System.Drawing.Point(0, 0)
        Me.qgCLPaymentDetail.MultiSelect = False
        Me.qgCLPaymentDetail.Name = "qgCLPaymentDetail"
        Me.qgCLPaymentDetail.Persistence = False
        Me.qgCLPaymentDetail.PresetNewAccountClassColumnWithWildCards = False
        Me.qgCLPaymentDetail.ProcessBackTabKeyPressed = False
        Me.qgCLPaymentDetail.RowHeadersWidth = 50
        Me.qgCLPaymentDetail.RowHeight = 22
        Me.qgCLPaymentDetail.Size = New System.Drawing.Size(826, 149)
        Me.qgCLPaymentDetail.SmartCombo = False
        Me.qgCLPaymentDetail.TabIndex = 75
        Me.qgCLPaymentDetail.WordWrap = True
        '
        'colCLStatus
        '
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colCLStatus.DefaultCellStyle = DataGridViewCellStyle18
        Me.colCLStatus.HeaderText = "Status"
        Me.colCLStatus.Name = "colCLStatus"
        Me.colCLStatus.ReadOnly = True
        Me.colCLStatus.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colCLStatus.Width = 40
        '
        'colCLDate
        '
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colCLDate.DefaultCellStyle = DataGridViewCellStyle19
        Me.colCLDate.HeaderText = "Date"
        Me.colCLDate.Name = "colCLDate"
        Me.colCLDate.ReadOnly = True
        Me.colCLDate.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colCLDate.Width = 71
        '
        'colCLInvoiceDesc
        '
        Me.colCLInvoiceDesc.HeaderText = "Invoice Desc"
        Me.colCLInvoiceDesc.Name = "colCLInvoiceDesc"
        Me.colCLInvoiceDesc.ReadOnly = True
        Me.colCLInvoiceDesc.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colCLLiq
        '
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle20.Format = "N2"
        Me.colCLLiq.DefaultCellStyle = DataGridViewCellStyle20
        Me.colCLLiq.HeaderText = "$ Liq"
        Me.colCLLiq.Name = "colCLLiq"
        Me.colCLLiq.ReadOnly = True
        Me.colCLLiq.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colCLLiq.Width = 88
        '
        'colCLPayment
        '
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle21.Format = "N2"
        Me.colCLPayment.DefaultCellStyle = DataGridViewCellStyle21
        Me.colCLPayment.HeaderText = "$ Payment"
        Me.colCLPayment.Name = "colCLPayment"
        Me.colCLPayment.ReadOnly = True
        Me.colCLPayment.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colCLPayment.Width = 88
        '
        'colCLBalance
        '
        DataGridViewCellStyle22.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle22.Format = "N2"
        Me.colCLBalance.DefaultCellStyle = DataGridViewCellStyle22
        Me.colCLBalance.HeaderText = "$ Balance"
        Me.colCLBalance.Name = "colCLBalance"
        Me.colCLBalance.ReadOnly = True
        Me.colCLBalance.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colCLBalance.Visible = False
        '
        'colCLPaid
        '
        Me.colCLPaid.HeaderText = "Paid"
        Me.colCLPaid.Name = "colCLPaid"
        Me.colCLPaid.ReadOnly = True
        Me.colCLPaid.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colCLPaid.Width = 72
        '
        'colCLWar
        '
        Me.colCLWar.HeaderText = "War#"
        Me.colCLWar.Name = "colCLWar"
        Me.colCLWar.ReadOnly = True
        Me.colCLWar.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colCLWar.Width = 62
        '
        'colCLBatch
        '
        Me.colCLBatch.HeaderText = "Batch"
        Me.colCLBatch.Name = "colCLBatch"
        Me.colCLBatch.ReadOnly = True
        Me.colCLBatch.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colCLBatch.Width = 42
        '
        'colCLHold
        '
        DataGridViewCellStyle23.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colCLHold.DefaultCellStyle = DataGridViewCellStyle23
        Me.colCLHold.HeaderText = "Hold"
        Me.colCLHold.Name = "colCLHold"
        Me.colCLHold.ReadOnly = True
        Me.colCLHold.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colCLHold.Width = 35
        '
        'colCLVendorAddressNo
        '
        Me.colCLVendorAddressNo.HeaderText = "Vendor addr#"
        Me.colCLVendorAddressNo.Name = "colCLVendorAddressNo"
        Me.colCLVendorAddressNo.ReadOnly = True
        Me.colCLVendorAddressNo.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colCLVendorAddressNo.Width = 45
        '
        'colCLUT
        '
        Me.colCLUT.HeaderText = "Use Tax"
        Me.colCLUT.Name = "colCLUT"
        Me.colCLUT.ReadOnly = True
        Me.colCLUT.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colCLUT.Width = 29
        '
        'colCLUTAmount
        '
        DataGridViewCellStyle24.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle24.Format = "N2"
        Me.colCLUTAmount.DefaultCellStyle = DataGridViewCellStyle24
        Me.colCLUTAmount.HeaderText = "$ UT amount"
        Me.colCLUTAmount.Name = "colCLUTAmount"
        Me.colCLUTAmount.ReadOnly = True
        Me.colCLUTAmount.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colCLUTAmount.Width = 88
        '
        'colCLUTRate
        '
        DataGridViewCellStyle25.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle25.Format = "N3"
        Me.colCLUTRate.DefaultCellStyle = DataGridViewCellStyle25
        Me.colCLUTRate.HeaderText = "UT Rate %"
        Me.colCLUTRate.Name = "colCLUTRate"
        Me.colCLUTRate.ReadOnly = True
        Me.colCLUTRate.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colCLUTRate.Width = 50
        '
        'colCLUTPctChar
        '
        DataGridViewCellStyle26.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colCLUTPctChar.DefaultCellStyle = DataGridViewCellStyle26
        Me.colCLUTPctChar.HeaderText = "u-pct-char"
        Me.colCLUTPctChar.Name = "colCLUTPctChar"
        Me.colCLUTPctChar.ReadOnly = True
        Me.colCLUTPctChar.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colCLUTPctChar.Visible = False
        Me.colCLUTPctChar.Width = 30
        '
        'colCL1099
        '
        Me.colCL1099.HeaderText = "1099"
        Me.colCL1099.Name = "colCL1099"
        Me.colCL1099.ReadOnly = True
        Me.colCL1099.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colCL1099.Width = 36
        '
        'colCLDiscountFlag
        '
        DataGridViewCellStyle27.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colCLDiscountFlag.DefaultCellStyle = DataGridViewCellStyle27
        Me.colCLDiscountFlag.HeaderText = "Discount flag"
        Me.colCLDiscountFlag.Name = "colCLDiscountFlag"
        Me.colCLDiscountFlag.ReadOnly = True
        Me.colCLDiscountFlag.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colCLDiscountFlag.Width = 30
        '
        'colCLDiscountPct
        '
        DataGridViewCellStyle28.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colCLDiscountPct.DefaultCellStyle = DataGridViewCellStyle28
        Me.colCLDiscountPct.HeaderText = "Discount %"
        Me.colCLDiscountPct.Name = "colCLDiscountPct"
        Me.colCLDiscountPct.ReadOnly = True
        Me.colCLDiscountPct.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colCLDiscountPct.Width = 55
        '
        'colCLDiscountAmt
        '
        DataGridViewCellStyle29.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle29.Format = "N2"
        Me.colCLDiscountAmt.DefaultCellStyle = DataGridViewCellStyle29
        Me.colCLDiscountAmt.HeaderText = "$ Discount amt"
        Me.colCLDiscountAmt.Name = "colCLDiscountAmt"
        Me.colCLDiscountAmt.ReadOnly = True
        Me.colCLDiscountAmt.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colCLDiscountAmt.Width = 88
        '
        'colCLNetPayment
        '
        DataGridViewCellStyle30.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle30.Format = "N2"
        Me.colCLNetPayment.DefaultCellStyle = DataGridViewCellStyle30
        Me.colCLNetPayment.HeaderText = "$ Net"
        Me.colCLNetPayment.Name = "colCLNetPayment"
        Me.colCLNetPayment.ReadOnly = True
        Me.colCLNetPayment.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colCLNetPayment.Width = 88
        '
        'colCLWarrantStatus
        '
        Me.colCLWarrantStatus.HeaderText = "Wr status"
        Me.colCLWarrantStatus.Name = "colCLWarrantStatus"
        Me.colCLWarrantStatus.ReadOnly = True
        Me.colCLWarrantStatus.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colCLWarrantStatus.Width = 88
        '
        'qgPOPaymentDetail
        '
        Me.qgPOPaymentDetail.AllowAddNew = False
        Me.qgPOPaymentDetail.AllowUserToAddRows = False
        Me.qgPOPaymentDetail.AllowUserToDeleteRows = False
        DataGridViewCellStyle31.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qgPOPaymentDetail.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle31
        Me.qgPOPaymentDetail.AutoTabInReadOnlyCell = False
        Me.qgPOPaymentDetail.ChangeCellOnRightClick = False
        DataGridViewCellStyle32.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle32.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle32.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle32.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle32.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle32.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle32.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.qgPOPaymentDetail.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle32
        Me.qgPOPaymentDetail.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.qgPOPaymentDetail.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colPayStatus, Me.colPayDate, Me.colPayInvoiceDesc, Me.colPayLiquidate, Me.colPayPayment, Me.colPayBalance, Me.colPayUT, Me.colPay1099, Me.colPayDatePaid, Me.colPayWarrant, Me.colPayBatch, Me.colPayHoldFlag, Me.colWarrantStatus, Me.colPayRecStat})
        Me.qgPOPaymentDetail.ColumnType = TELTANORSystem.GUI.Controls.TELTANORGridNET.GridColumnType.SortOnClick
        Me.qgPOPaymentDetail.ContextMenuStrip = Me.ContextMenuStrip1
        DataGridViewCellStyle33.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle33.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle33.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle33.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle33.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle33.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle33.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.qgPOPaymentDetail.DefaultCellStyle = DataGridViewCellStyle33
        Me.qgPOPaymentDetail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.qgPOPaymentDetail.Editable = False
        Me.qgPOPaymentDetail.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.qgPOPaymentDetail.FileSaveLocation = ""
        Me.qgPOPaymentDetail.GlobalGLDSYSDistrict = Nothing
        Me.qgPOPaymentDetail.GridBold = False
        Me.qgPOPaymentDetail.GridFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.qgPOPaymentDetail.GrowingCombo = False
        Me.qgPOPaymentDetail.HeaderBold = False
        Me.qgPOPaymentDetail.HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.qgPOPaymentDetail.ImportAllowFixedLengthFile = False
        Me.qgPOPaymentDetail.ImportAppendData = True
        Me.qgPOPaymentDetail.ImportBypassRowsWithDuplicateData = False
        Me.qgPOPaymentDetail.ImportColumns = 0
        Me.qgPOPaymentDetail.ImportFileLocation = Nothing
        Me.qgPOPaymentDetail.ImportFixedLengthFileFilter = ""
        Me.qgPOPaymentDetail.ImportFixedLengthFileFilterCol = -1
        Me.qgPOPaymentDetail.ImportMaximumRows = 10000
        Me.qgPOPaymentDetail.ImportProcessEveryAcctLine = False
        Me.qgPOPaymentDetail.ImportRemoveHeader = True
        Me.qgPOPaymentDetail.ImportReturnFixedLengthFileRow = False
        Me.qgPOPaymentDetail.InterceptTabs = True
        Me.qgPOPaymentDetail.JustCalculateNoOfPages = False
        Me.qgPOPaymentDetail.Location = New System.Drawing.Point(0, 0)
        Me.qgPOPaymentDetail.MultiSelect = False
        Me.qgPOPaymentDetail.Name = "qgPOPaymentDetail"
        Me.qgPOPaymentDetail.Persistence = False
        Me.qgPOPaymentDetail.PresetNewAccountClassColumnWithWildCards = False
        Me.qgPOPaymentDetail.ProcessBackTabKeyPressed = False
        Me.qgPOPaymentDetail.RowHeight = 22
        Me.qgPOPaymentDetail.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.qgPOPaymentDetail.Size = New System.Drawing.Size(826, 149)
        Me.qgPOPaymentDetail.SmartCombo = False
        Me.qgPOPaymentDetail.TabIndex = 74
        Me.qgPOPaymentDetail.WordWrap = True
        '
        'colPayStatus
        '
        Me.colPayStatus.DataPropertyName = "colPayStatus"
        DataGridViewCellStyle34.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colPayStatus.DefaultCellStyle = DataGridViewCellStyle34
        Me.colPayStatus.HeaderText = "Status"
        Me.colPayStatus.Name = "colPayStatus"
        Me.colPayStatus.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colPayStatus.Width = 46
        '
        'colPayDate
        '
        Me.colPayDate.DataPropertyName = "colPayDate"
        DataGridViewCellStyle35.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.colPayDate.DefaultCellStyle = DataGridViewCellStyle35
        Me.colPayDate.HeaderText = "Date"
        Me.colPayDate.Name = "colPayDate"
        Me.colPayDate.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colPayDate.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.colPayDate.Width = 71
        '
        'colPayInvoiceDesc
        '
        Me.colPayInvoiceDesc.DataPropertyName = "colPayInvoiceDesc"
        Me.colPayInvoiceDesc.HeaderText = "Invoice Description"
        Me.colPayInvoiceDesc.Name = "colPayInvoiceDesc"
        Me.colPayInvoiceDesc.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colPayInvoiceDesc.Width = 200
        '
        'colPayLiquidate
        '
        Me.colPayLiquidate.DataPropertyName = "colPayLiquidate"
        DataGridViewCellStyle36.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle36.Format = "N2"
        DataGridViewCellStyle36.NullValue = "0"
        Me.colPayLiquidate.DefaultCellStyle = DataGridViewCellStyle36
        Me.colPayLiquidate.HeaderText = "$ Liquidate"
        Me.colPayLiquidate.Name = "colPayLiquidate"
        Me.colPayLiquidate.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colPayPayment
        '
        Me.colPayPayment.DataPropertyName = "colPayPayment"
        DataGridViewCellStyle37.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle37.Format = "N2"
        DataGridViewCellStyle37.NullValue = "0"
        Me.colPayPayment.DefaultCellStyle = DataGridViewCellStyle37
        Me.colPayPayment.HeaderText = "$ Payment"
        Me.colPayPayment.Name = "colPayPayment"
        Me.colPayPayment.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colPayBalance
        '
        Me.colPayBalance.DataPropertyName = "colPayBalance"
        DataGridViewCellStyle38.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle38.Format = "N2"
        DataGridViewCellStyle38.NullValue = "0"
        Me.colPayBalance.DefaultCellStyle = DataGridViewCellStyle38
        Me.colPayBalance.HeaderText = "$ Balance"
        Me.colPayBalance.Name = "colPayBalance"
        Me.colPayBalance.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colPayUT
        '
        Me.colPayUT.DataPropertyName = "colPayUT"
        Me.colPayUT.HeaderText = "Use Tax"
        Me.colPayUT.Name = "colPayUT"
        Me.colPayUT.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colPayUT.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colPayUT.Width = 55
        '
        'colPay1099
        '
        Me.colPay1099.DataPropertyName = "colPay1099"
        DataGridViewCellStyle39.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colPay1099.DefaultCellStyle = DataGridViewCellStyle39
        Me.colPay1099.HeaderText = "1099"
        Me.colPay1099.Name = "colPay1099"
        Me.colPay1099.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colPay1099.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colPay1099.Width = 35
        '
        'colPayDatePaid
        '
        Me.colPayDatePaid.DataPropertyName = "colPayDatePaid"
        DataGridViewCellStyle40.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.colPayDatePaid.DefaultCellStyle = DataGridViewCellStyle40
        Me.colPayDatePaid.HeaderText = "Date Paid"
        Me.colPayDatePaid.Name = "colPayDatePaid"
        Me.colPayDatePaid.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colPayDatePaid.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.colPayDatePaid.Width = 71
        '
        'colPayWarrant
        '
        Me.colPayWarrant.DataPropertyName = "colPayWarrant"
        Me.colPayWarrant.HeaderText = "Warrant"
        Me.colPayWarrant.Name = "colPayWarrant"
        Me.colPayWarrant.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colPayWarrant.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colPayWarrant.Width = 59
        '
        'colPayBatch
        '
        Me.colPayBatch.DataPropertyName = "colPayBatch"
        Me.colPayBatch.HeaderText = "Batch"
        Me.colPayBatch.Name = "colPayBatch"
        Me.colPayBatch.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colPayBatch.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colPayBatch.Width = 45
        '
        'colPayHoldFlag
        '
        Me.colPayHoldFlag.DataPropertyName = "colPayHoldFlag"
        DataGridViewCellStyle41.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colPayHoldFlag.DefaultCellStyle = DataGridViewCellStyle41
        Me.colPayHoldFlag.HeaderText = "Hold Flag"
        Me.colPayHoldFlag.Name = "colPayHoldFlag"
        Me.colPayHoldFlag.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colPayHoldFlag.Width = 62
        '
        'colWarrantStatus
        '
        Me.colWarrantStatus.HeaderText = "Wr Status"
        Me.colWarrantStatus.Name = "colWarrantStatus"
        Me.colWarrantStatus.ReadOnly = True
        Me.colWarrantStatus.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colWarrantStatus.Width = 142
        '
        'colPayRecStat
        '
        Me.colPayRecStat.DataPropertyName = "colPayRecStat"
        Me.colPayRecStat.HeaderText = "RecordStat"
        Me.colPayRecStat.Name = "colPayRecStat"
        Me.colPayRecStat.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colPayRecStat.Width = 68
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
        'frmAPTMNT
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(826, 653)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.tsPVInfo)
        Me.Controls.Add(Me.MenuStrip1)
        Me.KeyPreview = True
        Me.MinimumSize = New System.Drawing.Size(790, 565)
        Me.Name = "frmAPTMNT"
        Me.Text = "frmAPTMNT"
        Me.tsPVInfo.ResumeLayout(False)
        Me.tsPVInfo.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        CType(Me.qgPV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.qgCLPaymentDetail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.qgPOPaymentDetail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._PVDetailBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._POPaymentsDetailBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip_MessagePanel.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
