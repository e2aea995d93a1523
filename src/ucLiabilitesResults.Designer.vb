<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucLiabilitesResults
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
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
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.qgResults = New TELTANORSystem.GUI.Controls.TELTANORGridNET()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuOpenLB = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDeleteLB = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAddNewLB = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAddFromLB = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuDefaultColumnOrder = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDefaultColumnWidths = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuAutoSizeColumns = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAutoSizeRows = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAutoSizeColumn = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAutoSizeSelectedRow = New System.Windows.Forms.ToolStripMenuItem()
        Me._PVBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.colFY = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTNXNumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDesc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colVendor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colVendorName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBatch = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDateEntered = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDatePaid = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colWRNumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAuditID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAuditDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colHoldFlag = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPaymentDue = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.qgResults, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me._PVBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout
        '
        'qgResults
        '
        Me.qgResults.AllowAddNew = false
        Me.qgResults.AllowUserToAddRows = false
        Me.qgResults.AllowUserToDeleteRows = false
        Me.qgResults.AllowUserToOrderColumns = true
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(250,Byte),Integer), CType(CType(205,Byte),Integer))
        Me.qgResults.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.qgResults.AutoTabInReadOnlyCell = true
        Me.qgResults.BackgroundColor = System.Drawing.SystemColors.Control
        Me.qgResults.ChangeCellOnRightClick = true
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.qgResults.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.qgResults.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colFY, Me.colTNXNumber, Me.colDesc, Me.colVendor, Me.colVendorName, Me.colBatch, Me.colDate, Me.colDateEntered, Me.colDatePaid, Me.colWRNumber, Me.colAuditID, Me.colAuditDate, Me.colHoldFlag, Me.colPaymentDue})
        Me.qgResults.ColumnType = TELTANORSystem.GUI.Controls.TELTANORGridNET.GridColumnType.TextBox
        Me.qgResults.ContextMenuStrip = Me.ContextMenuStrip1
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.qgResults.DefaultCellStyle = DataGridViewCellStyle3
        Me.qgResults.Dock = System.Windows.Forms.DockStyle.Fill
        Me.qgResults.Editable = false
        Me.qgResults.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.qgResults.FileSaveLocation = ""
        Me.qgResults.GlobalGLDSYSDistrict = Nothing
        Me.qgResults.GridBold = false
        Me.qgResults.GridFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.qgResults.GrowingCombo = false
        Me.qgResults.HeaderBold = false
        Me.qgResults.HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.qgResults.ImportAppendData = true
        Me.qgResults.ImportBypassRowsWithDuplicateData = false
        Me.qgResults.ImportColumns = 0
        Me.qgResults.ImportFileLocation = Nothing
        Me.qgResults.ImportMaximumRows = 10000
        Me.qgResults.ImportProcessEveryAcctLine = false
        Me.qgResults.ImportRemoveHeader = true
        Me.qgResults.InterceptTabs = true
        Me.qgResults.JustCalculateNoOfPages = false
        Me.qgResults.Location = New System.Drawing.Point(0, 0)
        Me.qgResults.MultiSelect = false
        Me.qgResults.Name = "qgResults"
        Me.qgResults.Persistence = false
        Me.qgResults.PresetNewAccountClassColumnWithWildCards = false
        Me.qgResults.ProcessBackTabKeyPressed = false
        Me.qgResults.RowHeadersWidth = 60
        Me.qgResults.RowHeight = 22
        Me.qgResults.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.qgResults.Size = New System.Drawing.Size(629, 290)
        Me.qgResults.SmartCombo = false
        Me.qgResults.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.qgResults, "Double-Click a cell in the grid or press Control-Enter to view the details of th"& _ 
        "e current row")
        Me.qgResults.WordWrap = true
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOpenLB, Me.mnuDeleteLB, Me.mnuAddNewLB, Me.mnuAddFromLB, Me.ToolStripSeparator1, Me.mnuDefaultColumnOrder, Me.mnuDefaultColumnWidths, Me.ToolStripSeparator2, Me.mnuAutoSizeColumns, Me.mnuAutoSizeRows, Me.mnuAutoSizeColumn, Me.mnuAutoSizeSelectedRow})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(216, 236)
        '
        'mnuOpenLB
        '
        Me.mnuOpenLB.Name = "mnuOpenLB"
        Me.mnuOpenLB.Size = New System.Drawing.Size(215, 22)
        Me.mnuOpenLB.Text = "Open LB"
        '
        'mnuDeleteLB
        '
        Me.mnuDeleteLB.Name = "mnuDeleteLB"
        Me.mnuDeleteLB.ShortcutKeyDisplayString = "Ctrl-F8"
        Me.mnuDeleteLB.Size = New System.Drawing.Size(215, 22)
        Me.mnuDeleteLB.Text = "Delete LB"
        '
        'mnuAddNewLB
        '
        Me.mnuAddNewLB.Name = "mnuAddNewLB"
        Me.mnuAddNewLB.ShortcutKeyDisplayString = "Ctrl-F6"
        Me.mnuAddNewLB.Size = New System.Drawing.Size(215, 22)
        Me.mnuAddNewLB.Text = "Add New LB"
        '
        'mnuAddFromLB
        '
        Me.mnuAddFromLB.Name = "mnuAddFromLB"
        Me.mnuAddFromLB.ShortcutKeyDisplayString = "Ctrl-Shift-F6"
        Me.mnuAddFromLB.Size = New System.Drawing.Size(215, 22)
        Me.mnuAddFromLB.Text = "Add From LB"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(212, 6)
        '
        'mnuDefaultColumnOrder
        '
        Me.mnuDefaultColumnOrder.Name = "mnuDefaultColumnOrder"
        Me.mnuDefaultColumnOrder.Size = New System.Drawing.Size(215, 22)
        Me.mnuDefaultColumnOrder.Text = "Default Column Order"
        '
        'mnuDefaultColumnWidths
        '
        Me.mnuDefaultColumnWidths.Name = "mnuDefaultColumnWidths"
        Me.mnuDefaultColumnWidths.Size = New System.Drawing.Size(215, 22)
        Me.mnuDefaultColumnWidths.Text = "Default Column Widths"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(212, 6)
        '
        'mnuAutoSizeColumns
        '
        Me.mnuAutoSizeColumns.Name = "mnuAutoSizeColumns"
        Me.mnuAutoSizeColumns.Size = New System.Drawing.Size(215, 22)
        Me.mnuAutoSizeColumns.Text = "AutoSize Columns"
        '
        'mnuAutoSizeRows
        '
        Me.mnuAutoSizeRows.Name = "mnuAutoSizeRows"
        Me.mnuAutoSizeRows.Size = New System.Drawing.Size(215, 22)
        Me.mnuAutoSizeRows.Text = "AutoSize Rows"
        '
        'mnuAutoSizeColumn
        '
        Me.mnuAutoSizeColumn.Name = "mnuAutoSizeColumn"
        Me.mnuAutoSizeColumn.Size = New System.Drawing.Size(215, 22)
        Me.mnuAutoSizeColumn.Text = "AutoSize Selected Column"
        '
        'mnuAutoSizeSelectedRow
        '
        Me.mnuAutoSizeSelectedRow.Name = "mnuAutoSizeSelectedRow"
        Me.mnuAutoSizeSelectedRow.Size = New System.Drawing.Size(215, 22)
        Me.mnuAutoSizeSelectedRow.Text = "AutoSize Selected Row"
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 10000
        Me.ToolTip1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192,Byte),Integer), CType(CType(255,Byte),Integer), CType(CType(192,Byte),Integer))
        Me.ToolTip1.InitialDelay = 500
        Me.ToolTip1.IsBalloon = true
        Me.ToolTip1.ReshowDelay = 100
        Me.ToolTip1.ShowAlways = true
        Me.ToolTip1.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.ToolTip1.ToolTipTitle = "AP Payments"
        '
        'colFY
        '
        Me.colFY.DataPropertyName = "colFY"
        Me.colFY.HeaderText = "FY"
        Me.colFY.Name = "colFY"
        Me.colFY.ReadOnly = true
        Me.colFY.Width = 40
        '
        'colTNXNumber
        '
        Me.colTNXNumber.DataPropertyName = "colTNXNumber"
        Me.colTNXNumber.HeaderText = "LB #"
        Me.colTNXNumber.Name = "colTNXNumber"
        Me.colTNXNumber.Width = 55
        '
        'colDesc
        '
        Me.colDesc.DataPropertyName = "colDesc"
        Me.colDesc.HeaderText = "Description"
        Me.colDesc.MaxInputLength = 30
        Me.colDesc.Name = "colDesc"
        Me.colDesc.Width = 85
        '
        'colVendor
        '
        Me.colVendor.DataPropertyName = "colVendor"
        Me.colVendor.HeaderText = "Vendor #"
        Me.colVendor.Name = "colVendor"
        Me.colVendor.Width = 76
        '
        'colVendorName
        '
        Me.colVendorName.DataPropertyName = "colVendorName"
        Me.colVendorName.HeaderText = "Vendor Name"
        Me.colVendorName.Name = "colVendorName"
        Me.colVendorName.Width = 97
        '
        'colBatch
        '
        Me.colBatch.DataPropertyName = "colBatch"
        Me.colBatch.HeaderText = "Batch #"
        Me.colBatch.Name = "colBatch"
        Me.colBatch.Width = 70
        '
        'colDate
        '
        Me.colDate.DataPropertyName = "colDate"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colDate.DefaultCellStyle = DataGridViewCellStyle4
        Me.colDate.HeaderText = "Invoice Date"
        Me.colDate.Name = "colDate"
        Me.colDate.Width = 93
        '
        'colDateEntered
        '
        Me.colDateEntered.DataPropertyName = "colDateEntered"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colDateEntered.DefaultCellStyle = DataGridViewCellStyle5
        Me.colDateEntered.HeaderText = "Date Entered"
        Me.colDateEntered.Name = "colDateEntered"
        Me.colDateEntered.Width = 95
        '
        'colDatePaid
        '
        Me.colDatePaid.DataPropertyName = "colDatePaid"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colDatePaid.DefaultCellStyle = DataGridViewCellStyle6
        Me.colDatePaid.HeaderText = "Date Paid"
        Me.colDatePaid.Name = "colDatePaid"
        Me.colDatePaid.Width = 79
        '
        'colWRNumber
        '
        Me.colWRNumber.DataPropertyName = "colWRNumber"
        Me.colWRNumber.HeaderText = "Warrant #"
        Me.colWRNumber.Name = "colWRNumber"
        Me.colWRNumber.Width = 80
        '
        'colAuditID
        '
        Me.colAuditID.DataPropertyName = "colAuditID"
        Me.colAuditID.HeaderText = "Audit ID"
        Me.colAuditID.Name = "colAuditID"
        Me.colAuditID.Width = 70
        '
        'colAuditDate
        '
        Me.colAuditDate.DataPropertyName = "colAuditDate"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colAuditDate.DefaultCellStyle = DataGridViewCellStyle7
        Me.colAuditDate.HeaderText = "Audit Date"
        Me.colAuditDate.Name = "colAuditDate"
        Me.colAuditDate.Width = 82
        '
        'colHoldFlag
        '
        Me.colHoldFlag.DataPropertyName = "colHoldFlag"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colHoldFlag.DefaultCellStyle = DataGridViewCellStyle8
        Me.colHoldFlag.HeaderText = "Hold Flag"
        Me.colHoldFlag.Name = "colHoldFlag"
        Me.colHoldFlag.ReadOnly = true
        Me.colHoldFlag.Width = 77
        '
        'colPaymentDue
        '
        Me.colPaymentDue.DataPropertyName = "colPaymentDue"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colPaymentDue.DefaultCellStyle = DataGridViewCellStyle9
        Me.colPaymentDue.HeaderText = "Payment Due"
        Me.colPaymentDue.Name = "colPaymentDue"
        Me.colPaymentDue.Width = 107
        '
        'ucLiabilitesResults
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.qgResults)
        Me.Name = "ucLiabilitesResults"
        Me.Size = New System.Drawing.Size(629, 290)
        CType(Me.qgResults, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(false)
        CType(Me._PVBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents qgResults As TELTANORSystem.GUI.Controls.TELTANORGridNET
    Friend WithEvents _PVBindingSource As BindingSource
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents mnuOpenLB As ToolStripMenuItem
    Friend WithEvents mnuDeleteLB As ToolStripMenuItem
    Friend WithEvents mnuAddNewLB As ToolStripMenuItem
    Friend WithEvents mnuDefaultColumnOrder As ToolStripMenuItem
    Friend WithEvents mnuDefaultColumnWidths As ToolStripMenuItem
    Friend WithEvents mnuAddFromLB As ToolStripMenuItem
    Friend WithEvents mnuAutoSizeSelectedRow As ToolStripMenuItem
    Friend WithEvents mnuAutoSizeColumn As ToolStripMenuItem
    Friend WithEvents mnuAutoSizeRows As ToolStripMenuItem
    Friend WithEvents mnuAutoSizeColumns As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents colFY As DataGridViewTextBoxColumn
    Friend WithEvents colTNXNumber As DataGridViewTextBoxColumn
    Friend WithEvents colDesc As DataGridViewTextBoxColumn
    Friend WithEvents colVendor As DataGridViewTextBoxColumn
    Friend WithEvents colVendorName As DataGridViewTextBoxColumn
    Friend WithEvents colBatch As DataGridViewTextBoxColumn
    Friend WithEvents colDate As DataGridViewTextBoxColumn
    Friend WithEvents colDateEntered As DataGridViewTextBoxColumn
    Friend WithEvents colDatePaid As DataGridViewTextBoxColumn
    Friend WithEvents colWRNumber As DataGridViewTextBoxColumn
    Friend WithEvents colAuditID As DataGridViewTextBoxColumn
    Friend WithEvents colAuditDate As DataGridViewTextBoxColumn
    Friend WithEvents colHoldFlag As DataGridViewTextBoxColumn
    Friend WithEvents colPaymentDue As DataGridViewTextBoxColumn
End Class
