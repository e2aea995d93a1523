<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucApproveTransactionResults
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
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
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
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.qgResults = New TELTANORSystem.GUI.Controls.TELTANORGridNET()
        Me.colChangeStatus = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colTnxType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTnxNo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTnxDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDescription = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colLineNo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAcctClass = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colStatus = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAmount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colLiq = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colUAmount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colVendorNo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colVendorName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPaymentDueDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colXDueDateStatus = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAuditID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAuditDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAuditTime = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colRecordNo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuOpenItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuCheckAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCheckNone = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tcsmBrowser = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsepBrowser = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuDefaultColumnOrder = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDefaultColumnWidths = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuAutoSizeColumns = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAutoSizeRows = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAutoSizeColumn = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAutoSizeSelectedRow = New System.Windows.Forms.ToolStripMenuItem()
        Me._APBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.qdlChangeStatus = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.TeltanorLabel3 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.btnChangeStatus = New System.Windows.Forms.Button()
        Me.qlCurrentStatus = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.tmrShowInfo = New System.Windows.Forms.Timer(Me.components)
        CType(Me.qgResults, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me._APBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'qgResults
        '
        Me.qgResults.AllowAddNew = False
        Me.qgResults.AllowUserToAddRows = False
        Me.qgResults.AllowUserToDeleteRows = False
        Me.qgResults.AllowUserToOrderColumns = True
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qgResults.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.qgResults.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.qgResults.AutoTabInReadOnlyCell = False
        Me.qgResults.BackgroundColor = System.Drawing.SystemColors.Control
        Me.qgResults.ChangeCellOnRightClick = True
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.qgResults.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.qgResults.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colChangeStatus, Me.colTnxType, Me.colTnxNo, Me.colTnxDate, Me.colDescription, Me.colLineNo, Me.colAcctClass, Me.colStatus, Me.colAmount, Me.colLiq, Me.colUAmount, Me.colVendorNo, Me.colVendorName, Me.colPaymentDueDate, Me.colXDueDateStatus, Me.colAuditID, Me.colAuditDate, Me.colAuditTime, Me.colRecordNo})
        Me.qgResults.ColumnType = TELTANORSystem.GUI.Controls.TELTANORGridNET.GridColumnType.PCL010_Detail
        Me.qgResults.ContextMenuStrip = Me.ContextMenuStrip1
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.qgResults.DefaultCellStyle = DataGridViewCellStyle3
        Me.qgResults.Editable = True
        Me.qgResults.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.qgResults.FileSaveLocation = ""
        Me.qgResults.GlobalGLDSYSDistrict = Nothing
        Me.qgResults.GridBold = False
        Me.qgResults.GridFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.qgResults.GrowingCombo = False
        Me.qgResults.HeaderBold = False
        Me.qgResults.HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.qgResults.ImportAppendData = True
        Me.qgResults.ImportBypassRowsWithDuplicateData = False
        Me.qgResults.ImportColumns = TELTANORSystem.GUI.Controls.TELTANORGridNET.ImportColumnLayout.ImportColumnsSpecifiedByUser
        Me.qgResults.ImportFileLocation = Nothing
        Me.qgResults.ImportMaximumRows = 10000
        Me.qgResults.ImportProcessEveryAcctLine = False
        Me.qgResults.ImportRemoveHeader = True
        Me.qgResults.InterceptTabs = True
        Me.qgResults.JustCalculateNoOfPages = False
        Me.qgResults.Location = New System.Drawing.Point(0, 36)
        Me.qgResults.Name = "qgResults"
        Me.qgResults.Persistence = False
        Me.qgResults.PresetNewAccountClassColumnWithWildCards = False
        Me.qgResults.ProcessBackTabKeyPressed = False
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.qgResults.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.qgResults.RowHeadersWidth = 60
        Me.qgResults.RowHeight = 22
        Me.qgResults.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.qgResults.Size = New System.Drawing.Size(628, 251)
        Me.qgResults.SmartCombo = False
        Me.qgResults.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.qgResults, "Double-Click a cell in the grid or press Control-Enter to view the details of th" & _
        "e current row")
        Me.qgResults.WordWrap = True
        '
        'colChangeStatus
        '
        Me.colChangeStatus.DataPropertyName = "colChangeStatus"
        Me.colChangeStatus.HeaderText = "Change Status"
        Me.colChangeStatus.Name = "colChangeStatus"
        Me.colChangeStatus.Width = 50
        '
        'colTnxType
        '
        Me.colTnxType.DataPropertyName = "colTnxType"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.colTnxType.DefaultCellStyle = DataGridViewCellStyle6
        Me.colTnxType.HeaderText = "Ref Type"
        Me.colTnxType.MaxInputLength = 6
        Me.colTnxType.Name = "colTnxType"
        Me.colTnxType.ReadOnly = True
        Me.colTnxType.Width = 44
        '
        'colTnxNo
        '
        Me.colTnxNo.DataPropertyName = "colTnxNo"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.colTnxNo.DefaultCellStyle = DataGridViewCellStyle7
        Me.colTnxNo.HeaderText = "Ref No"
        Me.colTnxNo.Name = "colTnxNo"
        Me.colTnxNo.ReadOnly = True
        Me.colTnxNo.Width = 52
        '
        'colTnxDate
        '
        Me.colTnxDate.DataPropertyName = "colTnxDate"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.colTnxDate.DefaultCellStyle = DataGridViewCellStyle8
        Me.colTnxDate.HeaderText = "Tnx Date"
        Me.colTnxDate.Name = "colTnxDate"
        Me.colTnxDate.ReadOnly = True
        Me.colTnxDate.Width = 77
        '
        'colDescription
        '
        Me.colDescription.DataPropertyName = "colDescription"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.colDescription.DefaultCellStyle = DataGridViewCellStyle9
        Me.colDescription.HeaderText = "Description"
        Me.colDescription.Name = "colDescription"
        Me.colDescription.ReadOnly = True
        Me.colDescription.Width = 150
        '
        'colLineNo
        '
        Me.colLineNo.DataPropertyName = "colLineNo"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.colLineNo.DefaultCellStyle = DataGridViewCellStyle10
        Me.colLineNo.HeaderText = "Line(s)"
        Me.colLineNo.Name = "colLineNo"
        Me.colLineNo.ReadOnly = True
        Me.colLineNo.Width = 45
        '
        'colAcctClass
        '
        Me.colAcctClass.DataPropertyName = "colAcctClass"
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle11.Padding = New System.Windows.Forms.Padding(4, 0, 0, 0)
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colAcctClass.DefaultCellStyle = DataGridViewCellStyle11
        Me.colAcctClass.HeaderText = "Account Class"
        Me.colAcctClass.Name = "colAcctClass"
        Me.colAcctClass.ReadOnly = True
        Me.colAcctClass.Width = 300
        '
        'colStatus
        '
        Me.colStatus.DataPropertyName = "colStatus"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.colStatus.DefaultCellStyle = DataGridViewCellStyle12
        Me.colStatus.HeaderText = "Status (PO/CL)"
        Me.colStatus.Name = "colStatus"
        Me.colStatus.ReadOnly = True
        '
        'colAmount
        '
        Me.colAmount.DataPropertyName = "colAmount"
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle13.Format = "N2"
        DataGridViewCellStyle13.NullValue = "0"
        Me.colAmount.DefaultCellStyle = DataGridViewCellStyle13
        Me.colAmount.HeaderText = "$ Amount"
        Me.colAmount.Name = "colAmount"
        Me.colAmount.ReadOnly = True
        Me.colAmount.Width = 67
        '
        'colLiq
        '
        Me.colLiq.DataPropertyName = "colLiq"
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle14.Format = "N2"
        DataGridViewCellStyle14.NullValue = Nothing
        Me.colLiq.DefaultCellStyle = DataGridViewCellStyle14
        Me.colLiq.HeaderText = "$ Liq"
        Me.colLiq.Name = "colLiq"
        Me.colLiq.ReadOnly = True
        Me.colLiq.Width = 67
        '
        'colUAmount
        '
        Me.colUAmount.DataPropertyName = "colUAmount"
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle15.Format = "N2"
        DataGridViewCellStyle15.NullValue = Nothing
        Me.colUAmount.DefaultCellStyle = DataGridViewCellStyle15
        Me.colUAmount.HeaderText = "$ UT Amount"
        Me.colUAmount.Name = "colUAmount"
        Me.colUAmount.ReadOnly = True
        Me.colUAmount.Width = 67
        '
        'colVendorNo
        '
        Me.colVendorNo.DataPropertyName = "colVendorNo"
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.colVendorNo.DefaultCellStyle = DataGridViewCellStyle16
        Me.colVendorNo.HeaderText = "Vendor #"
        Me.colVendorNo.MaxInputLength = 6
        Me.colVendorNo.Name = "colVendorNo"
        Me.colVendorNo.ReadOnly = True
        Me.colVendorNo.Width = 54
        '
        'colVendorName
        '
        Me.colVendorName.DataPropertyName = "colVendorName"
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.colVendorName.DefaultCellStyle = DataGridViewCellStyle17
        Me.colVendorName.HeaderText = "Vendor Name"
        Me.colVendorName.Name = "colVendorName"
        Me.colVendorName.ReadOnly = True
        Me.colVendorName.Width = 135
        '
        'colPaymentDueDate
        '
        Me.colPaymentDueDate.DataPropertyName = "colPaymentDueDate"
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.colPaymentDueDate.DefaultCellStyle = DataGridViewCellStyle18
        Me.colPaymentDueDate.HeaderText = "Due Date"
        Me.colPaymentDueDate.Name = "colPaymentDueDate"
        Me.colPaymentDueDate.ReadOnly = True
        Me.colPaymentDueDate.Width = 77
        '
        'colXDueDateStatus
        '
        Me.colXDueDateStatus.DataPropertyName = "colXDueDateStatus"
        Me.colXDueDateStatus.HeaderText = "Due Date Status"
        Me.colXDueDateStatus.Name = "colXDueDateStatus"
        Me.colXDueDateStatus.ReadOnly = True
        '
        'colAuditID
        '
        Me.colAuditID.DataPropertyName = "colAuditID"
        Me.colAuditID.HeaderText = "Audit ID"
        Me.colAuditID.Name = "colAuditID"
        Me.colAuditID.ReadOnly = True
        Me.colAuditID.Width = 60
        '
        'colAuditDate
        '
        Me.colAuditDate.DataPropertyName = "colAuditDate"
        Me.colAuditDate.HeaderText = "Audit Date"
        Me.colAuditDate.Name = "colAuditDate"
        Me.colAuditDate.ReadOnly = True
        Me.colAuditDate.Width = 77
        '
        'colAuditTime
        '
        Me.colAuditTime.DataPropertyName = "colAuditTime"
        Me.colAuditTime.HeaderText = "Audit Time"
        Me.colAuditTime.Name = "colAuditTime"
        Me.colAuditTime.ReadOnly = True
        Me.colAuditTime.Width = 57
        '
        'colRecordNo
        '
        Me.colRecordNo.DataPropertyName = "colRecordNo"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.colRecordNo.DefaultCellStyle = DataGridViewCellStyle5
        Me.colRecordNo.HeaderText = "Record No"
        Me.colRecordNo.Name = "colRecordNo"
        Me.colRecordNo.ReadOnly = True
        Me.colRecordNo.Visible = False
        Me.colRecordNo.Width = 72
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOpenItem, Me.ToolStripSeparator1, Me.mnuCheckAll, Me.mnuCheckNone, Me.ToolStripSeparator3, Me.tcsmBrowser, Me.tsepBrowser, Me.mnuDefaultColumnOrder, Me.mnuDefaultColumnWidths, Me.ToolStripSeparator2, Me.mnuAutoSizeColumns, Me.mnuAutoSizeRows, Me.mnuAutoSizeColumn, Me.mnuAutoSizeSelectedRow})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(214, 248)
        '
        'mnuOpenItem
        '
        Me.mnuOpenItem.Name = "mnuOpenItem"
        Me.mnuOpenItem.Size = New System.Drawing.Size(213, 22)
        Me.mnuOpenItem.Text = "Open Item"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(210, 6)
        '
        'mnuCheckAll
        '
        Me.mnuCheckAll.Name = "mnuCheckAll"
        Me.mnuCheckAll.Size = New System.Drawing.Size(213, 22)
        Me.mnuCheckAll.Text = "Check All"
        '
        'mnuCheckNone
        '
        Me.mnuCheckNone.Name = "mnuCheckNone"
        Me.mnuCheckNone.Size = New System.Drawing.Size(213, 22)
        Me.mnuCheckNone.Text = "Check None"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(210, 6)
        '
        'tcsmBrowser
        '
        Me.tcsmBrowser.BackColor = System.Drawing.Color.Orange
        Me.tcsmBrowser.Name = "tcsmBrowser"
        Me.tcsmBrowser.Size = New System.Drawing.Size(213, 22)
        Me.tcsmBrowser.Text = "Show Results in Browser"
        Me.tcsmBrowser.Visible = False
        '
        'tsepBrowser
        '
        Me.tsepBrowser.Name = "tsepBrowser"
        Me.tsepBrowser.Size = New System.Drawing.Size(210, 6)
        Me.tsepBrowser.Visible = False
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
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(210, 6)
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
        '_APBindingSource
        '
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
        Me.ToolTip1.ToolTipTitle = "Approve Due Date Payments"
        '
        'qdlChangeStatus
        '
        Me.qdlChangeStatus.AssociateLabel = Nothing
        Me.qdlChangeStatus.AssociateLabelAutoSize = False
        Me.qdlChangeStatus.AssociateLabelHighlightOnFocus = False
        Me.qdlChangeStatus.AssociateLabelPadding = 0
        Me.qdlChangeStatus.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.QSSNONE
        Me.qdlChangeStatus.AssociateLabelText = Nothing
        Me.qdlChangeStatus.BackColor = System.Drawing.Color.White
        Me.qdlChangeStatus.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.qdlChangeStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.qdlChangeStatus.Editable = True
        Me.qdlChangeStatus.FormattingEnabled = True
        Me.qdlChangeStatus.GrowOnGotFocus = False
        Me.qdlChangeStatus.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.QSSNONE
        Me.qdlChangeStatus.HasAssociateLabel = False
        Me.qdlChangeStatus.IsMasterFile = False
        Me.qdlChangeStatus.Location = New System.Drawing.Point(348, 10)
        Me.qdlChangeStatus.Name = "qdlChangeStatus"
        Me.qdlChangeStatus.Size = New System.Drawing.Size(146, 21)
        Me.qdlChangeStatus.TabIndex = 2
        '
        'TeltanorLabel3
        '
        Me.TeltanorLabel3.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel3.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel3.BorderWidth = CType(1.3!, Single)
        Me.TeltanorLabel3.Location = New System.Drawing.Point(230, 10)
        Me.TeltanorLabel3.Name = "TeltanorLabel3"
        Me.TeltanorLabel3.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel3.Size = New System.Drawing.Size(115, 19)
        Me.TeltanorLabel3.TabIndex = 1
        Me.TeltanorLabel3.Text = "Change Status To:"
        Me.TeltanorLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TeltanorLabel3.WillDrawBorder = True
        '
        'btnChangeStatus
        '
        Me.btnChangeStatus.Location = New System.Drawing.Point(500, 8)
        Me.btnChangeStatus.Name = "btnChangeStatus"
        Me.btnChangeStatus.Size = New System.Drawing.Size(98, 23)
        Me.btnChangeStatus.TabIndex = 3
        Me.btnChangeStatus.Text = "Change Status"
        Me.btnChangeStatus.UseVisualStyleBackColor = True
        '
        'qlCurrentStatus
        '
        Me.qlCurrentStatus.AutoSize = True
        Me.qlCurrentStatus.BorderColor = System.Drawing.Color.Blue
        Me.qlCurrentStatus.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlCurrentStatus.BorderWidth = CType(1.3!, Single)
        Me.qlCurrentStatus.Location = New System.Drawing.Point(3, 13)
        Me.qlCurrentStatus.Name = "qlCurrentStatus"
        Me.qlCurrentStatus.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlCurrentStatus.Size = New System.Drawing.Size(77, 13)
        Me.qlCurrentStatus.TabIndex = 0
        Me.qlCurrentStatus.Text = "Current Status:"
        Me.qlCurrentStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.qlCurrentStatus.WillDrawBorder = True
        '
        'tmrShowInfo
        '
        Me.tmrShowInfo.Interval = 5
        '
        'ucApproveTransactionResults
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnChangeStatus)
        Me.Controls.Add(Me.qgResults)
        Me.Controls.Add(Me.qdlChangeStatus)
        Me.Controls.Add(Me.TeltanorLabel3)
        Me.Controls.Add(Me.qlCurrentStatus)
        Me.Name = "ucApproveTransactionResults"
        Me.Size = New System.Drawing.Size(629, 290)
        CType(Me.qgResults, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me._APBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents qgResults As TELTANORSystem.GUI.Controls.TELTANORGridNET
    Friend WithEvents _APBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuOpenItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDefaultColumnOrder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDefaultColumnWidths As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuAutoSizeColumns As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAutoSizeRows As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAutoSizeColumn As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAutoSizeSelectedRow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents qdlChangeStatus As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents TeltanorLabel3 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents btnChangeStatus As System.Windows.Forms.Button
    Friend WithEvents qlCurrentStatus As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents tmrShowInfo As System.Windows.Forms.Timer
    Friend WithEvents mnuCheckAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCheckNone As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tcsmBrowser As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsepBrowser As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents colChangeStatus As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colTnxType As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colTnxNo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colTnxDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDescription As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colLineNo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colAcctClass As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colStatus As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colAmount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colLiq As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colUAmount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colVendorNo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colVendorName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPaymentDueDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colXDueDateStatus As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colAuditID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colAuditDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colAuditTime As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colRecordNo As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
