<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmVendorAddresses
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
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmVendorAddresses))
        Me.qgAddresses = New TELTANORSystem.GUI.Controls.TELTANORGridNET()
        Me.colAddressNumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAddress = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colComment = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTypeCode = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOptions = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmReturn = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmPrintScreen = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmGridOutput = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsPOPayments = New System.Windows.Forms.ToolStrip()
        Me.tsbReturn = New System.Windows.Forms.ToolStripButton()
        Me.tsbExit = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbPrintScreen = New System.Windows.Forms.ToolStripButton()
        Me.tsbOutputGrid = New System.Windows.Forms.ToolStripButton()
        Me.TeltanorLabel1 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlVendorID = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.UcVendorDisplay1 = New CybeLia.ucVendorDisplay()
        CType(Me.qgAddresses, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.tsPOPayments.SuspendLayout()
        Me.SuspendLayout()
        '
        'qgAddresses
        '
        Me.qgAddresses.AllowAddNew = False
        Me.qgAddresses.AllowUserToAddRows = False
        Me.qgAddresses.AllowUserToDeleteRows = False
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qgAddresses.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle2
        Me.qgAddresses.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.qgAddresses.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.qgAddresses.AutoTabInReadOnlyCell = False
        Me.qgAddresses.ChangeCellOnRightClick = False
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.qgAddresses.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.qgAddresses.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.qgAddresses.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colAddressNumber, Me.colName, Me.colAddress, Me.colComment, Me.colTypeCode})
        Me.qgAddresses.ColumnType = TELTANORSystem.GUI.Controls.TELTANORGridNET.GridColumnType.Standard
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.qgAddresses.DefaultCellStyle = DataGridViewCellStyle4
        Me.qgAddresses.Editable = False
        Me.qgAddresses.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.qgAddresses.FileSaveLocation = Nothing
        Me.qgAddresses.GlobalGLDSYSDistrict = Nothing
        Me.qgAddresses.GridBold = False
        Me.qgAddresses.GridFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.qgAddresses.GrowingCombo = False
        Me.qgAddresses.HeaderBold = False
        Me.qgAddresses.HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.qgAddresses.ImportAllowFixedLengthFile = False
        Me.qgAddresses.ImportAppendData = True
        Me.qgAddresses.ImportBypassRowsWithDuplicateData = False
        Me.qgAddresses.ImportColumns = 0
        Me.qgAddresses.ImportFileLocation = Nothing
        Me.qgAddresses.ImportFixedLengthFileFilter = ""
        Me.qgAddresses.ImportFixedLengthFileFilterCol = -1
        Me.qgAddresses.ImportMaximumRows = 10000
        Me.qgAddresses.ImportProcessEveryAcctLine = False
        Me.qgAddresses.ImportRemoveHeader = True
        Me.qgAddresses.ImportReturnFixedLengthFileRow = False
        Me.qgAddresses.InterceptTabs = True
        Me.qgAddresses.JustCalculateNoOfPages = False
        Me.qgAddresses.Location = New System.Drawing.Point(0, 74)
        Me.qgAddresses.MultiSelect = False
        Me.qgAddresses.Name = "qgAddresses"
        Me.qgAddresses.Persistence = False
        Me.qgAddresses.PresetNewAccountClassColumnWithWildCards = False
        Me.qgAddresses.ProcessBackTabKeyPressed = False
        Me.qgAddresses.ReadOnly = True
        Me.qgAddresses.RowHeadersVisible = False
        Me.qgAddresses.RowHeight = 22
        Me.qgAddresses.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.qgAddresses.ShowEditingIcon = False
        Me.qgAddresses.Size = New System.Drawing.Size(584, 288)
        Me.qgAddresses.SmartCombo = False
        Me.qgAddresses.TabIndex = 0
        Me.qgAddresses.WordWrap = True
        '
        'colAddressNumber
        '
        Me.colAddressNumber.HeaderText = "#"
        Me.colAddressNumber.Name = "colAddressNumber"
        Me.colAddressNumber.ReadOnly = True
        Me.colAddressNumber.Width = 30
        '
        'colName
        '
        Me.colName.HeaderText = "Name"
        Me.colName.Name = "colName"
        Me.colName.ReadOnly = True
        Me.colName.Width = 120
        '
        'colAddress
        '
        Me.colAddress.HeaderText = "Remit Address"
        Me.colAddress.Name = "colAddress"
        Me.colAddress.ReadOnly = True
        Me.colAddress.Width = 180
        '
        'colComment
        '
        Me.colComment.HeaderText = "Comment"
        Me.colComment.Name = "colComment"
        Me.colComment.ReadOnly = True
        Me.colComment.Width = 140
        '
        'colTypeCode
        '
        Me.colTypeCode.HeaderText = "Type Code"
        Me.colTypeCode.Name = "colTypeCode"
        Me.colTypeCode.ReadOnly = True
        Me.colTypeCode.Width = 80
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuOptions})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(584, 24)
        Me.MenuStrip1.TabIndex = 49
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmExit})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(37, 20)
        Me.mnuFile.Text = "File"
        '
        'tsmExit
        '
        Me.tsmExit.Name = "tsmExit"
        Me.tsmExit.ShortcutKeyDisplayString = "F12"
        Me.tsmExit.ShortcutKeys = System.Windows.Forms.Keys.F12
        Me.tsmExit.Size = New System.Drawing.Size(117, 22)
        Me.tsmExit.Text = "Exit"
        '
        'mnuOptions
        '
        Me.mnuOptions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmReturn, Me.ToolStripSeparator1, Me.tsmPrintScreen, Me.tsmGridOutput, Me.ToolStripSeparator2})
        Me.mnuOptions.Name = "mnuOptions"
        Me.mnuOptions.Size = New System.Drawing.Size(61, 20)
        Me.mnuOptions.Text = "Options"
        '
        'tsmReturn
        '
        Me.tsmReturn.Name = "tsmReturn"
        Me.tsmReturn.ShortcutKeyDisplayString = "F2"
        Me.tsmReturn.ShortcutKeys = System.Windows.Forms.Keys.F2
        Me.tsmReturn.Size = New System.Drawing.Size(194, 22)
        Me.tsmReturn.Text = "Return Selection"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(191, 6)
        '
        'tsmPrintScreen
        '
        Me.tsmPrintScreen.Name = "tsmPrintScreen"
        Me.tsmPrintScreen.ShortcutKeyDisplayString = "F11"
        Me.tsmPrintScreen.ShortcutKeys = System.Windows.Forms.Keys.F11
        Me.tsmPrintScreen.Size = New System.Drawing.Size(194, 22)
        Me.tsmPrintScreen.Text = "Print Screen"
        '
        'tsmGridOutput
        '
        Me.tsmGridOutput.Name = "tsmGridOutput"
        Me.tsmGridOutput.ShortcutKeyDisplayString = "Shift+F11"
        Me.tsmGridOutput.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F11), System.Windows.Forms.Keys)
        Me.tsmGridOutput.Size = New System.Drawing.Size(194, 22)
        Me.tsmGridOutput.Text = "Grid Output"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(191, 6)
        '
        'tsPOPayments
        '
        Me.tsPOPayments.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.tsPOPayments.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbReturn, Me.tsbExit, Me.ToolStripSeparator7, Me.tsbPrintScreen, Me.tsbOutputGrid})
        Me.tsPOPayments.Location = New System.Drawing.Point(0, 24)
        Me.tsPOPayments.Name = "tsPOPayments"
        Me.tsPOPayments.Size = New System.Drawing.Size(584, 31)
        Me.tsPOPayments.TabIndex = 50
        Me.tsPOPayments.Text = "ToolStrip1"
        '
        'tsbReturn
        '
        Me.tsbReturn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbReturn.Image = CType(resources.GetObject("tsbReturn.Image"), System.Drawing.Image)
        Me.tsbReturn.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbReturn.Name = "tsbReturn"
        Me.tsbReturn.Size = New System.Drawing.Size(28, 28)
        Me.tsbReturn.Text = "SaveandReturn"
        Me.tsbReturn.ToolTipText = "ToolStripButton1"
        '
        'tsbExit
        '
        Me.tsbExit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbExit.Image = CType(resources.GetObject("tsbExit.Image"), System.Drawing.Image)
        Me.tsbExit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbExit.Name = "tsbExit"
        Me.tsbExit.Size = New System.Drawing.Size(28, 28)
        Me.tsbExit.Text = "ToolStripButton1"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 31)
        Me.ToolStripSeparator7.Visible = False
        '
        'tsbPrintScreen
        '
        Me.tsbPrintScreen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPrintScreen.Image = CType(resources.GetObject("tsbPrintScreen.Image"), System.Drawing.Image)
        Me.tsbPrintScreen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPrintScreen.Name = "tsbPrintScreen"
        Me.tsbPrintScreen.Size = New System.Drawing.Size(28, 28)
        Me.tsbPrintScreen.Text = "Printscreen"
        Me.tsbPrintScreen.ToolTipText = "ToolStripButton1"
        '
        'tsbOutputGrid
        '
        Me.tsbOutputGrid.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbOutputGrid.Image = CType(resources.GetObject("tsbOutputGrid.Image"), System.Drawing.Image)
        Me.tsbOutputGrid.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbOutputGrid.Name = "tsbOutputGrid"
        Me.tsbOutputGrid.Size = New System.Drawing.Size(28, 28)
        Me.tsbOutputGrid.Text = "ToolStripButton1"
        '
        'TeltanorLabel1
        '
        Me.TeltanorLabel1.AutoSize = True
        Me.TeltanorLabel1.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel1.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel1.BorderWidth = 1.3!
        Me.TeltanorLabel1.Location = New System.Drawing.Point(4, 55)
        Me.TeltanorLabel1.Name = "TeltanorLabel1"
        Me.TeltanorLabel1.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel1.Size = New System.Drawing.Size(44, 13)
        Me.TeltanorLabel1.TabIndex = 52
        Me.TeltanorLabel1.Text = "Vendor:"
        Me.TeltanorLabel1.WillDrawBorder = True
        '
        'qlVendorID
        '
        Me.qlVendorID.AutoSize = True
        Me.qlVendorID.BorderColor = System.Drawing.Color.Blue
        Me.qlVendorID.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlVendorID.BorderWidth = 1.3!
        Me.qlVendorID.Location = New System.Drawing.Point(54, 55)
        Me.qlVendorID.Name = "qlVendorID"
        Me.qlVendorID.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlVendorID.Size = New System.Drawing.Size(44, 13)
        Me.qlVendorID.TabIndex = 52
        Me.qlVendorID.Text = "Vendor:"
        Me.qlVendorID.WillDrawBorder = True
        '
        'UcVendorDisplay1
        '
        Me.UcVendorDisplay1.AllowRevolvingCashVendor = True
        Me.UcVendorDisplay1.BackColor = System.Drawing.SystemColors.Control
        Me.UcVendorDisplay1.Editable = False
        Me.UcVendorDisplay1.Location = New System.Drawing.Point(240, 50)
        Me.UcVendorDisplay1.Name = "UcVendorDisplay1"
        Me.UcVendorDisplay1.Size = New System.Drawing.Size(621, 133)
        Me.UcVendorDisplay1.TabIndex = 51
        Me.UcVendorDisplay1.VendorLookupVisible = False
        Me.UcVendorDisplay1.Visible = False
        '
        'frmVendorAddresses
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(584, 362)
        Me.Controls.Add(Me.qlVendorID)
        Me.Controls.Add(Me.TeltanorLabel1)
        Me.Controls.Add(Me.qgAddresses)
        Me.Controls.Add(Me.UcVendorDisplay1)
        Me.Controls.Add(Me.tsPOPayments)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MinimumSize = New System.Drawing.Size(600, 200)
        Me.Name = "frmVendorAddresses"
        Me.Text = "Vendor Addresses"
        CType(Me.qgAddresses, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.tsPOPayments.ResumeLayout(False)
        Me.tsPOPayments.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents qgAddresses As TELTANORSystem.GUI.Controls.TELTANORGridNET
    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents mnuFile As ToolStripMenuItem
    Friend WithEvents tsmExit As ToolStripMenuItem
    Friend WithEvents mnuOptions As ToolStripMenuItem
    Friend WithEvents tsmReturn As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents tsmPrintScreen As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents tsmGridOutput As ToolStripMenuItem
    Friend WithEvents tsPOPayments As ToolStrip
    Friend WithEvents tsbReturn As ToolStripButton
    Friend WithEvents tsbExit As ToolStripButton
    Friend WithEvents ToolStripSeparator7 As ToolStripSeparator
    Friend WithEvents tsbPrintScreen As ToolStripButton
    Friend WithEvents tsbOutputGrid As ToolStripButton
    Friend WithEvents UcVendorDisplay1 As ucVendorDisplay
    Friend WithEvents TeltanorLabel1 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qlVendorID As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents colAddressNumber As DataGridViewTextBoxColumn
    Friend WithEvents colName As DataGridViewTextBoxColumn
    Friend WithEvents colAddress As DataGridViewTextBoxColumn
    Friend WithEvents colComment As DataGridViewTextBoxColumn
    Friend WithEvents colTypeCode As DataGridViewTextBoxColumn
End Class
