Partial Class ucTMMoveHoldPayments
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.TeltanorLabel12 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qtbBatchHi = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.qtbBatchLo = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.qlBatchRange = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qtbDescription = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.qlDescription = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qtbTNXHi = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel3 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlTnxRange = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qtbTNXLo = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.qdlTNXType = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.qlTNXType = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.QsspoReqLookup1 = New TELTANORSystem.GUI.Libraries.POReqLookup.QSSPOReqLookup()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.qdpEnteredEnd = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2()
        Me.TeltanorLabel13 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qdpEnteredBegin = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2()
        Me.qlDateEnteredRange = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qtbVendorHi = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel2 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlVendorRange = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qtbVendorLo = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.qtbAuditID = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.qlAuditID = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.pnlCL = New System.Windows.Forms.Panel()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.TeltanorLabel1 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorTextBox1 = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel7 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorTextBox5 = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel4 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorTextBox4 = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel6 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel5 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorTextBox3 = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorTextBox2 = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.TeltanorLabel26 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel27 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorDateTimePicker25 = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2()
        Me.TeltanorTextBox17 = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel28 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorTextBox18 = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorDateTimePicker26 = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2()
        Me.TeltanorLabel29 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel30 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorTextBox19 = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.TeltanorLabel21 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel22 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorDateTimePicker23 = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2()
        Me.TeltanorTextBox14 = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel23 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorTextBox15 = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorDateTimePicker24 = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2()
        Me.TeltanorLabel24 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel25 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorTextBox16 = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.TeltanorTextBox9 = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel16 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel17 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel18 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorTextBox10 = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorTextBox11 = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel19 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorTextBox12 = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorTextBox13 = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel20 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TeltanorLabel8 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel9 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorDateTimePicker21 = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2()
        Me.TeltanorTextBox6 = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel10 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorTextBox7 = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorDateTimePicker22 = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2()
        Me.TeltanorLabel11 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel14 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorTextBox8 = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel15 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlSize1 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlSize2 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.GroupBox1.SuspendLayout()
        Me.pnlCL.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TeltanorLabel12
        '
        Me.TeltanorLabel12.AutoSize = True
        Me.TeltanorLabel12.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel12.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel12.BorderWidth = 1.3!
        Me.TeltanorLabel12.Location = New System.Drawing.Point(246, 46)
        Me.TeltanorLabel12.Name = "TeltanorLabel12"
        Me.TeltanorLabel12.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel12.Size = New System.Drawing.Size(16, 13)
        Me.TeltanorLabel12.TabIndex = 6
        Me.TeltanorLabel12.Text = "to"
        Me.TeltanorLabel12.WillDrawBorder = True
        '
        'qtbBatchHi
        '
        Me.qtbBatchHi.AllowNegativeNumbers = False
        Me.qtbBatchHi.AssociateLabel = Nothing
        Me.qtbBatchHi.AssociateLabelAutoSize = False
        Me.qtbBatchHi.AssociateLabelHighlightOnFocus = False
        Me.qtbBatchHi.AssociateLabelPadding = 0
        Me.qtbBatchHi.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.qtbBatchHi.AssociateLabelText = Nothing
        Me.qtbBatchHi.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbBatchHi.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbBatchHi.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbBatchHi.ChangeBackColorOnFocus = True
        Me.qtbBatchHi.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.NoRestrictions
        Me.qtbBatchHi.Editable = True
        Me.qtbBatchHi.EnforceLowerCase = False
        Me.qtbBatchHi.EnforceNormalCase = False
        Me.qtbBatchHi.EnforceUpperCase = False
        Me.qtbBatchHi.HasAssociateLabel = False
        Me.qtbBatchHi.Location = New System.Drawing.Point(270, 43)
        Me.qtbBatchHi.MaxLength = 4
        Me.qtbBatchHi.MoneyPrecision = 2
        Me.qtbBatchHi.Name = "qtbBatchHi"
        Me.qtbBatchHi.Size = New System.Drawing.Size(79, 20)
        Me.qtbBatchHi.StripTabsAndNewlinesFromClipboardText = False
        Me.qtbBatchHi.StripTabsFromClipboardText = True
        Me.qtbBatchHi.TabIndex = 7
        '
        'qtbBatchLo
        '
        Me.qtbBatchLo.AllowNegativeNumbers = False
        Me.qtbBatchLo.AssociateLabel = Nothing
        Me.qtbBatchLo.AssociateLabelAutoSize = False
        Me.qtbBatchLo.AssociateLabelHighlightOnFocus = False
        Me.qtbBatchLo.AssociateLabelPadding = 0
        Me.qtbBatchLo.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.qtbBatchLo.AssociateLabelText = Nothing
        Me.qtbBatchLo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbBatchLo.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbBatchLo.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbBatchLo.ChangeBackColorOnFocus = True
        Me.qtbBatchLo.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.NoRestrictions
        Me.qtbBatchLo.Editable = True
        Me.qtbBatchLo.EnforceLowerCase = False
        Me.qtbBatchLo.EnforceNormalCase = False
        Me.qtbBatchLo.EnforceUpperCase = False
        Me.qtbBatchLo.HasAssociateLabel = False
        Me.qtbBatchLo.Location = New System.Drawing.Point(158, 43)
        Me.qtbBatchLo.MaxLength = 4
        Me.qtbBatchLo.MoneyPrecision = 2
        Me.qtbBatchLo.Name = "qtbBatchLo"
        Me.qtbBatchLo.Size = New System.Drawing.Size(79, 20)
        Me.qtbBatchLo.StripTabsAndNewlinesFromClipboardText = False
        Me.qtbBatchLo.StripTabsFromClipboardText = True
        Me.qtbBatchLo.TabIndex = 5
        '
        'qlBatchRange
        '
        Me.qlBatchRange.BorderColor = System.Drawing.Color.Blue
        Me.qlBatchRange.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlBatchRange.BorderWidth = 1.3!
        Me.qlBatchRange.Location = New System.Drawing.Point(2, 46)
        Me.qlBatchRange.Name = "qlBatchRange"
        Me.qlBatchRange.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlBatchRange.Size = New System.Drawing.Size(154, 25)
        Me.qlBatchRange.TabIndex = 4
        Me.qlBatchRange.Text = "Batch # Range:"
        Me.qlBatchRange.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.qlBatchRange.WillDrawBorder = True
        '
        'qtbDescription
        '
        Me.qtbDescription.AllowNegativeNumbers = False
        Me.qtbDescription.AssociateLabel = Nothing
        Me.qtbDescription.AssociateLabelAutoSize = False
        Me.qtbDescription.AssociateLabelHighlightOnFocus = False
        Me.qtbDescription.AssociateLabelPadding = 0
        Me.qtbDescription.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.qtbDescription.AssociateLabelText = Nothing
        Me.qtbDescription.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbDescription.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbDescription.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbDescription.ChangeBackColorOnFocus = True
        Me.qtbDescription.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.NoRestrictions
        Me.qtbDescription.Editable = True
        Me.qtbDescription.EnforceLowerCase = False
        Me.qtbDescription.EnforceNormalCase = False
        Me.qtbDescription.EnforceUpperCase = False
        Me.qtbDescription.HasAssociateLabel = False
        Me.qtbDescription.Location = New System.Drawing.Point(158, 73)
        Me.qtbDescription.MaxLength = 30
        Me.qtbDescription.MoneyPrecision = 2
        Me.qtbDescription.Name = "qtbDescription"
        Me.qtbDescription.Size = New System.Drawing.Size(336, 20)
        Me.qtbDescription.StripTabsAndNewlinesFromClipboardText = False
        Me.qtbDescription.StripTabsFromClipboardText = True
        Me.qtbDescription.TabIndex = 9
        '
        'qlDescription
        '
        Me.qlDescription.BorderColor = System.Drawing.Color.Blue
        Me.qlDescription.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlDescription.BorderWidth = 1.3!
        Me.qlDescription.Location = New System.Drawing.Point(2, 76)
        Me.qlDescription.Name = "qlDescription"
        Me.qlDescription.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlDescription.Size = New System.Drawing.Size(154, 25)
        Me.qlDescription.TabIndex = 8
        Me.qlDescription.Text = "Description:"
        Me.qlDescription.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.qlDescription.WillDrawBorder = True
        '
        'qtbTNXHi
        '
        Me.qtbTNXHi.AllowNegativeNumbers = False
        Me.qtbTNXHi.AssociateLabel = Nothing
        Me.qtbTNXHi.AssociateLabelAutoSize = False
        Me.qtbTNXHi.AssociateLabelHighlightOnFocus = False
        Me.qtbTNXHi.AssociateLabelPadding = 0
        Me.qtbTNXHi.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.qtbTNXHi.AssociateLabelText = Nothing
        Me.qtbTNXHi.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbTNXHi.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbTNXHi.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbTNXHi.ChangeBackColorOnFocus = True
        Me.qtbTNXHi.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.NoRestrictions
        Me.qtbTNXHi.Editable = True
        Me.qtbTNXHi.EnforceLowerCase = False
        Me.qtbTNXHi.EnforceNormalCase = False
        Me.qtbTNXHi.EnforceUpperCase = False
        Me.qtbTNXHi.HasAssociateLabel = False
        Me.qtbTNXHi.Location = New System.Drawing.Point(270, 13)
        Me.qtbTNXHi.MaxLength = 6
        Me.qtbTNXHi.MoneyPrecision = 2
        Me.qtbTNXHi.Name = "qtbTNXHi"
        Me.qtbTNXHi.Size = New System.Drawing.Size(79, 20)
        Me.qtbTNXHi.StripTabsAndNewlinesFromClipboardText = False
        Me.qtbTNXHi.StripTabsFromClipboardText = True
        Me.qtbTNXHi.TabIndex = 3
        '
        'TeltanorLabel3
        '
        Me.TeltanorLabel3.AutoSize = True
        Me.TeltanorLabel3.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel3.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel3.BorderWidth = 1.3!
        Me.TeltanorLabel3.Location = New System.Drawing.Point(246, 16)
        Me.TeltanorLabel3.Name = "TeltanorLabel3"
        Me.TeltanorLabel3.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel3.Size = New System.Drawing.Size(16, 13)
        Me.TeltanorLabel3.TabIndex = 2
        Me.TeltanorLabel3.Text = "to"
        Me.TeltanorLabel3.WillDrawBorder = True
        '
        'qlTnxRange
        '
        Me.qlTnxRange.BorderColor = System.Drawing.Color.Blue
        Me.qlTnxRange.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlTnxRange.BorderWidth = 1.3!
        Me.qlTnxRange.Location = New System.Drawing.Point(2, 16)
        Me.qlTnxRange.Name = "qlTnxRange"
        Me.qlTnxRange.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlTnxRange.Size = New System.Drawing.Size(154, 25)
        Me.qlTnxRange.TabIndex = 0
        Me.qlTnxRange.Text = "Transaction # Range:"
        Me.qlTnxRange.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.qlTnxRange.WillDrawBorder = True
        '
        'qtbTNXLo
        '
        Me.qtbTNXLo.AllowNegativeNumbers = False
        Me.qtbTNXLo.AssociateLabel = Nothing
        Me.qtbTNXLo.AssociateLabelAutoSize = False
        Me.qtbTNXLo.AssociateLabelHighlightOnFocus = False
        Me.qtbTNXLo.AssociateLabelPadding = 0
        Me.qtbTNXLo.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.qtbTNXLo.AssociateLabelText = Nothing
        Me.qtbTNXLo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbTNXLo.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbTNXLo.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbTNXLo.ChangeBackColorOnFocus = True
        Me.qtbTNXLo.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.NoRestrictions
        Me.qtbTNXLo.Editable = True
        Me.qtbTNXLo.EnforceLowerCase = False
        Me.qtbTNXLo.EnforceNormalCase = False
        Me.qtbTNXLo.EnforceUpperCase = False
        Me.qtbTNXLo.HasAssociateLabel = False
        Me.qtbTNXLo.Location = New System.Drawing.Point(158, 13)
        Me.qtbTNXLo.MaxLength = 6
        Me.qtbTNXLo.MoneyPrecision = 2
        Me.qtbTNXLo.Name = "qtbTNXLo"
        Me.qtbTNXLo.Size = New System.Drawing.Size(79, 20)
        Me.qtbTNXLo.StripTabsAndNewlinesFromClipboardText = False
        Me.qtbTNXLo.StripTabsFromClipboardText = True
        Me.qtbTNXLo.TabIndex = 1
        '
        'qdlTNXType
        '
        Me.qdlTNXType.AssociateLabel = Nothing
        Me.qdlTNXType.AssociateLabelAutoSize = False
        Me.qdlTNXType.AssociateLabelHighlightOnFocus = False
        Me.qdlTNXType.AssociateLabelPadding = 0
        Me.qdlTNXType.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.qdlTNXType.AssociateLabelText = Nothing
        Me.qdlTNXType.BackColor = System.Drawing.Color.White
        Me.qdlTNXType.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.qdlTNXType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.qdlTNXType.Editable = True
        Me.qdlTNXType.FormattingEnabled = True
        Me.qdlTNXType.GrowOnGotFocus = False
        Me.qdlTNXType.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.qdlTNXType.HasAssociateLabel = False
        Me.qdlTNXType.IsMasterFile = False
        Me.qdlTNXType.Location = New System.Drawing.Point(187, 7)
        Me.qdlTNXType.Name = "qdlTNXType"
        Me.qdlTNXType.Size = New System.Drawing.Size(191, 21)
        Me.qdlTNXType.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.qdlTNXType, "Required")
        '
        'qlTNXType
        '
        Me.qlTNXType.BorderColor = System.Drawing.Color.Blue
        Me.qlTNXType.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlTNXType.BorderWidth = 1.3!
        Me.qlTNXType.Location = New System.Drawing.Point(44, 7)
        Me.qlTNXType.Name = "qlTNXType"
        Me.qlTNXType.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlTNXType.Size = New System.Drawing.Size(142, 25)
        Me.qlTNXType.TabIndex = 0
        Me.qlTNXType.Text = "Transaction Type:"
        Me.qlTNXType.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.qlTNXType.WillDrawBorder = True
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 10000
        Me.ToolTip1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ToolTip1.InitialDelay = 500
        Me.ToolTip1.IsBalloon = True
        Me.ToolTip1.ReshowDelay = 100
        Me.ToolTip1.ShowAlways = True
        Me.ToolTip1.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.ToolTip1.ToolTipTitle = "AP Payments"
        '
        'QsspoReqLookup1
        '
        Me.QsspoReqLookup1.AdvancedSearchMode = TELTANORSystem.GUI.Libraries.POReqLookup.Enumerations.LOOKUP_MODE.None
        Me.QsspoReqLookup1.AllowPDFs = False
        Me.QsspoReqLookup1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.QsspoReqLookup1.Location = New System.Drawing.Point(539, 40)
        Me.QsspoReqLookup1.Margin = New System.Windows.Forms.Padding(4)
        Me.QsspoReqLookup1.Name = "QsspoReqLookup1"
        Me.QsspoReqLookup1.Size = New System.Drawing.Size(751, 156)
        Me.QsspoReqLookup1.TabIndex = 4
        Me.QsspoReqLookup1.UnpaidOnly = False
        Me.QsspoReqLookup1.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.qtbTNXLo)
        Me.GroupBox1.Controls.Add(Me.qlTnxRange)
        Me.GroupBox1.Controls.Add(Me.TeltanorLabel3)
        Me.GroupBox1.Controls.Add(Me.TeltanorLabel12)
        Me.GroupBox1.Controls.Add(Me.qtbTNXHi)
        Me.GroupBox1.Controls.Add(Me.qtbBatchHi)
        Me.GroupBox1.Controls.Add(Me.qlDescription)
        Me.GroupBox1.Controls.Add(Me.qtbBatchLo)
        Me.GroupBox1.Controls.Add(Me.qtbDescription)
        Me.GroupBox1.Controls.Add(Me.qlBatchRange)
        Me.GroupBox1.Location = New System.Drawing.Point(20, 40)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(517, 166)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "GroupBox1"
        Me.GroupBox1.Visible = False
        '
        'qdpEnteredEnd
        '
        Me.qdpEnteredEnd.AssociateLabel = Nothing
        Me.qdpEnteredEnd.AssociateLabelAutoSize = False
        Me.qdpEnteredEnd.AssociateLabelHighlightOnFocus = False
        Me.qdpEnteredEnd.AssociateLabelPadding = 0
        Me.qdpEnteredEnd.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.qdpEnteredEnd.AssociateLabelText = Nothing
        Me.qdpEnteredEnd.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.qdpEnteredEnd.ChangeBackColorOnFocus = True
        Me.qdpEnteredEnd.CustomFormat = "MM/dd/yyyy"
        Me.qdpEnteredEnd.DateOnError = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateOnErrorSpecs.Minimum
        Me.qdpEnteredEnd.DateOnScreen = New Date(2011, 3, 22, 0, 0, 0, 0)
        Me.qdpEnteredEnd.DateTimeFormat = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateTimeFormat.ShortDate
        Me.qdpEnteredEnd.Editable = True
        Me.qdpEnteredEnd.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.qdpEnteredEnd.HasAssociateLabel = False
        Me.qdpEnteredEnd.Location = New System.Drawing.Point(279, 31)
        Me.qdpEnteredEnd.MinDate = New Date(1899, 12, 31, 0, 0, 0, 0)
        Me.qdpEnteredEnd.Name = "qdpEnteredEnd"
        Me.qdpEnteredEnd.Size = New System.Drawing.Size(93, 20)
        Me.qdpEnteredEnd.Style = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDatePickerStyle.Normal
        Me.qdpEnteredEnd.TabIndex = 39
        Me.qdpEnteredEnd.TabStop = False
        Me.qdpEnteredEnd.Value = New Date(2011, 3, 22, 0, 0, 0, 0)
        '
        'TeltanorLabel13
        '
        Me.TeltanorLabel13.AutoSize = True
        Me.TeltanorLabel13.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel13.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel13.BorderWidth = 1.3!
        Me.TeltanorLabel13.Location = New System.Drawing.Point(257, 34)
        Me.TeltanorLabel13.Name = "TeltanorLabel13"
        Me.TeltanorLabel13.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel13.Size = New System.Drawing.Size(16, 13)
        Me.TeltanorLabel13.TabIndex = 38
        Me.TeltanorLabel13.Text = "to"
        Me.TeltanorLabel13.WillDrawBorder = True
        '
        'qdpEnteredBegin
        '
        Me.qdpEnteredBegin.AssociateLabel = Nothing
        Me.qdpEnteredBegin.AssociateLabelAutoSize = False
        Me.qdpEnteredBegin.AssociateLabelHighlightOnFocus = False
        Me.qdpEnteredBegin.AssociateLabelPadding = 0
        Me.qdpEnteredBegin.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.qdpEnteredBegin.AssociateLabelText = Nothing
        Me.qdpEnteredBegin.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.qdpEnteredBegin.ChangeBackColorOnFocus = True
        Me.qdpEnteredBegin.CustomFormat = "MM/dd/yyyy"
        Me.qdpEnteredBegin.DateOnError = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateOnErrorSpecs.Minimum
        Me.qdpEnteredBegin.DateOnScreen = New Date(2011, 3, 22, 0, 0, 0, 0)
        Me.qdpEnteredBegin.DateTimeFormat = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateTimeFormat.ShortDate
        Me.qdpEnteredBegin.Editable = True
        Me.qdpEnteredBegin.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.qdpEnteredBegin.HasAssociateLabel = False
        Me.qdpEnteredBegin.Location = New System.Drawing.Point(158, 31)
        Me.qdpEnteredBegin.MinDate = New Date(1899, 12, 31, 0, 0, 0, 0)
        Me.qdpEnteredBegin.Name = "qdpEnteredBegin"
        Me.qdpEnteredBegin.Size = New System.Drawing.Size(93, 20)
        Me.qdpEnteredBegin.Style = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDatePickerStyle.Normal
        Me.qdpEnteredBegin.TabIndex = 37
        Me.qdpEnteredBegin.TabStop = False
        Me.qdpEnteredBegin.Value = New Date(2011, 3, 22, 0, 0, 0, 0)
        '
        'qlDateEnteredRange
        '
        Me.qlDateEnteredRange.BorderColor = System.Drawing.Color.Blue
        Me.qlDateEnteredRange.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlDateEnteredRange.BorderWidth = 1.3!
        Me.qlDateEnteredRange.Location = New System.Drawing.Point(2, 34)
        Me.qlDateEnteredRange.Name = "qlDateEnteredRange"
        Me.qlDateEnteredRange.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlDateEnteredRange.Size = New System.Drawing.Size(154, 25)
        Me.qlDateEnteredRange.TabIndex = 36
        Me.qlDateEnteredRange.Text = "Date Entered Range:"
        Me.qlDateEnteredRange.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.qlDateEnteredRange.WillDrawBorder = True
        '
        'qtbVendorHi
        '
        Me.qtbVendorHi.AllowNegativeNumbers = False
        Me.qtbVendorHi.AssociateLabel = Nothing
        Me.qtbVendorHi.AssociateLabelAutoSize = False
        Me.qtbVendorHi.AssociateLabelHighlightOnFocus = False
        Me.qtbVendorHi.AssociateLabelPadding = 0
        Me.qtbVendorHi.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.qtbVendorHi.AssociateLabelText = Nothing
        Me.qtbVendorHi.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbVendorHi.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbVendorHi.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbVendorHi.ChangeBackColorOnFocus = True
        Me.qtbVendorHi.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.NoRestrictions
        Me.qtbVendorHi.Editable = True
        Me.qtbVendorHi.EnforceLowerCase = False
        Me.qtbVendorHi.EnforceNormalCase = False
        Me.qtbVendorHi.EnforceUpperCase = False
        Me.qtbVendorHi.HasAssociateLabel = False
        Me.qtbVendorHi.Location = New System.Drawing.Point(279, 1)
        Me.qtbVendorHi.MaxLength = 6
        Me.qtbVendorHi.MoneyPrecision = 2
        Me.qtbVendorHi.Name = "qtbVendorHi"
        Me.qtbVendorHi.Size = New System.Drawing.Size(79, 20)
        Me.qtbVendorHi.StripTabsAndNewlinesFromClipboardText = False
        Me.qtbVendorHi.StripTabsFromClipboardText = True
        Me.qtbVendorHi.TabIndex = 33
        '
        'TeltanorLabel2
        '
        Me.TeltanorLabel2.AutoSize = True
        Me.TeltanorLabel2.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel2.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel2.BorderWidth = 1.3!
        Me.TeltanorLabel2.Location = New System.Drawing.Point(257, 4)
        Me.TeltanorLabel2.Name = "TeltanorLabel2"
        Me.TeltanorLabel2.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel2.Size = New System.Drawing.Size(16, 13)
        Me.TeltanorLabel2.TabIndex = 32
        Me.TeltanorLabel2.Text = "to"
        Me.TeltanorLabel2.WillDrawBorder = True
        '
        'qlVendorRange
        '
        Me.qlVendorRange.BorderColor = System.Drawing.Color.Blue
        Me.qlVendorRange.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlVendorRange.BorderWidth = 1.3!
        Me.qlVendorRange.Location = New System.Drawing.Point(2, 4)
        Me.qlVendorRange.Name = "qlVendorRange"
        Me.qlVendorRange.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlVendorRange.Size = New System.Drawing.Size(154, 25)
        Me.qlVendorRange.TabIndex = 30
        Me.qlVendorRange.Text = "Vendor # Range:"
        Me.qlVendorRange.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.qlVendorRange.WillDrawBorder = True
        '
        'qtbVendorLo
        '
        Me.qtbVendorLo.AllowNegativeNumbers = False
        Me.qtbVendorLo.AssociateLabel = Nothing
        Me.qtbVendorLo.AssociateLabelAutoSize = False
        Me.qtbVendorLo.AssociateLabelHighlightOnFocus = False
        Me.qtbVendorLo.AssociateLabelPadding = 0
        Me.qtbVendorLo.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.qtbVendorLo.AssociateLabelText = Nothing
        Me.qtbVendorLo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbVendorLo.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbVendorLo.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbVendorLo.ChangeBackColorOnFocus = True
        Me.qtbVendorLo.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.NoRestrictions
        Me.qtbVendorLo.Editable = True
        Me.qtbVendorLo.EnforceLowerCase = False
        Me.qtbVendorLo.EnforceNormalCase = False
        Me.qtbVendorLo.EnforceUpperCase = False
        Me.qtbVendorLo.HasAssociateLabel = False
        Me.qtbVendorLo.Location = New System.Drawing.Point(158, 1)
        Me.qtbVendorLo.MaxLength = 6
        Me.qtbVendorLo.MoneyPrecision = 2
        Me.qtbVendorLo.Name = "qtbVendorLo"
        Me.qtbVendorLo.Size = New System.Drawing.Size(79, 20)
        Me.qtbVendorLo.StripTabsAndNewlinesFromClipboardText = False
        Me.qtbVendorLo.StripTabsFromClipboardText = True
        Me.qtbVendorLo.TabIndex = 31
        '
        'qtbAuditID
        '
        Me.qtbAuditID.AllowNegativeNumbers = False
        Me.qtbAuditID.AssociateLabel = Nothing
        Me.qtbAuditID.AssociateLabelAutoSize = False
        Me.qtbAuditID.AssociateLabelHighlightOnFocus = False
        Me.qtbAuditID.AssociateLabelPadding = 0
        Me.qtbAuditID.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.qtbAuditID.AssociateLabelText = Nothing
        Me.qtbAuditID.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbAuditID.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbAuditID.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbAuditID.ChangeBackColorOnFocus = True
        Me.qtbAuditID.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.NoRestrictions
        Me.qtbAuditID.Editable = True
        Me.qtbAuditID.EnforceLowerCase = False
        Me.qtbAuditID.EnforceNormalCase = False
        Me.qtbAuditID.EnforceUpperCase = False
        Me.qtbAuditID.HasAssociateLabel = False
        Me.qtbAuditID.Location = New System.Drawing.Point(424, 1)
        Me.qtbAuditID.MaxLength = 4
        Me.qtbAuditID.MoneyPrecision = 2
        Me.qtbAuditID.Name = "qtbAuditID"
        Me.qtbAuditID.Size = New System.Drawing.Size(79, 20)
        Me.qtbAuditID.StripTabsAndNewlinesFromClipboardText = False
        Me.qtbAuditID.StripTabsFromClipboardText = True
        Me.qtbAuditID.TabIndex = 35
        '
        'qlAuditID
        '
        Me.qlAuditID.BorderColor = System.Drawing.Color.Blue
        Me.qlAuditID.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlAuditID.BorderWidth = 1.3!
        Me.qlAuditID.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.qlAuditID.Location = New System.Drawing.Point(362, 4)
        Me.qlAuditID.Name = "qlAuditID"
        Me.qlAuditID.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlAuditID.Size = New System.Drawing.Size(60, 25)
        Me.qlAuditID.TabIndex = 34
        Me.qlAuditID.Text = "Audit ID:"
        Me.qlAuditID.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.qlAuditID.WillDrawBorder = True
        '
        'pnlCL
        '
        Me.pnlCL.Controls.Add(Me.qlVendorRange)
        Me.pnlCL.Controls.Add(Me.qlAuditID)
        Me.pnlCL.Controls.Add(Me.qdpEnteredEnd)
        Me.pnlCL.Controls.Add(Me.qtbAuditID)
        Me.pnlCL.Controls.Add(Me.TeltanorLabel13)
        Me.pnlCL.Controls.Add(Me.qtbVendorLo)
        Me.pnlCL.Controls.Add(Me.qdpEnteredBegin)
        Me.pnlCL.Controls.Add(Me.TeltanorLabel2)
        Me.pnlCL.Controls.Add(Me.qlDateEnteredRange)
        Me.pnlCL.Controls.Add(Me.qtbVendorHi)
        Me.pnlCL.Location = New System.Drawing.Point(22, 139)
        Me.pnlCL.Name = "pnlCL"
        Me.pnlCL.Size = New System.Drawing.Size(513, 62)
        Me.pnlCL.TabIndex = 3
        Me.pnlCL.Visible = False
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.GroupBox4)
        Me.GroupBox2.Controls.Add(Me.Panel3)
        Me.GroupBox2.Controls.Add(Me.Panel2)
        Me.GroupBox2.Controls.Add(Me.GroupBox3)
        Me.GroupBox2.Location = New System.Drawing.Point(20, 283)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1227, 301)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "GroupBox2"
        Me.GroupBox2.Visible = False
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.TeltanorLabel1)
        Me.GroupBox4.Controls.Add(Me.TeltanorTextBox1)
        Me.GroupBox4.Controls.Add(Me.TeltanorLabel7)
        Me.GroupBox4.Controls.Add(Me.TeltanorTextBox5)
        Me.GroupBox4.Controls.Add(Me.TeltanorLabel4)
        Me.GroupBox4.Controls.Add(Me.TeltanorTextBox4)
        Me.GroupBox4.Controls.Add(Me.TeltanorLabel6)
        Me.GroupBox4.Controls.Add(Me.TeltanorLabel5)
        Me.GroupBox4.Controls.Add(Me.TeltanorTextBox3)
        Me.GroupBox4.Controls.Add(Me.TeltanorTextBox2)
        Me.GroupBox4.Location = New System.Drawing.Point(5, 20)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(500, 105)
        Me.GroupBox4.TabIndex = 10
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "GroupBox4"
        '
        'TeltanorLabel1
        '
        Me.TeltanorLabel1.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel1.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel1.BorderWidth = 1.3!
        Me.TeltanorLabel1.Location = New System.Drawing.Point(2, 18)
        Me.TeltanorLabel1.Name = "TeltanorLabel1"
        Me.TeltanorLabel1.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel1.Size = New System.Drawing.Size(154, 25)
        Me.TeltanorLabel1.TabIndex = 0
        Me.TeltanorLabel1.Text = "Transaction # Range:"
        Me.TeltanorLabel1.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.TeltanorLabel1.WillDrawBorder = True
        '
        'TeltanorTextBox1
        '
        Me.TeltanorTextBox1.AllowNegativeNumbers = False
        Me.TeltanorTextBox1.AssociateLabel = Nothing
        Me.TeltanorTextBox1.AssociateLabelAutoSize = False
        Me.TeltanorTextBox1.AssociateLabelHighlightOnFocus = False
        Me.TeltanorTextBox1.AssociateLabelPadding = 0
        Me.TeltanorTextBox1.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.TeltanorTextBox1.AssociateLabelText = Nothing
        Me.TeltanorTextBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TeltanorTextBox1.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TeltanorTextBox1.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.TeltanorTextBox1.ChangeBackColorOnFocus = True
        Me.TeltanorTextBox1.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.NoRestrictions
        Me.TeltanorTextBox1.Editable = True
        Me.TeltanorTextBox1.EnforceLowerCase = False
        Me.TeltanorTextBox1.EnforceNormalCase = False
        Me.TeltanorTextBox1.EnforceUpperCase = False
        Me.TeltanorTextBox1.HasAssociateLabel = False
        Me.TeltanorTextBox1.Location = New System.Drawing.Point(158, 17)
        Me.TeltanorTextBox1.MaxLength = 6
        Me.TeltanorTextBox1.MoneyPrecision = 2
        Me.TeltanorTextBox1.Name = "TeltanorTextBox1"
        Me.TeltanorTextBox1.Size = New System.Drawing.Size(79, 20)
        Me.TeltanorTextBox1.StripTabsAndNewlinesFromClipboardText = False
        Me.TeltanorTextBox1.StripTabsFromClipboardText = True
        Me.TeltanorTextBox1.TabIndex = 1
        '
        'TeltanorLabel7
        '
        Me.TeltanorLabel7.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel7.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel7.BorderWidth = 1.3!
        Me.TeltanorLabel7.Location = New System.Drawing.Point(2, 50)
        Me.TeltanorLabel7.Name = "TeltanorLabel7"
        Me.TeltanorLabel7.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel7.Size = New System.Drawing.Size(154, 25)
        Me.TeltanorLabel7.TabIndex = 4
        Me.TeltanorLabel7.Text = "Batch # Range:"
        Me.TeltanorLabel7.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.TeltanorLabel7.WillDrawBorder = True
        '
        'TeltanorTextBox5
        '
        Me.TeltanorTextBox5.AllowNegativeNumbers = False
        Me.TeltanorTextBox5.AssociateLabel = Nothing
        Me.TeltanorTextBox5.AssociateLabelAutoSize = False
        Me.TeltanorTextBox5.AssociateLabelHighlightOnFocus = False
        Me.TeltanorTextBox5.AssociateLabelPadding = 0
        Me.TeltanorTextBox5.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.TeltanorTextBox5.AssociateLabelText = Nothing
        Me.TeltanorTextBox5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TeltanorTextBox5.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TeltanorTextBox5.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.TeltanorTextBox5.ChangeBackColorOnFocus = True
        Me.TeltanorTextBox5.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.NoRestrictions
        Me.TeltanorTextBox5.Editable = True
        Me.TeltanorTextBox5.EnforceLowerCase = False
        Me.TeltanorTextBox5.EnforceNormalCase = False
        Me.TeltanorTextBox5.EnforceUpperCase = False
        Me.TeltanorTextBox5.HasAssociateLabel = False
        Me.TeltanorTextBox5.Location = New System.Drawing.Point(158, 77)
        Me.TeltanorTextBox5.MaxLength = 30
        Me.TeltanorTextBox5.MoneyPrecision = 2
        Me.TeltanorTextBox5.Name = "TeltanorTextBox5"
        Me.TeltanorTextBox5.Size = New System.Drawing.Size(336, 20)
        Me.TeltanorTextBox5.StripTabsAndNewlinesFromClipboardText = False
        Me.TeltanorTextBox5.StripTabsFromClipboardText = True
        Me.TeltanorTextBox5.TabIndex = 9
        '
        'TeltanorLabel4
        '
        Me.TeltanorLabel4.AutoSize = True
        Me.TeltanorLabel4.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel4.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel4.BorderWidth = 1.3!
        Me.TeltanorLabel4.Location = New System.Drawing.Point(246, 20)
        Me.TeltanorLabel4.Name = "TeltanorLabel4"
        Me.TeltanorLabel4.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel4.Size = New System.Drawing.Size(16, 13)
        Me.TeltanorLabel4.TabIndex = 2
        Me.TeltanorLabel4.Text = "to"
        Me.TeltanorLabel4.WillDrawBorder = True
        '
        'TeltanorTextBox4
        '
        Me.TeltanorTextBox4.AllowNegativeNumbers = False
        Me.TeltanorTextBox4.AssociateLabel = Nothing
        Me.TeltanorTextBox4.AssociateLabelAutoSize = False
        Me.TeltanorTextBox4.AssociateLabelHighlightOnFocus = False
        Me.TeltanorTextBox4.AssociateLabelPadding = 0
        Me.TeltanorTextBox4.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.TeltanorTextBox4.AssociateLabelText = Nothing
        Me.TeltanorTextBox4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TeltanorTextBox4.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TeltanorTextBox4.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.TeltanorTextBox4.ChangeBackColorOnFocus = True
        Me.TeltanorTextBox4.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.NoRestrictions
        Me.TeltanorTextBox4.Editable = True
        Me.TeltanorTextBox4.EnforceLowerCase = False
        Me.TeltanorTextBox4.EnforceNormalCase = False
        Me.TeltanorTextBox4.EnforceUpperCase = False
        Me.TeltanorTextBox4.HasAssociateLabel = False
        Me.TeltanorTextBox4.Location = New System.Drawing.Point(158, 47)
        Me.TeltanorTextBox4.MaxLength = 4
        Me.TeltanorTextBox4.MoneyPrecision = 2
        Me.TeltanorTextBox4.Name = "TeltanorTextBox4"
        Me.TeltanorTextBox4.Size = New System.Drawing.Size(79, 20)
        Me.TeltanorTextBox4.StripTabsAndNewlinesFromClipboardText = False
        Me.TeltanorTextBox4.StripTabsFromClipboardText = True
        Me.TeltanorTextBox4.TabIndex = 5
        '
        'TeltanorLabel6
        '
        Me.TeltanorLabel6.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel6.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel6.BorderWidth = 1.3!
        Me.TeltanorLabel6.Location = New System.Drawing.Point(2, 78)
        Me.TeltanorLabel6.Name = "TeltanorLabel6"
        Me.TeltanorLabel6.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel6.Size = New System.Drawing.Size(154, 25)
        Me.TeltanorLabel6.TabIndex = 8
        Me.TeltanorLabel6.Text = "Description:"
        Me.TeltanorLabel6.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.TeltanorLabel6.WillDrawBorder = True
        '
        'TeltanorLabel5
        '
        Me.TeltanorLabel5.AutoSize = True
        Me.TeltanorLabel5.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel5.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel5.BorderWidth = 1.3!
        Me.TeltanorLabel5.Location = New System.Drawing.Point(246, 50)
        Me.TeltanorLabel5.Name = "TeltanorLabel5"
        Me.TeltanorLabel5.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel5.Size = New System.Drawing.Size(16, 13)
        Me.TeltanorLabel5.TabIndex = 6
        Me.TeltanorLabel5.Text = "to"
        Me.TeltanorLabel5.WillDrawBorder = True
        '
        'TeltanorTextBox3
        '
        Me.TeltanorTextBox3.AllowNegativeNumbers = False
        Me.TeltanorTextBox3.AssociateLabel = Nothing
        Me.TeltanorTextBox3.AssociateLabelAutoSize = False
        Me.TeltanorTextBox3.AssociateLabelHighlightOnFocus = False
        Me.TeltanorTextBox3.AssociateLabelPadding = 0
        Me.TeltanorTextBox3.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.TeltanorTextBox3.AssociateLabelText = Nothing
        Me.TeltanorTextBox3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TeltanorTextBox3.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TeltanorTextBox3.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.TeltanorTextBox3.ChangeBackColorOnFocus = True
        Me.TeltanorTextBox3.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.NoRestrictions
        Me.TeltanorTextBox3.Editable = True
        Me.TeltanorTextBox3.EnforceLowerCase = False
        Me.TeltanorTextBox3.EnforceNormalCase = False
        Me.TeltanorTextBox3.EnforceUpperCase = False
        Me.TeltanorTextBox3.HasAssociateLabel = False
        Me.TeltanorTextBox3.Location = New System.Drawing.Point(270, 47)
        Me.TeltanorTextBox3.MaxLength = 4
        Me.TeltanorTextBox3.MoneyPrecision = 2
        Me.TeltanorTextBox3.Name = "TeltanorTextBox3"
        Me.TeltanorTextBox3.Size = New System.Drawing.Size(79, 20)
        Me.TeltanorTextBox3.StripTabsAndNewlinesFromClipboardText = False
        Me.TeltanorTextBox3.StripTabsFromClipboardText = True
        Me.TeltanorTextBox3.TabIndex = 7
        '
        'TeltanorTextBox2
        '
        Me.TeltanorTextBox2.AllowNegativeNumbers = False
        Me.TeltanorTextBox2.AssociateLabel = Nothing
        Me.TeltanorTextBox2.AssociateLabelAutoSize = False
        Me.TeltanorTextBox2.AssociateLabelHighlightOnFocus = False
        Me.TeltanorTextBox2.AssociateLabelPadding = 0
        Me.TeltanorTextBox2.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.TeltanorTextBox2.AssociateLabelText = Nothing
        Me.TeltanorTextBox2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TeltanorTextBox2.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TeltanorTextBox2.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.TeltanorTextBox2.ChangeBackColorOnFocus = True
        Me.TeltanorTextBox2.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.NoRestrictions
        Me.TeltanorTextBox2.Editable = True
        Me.TeltanorTextBox2.EnforceLowerCase = False
        Me.TeltanorTextBox2.EnforceNormalCase = False
        Me.TeltanorTextBox2.EnforceUpperCase = False
        Me.TeltanorTextBox2.HasAssociateLabel = False
        Me.TeltanorTextBox2.Location = New System.Drawing.Point(270, 17)
        Me.TeltanorTextBox2.MaxLength = 6
        Me.TeltanorTextBox2.MoneyPrecision = 2
        Me.TeltanorTextBox2.Name = "TeltanorTextBox2"
        Me.TeltanorTextBox2.Size = New System.Drawing.Size(79, 20)
        Me.TeltanorTextBox2.StripTabsAndNewlinesFromClipboardText = False
        Me.TeltanorTextBox2.StripTabsFromClipboardText = True
        Me.TeltanorTextBox2.TabIndex = 3
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.TeltanorLabel26)
        Me.Panel3.Controls.Add(Me.TeltanorLabel27)
        Me.Panel3.Controls.Add(Me.TeltanorDateTimePicker25)
        Me.Panel3.Controls.Add(Me.TeltanorTextBox17)
        Me.Panel3.Controls.Add(Me.TeltanorLabel28)
        Me.Panel3.Controls.Add(Me.TeltanorTextBox18)
        Me.Panel3.Controls.Add(Me.TeltanorDateTimePicker26)
        Me.Panel3.Controls.Add(Me.TeltanorLabel29)
        Me.Panel3.Controls.Add(Me.TeltanorLabel30)
        Me.Panel3.Controls.Add(Me.TeltanorTextBox19)
        Me.Panel3.Location = New System.Drawing.Point(4, 215)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(510, 62)
        Me.Panel3.TabIndex = 3
        Me.Panel3.Visible = False
        '
        'TeltanorLabel26
        '
        Me.TeltanorLabel26.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel26.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel26.BorderWidth = 1.3!
        Me.TeltanorLabel26.Location = New System.Drawing.Point(2, 4)
        Me.TeltanorLabel26.Name = "TeltanorLabel26"
        Me.TeltanorLabel26.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel26.Size = New System.Drawing.Size(154, 25)
        Me.TeltanorLabel26.TabIndex = 30
        Me.TeltanorLabel26.Text = "Vendor # Range:"
        Me.TeltanorLabel26.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.TeltanorLabel26.WillDrawBorder = True
        '
        'TeltanorLabel27
        '
        Me.TeltanorLabel27.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel27.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel27.BorderWidth = 1.3!
        Me.TeltanorLabel27.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.TeltanorLabel27.Location = New System.Drawing.Point(354, 4)
        Me.TeltanorLabel27.Name = "TeltanorLabel27"
        Me.TeltanorLabel27.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel27.Size = New System.Drawing.Size(71, 25)
        Me.TeltanorLabel27.TabIndex = 34
        Me.TeltanorLabel27.Text = "Audit ID:"
        Me.TeltanorLabel27.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.TeltanorLabel27.WillDrawBorder = True
        '
        'TeltanorDateTimePicker25
        '
        Me.TeltanorDateTimePicker25.AssociateLabel = Nothing
        Me.TeltanorDateTimePicker25.AssociateLabelAutoSize = False
        Me.TeltanorDateTimePicker25.AssociateLabelHighlightOnFocus = False
        Me.TeltanorDateTimePicker25.AssociateLabelPadding = 0
        Me.TeltanorDateTimePicker25.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.TeltanorDateTimePicker25.AssociateLabelText = Nothing
        Me.TeltanorDateTimePicker25.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.TeltanorDateTimePicker25.ChangeBackColorOnFocus = True
        Me.TeltanorDateTimePicker25.CustomFormat = "MM/dd/yyyy"
        Me.TeltanorDateTimePicker25.DateOnError = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateOnErrorSpecs.Minimum
        Me.TeltanorDateTimePicker25.DateOnScreen = New Date(2011, 3, 22, 0, 0, 0, 0)
        Me.TeltanorDateTimePicker25.DateTimeFormat = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateTimeFormat.ShortDate
        Me.TeltanorDateTimePicker25.Editable = True
        Me.TeltanorDateTimePicker25.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.TeltanorDateTimePicker25.HasAssociateLabel = False
        Me.TeltanorDateTimePicker25.Location = New System.Drawing.Point(278, 31)
        Me.TeltanorDateTimePicker25.MinDate = New Date(1899, 12, 31, 0, 0, 0, 0)
        Me.TeltanorDateTimePicker25.Name = "TeltanorDateTimePicker25"
        Me.TeltanorDateTimePicker25.Size = New System.Drawing.Size(93, 20)
        Me.TeltanorDateTimePicker25.Style = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDatePickerStyle.Normal
        Me.TeltanorDateTimePicker25.TabIndex = 39
        Me.TeltanorDateTimePicker25.TabStop = False
        Me.TeltanorDateTimePicker25.Value = New Date(2011, 3, 22, 0, 0, 0, 0)
        '
        'TeltanorTextBox17
        '
        Me.TeltanorTextBox17.AllowNegativeNumbers = False
        Me.TeltanorTextBox17.AssociateLabel = Nothing
        Me.TeltanorTextBox17.AssociateLabelAutoSize = False
        Me.TeltanorTextBox17.AssociateLabelHighlightOnFocus = False
        Me.TeltanorTextBox17.AssociateLabelPadding = 0
        Me.TeltanorTextBox17.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.TeltanorTextBox17.AssociateLabelText = Nothing
        Me.TeltanorTextBox17.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TeltanorTextBox17.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TeltanorTextBox17.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.TeltanorTextBox17.ChangeBackColorOnFocus = True
        Me.TeltanorTextBox17.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.NoRestrictions
        Me.TeltanorTextBox17.Editable = True
        Me.TeltanorTextBox17.EnforceLowerCase = False
        Me.TeltanorTextBox17.EnforceNormalCase = False
        Me.TeltanorTextBox17.EnforceUpperCase = False
        Me.TeltanorTextBox17.HasAssociateLabel = False
        Me.TeltanorTextBox17.Location = New System.Drawing.Point(427, 1)
        Me.TeltanorTextBox17.MaxLength = 4
        Me.TeltanorTextBox17.MoneyPrecision = 2
        Me.TeltanorTextBox17.Name = "TeltanorTextBox17"
        Me.TeltanorTextBox17.Size = New System.Drawing.Size(79, 20)
        Me.TeltanorTextBox17.StripTabsAndNewlinesFromClipboardText = False
        Me.TeltanorTextBox17.StripTabsFromClipboardText = True
        Me.TeltanorTextBox17.TabIndex = 35
        '
        'TeltanorLabel28
        '
        Me.TeltanorLabel28.AutoSize = True
        Me.TeltanorLabel28.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel28.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel28.BorderWidth = 1.3!
        Me.TeltanorLabel28.Location = New System.Drawing.Point(256, 34)
        Me.TeltanorLabel28.Name = "TeltanorLabel28"
        Me.TeltanorLabel28.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel28.Size = New System.Drawing.Size(16, 13)
        Me.TeltanorLabel28.TabIndex = 38
        Me.TeltanorLabel28.Text = "to"
        Me.TeltanorLabel28.WillDrawBorder = True
        '
        'TeltanorTextBox18
        '
        Me.TeltanorTextBox18.AllowNegativeNumbers = False
        Me.TeltanorTextBox18.AssociateLabel = Nothing
        Me.TeltanorTextBox18.AssociateLabelAutoSize = False
        Me.TeltanorTextBox18.AssociateLabelHighlightOnFocus = False
        Me.TeltanorTextBox18.AssociateLabelPadding = 0
        Me.TeltanorTextBox18.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.TeltanorTextBox18.AssociateLabelText = Nothing
        Me.TeltanorTextBox18.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TeltanorTextBox18.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TeltanorTextBox18.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.TeltanorTextBox18.ChangeBackColorOnFocus = True
        Me.TeltanorTextBox18.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.NoRestrictions
        Me.TeltanorTextBox18.Editable = True
        Me.TeltanorTextBox18.EnforceLowerCase = False
        Me.TeltanorTextBox18.EnforceNormalCase = False
        Me.TeltanorTextBox18.EnforceUpperCase = False
        Me.TeltanorTextBox18.HasAssociateLabel = False
        Me.TeltanorTextBox18.Location = New System.Drawing.Point(157, 1)
        Me.TeltanorTextBox18.MaxLength = 6
        Me.TeltanorTextBox18.MoneyPrecision = 2
        Me.TeltanorTextBox18.Name = "TeltanorTextBox18"
        Me.TeltanorTextBox18.Size = New System.Drawing.Size(79, 20)
        Me.TeltanorTextBox18.StripTabsAndNewlinesFromClipboardText = False
        Me.TeltanorTextBox18.StripTabsFromClipboardText = True
        Me.TeltanorTextBox18.TabIndex = 31
        '
        'TeltanorDateTimePicker26
        '
        Me.TeltanorDateTimePicker26.AssociateLabel = Nothing
        Me.TeltanorDateTimePicker26.AssociateLabelAutoSize = False
        Me.TeltanorDateTimePicker26.AssociateLabelHighlightOnFocus = False
        Me.TeltanorDateTimePicker26.AssociateLabelPadding = 0
        Me.TeltanorDateTimePicker26.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.TeltanorDateTimePicker26.AssociateLabelText = Nothing
        Me.TeltanorDateTimePicker26.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.TeltanorDateTimePicker26.ChangeBackColorOnFocus = True
        Me.TeltanorDateTimePicker26.CustomFormat = "MM/dd/yyyy"
        Me.TeltanorDateTimePicker26.DateOnError = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateOnErrorSpecs.Minimum
        Me.TeltanorDateTimePicker26.DateOnScreen = New Date(2011, 3, 22, 0, 0, 0, 0)
        Me.TeltanorDateTimePicker26.DateTimeFormat = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateTimeFormat.ShortDate
        Me.TeltanorDateTimePicker26.Editable = True
        Me.TeltanorDateTimePicker26.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.TeltanorDateTimePicker26.HasAssociateLabel = False
        Me.TeltanorDateTimePicker26.Location = New System.Drawing.Point(157, 31)
        Me.TeltanorDateTimePicker26.MinDate = New Date(1899, 12, 31, 0, 0, 0, 0)
        Me.TeltanorDateTimePicker26.Name = "TeltanorDateTimePicker26"
        Me.TeltanorDateTimePicker26.Size = New System.Drawing.Size(93, 20)
        Me.TeltanorDateTimePicker26.Style = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDatePickerStyle.Normal
        Me.TeltanorDateTimePicker26.TabIndex = 37
        Me.TeltanorDateTimePicker26.TabStop = False
        Me.TeltanorDateTimePicker26.Value = New Date(2011, 3, 22, 0, 0, 0, 0)
        '
        'TeltanorLabel29
        '
        Me.TeltanorLabel29.AutoSize = True
        Me.TeltanorLabel29.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel29.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel29.BorderWidth = 1.3!
        Me.TeltanorLabel29.Location = New System.Drawing.Point(256, 4)
        Me.TeltanorLabel29.Name = "TeltanorLabel29"
        Me.TeltanorLabel29.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel29.Size = New System.Drawing.Size(16, 13)
        Me.TeltanorLabel29.TabIndex = 32
        Me.TeltanorLabel29.Text = "to"
        Me.TeltanorLabel29.WillDrawBorder = True
        '
        'TeltanorLabel30
        '
        Me.TeltanorLabel30.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel30.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel30.BorderWidth = 1.3!
        Me.TeltanorLabel30.Location = New System.Drawing.Point(2, 34)
        Me.TeltanorLabel30.Name = "TeltanorLabel30"
        Me.TeltanorLabel30.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel30.Size = New System.Drawing.Size(154, 25)
        Me.TeltanorLabel30.TabIndex = 36
        Me.TeltanorLabel30.Text = "Date Entered Range:"
        Me.TeltanorLabel30.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.TeltanorLabel30.WillDrawBorder = True
        '
        'TeltanorTextBox19
        '
        Me.TeltanorTextBox19.AllowNegativeNumbers = False
        Me.TeltanorTextBox19.AssociateLabel = Nothing
        Me.TeltanorTextBox19.AssociateLabelAutoSize = False
        Me.TeltanorTextBox19.AssociateLabelHighlightOnFocus = False
        Me.TeltanorTextBox19.AssociateLabelPadding = 0
        Me.TeltanorTextBox19.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.TeltanorTextBox19.AssociateLabelText = Nothing
        Me.TeltanorTextBox19.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TeltanorTextBox19.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TeltanorTextBox19.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.TeltanorTextBox19.ChangeBackColorOnFocus = True
        Me.TeltanorTextBox19.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.NoRestrictions
        Me.TeltanorTextBox19.Editable = True
        Me.TeltanorTextBox19.EnforceLowerCase = False
        Me.TeltanorTextBox19.EnforceNormalCase = False
        Me.TeltanorTextBox19.EnforceUpperCase = False
        Me.TeltanorTextBox19.HasAssociateLabel = False
        Me.TeltanorTextBox19.Location = New System.Drawing.Point(278, 1)
        Me.TeltanorTextBox19.MaxLength = 6
        Me.TeltanorTextBox19.MoneyPrecision = 2
        Me.TeltanorTextBox19.Name = "TeltanorTextBox19"
        Me.TeltanorTextBox19.Size = New System.Drawing.Size(79, 20)
        Me.TeltanorTextBox19.StripTabsAndNewlinesFromClipboardText = False
        Me.TeltanorTextBox19.StripTabsFromClipboardText = True
        Me.TeltanorTextBox19.TabIndex = 33
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.TeltanorLabel21)
        Me.Panel2.Controls.Add(Me.TeltanorLabel22)
        Me.Panel2.Controls.Add(Me.TeltanorDateTimePicker23)
        Me.Panel2.Controls.Add(Me.TeltanorTextBox14)
        Me.Panel2.Controls.Add(Me.TeltanorLabel23)
        Me.Panel2.Controls.Add(Me.TeltanorTextBox15)
        Me.Panel2.Controls.Add(Me.TeltanorDateTimePicker24)
        Me.Panel2.Controls.Add(Me.TeltanorLabel24)
        Me.Panel2.Controls.Add(Me.TeltanorLabel25)
        Me.Panel2.Controls.Add(Me.TeltanorTextBox16)
        Me.Panel2.Location = New System.Drawing.Point(4, 147)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(510, 62)
        Me.Panel2.TabIndex = 3
        Me.Panel2.Visible = False
        '
        'TeltanorLabel21
        '
        Me.TeltanorLabel21.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel21.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel21.BorderWidth = 1.3!
        Me.TeltanorLabel21.Location = New System.Drawing.Point(2, 4)
        Me.TeltanorLabel21.Name = "TeltanorLabel21"
        Me.TeltanorLabel21.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel21.Size = New System.Drawing.Size(154, 25)
        Me.TeltanorLabel21.TabIndex = 30
        Me.TeltanorLabel21.Text = "Vendor # Range:"
        Me.TeltanorLabel21.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.TeltanorLabel21.WillDrawBorder = True
        '
        'TeltanorLabel22
        '
        Me.TeltanorLabel22.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel22.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel22.BorderWidth = 1.3!
        Me.TeltanorLabel22.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.TeltanorLabel22.Location = New System.Drawing.Point(354, 4)
        Me.TeltanorLabel22.Name = "TeltanorLabel22"
        Me.TeltanorLabel22.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel22.Size = New System.Drawing.Size(71, 25)
        Me.TeltanorLabel22.TabIndex = 34
        Me.TeltanorLabel22.Text = "Audit ID:"
        Me.TeltanorLabel22.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.TeltanorLabel22.WillDrawBorder = True
        '
        'TeltanorDateTimePicker23
        '
        Me.TeltanorDateTimePicker23.AssociateLabel = Nothing
        Me.TeltanorDateTimePicker23.AssociateLabelAutoSize = False
        Me.TeltanorDateTimePicker23.AssociateLabelHighlightOnFocus = False
        Me.TeltanorDateTimePicker23.AssociateLabelPadding = 0
        Me.TeltanorDateTimePicker23.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.TeltanorDateTimePicker23.AssociateLabelText = Nothing
        Me.TeltanorDateTimePicker23.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.TeltanorDateTimePicker23.ChangeBackColorOnFocus = True
        Me.TeltanorDateTimePicker23.CustomFormat = "MM/dd/yyyy"
        Me.TeltanorDateTimePicker23.DateOnError = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateOnErrorSpecs.Minimum
        Me.TeltanorDateTimePicker23.DateOnScreen = New Date(2011, 3, 22, 0, 0, 0, 0)
        Me.TeltanorDateTimePicker23.DateTimeFormat = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateTimeFormat.ShortDate
        Me.TeltanorDateTimePicker23.Editable = True
        Me.TeltanorDateTimePicker23.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.TeltanorDateTimePicker23.HasAssociateLabel = False
        Me.TeltanorDateTimePicker23.Location = New System.Drawing.Point(278, 31)
        Me.TeltanorDateTimePicker23.MinDate = New Date(1899, 12, 31, 0, 0, 0, 0)
        Me.TeltanorDateTimePicker23.Name = "TeltanorDateTimePicker23"
        Me.TeltanorDateTimePicker23.Size = New System.Drawing.Size(93, 20)
        Me.TeltanorDateTimePicker23.Style = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDatePickerStyle.Normal
        Me.TeltanorDateTimePicker23.TabIndex = 39
        Me.TeltanorDateTimePicker23.TabStop = False
        Me.TeltanorDateTimePicker23.Value = New Date(2011, 3, 22, 0, 0, 0, 0)
        '
        'TeltanorTextBox14
        '
        Me.TeltanorTextBox14.AllowNegativeNumbers = False
        Me.TeltanorTextBox14.AssociateLabel = Nothing
        Me.TeltanorTextBox14.AssociateLabelAutoSize = False
        Me.TeltanorTextBox14.AssociateLabelHighlightOnFocus = False
        Me.TeltanorTextBox14.AssociateLabelPadding = 0
        Me.TeltanorTextBox14.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.TeltanorTextBox14.AssociateLabelText = Nothing
        Me.TeltanorTextBox14.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TeltanorTextBox14.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TeltanorTextBox14.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.TeltanorTextBox14.ChangeBackColorOnFocus = True
        Me.TeltanorTextBox14.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.NoRestrictions
        Me.TeltanorTextBox14.Editable = True
        Me.TeltanorTextBox14.EnforceLowerCase = False
        Me.TeltanorTextBox14.EnforceNormalCase = False
        Me.TeltanorTextBox14.EnforceUpperCase = False
        Me.TeltanorTextBox14.HasAssociateLabel = False
        Me.TeltanorTextBox14.Location = New System.Drawing.Point(427, 1)
        Me.TeltanorTextBox14.MaxLength = 4
        Me.TeltanorTextBox14.MoneyPrecision = 2
        Me.TeltanorTextBox14.Name = "TeltanorTextBox14"
        Me.TeltanorTextBox14.Size = New System.Drawing.Size(79, 20)
        Me.TeltanorTextBox14.StripTabsAndNewlinesFromClipboardText = False
        Me.TeltanorTextBox14.StripTabsFromClipboardText = True
        Me.TeltanorTextBox14.TabIndex = 35
        '
        'TeltanorLabel23
        '
        Me.TeltanorLabel23.AutoSize = True
        Me.TeltanorLabel23.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel23.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel23.BorderWidth = 1.3!
        Me.TeltanorLabel23.Location = New System.Drawing.Point(256, 34)
        Me.TeltanorLabel23.Name = "TeltanorLabel23"
        Me.TeltanorLabel23.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel23.Size = New System.Drawing.Size(16, 13)
        Me.TeltanorLabel23.TabIndex = 38
        Me.TeltanorLabel23.Text = "to"
        Me.TeltanorLabel23.WillDrawBorder = True
        '
        'TeltanorTextBox15
        '
        Me.TeltanorTextBox15.AllowNegativeNumbers = False
        Me.TeltanorTextBox15.AssociateLabel = Nothing
        Me.TeltanorTextBox15.AssociateLabelAutoSize = False
        Me.TeltanorTextBox15.AssociateLabelHighlightOnFocus = False
        Me.TeltanorTextBox15.AssociateLabelPadding = 0
        Me.TeltanorTextBox15.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.TeltanorTextBox15.AssociateLabelText = Nothing
        Me.TeltanorTextBox15.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TeltanorTextBox15.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TeltanorTextBox15.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.TeltanorTextBox15.ChangeBackColorOnFocus = True
        Me.TeltanorTextBox15.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.NoRestrictions
        Me.TeltanorTextBox15.Editable = True
        Me.TeltanorTextBox15.EnforceLowerCase = False
        Me.TeltanorTextBox15.EnforceNormalCase = False
        Me.TeltanorTextBox15.EnforceUpperCase = False
        Me.TeltanorTextBox15.HasAssociateLabel = False
        Me.TeltanorTextBox15.Location = New System.Drawing.Point(157, 1)
        Me.TeltanorTextBox15.MaxLength = 6
        Me.TeltanorTextBox15.MoneyPrecision = 2
        Me.TeltanorTextBox15.Name = "TeltanorTextBox15"
        Me.TeltanorTextBox15.Size = New System.Drawing.Size(79, 20)
        Me.TeltanorTextBox15.StripTabsAndNewlinesFromClipboardText = False
        Me.TeltanorTextBox15.StripTabsFromClipboardText = True
        Me.TeltanorTextBox15.TabIndex = 31
        '
        'TeltanorDateTimePicker24
        '
        Me.TeltanorDateTimePicker24.AssociateLabel = Nothing
        Me.TeltanorDateTimePicker24.AssociateLabelAutoSize = False
        Me.TeltanorDateTimePicker24.AssociateLabelHighlightOnFocus = False
        Me.TeltanorDateTimePicker24.AssociateLabelPadding = 0
        Me.TeltanorDateTimePicker24.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.TeltanorDateTimePicker24.AssociateLabelText = Nothing
        Me.TeltanorDateTimePicker24.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.TeltanorDateTimePicker24.ChangeBackColorOnFocus = True
        Me.TeltanorDateTimePicker24.CustomFormat = "MM/dd/yyyy"
        Me.TeltanorDateTimePicker24.DateOnError = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateOnErrorSpecs.Minimum
        Me.TeltanorDateTimePicker24.DateOnScreen = New Date(2011, 3, 22, 0, 0, 0, 0)
        Me.TeltanorDateTimePicker24.DateTimeFormat = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateTimeFormat.ShortDate
        Me.TeltanorDateTimePicker24.Editable = True
        Me.TeltanorDateTimePicker24.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.TeltanorDateTimePicker24.HasAssociateLabel = False
        Me.TeltanorDateTimePicker24.Location = New System.Drawing.Point(157, 31)
        Me.TeltanorDateTimePicker24.MinDate = New Date(1899, 12, 31, 0, 0, 0, 0)
        Me.TeltanorDateTimePicker24.Name = "TeltanorDateTimePicker24"
        Me.TeltanorDateTimePicker24.Size = New System.Drawing.Size(93, 20)
        Me.TeltanorDateTimePicker24.Style = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDatePickerStyle.Normal
        Me.TeltanorDateTimePicker24.TabIndex = 37
        Me.TeltanorDateTimePicker24.TabStop = False
        Me.TeltanorDateTimePicker24.Value = New Date(2011, 3, 22, 0, 0, 0, 0)
        '
        'TeltanorLabel24
        '
        Me.TeltanorLabel24.AutoSize = True
        Me.TeltanorLabel24.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel24.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel24.BorderWidth = 1.3!
        Me.TeltanorLabel24.Location = New System.Drawing.Point(256, 4)
        Me.TeltanorLabel24.Name = "TeltanorLabel24"
        Me.TeltanorLabel24.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel24.Size = New System.Drawing.Size(16, 13)
        Me.TeltanorLabel24.TabIndex = 32
        Me.TeltanorLabel24.Text = "to"
        Me.TeltanorLabel24.WillDrawBorder = True
        '
        'TeltanorLabel25
        '
        Me.TeltanorLabel25.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel25.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel25.BorderWidth = 1.3!
        Me.TeltanorLabel25.Location = New System.Drawing.Point(2, 34)
        Me.TeltanorLabel25.Name = "TeltanorLabel25"
        Me.TeltanorLabel25.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel25.Size = New System.Drawing.Size(154, 25)
        Me.TeltanorLabel25.TabIndex = 36
        Me.TeltanorLabel25.Text = "Date Entered Range:"
        Me.TeltanorLabel25.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.TeltanorLabel25.WillDrawBorder = True
        '
        'TeltanorTextBox16
        '
        Me.TeltanorTextBox16.AllowNegativeNumbers = False
        Me.TeltanorTextBox16.AssociateLabel = Nothing
        Me.TeltanorTextBox16.AssociateLabelAutoSize = False
        Me.TeltanorTextBox16.AssociateLabelHighlightOnFocus = False
        Me.TeltanorTextBox16.AssociateLabelPadding = 0
        Me.TeltanorTextBox16.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.TeltanorTextBox16.AssociateLabelText = Nothing
        Me.TeltanorTextBox16.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TeltanorTextBox16.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TeltanorTextBox16.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.TeltanorTextBox16.ChangeBackColorOnFocus = True
        Me.TeltanorTextBox16.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.NoRestrictions
        Me.TeltanorTextBox16.Editable = True
        Me.TeltanorTextBox16.EnforceLowerCase = False
        Me.TeltanorTextBox16.EnforceNormalCase = False
        Me.TeltanorTextBox16.EnforceUpperCase = False
        Me.TeltanorTextBox16.HasAssociateLabel = False
        Me.TeltanorTextBox16.Location = New System.Drawing.Point(278, 1)
        Me.TeltanorTextBox16.MaxLength = 6
        Me.TeltanorTextBox16.MoneyPrecision = 2
        Me.TeltanorTextBox16.Name = "TeltanorTextBox16"
        Me.TeltanorTextBox16.Size = New System.Drawing.Size(79, 20)
        Me.TeltanorTextBox16.StripTabsAndNewlinesFromClipboardText = False
        Me.TeltanorTextBox16.StripTabsFromClipboardText = True
        Me.TeltanorTextBox16.TabIndex = 33
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.TeltanorTextBox9)
        Me.GroupBox3.Controls.Add(Me.TeltanorLabel16)
        Me.GroupBox3.Controls.Add(Me.TeltanorLabel17)
        Me.GroupBox3.Controls.Add(Me.TeltanorLabel18)
        Me.GroupBox3.Controls.Add(Me.TeltanorTextBox10)
        Me.GroupBox3.Controls.Add(Me.TeltanorTextBox11)
        Me.GroupBox3.Controls.Add(Me.TeltanorLabel19)
        Me.GroupBox3.Controls.Add(Me.TeltanorTextBox12)
        Me.GroupBox3.Controls.Add(Me.TeltanorTextBox13)
        Me.GroupBox3.Controls.Add(Me.TeltanorLabel20)
        Me.GroupBox3.Location = New System.Drawing.Point(505, 20)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(500, 105)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "GroupBox3"
        Me.GroupBox3.Visible = False
        '
        'TeltanorTextBox9
        '
        Me.TeltanorTextBox9.AllowNegativeNumbers = False
        Me.TeltanorTextBox9.AssociateLabel = Nothing
        Me.TeltanorTextBox9.AssociateLabelAutoSize = False
        Me.TeltanorTextBox9.AssociateLabelHighlightOnFocus = False
        Me.TeltanorTextBox9.AssociateLabelPadding = 0
        Me.TeltanorTextBox9.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.TeltanorTextBox9.AssociateLabelText = Nothing
        Me.TeltanorTextBox9.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TeltanorTextBox9.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TeltanorTextBox9.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.TeltanorTextBox9.ChangeBackColorOnFocus = True
        Me.TeltanorTextBox9.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.NoRestrictions
        Me.TeltanorTextBox9.Editable = True
        Me.TeltanorTextBox9.EnforceLowerCase = False
        Me.TeltanorTextBox9.EnforceNormalCase = False
        Me.TeltanorTextBox9.EnforceUpperCase = False
        Me.TeltanorTextBox9.HasAssociateLabel = False
        Me.TeltanorTextBox9.Location = New System.Drawing.Point(158, 13)
        Me.TeltanorTextBox9.MaxLength = 6
        Me.TeltanorTextBox9.MoneyPrecision = 2
        Me.TeltanorTextBox9.Name = "TeltanorTextBox9"
        Me.TeltanorTextBox9.Size = New System.Drawing.Size(79, 20)
        Me.TeltanorTextBox9.StripTabsAndNewlinesFromClipboardText = False
        Me.TeltanorTextBox9.StripTabsFromClipboardText = True
        Me.TeltanorTextBox9.TabIndex = 1
        '
        'TeltanorLabel16
        '
        Me.TeltanorLabel16.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel16.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel16.BorderWidth = 1.3!
        Me.TeltanorLabel16.Location = New System.Drawing.Point(2, 16)
        Me.TeltanorLabel16.Name = "TeltanorLabel16"
        Me.TeltanorLabel16.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel16.Size = New System.Drawing.Size(154, 25)
        Me.TeltanorLabel16.TabIndex = 0
        Me.TeltanorLabel16.Text = "Transaction # Range:"
        Me.TeltanorLabel16.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.TeltanorLabel16.WillDrawBorder = True
        '
        'TeltanorLabel17
        '
        Me.TeltanorLabel17.AutoSize = True
        Me.TeltanorLabel17.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel17.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel17.BorderWidth = 1.3!
        Me.TeltanorLabel17.Location = New System.Drawing.Point(246, 16)
        Me.TeltanorLabel17.Name = "TeltanorLabel17"
        Me.TeltanorLabel17.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel17.Size = New System.Drawing.Size(16, 13)
        Me.TeltanorLabel17.TabIndex = 2
        Me.TeltanorLabel17.Text = "to"
        Me.TeltanorLabel17.WillDrawBorder = True
        '
        'TeltanorLabel18
        '
        Me.TeltanorLabel18.AutoSize = True
        Me.TeltanorLabel18.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel18.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel18.BorderWidth = 1.3!
        Me.TeltanorLabel18.Location = New System.Drawing.Point(246, 46)
        Me.TeltanorLabel18.Name = "TeltanorLabel18"
        Me.TeltanorLabel18.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel18.Size = New System.Drawing.Size(16, 13)
        Me.TeltanorLabel18.TabIndex = 6
        Me.TeltanorLabel18.Text = "to"
        Me.TeltanorLabel18.WillDrawBorder = True
        '
        'TeltanorTextBox10
        '
        Me.TeltanorTextBox10.AllowNegativeNumbers = False
        Me.TeltanorTextBox10.AssociateLabel = Nothing
        Me.TeltanorTextBox10.AssociateLabelAutoSize = False
        Me.TeltanorTextBox10.AssociateLabelHighlightOnFocus = False
        Me.TeltanorTextBox10.AssociateLabelPadding = 0
        Me.TeltanorTextBox10.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.TeltanorTextBox10.AssociateLabelText = Nothing
        Me.TeltanorTextBox10.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TeltanorTextBox10.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TeltanorTextBox10.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.TeltanorTextBox10.ChangeBackColorOnFocus = True
        Me.TeltanorTextBox10.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.NoRestrictions
        Me.TeltanorTextBox10.Editable = True
        Me.TeltanorTextBox10.EnforceLowerCase = False
        Me.TeltanorTextBox10.EnforceNormalCase = False
        Me.TeltanorTextBox10.EnforceUpperCase = False
        Me.TeltanorTextBox10.HasAssociateLabel = False
        Me.TeltanorTextBox10.Location = New System.Drawing.Point(270, 13)
        Me.TeltanorTextBox10.MaxLength = 6
        Me.TeltanorTextBox10.MoneyPrecision = 2
        Me.TeltanorTextBox10.Name = "TeltanorTextBox10"
        Me.TeltanorTextBox10.Size = New System.Drawing.Size(79, 20)
        Me.TeltanorTextBox10.StripTabsAndNewlinesFromClipboardText = False
        Me.TeltanorTextBox10.StripTabsFromClipboardText = True
        Me.TeltanorTextBox10.TabIndex = 3
        '
        'TeltanorTextBox11
        '
        Me.TeltanorTextBox11.AllowNegativeNumbers = False
        Me.TeltanorTextBox11.AssociateLabel = Nothing
        Me.TeltanorTextBox11.AssociateLabelAutoSize = False
        Me.TeltanorTextBox11.AssociateLabelHighlightOnFocus = False
        Me.TeltanorTextBox11.AssociateLabelPadding = 0
        Me.TeltanorTextBox11.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.TeltanorTextBox11.AssociateLabelText = Nothing
        Me.TeltanorTextBox11.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TeltanorTextBox11.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TeltanorTextBox11.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.TeltanorTextBox11.ChangeBackColorOnFocus = True
        Me.TeltanorTextBox11.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.NoRestrictions
        Me.TeltanorTextBox11.Editable = True
        Me.TeltanorTextBox11.EnforceLowerCase = False
        Me.TeltanorTextBox11.EnforceNormalCase = False
        Me.TeltanorTextBox11.EnforceUpperCase = False
        Me.TeltanorTextBox11.HasAssociateLabel = False
        Me.TeltanorTextBox11.Location = New System.Drawing.Point(270, 43)
        Me.TeltanorTextBox11.MaxLength = 4
        Me.TeltanorTextBox11.MoneyPrecision = 2
        Me.TeltanorTextBox11.Name = "TeltanorTextBox11"
        Me.TeltanorTextBox11.Size = New System.Drawing.Size(79, 20)
        Me.TeltanorTextBox11.StripTabsAndNewlinesFromClipboardText = False
        Me.TeltanorTextBox11.StripTabsFromClipboardText = True
        Me.TeltanorTextBox11.TabIndex = 7
        '
        'TeltanorLabel19
        '
        Me.TeltanorLabel19.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel19.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel19.BorderWidth = 1.3!
        Me.TeltanorLabel19.Location = New System.Drawing.Point(2, 76)
        Me.TeltanorLabel19.Name = "TeltanorLabel19"
        Me.TeltanorLabel19.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel19.Size = New System.Drawing.Size(154, 25)
        Me.TeltanorLabel19.TabIndex = 8
        Me.TeltanorLabel19.Text = "Description:"
        Me.TeltanorLabel19.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.TeltanorLabel19.WillDrawBorder = True
        '
        'TeltanorTextBox12
        '
        Me.TeltanorTextBox12.AllowNegativeNumbers = False
        Me.TeltanorTextBox12.AssociateLabel = Nothing
        Me.TeltanorTextBox12.AssociateLabelAutoSize = False
        Me.TeltanorTextBox12.AssociateLabelHighlightOnFocus = False
        Me.TeltanorTextBox12.AssociateLabelPadding = 0
        Me.TeltanorTextBox12.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.TeltanorTextBox12.AssociateLabelText = Nothing
        Me.TeltanorTextBox12.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TeltanorTextBox12.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TeltanorTextBox12.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.TeltanorTextBox12.ChangeBackColorOnFocus = True
        Me.TeltanorTextBox12.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.NoRestrictions
        Me.TeltanorTextBox12.Editable = True
        Me.TeltanorTextBox12.EnforceLowerCase = False
        Me.TeltanorTextBox12.EnforceNormalCase = False
        Me.TeltanorTextBox12.EnforceUpperCase = False
        Me.TeltanorTextBox12.HasAssociateLabel = False
        Me.TeltanorTextBox12.Location = New System.Drawing.Point(158, 43)
        Me.TeltanorTextBox12.MaxLength = 4
        Me.TeltanorTextBox12.MoneyPrecision = 2
        Me.TeltanorTextBox12.Name = "TeltanorTextBox12"
        Me.TeltanorTextBox12.Size = New System.Drawing.Size(79, 20)
        Me.TeltanorTextBox12.StripTabsAndNewlinesFromClipboardText = False
        Me.TeltanorTextBox12.StripTabsFromClipboardText = True
        Me.TeltanorTextBox12.TabIndex = 5
        '
        'TeltanorTextBox13
        '
        Me.TeltanorTextBox13.AllowNegativeNumbers = False
        Me.TeltanorTextBox13.AssociateLabel = Nothing
        Me.TeltanorTextBox13.AssociateLabelAutoSize = False
        Me.TeltanorTextBox13.AssociateLabelHighlightOnFocus = False
        Me.TeltanorTextBox13.AssociateLabelPadding = 0
        Me.TeltanorTextBox13.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.TeltanorTextBox13.AssociateLabelText = Nothing
        Me.TeltanorTextBox13.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TeltanorTextBox13.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TeltanorTextBox13.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.TeltanorTextBox13.ChangeBackColorOnFocus = True
        Me.TeltanorTextBox13.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.NoRestrictions
        Me.TeltanorTextBox13.Editable = True
        Me.TeltanorTextBox13.EnforceLowerCase = False
        Me.TeltanorTextBox13.EnforceNormalCase = False
        Me.TeltanorTextBox13.EnforceUpperCase = False
        Me.TeltanorTextBox13.HasAssociateLabel = False
        Me.TeltanorTextBox13.Location = New System.Drawing.Point(158, 73)
        Me.TeltanorTextBox13.MaxLength = 30
        Me.TeltanorTextBox13.MoneyPrecision = 2
        Me.TeltanorTextBox13.Name = "TeltanorTextBox13"
        Me.TeltanorTextBox13.Size = New System.Drawing.Size(336, 20)
        Me.TeltanorTextBox13.StripTabsAndNewlinesFromClipboardText = False
        Me.TeltanorTextBox13.StripTabsFromClipboardText = True
        Me.TeltanorTextBox13.TabIndex = 9
        '
        'TeltanorLabel20
        '
        Me.TeltanorLabel20.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel20.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel20.BorderWidth = 1.3!
        Me.TeltanorLabel20.Location = New System.Drawing.Point(2, 44)
        Me.TeltanorLabel20.Name = "TeltanorLabel20"
        Me.TeltanorLabel20.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel20.Size = New System.Drawing.Size(154, 25)
        Me.TeltanorLabel20.TabIndex = 4
        Me.TeltanorLabel20.Text = "Batch # Range:"
        Me.TeltanorLabel20.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.TeltanorLabel20.WillDrawBorder = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.TeltanorLabel8)
        Me.Panel1.Controls.Add(Me.TeltanorLabel9)
        Me.Panel1.Controls.Add(Me.TeltanorDateTimePicker21)
        Me.Panel1.Controls.Add(Me.TeltanorTextBox6)
        Me.Panel1.Controls.Add(Me.TeltanorLabel10)
        Me.Panel1.Controls.Add(Me.TeltanorTextBox7)
        Me.Panel1.Controls.Add(Me.TeltanorDateTimePicker22)
        Me.Panel1.Controls.Add(Me.TeltanorLabel11)
        Me.Panel1.Controls.Add(Me.TeltanorLabel14)
        Me.Panel1.Controls.Add(Me.TeltanorTextBox8)
        Me.Panel1.Location = New System.Drawing.Point(20, 215)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(517, 62)
        Me.Panel1.TabIndex = 3
        Me.Panel1.Visible = False
        '
        'TeltanorLabel8
        '
        Me.TeltanorLabel8.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel8.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel8.BorderWidth = 1.3!
        Me.TeltanorLabel8.Location = New System.Drawing.Point(2, 4)
        Me.TeltanorLabel8.Name = "TeltanorLabel8"
        Me.TeltanorLabel8.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel8.Size = New System.Drawing.Size(154, 25)
        Me.TeltanorLabel8.TabIndex = 30
        Me.TeltanorLabel8.Text = "Vendor # Range:"
        Me.TeltanorLabel8.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.TeltanorLabel8.WillDrawBorder = True
        '
        'TeltanorLabel9
        '
        Me.TeltanorLabel9.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel9.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel9.BorderWidth = 1.3!
        Me.TeltanorLabel9.Location = New System.Drawing.Point(362, 4)
        Me.TeltanorLabel9.Name = "TeltanorLabel9"
        Me.TeltanorLabel9.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel9.Size = New System.Drawing.Size(60, 25)
        Me.TeltanorLabel9.TabIndex = 34
        Me.TeltanorLabel9.Text = "Audit ID:"
        Me.TeltanorLabel9.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.TeltanorLabel9.WillDrawBorder = True
        '
        'TeltanorDateTimePicker21
        '
        Me.TeltanorDateTimePicker21.AssociateLabel = Nothing
        Me.TeltanorDateTimePicker21.AssociateLabelAutoSize = False
        Me.TeltanorDateTimePicker21.AssociateLabelHighlightOnFocus = False
        Me.TeltanorDateTimePicker21.AssociateLabelPadding = 0
        Me.TeltanorDateTimePicker21.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.TeltanorDateTimePicker21.AssociateLabelText = Nothing
        Me.TeltanorDateTimePicker21.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.TeltanorDateTimePicker21.ChangeBackColorOnFocus = True
        Me.TeltanorDateTimePicker21.CustomFormat = "MM/dd/yyyy"
        Me.TeltanorDateTimePicker21.DateOnError = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateOnErrorSpecs.Minimum
        Me.TeltanorDateTimePicker21.DateOnScreen = New Date(2011, 3, 22, 0, 0, 0, 0)
        Me.TeltanorDateTimePicker21.DateTimeFormat = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateTimeFormat.ShortDate
        Me.TeltanorDateTimePicker21.Editable = True
        Me.TeltanorDateTimePicker21.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.TeltanorDateTimePicker21.HasAssociateLabel = False
        Me.TeltanorDateTimePicker21.Location = New System.Drawing.Point(279, 31)
        Me.TeltanorDateTimePicker21.MinDate = New Date(1899, 12, 31, 0, 0, 0, 0)
        Me.TeltanorDateTimePicker21.Name = "TeltanorDateTimePicker21"
        Me.TeltanorDateTimePicker21.Size = New System.Drawing.Size(93, 20)
        Me.TeltanorDateTimePicker21.Style = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDatePickerStyle.Normal
        Me.TeltanorDateTimePicker21.TabIndex = 39
        Me.TeltanorDateTimePicker21.TabStop = False
        Me.TeltanorDateTimePicker21.Value = New Date(2011, 3, 22, 0, 0, 0, 0)
        '
        'TeltanorTextBox6
        '
        Me.TeltanorTextBox6.AllowNegativeNumbers = False
        Me.TeltanorTextBox6.AssociateLabel = Nothing
        Me.TeltanorTextBox6.AssociateLabelAutoSize = False
        Me.TeltanorTextBox6.AssociateLabelHighlightOnFocus = False
        Me.TeltanorTextBox6.AssociateLabelPadding = 0
        Me.TeltanorTextBox6.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.TeltanorTextBox6.AssociateLabelText = Nothing
        Me.TeltanorTextBox6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TeltanorTextBox6.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TeltanorTextBox6.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.TeltanorTextBox6.ChangeBackColorOnFocus = True
        Me.TeltanorTextBox6.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.NoRestrictions
        Me.TeltanorTextBox6.Editable = True
        Me.TeltanorTextBox6.EnforceLowerCase = False
        Me.TeltanorTextBox6.EnforceNormalCase = False
        Me.TeltanorTextBox6.EnforceUpperCase = False
        Me.TeltanorTextBox6.HasAssociateLabel = False
        Me.TeltanorTextBox6.Location = New System.Drawing.Point(424, 1)
        Me.TeltanorTextBox6.MaxLength = 4
        Me.TeltanorTextBox6.MoneyPrecision = 2
        Me.TeltanorTextBox6.Name = "TeltanorTextBox6"
        Me.TeltanorTextBox6.Size = New System.Drawing.Size(79, 20)
        Me.TeltanorTextBox6.StripTabsAndNewlinesFromClipboardText = False
        Me.TeltanorTextBox6.StripTabsFromClipboardText = True
        Me.TeltanorTextBox6.TabIndex = 35
        '
        'TeltanorLabel10
        '
        Me.TeltanorLabel10.AutoSize = True
        Me.TeltanorLabel10.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel10.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel10.BorderWidth = 1.3!
        Me.TeltanorLabel10.Location = New System.Drawing.Point(257, 34)
        Me.TeltanorLabel10.Name = "TeltanorLabel10"
        Me.TeltanorLabel10.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel10.Size = New System.Drawing.Size(16, 13)
        Me.TeltanorLabel10.TabIndex = 38
        Me.TeltanorLabel10.Text = "to"
        Me.TeltanorLabel10.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.TeltanorLabel10.WillDrawBorder = True
        '
        'TeltanorTextBox7
        '
        Me.TeltanorTextBox7.AllowNegativeNumbers = False
        Me.TeltanorTextBox7.AssociateLabel = Nothing
        Me.TeltanorTextBox7.AssociateLabelAutoSize = False
        Me.TeltanorTextBox7.AssociateLabelHighlightOnFocus = False
        Me.TeltanorTextBox7.AssociateLabelPadding = 0
        Me.TeltanorTextBox7.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.TeltanorTextBox7.AssociateLabelText = Nothing
        Me.TeltanorTextBox7.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TeltanorTextBox7.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TeltanorTextBox7.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.TeltanorTextBox7.ChangeBackColorOnFocus = True
        Me.TeltanorTextBox7.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.NoRestrictions
        Me.TeltanorTextBox7.Editable = True
        Me.TeltanorTextBox7.EnforceLowerCase = False
        Me.TeltanorTextBox7.EnforceNormalCase = False
        Me.TeltanorTextBox7.EnforceUpperCase = False
        Me.TeltanorTextBox7.HasAssociateLabel = False
        Me.TeltanorTextBox7.Location = New System.Drawing.Point(158, 1)
        Me.TeltanorTextBox7.MaxLength = 6
        Me.TeltanorTextBox7.MoneyPrecision = 2
        Me.TeltanorTextBox7.Name = "TeltanorTextBox7"
        Me.TeltanorTextBox7.Size = New System.Drawing.Size(79, 20)
        Me.TeltanorTextBox7.StripTabsAndNewlinesFromClipboardText = False
        Me.TeltanorTextBox7.StripTabsFromClipboardText = True
        Me.TeltanorTextBox7.TabIndex = 31
        '
        'TeltanorDateTimePicker22
        '
        Me.TeltanorDateTimePicker22.AssociateLabel = Nothing
        Me.TeltanorDateTimePicker22.AssociateLabelAutoSize = False
        Me.TeltanorDateTimePicker22.AssociateLabelHighlightOnFocus = False
        Me.TeltanorDateTimePicker22.AssociateLabelPadding = 0
        Me.TeltanorDateTimePicker22.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.TeltanorDateTimePicker22.AssociateLabelText = Nothing
        Me.TeltanorDateTimePicker22.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.TeltanorDateTimePicker22.ChangeBackColorOnFocus = True
        Me.TeltanorDateTimePicker22.CustomFormat = "MM/dd/yyyy"
        Me.TeltanorDateTimePicker22.DateOnError = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateOnErrorSpecs.Minimum
        Me.TeltanorDateTimePicker22.DateOnScreen = New Date(2011, 3, 22, 0, 0, 0, 0)
        Me.TeltanorDateTimePicker22.DateTimeFormat = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateTimeFormat.ShortDate
        Me.TeltanorDateTimePicker22.Editable = True
        Me.TeltanorDateTimePicker22.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.TeltanorDateTimePicker22.HasAssociateLabel = False
        Me.TeltanorDateTimePicker22.Location = New System.Drawing.Point(158, 31)
        Me.TeltanorDateTimePicker22.MinDate = New Date(1899, 12, 31, 0, 0, 0, 0)
        Me.TeltanorDateTimePicker22.Name = "TeltanorDateTimePicker22"
        Me.TeltanorDateTimePicker22.Size = New System.Drawing.Size(93, 20)
        Me.TeltanorDateTimePicker22.Style = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDatePickerStyle.Normal
        Me.TeltanorDateTimePicker22.TabIndex = 37
        Me.TeltanorDateTimePicker22.TabStop = False
        Me.TeltanorDateTimePicker22.Value = New Date(2011, 3, 22, 0, 0, 0, 0)
        '
        'TeltanorLabel11
        '
        Me.TeltanorLabel11.AutoSize = True
        Me.TeltanorLabel11.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel11.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel11.BorderWidth = 1.3!
        Me.TeltanorLabel11.Location = New System.Drawing.Point(257, 4)
        Me.TeltanorLabel11.Name = "TeltanorLabel11"
        Me.TeltanorLabel11.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel11.Size = New System.Drawing.Size(16, 13)
        Me.TeltanorLabel11.TabIndex = 32
        Me.TeltanorLabel11.Text = "to"
        Me.TeltanorLabel11.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.TeltanorLabel11.WillDrawBorder = True
        '
        'TeltanorLabel14
        '
        Me.TeltanorLabel14.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel14.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel14.BorderWidth = 1.3!
        Me.TeltanorLabel14.Location = New System.Drawing.Point(2, 34)
        Me.TeltanorLabel14.Name = "TeltanorLabel14"
        Me.TeltanorLabel14.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel14.Size = New System.Drawing.Size(154, 25)
        Me.TeltanorLabel14.TabIndex = 36
        Me.TeltanorLabel14.Text = "Date Entered Range:"
        Me.TeltanorLabel14.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.TeltanorLabel14.WillDrawBorder = True
        '
        'TeltanorTextBox8
        '
        Me.TeltanorTextBox8.AllowNegativeNumbers = False
        Me.TeltanorTextBox8.AssociateLabel = Nothing
        Me.TeltanorTextBox8.AssociateLabelAutoSize = False
        Me.TeltanorTextBox8.AssociateLabelHighlightOnFocus = False
        Me.TeltanorTextBox8.AssociateLabelPadding = 0
        Me.TeltanorTextBox8.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.TeltanorTextBox8.AssociateLabelText = Nothing
        Me.TeltanorTextBox8.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TeltanorTextBox8.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TeltanorTextBox8.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.TeltanorTextBox8.ChangeBackColorOnFocus = True
        Me.TeltanorTextBox8.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.NoRestrictions
        Me.TeltanorTextBox8.Editable = True
        Me.TeltanorTextBox8.EnforceLowerCase = False
        Me.TeltanorTextBox8.EnforceNormalCase = False
        Me.TeltanorTextBox8.EnforceUpperCase = False
        Me.TeltanorTextBox8.HasAssociateLabel = False
        Me.TeltanorTextBox8.Location = New System.Drawing.Point(279, 1)
        Me.TeltanorTextBox8.MaxLength = 6
        Me.TeltanorTextBox8.MoneyPrecision = 2
        Me.TeltanorTextBox8.Name = "TeltanorTextBox8"
        Me.TeltanorTextBox8.Size = New System.Drawing.Size(79, 20)
        Me.TeltanorTextBox8.StripTabsAndNewlinesFromClipboardText = False
        Me.TeltanorTextBox8.StripTabsFromClipboardText = True
        Me.TeltanorTextBox8.TabIndex = 33
        '
        'TeltanorLabel15
        '
        Me.TeltanorLabel15.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel15.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel15.BorderWidth = 1.3!
        Me.TeltanorLabel15.Location = New System.Drawing.Point(24, 7)
        Me.TeltanorLabel15.Name = "TeltanorLabel15"
        Me.TeltanorLabel15.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel15.Size = New System.Drawing.Size(162, 25)
        Me.TeltanorLabel15.TabIndex = 0
        Me.TeltanorLabel15.Text = "Transaction Type:"
        Me.TeltanorLabel15.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.TeltanorLabel15.WillDrawBorder = True
        '
        'qlSize1
        '
        Me.qlSize1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.qlSize1.BorderColor = System.Drawing.Color.Blue
        Me.qlSize1.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlSize1.BorderWidth = 4.0!
        Me.qlSize1.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.qlSize1.Image = My.Resources.Resources.ArrowMiniDownMasked
        Me.qlSize1.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.qlSize1.Location = New System.Drawing.Point(0, 575)
        Me.qlSize1.Margin = New System.Windows.Forms.Padding(0)
        Me.qlSize1.Name = "qlSize1"
        Me.qlSize1.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlSize1.Size = New System.Drawing.Size(14, 14)
        Me.qlSize1.TabIndex = 38
        Me.qlSize1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.qlSize1.Visible = False
        Me.qlSize1.WillDrawBorder = True
        '
        'qlSize2
        '
        Me.qlSize2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.qlSize2.BorderColor = System.Drawing.Color.Blue
        Me.qlSize2.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlSize2.BorderWidth = 4.0!
        Me.qlSize2.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.qlSize2.Image = My.Resources.Resources.ArrowMiniRightMasked
        Me.qlSize2.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.qlSize2.Location = New System.Drawing.Point(1278, 0)
        Me.qlSize2.Margin = New System.Windows.Forms.Padding(0)
        Me.qlSize2.Name = "qlSize2"
        Me.qlSize2.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlSize2.Size = New System.Drawing.Size(14, 14)
        Me.qlSize2.TabIndex = 39
        Me.qlSize2.Visible = False
        Me.qlSize2.WillDrawBorder = True
        '
        'ucTMMoveHoldPayments
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.pnlCL)
        Me.Controls.Add(Me.qlSize2)
        Me.Controls.Add(Me.qlSize1)
        Me.Controls.Add(Me.TeltanorLabel15)
        Me.Controls.Add(Me.qlTNXType)
        Me.Controls.Add(Me.qdlTNXType)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.QsspoReqLookup1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "ucTMMoveHoldPayments"
        Me.Size = New System.Drawing.Size(1291, 588)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.pnlCL.ResumeLayout(False)
        Me.pnlCL.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
