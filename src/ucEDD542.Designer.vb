<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucEDD542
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
        Me.qlDiNo = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlDescription = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlVendorNumber = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qtbVendorNumber = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.qlVendorName = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qcbDiNo = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.tmrShowForm = New System.Windows.Forms.Timer(Me.components)
        Me.tmrDiNo = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'qlDiNo
        '
        Me.qlDiNo.BorderColor = System.Drawing.Color.Blue
        Me.qlDiNo.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlDiNo.BorderWidth = 1.3!
        Me.qlDiNo.Location = New System.Drawing.Point(54, 33)
        Me.qlDiNo.Name = "qlDiNo"
        Me.qlDiNo.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlDiNo.Size = New System.Drawing.Size(58, 17)
        Me.qlDiNo.TabIndex = 1
        Me.qlDiNo.Text = "District:"
        Me.qlDiNo.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.qlDiNo.WillDrawBorder = True
        '
        'qlDescription
        '
        Me.qlDescription.BorderColor = System.Drawing.Color.Blue
        Me.qlDescription.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlDescription.BorderWidth = 1.3!
        Me.qlDescription.Dock = System.Windows.Forms.DockStyle.Top
        Me.qlDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.qlDescription.Location = New System.Drawing.Point(0, 0)
        Me.qlDescription.Name = "qlDescription"
        Me.qlDescription.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlDescription.Size = New System.Drawing.Size(318, 23)
        Me.qlDescription.TabIndex = 0
        Me.qlDescription.Text = "EDD 542 Maintenance"
        Me.qlDescription.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.qlDescription.WillDrawBorder = True
        '
        'qlVendorNumber
        '
        Me.qlVendorNumber.BorderColor = System.Drawing.Color.Blue
        Me.qlVendorNumber.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlVendorNumber.BorderWidth = 1.3!
        Me.qlVendorNumber.Location = New System.Drawing.Point(25, 60)
        Me.qlVendorNumber.Name = "qlVendorNumber"
        Me.qlVendorNumber.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlVendorNumber.Size = New System.Drawing.Size(87, 17)
        Me.qlVendorNumber.TabIndex = 4
        Me.qlVendorNumber.Text = "Vendor No.:"
        Me.qlVendorNumber.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.qlVendorNumber.WillDrawBorder = True
        '
        'qtbVendorNumber
        '
        Me.qtbVendorNumber.AllowNegativeNumbers = False
        Me.qtbVendorNumber.AssociateLabel = Nothing
        Me.qtbVendorNumber.AssociateLabelAutoSize = False
        Me.qtbVendorNumber.AssociateLabelHighlightOnFocus = False
        Me.qtbVendorNumber.AssociateLabelPadding = 0
        Me.qtbVendorNumber.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.csLeft
        Me.qtbVendorNumber.AssociateLabelText = Nothing
        Me.qtbVendorNumber.BackColor = System.Drawing.Color.White
        Me.qtbVendorNumber.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbVendorNumber.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbVendorNumber.ChangeBackColorOnFocus = True
        Me.qtbVendorNumber.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.csNumericInteger
        Me.qtbVendorNumber.Editable = True
        Me.qtbVendorNumber.EnforceLowerCase = False
        Me.qtbVendorNumber.EnforceNormalCase = False
        Me.qtbVendorNumber.EnforceUpperCase = False
        Me.qtbVendorNumber.HasAssociateLabel = False
        Me.qtbVendorNumber.Location = New System.Drawing.Point(115, 57)
        Me.qtbVendorNumber.MaxLength = 6
        Me.qtbVendorNumber.MoneyPrecision = 2
        Me.qtbVendorNumber.Name = "qtbVendorNumber"
        Me.qtbVendorNumber.Size = New System.Drawing.Size(46, 20)
        Me.qtbVendorNumber.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.qtbVendorNumber, "Press Enter to get the vendor's name")
        '
        'qlVendorName
        '
        Me.qlVendorName.AutoSize = True
        Me.qlVendorName.BorderColor = System.Drawing.Color.Blue
        Me.qlVendorName.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlVendorName.BorderWidth = 1.3!
        Me.qlVendorName.Location = New System.Drawing.Point(167, 60)
        Me.qlVendorName.Name = "qlVendorName"
        Me.qlVendorName.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlVendorName.Size = New System.Drawing.Size(72, 13)
        Me.qlVendorName.TabIndex = 6
        Me.qlVendorName.Text = "Vendor Name"
        Me.qlVendorName.WillDrawBorder = True
        '
        'qcbDiNo
        '
        Me.qcbDiNo.AssociateLabel = Nothing
        Me.qcbDiNo.AssociateLabelAutoSize = False
        Me.qcbDiNo.AssociateLabelHighlightOnFocus = False
        Me.qcbDiNo.AssociateLabelPadding = 0
        Me.qcbDiNo.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.csLeft
        Me.qcbDiNo.AssociateLabelText = Nothing
        Me.qcbDiNo.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.qcbDiNo.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.qcbDiNo.BackColor = System.Drawing.Color.White
        Me.qcbDiNo.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.qcbDiNo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.qcbDiNo.Editable = True
        Me.qcbDiNo.FormattingEnabled = True
        Me.qcbDiNo.GrowOnGotFocus = False
        Me.qcbDiNo.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.csNoGrowToFit
        Me.qcbDiNo.HasAssociateLabel = False
        Me.qcbDiNo.IsMasterFile = False
        Me.qcbDiNo.Location = New System.Drawing.Point(115, 30)
        Me.qcbDiNo.Name = "qcbDiNo"
        Me.qcbDiNo.Size = New System.Drawing.Size(44, 21)
        Me.qcbDiNo.Sorted = True
        Me.qcbDiNo.TabIndex = 2
        '
        'tmrDiNo
        '
        Me.tmrDiNo.Interval = 500
        '
        'ucEDD542
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.qcbDiNo)
        Me.Controls.Add(Me.qlVendorName)
        Me.Controls.Add(Me.qlDescription)
        Me.Controls.Add(Me.qtbVendorNumber)
        Me.Controls.Add(Me.qlVendorNumber)
        Me.Controls.Add(Me.qlDiNo)
        Me.Name = "ucEDD542"
        Me.Size = New System.Drawing.Size(318, 150)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents qlDiNo As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qlDescription As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qlVendorNumber As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qtbVendorNumber As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents qlVendorName As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qcbDiNo As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents tmrShowForm As System.Windows.Forms.Timer
    Friend WithEvents tmrDiNo As System.Windows.Forms.Timer

End Class
