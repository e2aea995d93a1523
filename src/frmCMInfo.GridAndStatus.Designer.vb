Partial Class frmCMInfo
    Inherits System.Windows.Forms.Form

    Friend WithEvents qgCM As TELTANORSystem.GUI.Controls.TELTANORGridNET
    Friend WithEvents ccPVLines As TELTANORSystem.GUI.Controls.TELTANORControlContainer
    Friend WithEvents _PVDetailBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents BackgroundWorker2 As System.ComponentModel.BackgroundWorker
    Friend WithEvents DeleteRecordMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbDelete As System.Windows.Forms.ToolStripButton
    Friend WithEvents lblAuditInfo As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents tsGrid As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbDeleteRow As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents mnuOptions_GridOutput As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOptions_Instaprint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmrGridAcctFocus As System.Windows.Forms.Timer
    Friend WithEvents UcVendorDisplay1 As ucVendorDisplay
    Friend WithEvents tsbStopVendorLookup As System.Windows.Forms.ToolStripButton
    Friend WithEvents qlPaymentDue As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qdpPaymentDue As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents mnuDefaultColumnOrder As ToolStripMenuItem
    Friend WithEvents mnuDefaultColumnWidths As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents mnuAutoSizeColumns As ToolStripMenuItem
    Friend WithEvents mnuAutoSizeRows As ToolStripMenuItem
    Friend WithEvents mnuAutoSizeColumn As ToolStripMenuItem
    Friend WithEvents mnuAutoSizeSelectedRow As ToolStripMenuItem
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents tsslTaxIDTitle As ToolStripStatusLabel
    Friend WithEvents tsslTaxID As ToolStripStatusLabel
    Friend WithEvents tsslDatePaidTitle As ToolStripStatusLabel
    Friend WithEvents tsslDatePaid As ToolStripStatusLabel
    Friend WithEvents tsslHoldFlag As ToolStripStatusLabel
    Friend WithEvents tsslWarrantNoTitle As ToolStripStatusLabel
    Friend WithEvents tsslWarrantNo As ToolStripStatusLabel
    Friend WithEvents tsmAdd As ToolStripMenuItem
    Friend WithEvents tsbAdd As ToolStripButton
    Friend WithEvents tsmAddFrom As ToolStripMenuItem
    Friend WithEvents tsbAddFrom As ToolStripButton
    Friend WithEvents ContextMenuStrip_MessagePanel As ContextMenuStrip
    Friend WithEvents cmsMessagePanel_Copy As ToolStripMenuItem
End Class
