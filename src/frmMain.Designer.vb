<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.msMain = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmRetrieveData = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmStop = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmAdd = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmAddFrom = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmSep1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmFY = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmResetFY = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmIncreaseRCBalance = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmSep2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuPreferences = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuView = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewSearchStatus = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewMessages = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPOQuickViewSettings = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsMain = New System.Windows.Forms.ToolStrip()
        Me.tsbSearch = New System.Windows.Forms.ToolStripButton()
        Me.tsbStop = New System.Windows.Forms.ToolStripButton()
        Me.tsbAdd = New System.Windows.Forms.ToolStripButton()
        Me.tsbAddFrom = New System.Windows.Forms.ToolStripButton()
        Me.tsbDelete = New System.Windows.Forms.ToolStripButton()
        Me.tslFY = New System.Windows.Forms.ToolStripLabel()
        Me.tcbFY = New System.Windows.Forms.ToolStripComboBox()
        Me.tsbResetFY = New System.Windows.Forms.ToolStripButton()
        Me.ssMain = New System.Windows.Forms.StatusStrip()
        Me.tsslStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsslIndicator = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsslDistrict = New System.Windows.Forms.ToolStripStatusLabel()
        Me.scMain = New System.Windows.Forms.SplitContainer()
        Me.tvMain = New System.Windows.Forms.TreeView()
        Me.pSearchResults = New System.Windows.Forms.Panel()
        Me.pCriteria = New System.Windows.Forms.Panel()
        Me.inpMain = New TELTANORSystem.TELTANORInstaPrint()
        Me.scMain.Panel1.SuspendLayout()
        Me.scMain.Panel2.SuspendLayout()
        Me.scMain.SuspendLayout()
        Me.msMain.SuspendLayout()
        Me.tsMain.SuspendLayout()
        Me.ssMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'msMain
        '
        Me.msMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuView, Me.mnuHelp})
        Me.msMain.Name = "msMain"
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmRetrieveData, Me.tsmStop, Me.tsmAdd, Me.tsmAddFrom, Me.tsmDelete, Me.tsmSep1, Me.tsmFY, Me.tsmResetFY, Me.tsmIncreaseRCBalance, Me.tsmSep2, Me.mnuPreferences, Me.mnuExit})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Text = "&File"
        Me.tsmRetrieveData.Name = "tsmRetrieveData"
        Me.tsmRetrieveData.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.tsmRetrieveData.Text = "&Retrieve Data"
        Me.tsmStop.Enabled = False
        Me.tsmStop.Name = "tsmStop"
        Me.tsmStop.Text = "&Stop Searching"
        Me.tsmAdd.Name = "tsmAdd"
        Me.tsmAdd.Text = "&Add"
        Me.tsmAddFrom.Name = "tsmAddFrom"
        Me.tsmAddFrom.Text = "Add &From"
        Me.tsmDelete.Name = "tsmDelete"
        Me.tsmDelete.Text = "&Delete"
        Me.tsmSep1.Name = "tsmSep1"
        Me.tsmFY.Name = "tsmFY"
        Me.tsmFY.Text = "Change Fiscal &Year"
        Me.tsmResetFY.Name = "tsmResetFY"
        Me.tsmResetFY.Text = "Reset Fiscal Year"
        Me.tsmIncreaseRCBalance.Name = "tsmIncreaseRCBalance"
        Me.tsmIncreaseRCBalance.Text = "Increase Revolving Cash &Balance..."
        Me.tsmSep2.Name = "tsmSep2"
        Me.mnuPreferences.Name = "mnuPreferences"
        Me.mnuPreferences.Text = "&Preferences..."
        Me.mnuExit.Name = "mnuExit"
        Me.mnuExit.Text = "E&xit"
        '
        'mnuView
        '
        Me.mnuView.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuViewSearchStatus, Me.mnuViewMessages, Me.mnuPOQuickViewSettings})
        Me.mnuView.Name = "mnuView"
        Me.mnuView.Text = "&View"
        Me.mnuViewSearchStatus.CheckOnClick = True
        Me.mnuViewSearchStatus.Name = "mnuViewSearchStatus"
        Me.mnuViewSearchStatus.Text = "&Search Status"
        Me.mnuViewMessages.Name = "mnuViewMessages"
        Me.mnuViewMessages.Text = "Displayed &Messages"
        Me.mnuPOQuickViewSettings.Name = "mnuPOQuickViewSettings"
        Me.mnuPOQuickViewSettings.Text = "PO &Quick View Settings..."
        '
        'mnuHelp
        '
        Me.mnuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAbout})
        Me.mnuHelp.Name = "mnuHelp"
        Me.mnuHelp.Text = "&Help"
        Me.mnuAbout.Name = "mnuAbout"
        Me.mnuAbout.Text = "&About..."
        '
        'tsMain
        '
        Me.tsMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbSearch, Me.tsbStop, Me.tsbAdd, Me.tsbAddFrom, Me.tsbDelete, Me.tslFY, Me.tcbFY, Me.tsbResetFY})
        Me.tsMain.Name = "tsMain"
        Me.tsbSearch.Name = "tsbSearch"
        Me.tsbSearch.Text = "Search"
        Me.tsbStop.Enabled = False
        Me.tsbStop.Name = "tsbStop"
        Me.tsbStop.Text = "Stop"
        Me.tsbAdd.Name = "tsbAdd"
        Me.tsbAdd.Text = "Add"
        Me.tsbAddFrom.Name = "tsbAddFrom"
        Me.tsbAddFrom.Text = "Add From"
        Me.tsbDelete.Name = "tsbDelete"
        Me.tsbDelete.Text = "Delete"
        Me.tslFY.Name = "tslFY"
        Me.tslFY.Text = "Fiscal Year"
        Me.tcbFY.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tcbFY.Name = "tcbFY"
        Me.tcbFY.Size = New System.Drawing.Size(70, 25)
        Me.tsbResetFY.Name = "tsbResetFY"
        Me.tsbResetFY.Text = "Reset FY"
        '
        'ssMain
        '
        Me.ssMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsslStatus, Me.tsslIndicator, Me.tsslDistrict})
        Me.ssMain.Name = "ssMain"
        Me.tsslStatus.Name = "tsslStatus"
        Me.tsslStatus.Spring = True
        Me.tsslStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tsslIndicator.Name = "tsslIndicator"
        Me.tsslDistrict.Name = "tsslDistrict"
        '
        'scMain
        '
        Me.scMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.scMain.Name = "scMain"
        Me.scMain.Panel1.Controls.Add(Me.tvMain)
        Me.scMain.Panel2.Controls.Add(Me.pSearchResults)
        Me.scMain.Panel2.Controls.Add(Me.pCriteria)
        Me.scMain.Panel2.Controls.Add(Me.inpMain)
        Me.scMain.Size = New System.Drawing.Size(1000, 600)
        Me.scMain.SplitterDistance = 220
        '
        'tvMain
        '
        Me.tvMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvMain.HideSelection = False
        Me.tvMain.Name = "tvMain"
        '
        'pSearchResults
        '
        Me.pSearchResults.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pSearchResults.Name = "pSearchResults"
        '
        'pCriteria
        '
        Me.pCriteria.AutoScroll = True
        Me.pCriteria.Dock = System.Windows.Forms.DockStyle.Top
        Me.pCriteria.Name = "pCriteria"
        Me.pCriteria.Size = New System.Drawing.Size(776, 0)
        '
        'inpMain
        '
        Me.inpMain.Name = "inpMain"
        Me.inpMain.Visible = False
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1180, 760)
        Me.Controls.Add(Me.scMain)
        Me.Controls.Add(Me.tsMain)
        Me.Controls.Add(Me.msMain)
        Me.Controls.Add(Me.ssMain)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.msMain
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Accounts Payable"
        Me.scMain.Panel1.ResumeLayout(False)
        Me.scMain.Panel2.ResumeLayout(False)
        Me.scMain.ResumeLayout(False)
        Me.msMain.ResumeLayout(False)
        Me.msMain.PerformLayout()
        Me.tsMain.ResumeLayout(False)
        Me.tsMain.PerformLayout()
        Me.ssMain.ResumeLayout(False)
        Me.ssMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents msMain As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmRetrieveData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmStop As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmAddFrom As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmSep1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmFY As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmResetFY As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmIncreaseRCBalance As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmSep2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuPreferences As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewSearchStatus As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewMessages As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPOQuickViewSettings As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsMain As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbSearch As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbStop As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbAddFrom As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbDelete As System.Windows.Forms.ToolStripButton
    Friend WithEvents tslFY As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tcbFY As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents tsbResetFY As System.Windows.Forms.ToolStripButton
    Friend WithEvents ssMain As System.Windows.Forms.StatusStrip
    Friend WithEvents tsslStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tsslIndicator As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tsslDistrict As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents scMain As System.Windows.Forms.SplitContainer
    Friend WithEvents tvMain As System.Windows.Forms.TreeView
    Friend WithEvents pSearchResults As System.Windows.Forms.Panel
    Friend WithEvents pCriteria As System.Windows.Forms.Panel
    Friend WithEvents inpMain As TELTANORSystem.TELTANORInstaPrint
End Class
