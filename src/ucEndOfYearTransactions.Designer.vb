<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucEndOfYearTransactions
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
        Me.tabMain = New System.Windows.Forms.TabControl()
        Me.tpSearchParms = New System.Windows.Forms.TabPage()
        Me.txtBalanceTo = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel2 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel1 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtBalanceFrom = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.grpVendorNumbers = New System.Windows.Forms.GroupBox()
        Me.txtVendorNo_10 = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.txtVendorNo_9 = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.txtVendorNo_8 = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.txtVendorNo_7 = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.txtVendorNo_6 = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.txtVendorNo_5 = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.txtVendorNo_4 = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.txtVendorNo_3 = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.txtVendorNo_2 = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.txtVendorNo_1 = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.grpPORanges = New System.Windows.Forms.GroupBox()
        Me.txtPOTo_10 = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.txtPOFrom_10 = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel10 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtPOTo_9 = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.txtPOFrom_9 = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel11 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtPOTo_8 = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.txtPOFrom_8 = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel12 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtPOTo_7 = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.txtPOFrom_7 = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel13 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtPOTo_6 = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.txtPOFrom_6 = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel14 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtPOTo_5 = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.txtPOFrom_5 = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel9 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtPOTo_4 = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.txtPOFrom_4 = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel8 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtPOTo_3 = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.txtPOFrom_3 = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel7 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtPOTo_2 = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.txtPOFrom_2 = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel6 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtPOTo_1 = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.txtPOFrom_1 = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel3 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel4 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.cmbDiNo = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.tpAccountMasks = New System.Windows.Forms.TabPage()
        Me.cboAccount10 = New TELTANORSystem.GUI.Controls.TELTANORAccountClass()
        Me.cboAccount9 = New TELTANORSystem.GUI.Controls.TELTANORAccountClass()
        Me.cboAccount8 = New TELTANORSystem.GUI.Controls.TELTANORAccountClass()
        Me.cboAccount7 = New TELTANORSystem.GUI.Controls.TELTANORAccountClass()
        Me.cboAccount6 = New TELTANORSystem.GUI.Controls.TELTANORAccountClass()
        Me.cboAccount5 = New TELTANORSystem.GUI.Controls.TELTANORAccountClass()
        Me.cboAccount4 = New TELTANORSystem.GUI.Controls.TELTANORAccountClass()
        Me.cboAccount3 = New TELTANORSystem.GUI.Controls.TELTANORAccountClass()
        Me.cboAccount2 = New TELTANORSystem.GUI.Controls.TELTANORAccountClass()
        Me.cboAccount1 = New TELTANORSystem.GUI.Controls.TELTANORAccountClass()
        Me.tabMain.SuspendLayout()
        Me.tpSearchParms.SuspendLayout()
        Me.grpVendorNumbers.SuspendLayout()
        Me.grpPORanges.SuspendLayout()
        Me.tpAccountMasks.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabMain
        '
        Me.tabMain.Controls.Add(Me.tpSearchParms)
        Me.tabMain.Controls.Add(Me.tpAccountMasks)
        Me.tabMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabMain.Location = New System.Drawing.Point(0, 0)
        Me.tabMain.Name = "tabMain"
        Me.tabMain.SelectedIndex = 0
        Me.tabMain.Size = New System.Drawing.Size(1023, 358)
        Me.tabMain.TabIndex = 0
        '
        'tpSearchParms
        '
        Me.tpSearchParms.Controls.Add(Me.txtBalanceTo)
        Me.tpSearchParms.Controls.Add(Me.TeltanorLabel2)
        Me.tpSearchParms.Controls.Add(Me.TeltanorLabel1)
        Me.tpSearchParms.Controls.Add(Me.txtBalanceFrom)
        Me.tpSearchParms.Controls.Add(Me.grpVendorNumbers)
        Me.tpSearchParms.Controls.Add(Me.grpPORanges)
        Me.tpSearchParms.Controls.Add(Me.TeltanorLabel4)
        Me.tpSearchParms.Controls.Add(Me.cmbDiNo)
        Me.tpSearchParms.Location = New System.Drawing.Point(4, 22)
        Me.tpSearchParms.Name = "tpSearchParms"
        Me.tpSearchParms.Padding = New System.Windows.Forms.Padding(3)
        Me.tpSearchParms.Size = New System.Drawing.Size(1015, 332)
        Me.tpSearchParms.TabIndex = 0
        Me.tpSearchParms.Text = "Balance/Vendor/PO#"
        Me.tpSearchParms.UseVisualStyleBackColor = True
        '
        'txtBalanceTo
        '
        Me.txtBalanceTo.AcceptsTab = True
        Me.txtBalanceTo.AllowNegativeNumbers = False
        Me.txtBalanceTo.AssociateLabel = Nothing
        Me.txtBalanceTo.AssociateLabelAutoSize = False
        Me.txtBalanceTo.AssociateLabelHighlightOnFocus = False
        Me.txtBalanceTo.AssociateLabelPadding = 0
        Me.txtBalanceTo.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtBalanceTo.AssociateLabelText = Nothing
        Me.txtBalanceTo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtBalanceTo.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtBalanceTo.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtBalanceTo.ChangeBackColorOnFocus = True
        Me.txtBalanceTo.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Currency
        Me.txtBalanceTo.Editable = True
        Me.txtBalanceTo.EnforceLowerCase = False
        Me.txtBalanceTo.EnforceNormalCase = False
        Me.txtBalanceTo.EnforceUpperCase = False
        Me.txtBalanceTo.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBalanceTo.HasAssociateLabel = False
        Me.txtBalanceTo.Location = New System.Drawing.Point(345, 83)
        Me.txtBalanceTo.MaxLength = 16
        Me.txtBalanceTo.MoneyPrecision = 2
        Me.txtBalanceTo.Name = "txtBalanceTo"
        Me.txtBalanceTo.Size = New System.Drawing.Size(216, 21)
        Me.txtBalanceTo.StripTabsAndNewlinesFromClipboardText = False
        Me.txtBalanceTo.StripTabsFromClipboardText = True
        Me.txtBalanceTo.TabIndex = 2
        Me.txtBalanceTo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TeltanorLabel2
        '
        Me.TeltanorLabel2.AutoSize = True
        Me.TeltanorLabel2.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel2.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel2.BorderWidth = 1.3!
        Me.TeltanorLabel2.Location = New System.Drawing.Point(329, 87)
        Me.TeltanorLabel2.Name = "TeltanorLabel2"
        Me.TeltanorLabel2.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel2.Size = New System.Drawing.Size(10, 13)
        Me.TeltanorLabel2.TabIndex = 5
        Me.TeltanorLabel2.Text = "-"
        Me.TeltanorLabel2.WillDrawBorder = True
        '
        'TeltanorLabel1
        '
        Me.TeltanorLabel1.AutoSize = True
        Me.TeltanorLabel1.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel1.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel1.BorderWidth = 1.3!
        Me.TeltanorLabel1.Location = New System.Drawing.Point(17, 87)
        Me.TeltanorLabel1.Name = "TeltanorLabel1"
        Me.TeltanorLabel1.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel1.Size = New System.Drawing.Size(84, 13)
        Me.TeltanorLabel1.TabIndex = 3
        Me.TeltanorLabel1.Text = "Balance Range:"
        Me.TeltanorLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TeltanorLabel1.WillDrawBorder = True
        '
        'txtBalanceFrom
        '
        Me.txtBalanceFrom.AcceptsTab = True
        Me.txtBalanceFrom.AllowNegativeNumbers = False
        Me.txtBalanceFrom.AssociateLabel = Nothing
        Me.txtBalanceFrom.AssociateLabelAutoSize = False
        Me.txtBalanceFrom.AssociateLabelHighlightOnFocus = False
        Me.txtBalanceFrom.AssociateLabelPadding = 0
        Me.txtBalanceFrom.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtBalanceFrom.AssociateLabelText = Nothing
        Me.txtBalanceFrom.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtBalanceFrom.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtBalanceFrom.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtBalanceFrom.ChangeBackColorOnFocus = True
        Me.txtBalanceFrom.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Currency
        Me.txtBalanceFrom.Editable = True
        Me.txtBalanceFrom.EnforceLowerCase = False
        Me.txtBalanceFrom.EnforceNormalCase = False
        Me.txtBalanceFrom.EnforceUpperCase = False
        Me.txtBalanceFrom.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBalanceFrom.HasAssociateLabel = False
        Me.txtBalanceFrom.Location = New System.Drawing.Point(107, 83)
        Me.txtBalanceFrom.MaxLength = 16
        Me.txtBalanceFrom.MoneyPrecision = 2
        Me.txtBalanceFrom.Name = "txtBalanceFrom"
        Me.txtBalanceFrom.Size = New System.Drawing.Size(216, 21)
        Me.txtBalanceFrom.StripTabsAndNewlinesFromClipboardText = False
        Me.txtBalanceFrom.StripTabsFromClipboardText = True
        Me.txtBalanceFrom.TabIndex = 1
        Me.txtBalanceFrom.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'grpVendorNumbers
        '
        Me.grpVendorNumbers.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpVendorNumbers.Controls.Add(Me.txtVendorNo_10)
        Me.grpVendorNumbers.Controls.Add(Me.txtVendorNo_9)
        Me.grpVendorNumbers.Controls.Add(Me.txtVendorNo_8)
        Me.grpVendorNumbers.Controls.Add(Me.txtVendorNo_7)
        Me.grpVendorNumbers.Controls.Add(Me.txtVendorNo_6)
        Me.grpVendorNumbers.Controls.Add(Me.txtVendorNo_5)
        Me.grpVendorNumbers.Controls.Add(Me.txtVendorNo_4)
        Me.grpVendorNumbers.Controls.Add(Me.txtVendorNo_3)
        Me.grpVendorNumbers.Controls.Add(Me.txtVendorNo_2)
        Me.grpVendorNumbers.Controls.Add(Me.txtVendorNo_1)
        Me.grpVendorNumbers.Location = New System.Drawing.Point(12, 131)
        Me.grpVendorNumbers.Name = "grpVendorNumbers"
        Me.grpVendorNumbers.Size = New System.Drawing.Size(997, 63)
        Me.grpVendorNumbers.TabIndex = 3
        Me.grpVendorNumbers.TabStop = False
        Me.grpVendorNumbers.Text = "Vendor Numbers"
        '
        'txtVendorNo_10
        '
        Me.txtVendorNo_10.AllowNegativeNumbers = False
        Me.txtVendorNo_10.AssociateLabel = Nothing
        Me.txtVendorNo_10.AssociateLabelAutoSize = False
        Me.txtVendorNo_10.AssociateLabelHighlightOnFocus = False
        Me.txtVendorNo_10.AssociateLabelPadding = 0
        Me.txtVendorNo_10.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtVendorNo_10.AssociateLabelText = Nothing
        Me.txtVendorNo_10.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtVendorNo_10.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtVendorNo_10.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtVendorNo_10.ChangeBackColorOnFocus = True
        Me.txtVendorNo_10.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Custom
        Me.txtVendorNo_10.Editable = True
        Me.txtVendorNo_10.EnforceLowerCase = False
        Me.txtVendorNo_10.EnforceNormalCase = False
        Me.txtVendorNo_10.EnforceUpperCase = False
        Me.txtVendorNo_10.HasAssociateLabel = False
        Me.txtVendorNo_10.Location = New System.Drawing.Point(899, 28)
        Me.txtVendorNo_10.MaxLength = 6
        Me.txtVendorNo_10.MoneyPrecision = 2
        Me.txtVendorNo_10.Name = "txtVendorNo_10"
        Me.txtVendorNo_10.Size = New System.Drawing.Size(79, 20)
        Me.txtVendorNo_10.StripTabsAndNewlinesFromClipboardText = False
        Me.txtVendorNo_10.StripTabsFromClipboardText = True
        Me.txtVendorNo_10.TabIndex = 9
        Me.txtVendorNo_10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtVendorNo_9
        '
        Me.txtVendorNo_9.AllowNegativeNumbers = False
        Me.txtVendorNo_9.AssociateLabel = Nothing
        Me.txtVendorNo_9.AssociateLabelAutoSize = False
        Me.txtVendorNo_9.AssociateLabelHighlightOnFocus = False
        Me.txtVendorNo_9.AssociateLabelPadding = 0
        Me.txtVendorNo_9.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtVendorNo_9.AssociateLabelText = Nothing
        Me.txtVendorNo_9.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtVendorNo_9.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtVendorNo_9.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtVendorNo_9.ChangeBackColorOnFocus = True
        Me.txtVendorNo_9.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Custom
        Me.txtVendorNo_9.Editable = True
        Me.txtVendorNo_9.EnforceLowerCase = False
        Me.txtVendorNo_9.EnforceNormalCase = False
        Me.txtVendorNo_9.EnforceUpperCase = False
        Me.txtVendorNo_9.HasAssociateLabel = False
        Me.txtVendorNo_9.Location = New System.Drawing.Point(801, 28)
        Me.txtVendorNo_9.MaxLength = 6
        Me.txtVendorNo_9.MoneyPrecision = 2
        Me.txtVendorNo_9.Name = "txtVendorNo_9"
        Me.txtVendorNo_9.Size = New System.Drawing.Size(79, 20)
        Me.txtVendorNo_9.StripTabsAndNewlinesFromClipboardText = False
        Me.txtVendorNo_9.StripTabsFromClipboardText = True
        Me.txtVendorNo_9.TabIndex = 8
        Me.txtVendorNo_9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtVendorNo_8
        '
        Me.txtVendorNo_8.AllowNegativeNumbers = False
        Me.txtVendorNo_8.AssociateLabel = Nothing
        Me.txtVendorNo_8.AssociateLabelAutoSize = False
        Me.txtVendorNo_8.AssociateLabelHighlightOnFocus = False
        Me.txtVendorNo_8.AssociateLabelPadding = 0
        Me.txtVendorNo_8.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtVendorNo_8.AssociateLabelText = Nothing
        Me.txtVendorNo_8.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtVendorNo_8.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtVendorNo_8.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtVendorNo_8.ChangeBackColorOnFocus = True
        Me.txtVendorNo_8.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Custom
        Me.txtVendorNo_8.Editable = True
        Me.txtVendorNo_8.EnforceLowerCase = False
        Me.txtVendorNo_8.EnforceNormalCase = False
        Me.txtVendorNo_8.EnforceUpperCase = False
        Me.txtVendorNo_8.HasAssociateLabel = False
        Me.txtVendorNo_8.Location = New System.Drawing.Point(703, 28)
        Me.txtVendorNo_8.MaxLength = 6
        Me.txtVendorNo_8.MoneyPrecision = 2
        Me.txtVendorNo_8.Name = "txtVendorNo_8"
        Me.txtVendorNo_8.Size = New System.Drawing.Size(79, 20)
        Me.txtVendorNo_8.StripTabsAndNewlinesFromClipboardText = False
        Me.txtVendorNo_8.StripTabsFromClipboardText = True
        Me.txtVendorNo_8.TabIndex = 7
        Me.txtVendorNo_8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtVendorNo_7
        '
        Me.txtVendorNo_7.AllowNegativeNumbers = False
        Me.txtVendorNo_7.AssociateLabel = Nothing
        Me.txtVendorNo_7.AssociateLabelAutoSize = False
        Me.txtVendorNo_7.AssociateLabelHighlightOnFocus = False
        Me.txtVendorNo_7.AssociateLabelPadding = 0
        Me.txtVendorNo_7.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtVendorNo_7.AssociateLabelText = Nothing
        Me.txtVendorNo_7.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtVendorNo_7.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtVendorNo_7.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtVendorNo_7.ChangeBackColorOnFocus = True
        Me.txtVendorNo_7.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Custom
        Me.txtVendorNo_7.Editable = True
        Me.txtVendorNo_7.EnforceLowerCase = False
        Me.txtVendorNo_7.EnforceNormalCase = False
        Me.txtVendorNo_7.EnforceUpperCase = False
        Me.txtVendorNo_7.HasAssociateLabel = False
        Me.txtVendorNo_7.Location = New System.Drawing.Point(605, 28)
        Me.txtVendorNo_7.MaxLength = 6
        Me.txtVendorNo_7.MoneyPrecision = 2
        Me.txtVendorNo_7.Name = "txtVendorNo_7"
        Me.txtVendorNo_7.Size = New System.Drawing.Size(79, 20)
        Me.txtVendorNo_7.StripTabsAndNewlinesFromClipboardText = False
        Me.txtVendorNo_7.StripTabsFromClipboardText = True
        Me.txtVendorNo_7.TabIndex = 6
        Me.txtVendorNo_7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtVendorNo_6
        '
        Me.txtVendorNo_6.AllowNegativeNumbers = False
        Me.txtVendorNo_6.AssociateLabel = Nothing
        Me.txtVendorNo_6.AssociateLabelAutoSize = False
        Me.txtVendorNo_6.AssociateLabelHighlightOnFocus = False
        Me.txtVendorNo_6.AssociateLabelPadding = 0
        Me.txtVendorNo_6.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtVendorNo_6.AssociateLabelText = Nothing
        Me.txtVendorNo_6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtVendorNo_6.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtVendorNo_6.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtVendorNo_6.ChangeBackColorOnFocus = True
        Me.txtVendorNo_6.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Custom
        Me.txtVendorNo_6.Editable = True
        Me.txtVendorNo_6.EnforceLowerCase = False
        Me.txtVendorNo_6.EnforceNormalCase = False
        Me.txtVendorNo_6.EnforceUpperCase = False
        Me.txtVendorNo_6.HasAssociateLabel = False
        Me.txtVendorNo_6.Location = New System.Drawing.Point(507, 28)
        Me.txtVendorNo_6.MaxLength = 6
        Me.txtVendorNo_6.MoneyPrecision = 2
        Me.txtVendorNo_6.Name = "txtVendorNo_6"
        Me.txtVendorNo_6.Size = New System.Drawing.Size(79, 20)
        Me.txtVendorNo_6.StripTabsAndNewlinesFromClipboardText = False
        Me.txtVendorNo_6.StripTabsFromClipboardText = True
        Me.txtVendorNo_6.TabIndex = 5
        Me.txtVendorNo_6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtVendorNo_5
        '
        Me.txtVendorNo_5.AllowNegativeNumbers = False
        Me.txtVendorNo_5.AssociateLabel = Nothing
        Me.txtVendorNo_5.AssociateLabelAutoSize = False
        Me.txtVendorNo_5.AssociateLabelHighlightOnFocus = False
        Me.txtVendorNo_5.AssociateLabelPadding = 0
        Me.txtVendorNo_5.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtVendorNo_5.AssociateLabelText = Nothing
        Me.txtVendorNo_5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtVendorNo_5.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtVendorNo_5.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtVendorNo_5.ChangeBackColorOnFocus = True
        Me.txtVendorNo_5.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Custom
        Me.txtVendorNo_5.Editable = True
        Me.txtVendorNo_5.EnforceLowerCase = False
        Me.txtVendorNo_5.EnforceNormalCase = False
        Me.txtVendorNo_5.EnforceUpperCase = False
        Me.txtVendorNo_5.HasAssociateLabel = False
        Me.txtVendorNo_5.Location = New System.Drawing.Point(409, 28)
        Me.txtVendorNo_5.MaxLength = 6
        Me.txtVendorNo_5.MoneyPrecision = 2
        Me.txtVendorNo_5.Name = "txtVendorNo_5"
        Me.txtVendorNo_5.Size = New System.Drawing.Size(79, 20)
        Me.txtVendorNo_5.StripTabsAndNewlinesFromClipboardText = False
        Me.txtVendorNo_5.StripTabsFromClipboardText = True
        Me.txtVendorNo_5.TabIndex = 4
        Me.txtVendorNo_5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtVendorNo_4
        '
        Me.txtVendorNo_4.AllowNegativeNumbers = False
        Me.txtVendorNo_4.AssociateLabel = Nothing
        Me.txtVendorNo_4.AssociateLabelAutoSize = False
        Me.txtVendorNo_4.AssociateLabelHighlightOnFocus = False
        Me.txtVendorNo_4.AssociateLabelPadding = 0
        Me.txtVendorNo_4.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtVendorNo_4.AssociateLabelText = Nothing
        Me.txtVendorNo_4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtVendorNo_4.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtVendorNo_4.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtVendorNo_4.ChangeBackColorOnFocus = True
        Me.txtVendorNo_4.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Custom
        Me.txtVendorNo_4.Editable = True
        Me.txtVendorNo_4.EnforceLowerCase = False
        Me.txtVendorNo_4.EnforceNormalCase = False
        Me.txtVendorNo_4.EnforceUpperCase = False
        Me.txtVendorNo_4.HasAssociateLabel = False
        Me.txtVendorNo_4.Location = New System.Drawing.Point(311, 28)
        Me.txtVendorNo_4.MaxLength = 6
        Me.txtVendorNo_4.MoneyPrecision = 2
        Me.txtVendorNo_4.Name = "txtVendorNo_4"
        Me.txtVendorNo_4.Size = New System.Drawing.Size(79, 20)
        Me.txtVendorNo_4.StripTabsAndNewlinesFromClipboardText = False
        Me.txtVendorNo_4.StripTabsFromClipboardText = True
        Me.txtVendorNo_4.TabIndex = 3
        Me.txtVendorNo_4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtVendorNo_3
        '
        Me.txtVendorNo_3.AllowNegativeNumbers = False
        Me.txtVendorNo_3.AssociateLabel = Nothing
        Me.txtVendorNo_3.AssociateLabelAutoSize = False
        Me.txtVendorNo_3.AssociateLabelHighlightOnFocus = False
        Me.txtVendorNo_3.AssociateLabelPadding = 0
        Me.txtVendorNo_3.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtVendorNo_3.AssociateLabelText = Nothing
        Me.txtVendorNo_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtVendorNo_3.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtVendorNo_3.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtVendorNo_3.ChangeBackColorOnFocus = True
        Me.txtVendorNo_3.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Custom
        Me.txtVendorNo_3.Editable = True
        Me.txtVendorNo_3.EnforceLowerCase = False
        Me.txtVendorNo_3.EnforceNormalCase = False
        Me.txtVendorNo_3.EnforceUpperCase = False
        Me.txtVendorNo_3.HasAssociateLabel = False
        Me.txtVendorNo_3.Location = New System.Drawing.Point(213, 28)
        Me.txtVendorNo_3.MaxLength = 6
        Me.txtVendorNo_3.MoneyPrecision = 2
        Me.txtVendorNo_3.Name = "txtVendorNo_3"
        Me.txtVendorNo_3.Size = New System.Drawing.Size(79, 20)
        Me.txtVendorNo_3.StripTabsAndNewlinesFromClipboardText = False
        Me.txtVendorNo_3.StripTabsFromClipboardText = True
        Me.txtVendorNo_3.TabIndex = 2
        Me.txtVendorNo_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtVendorNo_2
        '
        Me.txtVendorNo_2.AllowNegativeNumbers = False
        Me.txtVendorNo_2.AssociateLabel = Nothing
        Me.txtVendorNo_2.AssociateLabelAutoSize = False
        Me.txtVendorNo_2.AssociateLabelHighlightOnFocus = False
        Me.txtVendorNo_2.AssociateLabelPadding = 0
        Me.txtVendorNo_2.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtVendorNo_2.AssociateLabelText = Nothing
        Me.txtVendorNo_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtVendorNo_2.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtVendorNo_2.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtVendorNo_2.ChangeBackColorOnFocus = True
        Me.txtVendorNo_2.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Custom
        Me.txtVendorNo_2.Editable = True
        Me.txtVendorNo_2.EnforceLowerCase = False
        Me.txtVendorNo_2.EnforceNormalCase = False
        Me.txtVendorNo_2.EnforceUpperCase = False
        Me.txtVendorNo_2.HasAssociateLabel = False
        Me.txtVendorNo_2.Location = New System.Drawing.Point(115, 28)
        Me.txtVendorNo_2.MaxLength = 6
        Me.txtVendorNo_2.MoneyPrecision = 2
        Me.txtVendorNo_2.Name = "txtVendorNo_2"
        Me.txtVendorNo_2.Size = New System.Drawing.Size(79, 20)
        Me.txtVendorNo_2.StripTabsAndNewlinesFromClipboardText = False
        Me.txtVendorNo_2.StripTabsFromClipboardText = True
        Me.txtVendorNo_2.TabIndex = 1
        Me.txtVendorNo_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtVendorNo_1
        '
        Me.txtVendorNo_1.AllowNegativeNumbers = False
        Me.txtVendorNo_1.AssociateLabel = Nothing
        Me.txtVendorNo_1.AssociateLabelAutoSize = False
        Me.txtVendorNo_1.AssociateLabelHighlightOnFocus = False
        Me.txtVendorNo_1.AssociateLabelPadding = 0
        Me.txtVendorNo_1.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtVendorNo_1.AssociateLabelText = Nothing
        Me.txtVendorNo_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtVendorNo_1.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtVendorNo_1.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtVendorNo_1.ChangeBackColorOnFocus = True
        Me.txtVendorNo_1.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Custom
        Me.txtVendorNo_1.Editable = True
        Me.txtVendorNo_1.EnforceLowerCase = False
        Me.txtVendorNo_1.EnforceNormalCase = False
        Me.txtVendorNo_1.EnforceUpperCase = False
        Me.txtVendorNo_1.HasAssociateLabel = False
        Me.txtVendorNo_1.Location = New System.Drawing.Point(17, 28)
        Me.txtVendorNo_1.MaxLength = 6
        Me.txtVendorNo_1.MoneyPrecision = 2
        Me.txtVendorNo_1.Name = "txtVendorNo_1"
        Me.txtVendorNo_1.Size = New System.Drawing.Size(79, 20)
        Me.txtVendorNo_1.StripTabsAndNewlinesFromClipboardText = False
        Me.txtVendorNo_1.StripTabsFromClipboardText = True
        Me.txtVendorNo_1.TabIndex = 0
        Me.txtVendorNo_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'grpPORanges
        '
        Me.grpPORanges.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpPORanges.Controls.Add(Me.txtPOTo_10)
        Me.grpPORanges.Controls.Add(Me.txtPOFrom_10)
        Me.grpPORanges.Controls.Add(Me.TeltanorLabel10)
        Me.grpPORanges.Controls.Add(Me.txtPOTo_9)
        Me.grpPORanges.Controls.Add(Me.txtPOFrom_9)
        Me.grpPORanges.Controls.Add(Me.TeltanorLabel11)
        Me.grpPORanges.Controls.Add(Me.txtPOTo_8)
        Me.grpPORanges.Controls.Add(Me.txtPOFrom_8)
        Me.grpPORanges.Controls.Add(Me.TeltanorLabel12)
        Me.grpPORanges.Controls.Add(Me.txtPOTo_7)
        Me.grpPORanges.Controls.Add(Me.txtPOFrom_7)
        Me.grpPORanges.Controls.Add(Me.TeltanorLabel13)
        Me.grpPORanges.Controls.Add(Me.txtPOTo_6)
        Me.grpPORanges.Controls.Add(Me.txtPOFrom_6)
        Me.grpPORanges.Controls.Add(Me.TeltanorLabel14)
        Me.grpPORanges.Controls.Add(Me.txtPOTo_5)
        Me.grpPORanges.Controls.Add(Me.txtPOFrom_5)
        Me.grpPORanges.Controls.Add(Me.TeltanorLabel9)
        Me.grpPORanges.Controls.Add(Me.txtPOTo_4)
        Me.grpPORanges.Controls.Add(Me.txtPOFrom_4)
        Me.grpPORanges.Controls.Add(Me.TeltanorLabel8)
        Me.grpPORanges.Controls.Add(Me.txtPOTo_3)
        Me.grpPORanges.Controls.Add(Me.txtPOFrom_3)
        Me.grpPORanges.Controls.Add(Me.TeltanorLabel7)
        Me.grpPORanges.Controls.Add(Me.txtPOTo_2)
        Me.grpPORanges.Controls.Add(Me.txtPOFrom_2)
        Me.grpPORanges.Controls.Add(Me.TeltanorLabel6)
        Me.grpPORanges.Controls.Add(Me.txtPOTo_1)
        Me.grpPORanges.Controls.Add(Me.txtPOFrom_1)
        Me.grpPORanges.Controls.Add(Me.TeltanorLabel3)
        Me.grpPORanges.Location = New System.Drawing.Point(12, 209)
        Me.grpPORanges.Name = "grpPORanges"
        Me.grpPORanges.Size = New System.Drawing.Size(997, 105)
        Me.grpPORanges.TabIndex = 4
        Me.grpPORanges.TabStop = False
        Me.grpPORanges.Text = "PO Number Ranges"
        '
        'txtPOTo_10
        '
        Me.txtPOTo_10.AllowNegativeNumbers = False
        Me.txtPOTo_10.AssociateLabel = Nothing
        Me.txtPOTo_10.AssociateLabelAutoSize = False
        Me.txtPOTo_10.AssociateLabelHighlightOnFocus = False
        Me.txtPOTo_10.AssociateLabelPadding = 0
        Me.txtPOTo_10.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtPOTo_10.AssociateLabelText = Nothing
        Me.txtPOTo_10.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtPOTo_10.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtPOTo_10.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtPOTo_10.ChangeBackColorOnFocus = True
        Me.txtPOTo_10.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Custom
        Me.txtPOTo_10.Editable = True
        Me.txtPOTo_10.EnforceLowerCase = False
        Me.txtPOTo_10.EnforceNormalCase = False
        Me.txtPOTo_10.EnforceUpperCase = False
        Me.txtPOTo_10.HasAssociateLabel = False
        Me.txtPOTo_10.Location = New System.Drawing.Point(899, 67)
        Me.txtPOTo_10.MaxLength = 6
        Me.txtPOTo_10.MoneyPrecision = 2
        Me.txtPOTo_10.Name = "txtPOTo_10"
        Me.txtPOTo_10.Size = New System.Drawing.Size(79, 20)
        Me.txtPOTo_10.StripTabsAndNewlinesFromClipboardText = False
        Me.txtPOTo_10.StripTabsFromClipboardText = True
        Me.txtPOTo_10.TabIndex = 19
        Me.txtPOTo_10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPOFrom_10
        '
        Me.txtPOFrom_10.AllowNegativeNumbers = False
        Me.txtPOFrom_10.AssociateLabel = Nothing
        Me.txtPOFrom_10.AssociateLabelAutoSize = False
        Me.txtPOFrom_10.AssociateLabelHighlightOnFocus = False
        Me.txtPOFrom_10.AssociateLabelPadding = 0
        Me.txtPOFrom_10.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtPOFrom_10.AssociateLabelText = Nothing
        Me.txtPOFrom_10.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtPOFrom_10.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtPOFrom_10.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtPOFrom_10.ChangeBackColorOnFocus = True
        Me.txtPOFrom_10.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Custom
        Me.txtPOFrom_10.Editable = True
        Me.txtPOFrom_10.EnforceLowerCase = False
        Me.txtPOFrom_10.EnforceNormalCase = False
        Me.txtPOFrom_10.EnforceUpperCase = False
        Me.txtPOFrom_10.HasAssociateLabel = False
        Me.txtPOFrom_10.Location = New System.Drawing.Point(798, 67)
        Me.txtPOFrom_10.MaxLength = 6
        Me.txtPOFrom_10.MoneyPrecision = 2
        Me.txtPOFrom_10.Name = "txtPOFrom_10"
        Me.txtPOFrom_10.Size = New System.Drawing.Size(79, 20)
        Me.txtPOFrom_10.StripTabsAndNewlinesFromClipboardText = False
        Me.txtPOFrom_10.StripTabsFromClipboardText = True
        Me.txtPOFrom_10.TabIndex = 18
        Me.txtPOFrom_10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TeltanorLabel10
        '
        Me.TeltanorLabel10.AutoSize = True
        Me.TeltanorLabel10.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel10.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel10.BorderWidth = 1.3!
        Me.TeltanorLabel10.Location = New System.Drawing.Point(883, 71)
        Me.TeltanorLabel10.Name = "TeltanorLabel10"
        Me.TeltanorLabel10.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel10.Size = New System.Drawing.Size(10, 13)
        Me.TeltanorLabel10.TabIndex = 37
        Me.TeltanorLabel10.Text = "-"
        Me.TeltanorLabel10.WillDrawBorder = True
        '
        'txtPOTo_9
        '
        Me.txtPOTo_9.AllowNegativeNumbers = False
        Me.txtPOTo_9.AssociateLabel = Nothing
        Me.txtPOTo_9.AssociateLabelAutoSize = False
        Me.txtPOTo_9.AssociateLabelHighlightOnFocus = False
        Me.txtPOTo_9.AssociateLabelPadding = 0
        Me.txtPOTo_9.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtPOTo_9.AssociateLabelText = Nothing
        Me.txtPOTo_9.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtPOTo_9.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtPOTo_9.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtPOTo_9.ChangeBackColorOnFocus = True
        Me.txtPOTo_9.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Custom
        Me.txtPOTo_9.Editable = True
        Me.txtPOTo_9.EnforceLowerCase = False
        Me.txtPOTo_9.EnforceNormalCase = False
        Me.txtPOTo_9.EnforceUpperCase = False
        Me.txtPOTo_9.HasAssociateLabel = False
        Me.txtPOTo_9.Location = New System.Drawing.Point(708, 67)
        Me.txtPOTo_9.MaxLength = 6
        Me.txtPOTo_9.MoneyPrecision = 2
        Me.txtPOTo_9.Name = "txtPOTo_9"
        Me.txtPOTo_9.Size = New System.Drawing.Size(79, 20)
        Me.txtPOTo_9.StripTabsAndNewlinesFromClipboardText = False
        Me.txtPOTo_9.StripTabsFromClipboardText = True
        Me.txtPOTo_9.TabIndex = 17
        Me.txtPOTo_9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPOFrom_9
        '
        Me.txtPOFrom_9.AllowNegativeNumbers = False
        Me.txtPOFrom_9.AssociateLabel = Nothing
        Me.txtPOFrom_9.AssociateLabelAutoSize = False
        Me.txtPOFrom_9.AssociateLabelHighlightOnFocus = False
        Me.txtPOFrom_9.AssociateLabelPadding = 0
        Me.txtPOFrom_9.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtPOFrom_9.AssociateLabelText = Nothing
        Me.txtPOFrom_9.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtPOFrom_9.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtPOFrom_9.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtPOFrom_9.ChangeBackColorOnFocus = True
        Me.txtPOFrom_9.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Custom
        Me.txtPOFrom_9.Editable = True
        Me.txtPOFrom_9.EnforceLowerCase = False
        Me.txtPOFrom_9.EnforceNormalCase = False
        Me.txtPOFrom_9.EnforceUpperCase = False
        Me.txtPOFrom_9.HasAssociateLabel = False
        Me.txtPOFrom_9.Location = New System.Drawing.Point(607, 67)
        Me.txtPOFrom_9.MaxLength = 6
        Me.txtPOFrom_9.MoneyPrecision = 2
        Me.txtPOFrom_9.Name = "txtPOFrom_9"
        Me.txtPOFrom_9.Size = New System.Drawing.Size(79, 20)
        Me.txtPOFrom_9.StripTabsAndNewlinesFromClipboardText = False
        Me.txtPOFrom_9.StripTabsFromClipboardText = True
        Me.txtPOFrom_9.TabIndex = 16
        Me.txtPOFrom_9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TeltanorLabel11
        '
        Me.TeltanorLabel11.AutoSize = True
        Me.TeltanorLabel11.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel11.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel11.BorderWidth = 1.3!
        Me.TeltanorLabel11.Location = New System.Drawing.Point(692, 71)
        Me.TeltanorLabel11.Name = "TeltanorLabel11"
        Me.TeltanorLabel11.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel11.Size = New System.Drawing.Size(10, 13)
        Me.TeltanorLabel11.TabIndex = 34
        Me.TeltanorLabel11.Text = "-"
        Me.TeltanorLabel11.WillDrawBorder = True
        '
        'txtPOTo_8
        '
        Me.txtPOTo_8.AllowNegativeNumbers = False
        Me.txtPOTo_8.AssociateLabel = Nothing
        Me.txtPOTo_8.AssociateLabelAutoSize = False
        Me.txtPOTo_8.AssociateLabelHighlightOnFocus = False
        Me.txtPOTo_8.AssociateLabelPadding = 0
        Me.txtPOTo_8.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtPOTo_8.AssociateLabelText = Nothing
        Me.txtPOTo_8.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtPOTo_8.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtPOTo_8.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtPOTo_8.ChangeBackColorOnFocus = True
        Me.txtPOTo_8.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Custom
        Me.txtPOTo_8.Editable = True
        Me.txtPOTo_8.EnforceLowerCase = False
        Me.txtPOTo_8.EnforceNormalCase = False
        Me.txtPOTo_8.EnforceUpperCase = False
        Me.txtPOTo_8.HasAssociateLabel = False
        Me.txtPOTo_8.Location = New System.Drawing.Point(513, 67)
        Me.txtPOTo_8.MaxLength = 6
        Me.txtPOTo_8.MoneyPrecision = 2
        Me.txtPOTo_8.Name = "txtPOTo_8"
        Me.txtPOTo_8.Size = New System.Drawing.Size(79, 20)
        Me.txtPOTo_8.StripTabsAndNewlinesFromClipboardText = False
        Me.txtPOTo_8.StripTabsFromClipboardText = True
        Me.txtPOTo_8.TabIndex = 15
        Me.txtPOTo_8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPOFrom_8
        '
        Me.txtPOFrom_8.AllowNegativeNumbers = False
        Me.txtPOFrom_8.AssociateLabel = Nothing
        Me.txtPOFrom_8.AssociateLabelAutoSize = False
        Me.txtPOFrom_8.AssociateLabelHighlightOnFocus = False
        Me.txtPOFrom_8.AssociateLabelPadding = 0
        Me.txtPOFrom_8.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtPOFrom_8.AssociateLabelText = Nothing
        Me.txtPOFrom_8.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtPOFrom_8.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtPOFrom_8.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtPOFrom_8.ChangeBackColorOnFocus = True
        Me.txtPOFrom_8.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Custom
        Me.txtPOFrom_8.Editable = True
        Me.txtPOFrom_8.EnforceLowerCase = False
        Me.txtPOFrom_8.EnforceNormalCase = False
        Me.txtPOFrom_8.EnforceUpperCase = False
        Me.txtPOFrom_8.HasAssociateLabel = False
        Me.txtPOFrom_8.Location = New System.Drawing.Point(412, 67)
        Me.txtPOFrom_8.MaxLength = 6
        Me.txtPOFrom_8.MoneyPrecision = 2
        Me.txtPOFrom_8.Name = "txtPOFrom_8"
        Me.txtPOFrom_8.Size = New System.Drawing.Size(79, 20)
        Me.txtPOFrom_8.StripTabsAndNewlinesFromClipboardText = False
        Me.txtPOFrom_8.StripTabsFromClipboardText = True
        Me.txtPOFrom_8.TabIndex = 14
        Me.txtPOFrom_8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TeltanorLabel12
        '
        Me.TeltanorLabel12.AutoSize = True
        Me.TeltanorLabel12.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel12.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel12.BorderWidth = 1.3!
        Me.TeltanorLabel12.Location = New System.Drawing.Point(497, 71)
        Me.TeltanorLabel12.Name = "TeltanorLabel12"
        Me.TeltanorLabel12.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel12.Size = New System.Drawing.Size(10, 13)
        Me.TeltanorLabel12.TabIndex = 31
        Me.TeltanorLabel12.Text = "-"
        Me.TeltanorLabel12.WillDrawBorder = True
        '
        'txtPOTo_7
        '
        Me.txtPOTo_7.AllowNegativeNumbers = False
        Me.txtPOTo_7.AssociateLabel = Nothing
        Me.txtPOTo_7.AssociateLabelAutoSize = False
        Me.txtPOTo_7.AssociateLabelHighlightOnFocus = False
        Me.txtPOTo_7.AssociateLabelPadding = 0
        Me.txtPOTo_7.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtPOTo_7.AssociateLabelText = Nothing
        Me.txtPOTo_7.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtPOTo_7.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtPOTo_7.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtPOTo_7.ChangeBackColorOnFocus = True
        Me.txtPOTo_7.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Custom
        Me.txtPOTo_7.Editable = True
        Me.txtPOTo_7.EnforceLowerCase = False
        Me.txtPOTo_7.EnforceNormalCase = False
        Me.txtPOTo_7.EnforceUpperCase = False
        Me.txtPOTo_7.HasAssociateLabel = False
        Me.txtPOTo_7.Location = New System.Drawing.Point(316, 67)
        Me.txtPOTo_7.MaxLength = 6
        Me.txtPOTo_7.MoneyPrecision = 2
        Me.txtPOTo_7.Name = "txtPOTo_7"
        Me.txtPOTo_7.Size = New System.Drawing.Size(79, 20)
        Me.txtPOTo_7.StripTabsAndNewlinesFromClipboardText = False
        Me.txtPOTo_7.StripTabsFromClipboardText = True
        Me.txtPOTo_7.TabIndex = 13
        Me.txtPOTo_7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPOFrom_7
        '
        Me.txtPOFrom_7.AllowNegativeNumbers = False
        Me.txtPOFrom_7.AssociateLabel = Nothing
        Me.txtPOFrom_7.AssociateLabelAutoSize = False
        Me.txtPOFrom_7.AssociateLabelHighlightOnFocus = False
        Me.txtPOFrom_7.AssociateLabelPadding = 0
        Me.txtPOFrom_7.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtPOFrom_7.AssociateLabelText = Nothing
        Me.txtPOFrom_7.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtPOFrom_7.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtPOFrom_7.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtPOFrom_7.ChangeBackColorOnFocus = True
        Me.txtPOFrom_7.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Custom
        Me.txtPOFrom_7.Editable = True
        Me.txtPOFrom_7.EnforceLowerCase = False
        Me.txtPOFrom_7.EnforceNormalCase = False
        Me.txtPOFrom_7.EnforceUpperCase = False
        Me.txtPOFrom_7.HasAssociateLabel = False
        Me.txtPOFrom_7.Location = New System.Drawing.Point(215, 67)
        Me.txtPOFrom_7.MaxLength = 6
        Me.txtPOFrom_7.MoneyPrecision = 2
        Me.txtPOFrom_7.Name = "txtPOFrom_7"
        Me.txtPOFrom_7.Size = New System.Drawing.Size(79, 20)
        Me.txtPOFrom_7.StripTabsAndNewlinesFromClipboardText = False
        Me.txtPOFrom_7.StripTabsFromClipboardText = True
        Me.txtPOFrom_7.TabIndex = 12
        Me.txtPOFrom_7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TeltanorLabel13
        '
        Me.TeltanorLabel13.AutoSize = True
        Me.TeltanorLabel13.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel13.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel13.BorderWidth = 1.3!
        Me.TeltanorLabel13.Location = New System.Drawing.Point(300, 71)
        Me.TeltanorLabel13.Name = "TeltanorLabel13"
        Me.TeltanorLabel13.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel13.Size = New System.Drawing.Size(10, 13)
        Me.TeltanorLabel13.TabIndex = 28
        Me.TeltanorLabel13.Text = "-"
        Me.TeltanorLabel13.WillDrawBorder = True
        '
        'txtPOTo_6
        '
        Me.txtPOTo_6.AllowNegativeNumbers = False
        Me.txtPOTo_6.AssociateLabel = Nothing
        Me.txtPOTo_6.AssociateLabelAutoSize = False
        Me.txtPOTo_6.AssociateLabelHighlightOnFocus = False
        Me.txtPOTo_6.AssociateLabelPadding = 0
        Me.txtPOTo_6.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtPOTo_6.AssociateLabelText = Nothing
        Me.txtPOTo_6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtPOTo_6.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtPOTo_6.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtPOTo_6.ChangeBackColorOnFocus = True
        Me.txtPOTo_6.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Custom
        Me.txtPOTo_6.Editable = True
        Me.txtPOTo_6.EnforceLowerCase = False
        Me.txtPOTo_6.EnforceNormalCase = False
        Me.txtPOTo_6.EnforceUpperCase = False
        Me.txtPOTo_6.HasAssociateLabel = False
        Me.txtPOTo_6.Location = New System.Drawing.Point(116, 67)
        Me.txtPOTo_6.MaxLength = 6
        Me.txtPOTo_6.MoneyPrecision = 2
        Me.txtPOTo_6.Name = "txtPOTo_6"
        Me.txtPOTo_6.Size = New System.Drawing.Size(79, 20)
        Me.txtPOTo_6.StripTabsAndNewlinesFromClipboardText = False
        Me.txtPOTo_6.StripTabsFromClipboardText = True
        Me.txtPOTo_6.TabIndex = 11
        Me.txtPOTo_6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPOFrom_6
        '
        Me.txtPOFrom_6.AllowNegativeNumbers = False
        Me.txtPOFrom_6.AssociateLabel = Nothing
        Me.txtPOFrom_6.AssociateLabelAutoSize = False
        Me.txtPOFrom_6.AssociateLabelHighlightOnFocus = False
        Me.txtPOFrom_6.AssociateLabelPadding = 0
        Me.txtPOFrom_6.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtPOFrom_6.AssociateLabelText = Nothing
        Me.txtPOFrom_6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtPOFrom_6.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtPOFrom_6.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtPOFrom_6.ChangeBackColorOnFocus = True
        Me.txtPOFrom_6.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Custom
        Me.txtPOFrom_6.Editable = True
        Me.txtPOFrom_6.EnforceLowerCase = False
        Me.txtPOFrom_6.EnforceNormalCase = False
        Me.txtPOFrom_6.EnforceUpperCase = False
        Me.txtPOFrom_6.HasAssociateLabel = False
        Me.txtPOFrom_6.Location = New System.Drawing.Point(17, 67)
        Me.txtPOFrom_6.MaxLength = 6
        Me.txtPOFrom_6.MoneyPrecision = 2
        Me.txtPOFrom_6.Name = "txtPOFrom_6"
        Me.txtPOFrom_6.Size = New System.Drawing.Size(79, 20)
        Me.txtPOFrom_6.StripTabsAndNewlinesFromClipboardText = False
        Me.txtPOFrom_6.StripTabsFromClipboardText = True
        Me.txtPOFrom_6.TabIndex = 10
        Me.txtPOFrom_6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TeltanorLabel14
        '
        Me.TeltanorLabel14.AutoSize = True
        Me.TeltanorLabel14.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel14.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel14.BorderWidth = 1.3!
        Me.TeltanorLabel14.Location = New System.Drawing.Point(100, 71)
        Me.TeltanorLabel14.Name = "TeltanorLabel14"
        Me.TeltanorLabel14.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel14.Size = New System.Drawing.Size(10, 13)
        Me.TeltanorLabel14.TabIndex = 25
        Me.TeltanorLabel14.Text = "-"
        Me.TeltanorLabel14.WillDrawBorder = True
        '
        'txtPOTo_5
        '
        Me.txtPOTo_5.AllowNegativeNumbers = False
        Me.txtPOTo_5.AssociateLabel = Nothing
        Me.txtPOTo_5.AssociateLabelAutoSize = False
        Me.txtPOTo_5.AssociateLabelHighlightOnFocus = False
        Me.txtPOTo_5.AssociateLabelPadding = 0
        Me.txtPOTo_5.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtPOTo_5.AssociateLabelText = Nothing
        Me.txtPOTo_5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtPOTo_5.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtPOTo_5.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtPOTo_5.ChangeBackColorOnFocus = True
        Me.txtPOTo_5.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Custom
        Me.txtPOTo_5.Editable = True
        Me.txtPOTo_5.EnforceLowerCase = False
        Me.txtPOTo_5.EnforceNormalCase = False
        Me.txtPOTo_5.EnforceUpperCase = False
        Me.txtPOTo_5.HasAssociateLabel = False
        Me.txtPOTo_5.Location = New System.Drawing.Point(899, 31)
        Me.txtPOTo_5.MaxLength = 6
        Me.txtPOTo_5.MoneyPrecision = 2
        Me.txtPOTo_5.Name = "txtPOTo_5"
        Me.txtPOTo_5.Size = New System.Drawing.Size(79, 20)
        Me.txtPOTo_5.StripTabsAndNewlinesFromClipboardText = False
        Me.txtPOTo_5.StripTabsFromClipboardText = True
        Me.txtPOTo_5.TabIndex = 9
        Me.txtPOTo_5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPOFrom_5
        '
        Me.txtPOFrom_5.AllowNegativeNumbers = False
        Me.txtPOFrom_5.AssociateLabel = Nothing
        Me.txtPOFrom_5.AssociateLabelAutoSize = False
        Me.txtPOFrom_5.AssociateLabelHighlightOnFocus = False
        Me.txtPOFrom_5.AssociateLabelPadding = 0
        Me.txtPOFrom_5.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtPOFrom_5.AssociateLabelText = Nothing
        Me.txtPOFrom_5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtPOFrom_5.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtPOFrom_5.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtPOFrom_5.ChangeBackColorOnFocus = True
        Me.txtPOFrom_5.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Custom
        Me.txtPOFrom_5.Editable = True
        Me.txtPOFrom_5.EnforceLowerCase = False
        Me.txtPOFrom_5.EnforceNormalCase = False
        Me.txtPOFrom_5.EnforceUpperCase = False
        Me.txtPOFrom_5.HasAssociateLabel = False
        Me.txtPOFrom_5.Location = New System.Drawing.Point(798, 31)
        Me.txtPOFrom_5.MaxLength = 6
        Me.txtPOFrom_5.MoneyPrecision = 2
        Me.txtPOFrom_5.Name = "txtPOFrom_5"
        Me.txtPOFrom_5.Size = New System.Drawing.Size(79, 20)
        Me.txtPOFrom_5.StripTabsAndNewlinesFromClipboardText = False
        Me.txtPOFrom_5.StripTabsFromClipboardText = True
        Me.txtPOFrom_5.TabIndex = 8
        Me.txtPOFrom_5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TeltanorLabel9
        '
        Me.TeltanorLabel9.AutoSize = True
        Me.TeltanorLabel9.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel9.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel9.BorderWidth = 1.3!
        Me.TeltanorLabel9.Location = New System.Drawing.Point(883, 35)
        Me.TeltanorLabel9.Name = "TeltanorLabel9"
        Me.TeltanorLabel9.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel9.Size = New System.Drawing.Size(10, 13)
        Me.TeltanorLabel9.TabIndex = 22
        Me.TeltanorLabel9.Text = "-"
        Me.TeltanorLabel9.WillDrawBorder = True
        '
        'txtPOTo_4
        '
        Me.txtPOTo_4.AllowNegativeNumbers = False
        Me.txtPOTo_4.AssociateLabel = Nothing
        Me.txtPOTo_4.AssociateLabelAutoSize = False
        Me.txtPOTo_4.AssociateLabelHighlightOnFocus = False
        Me.txtPOTo_4.AssociateLabelPadding = 0
        Me.txtPOTo_4.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtPOTo_4.AssociateLabelText = Nothing
        Me.txtPOTo_4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtPOTo_4.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtPOTo_4.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtPOTo_4.ChangeBackColorOnFocus = True
        Me.txtPOTo_4.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Custom
        Me.txtPOTo_4.Editable = True
        Me.txtPOTo_4.EnforceLowerCase = False
        Me.txtPOTo_4.EnforceNormalCase = False
        Me.txtPOTo_4.EnforceUpperCase = False
        Me.txtPOTo_4.HasAssociateLabel = False
        Me.txtPOTo_4.Location = New System.Drawing.Point(708, 31)
        Me.txtPOTo_4.MaxLength = 6
        Me.txtPOTo_4.MoneyPrecision = 2
        Me.txtPOTo_4.Name = "txtPOTo_4"
        Me.txtPOTo_4.Size = New System.Drawing.Size(79, 20)
        Me.txtPOTo_4.StripTabsAndNewlinesFromClipboardText = False
        Me.txtPOTo_4.StripTabsFromClipboardText = True
        Me.txtPOTo_4.TabIndex = 7
        Me.txtPOTo_4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPOFrom_4
        '
        Me.txtPOFrom_4.AllowNegativeNumbers = False
        Me.txtPOFrom_4.AssociateLabel = Nothing
        Me.txtPOFrom_4.AssociateLabelAutoSize = False
        Me.txtPOFrom_4.AssociateLabelHighlightOnFocus = False
        Me.txtPOFrom_4.AssociateLabelPadding = 0
        Me.txtPOFrom_4.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtPOFrom_4.AssociateLabelText = Nothing
        Me.txtPOFrom_4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtPOFrom_4.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtPOFrom_4.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtPOFrom_4.ChangeBackColorOnFocus = True
        Me.txtPOFrom_4.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Custom
        Me.txtPOFrom_4.Editable = True
        Me.txtPOFrom_4.EnforceLowerCase = False
        Me.txtPOFrom_4.EnforceNormalCase = False
        Me.txtPOFrom_4.EnforceUpperCase = False
        Me.txtPOFrom_4.HasAssociateLabel = False
        Me.txtPOFrom_4.Location = New System.Drawing.Point(607, 31)
        Me.txtPOFrom_4.MaxLength = 6
        Me.txtPOFrom_4.MoneyPrecision = 2
        Me.txtPOFrom_4.Name = "txtPOFrom_4"
        Me.txtPOFrom_4.Size = New System.Drawing.Size(79, 20)
        Me.txtPOFrom_4.StripTabsAndNewlinesFromClipboardText = False
        Me.txtPOFrom_4.StripTabsFromClipboardText = True
        Me.txtPOFrom_4.TabIndex = 6
        Me.txtPOFrom_4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TeltanorLabel8
        '
        Me.TeltanorLabel8.AutoSize = True
        Me.TeltanorLabel8.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel8.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel8.BorderWidth = 1.3!
        Me.TeltanorLabel8.Location = New System.Drawing.Point(692, 35)
        Me.TeltanorLabel8.Name = "TeltanorLabel8"
        Me.TeltanorLabel8.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel8.Size = New System.Drawing.Size(10, 13)
        Me.TeltanorLabel8.TabIndex = 19
        Me.TeltanorLabel8.Text = "-"
        Me.TeltanorLabel8.WillDrawBorder = True
        '
        'txtPOTo_3
        '
        Me.txtPOTo_3.AllowNegativeNumbers = False
        Me.txtPOTo_3.AssociateLabel = Nothing
        Me.txtPOTo_3.AssociateLabelAutoSize = False
        Me.txtPOTo_3.AssociateLabelHighlightOnFocus = False
        Me.txtPOTo_3.AssociateLabelPadding = 0
        Me.txtPOTo_3.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtPOTo_3.AssociateLabelText = Nothing
        Me.txtPOTo_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtPOTo_3.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtPOTo_3.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtPOTo_3.ChangeBackColorOnFocus = True
        Me.txtPOTo_3.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Custom
        Me.txtPOTo_3.Editable = True
        Me.txtPOTo_3.EnforceLowerCase = False
        Me.txtPOTo_3.EnforceNormalCase = False
        Me.txtPOTo_3.EnforceUpperCase = False
        Me.txtPOTo_3.HasAssociateLabel = False
        Me.txtPOTo_3.Location = New System.Drawing.Point(513, 31)
        Me.txtPOTo_3.MaxLength = 6
        Me.txtPOTo_3.MoneyPrecision = 2
        Me.txtPOTo_3.Name = "txtPOTo_3"
        Me.txtPOTo_3.Size = New System.Drawing.Size(79, 20)
        Me.txtPOTo_3.StripTabsAndNewlinesFromClipboardText = False
        Me.txtPOTo_3.StripTabsFromClipboardText = True
        Me.txtPOTo_3.TabIndex = 5
        Me.txtPOTo_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPOFrom_3
        '
        Me.txtPOFrom_3.AllowNegativeNumbers = False
        Me.txtPOFrom_3.AssociateLabel = Nothing
        Me.txtPOFrom_3.AssociateLabelAutoSize = False
        Me.txtPOFrom_3.AssociateLabelHighlightOnFocus = False
        Me.txtPOFrom_3.AssociateLabelPadding = 0
        Me.txtPOFrom_3.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtPOFrom_3.AssociateLabelText = Nothing
        Me.txtPOFrom_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtPOFrom_3.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtPOFrom_3.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtPOFrom_3.ChangeBackColorOnFocus = True
        Me.txtPOFrom_3.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Custom
        Me.txtPOFrom_3.Editable = True
        Me.txtPOFrom_3.EnforceLowerCase = False
        Me.txtPOFrom_3.EnforceNormalCase = False
        Me.txtPOFrom_3.EnforceUpperCase = False
        Me.txtPOFrom_3.HasAssociateLabel = False
        Me.txtPOFrom_3.Location = New System.Drawing.Point(412, 31)
        Me.txtPOFrom_3.MaxLength = 6
        Me.txtPOFrom_3.MoneyPrecision = 2
        Me.txtPOFrom_3.Name = "txtPOFrom_3"
        Me.txtPOFrom_3.Size = New System.Drawing.Size(79, 20)
        Me.txtPOFrom_3.StripTabsAndNewlinesFromClipboardText = False
        Me.txtPOFrom_3.StripTabsFromClipboardText = True
        Me.txtPOFrom_3.TabIndex = 4
        Me.txtPOFrom_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TeltanorLabel7
        '
        Me.TeltanorLabel7.AutoSize = True
        Me.TeltanorLabel7.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel7.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel7.BorderWidth = 1.3!
        Me.TeltanorLabel7.Location = New System.Drawing.Point(497, 35)
        Me.TeltanorLabel7.Name = "TeltanorLabel7"
        Me.TeltanorLabel7.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel7.Size = New System.Drawing.Size(10, 13)
        Me.TeltanorLabel7.TabIndex = 16
        Me.TeltanorLabel7.Text = "-"
        Me.TeltanorLabel7.WillDrawBorder = True
        '
        'txtPOTo_2
        '
        Me.txtPOTo_2.AllowNegativeNumbers = False
        Me.txtPOTo_2.AssociateLabel = Nothing
        Me.txtPOTo_2.AssociateLabelAutoSize = False
        Me.txtPOTo_2.AssociateLabelHighlightOnFocus = False
        Me.txtPOTo_2.AssociateLabelPadding = 0
        Me.txtPOTo_2.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtPOTo_2.AssociateLabelText = Nothing
        Me.txtPOTo_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtPOTo_2.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtPOTo_2.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtPOTo_2.ChangeBackColorOnFocus = True
        Me.txtPOTo_2.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Custom
        Me.txtPOTo_2.Editable = True
        Me.txtPOTo_2.EnforceLowerCase = False
        Me.txtPOTo_2.EnforceNormalCase = False
        Me.txtPOTo_2.EnforceUpperCase = False
        Me.txtPOTo_2.HasAssociateLabel = False
        Me.txtPOTo_2.Location = New System.Drawing.Point(316, 31)
        Me.txtPOTo_2.MaxLength = 6
        Me.txtPOTo_2.MoneyPrecision = 2
        Me.txtPOTo_2.Name = "txtPOTo_2"
        Me.txtPOTo_2.Size = New System.Drawing.Size(79, 20)
        Me.txtPOTo_2.StripTabsAndNewlinesFromClipboardText = False
        Me.txtPOTo_2.StripTabsFromClipboardText = True
        Me.txtPOTo_2.TabIndex = 3
        Me.txtPOTo_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPOFrom_2
        '
        Me.txtPOFrom_2.AllowNegativeNumbers = False
        Me.txtPOFrom_2.AssociateLabel = Nothing
        Me.txtPOFrom_2.AssociateLabelAutoSize = False
        Me.txtPOFrom_2.AssociateLabelHighlightOnFocus = False
        Me.txtPOFrom_2.AssociateLabelPadding = 0
        Me.txtPOFrom_2.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtPOFrom_2.AssociateLabelText = Nothing
        Me.txtPOFrom_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtPOFrom_2.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtPOFrom_2.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtPOFrom_2.ChangeBackColorOnFocus = True
        Me.txtPOFrom_2.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Custom
        Me.txtPOFrom_2.Editable = True
        Me.txtPOFrom_2.EnforceLowerCase = False
        Me.txtPOFrom_2.EnforceNormalCase = False
        Me.txtPOFrom_2.EnforceUpperCase = False
        Me.txtPOFrom_2.HasAssociateLabel = False
        Me.txtPOFrom_2.Location = New System.Drawing.Point(215, 31)
        Me.txtPOFrom_2.MaxLength = 6
        Me.txtPOFrom_2.MoneyPrecision = 2
        Me.txtPOFrom_2.Name = "txtPOFrom_2"
        Me.txtPOFrom_2.Size = New System.Drawing.Size(79, 20)
        Me.txtPOFrom_2.StripTabsAndNewlinesFromClipboardText = False
        Me.txtPOFrom_2.StripTabsFromClipboardText = True
        Me.txtPOFrom_2.TabIndex = 2
        Me.txtPOFrom_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TeltanorLabel6
        '
        Me.TeltanorLabel6.AutoSize = True
        Me.TeltanorLabel6.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel6.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel6.BorderWidth = 1.3!
        Me.TeltanorLabel6.Location = New System.Drawing.Point(300, 35)
        Me.TeltanorLabel6.Name = "TeltanorLabel6"
        Me.TeltanorLabel6.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel6.Size = New System.Drawing.Size(10, 13)
        Me.TeltanorLabel6.TabIndex = 13
        Me.TeltanorLabel6.Text = "-"
        Me.TeltanorLabel6.WillDrawBorder = True
        '
        'txtPOTo_1
        '
        Me.txtPOTo_1.AllowNegativeNumbers = False
        Me.txtPOTo_1.AssociateLabel = Nothing
        Me.txtPOTo_1.AssociateLabelAutoSize = False
        Me.txtPOTo_1.AssociateLabelHighlightOnFocus = False
        Me.txtPOTo_1.AssociateLabelPadding = 0
        Me.txtPOTo_1.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtPOTo_1.AssociateLabelText = Nothing
        Me.txtPOTo_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtPOTo_1.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtPOTo_1.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtPOTo_1.ChangeBackColorOnFocus = True
        Me.txtPOTo_1.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Custom
        Me.txtPOTo_1.Editable = True
        Me.txtPOTo_1.EnforceLowerCase = False
        Me.txtPOTo_1.EnforceNormalCase = False
        Me.txtPOTo_1.EnforceUpperCase = False
        Me.txtPOTo_1.HasAssociateLabel = False
        Me.txtPOTo_1.Location = New System.Drawing.Point(116, 31)
        Me.txtPOTo_1.MaxLength = 6
        Me.txtPOTo_1.MoneyPrecision = 2
        Me.txtPOTo_1.Name = "txtPOTo_1"
        Me.txtPOTo_1.Size = New System.Drawing.Size(79, 20)
        Me.txtPOTo_1.StripTabsAndNewlinesFromClipboardText = False
        Me.txtPOTo_1.StripTabsFromClipboardText = True
        Me.txtPOTo_1.TabIndex = 1
        Me.txtPOTo_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPOFrom_1
        '
        Me.txtPOFrom_1.AllowNegativeNumbers = False
        Me.txtPOFrom_1.AssociateLabel = Nothing
        Me.txtPOFrom_1.AssociateLabelAutoSize = False
        Me.txtPOFrom_1.AssociateLabelHighlightOnFocus = False
        Me.txtPOFrom_1.AssociateLabelPadding = 0
        Me.txtPOFrom_1.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtPOFrom_1.AssociateLabelText = Nothing
        Me.txtPOFrom_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtPOFrom_1.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtPOFrom_1.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtPOFrom_1.ChangeBackColorOnFocus = True
        Me.txtPOFrom_1.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Custom
        Me.txtPOFrom_1.Editable = True
        Me.txtPOFrom_1.EnforceLowerCase = False
        Me.txtPOFrom_1.EnforceNormalCase = False
        Me.txtPOFrom_1.EnforceUpperCase = False
        Me.txtPOFrom_1.HasAssociateLabel = False
        Me.txtPOFrom_1.Location = New System.Drawing.Point(17, 31)
        Me.txtPOFrom_1.MaxLength = 6
        Me.txtPOFrom_1.MoneyPrecision = 2
        Me.txtPOFrom_1.Name = "txtPOFrom_1"
        Me.txtPOFrom_1.Size = New System.Drawing.Size(79, 20)
        Me.txtPOFrom_1.StripTabsAndNewlinesFromClipboardText = False
        Me.txtPOFrom_1.StripTabsFromClipboardText = True
        Me.txtPOFrom_1.TabIndex = 0
        Me.txtPOFrom_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TeltanorLabel3
        '
        Me.TeltanorLabel3.AutoSize = True
        Me.TeltanorLabel3.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel3.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel3.BorderWidth = 1.3!
        Me.TeltanorLabel3.Location = New System.Drawing.Point(100, 35)
        Me.TeltanorLabel3.Name = "TeltanorLabel3"
        Me.TeltanorLabel3.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel3.Size = New System.Drawing.Size(10, 13)
        Me.TeltanorLabel3.TabIndex = 10
        Me.TeltanorLabel3.Text = "-"
        Me.TeltanorLabel3.WillDrawBorder = True
        '
        'TeltanorLabel4
        '
        Me.TeltanorLabel4.AutoSize = True
        Me.TeltanorLabel4.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel4.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel4.BorderWidth = 1.3!
        Me.TeltanorLabel4.Location = New System.Drawing.Point(59, 40)
        Me.TeltanorLabel4.Name = "TeltanorLabel4"
        Me.TeltanorLabel4.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel4.Size = New System.Drawing.Size(42, 13)
        Me.TeltanorLabel4.TabIndex = 1
        Me.TeltanorLabel4.Text = "District:"
        Me.TeltanorLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TeltanorLabel4.WillDrawBorder = True
        '
        'cmbDiNo
        '
        Me.cmbDiNo.AssociateLabel = Nothing
        Me.cmbDiNo.AssociateLabelAutoSize = False
        Me.cmbDiNo.AssociateLabelHighlightOnFocus = False
        Me.cmbDiNo.AssociateLabelPadding = 0
        Me.cmbDiNo.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.cmbDiNo.AssociateLabelText = Nothing
        Me.cmbDiNo.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbDiNo.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbDiNo.BackColor = System.Drawing.Color.LemonChiffon
        Me.cmbDiNo.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cmbDiNo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDiNo.Editable = False
        Me.cmbDiNo.FormattingEnabled = True
        Me.cmbDiNo.GrowOnGotFocus = False
        Me.cmbDiNo.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.GrowNone
        Me.cmbDiNo.HasAssociateLabel = False
        Me.cmbDiNo.IsMasterFile = False
        Me.cmbDiNo.Location = New System.Drawing.Point(107, 37)
        Me.cmbDiNo.Name = "cmbDiNo"
        Me.cmbDiNo.Size = New System.Drawing.Size(454, 21)
        Me.cmbDiNo.TabIndex = 0
        '
        'tpAccountMasks
        '
        Me.tpAccountMasks.Controls.Add(Me.cboAccount10)
        Me.tpAccountMasks.Controls.Add(Me.cboAccount9)
        Me.tpAccountMasks.Controls.Add(Me.cboAccount8)
        Me.tpAccountMasks.Controls.Add(Me.cboAccount7)
        Me.tpAccountMasks.Controls.Add(Me.cboAccount6)
        Me.tpAccountMasks.Controls.Add(Me.cboAccount5)
        Me.tpAccountMasks.Controls.Add(Me.cboAccount4)
        Me.tpAccountMasks.Controls.Add(Me.cboAccount3)
        Me.tpAccountMasks.Controls.Add(Me.cboAccount2)
        Me.tpAccountMasks.Controls.Add(Me.cboAccount1)
        Me.tpAccountMasks.Location = New System.Drawing.Point(4, 22)
        Me.tpAccountMasks.Name = "tpAccountMasks"
        Me.tpAccountMasks.Padding = New System.Windows.Forms.Padding(3)
        Me.tpAccountMasks.Size = New System.Drawing.Size(1015, 332)
        Me.tpAccountMasks.TabIndex = 1
        Me.tpAccountMasks.Text = "Accounts"
        Me.tpAccountMasks.UseVisualStyleBackColor = True
        '
        'cboAccount10
        '
        Me.cboAccount10.AcctTitle = "Set Fields"
        Me.cboAccount10.AllowDropList = False
        Me.cboAccount10.AllowLookUp = False
        Me.cboAccount10.AllowPseudo = True
        Me.cboAccount10.AllowQuestionMark = True
        Me.cboAccount10.AllowQuestionMarksHistory = False
        Me.cboAccount10.AssociateLabelAutoSize = False
        Me.cboAccount10.AssociateLabelHighlightOnFocus = True
        Me.cboAccount10.AssociateLabelPadding = 5
        Me.cboAccount10.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Top
        Me.cboAccount10.AssociateLabelText = "Set Fields"
        Me.cboAccount10.BackColor = System.Drawing.Color.White
        Me.cboAccount10.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboAccount10.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboAccount10.ChangeBackColorOnFocus = True
        Me.cboAccount10.ClipText = ""
        Me.cboAccount10.DataName = "Account"
        Me.cboAccount10.Editable = True
        Me.cboAccount10.FldCount = 0
        Me.cboAccount10.FldPresetAllFields = ""
        Me.cboAccount10.Font = New System.Drawing.Font("Courier New", 8.25!)
        Me.cboAccount10.FormattedText = ""
        Me.cboAccount10.FormattingEnabled = True
        Me.cboAccount10.GrowOnGotFocus = False
        Me.cboAccount10.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.GrowNone
        Me.cboAccount10.HasAssociateLabel = True
        Me.cboAccount10.HeaderToolTip = "([Shift]+F1 for Help)"
        Me.cboAccount10.IsMasterFile = False
        Me.cboAccount10.Location = New System.Drawing.Point(29, 284)
        Me.cboAccount10.Name = "cboAccount10"
        Me.cboAccount10.PromptChar = Global.Microsoft.VisualBasic.ChrW(95)
        Me.cboAccount10.PseudoMode = False
        Me.cboAccount10.SelLength = 0
        Me.cboAccount10.SelStart = 0
        Me.cboAccount10.Size = New System.Drawing.Size(354, 22)
        Me.cboAccount10.TabIndex = 80
        '
        'cboAccount9
        '
        Me.cboAccount9.AcctTitle = "Set Fields"
        Me.cboAccount9.AllowDropList = False
        Me.cboAccount9.AllowLookUp = False
        Me.cboAccount9.AllowPseudo = True
        Me.cboAccount9.AllowQuestionMark = True
        Me.cboAccount9.AllowQuestionMarksHistory = False
        Me.cboAccount9.AssociateLabelAutoSize = False
        Me.cboAccount9.AssociateLabelHighlightOnFocus = True
        Me.cboAccount9.AssociateLabelPadding = 5
        Me.cboAccount9.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Top
        Me.cboAccount9.AssociateLabelText = "Set Fields"
        Me.cboAccount9.BackColor = System.Drawing.Color.White
        Me.cboAccount9.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboAccount9.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboAccount9.ChangeBackColorOnFocus = True
        Me.cboAccount9.ClipText = ""
        Me.cboAccount9.DataName = "Account"
        Me.cboAccount9.Editable = True
        Me.cboAccount9.FldCount = 0
        Me.cboAccount9.FldPresetAllFields = ""
        Me.cboAccount9.Font = New System.Drawing.Font("Courier New", 8.25!)
        Me.cboAccount9.FormattedText = ""
        Me.cboAccount9.FormattingEnabled = True
        Me.cboAccount9.GrowOnGotFocus = False
        Me.cboAccount9.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.GrowNone
        Me.cboAccount9.HasAssociateLabel = True
        Me.cboAccount9.HeaderToolTip = "([Shift]+F1 for Help)"
        Me.cboAccount9.IsMasterFile = False
        Me.cboAccount9.Location = New System.Drawing.Point(29, 256)
        Me.cboAccount9.Name = "cboAccount9"
        Me.cboAccount9.PromptChar = Global.Microsoft.VisualBasic.ChrW(95)
        Me.cboAccount9.PseudoMode = False
        Me.cboAccount9.SelLength = 0
        Me.cboAccount9.SelStart = 0
        Me.cboAccount9.Size = New System.Drawing.Size(354, 22)
        Me.cboAccount9.TabIndex = 79
        '
        'cboAccount8
        '
        Me.cboAccount8.AcctTitle = "Set Fields"
        Me.cboAccount8.AllowDropList = False
        Me.cboAccount8.AllowLookUp = False
        Me.cboAccount8.AllowPseudo = True
        Me.cboAccount8.AllowQuestionMark = True
        Me.cboAccount8.AllowQuestionMarksHistory = False
        Me.cboAccount8.AssociateLabelAutoSize = False
        Me.cboAccount8.AssociateLabelHighlightOnFocus = True
        Me.cboAccount8.AssociateLabelPadding = 5
        Me.cboAccount8.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Top
        Me.cboAccount8.AssociateLabelText = "Set Fields"
        Me.cboAccount8.BackColor = System.Drawing.Color.White
        Me.cboAccount8.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboAccount8.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboAccount8.ChangeBackColorOnFocus = True
        Me.cboAccount8.ClipText = ""
        Me.cboAccount8.DataName = "Account"
        Me.cboAccount8.Editable = True
        Me.cboAccount8.FldCount = 0
        Me.cboAccount8.FldPresetAllFields = ""
        Me.cboAccount8.Font = New System.Drawing.Font("Courier New", 8.25!)
        Me.cboAccount8.FormattedText = ""
        Me.cboAccount8.FormattingEnabled = True
        Me.cboAccount8.GrowOnGotFocus = False
        Me.cboAccount8.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.GrowNone
        Me.cboAccount8.HasAssociateLabel = True
        Me.cboAccount8.HeaderToolTip = "([Shift]+F1 for Help)"
        Me.cboAccount8.IsMasterFile = False
        Me.cboAccount8.Location = New System.Drawing.Point(29, 228)
        Me.cboAccount8.Name = "cboAccount8"
        Me.cboAccount8.PromptChar = Global.Microsoft.VisualBasic.ChrW(95)
        Me.cboAccount8.PseudoMode = False
        Me.cboAccount8.SelLength = 0
        Me.cboAccount8.SelStart = 0
        Me.cboAccount8.Size = New System.Drawing.Size(354, 22)
        Me.cboAccount8.TabIndex = 78
        '
        'cboAccount7
        '
        Me.cboAccount7.AcctTitle = "Set Fields"
        Me.cboAccount7.AllowDropList = False
        Me.cboAccount7.AllowLookUp = False
        Me.cboAccount7.AllowPseudo = True
        Me.cboAccount7.AllowQuestionMark = True
        Me.cboAccount7.AllowQuestionMarksHistory = False
        Me.cboAccount7.AssociateLabelAutoSize = False
        Me.cboAccount7.AssociateLabelHighlightOnFocus = True
        Me.cboAccount7.AssociateLabelPadding = 5
        Me.cboAccount7.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Top
        Me.cboAccount7.AssociateLabelText = "Set Fields"
        Me.cboAccount7.BackColor = System.Drawing.Color.White
        Me.cboAccount7.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboAccount7.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboAccount7.ChangeBackColorOnFocus = True
        Me.cboAccount7.ClipText = ""
        Me.cboAccount7.DataName = "Account"
        Me.cboAccount7.Editable = True
        Me.cboAccount7.FldCount = 0
        Me.cboAccount7.FldPresetAllFields = ""
        Me.cboAccount7.Font = New System.Drawing.Font("Courier New", 8.25!)
        Me.cboAccount7.FormattedText = ""
        Me.cboAccount7.FormattingEnabled = True
        Me.cboAccount7.GrowOnGotFocus = False
        Me.cboAccount7.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.GrowNone
        Me.cboAccount7.HasAssociateLabel = True
        Me.cboAccount7.HeaderToolTip = "([Shift]+F1 for Help)"
        Me.cboAccount7.IsMasterFile = False
        Me.cboAccount7.Location = New System.Drawing.Point(29, 200)
        Me.cboAccount7.Name = "cboAccount7"
        Me.cboAccount7.PromptChar = Global.Microsoft.VisualBasic.ChrW(95)
        Me.cboAccount7.PseudoMode = False
        Me.cboAccount7.SelLength = 0
        Me.cboAccount7.SelStart = 0
        Me.cboAccount7.Size = New System.Drawing.Size(354, 22)
        Me.cboAccount7.TabIndex = 77
        '
        'cboAccount6
        '
        Me.cboAccount6.AcctTitle = "Set Fields"
        Me.cboAccount6.AllowDropList = False
        Me.cboAccount6.AllowLookUp = False
        Me.cboAccount6.AllowPseudo = True
        Me.cboAccount6.AllowQuestionMark = True
        Me.cboAccount6.AllowQuestionMarksHistory = False
        Me.cboAccount6.AssociateLabelAutoSize = False
        Me.cboAccount6.AssociateLabelHighlightOnFocus = True
        Me.cboAccount6.AssociateLabelPadding = 5
        Me.cboAccount6.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Top
        Me.cboAccount6.AssociateLabelText = "Set Fields"
        Me.cboAccount6.BackColor = System.Drawing.Color.White
        Me.cboAccount6.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboAccount6.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboAccount6.ChangeBackColorOnFocus = True
        Me.cboAccount6.ClipText = ""
        Me.cboAccount6.DataName = "Account"
        Me.cboAccount6.Editable = True
        Me.cboAccount6.FldCount = 0
        Me.cboAccount6.FldPresetAllFields = ""
        Me.cboAccount6.Font = New System.Drawing.Font("Courier New", 8.25!)
        Me.cboAccount6.FormattedText = ""
        Me.cboAccount6.FormattingEnabled = True
        Me.cboAccount6.GrowOnGotFocus = False
        Me.cboAccount6.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.GrowNone
        Me.cboAccount6.HasAssociateLabel = True
        Me.cboAccount6.HeaderToolTip = "([Shift]+F1 for Help)"
        Me.cboAccount6.IsMasterFile = False
        Me.cboAccount6.Location = New System.Drawing.Point(29, 172)
        Me.cboAccount6.Name = "cboAccount6"
        Me.cboAccount6.PromptChar = Global.Microsoft.VisualBasic.ChrW(95)
        Me.cboAccount6.PseudoMode = False
        Me.cboAccount6.SelLength = 0
        Me.cboAccount6.SelStart = 0
        Me.cboAccount6.Size = New System.Drawing.Size(354, 22)
        Me.cboAccount6.TabIndex = 76
        '
        'cboAccount5
        '
        Me.cboAccount5.AcctTitle = "Set Fields"
        Me.cboAccount5.AllowDropList = False
        Me.cboAccount5.AllowLookUp = False
        Me.cboAccount5.AllowPseudo = True
        Me.cboAccount5.AllowQuestionMark = True
        Me.cboAccount5.AllowQuestionMarksHistory = False
        Me.cboAccount5.AssociateLabelAutoSize = False
        Me.cboAccount5.AssociateLabelHighlightOnFocus = True
        Me.cboAccount5.AssociateLabelPadding = 5
        Me.cboAccount5.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Top
        Me.cboAccount5.AssociateLabelText = "Set Fields"
        Me.cboAccount5.BackColor = System.Drawing.Color.White
        Me.cboAccount5.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboAccount5.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboAccount5.ChangeBackColorOnFocus = True
        Me.cboAccount5.ClipText = ""
        Me.cboAccount5.DataName = "Account"
        Me.cboAccount5.Editable = True
        Me.cboAccount5.FldCount = 0
        Me.cboAccount5.FldPresetAllFields = ""
        Me.cboAccount5.Font = New System.Drawing.Font("Courier New", 8.25!)
        Me.cboAccount5.FormattedText = ""
        Me.cboAccount5.FormattingEnabled = True
        Me.cboAccount5.GrowOnGotFocus = False
        Me.cboAccount5.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.GrowNone
        Me.cboAccount5.HasAssociateLabel = True
        Me.cboAccount5.HeaderToolTip = "([Shift]+F1 for Help)"
        Me.cboAccount5.IsMasterFile = False
        Me.cboAccount5.Location = New System.Drawing.Point(29, 144)
        Me.cboAccount5.Name = "cboAccount5"
        Me.cboAccount5.PromptChar = Global.Microsoft.VisualBasic.ChrW(95)
        Me.cboAccount5.PseudoMode = False
        Me.cboAccount5.SelLength = 0
        Me.cboAccount5.SelStart = 0
        Me.cboAccount5.Size = New System.Drawing.Size(354, 22)
        Me.cboAccount5.TabIndex = 75
        '
        'cboAccount4
        '
        Me.cboAccount4.AcctTitle = "Set Fields"
        Me.cboAccount4.AllowDropList = False
        Me.cboAccount4.AllowLookUp = False
        Me.cboAccount4.AllowPseudo = True
        Me.cboAccount4.AllowQuestionMark = True
        Me.cboAccount4.AllowQuestionMarksHistory = False
        Me.cboAccount4.AssociateLabelAutoSize = False
        Me.cboAccount4.AssociateLabelHighlightOnFocus = True
        Me.cboAccount4.AssociateLabelPadding = 5
        Me.cboAccount4.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Top
        Me.cboAccount4.AssociateLabelText = "Set Fields"
        Me.cboAccount4.BackColor = System.Drawing.Color.White
        Me.cboAccount4.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboAccount4.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboAccount4.ChangeBackColorOnFocus = True
        Me.cboAccount4.ClipText = ""
        Me.cboAccount4.DataName = "Account"
        Me.cboAccount4.Editable = True
        Me.cboAccount4.FldCount = 0
        Me.cboAccount4.FldPresetAllFields = ""
        Me.cboAccount4.Font = New System.Drawing.Font("Courier New", 8.25!)
        Me.cboAccount4.FormattedText = ""
        Me.cboAccount4.FormattingEnabled = True
        Me.cboAccount4.GrowOnGotFocus = False
        Me.cboAccount4.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.GrowNone
        Me.cboAccount4.HasAssociateLabel = True
        Me.cboAccount4.HeaderToolTip = "([Shift]+F1 for Help)"
        Me.cboAccount4.IsMasterFile = False
        Me.cboAccount4.Location = New System.Drawing.Point(29, 116)
        Me.cboAccount4.Name = "cboAccount4"
        Me.cboAccount4.PromptChar = Global.Microsoft.VisualBasic.ChrW(95)
        Me.cboAccount4.PseudoMode = False
        Me.cboAccount4.SelLength = 0
        Me.cboAccount4.SelStart = 0
        Me.cboAccount4.Size = New System.Drawing.Size(354, 22)
        Me.cboAccount4.TabIndex = 74
        '
        'cboAccount3
        '
        Me.cboAccount3.AcctTitle = "Set Fields"
        Me.cboAccount3.AllowDropList = False
        Me.cboAccount3.AllowLookUp = False
        Me.cboAccount3.AllowPseudo = True
        Me.cboAccount3.AllowQuestionMark = True
        Me.cboAccount3.AllowQuestionMarksHistory = False
        Me.cboAccount3.AssociateLabelAutoSize = False
        Me.cboAccount3.AssociateLabelHighlightOnFocus = True
        Me.cboAccount3.AssociateLabelPadding = 5
        Me.cboAccount3.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Top
        Me.cboAccount3.AssociateLabelText = "Set Fields"
        Me.cboAccount3.BackColor = System.Drawing.Color.White
        Me.cboAccount3.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboAccount3.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboAccount3.ChangeBackColorOnFocus = True
        Me.cboAccount3.ClipText = ""
        Me.cboAccount3.DataName = "Account"
        Me.cboAccount3.Editable = True
        Me.cboAccount3.FldCount = 0
        Me.cboAccount3.FldPresetAllFields = ""
        Me.cboAccount3.Font = New System.Drawing.Font("Courier New", 8.25!)
        Me.cboAccount3.FormattedText = ""
        Me.cboAccount3.FormattingEnabled = True
        Me.cboAccount3.GrowOnGotFocus = False
        Me.cboAccount3.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.GrowNone
        Me.cboAccount3.HasAssociateLabel = True
        Me.cboAccount3.HeaderToolTip = "([Shift]+F1 for Help)"
        Me.cboAccount3.IsMasterFile = False
        Me.cboAccount3.Location = New System.Drawing.Point(29, 88)
        Me.cboAccount3.Name = "cboAccount3"
        Me.cboAccount3.PromptChar = Global.Microsoft.VisualBasic.ChrW(95)
        Me.cboAccount3.PseudoMode = False
        Me.cboAccount3.SelLength = 0
        Me.cboAccount3.SelStart = 0
        Me.cboAccount3.Size = New System.Drawing.Size(354, 22)
        Me.cboAccount3.TabIndex = 73
        '
        'cboAccount2
        '
        Me.cboAccount2.AcctTitle = "Set Fields"
        Me.cboAccount2.AllowDropList = False
        Me.cboAccount2.AllowLookUp = False
        Me.cboAccount2.AllowPseudo = True
        Me.cboAccount2.AllowQuestionMark = True
        Me.cboAccount2.AllowQuestionMarksHistory = False
        Me.cboAccount2.AssociateLabelAutoSize = False
        Me.cboAccount2.AssociateLabelHighlightOnFocus = True
        Me.cboAccount2.AssociateLabelPadding = 5
        Me.cboAccount2.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Top
        Me.cboAccount2.AssociateLabelText = "Set Fields"
        Me.cboAccount2.BackColor = System.Drawing.Color.White
        Me.cboAccount2.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboAccount2.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboAccount2.ChangeBackColorOnFocus = True
        Me.cboAccount2.ClipText = ""
        Me.cboAccount2.DataName = "Account"
        Me.cboAccount2.Editable = True
        Me.cboAccount2.FldCount = 0
        Me.cboAccount2.FldPresetAllFields = ""
        Me.cboAccount2.Font = New System.Drawing.Font("Courier New", 8.25!)
        Me.cboAccount2.FormattedText = ""
        Me.cboAccount2.FormattingEnabled = True
        Me.cboAccount2.GrowOnGotFocus = False
        Me.cboAccount2.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.GrowNone
        Me.cboAccount2.HasAssociateLabel = True
        Me.cboAccount2.HeaderToolTip = "([Shift]+F1 for Help)"
        Me.cboAccount2.IsMasterFile = False
        Me.cboAccount2.Location = New System.Drawing.Point(29, 60)
        Me.cboAccount2.Name = "cboAccount2"
        Me.cboAccount2.PromptChar = Global.Microsoft.VisualBasic.ChrW(95)
        Me.cboAccount2.PseudoMode = False
        Me.cboAccount2.SelLength = 0
        Me.cboAccount2.SelStart = 0
        Me.cboAccount2.Size = New System.Drawing.Size(354, 22)
        Me.cboAccount2.TabIndex = 72
        '
        'cboAccount1
        '
        Me.cboAccount1.AcctTitle = "Set Fields"
        Me.cboAccount1.AllowDropList = False
        Me.cboAccount1.AllowLookUp = False
        Me.cboAccount1.AllowPseudo = True
        Me.cboAccount1.AllowQuestionMark = True
        Me.cboAccount1.AllowQuestionMarksHistory = False
        Me.cboAccount1.AssociateLabelAutoSize = False
        Me.cboAccount1.AssociateLabelHighlightOnFocus = True
        Me.cboAccount1.AssociateLabelPadding = 5
        Me.cboAccount1.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Top
        Me.cboAccount1.AssociateLabelText = "Set Fields"
        Me.cboAccount1.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboAccount1.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboAccount1.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboAccount1.ChangeBackColorOnFocus = True
        Me.cboAccount1.ClipText = ""
        Me.cboAccount1.DataName = "Account"
        Me.cboAccount1.Editable = True
        Me.cboAccount1.FldCount = 0
        Me.cboAccount1.FldPresetAllFields = ""
        Me.cboAccount1.Font = New System.Drawing.Font("Courier New", 8.25!)
        Me.cboAccount1.FormattedText = ""
        Me.cboAccount1.FormattingEnabled = True
        Me.cboAccount1.GrowOnGotFocus = False
        Me.cboAccount1.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.GrowNone
        Me.cboAccount1.HasAssociateLabel = True
        Me.cboAccount1.HeaderToolTip = "([Shift]+F1 for Help)"
        Me.cboAccount1.IsMasterFile = False
        Me.cboAccount1.Location = New System.Drawing.Point(29, 32)
        Me.cboAccount1.Name = "cboAccount1"
        Me.cboAccount1.PromptChar = Global.Microsoft.VisualBasic.ChrW(95)
        Me.cboAccount1.PseudoMode = False
        Me.cboAccount1.SelLength = 0
        Me.cboAccount1.SelStart = 0
        Me.cboAccount1.Size = New System.Drawing.Size(354, 22)
        Me.cboAccount1.TabIndex = 71
        '
        'ucEndOfYearTransactions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.tabMain)
        Me.MinimumSize = New System.Drawing.Size(1023, 358)
        Me.Name = "ucEndOfYearTransactions"
        Me.Size = New System.Drawing.Size(1023, 358)
        Me.tabMain.ResumeLayout(False)
        Me.tpSearchParms.ResumeLayout(False)
        Me.tpSearchParms.PerformLayout()
        Me.grpVendorNumbers.ResumeLayout(False)
        Me.grpVendorNumbers.PerformLayout()
        Me.grpPORanges.ResumeLayout(False)
        Me.grpPORanges.PerformLayout()
        Me.tpAccountMasks.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tabMain As System.Windows.Forms.TabControl
    Friend WithEvents tpSearchParms As System.Windows.Forms.TabPage
    Friend WithEvents txtBalanceTo As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel2 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel1 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents txtBalanceFrom As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents grpVendorNumbers As System.Windows.Forms.GroupBox
    Friend WithEvents txtVendorNo_10 As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents txtVendorNo_9 As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents txtVendorNo_8 As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents txtVendorNo_7 As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents txtVendorNo_6 As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents txtVendorNo_5 As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents txtVendorNo_4 As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents txtVendorNo_3 As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents txtVendorNo_2 As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents txtVendorNo_1 As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents grpPORanges As System.Windows.Forms.GroupBox
    Friend WithEvents txtPOTo_10 As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents txtPOFrom_10 As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel10 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents txtPOTo_9 As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents txtPOFrom_9 As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel11 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents txtPOTo_8 As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents txtPOFrom_8 As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel12 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents txtPOTo_7 As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents txtPOFrom_7 As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel13 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents txtPOTo_6 As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents txtPOFrom_6 As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel14 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents txtPOTo_5 As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents txtPOFrom_5 As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel9 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents txtPOTo_4 As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents txtPOFrom_4 As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel8 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents txtPOTo_3 As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents txtPOFrom_3 As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel7 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents txtPOTo_2 As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents txtPOFrom_2 As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel6 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents txtPOTo_1 As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents txtPOFrom_1 As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel3 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel4 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents cmbDiNo As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents tpAccountMasks As System.Windows.Forms.TabPage
    Friend WithEvents cboAccount10 As TELTANORSystem.GUI.Controls.TELTANORAccountClass
    Friend WithEvents cboAccount9 As TELTANORSystem.GUI.Controls.TELTANORAccountClass
    Friend WithEvents cboAccount8 As TELTANORSystem.GUI.Controls.TELTANORAccountClass
    Friend WithEvents cboAccount7 As TELTANORSystem.GUI.Controls.TELTANORAccountClass
    Friend WithEvents cboAccount6 As TELTANORSystem.GUI.Controls.TELTANORAccountClass
    Friend WithEvents cboAccount5 As TELTANORSystem.GUI.Controls.TELTANORAccountClass
    Friend WithEvents cboAccount4 As TELTANORSystem.GUI.Controls.TELTANORAccountClass
    Friend WithEvents cboAccount3 As TELTANORSystem.GUI.Controls.TELTANORAccountClass
    Friend WithEvents cboAccount2 As TELTANORSystem.GUI.Controls.TELTANORAccountClass
    Friend WithEvents cboAccount1 As TELTANORSystem.GUI.Controls.TELTANORAccountClass
End Class
