<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgPOLookup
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgPOLookup))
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
        Me.mnuMain = New System.Windows.Forms.MenuStrip()
        Me.tsmFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmClose = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmNavigation = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmSearch = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmClearScreen = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmReturnSelected = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmGridOutput = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tsbSearch = New System.Windows.Forms.ToolStripButton()
        Me.tsbClearScreen = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbReturnSelected = New System.Windows.Forms.ToolStripButton()
        Me.tsbClose = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbGridOutput = New System.Windows.Forms.ToolStripButton()
        Me.ssStatus = New System.Windows.Forms.StatusStrip()
        Me.tslStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TeltanorPurchaseOrderLayout1 = New TELTANORSystem.GUI.Libraries.POReqLookup.TELTANORPurchaseOrderLayout()
        Me.qgPOResults = New TELTANORSystem.GUI.Controls.TELTANORGridNET()
        Me.colPONumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colReqNumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDateEntered = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colVendorNo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colVendorName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAmt = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colRemoteReq = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDatePrinted = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSiteNo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSiteDesc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNoLines = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFiscalYear = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNotes = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._POBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.mnuMain.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.ssStatus.SuspendLayout()
        CType(Me.qgPOResults, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._POBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'mnuMain
        '
        Me.mnuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmFile, Me.tsmNavigation})
        Me.mnuMain.Location = New System.Drawing.Point(0, 0)
        Me.mnuMain.Name = "mnuMain"
        Me.mnuMain.Size = New System.Drawing.Size(919, 24)
        Me.mnuMain.TabIndex = 255
        Me.mnuMain.Text = "MenuStrip1"
        '
        'tsmFile
        '
        Me.tsmFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmClose})
        Me.tsmFile.Name = "tsmFile"
        Me.tsmFile.Size = New System.Drawing.Size(37, 20)
        Me.tsmFile.Text = "&File"
        '
        'tsmClose
        '
        Me.tsmClose.Name = "tsmClose"
        Me.tsmClose.ShortcutKeys = System.Windows.Forms.Keys.F12
        Me.tsmClose.Size = New System.Drawing.Size(128, 22)
        Me.tsmClose.Text = "Close"
        Me.tsmClose.ToolTipText = "Close this Form"
        '
        'tsmNavigation
        '
        Me.tsmNavigation.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmSearch, Me.tsmClearScreen, Me.ToolStripSeparator5, Me.tsmReturnSelected, Me.ToolStripSeparator3, Me.tsmGridOutput})
        Me.tsmNavigation.Name = "tsmNavigation"
        Me.tsmNavigation.Size = New System.Drawing.Size(61, 20)
        Me.tsmNavigation.Text = "&Options"
        '
        'tsmSearch
        '
        Me.tsmSearch.Name = "tsmSearch"
        Me.tsmSearch.ShortcutKeys = System.Windows.Forms.Keys.F3
        Me.tsmSearch.Size = New System.Drawing.Size(235, 22)
        Me.tsmSearch.Text = "Search"
        '
        'tsmClearScreen
        '
        Me.tsmClearScreen.Name = "tsmClearScreen"
        Me.tsmClearScreen.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F1), System.Windows.Forms.Keys)
        Me.tsmClearScreen.Size = New System.Drawing.Size(235, 22)
        Me.tsmClearScreen.Text = "Clear screen"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(232, 6)
        '
        'tsmReturnSelected
        '
        Me.tsmReturnSelected.Name = "tsmReturnSelected"
        Me.tsmReturnSelected.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.R), System.Windows.Forms.Keys)
        Me.tsmReturnSelected.Size = New System.Drawing.Size(235, 22)
        Me.tsmReturnSelected.Text = "Return Highlighted PO"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(232, 6)
        Me.ToolStripSeparator3.Visible = False
        '
        'tsmGridOutput
        '
        Me.tsmGridOutput.Name = "tsmGridOutput"
        Me.tsmGridOutput.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F11), System.Windows.Forms.Keys)
        Me.tsmGridOutput.Size = New System.Drawing.Size(235, 22)
        Me.tsmGridOutput.Text = "Grid Output"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbSearch, Me.tsbClearScreen, Me.ToolStripSeparator4, Me.tsbReturnSelected, Me.tsbClose, Me.ToolStripSeparator1, Me.tsbGridOutput})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(919, 31)
        Me.ToolStrip1.TabIndex = 256
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'tsbSearch
        '
        Me.tsbSearch.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSearch.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSearch.Name = "tsbSearch"
        Me.tsbSearch.Size = New System.Drawing.Size(23, 28)
        Me.tsbSearch.Text = "ToolStripButton1"
        Me.tsbSearch.ToolTipText = "Search [F3]"
        '
        'tsbClearScreen
        '
        Me.tsbClearScreen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbClearScreen.Image = CType(resources.GetObject("tsbClearScreen.Image"), System.Drawing.Image)
        Me.tsbClearScreen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbClearScreen.Name = "tsbClearScreen"
        Me.tsbClearScreen.Size = New System.Drawing.Size(28, 28)
        Me.tsbClearScreen.ToolTipText = "Clear search results - [Ctrl+F1]"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 31)
        '
        'tsbReturnSelected
        '
        Me.tsbReturnSelected.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbReturnSelected.Image = CType(resources.GetObject("tsbReturnSelected.Image"), System.Drawing.Image)
        Me.tsbReturnSelected.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbReturnSelected.Name = "tsbReturnSelected"
        Me.tsbReturnSelected.Size = New System.Drawing.Size(28, 28)
        Me.tsbReturnSelected.Text = "Return Highlighted Emp/App -  [Ctrl+R]"
        '
        'tsbClose
        '
        Me.tsbClose.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbClose.Image = CType(resources.GetObject("tsbClose.Image"), System.Drawing.Image)
        Me.tsbClose.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbClose.Name = "tsbClose"
        Me.tsbClose.Size = New System.Drawing.Size(28, 28)
        Me.tsbClose.Text = "Close [F12]"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 31)
        '
        'tsbGridOutput
        '
        Me.tsbGridOutput.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbGridOutput.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbGridOutput.Name = "tsbGridOutput"
        Me.tsbGridOutput.Size = New System.Drawing.Size(23, 28)
        Me.tsbGridOutput.Text = "Grid Output [Shift + F11]"
        '
        'ssStatus
        '
        Me.ssStatus.Dock = System.Windows.Forms.DockStyle.Top
        Me.ssStatus.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslStatus})
        Me.ssStatus.Location = New System.Drawing.Point(0, 55)
        Me.ssStatus.Name = "ssStatus"
        Me.ssStatus.Padding = New System.Windows.Forms.Padding(1, 0, 15, 0)
        Me.ssStatus.Size = New System.Drawing.Size(919, 22)
        Me.ssStatus.TabIndex = 257
        Me.ssStatus.Text = "StatusStrip1"
        '
        'tslStatus
        '
        Me.tslStatus.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tslStatus.Name = "tslStatus"
        Me.tslStatus.Size = New System.Drawing.Size(903, 17)
        Me.tslStatus.Spring = True
        Me.tslStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TeltanorPurchaseOrderLayout1
        '
        Me.TeltanorPurchaseOrderLayout1.AdvancedSearchMode = TELTANORSystem.GUI.Libraries.POReqLookup.Enumerations.LOOKUP_MODE.Normal
        Me.TeltanorPurchaseOrderLayout1.AllowPDFs = False
        Me.TeltanorPurchaseOrderLayout1.Location = New System.Drawing.Point(58, 110)
        Me.TeltanorPurchaseOrderLayout1.Name = "TeltanorPurchaseOrderLayout1"
        Me.TeltanorPurchaseOrderLayout1.Size = New System.Drawing.Size(707, 30)
        Me.TeltanorPurchaseOrderLayout1.TabIndex = 260
        Me.TeltanorPurchaseOrderLayout1.UnpaidOnly = False
        '
        'qgPOResults
        '
        Me.qgPOResults.AllowAddNew = False
        Me.qgPOResults.AllowUserToAddRows = False
        Me.qgPOResults.AllowUserToDeleteRows = False
        Me.qgPOResults.AllowUserToOrderColumns = True
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qgPOResults.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.qgPOResults.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.qgPOResults.AutoTabInReadOnlyCell = False
        Me.qgPOResults.BackgroundColor = System.Drawing.SystemColors.Control
        Me.qgPOResults.ChangeCellOnRightClick = True
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.qgPOResults.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.qgPOResults.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.qgPOResults.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colPONumber, Me.colReqNumber, Me.colDateEntered, Me.colVendorNo, Me.colVendorName, Me.colAmt, Me.colRemoteReq, Me.colDatePrinted, Me.colSiteNo, Me.colSiteDesc, Me.colNoLines, Me.colFiscalYear, Me.colNotes})
        Me.qgPOResults.ColumnType = TELTANORSystem.GUI.Controls.TELTANORGridNET.GridColumnType.PO_REQ_GRID
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.qgPOResults.DefaultCellStyle = DataGridViewCellStyle3
        Me.qgPOResults.Editable = False
        Me.qgPOResults.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.qgPOResults.FileSaveLocation = ""
        Me.qgPOResults.GlobalGLDSYSDistrict = Nothing
        Me.qgPOResults.GridBold = False
        Me.qgPOResults.GridFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.qgPOResults.GrowingCombo = False
        Me.qgPOResults.HeaderBold = False
        Me.qgPOResults.HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.qgPOResults.ImportAllowFixedLengthFile = False
        Me.qgPOResults.ImportAppendData = True
        Me.qgPOResults.ImportBypassRowsWithDuplicateData = False
        Me.qgPOResults.ImportColumns = 0
        Me.qgPOResults.ImportFileLocation = Nothing
        Me.qgPOResults.ImportFixedLengthFileFilter = ""
        Me.qgPOResults.ImportFixedLengthFileFilterCol = -1
        Me.qgPOResults.ImportMaximumRows = 10000
        Me.qgPOResults.ImportProcessEveryAcctLine = False
        Me.qgPOResults.ImportRemoveHeader = True
        Me.qgPOResults.ImportReturnFixedLengthFileRow = False
        Me.qgPOResults.InterceptTabs = True
        Me.qgPOResults.JustCalculateNoOfPages = False
        Me.qgPOResults.Location = New System.Drawing.Point(24, 167)
        Me.qgPOResults.MultiSelect = False
        Me.qgPOResults.Name = "qgPOResults"
        Me.qgPOResults.Persistence = False
        Me.qgPOResults.PresetNewAccountClassColumnWithWildCards = False
        Me.qgPOResults.ProcessBackTabKeyPressed = False
        Me.qgPOResults.RowHeadersWidth = 60
        Me.qgPOResults.RowHeight = 22
        Me.qgPOResults.Size = New System.Drawing.Size(863, 290)
        Me.qgPOResults.SmartCombo = False
        Me.qgPOResults.TabIndex = 261
        Me.qgPOResults.WordWrap = True
        '
        'colPONumber
        '
        Me.colPONumber.DataPropertyName = "colPONumber"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        Me.colPONumber.DefaultCellStyle = DataGridViewCellStyle4
        Me.colPONumber.HeaderText = "PO Number"
        Me.colPONumber.Name = "colPONumber"
        Me.colPONumber.ReadOnly = True
        Me.colPONumber.Width = 55
        '
        'colReqNumber
        '
        Me.colReqNumber.DataPropertyName = "colReqNumber"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        Me.colReqNumber.DefaultCellStyle = DataGridViewCellStyle5
        Me.colReqNumber.HeaderText = "Req Number"
        Me.colReqNumber.Name = "colReqNumber"
        Me.colReqNumber.ReadOnly = True
        Me.colReqNumber.Width = 55
        '
        'colDateEntered
        '
        Me.colDateEntered.DataPropertyName = "colDateEntered"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        Me.colDateEntered.DefaultCellStyle = DataGridViewCellStyle6
        Me.colDateEntered.HeaderText = "Date Entered"
        Me.colDateEntered.Name = "colDateEntered"
        Me.colDateEntered.ReadOnly = True
        Me.colDateEntered.Width = 78
        '
        'colVendorNo
        '
        Me.colVendorNo.DataPropertyName = "colVendorNo"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        Me.colVendorNo.DefaultCellStyle = DataGridViewCellStyle7
        Me.colVendorNo.HeaderText = "Vendor Number"
        Me.colVendorNo.Name = "colVendorNo"
        Me.colVendorNo.ReadOnly = True
        Me.colVendorNo.Width = 72
        '
        'colVendorName
        '
        Me.colVendorName.DataPropertyName = "colVendorName"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        Me.colVendorName.DefaultCellStyle = DataGridViewCellStyle8
        Me.colVendorName.HeaderText = "Vendor Name"
        Me.colVendorName.Name = "colVendorName"
        Me.colVendorName.ReadOnly = True
        Me.colVendorName.Width = 150
        '
        'colAmt
        '
        Me.colAmt.DataPropertyName = "colAmt"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        DataGridViewCellStyle9.Format = "N2"
        DataGridViewCellStyle9.NullValue = "0"
        Me.colAmt.DefaultCellStyle = DataGridViewCellStyle9
        Me.colAmt.HeaderText = "$ Amount"
        Me.colAmt.Name = "colAmt"
        Me.colAmt.ReadOnly = True
        '
        'colRemoteReq
        '
        Me.colRemoteReq.DataPropertyName = "colRemoteReq"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        Me.colRemoteReq.DefaultCellStyle = DataGridViewCellStyle10
        Me.colRemoteReq.HeaderText = "Remote Req"
        Me.colRemoteReq.Name = "colRemoteReq"
        Me.colRemoteReq.ReadOnly = True
        Me.colRemoteReq.Visible = False
        '
        'colDatePrinted
        '
        Me.colDatePrinted.DataPropertyName = "colDatePrinted"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        Me.colDatePrinted.DefaultCellStyle = DataGridViewCellStyle11
        Me.colDatePrinted.HeaderText = "Date Printed"
        Me.colDatePrinted.Name = "colDatePrinted"
        Me.colDatePrinted.ReadOnly = True
        Me.colDatePrinted.Width = 78
        '
        'colSiteNo
        '
        Me.colSiteNo.DataPropertyName = "colSiteNo"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        Me.colSiteNo.DefaultCellStyle = DataGridViewCellStyle12
        Me.colSiteNo.HeaderText = "Site No"
        Me.colSiteNo.Name = "colSiteNo"
        Me.colSiteNo.ReadOnly = True
        '
        'colSiteDesc
        '
        Me.colSiteDesc.DataPropertyName = "colSiteDesc"
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        Me.colSiteDesc.DefaultCellStyle = DataGridViewCellStyle13
        Me.colSiteDesc.FillWeight = 170.0!
        Me.colSiteDesc.HeaderText = "Site Description"
        Me.colSiteDesc.Name = "colSiteDesc"
        Me.colSiteDesc.ReadOnly = True
        '
        'colNoLines
        '
        Me.colNoLines.DataPropertyName = "colNoLines"
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        Me.colNoLines.DefaultCellStyle = DataGridViewCellStyle14
        Me.colNoLines.FillWeight = 30.0!
        Me.colNoLines.HeaderText = "Items"
        Me.colNoLines.Name = "colNoLines"
        Me.colNoLines.ReadOnly = True
        '
        'colFiscalYear
        '
        Me.colFiscalYear.DataPropertyName = "colFiscalYear"
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        Me.colFiscalYear.DefaultCellStyle = DataGridViewCellStyle15
        Me.colFiscalYear.HeaderText = "FY"
        Me.colFiscalYear.Name = "colFiscalYear"
        Me.colFiscalYear.ReadOnly = True
        Me.colFiscalYear.Width = 30
        '
        'colNotes
        '
        Me.colNotes.DataPropertyName = "colNotes"
        Me.colNotes.HeaderText = "Notes"
        Me.colNotes.Name = "colNotes"
        Me.colNotes.ReadOnly = True
        '
        '_POBindingSource
        '
        '
        'dlgPOLookup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(919, 510)
        Me.Controls.Add(Me.qgPOResults)
        Me.Controls.Add(Me.TeltanorPurchaseOrderLayout1)
        Me.Controls.Add(Me.ssStatus)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.mnuMain)
        Me.KeyPreview = True
        Me.Name = "dlgPOLookup"
        Me.Text = "Get PO"
        Me.mnuMain.ResumeLayout(False)
        Me.mnuMain.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ssStatus.ResumeLayout(False)
        Me.ssStatus.PerformLayout()
        CType(Me.qgPOResults, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._POBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents mnuMain As System.Windows.Forms.MenuStrip
    Friend WithEvents tsmFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmClose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmNavigation As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmSearch As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmClearScreen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmReturnSelected As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmGridOutput As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbSearch As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbClearScreen As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbReturnSelected As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbClose As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbGridOutput As System.Windows.Forms.ToolStripButton
    Friend WithEvents ssStatus As System.Windows.Forms.StatusStrip
    Friend WithEvents tslStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TeltanorPurchaseOrderLayout1 As TELTANORSystem.GUI.Libraries.POReqLookup.TELTANORPurchaseOrderLayout
    Friend WithEvents qgPOResults As TELTANORSystem.GUI.Controls.TELTANORGridNET
    Friend WithEvents colPONumber As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colReqNumber As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDateEntered As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colVendorNo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colVendorName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colAmt As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colRemoteReq As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDatePrinted As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSiteNo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSiteDesc As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNoLines As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colFiscalYear As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNotes As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _POBindingSource As System.Windows.Forms.BindingSource
End Class
