<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChangePOPayment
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmChangePOPayment))
        Me.tsPOPayments = New System.Windows.Forms.ToolStrip()
        Me.tsbReturn = New System.Windows.Forms.ToolStripButton()
        Me.tsbCancel = New System.Windows.Forms.ToolStripButton()
        Me.tsbAdd = New System.Windows.Forms.ToolStripButton()
        Me.tsbClear = New System.Windows.Forms.ToolStripButton()
        Me.tsbPrintScreen = New System.Windows.Forms.ToolStripButton()
        Me.tsbSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbFirst = New System.Windows.Forms.ToolStripButton()
        Me.tsbPrevious = New System.Windows.Forms.ToolStripButton()
        Me.tsbNext = New System.Windows.Forms.ToolStripButton()
        Me.tsbLast = New System.Windows.Forms.ToolStripButton()
        Me.qtbRemitName = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel9 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qtbDescription = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel6 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qtbPayment = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.qcbVendorAddress = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.TeltanorLabel7 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qcb1099 = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.qcbDiscountFlag = New TELTANORSystem.GUI.Controls.TELTANORCheckBox()
        Me.TeltanorLabel5 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qtbLiquidate = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.qcbUseTax = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.qcbBatchRefresh = New TELTANORSystem.GUI.Controls.TELTANORCommandButton()
        Me.TeltanorLabel2 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel1 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qcbStatus = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.TeltanorLabel8 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qcbBatchNumber = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.qtbAcctBal = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.qdpInvoiceDate = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2()
        Me.TeltanorLabel10 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel4 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel3 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me._POPaymentsBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.TeltanorLabel11 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qdpPaymentDue = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2()
        Me.ContextMenuStrip_MessagePanel = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmsMessagePanel_Copy = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsMessagePanel_Clear = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsPOPayments.SuspendLayout()
        CType(Me._POPaymentsBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip_MessagePanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'tsPOPayments
        '
        Me.tsPOPayments.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.tsPOPayments.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbReturn, Me.tsbCancel, Me.tsbAdd, Me.tsbClear, Me.tsbPrintScreen, Me.tsbSeparator, Me.tsbFirst, Me.tsbPrevious, Me.tsbNext, Me.tsbLast})
        Me.tsPOPayments.Location = New System.Drawing.Point(0, 0)
        Me.tsPOPayments.Name = "tsPOPayments"
        Me.tsPOPayments.Size = New System.Drawing.Size(435, 25)
        Me.tsPOPayments.TabIndex = 25
        Me.tsPOPayments.Text = "ToolStrip1"
        '
        'tsbReturn
        '
        Me.tsbReturn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbReturn.Image = CType(resources.GetObject("tsbReturn.Image"), System.Drawing.Image)
        Me.tsbReturn.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbReturn.Name = "tsbReturn"
        Me.tsbReturn.Size = New System.Drawing.Size(23, 22)
        Me.tsbReturn.Text = "Return"
        '
        'tsbCancel
        '
        Me.tsbCancel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbCancel.Image = CType(resources.GetObject("tsbCancel.Image"), System.Drawing.Image)
        Me.tsbCancel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbCancel.Name = "tsbCancel"
        Me.tsbCancel.Size = New System.Drawing.Size(23, 22)
        Me.tsbCancel.Text = "Cancel"
        '
        'tsbAdd
        '
        Me.tsbAdd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbAdd.Image = CType(resources.GetObject("tsbAdd.Image"), System.Drawing.Image)
        Me.tsbAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbAdd.Name = "tsbAdd"
        Me.tsbAdd.Size = New System.Drawing.Size(23, 22)
        Me.tsbAdd.Text = "Add"
        '
        'tsbClear
        '
        Me.tsbClear.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbClear.Image = CType(resources.GetObject("tsbClear.Image"), System.Drawing.Image)
        Me.tsbClear.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbClear.Name = "tsbClear"
        Me.tsbClear.Size = New System.Drawing.Size(23, 22)
        Me.tsbClear.Text = "Clear"
        '
        'tsbPrintScreen
        '
        Me.tsbPrintScreen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPrintScreen.Image = CType(resources.GetObject("tsbPrintScreen.Image"), System.Drawing.Image)
        Me.tsbPrintScreen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPrintScreen.Name = "tsbPrintScreen"
        Me.tsbPrintScreen.Size = New System.Drawing.Size(23, 22)
        Me.tsbPrintScreen.Text = "PrintScreen"
        '
        'tsbSeparator
        '
        Me.tsbSeparator.Name = "tsbSeparator"
        Me.tsbSeparator.Size = New System.Drawing.Size(6, 25)
        '
        'tsbFirst
        '
        Me.tsbFirst.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbFirst.Image = CType(resources.GetObject("tsbFirst.Image"), System.Drawing.Image)
        Me.tsbFirst.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbFirst.Name = "tsbFirst"
        Me.tsbFirst.Size = New System.Drawing.Size(23, 22)
        Me.tsbFirst.Text = "First"
        '
        'tsbPrevious
        '
        Me.tsbPrevious.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPrevious.Image = CType(resources.GetObject("tsbPrevious.Image"), System.Drawing.Image)
        Me.tsbPrevious.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPrevious.Name = "tsbPrevious"
        Me.tsbPrevious.Size = New System.Drawing.Size(23, 22)
        Me.tsbPrevious.Text = "Previous"
        '
        'tsbNext
        '
        Me.tsbNext.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbNext.Image = CType(resources.GetObject("tsbNext.Image"), System.Drawing.Image)
        Me.tsbNext.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbNext.Name = "tsbNext"
        Me.tsbNext.Size = New System.Drawing.Size(23, 22)
        Me.tsbNext.Text = "Next"
        '
        'tsbLast
        '
        Me.tsbLast.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbLast.Image = CType(resources.GetObject("tsbLast.Image"), System.Drawing.Image)
        Me.tsbLast.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbLast.Name = "tsbLast"
        Me.tsbLast.Size = New System.Drawing.Size(23, 22)
        Me.tsbLast.Text = "Last"
        Me.tsbLast.ToolTipText = "tsbLast"
        '
        'qtbRemitName
        '
        Me.qtbRemitName.AllowNegativeNumbers = False
        Me.qtbRemitName.AssociateLabel = Nothing
        Me.qtbRemitName.AssociateLabelAutoSize = False
        Me.qtbRemitName.AssociateLabelHighlightOnFocus = False
        Me.qtbRemitName.AssociateLabelPadding = 0
        Me.qtbRemitName.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Above
        Me.qtbRemitName.AssociateLabelText = Nothing
        Me.qtbRemitName.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbRemitName.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbRemitName.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbRemitName.ChangeBackColorOnFocus = True
        Me.qtbRemitName.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.None
        Me.qtbRemitName.Editable = False
        Me.qtbRemitName.Enabled = False
        Me.qtbRemitName.EnforceLowerCase = False
        Me.qtbRemitName.EnforceNormalCase = False
        Me.qtbRemitName.EnforceUpperCase = False
        Me.qtbRemitName.HasAssociateLabel = False
        Me.qtbRemitName.Location = New System.Drawing.Point(179, 358)
        Me.qtbRemitName.MoneyPrecision = 2
        Me.qtbRemitName.Multiline = True
        Me.qtbRemitName.Name = "qtbRemitName"
        Me.qtbRemitName.ReadOnly = True
        Me.qtbRemitName.Size = New System.Drawing.Size(219, 77)
        Me.qtbRemitName.TabIndex = 24
        Me.qtbRemitName.TabStop = False
        '
        'TeltanorLabel9
        '
        Me.TeltanorLabel9.AutoSize = True
        Me.TeltanorLabel9.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel9.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel9.BorderWidth = 1.3!
        Me.TeltanorLabel9.Location = New System.Drawing.Point(52, 361)
        Me.TeltanorLabel9.Name = "TeltanorLabel9"
        Me.TeltanorLabel9.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel9.Size = New System.Drawing.Size(65, 13)
        Me.TeltanorLabel9.TabIndex = 22
        Me.TeltanorLabel9.Text = "Address No:"
        Me.TeltanorLabel9.WillDrawBorder = True
        '
        'qtbDescription
        '
        Me.qtbDescription.AllowNegativeNumbers = False
        Me.qtbDescription.AssociateLabel = Nothing
        Me.qtbDescription.AssociateLabelAutoSize = False
        Me.qtbDescription.AssociateLabelHighlightOnFocus = False
        Me.qtbDescription.AssociateLabelPadding = 0
        Me.qtbDescription.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Above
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
        Me.qtbDescription.Location = New System.Drawing.Point(122, 145)
        Me.qtbDescription.MaxLength = 30
        Me.qtbDescription.MoneyPrecision = 2
        Me.qtbDescription.Name = "qtbDescription"
        Me.qtbDescription.Size = New System.Drawing.Size(291, 20)
        Me.qtbDescription.TabIndex = 7
        '
        'TeltanorLabel6
        '
        Me.TeltanorLabel6.AutoSize = True
        Me.TeltanorLabel6.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel6.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel6.BorderWidth = 1.3!
        Me.TeltanorLabel6.Location = New System.Drawing.Point(65, 284)
        Me.TeltanorLabel6.Name = "TeltanorLabel6"
        Me.TeltanorLabel6.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel6.Size = New System.Drawing.Size(50, 13)
        Me.TeltanorLabel6.TabIndex = 17
        Me.TeltanorLabel6.Text = "Use Tax:"
        Me.TeltanorLabel6.WillDrawBorder = True
        '
        'qtbPayment
        '
        Me.qtbPayment.AcceptsTab = True
        Me.qtbPayment.AllowNegativeNumbers = False
        Me.qtbPayment.AssociateLabel = Nothing
        Me.qtbPayment.AssociateLabelAutoSize = False
        Me.qtbPayment.AssociateLabelHighlightOnFocus = False
        Me.qtbPayment.AssociateLabelPadding = 0
        Me.qtbPayment.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Above
        Me.qtbPayment.AssociateLabelText = Nothing
        Me.qtbPayment.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbPayment.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbPayment.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbPayment.ChangeBackColorOnFocus = True
        Me.qtbPayment.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.None
        Me.qtbPayment.Editable = True
        Me.qtbPayment.EnforceLowerCase = False
        Me.qtbPayment.EnforceNormalCase = False
        Me.qtbPayment.EnforceUpperCase = False
        Me.qtbPayment.HasAssociateLabel = False
        Me.qtbPayment.Location = New System.Drawing.Point(122, 258)
        Me.qtbPayment.MaxLength = 4
        Me.qtbPayment.MoneyPrecision = 2
        Me.qtbPayment.Name = "qtbPayment"
        Me.qtbPayment.Size = New System.Drawing.Size(66, 20)
        Me.qtbPayment.TabIndex = 16
        '
        'qcbVendorAddress
        '
        Me.qcbVendorAddress.AssociateLabel = Nothing
        Me.qcbVendorAddress.AssociateLabelAutoSize = False
        Me.qcbVendorAddress.AssociateLabelHighlightOnFocus = False
        Me.qcbVendorAddress.AssociateLabelPadding = 0
        Me.qcbVendorAddress.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Above
        Me.qcbVendorAddress.AssociateLabelText = Nothing
        Me.qcbVendorAddress.BackColor = System.Drawing.Color.White
        Me.qcbVendorAddress.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.qcbVendorAddress.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.qcbVendorAddress.Editable = True
        Me.qcbVendorAddress.FormattingEnabled = True
        Me.qcbVendorAddress.GrowOnGotFocus = False
        Me.qcbVendorAddress.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.qcbVendorAddress.HasAssociateLabel = False
        Me.qcbVendorAddress.IsMasterFile = False
        Me.qcbVendorAddress.Location = New System.Drawing.Point(125, 358)
        Me.qcbVendorAddress.Name = "qcbVendorAddress"
        Me.qcbVendorAddress.Size = New System.Drawing.Size(48, 21)
        Me.qcbVendorAddress.TabIndex = 23
        '
        'TeltanorLabel7
        '
        Me.TeltanorLabel7.AutoSize = True
        Me.TeltanorLabel7.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel7.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel7.BorderWidth = 1.3!
        Me.TeltanorLabel7.Location = New System.Drawing.Point(82, 311)
        Me.TeltanorLabel7.Name = "TeltanorLabel7"
        Me.TeltanorLabel7.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel7.Size = New System.Drawing.Size(34, 13)
        Me.TeltanorLabel7.TabIndex = 19
        Me.TeltanorLabel7.Text = "1099:"
        Me.TeltanorLabel7.WillDrawBorder = True
        '
        'qcb1099
        '
        Me.qcb1099.AssociateLabel = Nothing
        Me.qcb1099.AssociateLabelAutoSize = False
        Me.qcb1099.AssociateLabelHighlightOnFocus = False
        Me.qcb1099.AssociateLabelPadding = 0
        Me.qcb1099.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Above
        Me.qcb1099.AssociateLabelText = Nothing
        Me.qcb1099.BackColor = System.Drawing.Color.White
        Me.qcb1099.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.qcb1099.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.qcb1099.Editable = True
        Me.qcb1099.FormattingEnabled = True
        Me.qcb1099.GrowOnGotFocus = False
        Me.qcb1099.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.qcb1099.HasAssociateLabel = False
        Me.qcb1099.IsMasterFile = False
        Me.qcb1099.Location = New System.Drawing.Point(122, 308)
        Me.qcb1099.Name = "qcb1099"
        Me.qcb1099.Size = New System.Drawing.Size(89, 21)
        Me.qcb1099.TabIndex = 20
        '
        'qcbDiscountFlag
        '
        Me.qcbDiscountFlag.AutoSize = True
        Me.qcbDiscountFlag.CheckAlign = System.Drawing.ContentAlignment.BottomRight
        Me.qcbDiscountFlag.Checked = True
        Me.qcbDiscountFlag.CheckState = System.Windows.Forms.CheckState.Checked
        Me.qcbDiscountFlag.Editable = True
        Me.qcbDiscountFlag.Location = New System.Drawing.Point(67, 335)
        Me.qcbDiscountFlag.Name = "qcbDiscountFlag"
        Me.qcbDiscountFlag.Size = New System.Drawing.Size(77, 17)
        Me.qcbDiscountFlag.TabIndex = 21
        Me.qcbDiscountFlag.Text = "Discount:  "
        Me.qcbDiscountFlag.UseVisualStyleBackColor = True
        '
        'TeltanorLabel5
        '
        Me.TeltanorLabel5.AutoSize = True
        Me.TeltanorLabel5.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel5.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel5.BorderWidth = 1.3!
        Me.TeltanorLabel5.Location = New System.Drawing.Point(65, 261)
        Me.TeltanorLabel5.Name = "TeltanorLabel5"
        Me.TeltanorLabel5.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel5.Size = New System.Drawing.Size(51, 13)
        Me.TeltanorLabel5.TabIndex = 15
        Me.TeltanorLabel5.Text = "Payment:"
        Me.TeltanorLabel5.WillDrawBorder = True
        '
        'qtbLiquidate
        '
        Me.qtbLiquidate.AcceptsTab = True
        Me.qtbLiquidate.AllowNegativeNumbers = False
        Me.qtbLiquidate.AssociateLabel = Nothing
        Me.qtbLiquidate.AssociateLabelAutoSize = False
        Me.qtbLiquidate.AssociateLabelHighlightOnFocus = False
        Me.qtbLiquidate.AssociateLabelPadding = 0
        Me.qtbLiquidate.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Above
        Me.qtbLiquidate.AssociateLabelText = Nothing
        Me.qtbLiquidate.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbLiquidate.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbLiquidate.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbLiquidate.ChangeBackColorOnFocus = True
        Me.qtbLiquidate.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.None
        Me.qtbLiquidate.Editable = True
        Me.qtbLiquidate.EnforceLowerCase = False
        Me.qtbLiquidate.EnforceNormalCase = False
        Me.qtbLiquidate.EnforceUpperCase = False
        Me.qtbLiquidate.HasAssociateLabel = False
        Me.qtbLiquidate.Location = New System.Drawing.Point(122, 232)
        Me.qtbLiquidate.MaxLength = 4
        Me.qtbLiquidate.MoneyPrecision = 2
        Me.qtbLiquidate.Name = "qtbLiquidate"
        Me.qtbLiquidate.Size = New System.Drawing.Size(66, 20)
        Me.qtbLiquidate.TabIndex = 14
        '
        'qcbUseTax
        '
        Me.qcbUseTax.AssociateLabel = Nothing
        Me.qcbUseTax.AssociateLabelAutoSize = False
        Me.qcbUseTax.AssociateLabelHighlightOnFocus = False
        Me.qcbUseTax.AssociateLabelPadding = 0
        Me.qcbUseTax.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Above
        Me.qcbUseTax.AssociateLabelText = Nothing
        Me.qcbUseTax.BackColor = System.Drawing.Color.White
        Me.qcbUseTax.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.qcbUseTax.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.qcbUseTax.Editable = True
        Me.qcbUseTax.FormattingEnabled = True
        Me.qcbUseTax.GrowOnGotFocus = False
        Me.qcbUseTax.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.qcbUseTax.HasAssociateLabel = False
        Me.qcbUseTax.IsMasterFile = False
        Me.qcbUseTax.Location = New System.Drawing.Point(122, 281)
        Me.qcbUseTax.Name = "qcbUseTax"
        Me.qcbUseTax.Size = New System.Drawing.Size(89, 21)
        Me.qcbUseTax.TabIndex = 18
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
        Me.qcbBatchRefresh.Location = New System.Drawing.Point(123, 172)
        Me.qcbBatchRefresh.Name = "qcbBatchRefresh"
        Me.qcbBatchRefresh.Size = New System.Drawing.Size(27, 24)
        Me.qcbBatchRefresh.TabIndex = 9
        Me.qcbBatchRefresh.TabStop = False
        Me.qcbBatchRefresh.UseVisualStyleBackColor = True
        '
        'TeltanorLabel2
        '
        Me.TeltanorLabel2.AutoSize = True
        Me.TeltanorLabel2.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel2.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel2.BorderWidth = 1.3!
        Me.TeltanorLabel2.Location = New System.Drawing.Point(40, 172)
        Me.TeltanorLabel2.Name = "TeltanorLabel2"
        Me.TeltanorLabel2.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel2.Size = New System.Drawing.Size(76, 13)
        Me.TeltanorLabel2.TabIndex = 8
        Me.TeltanorLabel2.Text = "Batch number:"
        Me.TeltanorLabel2.WillDrawBorder = True
        '
        'TeltanorLabel1
        '
        Me.TeltanorLabel1.AutoSize = True
        Me.TeltanorLabel1.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel1.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel1.BorderWidth = 1.3!
        Me.TeltanorLabel1.Location = New System.Drawing.Point(76, 92)
        Me.TeltanorLabel1.Name = "TeltanorLabel1"
        Me.TeltanorLabel1.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel1.Size = New System.Drawing.Size(40, 13)
        Me.TeltanorLabel1.TabIndex = 2
        Me.TeltanorLabel1.Text = "Status:"
        Me.TeltanorLabel1.WillDrawBorder = True
        '
        'qcbStatus
        '
        Me.qcbStatus.AssociateLabel = Nothing
        Me.qcbStatus.AssociateLabelAutoSize = False
        Me.qcbStatus.AssociateLabelHighlightOnFocus = False
        Me.qcbStatus.AssociateLabelPadding = 0
        Me.qcbStatus.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Above
        Me.qcbStatus.AssociateLabelText = Nothing
        Me.qcbStatus.BackColor = System.Drawing.Color.White
        Me.qcbStatus.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.qcbStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.qcbStatus.Editable = True
        Me.qcbStatus.FormattingEnabled = True
        Me.qcbStatus.GrowOnGotFocus = False
        Me.qcbStatus.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.qcbStatus.HasAssociateLabel = False
        Me.qcbStatus.IsMasterFile = False
        Me.qcbStatus.Location = New System.Drawing.Point(122, 92)
        Me.qcbStatus.Name = "qcbStatus"
        Me.qcbStatus.Size = New System.Drawing.Size(182, 21)
        Me.qcbStatus.TabIndex = 3
        '
        'TeltanorLabel8
        '
        Me.TeltanorLabel8.AutoSize = True
        Me.TeltanorLabel8.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel8.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel8.BorderWidth = 1.3!
        Me.TeltanorLabel8.Location = New System.Drawing.Point(64, 234)
        Me.TeltanorLabel8.Name = "TeltanorLabel8"
        Me.TeltanorLabel8.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel8.Size = New System.Drawing.Size(53, 13)
        Me.TeltanorLabel8.TabIndex = 13
        Me.TeltanorLabel8.Text = "Liquidate:"
        Me.TeltanorLabel8.WillDrawBorder = True
        '
        'qcbBatchNumber
        '
        Me.qcbBatchNumber.AssociateLabel = Nothing
        Me.qcbBatchNumber.AssociateLabelAutoSize = False
        Me.qcbBatchNumber.AssociateLabelHighlightOnFocus = False
        Me.qcbBatchNumber.AssociateLabelPadding = 0
        Me.qcbBatchNumber.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Above
        Me.qcbBatchNumber.AssociateLabelText = Nothing
        Me.qcbBatchNumber.BackColor = System.Drawing.Color.White
        Me.qcbBatchNumber.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.qcbBatchNumber.Editable = True
        Me.qcbBatchNumber.FormattingEnabled = True
        Me.qcbBatchNumber.GrowOnGotFocus = False
        Me.qcbBatchNumber.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.qcbBatchNumber.HasAssociateLabel = False
        Me.qcbBatchNumber.IsMasterFile = False
        Me.qcbBatchNumber.Location = New System.Drawing.Point(157, 172)
        Me.qcbBatchNumber.Name = "qcbBatchNumber"
        Me.qcbBatchNumber.Size = New System.Drawing.Size(225, 21)
        Me.qcbBatchNumber.TabIndex = 10
        '
        'qtbAcctBal
        '
        Me.qtbAcctBal.AcceptsTab = True
        Me.qtbAcctBal.AllowNegativeNumbers = False
        Me.qtbAcctBal.AssociateLabel = Nothing
        Me.qtbAcctBal.AssociateLabelAutoSize = False
        Me.qtbAcctBal.AssociateLabelHighlightOnFocus = False
        Me.qtbAcctBal.AssociateLabelPadding = 0
        Me.qtbAcctBal.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Above
        Me.qtbAcctBal.AssociateLabelText = Nothing
        Me.qtbAcctBal.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbAcctBal.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbAcctBal.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbAcctBal.ChangeBackColorOnFocus = True
        Me.qtbAcctBal.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.None
        Me.qtbAcctBal.Editable = False
        Me.qtbAcctBal.EnforceLowerCase = False
        Me.qtbAcctBal.EnforceNormalCase = False
        Me.qtbAcctBal.EnforceUpperCase = False
        Me.qtbAcctBal.HasAssociateLabel = False
        Me.qtbAcctBal.Location = New System.Drawing.Point(122, 66)
        Me.qtbAcctBal.MaxLength = 4
        Me.qtbAcctBal.MoneyPrecision = 2
        Me.qtbAcctBal.Name = "qtbAcctBal"
        Me.qtbAcctBal.ReadOnly = True
        Me.qtbAcctBal.Size = New System.Drawing.Size(66, 20)
        Me.qtbAcctBal.TabIndex = 1
        Me.qtbAcctBal.TabStop = False
        '
        'qdpInvoiceDate
        '
        Me.qdpInvoiceDate.AssociateLabel = Nothing
        Me.qdpInvoiceDate.AssociateLabelAutoSize = False
        Me.qdpInvoiceDate.AssociateLabelHighlightOnFocus = False
        Me.qdpInvoiceDate.AssociateLabelPadding = 0
        Me.qdpInvoiceDate.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Above
        Me.qdpInvoiceDate.AssociateLabelText = Nothing
        Me.qdpInvoiceDate.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.qdpInvoiceDate.ChangeBackColorOnFocus = True
        Me.qdpInvoiceDate.CustomFormat = "MM/dd/yyyy"
        Me.qdpInvoiceDate.DateOnError = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateOnErrorSpecs.None
        Me.qdpInvoiceDate.DateTimeFormat = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateTimeFormat.MM_dd_yyyy_forward_slash_separator
        Me.qdpInvoiceDate.Editable = True
        Me.qdpInvoiceDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.qdpInvoiceDate.HasAssociateLabel = False
        Me.qdpInvoiceDate.Location = New System.Drawing.Point(122, 119)
        Me.qdpInvoiceDate.Name = "qdpInvoiceDate"
        Me.qdpInvoiceDate.Size = New System.Drawing.Size(89, 20)
        Me.qdpInvoiceDate.Style = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDatePickerStyle.same_day
        Me.qdpInvoiceDate.TabIndex = 5
        Me.qdpInvoiceDate.TabStop = False
        Me.qdpInvoiceDate.Value = New Date(2007, 9, 19, 0, 0, 0, 0)
        '
        'TeltanorLabel10
        '
        Me.TeltanorLabel10.AutoSize = True
        Me.TeltanorLabel10.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel10.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel10.BorderWidth = 1.3!
        Me.TeltanorLabel10.Location = New System.Drawing.Point(24, 66)
        Me.TeltanorLabel10.Name = "TeltanorLabel10"
        Me.TeltanorLabel10.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel10.Size = New System.Drawing.Size(92, 13)
        Me.TeltanorLabel10.TabIndex = 0
        Me.TeltanorLabel10.Text = "Account Balance:"
        Me.TeltanorLabel10.WillDrawBorder = True
        '
        'TeltanorLabel4
        '
        Me.TeltanorLabel4.AutoSize = True
        Me.TeltanorLabel4.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel4.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel4.BorderWidth = 1.3!
        Me.TeltanorLabel4.Location = New System.Drawing.Point(15, 145)
        Me.TeltanorLabel4.Name = "TeltanorLabel4"
        Me.TeltanorLabel4.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel4.Size = New System.Drawing.Size(101, 13)
        Me.TeltanorLabel4.TabIndex = 6
        Me.TeltanorLabel4.Text = "Invoice Description:"
        Me.TeltanorLabel4.WillDrawBorder = True
        '
        'TeltanorLabel3
        '
        Me.TeltanorLabel3.AutoSize = True
        Me.TeltanorLabel3.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel3.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel3.BorderWidth = 1.3!
        Me.TeltanorLabel3.Location = New System.Drawing.Point(47, 119)
        Me.TeltanorLabel3.Name = "TeltanorLabel3"
        Me.TeltanorLabel3.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel3.Size = New System.Drawing.Size(69, 13)
        Me.TeltanorLabel3.TabIndex = 4
        Me.TeltanorLabel3.Text = "Invoice date:"
        Me.TeltanorLabel3.WillDrawBorder = True
        '
        'TeltanorLabel11
        '
        Me.TeltanorLabel11.AutoSize = True
        Me.TeltanorLabel11.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel11.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel11.BorderWidth = 1.3!
        Me.TeltanorLabel11.Location = New System.Drawing.Point(42, 207)
        Me.TeltanorLabel11.Name = "TeltanorLabel11"
        Me.TeltanorLabel11.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel11.Size = New System.Drawing.Size(74, 13)
        Me.TeltanorLabel11.TabIndex = 11
        Me.TeltanorLabel11.Text = "Payment Due:"
        Me.TeltanorLabel11.WillDrawBorder = True
        '
        'qdpPaymentDue
        '
        Me.qdpPaymentDue.AssociateLabel = Nothing
        Me.qdpPaymentDue.AssociateLabelAutoSize = False
        Me.qdpPaymentDue.AssociateLabelHighlightOnFocus = False
        Me.qdpPaymentDue.AssociateLabelPadding = 0
        Me.qdpPaymentDue.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Above
        Me.qdpPaymentDue.AssociateLabelText = Nothing
        Me.qdpPaymentDue.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.qdpPaymentDue.ChangeBackColorOnFocus = True
        Me.qdpPaymentDue.CustomFormat = "MM/dd/yyyy"
        Me.qdpPaymentDue.DateOnError = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateOnErrorSpecs.None
        Me.qdpPaymentDue.DateTimeFormat = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateTimeFormat.MM_dd_yyyy_forward_slash_separator
        Me.qdpPaymentDue.Editable = False
        Me.qdpPaymentDue.Enabled = False
        Me.qdpPaymentDue.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.qdpPaymentDue.HasAssociateLabel = False
        Me.qdpPaymentDue.Location = New System.Drawing.Point(122, 203)
        Me.qdpPaymentDue.Name = "qdpPaymentDue"
        Me.qdpPaymentDue.Size = New System.Drawing.Size(89, 20)
        Me.qdpPaymentDue.Style = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDatePickerStyle.same_day
        Me.qdpPaymentDue.TabIndex = 12
        Me.qdpPaymentDue.TabStop = False
        Me.qdpPaymentDue.Value = New Date(2007, 9, 19, 0, 0, 0, 0)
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
        'frmChangePOPayment
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(435, 445)
        Me.Controls.Add(Me.tsPOPayments)
        Me.Controls.Add(Me.qtbDescription)
        Me.Controls.Add(Me.TeltanorLabel11)
        Me.Controls.Add(Me.qdpPaymentDue)
        Me.Controls.Add(Me.qtbRemitName)
        Me.Controls.Add(Me.TeltanorLabel9)
        Me.Controls.Add(Me.TeltanorLabel3)
        Me.Controls.Add(Me.TeltanorLabel4)
        Me.Controls.Add(Me.TeltanorLabel10)
        Me.Controls.Add(Me.TeltanorLabel6)
        Me.Controls.Add(Me.qdpInvoiceDate)
        Me.Controls.Add(Me.qtbPayment)
        Me.Controls.Add(Me.qtbAcctBal)
        Me.Controls.Add(Me.qcbVendorAddress)
        Me.Controls.Add(Me.qcbBatchNumber)
        Me.Controls.Add(Me.TeltanorLabel7)
        Me.Controls.Add(Me.qcbStatus)
        Me.Controls.Add(Me.qcb1099)
        Me.Controls.Add(Me.TeltanorLabel1)
        Me.Controls.Add(Me.qcbDiscountFlag)
        Me.Controls.Add(Me.TeltanorLabel8)
        Me.Controls.Add(Me.TeltanorLabel5)
        Me.Controls.Add(Me.qtbLiquidate)
        Me.Controls.Add(Me.TeltanorLabel2)
        Me.Controls.Add(Me.qcbBatchRefresh)
        Me.Controls.Add(Me.qcbUseTax)
        Me.KeyPreview = True
        Me.Name = "frmChangePOPayment"
        Me.Text = "frmChangePOPayment"
        Me.tsPOPayments.ResumeLayout(False)
        Me.tsPOPayments.PerformLayout()
        CType(Me._POPaymentsBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip_MessagePanel.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tsPOPayments As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbCancel As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbPrintScreen As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbFirst As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbPrevious As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbNext As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbLast As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbClear As System.Windows.Forms.ToolStripButton
    Friend WithEvents TeltanorLabel9 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qtbRemitName As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents qtbPayment As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents qcbVendorAddress As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents qcbDiscountFlag As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents TeltanorLabel6 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel7 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qcb1099 As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents qtbLiquidate As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents qcbUseTax As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents TeltanorLabel5 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel8 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qcbBatchNumber As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents qcbBatchRefresh As TELTANORSystem.GUI.Controls.TELTANORCommandButton
    Friend WithEvents TeltanorLabel1 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel2 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qdpInvoiceDate As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
    Friend WithEvents TeltanorLabel4 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qtbDescription As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents qcbStatus As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents TeltanorLabel3 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qtbAcctBal As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel10 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents _POPaymentsBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents tsbReturn As System.Windows.Forms.ToolStripButton
    Friend WithEvents TeltanorLabel11 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qdpPaymentDue As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
    Friend WithEvents ContextMenuStrip_MessagePanel As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmsMessagePanel_Copy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsMessagePanel_Clear As System.Windows.Forms.ToolStripMenuItem

End Class
