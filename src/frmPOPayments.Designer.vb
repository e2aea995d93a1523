<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPOPayments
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPOPayments))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.tsPOPayments = New System.Windows.Forms.ToolStrip()
        Me.tsbSaveandReturn = New System.Windows.Forms.ToolStripButton()
        Me.tsbSaveandStay = New System.Windows.Forms.ToolStripButton()
        Me.tsbAdd = New System.Windows.Forms.ToolStripButton()
        Me.tsbDelete = New System.Windows.Forms.ToolStripButton()
        Me.tsbChange = New System.Windows.Forms.ToolStripButton()
        Me.tsbInspect = New System.Windows.Forms.ToolStripButton()
        Me.tsbCancel = New System.Windows.Forms.ToolStripButton()
        Me.tsSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbPrintScreen = New System.Windows.Forms.ToolStripButton()
        Me.tsbGridOutput = New System.Windows.Forms.ToolStripButton()
        Me.tsbInstaprint = New System.Windows.Forms.ToolStripButton()
        Me.POPayments = New System.Windows.Forms.SplitContainer()
        Me.qgPOPayments = New TELTANORSystem.GUI.Controls.TELTANORGridNET()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lnkAttachments = New System.Windows.Forms.LinkLabel()
        Me.qtbVendorName = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.qtbDescription = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.qtbDiscount = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel2 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel1 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qtbPONumber = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.qtbAddlAddress = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel7 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel8 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qtbVendorNumber = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel3 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel6 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qtbReqNumber = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.qgPOPaymentDetail = New TELTANORSystem.GUI.Controls.TELTANORGridNET()
        Me.colPayStatus = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPayDate = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2Column()
        Me.colPayInvoiceDesc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPayLiquidate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPayBalance = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPayPayment = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPayUT = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPay1099 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPayDatePaid = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2Column()
        Me.colPayWarrant = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPayBatch = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPayHoldFlag = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPayRecStat = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._POPaymentsBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me._POPaymentsDetailBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.ContextMenuStrip_MessagePanel = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmsMessagePanel_Copy = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsMessagePanel_Clear = New System.Windows.Forms.ToolStripMenuItem()
        Me.colAcctNumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOrigAmount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCurrent = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colStatus = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBalance = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colLineNo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tsPOPayments.SuspendLayout()
        CType(Me.POPayments, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.POPayments.Panel1.SuspendLayout()
        Me.POPayments.Panel2.SuspendLayout()
        Me.POPayments.SuspendLayout()
        CType(Me.qgPOPayments, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.qgPOPaymentDetail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._POPaymentsBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._POPaymentsDetailBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip_MessagePanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'tsPOPayments
        '
        Me.tsPOPayments.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.tsPOPayments.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbSaveandReturn, Me.tsbSaveandStay, Me.tsbAdd, Me.tsbDelete, Me.tsbChange, Me.tsbInspect, Me.tsbCancel, Me.tsSeparator, Me.tsbPrintScreen, Me.tsbGridOutput, Me.tsbInstaprint})
        Me.tsPOPayments.Location = New System.Drawing.Point(0, 0)
        Me.tsPOPayments.Name = "tsPOPayments"
        Me.tsPOPayments.Size = New System.Drawing.Size(716, 31)
        Me.tsPOPayments.TabIndex = 1
        Me.tsPOPayments.Text = "ToolStrip1"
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
        'tsbCancel
        '
        Me.tsbCancel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbCancel.Image = CType(resources.GetObject("tsbCancel.Image"), System.Drawing.Image)
        Me.tsbCancel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbCancel.Name = "tsbCancel"
        Me.tsbCancel.Size = New System.Drawing.Size(28, 28)
        Me.tsbCancel.Text = "Cancel"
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
        'tsbInstaprint
        '
        Me.tsbInstaprint.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbInstaprint.Image = CType(resources.GetObject("tsbInstaprint.Image"), System.Drawing.Image)
        Me.tsbInstaprint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbInstaprint.Name = "tsbInstaprint"
        Me.tsbInstaprint.Size = New System.Drawing.Size(28, 28)
        Me.tsbInstaprint.Text = "Instaprint"
        '
        'POPayments
        '
        Me.POPayments.Dock = System.Windows.Forms.DockStyle.Fill
        Me.POPayments.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.POPayments.Location = New System.Drawing.Point(0, 31)
        Me.POPayments.Name = "POPayments"
        Me.POPayments.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'POPayments.Panel1
        '
        Me.POPayments.Panel1.Controls.Add(Me.qgPOPayments)
        Me.POPayments.Panel1.Controls.Add(Me.Panel1)
        '
        'POPayments.Panel2
        '
        Me.POPayments.Panel2.Controls.Add(Me.qgPOPaymentDetail)
        Me.POPayments.Size = New System.Drawing.Size(716, 447)
        Me.POPayments.SplitterDistance = 200
        Me.POPayments.TabIndex = 2
        '
        'qgPOPayments
        '
        Me.qgPOPayments.AllowAddNew = False
        Me.qgPOPayments.AllowUserToAddRows = False
        Me.qgPOPayments.AllowUserToDeleteRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qgPOPayments.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.qgPOPayments.AutoTabInReadOnlyCell = False
        Me.qgPOPayments.BackgroundColor = System.Drawing.SystemColors.Control
        Me.qgPOPayments.ChangeCellOnRightClick = False
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.qgPOPayments.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.qgPOPayments.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.qgPOPayments.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colAcctNumber, Me.colOrigAmount, Me.colCurrent, Me.colStatus, Me.colBalance, Me.colLineNo})
        Me.qgPOPayments.ColumnType = TELTANORSystem.GUI.Controls.TELTANORGridNET.GridColumnType.AlwaysBasicTextBox
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.qgPOPayments.DefaultCellStyle = DataGridViewCellStyle3
        Me.qgPOPayments.Dock = System.Windows.Forms.DockStyle.Fill
        Me.qgPOPayments.Editable = False
        Me.qgPOPayments.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.qgPOPayments.FileSaveLocation = Nothing
        Me.qgPOPayments.GlobalGLDSYSDistrict = Nothing
        Me.qgPOPayments.GridBold = False
        Me.qgPOPayments.GridFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.qgPOPayments.GrowingCombo = False
        Me.qgPOPayments.HeaderBold = False
        Me.qgPOPayments.HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.qgPOPayments.ImportAllowFixedLengthFile = False
        Me.qgPOPayments.ImportAppendData = True
        Me.qgPOPayments.ImportBypassRowsWithDuplicateData = False
        Me.qgPOPayments.ImportColumns = 0
        Me.qgPOPayments.ImportFileLocation = Nothing
        Me.qgPOPayments.ImportFixedLengthFileFilter = ""
        Me.qgPOPayments.ImportFixedLengthFileFilterCol = -1
        Me.qgPOPayments.ImportMaximumRows = 10000
        Me.qgPOPayments.ImportProcessEveryAcctLine = False
        Me.qgPOPayments.ImportRemoveHeader = True
        Me.qgPOPayments.ImportReturnFixedLengthFileRow = False
        Me.qgPOPayments.InterceptTabs = True
        Me.qgPOPayments.JustCalculateNoOfPages = False
        Me.qgPOPayments.Location = New System.Drawing.Point(0, 117)
        Me.qgPOPayments.MultiSelect = False
        Me.qgPOPayments.Name = "qgPOPayments"
        Me.qgPOPayments.Persistence = False
        Me.qgPOPayments.PresetNewAccountClassColumnWithWildCards = False
        Me.qgPOPayments.ProcessBackTabKeyPressed = False
        Me.qgPOPayments.RowHeight = 22
        Me.qgPOPayments.Size = New System.Drawing.Size(716, 83)
        Me.qgPOPayments.SmartCombo = False
        Me.qgPOPayments.TabIndex = 72
        Me.qgPOPayments.WordWrap = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lnkAttachments)
        Me.Panel1.Controls.Add(Me.qtbVendorName)
        Me.Panel1.Controls.Add(Me.qtbDescription)
        Me.Panel1.Controls.Add(Me.qtbDiscount)
        Me.Panel1.Controls.Add(Me.TeltanorLabel2)
        Me.Panel1.Controls.Add(Me.TeltanorLabel1)
        Me.Panel1.Controls.Add(Me.qtbPONumber)
        Me.Panel1.Controls.Add(Me.qtbAddlAddress)
        Me.Panel1.Controls.Add(Me.TeltanorLabel7)
        Me.Panel1.Controls.Add(Me.TeltanorLabel8)
        Me.Panel1.Controls.Add(Me.qtbVendorNumber)
        Me.Panel1.Controls.Add(Me.TeltanorLabel3)
        Me.Panel1.Controls.Add(Me.TeltanorLabel6)
        Me.Panel1.Controls.Add(Me.qtbReqNumber)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(716, 117)
        Me.Panel1.TabIndex = 72
        '
        'lnkAttachments
        '
        Me.lnkAttachments.AutoSize = True
        Me.lnkAttachments.Location = New System.Drawing.Point(597, 71)
        Me.lnkAttachments.Name = "lnkAttachments"
        Me.lnkAttachments.Size = New System.Drawing.Size(59, 13)
        Me.lnkAttachments.TabIndex = 73
        Me.lnkAttachments.TabStop = True
        Me.lnkAttachments.Text = "LinkLabel1"
        '
        'qtbVendorName
        '
        Me.qtbVendorName.AllowNegativeNumbers = False
        Me.qtbVendorName.AssociateLabel = Nothing
        Me.qtbVendorName.AssociateLabelAutoSize = False
        Me.qtbVendorName.AssociateLabelHighlightOnFocus = False
        Me.qtbVendorName.AssociateLabelPadding = 0
        Me.qtbVendorName.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.ControlLeft
        Me.qtbVendorName.AssociateLabelText = Nothing
        Me.qtbVendorName.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbVendorName.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbVendorName.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbVendorName.ChangeBackColorOnFocus = True
        Me.qtbVendorName.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.All
        Me.qtbVendorName.Editable = False
        Me.qtbVendorName.EnforceLowerCase = False
        Me.qtbVendorName.EnforceNormalCase = False
        Me.qtbVendorName.EnforceUpperCase = False
        Me.qtbVendorName.HasAssociateLabel = False
        Me.qtbVendorName.Location = New System.Drawing.Point(284, 68)
        Me.qtbVendorName.MoneyPrecision = 2
        Me.qtbVendorName.Name = "qtbVendorName"
        Me.qtbVendorName.ReadOnly = True
        Me.qtbVendorName.Size = New System.Drawing.Size(154, 20)
        Me.qtbVendorName.StripTabsAndNewlinesFromClipboardText = False
        Me.qtbVendorName.StripTabsFromClipboardText = True
        Me.qtbVendorName.TabIndex = 72
        '
        'qtbDescription
        '
        Me.qtbDescription.AllowNegativeNumbers = False
        Me.qtbDescription.AssociateLabel = Nothing
        Me.qtbDescription.AssociateLabelAutoSize = False
        Me.qtbDescription.AssociateLabelHighlightOnFocus = False
        Me.qtbDescription.AssociateLabelPadding = 0
        Me.qtbDescription.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.ControlLeft
        Me.qtbDescription.AssociateLabelText = Nothing
        Me.qtbDescription.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbDescription.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbDescription.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbDescription.ChangeBackColorOnFocus = True
        Me.qtbDescription.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.All
        Me.qtbDescription.Editable = False
        Me.qtbDescription.EnforceLowerCase = False
        Me.qtbDescription.EnforceNormalCase = False
        Me.qtbDescription.EnforceUpperCase = False
        Me.qtbDescription.HasAssociateLabel = False
        Me.qtbDescription.Location = New System.Drawing.Point(516, 32)
        Me.qtbDescription.MoneyPrecision = 2
        Me.qtbDescription.Name = "qtbDescription"
        Me.qtbDescription.ReadOnly = True
        Me.qtbDescription.Size = New System.Drawing.Size(183, 20)
        Me.qtbDescription.StripTabsAndNewlinesFromClipboardText = False
        Me.qtbDescription.StripTabsFromClipboardText = True
        Me.qtbDescription.TabIndex = 62
        '
        'qtbDiscount
        '
        Me.qtbDiscount.AllowNegativeNumbers = False
        Me.qtbDiscount.AssociateLabel = Nothing
        Me.qtbDiscount.AssociateLabelAutoSize = False
        Me.qtbDiscount.AssociateLabelHighlightOnFocus = False
        Me.qtbDiscount.AssociateLabelPadding = 0
        Me.qtbDiscount.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.ControlLeft
        Me.qtbDiscount.AssociateLabelText = Nothing
        Me.qtbDiscount.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbDiscount.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbDiscount.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbDiscount.ChangeBackColorOnFocus = True
        Me.qtbDiscount.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.All
        Me.qtbDiscount.Editable = False
        Me.qtbDiscount.EnforceLowerCase = False
        Me.qtbDiscount.EnforceNormalCase = False
        Me.qtbDiscount.EnforceUpperCase = False
        Me.qtbDiscount.HasAssociateLabel = False
        Me.qtbDiscount.Location = New System.Drawing.Point(516, 68)
        Me.qtbDiscount.MaxLength = 4
        Me.qtbDiscount.MoneyPrecision = 2
        Me.qtbDiscount.Name = "qtbDiscount"
        Me.qtbDiscount.ReadOnly = True
        Me.qtbDiscount.Size = New System.Drawing.Size(66, 20)
        Me.qtbDiscount.StripTabsAndNewlinesFromClipboardText = False
        Me.qtbDiscount.StripTabsFromClipboardText = True
        Me.qtbDiscount.TabIndex = 70
        Me.qtbDiscount.TabStop = False
        '
        'TeltanorLabel2
        '
        Me.TeltanorLabel2.AutoSize = True
        Me.TeltanorLabel2.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel2.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel2.BorderWidth = 1.3!
        Me.TeltanorLabel2.Location = New System.Drawing.Point(455, 68)
        Me.TeltanorLabel2.Name = "TeltanorLabel2"
        Me.TeltanorLabel2.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel2.Size = New System.Drawing.Size(52, 13)
        Me.TeltanorLabel2.TabIndex = 71
        Me.TeltanorLabel2.Text = "Discount:"
        Me.TeltanorLabel2.WillDrawBorder = True
        '
        'TeltanorLabel1
        '
        Me.TeltanorLabel1.AutoSize = True
        Me.TeltanorLabel1.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel1.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel1.BorderWidth = 1.3!
        Me.TeltanorLabel1.Location = New System.Drawing.Point(195, 35)
        Me.TeltanorLabel1.Name = "TeltanorLabel1"
        Me.TeltanorLabel1.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel1.Size = New System.Drawing.Size(65, 13)
        Me.TeltanorLabel1.TabIndex = 2
        Me.TeltanorLabel1.Text = "PO Number:"
        Me.TeltanorLabel1.WillDrawBorder = True
        '
        'qtbPONumber
        '
        Me.qtbPONumber.AllowNegativeNumbers = False
        Me.qtbPONumber.AssociateLabel = Nothing
        Me.qtbPONumber.AssociateLabelAutoSize = False
        Me.qtbPONumber.AssociateLabelHighlightOnFocus = False
        Me.qtbPONumber.AssociateLabelPadding = 0
        Me.qtbPONumber.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.ControlLeft
        Me.qtbPONumber.AssociateLabelText = Nothing
        Me.qtbPONumber.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbPONumber.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbPONumber.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbPONumber.ChangeBackColorOnFocus = True
        Me.qtbPONumber.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.All
        Me.qtbPONumber.Editable = False
        Me.qtbPONumber.EnforceLowerCase = False
        Me.qtbPONumber.EnforceNormalCase = False
        Me.qtbPONumber.EnforceUpperCase = False
        Me.qtbPONumber.HasAssociateLabel = False
        Me.qtbPONumber.Location = New System.Drawing.Point(325, 32)
        Me.qtbPONumber.MoneyPrecision = 2
        Me.qtbPONumber.Name = "qtbPONumber"
        Me.qtbPONumber.ReadOnly = True
        Me.qtbPONumber.Size = New System.Drawing.Size(113, 20)
        Me.qtbPONumber.StripTabsAndNewlinesFromClipboardText = False
        Me.qtbPONumber.StripTabsFromClipboardText = True
        Me.qtbPONumber.TabIndex = 3
        '
        'qtbAddlAddress
        '
        Me.qtbAddlAddress.AllowNegativeNumbers = False
        Me.qtbAddlAddress.AssociateLabel = Nothing
        Me.qtbAddlAddress.AssociateLabelAutoSize = False
        Me.qtbAddlAddress.AssociateLabelHighlightOnFocus = False
        Me.qtbAddlAddress.AssociateLabelPadding = 0
        Me.qtbAddlAddress.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.ControlLeft
        Me.qtbAddlAddress.AssociateLabelText = Nothing
        Me.qtbAddlAddress.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbAddlAddress.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbAddlAddress.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbAddlAddress.ChangeBackColorOnFocus = True
        Me.qtbAddlAddress.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.All
        Me.qtbAddlAddress.Editable = False
        Me.qtbAddlAddress.EnforceLowerCase = False
        Me.qtbAddlAddress.EnforceNormalCase = False
        Me.qtbAddlAddress.EnforceUpperCase = False
        Me.qtbAddlAddress.HasAssociateLabel = False
        Me.qtbAddlAddress.Location = New System.Drawing.Point(245, 68)
        Me.qtbAddlAddress.MoneyPrecision = 2
        Me.qtbAddlAddress.Name = "qtbAddlAddress"
        Me.qtbAddlAddress.ReadOnly = True
        Me.qtbAddlAddress.Size = New System.Drawing.Size(33, 20)
        Me.qtbAddlAddress.StripTabsAndNewlinesFromClipboardText = False
        Me.qtbAddlAddress.StripTabsFromClipboardText = True
        Me.qtbAddlAddress.TabIndex = 69
        '
        'TeltanorLabel7
        '
        Me.TeltanorLabel7.AutoSize = True
        Me.TeltanorLabel7.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel7.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel7.BorderWidth = 1.3!
        Me.TeltanorLabel7.Location = New System.Drawing.Point(225, 68)
        Me.TeltanorLabel7.Name = "TeltanorLabel7"
        Me.TeltanorLabel7.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel7.Size = New System.Drawing.Size(12, 13)
        Me.TeltanorLabel7.TabIndex = 68
        Me.TeltanorLabel7.Text = "/"
        Me.TeltanorLabel7.WillDrawBorder = True
        '
        'TeltanorLabel8
        '
        Me.TeltanorLabel8.AutoSize = True
        Me.TeltanorLabel8.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel8.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel8.BorderWidth = 1.3!
        Me.TeltanorLabel8.Location = New System.Drawing.Point(444, 36)
        Me.TeltanorLabel8.Name = "TeltanorLabel8"
        Me.TeltanorLabel8.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel8.Size = New System.Drawing.Size(63, 13)
        Me.TeltanorLabel8.TabIndex = 61
        Me.TeltanorLabel8.Text = "Description:"
        Me.TeltanorLabel8.WillDrawBorder = True
        '
        'qtbVendorNumber
        '
        Me.qtbVendorNumber.AllowNegativeNumbers = False
        Me.qtbVendorNumber.AssociateLabel = Nothing
        Me.qtbVendorNumber.AssociateLabelAutoSize = False
        Me.qtbVendorNumber.AssociateLabelHighlightOnFocus = False
        Me.qtbVendorNumber.AssociateLabelPadding = 0
        Me.qtbVendorNumber.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.ControlLeft
        Me.qtbVendorNumber.AssociateLabelText = Nothing
        Me.qtbVendorNumber.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbVendorNumber.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbVendorNumber.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbVendorNumber.ChangeBackColorOnFocus = True
        Me.qtbVendorNumber.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.All
        Me.qtbVendorNumber.Editable = False
        Me.qtbVendorNumber.EnforceLowerCase = False
        Me.qtbVendorNumber.EnforceNormalCase = False
        Me.qtbVendorNumber.EnforceUpperCase = False
        Me.qtbVendorNumber.HasAssociateLabel = False
        Me.qtbVendorNumber.Location = New System.Drawing.Point(116, 68)
        Me.qtbVendorNumber.MaxLength = 6
        Me.qtbVendorNumber.MoneyPrecision = 2
        Me.qtbVendorNumber.Name = "qtbVendorNumber"
        Me.qtbVendorNumber.ReadOnly = True
        Me.qtbVendorNumber.Size = New System.Drawing.Size(103, 20)
        Me.qtbVendorNumber.StripTabsAndNewlinesFromClipboardText = False
        Me.qtbVendorNumber.StripTabsFromClipboardText = True
        Me.qtbVendorNumber.TabIndex = 67
        '
        'TeltanorLabel3
        '
        Me.TeltanorLabel3.AutoSize = True
        Me.TeltanorLabel3.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel3.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel3.BorderWidth = 1.3!
        Me.TeltanorLabel3.Location = New System.Drawing.Point(9, 36)
        Me.TeltanorLabel3.Name = "TeltanorLabel3"
        Me.TeltanorLabel3.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel3.Size = New System.Drawing.Size(102, 13)
        Me.TeltanorLabel3.TabIndex = 63
        Me.TeltanorLabel3.Text = "Requisition Number:"
        Me.TeltanorLabel3.WillDrawBorder = True
        '
        'TeltanorLabel6
        '
        Me.TeltanorLabel6.AutoSize = True
        Me.TeltanorLabel6.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel6.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel6.BorderWidth = 1.3!
        Me.TeltanorLabel6.Location = New System.Drawing.Point(6, 68)
        Me.TeltanorLabel6.Name = "TeltanorLabel6"
        Me.TeltanorLabel6.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel6.Size = New System.Drawing.Size(104, 13)
        Me.TeltanorLabel6.TabIndex = 66
        Me.TeltanorLabel6.Text = "Vendor No/Address:"
        Me.TeltanorLabel6.WillDrawBorder = True
        '
        'qtbReqNumber
        '
        Me.qtbReqNumber.AllowNegativeNumbers = False
        Me.qtbReqNumber.AssociateLabel = Nothing
        Me.qtbReqNumber.AssociateLabelAutoSize = False
        Me.qtbReqNumber.AssociateLabelHighlightOnFocus = False
        Me.qtbReqNumber.AssociateLabelPadding = 0
        Me.qtbReqNumber.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.ControlLeft
        Me.qtbReqNumber.AssociateLabelText = Nothing
        Me.qtbReqNumber.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbReqNumber.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbReqNumber.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbReqNumber.ChangeBackColorOnFocus = True
        Me.qtbReqNumber.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.All
        Me.qtbReqNumber.Editable = False
        Me.qtbReqNumber.EnforceLowerCase = False
        Me.qtbReqNumber.EnforceNormalCase = False
        Me.qtbReqNumber.EnforceUpperCase = False
        Me.qtbReqNumber.HasAssociateLabel = False
        Me.qtbReqNumber.Location = New System.Drawing.Point(117, 33)
        Me.qtbReqNumber.MoneyPrecision = 2
        Me.qtbReqNumber.Name = "qtbReqNumber"
        Me.qtbReqNumber.ReadOnly = True
        Me.qtbReqNumber.Size = New System.Drawing.Size(54, 20)
        Me.qtbReqNumber.StripTabsAndNewlinesFromClipboardText = False
        Me.qtbReqNumber.StripTabsFromClipboardText = True
        Me.qtbReqNumber.TabIndex = 64
        '
        'qgPOPaymentDetail
        '
        Me.qgPOPaymentDetail.AllowAddNew = False
        Me.qgPOPaymentDetail.AllowUserToAddRows = False
        Me.qgPOPaymentDetail.AllowUserToDeleteRows = False
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qgPOPaymentDetail.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle4
        Me.qgPOPaymentDetail.AutoTabInReadOnlyCell = False
        Me.qgPOPaymentDetail.BackgroundColor = System.Drawing.SystemColors.Control
        Me.qgPOPaymentDetail.ChangeCellOnRightClick = False
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.qgPOPaymentDetail.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.qgPOPaymentDetail.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.qgPOPaymentDetail.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colPayStatus, Me.colPayDate, Me.colPayInvoiceDesc, Me.colPayLiquidate, Me.colPayBalance, Me.colPayPayment, Me.colPayUT, Me.colPay1099, Me.colPayDatePaid, Me.colPayWarrant, Me.colPayBatch, Me.colPayHoldFlag, Me.colPayRecStat})
        Me.qgPOPaymentDetail.ColumnType = TELTANORSystem.GUI.Controls.TELTANORGridNET.GridColumnType.AlwaysBasicTextBox
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.qgPOPaymentDetail.DefaultCellStyle = DataGridViewCellStyle6
        Me.qgPOPaymentDetail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.qgPOPaymentDetail.Editable = False
        Me.qgPOPaymentDetail.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.qgPOPaymentDetail.FileSaveLocation = Nothing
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
        Me.qgPOPaymentDetail.Size = New System.Drawing.Size(716, 243)
        Me.qgPOPaymentDetail.SmartCombo = False
        Me.qgPOPaymentDetail.TabIndex = 73
        Me.qgPOPaymentDetail.WordWrap = True
        '
        'colPayStatus
        '
        Me.colPayStatus.DataPropertyName = "colPayStatus"
        Me.colPayStatus.HeaderText = "Status"
        Me.colPayStatus.Name = "colPayStatus"
        Me.colPayStatus.Width = 50
        '
        'colPayDate
        '
        Me.colPayDate.DataPropertyName = "colPayDate"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colPayDate.DefaultCellStyle = DataGridViewCellStyle7
        Me.colPayDate.HeaderText = "Date"
        Me.colPayDate.Name = "colPayDate"
        Me.colPayDate.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colPayDate.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'colPayInvoiceDesc
        '
        Me.colPayInvoiceDesc.DataPropertyName = "colPayInvoiceDesc"
        Me.colPayInvoiceDesc.HeaderText = "Invoice Description"
        Me.colPayInvoiceDesc.Name = "colPayInvoiceDesc"
        Me.colPayInvoiceDesc.Width = 200
        '
        'colPayLiquidate
        '
        Me.colPayLiquidate.DataPropertyName = "colPayLiquidate"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle10.Format = "N2"
        DataGridViewCellStyle10.NullValue = "0"
        Me.colPayLiquidate.DefaultCellStyle = DataGridViewCellStyle10
        Me.colPayLiquidate.HeaderText = "$ Liquidate"
        Me.colPayLiquidate.Name = "colPayLiquidate"
        '
        'colPayBalance
        '
        Me.colPayBalance.DataPropertyName = "colPayBalance"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle11.Format = "N2"
        DataGridViewCellStyle11.NullValue = "0"
        Me.colPayBalance.DefaultCellStyle = DataGridViewCellStyle11
        Me.colPayBalance.HeaderText = "$ Balance"
        Me.colPayBalance.Name = "colPayBalance"
        '
        'colPayPayment
        '
        Me.colPayPayment.DataPropertyName = "colPayPayment"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle8.Format = "N2"
        DataGridViewCellStyle8.NullValue = "0"
        Me.colPayPayment.DefaultCellStyle = DataGridViewCellStyle8
        Me.colPayPayment.HeaderText = "$ Payment"
        Me.colPayPayment.Name = "colPayPayment"
        '
        'colPayUT
        '
        Me.colPayUT.DataPropertyName = "colPayUT"
        Me.colPayUT.HeaderText = "Use Tax"
        Me.colPayUT.Name = "colPayUT"
        Me.colPayUT.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colPayUT.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colPay1099
        '
        Me.colPay1099.DataPropertyName = "colPay1099"
        Me.colPay1099.HeaderText = "1099"
        Me.colPay1099.Name = "colPay1099"
        Me.colPay1099.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colPay1099.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colPayDatePaid
        '
        Me.colPayDatePaid.DataPropertyName = "colPayDatePaid"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colPayDatePaid.DefaultCellStyle = DataGridViewCellStyle9
        Me.colPayDatePaid.HeaderText = "Date Paid"
        Me.colPayDatePaid.Name = "colPayDatePaid"
        Me.colPayDatePaid.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colPayDatePaid.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'colPayWarrant
        '
        Me.colPayWarrant.DataPropertyName = "colPayWarrant"
        Me.colPayWarrant.HeaderText = "Warrant"
        Me.colPayWarrant.Name = "colPayWarrant"
        Me.colPayWarrant.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colPayWarrant.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colPayBatch
        '
        Me.colPayBatch.DataPropertyName = "colPayBatch"
        Me.colPayBatch.HeaderText = "Batch"
        Me.colPayBatch.Name = "colPayBatch"
        Me.colPayBatch.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colPayBatch.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colPayBatch.Width = 75
        '
        'colPayHoldFlag
        '
        Me.colPayHoldFlag.DataPropertyName = "colPayHoldFlag"
        Me.colPayHoldFlag.HeaderText = "Hold Flag"
        Me.colPayHoldFlag.Name = "colPayHoldFlag"
        Me.colPayHoldFlag.Width = 50
        '
        'colPayRecStat
        '
        Me.colPayRecStat.DataPropertyName = "colPayRecStat"
        Me.colPayRecStat.HeaderText = "RecordStat"
        Me.colPayRecStat.Name = "colPayRecStat"
        Me.colPayRecStat.Visible = False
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
        'colAcctNumber
        '
        Me.colAcctNumber.DataPropertyName = "colAcctNumber"
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle12.Padding = New System.Windows.Forms.Padding(4, 0, 0, 0)
        Me.colAcctNumber.DefaultCellStyle = DataGridViewCellStyle12
        Me.colAcctNumber.HeaderText = "Account Number"
        Me.colAcctNumber.Name = "colAcctNumber"
        Me.colAcctNumber.ReadOnly = True
        Me.colAcctNumber.Width = 400
        '
        'colOrigAmount
        '
        Me.colOrigAmount.DataPropertyName = "colOrigAmount"
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle13.Format = "N2"
        DataGridViewCellStyle13.NullValue = "0"
        Me.colOrigAmount.DefaultCellStyle = DataGridViewCellStyle13
        Me.colOrigAmount.HeaderText = "$ Original"
        Me.colOrigAmount.Name = "colOrigAmount"
        Me.colOrigAmount.ReadOnly = True
        '
        'colCurrent
        '
        Me.colCurrent.DataPropertyName = "colCurrent"
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle14.Format = "N2"
        DataGridViewCellStyle14.NullValue = "0"
        Me.colCurrent.DefaultCellStyle = DataGridViewCellStyle14
        Me.colCurrent.HeaderText = "$ Amount"
        Me.colCurrent.Name = "colCurrent"
        Me.colCurrent.ReadOnly = True
        '
        'colStatus
        '
        Me.colStatus.DataPropertyName = "colStatus"
        Me.colStatus.HeaderText = "Status"
        Me.colStatus.Name = "colStatus"
        Me.colStatus.ReadOnly = True
        Me.colStatus.Width = 40
        '
        'colBalance
        '
        Me.colBalance.DataPropertyName = "colBalance"
        Me.colBalance.HeaderText = "Balance"
        Me.colBalance.Name = "colBalance"
        Me.colBalance.ReadOnly = True
        '
        'colLineNo
        '
        Me.colLineNo.DataPropertyName = "colLineNo"
        Me.colLineNo.HeaderText = "LineNo"
        Me.colLineNo.Name = "colLineNo"
        Me.colLineNo.ReadOnly = True
        Me.colLineNo.Visible = False
        '
        'frmPOPayments
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(716, 478)
        Me.Controls.Add(Me.POPayments)
        Me.Controls.Add(Me.tsPOPayments)
        Me.KeyPreview = True
        Me.Name = "frmPOPayments"
        Me.Text = "PO Payment - Payments"
        Me.tsPOPayments.ResumeLayout(False)
        Me.tsPOPayments.PerformLayout()
        Me.POPayments.Panel1.ResumeLayout(False)
        Me.POPayments.Panel2.ResumeLayout(False)
        CType(Me.POPayments, System.ComponentModel.ISupportInitialize).EndInit()
        Me.POPayments.ResumeLayout(False)
        CType(Me.qgPOPayments, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.qgPOPaymentDetail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._POPaymentsBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._POPaymentsDetailBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip_MessagePanel.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tsPOPayments As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbSaveandReturn As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbSaveandStay As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbDelete As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbChange As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbInspect As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbCancel As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbPrintScreen As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbGridOutput As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbInstaprint As System.Windows.Forms.ToolStripButton
    Friend WithEvents _POPaymentsBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents _POPaymentsDetailBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents TeltanorLabel1 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qtbPONumber As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel8 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qtbDescription As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel3 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qtbReqNumber As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel6 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qtbVendorNumber As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel7 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qtbAddlAddress As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel2 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qtbDiscount As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents POPayments As System.Windows.Forms.SplitContainer
    Friend WithEvents qgPOPayments As TELTANORSystem.GUI.Controls.TELTANORGridNET
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents qgPOPaymentDetail As TELTANORSystem.GUI.Controls.TELTANORGridNET
    Friend WithEvents qtbVendorName As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents tsbAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents colPayStatus As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPayDate As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2Column
    Friend WithEvents colPayInvoiceDesc As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPayLiquidate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPayBalance As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPayPayment As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPayUT As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPay1099 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPayDatePaid As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2Column
    Friend WithEvents colPayWarrant As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPayBatch As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPayHoldFlag As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPayRecStat As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ContextMenuStrip_MessagePanel As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmsMessagePanel_Copy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsMessagePanel_Clear As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lnkAttachments As System.Windows.Forms.LinkLabel
    Friend WithEvents colAcctNumber As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colOrigAmount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCurrent As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colStatus As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colBalance As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colLineNo As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
