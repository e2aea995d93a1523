<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucVendorDisplay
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
        Me.qlRemitName = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlVendor = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qtbVendorName = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.qlVendorNameAddress = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qbtnVendorLookup = New TELTANORSystem.GUI.Controls.TELTANORCommandButton()
        Me.qtbRemitName = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.qlSlash = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qcbVendorAddress = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.qtbVendorNumber = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.qlWithhold = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.lblVendorValid = New System.Windows.Forms.Label()
        Me.lblRC = New System.Windows.Forms.Label()
        Me.lblEftCode = New System.Windows.Forms.Label()
        Me.btnVALookup = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'qlRemitName
        '
        Me.qlRemitName.AutoSize = True
        Me.qlRemitName.BorderColor = System.Drawing.Color.Blue
        Me.qlRemitName.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlRemitName.BorderWidth = 1.3!
        Me.qlRemitName.Location = New System.Drawing.Point(416, 41)
        Me.qlRemitName.Name = "qlRemitName"
        Me.qlRemitName.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlRemitName.Size = New System.Drawing.Size(105, 13)
        Me.qlRemitName.TabIndex = 11
        Me.qlRemitName.Text = "Remit name/address"
        Me.qlRemitName.WillDrawBorder = True
        '
        'qlVendor
        '
        Me.qlVendor.AutoSize = True
        Me.qlVendor.BorderColor = System.Drawing.Color.Blue
        Me.qlVendor.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlVendor.BorderWidth = 1.3!
        Me.qlVendor.Location = New System.Drawing.Point(4, 7)
        Me.qlVendor.Name = "qlVendor"
        Me.qlVendor.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlVendor.Size = New System.Drawing.Size(124, 13)
        Me.qlVendor.TabIndex = 0
        Me.qlVendor.Text = "Vendor No./Address No."
        Me.qlVendor.WillDrawBorder = True
        '
        'qtbVendorName
        '
        Me.qtbVendorName.AllowNegativeNumbers = False
        Me.qtbVendorName.AssociateLabel = Nothing
        Me.qtbVendorName.AssociateLabelAutoSize = False
        Me.qtbVendorName.AssociateLabelHighlightOnFocus = False
        Me.qtbVendorName.AssociateLabelPadding = 0
        Me.qtbVendorName.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.LeftOfInputControl
        Me.qtbVendorName.AssociateLabelText = Nothing
        Me.qtbVendorName.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbVendorName.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbVendorName.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbVendorName.ChangeBackColorOnFocus = True
        Me.qtbVendorName.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Ascii
        Me.qtbVendorName.Editable = False
        Me.qtbVendorName.EnforceLowerCase = False
        Me.qtbVendorName.EnforceNormalCase = False
        Me.qtbVendorName.EnforceUpperCase = False
        Me.qtbVendorName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.qtbVendorName.HasAssociateLabel = False
        Me.qtbVendorName.Location = New System.Drawing.Point(1, 58)
        Me.qtbVendorName.MoneyPrecision = 2
        Me.qtbVendorName.Multiline = True
        Me.qtbVendorName.Name = "qtbVendorName"
        Me.qtbVendorName.ReadOnly = True
        Me.qtbVendorName.Size = New System.Drawing.Size(304, 74)
        Me.qtbVendorName.StripTabsAndNewlinesFromClipboardText = False
        Me.qtbVendorName.StripTabsFromClipboardText = True
        Me.qtbVendorName.TabIndex = 10
        Me.qtbVendorName.TabStop = False
        Me.qtbVendorName.Text = "name" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "add1" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "add2" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "add3" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "city, state zip"
        '
        'qlVendorNameAddress
        '
        Me.qlVendorNameAddress.AutoSize = True
        Me.qlVendorNameAddress.BorderColor = System.Drawing.Color.Blue
        Me.qlVendorNameAddress.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlVendorNameAddress.BorderWidth = 1.3!
        Me.qlVendorNameAddress.Location = New System.Drawing.Point(97, 41)
        Me.qlVendorNameAddress.Name = "qlVendorNameAddress"
        Me.qlVendorNameAddress.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlVendorNameAddress.Size = New System.Drawing.Size(112, 13)
        Me.qlVendorNameAddress.TabIndex = 9
        Me.qlVendorNameAddress.Text = "Vendor name/address"
        Me.qlVendorNameAddress.WillDrawBorder = True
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
        Me.qbtnVendorLookup.Location = New System.Drawing.Point(130, 1)
        Me.qbtnVendorLookup.Name = "qbtnVendorLookup"
        Me.qbtnVendorLookup.Size = New System.Drawing.Size(27, 24)
        Me.qbtnVendorLookup.TabIndex = 1
        Me.qbtnVendorLookup.Text = "..."
        Me.qbtnVendorLookup.UseVisualStyleBackColor = False
        '
        'qtbRemitName
        '
        Me.qtbRemitName.AllowNegativeNumbers = False
        Me.qtbRemitName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.qtbRemitName.AssociateLabel = Nothing
        Me.qtbRemitName.AssociateLabelAutoSize = False
        Me.qtbRemitName.AssociateLabelHighlightOnFocus = False
        Me.qtbRemitName.AssociateLabelPadding = 0
        Me.qtbRemitName.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.LeftOfInputControl
        Me.qtbRemitName.AssociateLabelText = Nothing
        Me.qtbRemitName.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbRemitName.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbRemitName.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbRemitName.ChangeBackColorOnFocus = True
        Me.qtbRemitName.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Ascii
        Me.qtbRemitName.Editable = False
        Me.qtbRemitName.EnforceLowerCase = False
        Me.qtbRemitName.EnforceNormalCase = False
        Me.qtbRemitName.EnforceUpperCase = False
        Me.qtbRemitName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.qtbRemitName.HasAssociateLabel = False
        Me.qtbRemitName.Location = New System.Drawing.Point(316, 58)
        Me.qtbRemitName.MoneyPrecision = 2
        Me.qtbRemitName.Multiline = True
        Me.qtbRemitName.Name = "qtbRemitName"
        Me.qtbRemitName.ReadOnly = True
        Me.qtbRemitName.Size = New System.Drawing.Size(304, 74)
        Me.qtbRemitName.StripTabsAndNewlinesFromClipboardText = False
        Me.qtbRemitName.StripTabsFromClipboardText = True
        Me.qtbRemitName.TabIndex = 12
        Me.qtbRemitName.TabStop = False
        Me.qtbRemitName.Text = "name" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "add1" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "add2" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "add3" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "city, state zip"
        '
        'qlSlash
        '
        Me.qlSlash.AutoSize = True
        Me.qlSlash.BorderColor = System.Drawing.Color.Blue
        Me.qlSlash.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlSlash.BorderWidth = 1.3!
        Me.qlSlash.Location = New System.Drawing.Point(220, 6)
        Me.qlSlash.Name = "qlSlash"
        Me.qlSlash.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlSlash.Size = New System.Drawing.Size(12, 13)
        Me.qlSlash.TabIndex = 3
        Me.qlSlash.Text = "/"
        Me.qlSlash.UseMnemonic = False
        Me.qlSlash.WillDrawBorder = True
        '
        'qcbVendorAddress
        '
        Me.qcbVendorAddress.AssociateLabel = Nothing
        Me.qcbVendorAddress.AssociateLabelAutoSize = False
        Me.qcbVendorAddress.AssociateLabelHighlightOnFocus = False
        Me.qcbVendorAddress.AssociateLabelPadding = 0
        Me.qcbVendorAddress.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.LeftOfInputControl
        Me.qcbVendorAddress.AssociateLabelText = Nothing
        Me.qcbVendorAddress.BackColor = System.Drawing.Color.White
        Me.qcbVendorAddress.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.qcbVendorAddress.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.qcbVendorAddress.Editable = True
        Me.qcbVendorAddress.FormattingEnabled = True
        Me.qcbVendorAddress.GrowOnGotFocus = False
        Me.qcbVendorAddress.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.qcbVendorAddress.HasAssociateLabel = False
        Me.qcbVendorAddress.IsMasterFile = False
        Me.qcbVendorAddress.Location = New System.Drawing.Point(238, 2)
        Me.qcbVendorAddress.Name = "qcbVendorAddress"
        Me.qcbVendorAddress.Size = New System.Drawing.Size(172, 21)
        Me.qcbVendorAddress.TabIndex = 5
        '
        'qtbVendorNumber
        '
        Me.qtbVendorNumber.AllowNegativeNumbers = False
        Me.qtbVendorNumber.AssociateLabel = Nothing
        Me.qtbVendorNumber.AssociateLabelAutoSize = False
        Me.qtbVendorNumber.AssociateLabelHighlightOnFocus = False
        Me.qtbVendorNumber.AssociateLabelPadding = 0
        Me.qtbVendorNumber.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.LeftOfInputControl
        Me.qtbVendorNumber.AssociateLabelText = Nothing
        Me.qtbVendorNumber.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbVendorNumber.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbVendorNumber.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbVendorNumber.ChangeBackColorOnFocus = True
        Me.qtbVendorNumber.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Ascii
        Me.qtbVendorNumber.Editable = True
        Me.qtbVendorNumber.EnforceLowerCase = False
        Me.qtbVendorNumber.EnforceNormalCase = False
        Me.qtbVendorNumber.EnforceUpperCase = False
        Me.qtbVendorNumber.HasAssociateLabel = False
        Me.qtbVendorNumber.Location = New System.Drawing.Point(162, 3)
        Me.qtbVendorNumber.MaxLength = 6
        Me.qtbVendorNumber.MoneyPrecision = 2
        Me.qtbVendorNumber.Name = "qtbVendorNumber"
        Me.qtbVendorNumber.Size = New System.Drawing.Size(52, 20)
        Me.qtbVendorNumber.StripTabsAndNewlinesFromClipboardText = False
        Me.qtbVendorNumber.StripTabsFromClipboardText = True
        Me.qtbVendorNumber.TabIndex = 2
        '
        'qlWithhold
        '
        Me.qlWithhold.AutoSize = True
        Me.qlWithhold.BorderColor = System.Drawing.Color.Blue
        Me.qlWithhold.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlWithhold.BorderWidth = 1.3!
        Me.qlWithhold.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.qlWithhold.ForeColor = System.Drawing.Color.Red
        Me.qlWithhold.Location = New System.Drawing.Point(162, 27)
        Me.qlWithhold.Name = "qlWithhold"
        Me.qlWithhold.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlWithhold.Size = New System.Drawing.Size(0, 14)
        Me.qlWithhold.TabIndex = 6
        Me.qlWithhold.WillDrawBorder = True
        '
        'BackgroundWorker1
        '
        '
        'lblVendorValid
        '
        Me.lblVendorValid.AutoSize = True
        Me.lblVendorValid.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVendorValid.Location = New System.Drawing.Point(416, 7)
        Me.lblVendorValid.Name = "lblVendorValid"
        Me.lblVendorValid.Size = New System.Drawing.Size(88, 13)
        Me.lblVendorValid.TabIndex = 7
        Me.lblVendorValid.Text = "lblVendorValid"
        Me.lblVendorValid.Visible = False
        '
        'lblRC
        '
        Me.lblRC.AutoSize = True
        Me.lblRC.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblRC.Location = New System.Drawing.Point(4, 27)
        Me.lblRC.Name = "lblRC"
        Me.lblRC.Size = New System.Drawing.Size(143, 13)
        Me.lblRC.TabIndex = 7
        Me.lblRC.Text = "Revolving Cash Vendor Only"
        Me.lblRC.Visible = False
        '
        'lblEftCode
        '
        Me.lblEftCode.AutoSize = True
        Me.lblEftCode.Location = New System.Drawing.Point(416, 7)
        Me.lblEftCode.Name = "lblEftCode"
        Me.lblEftCode.Size = New System.Drawing.Size(0, 13)
        Me.lblEftCode.TabIndex = 8
        '
        'btnVALookup
        '
        Me.btnVALookup.BackColor = System.Drawing.Color.White
        Me.btnVALookup.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnVALookup.Location = New System.Drawing.Point(216, 24)
        Me.btnVALookup.Name = "btnVALookup"
        Me.btnVALookup.Size = New System.Drawing.Size(23, 25)
        Me.btnVALookup.TabIndex = 4
        Me.btnVALookup.Text = "&L"
        Me.btnVALookup.UseVisualStyleBackColor = False
        Me.btnVALookup.Visible = False
        '
        'ucVendorDisplay
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.qtbRemitName)
        Me.Controls.Add(Me.btnVALookup)
        Me.Controls.Add(Me.lblVendorValid)
        Me.Controls.Add(Me.qtbVendorName)
        Me.Controls.Add(Me.qbtnVendorLookup)
        Me.Controls.Add(Me.qlSlash)
        Me.Controls.Add(Me.qcbVendorAddress)
        Me.Controls.Add(Me.qtbVendorNumber)
        Me.Controls.Add(Me.lblRC)
        Me.Controls.Add(Me.qlVendor)
        Me.Controls.Add(Me.qlVendorNameAddress)
        Me.Controls.Add(Me.qlRemitName)
        Me.Controls.Add(Me.qlWithhold)
        Me.Controls.Add(Me.lblEftCode)
        Me.Name = "ucVendorDisplay"
        Me.Size = New System.Drawing.Size(621, 133)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents qlRemitName As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qlVendor As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qtbVendorName As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents qlVendorNameAddress As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qbtnVendorLookup As TELTANORSystem.GUI.Controls.TELTANORCommandButton
    Friend WithEvents qtbRemitName As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents qlSlash As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qcbVendorAddress As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents qtbVendorNumber As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents qlWithhold As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents lblVendorValid As System.Windows.Forms.Label
    Friend WithEvents lblRC As System.Windows.Forms.Label
    Friend WithEvents lblEftCode As System.Windows.Forms.Label
    Friend WithEvents btnVALookup As System.Windows.Forms.Button

End Class
