<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucRevCashPaymentsResults
    Inherits System.Windows.Forms.UserControl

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
        Dim DataGridViewCellStyle32 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle33 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle35 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle37 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle36 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle34 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle40 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle39 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle38 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.qgResults = New TELTANORSystem.GUI.Controls.TELTANORGridNET()
        Me.colFY = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colItemNo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDesc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colVendor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colVendorName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBatch = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colInvoiceDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDateEntered = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDatePaid = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colWarrantNo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colHoldFlag = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAuditID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAuditDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAuditTime = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTransType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPaymentDue = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuOpenRC = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDeleteRC = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAddNewRC = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAddFromRC = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuDefaultColumnOrder = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDefaultColumnWidths = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuAutoSizeColumns = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAutoSizeRows = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAutoSizeColumn = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAutoSizeSelectedRow = New System.Windows.Forms.ToolStripMenuItem()
        Me._RCBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.qgResults, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me._RCBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'qgResults
        '
        Me.qgResults.AllowAddNew = False
        Me.qgResults.AllowUserToAddRows = False
        Me.qgResults.AllowUserToDeleteRows = False
        Me.qgResults.AllowUserToOrderColumns = True
        DataGridViewCellStyle32.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qgResults.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle32
        Me.qgResults.AutoTabInReadOnlyCell = False
        Me.qgResults.BackgroundColor = System.Drawing.SystemColors.Control
        Me.qgResults.ChangeCellOnRightClick = True
        DataGridViewCellStyle33.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle33.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle33.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle33.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle33.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle33.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle33.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.qgResults.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle33
        Me.qgResults.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colFY, Me.colItemNo, Me.colDesc, Me.colVendor, Me.colVendorName, Me.colBatch, Me.colInvoiceDate, Me.colDateEntered, Me.colDatePaid, Me.colWarrantNo, Me.colHoldFlag, Me.colAuditID, Me.colAuditDate, Me.colAuditTime, Me.colTransType, Me.colPaymentDue})
        Me.qgResults.ColumnType = TELTANORSystem.GUI.Controls.TELTANORGridNET.GridColumnType.Standard
        Me.qgResults.ContextMenuStrip = Me.ContextMenuStrip1
        DataGridViewCellStyle35.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle35.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle35.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle35.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle35.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle35.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle35.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.qgResults.DefaultCellStyle = DataGridViewCellStyle35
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
        Me.qgResults.Size = New System.Drawing.Size(629, 290)
        Me.qgResults.SmartCombo = False
        Me.qgResults.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.qgResults, "Double-Click a cell in the grid or press Control-Enter to view the details of the" & _
        " current row")
        Me.qgResults.WordWrap = True
        '
        'colFY
        '
        Me.colFY.DataPropertyName = "colFY"
        Me.colFY.HeaderText = "FY"
        Me.colFY.Name = "colFY"
        Me.colFY.ReadOnly = True
        Me.colFY.Width = 40
        '
        'colItemNo
        '
        Me.colItemNo.DataPropertyName = "colItemNo"
        Me.colItemNo.HeaderText = "RC#"
        Me.colItemNo.MaxInputLength = 6
        Me.colItemNo.Name = "colItemNo"
        Me.colItemNo.ReadOnly = True
        Me.colItemNo.Width = 55
        '
        'colDesc
        '
        Me.colDesc.DataPropertyName = "colDesc"
        Me.colDesc.HeaderText = "Description"
        Me.colDesc.Name = "colDesc"
        Me.colDesc.ReadOnly = True
        Me.colDesc.Width = 85
        '
        'colVendor
        '
        Me.colVendor.DataPropertyName = "colVendor"
        Me.colVendor.HeaderText = "Vendor#"
        Me.colVendor.MaxInputLength = 6
        Me.colVendor.Name = "colVendor"
        Me.colVendor.ReadOnly = True
        Me.colVendor.Width = 70
        '
        'colVendorName
        '
        Me.colVendorName.DataPropertyName = "colVendorName"
        Me.colVendorName.HeaderText = "Vendor Name"
        Me.colVendorName.Name = "colVendorName"
        Me.colVendorName.ReadOnly = True
        Me.colVendorName.Width = 97
        '
        'colBatch
        '
        Me.colBatch.DataPropertyName = "colBatch"
        Me.colBatch.HeaderText = "Batch#"
        Me.colBatch.Name = "colBatch"
        Me.colBatch.ReadOnly = True
        Me.colBatch.Width = 51
        '
        'colInvoiceDate
        '
        Me.colInvoiceDate.DataPropertyName = "colInvoiceDate"
        DataGridViewCellStyle37.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colInvoiceDate.DefaultCellStyle = DataGridViewCellStyle37
        Me.colInvoiceDate.HeaderText = "Invoice Date"
        Me.colInvoiceDate.Name = "colInvoiceDate"
        Me.colInvoiceDate.ReadOnly = True
        Me.colInvoiceDate.Width = 75
        '
        'colDateEntered
        '
        Me.colDateEntered.DataPropertyName = "colDateEntered"
        DataGridViewCellStyle36.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colDateEntered.DefaultCellStyle = DataGridViewCellStyle36
        Me.colDateEntered.HeaderText = "Date Entered"
        Me.colDateEntered.Name = "colDateEntered"
        Me.colDateEntered.ReadOnly = True
        Me.colDateEntered.Width = 77
        '
        'colDatePaid
        '
        Me.colDatePaid.DataPropertyName = "colDatePaid"
        DataGridViewCellStyle34.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colDatePaid.DefaultCellStyle = DataGridViewCellStyle34
        Me.colDatePaid.HeaderText = "Date Paid"
        Me.colDatePaid.Name = "colDatePaid"
        Me.colDatePaid.ReadOnly = True
        Me.colDatePaid.Width = 66
        '
        'colWarrantNo
        '
        Me.colWarrantNo.DataPropertyName = "colWarrantNo"
        Me.colWarrantNo.HeaderText = "Warrant#"
        Me.colWarrantNo.Name = "colWarrantNo"
        Me.colWarrantNo.ReadOnly = True
        Me.colWarrantNo.Width = 65
        '
        'colHoldFlag
        '
        Me.colHoldFlag.DataPropertyName = "colHoldFlag"
        DataGridViewCellStyle40.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colHoldFlag.DefaultCellStyle = DataGridViewCellStyle40
        Me.colHoldFlag.HeaderText = "Hold Flag"
        Me.colHoldFlag.Name = "colHoldFlag"
        Me.colHoldFlag.ReadOnly = True
        Me.colHoldFlag.Width = 58
        '
        'colAuditID
        '
        Me.colAuditID.DataPropertyName = "colAuditID"
        Me.colAuditID.HeaderText = "Audit ID"
        Me.colAuditID.Name = "colAuditID"
        Me.colAuditID.ReadOnly = True
        Me.colAuditID.Width = 52
        '
        'colAuditDate
        '
        Me.colAuditDate.DataPropertyName = "colAuditDate"
        DataGridViewCellStyle39.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colAuditDate.DefaultCellStyle = DataGridViewCellStyle39
        Me.colAuditDate.HeaderText = "Audit Date"
        Me.colAuditDate.Name = "colAuditDate"
        Me.colAuditDate.ReadOnly = True
        Me.colAuditDate.Width = 64
        '
        'colAuditTime
        '
        Me.colAuditTime.DataPropertyName = "colAuditTime"
        Me.colAuditTime.HeaderText = "Audit Time"
        Me.colAuditTime.Name = "colAuditTime"
        Me.colAuditTime.ReadOnly = True
        Me.colAuditTime.Width = 68
        '
        'colTransType
        '
        Me.colTransType.DataPropertyName = "colTransType"
        Me.colTransType.HeaderText = "Trans Type"
        Me.colTransType.Name = "colTransType"
        Me.colTransType.ReadOnly = True
        Me.colTransType.Width = 58
        '
        'colPaymentDue
        '
        Me.colPaymentDue.DataPropertyName = "colPaymentDue"
        DataGridViewCellStyle38.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colPaymentDue.DefaultCellStyle = DataGridViewCellStyle38
        Me.colPaymentDue.HeaderText = "Payment Due"
        Me.colPaymentDue.Name = "colPaymentDue"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOpenRC, Me.mnuDeleteRC, Me.mnuAddNewRC, Me.mnuAddFromRC, Me.ToolStripSeparator1, Me.mnuDefaultColumnOrder, Me.mnuDefaultColumnWidths, Me.ToolStripSeparator2, Me.mnuAutoSizeColumns, Me.mnuAutoSizeRows, Me.mnuAutoSizeColumn, Me.mnuAutoSizeSelectedRow})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(254, 256)
        '
        'mnuOpenRC
        '
        Me.mnuOpenRC.Name = "mnuOpenRC"
        Me.mnuOpenRC.Size = New System.Drawing.Size(253, 24)
        Me.mnuOpenRC.Text = "Open RC"
        '
        'mnuDeleteRC
        '
        Me.mnuDeleteRC.Name = "mnuDeleteRC"
        Me.mnuDeleteRC.ShortcutKeyDisplayString = "Ctrl-F8"
        Me.mnuDeleteRC.Size = New System.Drawing.Size(253, 24)
        Me.mnuDeleteRC.Text = "Delete RC"
        '
        'mnuAddNewRC
        '
        Me.mnuAddNewRC.Name = "mnuAddNewRC"
        Me.mnuAddNewRC.ShortcutKeyDisplayString = "Ctrl-F6"
        Me.mnuAddNewRC.Size = New System.Drawing.Size(253, 24)
        Me.mnuAddNewRC.Text = "Add New RC"
        '
        'mnuAddFromRC
        '
        Me.mnuAddFromRC.Name = "mnuAddFromRC"
        Me.mnuAddFromRC.ShortcutKeyDisplayString = "Ctrl-Shift-F6"
        Me.mnuAddFromRC.Size = New System.Drawing.Size(253, 24)
        Me.mnuAddFromRC.Text = "Add From"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(250, 6)
        '
        'mnuDefaultColumnOrder
        '
        Me.mnuDefaultColumnOrder.Name = "mnuDefaultColumnOrder"
        Me.mnuDefaultColumnOrder.Size = New System.Drawing.Size(253, 24)
        Me.mnuDefaultColumnOrder.Text = "Default Column Order"
        '
        'mnuDefaultColumnWidths
        '
        Me.mnuDefaultColumnWidths.Name = "mnuDefaultColumnWidths"
        Me.mnuDefaultColumnWidths.Size = New System.Drawing.Size(253, 24)
        Me.mnuDefaultColumnWidths.Text = "Default Column Widths"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(250, 6)
        '
        'mnuAutoSizeColumns
        '
        Me.mnuAutoSizeColumns.Name = "mnuAutoSizeColumns"
        Me.mnuAutoSizeColumns.Size = New System.Drawing.Size(253, 24)
        Me.mnuAutoSizeColumns.Text = "AutoSize Columns"
        '
        'mnuAutoSizeRows
        '
        Me.mnuAutoSizeRows.Name = "mnuAutoSizeRows"
        Me.mnuAutoSizeRows.Size = New System.Drawing.Size(253, 24)
        Me.mnuAutoSizeRows.Text = "AutoSize Rows"
        '
        'mnuAutoSizeColumn
        '
        Me.mnuAutoSizeColumn.Name = "mnuAutoSizeColumn"
        Me.mnuAutoSizeColumn.Size = New System.Drawing.Size(253, 24)
        Me.mnuAutoSizeColumn.Text = "AutoSize Selected Column"
        '
        'mnuAutoSizeSelectedRow
        '
        Me.mnuAutoSizeSelectedRow.Name = "mnuAutoSizeSelectedRow"
        Me.mnuAutoSizeSelectedRow.Size = New System.Drawing.Size(253, 24)
        Me.mnuAutoSizeSelectedRow.Text = "AutoSize Selected Row"
        '
        '_RCBindingSource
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
        Me.ToolTip1.ToolTipTitle = "AP Payments"
        '
        'ucRevCashPaymentsResults
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.qgResults)
        Me.Name = "ucRevCashPaymentsResults"
        Me.Size = New System.Drawing.Size(629, 290)
        CType(Me.qgResults, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me._RCBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents qgResults As TELTANORSystem.GUI.Controls.TELTANORGridNET
    Friend WithEvents _RCBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuDeleteRC As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDefaultColumnOrder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOpenRC As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAddNewRC As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDefaultColumnWidths As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAddFromRC As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuAutoSizeColumns As Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAutoSizeRows As Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAutoSizeColumn As Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAutoSizeSelectedRow As Windows.Forms.ToolStripMenuItem
    Friend WithEvents colFY As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colItemNo As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDesc As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colVendor As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colVendorName As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colBatch As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colInvoiceDate As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDateEntered As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDatePaid As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colWarrantNo As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colHoldFlag As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colAuditID As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colAuditDate As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colAuditTime As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colTransType As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPaymentDue As Windows.Forms.DataGridViewTextBoxColumn
End Class
