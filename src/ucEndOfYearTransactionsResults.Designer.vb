<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucEndOfYearTransactionsResults
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle95 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle96 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle97 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle98 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle99 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle100 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle101 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle102 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle103 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle104 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle105 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle106 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle107 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle108 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle109 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle110 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle111 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle112 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucEndOfYearTransactionsResults))
        Me.qgResults = New TELTANORSystem.GUI.Controls.TELTANORGridNET()
        Me.PONo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colLineNo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDescription = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPODate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colReqNo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colVendorNo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colVendorName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAcctClass = New TELTANORSystem.GUI.Controls.TELTANORAccountClassColumn()
        Me.colAmount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LiabilityPosted = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colLiabilityPending = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAccountToRoll = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colLiability = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colRoll = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmsMain = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.csmPOQuickView = New System.Windows.Forms.ToolStripMenuItem()
        Me.csmNotepad = New System.Windows.Forms.ToolStripMenuItem()
        Me.csmPONotes = New System.Windows.Forms.ToolStripMenuItem()
        Me.csmRQNotes = New System.Windows.Forms.ToolStripMenuItem()
        Me.csmPMNotes = New System.Windows.Forms.ToolStripMenuItem()
        Me.csmAttachments = New System.Windows.Forms.ToolStripMenuItem()
        Me.csmPaymentHistory = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmAddTransactions = New System.Windows.Forms.ToolStrip()
        Me.tsbAddItem = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator_1 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmsHeaderOptions = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.csmShowLockedColumns = New System.Windows.Forms.ToolStripMenuItem()
        Me.csmLockColumns = New System.Windows.Forms.ToolStripMenuItem()
        Me.csmLockUnlockColumns = New System.Windows.Forms.ToolStripMenuItem()
        Me.lnkAttachments = New System.Windows.Forms.LinkLabel()
        CType(Me.qgResults, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmsMain.SuspendLayout()
        Me.tsmAddTransactions.SuspendLayout()
        Me.cmsHeaderOptions.SuspendLayout()
        Me.SuspendLayout()
        '
        'qgResults
        '
        Me.qgResults.AllowAddNew = False
        Me.qgResults.AllowUserToAddRows = False
        Me.qgResults.AllowUserToDeleteRows = False
        Me.qgResults.AllowUserToOrderColumns = True
        DataGridViewCellStyle95.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qgResults.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle95
        Me.qgResults.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.qgResults.AutoTabInReadOnlyCell = False
        Me.qgResults.BackgroundColor = System.Drawing.SystemColors.Control
        Me.qgResults.ChangeCellOnRightClick = True
        DataGridViewCellStyle96.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle96.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle96.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle96.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle96.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle96.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle96.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.qgResults.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle96
        Me.qgResults.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.qgResults.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.PONo, Me.colLineNo, Me.colDescription, Me.colPODate, Me.colReqNo, Me.colVendorNo, Me.colVendorName, Me.colAcctClass, Me.colAmount, Me.LiabilityPosted, Me.colLiabilityPending, Me.colAccountToRoll, Me.colLiability, Me.colRoll})
        Me.qgResults.ColumnType = TELTANORSystem.GUI.Controls.TELTANORGridNET.GridColumnType.DescriptionLookup
        DataGridViewCellStyle97.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle97.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle97.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle97.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle97.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle97.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle97.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.qgResults.DefaultCellStyle = DataGridViewCellStyle97
        Me.qgResults.Dock = System.Windows.Forms.DockStyle.Fill
        Me.qgResults.Editable = True
        Me.qgResults.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.qgResults.EnableHeadersVisualStyles = False
        Me.qgResults.FileSaveLocation = ""
        Me.qgResults.GlobalGLDSYSDistrict = Nothing
        Me.qgResults.GridBold = False
        Me.qgResults.GridFont = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.qgResults.GrowingCombo = False
        Me.qgResults.HeaderBold = False
        Me.qgResults.HeaderFont = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.qgResults.ImportAllowFixedLengthFile = False
        Me.qgResults.ImportAppendData = True
        Me.qgResults.ImportBypassRowsWithDuplicateData = False
        Me.qgResults.ImportColumns = 0
        Me.qgResults.ImportFileLocation = Nothing
        Me.qgResults.ImportFixedLengthFileFilter = ""
        Me.qgResults.ImportFixedLengthFileFilterCol = -1
        Me.qgResults.ImportMaximumRows = 10000
        Me.qgResults.ImportProcessEveryAcctLine = False
        Me.qgResults.ImportRemoveHeader = True
        Me.qgResults.ImportReturnFixedLengthFileRow = False
        Me.qgResults.InterceptTabs = True
        Me.qgResults.JustCalculateNoOfPages = False
        Me.qgResults.Location = New System.Drawing.Point(0, 25)
        Me.qgResults.Name = "qgResults"
        Me.qgResults.Persistence = False
        Me.qgResults.PresetNewAccountClassColumnWithWildCards = False
        Me.qgResults.ProcessBackTabKeyPressed = False
        DataGridViewCellStyle98.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle98.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle98.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle98.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle98.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle98.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle98.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.qgResults.RowHeadersDefaultCellStyle = DataGridViewCellStyle98
        Me.qgResults.RowHeadersWidth = 20
        Me.qgResults.RowHeight = 22
        Me.qgResults.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.qgResults.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.qgResults.Size = New System.Drawing.Size(953, 418)
        Me.qgResults.SmartCombo = False
        Me.qgResults.TabIndex = 5
        Me.qgResults.WordWrap = True
        '
        'PONo
        '
        Me.PONo.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.PONo.DataPropertyName = "PONo"
        DataGridViewCellStyle99.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle99.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.PONo.DefaultCellStyle = DataGridViewCellStyle99
        Me.PONo.Frozen = True
        Me.PONo.HeaderText = "PO#"
        Me.PONo.Name = "PONo"
        Me.PONo.ReadOnly = True
        Me.PONo.Width = 52
        '
        'colLineNo
        '
        Me.colLineNo.DataPropertyName = "LineNo2Digit"
        DataGridViewCellStyle100.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle100.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colLineNo.DefaultCellStyle = DataGridViewCellStyle100
        Me.colLineNo.Frozen = True
        Me.colLineNo.HeaderText = "LN"
        Me.colLineNo.Name = "colLineNo"
        Me.colLineNo.ReadOnly = True
        Me.colLineNo.Width = 48
        '
        'colDescription
        '
        Me.colDescription.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.colDescription.DataPropertyName = "PODescription"
        DataGridViewCellStyle101.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle101.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colDescription.DefaultCellStyle = DataGridViewCellStyle101
        Me.colDescription.Frozen = True
        Me.colDescription.HeaderText = "Description"
        Me.colDescription.Name = "colDescription"
        Me.colDescription.ReadOnly = True
        Me.colDescription.Width = 250
        '
        'colPODate
        '
        Me.colPODate.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.colPODate.DataPropertyName = "PODate"
        DataGridViewCellStyle102.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle102.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colPODate.DefaultCellStyle = DataGridViewCellStyle102
        Me.colPODate.HeaderText = "PO Date"
        Me.colPODate.Name = "colPODate"
        Me.colPODate.ReadOnly = True
        '
        'colReqNo
        '
        Me.colReqNo.DataPropertyName = "ReqNo"
        DataGridViewCellStyle103.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle103.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colReqNo.DefaultCellStyle = DataGridViewCellStyle103
        Me.colReqNo.HeaderText = "Req#"
        Me.colReqNo.Name = "colReqNo"
        Me.colReqNo.ReadOnly = True
        '
        'colVendorNo
        '
        Me.colVendorNo.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.colVendorNo.DataPropertyName = "VendorNo"
        DataGridViewCellStyle104.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle104.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colVendorNo.DefaultCellStyle = DataGridViewCellStyle104
        Me.colVendorNo.HeaderText = "Vendor"
        Me.colVendorNo.Name = "colVendorNo"
        Me.colVendorNo.ReadOnly = True
        '
        'colVendorName
        '
        Me.colVendorName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.colVendorName.DataPropertyName = "VendorName"
        DataGridViewCellStyle105.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle105.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colVendorName.DefaultCellStyle = DataGridViewCellStyle105
        Me.colVendorName.HeaderText = "Vendor Name"
        Me.colVendorName.Name = "colVendorName"
        Me.colVendorName.ReadOnly = True
        Me.colVendorName.Width = 250
        '
        'colAcctClass
        '
        Me.colAcctClass.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.colAcctClass.DataPropertyName = "FormattedAccountClassNumber"
        DataGridViewCellStyle106.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle106.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle106.Padding = New System.Windows.Forms.Padding(4, 0, 0, 0)
        DataGridViewCellStyle106.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colAcctClass.DefaultCellStyle = DataGridViewCellStyle106
        Me.colAcctClass.HeaderText = "Account Class"
        Me.colAcctClass.Name = "colAcctClass"
        Me.colAcctClass.ReadOnly = True
        Me.colAcctClass.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colAcctClass.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.colAcctClass.Width = 325
        '
        'colAmount
        '
        Me.colAmount.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.colAmount.DataPropertyName = "AccountBalance"
        DataGridViewCellStyle107.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle107.Format = "N2"
        DataGridViewCellStyle107.NullValue = "0"
        DataGridViewCellStyle107.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colAmount.DefaultCellStyle = DataGridViewCellStyle107
        Me.colAmount.HeaderText = "$ Balance"
        Me.colAmount.Name = "colAmount"
        Me.colAmount.ReadOnly = True
        Me.colAmount.Width = 120
        '
        'LiabilityPosted
        '
        Me.LiabilityPosted.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.LiabilityPosted.DataPropertyName = "AccountLiabilityPostedAmount"
        DataGridViewCellStyle108.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle108.Format = "N2"
        DataGridViewCellStyle108.NullValue = Nothing
        DataGridViewCellStyle108.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.LiabilityPosted.DefaultCellStyle = DataGridViewCellStyle108
        Me.LiabilityPosted.HeaderText = "'L' Posted"
        Me.LiabilityPosted.Name = "LiabilityPosted"
        Me.LiabilityPosted.ReadOnly = True
        Me.LiabilityPosted.Width = 120
        '
        'colLiabilityPending
        '
        Me.colLiabilityPending.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.colLiabilityPending.DataPropertyName = "AccountLiabilityUnPostedAmount"
        DataGridViewCellStyle109.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle109.Format = "N2"
        DataGridViewCellStyle109.NullValue = Nothing
        DataGridViewCellStyle109.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colLiabilityPending.DefaultCellStyle = DataGridViewCellStyle109
        Me.colLiabilityPending.HeaderText = "'L' Pending"
        Me.colLiabilityPending.Name = "colLiabilityPending"
        Me.colLiabilityPending.ReadOnly = True
        Me.colLiabilityPending.Width = 120
        '
        'colAccountToRoll
        '
        Me.colAccountToRoll.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.colAccountToRoll.DataPropertyName = "AccountToRollAmount"
        DataGridViewCellStyle110.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle110.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colAccountToRoll.DefaultCellStyle = DataGridViewCellStyle110
        Me.colAccountToRoll.HeaderText = "'R' On File"
        Me.colAccountToRoll.Name = "colAccountToRoll"
        Me.colAccountToRoll.ReadOnly = True
        Me.colAccountToRoll.Width = 120
        '
        'colLiability
        '
        Me.colLiability.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.colLiability.DataPropertyName = "LiabilityAmount"
        DataGridViewCellStyle111.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle111.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colLiability.DefaultCellStyle = DataGridViewCellStyle111
        Me.colLiability.HeaderText = "Add $ 'L'"
        Me.colLiability.Name = "colLiability"
        Me.colLiability.Visible = False
        Me.colLiability.Width = 120
        '
        'colRoll
        '
        Me.colRoll.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.colRoll.DataPropertyName = "RollAmount"
        DataGridViewCellStyle112.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle112.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colRoll.DefaultCellStyle = DataGridViewCellStyle112
        Me.colRoll.HeaderText = "Add $ 'R'"
        Me.colRoll.Name = "colRoll"
        Me.colRoll.Visible = False
        Me.colRoll.Width = 120
        '
        'cmsMain
        '
        Me.cmsMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.csmPOQuickView, Me.csmNotepad, Me.csmAttachments, Me.csmPaymentHistory})
        Me.cmsMain.Name = "cmsMain"
        Me.cmsMain.Size = New System.Drawing.Size(191, 114)
        '
        'csmPOQuickView
        '
        Me.csmPOQuickView.Name = "csmPOQuickView"
        Me.csmPOQuickView.Size = New System.Drawing.Size(190, 22)
        Me.csmPOQuickView.Text = "PO Quick View"
        '
        'csmNotepad
        '
        Me.csmNotepad.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.csmPONotes, Me.csmRQNotes, Me.csmPMNotes})
        Me.csmNotepad.Name = "csmNotepad"
        Me.csmNotepad.Size = New System.Drawing.Size(190, 22)
        Me.csmNotepad.Text = "Notes"
        '
        'csmPONotes
        '
        Me.csmPONotes.Name = "csmPONotes"
        Me.csmPONotes.Size = New System.Drawing.Size(126, 22)
        Me.csmPONotes.Text = "PO Notes"
        '
        'csmRQNotes
        '
        Me.csmRQNotes.Name = "csmRQNotes"
        Me.csmRQNotes.Size = New System.Drawing.Size(126, 22)
        Me.csmRQNotes.Text = "RQ Notes"
        '
        'csmPMNotes
        '
        Me.csmPMNotes.Name = "csmPMNotes"
        Me.csmPMNotes.Size = New System.Drawing.Size(126, 22)
        Me.csmPMNotes.Text = "PM Notes"
        '
        'csmAttachments
        '
        Me.csmAttachments.Name = "csmAttachments"
        Me.csmAttachments.Size = New System.Drawing.Size(190, 22)
        Me.csmAttachments.Text = "Attachments"
        '
        'csmPaymentHistory
        '
        Me.csmPaymentHistory.Name = "csmPaymentHistory"
        Me.csmPaymentHistory.Size = New System.Drawing.Size(190, 22)
        Me.csmPaymentHistory.Text = "View Payment History"
        '
        'tsmAddTransactions
        '
        Me.tsmAddTransactions.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbAddItem, Me.ToolStripSeparator_1})
        Me.tsmAddTransactions.Location = New System.Drawing.Point(0, 0)
        Me.tsmAddTransactions.Name = "tsmAddTransactions"
        Me.tsmAddTransactions.Size = New System.Drawing.Size(953, 25)
        Me.tsmAddTransactions.TabIndex = 265
        Me.tsmAddTransactions.Text = "ToolStrip1"
        '
        'tsbAddItem
        '
        Me.tsbAddItem.Image = CType(resources.GetObject("tsbAddItem.Image"), System.Drawing.Image)
        Me.tsbAddItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbAddItem.Name = "tsbAddItem"
        Me.tsbAddItem.Size = New System.Drawing.Size(139, 22)
        Me.tsbAddItem.Text = "Add L/R Transactions"
        '
        'ToolStripSeparator_1
        '
        Me.ToolStripSeparator_1.Name = "ToolStripSeparator_1"
        Me.ToolStripSeparator_1.Size = New System.Drawing.Size(6, 25)
        '
        'cmsHeaderOptions
        '
        Me.cmsHeaderOptions.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.csmShowLockedColumns, Me.csmLockColumns, Me.csmLockUnlockColumns})
        Me.cmsHeaderOptions.Name = "cmsHeaderOptions"
        Me.cmsHeaderOptions.Size = New System.Drawing.Size(196, 70)
        '
        'csmShowLockedColumns
        '
        Me.csmShowLockedColumns.Name = "csmShowLockedColumns"
        Me.csmShowLockedColumns.Size = New System.Drawing.Size(195, 22)
        Me.csmShowLockedColumns.Text = "Show Locked Columns"
        '
        'csmLockColumns
        '
        Me.csmLockColumns.Name = "csmLockColumns"
        Me.csmLockColumns.Size = New System.Drawing.Size(195, 22)
        Me.csmLockColumns.Text = "Lock Columns"
        '
        'csmLockUnlockColumns
        '
        Me.csmLockUnlockColumns.Name = "csmLockUnlockColumns"
        Me.csmLockUnlockColumns.Size = New System.Drawing.Size(195, 22)
        Me.csmLockUnlockColumns.Text = "Unlock Columns"
        '
        'lnkAttachments
        '
        Me.lnkAttachments.AutoSize = True
        Me.lnkAttachments.Location = New System.Drawing.Point(436, 215)
        Me.lnkAttachments.Name = "lnkAttachments"
        Me.lnkAttachments.Size = New System.Drawing.Size(80, 13)
        Me.lnkAttachments.TabIndex = 266
        Me.lnkAttachments.TabStop = True
        Me.lnkAttachments.Text = "lnkAttachments"
        Me.lnkAttachments.Visible = False
        '
        'ucEndOfYearTransactionsResults
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lnkAttachments)
        Me.Controls.Add(Me.qgResults)
        Me.Controls.Add(Me.tsmAddTransactions)
        Me.Name = "ucEndOfYearTransactionsResults"
        Me.Size = New System.Drawing.Size(953, 443)
        CType(Me.qgResults, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmsMain.ResumeLayout(False)
        Me.tsmAddTransactions.ResumeLayout(False)
        Me.tsmAddTransactions.PerformLayout()
        Me.cmsHeaderOptions.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents qgResults As TELTANORSystem.GUI.Controls.TELTANORGridNET
    Friend WithEvents cmsMain As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents csmPOQuickView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents csmNotepad As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents csmAttachments As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents csmPaymentHistory As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmAddTransactions As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripSeparator_1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbAddItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents csmPONotes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents csmRQNotes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents csmPMNotes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsHeaderOptions As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents csmShowLockedColumns As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents csmLockUnlockColumns As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents csmLockColumns As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PONo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colLineNo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDescription As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPODate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colReqNo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colVendorNo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colVendorName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colAcctClass As TELTANORSystem.GUI.Controls.TELTANORAccountClassColumn
    Friend WithEvents colAmount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LiabilityPosted As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colLiabilityPending As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colAccountToRoll As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colLiability As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colRoll As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents lnkAttachments As System.Windows.Forms.LinkLabel

End Class
