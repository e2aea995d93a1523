<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucVendorDisplayLite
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
        Me.qlVendorName = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qbtnVendorLookup = New TELTANORSystem.GUI.Controls.TELTANORCommandButton()
        Me.qtbVendorNumber = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.qlVendor = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.lblVendorValid = New System.Windows.Forms.Label()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.tmrBusy = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'qlVendorName
        '
        Me.qlVendorName.AutoSize = True
        Me.qlVendorName.BorderColor = System.Drawing.Color.Blue
        Me.qlVendorName.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlVendorName.BorderWidth = 1.3!
        Me.qlVendorName.Location = New System.Drawing.Point(192, 6)
        Me.qlVendorName.Name = "qlVendorName"
        Me.qlVendorName.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlVendorName.Size = New System.Drawing.Size(70, 13)
        Me.qlVendorName.TabIndex = 12
        Me.qlVendorName.Text = "Vendor name"
        Me.qlVendorName.WillDrawBorder = True
        '
        'qbtnVendorLookup
        '
        Me.qbtnVendorLookup.BackColor = System.Drawing.SystemColors.Control
        Me.qbtnVendorLookup.DisabledImage = Nothing
        Me.qbtnVendorLookup.DisabledImageFileName = Nothing
        Me.qbtnVendorLookup.EnabledImage = Nothing
        Me.qbtnVendorLookup.EnabledImageFileName = Nothing
        Me.qbtnVendorLookup.HighlightColor = System.Drawing.Color.Blue
        Me.qbtnVendorLookup.HighlightOnMouseHover = True
        Me.qbtnVendorLookup.HighlightPattern = System.Drawing.Drawing2D.DashStyle.DashDotDot
        Me.qbtnVendorLookup.HighlightRectOffset = 5
        Me.qbtnVendorLookup.HighlightWidth = 1.0!
        Me.qbtnVendorLookup.Location = New System.Drawing.Point(102, 0)
        Me.qbtnVendorLookup.Name = "qbtnVendorLookup"
        Me.qbtnVendorLookup.Size = New System.Drawing.Size(27, 24)
        Me.qbtnVendorLookup.TabIndex = 10
        Me.qbtnVendorLookup.Text = "..."
        Me.qbtnVendorLookup.UseVisualStyleBackColor = False
        '
        'qtbVendorNumber
        '
        Me.qtbVendorNumber.AllowNegativeNumbers = False
        Me.qtbVendorNumber.AssociateLabel = Nothing
        Me.qtbVendorNumber.AssociateLabelAutoSize = False
        Me.qtbVendorNumber.AssociateLabelHighlightOnFocus = False
        Me.qtbVendorNumber.AssociateLabelPadding = 0
        Me.qtbVendorNumber.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.None
        Me.qtbVendorNumber.AssociateLabelText = Nothing
        Me.qtbVendorNumber.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbVendorNumber.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbVendorNumber.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbVendorNumber.ChangeBackColorOnFocus = True
        Me.qtbVendorNumber.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Text
        Me.qtbVendorNumber.Editable = True
        Me.qtbVendorNumber.EnforceLowerCase = False
        Me.qtbVendorNumber.EnforceNormalCase = False
        Me.qtbVendorNumber.EnforceUpperCase = False
        Me.qtbVendorNumber.HasAssociateLabel = False
        Me.qtbVendorNumber.Location = New System.Drawing.Point(134, 3)
        Me.qtbVendorNumber.MaxLength = 6
        Me.qtbVendorNumber.MoneyPrecision = CType(2, Byte)
        Me.qtbVendorNumber.Name = "qtbVendorNumber"
        Me.qtbVendorNumber.Size = New System.Drawing.Size(52, 20)
        Me.qtbVendorNumber.TabIndex = 11
        '
        'qlVendor
        '
        Me.qlVendor.BorderColor = System.Drawing.Color.Blue
        Me.qlVendor.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlVendor.BorderWidth = 1.3!
        Me.qlVendor.Location = New System.Drawing.Point(3, 6)
        Me.qlVendor.Name = "qlVendor"
        Me.qlVendor.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlVendor.Size = New System.Drawing.Size(93, 13)
        Me.qlVendor.TabIndex = 9
        Me.qlVendor.Text = "Vendor Number:"
        Me.qlVendor.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.qlVendor.WillDrawBorder = True
        '
        'lblVendorValid
        '
        Me.lblVendorValid.AutoSize = True
        Me.lblVendorValid.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVendorValid.Location = New System.Drawing.Point(192, 23)
        Me.lblVendorValid.Name = "lblVendorValid"
        Me.lblVendorValid.Size = New System.Drawing.Size(97, 13)
        Me.lblVendorValid.TabIndex = 13
        Me.lblVendorValid.Text = "Vendor Inactive"
        Me.lblVendorValid.Visible = False
        '
        'BackgroundWorker1
        '
        Me.BackgroundWorker1.WorkerSupportsCancellation = True
        '
        'tmrBusy
        '
        Me.tmrBusy.Interval = 1000
        '
        'ucVendorDisplayLite
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.qlVendorName)
        Me.Controls.Add(Me.qbtnVendorLookup)
        Me.Controls.Add(Me.qtbVendorNumber)
        Me.Controls.Add(Me.qlVendor)
        Me.Controls.Add(Me.lblVendorValid)
        Me.Name = "ucVendorDisplayLite"
        Me.Size = New System.Drawing.Size(537, 37)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents qlVendorName As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qbtnVendorLookup As TELTANORSystem.GUI.Controls.TELTANORCommandButton
    Friend WithEvents qtbVendorNumber As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents qlVendor As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents lblVendorValid As System.Windows.Forms.Label
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents tmrBusy As System.Windows.Forms.Timer

End Class
