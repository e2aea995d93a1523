<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucPurchaseOrderResults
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
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me._POBindingSource = New System.Windows.Forms.BindingSource(Me.components)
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
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAddNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAddFrom = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuInvoicePayment = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuPOQuickView = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuDefaultColumnOrder = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDefaultColumnWidths = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuAutoSizeColumns = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAutoSizeRows = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAutoSizeColumn = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAutoSizeSelectedRow = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me._POBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.qgPOResults, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'qgPOResults
        '
        Me.qgPOResults.AllowAddNew = False
        Me.qgPOResults.AllowUserToAddRows = False
        Me.qgPOResults.AllowUserToDeleteRows = False
        Me.qgPOResults.AllowUserToOrderColumns = True
        DataGridViewCellStyle6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qgPOResults.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle6
        Me.qgPOResults.AutoTabInReadOnlyCell = False
        Me.qgPOResults.BackgroundColor = System.Drawing.SystemColors.Control
        Me.qgPOResults.ChangeCellOnRightClick = True
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.qgPOResults.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.qgPOResults.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.qgPOResults.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colPONumber, Me.colReqNumber, Me.colDateEntered, Me.colVendorNo, Me.colVendorName, Me.colAmt, Me.colRemoteReq, Me.colDatePrinted, Me.colSiteNo, Me.colSiteDesc, Me.colNoLines, Me.colFiscalYear, Me.colNotes})
        Me.qgPOResults.ColumnType = TELTANORSystem.GUI.Controls.TELTANORGridNET.GridColumnType.[ReadOnly]
        Me.qgPOResults.ContextMenuStrip = Me.ContextMenuStrip1
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.qgPOResults.DefaultCellStyle = DataGridViewCellStyle2
        Me.qgPOResults.Dock = System.Windows.Forms.DockStyle.Fill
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
        Me.qgPOResults.ImportColumns = Nothing
        Me.qgPOResults.ImportFileLocation = Nothing
        Me.qgPOResults.ImportFixedLengthFileFilter = ""
        Me.qgPOResults.ImportFixedLengthFileFilterCol = -1
        Me.qgPOResults.ImportMaximumRows = 10000
        Me.qgPOResults.ImportProcessEveryAcctLine = False
        Me.qgPOResults.ImportRemoveHeader = True
        Me.qgPOResults.ImportReturnFixedLengthFileRow = False
        Me.qgPOResults.InterceptTabs = True
        Me.qgPOResults.JustCalculateNoOfPages = False
        Me.qgPOResults.Location = New System.Drawing.Point(0, 0)
        Me.qgPOResults.MultiSelect = False
        Me.qgPOResults.Name = "qgPOResults"
        Me.qgPOResults.Persistence = False
        Me.qgPOResults.PresetNewAccountClassColumnWithWildCards = False
        Me.qgPOResults.ProcessBackTabKeyPressed = False
        Me.qgPOResults.RowHeadersWidth = 60
        Me.qgPOResults.RowHeight = 22
        Me.qgPOResults.Size = New System.Drawing.Size(629, 290)
        Me.qgPOResults.SmartCombo = False
        Me.qgPOResults.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.qgPOResults, "Double-Click a cell in the grid or press Control-Enter to view the details of the" & _
                " current row")
        Me.qgPOResults.WordWrap = True
        '
        'colPONumber
        '
        Me.colPONumber.DataPropertyName = "colPONumber"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        Me.colPONumber.DefaultCellStyle = DataGridViewCellStyle3
        Me.colPONumber.HeaderText = "PO Number"
        Me.colPONumber.Name = "colPONumber"
        Me.colPONumber.ReadOnly = True
        Me.colPONumber.Width = 55
        '
        'colReqNumber
        '
        Me.colReqNumber.DataPropertyName = "colReqNumber"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        Me.colReqNumber.DefaultCellStyle = DataGridViewCellStyle4
        Me.colReqNumber.HeaderText = "Req Number"
        Me.colReqNumber.Name = "colReqNumber"
        Me.colReqNumber.ReadOnly = True
        Me.colReqNumber.Width = 55
        '
        'colDateEntered
        '
        Me.colDateEntered.DataPropertyName = "colDateEntered"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        Me.colDateEntered.DefaultCellStyle = DataGridViewCellStyle5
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
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOpen, Me.mnuDelete, Me.mnuAddNew, Me.mnuAddFrom, Me.mnuInvoicePayment, Me.ToolStripSeparator1, Me.mnuPOQuickView, Me.ToolStripSeparator3, Me.mnuDefaultColumnOrder, Me.mnuDefaultColumnWidths, Me.ToolStripSeparator2, Me.mnuAutoSizeColumns, Me.mnuAutoSizeRows, Me.mnuAutoSizeColumn, Me.mnuAutoSizeSelectedRow})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(270, 308)
        '
        'mnuOpen
        '
        Me.mnuOpen.Name = "mnuOpen"
        Me.mnuOpen.Size = New System.Drawing.Size(269, 22)
        Me.mnuOpen.Text = "Open PO"
        '
        'mnuDelete
        '
        Me.mnuDelete.Name = "mnuDelete"
        Me.mnuDelete.ShortcutKeyDisplayString = "Ctrl-F8"
        Me.mnuDelete.Size = New System.Drawing.Size(269, 22)
        Me.mnuDelete.Text = "Delete PO"
        '
        'mnuAddNew
        '
        Me.mnuAddNew.Name = "mnuAddNew"
        Me.mnuAddNew.ShortcutKeyDisplayString = "Ctrl-F6"
        Me.mnuAddNew.Size = New System.Drawing.Size(269, 22)
        Me.mnuAddNew.Text = "Add New PO"
        '
        'mnuAddFrom
        '
        Me.mnuAddFrom.Name = "mnuAddFrom"
        Me.mnuAddFrom.ShortcutKeyDisplayString = "Ctrl-Shift-F6"
        Me.mnuAddFrom.Size = New System.Drawing.Size(269, 22)
        Me.mnuAddFrom.Text = "Add From PO"
        '
        'mnuInvoicePayment
        '
        Me.mnuInvoicePayment.Name = "mnuInvoicePayment"
        Me.mnuInvoicePayment.ShortcutKeyDisplayString = "Ctrl-Alt-F6"
        Me.mnuInvoicePayment.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Alt) _
                    Or System.Windows.Forms.Keys.F6), System.Windows.Forms.Keys)
        Me.mnuInvoicePayment.Size = New System.Drawing.Size(269, 22)
        Me.mnuInvoicePayment.Text = "Add PO Invoice Payment"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(266, 6)
        '
        'mnuPOQuickView
        '
        Me.mnuPOQuickView.Name = "mnuPOQuickView"
        Me.mnuPOQuickView.Size = New System.Drawing.Size(269, 22)
        Me.mnuPOQuickView.Text = "PO Quick View"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(266, 6)
        '
        'mnuDefaultColumnOrder
        '
        Me.mnuDefaultColumnOrder.Name = "mnuDefaultColumnOrder"
        Me.mnuDefaultColumnOrder.Size = New System.Drawing.Size(269, 22)
        Me.mnuDefaultColumnOrder.Text = "Default Column Order"
        '
        'mnuDefaultColumnWidths
        '
        Me.mnuDefaultColumnWidths.Name = "mnuDefaultColumnWidths"
        Me.mnuDefaultColumnWidths.Size = New System.Drawing.Size(269, 22)
        Me.mnuDefaultColumnWidths.Text = "Default Column Widths"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(266, 6)
        '
        'mnuAutoSizeColumns
        '
        Me.mnuAutoSizeColumns.Name = "mnuAutoSizeColumns"
        Me.mnuAutoSizeColumns.Size = New System.Drawing.Size(269, 22)
        Me.mnuAutoSizeColumns.Text = "AutoSize Columns"
        '
        'mnuAutoSizeRows
        '
        Me.mnuAutoSizeRows.Name = "mnuAutoSizeRows"
        Me.mnuAutoSizeRows.Size = New System.Drawing.Size(269, 22)
        Me.mnuAutoSizeRows.Text = "AutoSize Rows"
        '
        'mnuAutoSizeColumn
        '
        Me.mnuAutoSizeColumn.Name = "mnuAutoSizeColumn"
        Me.mnuAutoSizeColumn.Size = New System.Drawing.Size(269, 22)
        Me.mnuAutoSizeColumn.Text = "AutoSize Selected Column"
        '
        'mnuAutoSizeSelectedRow
        '
        Me.mnuAutoSizeSelectedRow.Name = "mnuAutoSizeSelectedRow"
        Me.mnuAutoSizeSelectedRow.Size = New System.Drawing.Size(269, 22)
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
        'ucPurchaseOrderResults
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.qgPOResults)
        Me.Name = "ucPurchaseOrderResults"
        Me.Size = New System.Drawing.Size(629, 290)
        CType(Me._POBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.qgPOResults, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents qgPOResults As TELTANORSystem.GUI.Controls.TELTANORGridNET
    Friend WithEvents _POBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAddNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAddFrom As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDefaultColumnOrder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDefaultColumnWidths As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuAutoSizeColumns As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAutoSizeRows As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAutoSizeColumn As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAutoSizeSelectedRow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPOQuickView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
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
    Friend WithEvents mnuInvoicePayment As System.Windows.Forms.ToolStripMenuItem

End Class
