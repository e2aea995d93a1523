Partial Class frmTCInfo
    Inherits System.Windows.Forms.Form

    Friend WithEvents qgTC As TELTANORSystem.GUI.Controls.TELTANORGridNET
    Friend WithEvents qcbBatchNumber As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents qtbInvoiceNo As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel1 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qtbDescription As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel3 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel4 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents _PVDetailBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents inpMain As TELTANORSystem.TELTANORInstaPrint
    Friend WithEvents qacAccount As TELTANORSystem.GUI.Controls.TELTANORAccountClass
    Friend WithEvents lblBatchEnvironment As System.Windows.Forms.Label
    Friend WithEvents qcbBatchRefresh As TELTANORSystem.GUI.Controls.TELTANORCommandButton
    Friend WithEvents qdpInvoiceDate As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
    Friend WithEvents qcbWarrantNo As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents qtbBatchNumber As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel2 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents BackgroundWorker2 As System.ComponentModel.BackgroundWorker
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents tsbSaveandReturn As ToolStripButton
    Friend WithEvents tsbSaveandStay As ToolStripButton
    Friend WithEvents tsbChange As ToolStripButton
    Friend WithEvents tsbInspect As ToolStripButton
    Friend WithEvents tsSeparator As ToolStripSeparator
    Friend WithEvents tsbPrintScreen As ToolStripButton
    Friend WithEvents tsbGridOutput As ToolStripButton
    Friend WithEvents tsbInstaprint As ToolStripButton
    Friend WithEvents tsSeparator1 As ToolStripSeparator
    Friend WithEvents tsbFirst As ToolStripButton
    Friend WithEvents tsbPrevious As ToolStripButton
    Friend WithEvents tsbNext As ToolStripButton
    Friend WithEvents tsbLast As ToolStripButton
    Friend WithEvents tsPVInfo As ToolStrip
    Friend WithEvents FileToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ExitMenuItem As ToolStripMenuItem
    Friend WithEvents OptionsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SaveAndReturnMenuItem As ToolStripMenuItem
    Friend WithEvents SaveAndStayMenuItem As ToolStripMenuItem
    Friend WithEvents ChangeMenuItem As ToolStripMenuItem
    Friend WithEvents InspectMenuItem As ToolStripMenuItem
End Class
