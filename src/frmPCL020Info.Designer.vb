Partial Class frmPCL020Info
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPCL020Info))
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
        Me.tsPVInfo = New System.Windows.Forms.ToolStrip()
        Me.tsbAdd = New System.Windows.Forms.ToolStripButton()
        Me.tsbSaveandReturn = New System.Windows.Forms.ToolStripButton()
        Me.tsbSaveandStay = New System.Windows.Forms.ToolStripButton()
        Me.tsbDelete = New System.Windows.Forms.ToolStripButton()
        Me.tsbChange = New System.Windows.Forms.ToolStripButton()
        Me.tsbInspect = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tslNextCL = New System.Windows.Forms.ToolStripLabel()
        Me.tstNextCL = New System.Windows.Forms.ToolStripTextBox()
        Me.tsbNextCLGet = New System.Windows.Forms.ToolStripButton()
        Me.tsSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbPrintScreen = New System.Windows.Forms.ToolStripButton()
        Me.tsbGridOutput = New System.Windows.Forms.ToolStripButton()
        Me.tsbInstaprint = New System.Windows.Forms.ToolStripButton()
        Me.tsSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbFirst = New System.Windows.Forms.ToolStripButton()
        Me.tsbPrevious = New System.Windows.Forms.ToolStripButton()
        Me.tsbNext = New System.Windows.Forms.ToolStripButton()
        Me.tsbLast = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbAttachments = New System.Windows.Forms.ToolStripButton()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OverridePWMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveAndReturnMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveAndStayMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddRecordMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteRecordMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChangeMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InspectMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmNextCLGet = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.PrintScreenMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmGridOutput = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmInstaprint = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.FirstRecordMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PreviousRecordMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NextRecordMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LastRecordMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmAttachments = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.TeltanorLabel11 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.UcVendorDisplay1 = New CybeLia.ucVendorDisplay()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.TeltanorLabel8 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.lblEstablished = New System.Windows.Forms.Label()
        Me.TeltanorLabel5 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.lblAuditInfo = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qacAccount = New TELTANORSystem.GUI.Controls.TELTANORAccountClass()
        Me.txtPONumber = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel2 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.inpMain = New TELTANORSystem.TELTANORInstaPrint()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.qdpInvoiceDate = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2()
        Me.qtbDescription = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.qtbPayablesNumber = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel1 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel4 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel3 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlAccountClosed = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qgPV = New TELTANORSystem.GUI.Controls.TELTANORGridNET()
        Me.colStatus = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colInvoiceDesc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPayment = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colLiq = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBalance = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPaid = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colWar = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBatch = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colHold = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colVendorAddressNo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colUt = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.coluamount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colutrate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colupctchar = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col1099 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDiscountFlag = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDiscountPCT = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDiscountAmount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNet = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colWrStatus = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colReconObject = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsbRemoveUnsavedAddedLine = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuChangeLine = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDeleteLine = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAddLine = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuInspect = New System.Windows.Forms.ToolStripMenuItem()
        Me.tssRemove = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuGridOutput = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuDefaultColumnOrder = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDefaultColumnWidths = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuAutoSizeColumns = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAutoSizeRows = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAutoSizeColumn = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAutoSizeSelectedRow = New System.Windows.Forms.ToolStripMenuItem()
        Me.ccPVLines = New TELTANORSystem.GUI.Controls.TELTANORControlContainer()
        Me.tmrReenableSave = New System.Windows.Forms.Timer(Me.components)
        Me.ContextMenuStrip_MessagePanel = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmsMessagePanel_Copy = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsMessagePanel_Clear = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsPVInfo.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.qgPV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.ContextMenuStrip_MessagePanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'tsPVInfo
        '
        Me.tsPVInfo.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.tsPVInfo.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbAdd, Me.tsbSaveandReturn, Me.tsbSaveandStay, Me.tsbDelete, Me.tsbChange, Me.tsbInspect, Me.ToolStripSeparator3, Me.tslNextCL, Me.tstNextCL, Me.tsbNextCLGet, Me.tsSeparator, Me.tsbPrintScreen, Me.tsbGridOutput, Me.tsbInstaprint, Me.tsSeparator1, Me.tsbFirst, Me.tsbPrevious, Me.tsbNext, Me.tsbLast, Me.ToolStripSeparator7, Me.tsbAttachments})
        Me.tsPVInfo.Location = New System.Drawing.Point(0, 24)
        Me.tsPVInfo.Name = "tsPVInfo"
        Me.tsPVInfo.Size = New System.Drawing.Size(826, 31)
        Me.tsPVInfo.TabIndex = 36
        Me.tsPVInfo.Text = "ToolStrip1"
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
        'tslNextCL
        '
        Me.tslNextCL.Name = "tslNextCL"
        Me.tslNextCL.Size = New System.Drawing.Size(59, 28)
        Me.tslNextCL.Text = "&Next CL#:"
        Me.tslNextCL.ToolTipText = "Next CL# [Alt-N]"
        '
        'tstNextCL
        '
        Me.tstNextCL.AutoSize = False
        Me.tstNextCL.Font = New System.Drawing.Font("Segoe UI", 9.0!)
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
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 31)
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
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.OptionsToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(826, 24)
        Me.MenuStrip1.TabIndex = 37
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
        Me.OverridePWMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.OverridePWMenuItem.Size = New System.Drawing.Size(248, 22)
        Me.OverridePWMenuItem.Text = "Enter Override Password..."
        '
        'ExitMenuItem
        '
        Me.ExitMenuItem.Name = "ExitMenuItem"
        Me.ExitMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F12
        Me.ExitMenuItem.Size = New System.Drawing.Size(248, 22)
        Me.ExitMenuItem.Text = "Exit"
        '
        'OptionsToolStripMenuItem
        '
        Me.OptionsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SaveAndReturnMenuItem, Me.SaveAndStayMenuItem, Me.AddRecordMenuItem, Me.DeleteRecordMenuItem, Me.ChangeMenuItem, Me.InspectMenuItem, Me.ToolStripSeparator1, Me.tsmNextCLGet, Me.ToolStripSeparator5, Me.PrintScreenMenuItem, Me.tsmGridOutput, Me.tsmInstaprint, Me.ToolStripSeparator2, Me.FirstRecordMenuItem, Me.PreviousRecordMenuItem, Me.NextRecordMenuItem, Me.LastRecordMenuItem, Me.tsmAttachments})
        Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
        Me.OptionsToolStripMenuItem.Size = New System.Drawing.Size(61, 20)
        Me.OptionsToolStripMenuItem.Text = "Options"
        '
        'SaveAndReturnMenuItem
        '
        Me.SaveAndReturnMenuItem.Name = "SaveAndReturnMenuItem"
        Me.SaveAndReturnMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F2
        Me.SaveAndReturnMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.SaveAndReturnMenuItem.Text = "Save and Return"
        '
        'SaveAndStayMenuItem
        '
        Me.SaveAndStayMenuItem.Name = "SaveAndStayMenuItem"
        Me.SaveAndStayMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F9
        Me.SaveAndStayMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.SaveAndStayMenuItem.Text = "Save and Stay"
        '
        'AddRecordMenuItem
        '
        Me.AddRecordMenuItem.Name = "AddRecordMenuItem"
        Me.AddRecordMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F6), System.Windows.Forms.Keys)
        Me.AddRecordMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.AddRecordMenuItem.Text = "Add"
        '
        'DeleteRecordMenuItem
        '
        Me.DeleteRecordMenuItem.Name = "DeleteRecordMenuItem"
        Me.DeleteRecordMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F8), System.Windows.Forms.Keys)
        Me.DeleteRecordMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.DeleteRecordMenuItem.Text = "Delete"
        '
        'ChangeMenuItem
        '
        Me.ChangeMenuItem.Name = "ChangeMenuItem"
        Me.ChangeMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F9), System.Windows.Forms.Keys)
        Me.ChangeMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.ChangeMenuItem.Text = "Change"
        '
        'InspectMenuItem
        '
        Me.InspectMenuItem.Name = "InspectMenuItem"
        Me.InspectMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F5), System.Windows.Forms.Keys)
        Me.InspectMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.InspectMenuItem.Text = "Inspect"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(221, 6)
        '
        'tsmNextCLGet
        '
        Me.tsmNextCLGet.Name = "tsmNextCLGet"
        Me.tsmNextCLGet.ShortcutKeyDisplayString = "F3"
        Me.tsmNextCLGet.ShortcutKeys = System.Windows.Forms.Keys.F3
        Me.tsmNextCLGet.Size = New System.Drawing.Size(224, 22)
        Me.tsmNextCLGet.Text = "Get Next CL"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(221, 6)
        '
        'PrintScreenMenuItem
        '
        Me.PrintScreenMenuItem.Name = "PrintScreenMenuItem"
        Me.PrintScreenMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F11
        Me.PrintScreenMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.PrintScreenMenuItem.Text = "Print Screen"
        '
        'tsmGridOutput
        '
        Me.tsmGridOutput.Name = "tsmGridOutput"
        Me.tsmGridOutput.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F11), System.Windows.Forms.Keys)
        Me.tsmGridOutput.Size = New System.Drawing.Size(224, 22)
        Me.tsmGridOutput.Text = "Grid Output"
        '
        'tsmInstaprint
        '
        Me.tsmInstaprint.Name = "tsmInstaprint"
        Me.tsmInstaprint.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F11), System.Windows.Forms.Keys)
        Me.tsmInstaprint.Size = New System.Drawing.Size(224, 22)
        Me.tsmInstaprint.Text = "Instaprint"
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
        Me.FirstRecordMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.FirstRecordMenuItem.Text = "First Record"
        '
        'PreviousRecordMenuItem
        '
        Me.PreviousRecordMenuItem.Name = "PreviousRecordMenuItem"
        Me.PreviousRecordMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.PreviousRecordMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.PreviousRecordMenuItem.Text = "Previous Record"
        '
        'NextRecordMenuItem
        '
        Me.NextRecordMenuItem.Name = "NextRecordMenuItem"
        Me.NextRecordMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F6
        Me.NextRecordMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.NextRecordMenuItem.Text = "Next Record"
        '
        'LastRecordMenuItem
        '
        Me.LastRecordMenuItem.Name = "LastRecordMenuItem"
        Me.LastRecordMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F6), System.Windows.Forms.Keys)
        Me.LastRecordMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.LastRecordMenuItem.Text = "Last Record"
        '
        'tsmAttachments
        '
        Me.tsmAttachments.Name = "tsmAttachments"
        Me.tsmAttachments.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.T), System.Windows.Forms.Keys)
        Me.tsmAttachments.Size = New System.Drawing.Size(224, 22)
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
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 77)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.TeltanorLabel11)
        Me.SplitContainer1.Panel1.Controls.Add(Me.UcVendorDisplay1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblStatus)
        Me.SplitContainer1.Panel1.Controls.Add(Me.TeltanorLabel8)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblEstablished)
        Me.SplitContainer1.Panel1.Controls.Add(Me.TeltanorLabel5)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblAuditInfo)
        Me.SplitContainer1.Panel1.Controls.Add(Me.qacAccount)
        Me.SplitContainer1.Panel1.Controls.Add(Me.txtPONumber)
        Me.SplitContainer1.Panel1.Controls.Add(Me.TeltanorLabel2)
        Me.SplitContainer1.Panel1.Controls.Add(Me.inpMain)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Panel1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.qdpInvoiceDate)
        Me.SplitContainer1.Panel1.Controls.Add(Me.qtbDescription)
        Me.SplitContainer1.Panel1.Controls.Add(Me.qtbPayablesNumber)
        Me.SplitContainer1.Panel1.Controls.Add(Me.TeltanorLabel1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.TeltanorLabel4)
        Me.SplitContainer1.Panel1.Controls.Add(Me.TeltanorLabel3)
        Me.SplitContainer1.Panel1.Controls.Add(Me.qlAccountClosed)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.qgPV)
        Me.SplitContainer1.Panel2.Controls.Add(Me.ccPVLines)
        Me.SplitContainer1.Size = New System.Drawing.Size(826, 557)
        Me.SplitContainer1.SplitterDistance = 334
        Me.SplitContainer1.TabIndex = 38
        '
        'TeltanorLabel11
        '
        Me.TeltanorLabel11.AutoSize = True
        Me.TeltanorLabel11.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel11.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel11.BorderWidth = 1.3!
        Me.TeltanorLabel11.Location = New System.Drawing.Point(68, 137)
        Me.TeltanorLabel11.Name = "TeltanorLabel11"
        Me.TeltanorLabel11.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel11.Size = New System.Drawing.Size(53, 13)
        Me.TeltanorLabel11.TabIndex = 80
        Me.TeltanorLabel11.Text = "Account :"
        Me.TeltanorLabel11.WillDrawBorder = True
        '
        'UcVendorDisplay1
        '
        Me.UcVendorDisplay1.BackColor = System.Drawing.SystemColors.Control
        Me.UcVendorDisplay1.Editable = False
        Me.UcVendorDisplay1.Location = New System.Drawing.Point(1, 167)
        Me.UcVendorDisplay1.Margin = New System.Windows.Forms.Padding(4)
        Me.UcVendorDisplay1.Name = "UcVendorDisplay1"
        Me.UcVendorDisplay1.Size = New System.Drawing.Size(746, 133)
        Me.UcVendorDisplay1.TabIndex = 81
        Me.UcVendorDisplay1.TabStop = False
        '
        'lblStatus
        '
        Me.lblStatus.BackColor = System.Drawing.Color.LemonChiffon
        Me.lblStatus.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblStatus.Location = New System.Drawing.Point(635, 136)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(28, 19)
        Me.lblStatus.TabIndex = 79
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TeltanorLabel8
        '
        Me.TeltanorLabel8.AutoSize = True
        Me.TeltanorLabel8.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel8.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel8.BorderWidth = 1.3!
        Me.TeltanorLabel8.Location = New System.Drawing.Point(632, 118)
        Me.TeltanorLabel8.Name = "TeltanorLabel8"
        Me.TeltanorLabel8.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel8.Size = New System.Drawing.Size(40, 13)
        Me.TeltanorLabel8.TabIndex = 78
        Me.TeltanorLabel8.Text = "Status:"
        Me.TeltanorLabel8.WillDrawBorder = True
        '
        'lblEstablished
        '
        Me.lblEstablished.BackColor = System.Drawing.Color.LemonChiffon
        Me.lblEstablished.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblEstablished.Location = New System.Drawing.Point(500, 136)
        Me.lblEstablished.Name = "lblEstablished"
        Me.lblEstablished.Size = New System.Drawing.Size(125, 19)
        Me.lblEstablished.TabIndex = 77
        Me.lblEstablished.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TeltanorLabel5
        '
        Me.TeltanorLabel5.AutoSize = True
        Me.TeltanorLabel5.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel5.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel5.BorderWidth = 1.3!
        Me.TeltanorLabel5.Location = New System.Drawing.Point(500, 118)
        Me.TeltanorLabel5.Name = "TeltanorLabel5"
        Me.TeltanorLabel5.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel5.Size = New System.Drawing.Size(64, 13)
        Me.TeltanorLabel5.TabIndex = 76
        Me.TeltanorLabel5.Text = "Established:"
        Me.TeltanorLabel5.WillDrawBorder = True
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
        Me.lblAuditInfo.Location = New System.Drawing.Point(0, 310)
        Me.lblAuditInfo.Name = "lblAuditInfo"
        Me.lblAuditInfo.OnFocusForeColor = System.Drawing.Color.Blue
        Me.lblAuditInfo.Size = New System.Drawing.Size(826, 24)
        Me.lblAuditInfo.TabIndex = 74
        Me.lblAuditInfo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblAuditInfo.WillDrawBorder = True
        '
        'qacAccount
        '
        Me.qacAccount.AcctTitle = ""
        Me.qacAccount.AllowDropList = False
        Me.qacAccount.AllowLookUp = False
        Me.qacAccount.AllowPseudo = False
        Me.qacAccount.AllowQuestionMark = False
        Me.qacAccount.AllowQuestionMarksHistory = False
        Me.qacAccount.AssociateLabelAutoSize = False
        Me.qacAccount.AssociateLabelHighlightOnFocus = True
        Me.qacAccount.AssociateLabelPadding = 0
        Me.qacAccount.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Top
        Me.qacAccount.AssociateLabelText = "Set Fields"
        Me.qacAccount.BackColor = System.Drawing.Color.LemonChiffon
        Me.qacAccount.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qacAccount.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.qacAccount.ChangeBackColorOnFocus = True
        Me.qacAccount.ClipText = ""
        Me.qacAccount.DataName = "Account"
        Me.qacAccount.Editable = False
        Me.qacAccount.FldCount = 0
        Me.qacAccount.FldPresetAllFields = ""
        Me.qacAccount.Font = New System.Drawing.Font("Courier New", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.qacAccount.FormattedText = ""
        Me.qacAccount.FormattingEnabled = True
        Me.qacAccount.GrowOnGotFocus = False
        Me.qacAccount.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.qacAccount.HasAssociateLabel = True
        Me.qacAccount.HeaderToolTip = "([Shift]+F1 for Help)"
        Me.qacAccount.IsMasterFile = False
        Me.qacAccount.Location = New System.Drawing.Point(127, 134)
        Me.qacAccount.Name = "qacAccount"
        Me.qacAccount.PromptChar = Global.Microsoft.VisualBasic.ChrW(95)
        Me.qacAccount.PseudoMode = False
        Me.qacAccount.SelLength = 0
        Me.qacAccount.SelStart = 0
        Me.qacAccount.Size = New System.Drawing.Size(451, 24)
        Me.qacAccount.TabIndex = 64
        Me.qacAccount.TabStop = False
        '
        'txtPONumber
        '
        Me.txtPONumber.AllowNegativeNumbers = False
        Me.txtPONumber.AssociateLabel = Nothing
        Me.txtPONumber.AssociateLabelAutoSize = False
        Me.txtPONumber.AssociateLabelHighlightOnFocus = False
        Me.txtPONumber.AssociateLabelPadding = 0
        Me.txtPONumber.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtPONumber.AssociateLabelText = Nothing
        Me.txtPONumber.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtPONumber.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtPONumber.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtPONumber.ChangeBackColorOnFocus = True
        Me.txtPONumber.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Code
        Me.txtPONumber.Editable = False
        Me.txtPONumber.EnforceLowerCase = False
        Me.txtPONumber.EnforceNormalCase = False
        Me.txtPONumber.EnforceUpperCase = False
        Me.txtPONumber.HasAssociateLabel = False
        Me.txtPONumber.Location = New System.Drawing.Point(127, 87)
        Me.txtPONumber.MaxLength = 6
        Me.txtPONumber.MoneyPrecision = 2
        Me.txtPONumber.Name = "txtPONumber"
        Me.txtPONumber.ReadOnly = True
        Me.txtPONumber.Size = New System.Drawing.Size(67, 20)
        Me.txtPONumber.StripTabsAndNewlinesFromClipboardText = True
        Me.txtPONumber.StripTabsFromClipboardText = True
        Me.txtPONumber.TabIndex = 3
        Me.txtPONumber.TabStop = False
        '
        'TeltanorLabel2
        '
        Me.TeltanorLabel2.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel2.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel2.BorderWidth = 1.3!
        Me.TeltanorLabel2.Location = New System.Drawing.Point(29, 90)
        Me.TeltanorLabel2.Name = "TeltanorLabel2"
        Me.TeltanorLabel2.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel2.Size = New System.Drawing.Size(96, 19)
        Me.TeltanorLabel2.TabIndex = 71
        Me.TeltanorLabel2.Text = "PO #:"
        Me.TeltanorLabel2.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.TeltanorLabel2.WillDrawBorder = True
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
        Me.inpMain.Location = New System.Drawing.Point(661, 18)
        Me.inpMain.Name = "inpMain"
        Me.inpMain.Size = New System.Drawing.Size(10, 10)
        Me.inpMain.TabIndex = 34
        Me.inpMain.TabStop = False
        Me.inpMain.Visible = False
        '
        'Panel1
        '
        Me.Panel1.Location = New System.Drawing.Point(681, 18)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(145, 63)
        Me.Panel1.TabIndex = 64
        Me.Panel1.Visible = False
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
        Me.qdpInvoiceDate.DateOnError = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateOnErrorSpecs.Today_Date
        Me.qdpInvoiceDate.DateOnScreen = New Date(2007, 9, 19, 0, 0, 0, 0)
        Me.qdpInvoiceDate.DateTimeFormat = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateTimeFormat.MMDDCCYY
        Me.qdpInvoiceDate.Editable = False
        Me.qdpInvoiceDate.Format = Global.System.Windows.Forms.DateTimePickerFormat.Custom
        Me.qdpInvoiceDate.HasAssociateLabel = False
        Me.qdpInvoiceDate.Location = New System.Drawing.Point(282, 35)
        Me.qdpInvoiceDate.Name = "qdpInvoiceDate"
        Me.qdpInvoiceDate.Size = New System.Drawing.Size(89, 20)
        Me.qdpInvoiceDate.Style = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDatePickerStyle.OutlookPro
        Me.qdpInvoiceDate.TabIndex = 1
        Me.qdpInvoiceDate.TabStop = False
        Me.qdpInvoiceDate.Value = New Date(2007, 9, 19, 0, 0, 0, 0)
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
        Me.qtbDescription.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Alphabetic
        Me.qtbDescription.Editable = False
        Me.qtbDescription.EnforceLowerCase = False
        Me.qtbDescription.EnforceNormalCase = False
        Me.qtbDescription.EnforceUpperCase = False
        Me.qtbDescription.HasAssociateLabel = False
        Me.qtbDescription.Location = New System.Drawing.Point(127, 61)
        Me.qtbDescription.MaxLength = 30
        Me.qtbDescription.MoneyPrecision = 2
        Me.qtbDescription.Name = "qtbDescription"
        Me.qtbDescription.ReadOnly = True
        Me.qtbDescription.Size = New System.Drawing.Size(282, 20)
        Me.qtbDescription.StripTabsAndNewlinesFromClipboardText = True
        Me.qtbDescription.StripTabsFromClipboardText = True
        Me.qtbDescription.TabIndex = 2
        Me.qtbDescription.TabStop = False
        '
        'qtbPayablesNumber
        '
        Me.qtbPayablesNumber.AllowNegativeNumbers = False
        Me.qtbPayablesNumber.AssociateLabel = Nothing
        Me.qtbPayablesNumber.AssociateLabelAutoSize = False
        Me.qtbPayablesNumber.AssociateLabelHighlightOnFocus = False
        Me.qtbPayablesNumber.AssociateLabelPadding = 0
        Me.qtbPayablesNumber.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.qtbPayablesNumber.AssociateLabelText = Nothing
        Me.qtbPayablesNumber.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbPayablesNumber.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbPayablesNumber.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbPayablesNumber.ChangeBackColorOnFocus = True
        Me.qtbPayablesNumber.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Code
        Me.qtbPayablesNumber.Editable = False
        Me.qtbPayablesNumber.EnforceLowerCase = False
        Me.qtbPayablesNumber.EnforceNormalCase = False
        Me.qtbPayablesNumber.EnforceUpperCase = False
        Me.qtbPayablesNumber.HasAssociateLabel = False
        Me.qtbPayablesNumber.Location = New System.Drawing.Point(127, 35)
        Me.qtbPayablesNumber.MaxLength = 6
        Me.qtbPayablesNumber.MoneyPrecision = 2
        Me.qtbPayablesNumber.Name = "qtbPayablesNumber"
        Me.qtbPayablesNumber.ReadOnly = True
        Me.qtbPayablesNumber.Size = New System.Drawing.Size(67, 20)
        Me.qtbPayablesNumber.StripTabsAndNewlinesFromClipboardText = True
        Me.qtbPayablesNumber.StripTabsFromClipboardText = True
        Me.qtbPayablesNumber.TabIndex = 0
        Me.qtbPayablesNumber.TabStop = False
        '
        'TeltanorLabel1
        '
        Me.TeltanorLabel1.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel1.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel1.BorderWidth = 1.3!
        Me.TeltanorLabel1.Location = New System.Drawing.Point(29, 38)
        Me.TeltanorLabel1.Name = "TeltanorLabel1"
        Me.TeltanorLabel1.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel1.Size = New System.Drawing.Size(96, 19)
        Me.TeltanorLabel1.TabIndex = 11
        Me.TeltanorLabel1.Text = "Payables #:"
        Me.TeltanorLabel1.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.TeltanorLabel1.WillDrawBorder = True
        '
        'TeltanorLabel4
        '
        Me.TeltanorLabel4.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel4.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel4.BorderWidth = 1.3!
        Me.TeltanorLabel4.Location = New System.Drawing.Point(29, 64)
        Me.TeltanorLabel4.Name = "TeltanorLabel4"
        Me.TeltanorLabel4.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel4.Size = New System.Drawing.Size(96, 19)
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
        Me.TeltanorLabel3.Location = New System.Drawing.Point(243, 39)
        Me.TeltanorLabel3.Name = "TeltanorLabel3"
        Me.TeltanorLabel3.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel3.Size = New System.Drawing.Size(33, 13)
        Me.TeltanorLabel3.TabIndex = 13
        Me.TeltanorLabel3.Text = "Date:"
        Me.TeltanorLabel3.WillDrawBorder = True
        '
        'qlAccountClosed
        '
        Me.qlAccountClosed.AutoSize = True
        Me.qlAccountClosed.BorderColor = System.Drawing.Color.Blue
        Me.qlAccountClosed.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlAccountClosed.BorderWidth = 1.3!
        Me.qlAccountClosed.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.qlAccountClosed.ForeColor = System.Drawing.Color.Red
        Me.qlAccountClosed.Location = New System.Drawing.Point(13, 118)
        Me.qlAccountClosed.Name = "qlAccountClosed"
        Me.qlAccountClosed.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlAccountClosed.Size = New System.Drawing.Size(108, 13)
        Me.qlAccountClosed.TabIndex = 152
        Me.qlAccountClosed.Text = "Account is closed"
        Me.qlAccountClosed.Visible = False
        Me.qlAccountClosed.WillDrawBorder = True
        '
        'qgPV
        '
        Me.qgPV.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.qgPV.AllowAddNew = False
        Me.qgPV.AllowUserToAddRows = False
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
        Me.qgPV.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colStatus, Me.colDate, Me.colInvoiceDesc, Me.colPayment, Me.colLiq, Me.colBalance, Me.colPaid, Me.colWar, Me.colBatch, Me.colHold, Me.colVendorAddressNo, Me.colUt, Me.coluamount, Me.colutrate, Me.colupctchar, Me.col1099, Me.colDiscountFlag, Me.colDiscountPCT, Me.colDiscountAmount, Me.colNet, Me.colWrStatus, Me.colReconObject})
        Me.qgPV.ColumnType = TELTANORSystem.GUI.Controls.TELTANORGridNET.GridColumnType.Default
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
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.qgPV.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.qgPV.RowHeadersWidth = 50
        Me.qgPV.RowHeight = 22
        Me.qgPV.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.qgPV.Size = New System.Drawing.Size(826, 219)
        Me.qgPV.SmartCombo = False
        Me.qgPV.TabIndex = 14
        Me.qgPV.WordWrap = True
        '
        'colStatus
        '
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colStatus.DefaultCellStyle = DataGridViewCellStyle5
        Me.colStatus.HeaderText = "Status"
        Me.colStatus.Name = "colStatus"
        Me.colStatus.ReadOnly = True
        Me.colStatus.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colStatus.Width = 40
        '
        'colDate
        '
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colDate.DefaultCellStyle = DataGridViewCellStyle6
        Me.colDate.HeaderText = "Date"
        Me.colDate.Name = "colDate"
        Me.colDate.ReadOnly = True
        Me.colDate.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colDate.Width = 72
        '
        'colInvoiceDesc
        '
        Me.colInvoiceDesc.HeaderText = "Invoice Desc"
        Me.colInvoiceDesc.Name = "colInvoiceDesc"
        Me.colInvoiceDesc.ReadOnly = True
        Me.colInvoiceDesc.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colPayment
        '
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle7.Format = "N2"
        Me.colPayment.DefaultCellStyle = DataGridViewCellStyle7
        Me.colPayment.HeaderText = "$ Payment"
        Me.colPayment.Name = "colPayment"
        Me.colPayment.ReadOnly = True
        Me.colPayment.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colPayment.Width = 88
        '
        'colLiq
        '
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle8.Format = "N2"
        Me.colLiq.DefaultCellStyle = DataGridViewCellStyle8
        Me.colLiq.HeaderText = "$ Liq"
        Me.colLiq.Name = "colLiq"
        Me.colLiq.ReadOnly = True
        Me.colLiq.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colLiq.Width = 88
        '
        'colBalance
        '
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle9.Format = "N2"
        Me.colBalance.DefaultCellStyle = DataGridViewCellStyle9
        Me.colBalance.HeaderText = "$ Balance"
        Me.colBalance.Name = "colBalance"
        Me.colBalance.ReadOnly = True
        Me.colBalance.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colBalance.Width = 88
        '
        'colPaid
        '
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colPaid.DefaultCellStyle = DataGridViewCellStyle10
        Me.colPaid.HeaderText = "Paid"
        Me.colPaid.Name = "colPaid"
        Me.colPaid.ReadOnly = True
        Me.colPaid.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colPaid.Width = 72
        '
        'colWar
        '
        Me.colWar.HeaderText = "War#"
        Me.colWar.Name = "colWar"
        Me.colWar.ReadOnly = True
        Me.colWar.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colWar.Width = 65
        '
        'colBatch
        '
        Me.colBatch.HeaderText = "Batch"
        Me.colBatch.Name = "colBatch"
        Me.colBatch.ReadOnly = True
        Me.colBatch.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colBatch.Width = 43
        '
        'colHold
        '
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colHold.DefaultCellStyle = DataGridViewCellStyle11
        Me.colHold.HeaderText = "Hold"
        Me.colHold.Name = "colHold"
        Me.colHold.ReadOnly = True
        Me.colHold.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colHold.Width = 35
        '
        'colVendorAddressNo
        '
        Me.colVendorAddressNo.HeaderText = "Vendor addr #"
        Me.colVendorAddressNo.Name = "colVendorAddressNo"
        Me.colVendorAddressNo.ReadOnly = True
        Me.colVendorAddressNo.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colVendorAddressNo.Width = 47
        '
        'colUt
        '
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colUt.DefaultCellStyle = DataGridViewCellStyle12
        Me.colUt.HeaderText = "Use Tax"
        Me.colUt.Name = "colUt"
        Me.colUt.ReadOnly = True
        Me.colUt.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colUt.Width = 30
        '
        'coluamount
        '
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle13.Format = "N2"
        Me.coluamount.DefaultCellStyle = DataGridViewCellStyle13
        Me.coluamount.HeaderText = "$ UT Amount"
        Me.coluamount.Name = "coluamount"
        Me.coluamount.ReadOnly = True
        Me.coluamount.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.coluamount.Width = 88
        '
        'colutrate
        '
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle14.Format = "N3"
        Me.colutrate.DefaultCellStyle = DataGridViewCellStyle14
        Me.colutrate.HeaderText = "UT Rate %"
        Me.colutrate.Name = "colutrate"
        Me.colutrate.ReadOnly = True
        Me.colutrate.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colutrate.Width = 50
        '
        'colupctchar
        '
        Me.colupctchar.HeaderText = "u-pct-char"
        Me.colupctchar.Name = "colupctchar"
        Me.colupctchar.ReadOnly = True
        Me.colupctchar.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colupctchar.Visible = False
        Me.colupctchar.Width = 30
        '
        'col1099
        '
        Me.col1099.HeaderText = "1099"
        Me.col1099.Name = "col1099"
        Me.col1099.ReadOnly = True
        Me.col1099.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.col1099.Width = 36
        '
        'colDiscountFlag
        '
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colDiscountFlag.DefaultCellStyle = DataGridViewCellStyle15
        Me.colDiscountFlag.HeaderText = "Discount flag"
        Me.colDiscountFlag.Name = "colDiscountFlag"
        Me.colDiscountFlag.ReadOnly = True
        Me.colDiscountFlag.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colDiscountFlag.Width = 30
        '
        'colDiscountPCT
        '
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colDiscountPCT.DefaultCellStyle = DataGridViewCellStyle16
        Me.colDiscountPCT.HeaderText = "Discount %"
        Me.colDiscountPCT.Name = "colDiscountPCT"
        Me.colDiscountPCT.ReadOnly = True
        Me.colDiscountPCT.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colDiscountPCT.Width = 53
        '
        'colDiscountAmount
        '
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colDiscountAmount.DefaultCellStyle = DataGridViewCellStyle17
        Me.colDiscountAmount.HeaderText = "Discount amt"
        Me.colDiscountAmount.Name = "colDiscountAmount"
        Me.colDiscountAmount.ReadOnly = True
        Me.colDiscountAmount.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colDiscountAmount.Width = 88
        '
        'colNet
        '
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colNet.DefaultCellStyle = DataGridViewCellStyle18
        Me.colNet.HeaderText = "Net"
        Me.colNet.Name = "colNet"
        Me.colNet.ReadOnly = True
        Me.colNet.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colNet.Width = 88
        '
        'colWrStatus
        '
        Me.colWrStatus.HeaderText = "Wr status"
        Me.colWrStatus.Name = "colWrStatus"
        Me.colWrStatus.ReadOnly = True
        Me.colWrStatus.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colWrStatus.Width = 88
        '
        'colReconObject
        '
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.colReconObject.DefaultCellStyle = DataGridViewCellStyle19
        Me.colReconObject.HeaderText = "Recon Object"
        Me.colReconObject.Name = "colReconObject"
        Me.colReconObject.ReadOnly = True
        Me.colReconObject.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colReconObject.Width = 54
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbRemoveUnsavedAddedLine, Me.mnuChangeLine, Me.mnuDeleteLine, Me.mnuAddLine, Me.mnuInspect, Me.tssRemove, Me.mnuGridOutput, Me.ToolStripSeparator6, Me.mnuDefaultColumnOrder, Me.mnuDefaultColumnWidths, Me.ToolStripSeparator4, Me.mnuAutoSizeColumns, Me.mnuAutoSizeRows, Me.mnuAutoSizeColumn, Me.mnuAutoSizeSelectedRow})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(229, 286)
        '
        'tsbRemoveUnsavedAddedLine
        '
        Me.tsbRemoveUnsavedAddedLine.Name = "tsbRemoveUnsavedAddedLine"
        Me.tsbRemoveUnsavedAddedLine.Size = New System.Drawing.Size(228, 22)
        Me.tsbRemoveUnsavedAddedLine.Text = "Remove Unsaved Added Line"
        Me.tsbRemoveUnsavedAddedLine.Visible = False
        '
        'mnuChangeLine
        '
        Me.mnuChangeLine.Name = "mnuChangeLine"
        Me.mnuChangeLine.Size = New System.Drawing.Size(228, 22)
        Me.mnuChangeLine.Text = "Change Line"
        '
        'mnuDeleteLine
        '
        Me.mnuDeleteLine.Name = "mnuDeleteLine"
        Me.mnuDeleteLine.ShortcutKeyDisplayString = "Ctrl+F8"
        Me.mnuDeleteLine.Size = New System.Drawing.Size(228, 22)
        Me.mnuDeleteLine.Text = "Delete Line"
        '
        'mnuAddLine
        '
        Me.mnuAddLine.Name = "mnuAddLine"
        Me.mnuAddLine.ShortcutKeyDisplayString = "Ctrl+F6"
        Me.mnuAddLine.Size = New System.Drawing.Size(228, 22)
        Me.mnuAddLine.Text = "Add Line"
        '
        'mnuInspect
        '
        Me.mnuInspect.Name = "mnuInspect"
        Me.mnuInspect.ShortcutKeyDisplayString = "Ctrl+F5"
        Me.mnuInspect.Size = New System.Drawing.Size(228, 22)
        Me.mnuInspect.Text = "Inspect Mode"
        '
        'tssRemove
        '
        Me.tssRemove.Name = "tssRemove"
        Me.tssRemove.Size = New System.Drawing.Size(225, 6)
        '
        'mnuGridOutput
        '
        Me.mnuGridOutput.Name = "mnuGridOutput"
        Me.mnuGridOutput.ShortcutKeyDisplayString = "Shift+F11"
        Me.mnuGridOutput.Size = New System.Drawing.Size(228, 22)
        Me.mnuGridOutput.Text = "Grid Output"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(225, 6)
        '
        'mnuDefaultColumnOrder
        '
        Me.mnuDefaultColumnOrder.Name = "mnuDefaultColumnOrder"
        Me.mnuDefaultColumnOrder.Size = New System.Drawing.Size(228, 22)
        Me.mnuDefaultColumnOrder.Text = "Default Column Order"
        '
        'mnuDefaultColumnWidths
        '
        Me.mnuDefaultColumnWidths.Name = "mnuDefaultColumnWidths"
        Me.mnuDefaultColumnWidths.Size = New System.Drawing.Size(228, 22)
        Me.mnuDefaultColumnWidths.Text = "Default Column Widths"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(225, 6)
        '
        'mnuAutoSizeColumns
        '
        Me.mnuAutoSizeColumns.Name = "mnuAutoSizeColumns"
        Me.mnuAutoSizeColumns.Size = New System.Drawing.Size(228, 22)
        Me.mnuAutoSizeColumns.Text = "AutoSize Columns"
        '
        'mnuAutoSizeRows
        '
        Me.mnuAutoSizeRows.Name = "mnuAutoSizeRows"
        Me.mnuAutoSizeRows.Size = New System.Drawing.Size(228, 22)
        Me.mnuAutoSizeRows.Text = "AutoSize Rows"
        '
        'mnuAutoSizeColumn
        '
        Me.mnuAutoSizeColumn.Name = "mnuAutoSizeColumn"
        Me.mnuAutoSizeColumn.Size = New System.Drawing.Size(228, 22)
        Me.mnuAutoSizeColumn.Text = "AutoSize Selected Column"
        Me.mnuAutoSizeColumn.Visible = False
        '
        'mnuAutoSizeSelectedRow
        '
        Me.mnuAutoSizeSelectedRow.Name = "mnuAutoSizeSelectedRow"
        Me.mnuAutoSizeSelectedRow.Size = New System.Drawing.Size(228, 22)
        Me.mnuAutoSizeSelectedRow.Text = "AutoSize Selected Row"
        '
        'ccPVLines
        '
        Me.ccPVLines.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ccPVLines.Location = New System.Drawing.Point(0, 0)
        Me.ccPVLines.Margin = New System.Windows.Forms.Padding(4)
        Me.ccPVLines.Name = "ccPVLines"
        Me.ccPVLines.RowCount = 0
        Me.ccPVLines.Size = New System.Drawing.Size(826, 219)
        Me.ccPVLines.TabIndex = 15
        Me.ccPVLines.TabStop = False
        '
        'tmrReenableSave
        '
        Me.tmrReenableSave.Interval = 1000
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
        'frmPCL020Info
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(826, 654)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.tsPVInfo)
        Me.Controls.Add(Me.MenuStrip1)
        Me.KeyPreview = True
        Me.MinimumSize = New System.Drawing.Size(690, 530)
        Me.Name = "frmPCL020Info"
        Me.Text = "EP Payment"
        Me.tsPVInfo.ResumeLayout(False)
        Me.tsPVInfo.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.qgPV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ContextMenuStrip_MessagePanel.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
