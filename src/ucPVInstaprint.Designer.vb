<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucPVInstaprint
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.grdPVInstaprint = New TELTANORSystem.GUI.Controls.TELTANORGridNET()
        CType(Me.grdPVInstaprint, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grdPVInstaprint
        '
        Me.grdPVInstaprint.AllowUserToAddRows = False
        Me.grdPVInstaprint.AllowUserToDeleteRows = False
        Me.grdPVInstaprint.BackgroundColor = System.Drawing.Color.White
        Me.grdPVInstaprint.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdPVInstaprint.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdPVInstaprint.Location = New System.Drawing.Point(0, 0)
        Me.grdPVInstaprint.Name = "grdPVInstaprint"
        Me.grdPVInstaprint.ReadOnly = True
        Me.grdPVInstaprint.RowHeadersVisible = False
        Me.grdPVInstaprint.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.grdPVInstaprint.Size = New System.Drawing.Size(700, 25)
        Me.grdPVInstaprint.TabIndex = 0
        '
        'ucPVInstaprint
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.grdPVInstaprint)
        Me.Name = "ucPVInstaprint"
        Me.Size = New System.Drawing.Size(700, 25)
        CType(Me.grdPVInstaprint, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grdPVInstaprint As TELTANORSystem.GUI.Controls.TELTANORGridNET
End Class
