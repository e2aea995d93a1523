Partial Class frmPVInfoX
    Inherits System.Windows.Forms.Form

    Friend WithEvents qtbLocalUse As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents qcbBatchNumber As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents qtbPayvoucher As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents qlLocalUse As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel1 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qtbDescription As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel3 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel4 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorPanel1 As TELTANORSystem.GUI.Controls.TELTANORPanel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtTotalNetPayment As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents txtTotalPayment As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents qgPV As TELTANORSystem.GUI.Controls.TELTANORGridNET
    Friend WithEvents tsGrid As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbDeleteRow As System.Windows.Forms.ToolStripButton
    Friend WithEvents ccPVLines As TELTANORSystem.GUI.Controls.TELTANORControlContainer
    Friend WithEvents BackgroundWorker2 As System.ComponentModel.BackgroundWorker
    Friend WithEvents tsmGridOutput As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents qlPercent As System.Windows.Forms.Label
    Friend WithEvents tsbAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsmAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmrGridAcctFocus As System.Windows.Forms.Timer
    Friend WithEvents tmrCheckBox As System.Windows.Forms.Timer
    Friend WithEvents UcVendorDisplay1 As ucVendorDisplay
    Friend WithEvents tsbStopVendorLookup As System.Windows.Forms.ToolStripButton
    Friend WithEvents qlPaymentDue As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qdpPaymentDue As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
    Friend WithEvents cmsGrid As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuDefaultColumnOrder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDefaultColumnWidths As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuAutoSizeColumns As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAutoSizeRows As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAutoSizeColumn As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAutoSizeSelectedRow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbExit As System.Windows.Forms.ToolStripButton
End Class
