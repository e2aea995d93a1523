<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucCreditMemosResults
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
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.qgResults = New TELTANORSystem.GUI.Controls.TELTANORGridNET()
        Me.colFY = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPVNumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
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
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuOpenCM = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDeleteCM = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAddNewCM = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAddFromCM = New System.Windows.Forms.ToolStripMenuItem()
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
        CType(Me.qgResults, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me._PVBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.qgResults.AutoTabInReadOnlyCell = True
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
        Me.qgResults.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colFY, Me.colPVNumber, Me.colDesc, Me.colVendor, Me.colVendorName, Me.colBatch, Me.colDate, Me.colDateEntered, Me.colDatePaid, Me.colWRNumber, Me.colAuditID, Me.colAuditDate, Me.colHoldFlag, Me.colPaymentDue})
        Me.qgResults.ColumnType = TELTANORSystem.GUI.Controls.TELTANORGridNET.GridColumnType.Name
        Me.qgResults.ContextMenuStrip = Me.ContextMenuStrip1
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.qgResults.DefaultCellStyle = DataGridViewCellStyle5
        Me.qgResults.Dock = System.Windows.Forms.DockStyle.Fill
        Me.qgResults.Editable = False
        Me.qgResults.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.qgResults.FileSaveLocation = ""
        Me.qgResults.GlobalGLDSYSDistrict = Nothing
        Me.qgResults.GridBold = False
        Me.qgResults.GridFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.qgResults.GrowingCombo = False
        Me.qgResults.HeaderBold = False
        Me.qgResults.HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.qgResults.ImportAppendData = True
        Me.qgResults.ImportBypassRowsWithDuplicateData = False
        Me.qgResults.ImportColumns = 0
        Me.qgResults.ImportFileLocation = Nothing
        Me.qgResults.ImportMaximumRows = 10000
        Me.qgResults.ImportProcessEveryAcctLine = False
        Me.qgResults.ImportRemoveHeader = True
        Me.qgResults.InterceptTabs = True
        Me.qgResults.JustCalculateNoOfPages = False
        Me.qgResults.Location = New System.Drawing.Point(0, 0)
        Me.qgResults.MultiSelect = False
        Me.qgResults.Name = "qgResults"
        Me.qgResults.Persistence = False
        Me.qgResults.PresetNewAccountClassColumnWithWildCards = False
        Me.qgResults.ProcessBackTabKeyPressed = False
        Me.qgResults.RowHeadersWidth = 60
        Me.qgResults.RowHeight = 22
        Me.qgResults.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.qgResults.Size = New System.Drawing.Size(629, 290)
        Me.qgResults.SmartCombo = False
        Me.qgResults.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.qgResults, "Double-Click a cell in the grid or press Control-Enter to view the details of th" & _
        "e current row")
        Me.qgResults.WordWrap = True
        '
        'colFY
        '
        Me.colFY.DataPropertyName = "colFY"
        Me.colFY.HeaderText = "FY"
        Me.colFY.Name = "colFY"
        Me.colFY.ReadOnly = True
        '
        'colPVNumber
        '
        Me.colPVNumber.DataPropertyName = "colPVNumber"
        Me.colPVNumber.HeaderText = "CM #"
        Me.colPVNumber.Name = "colPVNumber"
        Me.colPVNumber.Width = 55
        '
        'colDesc
        '
        Me.colDesc.DataPropertyName = "colDesc"
        Me.colDesc.HeaderText = "Description"
        Me.colDesc.MaxInputLength = 30
        Me.colDesc.Name = "colDesc"
        Me.colDesc.Width = 150
        '
        'colVendor
        '
        Me.colVendor.DataPropertyName = "colVendor"
        Me.colVendor.HeaderText = "Vendor #"
        Me.colVendor.Name = "colVendor"
        Me.colVendor.Width = 72
        '
        'colVendorName
        '
        Me.colVendorName.DataPropertyName = "colVendorName"
        Me.colVendorName.HeaderText = "Vendor Name"
        Me.colVendorName.Name = "colVendorName"
        Me.colVendorName.Width = 150
        '
        'colBatch
        '
        Me.colBatch.DataPropertyName = "colBatch"
        Me.colBatch.HeaderText = "Batch #"
        Me.colBatch.Name = "colBatch"
        Me.colBatch.Width = 52
        '
        'colDate
        '
        Me.colDate.DataPropertyName = "colDate"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colDate.DefaultCellStyle = DataGridViewCellStyle6
        Me.colDate.HeaderText = "Invoice Date"
        Me.colDate.Name = "colDate"
        Me.colDate.Width = 78
        '
        'colDateEntered
        '
        Me.colDateEntered.DataPropertyName = "colDateEntered"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colDateEntered.DefaultCellStyle = DataGridViewCellStyle3
        Me.colDateEntered.HeaderText = "Date Entered"
        Me.colDateEntered.Name = "colDateEntered"
        Me.colDateEntered.Width = 78
        '
        'colDatePaid
        '
        Me.colDatePaid.DataPropertyName = "colDatePaid"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colDatePaid.DefaultCellStyle = DataGridViewCellStyle4
        Me.colDatePaid.HeaderText = "Date Paid"
        Me.colDatePaid.Name = "colDatePaid"
        Me.colDatePaid.Width = 78
        '
        'colWRNumber
        '
        Me.colWRNumber.DataPropertyName = "colWRNumber"
        Me.colWRNumber.HeaderText = "Warrant #"
        Me.colWRNumber.Name = "colWRNumber"
        Me.colWRNumber.Width = 72
        '
        'colAuditID
        '
        Me.colAuditID.DataPropertyName = "colAuditID"
        Me.colAuditID.HeaderText = "Audit ID"
        Me.colAuditID.Name = "colAuditID"
        Me.colAuditID.Width = 52
        '
        'colAuditDate
        '
        Me.colAuditDate.DataPropertyName = "colAuditDate"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colAuditDate.DefaultCellStyle = DataGridViewCellStyle7
        Me.colAuditDate.HeaderText = "Audit Date"
        Me.colAuditDate.Name = "colAuditDate"
        Me.colAuditDate.Width = 78
        '
        'colHoldFlag
        '
        Me.colHoldFlag.DataPropertyName = "colHoldFlag"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colHoldFlag.DefaultCellStyle = DataGridViewCellStyle8
        Me.colHoldFlag.HeaderText = "Hold Flag"
        Me.colHoldFlag.Name = "colHoldFlag"
        Me.colHoldFlag.ReadOnly = True
        Me.colHoldFlag.Width = 61
        '
        'colPaymentDue
        '
        Me.colPaymentDue.DataPropertyName = "colPaymentDue"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colPaymentDue.DefaultCellStyle = DataGridViewCellStyle9
        Me.colPaymentDue.HeaderText = "Payment Due"
        Me.colPaymentDue.Name = "colPaymentDue"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOpenCM, Me.mnuDeleteCM, Me.mnuAddNewCM, Me.mnuAddFromCM, Me.ToolStripSeparator1, Me.mnuDefaultColumnOrder, Me.mnuDefaultColumnWidths, Me.ToolStripSeparator2, Me.mnuAutoSizeColumns, Me.mnuAutoSizeRows, Me.mnuAutoSizeColumn, Me.mnuAutoSizeSelectedRow})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(214, 236)
        '
        'mnuOpenCM
        '
        Me.mnuOpenCM.Name = "mnuOpenCM"
        Me.mnuOpenCM.Size = New System.Drawing.Size(213, 22)
        Me.mnuOpenCM.Text = "Open CM"
        '
        'mnuDeleteCM
        '
        Me.mnuDeleteCM.Name = "mnuDeleteCM"
        Me.mnuDeleteCM.ShortcutKeyDisplayString = "Ctrl-F8"
        Me.mnuDeleteCM.Size = New System.Drawing.Size(213, 22)
        Me.mnuDeleteCM.Text = "Delete CM"
        '
        'mnuAddNewCM
        '
        Me.mnuAddNewCM.Name = "mnuAddNewCM"
        Me.mnuAddNewCM.ShortcutKeyDisplayString = "Ctrl-F6"
        Me.mnuAddNewCM.Size = New System.Drawing.Size(213, 22)
        Me.mnuAddNewCM.Text = "Add New CM"
        '
        'mnuAddFromCM
        '
        Me.mnuAddFromCM.Name = "mnuAddFromCM"
        Me.mnuAddFromCM.ShortcutKeyDisplayString = "Ctrl-Shift-F6"
        Me.mnuAddFromCM.Size = New System.Drawing.Size(213, 22)
        Me.mnuAddFromCM.Text = "Add From"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(210, 6)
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
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 10000
        Me.ToolTip1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ToolTip1.InitialDelay = 500
        Me.ToolTip1.IsBalloon = True
        Me.ToolTip1.ReshowDelay = 100
        Me.ToolTip1.ShowAlways = True
        Me.ToolTip1.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.ToolTip1.ToolTipTitle = "AP Payments"
        '
        'ucCreditMemosResults
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.qgResults)
        Me.Name = "ucCreditMemosResults"
        Me.Size = New System.Drawing.Size(629, 290)
        CType(Me.qgResults, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me._PVBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents qgResults As TELTANORSystem.GUI.Controls.TELTANORGridNET

    Friend WithEvents _PVBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuOpenCM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDeleteCM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAddNewCM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDefaultColumnOrder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDefaultColumnWidths As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAddFromCM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuAutoSizeColumns As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAutoSizeRows As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAutoSizeColumn As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAutoSizeSelectedRow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents colFY As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPVNumber As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDesc As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colVendor As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colVendorName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colBatch As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDateEntered As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDatePaid As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colWRNumber As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colAuditID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colAuditDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colHoldFlag As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPaymentDue As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
