<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucPayVoucherResults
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
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.qgResults = New TELTANORSystem.GUI.Controls.TELTANORGridNET()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAddNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAddFrom = New System.Windows.Forms.ToolStripMenuItem()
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
        Me.colPVNumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDesc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colVendor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colVendorName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBatch = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAmount = New System.Windows.Forms.DataGridViewTextBoxColumn()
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
        Me.SuspendLayout()
        '
        'qgResults
        '
        Me.qgResults.AllowAddNew = False
        Me.qgResults.AllowUserToAddRows = False
        Me.qgResults.AllowUserToOrderColumns = True
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qgResults.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle2
        Me.qgResults.AutoTabInReadOnlyCell = False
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
        Me.qgResults.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colFY, Me.colPVNumber, Me.colDesc, Me.colVendor, Me.colVendorName, Me.colBatch, Me.colAmount, Me.colDate, Me.colDateEntered, Me.colDatePaid, Me.colWRNumber, Me.colAuditID, Me.colAuditDate, Me.colHoldFlag, Me.colPaymentDue})
        Me.qgResults.ColumnType = TELTANORSystem.GUI.Controls.TELTANORGridNET.GridColumnType.DATA_COLUMN
        Me.qgResults.ContextMenuStrip = Me.ContextMenuStrip1
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.qgResults.DefaultCellStyle = DataGridViewCellStyle3
        Me.qgResults.Dock = System.Windows.Forms.DockStyle.Fill
        Me.qgResults.Editable = False
        Me.qgResults.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.qgResults.FileSaveLocation = Nothing
        Me.qgResults.GlobalGLDSYSDistrict = Nothing
        Me.qgResults.GridBold = False
        Me.qgResults.GridFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.qgResults.GrowingCombo = False
        Me.qgResults.HeaderBold = False
        Me.qgResults.HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.qgResults.ImportAllowFixedLengthFile = False
        Me.qgResults.ImportAppendData = True
        Me.qgResults.ImportBypassRowsWithDuplicateData = False
        Me.qgResults.ImportColumns = Nothing
        Me.qgResults.ImportFileLocation = Nothing
        Me.qgResults.ImportFixedLengthFileFilter = " "
        Me.qgResults.ImportFixedLengthFileFilterCol = -1
        Me.qgResults.ImportMaximumRows = CType(10000, Long)
        Me.qgResults.ImportProcessEveryAcctLine = False
        Me.qgResults.ImportRemoveHeader = True
        Me.qgResults.ImportReturnFixedLengthFileRow = False
        Me.qgResults.InterceptTabs = True
        Me.qgResults.JustCalculateNoOfPages = False
        Me.qgResults.Location = New System.Drawing.Point(0, 0)
        Me.qgResults.Margin = New System.Windows.Forms.Padding(4)
        Me.qgResults.MultiSelect = False
        Me.qgResults.Name = "qgResults"
        Me.qgResults.Persistence = False
        Me.qgResults.PresetNewAccountClassColumnWithWildCards = False
        Me.qgResults.ProcessBackTabKeyPressed = False
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.Format = "N0"
        DataGridViewCellStyle4.NullValue = Nothing
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.qgResults.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.qgResults.RowHeadersWidth = 60
        Me.qgResults.RowHeight = 22
        Me.qgResults.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.qgResults.Size = New System.Drawing.Size(839, 357)
        Me.qgResults.SmartCombo = False
        Me.qgResults.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.qgResults, "Double-Click a cell in the grid or press Control-Enter to view the details of the" &
        " current row")
        Me.qgResults.WordWrap = True
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOpen, Me.mnuDelete, Me.mnuAddNew, Me.mnuAddFrom, Me.ToolStripSeparator1, Me.mnuDefaultColumnOrder, Me.mnuDefaultColumnWidths, Me.ToolStripSeparator2, Me.mnuAutoSizeColumns, Me.mnuAutoSizeRows, Me.mnuAutoSizeColumn, Me.mnuAutoSizeSelectedRow})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(254, 256)
        '
        'mnuOpen
        '
        Me.mnuOpen.Name = "mnuOpen"
        Me.mnuOpen.Size = New System.Drawing.Size(253, 24)
        Me.mnuOpen.Text = "Open PV"
        '
        'mnuDelete
        '
        Me.mnuDelete.Name = "mnuDelete"
        Me.mnuDelete.ShortcutKeyDisplayString = "Ctrl-F8"
        Me.mnuDelete.Size = New System.Drawing.Size(253, 24)
        Me.mnuDelete.Text = "Delete PV"
        '
        'mnuAddNew
        '
        Me.mnuAddNew.Name = "mnuAddNew"
        Me.mnuAddNew.ShortcutKeyDisplayString = "Ctrl-F6"
        Me.mnuAddNew.Size = New System.Drawing.Size(253, 24)
        Me.mnuAddNew.Text = "Add New PV"
        '
        'mnuAddFrom
        '
        Me.mnuAddFrom.Name = "mnuAddFrom"
        Me.mnuAddFrom.Size = New System.Drawing.Size(253, 24)
        Me.mnuAddFrom.Text = "Add From"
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
        'colFY
        '
        Me.colFY.DataPropertyName = "colFY"
        Me.colFY.HeaderText = "FY"
        Me.colFY.Name = "colFY"
        Me.colFY.ReadOnly = True
        Me.colFY.Width = 30
        '
        'colPVNumber
        '
        Me.colPVNumber.DataPropertyName = "colPVNumber"
        Me.colPVNumber.HeaderText = "Pay Voucher#"
        Me.colPVNumber.Name = "colPVNumber"
        Me.colPVNumber.ReadOnly = True
        Me.colPVNumber.Width = 103
        '
        'colDesc
        '
        Me.colDesc.DataPropertyName = "colDesc"
        Me.colDesc.HeaderText = "Description"
        Me.colDesc.MaxInputLength = 30
        Me.colDesc.Name = "colDesc"
        Me.colDesc.ReadOnly = True
        Me.colDesc.Width = 85
        '
        'colVendor
        '
        Me.colVendor.DataPropertyName = "colVendor"
        Me.colVendor.HeaderText = "Vendor#"
        Me.colVendor.Name = "colVendor"
        Me.colVendor.ReadOnly = True
        Me.colVendor.Width = 76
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
        Me.colBatch.Width = 70
        '
        'colAmount
        '
        Me.colAmount.DataPropertyName = "colAmount"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.Format = "N2"
        DataGridViewCellStyle5.NullValue = Nothing
        Me.colAmount.DefaultCellStyle = DataGridViewCellStyle5
        Me.colAmount.HeaderText = "Amount"
        Me.colAmount.Name = "colAmount"
        Me.colAmount.ReadOnly = True
        Me.colAmount.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'colDate
        '
        Me.colDate.DataPropertyName = "colDate"
        Me.colDate.HeaderText = "Invoice Date"
        Me.colDate.Name = "colDate"
        Me.colDate.ReadOnly = True
        Me.colDate.Width = 93
        '
        'colDateEntered
        '
        Me.colDateEntered.DataPropertyName = "colDateEntered"
        Me.colDateEntered.HeaderText = "Date Entered"
        Me.colDateEntered.Name = "colDateEntered"
        Me.colDateEntered.ReadOnly = True
        Me.colDateEntered.Width = 95
        '
        'colDatePaid
        '
        Me.colDatePaid.DataPropertyName = "colDatePaid"
        Me.colDatePaid.HeaderText = "Date Paid"
        Me.colDatePaid.Name = "colDatePaid"
        Me.colDatePaid.ReadOnly = True
        Me.colDatePaid.Width = 79
        '
        'colWRNumber
        '
        Me.colWRNumber.DataPropertyName = "colWRNumber"
        Me.colWRNumber.HeaderText = "Warrant#"
        Me.colWRNumber.Name = "colWRNumber"
        Me.colWRNumber.ReadOnly = True
        Me.colWRNumber.Width = 80
        '
        'colAuditID
        '
        Me.colAuditID.DataPropertyName = "colAuditID"
        Me.colAuditID.HeaderText = "Audit ID"
        Me.colAuditID.Name = "colAuditID"
        Me.colAuditID.ReadOnly = True
        Me.colAuditID.Width = 70
        '
        'colAuditDate
        '
        Me.colAuditDate.DataPropertyName = "colAuditDate"
        Me.colAuditDate.HeaderText = "Audit Date"
        Me.colAuditDate.Name = "colAuditDate"
        Me.colAuditDate.Width = 82
        '
        'colHoldFlag
        '
        Me.colHoldFlag.DataPropertyName = "colHoldFlag"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colHoldFlag.DefaultCellStyle = DataGridViewCellStyle10
        Me.colHoldFlag.HeaderText = "Hold Flag"
        Me.colHoldFlag.Name = "colHoldFlag"
        Me.colHoldFlag.ReadOnly = True
        Me.colHoldFlag.Width = 77
        '
        'colPaymentDue
        '
        Me.colPaymentDue.DataPropertyName = "colPaymentDue"
        Me.colPaymentDue.HeaderText = "Payment Due"
        Me.colPaymentDue.Name = "colPaymentDue"
        Me.colPaymentDue.ReadOnly = True
        Me.colPaymentDue.Width = 96
        '
        'ucPayVoucherResults
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.qgResults)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "ucPayVoucherResults"
        Me.Size = New System.Drawing.Size(839, 357)
        CType(Me.qgResults, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me._PVBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents qgResults As TELTANORSystem.GUI.Controls.TELTANORGridNET
    Friend WithEvents _PVBindingSource As BindingSource
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAddNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDefaultColumnOrder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDefaultColumnWidths As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAddFrom As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAutoSizeColumns As ToolStripMenuItem
    Friend WithEvents mnuAutoSizeRows As ToolStripMenuItem
    Friend WithEvents mnuAutoSizeSelectedRow As ToolStripMenuItem
    Friend WithEvents mnuAutoSizeColumn As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents colFY As DataGridViewTextBoxColumn
    Friend WithEvents colPVNumber As DataGridViewTextBoxColumn
    Friend WithEvents colDesc As DataGridViewTextBoxColumn
    Friend WithEvents colVendor As DataGridViewTextBoxColumn
    Friend WithEvents colVendorName As DataGridViewTextBoxColumn
    Friend WithEvents colBatch As DataGridViewTextBoxColumn
    Friend WithEvents colAmount As DataGridViewTextBoxColumn
    Friend WithEvents colDate As DataGridViewTextBoxColumn
    Friend WithEvents colDateEntered As DataGridViewTextBoxColumn
    Friend WithEvents colDatePaid As DataGridViewTextBoxColumn
    Friend WithEvents colWRNumber As DataGridViewTextBoxColumn
    Friend WithEvents colAuditID As DataGridViewTextBoxColumn
    Friend WithEvents colAuditDate As DataGridViewTextBoxColumn
    Friend WithEvents colHoldFlag As DataGridViewTextBoxColumn
    Friend WithEvents colPaymentDue As DataGridViewTextBoxColumn
End Class
