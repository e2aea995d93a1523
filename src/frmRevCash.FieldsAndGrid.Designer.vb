Partial Class frmRevCash
    Inherits System.Windows.Forms.Form

    Friend WithEvents qtbLocalUse As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents qcbBatchNumber As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents qtbTNXNo As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents qlLocalUse As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel1 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qtbDescription As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel3 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel4 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qgPV As TELTANORSystem.GUI.Controls.TELTANORGridNET
    Friend WithEvents _PVDetailBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuUserSec As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuUS_AccessFlag As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuUS_AllowAddRC As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuUS_AllowDeleteRC As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuUS_AllowIncreaseRCBalance As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuUS_AllowChangeUnpaidRC As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents mnuOptions_WrapRecords As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbStopVendorLookup As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbStopAccountLookup As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsGrid As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbDeleteRow As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbAddRow As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuOptions_AddNewRC As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txtLog As System.Windows.Forms.TextBox
    Friend WithEvents tmrGridVendor As System.Windows.Forms.Timer
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuOptions_DoubleClickForLookup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuGridDefaultColumnWidths As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDefaultColumnOrder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOptions_GridOutput As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOptions_Instaprint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmrGridAcctFocus As System.Windows.Forms.Timer
    Friend WithEvents UcVendorDisplay1 As ucVendorDisplay
    Friend WithEvents mnuOptions_DeleteRC As System.Windows.Forms.ToolStripMenuItem
End Class
