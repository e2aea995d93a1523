<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPODetailView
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPODetailView))
        Dim DataGridViewCellStyle29 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle30 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle31 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle32 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle33 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle34 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle35 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle36 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle24 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle28 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle39 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle40 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle41 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle43 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle44 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle46 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle47 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle49 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle50 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.mnuMain = New System.Windows.Forms.MenuStrip()
        Me.tsmFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmClose = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmNavigation = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintScreenMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmGridOutput = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tsbClose = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbPrintScreen = New System.Windows.Forms.ToolStripButton()
        Me.tsbGridOutput = New System.Windows.Forms.ToolStripButton()
        Me.qgPOPaymentDetail = New TELTANORSystem.GUI.Controls.TELTANORGridNET()
        Me.qlReqNumLabel = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlReqNum = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel13 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlPONumber = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel14 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlLineNum = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlAccountClass = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel20 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel1 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlFY = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel2 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlOriginalAmt = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qsslableamt = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlAmount = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel3 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlStatus = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qsslab = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlBalance = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.colSequence = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPayStatus = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPayDate = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2Column()
        Me.colPayInvoiceDesc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPayPayment = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPayLiquidate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDiscountFlag = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDiscountPCT = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNetAmount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPayBalance = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPayUT = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colUtrate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colUAmount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPayUTObj = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPay1099 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colVenAdd = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPayDatePaid = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2Column()
        Me.colPayWarrant = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPayBatch = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPayHoldFlag = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colWarrantStatus = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPayRecStat = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPayAuditID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPayAuditDate = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2Column()
        Me.colPayAuditTime = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colRecNum = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPaymentIndex = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colLineType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.mnuMain.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.qgPOPaymentDetail, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'mnuMain
        '
        Me.mnuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmFile, Me.tsmNavigation})
        Me.mnuMain.Location = New System.Drawing.Point(0, 0)
        Me.mnuMain.Name = "mnuMain"
        Me.mnuMain.Size = New System.Drawing.Size(860, 24)
        Me.mnuMain.TabIndex = 257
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
        Me.tsmNavigation.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PrintScreenMenuItem, Me.tsmGridOutput})
        Me.tsmNavigation.Name = "tsmNavigation"
        Me.tsmNavigation.Size = New System.Drawing.Size(61, 20)
        Me.tsmNavigation.Text = "&Options"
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
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbClose, Me.ToolStripSeparator1, Me.tsbPrintScreen, Me.tsbGridOutput})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(860, 31)
        Me.ToolStrip1.TabIndex = 258
        Me.ToolStrip1.Text = "ToolStrip1"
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
        Me.tsbGridOutput.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbGridOutput.Name = "tsbGridOutput"
        Me.tsbGridOutput.Size = New System.Drawing.Size(23, 28)
        Me.tsbGridOutput.Text = "Grid Output [Shift + F11]"
        '
        'qgPOPaymentDetail
        '
        Me.qgPOPaymentDetail.AllowAddNew = False
        Me.qgPOPaymentDetail.AllowUserToAddRows = False
        Me.qgPOPaymentDetail.AllowUserToDeleteRows = False
        DataGridViewCellStyle29.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qgPOPaymentDetail.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle29
        Me.qgPOPaymentDetail.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.qgPOPaymentDetail.AutoTabInReadOnlyCell = False
        Me.qgPOPaymentDetail.BackgroundColor = System.Drawing.SystemColors.Control
        Me.qgPOPaymentDetail.ChangeCellOnRightClick = False
        DataGridViewCellStyle30.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle30.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle30.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle30.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle30.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle30.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle30.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.qgPOPaymentDetail.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle30
        Me.qgPOPaymentDetail.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.qgPOPaymentDetail.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colSequence, Me.colPayStatus, Me.colPayDate, Me.colPayInvoiceDesc, Me.colPayPayment, Me.colPayLiquidate, Me.colDiscountFlag, Me.colDiscountPCT, Me.colNetAmount, Me.colPayBalance, Me.colPayUT, Me.colUtrate, Me.colUAmount, Me.colPayUTObj, Me.colPay1099, Me.colVenAdd, Me.colPayDatePaid, Me.colPayWarrant, Me.colPayBatch, Me.colPayHoldFlag, Me.colWarrantStatus, Me.colPayRecStat, Me.colPayAuditID, Me.colPayAuditDate, Me.colPayAuditTime, Me.colRecNum, Me.colPaymentIndex, Me.colLineType})
        Me.qgPOPaymentDetail.ColumnType = TELTANORSystem.GUI.Controls.TELTANORGridNET.GridColumnType.Descriptive
        DataGridViewCellStyle31.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle31.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle31.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle31.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle31.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle31.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle31.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.qgPOPaymentDetail.DefaultCellStyle = DataGridViewCellStyle31
        Me.qgPOPaymentDetail.Editable = False
        Me.qgPOPaymentDetail.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.qgPOPaymentDetail.FileSaveLocation = ""
        Me.qgPOPaymentDetail.GlobalGLDSYSDistrict = Nothing
        Me.qgPOPaymentDetail.GridBold = False
        Me.qgPOPaymentDetail.GridFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.qgPOPaymentDetail.GrowingCombo = False
        Me.qgPOPaymentDetail.HeaderBold = False
        Me.qgPOPaymentDetail.HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.qgPOPaymentDetail.ImportAllowFixedLengthFile = False
        Me.qgPOPaymentDetail.ImportAppendData = True
        Me.qgPOPaymentDetail.ImportBypassRowsWithDuplicateData = False
        Me.qgPOPaymentDetail.ImportColumns = Nothing
        Me.qgPOPaymentDetail.ImportFileLocation = Nothing
        Me.qgPOPaymentDetail.ImportFixedLengthFileFilter = ""
        Me.qgPOPaymentDetail.ImportFixedLengthFileFilterCol = -1
        Me.qgPOPaymentDetail.ImportMaximumRows = 10000
        Me.qgPOPaymentDetail.ImportProcessEveryAcctLine = False
        Me.qgPOPaymentDetail.ImportRemoveHeader = True
        Me.qgPOPaymentDetail.ImportReturnFixedLengthFileRow = False
        Me.qgPOPaymentDetail.InterceptTabs = True
        Me.qgPOPaymentDetail.JustCalculateNoOfPages = False
        Me.qgPOPaymentDetail.Location = New System.Drawing.Point(12, 156)
        Me.qgPOPaymentDetail.MultiSelect = False
        Me.qgPOPaymentDetail.Name = "qgPOPaymentDetail"
        Me.qgPOPaymentDetail.Persistence = False
        Me.qgPOPaymentDetail.PresetNewAccountClassColumnWithWildCards = False
        Me.qgPOPaymentDetail.ProcessBackTabKeyPressed = False
        DataGridViewCellStyle32.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle32.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle32.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle32.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle32.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle32.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle32.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.qgPOPaymentDetail.RowHeadersDefaultCellStyle = DataGridViewCellStyle32
        Me.qgPOPaymentDetail.RowHeadersWidth = 30
        Me.qgPOPaymentDetail.RowHeight = 22
        Me.qgPOPaymentDetail.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.qgPOPaymentDetail.Size = New System.Drawing.Size(836, 288)
        Me.qgPOPaymentDetail.SmartCombo = False
        Me.qgPOPaymentDetail.TabIndex = 259
        Me.qgPOPaymentDetail.WordWrap = True
        '
        'qlReqNumLabel
        '
        Me.qlReqNumLabel.BorderColor = System.Drawing.Color.Blue
        Me.qlReqNumLabel.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlReqNumLabel.BorderWidth = 1.3!
        Me.qlReqNumLabel.Location = New System.Drawing.Point(241, 82)
        Me.qlReqNumLabel.Name = "qlReqNumLabel"
        Me.qlReqNumLabel.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlReqNumLabel.Size = New System.Drawing.Size(91, 13)
        Me.qlReqNumLabel.TabIndex = 262
        Me.qlReqNumLabel.Text = "REQ number:"
        Me.qlReqNumLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.qlReqNumLabel.WillDrawBorder = True
        '
        'qlReqNum
        '
        Me.qlReqNum.AutoSize = True
        Me.qlReqNum.BorderColor = System.Drawing.Color.Blue
        Me.qlReqNum.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlReqNum.BorderWidth = 1.3!
        Me.qlReqNum.Location = New System.Drawing.Point(336, 82)
        Me.qlReqNum.Name = "qlReqNum"
        Me.qlReqNum.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlReqNum.Size = New System.Drawing.Size(71, 13)
        Me.qlReqNum.TabIndex = 263
        Me.qlReqNum.Text = "REQ number:"
        Me.qlReqNum.WillDrawBorder = True
        '
        'TeltanorLabel13
        '
        Me.TeltanorLabel13.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel13.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel13.BorderWidth = 1.3!
        Me.TeltanorLabel13.Location = New System.Drawing.Point(47, 82)
        Me.TeltanorLabel13.Name = "TeltanorLabel13"
        Me.TeltanorLabel13.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel13.Size = New System.Drawing.Size(101, 13)
        Me.TeltanorLabel13.TabIndex = 260
        Me.TeltanorLabel13.Text = "PO number:"
        Me.TeltanorLabel13.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.TeltanorLabel13.WillDrawBorder = True
        '
        'qlPONumber
        '
        Me.qlPONumber.AutoSize = True
        Me.qlPONumber.BorderColor = System.Drawing.Color.Blue
        Me.qlPONumber.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlPONumber.BorderWidth = 1.3!
        Me.qlPONumber.Location = New System.Drawing.Point(153, 82)
        Me.qlPONumber.Name = "qlPONumber"
        Me.qlPONumber.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlPONumber.Size = New System.Drawing.Size(63, 13)
        Me.qlPONumber.TabIndex = 261
        Me.qlPONumber.Text = "PO number:"
        Me.qlPONumber.WillDrawBorder = True
        '
        'TeltanorLabel14
        '
        Me.TeltanorLabel14.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel14.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel14.BorderWidth = 1.3!
        Me.TeltanorLabel14.Location = New System.Drawing.Point(47, 102)
        Me.TeltanorLabel14.Name = "TeltanorLabel14"
        Me.TeltanorLabel14.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel14.Size = New System.Drawing.Size(101, 13)
        Me.TeltanorLabel14.TabIndex = 264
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
        Me.qlLineNum.Location = New System.Drawing.Point(153, 102)
        Me.qlLineNum.Name = "qlLineNum"
        Me.qlLineNum.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlLineNum.Size = New System.Drawing.Size(30, 13)
        Me.qlLineNum.TabIndex = 265
        Me.qlLineNum.Text = "Line:"
        Me.qlLineNum.WillDrawBorder = True
        '
        'qlAccountClass
        '
        Me.qlAccountClass.AutoSize = True
        Me.qlAccountClass.BorderColor = System.Drawing.Color.Blue
        Me.qlAccountClass.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlAccountClass.BorderWidth = 1.3!
        Me.qlAccountClass.Location = New System.Drawing.Point(254, 102)
        Me.qlAccountClass.Name = "qlAccountClass"
        Me.qlAccountClass.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlAccountClass.Size = New System.Drawing.Size(50, 13)
        Me.qlAccountClass.TabIndex = 267
        Me.qlAccountClass.Text = "Account:"
        Me.qlAccountClass.WillDrawBorder = True
        '
        'TeltanorLabel20
        '
        Me.TeltanorLabel20.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel20.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel20.BorderWidth = 1.3!
        Me.TeltanorLabel20.Location = New System.Drawing.Point(189, 102)
        Me.TeltanorLabel20.Name = "TeltanorLabel20"
        Me.TeltanorLabel20.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel20.Size = New System.Drawing.Size(60, 13)
        Me.TeltanorLabel20.TabIndex = 266
        Me.TeltanorLabel20.Text = "Account:"
        Me.TeltanorLabel20.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.TeltanorLabel20.WillDrawBorder = True
        '
        'TeltanorLabel1
        '
        Me.TeltanorLabel1.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel1.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel1.BorderWidth = 1.3!
        Me.TeltanorLabel1.Location = New System.Drawing.Point(423, 82)
        Me.TeltanorLabel1.Name = "TeltanorLabel1"
        Me.TeltanorLabel1.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel1.Size = New System.Drawing.Size(101, 13)
        Me.TeltanorLabel1.TabIndex = 268
        Me.TeltanorLabel1.Text = "FY:"
        Me.TeltanorLabel1.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.TeltanorLabel1.WillDrawBorder = True
        '
        'qlFY
        '
        Me.qlFY.AutoSize = True
        Me.qlFY.BorderColor = System.Drawing.Color.Blue
        Me.qlFY.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlFY.BorderWidth = 1.3!
        Me.qlFY.Location = New System.Drawing.Point(529, 82)
        Me.qlFY.Name = "qlFY"
        Me.qlFY.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlFY.Size = New System.Drawing.Size(20, 13)
        Me.qlFY.TabIndex = 269
        Me.qlFY.Text = "FY"
        Me.qlFY.WillDrawBorder = True
        '
        'TeltanorLabel2
        '
        Me.TeltanorLabel2.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel2.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel2.BorderWidth = 1.3!
        Me.TeltanorLabel2.Location = New System.Drawing.Point(47, 125)
        Me.TeltanorLabel2.Name = "TeltanorLabel2"
        Me.TeltanorLabel2.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel2.Size = New System.Drawing.Size(101, 13)
        Me.TeltanorLabel2.TabIndex = 270
        Me.TeltanorLabel2.Text = "$ Original:"
        Me.TeltanorLabel2.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.TeltanorLabel2.WillDrawBorder = True
        '
        'qlOriginalAmt
        '
        Me.qlOriginalAmt.AutoSize = True
        Me.qlOriginalAmt.BorderColor = System.Drawing.Color.Blue
        Me.qlOriginalAmt.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlOriginalAmt.BorderWidth = 1.3!
        Me.qlOriginalAmt.Location = New System.Drawing.Point(153, 125)
        Me.qlOriginalAmt.Name = "qlOriginalAmt"
        Me.qlOriginalAmt.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlOriginalAmt.Size = New System.Drawing.Size(24, 13)
        Me.qlOriginalAmt.TabIndex = 271
        Me.qlOriginalAmt.Text = "text"
        Me.qlOriginalAmt.WillDrawBorder = True
        '
        'qsslableamt
        '
        Me.qsslableamt.BorderColor = System.Drawing.Color.Blue
        Me.qsslableamt.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qsslableamt.BorderWidth = 1.3!
        Me.qsslableamt.Location = New System.Drawing.Point(241, 125)
        Me.qsslableamt.Name = "qsslableamt"
        Me.qsslableamt.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qsslableamt.Size = New System.Drawing.Size(61, 13)
        Me.qsslableamt.TabIndex = 272
        Me.qsslableamt.Text = "$ Amount:"
        Me.qsslableamt.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.qsslableamt.WillDrawBorder = True
        '
        'qlAmount
        '
        Me.qlAmount.AutoSize = True
        Me.qlAmount.BorderColor = System.Drawing.Color.Blue
        Me.qlAmount.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlAmount.BorderWidth = 1.3!
        Me.qlAmount.Location = New System.Drawing.Point(307, 125)
        Me.qlAmount.Name = "qlAmount"
        Me.qlAmount.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlAmount.Size = New System.Drawing.Size(24, 13)
        Me.qlAmount.TabIndex = 273
        Me.qlAmount.Text = "text"
        Me.qlAmount.WillDrawBorder = True
        '
        'TeltanorLabel3
        '
        Me.TeltanorLabel3.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel3.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel3.BorderWidth = 1.3!
        Me.TeltanorLabel3.Location = New System.Drawing.Point(394, 125)
        Me.TeltanorLabel3.Name = "TeltanorLabel3"
        Me.TeltanorLabel3.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel3.Size = New System.Drawing.Size(58, 13)
        Me.TeltanorLabel3.TabIndex = 274
        Me.TeltanorLabel3.Text = "Status:"
        Me.TeltanorLabel3.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.TeltanorLabel3.WillDrawBorder = True
        '
        'qlStatus
        '
        Me.qlStatus.AutoSize = True
        Me.qlStatus.BorderColor = System.Drawing.Color.Blue
        Me.qlStatus.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlStatus.BorderWidth = 1.3!
        Me.qlStatus.Location = New System.Drawing.Point(457, 125)
        Me.qlStatus.Name = "qlStatus"
        Me.qlStatus.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlStatus.Size = New System.Drawing.Size(30, 13)
        Me.qlStatus.TabIndex = 275
        Me.qlStatus.Text = "Line:"
        Me.qlStatus.WillDrawBorder = True
        '
        'qsslab
        '
        Me.qsslab.BorderColor = System.Drawing.Color.Blue
        Me.qsslab.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qsslab.BorderWidth = 1.3!
        Me.qsslab.Location = New System.Drawing.Point(574, 125)
        Me.qsslab.Name = "qsslab"
        Me.qsslab.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qsslab.Size = New System.Drawing.Size(62, 13)
        Me.qsslab.TabIndex = 276
        Me.qsslab.Text = "Balance:"
        Me.qsslab.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.qsslab.WillDrawBorder = True
        '
        'qlBalance
        '
        Me.qlBalance.AutoSize = True
        Me.qlBalance.BorderColor = System.Drawing.Color.Blue
        Me.qlBalance.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlBalance.BorderWidth = 1.3!
        Me.qlBalance.Location = New System.Drawing.Point(641, 125)
        Me.qlBalance.Name = "qlBalance"
        Me.qlBalance.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlBalance.Size = New System.Drawing.Size(30, 13)
        Me.qlBalance.TabIndex = 277
        Me.qlBalance.Text = "Line:"
        Me.qlBalance.WillDrawBorder = True
        '
        'colSequence
        '
        Me.colSequence.HeaderText = "Seq"
        Me.colSequence.Name = "colSequence"
        Me.colSequence.Width = 30
        '
        'colPayStatus
        '
        Me.colPayStatus.DataPropertyName = "colPayStatus"
        DataGridViewCellStyle33.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        Me.colPayStatus.DefaultCellStyle = DataGridViewCellStyle33
        Me.colPayStatus.HeaderText = "Payment Type"
        Me.colPayStatus.Name = "colPayStatus"
        Me.colPayStatus.ReadOnly = True
        Me.colPayStatus.Width = 60
        '
        'colPayDate
        '
        Me.colPayDate.DataPropertyName = "colPayDate"
        DataGridViewCellStyle34.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        Me.colPayDate.DefaultCellStyle = DataGridViewCellStyle34
        Me.colPayDate.HeaderText = "Invoice Date"
        Me.colPayDate.Name = "colPayDate"
        Me.colPayDate.ReadOnly = True
        Me.colPayDate.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colPayDate.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.colPayDate.Width = 65
        '
        'colPayInvoiceDesc
        '
        Me.colPayInvoiceDesc.DataPropertyName = "colPayInvoiceDesc"
        DataGridViewCellStyle35.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        Me.colPayInvoiceDesc.DefaultCellStyle = DataGridViewCellStyle35
        Me.colPayInvoiceDesc.HeaderText = "Invoice Description"
        Me.colPayInvoiceDesc.Name = "colPayInvoiceDesc"
        Me.colPayInvoiceDesc.ReadOnly = True
        Me.colPayInvoiceDesc.Width = 200
        '
        'colPayPayment
        '
        Me.colPayPayment.DataPropertyName = "colPayPayment"
        DataGridViewCellStyle36.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        DataGridViewCellStyle36.Format = "N2"
        DataGridViewCellStyle36.NullValue = "0"
        Me.colPayPayment.DefaultCellStyle = DataGridViewCellStyle36
        Me.colPayPayment.HeaderText = "$ Payment"
        Me.colPayPayment.Name = "colPayPayment"
        Me.colPayPayment.ReadOnly = True
        '
        'colPayLiquidate
        '
        Me.colPayLiquidate.DataPropertyName = "colPayLiquidate"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        DataGridViewCellStyle6.Format = "N2"
        DataGridViewCellStyle6.NullValue = "0"
        Me.colPayLiquidate.DefaultCellStyle = DataGridViewCellStyle6
        Me.colPayLiquidate.HeaderText = "$ Liquidate"
        Me.colPayLiquidate.Name = "colPayLiquidate"
        Me.colPayLiquidate.ReadOnly = True
        '
        'colDiscountFlag
        '
        Me.colDiscountFlag.DataPropertyName = "colDiscountFlag"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        Me.colDiscountFlag.DefaultCellStyle = DataGridViewCellStyle7
        Me.colDiscountFlag.HeaderText = "Discount"
        Me.colDiscountFlag.Name = "colDiscountFlag"
        Me.colDiscountFlag.ReadOnly = True
        Me.colDiscountFlag.Width = 55
        '
        'colDiscountPCT
        '
        Me.colDiscountPCT.DataPropertyName = "colDiscountPCT"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        DataGridViewCellStyle8.Format = "N2"
        DataGridViewCellStyle8.NullValue = "0"
        Me.colDiscountPCT.DefaultCellStyle = DataGridViewCellStyle8
        Me.colDiscountPCT.HeaderText = "Discount %"
        Me.colDiscountPCT.Name = "colDiscountPCT"
        Me.colDiscountPCT.ReadOnly = True
        Me.colDiscountPCT.Width = 70
        '
        'colNetAmount
        '
        Me.colNetAmount.DataPropertyName = "colNetAmount"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        DataGridViewCellStyle9.Format = "N2"
        DataGridViewCellStyle9.NullValue = "0"
        Me.colNetAmount.DefaultCellStyle = DataGridViewCellStyle9
        Me.colNetAmount.HeaderText = "$ Net"
        Me.colNetAmount.Name = "colNetAmount"
        Me.colNetAmount.ReadOnly = True
        '
        'colPayBalance
        '
        Me.colPayBalance.DataPropertyName = "colPayBalance"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        DataGridViewCellStyle10.Format = "N2"
        DataGridViewCellStyle10.NullValue = "0"
        Me.colPayBalance.DefaultCellStyle = DataGridViewCellStyle10
        Me.colPayBalance.HeaderText = "$ Balance"
        Me.colPayBalance.Name = "colPayBalance"
        Me.colPayBalance.ReadOnly = True
        '
        'colPayUT
        '
        Me.colPayUT.DataPropertyName = "colPayUT"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        Me.colPayUT.DefaultCellStyle = DataGridViewCellStyle11
        Me.colPayUT.HeaderText = "Use Tax"
        Me.colPayUT.Name = "colPayUT"
        Me.colPayUT.ReadOnly = True
        Me.colPayUT.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colPayUT.Width = 30
        '
        'colUtrate
        '
        Me.colUtrate.DataPropertyName = "colUtrate"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        DataGridViewCellStyle12.Format = "N3"
        DataGridViewCellStyle12.NullValue = "0"
        Me.colUtrate.DefaultCellStyle = DataGridViewCellStyle12
        Me.colUtrate.HeaderText = "UT Rate %"
        Me.colUtrate.Name = "colUtrate"
        Me.colUtrate.ReadOnly = True
        Me.colUtrate.Width = 50
        '
        'colUAmount
        '
        Me.colUAmount.DataPropertyName = "colUAmount"
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        DataGridViewCellStyle13.Format = "N2"
        DataGridViewCellStyle13.NullValue = "0"
        Me.colUAmount.DefaultCellStyle = DataGridViewCellStyle13
        Me.colUAmount.HeaderText = "$ UT Amount"
        Me.colUAmount.Name = "colUAmount"
        Me.colUAmount.ReadOnly = True
        Me.colUAmount.Width = 60
        '
        'colPayUTObj
        '
        Me.colPayUTObj.DataPropertyName = "colPayUTObj"
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        Me.colPayUTObj.DefaultCellStyle = DataGridViewCellStyle14
        Me.colPayUTObj.HeaderText = "UT Obj"
        Me.colPayUTObj.Name = "colPayUTObj"
        Me.colPayUTObj.ReadOnly = True
        Me.colPayUTObj.Width = 35
        '
        'colPay1099
        '
        Me.colPay1099.DataPropertyName = "colPay1099"
        DataGridViewCellStyle24.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        Me.colPay1099.DefaultCellStyle = DataGridViewCellStyle24
        Me.colPay1099.HeaderText = "1099"
        Me.colPay1099.Name = "colPay1099"
        Me.colPay1099.ReadOnly = True
        Me.colPay1099.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colPay1099.Width = 35
        '
        'colVenAdd
        '
        Me.colVenAdd.DataPropertyName = "colVenAdd"
        Me.colVenAdd.HeaderText = "Vendor Address"
        Me.colVenAdd.Name = "colVenAdd"
        Me.colVenAdd.ReadOnly = True
        '
        'colPayDatePaid
        '
        Me.colPayDatePaid.DataPropertyName = "colPayDatePaid"
        DataGridViewCellStyle28.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        Me.colPayDatePaid.DefaultCellStyle = DataGridViewCellStyle28
        Me.colPayDatePaid.HeaderText = "Date Paid"
        Me.colPayDatePaid.Name = "colPayDatePaid"
        Me.colPayDatePaid.ReadOnly = True
        Me.colPayDatePaid.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colPayDatePaid.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.colPayDatePaid.Width = 65
        '
        'colPayWarrant
        '
        Me.colPayWarrant.DataPropertyName = "colPayWarrant"
        DataGridViewCellStyle39.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        Me.colPayWarrant.DefaultCellStyle = DataGridViewCellStyle39
        Me.colPayWarrant.HeaderText = "Warrant"
        Me.colPayWarrant.Name = "colPayWarrant"
        Me.colPayWarrant.ReadOnly = True
        Me.colPayWarrant.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colPayWarrant.Width = 60
        '
        'colPayBatch
        '
        Me.colPayBatch.DataPropertyName = "colPayBatch"
        DataGridViewCellStyle40.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        Me.colPayBatch.DefaultCellStyle = DataGridViewCellStyle40
        Me.colPayBatch.HeaderText = "Batch"
        Me.colPayBatch.Name = "colPayBatch"
        Me.colPayBatch.ReadOnly = True
        Me.colPayBatch.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colPayBatch.Width = 40
        '
        'colPayHoldFlag
        '
        Me.colPayHoldFlag.DataPropertyName = "colPayHoldFlag"
        DataGridViewCellStyle41.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        Me.colPayHoldFlag.DefaultCellStyle = DataGridViewCellStyle41
        Me.colPayHoldFlag.HeaderText = "Hold Flag"
        Me.colPayHoldFlag.Name = "colPayHoldFlag"
        Me.colPayHoldFlag.ReadOnly = True
        Me.colPayHoldFlag.Width = 50
        '
        'colWarrantStatus
        '
        Me.colWarrantStatus.DataPropertyName = "colWarrantStatus"
        DataGridViewCellStyle43.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        Me.colWarrantStatus.DefaultCellStyle = DataGridViewCellStyle43
        Me.colWarrantStatus.HeaderText = "Wr Status"
        Me.colWarrantStatus.Name = "colWarrantStatus"
        Me.colWarrantStatus.ReadOnly = True
        Me.colWarrantStatus.Width = 200
        '
        'colPayRecStat
        '
        Me.colPayRecStat.DataPropertyName = "colPayRecStat"
        DataGridViewCellStyle44.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        Me.colPayRecStat.DefaultCellStyle = DataGridViewCellStyle44
        Me.colPayRecStat.HeaderText = "RecordStat"
        Me.colPayRecStat.Name = "colPayRecStat"
        Me.colPayRecStat.ReadOnly = True
        Me.colPayRecStat.Visible = False
        '
        'colPayAuditID
        '
        Me.colPayAuditID.DataPropertyName = "colPayAuditID"
        DataGridViewCellStyle46.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        Me.colPayAuditID.DefaultCellStyle = DataGridViewCellStyle46
        Me.colPayAuditID.HeaderText = "Audit ID"
        Me.colPayAuditID.Name = "colPayAuditID"
        Me.colPayAuditID.ReadOnly = True
        Me.colPayAuditID.Width = 65
        '
        'colPayAuditDate
        '
        Me.colPayAuditDate.DataPropertyName = "colPayAuditDate"
        DataGridViewCellStyle47.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        Me.colPayAuditDate.DefaultCellStyle = DataGridViewCellStyle47
        Me.colPayAuditDate.HeaderText = "Audit Date"
        Me.colPayAuditDate.Name = "colPayAuditDate"
        Me.colPayAuditDate.ReadOnly = True
        Me.colPayAuditDate.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colPayAuditDate.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.colPayAuditDate.Width = 75
        '
        'colPayAuditTime
        '
        Me.colPayAuditTime.DataPropertyName = "colPayAuditTime"
        DataGridViewCellStyle49.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        Me.colPayAuditTime.DefaultCellStyle = DataGridViewCellStyle49
        Me.colPayAuditTime.HeaderText = "Audit Time"
        Me.colPayAuditTime.Name = "colPayAuditTime"
        Me.colPayAuditTime.ReadOnly = True
        Me.colPayAuditTime.Width = 65
        '
        'colRecNum
        '
        Me.colRecNum.DataPropertyName = "colRecNum"
        DataGridViewCellStyle50.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        Me.colRecNum.DefaultCellStyle = DataGridViewCellStyle50
        Me.colRecNum.HeaderText = "RecNum"
        Me.colRecNum.Name = "colRecNum"
        Me.colRecNum.ReadOnly = True
        Me.colRecNum.Visible = False
        '
        'colPaymentIndex
        '
        Me.colPaymentIndex.DataPropertyName = "colPaymentIndex"
        Me.colPaymentIndex.HeaderText = "Payment Index"
        Me.colPaymentIndex.Name = "colPaymentIndex"
        Me.colPaymentIndex.Visible = False
        '
        'colLineType
        '
        Me.colLineType.HeaderText = "Column1"
        Me.colLineType.Name = "colLineType"
        Me.colLineType.Visible = False
        '
        'frmPODetailView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(860, 476)
        Me.Controls.Add(Me.qsslab)
        Me.Controls.Add(Me.qlBalance)
        Me.Controls.Add(Me.TeltanorLabel3)
        Me.Controls.Add(Me.qlStatus)
        Me.Controls.Add(Me.qsslableamt)
        Me.Controls.Add(Me.qlAmount)
        Me.Controls.Add(Me.TeltanorLabel2)
        Me.Controls.Add(Me.qlOriginalAmt)
        Me.Controls.Add(Me.TeltanorLabel1)
        Me.Controls.Add(Me.qlFY)
        Me.Controls.Add(Me.qlReqNumLabel)
        Me.Controls.Add(Me.qlReqNum)
        Me.Controls.Add(Me.TeltanorLabel13)
        Me.Controls.Add(Me.qlPONumber)
        Me.Controls.Add(Me.TeltanorLabel14)
        Me.Controls.Add(Me.qlLineNum)
        Me.Controls.Add(Me.qlAccountClass)
        Me.Controls.Add(Me.TeltanorLabel20)
        Me.Controls.Add(Me.qgPOPaymentDetail)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.mnuMain)
        Me.Name = "frmPODetailView"
        Me.Text = "PO Payment History"
        Me.mnuMain.ResumeLayout(False)
        Me.mnuMain.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.qgPOPaymentDetail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents mnuMain As System.Windows.Forms.MenuStrip
    Friend WithEvents tsmFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmClose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmNavigation As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintScreenMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmGridOutput As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbClose As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbPrintScreen As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbGridOutput As System.Windows.Forms.ToolStripButton
    Friend WithEvents qgPOPaymentDetail As TELTANORSystem.GUI.Controls.TELTANORGridNET
    Friend WithEvents qlReqNumLabel As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qlReqNum As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel13 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qlPONumber As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel14 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qlLineNum As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qlAccountClass As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel20 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel1 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qlFY As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel2 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qlOriginalAmt As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qsslableamt As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qlAmount As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel3 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qlStatus As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qsslab As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qlBalance As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents colSequence As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPayStatus As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPayDate As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2Column
    Friend WithEvents colPayInvoiceDesc As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPayPayment As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPayLiquidate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDiscountFlag As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDiscountPCT As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNetAmount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPayBalance As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPayUT As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colUtrate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colUAmount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPayUTObj As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPay1099 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colVenAdd As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPayDatePaid As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2Column
    Friend WithEvents colPayWarrant As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPayBatch As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPayHoldFlag As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colWarrantStatus As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPayRecStat As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPayAuditID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPayAuditDate As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2Column
    Friend WithEvents colPayAuditTime As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colRecNum As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPaymentIndex As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colLineType As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
