<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMessage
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
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMessage))
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmGotoLine = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmPrintScreen = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmGridOutput = New System.Windows.Forms.ToolStripMenuItem()
        Me.qg1 = New TELTANORSystem.GUI.Controls.TELTANORGridNET()
        Me.colIcon = New System.Windows.Forms.DataGridViewImageColumn()
        Me.colSort = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colLineNo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colMessage = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ts1 = New System.Windows.Forms.ToolStrip()
        Me.tsbGotoLine = New System.Windows.Forms.ToolStripButton()
        Me.tsbExit = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbPrintScreen = New System.Windows.Forms.ToolStripButton()
        Me.tsbGridOutput = New System.Windows.Forms.ToolStripButton()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.MenuStrip1.SuspendLayout()
        CType(Me.qg1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ts1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(20, 427)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(160, 23)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "Continue with Save"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.OptionsToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(754, 24)
        Me.MenuStrip1.TabIndex = 3
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmExit})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem.Text = "File"
        '
        'tsmExit
        '
        Me.tsmExit.Name = "tsmExit"
        Me.tsmExit.ShortcutKeyDisplayString = "F12"
        Me.tsmExit.ShortcutKeys = System.Windows.Forms.Keys.F12
        Me.tsmExit.Size = New System.Drawing.Size(162, 22)
        Me.tsmExit.Text = "Cancel Save"
        '
        'OptionsToolStripMenuItem
        '
        Me.OptionsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmGotoLine, Me.ToolStripSeparator1, Me.tsmPrintScreen, Me.tsmGridOutput})
        Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
        Me.OptionsToolStripMenuItem.Size = New System.Drawing.Size(61, 20)
        Me.OptionsToolStripMenuItem.Text = "Options"
        '
        'tsmGotoLine
        '
        Me.tsmGotoLine.Name = "tsmGotoLine"
        Me.tsmGotoLine.ShortcutKeyDisplayString = "Ctrl+Enter"
        Me.tsmGotoLine.Size = New System.Drawing.Size(252, 22)
        Me.tsmGotoLine.Text = "Go to the selected line"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(249, 6)
        '
        'tsmPrintScreen
        '
        Me.tsmPrintScreen.Name = "tsmPrintScreen"
        Me.tsmPrintScreen.ShortcutKeys = System.Windows.Forms.Keys.F11
        Me.tsmPrintScreen.Size = New System.Drawing.Size(252, 22)
        Me.tsmPrintScreen.Text = "Print Screen"
        '
        'tsmGridOutput
        '
        Me.tsmGridOutput.Name = "tsmGridOutput"
        Me.tsmGridOutput.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F11), System.Windows.Forms.Keys)
        Me.tsmGridOutput.Size = New System.Drawing.Size(252, 22)
        Me.tsmGridOutput.Text = "Grid Output"
        '
        'qg1
        '
        Me.qg1.AllowAddNew = False
        Me.qg1.AllowUserToAddRows = False
        Me.qg1.AllowUserToDeleteRows = False
        Me.qg1.AllowUserToOrderColumns = True
        DataGridViewCellStyle8.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qg1.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle8
        Me.qg1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.qg1.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.qg1.AutoTabInReadOnlyCell = True
        Me.qg1.ChangeCellOnRightClick = False
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.qg1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.qg1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.qg1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colIcon, Me.colSort, Me.colLineNo, Me.colMessage})
        Me.qg1.ColumnType = TELTANORSystem.GUI.Controls.TELTANORGridNET.GridColumnType.[Default]
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.qg1.DefaultCellStyle = DataGridViewCellStyle1
        Me.qg1.Editable = False
        Me.qg1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.qg1.FileSaveLocation = Nothing
        Me.qg1.GlobalGLDSYSDistrict = Nothing
        Me.qg1.GridBold = False
        Me.qg1.GridFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.qg1.GrowingCombo = False
        Me.qg1.HeaderBold = False
        Me.qg1.HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.qg1.ImportAllowFixedLengthFile = False
        Me.qg1.ImportAppendData = True
        Me.qg1.ImportBypassRowsWithDuplicateData = False
        Me.qg1.ImportColumns = 0
        Me.qg1.ImportFileLocation = Nothing
        Me.qg1.ImportFixedLengthFileFilter = ""
        Me.qg1.ImportFixedLengthFileFilterCol = -1
        Me.qg1.ImportMaximumRows = 10000
        Me.qg1.ImportProcessEveryAcctLine = False
        Me.qg1.ImportRemoveHeader = True
        Me.qg1.ImportReturnFixedLengthFileRow = False
        Me.qg1.InterceptTabs = True
        Me.qg1.JustCalculateNoOfPages = False
        Me.qg1.Location = New System.Drawing.Point(20, 74)
        Me.qg1.MultiSelect = False
        Me.qg1.Name = "qg1"
        Me.qg1.Persistence = False
        Me.qg1.PresetNewAccountClassColumnWithWildCards = False
        Me.qg1.ProcessBackTabKeyPressed = False
        Me.qg1.ReadOnly = True
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.qg1.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.qg1.RowHeight = 22
        Me.qg1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.qg1.Size = New System.Drawing.Size(714, 340)
        Me.qg1.SmartCombo = False
        Me.qg1.StandardTab = True
        Me.qg1.TabIndex = 2
        Me.qg1.WordWrap = True
        '
        'colIcon
        '
        Me.colIcon.DataPropertyName = "colIcon"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopCenter
        DataGridViewCellStyle3.NullValue = CType(resources.GetObject("DataGridViewCellStyle3.NullValue"), Object)
        Me.colIcon.DefaultCellStyle = DataGridViewCellStyle3
        Me.colIcon.HeaderText = ""
        Me.colIcon.Name = "colIcon"
        Me.colIcon.ReadOnly = True
        Me.colIcon.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colIcon.Width = 22
        '
        'colSort
        '
        Me.colSort.DataPropertyName = "colSort"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        Me.colSort.DefaultCellStyle = DataGridViewCellStyle4
        Me.colSort.HeaderText = "Type"
        Me.colSort.Name = "colSort"
        Me.colSort.ReadOnly = True
        Me.colSort.Width = 53
        '
        'colLineNo
        '
        Me.colLineNo.DataPropertyName = "colLineNo"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        Me.colLineNo.DefaultCellStyle = DataGridViewCellStyle5
        Me.colLineNo.HeaderText = "Line"
        Me.colLineNo.Name = "colLineNo"
        Me.colLineNo.ReadOnly = True
        Me.colLineNo.Width = 37
        '
        'colMessage
        '
        Me.colMessage.DataPropertyName = "colMessage"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        Me.colMessage.DefaultCellStyle = DataGridViewCellStyle6
        Me.colMessage.HeaderText = "Message"
        Me.colMessage.Name = "colMessage"
        Me.colMessage.ReadOnly = True
        Me.colMessage.Width = 525
        '
        'ts1
        '
        Me.ts1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ts1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbGotoLine, Me.tsbExit, Me.ToolStripSeparator3, Me.tsbPrintScreen, Me.tsbGridOutput})
        Me.ts1.Location = New System.Drawing.Point(0, 24)
        Me.ts1.Name = "ts1"
        Me.ts1.Size = New System.Drawing.Size(754, 31)
        Me.ts1.TabIndex = 4
        Me.ts1.Text = "ToolStrip1"
        '
        'tsbGotoLine
        '
        Me.tsbGotoLine.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbGotoLine.Image = CType(resources.GetObject("tsbGotoLine.Image"), System.Drawing.Image)
        Me.tsbGotoLine.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbGotoLine.Name = "tsbGotoLine"
        Me.tsbGotoLine.Size = New System.Drawing.Size(28, 28)
        Me.tsbGotoLine.Text = "SaveandReturn"
        Me.tsbGotoLine.ToolTipText = "Save and Return"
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
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 31)
        '
        'tsbPrintScreen
        '
        Me.tsbPrintScreen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPrintScreen.Image = CType(resources.GetObject("tsbPrintScreen.Image"), System.Drawing.Image)
        Me.tsbPrintScreen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPrintScreen.Name = "tsbPrintScreen"
        Me.tsbPrintScreen.Size = New System.Drawing.Size(28, 28)
        Me.tsbPrintScreen.Text = "Printscreen"
        Me.tsbPrintScreen.ToolTipText = "Print screen"
        '
        'tsbGridOutput
        '
        Me.tsbGridOutput.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbGridOutput.Image = CType(resources.GetObject("tsbGridOutput.Image"), System.Drawing.Image)
        Me.tsbGridOutput.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbGridOutput.Name = "tsbGridOutput"
        Me.tsbGridOutput.Size = New System.Drawing.Size(28, 28)
        Me.tsbGridOutput.Text = "GridOutput"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(186, 427)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(160, 23)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel Save"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'frmMessage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(754, 462)
        Me.Controls.Add(Me.ts1)
        Me.Controls.Add(Me.qg1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.MenuStrip1)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MinimumSize = New System.Drawing.Size(760, 250)
        Me.Name = "frmMessage"
        Me.Text = "Validation Information"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        CType(Me.qg1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ts1.ResumeLayout(False)
        Me.ts1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents qg1 As TELTANORSystem.GUI.Controls.TELTANORGridNET
    Friend WithEvents OptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmGotoLine As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ts1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbGotoLine As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbPrintScreen As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbGridOutput As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbExit As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmPrintScreen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmGridOutput As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents colIcon As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents colSort As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colLineNo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colMessage As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
