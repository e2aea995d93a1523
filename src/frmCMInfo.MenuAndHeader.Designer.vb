Partial Class frmCMInfo
    Inherits System.Windows.Forms.Form

    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveAndReturnMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveAndStayMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChangeMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InspectMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PrintScreenMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents FirstRecordMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PreviousRecordMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NextRecordMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LastRecordMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsPVInfo As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbSaveandReturn As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbSaveandStay As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbChange As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbInspect As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbPrintScreen As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbGridOutput As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbInstaprint As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbFirst As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbPrevious As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbNext As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbLast As System.Windows.Forms.ToolStripButton
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents inpMain As TELTANORSystem.TELTANORInstaPrint
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents qacAccount As TELTANORSystem.GUI.Controls.TELTANORAccountClass
    Friend WithEvents lblBatchEnvironment As System.Windows.Forms.Label
    Friend WithEvents qcbBatchRefresh As TELTANORSystem.GUI.Controls.TELTANORCommandButton
    Friend WithEvents qdpInvoiceDate As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
    Friend WithEvents qcbWarrantNo As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents qtbBatchNumber As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel2 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qcbBatchNumber As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents qtbInvoiceNo As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents qtbDescription As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel1 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel3 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel4 As TELTANORSystem.GUI.Controls.TELTANORLabel

End Class
