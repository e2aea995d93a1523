<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEDD542CF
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEDD542CF))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOptions = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmSaveAndReturn = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmSearch = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmInspect = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmClearForm = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmPrintScreen = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmInstaprint = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tsbSave = New System.Windows.Forms.ToolStripButton()
        Me.tsbSaveAndReturn = New System.Windows.Forms.ToolStripButton()
        Me.tsbSearch = New System.Windows.Forms.ToolStripButton()
        Me.tsbExit = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbDelete = New System.Windows.Forms.ToolStripButton()
        Me.tsbInspect = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbClearForm = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbPrintScreen = New System.Windows.Forms.ToolStripButton()
        Me.tsbInstaprint = New System.Windows.Forms.ToolStripButton()
        Me.ccPVLines = New TELTANORSystem.GUI.Controls.TELTANORControlContainer()
        Me.inpMain = New TELTANORSystem.TELTANORInstaPrint()
        Me.qlDiNo = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.qmtbPhone = New TELTANORSystem.GUI.Controls.TELTANORMaskedTextBoxEditingControl()
        Me.qmtbZip = New TELTANORSystem.GUI.Controls.TELTANORMaskedTextBoxEditingControl()
        Me.TeltanorLabel7 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel6 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qtbState = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel8 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel5 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel4 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel3 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel2 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel1 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qtbAcctNo = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.qtbCity = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.qtbAddress = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.qtbName = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.qtbFEIN = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel9 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlAuditID = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlAuditDate = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlAuditTime = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qcbDiNo = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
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
        Me.MenuStrip1.Size = New System.Drawing.Size(488, 24)
        Me.MenuStrip1.TabIndex = 8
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
        Me.mnuOptions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmSave, Me.tsmSaveAndReturn, Me.tsmSearch, Me.ToolStripSeparator3, Me.tsmDelete, Me.tsmInspect, Me.ToolStripSeparator1, Me.tsmClearForm, Me.ToolStripSeparator5, Me.tsmPrintScreen, Me.tsmInstaprint})
        Me.mnuOptions.Name = "mnuOptions"
        Me.mnuOptions.Size = New System.Drawing.Size(61, 20)
        Me.mnuOptions.Text = "Options"
        '
        'tsmSave
        '
        Me.tsmSave.Name = "tsmSave"
        Me.tsmSave.ShortcutKeyDisplayString = "F9"
        Me.tsmSave.ShortcutKeys = System.Windows.Forms.Keys.F9
        Me.tsmSave.Size = New System.Drawing.Size(180, 22)
        Me.tsmSave.Text = "Save"
        '
        'tsmSaveAndReturn
        '
        Me.tsmSaveAndReturn.Name = "tsmSaveAndReturn"
        Me.tsmSaveAndReturn.ShortcutKeyDisplayString = "F2"
        Me.tsmSaveAndReturn.ShortcutKeys = System.Windows.Forms.Keys.F2
        Me.tsmSaveAndReturn.Size = New System.Drawing.Size(180, 22)
        Me.tsmSaveAndReturn.Text = "Save And Return"
        '
        'tsmSearch
        '
        Me.tsmSearch.Name = "tsmSearch"
        Me.tsmSearch.ShortcutKeyDisplayString = "F3"
        Me.tsmSearch.ShortcutKeys = System.Windows.Forms.Keys.F3
        Me.tsmSearch.Size = New System.Drawing.Size(180, 22)
        Me.tsmSearch.Text = "Search"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(177, 6)
        '
        'tsmDelete
        '
        Me.tsmDelete.Enabled = False
        Me.tsmDelete.Name = "tsmDelete"
        Me.tsmDelete.ShortcutKeyDisplayString = "Ctrl+F8"
        Me.tsmDelete.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F8), System.Windows.Forms.Keys)
        Me.tsmDelete.Size = New System.Drawing.Size(180, 22)
        Me.tsmDelete.Text = "Delete"
        Me.tsmDelete.Visible = False
        '
        'tsmInspect
        '
        Me.tsmInspect.Name = "tsmInspect"
        Me.tsmInspect.ShortcutKeyDisplayString = "Ctrl+F5"
        Me.tsmInspect.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F5), System.Windows.Forms.Keys)
        Me.tsmInspect.Size = New System.Drawing.Size(180, 22)
        Me.tsmInspect.Text = "Inspect"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(177, 6)
        '
        'tsmClearForm
        '
        Me.tsmClearForm.Name = "tsmClearForm"
        Me.tsmClearForm.ShortcutKeyDisplayString = "Ctrl+F1"
        Me.tsmClearForm.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F1), System.Windows.Forms.Keys)
        Me.tsmClearForm.Size = New System.Drawing.Size(180, 22)
        Me.tsmClearForm.Text = "Clear Form"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(177, 6)
        '
        'tsmPrintScreen
        '
        Me.tsmPrintScreen.Name = "tsmPrintScreen"
        Me.tsmPrintScreen.ShortcutKeyDisplayString = "F11"
        Me.tsmPrintScreen.ShortcutKeys = System.Windows.Forms.Keys.F11
        Me.tsmPrintScreen.Size = New System.Drawing.Size(180, 22)
        Me.tsmPrintScreen.Text = "Print Screen"
        '
        'tsmInstaprint
        '
        Me.tsmInstaprint.Name = "tsmInstaprint"
        Me.tsmInstaprint.ShortcutKeyDisplayString = "Ctrl+F11"
        Me.tsmInstaprint.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F11), System.Windows.Forms.Keys)
        Me.tsmInstaprint.Size = New System.Drawing.Size(180, 22)
        Me.tsmInstaprint.Text = "InstaPrint"
        Me.tsmInstaprint.Visible = False
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbSave, Me.tsbSaveAndReturn, Me.tsbSearch, Me.tsbExit, Me.ToolStripSeparator4, Me.tsbDelete, Me.tsbInspect, Me.ToolStripSeparator2, Me.tsbClearForm, Me.ToolStripSeparator6, Me.tsbPrintScreen, Me.tsbInstaprint})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(488, 31)
        Me.ToolStrip1.TabIndex = 9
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
        Me.tsbDelete.Visible = False
        '
        'tsbInspect
        '
        Me.tsbInspect.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbInspect.Image = CType(resources.GetObject("tsbInspect.Image"), System.Drawing.Image)
        Me.tsbInspect.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbInspect.Name = "tsbInspect"
        Me.tsbInspect.Size = New System.Drawing.Size(28, 28)
        Me.tsbInspect.Text = "ToolStripButton1"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 31)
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
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 31)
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
        'ccPVLines
        '
        Me.ccPVLines.Location = New System.Drawing.Point(392, 70)
        Me.ccPVLines.Name = "ccPVLines"
        Me.ccPVLines.RowCount = 0
        Me.ccPVLines.Size = New System.Drawing.Size(69, 26)
        Me.ccPVLines.TabIndex = 11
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
        Me.inpMain.Location = New System.Drawing.Point(377, 70)
        Me.inpMain.Name = "inpMain"
        Me.inpMain.Size = New System.Drawing.Size(10, 10)
        Me.inpMain.TabIndex = 10
        Me.inpMain.Visible = False
        '
        'qlDiNo
        '
        Me.qlDiNo.BorderColor = System.Drawing.Color.Blue
        Me.qlDiNo.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlDiNo.BorderWidth = 1.3!
        Me.qlDiNo.Location = New System.Drawing.Point(39, 86)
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
        Me.GroupBox1.Controls.Add(Me.qmtbPhone)
        Me.GroupBox1.Controls.Add(Me.qmtbZip)
        Me.GroupBox1.Controls.Add(Me.TeltanorLabel7)
        Me.GroupBox1.Controls.Add(Me.TeltanorLabel6)
        Me.GroupBox1.Controls.Add(Me.qtbState)
        Me.GroupBox1.Controls.Add(Me.TeltanorLabel8)
        Me.GroupBox1.Controls.Add(Me.TeltanorLabel5)
        Me.GroupBox1.Controls.Add(Me.TeltanorLabel4)
        Me.GroupBox1.Controls.Add(Me.TeltanorLabel3)
        Me.GroupBox1.Controls.Add(Me.TeltanorLabel2)
        Me.GroupBox1.Controls.Add(Me.TeltanorLabel1)
        Me.GroupBox1.Controls.Add(Me.qtbAcctNo)
        Me.GroupBox1.Controls.Add(Me.qtbCity)
        Me.GroupBox1.Controls.Add(Me.qtbAddress)
        Me.GroupBox1.Controls.Add(Me.qtbName)
        Me.GroupBox1.Controls.Add(Me.qtbFEIN)
        Me.GroupBox1.Location = New System.Drawing.Point(28, 127)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(433, 275)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Service-Recipient Information (Business or Government Entity)"
        '
        'qmtbPhone
        '
        Me.qmtbPhone.EditingControlDataGridView = Nothing
        Me.qmtbPhone.EditingControlFormattedValue = "(   )    -"
        Me.qmtbPhone.EditingControlRowIndex = 0
        Me.qmtbPhone.EditingControlValueChanged = True
        Me.qmtbPhone.Location = New System.Drawing.Point(28, 229)
        Me.qmtbPhone.Mask = "(999) 000-0000"
        Me.qmtbPhone.Name = "qmtbPhone"
        Me.qmtbPhone.Size = New System.Drawing.Size(81, 20)
        Me.qmtbPhone.SkipLiterals = False
        Me.qmtbPhone.TabIndex = 15
        Me.qmtbPhone.Tag = "R"
        '
        'qmtbZip
        '
        Me.qmtbZip.EditingControlDataGridView = Nothing
        Me.qmtbZip.EditingControlFormattedValue = "     -"
        Me.qmtbZip.EditingControlRowIndex = 0
        Me.qmtbZip.EditingControlValueChanged = True
        Me.qmtbZip.Location = New System.Drawing.Point(296, 179)
        Me.qmtbZip.Mask = "00000-9999"
        Me.qmtbZip.Name = "qmtbZip"
        Me.qmtbZip.Size = New System.Drawing.Size(66, 20)
        Me.qmtbZip.SkipLiterals = False
        Me.qmtbZip.TabIndex = 13
        Me.qmtbZip.Tag = "R"
        '
        'TeltanorLabel7
        '
        Me.TeltanorLabel7.AutoSize = True
        Me.TeltanorLabel7.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel7.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel7.BorderWidth = 1.3!
        Me.TeltanorLabel7.Location = New System.Drawing.Point(296, 161)
        Me.TeltanorLabel7.Name = "TeltanorLabel7"
        Me.TeltanorLabel7.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel7.Size = New System.Drawing.Size(24, 13)
        Me.TeltanorLabel7.TabIndex = 12
        Me.TeltanorLabel7.Text = "ZIP"
        Me.TeltanorLabel7.WillDrawBorder = True
        '
        'TeltanorLabel6
        '
        Me.TeltanorLabel6.AutoSize = True
        Me.TeltanorLabel6.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel6.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel6.BorderWidth = 1.3!
        Me.TeltanorLabel6.Location = New System.Drawing.Point(268, 161)
        Me.TeltanorLabel6.Name = "TeltanorLabel6"
        Me.TeltanorLabel6.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel6.Size = New System.Drawing.Size(21, 13)
        Me.TeltanorLabel6.TabIndex = 10
        Me.TeltanorLabel6.Text = "ST"
        Me.TeltanorLabel6.WillDrawBorder = True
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
        Me.qtbState.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.AnyChar
        Me.qtbState.Editable = True
        Me.qtbState.EnforceLowerCase = False
        Me.qtbState.EnforceNormalCase = False
        Me.qtbState.EnforceUpperCase = True
        Me.qtbState.HasAssociateLabel = False
        Me.qtbState.Location = New System.Drawing.Point(268, 179)
        Me.qtbState.MaxLength = 2
        Me.qtbState.MoneyPrecision = 2
        Me.qtbState.Name = "qtbState"
        Me.qtbState.Size = New System.Drawing.Size(22, 20)
        Me.qtbState.TabIndex = 11
        Me.qtbState.Tag = "R"
        '
        'TeltanorLabel8
        '
        Me.TeltanorLabel8.AutoSize = True
        Me.TeltanorLabel8.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel8.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel8.BorderWidth = 1.3!
        Me.TeltanorLabel8.Location = New System.Drawing.Point(25, 211)
        Me.TeltanorLabel8.Name = "TeltanorLabel8"
        Me.TeltanorLabel8.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel8.Size = New System.Drawing.Size(98, 13)
        Me.TeltanorLabel8.TabIndex = 14
        Me.TeltanorLabel8.Text = "Telephone Number"
        Me.TeltanorLabel8.WillDrawBorder = True
        '
        'TeltanorLabel5
        '
        Me.TeltanorLabel5.AutoSize = True
        Me.TeltanorLabel5.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel5.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel5.BorderWidth = 1.3!
        Me.TeltanorLabel5.Location = New System.Drawing.Point(25, 161)
        Me.TeltanorLabel5.Name = "TeltanorLabel5"
        Me.TeltanorLabel5.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel5.Size = New System.Drawing.Size(24, 13)
        Me.TeltanorLabel5.TabIndex = 8
        Me.TeltanorLabel5.Text = "City"
        Me.TeltanorLabel5.WillDrawBorder = True
        '
        'TeltanorLabel4
        '
        Me.TeltanorLabel4.AutoSize = True
        Me.TeltanorLabel4.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel4.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel4.BorderWidth = 1.3!
        Me.TeltanorLabel4.Location = New System.Drawing.Point(25, 111)
        Me.TeltanorLabel4.Name = "TeltanorLabel4"
        Me.TeltanorLabel4.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel4.Size = New System.Drawing.Size(76, 13)
        Me.TeltanorLabel4.TabIndex = 6
        Me.TeltanorLabel4.Text = "Street Address"
        Me.TeltanorLabel4.WillDrawBorder = True
        '
        'TeltanorLabel3
        '
        Me.TeltanorLabel3.AutoSize = True
        Me.TeltanorLabel3.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel3.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel3.BorderWidth = 1.3!
        Me.TeltanorLabel3.Location = New System.Drawing.Point(25, 61)
        Me.TeltanorLabel3.Name = "TeltanorLabel3"
        Me.TeltanorLabel3.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel3.Size = New System.Drawing.Size(182, 13)
        Me.TeltanorLabel3.TabIndex = 4
        Me.TeltanorLabel3.Text = "Business or Government Entity Name"
        Me.TeltanorLabel3.WillDrawBorder = True
        '
        'TeltanorLabel2
        '
        Me.TeltanorLabel2.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel2.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel2.BorderWidth = 1.3!
        Me.TeltanorLabel2.Location = New System.Drawing.Point(145, 29)
        Me.TeltanorLabel2.Name = "TeltanorLabel2"
        Me.TeltanorLabel2.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel2.Size = New System.Drawing.Size(152, 17)
        Me.TeltanorLabel2.TabIndex = 2
        Me.TeltanorLabel2.Text = "EDD Employer Account No.:"
        Me.TeltanorLabel2.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.TeltanorLabel2.WillDrawBorder = True
        '
        'TeltanorLabel1
        '
        Me.TeltanorLabel1.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel1.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel1.BorderWidth = 1.3!
        Me.TeltanorLabel1.Location = New System.Drawing.Point(11, 29)
        Me.TeltanorLabel1.Name = "TeltanorLabel1"
        Me.TeltanorLabel1.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel1.Size = New System.Drawing.Size(58, 17)
        Me.TeltanorLabel1.TabIndex = 0
        Me.TeltanorLabel1.Text = "FEIN:"
        Me.TeltanorLabel1.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.TeltanorLabel1.WillDrawBorder = True
        '
        'qtbAcctNo
        '
        Me.qtbAcctNo.AllowNegativeNumbers = False
        Me.qtbAcctNo.AssociateLabel = Nothing
        Me.qtbAcctNo.AssociateLabelAutoSize = False
        Me.qtbAcctNo.AssociateLabelHighlightOnFocus = False
        Me.qtbAcctNo.AssociateLabelPadding = 0
        Me.qtbAcctNo.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Top
        Me.qtbAcctNo.AssociateLabelText = Nothing
        Me.qtbAcctNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbAcctNo.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbAcctNo.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbAcctNo.ChangeBackColorOnFocus = True
        Me.qtbAcctNo.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.DigitsOnly
        Me.qtbAcctNo.Editable = True
        Me.qtbAcctNo.EnforceLowerCase = False
        Me.qtbAcctNo.EnforceNormalCase = False
        Me.qtbAcctNo.EnforceUpperCase = False
        Me.qtbAcctNo.HasAssociateLabel = False
        Me.qtbAcctNo.Location = New System.Drawing.Point(303, 26)
        Me.qtbAcctNo.MaxLength = 8
        Me.qtbAcctNo.MoneyPrecision = 2
        Me.qtbAcctNo.Name = "qtbAcctNo"
        Me.qtbAcctNo.Size = New System.Drawing.Size(57, 20)
        Me.qtbAcctNo.TabIndex = 3
        Me.qtbAcctNo.Tag = "R"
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
        Me.qtbCity.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.AnyChar
        Me.qtbCity.Editable = True
        Me.qtbCity.EnforceLowerCase = False
        Me.qtbCity.EnforceNormalCase = False
        Me.qtbCity.EnforceUpperCase = False
        Me.qtbCity.HasAssociateLabel = False
        Me.qtbCity.Location = New System.Drawing.Point(25, 179)
        Me.qtbCity.MaxLength = 25
        Me.qtbCity.MoneyPrecision = 2
        Me.qtbCity.Name = "qtbCity"
        Me.qtbCity.Size = New System.Drawing.Size(237, 20)
        Me.qtbCity.TabIndex = 9
        Me.qtbCity.Tag = "R"
        '
        'qtbAddress
        '
        Me.qtbAddress.AllowNegativeNumbers = False
        Me.qtbAddress.AssociateLabel = Nothing
        Me.qtbAddress.AssociateLabelAutoSize = False
        Me.qtbAddress.AssociateLabelHighlightOnFocus = False
        Me.qtbAddress.AssociateLabelPadding = 0
        Me.qtbAddress.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Top
        Me.qtbAddress.AssociateLabelText = Nothing
        Me.qtbAddress.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbAddress.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbAddress.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbAddress.ChangeBackColorOnFocus = True
        Me.qtbAddress.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.AnyChar
        Me.qtbAddress.Editable = True
        Me.qtbAddress.EnforceLowerCase = False
        Me.qtbAddress.EnforceNormalCase = False
        Me.qtbAddress.EnforceUpperCase = False
        Me.qtbAddress.HasAssociateLabel = False
        Me.qtbAddress.Location = New System.Drawing.Point(25, 129)
        Me.qtbAddress.MaxLength = 40
        Me.qtbAddress.MoneyPrecision = 2
        Me.qtbAddress.Name = "qtbAddress"
        Me.qtbAddress.Size = New System.Drawing.Size(348, 20)
        Me.qtbAddress.TabIndex = 7
        Me.qtbAddress.Tag = "R"
        '
        'qtbName
        '
        Me.qtbName.AllowNegativeNumbers = False
        Me.qtbName.AssociateLabel = Nothing
        Me.qtbName.AssociateLabelAutoSize = False
        Me.qtbName.AssociateLabelHighlightOnFocus = False
        Me.qtbName.AssociateLabelPadding = 0
        Me.qtbName.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Top
        Me.qtbName.AssociateLabelText = Nothing
        Me.qtbName.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbName.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbName.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbName.ChangeBackColorOnFocus = True
        Me.qtbName.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.AnyChar
        Me.qtbName.Editable = True
        Me.qtbName.EnforceLowerCase = False
        Me.qtbName.EnforceNormalCase = False
        Me.qtbName.EnforceUpperCase = False
        Me.qtbName.HasAssociateLabel = False
        Me.qtbName.Location = New System.Drawing.Point(25, 79)
        Me.qtbName.MaxLength = 45
        Me.qtbName.MoneyPrecision = 2
        Me.qtbName.Name = "qtbName"
        Me.qtbName.Size = New System.Drawing.Size(386, 20)
        Me.qtbName.TabIndex = 5
        Me.qtbName.Tag = "R"
        '
        'qtbFEIN
        '
        Me.qtbFEIN.AllowNegativeNumbers = False
        Me.qtbFEIN.AssociateLabel = Nothing
        Me.qtbFEIN.AssociateLabelAutoSize = False
        Me.qtbFEIN.AssociateLabelHighlightOnFocus = False
        Me.qtbFEIN.AssociateLabelPadding = 0
        Me.qtbFEIN.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Top
        Me.qtbFEIN.AssociateLabelText = Nothing
        Me.qtbFEIN.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbFEIN.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbFEIN.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbFEIN.ChangeBackColorOnFocus = True
        Me.qtbFEIN.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.DigitsOnly
        Me.qtbFEIN.Editable = True
        Me.qtbFEIN.EnforceLowerCase = False
        Me.qtbFEIN.EnforceNormalCase = False
        Me.qtbFEIN.EnforceUpperCase = False
        Me.qtbFEIN.HasAssociateLabel = False
        Me.qtbFEIN.Location = New System.Drawing.Point(72, 26)
        Me.qtbFEIN.MaxLength = 9
        Me.qtbFEIN.MoneyPrecision = 2
        Me.qtbFEIN.Name = "qtbFEIN"
        Me.qtbFEIN.Size = New System.Drawing.Size(67, 20)
        Me.qtbFEIN.TabIndex = 1
        Me.qtbFEIN.Tag = "R"
        '
        'TeltanorLabel9
        '
        Me.TeltanorLabel9.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel9.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel9.BorderWidth = 1.3!
        Me.TeltanorLabel9.Location = New System.Drawing.Point(39, 408)
        Me.TeltanorLabel9.Name = "TeltanorLabel9"
        Me.TeltanorLabel9.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel9.Size = New System.Drawing.Size(58, 17)
        Me.TeltanorLabel9.TabIndex = 4
        Me.TeltanorLabel9.Text = "Audit Info:"
        Me.TeltanorLabel9.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.TeltanorLabel9.WillDrawBorder = True
        '
        'qlAuditID
        '
        Me.qlAuditID.BorderColor = System.Drawing.Color.Blue
        Me.qlAuditID.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlAuditID.BorderWidth = 1.3!
        Me.qlAuditID.Location = New System.Drawing.Point(99, 408)
        Me.qlAuditID.Name = "qlAuditID"
        Me.qlAuditID.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlAuditID.Size = New System.Drawing.Size(83, 17)
        Me.qlAuditID.TabIndex = 5
        Me.qlAuditID.WillDrawBorder = True
        '
        'qlAuditDate
        '
        Me.qlAuditDate.BorderColor = System.Drawing.Color.Blue
        Me.qlAuditDate.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlAuditDate.BorderWidth = 1.3!
        Me.qlAuditDate.Location = New System.Drawing.Point(194, 408)
        Me.qlAuditDate.Name = "qlAuditDate"
        Me.qlAuditDate.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlAuditDate.Size = New System.Drawing.Size(83, 17)
        Me.qlAuditDate.TabIndex = 6
        Me.qlAuditDate.WillDrawBorder = True
        '
        'qlAuditTime
        '
        Me.qlAuditTime.BorderColor = System.Drawing.Color.Blue
        Me.qlAuditTime.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlAuditTime.BorderWidth = 1.3!
        Me.qlAuditTime.Location = New System.Drawing.Point(289, 408)
        Me.qlAuditTime.Name = "qlAuditTime"
        Me.qlAuditTime.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlAuditTime.Size = New System.Drawing.Size(83, 17)
        Me.qlAuditTime.TabIndex = 7
        Me.qlAuditTime.WillDrawBorder = True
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
        Me.qcbDiNo.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.dMode1
        Me.qcbDiNo.HasAssociateLabel = False
        Me.qcbDiNo.IsMasterFile = False
        Me.qcbDiNo.Location = New System.Drawing.Point(103, 83)
        Me.qcbDiNo.Name = "qcbDiNo"
        Me.qcbDiNo.Size = New System.Drawing.Size(44, 21)
        Me.qcbDiNo.TabIndex = 1
        Me.qcbDiNo.Tag = "R"
        '
        'frmEDD542CF
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(488, 473)
        Me.Controls.Add(Me.qcbDiNo)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.TeltanorLabel9)
        Me.Controls.Add(Me.qlDiNo)
        Me.Controls.Add(Me.ccPVLines)
        Me.Controls.Add(Me.inpMain)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.qlAuditTime)
        Me.Controls.Add(Me.qlAuditDate)
        Me.Controls.Add(Me.qlAuditID)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MinimumSize = New System.Drawing.Size(504, 511)
        Me.Name = "frmEDD542CF"
        Me.Text = "frmEDD542CF"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOptions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmSaveAndReturn As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbSaveAndReturn As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbExit As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmPrintScreen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbPrintScreen As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsmInstaprint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbInstaprint As System.Windows.Forms.ToolStripButton
    Friend WithEvents inpMain As TELTANORSystem.TELTANORInstaPrint
    Friend WithEvents ccPVLines As TELTANORSystem.GUI.Controls.TELTANORControlContainer
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmInspect As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbDelete As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbInspect As System.Windows.Forms.ToolStripButton
    Friend WithEvents qlDiNo As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents qmtbZip As TELTANORSystem.GUI.Controls.TELTANORMaskedTextBoxEditingControl
    Friend WithEvents TeltanorLabel7 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel6 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qtbState As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel5 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel4 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel3 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel2 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel1 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qtbAcctNo As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents qtbCity As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents qtbAddress As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents qtbName As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents qtbFEIN As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents qmtbPhone As TELTANORSystem.GUI.Controls.TELTANORMaskedTextBoxEditingControl
    Friend WithEvents TeltanorLabel8 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel9 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qlAuditID As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qlAuditDate As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qlAuditTime As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents tsmClearForm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbClearForm As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmSearch As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbSearch As System.Windows.Forms.ToolStripButton
    Friend WithEvents qcbDiNo As TELTANORSystem.GUI.Controls.TELTANORComboBox
End Class
