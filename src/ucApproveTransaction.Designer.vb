<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucApproveTransaction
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.TeltanorLabel1 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qdpDueDateEnd = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2()
        Me.TeltanorLabel7 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qdpDueDateBegin = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2()
        Me.qlInvDateRange = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qdlStatus = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.TeltanorLabel2 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qcbDiNo = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.TeltanorLabel4 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qlDiName = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qchkPO = New TELTANORSystem.GUI.Controls.TELTANORCheckBox()
        Me.qchkPV = New TELTANORSystem.GUI.Controls.TELTANORCheckBox()
        Me.qchkTC = New TELTANORSystem.GUI.Controls.TELTANORCheckBox()
        Me.qchkCM = New TELTANORSystem.GUI.Controls.TELTANORCheckBox()
        Me.TeltanorCheckBox5 = New TELTANORSystem.GUI.Controls.TELTANORCheckBox()
        Me.qchkLB = New TELTANORSystem.GUI.Controls.TELTANORCheckBox()
        Me.qchkCL = New TELTANORSystem.GUI.Controls.TELTANORCheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnSelectAll = New System.Windows.Forms.Button()
        Me.btnSelectNone = New System.Windows.Forms.Button()
        Me.qchkRC = New TELTANORSystem.GUI.Controls.TELTANORCheckBox()
        Me.TeltanorCheckBox2 = New TELTANORSystem.GUI.Controls.TELTANORCheckBox()
        Me.TeltanorCheckBox1 = New TELTANORSystem.GUI.Controls.TELTANORCheckBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.qdlBatch = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.qlBatchDesc = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qgInfo = New TELTANORSystem.GUI.Controls.TELTANORGridNET()
        Me.colCurrentStatus = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNewStatus1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmsInfo = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmInfoOutputGrid = New System.Windows.Forms.ToolStripMenuItem()
        Me.GroupBox1.SuspendLayout()
        CType(Me.qgInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmsInfo.SuspendLayout()
        Me.SuspendLayout()
        '
        'TeltanorLabel1
        '
        Me.TeltanorLabel1.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel1.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel1.BorderWidth = 1.3!
        Me.TeltanorLabel1.Location = New System.Drawing.Point(5, 63)
        Me.TeltanorLabel1.Name = "TeltanorLabel1"
        Me.TeltanorLabel1.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel1.Size = New System.Drawing.Size(94, 13)
        Me.TeltanorLabel1.TabIndex = 3
        Me.TeltanorLabel1.Text = "Batch Number:"
        Me.TeltanorLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TeltanorLabel1.WillDrawBorder = True
        '
        'qdpDueDateEnd
        '
        Me.qdpDueDateEnd.AssociateLabel = Nothing
        Me.qdpDueDateEnd.AssociateLabelAutoSize = False
        Me.qdpDueDateEnd.AssociateLabelHighlightOnFocus = False
        Me.qdpDueDateEnd.AssociateLabelPadding = 0
        Me.qdpDueDateEnd.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Before
        Me.qdpDueDateEnd.AssociateLabelText = Nothing
        Me.qdpDueDateEnd.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.qdpDueDateEnd.ChangeBackColorOnFocus = True
        Me.qdpDueDateEnd.CustomFormat = "MM/dd/yyyy"
        Me.qdpDueDateEnd.DateOnError = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateOnErrorSpecs.SetToBlanks
        Me.qdpDueDateEnd.DateTimeFormat = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateTimeFormat.MMDDYYYY
        Me.qdpDueDateEnd.Editable = True
        Me.qdpDueDateEnd.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.qdpDueDateEnd.HasAssociateLabel = False
        Me.qdpDueDateEnd.Location = New System.Drawing.Point(223, 141)
        Me.qdpDueDateEnd.MinDate = New Date(1899, 12, 31, 0, 0, 0, 0)
        Me.qdpDueDateEnd.Name = "qdpDueDateEnd"
        Me.qdpDueDateEnd.Size = New System.Drawing.Size(93, 20)
        Me.qdpDueDateEnd.Style = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDatePickerStyle.ComplexWithDisable
        Me.qdpDueDateEnd.TabIndex = 10
        Me.qdpDueDateEnd.TabStop = False
        Me.qdpDueDateEnd.Value = New Date(2011, 3, 22, 0, 0, 0, 0)
        '
        'TeltanorLabel7
        '
        Me.TeltanorLabel7.AutoSize = True
        Me.TeltanorLabel7.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel7.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel7.BorderWidth = 1.3!
        Me.TeltanorLabel7.Location = New System.Drawing.Point(201, 144)
        Me.TeltanorLabel7.Name = "TeltanorLabel7"
        Me.TeltanorLabel7.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel7.Size = New System.Drawing.Size(16, 13)
        Me.TeltanorLabel7.TabIndex = 9
        Me.TeltanorLabel7.Text = "to"
        Me.TeltanorLabel7.WillDrawBorder = True
        '
        'qdpDueDateBegin
        '
        Me.qdpDueDateBegin.AssociateLabel = Nothing
        Me.qdpDueDateBegin.AssociateLabelAutoSize = False
        Me.qdpDueDateBegin.AssociateLabelHighlightOnFocus = False
        Me.qdpDueDateBegin.AssociateLabelPadding = 0
        Me.qdpDueDateBegin.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Before
        Me.qdpDueDateBegin.AssociateLabelText = Nothing
        Me.qdpDueDateBegin.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.qdpDueDateBegin.ChangeBackColorOnFocus = True
        Me.qdpDueDateBegin.CustomFormat = "MM/dd/yyyy"
        Me.qdpDueDateBegin.DateOnError = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateOnErrorSpecs.SetToBlanks
        Me.qdpDueDateBegin.DateTimeFormat = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateTimeFormat.MMDDYYYY
        Me.qdpDueDateBegin.Editable = True
        Me.qdpDueDateBegin.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.qdpDueDateBegin.HasAssociateLabel = False
        Me.qdpDueDateBegin.Location = New System.Drawing.Point(102, 141)
        Me.qdpDueDateBegin.MinDate = New Date(1899, 12, 31, 0, 0, 0, 0)
        Me.qdpDueDateBegin.Name = "qdpDueDateBegin"
        Me.qdpDueDateBegin.Size = New System.Drawing.Size(93, 20)
        Me.qdpDueDateBegin.Style = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDatePickerStyle.ComplexWithDisable
        Me.qdpDueDateBegin.TabIndex = 8
        Me.qdpDueDateBegin.TabStop = False
        Me.qdpDueDateBegin.Value = New Date(2011, 3, 22, 0, 0, 0, 0)
        '
        'qlInvDateRange
        '
        Me.qlInvDateRange.BorderColor = System.Drawing.Color.Blue
        Me.qlInvDateRange.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlInvDateRange.BorderWidth = 1.3!
        Me.qlInvDateRange.Location = New System.Drawing.Point(5, 144)
        Me.qlInvDateRange.Name = "qlInvDateRange"
        Me.qlInvDateRange.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlInvDateRange.Size = New System.Drawing.Size(94, 13)
        Me.qlInvDateRange.TabIndex = 7
        Me.qlInvDateRange.Text = "Due Date Range:"
        Me.qlInvDateRange.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.qlInvDateRange.WillDrawBorder = True
        '
        'qdlStatus
        '
        Me.qdlStatus.AssociateLabel = Nothing
        Me.qdlStatus.AssociateLabelAutoSize = False
        Me.qdlStatus.AssociateLabelHighlightOnFocus = False
        Me.qdlStatus.AssociateLabelPadding = 0
        Me.qdlStatus.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Before
        Me.qdlStatus.AssociateLabelText = Nothing
        Me.qdlStatus.BackColor = System.Drawing.Color.White
        Me.qdlStatus.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.qdlStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.qdlStatus.Editable = True
        Me.qdlStatus.FormattingEnabled = True
        Me.qdlStatus.GrowOnGotFocus = False
        Me.qdlStatus.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.No
        Me.qdlStatus.HasAssociateLabel = False
        Me.qdlStatus.IsMasterFile = False
        Me.qdlStatus.Location = New System.Drawing.Point(102, 110)
        Me.qdlStatus.Name = "qdlStatus"
        Me.qdlStatus.Size = New System.Drawing.Size(44, 21)
        Me.qdlStatus.TabIndex = 6
        '
        'TeltanorLabel2
        '
        Me.TeltanorLabel2.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel2.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel2.BorderWidth = 1.3!
        Me.TeltanorLabel2.Location = New System.Drawing.Point(5, 113)
        Me.TeltanorLabel2.Name = "TeltanorLabel2"
        Me.TeltanorLabel2.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel2.Size = New System.Drawing.Size(94, 13)
        Me.TeltanorLabel2.TabIndex = 5
        Me.TeltanorLabel2.Text = "Approval Status:"
        Me.TeltanorLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TeltanorLabel2.WillDrawBorder = True
        '
        'qcbDiNo
        '
        Me.qcbDiNo.AssociateLabel = Nothing
        Me.qcbDiNo.AssociateLabelAutoSize = False
        Me.qcbDiNo.AssociateLabelHighlightOnFocus = False
        Me.qcbDiNo.AssociateLabelPadding = 0
        Me.qcbDiNo.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Before
        Me.qcbDiNo.AssociateLabelText = Nothing
        Me.qcbDiNo.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.qcbDiNo.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.qcbDiNo.BackColor = System.Drawing.Color.White
        Me.qcbDiNo.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.qcbDiNo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.qcbDiNo.Editable = True
        Me.qcbDiNo.FormattingEnabled = True
        Me.qcbDiNo.GrowOnGotFocus = False
        Me.qcbDiNo.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.No
        Me.qcbDiNo.HasAssociateLabel = False
        Me.qcbDiNo.IsMasterFile = False
        Me.qcbDiNo.Location = New System.Drawing.Point(102, 10)
        Me.qcbDiNo.Name = "qcbDiNo"
        Me.qcbDiNo.Size = New System.Drawing.Size(44, 21)
        Me.qcbDiNo.TabIndex = 1
        '
        'TeltanorLabel4
        '
        Me.TeltanorLabel4.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel4.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel4.BorderWidth = 1.3!
        Me.TeltanorLabel4.Location = New System.Drawing.Point(5, 13)
        Me.TeltanorLabel4.Name = "TeltanorLabel4"
        Me.TeltanorLabel4.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel4.Size = New System.Drawing.Size(94, 13)
        Me.TeltanorLabel4.TabIndex = 0
        Me.TeltanorLabel4.Text = "District:"
        Me.TeltanorLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TeltanorLabel4.WillDrawBorder = True
        '
        'qlDiName
        '
        Me.qlDiName.AutoSize = True
        Me.qlDiName.BorderColor = System.Drawing.Color.Blue
        Me.qlDiName.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlDiName.BorderWidth = 1.3!
        Me.qlDiName.Location = New System.Drawing.Point(99, 34)
        Me.qlDiName.Name = "qlDiName"
        Me.qlDiName.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlDiName.Size = New System.Drawing.Size(70, 13)
        Me.qlDiName.TabIndex = 2
        Me.qlDiName.Text = "District Name"
        Me.qlDiName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.qlDiName.WillDrawBorder = True
        '
        'qchkPO
        '
        Me.qchkPO.AutoSize = True
        Me.qchkPO.Editable = True
        Me.qchkPO.Location = New System.Drawing.Point(20, 15)
        Me.qchkPO.Name = "qchkPO"
        Me.qchkPO.Size = New System.Drawing.Size(114, 17)
        Me.qchkPO.TabIndex = 2
        Me.qchkPO.Text = "PO - PO Payments"
        Me.qchkPO.UseVisualStyleBackColor = True
        '
        'qchkPV
        '
        Me.qchkPV.AutoSize = True
        Me.qchkPV.Editable = True
        Me.qchkPV.Location = New System.Drawing.Point(20, 35)
        Me.qchkPV.Name = "qchkPV"
        Me.qchkPV.Size = New System.Drawing.Size(115, 17)
        Me.qchkPV.TabIndex = 3
        Me.qchkPV.Text = "PV - Pay Vouchers"
        Me.qchkPV.UseVisualStyleBackColor = True
        '
        'qchkTC
        '
        Me.qchkTC.AutoSize = True
        Me.qchkTC.Editable = True
        Me.qchkTC.Location = New System.Drawing.Point(20, 55)
        Me.qchkTC.Name = "qchkTC"
        Me.qchkTC.Size = New System.Drawing.Size(112, 17)
        Me.qchkTC.TabIndex = 4
        Me.qchkTC.Text = "TC - Travel Claims"
        Me.qchkTC.UseVisualStyleBackColor = True
        '
        'qchkCM
        '
        Me.qchkCM.AutoSize = True
        Me.qchkCM.Editable = True
        Me.qchkCM.Location = New System.Drawing.Point(20, 75)
        Me.qchkCM.Name = "qchkCM"
        Me.qchkCM.Size = New System.Drawing.Size(115, 17)
        Me.qchkCM.TabIndex = 5
        Me.qchkCM.Text = "CM - Credit Memos"
        Me.qchkCM.UseVisualStyleBackColor = True
        '
        'TeltanorCheckBox5
        '
        Me.TeltanorCheckBox5.AutoSize = True
        Me.TeltanorCheckBox5.Editable = True
        Me.TeltanorCheckBox5.Location = New System.Drawing.Point(166, 56)
        Me.TeltanorCheckBox5.Name = "TeltanorCheckBox5"
        Me.TeltanorCheckBox5.Size = New System.Drawing.Size(15, 14)
        Me.TeltanorCheckBox5.TabIndex = 10
        Me.TeltanorCheckBox5.UseVisualStyleBackColor = True
        Me.TeltanorCheckBox5.Visible = False
        '
        'qchkLB
        '
        Me.qchkLB.AutoSize = True
        Me.qchkLB.Editable = True
        Me.qchkLB.Location = New System.Drawing.Point(20, 135)
        Me.qchkLB.Name = "qchkLB"
        Me.qchkLB.Size = New System.Drawing.Size(90, 17)
        Me.qchkLB.TabIndex = 8
        Me.qchkLB.Text = "LB - Liabilities"
        Me.qchkLB.UseVisualStyleBackColor = True
        '
        'qchkCL
        '
        Me.qchkCL.AutoSize = True
        Me.qchkCL.Editable = True
        Me.qchkCL.Location = New System.Drawing.Point(20, 115)
        Me.qchkCL.Name = "qchkCL"
        Me.qchkCL.Size = New System.Drawing.Size(140, 17)
        Me.qchkCL.TabIndex = 7
        Me.qchkCL.Text = "CL - Payables Payments"
        Me.qchkCL.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnSelectAll)
        Me.GroupBox1.Controls.Add(Me.btnSelectNone)
        Me.GroupBox1.Controls.Add(Me.qchkRC)
        Me.GroupBox1.Controls.Add(Me.qchkPO)
        Me.GroupBox1.Controls.Add(Me.qchkPV)
        Me.GroupBox1.Controls.Add(Me.qchkCL)
        Me.GroupBox1.Controls.Add(Me.qchkTC)
        Me.GroupBox1.Controls.Add(Me.qchkLB)
        Me.GroupBox1.Controls.Add(Me.TeltanorCheckBox2)
        Me.GroupBox1.Controls.Add(Me.TeltanorCheckBox1)
        Me.GroupBox1.Controls.Add(Me.qchkCM)
        Me.GroupBox1.Controls.Add(Me.TeltanorCheckBox5)
        Me.GroupBox1.Location = New System.Drawing.Point(321, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(212, 160)
        Me.GroupBox1.TabIndex = 11
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Transaction Types:"
        '
        'btnSelectAll
        '
        Me.btnSelectAll.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnSelectAll.Location = New System.Drawing.Point(141, 0)
        Me.btnSelectAll.Name = "btnSelectAll"
        Me.btnSelectAll.Size = New System.Drawing.Size(31, 32)
        Me.btnSelectAll.TabIndex = 0
        Me.btnSelectAll.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnSelectAll.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.btnSelectAll, "Check All")
        Me.btnSelectAll.UseVisualStyleBackColor = True
        '
        'btnSelectNone
        '
        Me.btnSelectNone.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnSelectNone.Location = New System.Drawing.Point(175, 0)
        Me.btnSelectNone.Name = "btnSelectNone"
        Me.btnSelectNone.Size = New System.Drawing.Size(31, 32)
        Me.btnSelectNone.TabIndex = 1
        Me.btnSelectNone.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnSelectNone.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.btnSelectNone, "Uncheck All")
        Me.btnSelectNone.UseVisualStyleBackColor = True
        '
        'qchkRC
        '
        Me.qchkRC.AutoSize = True
        Me.qchkRC.Editable = True
        Me.qchkRC.Location = New System.Drawing.Point(20, 95)
        Me.qchkRC.Name = "qchkRC"
        Me.qchkRC.Size = New System.Drawing.Size(125, 17)
        Me.qchkRC.TabIndex = 6
        Me.qchkRC.Text = "RC - Revolving Cash"
        Me.qchkRC.UseVisualStyleBackColor = True
        '
        'TeltanorCheckBox2
        '
        Me.TeltanorCheckBox2.AutoSize = True
        Me.TeltanorCheckBox2.Editable = True
        Me.TeltanorCheckBox2.Location = New System.Drawing.Point(166, 37)
        Me.TeltanorCheckBox2.Name = "TeltanorCheckBox2"
        Me.TeltanorCheckBox2.Size = New System.Drawing.Size(15, 14)
        Me.TeltanorCheckBox2.TabIndex = 9
        Me.TeltanorCheckBox2.UseVisualStyleBackColor = True
        Me.TeltanorCheckBox2.Visible = False
        '
        'TeltanorCheckBox1
        '
        Me.TeltanorCheckBox1.AutoSize = True
        Me.TeltanorCheckBox1.Editable = True
        Me.TeltanorCheckBox1.Location = New System.Drawing.Point(166, 76)
        Me.TeltanorCheckBox1.Name = "TeltanorCheckBox1"
        Me.TeltanorCheckBox1.Size = New System.Drawing.Size(15, 14)
        Me.TeltanorCheckBox1.TabIndex = 11
        Me.TeltanorCheckBox1.UseVisualStyleBackColor = True
        Me.TeltanorCheckBox1.Visible = False
        '
        'qdlBatch
        '
        Me.qdlBatch.AssociateLabel = Nothing
        Me.qdlBatch.AssociateLabelAutoSize = False
        Me.qdlBatch.AssociateLabelHighlightOnFocus = False
        Me.qdlBatch.AssociateLabelPadding = 0
        Me.qdlBatch.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Before
        Me.qdlBatch.AssociateLabelText = Nothing
        Me.qdlBatch.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.qdlBatch.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.qdlBatch.BackColor = System.Drawing.Color.White
        Me.qdlBatch.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.qdlBatch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.qdlBatch.Editable = True
        Me.qdlBatch.FormattingEnabled = True
        Me.qdlBatch.GrowOnGotFocus = False
        Me.qdlBatch.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.No
        Me.qdlBatch.HasAssociateLabel = False
        Me.qdlBatch.IsMasterFile = False
        Me.qdlBatch.Location = New System.Drawing.Point(102, 60)
        Me.qdlBatch.Name = "qdlBatch"
        Me.qdlBatch.Size = New System.Drawing.Size(51, 21)
        Me.qdlBatch.TabIndex = 4
        '
        'qlBatchDesc
        '
        Me.qlBatchDesc.AutoSize = True
        Me.qlBatchDesc.BorderColor = System.Drawing.Color.Blue
        Me.qlBatchDesc.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlBatchDesc.BorderWidth = 1.3!
        Me.qlBatchDesc.Location = New System.Drawing.Point(99, 84)
        Me.qlBatchDesc.Name = "qlBatchDesc"
        Me.qlBatchDesc.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlBatchDesc.Size = New System.Drawing.Size(68, 13)
        Me.qlBatchDesc.TabIndex = 12
        Me.qlBatchDesc.Text = "qlBatchDesc"
        Me.qlBatchDesc.WillDrawBorder = True
        '
        'qgInfo
        '
        Me.qgInfo.AllowAddNew = False
        Me.qgInfo.AllowUserToAddRows = False
        Me.qgInfo.AllowUserToDeleteRows = False
        Me.qgInfo.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.PeachPuff
        Me.qgInfo.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.qgInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.qgInfo.AutoTabInReadOnlyCell = False
        Me.qgInfo.BackgroundColor = System.Drawing.Color.Gainsboro
        Me.qgInfo.ChangeCellOnRightClick = False
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.PaleGoldenrod
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.qgInfo.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.qgInfo.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.qgInfo.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colCurrentStatus, Me.colNewStatus1})
        Me.qgInfo.ColumnType = TELTANORSystem.GUI.Controls.TELTANORGridNET.GridColumnType.None
        Me.qgInfo.ContextMenuStrip = Me.cmsInfo
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.SpringGreen
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.qgInfo.DefaultCellStyle = DataGridViewCellStyle3
        Me.qgInfo.Editable = False
        Me.qgInfo.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.qgInfo.FileSaveLocation = ""
        Me.qgInfo.GlobalGLDSYSDistrict = Nothing
        Me.qgInfo.GridBold = False
        Me.qgInfo.GridFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.qgInfo.GrowingCombo = False
        Me.qgInfo.HeaderBold = False
        Me.qgInfo.HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.qgInfo.ImportAppendData = True
        Me.qgInfo.ImportBypassRowsWithDuplicateData = False
        Me.qgInfo.ImportColumns = 0
        Me.qgInfo.ImportFileLocation = Nothing
        Me.qgInfo.ImportMaximumRows = 10000
        Me.qgInfo.ImportProcessEveryAcctLine = False
        Me.qgInfo.ImportRemoveHeader = True
        Me.qgInfo.InterceptTabs = True
        Me.qgInfo.JustCalculateNoOfPages = False
        Me.qgInfo.Location = New System.Drawing.Point(540, 3)
        Me.qgInfo.MultiSelect = False
        Me.qgInfo.Name = "qgInfo"
        Me.qgInfo.Persistence = False
        Me.qgInfo.PresetNewAccountClassColumnWithWildCards = False
        Me.qgInfo.ProcessBackTabKeyPressed = False
        Me.qgInfo.ReadOnly = True
        Me.qgInfo.RowHeadersVisible = False
        Me.qgInfo.RowHeight = 30
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.LightSteelBlue
        Me.qgInfo.RowsDefaultCellStyle = DataGridViewCellStyle4
        Me.qgInfo.RowTemplate.Height = 30
        Me.qgInfo.ShowCellErrors = False
        Me.qgInfo.ShowCellToolTips = False
        Me.qgInfo.ShowEditingIcon = False
        Me.qgInfo.ShowRowErrors = False
        Me.qgInfo.Size = New System.Drawing.Size(347, 163)
        Me.qgInfo.SmartCombo = False
        Me.qgInfo.TabIndex = 13
        Me.qgInfo.TabStop = False
        Me.qgInfo.WordWrap = True
        '
        'colCurrentStatus
        '
        Me.colCurrentStatus.HeaderText = "Approval Status"
        Me.colCurrentStatus.Name = "colCurrentStatus"
        Me.colCurrentStatus.ReadOnly = True
        Me.colCurrentStatus.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colCurrentStatus.Width = 170
        '
        'colNewStatus1
        '
        Me.colNewStatus1.HeaderText = "can change to this status"
        Me.colNewStatus1.Name = "colNewStatus1"
        Me.colNewStatus1.ReadOnly = True
        Me.colNewStatus1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colNewStatus1.Width = 170
        '
        'cmsInfo
        '
        Me.cmsInfo.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmInfoOutputGrid})
        Me.cmsInfo.Name = "cmsInfo"
        Me.cmsInfo.Size = New System.Drawing.Size(138, 26)
        '
        'tsmInfoOutputGrid
        '
        Me.tsmInfoOutputGrid.Name = "tsmInfoOutputGrid"
        Me.tsmInfoOutputGrid.Size = New System.Drawing.Size(137, 22)
        Me.tsmInfoOutputGrid.Text = "Output Grid"
        '
        'ucApproveTransaction
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.qgInfo)
        Me.Controls.Add(Me.qlBatchDesc)
        Me.Controls.Add(Me.qdlBatch)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.TeltanorLabel4)
        Me.Controls.Add(Me.qcbDiNo)
        Me.Controls.Add(Me.TeltanorLabel2)
        Me.Controls.Add(Me.qdlStatus)
        Me.Controls.Add(Me.qlDiName)
        Me.Controls.Add(Me.TeltanorLabel1)
        Me.Controls.Add(Me.qlInvDateRange)
        Me.Controls.Add(Me.qdpDueDateEnd)
        Me.Controls.Add(Me.qdpDueDateBegin)
        Me.Controls.Add(Me.TeltanorLabel7)
        Me.Name = "ucApproveTransaction"
        Me.Size = New System.Drawing.Size(890, 169)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.qgInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmsInfo.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TeltanorLabel1 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qdpDueDateEnd As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
    Friend WithEvents TeltanorLabel7 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qdpDueDateBegin As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
    Friend WithEvents qlInvDateRange As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qdlStatus As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents TeltanorLabel2 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qcbDiNo As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents TeltanorLabel4 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qlDiName As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qchkPO As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents qchkPV As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents qchkTC As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents qchkCM As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents TeltanorCheckBox5 As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents qchkLB As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents qchkCL As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents qchkRC As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents TeltanorCheckBox2 As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents TeltanorCheckBox1 As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents btnSelectAll As System.Windows.Forms.Button
    Friend WithEvents btnSelectNone As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents qdlBatch As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents qlBatchDesc As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qgInfo As TELTANORSystem.GUI.Controls.TELTANORGridNET
    Friend WithEvents colCurrentStatus As DataGridViewTextBoxColumn
    Friend WithEvents colNewStatus1 As DataGridViewTextBoxColumn
    Friend WithEvents cmsInfo As ContextMenuStrip
    Friend WithEvents tsmInfoOutputGrid As ToolStripMenuItem
End Class
