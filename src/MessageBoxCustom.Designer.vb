<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MessageBoxCustom
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Yes = New System.Windows.Forms.Button()
        Me.No = New System.Windows.Forms.Button()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.Abort = New System.Windows.Forms.Button()
        Me.Retry = New System.Windows.Forms.Button()
        Me.Ignore = New System.Windows.Forms.Button()
        Me.OK = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Additional = New System.Windows.Forms.Button()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Location = New System.Drawing.Point(14, 28)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(62, 50)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'Yes
        '
        Me.Yes.AutoSize = True
        Me.Yes.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.Yes.Location = New System.Drawing.Point(0, 102)
        Me.Yes.Name = "Yes"
        Me.Yes.Size = New System.Drawing.Size(75, 23)
        Me.Yes.TabIndex = 2
        Me.Yes.Text = "Yes"
        Me.Yes.UseVisualStyleBackColor = True
        Me.Yes.Visible = False
        '
        'No
        '
        Me.No.AutoSize = True
        Me.No.DialogResult = System.Windows.Forms.DialogResult.No
        Me.No.Location = New System.Drawing.Point(0, 125)
        Me.No.Name = "No"
        Me.No.Size = New System.Drawing.Size(75, 23)
        Me.No.TabIndex = 3
        Me.No.Text = "No"
        Me.No.UseVisualStyleBackColor = True
        Me.No.Visible = False
        '
        'Cancel
        '
        Me.Cancel.AutoSize = True
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.Location = New System.Drawing.Point(0, 240)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(75, 23)
        Me.Cancel.TabIndex = 8
        Me.Cancel.Text = "Cancel"
        Me.Cancel.UseVisualStyleBackColor = True
        Me.Cancel.Visible = False
        '
        'Abort
        '
        Me.Abort.AutoSize = True
        Me.Abort.DialogResult = System.Windows.Forms.DialogResult.Abort
        Me.Abort.Location = New System.Drawing.Point(0, 148)
        Me.Abort.Name = "Abort"
        Me.Abort.Size = New System.Drawing.Size(75, 23)
        Me.Abort.TabIndex = 4
        Me.Abort.Text = "Abort"
        Me.Abort.UseVisualStyleBackColor = True
        Me.Abort.Visible = False
        '
        'Retry
        '
        Me.Retry.AutoSize = True
        Me.Retry.DialogResult = System.Windows.Forms.DialogResult.Retry
        Me.Retry.Location = New System.Drawing.Point(0, 171)
        Me.Retry.Name = "Retry"
        Me.Retry.Size = New System.Drawing.Size(75, 23)
        Me.Retry.TabIndex = 5
        Me.Retry.Text = "Retry"
        Me.Retry.UseVisualStyleBackColor = True
        Me.Retry.Visible = False
        '
        'Ignore
        '
        Me.Ignore.AutoSize = True
        Me.Ignore.DialogResult = System.Windows.Forms.DialogResult.Ignore
        Me.Ignore.Location = New System.Drawing.Point(0, 194)
        Me.Ignore.Name = "Ignore"
        Me.Ignore.Size = New System.Drawing.Size(75, 23)
        Me.Ignore.TabIndex = 6
        Me.Ignore.Text = "Ignore"
        Me.Ignore.UseVisualStyleBackColor = True
        Me.Ignore.Visible = False
        '
        'OK
        '
        Me.OK.AutoSize = True
        Me.OK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OK.Location = New System.Drawing.Point(0, 79)
        Me.OK.Name = "OK"
        Me.OK.Size = New System.Drawing.Size(75, 23)
        Me.OK.TabIndex = 1
        Me.OK.Text = "OK"
        Me.OK.UseVisualStyleBackColor = True
        Me.OK.Visible = False
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 1
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.Color.LemonChiffon
        Me.TextBox1.Location = New System.Drawing.Point(84, 28)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox1.Size = New System.Drawing.Size(216, 89)
        Me.TextBox1.TabIndex = 0
        Me.TextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Additional
        '
        Me.Additional.AutoSize = True
        Me.Additional.Location = New System.Drawing.Point(1, 217)
        Me.Additional.Name = "Additional"
        Me.Additional.Size = New System.Drawing.Size(75, 23)
        Me.Additional.TabIndex = 7
        Me.Additional.Text = "Additional"
        Me.Additional.UseVisualStyleBackColor = True
        Me.Additional.Visible = False
        '
        'MessageBoxCustom
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel
        Me.ClientSize = New System.Drawing.Size(311, 265)
        Me.ControlBox = False
        Me.Controls.Add(Me.Additional)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Abort)
        Me.Controls.Add(Me.Retry)
        Me.Controls.Add(Me.OK)
        Me.Controls.Add(Me.Ignore)
        Me.Controls.Add(Me.Cancel)
        Me.Controls.Add(Me.No)
        Me.Controls.Add(Me.Yes)
        Me.Controls.Add(Me.PictureBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "MessageBoxCustom"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MessageBoxCustom"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Yes As System.Windows.Forms.Button
    Friend WithEvents No As System.Windows.Forms.Button
    Friend WithEvents Cancel As System.Windows.Forms.Button
    Friend WithEvents Abort As System.Windows.Forms.Button
    Friend WithEvents Retry As System.Windows.Forms.Button
    Friend WithEvents Ignore As System.Windows.Forms.Button
    Friend WithEvents OK As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Additional As System.Windows.Forms.Button
End Class
