<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucSearchPayablesResults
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
    Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Me.qgResults = New TELTANORSystem.GUI.Controls.TELTANORGridNET()
    Me.colPVNumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.colDesc = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.colReferenceNumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.colVendor = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.colVendorName = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.colDateEntered = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.colDatePaid = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.colAcctClass = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.colAmount = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.colStatus = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.colPaidAmount = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.colAuditID = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.colAuditDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.colAuditTime = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
    Me.mnuOpen = New System.Windows.Forms.ToolStripMenuItem()
    Me.mnuDelete = New System.Windows.Forms.ToolStripMenuItem()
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
    DataGridViewCellStyle4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
    Me.qgResults.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle4
    Me.qgResults.AutoTabInReadOnlyCell = True
    Me.qgResults.BackgroundColor = System.Drawing.SystemColors.Control
    Me.qgResults.ChangeCellOnRightClick = True
    DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
    DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
    DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
    DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
    DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
    DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
    Me.qgResults.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
    Me.qgResults.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colPVNumber, Me.colDesc, Me.colReferenceNumber, Me.colVendor, Me.colVendorName, Me.colDateEntered, Me.colDatePaid, Me.colAcctClass, Me.colAmount, Me.colStatus, Me.colPaidAmount, Me.colAuditID, Me.colAuditDate, Me.colAuditTime})
    Me.qgResults.ColumnType = TELTANORSystem.GUI.Controls.TELTANORGridNET.GridColumnType.DEFAULT
    Me.qgResults.ContextMenuStrip = Me.ContextMenuStrip1
    DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
    DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
    DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
    DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
    DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
    DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
    Me.qgResults.DefaultCellStyle = DataGridViewCellStyle2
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
    Me.qgResults.ImportBypassRowsWithDuplicateData = False
    Me.qgResults.ImportColumns = 0
    Me.qgResults.ImportMaximumRows = 10000
    Me.qgResults.ImportProcessEveryAcctLine = False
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
    Me.ToolTip1.SetToolTip(Me.qgResults, "Double-Click a cell in the grid or press Control-Enter to inspect the payable")
    Me.qgResults.WordWrap = True
    '
    'colPVNumber
    '
    Me.colPVNumber.DataPropertyName = "colPVNumber"
    Me.colPVNumber.HeaderText = "Payable #"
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
    'colReferenceNumber
    '
    Me.colReferenceNumber.HeaderText = "PO #"
    Me.colReferenceNumber.Name = "colReferenceNumber"
    Me.colReferenceNumber.Width = 55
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
    'colDateEntered
    '
    Me.colDateEntered.DataPropertyName = "colDateEntered"
    Me.colDateEntered.HeaderText = "Date Entered"
    Me.colDateEntered.Name = "colDateEntered"
    Me.colDateEntered.Width = 78
    '
    'colDatePaid
    '
    Me.colDatePaid.DataPropertyName = "colDatePaid"
    Me.colDatePaid.HeaderText = "Date Paid"
    Me.colDatePaid.Name = "colDatePaid"
    Me.colDatePaid.Width = 78
    '
    'colAcctClass
    '
    Me.colAcctClass.DataPropertyName = "colWRNumber"
    Me.colAcctClass.HeaderText = "Acct Class"
    Me.colAcctClass.Name = "colAcctClass"
    Me.colAcctClass.Width = 230
    '
    'colAmount
    '
    DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
    Me.colAmount.DefaultCellStyle = DataGridViewCellStyle5
    Me.colAmount.HeaderText = "Amount"
    Me.colAmount.Name = "colAmount"
    Me.colAmount.ReadOnly = True
    '
    'colStatus
    '
    Me.colStatus.HeaderText = "Status"
    Me.colStatus.Name = "colStatus"
    Me.colStatus.ReadOnly = True
    '
    'colPaidAmount
    '
    DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
    Me.colPaidAmount.DefaultCellStyle = DataGridViewCellStyle3
    Me.colPaidAmount.HeaderText = "Paid Amount"
    Me.colPaidAmount.Name = "colPaidAmount"
    Me.colPaidAmount.ReadOnly = True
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
    Me.colAuditDate.HeaderText = "Audit Date"
    Me.colAuditDate.Name = "colAuditDate"
    Me.colAuditDate.Width = 78
    '
    'colAuditTime
    '
    Me.colAuditTime.HeaderText = "Audit Time"
    Me.colAuditTime.Name = "colAuditTime"
    Me.colAuditTime.ReadOnly = True
    Me.colAuditTime.Width = 68
    '
    'ContextMenuStrip1
    '
    Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOpen, Me.mnuDelete, Me.ToolStripSeparator1, Me.mnuDefaultColumnOrder, Me.mnuDefaultColumnWidths, Me.ToolStripSeparator2, Me.mnuAutoSizeColumns, Me.mnuAutoSizeRows, Me.mnuAutoSizeColumn, Me.mnuAutoSizeSelectedRow})
    Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
    Me.ContextMenuStrip1.Size = New System.Drawing.Size(214, 192)
    '
    'mnuOpen
    '
    Me.mnuOpen.Name = "mnuOpen"
    Me.mnuOpen.Size = New System.Drawing.Size(213, 22)
    Me.mnuOpen.Text = "Open CL"
    '
    'mnuDelete
    '
    Me.mnuDelete.Name = "mnuDelete"
    Me.mnuDelete.ShortcutKeyDisplayString = "Ctrl-F8"
    Me.mnuDelete.Size = New System.Drawing.Size(213, 22)
    Me.mnuDelete.Text = "Delete CL"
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
    Me.mnuAutoSizeColumn.Visible = False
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
    'ucSearchPayablesResults
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.Controls.Add(Me.qgResults)
    Me.Name = "ucSearchPayablesResults"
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
    Friend WithEvents mnuOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDefaultColumnOrder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDefaultColumnWidths As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents colPVNumber As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDesc As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colReferenceNumber As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colVendor As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colVendorName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDateEntered As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDatePaid As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colAcctClass As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colAmount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colStatus As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPaidAmount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colAuditID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colAuditDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colAuditTime As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuAutoSizeColumns As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAutoSizeRows As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAutoSizeColumn As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAutoSizeSelectedRow As System.Windows.Forms.ToolStripMenuItem

End Class
