<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucBatchInfoLabel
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
        Me.qlBatchInfo = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.picBatchInfo = New System.Windows.Forms.PictureBox()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tscmUpRight = New System.Windows.Forms.ToolStripMenuItem()
        Me.tscmUpLeft = New System.Windows.Forms.ToolStripMenuItem()
        Me.tscmDownRight = New System.Windows.Forms.ToolStripMenuItem()
        Me.tscmDownLeft = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.picBatchInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'qlBatchInfo
        '
        Me.qlBatchInfo.AutoSize = True
        Me.qlBatchInfo.BackColor = System.Drawing.Color.PaleTurquoise
        Me.qlBatchInfo.BorderColor = System.Drawing.Color.DarkCyan
        Me.qlBatchInfo.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Solid
        Me.qlBatchInfo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.qlBatchInfo.BorderWidth = 5.0!
        Me.qlBatchInfo.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.qlBatchInfo.ForeColor = System.Drawing.Color.Black
        Me.qlBatchInfo.Location = New System.Drawing.Point(16, 0)
        Me.qlBatchInfo.Name = "qlBatchInfo"
        Me.qlBatchInfo.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlBatchInfo.Size = New System.Drawing.Size(24, 15)
        Me.qlBatchInfo.TabIndex = 0
        Me.qlBatchInfo.Text = "OK"
        Me.qlBatchInfo.WillDrawBorder = True
        '
        'picBatchInfo
        '
        Me.picBatchInfo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.picBatchInfo.ContextMenuStrip = Me.ContextMenuStrip1
        Me.picBatchInfo.Image = My.Resources.Resources.bmpINFO16
        Me.picBatchInfo.Location = New System.Drawing.Point(0, 0)
        Me.picBatchInfo.Margin = New System.Windows.Forms.Padding(0)
        Me.picBatchInfo.Name = "picBatchInfo"
        Me.picBatchInfo.Size = New System.Drawing.Size(16, 16)
        Me.picBatchInfo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picBatchInfo.TabIndex = 27
        Me.picBatchInfo.TabStop = False
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tscmUpRight, Me.tscmUpLeft, Me.tscmDownRight, Me.tscmDownLeft})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.ShowCheckMargin = True
        Me.ContextMenuStrip1.ShowImageMargin = False
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(139, 92)
        '
        'tscmUpRight
        '
        Me.tscmUpRight.Checked = True
        Me.tscmUpRight.CheckOnClick = True
        Me.tscmUpRight.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tscmUpRight.Name = "tscmUpRight"
        Me.tscmUpRight.Size = New System.Drawing.Size(138, 22)
        Me.tscmUpRight.Text = "Up-Right"
        Me.tscmUpRight.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tscmUpLeft
        '
        Me.tscmUpLeft.CheckOnClick = True
        Me.tscmUpLeft.Name = "tscmUpLeft"
        Me.tscmUpLeft.Size = New System.Drawing.Size(138, 22)
        Me.tscmUpLeft.Text = "Up-Left"
        Me.tscmUpLeft.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tscmDownRight
        '
        Me.tscmDownRight.CheckOnClick = True
        Me.tscmDownRight.Name = "tscmDownRight"
        Me.tscmDownRight.Size = New System.Drawing.Size(138, 22)
        Me.tscmDownRight.Text = "Down-Right"
        Me.tscmDownRight.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tscmDownLeft
        '
        Me.tscmDownLeft.CheckOnClick = True
        Me.tscmDownLeft.Name = "tscmDownLeft"
        Me.tscmDownLeft.Size = New System.Drawing.Size(138, 22)
        Me.tscmDownLeft.Text = "Down-Left"
        Me.tscmDownLeft.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ucBatchInfoLabel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.PaleTurquoise
        Me.Controls.Add(Me.picBatchInfo)
        Me.Controls.Add(Me.qlBatchInfo)
        Me.Name = "ucBatchInfoLabel"
        Me.Size = New System.Drawing.Size(16, 16)
        CType(Me.picBatchInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents picBatchInfo As PictureBox
    Friend WithEvents qlBatchInfo As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents tscmUpRight As ToolStripMenuItem
    Friend WithEvents tscmUpLeft As ToolStripMenuItem
    Friend WithEvents tscmDownRight As ToolStripMenuItem
    Friend WithEvents tscmDownLeft As ToolStripMenuItem
End Class
