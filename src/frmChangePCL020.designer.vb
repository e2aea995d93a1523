Partial Class frmChangePCL020
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmChangePCL020))
        Me.qtbAcctBal = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.lblBatchEnvironment = New System.Windows.Forms.Label()
        Me.qcbDiscountFlag = New TELTANORSystem.GUI.Controls.TELTANORCheckBox()
        Me.qtbDescription = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel3 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel4 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qtbPayment = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel6 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qdpInvoiceDate = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2()
        Me.TeltanorLabel10 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.tsCLPayments = New System.Windows.Forms.ToolStrip()
        Me.tsbSaveandReturn = New System.Windows.Forms.ToolStripButton()
        Me.tsbSaveAllAndReturn = New System.Windows.Forms.ToolStripButton()
        Me.tsbSaveandStay = New System.Windows.Forms.ToolStripButton()
        Me.tsbExit = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tslNextCL = New System.Windows.Forms.ToolStripLabel()
        Me.tstNextCL = New System.Windows.Forms.ToolStripTextBox()
        Me.tsbNextCLGet = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbPrintScreen = New System.Windows.Forms.ToolStripButton()
        Me.TeltanorLabel7 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qcbBatchNumber = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.qcb1099 = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.TeltanorLabel8 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel5 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qcbStatus = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.qtbLiquidate = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel1 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel2 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qcbBatchRefresh = New TELTANORSystem.GUI.Controls.TELTANORCommandButton()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveAndReturnMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveAllAndReturnMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveAndStayMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmNextCLGet = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.PrintScreenMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmInheritAddressFromSetup = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.qcbUseTax = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.qtbDiscount = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.txtRecon = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel12 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel9 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qdpPaymentDue = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2()
        Me.lblWithhold = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel13 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel16 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlPayableNumber = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlVendorID = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel20 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlAccountClass = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlPONumber = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlPONumLabel = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlVendorDeleted = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlAccountClosed = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.tmrEnableSave = New System.Windows.Forms.Timer(Me.components)
        Me.tmrFlashNote = New System.Windows.Forms.Timer(Me.components)
        Me.qlFieldsReversed = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.picBlue = New System.Windows.Forms.PictureBox()
        Me.picGreen = New System.Windows.Forms.PictureBox()
        Me.tmrMove = New System.Windows.Forms.Timer(Me.components)
        Me.qlPicBackground = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlOriginalDetails = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlUseTaxAmount = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel17 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel11 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlNetAmount = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlDiscountAmount = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlMaxLiq = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel21 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.ContextMenuStrip_MessagePanel = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmsMessagePanel_Copy = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsMessagePanel_Clear = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.qlBudgetBalance = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel14 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlLineNum = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.UcBatchInfoLabel1 = New ucBatchInfoLabel()
        Me.UcVendorDisplay1 = New ucVendorDisplay()
        Me.qlAddressCount = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.tsCLPayments.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        CType(Me.picBlue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picGreen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip_MessagePanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'qtbAcctBal
        '
        Me.qtbAcctBal.AcceptsTab = True
        Me.qtbAcctBal.AllowNegativeNumbers = False
        Me.qtbAcctBal.AssociateLabel = Nothing
        Me.qtbAcctBal.AssociateLabelAutoSize = False
        Me.qtbAcctBal.AssociateLabelHighlightOnFocus = False
        Me.qtbAcctBal.AssociateLabelPadding = 0
        Me.qtbAcctBal.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.qtbAcctBal.AssociateLabelText = Nothing
        Me.qtbAcctBal.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbAcctBal.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbAcctBal.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbAcctBal.ChangeBackColorOnFocus = True
        Me.qtbAcctBal.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.General
        Me.qtbAcctBal.Editable = False
        Me.qtbAcctBal.EnforceLowerCase = False
        Me.qtbAcctBal.EnforceNormalCase = False
        Me.qtbAcctBal.EnforceUpperCase = False
        Me.qtbAcctBal.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.qtbAcctBal.HasAssociateLabel = False
        Me.qtbAcctBal.Location = New System.Drawing.Point(117, 140)
        Me.qtbAcctBal.MaxLength = 4
        Me.qtbAcctBal.MoneyPrecision = 2
        Me.qtbAcctBal.Name = "qtbAcctBal"
        Me.qtbAcctBal.ReadOnly = True
        Me.qtbAcctBal.Size = New System.Drawing.Size(218, 21)
        Me.qtbAcctBal.StripTabsAndNewlinesFromClipboardText = False
        Me.qtbAcctBal.StripTabsFromClipboardText = True
        Me.qtbAcctBal.TabIndex = 15
        Me.qtbAcctBal.TabStop = False
        Me.qtbAcctBal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblBatchEnvironment
        '
        Me.lblBatchEnvironment.AutoSize = True
        Me.lblBatchEnvironment.ForeColor = System.Drawing.Color.Red
        Me.lblBatchEnvironment.Location = New System.Drawing.Point(120, 264)
        Me.lblBatchEnvironment.Name = "lblBatchEnvironment"
        Me.lblBatchEnvironment.Size = New System.Drawing.Size(131, 13)
        Me.lblBatchEnvironment.TabIndex = 23
        Me.lblBatchEnvironment.Text = "Batch environment not set"
        Me.lblBatchEnvironment.Visible = False
        '
        'qcbDiscountFlag
        '
        Me.qcbDiscountFlag.CheckAlign = System.Drawing.ContentAlignment.BottomRight
        Me.qcbDiscountFlag.Checked = True
        Me.qcbDiscountFlag.CheckState = System.Windows.Forms.CheckState.Checked
        Me.qcbDiscountFlag.Editable = True
        Me.qcbDiscountFlag.Location = New System.Drawing.Point(22, 445)
        Me.qcbDiscountFlag.Name = "qcbDiscountFlag"
        Me.qcbDiscountFlag.Size = New System.Drawing.Size(112, 17)
        Me.qcbDiscountFlag.TabIndex = 42
        Me.qcbDiscountFlag.Text = "Discount:"
        Me.qcbDiscountFlag.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.qcbDiscountFlag.UseVisualStyleBackColor = True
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
        Me.qtbDescription.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.General
        Me.qtbDescription.Editable = True
        Me.qtbDescription.EnforceLowerCase = False
        Me.qtbDescription.EnforceNormalCase = False
        Me.qtbDescription.EnforceUpperCase = False
        Me.qtbDescription.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.qtbDescription.HasAssociateLabel = False
        Me.qtbDescription.Location = New System.Drawing.Point(117, 230)
        Me.qtbDescription.MaxLength = 30
        Me.qtbDescription.MoneyPrecision = 2
        Me.qtbDescription.Name = "qtbDescription"
        Me.qtbDescription.Size = New System.Drawing.Size(218, 21)
        Me.qtbDescription.StripTabsAndNewlinesFromClipboardText = False
        Me.qtbDescription.StripTabsFromClipboardText = True
        Me.qtbDescription.TabIndex = 21
        '
        'TeltanorLabel3
        '
        Me.TeltanorLabel3.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel3.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel3.BorderWidth = 1.3!
        Me.TeltanorLabel3.Location = New System.Drawing.Point(0, 203)
        Me.TeltanorLabel3.Name = "TeltanorLabel3"
        Me.TeltanorLabel3.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel3.Size = New System.Drawing.Size(116, 13)
        Me.TeltanorLabel3.TabIndex = 18
        Me.TeltanorLabel3.Text = "Invoice date:"
        Me.TeltanorLabel3.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.TeltanorLabel3.WillDrawBorder = True
        '
        'TeltanorLabel4
        '
        Me.TeltanorLabel4.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel4.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel4.BorderWidth = 1.3!
        Me.TeltanorLabel4.Location = New System.Drawing.Point(0, 234)
        Me.TeltanorLabel4.Name = "TeltanorLabel4"
        Me.TeltanorLabel4.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel4.Size = New System.Drawing.Size(116, 13)
        Me.TeltanorLabel4.TabIndex = 20
        Me.TeltanorLabel4.Text = "Invoice Description:"
        Me.TeltanorLabel4.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.TeltanorLabel4.WillDrawBorder = True
        '
        'qtbPayment
        '
        Me.qtbPayment.AcceptsTab = True
        Me.qtbPayment.AllowNegativeNumbers = True
        Me.qtbPayment.AssociateLabel = Nothing
        Me.qtbPayment.AssociateLabelAutoSize = False
        Me.qtbPayment.AssociateLabelHighlightOnFocus = False
        Me.qtbPayment.AssociateLabelPadding = 0
        Me.qtbPayment.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.qtbPayment.AssociateLabelText = Nothing
        Me.qtbPayment.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbPayment.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbPayment.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbPayment.ChangeBackColorOnFocus = True
        Me.qtbPayment.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Money
        Me.qtbPayment.Editable = True
        Me.qtbPayment.EnforceLowerCase = False
        Me.qtbPayment.EnforceNormalCase = False
        Me.qtbPayment.EnforceUpperCase = False
        Me.qtbPayment.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.qtbPayment.HasAssociateLabel = False
        Me.qtbPayment.Location = New System.Drawing.Point(117, 320)
        Me.qtbPayment.MaxLength = 16
        Me.qtbPayment.MoneyPrecision = 2
        Me.qtbPayment.Name = "qtbPayment"
        Me.qtbPayment.Size = New System.Drawing.Size(216, 21)
        Me.qtbPayment.StripTabsAndNewlinesFromClipboardText = False
        Me.qtbPayment.StripTabsFromClipboardText = True
        Me.qtbPayment.TabIndex = 31
        Me.qtbPayment.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TeltanorLabel6
        '
        Me.TeltanorLabel6.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel6.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel6.BorderWidth = 1.3!
        Me.TeltanorLabel6.Location = New System.Drawing.Point(0, 389)
        Me.TeltanorLabel6.Name = "TeltanorLabel6"
        Me.TeltanorLabel6.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel6.Size = New System.Drawing.Size(116, 13)
        Me.TeltanorLabel6.TabIndex = 34
        Me.TeltanorLabel6.Text = "Use Tax:"
        Me.TeltanorLabel6.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.TeltanorLabel6.WillDrawBorder = True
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
        Me.qdpInvoiceDate.DateOnError = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateOnErrorSpecs.MinDate
        Me.qdpInvoiceDate.DateOnScreen = New Date(2007, 9, 19, 0, 0, 0, 0)
        Me.qdpInvoiceDate.DateTimeFormat = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateTimeFormat.Date_Time
        Me.qdpInvoiceDate.Editable = True
        Me.qdpInvoiceDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.qdpInvoiceDate.HasAssociateLabel = False
        Me.qdpInvoiceDate.Location = New System.Drawing.Point(117, 200)
        Me.qdpInvoiceDate.Name = "qdpInvoiceDate"
        Me.qdpInvoiceDate.Size = New System.Drawing.Size(89, 20)
        Me.qdpInvoiceDate.Style = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDatePickerStyle.DateOnly
        Me.qdpInvoiceDate.TabIndex = 19
        Me.qdpInvoiceDate.TabStop = False
        Me.qdpInvoiceDate.Value = New Date(2007, 9, 19, 0, 0, 0, 0)
        '
        'TeltanorLabel10
        '
        Me.TeltanorLabel10.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel10.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel10.BorderWidth = 1.3!
        Me.TeltanorLabel10.Location = New System.Drawing.Point(0, 144)
        Me.TeltanorLabel10.Name = "TeltanorLabel10"
        Me.TeltanorLabel10.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel10.Size = New System.Drawing.Size(116, 13)
        Me.TeltanorLabel10.TabIndex = 14
        Me.TeltanorLabel10.Text = "Balance:"
        Me.TeltanorLabel10.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.TeltanorLabel10.WillDrawBorder = True
        '
        'tsCLPayments
        '
        Me.tsCLPayments.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.tsCLPayments.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbSaveandReturn, Me.tsbSaveAllAndReturn, Me.tsbSaveandStay, Me.tsbExit, Me.ToolStripSeparator4, Me.tslNextCL, Me.tstNextCL, Me.tsbNextCLGet, Me.ToolStripSeparator3, Me.tsbPrintScreen})
        Me.tsCLPayments.Location = New System.Drawing.Point(0, 24)
        Me.tsCLPayments.Name = "tsCLPayments"
        Me.tsCLPayments.Size = New System.Drawing.Size(564, 31)
        Me.tsCLPayments.TabIndex = 0
        Me.tsCLPayments.Text = "ToolStrip1"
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
        Me.tsbSaveandReturn.Visible = False
        '
        'tsbSaveAllAndReturn
        '
        Me.tsbSaveAllAndReturn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSaveAllAndReturn.Image = CType(resources.GetObject("tsbSaveAllAndReturn.Image"), System.Drawing.Image)
        Me.tsbSaveAllAndReturn.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSaveAllAndReturn.Name = "tsbSaveAllAndReturn"
        Me.tsbSaveAllAndReturn.Size = New System.Drawing.Size(28, 28)
        Me.tsbSaveAllAndReturn.Text = "ToolStripButton1"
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
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 31)
        '
        'tslNextCL
        '
        Me.tslNextCL.Name = "tslNextCL"
        Me.tslNextCL.Size = New System.Drawing.Size(58, 28)
        Me.tslNextCL.Text = "&Next CL#:"
        Me.tslNextCL.ToolTipText = "Next CL# [Alt-N]"
        '
        'tstNextCL
        '
        Me.tstNextCL.AutoSize = False
        Me.tstNextCL.MaxLength = 6
        Me.tstNextCL.Name = "tstNextCL"
        Me.tstNextCL.Size = New System.Drawing.Size(75, 23)
        Me.tstNextCL.Text = "<Enter CL#>"
        '
        'tsbNextCLGet
        '
        Me.tsbNextCLGet.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbNextCLGet.Image = CType(resources.GetObject("tsbNextCLGet.Image"), System.Drawing.Image)
        Me.tsbNextCLGet.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbNextCLGet.Name = "tsbNextCLGet"
        Me.tsbNextCLGet.Size = New System.Drawing.Size(28, 28)
        Me.tsbNextCLGet.Text = "ToolStripButton1"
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
        'TeltanorLabel7
        '
        Me.TeltanorLabel7.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel7.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel7.BorderWidth = 1.3!
        Me.TeltanorLabel7.Location = New System.Drawing.Point(0, 419)
        Me.TeltanorLabel7.Name = "TeltanorLabel7"
        Me.TeltanorLabel7.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel7.Size = New System.Drawing.Size(116, 13)
        Me.TeltanorLabel7.TabIndex = 38
        Me.TeltanorLabel7.Text = "1099:"
        Me.TeltanorLabel7.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.TeltanorLabel7.WillDrawBorder = True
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
        Me.qcbBatchNumber.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.qcbBatchNumber.FormattingEnabled = True
        Me.qcbBatchNumber.GrowOnGotFocus = False
        Me.qcbBatchNumber.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.qcbBatchNumber.HasAssociateLabel = False
        Me.qcbBatchNumber.IsMasterFile = False
        Me.qcbBatchNumber.Location = New System.Drawing.Point(152, 260)
        Me.qcbBatchNumber.Name = "qcbBatchNumber"
        Me.qcbBatchNumber.Size = New System.Drawing.Size(300, 23)
        Me.qcbBatchNumber.TabIndex = 25
        '
        'qcb1099
        '
        Me.qcb1099.AssociateLabel = Nothing
        Me.qcb1099.AssociateLabelAutoSize = False
        Me.qcb1099.AssociateLabelHighlightOnFocus = False
        Me.qcb1099.AssociateLabelPadding = 0
        Me.qcb1099.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.qcb1099.AssociateLabelText = Nothing
        Me.qcb1099.BackColor = System.Drawing.Color.White
        Me.qcb1099.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.qcb1099.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.qcb1099.Editable = True
        Me.qcb1099.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.qcb1099.FormattingEnabled = True
        Me.qcb1099.GrowOnGotFocus = False
        Me.qcb1099.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.qcb1099.HasAssociateLabel = False
        Me.qcb1099.IsMasterFile = False
        Me.qcb1099.Location = New System.Drawing.Point(117, 415)
        Me.qcb1099.Name = "qcb1099"
        Me.qcb1099.Size = New System.Drawing.Size(95, 23)
        Me.qcb1099.TabIndex = 39
        '
        'TeltanorLabel8
        '
        Me.TeltanorLabel8.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel8.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel8.BorderWidth = 1.3!
        Me.TeltanorLabel8.Location = New System.Drawing.Point(0, 354)
        Me.TeltanorLabel8.Name = "TeltanorLabel8"
        Me.TeltanorLabel8.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel8.Size = New System.Drawing.Size(116, 13)
        Me.TeltanorLabel8.TabIndex = 32
        Me.TeltanorLabel8.Text = "Liquidate:"
        Me.TeltanorLabel8.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.TeltanorLabel8.WillDrawBorder = True
        '
        'TeltanorLabel5
        '
        Me.TeltanorLabel5.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel5.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel5.BorderWidth = 1.3!
        Me.TeltanorLabel5.Location = New System.Drawing.Point(0, 324)
        Me.TeltanorLabel5.Name = "TeltanorLabel5"
        Me.TeltanorLabel5.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel5.Size = New System.Drawing.Size(116, 13)
        Me.TeltanorLabel5.TabIndex = 30
        Me.TeltanorLabel5.Text = "Payment:"
        Me.TeltanorLabel5.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.TeltanorLabel5.WillDrawBorder = True
        '
        'qcbStatus
        '
        Me.qcbStatus.AssociateLabel = Nothing
        Me.qcbStatus.AssociateLabelAutoSize = False
        Me.qcbStatus.AssociateLabelHighlightOnFocus = False
        Me.qcbStatus.AssociateLabelPadding = 0
        Me.qcbStatus.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.qcbStatus.AssociateLabelText = Nothing
        Me.qcbStatus.BackColor = System.Drawing.Color.White
        Me.qcbStatus.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.qcbStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.qcbStatus.Editable = True
        Me.qcbStatus.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.qcbStatus.FormattingEnabled = True
        Me.qcbStatus.GrowOnGotFocus = False
        Me.qcbStatus.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.qcbStatus.HasAssociateLabel = False
        Me.qcbStatus.IsMasterFile = False
        Me.qcbStatus.Location = New System.Drawing.Point(117, 170)
        Me.qcbStatus.Name = "qcbStatus"
        Me.qcbStatus.Size = New System.Drawing.Size(218, 23)
        Me.qcbStatus.TabIndex = 17
        '
        'qtbLiquidate
        '
        Me.qtbLiquidate.AcceptsTab = True
        Me.qtbLiquidate.AllowNegativeNumbers = False
        Me.qtbLiquidate.AssociateLabel = Nothing
        Me.qtbLiquidate.AssociateLabelAutoSize = False
        Me.qtbLiquidate.AssociateLabelHighlightOnFocus = False
        Me.qtbLiquidate.AssociateLabelPadding = 0
        Me.qtbLiquidate.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.qtbLiquidate.AssociateLabelText = Nothing
        Me.qtbLiquidate.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbLiquidate.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbLiquidate.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbLiquidate.ChangeBackColorOnFocus = True
        Me.qtbLiquidate.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Money
        Me.qtbLiquidate.Editable = True
        Me.qtbLiquidate.EnforceLowerCase = False
        Me.qtbLiquidate.EnforceNormalCase = False
        Me.qtbLiquidate.EnforceUpperCase = False
        Me.qtbLiquidate.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.qtbLiquidate.HasAssociateLabel = False
        Me.qtbLiquidate.Location = New System.Drawing.Point(117, 350)
        Me.qtbLiquidate.MaxLength = 16
        Me.qtbLiquidate.MoneyPrecision = 2
        Me.qtbLiquidate.Name = "qtbLiquidate"
        Me.qtbLiquidate.Size = New System.Drawing.Size(216, 21)
        Me.qtbLiquidate.StripTabsAndNewlinesFromClipboardText = False
        Me.qtbLiquidate.StripTabsFromClipboardText = True
        Me.qtbLiquidate.TabIndex = 33
        Me.qtbLiquidate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TeltanorLabel1
        '
        Me.TeltanorLabel1.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel1.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel1.BorderWidth = 1.3!
        Me.TeltanorLabel1.Location = New System.Drawing.Point(0, 174)
        Me.TeltanorLabel1.Name = "TeltanorLabel1"
        Me.TeltanorLabel1.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel1.Size = New System.Drawing.Size(116, 13)
        Me.TeltanorLabel1.TabIndex = 16
        Me.TeltanorLabel1.Text = "&Payment type:"
        Me.TeltanorLabel1.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.TeltanorLabel1.WillDrawBorder = True
        '
        'TeltanorLabel2
        '
        Me.TeltanorLabel2.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel2.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel2.BorderWidth = 1.3!
        Me.TeltanorLabel2.Location = New System.Drawing.Point(0, 264)
        Me.TeltanorLabel2.Name = "TeltanorLabel2"
        Me.TeltanorLabel2.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel2.Size = New System.Drawing.Size(116, 13)
        Me.TeltanorLabel2.TabIndex = 22
        Me.TeltanorLabel2.Text = "Batch number:"
        Me.TeltanorLabel2.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.TeltanorLabel2.WillDrawBorder = True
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
        Me.qcbBatchRefresh.Location = New System.Drawing.Point(117, 260)
        Me.qcbBatchRefresh.Name = "qcbBatchRefresh"
        Me.qcbBatchRefresh.Size = New System.Drawing.Size(27, 24)
        Me.qcbBatchRefresh.TabIndex = 24
        Me.qcbBatchRefresh.TabStop = False
        Me.ToolTip1.SetToolTip(Me.qcbBatchRefresh, "Refresh Batches")
        Me.qcbBatchRefresh.UseVisualStyleBackColor = True
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.OptionsToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(564, 24)
        Me.MenuStrip1.TabIndex = 54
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
        Me.OptionsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SaveAndReturnMenuItem, Me.SaveAllAndReturnMenuItem, Me.SaveAndStayMenuItem, Me.ToolStripSeparator1, Me.tsmNextCLGet, Me.ToolStripSeparator2, Me.PrintScreenMenuItem, Me.tsmInheritAddressFromSetup})
        Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
        Me.OptionsToolStripMenuItem.Size = New System.Drawing.Size(61, 20)
        Me.OptionsToolStripMenuItem.Text = "Options"
        '
        'SaveAndReturnMenuItem
        '
        Me.SaveAndReturnMenuItem.Name = "SaveAndReturnMenuItem"
        Me.SaveAndReturnMenuItem.Size = New System.Drawing.Size(217, 22)
        Me.SaveAndReturnMenuItem.Text = "Confirm Edit and Return"
        Me.SaveAndReturnMenuItem.Visible = False
        '
        'SaveAllAndReturnMenuItem
        '
        Me.SaveAllAndReturnMenuItem.Name = "SaveAllAndReturnMenuItem"
        Me.SaveAllAndReturnMenuItem.ShortcutKeyDisplayString = "F2"
        Me.SaveAllAndReturnMenuItem.Size = New System.Drawing.Size(217, 22)
        Me.SaveAllAndReturnMenuItem.Text = "Save and Return"
        '
        'SaveAndStayMenuItem
        '
        Me.SaveAndStayMenuItem.Name = "SaveAndStayMenuItem"
        Me.SaveAndStayMenuItem.ShortcutKeyDisplayString = "F9"
        Me.SaveAndStayMenuItem.Size = New System.Drawing.Size(217, 22)
        Me.SaveAndStayMenuItem.Text = "Save and Stay"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(214, 6)
        '
        'tsmNextCLGet
        '
        Me.tsmNextCLGet.Enabled = False
        Me.tsmNextCLGet.Name = "tsmNextCLGet"
        Me.tsmNextCLGet.ShortcutKeyDisplayString = "F3"
        Me.tsmNextCLGet.ShortcutKeys = System.Windows.Forms.Keys.F3
        Me.tsmNextCLGet.Size = New System.Drawing.Size(217, 22)
        Me.tsmNextCLGet.Text = "Get Next CL"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(214, 6)
        '
        'PrintScreenMenuItem
        '
        Me.PrintScreenMenuItem.Name = "PrintScreenMenuItem"
        Me.PrintScreenMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F11
        Me.PrintScreenMenuItem.Size = New System.Drawing.Size(217, 22)
        Me.PrintScreenMenuItem.Text = "Print Screen"
        '
        'tsmInheritAddressFromSetup
        '
        Me.tsmInheritAddressFromSetup.CheckOnClick = True
        Me.tsmInheritAddressFromSetup.Name = "tsmInheritAddressFromSetup"
        Me.tsmInheritAddressFromSetup.Size = New System.Drawing.Size(217, 22)
        Me.tsmInheritAddressFromSetup.Text = "Inherit Address From Setup"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.HelpToolStripMenuItem.Text = "Help"
        Me.HelpToolStripMenuItem.Visible = False
        '
        'qcbUseTax
        '
        Me.qcbUseTax.AssociateLabel = Nothing
        Me.qcbUseTax.AssociateLabelAutoSize = False
        Me.qcbUseTax.AssociateLabelHighlightOnFocus = False
        Me.qcbUseTax.AssociateLabelPadding = 0
        Me.qcbUseTax.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.qcbUseTax.AssociateLabelText = Nothing
        Me.qcbUseTax.BackColor = System.Drawing.Color.White
        Me.qcbUseTax.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.qcbUseTax.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.qcbUseTax.Editable = True
        Me.qcbUseTax.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.qcbUseTax.FormattingEnabled = True
        Me.qcbUseTax.GrowOnGotFocus = False
        Me.qcbUseTax.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.qcbUseTax.HasAssociateLabel = False
        Me.qcbUseTax.IsMasterFile = False
        Me.qcbUseTax.Location = New System.Drawing.Point(117, 385)
        Me.qcbUseTax.Name = "qcbUseTax"
        Me.qcbUseTax.Size = New System.Drawing.Size(95, 23)
        Me.qcbUseTax.TabIndex = 35
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(213, 449)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(15, 13)
        Me.Label4.TabIndex = 44
        Me.Label4.Text = "%"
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
        Me.qtbDiscount.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Quantity
        Me.qtbDiscount.Editable = True
        Me.qtbDiscount.EnforceLowerCase = False
        Me.qtbDiscount.EnforceNormalCase = False
        Me.qtbDiscount.EnforceUpperCase = False
        Me.qtbDiscount.HasAssociateLabel = False
        Me.qtbDiscount.Location = New System.Drawing.Point(143, 445)
        Me.qtbDiscount.MaxLength = 5
        Me.qtbDiscount.MoneyPrecision = 2
        Me.qtbDiscount.Name = "qtbDiscount"
        Me.qtbDiscount.Size = New System.Drawing.Size(66, 20)
        Me.qtbDiscount.StripTabsAndNewlinesFromClipboardText = False
        Me.qtbDiscount.StripTabsFromClipboardText = True
        Me.qtbDiscount.TabIndex = 43
        Me.qtbDiscount.TabStop = False
        Me.qtbDiscount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtRecon
        '
        Me.txtRecon.AllowNegativeNumbers = False
        Me.txtRecon.AssociateLabel = Nothing
        Me.txtRecon.AssociateLabelAutoSize = False
        Me.txtRecon.AssociateLabelHighlightOnFocus = False
        Me.txtRecon.AssociateLabelPadding = 0
        Me.txtRecon.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtRecon.AssociateLabelText = Nothing
        Me.txtRecon.BackColor = System.Drawing.Color.White
        Me.txtRecon.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtRecon.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtRecon.ChangeBackColorOnFocus = True
        Me.txtRecon.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.General
        Me.txtRecon.Editable = True
        Me.txtRecon.EnforceLowerCase = False
        Me.txtRecon.EnforceNormalCase = False
        Me.txtRecon.EnforceUpperCase = False
        Me.txtRecon.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRecon.HasAssociateLabel = False
        Me.txtRecon.Location = New System.Drawing.Point(310, 415)
        Me.txtRecon.MaxLength = 8
        Me.txtRecon.MoneyPrecision = 2
        Me.txtRecon.Name = "txtRecon"
        Me.txtRecon.Size = New System.Drawing.Size(66, 21)
        Me.txtRecon.StripTabsAndNewlinesFromClipboardText = False
        Me.txtRecon.StripTabsFromClipboardText = True
        Me.txtRecon.TabIndex = 41
        '
        'TeltanorLabel12
        '
        Me.TeltanorLabel12.AutoSize = True
        Me.TeltanorLabel12.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel12.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel12.BorderWidth = 1.3!
        Me.TeltanorLabel12.Location = New System.Drawing.Point(233, 419)
        Me.TeltanorLabel12.Name = "TeltanorLabel12"
        Me.TeltanorLabel12.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel12.Size = New System.Drawing.Size(74, 13)
        Me.TeltanorLabel12.TabIndex = 40
        Me.TeltanorLabel12.Text = "Recon object:"
        Me.TeltanorLabel12.WillDrawBorder = True
        '
        'TeltanorLabel9
        '
        Me.TeltanorLabel9.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel9.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel9.BorderWidth = 1.3!
        Me.TeltanorLabel9.Location = New System.Drawing.Point(0, 294)
        Me.TeltanorLabel9.Name = "TeltanorLabel9"
        Me.TeltanorLabel9.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel9.Size = New System.Drawing.Size(116, 13)
        Me.TeltanorLabel9.TabIndex = 26
        Me.TeltanorLabel9.Text = "Payment Due:"
        Me.TeltanorLabel9.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.TeltanorLabel9.WillDrawBorder = True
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
        Me.qdpPaymentDue.DateOnError = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateOnErrorSpecs.MinDate
        Me.qdpPaymentDue.DateOnScreen = New Date(2007, 9, 19, 0, 0, 0, 0)
        Me.qdpPaymentDue.DateTimeFormat = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateTimeFormat.Date_Time
        Me.qdpPaymentDue.Editable = True
        Me.qdpPaymentDue.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.qdpPaymentDue.HasAssociateLabel = False
        Me.qdpPaymentDue.Location = New System.Drawing.Point(117, 290)
        Me.qdpPaymentDue.Name = "qdpPaymentDue"
        Me.qdpPaymentDue.Size = New System.Drawing.Size(89, 20)
        Me.qdpPaymentDue.Style = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDatePickerStyle.DateOnly
        Me.qdpPaymentDue.TabIndex = 27
        Me.qdpPaymentDue.TabStop = False
        Me.qdpPaymentDue.Value = New Date(2007, 9, 19, 0, 0, 0, 0)
        '
        'lblWithhold
        '
        Me.lblWithhold.AutoSize = True
        Me.lblWithhold.BorderColor = System.Drawing.Color.Blue
        Me.lblWithhold.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.lblWithhold.BorderWidth = 1.3!
        Me.lblWithhold.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblWithhold.ForeColor = System.Drawing.Color.Red
        Me.lblWithhold.Location = New System.Drawing.Point(345, 120)
        Me.lblWithhold.Name = "lblWithhold"
        Me.lblWithhold.OnFocusForeColor = System.Drawing.Color.Blue
        Me.lblWithhold.Size = New System.Drawing.Size(83, 13)
        Me.lblWithhold.TabIndex = 13
        Me.lblWithhold.Text = "HoldMessage"
        Me.lblWithhold.WillDrawBorder = True
        '
        'TeltanorLabel13
        '
        Me.TeltanorLabel13.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel13.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel13.BorderWidth = 1.3!
        Me.TeltanorLabel13.Location = New System.Drawing.Point(14, 80)
        Me.TeltanorLabel13.Name = "TeltanorLabel13"
        Me.TeltanorLabel13.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel13.Size = New System.Drawing.Size(101, 13)
        Me.TeltanorLabel13.TabIndex = 0
        Me.TeltanorLabel13.Text = "Payable number:"
        Me.TeltanorLabel13.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.TeltanorLabel13.WillDrawBorder = True
        '
        'TeltanorLabel16
        '
        Me.TeltanorLabel16.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel16.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel16.BorderWidth = 1.3!
        Me.TeltanorLabel16.Location = New System.Drawing.Point(16, 120)
        Me.TeltanorLabel16.Name = "TeltanorLabel16"
        Me.TeltanorLabel16.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel16.Size = New System.Drawing.Size(100, 13)
        Me.TeltanorLabel16.TabIndex = 10
        Me.TeltanorLabel16.Text = "Vendor:"
        Me.TeltanorLabel16.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.TeltanorLabel16.WillDrawBorder = True
        '
        'qlPayableNumber
        '
        Me.qlPayableNumber.AutoSize = True
        Me.qlPayableNumber.BorderColor = System.Drawing.Color.Blue
        Me.qlPayableNumber.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlPayableNumber.BorderWidth = 1.3!
        Me.qlPayableNumber.Location = New System.Drawing.Point(120, 80)
        Me.qlPayableNumber.Name = "qlPayableNumber"
        Me.qlPayableNumber.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlPayableNumber.Size = New System.Drawing.Size(86, 13)
        Me.qlPayableNumber.TabIndex = 1
        Me.qlPayableNumber.Text = "Payable number:"
        Me.qlPayableNumber.WillDrawBorder = True
        '
        'qlVendorID
        '
        Me.qlVendorID.AutoSize = True
        Me.qlVendorID.BorderColor = System.Drawing.Color.Blue
        Me.qlVendorID.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlVendorID.BorderWidth = 1.3!
        Me.qlVendorID.Location = New System.Drawing.Point(120, 120)
        Me.qlVendorID.Name = "qlVendorID"
        Me.qlVendorID.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlVendorID.Size = New System.Drawing.Size(44, 13)
        Me.qlVendorID.TabIndex = 11
        Me.qlVendorID.Text = "Vendor:"
        Me.qlVendorID.WillDrawBorder = True
        '
        'TeltanorLabel20
        '
        Me.TeltanorLabel20.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel20.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel20.BorderWidth = 1.3!
        Me.TeltanorLabel20.Location = New System.Drawing.Point(156, 100)
        Me.TeltanorLabel20.Name = "TeltanorLabel20"
        Me.TeltanorLabel20.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel20.Size = New System.Drawing.Size(60, 13)
        Me.TeltanorLabel20.TabIndex = 6
        Me.TeltanorLabel20.Text = "Account:"
        Me.TeltanorLabel20.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.TeltanorLabel20.WillDrawBorder = True
        '
        'qlAccountClass
        '
        Me.qlAccountClass.AutoSize = True
        Me.qlAccountClass.BorderColor = System.Drawing.Color.Blue
        Me.qlAccountClass.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlAccountClass.BorderWidth = 1.3!
        Me.qlAccountClass.Location = New System.Drawing.Point(221, 100)
        Me.qlAccountClass.Name = "qlAccountClass"
        Me.qlAccountClass.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlAccountClass.Size = New System.Drawing.Size(50, 13)
        Me.qlAccountClass.TabIndex = 7
        Me.qlAccountClass.Text = "Account:"
        Me.qlAccountClass.WillDrawBorder = True
        '
        'qlPONumber
        '
        Me.qlPONumber.AutoSize = True
        Me.qlPONumber.BorderColor = System.Drawing.Color.Blue
        Me.qlPONumber.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlPONumber.BorderWidth = 1.3!
        Me.qlPONumber.Location = New System.Drawing.Point(311, 80)
        Me.qlPONumber.Name = "qlPONumber"
        Me.qlPONumber.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlPONumber.Size = New System.Drawing.Size(63, 13)
        Me.qlPONumber.TabIndex = 3
        Me.qlPONumber.Text = "PO number:"
        Me.qlPONumber.WillDrawBorder = True
        '
        'qlPONumLabel
        '
        Me.qlPONumLabel.BorderColor = System.Drawing.Color.Blue
        Me.qlPONumLabel.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlPONumLabel.BorderWidth = 1.3!
        Me.qlPONumLabel.Location = New System.Drawing.Point(216, 80)
        Me.qlPONumLabel.Name = "qlPONumLabel"
        Me.qlPONumLabel.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlPONumLabel.Size = New System.Drawing.Size(91, 13)
        Me.qlPONumLabel.TabIndex = 2
        Me.qlPONumLabel.Text = "PO number:"
        Me.qlPONumLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.qlPONumLabel.WillDrawBorder = True
        '
        'qlVendorDeleted
        '
        Me.qlVendorDeleted.AutoSize = True
        Me.qlVendorDeleted.BorderColor = System.Drawing.Color.Blue
        Me.qlVendorDeleted.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlVendorDeleted.BorderWidth = 1.3!
        Me.qlVendorDeleted.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.qlVendorDeleted.ForeColor = System.Drawing.Color.Red
        Me.qlVendorDeleted.Location = New System.Drawing.Point(233, 120)
        Me.qlVendorDeleted.Name = "qlVendorDeleted"
        Me.qlVendorDeleted.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlVendorDeleted.Size = New System.Drawing.Size(110, 13)
        Me.qlVendorDeleted.TabIndex = 12
        Me.qlVendorDeleted.Text = "Vendor is Inactive"
        Me.qlVendorDeleted.Visible = False
        Me.qlVendorDeleted.WillDrawBorder = True
        '
        'qlAccountClosed
        '
        Me.qlAccountClosed.AutoSize = True
        Me.qlAccountClosed.BorderColor = System.Drawing.Color.Blue
        Me.qlAccountClosed.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlAccountClosed.BorderWidth = 1.3!
        Me.qlAccountClosed.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.qlAccountClosed.ForeColor = System.Drawing.Color.Red
        Me.qlAccountClosed.Location = New System.Drawing.Point(342, 100)
        Me.qlAccountClosed.Name = "qlAccountClosed"
        Me.qlAccountClosed.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlAccountClosed.Size = New System.Drawing.Size(108, 13)
        Me.qlAccountClosed.TabIndex = 8
        Me.qlAccountClosed.Text = "Account is closed"
        Me.qlAccountClosed.Visible = False
        Me.qlAccountClosed.WillDrawBorder = True
        '
        'tmrEnableSave
        '
        Me.tmrEnableSave.Interval = MAX_PAYMENT_LINES_PLUS_ONE
        '
        'tmrFlashNote
        '
        Me.tmrFlashNote.Interval = 250
        '
        'qlFieldsReversed
        '
        Me.qlFieldsReversed.BackColor = System.Drawing.Color.PaleGreen
        Me.qlFieldsReversed.BorderColor = System.Drawing.Color.Blue
        Me.qlFieldsReversed.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlFieldsReversed.BorderWidth = 1.3!
        Me.qlFieldsReversed.Location = New System.Drawing.Point(357, 318)
        Me.qlFieldsReversed.Name = "qlFieldsReversed"
        Me.qlFieldsReversed.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlFieldsReversed.Padding = New System.Windows.Forms.Padding(0, 4, 0, 0)
        Me.qlFieldsReversed.Size = New System.Drawing.Size(200, 57)
        Me.qlFieldsReversed.TabIndex = 51
        Me.qlFieldsReversed.Text = "Note:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "As of 11/3/2011, the positions of the" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Payment and Liquidate fields" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "have been " &
    "reversed."
        Me.qlFieldsReversed.WillDrawBorder = True
        '
        'LinkLabel1
        '
        Me.LinkLabel1.BackColor = System.Drawing.Color.PaleGreen
        Me.LinkLabel1.Location = New System.Drawing.Point(357, 375)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(200, 15)
        Me.LinkLabel1.TabIndex = 52
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Don't show this message again"
        '
        'picBlue
        '
        Me.picBlue.BackColor = System.Drawing.Color.PaleGreen
        Me.picBlue.Location = New System.Drawing.Point(333, 318)
        Me.picBlue.Name = "picBlue"
        Me.picBlue.Size = New System.Drawing.Size(24, 24)
        Me.picBlue.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picBlue.TabIndex = 56
        Me.picBlue.TabStop = False
        '
        'picGreen
        '
        Me.picGreen.BackColor = System.Drawing.Color.PaleGreen
        Me.picGreen.Location = New System.Drawing.Point(333, 348)
        Me.picGreen.Name = "picGreen"
        Me.picGreen.Size = New System.Drawing.Size(24, 24)
        Me.picGreen.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picGreen.TabIndex = 56
        Me.picGreen.TabStop = False
        '
        'tmrMove
        '
        Me.tmrMove.Interval = 20
        '
        'qlPicBackground
        '
        Me.qlPicBackground.BackColor = System.Drawing.Color.PaleGreen
        Me.qlPicBackground.BorderColor = System.Drawing.Color.Blue
        Me.qlPicBackground.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlPicBackground.BorderWidth = 1.3!
        Me.qlPicBackground.Location = New System.Drawing.Point(333, 318)
        Me.qlPicBackground.Name = "qlPicBackground"
        Me.qlPicBackground.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlPicBackground.Size = New System.Drawing.Size(24, 54)
        Me.qlPicBackground.TabIndex = 50
        Me.qlPicBackground.WillDrawBorder = True
        '
        'qlOriginalDetails
        '
        Me.qlOriginalDetails.BorderColor = System.Drawing.Color.Blue
        Me.qlOriginalDetails.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlOriginalDetails.BorderWidth = 1.3!
        Me.qlOriginalDetails.Location = New System.Drawing.Point(426, 389)
        Me.qlOriginalDetails.Name = "qlOriginalDetails"
        Me.qlOriginalDetails.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlOriginalDetails.Size = New System.Drawing.Size(129, 59)
        Me.qlOriginalDetails.TabIndex = 53
        Me.qlOriginalDetails.Text = "Original details:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.qlOriginalDetails.WillDrawBorder = True
        '
        'qlUseTaxAmount
        '
        Me.qlUseTaxAmount.AutoSize = True
        Me.qlUseTaxAmount.BorderColor = System.Drawing.Color.Blue
        Me.qlUseTaxAmount.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlUseTaxAmount.BorderWidth = 1.3!
        Me.qlUseTaxAmount.Location = New System.Drawing.Point(307, 389)
        Me.qlUseTaxAmount.Name = "qlUseTaxAmount"
        Me.qlUseTaxAmount.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlUseTaxAmount.Size = New System.Drawing.Size(89, 13)
        Me.qlUseTaxAmount.TabIndex = 37
        Me.qlUseTaxAmount.Text = "Use Tax Amount:"
        Me.qlUseTaxAmount.WillDrawBorder = True
        '
        'TeltanorLabel17
        '
        Me.TeltanorLabel17.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel17.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel17.BorderWidth = 1.3!
        Me.TeltanorLabel17.Location = New System.Drawing.Point(212, 389)
        Me.TeltanorLabel17.Name = "TeltanorLabel17"
        Me.TeltanorLabel17.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel17.Size = New System.Drawing.Size(96, 13)
        Me.TeltanorLabel17.TabIndex = 36
        Me.TeltanorLabel17.Text = "Use Tax Amount:"
        Me.TeltanorLabel17.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.TeltanorLabel17.WillDrawBorder = True
        '
        'TeltanorLabel11
        '
        Me.TeltanorLabel11.AutoSize = True
        Me.TeltanorLabel11.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel11.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel11.BorderWidth = 1.3!
        Me.TeltanorLabel11.Location = New System.Drawing.Point(308, 449)
        Me.TeltanorLabel11.Name = "TeltanorLabel11"
        Me.TeltanorLabel11.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel11.Size = New System.Drawing.Size(27, 13)
        Me.TeltanorLabel11.TabIndex = 46
        Me.TeltanorLabel11.Text = "Net:"
        Me.TeltanorLabel11.WillDrawBorder = True
        '
        'qlNetAmount
        '
        Me.qlNetAmount.BorderColor = System.Drawing.Color.Blue
        Me.qlNetAmount.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlNetAmount.BorderWidth = 1.3!
        Me.qlNetAmount.Location = New System.Drawing.Point(341, 449)
        Me.qlNetAmount.Name = "qlNetAmount"
        Me.qlNetAmount.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlNetAmount.Size = New System.Drawing.Size(113, 20)
        Me.qlNetAmount.TabIndex = 47
        Me.qlNetAmount.Text = "$Net Amount"
        Me.qlNetAmount.WillDrawBorder = True
        '
        'qlDiscountAmount
        '
        Me.qlDiscountAmount.BorderColor = System.Drawing.Color.Blue
        Me.qlDiscountAmount.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlDiscountAmount.BorderWidth = 1.3!
        Me.qlDiscountAmount.Location = New System.Drawing.Point(224, 449)
        Me.qlDiscountAmount.Name = "qlDiscountAmount"
        Me.qlDiscountAmount.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlDiscountAmount.Size = New System.Drawing.Size(66, 20)
        Me.qlDiscountAmount.TabIndex = 45
        Me.qlDiscountAmount.Text = "$Amount"
        Me.qlDiscountAmount.WillDrawBorder = True
        '
        'qlMaxLiq
        '
        Me.qlMaxLiq.AutoSize = True
        Me.qlMaxLiq.BorderColor = System.Drawing.Color.Blue
        Me.qlMaxLiq.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlMaxLiq.BorderWidth = 1.3!
        Me.qlMaxLiq.Location = New System.Drawing.Point(327, 294)
        Me.qlMaxLiq.Name = "qlMaxLiq"
        Me.qlMaxLiq.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlMaxLiq.Size = New System.Drawing.Size(44, 13)
        Me.qlMaxLiq.TabIndex = 29
        Me.qlMaxLiq.Text = "Max Liq"
        Me.qlMaxLiq.Visible = False
        Me.qlMaxLiq.WillDrawBorder = True
        '
        'TeltanorLabel21
        '
        Me.TeltanorLabel21.AutoSize = True
        Me.TeltanorLabel21.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel21.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel21.BorderWidth = 1.3!
        Me.TeltanorLabel21.Location = New System.Drawing.Point(211, 294)
        Me.TeltanorLabel21.Name = "TeltanorLabel21"
        Me.TeltanorLabel21.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel21.Size = New System.Drawing.Size(110, 13)
        Me.TeltanorLabel21.TabIndex = 28
        Me.TeltanorLabel21.Text = "Unliquidated balance:"
        Me.TeltanorLabel21.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.TeltanorLabel21.Visible = False
        Me.TeltanorLabel21.WillDrawBorder = True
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
        'qlBudgetBalance
        '
        Me.qlBudgetBalance.AutoSize = True
        Me.qlBudgetBalance.BorderColor = System.Drawing.Color.Blue
        Me.qlBudgetBalance.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlBudgetBalance.BorderWidth = 1.3!
        Me.qlBudgetBalance.Location = New System.Drawing.Point(456, 100)
        Me.qlBudgetBalance.Name = "qlBudgetBalance"
        Me.qlBudgetBalance.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlBudgetBalance.Size = New System.Drawing.Size(88, 13)
        Me.qlBudgetBalance.TabIndex = 9
        Me.qlBudgetBalance.Text = "Budget balance: "
        Me.qlBudgetBalance.WillDrawBorder = True
        '
        'TeltanorLabel14
        '
        Me.TeltanorLabel14.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel14.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel14.BorderWidth = 1.3!
        Me.TeltanorLabel14.Location = New System.Drawing.Point(14, 100)
        Me.TeltanorLabel14.Name = "TeltanorLabel14"
        Me.TeltanorLabel14.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel14.Size = New System.Drawing.Size(101, 13)
        Me.TeltanorLabel14.TabIndex = 4
        Me.TeltanorLabel14.Text = "Line:"
        Me.TeltanorLabel14.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.TeltanorLabel14.WillDrawBorder = True
        '
        'qlLineNum
        '
        Me.qlLineNum.AutoSize = True
        Me.qlLineNum.BorderColor = System.Drawing.Color.Blue
        Me.qlLineNum.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlLineNum.BorderWidth = 1.3!
        Me.qlLineNum.Location = New System.Drawing.Point(120, 100)
        Me.qlLineNum.Name = "qlLineNum"
        Me.qlLineNum.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlLineNum.Size = New System.Drawing.Size(30, 13)
        Me.qlLineNum.TabIndex = 5
        Me.qlLineNum.Text = "Line:"
        Me.qlLineNum.WillDrawBorder = True
        '
        'UcBatchInfoLabel1
        '
        Me.UcBatchInfoLabel1.BackColor = System.Drawing.Color.PaleTurquoise
        Me.UcBatchInfoLabel1.Location = New System.Drawing.Point(458, 320)
        Me.UcBatchInfoLabel1.Margin = New System.Windows.Forms.Padding(4)
        Me.UcBatchInfoLabel1.Name = "UcBatchInfoLabel1"
        Me.UcBatchInfoLabel1.Size = New System.Drawing.Size(16, 16)
        Me.UcBatchInfoLabel1.TabIndex = 59
        '
        'UcVendorDisplay1
        '
        Me.UcVendorDisplay1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UcVendorDisplay1.BackColor = System.Drawing.SystemColors.Control
        Me.UcVendorDisplay1.Location = New System.Drawing.Point(47, 468)
        Me.UcVendorDisplay1.Margin = New System.Windows.Forms.Padding(4)
        Me.UcVendorDisplay1.Name = "UcVendorDisplay1"
        Me.UcVendorDisplay1.ShowAddressLookupButton = True
        Me.UcVendorDisplay1.ShowRemitOnly = True
        Me.UcVendorDisplay1.Size = New System.Drawing.Size(507, 149)
        Me.UcVendorDisplay1.TabIndex = 48
        '
        'qlAddressCount
        '
        Me.qlAddressCount.BorderColor = System.Drawing.Color.Blue
        Me.qlAddressCount.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlAddressCount.BorderWidth = 1.3!
        Me.qlAddressCount.Location = New System.Drawing.Point(1, 511)
        Me.qlAddressCount.Name = "qlAddressCount"
        Me.qlAddressCount.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlAddressCount.Size = New System.Drawing.Size(110, 13)
        Me.qlAddressCount.TabIndex = 60
        Me.qlAddressCount.Text = "1 Address"
        Me.qlAddressCount.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.qlAddressCount.WillDrawBorder = True
        '
        'frmChangePCL020
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(564, 644)
        Me.Controls.Add(Me.qlAddressCount)
        Me.Controls.Add(Me.TeltanorLabel14)
        Me.Controls.Add(Me.qlLineNum)
        Me.Controls.Add(Me.qlVendorDeleted)
        Me.Controls.Add(Me.UcBatchInfoLabel1)
        Me.Controls.Add(Me.picGreen)
        Me.Controls.Add(Me.qtbPayment)
        Me.Controls.Add(Me.qtbLiquidate)
        Me.Controls.Add(Me.qlBudgetBalance)
        Me.Controls.Add(Me.qlAccountClass)
        Me.Controls.Add(Me.TeltanorLabel13)
        Me.Controls.Add(Me.TeltanorLabel16)
        Me.Controls.Add(Me.qlPONumLabel)
        Me.Controls.Add(Me.qlPayableNumber)
        Me.Controls.Add(Me.qlVendorID)
        Me.Controls.Add(Me.qlPONumber)
        Me.Controls.Add(Me.TeltanorLabel20)
        Me.Controls.Add(Me.tsCLPayments)
        Me.Controls.Add(Me.qtbAcctBal)
        Me.Controls.Add(Me.qlDiscountAmount)
        Me.Controls.Add(Me.TeltanorLabel9)
        Me.Controls.Add(Me.TeltanorLabel11)
        Me.Controls.Add(Me.qdpPaymentDue)
        Me.Controls.Add(Me.qlNetAmount)
        Me.Controls.Add(Me.txtRecon)
        Me.Controls.Add(Me.UcVendorDisplay1)
        Me.Controls.Add(Me.TeltanorLabel12)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.qtbDiscount)
        Me.Controls.Add(Me.lblBatchEnvironment)
        Me.Controls.Add(Me.qtbDescription)
        Me.Controls.Add(Me.qcbDiscountFlag)
        Me.Controls.Add(Me.TeltanorLabel3)
        Me.Controls.Add(Me.TeltanorLabel4)
        Me.Controls.Add(Me.qdpInvoiceDate)
        Me.Controls.Add(Me.TeltanorLabel10)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.TeltanorLabel6)
        Me.Controls.Add(Me.qcbBatchNumber)
        Me.Controls.Add(Me.qcbStatus)
        Me.Controls.Add(Me.qcb1099)
        Me.Controls.Add(Me.TeltanorLabel7)
        Me.Controls.Add(Me.qcbBatchRefresh)
        Me.Controls.Add(Me.TeltanorLabel5)
        Me.Controls.Add(Me.TeltanorLabel8)
        Me.Controls.Add(Me.TeltanorLabel1)
        Me.Controls.Add(Me.TeltanorLabel2)
        Me.Controls.Add(Me.qcbUseTax)
        Me.Controls.Add(Me.qlAccountClosed)
        Me.Controls.Add(Me.TeltanorLabel17)
        Me.Controls.Add(Me.TeltanorLabel21)
        Me.Controls.Add(Me.qlUseTaxAmount)
        Me.Controls.Add(Me.lblWithhold)
        Me.Controls.Add(Me.qlFieldsReversed)
        Me.Controls.Add(Me.qlMaxLiq)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.picBlue)
        Me.Controls.Add(Me.qlPicBackground)
        Me.Controls.Add(Me.qlOriginalDetails)
        Me.KeyPreview = True
        Me.MinimumSize = New System.Drawing.Size(580, 676)
        Me.Name = "frmChangePCL020"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Add/Change Payables Payment"
        Me.tsCLPayments.ResumeLayout(False)
        Me.tsCLPayments.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        CType(Me.picBlue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picGreen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip_MessagePanel.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
