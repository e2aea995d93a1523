Imports Microsoft.VisualBasic
Imports System


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPOInfo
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
        Dim DataGridViewCellStyle36 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle37 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle38 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle39 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle40 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle41 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle42 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle43 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPOInfo))
        Me.POInfo = New System.Windows.Forms.SplitContainer()
        Me.qtbDateEntered = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel11 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qtbDescription = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel8 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qtbFY = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel2 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qtbDate = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel5 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qtbDatePaid = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel4 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qtbReqNumber = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel3 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel1 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qtbPONumber = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.UcVendorDisplay1 = New CybeLia.ucVendorDisplay()
        Me.qgPOPayments = New TELTANORSystem.GUI.Controls.TELTANORGridNET()
        Me.colAcctNumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOrigAmount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCurrent = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colStatus = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colLineNo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuDefaultColumnOrder = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDefaultColumnWidths = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuAutoSizeColumns = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAutoSizeRows = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAutoSizeColumn = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAutoSizeSelectedRow = New System.Windows.Forms.ToolStripMenuItem()
        Me.pTotals = New System.Windows.Forms.Panel()
        Me.qtbTotalPOAmount = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel12 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me._POPaymentsBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.tsPOPayments = New System.Windows.Forms.ToolStrip()
        Me.tsbCancel = New System.Windows.Forms.ToolStripButton()
        Me.tsSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbPrintScreen = New System.Windows.Forms.ToolStripButton()
        Me.tsbGridOutput = New System.Windows.Forms.ToolStripButton()
        Me.tsbInstaprint = New System.Windows.Forms.ToolStripButton()
        Me.tsSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbFirstRecord = New System.Windows.Forms.ToolStripButton()
        Me.tsbPreviousRecord = New System.Windows.Forms.ToolStripButton()
        Me.tsbNextRecord = New System.Windows.Forms.ToolStripButton()
        Me.tsbLastRecord = New System.Windows.Forms.ToolStripButton()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmCancel = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOptions = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmPrintScreen = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmGridOutput = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmInstaprint = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmFirstRecord = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmPreviousRecord = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmNextRecord = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmLastRecord = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip_MessagePanel = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmsMessagePanel_Copy = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsMessagePanel_Clear = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.POInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.POInfo.Panel1.SuspendLayout()
        Me.POInfo.Panel2.SuspendLayout()
        Me.POInfo.SuspendLayout()
        CType(Me.qgPOPayments, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.pTotals.SuspendLayout()
        CType(Me._POPaymentsBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tsPOPayments.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.ContextMenuStrip_MessagePanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'POInfo
        '
        Me.POInfo.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.POInfo.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.POInfo.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.POInfo.Location = New System.Drawing.Point(0, 28)
        Me.POInfo.Name = "POInfo"
        Me.POInfo.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'POInfo.Panel1
        '
        Me.POInfo.Panel1.Controls.Add(Me.qtbDateEntered)
        Me.POInfo.Panel1.Controls.Add(Me.TeltanorLabel11)
        Me.POInfo.Panel1.Controls.Add(Me.qtbDescription)
        Me.POInfo.Panel1.Controls.Add(Me.TeltanorLabel8)
        Me.POInfo.Panel1.Controls.Add(Me.qtbFY)
        Me.POInfo.Panel1.Controls.Add(Me.TeltanorLabel2)
        Me.POInfo.Panel1.Controls.Add(Me.qtbDate)
        Me.POInfo.Panel1.Controls.Add(Me.TeltanorLabel5)
        Me.POInfo.Panel1.Controls.Add(Me.qtbDatePaid)
        Me.POInfo.Panel1.Controls.Add(Me.TeltanorLabel4)
        Me.POInfo.Panel1.Controls.Add(Me.qtbReqNumber)
        Me.POInfo.Panel1.Controls.Add(Me.TeltanorLabel3)
        Me.POInfo.Panel1.Controls.Add(Me.TeltanorLabel1)
        Me.POInfo.Panel1.Controls.Add(Me.qtbPONumber)
        Me.POInfo.Panel1.Controls.Add(Me.UcVendorDisplay1)
        '
        'POInfo.Panel2
        '
        Me.POInfo.Panel2.Controls.Add(Me.qgPOPayments)
        Me.POInfo.Panel2.Controls.Add(Me.pTotals)
        Me.POInfo.Size = New System.Drawing.Size(722, 460)
        Me.POInfo.SplitterDistance = 250
        Me.POInfo.TabIndex = 0
        '
        'qtbDateEntered
        '
        Me.qtbDateEntered.AllowNegativeNumbers = False
        Me.qtbDateEntered.AssociateLabel = Nothing
        Me.qtbDateEntered.AssociateLabelAutoSize = False
        Me.qtbDateEntered.AssociateLabelHighlightOnFocus = False
        Me.qtbDateEntered.AssociateLabelPadding = 0
        Me.qtbDateEntered.AssociateLabelPosition = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition)
        Me.qtbDateEntered.AssociateLabelText = Nothing
        Me.qtbDateEntered.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbDateEntered.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbDateEntered.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbDateEntered.ChangeBackColorOnFocus = True
        Me.qtbDateEntered.ContentSpec = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec)
        Me.qtbDateEntered.Editable = False
        Me.qtbDateEntered.EnforceLowerCase = False
        Me.qtbDateEntered.EnforceNormalCase = False
        Me.qtbDateEntered.EnforceUpperCase = False
        Me.qtbDateEntered.HasAssociateLabel = False
        Me.qtbDateEntered.Location = New System.Drawing.Point(597, 105)
        Me.qtbDateEntered.MoneyPrecision = 2
        Me.qtbDateEntered.Name = "qtbDateEntered"
        Me.qtbDateEntered.ReadOnly = True
        Me.qtbDateEntered.Size = New System.Drawing.Size(84, 20)
        Me.qtbDateEntered.TabIndex = 62
        '
        'TeltanorLabel11
        '
        Me.TeltanorLabel11.AutoSize = True
        Me.TeltanorLabel11.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel11.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel11.BorderWidth = 1.3!
        Me.TeltanorLabel11.Location = New System.Drawing.Point(594, 88)
        Me.TeltanorLabel11.Name = "TeltanorLabel11"
        Me.TeltanorLabel11.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel11.Size = New System.Drawing.Size(73, 13)
        Me.TeltanorLabel11.TabIndex = 61
        Me.TeltanorLabel11.Text = "Date Entered:"
        Me.TeltanorLabel11.WillDrawBorder = True
        '
        'qtbDescription
        '
        Me.qtbDescription.AllowNegativeNumbers = False
        Me.qtbDescription.AssociateLabel = Nothing
        Me.qtbDescription.AssociateLabelAutoSize = False
        Me.qtbDescription.AssociateLabelHighlightOnFocus = False
        Me.qtbDescription.AssociateLabelPadding = 0
        Me.qtbDescription.AssociateLabelPosition = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition)
        Me.qtbDescription.AssociateLabelText = Nothing
        Me.qtbDescription.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbDescription.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbDescription.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbDescription.ChangeBackColorOnFocus = True
        Me.qtbDescription.ContentSpec = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec)
        Me.qtbDescription.Editable = False
        Me.qtbDescription.EnforceLowerCase = False
        Me.qtbDescription.EnforceNormalCase = False
        Me.qtbDescription.EnforceUpperCase = False
        Me.qtbDescription.HasAssociateLabel = False
        Me.qtbDescription.Location = New System.Drawing.Point(495, 53)
        Me.qtbDescription.MoneyPrecision = 2
        Me.qtbDescription.Name = "qtbDescription"
        Me.qtbDescription.ReadOnly = True
        Me.qtbDescription.Size = New System.Drawing.Size(202, 20)
        Me.qtbDescription.TabIndex = 60
        '
        'TeltanorLabel8
        '
        Me.TeltanorLabel8.AutoSize = True
        Me.TeltanorLabel8.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel8.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel8.BorderWidth = 1.3!
        Me.TeltanorLabel8.Location = New System.Drawing.Point(423, 56)
        Me.TeltanorLabel8.Name = "TeltanorLabel8"
        Me.TeltanorLabel8.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel8.Size = New System.Drawing.Size(63, 13)
        Me.TeltanorLabel8.TabIndex = 59
        Me.TeltanorLabel8.Text = "Description:"
        Me.TeltanorLabel8.WillDrawBorder = True
        '
        'qtbFY
        '
        Me.qtbFY.AllowNegativeNumbers = False
        Me.qtbFY.AssociateLabel = Nothing
        Me.qtbFY.AssociateLabelAutoSize = False
        Me.qtbFY.AssociateLabelHighlightOnFocus = False
        Me.qtbFY.AssociateLabelPadding = 0
        Me.qtbFY.AssociateLabelPosition = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition)
        Me.qtbFY.AssociateLabelText = Nothing
        Me.qtbFY.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbFY.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbFY.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbFY.ChangeBackColorOnFocus = True
        Me.qtbFY.ContentSpec = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec)
        Me.qtbFY.Editable = False
        Me.qtbFY.EnforceLowerCase = False
        Me.qtbFY.EnforceNormalCase = False
        Me.qtbFY.EnforceUpperCase = False
        Me.qtbFY.HasAssociateLabel = False
        Me.qtbFY.Location = New System.Drawing.Point(356, 53)
        Me.qtbFY.MoneyPrecision = 2
        Me.qtbFY.Name = "qtbFY"
        Me.qtbFY.ReadOnly = True
        Me.qtbFY.Size = New System.Drawing.Size(48, 20)
        Me.qtbFY.TabIndex = 58
        '
        'TeltanorLabel2
        '
        Me.TeltanorLabel2.AutoSize = True
        Me.TeltanorLabel2.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel2.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel2.BorderWidth = 1.3!
        Me.TeltanorLabel2.Location = New System.Drawing.Point(288, 56)
        Me.TeltanorLabel2.Name = "TeltanorLabel2"
        Me.TeltanorLabel2.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel2.Size = New System.Drawing.Size(62, 13)
        Me.TeltanorLabel2.TabIndex = 57
        Me.TeltanorLabel2.Text = "Fiscal Year:"
        Me.TeltanorLabel2.WillDrawBorder = True
        '
        'qtbDate
        '
        Me.qtbDate.AllowNegativeNumbers = False
        Me.qtbDate.AssociateLabel = Nothing
        Me.qtbDate.AssociateLabelAutoSize = False
        Me.qtbDate.AssociateLabelHighlightOnFocus = False
        Me.qtbDate.AssociateLabelPadding = 0
        Me.qtbDate.AssociateLabelPosition = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition)
        Me.qtbDate.AssociateLabelText = Nothing
        Me.qtbDate.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbDate.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbDate.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbDate.ChangeBackColorOnFocus = True
        Me.qtbDate.ContentSpec = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec)
        Me.qtbDate.Editable = False
        Me.qtbDate.EnforceLowerCase = False
        Me.qtbDate.EnforceNormalCase = False
        Me.qtbDate.EnforceUpperCase = False
        Me.qtbDate.HasAssociateLabel = False
        Me.qtbDate.Location = New System.Drawing.Point(495, 105)
        Me.qtbDate.MoneyPrecision = 2
        Me.qtbDate.Name = "qtbDate"
        Me.qtbDate.ReadOnly = True
        Me.qtbDate.Size = New System.Drawing.Size(84, 20)
        Me.qtbDate.TabIndex = 56
        '
        'TeltanorLabel5
        '
        Me.TeltanorLabel5.AutoSize = True
        Me.TeltanorLabel5.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel5.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel5.BorderWidth = 1.3!
        Me.TeltanorLabel5.Location = New System.Drawing.Point(449, 108)
        Me.TeltanorLabel5.Name = "TeltanorLabel5"
        Me.TeltanorLabel5.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel5.Size = New System.Drawing.Size(36, 13)
        Me.TeltanorLabel5.TabIndex = 55
        Me.TeltanorLabel5.Text = "Date :"
        Me.TeltanorLabel5.WillDrawBorder = True
        '
        'qtbDatePaid
        '
        Me.qtbDatePaid.AllowNegativeNumbers = False
        Me.qtbDatePaid.AssociateLabel = Nothing
        Me.qtbDatePaid.AssociateLabelAutoSize = False
        Me.qtbDatePaid.AssociateLabelHighlightOnFocus = False
        Me.qtbDatePaid.AssociateLabelPadding = 0
        Me.qtbDatePaid.AssociateLabelPosition = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition)
        Me.qtbDatePaid.AssociateLabelText = Nothing
        Me.qtbDatePaid.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbDatePaid.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbDatePaid.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbDatePaid.ChangeBackColorOnFocus = True
        Me.qtbDatePaid.ContentSpec = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec)
        Me.qtbDatePaid.Editable = False
        Me.qtbDatePaid.EnforceLowerCase = False
        Me.qtbDatePaid.EnforceNormalCase = False
        Me.qtbDatePaid.EnforceUpperCase = False
        Me.qtbDatePaid.HasAssociateLabel = False
        Me.qtbDatePaid.Location = New System.Drawing.Point(495, 79)
        Me.qtbDatePaid.MoneyPrecision = 2
        Me.qtbDatePaid.Name = "qtbDatePaid"
        Me.qtbDatePaid.ReadOnly = True
        Me.qtbDatePaid.Size = New System.Drawing.Size(84, 20)
        Me.qtbDatePaid.TabIndex = 54
        '
        'TeltanorLabel4
        '
        Me.TeltanorLabel4.AutoSize = True
        Me.TeltanorLabel4.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel4.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel4.BorderWidth = 1.3!
        Me.TeltanorLabel4.Location = New System.Drawing.Point(428, 82)
        Me.TeltanorLabel4.Name = "TeltanorLabel4"
        Me.TeltanorLabel4.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel4.Size = New System.Drawing.Size(57, 13)
        Me.TeltanorLabel4.TabIndex = 53
        Me.TeltanorLabel4.Text = "Date Paid:"
        Me.TeltanorLabel4.WillDrawBorder = True
        '
        'qtbReqNumber
        '
        Me.qtbReqNumber.AllowNegativeNumbers = False
        Me.qtbReqNumber.AssociateLabel = Nothing
        Me.qtbReqNumber.AssociateLabelAutoSize = False
        Me.qtbReqNumber.AssociateLabelHighlightOnFocus = False
        Me.qtbReqNumber.AssociateLabelPadding = 0
        Me.qtbReqNumber.AssociateLabelPosition = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition)
        Me.qtbReqNumber.AssociateLabelText = Nothing
        Me.qtbReqNumber.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbReqNumber.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbReqNumber.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbReqNumber.ChangeBackColorOnFocus = True
        Me.qtbReqNumber.ContentSpec = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec)
        Me.qtbReqNumber.Editable = False
        Me.qtbReqNumber.EnforceLowerCase = False
        Me.qtbReqNumber.EnforceNormalCase = False
        Me.qtbReqNumber.EnforceUpperCase = False
        Me.qtbReqNumber.HasAssociateLabel = False
        Me.qtbReqNumber.Location = New System.Drawing.Point(163, 79)
        Me.qtbReqNumber.MoneyPrecision = 2
        Me.qtbReqNumber.Name = "qtbReqNumber"
        Me.qtbReqNumber.ReadOnly = True
        Me.qtbReqNumber.Size = New System.Drawing.Size(102, 20)
        Me.qtbReqNumber.TabIndex = 5
        '
        'TeltanorLabel3
        '
        Me.TeltanorLabel3.AutoSize = True
        Me.TeltanorLabel3.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel3.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel3.BorderWidth = 1.3!
        Me.TeltanorLabel3.Location = New System.Drawing.Point(44, 82)
        Me.TeltanorLabel3.Name = "TeltanorLabel3"
        Me.TeltanorLabel3.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel3.Size = New System.Drawing.Size(102, 13)
        Me.TeltanorLabel3.TabIndex = 4
        Me.TeltanorLabel3.Text = "Requisition Number:"
        Me.TeltanorLabel3.WillDrawBorder = True
        '
        'TeltanorLabel1
        '
        Me.TeltanorLabel1.AutoSize = True
        Me.TeltanorLabel1.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel1.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel1.BorderWidth = 1.3!
        Me.TeltanorLabel1.Location = New System.Drawing.Point(81, 56)
        Me.TeltanorLabel1.Name = "TeltanorLabel1"
        Me.TeltanorLabel1.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel1.Size = New System.Drawing.Size(65, 13)
        Me.TeltanorLabel1.TabIndex = 1
        Me.TeltanorLabel1.Text = "PO Number:"
        Me.TeltanorLabel1.WillDrawBorder = True
        '
        'qtbPONumber
        '
        Me.qtbPONumber.AllowNegativeNumbers = False
        Me.qtbPONumber.AssociateLabel = Nothing
        Me.qtbPONumber.AssociateLabelAutoSize = False
        Me.qtbPONumber.AssociateLabelHighlightOnFocus = False
        Me.qtbPONumber.AssociateLabelPadding = 0
        Me.qtbPONumber.AssociateLabelPosition = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition)
        Me.qtbPONumber.AssociateLabelText = Nothing
        Me.qtbPONumber.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbPONumber.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbPONumber.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbPONumber.ChangeBackColorOnFocus = True
        Me.qtbPONumber.ContentSpec = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec)
        Me.qtbPONumber.Editable = False
        Me.qtbPONumber.EnforceLowerCase = False
        Me.qtbPONumber.EnforceNormalCase = False
        Me.qtbPONumber.EnforceUpperCase = False
        Me.qtbPONumber.HasAssociateLabel = False
        Me.qtbPONumber.Location = New System.Drawing.Point(163, 53)
        Me.qtbPONumber.MoneyPrecision = 2
        Me.qtbPONumber.Name = "qtbPONumber"
        Me.qtbPONumber.ReadOnly = True
        Me.qtbPONumber.Size = New System.Drawing.Size(102, 20)
        Me.qtbPONumber.TabIndex = 0
        '
        'UcVendorDisplay1
        '
        Me.UcVendorDisplay1.BackColor = System.Drawing.SystemColors.Control
        Me.UcVendorDisplay1.Editable = False
        Me.UcVendorDisplay1.Location = New System.Drawing.Point(1, 108)
        Me.UcVendorDisplay1.Name = "UcVendorDisplay1"
        Me.UcVendorDisplay1.Size = New System.Drawing.Size(680, 133)
        Me.UcVendorDisplay1.TabIndex = 63
        '
        'qgPOPayments
        '
        Me.qgPOPayments.AllowAddNew = False
        Me.qgPOPayments.AllowUserToAddRows = False
        Me.qgPOPayments.AllowUserToDeleteRows = False
        DataGridViewCellStyle36.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qgPOPayments.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle36
        Me.qgPOPayments.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.qgPOPayments.AutoTabInReadOnlyCell = False
        Me.qgPOPayments.BackgroundColor = System.Drawing.SystemColors.Control
        Me.qgPOPayments.ChangeCellOnRightClick = False
        DataGridViewCellStyle37.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle37.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle37.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle37.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle37.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle37.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle37.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.qgPOPayments.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle37
        Me.qgPOPayments.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.qgPOPayments.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colAcctNumber, Me.colOrigAmount, Me.colCurrent, Me.colStatus, Me.colLineNo})
        Me.qgPOPayments.ColumnType = TELTANORSystem.GUI.Controls.TELTANORGridNET.GridColumnType.GridDefaultColumnTypes
        Me.qgPOPayments.ContextMenuStrip = Me.ContextMenuStrip1
        DataGridViewCellStyle38.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle38.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle38.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle38.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle38.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle38.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle38.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.qgPOPayments.DefaultCellStyle = DataGridViewCellStyle38
        Me.qgPOPayments.Editable = False
        Me.qgPOPayments.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.qgPOPayments.FileSaveLocation = ""
        Me.qgPOPayments.GlobalGLDSYSDistrict = Nothing
        Me.qgPOPayments.GridBold = False
        Me.qgPOPayments.GridFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.qgPOPayments.GrowingCombo = False
        Me.qgPOPayments.HeaderBold = False
        Me.qgPOPayments.HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.qgPOPayments.ImportAppendData = True
        Me.qgPOPayments.ImportBypassRowsWithDuplicateData = False
        Me.qgPOPayments.ImportColumns = 0
        Me.qgPOPayments.ImportFileLocation = Nothing
        Me.qgPOPayments.ImportMaximumRows = 10000
        Me.qgPOPayments.ImportProcessEveryAcctLine = False
        Me.qgPOPayments.ImportRemoveHeader = True
        Me.qgPOPayments.InterceptTabs = True
        Me.qgPOPayments.JustCalculateNoOfPages = False
        Me.qgPOPayments.Location = New System.Drawing.Point(0, 0)
        Me.qgPOPayments.MultiSelect = False
        Me.qgPOPayments.Name = "qgPOPayments"
        Me.qgPOPayments.Persistence = False
        Me.qgPOPayments.PresetNewAccountClassColumnWithWildCards = False
        Me.qgPOPayments.ProcessBackTabKeyPressed = False
        DataGridViewCellStyle39.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle39.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle39.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle39.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle39.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle39.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle39.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.qgPOPayments.RowHeadersDefaultCellStyle = DataGridViewCellStyle39
        Me.qgPOPayments.RowHeadersWidth = 55
        Me.qgPOPayments.RowHeight = 22
        Me.qgPOPayments.Size = New System.Drawing.Size(722, 167)
        Me.qgPOPayments.SmartCombo = False
        Me.qgPOPayments.TabIndex = 1
        Me.qgPOPayments.WordWrap = True
        '
        'colAcctNumber
        '
        Me.colAcctNumber.DataPropertyName = "colAcctNumber"
        DataGridViewCellStyle40.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle40.Padding = New System.Windows.Forms.Padding(4, 0, 0, 0)
        Me.colAcctNumber.DefaultCellStyle = DataGridViewCellStyle40
        Me.colAcctNumber.HeaderText = "Account Number"
        Me.colAcctNumber.Name = "colAcctNumber"
        Me.colAcctNumber.ReadOnly = True
        Me.colAcctNumber.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colAcctNumber.Width = 400
        '
        'colOrigAmount
        '
        Me.colOrigAmount.DataPropertyName = "colOrigAmount"
        DataGridViewCellStyle41.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle41.Format = "N2"
        Me.colOrigAmount.DefaultCellStyle = DataGridViewCellStyle41
        Me.colOrigAmount.HeaderText = "$ Original"
        Me.colOrigAmount.Name = "colOrigAmount"
        Me.colOrigAmount.ReadOnly = True
        Me.colOrigAmount.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colOrigAmount.Visible = False
        '
        'colCurrent
        '
        Me.colCurrent.DataPropertyName = "colCurrent"
        DataGridViewCellStyle42.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle42.Format = "N2"
        DataGridViewCellStyle42.NullValue = "0"
        Me.colCurrent.DefaultCellStyle = DataGridViewCellStyle42
        Me.colCurrent.HeaderText = "$ Amount"
        Me.colCurrent.Name = "colCurrent"
        Me.colCurrent.ReadOnly = True
        Me.colCurrent.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colStatus
        '
        Me.colStatus.DataPropertyName = "colStatus"
        DataGridViewCellStyle43.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colStatus.DefaultCellStyle = DataGridViewCellStyle43
        Me.colStatus.HeaderText = "Status"
        Me.colStatus.Name = "colStatus"
        Me.colStatus.ReadOnly = True
        Me.colStatus.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colStatus.Width = 40
        '
        'colLineNo
        '
        Me.colLineNo.DataPropertyName = "colLineNo"
        Me.colLineNo.HeaderText = "LineNo"
        Me.colLineNo.Name = "colLineNo"
        Me.colLineNo.ReadOnly = True
        Me.colLineNo.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colLineNo.Visible = False
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDefaultColumnOrder, Me.mnuDefaultColumnWidths, Me.ToolStripSeparator4, Me.mnuAutoSizeColumns, Me.mnuAutoSizeRows, Me.mnuAutoSizeColumn, Me.mnuAutoSizeSelectedRow})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(214, 142)
        '
        'mnuDefaultColumnOrder
        '
        Me.mnuDefaultColumnOrder.Name = "mnuDefaultColumnOrder"
        Me.mnuDefaultColumnOrder.Size = New System.Drawing.Size(213, 22)
        Me.mnuDefaultColumnOrder.Text = "Default Column Order"
        '
        'mnuDefaultColumnWidths
        '
        Me.mnuDefaultColumnWidths.Name = "mnuDefaultColumnWidths"
        Me.mnuDefaultColumnWidths.Size = New System.Drawing.Size(213, 22)
        Me.mnuDefaultColumnWidths.Text = "Default Column Widths"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(210, 6)
        '
        'mnuAutoSizeColumns
        '
        Me.mnuAutoSizeColumns.Name = "mnuAutoSizeColumns"
        Me.mnuAutoSizeColumns.Size = New System.Drawing.Size(213, 22)
        Me.mnuAutoSizeColumns.Text = "AutoSize Columns"
        '
        'mnuAutoSizeRows
        '
        Me.mnuAutoSizeRows.Name = "mnuAutoSizeRows"
        Me.mnuAutoSizeRows.Size = New System.Drawing.Size(213, 22)
        Me.mnuAutoSizeRows.Text = "AutoSize Rows"
        '
        'mnuAutoSizeColumn
        '
        Me.mnuAutoSizeColumn.Name = "mnuAutoSizeColumn"
        Me.mnuAutoSizeColumn.Size = New System.Drawing.Size(213, 22)
        Me.mnuAutoSizeColumn.Text = "AutoSize Selected Column"
        '
        'mnuAutoSizeSelectedRow
        '
        Me.mnuAutoSizeSelectedRow.Name = "mnuAutoSizeSelectedRow"
        Me.mnuAutoSizeSelectedRow.Size = New System.Drawing.Size(213, 22)
        Me.mnuAutoSizeSelectedRow.Text = "AutoSize Selected Row"
        '
        'pTotals
        '
        Me.pTotals.Controls.Add(Me.qtbTotalPOAmount)
        Me.pTotals.Controls.Add(Me.TeltanorLabel12)
        Me.pTotals.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pTotals.Location = New System.Drawing.Point(0, 167)
        Me.pTotals.Name = "pTotals"
        Me.pTotals.Size = New System.Drawing.Size(722, 39)
        Me.pTotals.TabIndex = 0
        '
        'qtbTotalPOAmount
        '
        Me.qtbTotalPOAmount.AllowNegativeNumbers = False
        Me.qtbTotalPOAmount.AssociateLabel = Nothing
        Me.qtbTotalPOAmount.AssociateLabelAutoSize = False
        Me.qtbTotalPOAmount.AssociateLabelHighlightOnFocus = False
        Me.qtbTotalPOAmount.AssociateLabelPadding = 0
        Me.qtbTotalPOAmount.AssociateLabelPosition = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition)
        Me.qtbTotalPOAmount.AssociateLabelText = Nothing
        Me.qtbTotalPOAmount.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbTotalPOAmount.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbTotalPOAmount.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbTotalPOAmount.ChangeBackColorOnFocus = True
        Me.qtbTotalPOAmount.ContentSpec = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec)
        Me.qtbTotalPOAmount.Editable = False
        Me.qtbTotalPOAmount.EnforceLowerCase = False
        Me.qtbTotalPOAmount.EnforceNormalCase = False
        Me.qtbTotalPOAmount.EnforceUpperCase = False
        Me.qtbTotalPOAmount.HasAssociateLabel = False
        Me.qtbTotalPOAmount.Location = New System.Drawing.Point(440, 11)
        Me.qtbTotalPOAmount.MoneyPrecision = 2
        Me.qtbTotalPOAmount.Name = "qtbTotalPOAmount"
        Me.qtbTotalPOAmount.ReadOnly = True
        Me.qtbTotalPOAmount.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.qtbTotalPOAmount.Size = New System.Drawing.Size(99, 20)
        Me.qtbTotalPOAmount.TabIndex = 61
        '
        'TeltanorLabel12
        '
        Me.TeltanorLabel12.AutoSize = True
        Me.TeltanorLabel12.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel12.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel12.BorderWidth = 1.3!
        Me.TeltanorLabel12.Location = New System.Drawing.Point(339, 14)
        Me.TeltanorLabel12.Name = "TeltanorLabel12"
        Me.TeltanorLabel12.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel12.Size = New System.Drawing.Size(91, 13)
        Me.TeltanorLabel12.TabIndex = 60
        Me.TeltanorLabel12.Text = "Total PO Amount:"
        Me.TeltanorLabel12.WillDrawBorder = True
        '
        'tsPOPayments
        '
        Me.tsPOPayments.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.tsPOPayments.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbCancel, Me.tsSeparator, Me.tsbPrintScreen, Me.tsbGridOutput, Me.tsbInstaprint, Me.tsSeparator1, Me.tsbFirstRecord, Me.tsbPreviousRecord, Me.tsbNextRecord, Me.tsbLastRecord})
        Me.tsPOPayments.Location = New System.Drawing.Point(0, 24)
        Me.tsPOPayments.Name = "tsPOPayments"
        Me.tsPOPayments.Size = New System.Drawing.Size(722, 31)
        Me.tsPOPayments.TabIndex = 62
        Me.tsPOPayments.Text = "ToolStrip1"
        '
        'tsbCancel
        '
        Me.tsbCancel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbCancel.Image = CType(resources.GetObject("tsbCancel.Image"), System.Drawing.Image)
        Me.tsbCancel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbCancel.Name = "tsbCancel"
        Me.tsbCancel.Size = New System.Drawing.Size(28, 28)
        Me.tsbCancel.Text = "Cancel"
        '
        'tsSeparator
        '
        Me.tsSeparator.Name = "tsSeparator"
        Me.tsSeparator.Size = New System.Drawing.Size(6, 31)
        '
        'tsbPrintScreen
        '
        Me.tsbPrintScreen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPrintScreen.Image = CType(resources.GetObject("tsbPrintScreen.Image"), System.Drawing.Image)
        Me.tsbPrintScreen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPrintScreen.Name = "tsbPrintScreen"
        Me.tsbPrintScreen.Size = New System.Drawing.Size(28, 28)
        Me.tsbPrintScreen.Text = "Printscreen"
        Me.tsbPrintScreen.ToolTipText = "Print screen"
        '
        'tsbGridOutput
        '
        Me.tsbGridOutput.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbGridOutput.Image = CType(resources.GetObject("tsbGridOutput.Image"), System.Drawing.Image)
        Me.tsbGridOutput.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbGridOutput.Name = "tsbGridOutput"
        Me.tsbGridOutput.Size = New System.Drawing.Size(28, 28)
        Me.tsbGridOutput.Text = "GridOutput"
        '
        'tsbInstaprint
        '
        Me.tsbInstaprint.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbInstaprint.Image = CType(resources.GetObject("tsbInstaprint.Image"), System.Drawing.Image)
        Me.tsbInstaprint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbInstaprint.Name = "tsbInstaprint"
        Me.tsbInstaprint.Size = New System.Drawing.Size(28, 22)
        Me.tsbInstaprint.Text = "Instaprint"
        Me.tsbInstaprint.Visible = False
        '
        'tsSeparator1
        '
        Me.tsSeparator1.Name = "tsSeparator1"
        Me.tsSeparator1.Size = New System.Drawing.Size(6, 31)
        '
        'tsbFirstRecord
        '
        Me.tsbFirstRecord.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbFirstRecord.Image = CType(resources.GetObject("tsbFirstRecord.Image"), System.Drawing.Image)
        Me.tsbFirstRecord.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbFirstRecord.Name = "tsbFirstRecord"
        Me.tsbFirstRecord.Size = New System.Drawing.Size(28, 28)
        Me.tsbFirstRecord.Text = "First"
        '
        'tsbPreviousRecord
        '
        Me.tsbPreviousRecord.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPreviousRecord.Image = CType(resources.GetObject("tsbPreviousRecord.Image"), System.Drawing.Image)
        Me.tsbPreviousRecord.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPreviousRecord.Name = "tsbPreviousRecord"
        Me.tsbPreviousRecord.Size = New System.Drawing.Size(28, 28)
        Me.tsbPreviousRecord.Text = "Previous"
        '
        'tsbNextRecord
        '
        Me.tsbNextRecord.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbNextRecord.Image = CType(resources.GetObject("tsbNextRecord.Image"), System.Drawing.Image)
        Me.tsbNextRecord.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbNextRecord.Name = "tsbNextRecord"
        Me.tsbNextRecord.Size = New System.Drawing.Size(28, 28)
        Me.tsbNextRecord.Text = "Next"
        '
        'tsbLastRecord
        '
        Me.tsbLastRecord.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbLastRecord.Image = CType(resources.GetObject("tsbLastRecord.Image"), System.Drawing.Image)
        Me.tsbLastRecord.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbLastRecord.Name = "tsbLastRecord"
        Me.tsbLastRecord.Size = New System.Drawing.Size(28, 28)
        Me.tsbLastRecord.Text = "Last"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuOptions})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(722, 24)
        Me.MenuStrip1.TabIndex = 63
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmCancel})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(37, 20)
        Me.mnuFile.Text = "File"
        '
        'tsmCancel
        '
        Me.tsmCancel.Name = "tsmCancel"
        Me.tsmCancel.ShortcutKeys = System.Windows.Forms.Keys.F12
        Me.tsmCancel.Size = New System.Drawing.Size(117, 22)
        Me.tsmCancel.Text = "Exit"
        '
        'mnuOptions
        '
        Me.mnuOptions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmPrintScreen, Me.tsmGridOutput, Me.tsmInstaprint, Me.ToolStripSeparator1, Me.tsmFirstRecord, Me.tsmPreviousRecord, Me.tsmNextRecord, Me.tsmLastRecord})
        Me.mnuOptions.Name = "mnuOptions"
        Me.mnuOptions.Size = New System.Drawing.Size(61, 20)
        Me.mnuOptions.Text = "Options"
        '
        'tsmPrintScreen
        '
        Me.tsmPrintScreen.Name = "tsmPrintScreen"
        Me.tsmPrintScreen.ShortcutKeys = System.Windows.Forms.Keys.F11
        Me.tsmPrintScreen.Size = New System.Drawing.Size(194, 22)
        Me.tsmPrintScreen.Text = "Print Screen"
        '
        'tsmGridOutput
        '
        Me.tsmGridOutput.Name = "tsmGridOutput"
        Me.tsmGridOutput.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F11), System.Windows.Forms.Keys)
        Me.tsmGridOutput.Size = New System.Drawing.Size(194, 22)
        Me.tsmGridOutput.Text = "Grid Output"
        '
        'tsmInstaprint
        '
        Me.tsmInstaprint.Name = "tsmInstaprint"
        Me.tsmInstaprint.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F11), System.Windows.Forms.Keys)
        Me.tsmInstaprint.Size = New System.Drawing.Size(194, 22)
        Me.tsmInstaprint.Text = "InstaPrint"
        Me.tsmInstaprint.Visible = False
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(191, 6)
        '
        'tsmFirstRecord
        '
        Me.tsmFirstRecord.Name = "tsmFirstRecord"
        Me.tsmFirstRecord.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F5), System.Windows.Forms.Keys)
        Me.tsmFirstRecord.Size = New System.Drawing.Size(194, 22)
        Me.tsmFirstRecord.Text = "First Record"
        '
        'tsmPreviousRecord
        '
        Me.tsmPreviousRecord.Name = "tsmPreviousRecord"
        Me.tsmPreviousRecord.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.tsmPreviousRecord.Size = New System.Drawing.Size(194, 22)
        Me.tsmPreviousRecord.Text = "Previous Record"
        '
        'tsmNextRecord
        '
        Me.tsmNextRecord.Name = "tsmNextRecord"
        Me.tsmNextRecord.ShortcutKeys = System.Windows.Forms.Keys.F6
        Me.tsmNextRecord.Size = New System.Drawing.Size(194, 22)
        Me.tsmNextRecord.Text = "Next Record"
        '
        'tsmLastRecord
        '
        Me.tsmLastRecord.Name = "tsmLastRecord"
        Me.tsmLastRecord.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F6), System.Windows.Forms.Keys)
        Me.tsmLastRecord.Size = New System.Drawing.Size(194, 22)
        Me.tsmLastRecord.Text = "Last Record"
        '
        'ContextMenuStrip_MessagePanel
        '
        Me.ContextMenuStrip_MessagePanel.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmsMessagePanel_Copy, Me.cmsMessagePanel_Clear})
        Me.ContextMenuStrip_MessagePanel.Name = "ContextMenuStrip_MessagePanel"
        Me.ContextMenuStrip_MessagePanel.Size = New System.Drawing.Size(103, 48)
        '
        'cmsMessagePanel_Copy
        '
        Me.cmsMessagePanel_Copy.Name = "cmsMessagePanel_Copy"
        Me.cmsMessagePanel_Copy.Size = New System.Drawing.Size(102, 22)
        Me.cmsMessagePanel_Copy.Text = "Copy"
        '
        'cmsMessagePanel_Clear
        '
        Me.cmsMessagePanel_Clear.Name = "cmsMessagePanel_Clear"
        Me.cmsMessagePanel_Clear.Size = New System.Drawing.Size(102, 22)
        Me.cmsMessagePanel_Clear.Text = "Clear"
        '
        'frmPOInfo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(722, 488)
        Me.Controls.Add(Me.tsPOPayments)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.POInfo)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmPOInfo"
        Me.Text = "PO Payment - Accounts"
        Me.POInfo.Panel1.ResumeLayout(False)
        Me.POInfo.Panel1.PerformLayout()
        Me.POInfo.Panel2.ResumeLayout(False)
        CType(Me.POInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.POInfo.ResumeLayout(False)
        CType(Me.qgPOPayments, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.pTotals.ResumeLayout(False)
        Me.pTotals.PerformLayout()
        CType(Me._POPaymentsBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tsPOPayments.ResumeLayout(False)
        Me.tsPOPayments.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ContextMenuStrip_MessagePanel.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents POInfo As System.Windows.Forms.SplitContainer
    Friend WithEvents qtbPONumber As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel1 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel3 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qtbReqNumber As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents qgPOPayments As TELTANORSystem.GUI.Controls.TELTANORGridNET
    Friend WithEvents pTotals As System.Windows.Forms.Panel
    Friend WithEvents TeltanorLabel4 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qtbDate As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel5 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qtbDatePaid As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents qtbDescription As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel8 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qtbFY As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel2 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents _POPaymentsBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents qtbTotalPOAmount As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel12 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents tsPOPayments As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbCancel As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbPrintScreen As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbGridOutput As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbInstaprint As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbFirstRecord As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbPreviousRecord As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbNextRecord As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbLastRecord As System.Windows.Forms.ToolStripButton
    Friend WithEvents qtbDateEntered As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel11 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmCancel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOptions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmPrintScreen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmGridOutput As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmInstaprint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmFirstRecord As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmPreviousRecord As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmNextRecord As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmLastRecord As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UcVendorDisplay1 As CybeLia.ucVendorDisplay
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuDefaultColumnOrder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDefaultColumnWidths As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuAutoSizeColumns As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAutoSizeRows As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAutoSizeColumn As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAutoSizeSelectedRow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents colAcctNumber As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colOrigAmount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCurrent As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colStatus As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colLineNo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ContextMenuStrip_MessagePanel As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmsMessagePanel_Copy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsMessagePanel_Clear As System.Windows.Forms.ToolStripMenuItem
End Class
