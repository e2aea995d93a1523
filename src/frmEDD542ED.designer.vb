Partial Class frmEDD542ED
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEDD542ED))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmExit = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuOptions = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmSave = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmSaveAndReturn = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmSearch = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmDelete = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmResetVendorName = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmResetVendorAddress = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmResetVendorSSn = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmResetVendorAll3 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmClearForm = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmPrintScreen = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmInstaprint = New System.Windows.Forms.ToolStripMenuItem
        Me.ccPVLines = New TELTANORSystem.GUI.Controls.TELTANORControlContainer
        Me.inpMain = New TELTANORSystem.TELTANORInstaPrint
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.tsbSave = New System.Windows.Forms.ToolStripButton
        Me.tsbSaveAndReturn = New System.Windows.Forms.ToolStripButton
        Me.tsbSearch = New System.Windows.Forms.ToolStripButton
        Me.tsbExit = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbDelete = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbResetVendorName = New System.Windows.Forms.ToolStripButton
        Me.tsbResetVendorAddress = New System.Windows.Forms.ToolStripButton
        Me.tsbResetVendorSSN = New System.Windows.Forms.ToolStripButton
        Me.tsbResetVendorAll3 = New System.Windows.Forms.ToolStripButton
        Me.tsbClearForm = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbPrintScreen = New System.Windows.Forms.ToolStripButton
        Me.tsbInstaprint = New System.Windows.Forms.ToolStripButton
        Me.tsbStopVendorLookup = New System.Windows.Forms.ToolStripButton
        Me.qlDiNo = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.qchkOngoing = New TELTANORSystem.GUI.Controls.TELTANORCheckBox
        Me.qdpEndDate = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
        Me.qdpStartDate = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
        Me.qmbAmount = New TELTANORSystem.GUI.Controls.TELTANORMoneyTextBoxControl
        Me.qmtbZip = New TELTANORSystem.GUI.Controls.TELTANORMaskedTextBoxEditingControl
        Me.qmtbSSN = New TELTANORSystem.GUI.Controls.TELTANORMaskedTextBoxEditingControl
        Me.qtbState = New TELTANORSystem.GUI.Controls.TELTANORTextBox
        Me.qtbMI = New TELTANORSystem.GUI.Controls.TELTANORTextBox
        Me.qtbAddress3 = New TELTANORSystem.GUI.Controls.TELTANORTextBox
        Me.qtbAddress2 = New TELTANORSystem.GUI.Controls.TELTANORTextBox
        Me.qtbAddress1 = New TELTANORSystem.GUI.Controls.TELTANORTextBox
        Me.qtbLastName = New TELTANORSystem.GUI.Controls.TELTANORTextBox
        Me.qtbCity = New TELTANORSystem.GUI.Controls.TELTANORTextBox
        Me.qtbFirstName = New TELTANORSystem.GUI.Controls.TELTANORTextBox
        Me.TeltanorLabel5 = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.TeltanorLabel7 = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.TeltanorLabel6 = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.TeltanorLabel9 = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.TeltanorLabel11 = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.TeltanorLabel10 = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.TeltanorLabel8 = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.TeltanorLabel4 = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.TeltanorLabel1 = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.qdpReportedDate = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
        Me.TeltanorLabel2 = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.qlPayments = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.TeltanorLabel13 = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.qlAuditID = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.qlAuditDate = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.qlAuditTime = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.qlVendorNotIn542ReportingFile = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.qcbDiNo = New TELTANORSystem.GUI.Controls.TELTANORComboBox
        Me.qchkEDD542Flag = New TELTANORSystem.GUI.Controls.TELTANORCheckBox
        Me.qlEmployeeSSN = New System.Windows.Forms.Label
        Me.qlVendorTIN = New System.Windows.Forms.Label
        Me.UcVendorDisplayLite1 = New CybeLia.ucVendorDisplayLite
        Me.MenuStrip1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuOptions})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(588, 24)
        Me.MenuStrip1.TabIndex = 17
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmExit})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(37, 20)
        Me.mnuFile.Text = "File"
        '
        'tsmExit
        '
        Me.tsmExit.Name = "tsmExit"
        Me.tsmExit.ShortcutKeyDisplayString = "F12"
        Me.tsmExit.ShortcutKeys = System.Windows.Forms.Keys.F12
        Me.tsmExit.Size = New System.Drawing.Size(117, 22)
        Me.tsmExit.Text = "Exit"
        '
        'mnuOptions
        '
        Me.mnuOptions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmSave, Me.tsmSaveAndReturn, Me.tsmSearch, Me.ToolStripSeparator3, Me.tsmDelete, Me.ToolStripSeparator7, Me.tsmResetVendorName, Me.tsmResetVendorAddress, Me.tsmResetVendorSSn, Me.tsmResetVendorAll3, Me.tsmClearForm, Me.ToolStripSeparator1, Me.tsmPrintScreen, Me.tsmInstaprint})
        Me.mnuOptions.Name = "mnuOptions"
        Me.mnuOptions.Size = New System.Drawing.Size(61, 20)
        Me.mnuOptions.Text = "Options"
        '
        'tsmSave
        '
        Me.tsmSave.Name = "tsmSave"
        Me.tsmSave.ShortcutKeyDisplayString = "F9"
        Me.tsmSave.ShortcutKeys = System.Windows.Forms.Keys.F9
        Me.tsmSave.Size = New System.Drawing.Size(230, 22)
        Me.tsmSave.Text = "Save"
        '
        'tsmSaveAndReturn
        '
        Me.tsmSaveAndReturn.Name = "tsmSaveAndReturn"
        Me.tsmSaveAndReturn.ShortcutKeyDisplayString = "F2"
        Me.tsmSaveAndReturn.ShortcutKeys = System.Windows.Forms.Keys.F2
        Me.tsmSaveAndReturn.Size = New System.Drawing.Size(230, 22)
        Me.tsmSaveAndReturn.Text = "Save And Return"
        '
        'tsmSearch
        '
        Me.tsmSearch.Name = "tsmSearch"
        Me.tsmSearch.ShortcutKeyDisplayString = "F3"
        Me.tsmSearch.ShortcutKeys = System.Windows.Forms.Keys.F3
        Me.tsmSearch.Size = New System.Drawing.Size(230, 22)
        Me.tsmSearch.Text = "Search"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(227, 6)
        '
        'tsmDelete
        '
        Me.tsmDelete.Name = "tsmDelete"
        Me.tsmDelete.ShortcutKeyDisplayString = "Ctrl+F8"
        Me.tsmDelete.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F8), System.Windows.Forms.Keys)
        Me.tsmDelete.Size = New System.Drawing.Size(230, 22)
        Me.tsmDelete.Text = "Delete"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(227, 6)
        '
        'tsmResetVendorName
        '
        Me.tsmResetVendorName.Name = "tsmResetVendorName"
        Me.tsmResetVendorName.ShortcutKeyDisplayString = "Ctrl+N"
        Me.tsmResetVendorName.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.tsmResetVendorName.Size = New System.Drawing.Size(230, 22)
        Me.tsmResetVendorName.Text = "Reset Vendor Name"
        '
        'tsmResetVendorAddress
        '
        Me.tsmResetVendorAddress.Name = "tsmResetVendorAddress"
        Me.tsmResetVendorAddress.ShortcutKeyDisplayString = "Ctrl+A"
        Me.tsmResetVendorAddress.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.tsmResetVendorAddress.Size = New System.Drawing.Size(230, 22)
        Me.tsmResetVendorAddress.Text = "Reset Vendor Address"
        '
        'tsmResetVendorSSn
        '
        Me.tsmResetVendorSSn.Name = "tsmResetVendorSSn"
        Me.tsmResetVendorSSn.ShortcutKeyDisplayString = "Ctrl+S"
        Me.tsmResetVendorSSn.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.tsmResetVendorSSn.Size = New System.Drawing.Size(230, 22)
        Me.tsmResetVendorSSn.Text = "Reset Vendor SSN"
        '
        'tsmResetVendorAll3
        '
        Me.tsmResetVendorAll3.Name = "tsmResetVendorAll3"
        Me.tsmResetVendorAll3.ShortcutKeyDisplayString = "Ctrl+R"
        Me.tsmResetVendorAll3.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.R), System.Windows.Forms.Keys)
        Me.tsmResetVendorAll3.Size = New System.Drawing.Size(230, 22)
        Me.tsmResetVendorAll3.Text = "Reset All 3"
        '
        'tsmClearForm
        '
        Me.tsmClearForm.Name = "tsmClearForm"
        Me.tsmClearForm.ShortcutKeyDisplayString = "Ctrl+F1"
        Me.tsmClearForm.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F1), System.Windows.Forms.Keys)
        Me.tsmClearForm.Size = New System.Drawing.Size(230, 22)
        Me.tsmClearForm.Text = "Clear Form"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(227, 6)
        '
        'tsmPrintScreen
        '
        Me.tsmPrintScreen.Name = "tsmPrintScreen"
        Me.tsmPrintScreen.ShortcutKeyDisplayString = "F11"
        Me.tsmPrintScreen.ShortcutKeys = System.Windows.Forms.Keys.F11
        Me.tsmPrintScreen.Size = New System.Drawing.Size(230, 22)
        Me.tsmPrintScreen.Text = "Print Screen"
        '
        'tsmInstaprint
        '
        Me.tsmInstaprint.Name = "tsmInstaprint"
        Me.tsmInstaprint.ShortcutKeyDisplayString = "Ctrl+F11"
        Me.tsmInstaprint.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F11), System.Windows.Forms.Keys)
        Me.tsmInstaprint.Size = New System.Drawing.Size(230, 22)
        Me.tsmInstaprint.Text = "InstaPrint"
        Me.tsmInstaprint.Visible = False
        '
        'ccPVLines
        '
        Me.ccPVLines.Location = New System.Drawing.Point(498, 102)
        Me.ccPVLines.Name = "ccPVLines"
        Me.ccPVLines.RowCount = 0
        Me.ccPVLines.Size = New System.Drawing.Size(69, 26)
        Me.ccPVLines.TabIndex = 16
        Me.ccPVLines.Visible = False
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
        Me.inpMain.Location = New System.Drawing.Point(483, 102)
        Me.inpMain.Name = "inpMain"
        Me.inpMain.Size = New System.Drawing.Size(10, 10)
        Me.inpMain.TabIndex = 15
        Me.inpMain.Visible = False
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbSave, Me.tsbSaveAndReturn, Me.tsbSearch, Me.tsbExit, Me.ToolStripSeparator4, Me.tsbDelete, Me.ToolStripSeparator8, Me.tsbResetVendorName, Me.tsbResetVendorAddress, Me.tsbResetVendorSSN, Me.tsbResetVendorAll3, Me.tsbClearForm, Me.ToolStripSeparator2, Me.tsbPrintScreen, Me.tsbInstaprint, Me.tsbStopVendorLookup})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(588, 31)
        Me.ToolStrip1.TabIndex = 18
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'tsbSave
        '
        Me.tsbSave.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSave.Image = CType(resources.GetObject("tsbSave.Image"), System.Drawing.Image)
        Me.tsbSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSave.Name = "tsbSave"
        Me.tsbSave.Size = New System.Drawing.Size(28, 28)
        Me.tsbSave.Text = "ToolStripButton1"
        '
        'tsbSaveAndReturn
        '
        Me.tsbSaveAndReturn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSaveAndReturn.Image = CType(resources.GetObject("tsbSaveAndReturn.Image"), System.Drawing.Image)
        Me.tsbSaveAndReturn.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSaveAndReturn.Name = "tsbSaveAndReturn"
        Me.tsbSaveAndReturn.Size = New System.Drawing.Size(28, 28)
        Me.tsbSaveAndReturn.Text = "ToolStripButton2"
        '
        'tsbSearch
        '
        Me.tsbSearch.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSearch.Image = CType(resources.GetObject("tsbSearch.Image"), System.Drawing.Image)
        Me.tsbSearch.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSearch.Name = "tsbSearch"
        Me.tsbSearch.Size = New System.Drawing.Size(28, 28)
        Me.tsbSearch.Text = "ToolStripButton1"
        '
        'tsbExit
        '
        Me.tsbExit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbExit.Image = CType(resources.GetObject("tsbExit.Image"), System.Drawing.Image)
        Me.tsbExit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbExit.Name = "tsbExit"
        Me.tsbExit.Size = New System.Drawing.Size(28, 28)
        Me.tsbExit.Text = "ToolStripButton3"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 31)
        '
        'tsbDelete
        '
        Me.tsbDelete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbDelete.Image = CType(resources.GetObject("tsbDelete.Image"), System.Drawing.Image)
        Me.tsbDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDelete.Name = "tsbDelete"
        Me.tsbDelete.Size = New System.Drawing.Size(28, 28)
        Me.tsbDelete.Text = "ToolStripButton2"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(6, 31)
        '
        'tsbResetVendorName
        '
        Me.tsbResetVendorName.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbResetVendorName.Image = CType(resources.GetObject("tsbResetVendorName.Image"), System.Drawing.Image)
        Me.tsbResetVendorName.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbResetVendorName.Name = "tsbResetVendorName"
        Me.tsbResetVendorName.Size = New System.Drawing.Size(28, 28)
        Me.tsbResetVendorName.Text = "ToolStripButton4"
        '
        'tsbResetVendorAddress
        '
        Me.tsbResetVendorAddress.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbResetVendorAddress.Image = CType(resources.GetObject("tsbResetVendorAddress.Image"), System.Drawing.Image)
        Me.tsbResetVendorAddress.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbResetVendorAddress.Name = "tsbResetVendorAddress"
        Me.tsbResetVendorAddress.Size = New System.Drawing.Size(28, 28)
        Me.tsbResetVendorAddress.Text = "ToolStripButton3"
        '
        'tsbResetVendorSSN
        '
        Me.tsbResetVendorSSN.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbResetVendorSSN.Image = CType(resources.GetObject("tsbResetVendorSSN.Image"), System.Drawing.Image)
        Me.tsbResetVendorSSN.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbResetVendorSSN.Name = "tsbResetVendorSSN"
        Me.tsbResetVendorSSN.Size = New System.Drawing.Size(28, 28)
        Me.tsbResetVendorSSN.Text = "ToolStripButton2"
        '
        'tsbResetVendorAll3
        '
        Me.tsbResetVendorAll3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbResetVendorAll3.Image = CType(resources.GetObject("tsbResetVendorAll3.Image"), System.Drawing.Image)
        Me.tsbResetVendorAll3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbResetVendorAll3.Name = "tsbResetVendorAll3"
        Me.tsbResetVendorAll3.Size = New System.Drawing.Size(28, 28)
        Me.tsbResetVendorAll3.Text = "ToolStripButton1"
        '
        'tsbClearForm
        '
        Me.tsbClearForm.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbClearForm.Image = CType(resources.GetObject("tsbClearForm.Image"), System.Drawing.Image)
        Me.tsbClearForm.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbClearForm.Name = "tsbClearForm"
        Me.tsbClearForm.Size = New System.Drawing.Size(28, 28)
        Me.tsbClearForm.Text = "ToolStripButton1"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 31)
        '
        'tsbPrintScreen
        '
        Me.tsbPrintScreen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPrintScreen.Image = CType(resources.GetObject("tsbPrintScreen.Image"), System.Drawing.Image)
        Me.tsbPrintScreen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPrintScreen.Name = "tsbPrintScreen"
        Me.tsbPrintScreen.Size = New System.Drawing.Size(28, 28)
        Me.tsbPrintScreen.Text = "ToolStripButton1"
        '
        'tsbInstaprint
        '
        Me.tsbInstaprint.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbInstaprint.Image = CType(resources.GetObject("tsbInstaprint.Image"), System.Drawing.Image)
        Me.tsbInstaprint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbInstaprint.Name = "tsbInstaprint"
        Me.tsbInstaprint.Size = New System.Drawing.Size(28, 28)
        Me.tsbInstaprint.Text = "Instaprint"
        Me.tsbInstaprint.Visible = False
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
        'qlDiNo
        '
        Me.qlDiNo.BorderColor = System.Drawing.Color.Blue
        Me.qlDiNo.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlDiNo.BorderWidth = 1.3!
        Me.qlDiNo.Location = New System.Drawing.Point(39, 114)
        Me.qlDiNo.Name = "qlDiNo"
        Me.qlDiNo.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlDiNo.Size = New System.Drawing.Size(58, 17)
        Me.qlDiNo.TabIndex = 0
        Me.qlDiNo.Text = "District:"
        Me.qlDiNo.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.qlDiNo.WillDrawBorder = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.qchkOngoing)
        Me.GroupBox1.Controls.Add(Me.qdpEndDate)
        Me.GroupBox1.Controls.Add(Me.qdpStartDate)
        Me.GroupBox1.Controls.Add(Me.qmbAmount)
        Me.GroupBox1.Controls.Add(Me.qmtbZip)
        Me.GroupBox1.Controls.Add(Me.qmtbSSN)
        Me.GroupBox1.Controls.Add(Me.qtbState)
        Me.GroupBox1.Controls.Add(Me.qtbMI)
        Me.GroupBox1.Controls.Add(Me.qtbAddress3)
        Me.GroupBox1.Controls.Add(Me.qtbAddress2)
        Me.GroupBox1.Controls.Add(Me.qtbAddress1)
        Me.GroupBox1.Controls.Add(Me.qtbLastName)
        Me.GroupBox1.Controls.Add(Me.qtbCity)
        Me.GroupBox1.Controls.Add(Me.qtbFirstName)
        Me.GroupBox1.Controls.Add(Me.TeltanorLabel5)
        Me.GroupBox1.Controls.Add(Me.TeltanorLabel7)
        Me.GroupBox1.Controls.Add(Me.TeltanorLabel6)
        Me.GroupBox1.Controls.Add(Me.TeltanorLabel9)
        Me.GroupBox1.Controls.Add(Me.TeltanorLabel11)
        Me.GroupBox1.Controls.Add(Me.TeltanorLabel10)
        Me.GroupBox1.Controls.Add(Me.TeltanorLabel8)
        Me.GroupBox1.Controls.Add(Me.TeltanorLabel4)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 235)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(564, 266)
        Me.GroupBox1.TabIndex = 10
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Service-Provider (Independent Contractor) information"
        '
        'qchkOngoing
        '
        Me.qchkOngoing.AutoSize = True
        Me.qchkOngoing.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.qchkOngoing.Editable = True
        Me.qchkOngoing.Location = New System.Drawing.Point(304, 202)
        Me.qchkOngoing.Name = "qchkOngoing"
        Me.qchkOngoing.Size = New System.Drawing.Size(51, 31)
        Me.qchkOngoing.TabIndex = 22
        Me.qchkOngoing.Text = "Ongoing"
        Me.qchkOngoing.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.qchkOngoing.UseVisualStyleBackColor = True
        '
        'qdpEndDate
        '
        Me.qdpEndDate.AssociateLabel = Nothing
        Me.qdpEndDate.AssociateLabelAutoSize = False
        Me.qdpEndDate.AssociateLabelHighlightOnFocus = False
        Me.qdpEndDate.AssociateLabelPadding = 0
        Me.qdpEndDate.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Top
        Me.qdpEndDate.AssociateLabelText = Nothing
        Me.qdpEndDate.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.qdpEndDate.ChangeBackColorOnFocus = True
        Me.qdpEndDate.CustomFormat = "MM/dd/yyyy"
        Me.qdpEndDate.DateOnError = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateOnErrorSpecs.Today
        Me.qdpEndDate.DateTimeFormat = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateTimeFormat.Date_
        Me.qdpEndDate.Editable = True
        Me.qdpEndDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.qdpEndDate.HasAssociateLabel = False
        Me.qdpEndDate.Location = New System.Drawing.Point(214, 219)
        Me.qdpEndDate.Name = "qdpEndDate"
        Me.qdpEndDate.Size = New System.Drawing.Size(84, 20)
        Me.qdpEndDate.Style = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDatePickerStyle.Labeled
        Me.qdpEndDate.TabIndex = 20
        Me.qdpEndDate.TabStop = False
        Me.qdpEndDate.Value = New Date(2012, 4, 5, 0, 0, 0, 0)
        '
        'qdpStartDate
        '
        Me.qdpStartDate.AssociateLabel = Nothing
        Me.qdpStartDate.AssociateLabelAutoSize = False
        Me.qdpStartDate.AssociateLabelHighlightOnFocus = False
        Me.qdpStartDate.AssociateLabelPadding = 0
        Me.qdpStartDate.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Top
        Me.qdpStartDate.AssociateLabelText = Nothing
        Me.qdpStartDate.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.qdpStartDate.ChangeBackColorOnFocus = True
        Me.qdpStartDate.CustomFormat = "MM/dd/yyyy"
        Me.qdpStartDate.DateOnError = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateOnErrorSpecs.Today
        Me.qdpStartDate.DateTimeFormat = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateTimeFormat.Date_
        Me.qdpStartDate.Editable = True
        Me.qdpStartDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.qdpStartDate.HasAssociateLabel = False
        Me.qdpStartDate.Location = New System.Drawing.Point(9, 219)
        Me.qdpStartDate.Name = "qdpStartDate"
        Me.qdpStartDate.Size = New System.Drawing.Size(84, 20)
        Me.qdpStartDate.Style = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDatePickerStyle.Labeled
        Me.qdpStartDate.TabIndex = 16
        Me.qdpStartDate.TabStop = False
        Me.qdpStartDate.Tag = ""
        Me.qdpStartDate.Value = New Date(2012, 4, 5, 0, 0, 0, 0)
        '
        'qmbAmount
        '
        Me.qmbAmount.AutoCompleteCustomSource = False
        Me.qmbAmount.AutoCompleteMode = False
        Me.qmbAmount.AutoCompleteSource = False
        Me.qmbAmount.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qmbAmount.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qmbAmount.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qmbAmount.ChangeBackColorOnFocus = True
        Me.qmbAmount.CharacterCasing = False
        Me.qmbAmount.DisplayCommas = True
        Me.qmbAmount.Editable = True
        Me.qmbAmount.FormattedValue = "0.00"
        Me.qmbAmount.GridReturnUnformatted = False
        Me.qmbAmount.HideSelection = False
        Me.qmbAmount.Lines = False
        Me.qmbAmount.Location = New System.Drawing.Point(103, 219)
        Me.qmbAmount.MaxAmount = 999999999.99
        Me.qmbAmount.MaxLength = 13
        Me.qmbAmount.MinAmount = -999999999.99
        Me.qmbAmount.Name = "qmbAmount"
        Me.qmbAmount.ScrollBars = False
        Me.qmbAmount.Size = New System.Drawing.Size(100, 20)
        Me.qmbAmount.TabIndex = 18
        Me.qmbAmount.Text = "0.00"
        Me.qmbAmount.UnformattedValue = "0000000000"
        Me.qmbAmount.WordWrap = False
        '
        'qmtbZip
        '
        Me.qmtbZip.EditingControlDataGridView = Nothing
        Me.qmtbZip.EditingControlFormattedValue = "     -"
        Me.qmtbZip.EditingControlRowIndex = 0
        Me.qmtbZip.EditingControlValueChanged = True
        Me.qmtbZip.Location = New System.Drawing.Point(224, 163)
        Me.qmtbZip.Mask = "00000-9999"
        Me.qmtbZip.Name = "qmtbZip"
        Me.qmtbZip.Size = New System.Drawing.Size(64, 20)
        Me.qmtbZip.TabIndex = 14
        '
        'qmtbSSN
        '
        Me.qmtbSSN.EditingControlDataGridView = Nothing
        Me.qmtbSSN.EditingControlFormattedValue = "   -  -"
        Me.qmtbSSN.EditingControlRowIndex = 0
        Me.qmtbSSN.EditingControlValueChanged = True
        Me.qmtbSSN.Location = New System.Drawing.Point(461, 45)
        Me.qmtbSSN.Mask = "000-00-0000"
        Me.qmtbSSN.Name = "qmtbSSN"
        Me.qmtbSSN.Size = New System.Drawing.Size(68, 20)
        Me.qmtbSSN.TabIndex = 7
        Me.qmtbSSN.Tag = "R"
        '
        'qtbState
        '
        Me.qtbState.AllowNegativeNumbers = False
        Me.qtbState.AssociateLabel = Nothing
        Me.qtbState.AssociateLabelAutoSize = False
        Me.qtbState.AssociateLabelHighlightOnFocus = False
        Me.qtbState.AssociateLabelPadding = 0
        Me.qtbState.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Top
        Me.qtbState.AssociateLabelText = Nothing
        Me.qtbState.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbState.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbState.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbState.ChangeBackColorOnFocus = True
        Me.qtbState.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.[Default]
        Me.qtbState.Editable = True
        Me.qtbState.EnforceLowerCase = False
        Me.qtbState.EnforceNormalCase = False
        Me.qtbState.EnforceUpperCase = True
        Me.qtbState.HasAssociateLabel = False
        Me.qtbState.Location = New System.Drawing.Point(190, 163)
        Me.qtbState.MaxLength = 2
        Me.qtbState.MoneyPrecision = 2
        Me.qtbState.Name = "qtbState"
        Me.qtbState.Size = New System.Drawing.Size(28, 20)
        Me.qtbState.TabIndex = 13
        '
        'qtbMI
        '
        Me.qtbMI.AllowNegativeNumbers = False
        Me.qtbMI.AssociateLabel = Nothing
        Me.qtbMI.AssociateLabelAutoSize = False
        Me.qtbMI.AssociateLabelHighlightOnFocus = False
        Me.qtbMI.AssociateLabelPadding = 0
        Me.qtbMI.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Top
        Me.qtbMI.AssociateLabelText = Nothing
        Me.qtbMI.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbMI.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbMI.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbMI.ChangeBackColorOnFocus = True
        Me.qtbMI.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.[Default]
        Me.qtbMI.Editable = True
        Me.qtbMI.EnforceLowerCase = False
        Me.qtbMI.EnforceNormalCase = False
        Me.qtbMI.EnforceUpperCase = True
        Me.qtbMI.HasAssociateLabel = False
        Me.qtbMI.Location = New System.Drawing.Point(170, 45)
        Me.qtbMI.MaxLength = 1
        Me.qtbMI.MoneyPrecision = 2
        Me.qtbMI.Name = "qtbMI"
        Me.qtbMI.Size = New System.Drawing.Size(18, 20)
        Me.qtbMI.TabIndex = 3
        '
        'qtbAddress3
        '
        Me.qtbAddress3.AllowNegativeNumbers = False
        Me.qtbAddress3.AssociateLabel = Nothing
        Me.qtbAddress3.AssociateLabelAutoSize = False
        Me.qtbAddress3.AssociateLabelHighlightOnFocus = False
        Me.qtbAddress3.AssociateLabelPadding = 0
        Me.qtbAddress3.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Top
        Me.qtbAddress3.AssociateLabelText = Nothing
        Me.qtbAddress3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbAddress3.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbAddress3.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbAddress3.ChangeBackColorOnFocus = True
        Me.qtbAddress3.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.[Default]
        Me.qtbAddress3.Editable = True
        Me.qtbAddress3.EnforceLowerCase = False
        Me.qtbAddress3.EnforceNormalCase = False
        Me.qtbAddress3.EnforceUpperCase = False
        Me.qtbAddress3.HasAssociateLabel = False
        Me.qtbAddress3.Location = New System.Drawing.Point(6, 141)
        Me.qtbAddress3.MaxLength = 30
        Me.qtbAddress3.MoneyPrecision = 2
        Me.qtbAddress3.Name = "qtbAddress3"
        Me.qtbAddress3.Size = New System.Drawing.Size(282, 20)
        Me.qtbAddress3.TabIndex = 11
        '
        'qtbAddress2
        '
        Me.qtbAddress2.AllowNegativeNumbers = False
        Me.qtbAddress2.AssociateLabel = Nothing
        Me.qtbAddress2.AssociateLabelAutoSize = False
        Me.qtbAddress2.AssociateLabelHighlightOnFocus = False
        Me.qtbAddress2.AssociateLabelPadding = 0
        Me.qtbAddress2.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Top
        Me.qtbAddress2.AssociateLabelText = Nothing
        Me.qtbAddress2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbAddress2.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbAddress2.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbAddress2.ChangeBackColorOnFocus = True
        Me.qtbAddress2.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.[Default]
        Me.qtbAddress2.Editable = True
        Me.qtbAddress2.EnforceLowerCase = False
        Me.qtbAddress2.EnforceNormalCase = False
        Me.qtbAddress2.EnforceUpperCase = False
        Me.qtbAddress2.HasAssociateLabel = False
        Me.qtbAddress2.Location = New System.Drawing.Point(6, 120)
        Me.qtbAddress2.MaxLength = 30
        Me.qtbAddress2.MoneyPrecision = 2
        Me.qtbAddress2.Name = "qtbAddress2"
        Me.qtbAddress2.Size = New System.Drawing.Size(282, 20)
        Me.qtbAddress2.TabIndex = 10
        '
        'qtbAddress1
        '
        Me.qtbAddress1.AllowNegativeNumbers = False
        Me.qtbAddress1.AssociateLabel = Nothing
        Me.qtbAddress1.AssociateLabelAutoSize = False
        Me.qtbAddress1.AssociateLabelHighlightOnFocus = False
        Me.qtbAddress1.AssociateLabelPadding = 0
        Me.qtbAddress1.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Top
        Me.qtbAddress1.AssociateLabelText = Nothing
        Me.qtbAddress1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbAddress1.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbAddress1.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbAddress1.ChangeBackColorOnFocus = True
        Me.qtbAddress1.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.[Default]
        Me.qtbAddress1.Editable = True
        Me.qtbAddress1.EnforceLowerCase = False
        Me.qtbAddress1.EnforceNormalCase = False
        Me.qtbAddress1.EnforceUpperCase = False
        Me.qtbAddress1.HasAssociateLabel = False
        Me.qtbAddress1.Location = New System.Drawing.Point(6, 99)
        Me.qtbAddress1.MaxLength = 30
        Me.qtbAddress1.MoneyPrecision = 2
        Me.qtbAddress1.Name = "qtbAddress1"
        Me.qtbAddress1.Size = New System.Drawing.Size(282, 20)
        Me.qtbAddress1.TabIndex = 9
        '
        'qtbLastName
        '
        Me.qtbLastName.AllowNegativeNumbers = False
        Me.qtbLastName.AssociateLabel = Nothing
        Me.qtbLastName.AssociateLabelAutoSize = False
        Me.qtbLastName.AssociateLabelHighlightOnFocus = False
        Me.qtbLastName.AssociateLabelPadding = 0
        Me.qtbLastName.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Top
        Me.qtbLastName.AssociateLabelText = Nothing
        Me.qtbLastName.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbLastName.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbLastName.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbLastName.ChangeBackColorOnFocus = True
        Me.qtbLastName.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.[Default]
        Me.qtbLastName.Editable = True
        Me.qtbLastName.EnforceLowerCase = False
        Me.qtbLastName.EnforceNormalCase = False
        Me.qtbLastName.EnforceUpperCase = False
        Me.qtbLastName.HasAssociateLabel = False
        Me.qtbLastName.Location = New System.Drawing.Point(194, 45)
        Me.qtbLastName.MaxLength = 30
        Me.qtbLastName.MoneyPrecision = 2
        Me.qtbLastName.Name = "qtbLastName"
        Me.qtbLastName.Size = New System.Drawing.Size(261, 20)
        Me.qtbLastName.TabIndex = 5
        Me.qtbLastName.Tag = "R"
        '
        'qtbCity
        '
        Me.qtbCity.AllowNegativeNumbers = False
        Me.qtbCity.AssociateLabel = Nothing
        Me.qtbCity.AssociateLabelAutoSize = False
        Me.qtbCity.AssociateLabelHighlightOnFocus = False
        Me.qtbCity.AssociateLabelPadding = 0
        Me.qtbCity.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Top
        Me.qtbCity.AssociateLabelText = Nothing
        Me.qtbCity.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbCity.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbCity.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbCity.ChangeBackColorOnFocus = True
        Me.qtbCity.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.[Default]
        Me.qtbCity.Editable = True
        Me.qtbCity.EnforceLowerCase = False
        Me.qtbCity.EnforceNormalCase = False
        Me.qtbCity.EnforceUpperCase = False
        Me.qtbCity.HasAssociateLabel = False
        Me.qtbCity.Location = New System.Drawing.Point(6, 163)
        Me.qtbCity.MaxLength = 18
        Me.qtbCity.MoneyPrecision = 2
        Me.qtbCity.Name = "qtbCity"
        Me.qtbCity.Size = New System.Drawing.Size(178, 20)
        Me.qtbCity.TabIndex = 12
        '
        'qtbFirstName
        '
        Me.qtbFirstName.AllowNegativeNumbers = False
        Me.qtbFirstName.AssociateLabel = Nothing
        Me.qtbFirstName.AssociateLabelAutoSize = False
        Me.qtbFirstName.AssociateLabelHighlightOnFocus = False
        Me.qtbFirstName.AssociateLabelPadding = 0
        Me.qtbFirstName.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Top
        Me.qtbFirstName.AssociateLabelText = Nothing
        Me.qtbFirstName.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbFirstName.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbFirstName.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbFirstName.ChangeBackColorOnFocus = True
        Me.qtbFirstName.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.[Default]
        Me.qtbFirstName.Editable = True
        Me.qtbFirstName.EnforceLowerCase = False
        Me.qtbFirstName.EnforceNormalCase = False
        Me.qtbFirstName.EnforceUpperCase = False
        Me.qtbFirstName.HasAssociateLabel = False
        Me.qtbFirstName.Location = New System.Drawing.Point(6, 45)
        Me.qtbFirstName.MaxLength = 16
        Me.qtbFirstName.MoneyPrecision = 2
        Me.qtbFirstName.Name = "qtbFirstName"
        Me.qtbFirstName.Size = New System.Drawing.Size(158, 20)
        Me.qtbFirstName.TabIndex = 1
        '
        'TeltanorLabel5
        '
        Me.TeltanorLabel5.AutoSize = True
        Me.TeltanorLabel5.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel5.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel5.BorderWidth = 1.3!
        Me.TeltanorLabel5.Location = New System.Drawing.Point(170, 29)
        Me.TeltanorLabel5.Name = "TeltanorLabel5"
        Me.TeltanorLabel5.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel5.Size = New System.Drawing.Size(19, 13)
        Me.TeltanorLabel5.TabIndex = 2
        Me.TeltanorLabel5.Text = "MI"
        Me.TeltanorLabel5.WillDrawBorder = True
        '
        'TeltanorLabel7
        '
        Me.TeltanorLabel7.AutoSize = True
        Me.TeltanorLabel7.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel7.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel7.BorderWidth = 1.3!
        Me.TeltanorLabel7.Location = New System.Drawing.Point(458, 29)
        Me.TeltanorLabel7.Name = "TeltanorLabel7"
        Me.TeltanorLabel7.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel7.Size = New System.Drawing.Size(97, 13)
        Me.TeltanorLabel7.TabIndex = 6
        Me.TeltanorLabel7.Text = "Social Security No."
        Me.TeltanorLabel7.WillDrawBorder = True
        '
        'TeltanorLabel6
        '
        Me.TeltanorLabel6.AutoSize = True
        Me.TeltanorLabel6.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel6.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel6.BorderWidth = 1.3!
        Me.TeltanorLabel6.Location = New System.Drawing.Point(195, 29)
        Me.TeltanorLabel6.Name = "TeltanorLabel6"
        Me.TeltanorLabel6.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel6.Size = New System.Drawing.Size(58, 13)
        Me.TeltanorLabel6.TabIndex = 4
        Me.TeltanorLabel6.Text = "Last Name"
        Me.TeltanorLabel6.WillDrawBorder = True
        '
        'TeltanorLabel9
        '
        Me.TeltanorLabel9.AutoSize = True
        Me.TeltanorLabel9.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel9.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel9.BorderWidth = 1.3!
        Me.TeltanorLabel9.Location = New System.Drawing.Point(6, 203)
        Me.TeltanorLabel9.Name = "TeltanorLabel9"
        Me.TeltanorLabel9.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel9.Size = New System.Drawing.Size(55, 13)
        Me.TeltanorLabel9.TabIndex = 15
        Me.TeltanorLabel9.Text = "Start Date"
        Me.TeltanorLabel9.WillDrawBorder = True
        '
        'TeltanorLabel11
        '
        Me.TeltanorLabel11.AutoSize = True
        Me.TeltanorLabel11.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel11.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel11.BorderWidth = 1.3!
        Me.TeltanorLabel11.Location = New System.Drawing.Point(211, 203)
        Me.TeltanorLabel11.Name = "TeltanorLabel11"
        Me.TeltanorLabel11.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel11.Size = New System.Drawing.Size(52, 13)
        Me.TeltanorLabel11.TabIndex = 19
        Me.TeltanorLabel11.Text = "End Date"
        Me.TeltanorLabel11.WillDrawBorder = True
        '
        'TeltanorLabel10
        '
        Me.TeltanorLabel10.AutoSize = True
        Me.TeltanorLabel10.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel10.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel10.BorderWidth = 1.3!
        Me.TeltanorLabel10.Location = New System.Drawing.Point(100, 203)
        Me.TeltanorLabel10.Name = "TeltanorLabel10"
        Me.TeltanorLabel10.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel10.Size = New System.Drawing.Size(98, 13)
        Me.TeltanorLabel10.TabIndex = 17
        Me.TeltanorLabel10.Text = "Amount of Contract"
        Me.TeltanorLabel10.WillDrawBorder = True
        '
        'TeltanorLabel8
        '
        Me.TeltanorLabel8.AutoSize = True
        Me.TeltanorLabel8.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel8.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel8.BorderWidth = 1.3!
        Me.TeltanorLabel8.Location = New System.Drawing.Point(6, 83)
        Me.TeltanorLabel8.Name = "TeltanorLabel8"
        Me.TeltanorLabel8.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel8.Size = New System.Drawing.Size(45, 13)
        Me.TeltanorLabel8.TabIndex = 8
        Me.TeltanorLabel8.Text = "Address"
        Me.TeltanorLabel8.WillDrawBorder = True
        '
        'TeltanorLabel4
        '
        Me.TeltanorLabel4.AutoSize = True
        Me.TeltanorLabel4.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel4.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel4.BorderWidth = 1.3!
        Me.TeltanorLabel4.Location = New System.Drawing.Point(6, 29)
        Me.TeltanorLabel4.Name = "TeltanorLabel4"
        Me.TeltanorLabel4.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel4.Size = New System.Drawing.Size(57, 13)
        Me.TeltanorLabel4.TabIndex = 0
        Me.TeltanorLabel4.Text = "First Name"
        Me.TeltanorLabel4.WillDrawBorder = True
        '
        'TeltanorLabel1
        '
        Me.TeltanorLabel1.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel1.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel1.BorderWidth = 1.3!
        Me.TeltanorLabel1.Location = New System.Drawing.Point(128, 204)
        Me.TeltanorLabel1.Name = "TeltanorLabel1"
        Me.TeltanorLabel1.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel1.Size = New System.Drawing.Size(98, 17)
        Me.TeltanorLabel1.TabIndex = 6
        Me.TeltanorLabel1.Text = "Reported Date:"
        Me.TeltanorLabel1.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.TeltanorLabel1.WillDrawBorder = True
        '
        'qdpReportedDate
        '
        Me.qdpReportedDate.AssociateLabel = Nothing
        Me.qdpReportedDate.AssociateLabelAutoSize = False
        Me.qdpReportedDate.AssociateLabelHighlightOnFocus = False
        Me.qdpReportedDate.AssociateLabelPadding = 0
        Me.qdpReportedDate.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Top
        Me.qdpReportedDate.AssociateLabelText = Nothing
        Me.qdpReportedDate.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.qdpReportedDate.ChangeBackColorOnFocus = True
        Me.qdpReportedDate.CustomFormat = "MM/dd/yyyy"
        Me.qdpReportedDate.DateOnError = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateOnErrorSpecs.Today
        Me.qdpReportedDate.DateTimeFormat = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateTimeFormat.Date_
        Me.qdpReportedDate.Editable = True
        Me.qdpReportedDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.qdpReportedDate.HasAssociateLabel = False
        Me.qdpReportedDate.Location = New System.Drawing.Point(233, 201)
        Me.qdpReportedDate.Name = "qdpReportedDate"
        Me.qdpReportedDate.Size = New System.Drawing.Size(84, 20)
        Me.qdpReportedDate.Style = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDatePickerStyle.Labeled
        Me.qdpReportedDate.TabIndex = 7
        Me.qdpReportedDate.TabStop = False
        Me.qdpReportedDate.Value = New Date(2012, 4, 4, 0, 0, 0, 0)
        '
        'TeltanorLabel2
        '
        Me.TeltanorLabel2.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel2.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel2.BorderWidth = 1.3!
        Me.TeltanorLabel2.Location = New System.Drawing.Point(344, 204)
        Me.TeltanorLabel2.Name = "TeltanorLabel2"
        Me.TeltanorLabel2.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel2.Size = New System.Drawing.Size(65, 17)
        Me.TeltanorLabel2.TabIndex = 8
        Me.TeltanorLabel2.Text = "Payments:"
        Me.TeltanorLabel2.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.TeltanorLabel2.WillDrawBorder = True
        '
        'qlPayments
        '
        Me.qlPayments.AutoSize = True
        Me.qlPayments.BorderColor = System.Drawing.Color.Blue
        Me.qlPayments.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlPayments.BorderWidth = 1.3!
        Me.qlPayments.Location = New System.Drawing.Point(415, 204)
        Me.qlPayments.Name = "qlPayments"
        Me.qlPayments.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlPayments.Size = New System.Drawing.Size(0, 13)
        Me.qlPayments.TabIndex = 9
        Me.qlPayments.WillDrawBorder = True
        '
        'TeltanorLabel13
        '
        Me.TeltanorLabel13.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel13.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel13.BorderWidth = 1.3!
        Me.TeltanorLabel13.Location = New System.Drawing.Point(18, 504)
        Me.TeltanorLabel13.Name = "TeltanorLabel13"
        Me.TeltanorLabel13.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel13.Size = New System.Drawing.Size(98, 13)
        Me.TeltanorLabel13.TabIndex = 10
        Me.TeltanorLabel13.Text = "Last Updated By: "
        Me.TeltanorLabel13.WillDrawBorder = True
        '
        'qlAuditID
        '
        Me.qlAuditID.BorderColor = System.Drawing.Color.Blue
        Me.qlAuditID.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlAuditID.BorderWidth = 1.3!
        Me.qlAuditID.Location = New System.Drawing.Point(122, 504)
        Me.qlAuditID.Name = "qlAuditID"
        Me.qlAuditID.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlAuditID.Size = New System.Drawing.Size(98, 13)
        Me.qlAuditID.TabIndex = 11
        Me.qlAuditID.WillDrawBorder = True
        '
        'qlAuditDate
        '
        Me.qlAuditDate.BorderColor = System.Drawing.Color.Blue
        Me.qlAuditDate.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlAuditDate.BorderWidth = 1.3!
        Me.qlAuditDate.Location = New System.Drawing.Point(226, 504)
        Me.qlAuditDate.Name = "qlAuditDate"
        Me.qlAuditDate.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlAuditDate.Size = New System.Drawing.Size(98, 13)
        Me.qlAuditDate.TabIndex = 12
        Me.qlAuditDate.WillDrawBorder = True
        '
        'qlAuditTime
        '
        Me.qlAuditTime.BorderColor = System.Drawing.Color.Blue
        Me.qlAuditTime.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlAuditTime.BorderWidth = 1.3!
        Me.qlAuditTime.Location = New System.Drawing.Point(330, 504)
        Me.qlAuditTime.Name = "qlAuditTime"
        Me.qlAuditTime.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlAuditTime.Size = New System.Drawing.Size(98, 13)
        Me.qlAuditTime.TabIndex = 13
        Me.qlAuditTime.WillDrawBorder = True
        '
        'qlVendorNotIn542ReportingFile
        '
        Me.qlVendorNotIn542ReportingFile.AutoSize = True
        Me.qlVendorNotIn542ReportingFile.BorderColor = System.Drawing.Color.Blue
        Me.qlVendorNotIn542ReportingFile.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlVendorNotIn542ReportingFile.BorderWidth = 1.3!
        Me.qlVendorNotIn542ReportingFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.qlVendorNotIn542ReportingFile.Location = New System.Drawing.Point(12, 83)
        Me.qlVendorNotIn542ReportingFile.Name = "qlVendorNotIn542ReportingFile"
        Me.qlVendorNotIn542ReportingFile.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlVendorNotIn542ReportingFile.Size = New System.Drawing.Size(302, 13)
        Me.qlVendorNotIn542ReportingFile.TabIndex = 14
        Me.qlVendorNotIn542ReportingFile.Text = "This vendor is not currently in the 542 reporting file."
        Me.qlVendorNotIn542ReportingFile.WillDrawBorder = True
        '
        'qcbDiNo
        '
        Me.qcbDiNo.AssociateLabel = Nothing
        Me.qcbDiNo.AssociateLabelAutoSize = False
        Me.qcbDiNo.AssociateLabelHighlightOnFocus = False
        Me.qcbDiNo.AssociateLabelPadding = 0
        Me.qcbDiNo.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Top
        Me.qcbDiNo.AssociateLabelText = Nothing
        Me.qcbDiNo.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.qcbDiNo.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.qcbDiNo.BackColor = System.Drawing.Color.White
        Me.qcbDiNo.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.qcbDiNo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.qcbDiNo.Editable = True
        Me.qcbDiNo.FormattingEnabled = True
        Me.qcbDiNo.GrowOnGotFocus = False
        Me.qcbDiNo.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.NoGrow
        Me.qcbDiNo.HasAssociateLabel = False
        Me.qcbDiNo.IsMasterFile = False
        Me.qcbDiNo.Location = New System.Drawing.Point(103, 111)
        Me.qcbDiNo.Name = "qcbDiNo"
        Me.qcbDiNo.Size = New System.Drawing.Size(44, 21)
        Me.qcbDiNo.TabIndex = 1
        '
        'qchkEDD542Flag
        '
        Me.qchkEDD542Flag.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.qchkEDD542Flag.Editable = True
        Me.qchkEDD542Flag.Location = New System.Drawing.Point(18, 203)
        Me.qchkEDD542Flag.Name = "qchkEDD542Flag"
        Me.qchkEDD542Flag.Size = New System.Drawing.Size(99, 17)
        Me.qchkEDD542Flag.TabIndex = 5
        Me.qchkEDD542Flag.Text = "EDD 542 Flag"
        Me.qchkEDD542Flag.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.qchkEDD542Flag.UseVisualStyleBackColor = True
        '
        'qlEmployeeSSN
        '
        Me.qlEmployeeSSN.ForeColor = System.Drawing.Color.MidnightBlue
        Me.qlEmployeeSSN.Location = New System.Drawing.Point(198, 172)
        Me.qlEmployeeSSN.Name = "qlEmployeeSSN"
        Me.qlEmployeeSSN.Size = New System.Drawing.Size(150, 13)
        Me.qlEmployeeSSN.TabIndex = 4
        Me.qlEmployeeSSN.Text = "Employee SSN: "
        '
        'qlVendorTIN
        '
        Me.qlVendorTIN.ForeColor = System.Drawing.Color.MidnightBlue
        Me.qlVendorTIN.Location = New System.Drawing.Point(33, 172)
        Me.qlVendorTIN.Name = "qlVendorTIN"
        Me.qlVendorTIN.Size = New System.Drawing.Size(150, 13)
        Me.qlVendorTIN.TabIndex = 3
        Me.qlVendorTIN.Text = "Vendor TIN:"
        '
        'UcVendorDisplayLite1
        '
        Me.UcVendorDisplayLite1.BackColor = System.Drawing.Color.Transparent
        Me.UcVendorDisplayLite1.Location = New System.Drawing.Point(18, 135)
        Me.UcVendorDisplayLite1.Name = "UcVendorDisplayLite1"
        Me.UcVendorDisplayLite1.Size = New System.Drawing.Size(537, 37)
        Me.UcVendorDisplayLite1.TabIndex = 2
        '
        'frmEDD542ED
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(588, 581)
        Me.Controls.Add(Me.qlVendorTIN)
        Me.Controls.Add(Me.qlEmployeeSSN)
        Me.Controls.Add(Me.qcbDiNo)
        Me.Controls.Add(Me.qdpReportedDate)
        Me.Controls.Add(Me.qchkEDD542Flag)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.TeltanorLabel1)
        Me.Controls.Add(Me.TeltanorLabel2)
        Me.Controls.Add(Me.qlPayments)
        Me.Controls.Add(Me.qlDiNo)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.ccPVLines)
        Me.Controls.Add(Me.inpMain)
        Me.Controls.Add(Me.TeltanorLabel13)
        Me.Controls.Add(Me.qlAuditID)
        Me.Controls.Add(Me.qlVendorNotIn542ReportingFile)
        Me.Controls.Add(Me.qlAuditDate)
        Me.Controls.Add(Me.qlAuditTime)
        Me.Controls.Add(Me.UcVendorDisplayLite1)
        Me.MinimumSize = New System.Drawing.Size(604, 619)
        Me.Name = "frmEDD542ED"
        Me.Text = "frmEDD452ED"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
