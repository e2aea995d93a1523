Partial Class frmChangePOPaymentX
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.TeltanorLabel16 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlPONumber = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlReqNumLabel = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlReqNum = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel20 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlVendorID = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlVendorDeleted = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.lblWithhold = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel14 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlLineNum = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel13 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlAccountClass = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlAccountClosed = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlBudgetBalance = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel10 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qtbAcctBal = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel1 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qcbStatus = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.TeltanorLabel3 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qdpInvoiceDate = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2()
        Me.TeltanorLabel4 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qtbDescription = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel2 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qcbBatchRefresh = New TELTANORSystem.GUI.Controls.TELTANORCommandButton()
        Me.qcbBatchNumber = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.UcBatchInfoLabel1 = New ucBatchInfoLabel()
        Me.lblBatchEnvironment = New System.Windows.Forms.Label()
        Me.TeltanorLabel12 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qdpPaymentDue = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2()
        Me.TeltanorLabel8 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qtbLiquidate = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel19 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlMaxLiq = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel5 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qtbPayment = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.picBlue = New System.Windows.Forms.PictureBox()
        Me.picGreen = New System.Windows.Forms.PictureBox()
        Me.qlPicBackground = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlFieldsReversed = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.TeltanorLabel6 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qcbUseTax = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.TeltanorLabel15 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlUseTaxAmount = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel7 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qcb1099 = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.qchkSeparateCheck = New TELTANORSystem.GUI.Controls.TELTANORCheckBox()
        Me.qcbDiscountFlag = New TELTANORSystem.GUI.Controls.TELTANORCheckBox()
        Me.qtbDiscount = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.qlDiscountAmount = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel17 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlNetAmount = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel9 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qcbVendorAddress = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.btnVALookup = New System.Windows.Forms.Button()
        Me.qlAddressCount = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlRemit = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qtbRemitName = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.qlOriginalDetails = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.tsPOPayments = New System.Windows.Forms.ToolStrip()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.tsbSaveandReturn = New System.Windows.Forms.ToolStripButton()
        Me.tsbSaveandStay = New System.Windows.Forms.ToolStripButton()
        Me.tsbSaveAllAndReturn = New System.Windows.Forms.ToolStripButton()
        Me.tsbSaveAndNext = New System.Windows.Forms.ToolStripButton()
        Me.tsbSamePOLineAfterSave = New System.Windows.Forms.ToolStripButton()
        Me.tsbExit = New System.Windows.Forms.ToolStripButton()
        Me.tsbPrintScreen = New System.Windows.Forms.ToolStripButton()
        Me.tsbNotes = New System.Windows.Forms.ToolStripDropDownButton()
        Me.mnuPONote = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRQNote = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPMNote = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tslNextPO = New System.Windows.Forms.ToolStripLabel()
        Me.tstNextPO = New System.Windows.Forms.ToolStripTextBox()
        Me.tstNextPOLine = New System.Windows.Forms.ToolStripTextBox()
        Me.tsbNextPOGet = New System.Windows.Forms.ToolStripButton()
        Me.tsbNextPOQuickView = New System.Windows.Forms.ToolStripButton()
        Me.tsbPOQuickViewCurrent = New System.Windows.Forms.ToolStripButton()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OverridePWMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveAndReturnMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveAndStayMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveAllAndReturnMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmSaveAndNext = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmSamePOLineAfterSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintScreenMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmNotes = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmNextPOGet = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmNextPOQuickView = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmPOQuickViewCurrent = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmInheritAddressFromPO = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDeveloper = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmDEVAddP = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip_MessagePanel = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmsMessagePanel_Copy = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsMessagePanel_Clear = New System.Windows.Forms.ToolStripMenuItem()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.tmrFlashNote = New System.Windows.Forms.Timer(Me.components)
        Me.tmrMove = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.tsPOPayments.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.ContextMenuStrip_MessagePanel.SuspendLayout()
        CType(Me.picBlue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picGreen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TeltanorLabel16
        '
        Me.TeltanorLabel16.Text = "PO Number:"
        Me.TeltanorLabel16.Location = New System.Drawing.Point(12, 62)
        Me.TeltanorLabel16.Name = "TeltanorLabel16"
        Me.TeltanorLabel16.Size = New System.Drawing.Size(65, 13)
        Me.TeltanorLabel16.AutoSize = True
        '
        'qlPONumber
        '
        Me.qlPONumber.Text = ""
        Me.qlPONumber.Location = New System.Drawing.Point(130, 62)
        Me.qlPONumber.Name = "qlPONumber"
        Me.qlPONumber.Size = New System.Drawing.Size(10, 13)
        Me.qlPONumber.AutoSize = True
        Me.qlPONumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        '
        'qlReqNumLabel
        '
        Me.qlReqNumLabel.Text = "Requisition:"
        Me.qlReqNumLabel.Location = New System.Drawing.Point(220, 62)
        Me.qlReqNumLabel.Name = "qlReqNumLabel"
        Me.qlReqNumLabel.Size = New System.Drawing.Size(65, 13)
        Me.qlReqNumLabel.AutoSize = True
        '
        'qlReqNum
        '
        Me.qlReqNum.Text = ""
        Me.qlReqNum.Location = New System.Drawing.Point(290, 62)
        Me.qlReqNum.Name = "qlReqNum"
        Me.qlReqNum.Size = New System.Drawing.Size(10, 13)
        Me.qlReqNum.AutoSize = True
        '
        'TeltanorLabel20
        '
        Me.TeltanorLabel20.Text = "Vendor:"
        Me.TeltanorLabel20.Location = New System.Drawing.Point(12, 82)
        Me.TeltanorLabel20.Name = "TeltanorLabel20"
        Me.TeltanorLabel20.Size = New System.Drawing.Size(44, 13)
        Me.TeltanorLabel20.AutoSize = True
        '
        'qlVendorID
        '
        Me.qlVendorID.Text = ""
        Me.qlVendorID.Location = New System.Drawing.Point(130, 82)
        Me.qlVendorID.Name = "qlVendorID"
        Me.qlVendorID.Size = New System.Drawing.Size(10, 13)
        Me.qlVendorID.AutoSize = True
        '
        'qlVendorDeleted
        '
        Me.qlVendorDeleted.Text = "**Deleted**"
        Me.qlVendorDeleted.Location = New System.Drawing.Point(220, 82)
        Me.qlVendorDeleted.Name = "qlVendorDeleted"
        Me.qlVendorDeleted.Size = New System.Drawing.Size(60, 13)
        Me.qlVendorDeleted.AutoSize = True
        Me.qlVendorDeleted.ForeColor = System.Drawing.Color.Red
        Me.qlVendorDeleted.Visible = False
        '
        'lblWithhold
        '
        Me.lblWithhold.Text = ""
        Me.lblWithhold.Location = New System.Drawing.Point(290, 82)
        Me.lblWithhold.Name = "lblWithhold"
        Me.lblWithhold.Size = New System.Drawing.Size(10, 13)
        Me.lblWithhold.AutoSize = True
        '
        'TeltanorLabel14
        '
        Me.TeltanorLabel14.Text = "Account Line:"
        Me.TeltanorLabel14.Location = New System.Drawing.Point(12, 102)
        Me.TeltanorLabel14.Name = "TeltanorLabel14"
        Me.TeltanorLabel14.Size = New System.Drawing.Size(72, 13)
        Me.TeltanorLabel14.AutoSize = True
        '
        'qlLineNum
        '
        Me.qlLineNum.Text = ""
        Me.qlLineNum.Location = New System.Drawing.Point(130, 102)
        Me.qlLineNum.Name = "qlLineNum"
        Me.qlLineNum.Size = New System.Drawing.Size(10, 13)
        Me.qlLineNum.AutoSize = True
        '
        'TeltanorLabel13
        '
        Me.TeltanorLabel13.Text = "Account:"
        Me.TeltanorLabel13.Location = New System.Drawing.Point(12, 122)
        Me.TeltanorLabel13.Name = "TeltanorLabel13"
        Me.TeltanorLabel13.Size = New System.Drawing.Size(50, 13)
        Me.TeltanorLabel13.AutoSize = True
        '
        'qlAccountClass
        '
        Me.qlAccountClass.Text = ""
        Me.qlAccountClass.Location = New System.Drawing.Point(130, 122)
        Me.qlAccountClass.Name = "qlAccountClass"
        Me.qlAccountClass.Size = New System.Drawing.Size(10, 13)
        Me.qlAccountClass.AutoSize = True
        '
        'qlAccountClosed
        '
        Me.qlAccountClosed.Text = "Account closed"
        Me.qlAccountClosed.Location = New System.Drawing.Point(330, 122)
        Me.qlAccountClosed.Name = "qlAccountClosed"
        Me.qlAccountClosed.Size = New System.Drawing.Size(80, 13)
        Me.qlAccountClosed.AutoSize = True
        Me.qlAccountClosed.ForeColor = System.Drawing.Color.Red
        Me.qlAccountClosed.Visible = False
        '
        'qlBudgetBalance
        '
        Me.qlBudgetBalance.Text = ""
        Me.qlBudgetBalance.Location = New System.Drawing.Point(330, 145)
        Me.qlBudgetBalance.Name = "qlBudgetBalance"
        Me.qlBudgetBalance.Size = New System.Drawing.Size(10, 13)
        Me.qlBudgetBalance.AutoSize = True
        Me.qlBudgetBalance.Visible = False
        '
        'TeltanorLabel10
        '
        Me.TeltanorLabel10.Text = "Account Balance:"
        Me.TeltanorLabel10.Location = New System.Drawing.Point(12, 145)
        Me.TeltanorLabel10.Name = "TeltanorLabel10"
        Me.TeltanorLabel10.Size = New System.Drawing.Size(92, 13)
        Me.TeltanorLabel10.AutoSize = True
        '
        'qtbAcctBal
        '
        Me.qtbAcctBal.Location = New System.Drawing.Point(130, 142)
        Me.qtbAcctBal.Name = "qtbAcctBal"
        Me.qtbAcctBal.Size = New System.Drawing.Size(90, 20)
        Me.qtbAcctBal.TabIndex = 0
        Me.qtbAcctBal.ReadOnly = True
        Me.qtbAcctBal.TabStop = False
        Me.qtbAcctBal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TeltanorLabel1
        '
        Me.TeltanorLabel1.Text = "Status:"
        Me.TeltanorLabel1.Location = New System.Drawing.Point(12, 171)
        Me.TeltanorLabel1.Name = "TeltanorLabel1"
        Me.TeltanorLabel1.Size = New System.Drawing.Size(40, 13)
        Me.TeltanorLabel1.AutoSize = True
        '
        'qcbStatus
        '
        Me.qcbStatus.Location = New System.Drawing.Point(130, 168)
        Me.qcbStatus.Name = "qcbStatus"
        Me.qcbStatus.Size = New System.Drawing.Size(182, 21)
        Me.qcbStatus.TabIndex = 1
        Me.qcbStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'TeltanorLabel3
        '
        Me.TeltanorLabel3.Text = "Invoice date:"
        Me.TeltanorLabel3.Location = New System.Drawing.Point(12, 197)
        Me.TeltanorLabel3.Name = "TeltanorLabel3"
        Me.TeltanorLabel3.Size = New System.Drawing.Size(69, 13)
        Me.TeltanorLabel3.AutoSize = True
        '
        'qdpInvoiceDate
        '
        Me.qdpInvoiceDate.Location = New System.Drawing.Point(130, 194)
        Me.qdpInvoiceDate.Name = "qdpInvoiceDate"
        Me.qdpInvoiceDate.Size = New System.Drawing.Size(100, 20)
        Me.qdpInvoiceDate.TabIndex = 2
        Me.qdpInvoiceDate.Format = System.Windows.Forms.DateTimePickerFormat.Short
        '
        'TeltanorLabel4
        '
        Me.TeltanorLabel4.Text = "Invoice Description:"
        Me.TeltanorLabel4.Location = New System.Drawing.Point(12, 223)
        Me.TeltanorLabel4.Name = "TeltanorLabel4"
        Me.TeltanorLabel4.Size = New System.Drawing.Size(101, 13)
        Me.TeltanorLabel4.AutoSize = True
        '
        'qtbDescription
        '
        Me.qtbDescription.Location = New System.Drawing.Point(130, 220)
        Me.qtbDescription.Name = "qtbDescription"
        Me.qtbDescription.Size = New System.Drawing.Size(300, 20)
        Me.qtbDescription.TabIndex = 3
        Me.qtbDescription.MaxLength = 30
        '
        'TeltanorLabel2
        '
        Me.TeltanorLabel2.Text = "Batch number:"
        Me.TeltanorLabel2.Location = New System.Drawing.Point(12, 249)
        Me.TeltanorLabel2.Name = "TeltanorLabel2"
        Me.TeltanorLabel2.Size = New System.Drawing.Size(76, 13)
        Me.TeltanorLabel2.AutoSize = True
        '
        'qcbBatchRefresh
        '
        Me.qcbBatchRefresh.Location = New System.Drawing.Point(130, 245)
        Me.qcbBatchRefresh.Name = "qcbBatchRefresh"
        Me.qcbBatchRefresh.Size = New System.Drawing.Size(27, 24)
        Me.qcbBatchRefresh.TabIndex = 4
        '
        'qcbBatchNumber
        '
        Me.qcbBatchNumber.Location = New System.Drawing.Point(162, 246)
        Me.qcbBatchNumber.Name = "qcbBatchNumber"
        Me.qcbBatchNumber.Size = New System.Drawing.Size(200, 21)
        Me.qcbBatchNumber.TabIndex = 5
        Me.qcbBatchNumber.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'UcBatchInfoLabel1
        '
        Me.UcBatchInfoLabel1.Location = New System.Drawing.Point(368, 249)
        Me.UcBatchInfoLabel1.Name = "UcBatchInfoLabel1"
        Me.UcBatchInfoLabel1.Size = New System.Drawing.Size(16, 16)
        Me.UcBatchInfoLabel1.TabIndex = 6
        '
        'lblBatchEnvironment
        '
        Me.lblBatchEnvironment.Text = ""
        Me.lblBatchEnvironment.Location = New System.Drawing.Point(390, 249)
        Me.lblBatchEnvironment.Name = "lblBatchEnvironment"
        Me.lblBatchEnvironment.Size = New System.Drawing.Size(120, 13)
        Me.lblBatchEnvironment.AutoSize = True
        '
        'TeltanorLabel12
        '
        Me.TeltanorLabel12.Text = "Payment Due:"
        Me.TeltanorLabel12.Location = New System.Drawing.Point(12, 275)
        Me.TeltanorLabel12.Name = "TeltanorLabel12"
        Me.TeltanorLabel12.Size = New System.Drawing.Size(74, 13)
        Me.TeltanorLabel12.AutoSize = True
        '
        'qdpPaymentDue
        '
        Me.qdpPaymentDue.Location = New System.Drawing.Point(130, 272)
        Me.qdpPaymentDue.Name = "qdpPaymentDue"
        Me.qdpPaymentDue.Size = New System.Drawing.Size(100, 20)
        Me.qdpPaymentDue.TabIndex = 7
        Me.qdpPaymentDue.Format = System.Windows.Forms.DateTimePickerFormat.Short
        '
        'TeltanorLabel8
        '
        Me.TeltanorLabel8.Text = "Liquidate:"
        Me.TeltanorLabel8.Location = New System.Drawing.Point(12, 301)
        Me.TeltanorLabel8.Name = "TeltanorLabel8"
        Me.TeltanorLabel8.Size = New System.Drawing.Size(53, 13)
        Me.TeltanorLabel8.AutoSize = True
        '
        'qtbLiquidate
        '
        Me.qtbLiquidate.Location = New System.Drawing.Point(130, 298)
        Me.qtbLiquidate.Name = "qtbLiquidate"
        Me.qtbLiquidate.Size = New System.Drawing.Size(90, 20)
        Me.qtbLiquidate.TabIndex = 8
        Me.qtbLiquidate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TeltanorLabel19
        '
        Me.TeltanorLabel19.Text = "Max Liquidate:"
        Me.TeltanorLabel19.Location = New System.Drawing.Point(300, 301)
        Me.TeltanorLabel19.Name = "TeltanorLabel19"
        Me.TeltanorLabel19.Size = New System.Drawing.Size(78, 13)
        Me.TeltanorLabel19.AutoSize = True
        '
        'qlMaxLiq
        '
        Me.qlMaxLiq.Text = ""
        Me.qlMaxLiq.Location = New System.Drawing.Point(385, 301)
        Me.qlMaxLiq.Name = "qlMaxLiq"
        Me.qlMaxLiq.Size = New System.Drawing.Size(10, 13)
        Me.qlMaxLiq.AutoSize = True
        '
        'TeltanorLabel5
        '
        Me.TeltanorLabel5.Text = "Payment:"
        Me.TeltanorLabel5.Location = New System.Drawing.Point(12, 327)
        Me.TeltanorLabel5.Name = "TeltanorLabel5"
        Me.TeltanorLabel5.Size = New System.Drawing.Size(51, 13)
        Me.TeltanorLabel5.AutoSize = True
        '
        'qtbPayment
        '
        Me.qtbPayment.Location = New System.Drawing.Point(130, 324)
        Me.qtbPayment.Name = "qtbPayment"
        Me.qtbPayment.Size = New System.Drawing.Size(90, 20)
        Me.qtbPayment.TabIndex = 9
        Me.qtbPayment.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'picBlue
        '
        Me.picBlue.Location = New System.Drawing.Point(224, 322)
        Me.picBlue.Name = "picBlue"
        Me.picBlue.Size = New System.Drawing.Size(24, 24)
        Me.picBlue.TabStop = False
        Me.picBlue.Visible = False
        '
        'picGreen
        '
        Me.picGreen.Location = New System.Drawing.Point(224, 296)
        Me.picGreen.Name = "picGreen"
        Me.picGreen.Size = New System.Drawing.Size(24, 24)
        Me.picGreen.TabStop = False
        Me.picGreen.Visible = False
        '
        'qlPicBackground
        '
        Me.qlPicBackground.Text = ""
        Me.qlPicBackground.Location = New System.Drawing.Point(222, 294)
        Me.qlPicBackground.Name = "qlPicBackground"
        Me.qlPicBackground.Size = New System.Drawing.Size(70, 13)
        Me.qlPicBackground.AutoSize = True
        Me.qlPicBackground.AutoSize = False
        Me.qlPicBackground.BackColor = System.Drawing.Color.PaleGreen
        Me.qlPicBackground.Size = New System.Drawing.Size(70, 54)
        Me.qlPicBackground.Visible = False
        '
        'qlFieldsReversed
        '
        Me.qlFieldsReversed.Text = "Liquidate and Payment have changed places"
        Me.qlFieldsReversed.Location = New System.Drawing.Point(300, 322)
        Me.qlFieldsReversed.Name = "qlFieldsReversed"
        Me.qlFieldsReversed.Size = New System.Drawing.Size(230, 13)
        Me.qlFieldsReversed.AutoSize = True
        Me.qlFieldsReversed.BackColor = System.Drawing.Color.PaleGreen
        Me.qlFieldsReversed.Visible = False
        '
        'LinkLabel1
        '
        Me.LinkLabel1.Text = "Don't show this again"
        Me.LinkLabel1.Location = New System.Drawing.Point(300, 338)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(120, 13)
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.BackColor = System.Drawing.Color.PaleGreen
        Me.LinkLabel1.Visible = False
        '
        'TeltanorLabel6
        '
        Me.TeltanorLabel6.Text = "Use Tax:"
        Me.TeltanorLabel6.Location = New System.Drawing.Point(12, 356)
        Me.TeltanorLabel6.Name = "TeltanorLabel6"
        Me.TeltanorLabel6.Size = New System.Drawing.Size(50, 13)
        Me.TeltanorLabel6.AutoSize = True
        '
        'qcbUseTax
        '
        Me.qcbUseTax.Location = New System.Drawing.Point(130, 353)
        Me.qcbUseTax.Name = "qcbUseTax"
        Me.qcbUseTax.Size = New System.Drawing.Size(90, 21)
        Me.qcbUseTax.TabIndex = 10
        Me.qcbUseTax.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'TeltanorLabel15
        '
        Me.TeltanorLabel15.Text = "Use Tax Amount:"
        Me.TeltanorLabel15.Location = New System.Drawing.Point(235, 356)
        Me.TeltanorLabel15.Name = "TeltanorLabel15"
        Me.TeltanorLabel15.Size = New System.Drawing.Size(88, 13)
        Me.TeltanorLabel15.AutoSize = True
        '
        'qlUseTaxAmount
        '
        Me.qlUseTaxAmount.Text = ""
        Me.qlUseTaxAmount.Location = New System.Drawing.Point(330, 356)
        Me.qlUseTaxAmount.Name = "qlUseTaxAmount"
        Me.qlUseTaxAmount.Size = New System.Drawing.Size(10, 13)
        Me.qlUseTaxAmount.AutoSize = True
        '
        'TeltanorLabel7
        '
        Me.TeltanorLabel7.Text = "1099:"
        Me.TeltanorLabel7.Location = New System.Drawing.Point(12, 383)
        Me.TeltanorLabel7.Name = "TeltanorLabel7"
        Me.TeltanorLabel7.Size = New System.Drawing.Size(34, 13)
        Me.TeltanorLabel7.AutoSize = True
        '
        'qcb1099
        '
        Me.qcb1099.Location = New System.Drawing.Point(130, 380)
        Me.qcb1099.Name = "qcb1099"
        Me.qcb1099.Size = New System.Drawing.Size(90, 21)
        Me.qcb1099.TabIndex = 11
        Me.qcb1099.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'qchkSeparateCheck
        '
        Me.qchkSeparateCheck.Text = "Separate Check"
        Me.qchkSeparateCheck.Location = New System.Drawing.Point(240, 382)
        Me.qchkSeparateCheck.Name = "qchkSeparateCheck"
        Me.qchkSeparateCheck.Size = New System.Drawing.Size(105, 17)
        Me.qchkSeparateCheck.TabIndex = 12
        Me.qchkSeparateCheck.AutoSize = True
        '
        'qcbDiscountFlag
        '
        Me.qcbDiscountFlag.Text = "Discount:"
        Me.qcbDiscountFlag.Location = New System.Drawing.Point(12, 409)
        Me.qcbDiscountFlag.Name = "qcbDiscountFlag"
        Me.qcbDiscountFlag.Size = New System.Drawing.Size(75, 17)
        Me.qcbDiscountFlag.TabIndex = 13
        Me.qcbDiscountFlag.AutoSize = True
        '
        'qtbDiscount
        '
        Me.qtbDiscount.Location = New System.Drawing.Point(130, 407)
        Me.qtbDiscount.Name = "qtbDiscount"
        Me.qtbDiscount.Size = New System.Drawing.Size(50, 20)
        Me.qtbDiscount.TabIndex = 14
        Me.qtbDiscount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.Text = "%"
        Me.Label4.Location = New System.Drawing.Point(183, 410)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(15, 13)
        Me.Label4.AutoSize = True
        '
        'qlDiscountAmount
        '
        Me.qlDiscountAmount.Text = ""
        Me.qlDiscountAmount.Location = New System.Drawing.Point(210, 410)
        Me.qlDiscountAmount.Name = "qlDiscountAmount"
        Me.qlDiscountAmount.Size = New System.Drawing.Size(10, 13)
        Me.qlDiscountAmount.AutoSize = True
        '
        'TeltanorLabel17
        '
        Me.TeltanorLabel17.Text = "Net Amount:"
        Me.TeltanorLabel17.Location = New System.Drawing.Point(300, 410)
        Me.TeltanorLabel17.Name = "TeltanorLabel17"
        Me.TeltanorLabel17.Size = New System.Drawing.Size(65, 13)
        Me.TeltanorLabel17.AutoSize = True
        '
        'qlNetAmount
        '
        Me.qlNetAmount.Text = ""
        Me.qlNetAmount.Location = New System.Drawing.Point(385, 410)
        Me.qlNetAmount.Name = "qlNetAmount"
        Me.qlNetAmount.Size = New System.Drawing.Size(10, 13)
        Me.qlNetAmount.AutoSize = True
        '
        'TeltanorLabel9
        '
        Me.TeltanorLabel9.Text = "Address No:"
        Me.TeltanorLabel9.Location = New System.Drawing.Point(12, 437)
        Me.TeltanorLabel9.Name = "TeltanorLabel9"
        Me.TeltanorLabel9.Size = New System.Drawing.Size(65, 13)
        Me.TeltanorLabel9.AutoSize = True
        '
        'qcbVendorAddress
        '
        Me.qcbVendorAddress.Location = New System.Drawing.Point(130, 434)
        Me.qcbVendorAddress.Name = "qcbVendorAddress"
        Me.qcbVendorAddress.Size = New System.Drawing.Size(60, 21)
        Me.qcbVendorAddress.TabIndex = 15
        Me.qcbVendorAddress.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'btnVALookup
        '
        Me.btnVALookup.Text = "..."
        Me.btnVALookup.Location = New System.Drawing.Point(194, 433)
        Me.btnVALookup.Name = "btnVALookup"
        Me.btnVALookup.Size = New System.Drawing.Size(25, 23)
        Me.btnVALookup.TabIndex = 16
        '
        'qlAddressCount
        '
        Me.qlAddressCount.Text = ""
        Me.qlAddressCount.Location = New System.Drawing.Point(224, 437)
        Me.qlAddressCount.Name = "qlAddressCount"
        Me.qlAddressCount.Size = New System.Drawing.Size(10, 13)
        Me.qlAddressCount.AutoSize = True
        '
        'qlRemit
        '
        Me.qlRemit.Text = "Remit To:"
        Me.qlRemit.Location = New System.Drawing.Point(12, 463)
        Me.qlRemit.Name = "qlRemit"
        Me.qlRemit.Size = New System.Drawing.Size(52, 13)
        Me.qlRemit.AutoSize = True
        '
        'qtbRemitName
        '
        Me.qtbRemitName.Location = New System.Drawing.Point(130, 460)
        Me.qtbRemitName.Name = "qtbRemitName"
        Me.qtbRemitName.Size = New System.Drawing.Size(300, 77)
        Me.qtbRemitName.TabIndex = 16
        Me.qtbRemitName.Multiline = True
        Me.qtbRemitName.ReadOnly = True
        Me.qtbRemitName.TabStop = False
        '
        'qlOriginalDetails
        '
        Me.qlOriginalDetails.Text = ""
        Me.qlOriginalDetails.Location = New System.Drawing.Point(12, 545)
        Me.qlOriginalDetails.Name = "qlOriginalDetails"
        Me.qlOriginalDetails.Size = New System.Drawing.Size(10, 13)
        Me.qlOriginalDetails.AutoSize = True
        '
        'tsPOPayments
        '
        Me.tsPOPayments.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbSaveandReturn, Me.tsbSaveandStay, Me.tsbSaveAllAndReturn, Me.tsbSaveAndNext, Me.tsbSamePOLineAfterSave, Me.tsbExit, Me.ToolStripSeparator3, Me.tsbPrintScreen, Me.tsbNotes, Me.ToolStripSeparator7, Me.tslNextPO, Me.tstNextPO, Me.tstNextPOLine, Me.tsbNextPOGet, Me.tsbNextPOQuickView, Me.tsbPOQuickViewCurrent})
        Me.tsPOPayments.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.tsPOPayments.Location = New System.Drawing.Point(0, 24)
        Me.tsPOPayments.Name = "tsPOPayments"
        Me.tsPOPayments.Size = New System.Drawing.Size(560, 31)
        Me.tsPOPayments.TabIndex = 20
        Me.tsPOPayments.Text = "ToolStrip1"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.OptionsToolStripMenuItem, Me.mnuDeveloper, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(560, 24)
        Me.MenuStrip1.TabIndex = 21
        Me.MenuStrip1.Text = "MenuStrip1"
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
        'tsbSaveAllAndReturn
        '
        Me.tsbSaveAllAndReturn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSaveAllAndReturn.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSaveAllAndReturn.Name = "tsbSaveAllAndReturn"
        Me.tsbSaveAllAndReturn.Text = "Save All and Return"
        Me.tsbSaveAllAndReturn.ToolTipText = "Save All and Return"
        '
        'tsbSaveAndNext
        '
        Me.tsbSaveAndNext.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSaveAndNext.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSaveAndNext.Name = "tsbSaveAndNext"
        Me.tsbSaveAndNext.Text = "Save and Next"
        Me.tsbSaveAndNext.ToolTipText = "Save and Next"
        '
        'tsbSamePOLineAfterSave
        '
        Me.tsbSamePOLineAfterSave.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSamePOLineAfterSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSamePOLineAfterSave.Name = "tsbSamePOLineAfterSave"
        Me.tsbSamePOLineAfterSave.Text = "Same PO line after save"
        Me.tsbSamePOLineAfterSave.ToolTipText = "Same PO line after save"
        '
        'tsbExit
        '
        Me.tsbExit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbExit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbExit.Name = "tsbExit"
        Me.tsbExit.Text = "Exit"
        Me.tsbExit.ToolTipText = "Exit"
        '
        'tsbPrintScreen
        '
        Me.tsbPrintScreen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPrintScreen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPrintScreen.Name = "tsbPrintScreen"
        Me.tsbPrintScreen.Text = "Print Screen"
        Me.tsbPrintScreen.ToolTipText = "Print Screen"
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
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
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
        Me.OptionsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SaveAndReturnMenuItem, Me.SaveAndStayMenuItem, Me.SaveAllAndReturnMenuItem, Me.tsmSaveAndNext, Me.tsmSamePOLineAfterSave, Me.ToolStripSeparator1, Me.PrintScreenMenuItem, Me.tsmNotes, Me.tsmInheritAddressFromPO, Me.ToolStripSeparator2, Me.tsmNextPOGet, Me.tsmNextPOQuickView, Me.tsmPOQuickViewCurrent})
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
        'SaveAllAndReturnMenuItem
        '
        Me.SaveAllAndReturnMenuItem.Name = "SaveAllAndReturnMenuItem"
        Me.SaveAllAndReturnMenuItem.Text = "Save &All and Return"
        '
        'tsmSaveAndNext
        '
        Me.tsmSaveAndNext.Name = "tsmSaveAndNext"
        Me.tsmSaveAndNext.Text = "Save and &Next"
        '
        'tsmSamePOLineAfterSave
        '
        Me.tsmSamePOLineAfterSave.Name = "tsmSamePOLineAfterSave"
        Me.tsmSamePOLineAfterSave.Text = "Same PO line after save"
        '
        'PrintScreenMenuItem
        '
        Me.PrintScreenMenuItem.Name = "PrintScreenMenuItem"
        Me.PrintScreenMenuItem.Text = "&Print Screen"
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
        'tsmPOQuickViewCurrent
        '
        Me.tsmPOQuickViewCurrent.Name = "tsmPOQuickViewCurrent"
        Me.tsmPOQuickViewCurrent.Text = "Quick View Current PO"
        '
        'tsmInheritAddressFromPO
        '
        Me.tsmInheritAddressFromPO.Name = "tsmInheritAddressFromPO"
        Me.tsmInheritAddressFromPO.Text = "Inherit address from PO"
        Me.tsmInheritAddressFromPO.CheckOnClick = True
        '
        'mnuDeveloper
        '
        Me.mnuDeveloper.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmDEVAddP})
        Me.mnuDeveloper.Name = "mnuDeveloper"
        Me.mnuDeveloper.Text = "Developer"
        Me.mnuDeveloper.Visible = False
        '
        'tsmDEVAddP
        '
        Me.tsmDEVAddP.Name = "tsmDEVAddP"
        Me.tsmDEVAddP.Text = "Add P payment"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Text = "&Help"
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
        'Timer1
        '
        Me.Timer1.Interval = 100
        '
        'tmrFlashNote
        '
        Me.tmrFlashNote.Interval = 500
        '
        'tmrMove
        '
        Me.tmrMove.Interval = 30
        '
        'ToolTip1
        '
        '
        'frmChangePOPaymentX
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(560, 600)
        Me.Controls.Add(Me.TeltanorLabel16)
        Me.Controls.Add(Me.qlPONumber)
        Me.Controls.Add(Me.qlReqNumLabel)
        Me.Controls.Add(Me.qlReqNum)
        Me.Controls.Add(Me.TeltanorLabel20)
        Me.Controls.Add(Me.qlVendorID)
        Me.Controls.Add(Me.qlVendorDeleted)
        Me.Controls.Add(Me.lblWithhold)
        Me.Controls.Add(Me.TeltanorLabel14)
        Me.Controls.Add(Me.qlLineNum)
        Me.Controls.Add(Me.TeltanorLabel13)
        Me.Controls.Add(Me.qlAccountClass)
        Me.Controls.Add(Me.qlAccountClosed)
        Me.Controls.Add(Me.qlBudgetBalance)
        Me.Controls.Add(Me.TeltanorLabel10)
        Me.Controls.Add(Me.qtbAcctBal)
        Me.Controls.Add(Me.TeltanorLabel1)
        Me.Controls.Add(Me.qcbStatus)
        Me.Controls.Add(Me.TeltanorLabel3)
        Me.Controls.Add(Me.qdpInvoiceDate)
        Me.Controls.Add(Me.TeltanorLabel4)
        Me.Controls.Add(Me.qtbDescription)
        Me.Controls.Add(Me.TeltanorLabel2)
        Me.Controls.Add(Me.qcbBatchRefresh)
        Me.Controls.Add(Me.qcbBatchNumber)
        Me.Controls.Add(Me.UcBatchInfoLabel1)
        Me.Controls.Add(Me.lblBatchEnvironment)
        Me.Controls.Add(Me.TeltanorLabel12)
        Me.Controls.Add(Me.qdpPaymentDue)
        Me.Controls.Add(Me.TeltanorLabel8)
        Me.Controls.Add(Me.qtbLiquidate)
        Me.Controls.Add(Me.TeltanorLabel19)
        Me.Controls.Add(Me.qlMaxLiq)
        Me.Controls.Add(Me.TeltanorLabel5)
        Me.Controls.Add(Me.qtbPayment)
        Me.Controls.Add(Me.picBlue)
        Me.Controls.Add(Me.picGreen)
        Me.Controls.Add(Me.qlPicBackground)
        Me.Controls.Add(Me.qlFieldsReversed)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.TeltanorLabel6)
        Me.Controls.Add(Me.qcbUseTax)
        Me.Controls.Add(Me.TeltanorLabel15)
        Me.Controls.Add(Me.qlUseTaxAmount)
        Me.Controls.Add(Me.TeltanorLabel7)
        Me.Controls.Add(Me.qcb1099)
        Me.Controls.Add(Me.qchkSeparateCheck)
        Me.Controls.Add(Me.qcbDiscountFlag)
        Me.Controls.Add(Me.qtbDiscount)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.qlDiscountAmount)
        Me.Controls.Add(Me.TeltanorLabel17)
        Me.Controls.Add(Me.qlNetAmount)
        Me.Controls.Add(Me.TeltanorLabel9)
        Me.Controls.Add(Me.qcbVendorAddress)
        Me.Controls.Add(Me.btnVALookup)
        Me.Controls.Add(Me.qlAddressCount)
        Me.Controls.Add(Me.qlRemit)
        Me.Controls.Add(Me.qtbRemitName)
        Me.Controls.Add(Me.qlOriginalDetails)
        Me.Controls.Add(Me.tsPOPayments)
        Me.Controls.Add(Me.MenuStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Name = "frmChangePOPaymentX"
        Me.Text = "Change PO Payment"
        Me.ContextMenuStrip_MessagePanel.ResumeLayout(False)
        Me.ContextMenuStrip_MessagePanel.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.tsPOPayments.ResumeLayout(False)
        Me.tsPOPayments.PerformLayout()
        CType(Me.picBlue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picGreen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub


    Friend WithEvents qtbRemitName As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel9 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents tsPOPayments As System.Windows.Forms.ToolStrip
    Friend WithEvents qtbDescription As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel3 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel6 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel4 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qtbPayment As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel10 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qcbVendorAddress As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents qdpInvoiceDate As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
    Friend WithEvents TeltanorLabel7 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qtbAcctBal As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents qcb1099 As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents qcbBatchNumber As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents TeltanorLabel8 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel5 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qcbStatus As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents qtbLiquidate As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel1 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qcbUseTax As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents TeltanorLabel2 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qcbBatchRefresh As TELTANORSystem.GUI.Controls.TELTANORCommandButton
    Friend WithEvents qcbDiscountFlag As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents tsbSaveandStay As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbSaveandReturn As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbPrintScreen As System.Windows.Forms.ToolStripButton
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveAndReturnMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveAndStayMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PrintScreenMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblBatchEnvironment As System.Windows.Forms.Label
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents qtbDiscount As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents qlRemit As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents OverridePWMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TeltanorLabel12 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qdpPaymentDue As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
    Friend WithEvents TeltanorLabel13 As TELTANORSystem.GUI.Controls.TELTANORLabel
End Class
