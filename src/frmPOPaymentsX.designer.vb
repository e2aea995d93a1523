Partial Class frmPOPaymentsX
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
        Me.POPayments = New System.Windows.Forms.SplitContainer()
        Me.tsPOPayments = New System.Windows.Forms.ToolStrip()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.scHeaderAccounts = New System.Windows.Forms.SplitContainer()
        Me.qgPOPaymentDetail = New TELTANORSystem.GUI.Controls.TELTANORGridNET()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.qgPOPayments = New TELTANORSystem.GUI.Controls.TELTANORGridNET()
        Me.TeltanorLabel1 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qtbPONumber = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel3 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qtbReqNumber = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel5 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qtbFY = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel8 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qtbDescription = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel2 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qtbDiscount = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.qlPOStatusTitle = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlPOStatus1 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlPOStatusNeedsApproval = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.lblAudit = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.lnkAttachments = New System.Windows.Forms.LinkLabel()
        Me.TeltanorLabel4 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.UcVendorDisplay1 = New ucVendorDisplay()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.qchkHideC = New System.Windows.Forms.CheckBox()
        Me.qchkHideF = New System.Windows.Forms.CheckBox()
        Me.qchkHideP = New System.Windows.Forms.CheckBox()
        Me.qchkHideL = New System.Windows.Forms.CheckBox()
        Me.qchkHideR = New System.Windows.Forms.CheckBox()
        Me.qchkHideO = New System.Windows.Forms.CheckBox()
        Me.qchkHideN = New System.Windows.Forms.CheckBox()
        Me.qacAccount = New TELTANORSystem.GUI.Controls.TELTANORAccountClass()
        Me.colAcctNumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOrigAmount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCurrent = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colStatus = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBalance = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colLineNo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPayStatus = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPayDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPayInvoiceDesc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPayPayment = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPayLiquidate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDiscountFlag = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDiscountPCT = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNetAmount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPayBalance = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPayUT = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colUtrate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colUAmount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPayUTObj = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPay1099 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colVenAdd = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPayDatePaid = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPayWarrant = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPayBatch = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPayHoldFlag = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colWarrantStatus = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSepCheck = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPayRecStat = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPayAuditID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPayAuditDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPayAuditTime = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colRecNum = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPaymentIndex = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tsbSaveandReturn = New System.Windows.Forms.ToolStripButton()
        Me.tsbSaveandStay = New System.Windows.Forms.ToolStripButton()
        Me.tsbExit = New System.Windows.Forms.ToolStripButton()
        Me.tsbAdd = New System.Windows.Forms.ToolStripButton()
        Me.tsbAddInvoice = New System.Windows.Forms.ToolStripButton()
        Me.tsbDelete = New System.Windows.Forms.ToolStripButton()
        Me.tsbChange = New System.Windows.Forms.ToolStripButton()
        Me.tsbInspect = New System.Windows.Forms.ToolStripButton()
        Me.tsbShowAllPayments = New System.Windows.Forms.ToolStripButton()
        Me.tsbPrintScreen = New System.Windows.Forms.ToolStripButton()
        Me.tsbGridOutput = New System.Windows.Forms.ToolStripButton()
        Me.tsbInstaprint = New System.Windows.Forms.ToolStripButton()
        Me.tsbNotes = New System.Windows.Forms.ToolStripDropDownButton()
        Me.tsbAttachments = New System.Windows.Forms.ToolStripButton()
        Me.tsbFirst = New System.Windows.Forms.ToolStripButton()
        Me.tsbPrevious = New System.Windows.Forms.ToolStripButton()
        Me.tsbNext = New System.Windows.Forms.ToolStripButton()
        Me.tsbLast = New System.Windows.Forms.ToolStripButton()
        Me.tsSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.tsSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.tslNextPO = New System.Windows.Forms.ToolStripLabel()
        Me.tstNextPO = New System.Windows.Forms.ToolStripTextBox()
        Me.tstNextPOLine = New System.Windows.Forms.ToolStripTextBox()
        Me.tsbNextPOGet = New System.Windows.Forms.ToolStripButton()
        Me.tsbNextPOQuickView = New System.Windows.Forms.ToolStripButton()
        Me.tsbPOQuickViewCurrent = New System.Windows.Forms.ToolStripButton()
        Me.mnuPONote = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRQNote = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPMNote = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OverridePWMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUserSecs = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveAndReturnMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveAndStayMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddRecordMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmAddInvoice = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteRecordMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChangeMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InspectMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmShowAllPayments = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmGridOutput = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintScreenMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmInstaprint = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmNotes = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmPOQuickViewCurrent = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmNextPOGet = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmNextPOQuickView = New System.Windows.Forms.ToolStripMenuItem()
        Me.FirstRecordMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PreviousRecordMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NextRecordMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LastRecordMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmAttachments = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmATTCHPO = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmATTCHRQ = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmATTCHPM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmSpecial = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmAllowChangeToPaymentLinesPriorToTheLastLine = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmDatasetModeON = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsChange = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmChange = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmResetAmounts = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuAddLine = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuChangeLine = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDeleteLine = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuInspect = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDefaultColumnOrder = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDefaultColumnWidths = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAutoSizeColumns = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAutoSizeRows = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAutoSizeColumn = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAutoSizeSelectedRow = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuGridOutput = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuPOQuickViewCurrent = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.ContextMenuStrip_MessagePanel = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmsMessagePanel_Copy = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsMessagePanel_Clear = New System.Windows.Forms.ToolStripMenuItem()
        Me.tmrGridAcctFocus = New System.Windows.Forms.Timer(Me.components)
        Me.tmrReenableSave = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.BindingSource1 = New System.Windows.Forms.BindingSource(Me.components)
        Me.inpMain = New TELTANORSystem.TELTANORInstaPrint()
        Me.POPayments.Panel1.SuspendLayout()
        Me.POPayments.Panel2.SuspendLayout()
        Me.POPayments.SuspendLayout()
        Me.tsPOPayments.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.scHeaderAccounts.Panel1.SuspendLayout()
        Me.scHeaderAccounts.Panel2.SuspendLayout()
        Me.scHeaderAccounts.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.cmsChange.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.ContextMenuStrip_MessagePanel.SuspendLayout()
        CType(Me.qgPOPaymentDetail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.qgPOPayments, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'POPayments
        '
        Me.POPayments.Dock = System.Windows.Forms.DockStyle.Fill
        Me.POPayments.Location = New System.Drawing.Point(0, 55)
        Me.POPayments.Name = "POPayments"
        Me.POPayments.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.POPayments.Size = New System.Drawing.Size(980, 665)
        Me.POPayments.SplitterDistance = 340
        Me.POPayments.TabIndex = 0
        '
        'POPayments.Panel1
        '
        Me.POPayments.Panel1.Controls.Add(Me.scHeaderAccounts)
        '
        'POPayments.Panel2
        '
        Me.POPayments.Panel2.Controls.Add(Me.qgPOPaymentDetail)
        '
        'tsPOPayments
        '
        Me.tsPOPayments.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbSaveandReturn, Me.tsbSaveandStay, Me.tsbExit, Me.tsSeparator, Me.tsbAdd, Me.tsbAddInvoice, Me.tsbDelete, Me.tsbChange, Me.tsbInspect, Me.tsbShowAllPayments, Me.ToolStripSeparator10, Me.tsbPrintScreen, Me.tsbGridOutput, Me.tsbInstaprint, Me.tsbNotes, Me.tsbAttachments, Me.tsSeparator1, Me.tsbFirst, Me.tsbPrevious, Me.tsbNext, Me.tsbLast, Me.ToolStripSeparator7, Me.tslNextPO, Me.tstNextPO, Me.tstNextPOLine, Me.tsbNextPOGet, Me.tsbNextPOQuickView, Me.ToolStripSeparator8, Me.tsbPOQuickViewCurrent})
        Me.tsPOPayments.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.tsPOPayments.Location = New System.Drawing.Point(0, 24)
        Me.tsPOPayments.Name = "tsPOPayments"
        Me.tsPOPayments.Size = New System.Drawing.Size(980, 31)
        Me.tsPOPayments.TabIndex = 1
        Me.tsPOPayments.Text = "ToolStrip1"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.OptionsToolStripMenuItem, Me.tsmSpecial, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(980, 24)
        Me.MenuStrip1.TabIndex = 2
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'scHeaderAccounts
        '
        Me.scHeaderAccounts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.scHeaderAccounts.Location = New System.Drawing.Point(0, 0)
        Me.scHeaderAccounts.Name = "scHeaderAccounts"
        Me.scHeaderAccounts.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.scHeaderAccounts.Size = New System.Drawing.Size(980, 340)
        Me.scHeaderAccounts.SplitterDistance = 190
        Me.scHeaderAccounts.TabIndex = 0
        '
        'scHeaderAccounts.Panel1
        '
        Me.scHeaderAccounts.Panel1.Controls.Add(Me.Panel2)
        '
        'scHeaderAccounts.Panel2
        '
        Me.scHeaderAccounts.Panel2.Controls.Add(Me.qgPOPayments)
        '
        'qgPOPaymentDetail
        '
        Me.qgPOPaymentDetail.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colPayStatus, Me.colPayDate, Me.colPayInvoiceDesc, Me.colPayPayment, Me.colPayLiquidate, Me.colDiscountFlag, Me.colDiscountPCT, Me.colNetAmount, Me.colPayBalance, Me.colPayUT, Me.colUtrate, Me.colUAmount, Me.colPayUTObj, Me.colPay1099, Me.colVenAdd, Me.colPayDatePaid, Me.colPayWarrant, Me.colPayBatch, Me.colPayHoldFlag, Me.colWarrantStatus, Me.colSepCheck, Me.colPayRecStat, Me.colPayAuditID, Me.colPayAuditDate, Me.colPayAuditTime, Me.colRecNum, Me.colPaymentIndex})
        Me.qgPOPaymentDetail.AllowUserToAddRows = False
        Me.qgPOPaymentDetail.AllowUserToDeleteRows = False
        Me.qgPOPaymentDetail.ContextMenuStrip = Me.ContextMenuStrip1
        Me.qgPOPaymentDetail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.qgPOPaymentDetail.Editable = False
        Me.qgPOPaymentDetail.Location = New System.Drawing.Point(0, 0)
        Me.qgPOPaymentDetail.MultiSelect = False
        Me.qgPOPaymentDetail.Name = "qgPOPaymentDetail"
        Me.qgPOPaymentDetail.ReadOnly = True
        Me.qgPOPaymentDetail.RowHeadersWidth = 50
        Me.qgPOPaymentDetail.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.qgPOPaymentDetail.Size = New System.Drawing.Size(980, 321)
        Me.qgPOPaymentDetail.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.TeltanorLabel1)
        Me.Panel2.Controls.Add(Me.qtbPONumber)
        Me.Panel2.Controls.Add(Me.TeltanorLabel3)
        Me.Panel2.Controls.Add(Me.qtbReqNumber)
        Me.Panel2.Controls.Add(Me.TeltanorLabel5)
        Me.Panel2.Controls.Add(Me.qtbFY)
        Me.Panel2.Controls.Add(Me.TeltanorLabel8)
        Me.Panel2.Controls.Add(Me.qtbDescription)
        Me.Panel2.Controls.Add(Me.TeltanorLabel2)
        Me.Panel2.Controls.Add(Me.qtbDiscount)
        Me.Panel2.Controls.Add(Me.qlPOStatusTitle)
        Me.Panel2.Controls.Add(Me.qlPOStatus1)
        Me.Panel2.Controls.Add(Me.qlPOStatusNeedsApproval)
        Me.Panel2.Controls.Add(Me.lblAudit)
        Me.Panel2.Controls.Add(Me.lnkAttachments)
        Me.Panel2.Controls.Add(Me.TeltanorLabel4)
        Me.Panel2.Controls.Add(Me.UcVendorDisplay1)
        Me.Panel2.Controls.Add(Me.GroupBox1)
        Me.Panel2.Controls.Add(Me.qacAccount)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(980, 190)
        Me.Panel2.TabIndex = 0
        '
        'qgPOPayments
        '
        Me.qgPOPayments.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colAcctNumber, Me.colOrigAmount, Me.colCurrent, Me.colStatus, Me.colBalance, Me.colLineNo})
        Me.qgPOPayments.AllowUserToAddRows = False
        Me.qgPOPayments.AllowUserToDeleteRows = False
        Me.qgPOPayments.ContextMenuStrip = Me.ContextMenuStrip1
        Me.qgPOPayments.Dock = System.Windows.Forms.DockStyle.Fill
        Me.qgPOPayments.Editable = False
        Me.qgPOPayments.Location = New System.Drawing.Point(0, 0)
        Me.qgPOPayments.MultiSelect = False
        Me.qgPOPayments.Name = "qgPOPayments"
        Me.qgPOPayments.ReadOnly = True
        Me.qgPOPayments.RowHeadersWidth = 30
        Me.qgPOPayments.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.qgPOPayments.Size = New System.Drawing.Size(980, 146)
        Me.qgPOPayments.TabIndex = 0
        '
        'TeltanorLabel1
        '
        Me.TeltanorLabel1.Text = "PO Number:"
        Me.TeltanorLabel1.Location = New System.Drawing.Point(6, 8)
        Me.TeltanorLabel1.Name = "TeltanorLabel1"
        Me.TeltanorLabel1.Size = New System.Drawing.Size(65, 13)
        Me.TeltanorLabel1.AutoSize = True
        '
        'qtbPONumber
        '
        Me.qtbPONumber.Location = New System.Drawing.Point(76, 5)
        Me.qtbPONumber.Name = "qtbPONumber"
        Me.qtbPONumber.Size = New System.Drawing.Size(100, 20)
        Me.qtbPONumber.TabIndex = 0
        Me.qtbPONumber.ReadOnly = True
        Me.qtbPONumber.TabStop = False
        '
        'TeltanorLabel3
        '
        Me.TeltanorLabel3.Text = "Requisition Number:"
        Me.TeltanorLabel3.Location = New System.Drawing.Point(186, 8)
        Me.TeltanorLabel3.Name = "TeltanorLabel3"
        Me.TeltanorLabel3.Size = New System.Drawing.Size(102, 13)
        Me.TeltanorLabel3.AutoSize = True
        '
        'qtbReqNumber
        '
        Me.qtbReqNumber.Location = New System.Drawing.Point(292, 5)
        Me.qtbReqNumber.Name = "qtbReqNumber"
        Me.qtbReqNumber.Size = New System.Drawing.Size(80, 20)
        Me.qtbReqNumber.TabIndex = 1
        Me.qtbReqNumber.ReadOnly = True
        Me.qtbReqNumber.TabStop = False
        '
        'TeltanorLabel5
        '
        Me.TeltanorLabel5.Text = "FY:"
        Me.TeltanorLabel5.Location = New System.Drawing.Point(382, 8)
        Me.TeltanorLabel5.Name = "TeltanorLabel5"
        Me.TeltanorLabel5.Size = New System.Drawing.Size(23, 13)
        Me.TeltanorLabel5.AutoSize = True
        '
        'qtbFY
        '
        Me.qtbFY.Location = New System.Drawing.Point(408, 5)
        Me.qtbFY.Name = "qtbFY"
        Me.qtbFY.Size = New System.Drawing.Size(40, 20)
        Me.qtbFY.TabIndex = 2
        Me.qtbFY.ReadOnly = True
        Me.qtbFY.TabStop = False
        '
        'TeltanorLabel8
        '
        Me.TeltanorLabel8.Text = "Description:"
        Me.TeltanorLabel8.Location = New System.Drawing.Point(458, 8)
        Me.TeltanorLabel8.Name = "TeltanorLabel8"
        Me.TeltanorLabel8.Size = New System.Drawing.Size(63, 13)
        Me.TeltanorLabel8.AutoSize = True
        '
        'qtbDescription
        '
        Me.qtbDescription.Location = New System.Drawing.Point(524, 5)
        Me.qtbDescription.Name = "qtbDescription"
        Me.qtbDescription.Size = New System.Drawing.Size(250, 20)
        Me.qtbDescription.TabIndex = 3
        Me.qtbDescription.ReadOnly = True
        Me.qtbDescription.TabStop = False
        '
        'TeltanorLabel2
        '
        Me.TeltanorLabel2.Text = "Discount:"
        Me.TeltanorLabel2.Location = New System.Drawing.Point(784, 8)
        Me.TeltanorLabel2.Name = "TeltanorLabel2"
        Me.TeltanorLabel2.Size = New System.Drawing.Size(52, 13)
        Me.TeltanorLabel2.AutoSize = True
        '
        'qtbDiscount
        '
        Me.qtbDiscount.Location = New System.Drawing.Point(840, 5)
        Me.qtbDiscount.Name = "qtbDiscount"
        Me.qtbDiscount.Size = New System.Drawing.Size(60, 20)
        Me.qtbDiscount.TabIndex = 4
        Me.qtbDiscount.ReadOnly = True
        Me.qtbDiscount.TabStop = False
        '
        'qlPOStatusTitle
        '
        Me.qlPOStatusTitle.Text = "PO Status:"
        Me.qlPOStatusTitle.Location = New System.Drawing.Point(6, 32)
        Me.qlPOStatusTitle.Name = "qlPOStatusTitle"
        Me.qlPOStatusTitle.Size = New System.Drawing.Size(58, 13)
        Me.qlPOStatusTitle.AutoSize = True
        '
        'qlPOStatus1
        '
        Me.qlPOStatus1.Text = ""
        Me.qlPOStatus1.Location = New System.Drawing.Point(76, 32)
        Me.qlPOStatus1.Name = "qlPOStatus1"
        Me.qlPOStatus1.Size = New System.Drawing.Size(20, 13)
        Me.qlPOStatus1.AutoSize = True
        '
        'qlPOStatusNeedsApproval
        '
        Me.qlPOStatusNeedsApproval.Text = "PO needs approval"
        Me.qlPOStatusNeedsApproval.Location = New System.Drawing.Point(100, 32)
        Me.qlPOStatusNeedsApproval.Name = "qlPOStatusNeedsApproval"
        Me.qlPOStatusNeedsApproval.Size = New System.Drawing.Size(95, 13)
        Me.qlPOStatusNeedsApproval.AutoSize = True
        Me.qlPOStatusNeedsApproval.ForeColor = System.Drawing.Color.Red
        Me.qlPOStatusNeedsApproval.Visible = False
        '
        'lblAudit
        '
        Me.lblAudit.Text = "Audit pending"
        Me.lblAudit.Location = New System.Drawing.Point(250, 32)
        Me.lblAudit.Name = "lblAudit"
        Me.lblAudit.Size = New System.Drawing.Size(73, 13)
        Me.lblAudit.AutoSize = True
        Me.lblAudit.ForeColor = System.Drawing.Color.Red
        Me.lblAudit.Visible = False
        '
        'lnkAttachments
        '
        Me.lnkAttachments.Text = "Attachments"
        Me.lnkAttachments.Location = New System.Drawing.Point(524, 32)
        Me.lnkAttachments.Name = "lnkAttachments"
        Me.lnkAttachments.Size = New System.Drawing.Size(70, 13)
        Me.lnkAttachments.TabIndex = 5
        Me.lnkAttachments.AutoSize = True
        '
        'TeltanorLabel4
        '
        Me.TeltanorLabel4.Text = "Vendor:"
        Me.TeltanorLabel4.Location = New System.Drawing.Point(6, 52)
        Me.TeltanorLabel4.Name = "TeltanorLabel4"
        Me.TeltanorLabel4.Size = New System.Drawing.Size(44, 13)
        Me.TeltanorLabel4.AutoSize = True
        '
        'UcVendorDisplay1
        '
        Me.UcVendorDisplay1.Location = New System.Drawing.Point(4, 56)
        Me.UcVendorDisplay1.Name = "UcVendorDisplay1"
        Me.UcVendorDisplay1.Size = New System.Drawing.Size(621, 133)
        Me.UcVendorDisplay1.TabIndex = 6
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.qchkHideC)
        Me.GroupBox1.Controls.Add(Me.qchkHideF)
        Me.GroupBox1.Controls.Add(Me.qchkHideP)
        Me.GroupBox1.Controls.Add(Me.qchkHideL)
        Me.GroupBox1.Controls.Add(Me.qchkHideR)
        Me.GroupBox1.Controls.Add(Me.qchkHideO)
        Me.GroupBox1.Controls.Add(Me.qchkHideN)
        Me.GroupBox1.Location = New System.Drawing.Point(640, 56)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(300, 48)
        Me.GroupBox1.TabIndex = 7
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Hide payments with status"
        '
        'qchkHideC
        '
        Me.qchkHideC.Text = "C"
        Me.qchkHideC.Location = New System.Drawing.Point(10, 20)
        Me.qchkHideC.Name = "qchkHideC"
        Me.qchkHideC.Size = New System.Drawing.Size(36, 17)
        Me.qchkHideC.TabIndex = 0
        Me.qchkHideC.AutoSize = True
        '
        'qchkHideF
        '
        Me.qchkHideF.Text = "F"
        Me.qchkHideF.Location = New System.Drawing.Point(50, 20)
        Me.qchkHideF.Name = "qchkHideF"
        Me.qchkHideF.Size = New System.Drawing.Size(36, 17)
        Me.qchkHideF.TabIndex = 1
        Me.qchkHideF.AutoSize = True
        '
        'qchkHideP
        '
        Me.qchkHideP.Text = "P"
        Me.qchkHideP.Location = New System.Drawing.Point(90, 20)
        Me.qchkHideP.Name = "qchkHideP"
        Me.qchkHideP.Size = New System.Drawing.Size(36, 17)
        Me.qchkHideP.TabIndex = 2
        Me.qchkHideP.AutoSize = True
        '
        'qchkHideL
        '
        Me.qchkHideL.Text = "L"
        Me.qchkHideL.Location = New System.Drawing.Point(130, 20)
        Me.qchkHideL.Name = "qchkHideL"
        Me.qchkHideL.Size = New System.Drawing.Size(36, 17)
        Me.qchkHideL.TabIndex = 3
        Me.qchkHideL.AutoSize = True
        '
        'qchkHideR
        '
        Me.qchkHideR.Text = "R"
        Me.qchkHideR.Location = New System.Drawing.Point(170, 20)
        Me.qchkHideR.Name = "qchkHideR"
        Me.qchkHideR.Size = New System.Drawing.Size(36, 17)
        Me.qchkHideR.TabIndex = 4
        Me.qchkHideR.AutoSize = True
        '
        'qchkHideO
        '
        Me.qchkHideO.Text = "O"
        Me.qchkHideO.Location = New System.Drawing.Point(210, 20)
        Me.qchkHideO.Name = "qchkHideO"
        Me.qchkHideO.Size = New System.Drawing.Size(36, 17)
        Me.qchkHideO.TabIndex = 5
        Me.qchkHideO.AutoSize = True
        '
        'qchkHideN
        '
        Me.qchkHideN.Text = "N"
        Me.qchkHideN.Location = New System.Drawing.Point(250, 20)
        Me.qchkHideN.Name = "qchkHideN"
        Me.qchkHideN.Size = New System.Drawing.Size(36, 17)
        Me.qchkHideN.TabIndex = 6
        Me.qchkHideN.AutoSize = True
        '
        'qacAccount
        '
        Me.qacAccount.Location = New System.Drawing.Point(640, 112)
        Me.qacAccount.Name = "qacAccount"
        Me.qacAccount.Size = New System.Drawing.Size(200, 21)
        Me.qacAccount.TabIndex = 8
        Me.qacAccount.TabStop = False
        Me.qacAccount.Visible = False
        '
        'colAcctNumber
        '
        Me.colAcctNumber.HeaderText = "Account Number"
        Me.colAcctNumber.Name = "colAcctNumber"
        Me.colAcctNumber.Width = 260
        Me.colAcctNumber.ReadOnly = True
        Me.colAcctNumber.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colOrigAmount
        '
        Me.colOrigAmount.HeaderText = "$ Original"
        Me.colOrigAmount.Name = "colOrigAmount"
        Me.colOrigAmount.Width = 100
        Me.colOrigAmount.ReadOnly = True
        Me.colOrigAmount.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colCurrent
        '
        Me.colCurrent.HeaderText = "$ Amount"
        Me.colCurrent.Name = "colCurrent"
        Me.colCurrent.Width = 100
        Me.colCurrent.ReadOnly = True
        Me.colCurrent.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colStatus
        '
        Me.colStatus.HeaderText = "Status"
        Me.colStatus.Name = "colStatus"
        Me.colStatus.Width = 50
        Me.colStatus.ReadOnly = True
        Me.colStatus.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colBalance
        '
        Me.colBalance.HeaderText = "$ Balance"
        Me.colBalance.Name = "colBalance"
        Me.colBalance.Width = 100
        Me.colBalance.ReadOnly = True
        Me.colBalance.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colLineNo
        '
        Me.colLineNo.HeaderText = "Line"
        Me.colLineNo.Name = "colLineNo"
        Me.colLineNo.Width = 50
        Me.colLineNo.ReadOnly = True
        Me.colLineNo.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colPayStatus
        '
        Me.colPayStatus.DataPropertyName = "colPayStatus"
        Me.colPayStatus.HeaderText = "Status"
        Me.colPayStatus.Name = "colPayStatus"
        Me.colPayStatus.Width = 45
        Me.colPayStatus.ReadOnly = True
        Me.colPayStatus.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colPayDate
        '
        Me.colPayDate.DataPropertyName = "colPayDate"
        Me.colPayDate.HeaderText = "Invoice Date"
        Me.colPayDate.Name = "colPayDate"
        Me.colPayDate.Width = 75
        Me.colPayDate.ReadOnly = True
        Me.colPayDate.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colPayInvoiceDesc
        '
        Me.colPayInvoiceDesc.DataPropertyName = "colPayInvoiceDesc"
        Me.colPayInvoiceDesc.HeaderText = "Invoice Description"
        Me.colPayInvoiceDesc.Name = "colPayInvoiceDesc"
        Me.colPayInvoiceDesc.Width = 180
        Me.colPayInvoiceDesc.ReadOnly = True
        Me.colPayInvoiceDesc.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colPayPayment
        '
        Me.colPayPayment.DataPropertyName = "colPayPayment"
        Me.colPayPayment.HeaderText = "$ Payment"
        Me.colPayPayment.Name = "colPayPayment"
        Me.colPayPayment.Width = 85
        Me.colPayPayment.ReadOnly = True
        Me.colPayPayment.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colPayLiquidate
        '
        Me.colPayLiquidate.DataPropertyName = "colPayLiquidate"
        Me.colPayLiquidate.HeaderText = "$ Liquidate"
        Me.colPayLiquidate.Name = "colPayLiquidate"
        Me.colPayLiquidate.Width = 85
        Me.colPayLiquidate.ReadOnly = True
        Me.colPayLiquidate.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colDiscountFlag
        '
        Me.colDiscountFlag.DataPropertyName = "colDiscountFlag"
        Me.colDiscountFlag.HeaderText = "Disc"
        Me.colDiscountFlag.Name = "colDiscountFlag"
        Me.colDiscountFlag.Width = 35
        Me.colDiscountFlag.ReadOnly = True
        Me.colDiscountFlag.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colDiscountPCT
        '
        Me.colDiscountPCT.DataPropertyName = "colDiscountPCT"
        Me.colDiscountPCT.HeaderText = "Disc %"
        Me.colDiscountPCT.Name = "colDiscountPCT"
        Me.colDiscountPCT.Width = 50
        Me.colDiscountPCT.ReadOnly = True
        Me.colDiscountPCT.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colNetAmount
        '
        Me.colNetAmount.DataPropertyName = "colNetAmount"
        Me.colNetAmount.HeaderText = "$ Net Amount"
        Me.colNetAmount.Name = "colNetAmount"
        Me.colNetAmount.Width = 85
        Me.colNetAmount.ReadOnly = True
        Me.colNetAmount.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colPayBalance
        '
        Me.colPayBalance.DataPropertyName = "colPayBalance"
        Me.colPayBalance.HeaderText = "$ Balance"
        Me.colPayBalance.Name = "colPayBalance"
        Me.colPayBalance.Width = 85
        Me.colPayBalance.ReadOnly = True
        Me.colPayBalance.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colPayUT
        '
        Me.colPayUT.DataPropertyName = "colPayUT"
        Me.colPayUT.HeaderText = "Use Tax"
        Me.colPayUT.Name = "colPayUT"
        Me.colPayUT.Width = 50
        Me.colPayUT.ReadOnly = True
        Me.colPayUT.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colUtrate
        '
        Me.colUtrate.DataPropertyName = "colUtrate"
        Me.colUtrate.HeaderText = "UT Rate"
        Me.colUtrate.Name = "colUtrate"
        Me.colUtrate.Width = 50
        Me.colUtrate.ReadOnly = True
        Me.colUtrate.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colUAmount
        '
        Me.colUAmount.DataPropertyName = "colUAmount"
        Me.colUAmount.HeaderText = "$ Use Tax"
        Me.colUAmount.Name = "colUAmount"
        Me.colUAmount.Width = 70
        Me.colUAmount.ReadOnly = True
        Me.colUAmount.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colPayUTObj
        '
        Me.colPayUTObj.DataPropertyName = "colPayUTObj"
        Me.colPayUTObj.HeaderText = "UT Object"
        Me.colPayUTObj.Name = "colPayUTObj"
        Me.colPayUTObj.Width = 60
        Me.colPayUTObj.ReadOnly = True
        Me.colPayUTObj.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colPay1099
        '
        Me.colPay1099.DataPropertyName = "colPay1099"
        Me.colPay1099.HeaderText = "1099"
        Me.colPay1099.Name = "colPay1099"
        Me.colPay1099.Width = 40
        Me.colPay1099.ReadOnly = True
        Me.colPay1099.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colVenAdd
        '
        Me.colVenAdd.DataPropertyName = "colVenAdd"
        Me.colVenAdd.HeaderText = "Addr"
        Me.colVenAdd.Name = "colVenAdd"
        Me.colVenAdd.Width = 40
        Me.colVenAdd.ReadOnly = True
        Me.colVenAdd.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colPayDatePaid
        '
        Me.colPayDatePaid.DataPropertyName = "colPayDatePaid"
        Me.colPayDatePaid.HeaderText = "Date Paid"
        Me.colPayDatePaid.Name = "colPayDatePaid"
        Me.colPayDatePaid.Width = 75
        Me.colPayDatePaid.ReadOnly = True
        Me.colPayDatePaid.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colPayWarrant
        '
        Me.colPayWarrant.DataPropertyName = "colPayWarrant"
        Me.colPayWarrant.HeaderText = "Warrant"
        Me.colPayWarrant.Name = "colPayWarrant"
        Me.colPayWarrant.Width = 70
        Me.colPayWarrant.ReadOnly = True
        Me.colPayWarrant.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colPayBatch
        '
        Me.colPayBatch.DataPropertyName = "colPayBatch"
        Me.colPayBatch.HeaderText = "Batch"
        Me.colPayBatch.Name = "colPayBatch"
        Me.colPayBatch.Width = 50
        Me.colPayBatch.ReadOnly = True
        Me.colPayBatch.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colPayHoldFlag
        '
        Me.colPayHoldFlag.DataPropertyName = "colPayHoldFlag"
        Me.colPayHoldFlag.HeaderText = "Hold"
        Me.colPayHoldFlag.Name = "colPayHoldFlag"
        Me.colPayHoldFlag.Width = 40
        Me.colPayHoldFlag.ReadOnly = True
        Me.colPayHoldFlag.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colWarrantStatus
        '
        Me.colWarrantStatus.DataPropertyName = "colWarrantStatus"
        Me.colWarrantStatus.HeaderText = "Warrant Status"
        Me.colWarrantStatus.Name = "colWarrantStatus"
        Me.colWarrantStatus.Width = 60
        Me.colWarrantStatus.ReadOnly = True
        Me.colWarrantStatus.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colSepCheck
        '
        Me.colSepCheck.DataPropertyName = "colSepCheck"
        Me.colSepCheck.HeaderText = "Sep Check"
        Me.colSepCheck.Name = "colSepCheck"
        Me.colSepCheck.Width = 45
        Me.colSepCheck.ReadOnly = True
        Me.colSepCheck.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colPayRecStat
        '
        Me.colPayRecStat.DataPropertyName = "colPayRecStat"
        Me.colPayRecStat.HeaderText = "Record Status"
        Me.colPayRecStat.Name = "colPayRecStat"
        Me.colPayRecStat.Width = 50
        Me.colPayRecStat.ReadOnly = True
        Me.colPayRecStat.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colPayAuditID
        '
        Me.colPayAuditID.DataPropertyName = "colPayAuditID"
        Me.colPayAuditID.HeaderText = "Audit ID"
        Me.colPayAuditID.Name = "colPayAuditID"
        Me.colPayAuditID.Width = 70
        Me.colPayAuditID.ReadOnly = True
        Me.colPayAuditID.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colPayAuditDate
        '
        Me.colPayAuditDate.DataPropertyName = "colPayAuditDate"
        Me.colPayAuditDate.HeaderText = "Audit Date"
        Me.colPayAuditDate.Name = "colPayAuditDate"
        Me.colPayAuditDate.Width = 75
        Me.colPayAuditDate.ReadOnly = True
        Me.colPayAuditDate.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colPayAuditTime
        '
        Me.colPayAuditTime.DataPropertyName = "colPayAuditTime"
        Me.colPayAuditTime.HeaderText = "Audit Time"
        Me.colPayAuditTime.Name = "colPayAuditTime"
        Me.colPayAuditTime.Width = 65
        Me.colPayAuditTime.ReadOnly = True
        Me.colPayAuditTime.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colRecNum
        '
        Me.colRecNum.DataPropertyName = "colRecNum"
        Me.colRecNum.HeaderText = "RecNum"
        Me.colRecNum.Name = "colRecNum"
        Me.colRecNum.Width = 50
        Me.colRecNum.ReadOnly = True
        Me.colRecNum.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colPaymentIndex
        '
        Me.colPaymentIndex.DataPropertyName = "colPaymentIndex"
        Me.colPaymentIndex.HeaderText = "Index"
        Me.colPaymentIndex.Name = "colPaymentIndex"
        Me.colPaymentIndex.Width = 40
        Me.colPaymentIndex.ReadOnly = True
        Me.colPaymentIndex.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'tsbSaveandReturn
        '
        Me.tsbSaveandReturn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSaveandReturn.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSaveandReturn.Name = "tsbSaveandReturn"
        Me.tsbSaveandReturn.Text = "Save and Return"
        Me.tsbSaveandReturn.ToolTipText = "Save and Return"
        '
        'tsbSaveandStay
        '
        Me.tsbSaveandStay.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSaveandStay.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSaveandStay.Name = "tsbSaveandStay"
        Me.tsbSaveandStay.Text = "Save and Stay"
        Me.tsbSaveandStay.ToolTipText = "Save and Stay"
        '
        'tsbExit
        '
        Me.tsbExit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbExit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbExit.Name = "tsbExit"
        Me.tsbExit.Text = "Exit"
        Me.tsbExit.ToolTipText = "Exit"
        '
        'tsbAdd
        '
        Me.tsbAdd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbAdd.Name = "tsbAdd"
        Me.tsbAdd.Text = "Add Payment"
        Me.tsbAdd.ToolTipText = "Add Payment"
        '
        'tsbAddInvoice
        '
        Me.tsbAddInvoice.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbAddInvoice.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbAddInvoice.Name = "tsbAddInvoice"
        Me.tsbAddInvoice.Text = "Add Invoice"
        Me.tsbAddInvoice.ToolTipText = "Add Invoice"
        '
        'tsbDelete
        '
        Me.tsbDelete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDelete.Name = "tsbDelete"
        Me.tsbDelete.Text = "Delete Payment"
        Me.tsbDelete.ToolTipText = "Delete Payment"
        '
        'tsbChange
        '
        Me.tsbChange.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbChange.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbChange.Name = "tsbChange"
        Me.tsbChange.Text = "Change Payment"
        Me.tsbChange.ToolTipText = "Change Payment"
        '
        'tsbInspect
        '
        Me.tsbInspect.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbInspect.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbInspect.Name = "tsbInspect"
        Me.tsbInspect.Text = "Inspect Payment"
        Me.tsbInspect.ToolTipText = "Inspect Payment"
        '
        'tsbShowAllPayments
        '
        Me.tsbShowAllPayments.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbShowAllPayments.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbShowAllPayments.Name = "tsbShowAllPayments"
        Me.tsbShowAllPayments.Text = "Show All Payments"
        Me.tsbShowAllPayments.ToolTipText = "Show All Payments"
        '
        'tsbPrintScreen
        '
        Me.tsbPrintScreen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPrintScreen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPrintScreen.Name = "tsbPrintScreen"
        Me.tsbPrintScreen.Text = "Print Screen"
        Me.tsbPrintScreen.ToolTipText = "Print Screen"
        '
        'tsbGridOutput
        '
        Me.tsbGridOutput.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbGridOutput.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbGridOutput.Name = "tsbGridOutput"
        Me.tsbGridOutput.Text = "Grid Output"
        Me.tsbGridOutput.ToolTipText = "Grid Output"
        '
        'tsbInstaprint
        '
        Me.tsbInstaprint.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbInstaprint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbInstaprint.Name = "tsbInstaprint"
        Me.tsbInstaprint.Text = "Instaprint"
        Me.tsbInstaprint.ToolTipText = "Instaprint"
        '
        'tsbNotes
        '
        Me.tsbNotes.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPONote, Me.mnuRQNote, Me.mnuPMNote})
        Me.tsbNotes.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbNotes.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbNotes.Name = "tsbNotes"
        Me.tsbNotes.Text = "Notes"
        Me.tsbNotes.ToolTipText = "Notes"
        '
        'tsbAttachments
        '
        Me.tsbAttachments.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbAttachments.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbAttachments.Name = "tsbAttachments"
        Me.tsbAttachments.Text = "Attachments"
        Me.tsbAttachments.ToolTipText = "Attachments"
        '
        'tsbFirst
        '
        Me.tsbFirst.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbFirst.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbFirst.Name = "tsbFirst"
        Me.tsbFirst.Text = "First"
        Me.tsbFirst.ToolTipText = "First"
        '
        'tsbPrevious
        '
        Me.tsbPrevious.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPrevious.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPrevious.Name = "tsbPrevious"
        Me.tsbPrevious.Text = "Previous"
        Me.tsbPrevious.ToolTipText = "Previous"
        '
        'tsbNext
        '
        Me.tsbNext.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbNext.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbNext.Name = "tsbNext"
        Me.tsbNext.Text = "Next"
        Me.tsbNext.ToolTipText = "Next"
        '
        'tsbLast
        '
        Me.tsbLast.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbLast.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbLast.Name = "tsbLast"
        Me.tsbLast.Text = "Last"
        Me.tsbLast.ToolTipText = "Last"
        '
        'tsSeparator
        '
        Me.tsSeparator.Name = "tsSeparator"
        '
        'tsSeparator1
        '
        Me.tsSeparator1.Name = "tsSeparator1"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        '
        'tslNextPO
        '
        Me.tslNextPO.Name = "tslNextPO"
        Me.tslNextPO.Text = "Next PO:"
        '
        'tstNextPO
        '
        Me.tstNextPO.Name = "tstNextPO"
        Me.tstNextPO.MaxLength = 10
        Me.tstNextPO.Size = New System.Drawing.Size(80, 31)
        Me.tstNextPO.ToolTipText = "Next PO number"
        '
        'tstNextPOLine
        '
        Me.tstNextPOLine.Name = "tstNextPOLine"
        Me.tstNextPOLine.MaxLength = 4
        Me.tstNextPOLine.Size = New System.Drawing.Size(40, 31)
        Me.tstNextPOLine.ToolTipText = "Next PO account line"
        '
        'tsbNextPOGet
        '
        Me.tsbNextPOGet.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbNextPOGet.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbNextPOGet.Name = "tsbNextPOGet"
        Me.tsbNextPOGet.Text = "Get Next PO"
        Me.tsbNextPOGet.ToolTipText = "Get Next PO"
        '
        'tsbNextPOQuickView
        '
        Me.tsbNextPOQuickView.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbNextPOQuickView.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbNextPOQuickView.Name = "tsbNextPOQuickView"
        Me.tsbNextPOQuickView.Text = "Quick View Next PO"
        Me.tsbNextPOQuickView.ToolTipText = "Quick View Next PO"
        '
        'tsbPOQuickViewCurrent
        '
        Me.tsbPOQuickViewCurrent.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPOQuickViewCurrent.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPOQuickViewCurrent.Name = "tsbPOQuickViewCurrent"
        Me.tsbPOQuickViewCurrent.Text = "Quick View Current PO"
        Me.tsbPOQuickViewCurrent.ToolTipText = "Quick View Current PO"
        '
        'mnuPONote
        '
        Me.mnuPONote.Name = "mnuPONote"
        Me.mnuPONote.Text = "PO Note"
        '
        'mnuRQNote
        '
        Me.mnuRQNote.Name = "mnuRQNote"
        Me.mnuRQNote.Text = "Requisition Note"
        '
        'mnuPMNote
        '
        Me.mnuPMNote.Name = "mnuPMNote"
        Me.mnuPMNote.Text = "Payment Note"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OverridePWMenuItem, Me.mnuUserSecs, Me.ExitMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Text = "&File"
        '
        'OverridePWMenuItem
        '
        Me.OverridePWMenuItem.Name = "OverridePWMenuItem"
        Me.OverridePWMenuItem.Text = "&Override Password..."
        '
        'mnuUserSecs
        '
        Me.mnuUserSecs.Name = "mnuUserSecs"
        Me.mnuUserSecs.Text = "User Security"
        '
        'ExitMenuItem
        '
        Me.ExitMenuItem.Name = "ExitMenuItem"
        Me.ExitMenuItem.Text = "E&xit"
        '
        'OptionsToolStripMenuItem
        '
        Me.OptionsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SaveAndReturnMenuItem, Me.SaveAndStayMenuItem, Me.AddRecordMenuItem, Me.tsmAddInvoice, Me.DeleteRecordMenuItem, Me.ChangeMenuItem, Me.InspectMenuItem, Me.tsmShowAllPayments, Me.ToolStripSeparator1, Me.tsmGridOutput, Me.PrintScreenMenuItem, Me.tsmInstaprint, Me.tsmNotes, Me.tsmAttachments, Me.tsmPOQuickViewCurrent, Me.ToolStripSeparator9, Me.tsmNextPOGet, Me.tsmNextPOQuickView, Me.ToolStripSeparator2, Me.FirstRecordMenuItem, Me.PreviousRecordMenuItem, Me.NextRecordMenuItem, Me.LastRecordMenuItem})
        Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
        Me.OptionsToolStripMenuItem.Text = "&Options"
        '
        'SaveAndReturnMenuItem
        '
        Me.SaveAndReturnMenuItem.Name = "SaveAndReturnMenuItem"
        Me.SaveAndReturnMenuItem.Text = "Save and &Return"
        Me.SaveAndReturnMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F10
        '
        'SaveAndStayMenuItem
        '
        Me.SaveAndStayMenuItem.Name = "SaveAndStayMenuItem"
        Me.SaveAndStayMenuItem.Text = "&Save and Stay"
        Me.SaveAndStayMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F12
        '
        'AddRecordMenuItem
        '
        Me.AddRecordMenuItem.Name = "AddRecordMenuItem"
        Me.AddRecordMenuItem.Text = "&Add Payment"
        Me.AddRecordMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F3
        '
        'tsmAddInvoice
        '
        Me.tsmAddInvoice.Name = "tsmAddInvoice"
        Me.tsmAddInvoice.Text = "Add &Invoice"
        '
        'DeleteRecordMenuItem
        '
        Me.DeleteRecordMenuItem.Name = "DeleteRecordMenuItem"
        Me.DeleteRecordMenuItem.Text = "&Delete Payment"
        '
        'ChangeMenuItem
        '
        Me.ChangeMenuItem.Name = "ChangeMenuItem"
        Me.ChangeMenuItem.Text = "&Change Payment"
        Me.ChangeMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F5
        '
        'InspectMenuItem
        '
        Me.InspectMenuItem.Name = "InspectMenuItem"
        Me.InspectMenuItem.Text = "&Inspect Payment"
        '
        'tsmShowAllPayments
        '
        Me.tsmShowAllPayments.Name = "tsmShowAllPayments"
        Me.tsmShowAllPayments.Text = "Show All Payments"
        '
        'tsmGridOutput
        '
        Me.tsmGridOutput.Name = "tsmGridOutput"
        Me.tsmGridOutput.Text = "&Grid Output"
        '
        'PrintScreenMenuItem
        '
        Me.PrintScreenMenuItem.Name = "PrintScreenMenuItem"
        Me.PrintScreenMenuItem.Text = "&Print Screen"
        '
        'tsmInstaprint
        '
        Me.tsmInstaprint.Name = "tsmInstaprint"
        Me.tsmInstaprint.Text = "I&nstaprint"
        '
        'tsmNotes
        '
        Me.tsmNotes.Name = "tsmNotes"
        Me.tsmNotes.Text = "Notes"
        '
        'tsmPOQuickViewCurrent
        '
        Me.tsmPOQuickViewCurrent.Name = "tsmPOQuickViewCurrent"
        Me.tsmPOQuickViewCurrent.Text = "Quick View Current PO"
        '
        'tsmNextPOGet
        '
        Me.tsmNextPOGet.Name = "tsmNextPOGet"
        Me.tsmNextPOGet.Text = "Get Next PO"
        '
        'tsmNextPOQuickView
        '
        Me.tsmNextPOQuickView.Name = "tsmNextPOQuickView"
        Me.tsmNextPOQuickView.Text = "Quick View Next PO"
        '
        'FirstRecordMenuItem
        '
        Me.FirstRecordMenuItem.Name = "FirstRecordMenuItem"
        Me.FirstRecordMenuItem.Text = "&First Account"
        '
        'PreviousRecordMenuItem
        '
        Me.PreviousRecordMenuItem.Name = "PreviousRecordMenuItem"
        Me.PreviousRecordMenuItem.Text = "P&revious Account"
        '
        'NextRecordMenuItem
        '
        Me.NextRecordMenuItem.Name = "NextRecordMenuItem"
        Me.NextRecordMenuItem.Text = "&Next Account"
        '
        'LastRecordMenuItem
        '
        Me.LastRecordMenuItem.Name = "LastRecordMenuItem"
        Me.LastRecordMenuItem.Text = "&Last Account"
        '
        'tsmAttachments
        '
        Me.tsmAttachments.Name = "tsmAttachments"
        Me.tsmAttachments.Text = "Attachments"
        '
        'tsmATTCHPO
        '
        Me.tsmATTCHPO.Name = "tsmATTCHPO"
        Me.tsmATTCHPO.Text = "PO Attachments"
        '
        'tsmATTCHRQ
        '
        Me.tsmATTCHRQ.Name = "tsmATTCHRQ"
        Me.tsmATTCHRQ.Text = "Requisition Attachments"
        '
        'tsmATTCHPM
        '
        Me.tsmATTCHPM.Name = "tsmATTCHPM"
        Me.tsmATTCHPM.Text = "Payment Attachments"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        '
        'tsmSpecial
        '
        Me.tsmSpecial.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmAllowChangeToPaymentLinesPriorToTheLastLine, Me.tsmDatasetModeON})
        Me.tsmSpecial.Name = "tsmSpecial"
        Me.tsmSpecial.Text = "Special"
        '
        'tsmAllowChangeToPaymentLinesPriorToTheLastLine
        '
        Me.tsmAllowChangeToPaymentLinesPriorToTheLastLine.Name = "tsmAllowChangeToPaymentLinesPriorToTheLastLine"
        Me.tsmAllowChangeToPaymentLinesPriorToTheLastLine.Text = "Allow change to payment lines prior to the last line"
        Me.tsmAllowChangeToPaymentLinesPriorToTheLastLine.CheckOnClick = True
        '
        'tsmDatasetModeON
        '
        Me.tsmDatasetModeON.Name = "tsmDatasetModeON"
        Me.tsmDatasetModeON.Text = "Dataset mode on"
        Me.tsmDatasetModeON.CheckOnClick = True
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Text = "&Help"
        '
        'cmsChange
        '
        Me.cmsChange.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmChange, Me.tsmResetAmounts})
        Me.cmsChange.Name = "cmsChange"
        Me.cmsChange.Size = New System.Drawing.Size(160, 48)
        '
        'tsmChange
        '
        Me.tsmChange.Name = "tsmChange"
        Me.tsmChange.Text = "Change"
        '
        'tsmResetAmounts
        '
        Me.tsmResetAmounts.Name = "tsmResetAmounts"
        Me.tsmResetAmounts.Text = "Reset Amounts"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAddLine, Me.mnuChangeLine, Me.mnuDeleteLine, Me.mnuInspect, Me.ToolStripSeparator3, Me.mnuDefaultColumnOrder, Me.mnuDefaultColumnWidths, Me.ToolStripSeparator4, Me.mnuAutoSizeColumns, Me.mnuAutoSizeRows, Me.mnuAutoSizeColumn, Me.mnuAutoSizeSelectedRow, Me.ToolStripSeparator5, Me.mnuGridOutput, Me.ToolStripSeparator6, Me.cmnuPOQuickViewCurrent})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(220, 270)
        '
        'mnuAddLine
        '
        Me.mnuAddLine.Name = "mnuAddLine"
        Me.mnuAddLine.Text = "Add Payment"
        '
        'mnuChangeLine
        '
        Me.mnuChangeLine.Name = "mnuChangeLine"
        Me.mnuChangeLine.Text = "Change Payment"
        '
        'mnuDeleteLine
        '
        Me.mnuDeleteLine.Name = "mnuDeleteLine"
        Me.mnuDeleteLine.Text = "Delete Payment"
        '
        'mnuInspect
        '
        Me.mnuInspect.Name = "mnuInspect"
        Me.mnuInspect.Text = "Inspect Payment"
        '
        'mnuDefaultColumnOrder
        '
        Me.mnuDefaultColumnOrder.Name = "mnuDefaultColumnOrder"
        Me.mnuDefaultColumnOrder.Text = "Default Column Order"
        '
        'mnuDefaultColumnWidths
        '
        Me.mnuDefaultColumnWidths.Name = "mnuDefaultColumnWidths"
        Me.mnuDefaultColumnWidths.Text = "Default Column Widths"
        '
        'mnuAutoSizeColumns
        '
        Me.mnuAutoSizeColumns.Name = "mnuAutoSizeColumns"
        Me.mnuAutoSizeColumns.Text = "Auto Size Columns"
        '
        'mnuAutoSizeRows
        '
        Me.mnuAutoSizeRows.Name = "mnuAutoSizeRows"
        Me.mnuAutoSizeRows.Text = "Auto Size Rows"
        '
        'mnuAutoSizeColumn
        '
        Me.mnuAutoSizeColumn.Name = "mnuAutoSizeColumn"
        Me.mnuAutoSizeColumn.Text = "Auto Size Column"
        '
        'mnuAutoSizeSelectedRow
        '
        Me.mnuAutoSizeSelectedRow.Name = "mnuAutoSizeSelectedRow"
        Me.mnuAutoSizeSelectedRow.Text = "Auto Size Selected Row"
        '
        'mnuGridOutput
        '
        Me.mnuGridOutput.Name = "mnuGridOutput"
        Me.mnuGridOutput.Text = "Grid Output"
        '
        'cmnuPOQuickViewCurrent
        '
        Me.cmnuPOQuickViewCurrent.Name = "cmnuPOQuickViewCurrent"
        Me.cmnuPOQuickViewCurrent.Text = "Quick View Current PO"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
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
        Me.cmsMessagePanel_Copy.Text = "Copy"
        '
        'cmsMessagePanel_Clear
        '
        Me.cmsMessagePanel_Clear.Name = "cmsMessagePanel_Clear"
        Me.cmsMessagePanel_Clear.Text = "Clear"
        '
        'tmrGridAcctFocus
        '
        Me.tmrGridAcctFocus.Interval = 50
        '
        'tmrReenableSave
        '
        Me.tmrReenableSave.Interval = 1000
        '
        'ToolTip1
        '
        '
        'BindingSource1
        '
        '
        'inpMain
        '
        Me.inpMain.Location = New System.Drawing.Point(0, 0)
        Me.inpMain.Name = "inpMain"
        Me.inpMain.Size = New System.Drawing.Size(0, 0)
        Me.inpMain.Visible = False
        '
        'frmPOPaymentsX
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(980, 720)
        Me.Controls.Add(Me.inpMain)
        Me.Controls.Add(Me.POPayments)
        Me.Controls.Add(Me.tsPOPayments)
        Me.Controls.Add(Me.MenuStrip1)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Name = "frmPOPaymentsX"
        Me.Text = "PO Payments"
        Me.ContextMenuStrip_MessagePanel.ResumeLayout(False)
        Me.ContextMenuStrip_MessagePanel.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ContextMenuStrip1.PerformLayout()
        Me.cmsChange.ResumeLayout(False)
        Me.cmsChange.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.scHeaderAccounts.Panel1.ResumeLayout(False)
        Me.scHeaderAccounts.Panel2.ResumeLayout(False)
        Me.scHeaderAccounts.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.tsPOPayments.ResumeLayout(False)
        Me.tsPOPayments.PerformLayout()
        Me.POPayments.Panel1.ResumeLayout(False)
        Me.POPayments.Panel2.ResumeLayout(False)
        Me.POPayments.ResumeLayout(False)
        CType(Me.qgPOPaymentDetail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.qgPOPayments, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub


    Friend WithEvents tsPOPayments As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbSaveandReturn As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbSaveandStay As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbDelete As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbChange As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbInspect As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbPrintScreen As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbGridOutput As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbInstaprint As System.Windows.Forms.ToolStripButton
    Friend WithEvents POPayments As System.Windows.Forms.SplitContainer
    Friend WithEvents qgPOPayments As TELTANORSystem.GUI.Controls.TELTANORGridNET
    Friend WithEvents qtbDescription As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents qtbDiscount As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel2 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel1 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qtbPONumber As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel8 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel3 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qtbReqNumber As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents qgPOPaymentDetail As TELTANORSystem.GUI.Controls.TELTANORGridNET
    Friend WithEvents tsSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbFirst As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbPrevious As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbNext As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbLast As System.Windows.Forms.ToolStripButton
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents qacAccount As TELTANORSystem.GUI.Controls.TELTANORAccountClass
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveAndReturnMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveAndStayMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteRecordMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChangeMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InspectMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmGridOutput As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintScreenMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents FirstRecordMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PreviousRecordMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
