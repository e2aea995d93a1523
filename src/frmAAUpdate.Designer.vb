<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAAUpdate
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
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAAUpdate))
		Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Me.tsPVInfo = New System.Windows.Forms.ToolStrip()
		Me.tsbSaveandReturn = New System.Windows.Forms.ToolStripButton()
		Me.tsbSaveandStay = New System.Windows.Forms.ToolStripButton()
		Me.tsbChange = New System.Windows.Forms.ToolStripButton()
		Me.tsbInspect = New System.Windows.Forms.ToolStripButton()
		Me.tsSeparator = New System.Windows.Forms.ToolStripSeparator()
		Me.tsbExit = New System.Windows.Forms.ToolStripButton()
		Me.tsbPrintScreen = New System.Windows.Forms.ToolStripButton()
		Me.tsbGridOutput = New System.Windows.Forms.ToolStripButton()
		Me.grdMain = New TELTANORSystem.GUI.Controls.TELTANORGridNET()
		Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
		Me.mnuDefaultColumnOrder = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuDefaultColumnWidths = New System.Windows.Forms.ToolStripMenuItem()
		Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
		Me.mnuAutoSizeColumns = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuAutoSizeRows = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuAutoSizeColumn = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuAutoSizeSelectedRow = New System.Windows.Forms.ToolStripMenuItem()
		Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
		Me.qtbWarrantAmount = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
		Me.lblValidValues = New TELTANORSystem.GUI.Controls.TELTANORLabel()
		Me.TeltanorLabel6 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
		Me.txtDatePaid = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
		Me.TeltanorLabel5 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
		Me.txtVendor = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
		Me.txtDistrict = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
		Me.txtStatus = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
		Me.TeltanorLabel2 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
		Me.txtWarrant = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
		Me.TeltanorLabel1 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
		Me.TeltanorLabel4 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
		Me.TeltanorLabel3 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
		Me.TeltanorLabel7 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
		Me.ccPVLines = New TELTANORSystem.GUI.Controls.TELTANORControlContainer()
		Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
		Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
		Me.ExitMenuItem = New System.Windows.Forms.ToolStripMenuItem()
		Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
		Me.SaveAndReturnMenuItem = New System.Windows.Forms.ToolStripMenuItem()
		Me.SaveAndStayMenuItem = New System.Windows.Forms.ToolStripMenuItem()
		Me.ChangeMenuItem = New System.Windows.Forms.ToolStripMenuItem()
		Me.InspectMenuItem = New System.Windows.Forms.ToolStripMenuItem()
		Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
		Me.PrintScreenMenuItem = New System.Windows.Forms.ToolStripMenuItem()
		Me.tsmGridOutput = New System.Windows.Forms.ToolStripMenuItem()
		Me.ContextMenuStrip_MessagePanel = New System.Windows.Forms.ContextMenuStrip(Me.components)
		Me.cmsMessagePanel_Copy = New System.Windows.Forms.ToolStripMenuItem()
		Me.cmsMessagePanel_Clear = New System.Windows.Forms.ToolStripMenuItem()
		Me.tsPVInfo.SuspendLayout()
		CType(Me.grdMain, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.ContextMenuStrip1.SuspendLayout()
		CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SplitContainer1.Panel1.SuspendLayout()
		Me.SplitContainer1.Panel2.SuspendLayout()
		Me.SplitContainer1.SuspendLayout()
		Me.MenuStrip1.SuspendLayout()
		Me.ContextMenuStrip_MessagePanel.SuspendLayout()
		Me.SuspendLayout()
		'
		'tsPVInfo
		'
		Me.tsPVInfo.ImageScalingSize = New System.Drawing.Size(24, 24)
		Me.tsPVInfo.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbSaveandReturn, Me.tsbSaveandStay, Me.tsbChange, Me.tsbInspect, Me.tsSeparator, Me.tsbExit, Me.tsbPrintScreen, Me.tsbGridOutput})
		Me.tsPVInfo.Location = New System.Drawing.Point(0, 24)
		Me.tsPVInfo.Name = "tsPVInfo"
		Me.tsPVInfo.Size = New System.Drawing.Size(747, 31)
		Me.tsPVInfo.TabIndex = 39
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
		'tsSeparator
		'
		Me.tsSeparator.Name = "tsSeparator"
		Me.tsSeparator.Size = New System.Drawing.Size(6, 31)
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
		'grdMain
		'
		Me.grdMain.AccessibleRole = System.Windows.Forms.AccessibleRole.None
		Me.grdMain.AllowAddNew = False
		Me.grdMain.AllowUserToAddRows = False
		Me.grdMain.AllowUserToOrderColumns = True
		DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
		Me.grdMain.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
		Me.grdMain.AutoTabInReadOnlyCell = True
		Me.grdMain.BackgroundColor = System.Drawing.SystemColors.Control
		Me.grdMain.ChangeCellOnRightClick = False
		DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
		DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
		DataGridViewCellStyle2.NullValue = "L"
		DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
		DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
		DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
		Me.grdMain.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
		Me.grdMain.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
		Me.grdMain.ColumnType = TELTANORSystem.GUI.Controls.TELTANORGridNET.GridColumnType.Standard
		Me.grdMain.ContextMenuStrip = Me.ContextMenuStrip1
		DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
		DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
		DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
		DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
		DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
		Me.grdMain.DefaultCellStyle = DataGridViewCellStyle3
		Me.grdMain.Dock = System.Windows.Forms.DockStyle.Fill
		Me.grdMain.Editable = True
		Me.grdMain.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
		Me.grdMain.FileSaveLocation = ""
		Me.grdMain.GlobalGLDSYSDistrict = Nothing
		Me.grdMain.GridBold = False
		Me.grdMain.GridFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.grdMain.GrowingCombo = False
		Me.grdMain.HeaderBold = False
		Me.grdMain.HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.grdMain.ImportAllowFixedLengthFile = False
		Me.grdMain.ImportAppendData = True
		Me.grdMain.ImportBypassRowsWithDuplicateData = False
		Me.grdMain.ImportColumns = 0
		Me.grdMain.ImportFileLocation = Nothing
		Me.grdMain.ImportFixedLengthFileFilter = ""
		Me.grdMain.ImportFixedLengthFileFilterCol = -1
		Me.grdMain.ImportMaximumRows = 10000
		Me.grdMain.ImportProcessEveryAcctLine = False
		Me.grdMain.ImportRemoveHeader = True
		Me.grdMain.ImportReturnFixedLengthFileRow = False
		Me.grdMain.InterceptTabs = True
		Me.grdMain.JustCalculateNoOfPages = False
		Me.grdMain.Location = New System.Drawing.Point(0, 0)
		Me.grdMain.Name = "grdMain"
		Me.grdMain.Persistence = False
		Me.grdMain.PresetNewAccountClassColumnWithWildCards = False
		Me.grdMain.ProcessBackTabKeyPressed = False
		DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
		DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
		DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
		DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
		DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
		Me.grdMain.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
		Me.grdMain.RowHeadersWidth = 75
		Me.grdMain.RowHeight = 22
		Me.grdMain.Size = New System.Drawing.Size(747, 84)
		Me.grdMain.SmartCombo = False
		Me.grdMain.TabIndex = 0
		Me.grdMain.WordWrap = True
		'
		'ContextMenuStrip1
		'
		Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDefaultColumnOrder, Me.mnuDefaultColumnWidths, Me.ToolStripSeparator4, Me.mnuAutoSizeColumns, Me.mnuAutoSizeRows, Me.mnuAutoSizeColumn, Me.mnuAutoSizeSelectedRow})
		Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
		Me.ContextMenuStrip1.Size = New System.Drawing.Size(214, 142)
		'
		'mnuDefaultColumnOrder
		'
		Me.mnuDefaultColumnOrder.Name = "mnuDefaultColumnOrder"
		Me.mnuDefaultColumnOrder.Size = New System.Drawing.Size(213, 22)
		Me.mnuDefaultColumnOrder.Text = "Default Column Order"
		'
		'mnuDefaultColumnWidths
		'
		Me.mnuDefaultColumnWidths.Name = "mnuDefaultColumnWidths"
		Me.mnuDefaultColumnWidths.Size = New System.Drawing.Size(213, 22)
		Me.mnuDefaultColumnWidths.Text = "Default Column Widths"
		'
		'ToolStripSeparator4
		'
		Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
		Me.ToolStripSeparator4.Size = New System.Drawing.Size(210, 6)
		'
		'mnuAutoSizeColumns
		'
		Me.mnuAutoSizeColumns.Name = "mnuAutoSizeColumns"
		Me.mnuAutoSizeColumns.Size = New System.Drawing.Size(213, 22)
		Me.mnuAutoSizeColumns.Text = "AutoSize Columns"
		'
		'mnuAutoSizeRows
		'
		Me.mnuAutoSizeRows.Name = "mnuAutoSizeRows"
		Me.mnuAutoSizeRows.Size = New System.Drawing.Size(213, 22)
		Me.mnuAutoSizeRows.Text = "AutoSize Rows"
		'
		'mnuAutoSizeColumn
		'
		Me.mnuAutoSizeColumn.Name = "mnuAutoSizeColumn"
		Me.mnuAutoSizeColumn.Size = New System.Drawing.Size(213, 22)
		Me.mnuAutoSizeColumn.Text = "AutoSize Selected Column"
		'
		'mnuAutoSizeSelectedRow
		'
		Me.mnuAutoSizeSelectedRow.Name = "mnuAutoSizeSelectedRow"
		Me.mnuAutoSizeSelectedRow.Size = New System.Drawing.Size(213, 22)
		Me.mnuAutoSizeSelectedRow.Text = "AutoSize Selected Row"
		'
		'SplitContainer1
		'
		Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
		Me.SplitContainer1.IsSplitterFixed = True
		Me.SplitContainer1.Location = New System.Drawing.Point(0, 24)
		Me.SplitContainer1.Name = "SplitContainer1"
		Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
		'
		'SplitContainer1.Panel1
		'
		Me.SplitContainer1.Panel1.Controls.Add(Me.qtbWarrantAmount)
		Me.SplitContainer1.Panel1.Controls.Add(Me.lblValidValues)
		Me.SplitContainer1.Panel1.Controls.Add(Me.TeltanorLabel6)
		Me.SplitContainer1.Panel1.Controls.Add(Me.txtDatePaid)
		Me.SplitContainer1.Panel1.Controls.Add(Me.TeltanorLabel5)
		Me.SplitContainer1.Panel1.Controls.Add(Me.txtVendor)
		Me.SplitContainer1.Panel1.Controls.Add(Me.txtDistrict)
		Me.SplitContainer1.Panel1.Controls.Add(Me.txtStatus)
		Me.SplitContainer1.Panel1.Controls.Add(Me.TeltanorLabel2)
		Me.SplitContainer1.Panel1.Controls.Add(Me.txtWarrant)
		Me.SplitContainer1.Panel1.Controls.Add(Me.TeltanorLabel1)
		Me.SplitContainer1.Panel1.Controls.Add(Me.TeltanorLabel4)
		Me.SplitContainer1.Panel1.Controls.Add(Me.TeltanorLabel3)
		Me.SplitContainer1.Panel1.Controls.Add(Me.TeltanorLabel7)
		'
		'SplitContainer1.Panel2
		'
		Me.SplitContainer1.Panel2.Controls.Add(Me.grdMain)
		Me.SplitContainer1.Panel2.Controls.Add(Me.ccPVLines)
		Me.SplitContainer1.Size = New System.Drawing.Size(747, 263)
		Me.SplitContainer1.SplitterDistance = 175
		Me.SplitContainer1.TabIndex = 41
		'
		'qtbWarrantAmount
		'
		Me.qtbWarrantAmount.AllowNegativeNumbers = False
		Me.qtbWarrantAmount.AssociateLabel = Nothing
		Me.qtbWarrantAmount.AssociateLabelAutoSize = False
		Me.qtbWarrantAmount.AssociateLabelHighlightOnFocus = False
		Me.qtbWarrantAmount.AssociateLabelPadding = 0
		Me.qtbWarrantAmount.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
		Me.qtbWarrantAmount.AssociateLabelText = Nothing
		Me.qtbWarrantAmount.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
		Me.qtbWarrantAmount.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.qtbWarrantAmount.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
		Me.qtbWarrantAmount.ChangeBackColorOnFocus = True
		Me.qtbWarrantAmount.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.AllCharacters
		Me.qtbWarrantAmount.Editable = False
		Me.qtbWarrantAmount.EnforceLowerCase = False
		Me.qtbWarrantAmount.EnforceNormalCase = False
		Me.qtbWarrantAmount.EnforceUpperCase = False
		Me.qtbWarrantAmount.HasAssociateLabel = False
		Me.qtbWarrantAmount.Location = New System.Drawing.Point(273, 58)
		Me.qtbWarrantAmount.MoneyPrecision = 2
		Me.qtbWarrantAmount.Name = "qtbWarrantAmount"
		Me.qtbWarrantAmount.ReadOnly = True
		Me.qtbWarrantAmount.Size = New System.Drawing.Size(91, 20)
		Me.qtbWarrantAmount.TabIndex = 3
		Me.qtbWarrantAmount.TabStop = False
		Me.qtbWarrantAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'lblValidValues
		'
		Me.lblValidValues.AutoSize = True
		Me.lblValidValues.BorderColor = System.Drawing.Color.Blue
		Me.lblValidValues.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
		Me.lblValidValues.BorderWidth = 1.3!
		Me.lblValidValues.Location = New System.Drawing.Point(427, 116)
		Me.lblValidValues.Name = "lblValidValues"
		Me.lblValidValues.OnFocusForeColor = System.Drawing.Color.Blue
		Me.lblValidValues.Size = New System.Drawing.Size(28, 13)
		Me.lblValidValues.TabIndex = 13
		Me.lblValidValues.Text = "Y, N"
		Me.lblValidValues.WillDrawBorder = True
		'
		'TeltanorLabel6
		'
		Me.TeltanorLabel6.AutoSize = True
		Me.TeltanorLabel6.BorderColor = System.Drawing.Color.Blue
		Me.TeltanorLabel6.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
		Me.TeltanorLabel6.BorderWidth = 1.3!
		Me.TeltanorLabel6.Location = New System.Drawing.Point(326, 116)
		Me.TeltanorLabel6.Name = "TeltanorLabel6"
		Me.TeltanorLabel6.OnFocusForeColor = System.Drawing.Color.Blue
		Me.TeltanorLabel6.Size = New System.Drawing.Size(95, 13)
		Me.TeltanorLabel6.TabIndex = 12
		Me.TeltanorLabel6.Text = "1099 Valid Values:"
		Me.TeltanorLabel6.WillDrawBorder = True
		'
		'txtDatePaid
		'
		Me.txtDatePaid.AllowNegativeNumbers = False
		Me.txtDatePaid.AssociateLabel = Nothing
		Me.txtDatePaid.AssociateLabelAutoSize = False
		Me.txtDatePaid.AssociateLabelHighlightOnFocus = False
		Me.txtDatePaid.AssociateLabelPadding = 0
		Me.txtDatePaid.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
		Me.txtDatePaid.AssociateLabelText = Nothing
		Me.txtDatePaid.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
		Me.txtDatePaid.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.txtDatePaid.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
		Me.txtDatePaid.ChangeBackColorOnFocus = True
		Me.txtDatePaid.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.AllCharacters
		Me.txtDatePaid.Editable = False
		Me.txtDatePaid.EnforceLowerCase = False
		Me.txtDatePaid.EnforceNormalCase = False
		Me.txtDatePaid.EnforceUpperCase = False
		Me.txtDatePaid.HasAssociateLabel = False
		Me.txtDatePaid.Location = New System.Drawing.Point(196, 113)
		Me.txtDatePaid.MaxLength = 2
		Me.txtDatePaid.MoneyPrecision = 2
		Me.txtDatePaid.Name = "txtDatePaid"
		Me.txtDatePaid.ReadOnly = True
		Me.txtDatePaid.Size = New System.Drawing.Size(80, 20)
		Me.txtDatePaid.TabIndex = 11
		Me.txtDatePaid.TabStop = False
		'
		'TeltanorLabel5
		'
		Me.TeltanorLabel5.BorderColor = System.Drawing.Color.Blue
		Me.TeltanorLabel5.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
		Me.TeltanorLabel5.BorderWidth = 1.3!
		Me.TeltanorLabel5.Location = New System.Drawing.Point(102, 116)
		Me.TeltanorLabel5.Name = "TeltanorLabel5"
		Me.TeltanorLabel5.OnFocusForeColor = System.Drawing.Color.Blue
		Me.TeltanorLabel5.Size = New System.Drawing.Size(88, 13)
		Me.TeltanorLabel5.TabIndex = 10
		Me.TeltanorLabel5.Text = "Date Paid:"
		Me.TeltanorLabel5.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me.TeltanorLabel5.WillDrawBorder = True
		'
		'txtVendor
		'
		Me.txtVendor.AllowNegativeNumbers = False
		Me.txtVendor.AssociateLabel = Nothing
		Me.txtVendor.AssociateLabelAutoSize = False
		Me.txtVendor.AssociateLabelHighlightOnFocus = False
		Me.txtVendor.AssociateLabelPadding = 0
		Me.txtVendor.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
		Me.txtVendor.AssociateLabelText = Nothing
		Me.txtVendor.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
		Me.txtVendor.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.txtVendor.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
		Me.txtVendor.ChangeBackColorOnFocus = True
		Me.txtVendor.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.AllCharacters
		Me.txtVendor.Editable = False
		Me.txtVendor.EnforceLowerCase = False
		Me.txtVendor.EnforceNormalCase = False
		Me.txtVendor.EnforceUpperCase = False
		Me.txtVendor.HasAssociateLabel = False
		Me.txtVendor.Location = New System.Drawing.Point(425, 84)
		Me.txtVendor.MaxLength = 2
		Me.txtVendor.MoneyPrecision = 2
		Me.txtVendor.Name = "txtVendor"
		Me.txtVendor.ReadOnly = True
		Me.txtVendor.Size = New System.Drawing.Size(315, 20)
		Me.txtVendor.TabIndex = 9
		Me.txtVendor.TabStop = False
		'
		'txtDistrict
		'
		Me.txtDistrict.AllowNegativeNumbers = False
		Me.txtDistrict.AssociateLabel = Nothing
		Me.txtDistrict.AssociateLabelAutoSize = False
		Me.txtDistrict.AssociateLabelHighlightOnFocus = False
		Me.txtDistrict.AssociateLabelPadding = 0
		Me.txtDistrict.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
		Me.txtDistrict.AssociateLabelText = Nothing
		Me.txtDistrict.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
		Me.txtDistrict.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.txtDistrict.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
		Me.txtDistrict.ChangeBackColorOnFocus = True
		Me.txtDistrict.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.AllCharacters
		Me.txtDistrict.Editable = False
		Me.txtDistrict.EnforceLowerCase = False
		Me.txtDistrict.EnforceNormalCase = False
		Me.txtDistrict.EnforceUpperCase = False
		Me.txtDistrict.HasAssociateLabel = False
		Me.txtDistrict.Location = New System.Drawing.Point(425, 58)
		Me.txtDistrict.MaxLength = 2
		Me.txtDistrict.MoneyPrecision = 2
		Me.txtDistrict.Name = "txtDistrict"
		Me.txtDistrict.ReadOnly = True
		Me.txtDistrict.Size = New System.Drawing.Size(315, 20)
		Me.txtDistrict.TabIndex = 5
		Me.txtDistrict.TabStop = False
		'
		'txtStatus
		'
		Me.txtStatus.AllowNegativeNumbers = False
		Me.txtStatus.AssociateLabel = Nothing
		Me.txtStatus.AssociateLabelAutoSize = False
		Me.txtStatus.AssociateLabelHighlightOnFocus = False
		Me.txtStatus.AssociateLabelPadding = 0
		Me.txtStatus.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
		Me.txtStatus.AssociateLabelText = Nothing
		Me.txtStatus.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
		Me.txtStatus.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.txtStatus.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
		Me.txtStatus.ChangeBackColorOnFocus = True
		Me.txtStatus.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.AllCharacters
		Me.txtStatus.Editable = False
		Me.txtStatus.EnforceLowerCase = False
		Me.txtStatus.EnforceNormalCase = False
		Me.txtStatus.EnforceUpperCase = False
		Me.txtStatus.HasAssociateLabel = False
		Me.txtStatus.Location = New System.Drawing.Point(196, 84)
		Me.txtStatus.MaxLength = 2
		Me.txtStatus.MoneyPrecision = 2
		Me.txtStatus.Name = "txtStatus"
		Me.txtStatus.ReadOnly = True
		Me.txtStatus.Size = New System.Drawing.Size(111, 20)
		Me.txtStatus.TabIndex = 7
		Me.txtStatus.TabStop = False
		'
		'TeltanorLabel2
		'
		Me.TeltanorLabel2.BorderColor = System.Drawing.Color.Blue
		Me.TeltanorLabel2.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
		Me.TeltanorLabel2.BorderWidth = 1.3!
		Me.TeltanorLabel2.Location = New System.Drawing.Point(102, 87)
		Me.TeltanorLabel2.Name = "TeltanorLabel2"
		Me.TeltanorLabel2.OnFocusForeColor = System.Drawing.Color.Blue
		Me.TeltanorLabel2.Size = New System.Drawing.Size(88, 13)
		Me.TeltanorLabel2.TabIndex = 6
		Me.TeltanorLabel2.Text = "Warrant Status:"
		Me.TeltanorLabel2.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me.TeltanorLabel2.WillDrawBorder = True
		'
		'txtWarrant
		'
		Me.txtWarrant.AllowNegativeNumbers = False
		Me.txtWarrant.AssociateLabel = Nothing
		Me.txtWarrant.AssociateLabelAutoSize = False
		Me.txtWarrant.AssociateLabelHighlightOnFocus = False
		Me.txtWarrant.AssociateLabelPadding = 0
		Me.txtWarrant.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
		Me.txtWarrant.AssociateLabelText = Nothing
		Me.txtWarrant.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
		Me.txtWarrant.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.txtWarrant.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
		Me.txtWarrant.ChangeBackColorOnFocus = True
		Me.txtWarrant.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.NumericOnly
		Me.txtWarrant.Editable = False
		Me.txtWarrant.EnforceLowerCase = False
		Me.txtWarrant.EnforceNormalCase = False
		Me.txtWarrant.EnforceUpperCase = False
		Me.txtWarrant.HasAssociateLabel = False
		Me.txtWarrant.Location = New System.Drawing.Point(196, 58)
		Me.txtWarrant.MaxLength = 8
		Me.txtWarrant.MoneyPrecision = 2
		Me.txtWarrant.Name = "txtWarrant"
		Me.txtWarrant.ReadOnly = True
		Me.txtWarrant.Size = New System.Drawing.Size(60, 20)
		Me.txtWarrant.TabIndex = 1
		Me.txtWarrant.TabStop = False
		'
		'TeltanorLabel1
		'
		Me.TeltanorLabel1.BorderColor = System.Drawing.Color.Blue
		Me.TeltanorLabel1.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
		Me.TeltanorLabel1.BorderWidth = 1.3!
		Me.TeltanorLabel1.Location = New System.Drawing.Point(102, 61)
		Me.TeltanorLabel1.Name = "TeltanorLabel1"
		Me.TeltanorLabel1.OnFocusForeColor = System.Drawing.Color.Blue
		Me.TeltanorLabel1.Size = New System.Drawing.Size(88, 13)
		Me.TeltanorLabel1.TabIndex = 0
		Me.TeltanorLabel1.Text = "Warrant:"
		Me.TeltanorLabel1.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me.TeltanorLabel1.WillDrawBorder = True
		'
		'TeltanorLabel4
		'
		Me.TeltanorLabel4.BorderColor = System.Drawing.Color.Blue
		Me.TeltanorLabel4.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
		Me.TeltanorLabel4.BorderWidth = 1.3!
		Me.TeltanorLabel4.Location = New System.Drawing.Point(361, 87)
		Me.TeltanorLabel4.Name = "TeltanorLabel4"
		Me.TeltanorLabel4.OnFocusForeColor = System.Drawing.Color.Blue
		Me.TeltanorLabel4.Size = New System.Drawing.Size(60, 13)
		Me.TeltanorLabel4.TabIndex = 8
		Me.TeltanorLabel4.Text = "Vendor:"
		Me.TeltanorLabel4.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me.TeltanorLabel4.WillDrawBorder = True
		'
		'TeltanorLabel3
		'
		Me.TeltanorLabel3.BorderColor = System.Drawing.Color.Blue
		Me.TeltanorLabel3.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
		Me.TeltanorLabel3.BorderWidth = 1.3!
		Me.TeltanorLabel3.Location = New System.Drawing.Point(361, 61)
		Me.TeltanorLabel3.Name = "TeltanorLabel3"
		Me.TeltanorLabel3.OnFocusForeColor = System.Drawing.Color.Blue
		Me.TeltanorLabel3.Size = New System.Drawing.Size(58, 13)
		Me.TeltanorLabel3.TabIndex = 4
		Me.TeltanorLabel3.Text = "District:"
		Me.TeltanorLabel3.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me.TeltanorLabel3.WillDrawBorder = True
		'
		'TeltanorLabel7
		'
		Me.TeltanorLabel7.AutoSize = True
		Me.TeltanorLabel7.BorderColor = System.Drawing.Color.Blue
		Me.TeltanorLabel7.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Solid
		Me.TeltanorLabel7.BorderWidth = 1.3!
		Me.TeltanorLabel7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.TeltanorLabel7.Location = New System.Drawing.Point(257, 61)
		Me.TeltanorLabel7.Name = "TeltanorLabel7"
		Me.TeltanorLabel7.OnFocusForeColor = System.Drawing.Color.Blue
		Me.TeltanorLabel7.Size = New System.Drawing.Size(13, 13)
		Me.TeltanorLabel7.TabIndex = 2
		Me.TeltanorLabel7.Text = "$"
		Me.TeltanorLabel7.WillDrawBorder = True
		'
		'ccPVLines
		'
		Me.ccPVLines.Dock = System.Windows.Forms.DockStyle.Fill
		Me.ccPVLines.Location = New System.Drawing.Point(0, 0)
		Me.ccPVLines.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.ccPVLines.Name = "ccPVLines"
		Me.ccPVLines.RowCount = 0
		Me.ccPVLines.Size = New System.Drawing.Size(747, 84)
		Me.ccPVLines.TabIndex = 15
		'
		'MenuStrip1
		'
		Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.OptionsToolStripMenuItem})
		Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
		Me.MenuStrip1.Name = "MenuStrip1"
		Me.MenuStrip1.Size = New System.Drawing.Size(747, 24)
		Me.MenuStrip1.TabIndex = 40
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
		Me.OptionsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SaveAndReturnMenuItem, Me.SaveAndStayMenuItem, Me.ChangeMenuItem, Me.InspectMenuItem, Me.ToolStripSeparator1, Me.PrintScreenMenuItem, Me.tsmGridOutput})
		Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
		Me.OptionsToolStripMenuItem.Size = New System.Drawing.Size(61, 20)
		Me.OptionsToolStripMenuItem.Text = "Options"
		'
		'SaveAndReturnMenuItem
		'
		Me.SaveAndReturnMenuItem.Name = "SaveAndReturnMenuItem"
		Me.SaveAndReturnMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F2
		Me.SaveAndReturnMenuItem.Size = New System.Drawing.Size(194, 22)
		Me.SaveAndReturnMenuItem.Text = "Save and Return"
		'
		'SaveAndStayMenuItem
		'
		Me.SaveAndStayMenuItem.Name = "SaveAndStayMenuItem"
		Me.SaveAndStayMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F9
		Me.SaveAndStayMenuItem.Size = New System.Drawing.Size(194, 22)
		Me.SaveAndStayMenuItem.Text = "Save and Stay"
		'
		'ChangeMenuItem
		'
		Me.ChangeMenuItem.Name = "ChangeMenuItem"
		Me.ChangeMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F9), System.Windows.Forms.Keys)
		Me.ChangeMenuItem.Size = New System.Drawing.Size(194, 22)
		Me.ChangeMenuItem.Text = "Change"
		'
		'InspectMenuItem
		'
		Me.InspectMenuItem.Name = "InspectMenuItem"
		Me.InspectMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F5), System.Windows.Forms.Keys)
		Me.InspectMenuItem.Size = New System.Drawing.Size(194, 22)
		Me.InspectMenuItem.Text = "Inspect"
		'
		'ToolStripSeparator1
		'
		Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
		Me.ToolStripSeparator1.Size = New System.Drawing.Size(191, 6)
		'
		'PrintScreenMenuItem
		'
		Me.PrintScreenMenuItem.Name = "PrintScreenMenuItem"
		Me.PrintScreenMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F11
		Me.PrintScreenMenuItem.Size = New System.Drawing.Size(194, 22)
		Me.PrintScreenMenuItem.Text = "Print Screen"
		'
		'tsmGridOutput
		'
		Me.tsmGridOutput.Name = "tsmGridOutput"
		Me.tsmGridOutput.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F11), System.Windows.Forms.Keys)
		Me.tsmGridOutput.Size = New System.Drawing.Size(194, 22)
		Me.tsmGridOutput.Text = "Grid Output"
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
		'frmAAUpdate
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(747, 287)
		Me.Controls.Add(Me.tsPVInfo)
		Me.Controls.Add(Me.SplitContainer1)
		Me.Controls.Add(Me.MenuStrip1)
		Me.KeyPreview = True
		Me.MinimumSize = New System.Drawing.Size(763, 325)
		Me.Name = "frmAAUpdate"
		Me.Text = "1099 Maintenance"
		Me.tsPVInfo.ResumeLayout(False)
		Me.tsPVInfo.PerformLayout()
		CType(Me.grdMain, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ContextMenuStrip1.ResumeLayout(False)
		Me.SplitContainer1.Panel1.ResumeLayout(False)
		Me.SplitContainer1.Panel1.PerformLayout()
		Me.SplitContainer1.Panel2.ResumeLayout(False)
		CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.SplitContainer1.ResumeLayout(False)
		Me.MenuStrip1.ResumeLayout(False)
		Me.MenuStrip1.PerformLayout()
		Me.ContextMenuStrip_MessagePanel.ResumeLayout(False)
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
    Friend WithEvents tsPVInfo As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbSaveandReturn As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbSaveandStay As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbChange As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbInspect As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbPrintScreen As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbGridOutput As System.Windows.Forms.ToolStripButton
    Friend WithEvents grdMain As TELTANORSystem.GUI.Controls.TELTANORGridNET
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents txtWarrant As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel1 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents ccPVLines As TELTANORSystem.GUI.Controls.TELTANORControlContainer
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveAndReturnMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveAndStayMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChangeMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InspectMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PrintScreenMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmGridOutput As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txtStatus As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel2 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents txtDistrict As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel3 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents txtVendor As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel4 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents txtDatePaid As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel5 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents lblValidValues As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel6 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuDefaultColumnOrder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDefaultColumnWidths As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuAutoSizeColumns As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAutoSizeRows As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAutoSizeColumn As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAutoSizeSelectedRow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip_MessagePanel As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmsMessagePanel_Copy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsMessagePanel_Clear As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbExit As System.Windows.Forms.ToolStripButton
    Friend WithEvents TeltanorLabel7 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qtbWarrantAmount As TELTANORSystem.GUI.Controls.TELTANORTextBox
End Class
