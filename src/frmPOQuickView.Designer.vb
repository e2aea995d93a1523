<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPOQuickView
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPOQuickView))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ckbHIHeader = New TELTANORSystem.GUI.Controls.TELTANORCheckBox()
        Me.ckbHIHeaderLabels = New TELTANORSystem.GUI.Controls.TELTANORCheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.ckbIIItemReceipt = New TELTANORSystem.GUI.Controls.TELTANORCheckBox()
        Me.ckbIIItemDesc = New TELTANORSystem.GUI.Controls.TELTANORCheckBox()
        Me.ckbIIItemAccount = New TELTANORSystem.GUI.Controls.TELTANORCheckBox()
        Me.ckbIIItemData = New TELTANORSystem.GUI.Controls.TELTANORCheckBox()
        Me.ckbIIHeaderLabels = New TELTANORSystem.GUI.Controls.TELTANORCheckBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.ckbASItemAccount = New TELTANORSystem.GUI.Controls.TELTANORCheckBox()
        Me.ckbASHeaderLabels = New TELTANORSystem.GUI.Controls.TELTANORCheckBox()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tsbSaveAndReturn = New System.Windows.Forms.ToolStripButton()
        Me.tsbSaveAndStay = New System.Windows.Forms.ToolStripButton()
        Me.tsbExit = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbSelectAll = New System.Windows.Forms.ToolStripButton()
        Me.tsbClearAll = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbPrintScreen = New System.Windows.Forms.ToolStripButton()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmSaveAndReturn = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmSaveAndStay = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmSelectAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmClearAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmPrintScreen = New System.Windows.Forms.ToolStripMenuItem()
        Me.ckbHIVendorShipping = New TELTANORSystem.GUI.Controls.TELTANORCheckBox()
        Me.ckbHIVendorPhone = New TELTANORSystem.GUI.Controls.TELTANORCheckBox()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.ckbHIVendorShipping)
        Me.GroupBox1.Controls.Add(Me.ckbHIVendorPhone)
        Me.GroupBox1.Controls.Add(Me.ckbHIHeader)
        Me.GroupBox1.Controls.Add(Me.ckbHIHeaderLabels)
        Me.GroupBox1.Location = New System.Drawing.Point(46, 87)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(174, 116)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Header Info"
        '
        'ckbHIHeader
        '
        Me.ckbHIHeader.AutoSize = True
        Me.ckbHIHeader.Editable = True
        Me.ckbHIHeader.Location = New System.Drawing.Point(19, 43)
        Me.ckbHIHeader.Name = "ckbHIHeader"
        Me.ckbHIHeader.Size = New System.Drawing.Size(99, 17)
        Me.ckbHIHeader.TabIndex = 1
        Me.ckbHIHeader.Text = "Include Header"
        Me.ckbHIHeader.UseVisualStyleBackColor = True
        '
        'ckbHIHeaderLabels
        '
        Me.ckbHIHeaderLabels.AutoSize = True
        Me.ckbHIHeaderLabels.Editable = True
        Me.ckbHIHeaderLabels.Location = New System.Drawing.Point(19, 19)
        Me.ckbHIHeaderLabels.Name = "ckbHIHeaderLabels"
        Me.ckbHIHeaderLabels.Size = New System.Drawing.Size(133, 17)
        Me.ckbHIHeaderLabels.TabIndex = 0
        Me.ckbHIHeaderLabels.Text = "Include Header Labels"
        Me.ckbHIHeaderLabels.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.ckbIIItemReceipt)
        Me.GroupBox2.Controls.Add(Me.ckbIIItemDesc)
        Me.GroupBox2.Controls.Add(Me.ckbIIItemAccount)
        Me.GroupBox2.Controls.Add(Me.ckbIIItemData)
        Me.GroupBox2.Controls.Add(Me.ckbIIHeaderLabels)
        Me.GroupBox2.Location = New System.Drawing.Point(46, 209)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(174, 141)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Item Info"
        '
        'ckbIIItemReceipt
        '
        Me.ckbIIItemReceipt.AutoSize = True
        Me.ckbIIItemReceipt.Editable = True
        Me.ckbIIItemReceipt.Location = New System.Drawing.Point(19, 111)
        Me.ckbIIItemReceipt.Name = "ckbIIItemReceipt"
        Me.ckbIIItemReceipt.Size = New System.Drawing.Size(124, 17)
        Me.ckbIIItemReceipt.TabIndex = 4
        Me.ckbIIItemReceipt.Text = "Include Item Receipt"
        Me.ckbIIItemReceipt.UseVisualStyleBackColor = True
        '
        'ckbIIItemDesc
        '
        Me.ckbIIItemDesc.AutoSize = True
        Me.ckbIIItemDesc.Editable = True
        Me.ckbIIItemDesc.Location = New System.Drawing.Point(19, 88)
        Me.ckbIIItemDesc.Name = "ckbIIItemDesc"
        Me.ckbIIItemDesc.Size = New System.Drawing.Size(140, 17)
        Me.ckbIIItemDesc.TabIndex = 3
        Me.ckbIIItemDesc.Text = "Include Item Description"
        Me.ckbIIItemDesc.UseVisualStyleBackColor = True
        '
        'ckbIIItemAccount
        '
        Me.ckbIIItemAccount.AutoSize = True
        Me.ckbIIItemAccount.Editable = True
        Me.ckbIIItemAccount.Location = New System.Drawing.Point(19, 65)
        Me.ckbIIItemAccount.Name = "ckbIIItemAccount"
        Me.ckbIIItemAccount.Size = New System.Drawing.Size(127, 17)
        Me.ckbIIItemAccount.TabIndex = 2
        Me.ckbIIItemAccount.Text = "Include Item Account"
        Me.ckbIIItemAccount.UseVisualStyleBackColor = True
        '
        'ckbIIItemData
        '
        Me.ckbIIItemData.AutoSize = True
        Me.ckbIIItemData.Editable = True
        Me.ckbIIItemData.Location = New System.Drawing.Point(19, 42)
        Me.ckbIIItemData.Name = "ckbIIItemData"
        Me.ckbIIItemData.Size = New System.Drawing.Size(110, 17)
        Me.ckbIIItemData.TabIndex = 1
        Me.ckbIIItemData.Text = "Include Item Data"
        Me.ckbIIItemData.UseVisualStyleBackColor = True
        '
        'ckbIIHeaderLabels
        '
        Me.ckbIIHeaderLabels.AutoSize = True
        Me.ckbIIHeaderLabels.Editable = True
        Me.ckbIIHeaderLabels.Location = New System.Drawing.Point(19, 19)
        Me.ckbIIHeaderLabels.Name = "ckbIIHeaderLabels"
        Me.ckbIIHeaderLabels.Size = New System.Drawing.Size(133, 17)
        Me.ckbIIHeaderLabels.TabIndex = 0
        Me.ckbIIHeaderLabels.Text = "Include Header Labels"
        Me.ckbIIHeaderLabels.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.Controls.Add(Me.ckbASItemAccount)
        Me.GroupBox3.Controls.Add(Me.ckbASHeaderLabels)
        Me.GroupBox3.Location = New System.Drawing.Point(46, 356)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(174, 73)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "PO Acct Summary"
        '
        'ckbASItemAccount
        '
        Me.ckbASItemAccount.AutoSize = True
        Me.ckbASItemAccount.Editable = True
        Me.ckbASItemAccount.Location = New System.Drawing.Point(19, 42)
        Me.ckbASItemAccount.Name = "ckbASItemAccount"
        Me.ckbASItemAccount.Size = New System.Drawing.Size(147, 17)
        Me.ckbASItemAccount.TabIndex = 1
        Me.ckbASItemAccount.Text = "Include Req/PO Account"
        Me.ckbASItemAccount.UseVisualStyleBackColor = True
        '
        'ckbASHeaderLabels
        '
        Me.ckbASHeaderLabels.AutoSize = True
        Me.ckbASHeaderLabels.Editable = True
        Me.ckbASHeaderLabels.Location = New System.Drawing.Point(19, 19)
        Me.ckbASHeaderLabels.Name = "ckbASHeaderLabels"
        Me.ckbASHeaderLabels.Size = New System.Drawing.Size(133, 17)
        Me.ckbASHeaderLabels.TabIndex = 0
        Me.ckbASHeaderLabels.Text = "Include Header Labels"
        Me.ckbASHeaderLabels.UseVisualStyleBackColor = True
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbSaveAndReturn, Me.tsbSaveAndStay, Me.tsbExit, Me.ToolStripSeparator1, Me.tsbSelectAll, Me.tsbClearAll, Me.ToolStripSeparator2, Me.tsbPrintScreen})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(264, 31)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'tsbSaveAndReturn
        '
        Me.tsbSaveAndReturn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSaveAndReturn.Image = CType(resources.GetObject("tsbSaveAndReturn.Image"), System.Drawing.Image)
        Me.tsbSaveAndReturn.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSaveAndReturn.Name = "tsbSaveAndReturn"
        Me.tsbSaveAndReturn.Size = New System.Drawing.Size(28, 28)
        Me.tsbSaveAndReturn.Text = "ToolStripButton1"
        '
        'tsbSaveAndStay
        '
        Me.tsbSaveAndStay.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSaveAndStay.Image = CType(resources.GetObject("tsbSaveAndStay.Image"), System.Drawing.Image)
        Me.tsbSaveAndStay.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSaveAndStay.Name = "tsbSaveAndStay"
        Me.tsbSaveAndStay.Size = New System.Drawing.Size(28, 28)
        Me.tsbSaveAndStay.Text = "ToolStripButton1"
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
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 31)
        '
        'tsbSelectAll
        '
        Me.tsbSelectAll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSelectAll.Image = CType(resources.GetObject("tsbSelectAll.Image"), System.Drawing.Image)
        Me.tsbSelectAll.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSelectAll.Name = "tsbSelectAll"
        Me.tsbSelectAll.Size = New System.Drawing.Size(28, 28)
        Me.tsbSelectAll.Text = "ToolStripButton1"
        '
        'tsbClearAll
        '
        Me.tsbClearAll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbClearAll.Image = CType(resources.GetObject("tsbClearAll.Image"), System.Drawing.Image)
        Me.tsbClearAll.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbClearAll.Name = "tsbClearAll"
        Me.tsbClearAll.Size = New System.Drawing.Size(28, 28)
        Me.tsbClearAll.Text = "ToolStripButton2"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 31)
        '
        'tsbPrintScreen
        '
        Me.tsbPrintScreen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPrintScreen.Image = CType(resources.GetObject("tsbPrintScreen.Image"), System.Drawing.Image)
        Me.tsbPrintScreen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPrintScreen.Name = "tsbPrintScreen"
        Me.tsbPrintScreen.Size = New System.Drawing.Size(28, 28)
        Me.tsbPrintScreen.Text = "ToolStripButton1"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.OptionsToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(264, 24)
        Me.MenuStrip1.TabIndex = 4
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
        Me.tsmExit.Size = New System.Drawing.Size(117, 22)
        Me.tsmExit.Text = "Exit"
        '
        'OptionsToolStripMenuItem
        '
        Me.OptionsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmSaveAndReturn, Me.tsmSaveAndStay, Me.ToolStripSeparator4, Me.tsmSelectAll, Me.tsmClearAll, Me.ToolStripSeparator3, Me.tsmPrintScreen})
        Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
        Me.OptionsToolStripMenuItem.Size = New System.Drawing.Size(61, 20)
        Me.OptionsToolStripMenuItem.Text = "Options"
        '
        'tsmSaveAndReturn
        '
        Me.tsmSaveAndReturn.Name = "tsmSaveAndReturn"
        Me.tsmSaveAndReturn.ShortcutKeyDisplayString = "F2"
        Me.tsmSaveAndReturn.ShortcutKeys = System.Windows.Forms.Keys.F2
        Me.tsmSaveAndReturn.Size = New System.Drawing.Size(178, 22)
        Me.tsmSaveAndReturn.Text = "Save and Return"
        '
        'tsmSaveAndStay
        '
        Me.tsmSaveAndStay.Name = "tsmSaveAndStay"
        Me.tsmSaveAndStay.ShortcutKeyDisplayString = "F9"
        Me.tsmSaveAndStay.ShortcutKeys = System.Windows.Forms.Keys.F9
        Me.tsmSaveAndStay.Size = New System.Drawing.Size(178, 22)
        Me.tsmSaveAndStay.Text = "Save and Stay"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(175, 6)
        '
        'tsmSelectAll
        '
        Me.tsmSelectAll.Name = "tsmSelectAll"
        Me.tsmSelectAll.ShortcutKeyDisplayString = "F7"
        Me.tsmSelectAll.ShortcutKeys = System.Windows.Forms.Keys.F7
        Me.tsmSelectAll.Size = New System.Drawing.Size(178, 22)
        Me.tsmSelectAll.Text = "Select All"
        '
        'tsmClearAll
        '
        Me.tsmClearAll.Name = "tsmClearAll"
        Me.tsmClearAll.ShortcutKeyDisplayString = "F8"
        Me.tsmClearAll.ShortcutKeys = System.Windows.Forms.Keys.F8
        Me.tsmClearAll.Size = New System.Drawing.Size(178, 22)
        Me.tsmClearAll.Text = "Clear All"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(175, 6)
        '
        'tsmPrintScreen
        '
        Me.tsmPrintScreen.Name = "tsmPrintScreen"
        Me.tsmPrintScreen.ShortcutKeyDisplayString = "Ctrl+P"
        Me.tsmPrintScreen.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.tsmPrintScreen.Size = New System.Drawing.Size(178, 22)
        Me.tsmPrintScreen.Text = "Print Screen"
        '
        'ckbHIVendorShipping
        '
        Me.ckbHIVendorShipping.AutoSize = True
        Me.ckbHIVendorShipping.Editable = True
        Me.ckbHIVendorShipping.Location = New System.Drawing.Point(19, 91)
        Me.ckbHIVendorShipping.Name = "ckbHIVendorShipping"
        Me.ckbHIVendorShipping.Size = New System.Drawing.Size(125, 17)
        Me.ckbHIVendorShipping.TabIndex = 3
        Me.ckbHIVendorShipping.Text = "Include Shipping info"
        Me.ckbHIVendorShipping.UseVisualStyleBackColor = True
        '
        'ckbHIVendorPhone
        '
        Me.ckbHIVendorPhone.AutoSize = True
        Me.ckbHIVendorPhone.Editable = True
        Me.ckbHIVendorPhone.Location = New System.Drawing.Point(19, 67)
        Me.ckbHIVendorPhone.Name = "ckbHIVendorPhone"
        Me.ckbHIVendorPhone.Size = New System.Drawing.Size(132, 17)
        Me.ckbHIVendorPhone.TabIndex = 2
        Me.ckbHIVendorPhone.Text = "Include Vendor Phone"
        Me.ckbHIVendorPhone.UseVisualStyleBackColor = True
        '
        'frmPOQuickView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(264, 451)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MinimumSize = New System.Drawing.Size(280, 420)
        Me.Name = "frmPOQuickView"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "PO Quick View Settings"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents ckbHIHeader As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents ckbHIHeaderLabels As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents ckbIIHeaderLabels As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents ckbIIItemData As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents ckbIIItemReceipt As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents ckbIIItemDesc As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents ckbIIItemAccount As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents ckbASHeaderLabels As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents ckbASItemAccount As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents tsbExit As ToolStripButton
    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents FileToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents tsmExit As ToolStripMenuItem
    Friend WithEvents OptionsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents tsmSaveAndReturn As ToolStripMenuItem
    Friend WithEvents tsmSaveAndStay As ToolStripMenuItem
    Friend WithEvents tsbSaveAndReturn As ToolStripButton
    Friend WithEvents tsbSaveAndStay As ToolStripButton
    Friend WithEvents tsmSelectAll As ToolStripMenuItem
    Friend WithEvents tsmClearAll As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents tsbSelectAll As ToolStripButton
    Friend WithEvents tsbClearAll As ToolStripButton
    Friend WithEvents tsmPrintScreen As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents tsbPrintScreen As ToolStripButton
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents ckbHIVendorShipping As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents ckbHIVendorPhone As TELTANORSystem.GUI.Controls.TELTANORCheckBox
End Class
