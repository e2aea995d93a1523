<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucPVImport
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.components = New System.ComponentModel.Container()
        Me.btnImport = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tcsmMakeTheButtonFullSize = New System.Windows.Forms.ToolStripMenuItem()
        Me.tcsmMakeTheButtonNormalSize = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnImport
        '
        Me.btnImport.ContextMenuStrip = Me.ContextMenuStrip1
        Me.btnImport.Location = New System.Drawing.Point(0, 0)
        Me.btnImport.Name = "btnImport"
        Me.btnImport.Size = New System.Drawing.Size(150, 33)
        Me.btnImport.TabIndex = 0
        Me.btnImport.Text = "Import Pay Vouchers"
        Me.btnImport.UseVisualStyleBackColor = True
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tcsmMakeTheButtonFullSize, Me.tcsmMakeTheButtonNormalSize})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(226, 48)
        '
        'tcsmMakeTheButtonFullSize
        '
        Me.tcsmMakeTheButtonFullSize.Name = "tcsmMakeTheButtonFullSize"
        Me.tcsmMakeTheButtonFullSize.Size = New System.Drawing.Size(225, 22)
        Me.tcsmMakeTheButtonFullSize.Text = "Make the button Full Size"
        '
        'tcsmMakeTheButtonNormalSize
        '
        Me.tcsmMakeTheButtonNormalSize.Name = "tcsmMakeTheButtonNormalSize"
        Me.tcsmMakeTheButtonNormalSize.Size = New System.Drawing.Size(225, 22)
        Me.tcsmMakeTheButtonNormalSize.Text = "Make the button normal size"
        '
        'ucPVImport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.btnImport)
        Me.Name = "ucPVImport"
        Me.Size = New System.Drawing.Size(150, 33)
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnImport As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tcsmMakeTheButtonFullSize As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tcsmMakeTheButtonNormalSize As System.Windows.Forms.ToolStripMenuItem

End Class
