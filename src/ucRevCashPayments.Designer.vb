<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucRevCashPayments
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
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.qtbVendorName = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.qcbTransType = New TELTANORSystem.GUI.Controls.TELTANORCheckBox()
        Me.TeltanorLabel4 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qdpAuditDateEnd = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2()
        Me.qdpAuditDateBegin = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2()
        Me.qlAuditDateRange = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qdpEnteredEnd = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2()
        Me.TeltanorLabel13 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qdpEnteredBegin = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2()
        Me.TeltanorLabel14 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qdpInvoiceEnd = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2()
        Me.qlDateEnteredRange = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qdpPaidEnd = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2()
        Me.qdpPaidBegin = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2()
        Me.TeltanorLabel7 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qdpInvoiceBegin = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2()
        Me.qcbUnPaidOnlyFlag = New TELTANORSystem.GUI.Controls.TELTANORCheckBox()
        Me.qlDatePaidRange = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlInvDateRange = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qtbAuditID = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.qlAuditID = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlVendorName = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qtbVendorHi = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel2 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlVendorRange = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qtbVendorLo = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.qdpPaymentDueBegin = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2()
        Me.qdpPaymentDueEnd = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2()
        Me.TeltanorLabel16 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel17 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlSize1 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlSize2 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.lblFY = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qcbFY = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.SuspendLayout()
        '
        'TeltanorLabel12
        '
        Me.TeltanorLabel12.AutoSize = True
        Me.TeltanorLabel12.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel12.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel12.BorderWidth = 1.3!
        Me.TeltanorLabel12.Location = New System.Drawing.Point(300, 90)
        Me.TeltanorLabel12.Name = "TeltanorLabel12"
        Me.TeltanorLabel12.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel12.Size = New System.Drawing.Size(16, 13)
        Me.TeltanorLabel12.TabIndex = 10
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
        Me.qtbBatchHi.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.All
        Me.qtbBatchHi.Editable = True
        Me.qtbBatchHi.EnforceLowerCase = False
        Me.qtbBatchHi.EnforceNormalCase = False
        Me.qtbBatchHi.EnforceUpperCase = False
        Me.qtbBatchHi.HasAssociateLabel = False
        Me.qtbBatchHi.Location = New System.Drawing.Point(332, 88)
        Me.qtbBatchHi.MaxLength = 4
        Me.qtbBatchHi.MoneyPrecision = 2
        Me.qtbBatchHi.Name = "qtbBatchHi"
        Me.qtbBatchHi.Size = New System.Drawing.Size(104, 20)
        Me.qtbBatchHi.StripTabsAndNewlinesFromClipboardText = False
        Me.qtbBatchHi.StripTabsFromClipboardText = True
        Me.qtbBatchHi.TabIndex = 11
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
        Me.qtbBatchLo.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.All
        Me.qtbBatchLo.Editable = True
        Me.qtbBatchLo.EnforceLowerCase = False
        Me.qtbBatchLo.EnforceNormalCase = False
        Me.qtbBatchLo.EnforceUpperCase = False
        Me.qtbBatchLo.HasAssociateLabel = False
        Me.qtbBatchLo.Location = New System.Drawing.Point(183, 88)
        Me.qtbBatchLo.MaxLength = 4
        Me.qtbBatchLo.MoneyPrecision = 2
        Me.qtbBatchLo.Name = "qtbBatchLo"
        Me.qtbBatchLo.Size = New System.Drawing.Size(104, 20)
        Me.qtbBatchLo.StripTabsAndNewlinesFromClipboardText = False
        Me.qtbBatchLo.StripTabsFromClipboardText = True
        Me.qtbBatchLo.TabIndex = 9
        '
        'qlBatchRange
        '
        Me.qlBatchRange.BorderColor = System.Drawing.Color.Blue
        Me.qlBatchRange.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlBatchRange.BorderWidth = 1.3!
        Me.qlBatchRange.Location = New System.Drawing.Point(0, 90)
        Me.qlBatchRange.Name = "qlBatchRange"
        Me.qlBatchRange.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlBatchRange.Size = New System.Drawing.Size(181, 25)
        Me.qlBatchRange.TabIndex = 8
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
        Me.qtbDescription.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.All
        Me.qtbDescription.Editable = True
        Me.qtbDescription.EnforceLowerCase = False
        Me.qtbDescription.EnforceNormalCase = False
        Me.qtbDescription.EnforceUpperCase = False
        Me.qtbDescription.HasAssociateLabel = False
        Me.qtbDescription.Location = New System.Drawing.Point(137, 196)
        Me.qtbDescription.MaxLength = 30
        Me.qtbDescription.MoneyPrecision = 2
        Me.qtbDescription.Name = "qtbDescription"
        Me.qtbDescription.Size = New System.Drawing.Size(447, 20)
        Me.qtbDescription.StripTabsAndNewlinesFromClipboardText = False
        Me.qtbDescription.StripTabsFromClipboardText = True
        Me.qtbDescription.TabIndex = 17
        Me.ToolTip1.SetToolTip(Me.qtbDescription, "Wildcards ? and * are allowed")
        '
        'qlDescription
        '
        Me.qlDescription.BorderColor = System.Drawing.Color.Blue
        Me.qlDescription.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlDescription.BorderWidth = 1.3!
        Me.qlDescription.Location = New System.Drawing.Point(0, 198)
        Me.qlDescription.Name = "qlDescription"
        Me.qlDescription.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlDescription.Size = New System.Drawing.Size(136, 25)
        Me.qlDescription.TabIndex = 16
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
        Me.qtbTNXHi.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.All
        Me.qtbTNXHi.Editable = True
        Me.qtbTNXHi.EnforceLowerCase = False
        Me.qtbTNXHi.EnforceNormalCase = False
        Me.qtbTNXHi.EnforceUpperCase = False
        Me.qtbTNXHi.HasAssociateLabel = False
        Me.qtbTNXHi.Location = New System.Drawing.Point(332, 16)
        Me.qtbTNXHi.MaxLength = 6
        Me.qtbTNXHi.MoneyPrecision = 2
        Me.qtbTNXHi.Name = "qtbTNXHi"
        Me.qtbTNXHi.Size = New System.Drawing.Size(104, 20)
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
        Me.TeltanorLabel3.Location = New System.Drawing.Point(300, 18)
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
        Me.qlTnxRange.Location = New System.Drawing.Point(0, 18)
        Me.qlTnxRange.Name = "qlTnxRange"
        Me.qlTnxRange.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlTnxRange.Size = New System.Drawing.Size(181, 25)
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
        Me.qtbTNXLo.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.All
        Me.qtbTNXLo.Editable = True
        Me.qtbTNXLo.EnforceLowerCase = False
        Me.qtbTNXLo.EnforceNormalCase = False
        Me.qtbTNXLo.EnforceUpperCase = False
        Me.qtbTNXLo.HasAssociateLabel = False
        Me.qtbTNXLo.Location = New System.Drawing.Point(183, 16)
        Me.qtbTNXLo.MaxLength = 6
        Me.qtbTNXLo.MoneyPrecision = 2
        Me.qtbTNXLo.Name = "qtbTNXLo"
        Me.qtbTNXLo.Size = New System.Drawing.Size(104, 20)
        Me.qtbTNXLo.StripTabsAndNewlinesFromClipboardText = False
        Me.qtbTNXLo.StripTabsFromClipboardText = True
        Me.qtbTNXLo.TabIndex = 1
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
        'qtbVendorName
        '
        Me.qtbVendorName.AllowNegativeNumbers = False
        Me.qtbVendorName.AssociateLabel = Nothing
        Me.qtbVendorName.AssociateLabelAutoSize = False
        Me.qtbVendorName.AssociateLabelHighlightOnFocus = False
        Me.qtbVendorName.AssociateLabelPadding = 0
        Me.qtbVendorName.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.qtbVendorName.AssociateLabelText = Nothing
        Me.qtbVendorName.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbVendorName.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbVendorName.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbVendorName.ChangeBackColorOnFocus = True
        Me.qtbVendorName.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.All
        Me.qtbVendorName.Editable = True
        Me.qtbVendorName.EnforceLowerCase = False
        Me.qtbVendorName.EnforceNormalCase = False
        Me.qtbVendorName.EnforceUpperCase = False
        Me.qtbVendorName.HasAssociateLabel = False
        Me.qtbVendorName.Location = New System.Drawing.Point(137, 232)
        Me.qtbVendorName.MaxLength = 30
        Me.qtbVendorName.MoneyPrecision = 2
        Me.qtbVendorName.Name = "qtbVendorName"
        Me.qtbVendorName.Size = New System.Drawing.Size(447, 20)
        Me.qtbVendorName.StripTabsAndNewlinesFromClipboardText = False
        Me.qtbVendorName.StripTabsFromClipboardText = True
        Me.qtbVendorName.TabIndex = 19
        Me.qtbVendorName.Tag = "Invisible because search functionality does not currently exist on server."
        Me.ToolTip1.SetToolTip(Me.qtbVendorName, "Wildcards ? and * are allowed")
        Me.qtbVendorName.Visible = False
        '
        'qcbTransType
        '
        Me.qcbTransType.CheckAlign = System.Drawing.ContentAlignment.TopRight
        Me.qcbTransType.Editable = True
        Me.qcbTransType.Location = New System.Drawing.Point(643, 234)
        Me.qcbTransType.Name = "qcbTransType"
        Me.qcbTransType.Size = New System.Drawing.Size(285, 25)
        Me.qcbTransType.TabIndex = 41
        Me.qcbTransType.Text = "Increase Revolving Cash Balance:"
        Me.qcbTransType.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.qcbTransType.UseVisualStyleBackColor = True
        '
        'TeltanorLabel4
        '
        Me.TeltanorLabel4.AutoSize = True
        Me.TeltanorLabel4.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel4.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel4.BorderWidth = 1.3!
        Me.TeltanorLabel4.Location = New System.Drawing.Point(777, 126)
        Me.TeltanorLabel4.Name = "TeltanorLabel4"
        Me.TeltanorLabel4.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel4.Size = New System.Drawing.Size(16, 13)
        Me.TeltanorLabel4.TabIndex = 34
        Me.TeltanorLabel4.Text = "to"
        Me.TeltanorLabel4.WillDrawBorder = True
        '
        'qdpAuditDateEnd
        '
        Me.qdpAuditDateEnd.AssociateLabel = Nothing
        Me.qdpAuditDateEnd.AssociateLabelAutoSize = False
        Me.qdpAuditDateEnd.AssociateLabelHighlightOnFocus = False
        Me.qdpAuditDateEnd.AssociateLabelPadding = 0
        Me.qdpAuditDateEnd.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.qdpAuditDateEnd.AssociateLabelText = Nothing
        Me.qdpAuditDateEnd.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.qdpAuditDateEnd.ChangeBackColorOnFocus = True
        Me.qdpAuditDateEnd.CustomFormat = "MM/dd/yyyy"
        Me.qdpAuditDateEnd.DateOnError = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateOnErrorSpecs.Nothing
        Me.qdpAuditDateEnd.DateOnScreen = New Date(2011, 3, 22, 0, 0, 0, 0)
        Me.qdpAuditDateEnd.DateTimeFormat = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateTimeFormat.mmddyyyy
        Me.qdpAuditDateEnd.Editable = True
        Me.qdpAuditDateEnd.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.qdpAuditDateEnd.HasAssociateLabel = False
        Me.qdpAuditDateEnd.Location = New System.Drawing.Point(807, 124)
        Me.qdpAuditDateEnd.MinDate = New Date(1899, 12, 31, 0, 0, 0, 0)
        Me.qdpAuditDateEnd.Name = "qdpAuditDateEnd"
        Me.qdpAuditDateEnd.Size = New System.Drawing.Size(123, 20)
        Me.qdpAuditDateEnd.Style = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDatePickerStyle.Free
        Me.qdpAuditDateEnd.TabIndex = 35
        Me.qdpAuditDateEnd.TabStop = False
        Me.qdpAuditDateEnd.Value = New Date(2011, 3, 22, 0, 0, 0, 0)
        '
        'qdpAuditDateBegin
        '
        Me.qdpAuditDateBegin.AssociateLabel = Nothing
        Me.qdpAuditDateBegin.AssociateLabelAutoSize = False
        Me.qdpAuditDateBegin.AssociateLabelHighlightOnFocus = False
        Me.qdpAuditDateBegin.AssociateLabelPadding = 0
        Me.qdpAuditDateBegin.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.qdpAuditDateBegin.AssociateLabelText = Nothing
        Me.qdpAuditDateBegin.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.qdpAuditDateBegin.ChangeBackColorOnFocus = True
        Me.qdpAuditDateBegin.CustomFormat = "MM/dd/yyyy"
        Me.qdpAuditDateBegin.DateOnError = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateOnErrorSpecs.Nothing
        Me.qdpAuditDateBegin.DateOnScreen = New Date(2011, 3, 22, 0, 0, 0, 0)
        Me.qdpAuditDateBegin.DateTimeFormat = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateTimeFormat.mmddyyyy
        Me.qdpAuditDateBegin.Editable = True
        Me.qdpAuditDateBegin.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.qdpAuditDateBegin.HasAssociateLabel = False
        Me.qdpAuditDateBegin.Location = New System.Drawing.Point(645, 124)
        Me.qdpAuditDateBegin.MinDate = New Date(1899, 12, 31, 0, 0, 0, 0)
        Me.qdpAuditDateBegin.Name = "qdpAuditDateBegin"
        Me.qdpAuditDateBegin.Size = New System.Drawing.Size(123, 20)
        Me.qdpAuditDateBegin.Style = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDatePickerStyle.Free
        Me.qdpAuditDateBegin.TabIndex = 33
        Me.qdpAuditDateBegin.TabStop = False
        Me.qdpAuditDateBegin.Value = New Date(2011, 3, 22, 0, 0, 0, 0)
        '
        'qlAuditDateRange
        '
        Me.qlAuditDateRange.BorderColor = System.Drawing.Color.Blue
        Me.qlAuditDateRange.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlAuditDateRange.BorderWidth = 1.3!
        Me.qlAuditDateRange.Location = New System.Drawing.Point(461, 126)
        Me.qlAuditDateRange.Name = "qlAuditDateRange"
        Me.qlAuditDateRange.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlAuditDateRange.Size = New System.Drawing.Size(181, 25)
        Me.qlAuditDateRange.TabIndex = 32
        Me.qlAuditDateRange.Text = "Audit Date Range:"
        Me.qlAuditDateRange.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.qlAuditDateRange.WillDrawBorder = True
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
        Me.qdpEnteredEnd.DateOnError = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateOnErrorSpecs.Nothing
        Me.qdpEnteredEnd.DateOnScreen = New Date(2011, 3, 22, 0, 0, 0, 0)
        Me.qdpEnteredEnd.DateTimeFormat = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateTimeFormat.mmddyyyy
        Me.qdpEnteredEnd.Editable = True
        Me.qdpEnteredEnd.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.qdpEnteredEnd.HasAssociateLabel = False
        Me.qdpEnteredEnd.Location = New System.Drawing.Point(807, 52)
        Me.qdpEnteredEnd.MinDate = New Date(1899, 12, 31, 0, 0, 0, 0)
        Me.qdpEnteredEnd.Name = "qdpEnteredEnd"
        Me.qdpEnteredEnd.Size = New System.Drawing.Size(123, 20)
        Me.qdpEnteredEnd.Style = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDatePickerStyle.Free
        Me.qdpEnteredEnd.TabIndex = 27
        Me.qdpEnteredEnd.TabStop = False
        Me.qdpEnteredEnd.Value = New Date(2011, 3, 22, 0, 0, 0, 0)
        '
        'TeltanorLabel13
        '
        Me.TeltanorLabel13.AutoSize = True
        Me.TeltanorLabel13.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel13.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel13.BorderWidth = 1.3!
        Me.TeltanorLabel13.Location = New System.Drawing.Point(777, 54)
        Me.TeltanorLabel13.Name = "TeltanorLabel13"
        Me.TeltanorLabel13.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel13.Size = New System.Drawing.Size(16, 13)
        Me.TeltanorLabel13.TabIndex = 26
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
        Me.qdpEnteredBegin.DateOnError = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateOnErrorSpecs.Nothing
        Me.qdpEnteredBegin.DateOnScreen = New Date(2011, 3, 22, 0, 0, 0, 0)
        Me.qdpEnteredBegin.DateTimeFormat = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateTimeFormat.mmddyyyy
        Me.qdpEnteredBegin.Editable = True
        Me.qdpEnteredBegin.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.qdpEnteredBegin.HasAssociateLabel = False
        Me.qdpEnteredBegin.Location = New System.Drawing.Point(645, 52)
        Me.qdpEnteredBegin.MinDate = New Date(1899, 12, 31, 0, 0, 0, 0)
        Me.qdpEnteredBegin.Name = "qdpEnteredBegin"
        Me.qdpEnteredBegin.Size = New System.Drawing.Size(123, 20)
        Me.qdpEnteredBegin.Style = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDatePickerStyle.Free
        Me.qdpEnteredBegin.TabIndex = 25
        Me.qdpEnteredBegin.TabStop = False
        Me.qdpEnteredBegin.Value = New Date(2011, 3, 22, 0, 0, 0, 0)
        '
        'TeltanorLabel14
        '
        Me.TeltanorLabel14.AutoSize = True
        Me.TeltanorLabel14.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel14.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel14.BorderWidth = 1.3!
        Me.TeltanorLabel14.Location = New System.Drawing.Point(777, 90)
        Me.TeltanorLabel14.Name = "TeltanorLabel14"
        Me.TeltanorLabel14.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel14.Size = New System.Drawing.Size(16, 13)
        Me.TeltanorLabel14.TabIndex = 30
        Me.TeltanorLabel14.Text = "to"
        Me.TeltanorLabel14.WillDrawBorder = True
        '
        'qdpInvoiceEnd
        '
        Me.qdpInvoiceEnd.AssociateLabel = Nothing
        Me.qdpInvoiceEnd.AssociateLabelAutoSize = False
        Me.qdpInvoiceEnd.AssociateLabelHighlightOnFocus = False
        Me.qdpInvoiceEnd.AssociateLabelPadding = 0
        Me.qdpInvoiceEnd.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.qdpInvoiceEnd.AssociateLabelText = Nothing
        Me.qdpInvoiceEnd.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.qdpInvoiceEnd.ChangeBackColorOnFocus = True
        Me.qdpInvoiceEnd.CustomFormat = "MM/dd/yyyy"
        Me.qdpInvoiceEnd.DateOnError = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateOnErrorSpecs.Nothing
        Me.qdpInvoiceEnd.DateOnScreen = New Date(2011, 3, 22, 0, 0, 0, 0)
        Me.qdpInvoiceEnd.DateTimeFormat = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateTimeFormat.mmddyyyy
        Me.qdpInvoiceEnd.Editable = True
        Me.qdpInvoiceEnd.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.qdpInvoiceEnd.HasAssociateLabel = False
        Me.qdpInvoiceEnd.Location = New System.Drawing.Point(807, 16)
        Me.qdpInvoiceEnd.MinDate = New Date(1899, 12, 31, 0, 0, 0, 0)
        Me.qdpInvoiceEnd.Name = "qdpInvoiceEnd"
        Me.qdpInvoiceEnd.Size = New System.Drawing.Size(123, 20)
        Me.qdpInvoiceEnd.Style = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDatePickerStyle.Free
        Me.qdpInvoiceEnd.TabIndex = 23
        Me.qdpInvoiceEnd.TabStop = False
        Me.qdpInvoiceEnd.Value = New Date(2011, 3, 22, 0, 0, 0, 0)
        '
        'qlDateEnteredRange
        '
        Me.qlDateEnteredRange.BorderColor = System.Drawing.Color.Blue
        Me.qlDateEnteredRange.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlDateEnteredRange.BorderWidth = 1.3!
        Me.qlDateEnteredRange.Location = New System.Drawing.Point(461, 54)
        Me.qlDateEnteredRange.Name = "qlDateEnteredRange"
        Me.qlDateEnteredRange.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlDateEnteredRange.Size = New System.Drawing.Size(181, 25)
        Me.qlDateEnteredRange.TabIndex = 24
        Me.qlDateEnteredRange.Text = "Date Entered Range:"
        Me.qlDateEnteredRange.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.qlDateEnteredRange.WillDrawBorder = True
        '
        'qdpPaidEnd
        '
        Me.qdpPaidEnd.AssociateLabel = Nothing
        Me.qdpPaidEnd.AssociateLabelAutoSize = False
        Me.qdpPaidEnd.AssociateLabelHighlightOnFocus = False
        Me.qdpPaidEnd.AssociateLabelPadding = 0
        Me.qdpPaidEnd.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.qdpPaidEnd.AssociateLabelText = Nothing
        Me.qdpPaidEnd.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.qdpPaidEnd.ChangeBackColorOnFocus = True
        Me.qdpPaidEnd.CustomFormat = "MM/dd/yyyy"
        Me.qdpPaidEnd.DateOnError = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateOnErrorSpecs.Nothing
        Me.qdpPaidEnd.DateOnScreen = New Date(2011, 3, 22, 0, 0, 0, 0)
        Me.qdpPaidEnd.DateTimeFormat = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateTimeFormat.mmddyyyy
        Me.qdpPaidEnd.Editable = True
        Me.qdpPaidEnd.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.qdpPaidEnd.HasAssociateLabel = False
        Me.qdpPaidEnd.Location = New System.Drawing.Point(807, 88)
        Me.qdpPaidEnd.MinDate = New Date(1899, 12, 31, 0, 0, 0, 0)
        Me.qdpPaidEnd.Name = "qdpPaidEnd"
        Me.qdpPaidEnd.Size = New System.Drawing.Size(123, 20)
        Me.qdpPaidEnd.Style = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDatePickerStyle.Free
        Me.qdpPaidEnd.TabIndex = 31
        Me.qdpPaidEnd.TabStop = False
        Me.qdpPaidEnd.Value = New Date(2011, 3, 22, 0, 0, 0, 0)
        '
        'qdpPaidBegin
        '
        Me.qdpPaidBegin.AssociateLabel = Nothing
        Me.qdpPaidBegin.AssociateLabelAutoSize = False
        Me.qdpPaidBegin.AssociateLabelHighlightOnFocus = False
        Me.qdpPaidBegin.AssociateLabelPadding = 0
        Me.qdpPaidBegin.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.qdpPaidBegin.AssociateLabelText = Nothing
        Me.qdpPaidBegin.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.qdpPaidBegin.ChangeBackColorOnFocus = True
        Me.qdpPaidBegin.CustomFormat = "MM/dd/yyyy"
        Me.qdpPaidBegin.DateOnError = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateOnErrorSpecs.Nothing
        Me.qdpPaidBegin.DateOnScreen = New Date(2011, 3, 22, 0, 0, 0, 0)
        Me.qdpPaidBegin.DateTimeFormat = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateTimeFormat.mmddyyyy
        Me.qdpPaidBegin.Editable = True
        Me.qdpPaidBegin.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.qdpPaidBegin.HasAssociateLabel = False
        Me.qdpPaidBegin.Location = New System.Drawing.Point(645, 88)
        Me.qdpPaidBegin.MinDate = New Date(1899, 12, 31, 0, 0, 0, 0)
        Me.qdpPaidBegin.Name = "qdpPaidBegin"
        Me.qdpPaidBegin.Size = New System.Drawing.Size(123, 20)
        Me.qdpPaidBegin.Style = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDatePickerStyle.Free
        Me.qdpPaidBegin.TabIndex = 29
        Me.qdpPaidBegin.TabStop = False
        Me.qdpPaidBegin.Value = New Date(2011, 3, 22, 0, 0, 0, 0)
        '
        'TeltanorLabel7
        '
        Me.TeltanorLabel7.AutoSize = True
        Me.TeltanorLabel7.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel7.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel7.BorderWidth = 1.3!
        Me.TeltanorLabel7.Location = New System.Drawing.Point(777, 18)
        Me.TeltanorLabel7.Name = "TeltanorLabel7"
        Me.TeltanorLabel7.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel7.Size = New System.Drawing.Size(16, 13)
        Me.TeltanorLabel7.TabIndex = 22
        Me.TeltanorLabel7.Text = "to"
        Me.TeltanorLabel7.WillDrawBorder = True
        '
        'qdpInvoiceBegin
        '
        Me.qdpInvoiceBegin.AssociateLabel = Nothing
        Me.qdpInvoiceBegin.AssociateLabelAutoSize = False
        Me.qdpInvoiceBegin.AssociateLabelHighlightOnFocus = False
        Me.qdpInvoiceBegin.AssociateLabelPadding = 0
        Me.qdpInvoiceBegin.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.qdpInvoiceBegin.AssociateLabelText = Nothing
        Me.qdpInvoiceBegin.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.qdpInvoiceBegin.ChangeBackColorOnFocus = True
        Me.qdpInvoiceBegin.CustomFormat = "MM/dd/yyyy"
        Me.qdpInvoiceBegin.DateOnError = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateOnErrorSpecs.Nothing
        Me.qdpInvoiceBegin.DateOnScreen = New Date(2011, 3, 22, 0, 0, 0, 0)
        Me.qdpInvoiceBegin.DateTimeFormat = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateTimeFormat.mmddyyyy
        Me.qdpInvoiceBegin.Editable = True
        Me.qdpInvoiceBegin.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.qdpInvoiceBegin.HasAssociateLabel = False
        Me.qdpInvoiceBegin.Location = New System.Drawing.Point(645, 16)
        Me.qdpInvoiceBegin.MinDate = New Date(1899, 12, 31, 0, 0, 0, 0)
        Me.qdpInvoiceBegin.Name = "qdpInvoiceBegin"
        Me.qdpInvoiceBegin.Size = New System.Drawing.Size(123, 20)
        Me.qdpInvoiceBegin.Style = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDatePickerStyle.Free
        Me.qdpInvoiceBegin.TabIndex = 21
        Me.qdpInvoiceBegin.TabStop = False
        Me.qdpInvoiceBegin.Value = New Date(2011, 3, 22, 0, 0, 0, 0)
        '
        'qcbUnPaidOnlyFlag
        '
        Me.qcbUnPaidOnlyFlag.CheckAlign = System.Drawing.ContentAlignment.TopRight
        Me.qcbUnPaidOnlyFlag.Editable = True
        Me.qcbUnPaidOnlyFlag.Location = New System.Drawing.Point(643, 198)
        Me.qcbUnPaidOnlyFlag.Name = "qcbUnPaidOnlyFlag"
        Me.qcbUnPaidOnlyFlag.Size = New System.Drawing.Size(285, 25)
        Me.qcbUnPaidOnlyFlag.TabIndex = 40
        Me.qcbUnPaidOnlyFlag.Text = "Unpaid Only:"
        Me.qcbUnPaidOnlyFlag.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.qcbUnPaidOnlyFlag.UseVisualStyleBackColor = True
        '
        'qlDatePaidRange
        '
        Me.qlDatePaidRange.BorderColor = System.Drawing.Color.Blue
        Me.qlDatePaidRange.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlDatePaidRange.BorderWidth = 1.3!
        Me.qlDatePaidRange.Location = New System.Drawing.Point(461, 90)
        Me.qlDatePaidRange.Name = "qlDatePaidRange"
        Me.qlDatePaidRange.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlDatePaidRange.Size = New System.Drawing.Size(181, 25)
        Me.qlDatePaidRange.TabIndex = 28
        Me.qlDatePaidRange.Text = "Date Paid Range:"
        Me.qlDatePaidRange.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.qlDatePaidRange.WillDrawBorder = True
        '
        'qlInvDateRange
        '
        Me.qlInvDateRange.BorderColor = System.Drawing.Color.Blue
        Me.qlInvDateRange.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlInvDateRange.BorderWidth = 1.3!
        Me.qlInvDateRange.Location = New System.Drawing.Point(461, 18)
        Me.qlInvDateRange.Name = "qlInvDateRange"
        Me.qlInvDateRange.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlInvDateRange.Size = New System.Drawing.Size(181, 25)
        Me.qlInvDateRange.TabIndex = 20
        Me.qlInvDateRange.Text = "Invoice Date Range:"
        Me.qlInvDateRange.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.qlInvDateRange.WillDrawBorder = True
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
        Me.qtbAuditID.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.All
        Me.qtbAuditID.Editable = True
        Me.qtbAuditID.EnforceLowerCase = False
        Me.qtbAuditID.EnforceNormalCase = False
        Me.qtbAuditID.EnforceUpperCase = False
        Me.qtbAuditID.HasAssociateLabel = False
        Me.qtbAuditID.Location = New System.Drawing.Point(332, 124)
        Me.qtbAuditID.MaxLength = 4
        Me.qtbAuditID.MoneyPrecision = 2
        Me.qtbAuditID.Name = "qtbAuditID"
        Me.qtbAuditID.Size = New System.Drawing.Size(104, 20)
        Me.qtbAuditID.StripTabsAndNewlinesFromClipboardText = False
        Me.qtbAuditID.StripTabsFromClipboardText = True
        Me.qtbAuditID.TabIndex = 15
        '
        'qlAuditID
        '
        Me.qlAuditID.BorderColor = System.Drawing.Color.Blue
        Me.qlAuditID.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlAuditID.BorderWidth = 1.3!
        Me.qlAuditID.Location = New System.Drawing.Point(256, 126)
        Me.qlAuditID.Name = "qlAuditID"
        Me.qlAuditID.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlAuditID.Size = New System.Drawing.Size(75, 25)
        Me.qlAuditID.TabIndex = 14
        Me.qlAuditID.Text = "Audit ID:"
        Me.qlAuditID.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.qlAuditID.WillDrawBorder = True
        '
        'qlVendorName
        '
        Me.qlVendorName.BorderColor = System.Drawing.Color.Blue
        Me.qlVendorName.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlVendorName.BorderWidth = 1.3!
        Me.qlVendorName.Location = New System.Drawing.Point(0, 235)
        Me.qlVendorName.Name = "qlVendorName"
        Me.qlVendorName.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlVendorName.Size = New System.Drawing.Size(136, 25)
        Me.qlVendorName.TabIndex = 18
        Me.qlVendorName.Text = "Vendor Name:"
        Me.qlVendorName.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.qlVendorName.Visible = False
        Me.qlVendorName.WillDrawBorder = True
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
        Me.qtbVendorHi.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.All
        Me.qtbVendorHi.Editable = True
        Me.qtbVendorHi.EnforceLowerCase = False
        Me.qtbVendorHi.EnforceNormalCase = False
        Me.qtbVendorHi.EnforceUpperCase = False
        Me.qtbVendorHi.HasAssociateLabel = False
        Me.qtbVendorHi.Location = New System.Drawing.Point(332, 52)
        Me.qtbVendorHi.MaxLength = 6
        Me.qtbVendorHi.MoneyPrecision = 2
        Me.qtbVendorHi.Name = "qtbVendorHi"
        Me.qtbVendorHi.Size = New System.Drawing.Size(104, 20)
        Me.qtbVendorHi.StripTabsAndNewlinesFromClipboardText = False
        Me.qtbVendorHi.StripTabsFromClipboardText = True
        Me.qtbVendorHi.TabIndex = 7
        '
        'TeltanorLabel2
        '
        Me.TeltanorLabel2.AutoSize = True
        Me.TeltanorLabel2.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel2.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel2.BorderWidth = 1.3!
        Me.TeltanorLabel2.Location = New System.Drawing.Point(300, 54)
        Me.TeltanorLabel2.Name = "TeltanorLabel2"
        Me.TeltanorLabel2.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel2.Size = New System.Drawing.Size(16, 13)
        Me.TeltanorLabel2.TabIndex = 6
        Me.TeltanorLabel2.Text = "to"
        Me.TeltanorLabel2.WillDrawBorder = True
        '
        'qlVendorRange
        '
        Me.qlVendorRange.BorderColor = System.Drawing.Color.Blue
        Me.qlVendorRange.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlVendorRange.BorderWidth = 1.3!
        Me.qlVendorRange.Location = New System.Drawing.Point(0, 54)
        Me.qlVendorRange.Name = "qlVendorRange"
        Me.qlVendorRange.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlVendorRange.Size = New System.Drawing.Size(181, 25)
        Me.qlVendorRange.TabIndex = 4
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
        Me.qtbVendorLo.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.All
        Me.qtbVendorLo.Editable = True
        Me.qtbVendorLo.EnforceLowerCase = False
        Me.qtbVendorLo.EnforceNormalCase = False
        Me.qtbVendorLo.EnforceUpperCase = False
        Me.qtbVendorLo.HasAssociateLabel = False
        Me.qtbVendorLo.Location = New System.Drawing.Point(183, 52)
        Me.qtbVendorLo.MaxLength = 6
        Me.qtbVendorLo.MoneyPrecision = 2
        Me.qtbVendorLo.Name = "qtbVendorLo"
        Me.qtbVendorLo.Size = New System.Drawing.Size(104, 20)
        Me.qtbVendorLo.StripTabsAndNewlinesFromClipboardText = False
        Me.qtbVendorLo.StripTabsFromClipboardText = True
        Me.qtbVendorLo.TabIndex = 5
        '
        'qdpPaymentDueBegin
        '
        Me.qdpPaymentDueBegin.AssociateLabel = Nothing
        Me.qdpPaymentDueBegin.AssociateLabelAutoSize = False
        Me.qdpPaymentDueBegin.AssociateLabelHighlightOnFocus = False
        Me.qdpPaymentDueBegin.AssociateLabelPadding = 0
        Me.qdpPaymentDueBegin.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.qdpPaymentDueBegin.AssociateLabelText = Nothing
        Me.qdpPaymentDueBegin.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.qdpPaymentDueBegin.ChangeBackColorOnFocus = True
        Me.qdpPaymentDueBegin.CustomFormat = "MM/dd/yyyy"
        Me.qdpPaymentDueBegin.DateOnError = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateOnErrorSpecs.Nothing
        Me.qdpPaymentDueBegin.DateOnScreen = New Date(2011, 3, 22, 0, 0, 0, 0)
        Me.qdpPaymentDueBegin.DateTimeFormat = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateTimeFormat.mmddyyyy
        Me.qdpPaymentDueBegin.Editable = True
        Me.qdpPaymentDueBegin.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.qdpPaymentDueBegin.HasAssociateLabel = False
        Me.qdpPaymentDueBegin.Location = New System.Drawing.Point(645, 160)
        Me.qdpPaymentDueBegin.Name = "qdpPaymentDueBegin"
        Me.qdpPaymentDueBegin.Size = New System.Drawing.Size(123, 20)
        Me.qdpPaymentDueBegin.Style = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDatePickerStyle.Free
        Me.qdpPaymentDueBegin.TabIndex = 37
        Me.qdpPaymentDueBegin.TabStop = False
        Me.qdpPaymentDueBegin.Value = New Date(2011, 3, 22, 0, 0, 0, 0)
        '
        'qdpPaymentDueEnd
        '
        Me.qdpPaymentDueEnd.AssociateLabel = Nothing
        Me.qdpPaymentDueEnd.AssociateLabelAutoSize = False
        Me.qdpPaymentDueEnd.AssociateLabelHighlightOnFocus = False
        Me.qdpPaymentDueEnd.AssociateLabelPadding = 0
        Me.qdpPaymentDueEnd.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.qdpPaymentDueEnd.AssociateLabelText = Nothing
        Me.qdpPaymentDueEnd.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.qdpPaymentDueEnd.ChangeBackColorOnFocus = True
        Me.qdpPaymentDueEnd.CustomFormat = "MM/dd/yyyy"
        Me.qdpPaymentDueEnd.DateOnError = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateOnErrorSpecs.Nothing
        Me.qdpPaymentDueEnd.DateOnScreen = New Date(2011, 3, 22, 0, 0, 0, 0)
        Me.qdpPaymentDueEnd.DateTimeFormat = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateTimeFormat.mmddyyyy
        Me.qdpPaymentDueEnd.Editable = True
        Me.qdpPaymentDueEnd.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.qdpPaymentDueEnd.HasAssociateLabel = False
        Me.qdpPaymentDueEnd.Location = New System.Drawing.Point(807, 160)
        Me.qdpPaymentDueEnd.Name = "qdpPaymentDueEnd"
        Me.qdpPaymentDueEnd.Size = New System.Drawing.Size(123, 20)
        Me.qdpPaymentDueEnd.Style = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDatePickerStyle.Free
        Me.qdpPaymentDueEnd.TabIndex = 39
        Me.qdpPaymentDueEnd.TabStop = False
        Me.qdpPaymentDueEnd.Value = New Date(2011, 3, 22, 0, 0, 0, 0)
        '
        'TeltanorLabel16
        '
        Me.TeltanorLabel16.AutoSize = True
        Me.TeltanorLabel16.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel16.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel16.BorderWidth = 1.3!
        Me.TeltanorLabel16.Location = New System.Drawing.Point(777, 162)
        Me.TeltanorLabel16.Name = "TeltanorLabel16"
        Me.TeltanorLabel16.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel16.Size = New System.Drawing.Size(16, 13)
        Me.TeltanorLabel16.TabIndex = 38
        Me.TeltanorLabel16.Text = "to"
        Me.TeltanorLabel16.WillDrawBorder = True
        '
        'TeltanorLabel17
        '
        Me.TeltanorLabel17.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel17.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel17.BorderWidth = 1.3!
        Me.TeltanorLabel17.Location = New System.Drawing.Point(461, 162)
        Me.TeltanorLabel17.Name = "TeltanorLabel17"
        Me.TeltanorLabel17.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel17.Size = New System.Drawing.Size(181, 25)
        Me.TeltanorLabel17.TabIndex = 36
        Me.TeltanorLabel17.Text = "Payment Due Range:"
        Me.TeltanorLabel17.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.TeltanorLabel17.WillDrawBorder = True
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
        Me.qlSize1.Location = New System.Drawing.Point(0, 247)
        Me.qlSize1.Margin = New System.Windows.Forms.Padding(0)
        Me.qlSize1.Name = "qlSize1"
        Me.qlSize1.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlSize1.Size = New System.Drawing.Size(14, 14)
        Me.qlSize1.TabIndex = 43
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
        Me.qlSize2.Location = New System.Drawing.Point(917, 0)
        Me.qlSize2.Margin = New System.Windows.Forms.Padding(0)
        Me.qlSize2.Name = "qlSize2"
        Me.qlSize2.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlSize2.Size = New System.Drawing.Size(14, 14)
        Me.qlSize2.TabIndex = 42
        Me.qlSize2.Visible = False
        Me.qlSize2.WillDrawBorder = True
        '
        'lblFY
        '
        Me.lblFY.BorderColor = System.Drawing.Color.Blue
        Me.lblFY.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.lblFY.BorderWidth = 1.3!
        Me.lblFY.Location = New System.Drawing.Point(0, 126)
        Me.lblFY.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblFY.Name = "lblFY"
        Me.lblFY.OnFocusForeColor = System.Drawing.Color.Blue
        Me.lblFY.Size = New System.Drawing.Size(181, 25)
        Me.lblFY.TabIndex = 12
        Me.lblFY.Text = "Fiscal Year:"
        Me.lblFY.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblFY.WillDrawBorder = True
        '
        'qcbFY
        '
        Me.qcbFY.AssociateLabel = Nothing
        Me.qcbFY.AssociateLabelAutoSize = False
        Me.qcbFY.AssociateLabelHighlightOnFocus = False
        Me.qcbFY.AssociateLabelPadding = 0
        Me.qcbFY.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.qcbFY.AssociateLabelText = Nothing
        Me.qcbFY.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.qcbFY.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.qcbFY.BackColor = System.Drawing.Color.White
        Me.qcbFY.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.qcbFY.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.qcbFY.Editable = True
        Me.qcbFY.FormattingEnabled = True
        Me.qcbFY.GrowOnGotFocus = False
        Me.qcbFY.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.GrowRight
        Me.qcbFY.HasAssociateLabel = False
        Me.qcbFY.IsMasterFile = False
        Me.qcbFY.Location = New System.Drawing.Point(183, 124)
        Me.qcbFY.Margin = New System.Windows.Forms.Padding(4)
        Me.qcbFY.Name = "qcbFY"
        Me.qcbFY.Size = New System.Drawing.Size(69, 21)
        Me.qcbFY.TabIndex = 13
        '
        'ucRevCashPayments
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.qcbFY)
        Me.Controls.Add(Me.qlSize2)
        Me.Controls.Add(Me.qlSize1)
        Me.Controls.Add(Me.qdpPaymentDueBegin)
        Me.Controls.Add(Me.qdpPaymentDueEnd)
        Me.Controls.Add(Me.qtbVendorHi)
        Me.Controls.Add(Me.qtbVendorLo)
        Me.Controls.Add(Me.qdpAuditDateEnd)
        Me.Controls.Add(Me.qdpAuditDateBegin)
        Me.Controls.Add(Me.qtbVendorName)
        Me.Controls.Add(Me.qdpEnteredEnd)
        Me.Controls.Add(Me.qdpEnteredBegin)
        Me.Controls.Add(Me.qdpInvoiceEnd)
        Me.Controls.Add(Me.qdpPaidEnd)
        Me.Controls.Add(Me.qdpPaidBegin)
        Me.Controls.Add(Me.qdpInvoiceBegin)
        Me.Controls.Add(Me.qtbAuditID)
        Me.Controls.Add(Me.qtbBatchHi)
        Me.Controls.Add(Me.qtbBatchLo)
        Me.Controls.Add(Me.qtbTNXHi)
        Me.Controls.Add(Me.qtbTNXLo)
        Me.Controls.Add(Me.qtbDescription)
        Me.Controls.Add(Me.qcbTransType)
        Me.Controls.Add(Me.qcbUnPaidOnlyFlag)
        Me.Controls.Add(Me.lblFY)
        Me.Controls.Add(Me.qlVendorRange)
        Me.Controls.Add(Me.qlVendorName)
        Me.Controls.Add(Me.qlBatchRange)
        Me.Controls.Add(Me.qlTnxRange)
        Me.Controls.Add(Me.qlDescription)
        Me.Controls.Add(Me.TeltanorLabel2)
        Me.Controls.Add(Me.qlAuditID)
        Me.Controls.Add(Me.TeltanorLabel12)
        Me.Controls.Add(Me.TeltanorLabel3)
        Me.Controls.Add(Me.TeltanorLabel17)
        Me.Controls.Add(Me.qlAuditDateRange)
        Me.Controls.Add(Me.qlDateEnteredRange)
        Me.Controls.Add(Me.qlDatePaidRange)
        Me.Controls.Add(Me.qlInvDateRange)
        Me.Controls.Add(Me.TeltanorLabel16)
        Me.Controls.Add(Me.TeltanorLabel4)
        Me.Controls.Add(Me.TeltanorLabel13)
        Me.Controls.Add(Me.TeltanorLabel14)
        Me.Controls.Add(Me.TeltanorLabel7)
        Me.Name = "ucRevCashPayments"
        Me.Size = New System.Drawing.Size(930, 260)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents qtbTNXLo As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents qlTnxRange As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel3 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qtbTNXHi As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents qlDescription As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qtbDescription As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents qlBatchRange As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qtbBatchLo As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents qtbBatchHi As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel12 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents qcbTransType As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents TeltanorLabel4 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qdpAuditDateEnd As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
    Friend WithEvents qdpAuditDateBegin As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
    Friend WithEvents qlAuditDateRange As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qdpEnteredEnd As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
    Friend WithEvents TeltanorLabel13 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qdpEnteredBegin As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
    Friend WithEvents TeltanorLabel14 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qdpInvoiceEnd As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
    Friend WithEvents qlDateEnteredRange As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qdpPaidEnd As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
    Friend WithEvents qdpPaidBegin As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
    Friend WithEvents TeltanorLabel7 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qdpInvoiceBegin As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
    Friend WithEvents qcbUnPaidOnlyFlag As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents qlDatePaidRange As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qlInvDateRange As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qtbAuditID As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents qlAuditID As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qtbVendorName As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents qlVendorName As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qtbVendorHi As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel2 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qlVendorRange As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qtbVendorLo As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents qdpPaymentDueBegin As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
    Friend WithEvents qdpPaymentDueEnd As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
    Friend WithEvents TeltanorLabel16 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel17 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qlSize1 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qlSize2 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents lblFY As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qcbFY As TELTANORSystem.GUI.Controls.TELTANORComboBox
End Class
