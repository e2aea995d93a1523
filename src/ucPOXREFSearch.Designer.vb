<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucPOXREFSearch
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
        Me.TeltanorLabel2 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel1 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qtbYears = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel10 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qtbReference = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.cboType = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.lblSiblings = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.SuspendLayout()
        '
        'TeltanorLabel2
        '
        Me.TeltanorLabel2.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel2.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel2.BorderWidth = 1.3!
        Me.TeltanorLabel2.Location = New System.Drawing.Point(631, 52)
        Me.TeltanorLabel2.Name = "TeltanorLabel2"
        Me.TeltanorLabel2.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel2.Size = New System.Drawing.Size(40, 13)
        Me.TeltanorLabel2.TabIndex = 93
        Me.TeltanorLabel2.Text = "year(s)"
        Me.TeltanorLabel2.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.TeltanorLabel2.WillDrawBorder = True
        '
        'TeltanorLabel1
        '
        Me.TeltanorLabel1.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel1.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel1.BorderWidth = 1.3!
        Me.TeltanorLabel1.Location = New System.Drawing.Point(506, 52)
        Me.TeltanorLabel1.Name = "TeltanorLabel1"
        Me.TeltanorLabel1.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel1.Size = New System.Drawing.Size(86, 13)
        Me.TeltanorLabel1.TabIndex = 92
        Me.TeltanorLabel1.Text = "Search previous"
        Me.TeltanorLabel1.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.TeltanorLabel1.WillDrawBorder = True
        '
        'qtbYears
        '
        Me.qtbYears.AcceptsTab = True
        Me.qtbYears.AllowNegativeNumbers = False
        Me.qtbYears.AssociateLabel = Nothing
        Me.qtbYears.AssociateLabelAutoSize = False
        Me.qtbYears.AssociateLabelHighlightOnFocus = False
        Me.qtbYears.AssociateLabelPadding = 0
        Me.qtbYears.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.qclLeft
        Me.qtbYears.AssociateLabelText = Nothing
        Me.qtbYears.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbYears.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbYears.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbYears.ChangeBackColorOnFocus = True
        Me.qtbYears.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.tsDoubleByte
        Me.qtbYears.Editable = True
        Me.qtbYears.EnforceLowerCase = False
        Me.qtbYears.EnforceNormalCase = False
        Me.qtbYears.EnforceUpperCase = False
        Me.qtbYears.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.qtbYears.HasAssociateLabel = False
        Me.qtbYears.Location = New System.Drawing.Point(598, 49)
        Me.qtbYears.MaxLength = 2
        Me.qtbYears.MoneyPrecision = 2
        Me.qtbYears.Name = "qtbYears"
        Me.qtbYears.Size = New System.Drawing.Size(27, 21)
        Me.qtbYears.StripTabsAndNewlinesFromClipboardText = False
        Me.qtbYears.StripTabsFromClipboardText = True
        Me.qtbYears.TabIndex = 91
        '
        'TeltanorLabel10
        '
        Me.TeltanorLabel10.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel10.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel10.BorderWidth = 1.3!
        Me.TeltanorLabel10.Location = New System.Drawing.Point(368, 52)
        Me.TeltanorLabel10.Name = "TeltanorLabel10"
        Me.TeltanorLabel10.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel10.Size = New System.Drawing.Size(58, 13)
        Me.TeltanorLabel10.TabIndex = 90
        Me.TeltanorLabel10.Text = "Reference:"
        Me.TeltanorLabel10.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.TeltanorLabel10.WillDrawBorder = True
        '
        'qtbReference
        '
        Me.qtbReference.AcceptsTab = True
        Me.qtbReference.AllowNegativeNumbers = False
        Me.qtbReference.AssociateLabel = Nothing
        Me.qtbReference.AssociateLabelAutoSize = False
        Me.qtbReference.AssociateLabelHighlightOnFocus = False
        Me.qtbReference.AssociateLabelPadding = 0
        Me.qtbReference.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.qclLeft
        Me.qtbReference.AssociateLabelText = Nothing
        Me.qtbReference.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbReference.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbReference.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbReference.ChangeBackColorOnFocus = True
        Me.qtbReference.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.tsDoubleByte
        Me.qtbReference.Editable = True
        Me.qtbReference.EnforceLowerCase = False
        Me.qtbReference.EnforceNormalCase = False
        Me.qtbReference.EnforceUpperCase = False
        Me.qtbReference.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.qtbReference.HasAssociateLabel = False
        Me.qtbReference.Location = New System.Drawing.Point(432, 48)
        Me.qtbReference.MaxLength = 6
        Me.qtbReference.MoneyPrecision = 2
        Me.qtbReference.Name = "qtbReference"
        Me.qtbReference.Size = New System.Drawing.Size(58, 21)
        Me.qtbReference.StripTabsAndNewlinesFromClipboardText = False
        Me.qtbReference.StripTabsFromClipboardText = True
        Me.qtbReference.TabIndex = 89
        '
        'cboType
        '
        Me.cboType.AssociateLabel = Nothing
        Me.cboType.AssociateLabelAutoSize = False
        Me.cboType.AssociateLabelHighlightOnFocus = False
        Me.cboType.AssociateLabelPadding = 0
        Me.cboType.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.qclLeft
        Me.cboType.AssociateLabelText = Nothing
        Me.cboType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboType.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboType.BackColor = System.Drawing.Color.White
        Me.cboType.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboType.Editable = True
        Me.cboType.FormattingEnabled = True
        Me.cboType.GrowOnGotFocus = False
        Me.cboType.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.qgtfNoGrow
        Me.cboType.HasAssociateLabel = False
        Me.cboType.IsMasterFile = False
        Me.cboType.Location = New System.Drawing.Point(96, 49)
        Me.cboType.Name = "cboType"
        Me.cboType.Size = New System.Drawing.Size(257, 21)
        Me.cboType.TabIndex = 87
        '
        'lblSiblings
        '
        Me.lblSiblings.AutoSize = True
        Me.lblSiblings.BorderColor = System.Drawing.Color.Blue
        Me.lblSiblings.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.lblSiblings.BorderWidth = 1.3!
        Me.lblSiblings.Location = New System.Drawing.Point(56, 52)
        Me.lblSiblings.Name = "lblSiblings"
        Me.lblSiblings.OnFocusForeColor = System.Drawing.Color.Blue
        Me.lblSiblings.Size = New System.Drawing.Size(34, 13)
        Me.lblSiblings.TabIndex = 88
        Me.lblSiblings.Text = "Type:"
        Me.lblSiblings.WillDrawBorder = True
        '
        'ucPOXREFSearch
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TeltanorLabel2)
        Me.Controls.Add(Me.TeltanorLabel1)
        Me.Controls.Add(Me.qtbYears)
        Me.Controls.Add(Me.TeltanorLabel10)
        Me.Controls.Add(Me.qtbReference)
        Me.Controls.Add(Me.cboType)
        Me.Controls.Add(Me.lblSiblings)
        Me.MinimumSize = New System.Drawing.Size(770, 111)
        Me.Name = "ucPOXREFSearch"
        Me.Size = New System.Drawing.Size(770, 111)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TeltanorLabel2 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel1 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qtbYears As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel10 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qtbReference As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents cboType As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents lblSiblings As TELTANORSystem.GUI.Controls.TELTANORLabel

End Class
