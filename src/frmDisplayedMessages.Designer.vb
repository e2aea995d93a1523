<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDisplayedMessages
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDisplayedMessages))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOptions = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmInstaprint = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmRefresh = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmClearAllEntries = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmTextSize = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmTextSizeBigger = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmTextSizeSmaller = New System.Windows.Forms.ToolStripMenuItem()
        Me.qtbMessages = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.inpMain = New TELTANORSystem.TELTANORInstaPrint()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tsbExit = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbRefresh = New System.Windows.Forms.ToolStripButton()
        Me.tsbClearAllEntries = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbInstaprint = New System.Windows.Forms.ToolStripButton()
        Me.MenuStrip1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuOptions})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(524, 24)
        Me.MenuStrip1.TabIndex = 0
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
        Me.mnuOptions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmInstaprint, Me.tsmRefresh, Me.tsmClearAllEntries, Me.tsmTextSize})
        Me.mnuOptions.Name = "mnuOptions"
        Me.mnuOptions.Size = New System.Drawing.Size(61, 20)
        Me.mnuOptions.Text = "Options"
        '
        'tsmInstaprint
        '
        Me.tsmInstaprint.Name = "tsmInstaprint"
        Me.tsmInstaprint.ShortcutKeyDisplayString = "Ctrl+F11"
        Me.tsmInstaprint.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F11), System.Windows.Forms.Keys)
        Me.tsmInstaprint.Size = New System.Drawing.Size(205, 22)
        Me.tsmInstaprint.Text = "InstaPrint"
        '
        'tsmRefresh
        '
        Me.tsmRefresh.Name = "tsmRefresh"
        Me.tsmRefresh.ShortcutKeyDisplayString = "F5"
        Me.tsmRefresh.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.tsmRefresh.Size = New System.Drawing.Size(205, 22)
        Me.tsmRefresh.Text = "Refresh"
        '
        'tsmClearAllEntries
        '
        Me.tsmClearAllEntries.Name = "tsmClearAllEntries"
        Me.tsmClearAllEntries.ShortcutKeyDisplayString = "Ctrl+Del"
        Me.tsmClearAllEntries.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Delete), System.Windows.Forms.Keys)
        Me.tsmClearAllEntries.Size = New System.Drawing.Size(205, 22)
        Me.tsmClearAllEntries.Text = "Clear all Entries"
        Me.tsmClearAllEntries.ToolTipText = "Clear all entries from the Displayed Messages list"
        '
        'tsmTextSize
        '
        Me.tsmTextSize.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmTextSizeBigger, Me.tsmTextSizeSmaller})
        Me.tsmTextSize.Name = "tsmTextSize"
        Me.tsmTextSize.Size = New System.Drawing.Size(205, 22)
        Me.tsmTextSize.Text = "Text Size"
        '
        'tsmTextSizeBigger
        '
        Me.tsmTextSizeBigger.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.tsmTextSizeBigger.Name = "tsmTextSizeBigger"
        Me.tsmTextSizeBigger.ShortcutKeyDisplayString = "Ctrl+Plus"
        Me.tsmTextSizeBigger.Size = New System.Drawing.Size(181, 24)
        Me.tsmTextSizeBigger.Text = "Bigger"
        '
        'tsmTextSizeSmaller
        '
        Me.tsmTextSizeSmaller.Font = New System.Drawing.Font("Segoe UI", 8.0!)
        Me.tsmTextSizeSmaller.Name = "tsmTextSizeSmaller"
        Me.tsmTextSizeSmaller.ShortcutKeyDisplayString = "Ctrl+Minus"
        Me.tsmTextSizeSmaller.Size = New System.Drawing.Size(181, 24)
        Me.tsmTextSizeSmaller.Text = "Smaller"
        '
        'qtbMessages
        '
        Me.qtbMessages.AllowNegativeNumbers = False
        Me.qtbMessages.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.qtbMessages.AssociateLabel = Nothing
        Me.qtbMessages.AssociateLabelAutoSize = False
        Me.qtbMessages.AssociateLabelHighlightOnFocus = False
        Me.qtbMessages.AssociateLabelPadding = 0
        Me.qtbMessages.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.CPL_AUTO
        Me.qtbMessages.AssociateLabelText = Nothing
        Me.qtbMessages.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbMessages.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbMessages.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbMessages.ChangeBackColorOnFocus = True
        Me.qtbMessages.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.CP_NONE
        Me.qtbMessages.Editable = True
        Me.qtbMessages.EnforceLowerCase = False
        Me.qtbMessages.EnforceNormalCase = False
        Me.qtbMessages.EnforceUpperCase = False
        Me.qtbMessages.HasAssociateLabel = False
        Me.qtbMessages.Location = New System.Drawing.Point(0, 55)
        Me.qtbMessages.MoneyPrecision = 2
        Me.qtbMessages.Multiline = True
        Me.qtbMessages.Name = "qtbMessages"
        Me.qtbMessages.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.qtbMessages.Size = New System.Drawing.Size(524, 355)
        Me.qtbMessages.TabIndex = 1
        Me.qtbMessages.WordWrap = False
        '
        'inpMain
        '
        Me.inpMain.Caption = Nothing
        Me.inpMain.FileSaveLocation = Nothing
        Me.inpMain.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.inpMain.FormHeight = 0
        Me.inpMain.FormLeft = 0
        Me.inpMain.FormTop = 0
        Me.inpMain.FormWidth = 0
        Me.inpMain.Location = New System.Drawing.Point(0, 0)
        Me.inpMain.Name = "inpMain"
        Me.inpMain.Size = New System.Drawing.Size(10, 10)
        Me.inpMain.TabIndex = 35
        Me.inpMain.Visible = False
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbExit, Me.ToolStripSeparator2, Me.tsbRefresh, Me.tsbClearAllEntries, Me.ToolStripSeparator1, Me.tsbInstaprint})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(524, 31)
        Me.ToolStrip1.TabIndex = 36
        Me.ToolStrip1.Text = "ToolStrip1"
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
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 31)
        '
        'tsbRefresh
        '
        Me.tsbRefresh.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbRefresh.Image = CType(resources.GetObject("tsbRefresh.Image"), System.Drawing.Image)
        Me.tsbRefresh.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbRefresh.Name = "tsbRefresh"
        Me.tsbRefresh.Size = New System.Drawing.Size(28, 28)
        Me.tsbRefresh.Text = "ToolStripButton1"
        '
        'tsbClearAllEntries
        '
        Me.tsbClearAllEntries.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbClearAllEntries.Image = CType(resources.GetObject("tsbClearAllEntries.Image"), System.Drawing.Image)
        Me.tsbClearAllEntries.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbClearAllEntries.Name = "tsbClearAllEntries"
        Me.tsbClearAllEntries.Size = New System.Drawing.Size(28, 28)
        Me.tsbClearAllEntries.Text = "ToolStripButton1"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 31)
        '
        'tsbInstaprint
        '
        Me.tsbInstaprint.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbInstaprint.Image = CType(resources.GetObject("tsbInstaprint.Image"), System.Drawing.Image)
        Me.tsbInstaprint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbInstaprint.Name = "tsbInstaprint"
        Me.tsbInstaprint.Size = New System.Drawing.Size(28, 28)
        Me.tsbInstaprint.Text = "ToolStripButton2"
        '
        'frmDisplayedMessages
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(524, 412)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.inpMain)
        Me.Controls.Add(Me.qtbMessages)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MinimumSize = New System.Drawing.Size(255, 200)
        Me.Name = "frmDisplayedMessages"
        Me.Text = "Displayed Messages"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents qtbMessages As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents mnuOptions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents inpMain As TELTANORSystem.TELTANORInstaPrint
    Friend WithEvents tsmInstaprint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbExit As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbInstaprint As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsmRefresh As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbRefresh As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsmClearAllEntries As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbClearAllEntries As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmTextSize As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmTextSizeBigger As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmTextSizeSmaller As System.Windows.Forms.ToolStripMenuItem
End Class
