<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmIncreaseRCBalance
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmIncreaseRCBalance))
        Me.tsPVInfo = New System.Windows.Forms.ToolStrip()
        Me.tsbSaveandReturn = New System.Windows.Forms.ToolStripButton()
        Me.tsbSaveandStay = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbPrintScreen = New System.Windows.Forms.ToolStripButton()
        Me.tsSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbStopVendorLookup = New System.Windows.Forms.ToolStripButton()
        Me.tsbStopAccountLookup = New System.Windows.Forms.ToolStripButton()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFile_Exit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOptions = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOptions_SaveAndReturn = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOptions_SaveAndStay = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuOptions_PrintScreen = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUserSec = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUS_AccessFlag = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUS_AllowAddRC = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUS_AllowDeleteRC = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUS_AllowChangeUnpaidRC = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUS_AllowIncreaseRCBalance = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.qcbBatchRefresh = New TELTANORSystem.GUI.Controls.TELTANORCommandButton()
        Me.lblBatchEnvironment = New System.Windows.Forms.Label()
        Me.TeltanorLabel2 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qcbBatchNumber = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.qdpInvoiceDate = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2()
        Me.TeltanorLabel3 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qtbDescription = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.qtbTNXNo = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel1 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.qtbDiscount = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel8 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.lblAuditInfo = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.qtbAmount = New TELTANORSystem.GUI.Controls.TELTANORMoneyTextBoxControl()
        Me.qlAmount = New System.Windows.Forms.Label()
        Me.qacAccount = New TELTANORSystem.GUI.Controls.TELTANORAccountClass()
        Me.BackgroundWorker2 = New System.ComponentModel.BackgroundWorker()
        Me.UcVendorDisplay1 = New CybeLia.ucVendorDisplay()
        Me.TeltanorLabel5 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qdpPaymentDue = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2()
        Me.ContextMenuStrip_MessagePanel = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmsMessagePanel_Copy = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsMessagePanel_Clear = New System.Windows.Forms.ToolStripMenuItem()
        Me.UcBatchInfoLabel1 = New CybeLia.ucBatchInfoLabel()
        Me.tsPVInfo.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.ContextMenuStrip_MessagePanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'tsPVInfo
        '
        Me.tsPVInfo.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.tsPVInfo.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbSaveandReturn, Me.tsbSaveandStay, Me.ToolStripSeparator3, Me.tsbPrintScreen, Me.tsSeparator1, Me.tsbStopVendorLookup, Me.tsbStopAccountLookup})
        Me.tsPVInfo.Location = New System.Drawing.Point(0, 24)
        Me.tsPVInfo.Name = "tsPVInfo"
        Me.tsPVInfo.Size = New System.Drawing.Size(673, 31)
        Me.tsPVInfo.TabIndex = 11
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
        'tsSeparator1
        '
        Me.tsSeparator1.Name = "tsSeparator1"
        Me.tsSeparator1.Size = New System.Drawing.Size(6, 31)
        '
        'tsbStopVendorLookup
        '
        Me.tsbStopVendorLookup.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tsbStopVendorLookup.Image = CType(resources.GetObject("tsbStopVendorLookup.Image"), System.Drawing.Image)
        Me.tsbStopVendorLookup.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbStopVendorLookup.Name = "tsbStopVendorLookup"
        Me.tsbStopVendorLookup.Size = New System.Drawing.Size(143, 28)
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
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuOptions, Me.mnuHelp, Me.mnuUserSec})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(673, 24)
        Me.MenuStrip1.TabIndex = 10
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile_Exit})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(37, 20)
        Me.mnuFile.Text = "&File"
        '
        'mnuFile_Exit
        '
        Me.mnuFile_Exit.Name = "mnuFile_Exit"
        Me.mnuFile_Exit.ShortcutKeys = System.Windows.Forms.Keys.F12
        Me.mnuFile_Exit.Size = New System.Drawing.Size(117, 22)
        Me.mnuFile_Exit.Text = "Exit"
        '
        'mnuOptions
        '
        Me.mnuOptions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOptions_SaveAndReturn, Me.mnuOptions_SaveAndStay, Me.ToolStripSeparator1, Me.mnuOptions_PrintScreen, Me.ToolStripSeparator2})
        Me.mnuOptions.Name = "mnuOptions"
        Me.mnuOptions.Size = New System.Drawing.Size(61, 20)
        Me.mnuOptions.Text = "&Options"
        '
        'mnuOptions_SaveAndReturn
        '
        Me.mnuOptions_SaveAndReturn.Name = "mnuOptions_SaveAndReturn"
        Me.mnuOptions_SaveAndReturn.ShortcutKeys = System.Windows.Forms.Keys.F2
        Me.mnuOptions_SaveAndReturn.Size = New System.Drawing.Size(178, 22)
        Me.mnuOptions_SaveAndReturn.Text = "Save and Return"
        '
        'mnuOptions_SaveAndStay
        '
        Me.mnuOptions_SaveAndStay.Name = "mnuOptions_SaveAndStay"
        Me.mnuOptions_SaveAndStay.ShortcutKeys = System.Windows.Forms.Keys.F9
        Me.mnuOptions_SaveAndStay.Size = New System.Drawing.Size(178, 22)
        Me.mnuOptions_SaveAndStay.Text = "Save and Stay"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(175, 6)
        '
        'mnuOptions_PrintScreen
        '
        Me.mnuOptions_PrintScreen.Name = "mnuOptions_PrintScreen"
        Me.mnuOptions_PrintScreen.ShortcutKeys = System.Windows.Forms.Keys.F11
        Me.mnuOptions_PrintScreen.Size = New System.Drawing.Size(178, 22)
        Me.mnuOptions_PrintScreen.Text = "Print Screen"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(175, 6)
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
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(9, 147)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(123, 13)
        Me.Label6.TabIndex = 22
        Me.Label6.Text = "Invoice # or Description:"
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
        Me.qcbBatchRefresh.Location = New System.Drawing.Point(134, 171)
        Me.qcbBatchRefresh.Name = "qcbBatchRefresh"
        Me.qcbBatchRefresh.Size = New System.Drawing.Size(27, 24)
        Me.qcbBatchRefresh.TabIndex = 3
        Me.qcbBatchRefresh.UseVisualStyleBackColor = True
        '
        'lblBatchEnvironment
        '
        Me.lblBatchEnvironment.AutoSize = True
        Me.lblBatchEnvironment.Location = New System.Drawing.Point(133, 177)
        Me.lblBatchEnvironment.Name = "lblBatchEnvironment"
        Me.lblBatchEnvironment.Size = New System.Drawing.Size(131, 13)
        Me.lblBatchEnvironment.TabIndex = 4
        Me.lblBatchEnvironment.Text = "Batch environment not set"
        '
        'TeltanorLabel2
        '
        Me.TeltanorLabel2.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel2.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel2.BorderWidth = 1.3!
        Me.TeltanorLabel2.Location = New System.Drawing.Point(52, 177)
        Me.TeltanorLabel2.Name = "TeltanorLabel2"
        Me.TeltanorLabel2.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel2.Size = New System.Drawing.Size(80, 13)
        Me.TeltanorLabel2.TabIndex = 20
        Me.TeltanorLabel2.Text = "Batch number:"
        Me.TeltanorLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TeltanorLabel2.WillDrawBorder = True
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
        Me.qcbBatchNumber.Location = New System.Drawing.Point(166, 173)
        Me.qcbBatchNumber.Name = "qcbBatchNumber"
        Me.qcbBatchNumber.Size = New System.Drawing.Size(269, 21)
        Me.qcbBatchNumber.TabIndex = 4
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
        Me.qdpInvoiceDate.DateOnError = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateOnErrorSpecs.DateSetToNull
        Me.qdpInvoiceDate.DateTimeFormat = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateTimeFormat.MMDDYYYY
        Me.qdpInvoiceDate.Editable = True
        Me.qdpInvoiceDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.qdpInvoiceDate.HasAssociateLabel = False
        Me.qdpInvoiceDate.Location = New System.Drawing.Point(135, 113)
        Me.qdpInvoiceDate.Name = "qdpInvoiceDate"
        Me.qdpInvoiceDate.Size = New System.Drawing.Size(89, 20)
        Me.qdpInvoiceDate.Style = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDatePickerStyle.TELTANORDatePicker
        Me.qdpInvoiceDate.TabIndex = 1
        Me.qdpInvoiceDate.TabStop = False
        Me.qdpInvoiceDate.Value = New Date(2007, 9, 19, 0, 0, 0, 0)
        '
        'TeltanorLabel3
        '
        Me.TeltanorLabel3.AutoSize = True
        Me.TeltanorLabel3.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel3.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel3.BorderWidth = 1.3!
        Me.TeltanorLabel3.Location = New System.Drawing.Point(63, 117)
        Me.TeltanorLabel3.Name = "TeltanorLabel3"
        Me.TeltanorLabel3.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel3.Size = New System.Drawing.Size(69, 13)
        Me.TeltanorLabel3.TabIndex = 16
        Me.TeltanorLabel3.Text = "Invoice date:"
        Me.TeltanorLabel3.WillDrawBorder = True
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
        Me.qtbDescription.BackColor = System.Drawing.Color.White
        Me.qtbDescription.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbDescription.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbDescription.ChangeBackColorOnFocus = True
        Me.qtbDescription.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Text
        Me.qtbDescription.Editable = True
        Me.qtbDescription.EnforceLowerCase = False
        Me.qtbDescription.EnforceNormalCase = False
        Me.qtbDescription.EnforceUpperCase = False
        Me.qtbDescription.HasAssociateLabel = False
        Me.qtbDescription.Location = New System.Drawing.Point(134, 143)
        Me.qtbDescription.MaxLength = 30
        Me.qtbDescription.MoneyPrecision = 2
        Me.qtbDescription.Name = "qtbDescription"
        Me.qtbDescription.Size = New System.Drawing.Size(282, 20)
        Me.qtbDescription.TabIndex = 2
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
        Me.qtbTNXNo.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Text
        Me.qtbTNXNo.Editable = True
        Me.qtbTNXNo.EnforceLowerCase = False
        Me.qtbTNXNo.EnforceNormalCase = False
        Me.qtbTNXNo.EnforceUpperCase = False
        Me.qtbTNXNo.HasAssociateLabel = False
        Me.qtbTNXNo.Location = New System.Drawing.Point(135, 83)
        Me.qtbTNXNo.MaxLength = 6
        Me.qtbTNXNo.MoneyPrecision = 2
        Me.qtbTNXNo.Name = "qtbTNXNo"
        Me.qtbTNXNo.Size = New System.Drawing.Size(67, 20)
        Me.qtbTNXNo.TabIndex = 0
        '
        'TeltanorLabel1
        '
        Me.TeltanorLabel1.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel1.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel1.BorderWidth = 1.3!
        Me.TeltanorLabel1.Location = New System.Drawing.Point(7, 87)
        Me.TeltanorLabel1.Name = "TeltanorLabel1"
        Me.TeltanorLabel1.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel1.Size = New System.Drawing.Size(125, 13)
        Me.TeltanorLabel1.TabIndex = 12
        Me.TeltanorLabel1.Text = "New RC #:"
        Me.TeltanorLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TeltanorLabel1.WillDrawBorder = True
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
        Me.qtbDiscount.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Text
        Me.qtbDiscount.Editable = False
        Me.qtbDiscount.Enabled = False
        Me.qtbDiscount.EnforceLowerCase = False
        Me.qtbDiscount.EnforceNormalCase = False
        Me.qtbDiscount.EnforceUpperCase = False
        Me.qtbDiscount.HasAssociateLabel = False
        Me.qtbDiscount.Location = New System.Drawing.Point(376, 249)
        Me.qtbDiscount.MaxLength = 5
        Me.qtbDiscount.MoneyPrecision = 2
        Me.qtbDiscount.Name = "qtbDiscount"
        Me.qtbDiscount.ReadOnly = True
        Me.qtbDiscount.Size = New System.Drawing.Size(40, 20)
        Me.qtbDiscount.TabIndex = 7
        '
        'TeltanorLabel8
        '
        Me.TeltanorLabel8.AutoSize = True
        Me.TeltanorLabel8.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel8.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel8.BorderWidth = 1.3!
        Me.TeltanorLabel8.Location = New System.Drawing.Point(318, 252)
        Me.TeltanorLabel8.Name = "TeltanorLabel8"
        Me.TeltanorLabel8.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel8.Size = New System.Drawing.Size(52, 13)
        Me.TeltanorLabel8.TabIndex = 17
        Me.TeltanorLabel8.Text = "Discount:"
        Me.TeltanorLabel8.WillDrawBorder = True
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
        Me.lblAuditInfo.Location = New System.Drawing.Point(0, 478)
        Me.lblAuditInfo.Name = "lblAuditInfo"
        Me.lblAuditInfo.OnFocusForeColor = System.Drawing.Color.Blue
        Me.lblAuditInfo.Size = New System.Drawing.Size(673, 24)
        Me.lblAuditInfo.TabIndex = 3
        Me.lblAuditInfo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblAuditInfo.WillDrawBorder = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(419, 252)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(15, 13)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "%"
        '
        'qtbAmount
        '
        Me.qtbAmount.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.qtbAmount.AutoCompleteCustomSource = False
        Me.qtbAmount.AutoCompleteMode = False
        Me.qtbAmount.AutoCompleteSource = False
        Me.qtbAmount.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbAmount.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbAmount.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbAmount.ChangeBackColorOnFocus = True
        Me.qtbAmount.CharacterCasing = False
        Me.qtbAmount.DisplayCommas = True
        Me.qtbAmount.DisplayDollarSign = True
        Me.qtbAmount.DisplayZeroWhenEmpty = True
        Me.qtbAmount.Editable = True
        Me.qtbAmount.FormattedValue = "$0.00"
        Me.qtbAmount.GridReturnUnformatted = False
        Me.qtbAmount.HideSelection = False
        Me.qtbAmount.Lines = False
        Me.qtbAmount.Location = New System.Drawing.Point(368, 420)
        Me.qtbAmount.MaxAmount = 999999999.99
        Me.qtbAmount.MaxLength = 12
        Me.qtbAmount.MaxMinErrorChecking = True
        Me.qtbAmount.MinAmount = 0.0R
        Me.qtbAmount.Name = "qtbAmount"
        Me.qtbAmount.ScrollBars = False
        Me.qtbAmount.Size = New System.Drawing.Size(90, 20)
        Me.qtbAmount.TabIndex = 9
        Me.qtbAmount.Text = "$0.00"
        Me.qtbAmount.UnformattedLength = 12
        Me.qtbAmount.UnformattedValue = "000000000000"
        Me.qtbAmount.WordWrap = False
        '
        'qlAmount
        '
        Me.qlAmount.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.qlAmount.AutoSize = True
        Me.qlAmount.Location = New System.Drawing.Point(368, 403)
        Me.qlAmount.Name = "qlAmount"
        Me.qlAmount.Size = New System.Drawing.Size(87, 13)
        Me.qlAmount.TabIndex = 2
        Me.qlAmount.Text = "Increase Amount"
        '
        'qacAccount
        '
        Me.qacAccount.AcctTitle = ""
        Me.qacAccount.AllowDropList = False
        Me.qacAccount.AllowLookUp = True
        Me.qacAccount.AllowPseudo = True
        Me.qacAccount.AllowQuestionMark = False
        Me.qacAccount.AllowQuestionMarksHistory = False
        Me.qacAccount.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.qacAccount.AssociateLabelAutoSize = False
        Me.qacAccount.AssociateLabelHighlightOnFocus = True
        Me.qacAccount.AssociateLabelPadding = 5
        Me.qacAccount.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Top
        Me.qacAccount.AssociateLabelText = "Set Fields"
        Me.qacAccount.BackColor = System.Drawing.Color.White
        Me.qacAccount.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qacAccount.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.qacAccount.ChangeBackColorOnFocus = True
        Me.qacAccount.ClipText = "01000000000000000000043000000"
        Me.qacAccount.DataName = "Account"
        Me.qacAccount.Editable = True
        Me.qacAccount.FldCount = 0
        Me.qacAccount.FldPresetAllFields = ""
        Me.qacAccount.Font = New System.Drawing.Font("Courier New", 8.25!)
        Me.qacAccount.FormattedText = "01-000-000-0000-0-0000-0000-4300-0000"
        Me.qacAccount.FormattingEnabled = True
        Me.qacAccount.GrowOnGotFocus = False
        Me.qacAccount.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.Right
        Me.qacAccount.HasAssociateLabel = True
        Me.qacAccount.IsMasterFile = False
        Me.qacAccount.Location = New System.Drawing.Point(29, 420)
        Me.qacAccount.Name = "qacAccount"
        Me.qacAccount.PromptChar = Global.Microsoft.VisualBasic.ChrW(95)
        Me.qacAccount.PseudoMode = False
        Me.qacAccount.SelLength = 0
        Me.qacAccount.SelStart = 0
        Me.qacAccount.Size = New System.Drawing.Size(316, 22)
        Me.qacAccount.TabIndex = 8
        Me.qacAccount.Text = "01-000-000-0000-0-0000-0000-4300-0000"
        '
        'UcVendorDisplay1
        '
        Me.UcVendorDisplay1.AllowOnlyRevolvingCashVendor = True
        Me.UcVendorDisplay1.AllowRevolvingCashVendor = True
        Me.UcVendorDisplay1.BackColor = System.Drawing.SystemColors.Control
        Me.UcVendorDisplay1.Location = New System.Drawing.Point(0, 245)
        Me.UcVendorDisplay1.Name = "UcVendorDisplay1"
        Me.UcVendorDisplay1.Size = New System.Drawing.Size(651, 133)
        Me.UcVendorDisplay1.TabIndex = 6
        '
        'TeltanorLabel5
        '
        Me.TeltanorLabel5.AutoSize = True
        Me.TeltanorLabel5.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel5.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel5.BorderWidth = 1.3!
        Me.TeltanorLabel5.Location = New System.Drawing.Point(53, 206)
        Me.TeltanorLabel5.Name = "TeltanorLabel5"
        Me.TeltanorLabel5.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel5.Size = New System.Drawing.Size(74, 13)
        Me.TeltanorLabel5.TabIndex = 5
        Me.TeltanorLabel5.Text = "Payment Due:"
        Me.TeltanorLabel5.WillDrawBorder = True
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
        Me.qdpPaymentDue.DateOnError = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateOnErrorSpecs.DateSetToNull
        Me.qdpPaymentDue.DateTimeFormat = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateTimeFormat.MMDDYYYY
        Me.qdpPaymentDue.Editable = False
        Me.qdpPaymentDue.Enabled = False
        Me.qdpPaymentDue.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.qdpPaymentDue.HasAssociateLabel = False
        Me.qdpPaymentDue.Location = New System.Drawing.Point(133, 202)
        Me.qdpPaymentDue.Name = "qdpPaymentDue"
        Me.qdpPaymentDue.Size = New System.Drawing.Size(89, 20)
        Me.qdpPaymentDue.Style = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDatePickerStyle.TELTANORDatePicker
        Me.qdpPaymentDue.TabIndex = 5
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
        'UcBatchInfoLabel1
        '
        Me.UcBatchInfoLabel1.BackColor = System.Drawing.Color.PaleTurquoise
        Me.UcBatchInfoLabel1.Location = New System.Drawing.Point(441, 178)
        Me.UcBatchInfoLabel1.Name = "UcBatchInfoLabel1"
        Me.UcBatchInfoLabel1.Size = New System.Drawing.Size(16, 16)
        Me.UcBatchInfoLabel1.TabIndex = 23
        '
        'frmIncreaseRCBalance
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(673, 502)
        Me.Controls.Add(Me.UcBatchInfoLabel1)
        Me.Controls.Add(Me.qacAccount)
        Me.Controls.Add(Me.qtbAmount)
        Me.Controls.Add(Me.qlAmount)
        Me.Controls.Add(Me.lblAuditInfo)
        Me.Controls.Add(Me.tsPVInfo)
        Me.Controls.Add(Me.TeltanorLabel5)
        Me.Controls.Add(Me.qdpPaymentDue)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.qtbDiscount)
        Me.Controls.Add(Me.qtbTNXNo)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TeltanorLabel1)
        Me.Controls.Add(Me.qtbDescription)
        Me.Controls.Add(Me.qdpInvoiceDate)
        Me.Controls.Add(Me.TeltanorLabel3)
        Me.Controls.Add(Me.TeltanorLabel8)
        Me.Controls.Add(Me.qcbBatchRefresh)
        Me.Controls.Add(Me.lblBatchEnvironment)
        Me.Controls.Add(Me.TeltanorLabel2)
        Me.Controls.Add(Me.qcbBatchNumber)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.UcVendorDisplay1)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimumSize = New System.Drawing.Size(689, 536)
        Me.Name = "frmIncreaseRCBalance"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "frmIncreaseRCBalance"
        Me.tsPVInfo.ResumeLayout(False)
        Me.tsPVInfo.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ContextMenuStrip_MessagePanel.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tsPVInfo As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbSaveandReturn As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbSaveandStay As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbPrintScreen As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbStopVendorLookup As System.Windows.Forms.ToolStripButton
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFile_Exit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOptions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOptions_SaveAndReturn As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOptions_SaveAndStay As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuOptions_PrintScreen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuUserSec As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuUS_AccessFlag As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuUS_AllowAddRC As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuUS_AllowDeleteRC As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuUS_AllowChangeUnpaidRC As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuUS_AllowIncreaseRCBalance As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents qcbBatchRefresh As TELTANORSystem.GUI.Controls.TELTANORCommandButton
    Friend WithEvents lblBatchEnvironment As System.Windows.Forms.Label
    Friend WithEvents TeltanorLabel2 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qcbBatchNumber As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents qdpInvoiceDate As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
    Friend WithEvents TeltanorLabel3 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qtbDescription As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents qtbTNXNo As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel1 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents qtbDiscount As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel8 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents lblAuditInfo As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents qacAccount As TELTANORSystem.GUI.Controls.TELTANORAccountClass
    Friend WithEvents qtbAmount As TELTANORSystem.GUI.Controls.TELTANORMoneyTextBoxControl
    Friend WithEvents qlAmount As System.Windows.Forms.Label
    Friend WithEvents tsbStopAccountLookup As System.Windows.Forms.ToolStripButton
    Friend WithEvents BackgroundWorker2 As System.ComponentModel.BackgroundWorker
    Friend WithEvents UcVendorDisplay1 As CybeLia.ucVendorDisplay
    Friend WithEvents TeltanorLabel5 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qdpPaymentDue As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
    Friend WithEvents ContextMenuStrip_MessagePanel As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmsMessagePanel_Copy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsMessagePanel_Clear As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UcBatchInfoLabel1 As CybeLia.ucBatchInfoLabel
End Class
