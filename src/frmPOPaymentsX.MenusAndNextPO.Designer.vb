Partial Class frmPOPaymentsX
    Inherits System.Windows.Forms.Form

    Friend WithEvents NextRecordMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LastRecordMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddRecordMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OverridePWMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TeltanorLabel4 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents cmsChange As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmChange As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmResetAmounts As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmSpecial As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmAllowChangeToPaymentLinesPriorToTheLastLine As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmInstaprint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmrGridAcctFocus As System.Windows.Forms.Timer
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuDefaultColumnOrder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDefaultColumnWidths As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuAutoSizeColumns As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAutoSizeRows As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAutoSizeColumn As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAutoSizeSelectedRow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuInspect As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuChangeLine As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDeleteLine As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAddLine As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuGridOutput As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents scHeaderAccounts As System.Windows.Forms.SplitContainer
    Friend WithEvents UcVendorDisplay1 As ucVendorDisplay
    Friend WithEvents cmnuPOQuickViewCurrent As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents inpMain As TELTANORSystem.TELTANORInstaPrint
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tslNextPO As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tstNextPO As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents tsbNextPOGet As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsmPOQuickViewCurrent As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbNextPOQuickView As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbPOQuickViewCurrent As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmNextPOGet As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmNextPOQuickView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmrReenableSave As System.Windows.Forms.Timer
    Friend WithEvents tstNextPOLine As System.Windows.Forms.ToolStripTextBox

End Class
