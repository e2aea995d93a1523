Partial Class frmPOPaymentsInvoice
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
        Dim MoneyStyle As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.qgPOPayments = New TELTANORSystem.GUI.Controls.TELTANORGridNET()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.tsPOPayments = New System.Windows.Forms.ToolStrip()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.TeltanorLabel16 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlPONumber = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlReqNumLabel = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlReqNum = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel13 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlVendorID = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlVendorDeleted = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.lblWithhold = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.lnkAttachments = New System.Windows.Forms.LinkLabel()
        Me.lblAudit = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel1 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qcbStatus = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.TeltanorLabel5 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.cmbSplitType = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.TeltanorLabel3 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qdpInvoiceDate = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2()
        Me.TeltanorLabel12 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qdpPaymentDue = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2()
        Me.TeltanorLabel4 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qtbDescription = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel2 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qcbBatchRefresh = New TELTANORSystem.GUI.Controls.TELTANORCommandButton()
        Me.qcbBatchNumber = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.UcBatchInfoLabel1 = New ucBatchInfoLabel()
        Me.lblBatchEnvironment = New System.Windows.Forms.Label()
        Me.TeltanorLabel8 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qtbPayment = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel19 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlMaxLiq = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel6 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qcbUseTax = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.TeltanorLabel15 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlUseTaxAmount = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel7 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qcb1099 = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.qchkSeparateCheck = New TELTANORSystem.GUI.Controls.TELTANORCheckBox()
        Me.qcbDiscountFlag = New TELTANORSystem.GUI.Controls.TELTANORCheckBox()
        Me.qtbDiscount = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel10 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlDiscountAmount = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel17 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlNetAmount = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel9 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qcbVendorAddress = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.btnVALookup = New System.Windows.Forms.Button()
        Me.qlAddressCount = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlRemit = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qtbRemitName = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.colLineNo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAcctNumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOrigAmount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCurrent = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colStatus = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBalance = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCalcStatus = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPayment = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colLiquidate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tsbSaveandReturn = New System.Windows.Forms.ToolStripButton()
        Me.tsbSaveandStay = New System.Windows.Forms.ToolStripButton()
        Me.tsbSaveAndNext = New System.Windows.Forms.ToolStripButton()
        Me.tsbExit = New System.Windows.Forms.ToolStripButton()
        Me.tsbVerifyData = New System.Windows.Forms.ToolStripButton()
        Me.tsbOverrideValue = New System.Windows.Forms.ToolStripButton()
        Me.tsbShowAllPayments = New System.Windows.Forms.ToolStripButton()
        Me.tsbFirst = New System.Windows.Forms.ToolStripButton()
        Me.tsbPrevious = New System.Windows.Forms.ToolStripButton()
        Me.tsbNext = New System.Windows.Forms.ToolStripButton()
        Me.tsbLast = New System.Windows.Forms.ToolStripButton()
        Me.tsbNextPOGet = New System.Windows.Forms.ToolStripButton()
        Me.tsbNextPOQuickView = New System.Windows.Forms.ToolStripButton()
        Me.tsbPOQuickViewCurrent = New System.Windows.Forms.ToolStripButton()
        Me.tsbPrintScreen = New System.Windows.Forms.ToolStripButton()
        Me.tsbGridOutput = New System.Windows.Forms.ToolStripButton()
        Me.tsbInstaprint = New System.Windows.Forms.ToolStripButton()
        Me.tsbNotes = New System.Windows.Forms.ToolStripDropDownButton()
        Me.tsbAttachments = New System.Windows.Forms.ToolStripButton()
        Me.mnuPONote = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRQNote = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPMNote = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OverridePWMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveAndReturnMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveAndStayMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmSaveAndNext = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmVerifyData = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmShowAllPayments = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintScreenMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmGridOutput = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmInstaprint = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmPOQuickViewCurrent = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmNotes = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmNextPOGet = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmNextPOQuickView = New System.Windows.Forms.ToolStripMenuItem()
        Me.FirstRecordMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PreviousRecordMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NextRecordMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LastRecordMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmOverrideValues = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmAttachments = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmATTCHPO = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmATTCHRQ = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmATTCHPM = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmSpecial = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmAllowChangeToPaymentLinesPriorToTheLastLine = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmDatasetModeON = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUserSecs = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuActionContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuActionViewHist = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.inpMain = New TELTANORSystem.TELTANORInstaPrint()
        Me.Panel1.SuspendLayout()
        Me.tsPOPayments.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.mnuActionContextMenu.SuspendLayout()
        CType(Me.qgPOPayments, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MoneyStyle
        '
        MoneyStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        MoneyStyle.Format = "N2"
        '
        'qgPOPayments
        '
        Me.qgPOPayments.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colLineNo, Me.colAcctNumber, Me.colOrigAmount, Me.colCurrent, Me.colStatus, Me.colBalance, Me.colCalcStatus, Me.colPayment, Me.colLiquidate})
        Me.qgPOPayments.AllowUserToAddRows = False
        Me.qgPOPayments.AllowUserToDeleteRows = False
        Me.qgPOPayments.Dock = System.Windows.Forms.DockStyle.Fill
        Me.qgPOPayments.Location = New System.Drawing.Point(0, 365)
        Me.qgPOPayments.MultiSelect = False
        Me.qgPOPayments.Name = "qgPOPayments"
        Me.qgPOPayments.RowHeadersWidth = 30
        Me.qgPOPayments.Size = New System.Drawing.Size(900, 321)
        Me.qgPOPayments.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.TeltanorLabel16)
        Me.Panel1.Controls.Add(Me.qlPONumber)
        Me.Panel1.Controls.Add(Me.qlReqNumLabel)
        Me.Panel1.Controls.Add(Me.qlReqNum)
        Me.Panel1.Controls.Add(Me.TeltanorLabel13)
        Me.Panel1.Controls.Add(Me.qlVendorID)
        Me.Panel1.Controls.Add(Me.qlVendorDeleted)
        Me.Panel1.Controls.Add(Me.lblWithhold)
        Me.Panel1.Controls.Add(Me.lnkAttachments)
        Me.Panel1.Controls.Add(Me.lblAudit)
        Me.Panel1.Controls.Add(Me.TeltanorLabel1)
        Me.Panel1.Controls.Add(Me.qcbStatus)
        Me.Panel1.Controls.Add(Me.TeltanorLabel5)
        Me.Panel1.Controls.Add(Me.cmbSplitType)
        Me.Panel1.Controls.Add(Me.TeltanorLabel3)
        Me.Panel1.Controls.Add(Me.qdpInvoiceDate)
        Me.Panel1.Controls.Add(Me.TeltanorLabel12)
        Me.Panel1.Controls.Add(Me.qdpPaymentDue)
        Me.Panel1.Controls.Add(Me.TeltanorLabel4)
        Me.Panel1.Controls.Add(Me.qtbDescription)
        Me.Panel1.Controls.Add(Me.TeltanorLabel2)
        Me.Panel1.Controls.Add(Me.qcbBatchRefresh)
        Me.Panel1.Controls.Add(Me.qcbBatchNumber)
        Me.Panel1.Controls.Add(Me.UcBatchInfoLabel1)
        Me.Panel1.Controls.Add(Me.lblBatchEnvironment)
        Me.Panel1.Controls.Add(Me.TeltanorLabel8)
        Me.Panel1.Controls.Add(Me.qtbPayment)
        Me.Panel1.Controls.Add(Me.TeltanorLabel19)
        Me.Panel1.Controls.Add(Me.qlMaxLiq)
        Me.Panel1.Controls.Add(Me.TeltanorLabel6)
        Me.Panel1.Controls.Add(Me.qcbUseTax)
        Me.Panel1.Controls.Add(Me.TeltanorLabel15)
        Me.Panel1.Controls.Add(Me.qlUseTaxAmount)
        Me.Panel1.Controls.Add(Me.TeltanorLabel7)
        Me.Panel1.Controls.Add(Me.qcb1099)
        Me.Panel1.Controls.Add(Me.qchkSeparateCheck)
        Me.Panel1.Controls.Add(Me.qcbDiscountFlag)
        Me.Panel1.Controls.Add(Me.qtbDiscount)
        Me.Panel1.Controls.Add(Me.TeltanorLabel10)
        Me.Panel1.Controls.Add(Me.qlDiscountAmount)
        Me.Panel1.Controls.Add(Me.TeltanorLabel17)
        Me.Panel1.Controls.Add(Me.qlNetAmount)
        Me.Panel1.Controls.Add(Me.TeltanorLabel9)
        Me.Panel1.Controls.Add(Me.qcbVendorAddress)
        Me.Panel1.Controls.Add(Me.btnVALookup)
        Me.Panel1.Controls.Add(Me.qlAddressCount)
        Me.Panel1.Controls.Add(Me.qlRemit)
        Me.Panel1.Controls.Add(Me.qtbRemitName)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 55)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(900, 310)
        Me.Panel1.TabIndex = 1
        '
        'tsPOPayments
        '
        Me.tsPOPayments.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbSaveandReturn, Me.tsbSaveandStay, Me.tsbSaveAndNext, Me.tsbExit, Me.tsbVerifyData, Me.tsbOverrideValue, Me.tsbShowAllPayments, Me.tsSeparator1, Me.tsbFirst, Me.tsbPrevious, Me.tsbNext, Me.tsbLast, Me.ToolStripSeparator7, Me.tsbNextPOGet, Me.tsbNextPOQuickView, Me.ToolStripSeparator8, Me.tsbPOQuickViewCurrent, Me.tsSeparator, Me.tsbPrintScreen, Me.tsbGridOutput, Me.tsbInstaprint, Me.tsbNotes, Me.tsbAttachments, Me.ToolStripSeparator10})
        Me.tsPOPayments.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.tsPOPayments.Location = New System.Drawing.Point(0, 24)
        Me.tsPOPayments.Name = "tsPOPayments"
        Me.tsPOPayments.Size = New System.Drawing.Size(900, 31)
        Me.tsPOPayments.TabIndex = 2
        Me.tsPOPayments.Text = "ToolStrip1"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.OptionsToolStripMenuItem, Me.tsmSpecial, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(900, 24)
        Me.MenuStrip1.TabIndex = 3
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'TeltanorLabel16
        '
        Me.TeltanorLabel16.Text = "PO Number:"
        Me.TeltanorLabel16.Location = New System.Drawing.Point(8, 10)
        Me.TeltanorLabel16.Name = "TeltanorLabel16"
        Me.TeltanorLabel16.Size = New System.Drawing.Size(65, 13)
        Me.TeltanorLabel16.AutoSize = True
        '
        'qlPONumber
        '
        Me.qlPONumber.Text = ""
        Me.qlPONumber.Location = New System.Drawing.Point(110, 10)
        Me.qlPONumber.Name = "qlPONumber"
        Me.qlPONumber.Size = New System.Drawing.Size(10, 13)
        Me.qlPONumber.AutoSize = True
        Me.qlPONumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        '
        'qlReqNumLabel
        '
        Me.qlReqNumLabel.Text = "Requisition:"
        Me.qlReqNumLabel.Location = New System.Drawing.Point(200, 10)
        Me.qlReqNumLabel.Name = "qlReqNumLabel"
        Me.qlReqNumLabel.Size = New System.Drawing.Size(65, 13)
        Me.qlReqNumLabel.AutoSize = True
        '
        'qlReqNum
        '
        Me.qlReqNum.Text = ""
        Me.qlReqNum.Location = New System.Drawing.Point(270, 10)
        Me.qlReqNum.Name = "qlReqNum"
        Me.qlReqNum.Size = New System.Drawing.Size(10, 13)
        Me.qlReqNum.AutoSize = True
        '
        'TeltanorLabel13
        '
        Me.TeltanorLabel13.Text = "Vendor:"
        Me.TeltanorLabel13.Location = New System.Drawing.Point(340, 10)
        Me.TeltanorLabel13.Name = "TeltanorLabel13"
        Me.TeltanorLabel13.Size = New System.Drawing.Size(44, 13)
        Me.TeltanorLabel13.AutoSize = True
        '
        'qlVendorID
        '
        Me.qlVendorID.Text = ""
        Me.qlVendorID.Location = New System.Drawing.Point(390, 10)
        Me.qlVendorID.Name = "qlVendorID"
        Me.qlVendorID.Size = New System.Drawing.Size(10, 13)
        Me.qlVendorID.AutoSize = True
        '
        'qlVendorDeleted
        '
        Me.qlVendorDeleted.Text = "**Deleted**"
        Me.qlVendorDeleted.Location = New System.Drawing.Point(480, 10)
        Me.qlVendorDeleted.Name = "qlVendorDeleted"
        Me.qlVendorDeleted.Size = New System.Drawing.Size(60, 13)
        Me.qlVendorDeleted.AutoSize = True
        Me.qlVendorDeleted.ForeColor = System.Drawing.Color.Red
        Me.qlVendorDeleted.Visible = False
        '
        'lblWithhold
        '
        Me.lblWithhold.Text = ""
        Me.lblWithhold.Location = New System.Drawing.Point(545, 10)
        Me.lblWithhold.Name = "lblWithhold"
        Me.lblWithhold.Size = New System.Drawing.Size(10, 13)
        Me.lblWithhold.AutoSize = True
        '
        'lnkAttachments
        '
        Me.lnkAttachments.Text = "Attachments"
        Me.lnkAttachments.Location = New System.Drawing.Point(700, 10)
        Me.lnkAttachments.Name = "lnkAttachments"
        Me.lnkAttachments.Size = New System.Drawing.Size(70, 13)
        Me.lnkAttachments.TabIndex = 20
        Me.lnkAttachments.AutoSize = True
        '
        'lblAudit
        '
        Me.lblAudit.Text = "Audit pending"
        Me.lblAudit.Location = New System.Drawing.Point(790, 10)
        Me.lblAudit.Name = "lblAudit"
        Me.lblAudit.Size = New System.Drawing.Size(73, 13)
        Me.lblAudit.AutoSize = True
        Me.lblAudit.ForeColor = System.Drawing.Color.Red
        Me.lblAudit.Visible = False
        '
        'TeltanorLabel1
        '
        Me.TeltanorLabel1.Text = "Status:"
        Me.TeltanorLabel1.Location = New System.Drawing.Point(8, 37)
        Me.TeltanorLabel1.Name = "TeltanorLabel1"
        Me.TeltanorLabel1.Size = New System.Drawing.Size(40, 13)
        Me.TeltanorLabel1.AutoSize = True
        '
        'qcbStatus
        '
        Me.qcbStatus.Location = New System.Drawing.Point(110, 34)
        Me.qcbStatus.Name = "qcbStatus"
        Me.qcbStatus.Size = New System.Drawing.Size(182, 21)
        Me.qcbStatus.TabIndex = 0
        Me.qcbStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'TeltanorLabel5
        '
        Me.TeltanorLabel5.Text = "Split Type:"
        Me.TeltanorLabel5.Location = New System.Drawing.Point(400, 37)
        Me.TeltanorLabel5.Name = "TeltanorLabel5"
        Me.TeltanorLabel5.Size = New System.Drawing.Size(58, 13)
        Me.TeltanorLabel5.AutoSize = True
        '
        'cmbSplitType
        '
        Me.cmbSplitType.Location = New System.Drawing.Point(480, 34)
        Me.cmbSplitType.Name = "cmbSplitType"
        Me.cmbSplitType.Size = New System.Drawing.Size(150, 21)
        Me.cmbSplitType.TabIndex = 1
        Me.cmbSplitType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'TeltanorLabel3
        '
        Me.TeltanorLabel3.Text = "Invoice date:"
        Me.TeltanorLabel3.Location = New System.Drawing.Point(8, 63)
        Me.TeltanorLabel3.Name = "TeltanorLabel3"
        Me.TeltanorLabel3.Size = New System.Drawing.Size(69, 13)
        Me.TeltanorLabel3.AutoSize = True
        '
        'qdpInvoiceDate
        '
        Me.qdpInvoiceDate.Location = New System.Drawing.Point(110, 60)
        Me.qdpInvoiceDate.Name = "qdpInvoiceDate"
        Me.qdpInvoiceDate.Size = New System.Drawing.Size(100, 20)
        Me.qdpInvoiceDate.TabIndex = 2
        Me.qdpInvoiceDate.Format = System.Windows.Forms.DateTimePickerFormat.Short
        '
        'TeltanorLabel12
        '
        Me.TeltanorLabel12.Text = "Payment Due:"
        Me.TeltanorLabel12.Location = New System.Drawing.Point(400, 63)
        Me.TeltanorLabel12.Name = "TeltanorLabel12"
        Me.TeltanorLabel12.Size = New System.Drawing.Size(74, 13)
        Me.TeltanorLabel12.AutoSize = True
        '
        'qdpPaymentDue
        '
        Me.qdpPaymentDue.Location = New System.Drawing.Point(480, 60)
        Me.qdpPaymentDue.Name = "qdpPaymentDue"
        Me.qdpPaymentDue.Size = New System.Drawing.Size(100, 20)
        Me.qdpPaymentDue.TabIndex = 3
        Me.qdpPaymentDue.Format = System.Windows.Forms.DateTimePickerFormat.Short
        '
        'TeltanorLabel4
        '
        Me.TeltanorLabel4.Text = "Invoice Description:"
        Me.TeltanorLabel4.Location = New System.Drawing.Point(8, 89)
        Me.TeltanorLabel4.Name = "TeltanorLabel4"
        Me.TeltanorLabel4.Size = New System.Drawing.Size(101, 13)
        Me.TeltanorLabel4.AutoSize = True
        '
        'qtbDescription
        '
        Me.qtbDescription.Location = New System.Drawing.Point(110, 86)
        Me.qtbDescription.Name = "qtbDescription"
        Me.qtbDescription.Size = New System.Drawing.Size(300, 20)
        Me.qtbDescription.TabIndex = 4
        Me.qtbDescription.MaxLength = 30
        '
        'TeltanorLabel2
        '
        Me.TeltanorLabel2.Text = "Batch number:"
        Me.TeltanorLabel2.Location = New System.Drawing.Point(8, 115)
        Me.TeltanorLabel2.Name = "TeltanorLabel2"
        Me.TeltanorLabel2.Size = New System.Drawing.Size(76, 13)
        Me.TeltanorLabel2.AutoSize = True
        '
        'qcbBatchRefresh
        '
        Me.qcbBatchRefresh.Location = New System.Drawing.Point(110, 111)
        Me.qcbBatchRefresh.Name = "qcbBatchRefresh"
        Me.qcbBatchRefresh.Size = New System.Drawing.Size(27, 24)
        Me.qcbBatchRefresh.TabIndex = 5
        '
        'qcbBatchNumber
        '
        Me.qcbBatchNumber.Location = New System.Drawing.Point(142, 112)
        Me.qcbBatchNumber.Name = "qcbBatchNumber"
        Me.qcbBatchNumber.Size = New System.Drawing.Size(200, 21)
        Me.qcbBatchNumber.TabIndex = 6
        Me.qcbBatchNumber.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'UcBatchInfoLabel1
        '
        Me.UcBatchInfoLabel1.Location = New System.Drawing.Point(348, 115)
        Me.UcBatchInfoLabel1.Name = "UcBatchInfoLabel1"
        Me.UcBatchInfoLabel1.Size = New System.Drawing.Size(16, 16)
        Me.UcBatchInfoLabel1.TabIndex = 7
        '
        'lblBatchEnvironment
        '
        Me.lblBatchEnvironment.Text = ""
        Me.lblBatchEnvironment.Location = New System.Drawing.Point(370, 115)
        Me.lblBatchEnvironment.Name = "lblBatchEnvironment"
        Me.lblBatchEnvironment.Size = New System.Drawing.Size(120, 13)
        Me.lblBatchEnvironment.AutoSize = True
        '
        'TeltanorLabel8
        '
        Me.TeltanorLabel8.Text = "Payment:"
        Me.TeltanorLabel8.Location = New System.Drawing.Point(8, 143)
        Me.TeltanorLabel8.Name = "TeltanorLabel8"
        Me.TeltanorLabel8.Size = New System.Drawing.Size(51, 13)
        Me.TeltanorLabel8.AutoSize = True
        '
        'qtbPayment
        '
        Me.qtbPayment.Location = New System.Drawing.Point(110, 140)
        Me.qtbPayment.Name = "qtbPayment"
        Me.qtbPayment.Size = New System.Drawing.Size(90, 20)
        Me.qtbPayment.TabIndex = 8
        Me.qtbPayment.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TeltanorLabel19
        '
        Me.TeltanorLabel19.Text = "Max Liquidate:"
        Me.TeltanorLabel19.Location = New System.Drawing.Point(400, 143)
        Me.TeltanorLabel19.Name = "TeltanorLabel19"
        Me.TeltanorLabel19.Size = New System.Drawing.Size(78, 13)
        Me.TeltanorLabel19.AutoSize = True
        '
        'qlMaxLiq
        '
        Me.qlMaxLiq.Text = ""
        Me.qlMaxLiq.Location = New System.Drawing.Point(480, 143)
        Me.qlMaxLiq.Name = "qlMaxLiq"
        Me.qlMaxLiq.Size = New System.Drawing.Size(10, 13)
        Me.qlMaxLiq.AutoSize = True
        '
        'TeltanorLabel6
        '
        Me.TeltanorLabel6.Text = "Use Tax:"
        Me.TeltanorLabel6.Location = New System.Drawing.Point(8, 169)
        Me.TeltanorLabel6.Name = "TeltanorLabel6"
        Me.TeltanorLabel6.Size = New System.Drawing.Size(50, 13)
        Me.TeltanorLabel6.AutoSize = True
        '
        'qcbUseTax
        '
        Me.qcbUseTax.Location = New System.Drawing.Point(110, 166)
        Me.qcbUseTax.Name = "qcbUseTax"
        Me.qcbUseTax.Size = New System.Drawing.Size(90, 21)
        Me.qcbUseTax.TabIndex = 9
        Me.qcbUseTax.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'TeltanorLabel15
        '
        Me.TeltanorLabel15.Text = "Use Tax Amount:"
        Me.TeltanorLabel15.Location = New System.Drawing.Point(400, 169)
        Me.TeltanorLabel15.Name = "TeltanorLabel15"
        Me.TeltanorLabel15.Size = New System.Drawing.Size(88, 13)
        Me.TeltanorLabel15.AutoSize = True
        '
        'qlUseTaxAmount
        '
        Me.qlUseTaxAmount.Text = ""
        Me.qlUseTaxAmount.Location = New System.Drawing.Point(495, 169)
        Me.qlUseTaxAmount.Name = "qlUseTaxAmount"
        Me.qlUseTaxAmount.Size = New System.Drawing.Size(10, 13)
        Me.qlUseTaxAmount.AutoSize = True
        '
        'TeltanorLabel7
        '
        Me.TeltanorLabel7.Text = "1099:"
        Me.TeltanorLabel7.Location = New System.Drawing.Point(8, 195)
        Me.TeltanorLabel7.Name = "TeltanorLabel7"
        Me.TeltanorLabel7.Size = New System.Drawing.Size(34, 13)
        Me.TeltanorLabel7.AutoSize = True
        '
        'qcb1099
        '
        Me.qcb1099.Location = New System.Drawing.Point(110, 192)
        Me.qcb1099.Name = "qcb1099"
        Me.qcb1099.Size = New System.Drawing.Size(90, 21)
        Me.qcb1099.TabIndex = 10
        Me.qcb1099.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'qchkSeparateCheck
        '
        Me.qchkSeparateCheck.Text = "Separate Check"
        Me.qchkSeparateCheck.Location = New System.Drawing.Point(220, 194)
        Me.qchkSeparateCheck.Name = "qchkSeparateCheck"
        Me.qchkSeparateCheck.Size = New System.Drawing.Size(105, 17)
        Me.qchkSeparateCheck.TabIndex = 11
        Me.qchkSeparateCheck.AutoSize = True
        '
        'qcbDiscountFlag
        '
        Me.qcbDiscountFlag.Text = "Discount:"
        Me.qcbDiscountFlag.Location = New System.Drawing.Point(8, 221)
        Me.qcbDiscountFlag.Name = "qcbDiscountFlag"
        Me.qcbDiscountFlag.Size = New System.Drawing.Size(75, 17)
        Me.qcbDiscountFlag.TabIndex = 12
        Me.qcbDiscountFlag.AutoSize = True
        '
        'qtbDiscount
        '
        Me.qtbDiscount.Location = New System.Drawing.Point(110, 219)
        Me.qtbDiscount.Name = "qtbDiscount"
        Me.qtbDiscount.Size = New System.Drawing.Size(50, 20)
        Me.qtbDiscount.TabIndex = 13
        Me.qtbDiscount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TeltanorLabel10
        '
        Me.TeltanorLabel10.Text = "%"
        Me.TeltanorLabel10.Location = New System.Drawing.Point(163, 222)
        Me.TeltanorLabel10.Name = "TeltanorLabel10"
        Me.TeltanorLabel10.Size = New System.Drawing.Size(15, 13)
        Me.TeltanorLabel10.AutoSize = True
        '
        'qlDiscountAmount
        '
        Me.qlDiscountAmount.Text = ""
        Me.qlDiscountAmount.Location = New System.Drawing.Point(190, 222)
        Me.qlDiscountAmount.Name = "qlDiscountAmount"
        Me.qlDiscountAmount.Size = New System.Drawing.Size(10, 13)
        Me.qlDiscountAmount.AutoSize = True
        '
        'TeltanorLabel17
        '
        Me.TeltanorLabel17.Text = "Net Amount:"
        Me.TeltanorLabel17.Location = New System.Drawing.Point(400, 222)
        Me.TeltanorLabel17.Name = "TeltanorLabel17"
        Me.TeltanorLabel17.Size = New System.Drawing.Size(65, 13)
        Me.TeltanorLabel17.AutoSize = True
        '
        'qlNetAmount
        '
        Me.qlNetAmount.Text = ""
        Me.qlNetAmount.Location = New System.Drawing.Point(480, 222)
        Me.qlNetAmount.Name = "qlNetAmount"
        Me.qlNetAmount.Size = New System.Drawing.Size(10, 13)
        Me.qlNetAmount.AutoSize = True
        '
        'TeltanorLabel9
        '
        Me.TeltanorLabel9.Text = "Address No:"
        Me.TeltanorLabel9.Location = New System.Drawing.Point(8, 249)
        Me.TeltanorLabel9.Name = "TeltanorLabel9"
        Me.TeltanorLabel9.Size = New System.Drawing.Size(65, 13)
        Me.TeltanorLabel9.AutoSize = True
        '
        'qcbVendorAddress
        '
        Me.qcbVendorAddress.Location = New System.Drawing.Point(110, 246)
        Me.qcbVendorAddress.Name = "qcbVendorAddress"
        Me.qcbVendorAddress.Size = New System.Drawing.Size(60, 21)
        Me.qcbVendorAddress.TabIndex = 14
        Me.qcbVendorAddress.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'btnVALookup
        '
        Me.btnVALookup.Text = "..."
        Me.btnVALookup.Location = New System.Drawing.Point(174, 245)
        Me.btnVALookup.Name = "btnVALookup"
        Me.btnVALookup.Size = New System.Drawing.Size(25, 23)
        Me.btnVALookup.TabIndex = 15
        '
        'qlAddressCount
        '
        Me.qlAddressCount.Text = ""
        Me.qlAddressCount.Location = New System.Drawing.Point(204, 249)
        Me.qlAddressCount.Name = "qlAddressCount"
        Me.qlAddressCount.Size = New System.Drawing.Size(10, 13)
        Me.qlAddressCount.AutoSize = True
        '
        'qlRemit
        '
        Me.qlRemit.Text = "Remit To:"
        Me.qlRemit.Location = New System.Drawing.Point(400, 249)
        Me.qlRemit.Name = "qlRemit"
        Me.qlRemit.Size = New System.Drawing.Size(52, 13)
        Me.qlRemit.AutoSize = True
        '
        'qtbRemitName
        '
        Me.qtbRemitName.Location = New System.Drawing.Point(480, 246)
        Me.qtbRemitName.Name = "qtbRemitName"
        Me.qtbRemitName.Size = New System.Drawing.Size(300, 58)
        Me.qtbRemitName.TabIndex = 16
        Me.qtbRemitName.Multiline = True
        Me.qtbRemitName.ReadOnly = True
        Me.qtbRemitName.TabStop = False
        '
        'colLineNo
        '
        Me.colLineNo.DataPropertyName = "colLineNo"
        Me.colLineNo.HeaderText = "Line"
        Me.colLineNo.Name = "colLineNo"
        Me.colLineNo.Width = 45
        Me.colLineNo.ReadOnly = True
        Me.colLineNo.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colAcctNumber
        '
        Me.colAcctNumber.DataPropertyName = "colAcctNumber"
        Me.colAcctNumber.HeaderText = "Account Number"
        Me.colAcctNumber.Name = "colAcctNumber"
        Me.colAcctNumber.Width = 240
        Me.colAcctNumber.ReadOnly = True
        Me.colAcctNumber.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colOrigAmount
        '
        Me.colOrigAmount.DataPropertyName = "colOrigAmount"
        Me.colOrigAmount.HeaderText = "$ Original"
        Me.colOrigAmount.Name = "colOrigAmount"
        Me.colOrigAmount.Width = 90
        Me.colOrigAmount.DefaultCellStyle = MoneyStyle
        Me.colOrigAmount.ReadOnly = True
        Me.colOrigAmount.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colCurrent
        '
        Me.colCurrent.DataPropertyName = "colCurrent"
        Me.colCurrent.HeaderText = "$ Amount"
        Me.colCurrent.Name = "colCurrent"
        Me.colCurrent.Width = 90
        Me.colCurrent.DefaultCellStyle = MoneyStyle
        Me.colCurrent.ReadOnly = True
        Me.colCurrent.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colStatus
        '
        Me.colStatus.DataPropertyName = "colStatus"
        Me.colStatus.HeaderText = "Status"
        Me.colStatus.Name = "colStatus"
        Me.colStatus.Width = 45
        Me.colStatus.ReadOnly = True
        Me.colStatus.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colBalance
        '
        Me.colBalance.DataPropertyName = "colBalance"
        Me.colBalance.HeaderText = "$ Balance"
        Me.colBalance.Name = "colBalance"
        Me.colBalance.Width = 90
        Me.colBalance.DefaultCellStyle = MoneyStyle
        Me.colBalance.ReadOnly = True
        Me.colBalance.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colCalcStatus
        '
        Me.colCalcStatus.DataPropertyName = "colCalcStatus"
        Me.colCalcStatus.HeaderText = "Pay Status"
        Me.colCalcStatus.Name = "colCalcStatus"
        Me.colCalcStatus.Width = 65
        Me.colCalcStatus.ReadOnly = True
        Me.colCalcStatus.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colPayment
        '
        Me.colPayment.DataPropertyName = "colPayment"
        Me.colPayment.HeaderText = "$ Payment"
        Me.colPayment.Name = "colPayment"
        Me.colPayment.Width = 90
        Me.colPayment.DefaultCellStyle = MoneyStyle
        Me.colPayment.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colLiquidate
        '
        Me.colLiquidate.DataPropertyName = "colLiquidate"
        Me.colLiquidate.HeaderText = "$ Liquidate"
        Me.colLiquidate.Name = "colLiquidate"
        Me.colLiquidate.Width = 90
        Me.colLiquidate.DefaultCellStyle = MoneyStyle
        Me.colLiquidate.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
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
        'tsbSaveAndNext
        '
        Me.tsbSaveAndNext.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSaveAndNext.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSaveAndNext.Name = "tsbSaveAndNext"
        Me.tsbSaveAndNext.Text = "Save and Next"
        Me.tsbSaveAndNext.ToolTipText = "Save and Next"
        '
        'tsbExit
        '
        Me.tsbExit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbExit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbExit.Name = "tsbExit"
        Me.tsbExit.Text = "Exit"
        Me.tsbExit.ToolTipText = "Exit"
        '
        'tsbVerifyData
        '
        Me.tsbVerifyData.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbVerifyData.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbVerifyData.Name = "tsbVerifyData"
        Me.tsbVerifyData.Text = "Verify Data"
        Me.tsbVerifyData.ToolTipText = "Verify Data"
        '
        'tsbOverrideValue
        '
        Me.tsbOverrideValue.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbOverrideValue.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbOverrideValue.Name = "tsbOverrideValue"
        Me.tsbOverrideValue.Text = "Override Values"
        Me.tsbOverrideValue.ToolTipText = "Override Values"
        '
        'tsbShowAllPayments
        '
        Me.tsbShowAllPayments.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbShowAllPayments.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbShowAllPayments.Name = "tsbShowAllPayments"
        Me.tsbShowAllPayments.Text = "Show All Payments"
        Me.tsbShowAllPayments.ToolTipText = "Show All Payments"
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
        'tsSeparator
        '
        Me.tsSeparator.Name = "tsSeparator"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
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
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OverridePWMenuItem, Me.ExitMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Text = "&File"
        '
        'OverridePWMenuItem
        '
        Me.OverridePWMenuItem.Name = "OverridePWMenuItem"
        Me.OverridePWMenuItem.Text = "&Override Password..."
        '
        'ExitMenuItem
        '
        Me.ExitMenuItem.Name = "ExitMenuItem"
        Me.ExitMenuItem.Text = "E&xit"
        '
        'OptionsToolStripMenuItem
        '
        Me.OptionsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SaveAndReturnMenuItem, Me.SaveAndStayMenuItem, Me.tsmSaveAndNext, Me.tsmVerifyData, Me.tsmOverrideValues, Me.tsmShowAllPayments, Me.ToolStripSeparator1, Me.PrintScreenMenuItem, Me.tsmGridOutput, Me.tsmInstaprint, Me.tsmPOQuickViewCurrent, Me.tsmNotes, Me.ToolStripSeparator9, Me.tsmNextPOGet, Me.tsmNextPOQuickView, Me.ToolStripSeparator2, Me.FirstRecordMenuItem, Me.PreviousRecordMenuItem, Me.NextRecordMenuItem, Me.LastRecordMenuItem, Me.tsmAttachments})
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
        'tsmSaveAndNext
        '
        Me.tsmSaveAndNext.Name = "tsmSaveAndNext"
        Me.tsmSaveAndNext.Text = "Save and &Next"
        '
        'tsmVerifyData
        '
        Me.tsmVerifyData.Name = "tsmVerifyData"
        Me.tsmVerifyData.Text = "&Verify Data"
        '
        'tsmShowAllPayments
        '
        Me.tsmShowAllPayments.Name = "tsmShowAllPayments"
        Me.tsmShowAllPayments.Text = "Show All Payments"
        '
        'PrintScreenMenuItem
        '
        Me.PrintScreenMenuItem.Name = "PrintScreenMenuItem"
        Me.PrintScreenMenuItem.Text = "&Print Screen"
        '
        'tsmGridOutput
        '
        Me.tsmGridOutput.Name = "tsmGridOutput"
        Me.tsmGridOutput.Text = "&Grid Output"
        '
        'tsmInstaprint
        '
        Me.tsmInstaprint.Name = "tsmInstaprint"
        Me.tsmInstaprint.Text = "I&nstaprint"
        '
        'tsmPOQuickViewCurrent
        '
        Me.tsmPOQuickViewCurrent.Name = "tsmPOQuickViewCurrent"
        Me.tsmPOQuickViewCurrent.Text = "Quick View Current PO"
        '
        'tsmNotes
        '
        Me.tsmNotes.Name = "tsmNotes"
        Me.tsmNotes.Text = "Notes"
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
        Me.FirstRecordMenuItem.Text = "&First"
        '
        'PreviousRecordMenuItem
        '
        Me.PreviousRecordMenuItem.Name = "PreviousRecordMenuItem"
        Me.PreviousRecordMenuItem.Text = "P&revious"
        '
        'NextRecordMenuItem
        '
        Me.NextRecordMenuItem.Name = "NextRecordMenuItem"
        Me.NextRecordMenuItem.Text = "&Next"
        '
        'LastRecordMenuItem
        '
        Me.LastRecordMenuItem.Name = "LastRecordMenuItem"
        Me.LastRecordMenuItem.Text = "&Last"
        '
        'tsmOverrideValues
        '
        Me.tsmOverrideValues.Name = "tsmOverrideValues"
        Me.tsmOverrideValues.Text = "Override Values"
        Me.tsmOverrideValues.CheckOnClick = True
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
        'tsmSpecial
        '
        Me.tsmSpecial.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmAllowChangeToPaymentLinesPriorToTheLastLine, Me.tsmDatasetModeON, Me.mnuUserSecs})
        Me.tsmSpecial.Name = "tsmSpecial"
        Me.tsmSpecial.Text = "Special"
        Me.tsmSpecial.Visible = False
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
        'mnuUserSecs
        '
        Me.mnuUserSecs.Name = "mnuUserSecs"
        Me.mnuUserSecs.Text = "User Security"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Text = "&Help"
        '
        'mnuActionContextMenu
        '
        Me.mnuActionContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuActionViewHist})
        Me.mnuActionContextMenu.Name = "mnuActionContextMenu"
        Me.mnuActionContextMenu.Size = New System.Drawing.Size(200, 26)
        '
        'mnuActionViewHist
        '
        Me.mnuActionViewHist.Name = "mnuActionViewHist"
        Me.mnuActionViewHist.Text = "View Payment History"
        '
        'ToolTip1
        '
        '
        'inpMain
        '
        Me.inpMain.Location = New System.Drawing.Point(0, 0)
        Me.inpMain.Name = "inpMain"
        Me.inpMain.Size = New System.Drawing.Size(0, 0)
        Me.inpMain.Visible = False
        '
        'frmPOPaymentsInvoice
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(900, 686)
        Me.Controls.Add(Me.inpMain)
        Me.Controls.Add(Me.qgPOPayments)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.tsPOPayments)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Name = "frmPOPaymentsInvoice"
        Me.Text = "Pay PO Invoice"
        Me.mnuActionContextMenu.ResumeLayout(False)
        Me.mnuActionContextMenu.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.tsPOPayments.ResumeLayout(False)
        Me.tsPOPayments.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.qgPOPayments, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub


    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OverridePWMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveAndReturnMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveAndStayMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmShowAllPayments As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PrintScreenMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmGridOutput As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmInstaprint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmPOQuickViewCurrent As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmNotes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmNextPOGet As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmNextPOQuickView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents FirstRecordMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PreviousRecordMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NextRecordMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LastRecordMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmAttachments As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmSpecial As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmAllowChangeToPaymentLinesPriorToTheLastLine As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmDatasetModeON As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuUserSecs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmATTCHPO As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmATTCHRQ As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmATTCHPM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsPOPayments As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbSaveandReturn As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbSaveandStay As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbExit As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbShowAllPayments As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbFirst As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbPrevious As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbNext As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbLast As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbNextPOGet As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbNextPOQuickView As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbPOQuickViewCurrent As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbPrintScreen As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbGridOutput As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbInstaprint As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbNotes As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents mnuPONote As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRQNote As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPMNote As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
End Class
