<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPOPaymentsInvoiceView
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPOPaymentsInvoiceView))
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
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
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
        Me.colLineNo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSeq = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAccount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPayStatus = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPayDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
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
        Me.colPaymentDue = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPayBatch = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPayRecStat = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colRecNum = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPaymentIndex = New System.Windows.Forms.DataGridViewTextBoxColumn()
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
        Me.mnuMain.Size = New System.Drawing.Size(941, 24)
        Me.mnuMain.TabIndex = 256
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
        Me.ToolStrip1.Size = New System.Drawing.Size(941, 31)
        Me.ToolStrip1.TabIndex = 257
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
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qgPOPaymentDetail.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.qgPOPaymentDetail.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.qgPOPaymentDetail.AutoTabInReadOnlyCell = False
        Me.qgPOPaymentDetail.BackgroundColor = System.Drawing.SystemColors.Control
        Me.qgPOPaymentDetail.ChangeCellOnRightClick = False
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.qgPOPaymentDetail.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.qgPOPaymentDetail.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.qgPOPaymentDetail.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colLineNo, Me.colSeq, Me.colAccount, Me.colPayStatus, Me.colPayDate, Me.colPayInvoiceDesc, Me.colPayPayment, Me.colPayLiquidate, Me.colDiscountFlag, Me.colDiscountPCT, Me.colNetAmount, Me.colPayBalance, Me.colPayUT, Me.colUtrate, Me.colUAmount, Me.colPayUTObj, Me.colPay1099, Me.colVenAdd, Me.colPaymentDue, Me.colPayBatch, Me.colPayRecStat, Me.colRecNum, Me.colPaymentIndex})
        Me.qgPOPaymentDetail.ColumnType = TELTANORSystem.GUI.Controls.TELTANORGridNET.GridColumnType.colText
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.qgPOPaymentDetail.DefaultCellStyle = DataGridViewCellStyle3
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
        Me.qgPOPaymentDetail.Location = New System.Drawing.Point(12, 89)
        Me.qgPOPaymentDetail.MultiSelect = False
        Me.qgPOPaymentDetail.Name = "qgPOPaymentDetail"
        Me.qgPOPaymentDetail.Persistence = False
        Me.qgPOPaymentDetail.PresetNewAccountClassColumnWithWildCards = False
        Me.qgPOPaymentDetail.ProcessBackTabKeyPressed = False
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.qgPOPaymentDetail.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.qgPOPaymentDetail.RowHeadersWidth = 65
        Me.qgPOPaymentDetail.RowHeight = 22
        Me.qgPOPaymentDetail.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.qgPOPaymentDetail.Size = New System.Drawing.Size(917, 385)
        Me.qgPOPaymentDetail.SmartCombo = False
        Me.qgPOPaymentDetail.TabIndex = 259
        Me.qgPOPaymentDetail.WordWrap = True
        '
        'colLineNo
        '
        Me.colLineNo.HeaderText = "Line No."
        Me.colLineNo.Name = "colLineNo"
        Me.colLineNo.Width = 50
        '
        'colSeq
        '
        Me.colSeq.HeaderText = "Seq. No."
        Me.colSeq.Name = "colSeq"
        Me.colSeq.ReadOnly = True
        Me.colSeq.Width = 50
        '
        'colAccount
        '
        Me.colAccount.HeaderText = "Account"
        Me.colAccount.Name = "colAccount"
        Me.colAccount.Width = 400
        '
        'colPayStatus
        '
        Me.colPayStatus.DataPropertyName = "colPayStatus"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        Me.colPayStatus.DefaultCellStyle = DataGridViewCellStyle5
        Me.colPayStatus.HeaderText = "Payment Type"
        Me.colPayStatus.Name = "colPayStatus"
        Me.colPayStatus.ReadOnly = True
        Me.colPayStatus.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colPayStatus.Width = 60
        '
        'colPayDate
        '
        Me.colPayDate.DataPropertyName = "colPayDate"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        Me.colPayDate.DefaultCellStyle = DataGridViewCellStyle6
        Me.colPayDate.HeaderText = "Date"
        Me.colPayDate.Name = "colPayDate"
        Me.colPayDate.ReadOnly = True
        Me.colPayDate.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colPayDate.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colPayDate.Width = 65
        '
        'colPayInvoiceDesc
        '
        Me.colPayInvoiceDesc.DataPropertyName = "colPayInvoiceDesc"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        Me.colPayInvoiceDesc.DefaultCellStyle = DataGridViewCellStyle7
        Me.colPayInvoiceDesc.HeaderText = "Invoice Description"
        Me.colPayInvoiceDesc.Name = "colPayInvoiceDesc"
        Me.colPayInvoiceDesc.ReadOnly = True
        Me.colPayInvoiceDesc.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colPayInvoiceDesc.Width = 200
        '
        'colPayPayment
        '
        Me.colPayPayment.DataPropertyName = "colPayPayment"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        DataGridViewCellStyle8.Format = "N2"
        DataGridViewCellStyle8.NullValue = "0"
        Me.colPayPayment.DefaultCellStyle = DataGridViewCellStyle8
        Me.colPayPayment.HeaderText = "$ Payment"
        Me.colPayPayment.Name = "colPayPayment"
        Me.colPayPayment.ReadOnly = True
        Me.colPayPayment.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colPayLiquidate
        '
        Me.colPayLiquidate.DataPropertyName = "colPayLiquidate"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        DataGridViewCellStyle9.Format = "N2"
        DataGridViewCellStyle9.NullValue = "0"
        Me.colPayLiquidate.DefaultCellStyle = DataGridViewCellStyle9
        Me.colPayLiquidate.HeaderText = "$ Liquidate"
        Me.colPayLiquidate.Name = "colPayLiquidate"
        Me.colPayLiquidate.ReadOnly = True
        Me.colPayLiquidate.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colDiscountFlag
        '
        Me.colDiscountFlag.DataPropertyName = "colDiscountFlag"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        Me.colDiscountFlag.DefaultCellStyle = DataGridViewCellStyle10
        Me.colDiscountFlag.HeaderText = "Discount"
        Me.colDiscountFlag.Name = "colDiscountFlag"
        Me.colDiscountFlag.ReadOnly = True
        Me.colDiscountFlag.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colDiscountFlag.Width = 55
        '
        'colDiscountPCT
        '
        Me.colDiscountPCT.DataPropertyName = "colDiscountPCT"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        DataGridViewCellStyle11.Format = "N2"
        DataGridViewCellStyle11.NullValue = "0"
        Me.colDiscountPCT.DefaultCellStyle = DataGridViewCellStyle11
        Me.colDiscountPCT.HeaderText = "Discount %"
        Me.colDiscountPCT.Name = "colDiscountPCT"
        Me.colDiscountPCT.ReadOnly = True
        Me.colDiscountPCT.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colDiscountPCT.Width = 70
        '
        'colNetAmount
        '
        Me.colNetAmount.DataPropertyName = "colNetAmount"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        DataGridViewCellStyle12.Format = "N2"
        DataGridViewCellStyle12.NullValue = "0"
        Me.colNetAmount.DefaultCellStyle = DataGridViewCellStyle12
        Me.colNetAmount.HeaderText = "$ Net"
        Me.colNetAmount.Name = "colNetAmount"
        Me.colNetAmount.ReadOnly = True
        Me.colNetAmount.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colPayBalance
        '
        Me.colPayBalance.DataPropertyName = "colPayBalance"
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        DataGridViewCellStyle13.Format = "N2"
        DataGridViewCellStyle13.NullValue = "0"
        Me.colPayBalance.DefaultCellStyle = DataGridViewCellStyle13
        Me.colPayBalance.HeaderText = "$ Balance"
        Me.colPayBalance.Name = "colPayBalance"
        Me.colPayBalance.ReadOnly = True
        Me.colPayBalance.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colPayUT
        '
        Me.colPayUT.DataPropertyName = "colPayUT"
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        Me.colPayUT.DefaultCellStyle = DataGridViewCellStyle14
        Me.colPayUT.HeaderText = "Use Tax"
        Me.colPayUT.Name = "colPayUT"
        Me.colPayUT.ReadOnly = True
        Me.colPayUT.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colPayUT.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colPayUT.Width = 30
        '
        'colUtrate
        '
        Me.colUtrate.DataPropertyName = "colUtrate"
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        DataGridViewCellStyle15.Format = "N3"
        DataGridViewCellStyle15.NullValue = "0"
        Me.colUtrate.DefaultCellStyle = DataGridViewCellStyle15
        Me.colUtrate.HeaderText = "UT Rate %"
        Me.colUtrate.Name = "colUtrate"
        Me.colUtrate.ReadOnly = True
        Me.colUtrate.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colUtrate.Width = 50
        '
        'colUAmount
        '
        Me.colUAmount.DataPropertyName = "colUAmount"
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        DataGridViewCellStyle16.Format = "N2"
        DataGridViewCellStyle16.NullValue = "0"
        Me.colUAmount.DefaultCellStyle = DataGridViewCellStyle16
        Me.colUAmount.HeaderText = "$ UT Amount"
        Me.colUAmount.Name = "colUAmount"
        Me.colUAmount.ReadOnly = True
        Me.colUAmount.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colUAmount.Width = 60
        '
        'colPayUTObj
        '
        Me.colPayUTObj.DataPropertyName = "colPayUTObj"
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        Me.colPayUTObj.DefaultCellStyle = DataGridViewCellStyle17
        Me.colPayUTObj.HeaderText = "UT Obj"
        Me.colPayUTObj.Name = "colPayUTObj"
        Me.colPayUTObj.ReadOnly = True
        Me.colPayUTObj.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colPayUTObj.Width = 35
        '
        'colPay1099
        '
        Me.colPay1099.DataPropertyName = "colPay1099"
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        Me.colPay1099.DefaultCellStyle = DataGridViewCellStyle18
        Me.colPay1099.HeaderText = "1099"
        Me.colPay1099.Name = "colPay1099"
        Me.colPay1099.ReadOnly = True
        Me.colPay1099.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colPay1099.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colPay1099.Width = 35
        '
        'colVenAdd
        '
        Me.colVenAdd.DataPropertyName = "colVenAdd"
        Me.colVenAdd.HeaderText = "Vendor Address"
        Me.colVenAdd.Name = "colVenAdd"
        Me.colVenAdd.ReadOnly = True
        Me.colVenAdd.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colPaymentDue
        '
        Me.colPaymentDue.DataPropertyName = "colPayDatePaid"
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        Me.colPaymentDue.DefaultCellStyle = DataGridViewCellStyle19
        Me.colPaymentDue.HeaderText = "Due Date"
        Me.colPaymentDue.Name = "colPaymentDue"
        Me.colPaymentDue.ReadOnly = True
        Me.colPaymentDue.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colPaymentDue.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colPaymentDue.Width = 65
        '
        'colPayBatch
        '
        Me.colPayBatch.DataPropertyName = "colPayBatch"
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        Me.colPayBatch.DefaultCellStyle = DataGridViewCellStyle20
        Me.colPayBatch.HeaderText = "Batch"
        Me.colPayBatch.Name = "colPayBatch"
        Me.colPayBatch.ReadOnly = True
        Me.colPayBatch.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colPayBatch.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colPayBatch.Width = 40
        '
        'colPayRecStat
        '
        Me.colPayRecStat.DataPropertyName = "colPayRecStat"
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        Me.colPayRecStat.DefaultCellStyle = DataGridViewCellStyle21
        Me.colPayRecStat.HeaderText = "RecordStat"
        Me.colPayRecStat.Name = "colPayRecStat"
        Me.colPayRecStat.ReadOnly = True
        Me.colPayRecStat.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colPayRecStat.Visible = False
        '
        'colRecNum
        '
        Me.colRecNum.DataPropertyName = "colRecNum"
        DataGridViewCellStyle22.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        Me.colRecNum.DefaultCellStyle = DataGridViewCellStyle22
        Me.colRecNum.HeaderText = "RecNum"
        Me.colRecNum.Name = "colRecNum"
        Me.colRecNum.ReadOnly = True
        Me.colRecNum.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colRecNum.Visible = False
        '
        'colPaymentIndex
        '
        Me.colPaymentIndex.DataPropertyName = "colPaymentIndex"
        Me.colPaymentIndex.HeaderText = "Payment Index"
        Me.colPaymentIndex.Name = "colPaymentIndex"
        Me.colPaymentIndex.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colPaymentIndex.Visible = False
        '
        'frmPOPaymentsInvoiceView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(941, 515)
        Me.Controls.Add(Me.qgPOPaymentDetail)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.mnuMain)
        Me.Name = "frmPOPaymentsInvoiceView"
        Me.Text = "frmPOPaymentsInvoiceView"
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
    Friend WithEvents tsmGridOutput As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbClose As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbGridOutput As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbPrintScreen As System.Windows.Forms.ToolStripButton
    Friend WithEvents PrintScreenMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents qgPOPaymentDetail As TELTANORSystem.GUI.Controls.TELTANORGridNET
    Friend WithEvents colLineNo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSeq As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colAccount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPayStatus As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPayDate As System.Windows.Forms.DataGridViewTextBoxColumn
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
    Friend WithEvents colPaymentDue As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPayBatch As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPayRecStat As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colRecNum As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPaymentIndex As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
