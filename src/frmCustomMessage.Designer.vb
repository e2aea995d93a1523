<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCustomMessage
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
        Me.btnCustom2 = New System.Windows.Forms.Button()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.btnCustom3 = New System.Windows.Forms.Button()
        Me.btnCustom1 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btnCustom2
        '
        Me.btnCustom2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCustom2.Location = New System.Drawing.Point(151, 64)
        Me.btnCustom2.Name = "btnCustom2"
        Me.btnCustom2.Size = New System.Drawing.Size(130, 23)
        Me.btnCustom2.TabIndex = 8
        Me.btnCustom2.Text = "Custom2"
        '
        'lblMessage
        '
        Me.lblMessage.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblMessage.Location = New System.Drawing.Point(27, 9)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(375, 47)
        Me.lblMessage.TabIndex = 10
        Me.lblMessage.Text = "Label1"
        Me.lblMessage.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnCustom3
        '
        Me.btnCustom3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCustom3.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCustom3.Location = New System.Drawing.Point(287, 64)
        Me.btnCustom3.Name = "btnCustom3"
        Me.btnCustom3.Size = New System.Drawing.Size(130, 23)
        Me.btnCustom3.TabIndex = 9
        Me.btnCustom3.Text = "Custom3"
        '
        'btnCustom1
        '
        Me.btnCustom1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCustom1.Location = New System.Drawing.Point(15, 64)
        Me.btnCustom1.Name = "btnCustom1"
        Me.btnCustom1.Size = New System.Drawing.Size(130, 23)
        Me.btnCustom1.TabIndex = 7
        Me.btnCustom1.Text = "Custom1"
        '
        'frmCustomMessage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(433, 97)
        Me.Controls.Add(Me.btnCustom2)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.btnCustom3)
        Me.Controls.Add(Me.btnCustom1)
        Me.Name = "frmCustomMessage"
        Me.Text = "frmCustomMessage"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnCustom2 As Button
    Friend WithEvents lblMessage As Label
    Friend WithEvents btnCustom3 As Button
    Friend WithEvents btnCustom1 As Button
End Class
