<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucPOXREFResults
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.qgResults = New TELTANORSystem.GUI.Controls.TELTANORGridNET()
        Me.colType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFY = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colRef = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAcctNumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAmount = New TELTANORSystem.GUI.Controls.TELTANORMoneyTextBoxColumn()
        Me.colVendorNumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colVendorName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.qgResults, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'qgResults
        '
        Me.qgResults.AllowAddNew = False
        Me.qgResults.AllowUserToAddRows = False
        Me.qgResults.AllowUserToDeleteRows = False
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qgResults.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle2
        Me.qgResults.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.qgResults.AutoTabInReadOnlyCell = False
        Me.qgResults.BackgroundColor = System.Drawing.SystemColors.Control
        Me.qgResults.ChangeCellOnRightClick = False
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.qgResults.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.qgResults.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.qgResults.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colType, Me.colFY, Me.colRef, Me.colAcctNumber, Me.colAmount, Me.colVendorNumber, Me.colVendorName})
        Me.qgResults.ColumnType = TELTANORSystem.GUI.Controls.TELTANORGridNET.GridColumnType.Transactions
        Me.qgResults.Cursor = System.Windows.Forms.Cursors.Hand
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.qgResults.DefaultCellStyle = DataGridViewCellStyle4
        Me.qgResults.Editable = False
        Me.qgResults.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.qgResults.FileSaveLocation = ""
        Me.qgResults.GlobalGLDSYSDistrict = Nothing
        Me.qgResults.GridBold = False
        Me.qgResults.GridFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.qgResults.GrowingCombo = False
        Me.qgResults.HeaderBold = False
        Me.qgResults.HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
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
        Me.qgResults.Location = New System.Drawing.Point(3, 3)
        Me.qgResults.MultiSelect = False
        Me.qgResults.Name = "qgResults"
        Me.qgResults.Persistence = False
        Me.qgResults.PresetNewAccountClassColumnWithWildCards = False
        Me.qgResults.ProcessBackTabKeyPressed = False
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.qgResults.RowHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.qgResults.RowHeadersWidth = 25
        Me.qgResults.RowHeight = 22
        Me.qgResults.Size = New System.Drawing.Size(748, 355)
        Me.qgResults.SmartCombo = False
        Me.qgResults.TabIndex = 88
        Me.qgResults.WordWrap = True
        '
        'colType
        '
        Me.colType.DataPropertyName = "Type"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        Me.colType.DefaultCellStyle = DataGridViewCellStyle6
        Me.colType.HeaderText = "Type"
        Me.colType.Name = "colType"
        Me.colType.ReadOnly = True
        Me.colType.Width = 50
        '
        'colFY
        '
        Me.colFY.DataPropertyName = "FY"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle7.Format = "N2"
        DataGridViewCellStyle7.NullValue = "0"
        Me.colFY.DefaultCellStyle = DataGridViewCellStyle7
        Me.colFY.FillWeight = 50.0!
        Me.colFY.HeaderText = "FY"
        Me.colFY.Name = "colFY"
        Me.colFY.ReadOnly = True
        Me.colFY.Width = 30
        '
        'colRef
        '
        Me.colRef.DataPropertyName = "Ref"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle8.Format = "N2"
        DataGridViewCellStyle8.NullValue = "0"
        Me.colRef.DefaultCellStyle = DataGridViewCellStyle8
        Me.colRef.HeaderText = "Ref"
        Me.colRef.Name = "colRef"
        Me.colRef.ReadOnly = True
        '
        'colAcctNumber
        '
        Me.colAcctNumber.DataPropertyName = "Account"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.Padding = New System.Windows.Forms.Padding(4, 0, 0, 0)
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colAcctNumber.DefaultCellStyle = DataGridViewCellStyle9
        Me.colAcctNumber.HeaderText = "Account Number"
        Me.colAcctNumber.Name = "colAcctNumber"
        Me.colAcctNumber.ReadOnly = True
        Me.colAcctNumber.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colAcctNumber.Width = 400
        '
        'colAmount
        '
        Me.colAmount.DataPropertyName = "Amount"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colAmount.DefaultCellStyle = DataGridViewCellStyle10
        Me.colAmount.HeaderText = "Amount"
        Me.colAmount.Name = "colAmount"
        Me.colAmount.ReadOnly = True
        Me.colAmount.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colAmount.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'colVendorNumber
        '
        Me.colVendorNumber.DataPropertyName = "VendorNum"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle11.Format = "N2"
        DataGridViewCellStyle11.NullValue = "0"
        Me.colVendorNumber.DefaultCellStyle = DataGridViewCellStyle11
        Me.colVendorNumber.HeaderText = "Vendor Number"
        Me.colVendorNumber.Name = "colVendorNumber"
        Me.colVendorNumber.ReadOnly = True
        '
        'colVendorName
        '
        Me.colVendorName.DataPropertyName = "VendorName"
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.colVendorName.DefaultCellStyle = DataGridViewCellStyle1
        Me.colVendorName.HeaderText = "Vendor Name"
        Me.colVendorName.Name = "colVendorName"
        Me.colVendorName.Width = 250
        '
        'ucPOXREFResults
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.qgResults)
        Me.Name = "ucPOXREFResults"
        Me.Size = New System.Drawing.Size(754, 361)
        CType(Me.qgResults, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents qgResults As TELTANORSystem.GUI.Controls.TELTANORGridNET
    Friend WithEvents colType As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colFY As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colRef As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colAcctNumber As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colAmount As TELTANORSystem.GUI.Controls.TELTANORMoneyTextBoxColumn
    Friend WithEvents colVendorNumber As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colVendorName As System.Windows.Forms.DataGridViewTextBoxColumn

End Class
