Partial Class frmChangePCL020
    Inherits System.Windows.Forms.Form

    Friend WithEvents qtbAcctBal As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents lblBatchEnvironment As System.Windows.Forms.Label
    Friend WithEvents qcbDiscountFlag As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents qtbDescription As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel3 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel4 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qtbPayment As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel6 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qdpInvoiceDate As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
    Friend WithEvents TeltanorLabel10 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents tsCLPayments As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbSaveandReturn As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbSaveandStay As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbPrintScreen As System.Windows.Forms.ToolStripButton
    Friend WithEvents TeltanorLabel7 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qcbBatchNumber As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents qcb1099 As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents TeltanorLabel8 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel5 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qcbStatus As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents qtbLiquidate As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel1 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel2 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qcbBatchRefresh As TELTANORSystem.GUI.Controls.TELTANORCommandButton
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveAndReturnMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveAndStayMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PrintScreenMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents qcbUseTax As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents qtbDiscount As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents txtRecon As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel12 As TELTANORSystem.GUI.Controls.TELTANORLabel

End Class
