<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ucAAUpdate
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.txtWarrant = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel1 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.SuspendLayout()
        '
        'txtWarrant
        '
        Me.txtWarrant.AllowNegativeNumbers = False
        Me.txtWarrant.AssociateLabel = Nothing
        Me.txtWarrant.AssociateLabelAutoSize = False
        Me.txtWarrant.AssociateLabelHighlightOnFocus = False
        Me.txtWarrant.AssociateLabelPadding = 0
        Me.txtWarrant.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.ToTheLeftOfTextControl
        Me.txtWarrant.AssociateLabelText = Nothing
        Me.txtWarrant.BackColor = System.Drawing.Color.White
        Me.txtWarrant.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtWarrant.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtWarrant.ChangeBackColorOnFocus = True
        Me.txtWarrant.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.TextNormal
        Me.txtWarrant.Editable = True
        Me.txtWarrant.EnforceLowerCase = False
        Me.txtWarrant.EnforceNormalCase = False
        Me.txtWarrant.EnforceUpperCase = False
        Me.txtWarrant.HasAssociateLabel = False
        Me.txtWarrant.Location = New System.Drawing.Point(146, 63)
        Me.txtWarrant.MaxLength = 8
        Me.txtWarrant.MoneyPrecision = 2
        Me.txtWarrant.Name = "txtWarrant"
        Me.txtWarrant.Size = New System.Drawing.Size(67, 20)
        Me.txtWarrant.StripTabsAndNewlinesFromClipboardText = True
        Me.txtWarrant.TabIndex = 12
        '
        'TeltanorLabel1
        '
        Me.TeltanorLabel1.AutoSize = True
        Me.TeltanorLabel1.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel1.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel1.BorderWidth = 1.3!
        Me.TeltanorLabel1.Location = New System.Drawing.Point(52, 66)
        Me.TeltanorLabel1.Name = "TeltanorLabel1"
        Me.TeltanorLabel1.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel1.Size = New System.Drawing.Size(88, 13)
        Me.TeltanorLabel1.TabIndex = 13
        Me.TeltanorLabel1.Text = "Warrant Number:"
        Me.TeltanorLabel1.WillDrawBorder = True
        '
        'ucAAUpdate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.txtWarrant)
        Me.Controls.Add(Me.TeltanorLabel1)
        Me.Name = "ucAAUpdate"
        Me.Size = New System.Drawing.Size(757, 169)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtWarrant As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel1 As TELTANORSystem.GUI.Controls.TELTANORLabel

End Class
