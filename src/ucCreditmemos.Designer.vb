<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucCreditmemos
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.qdpEnteredEnd = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
        Me.TeltanorLabel13 = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.TeltanorLabel12 = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.qdpEnteredBegin = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
        Me.qtbBatchHi = New TELTANORSystem.GUI.Controls.TELTANORTextBox
        Me.TeltanorLabel14 = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.qdpInvoiceEnd = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
        Me.qtbBatchLo = New TELTANORSystem.GUI.Controls.TELTANORTextBox
        Me.TeltanorLabel8 = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.qdpPaidEnd = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
        Me.TeltanorLabel10 = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.qcbUnpaidVouchers = New TELTANORSystem.GUI.Controls.TELTANORCheckBox
        Me.qdpPaidBegin = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
        Me.TeltanorLabel7 = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.qtbVendorHi = New TELTANORSystem.GUI.Controls.TELTANORTextBox
        Me.qtbDescription = New TELTANORSystem.GUI.Controls.TELTANORTextBox
        Me.qdpInvoiceBegin = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
        Me.TeltanorLabel4 = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.TeltanorLabel5 = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.qtbPVHi = New TELTANORSystem.GUI.Controls.TELTANORTextBox
        Me.TeltanorLabel3 = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.TeltanorLabel2 = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.qtbVendorLo = New TELTANORSystem.GUI.Controls.TELTANORTextBox
        Me.TeltanorLabel1 = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.qtbPVLo = New TELTANORSystem.GUI.Controls.TELTANORTextBox
        Me.TeltanorLabel6 = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.TeltanorLabel9 = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.qtbAuditID = New TELTANORSystem.GUI.Controls.TELTANORTextBox
        Me.qlAuditID = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.qdpPaymentDueEnd = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
        Me.qdpPaymentDueBegin = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
        Me.TeltanorLabel15 = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.TeltanorLabel16 = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.lblFY = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.qcbFY = New TELTANORSystem.GUI.Controls.TELTANORComboBox
        Me.qlSize2 = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.qlSize1 = New TELTANORSystem.GUI.Controls.TELTANORLabel
        Me.TeltanorTextBox1 = New TELTANORSystem.GUI.Controls.TELTANORTextBox
        Me.SuspendLayout()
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
        Me.qdpEnteredEnd.DateOnError = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateOnErrorSpecs.None
        Me.qdpEnteredEnd.DateOnScreen = New Date(2011, 3, 22, 0, 0, 0, 0)
        Me.qdpEnteredEnd.DateTimeFormat = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateTimeFormat.MMddyyyy
        Me.qdpEnteredEnd.Editable = True
        Me.qdpEnteredEnd.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.qdpEnteredEnd.HasAssociateLabel = False
        Me.qdpEnteredEnd.Location = New System.Drawing.Point(605, 42)
        Me.qdpEnteredEnd.Name = "qdpEnteredEnd"
        Me.qdpEnteredEnd.Size = New System.Drawing.Size(93, 20)
        Me.qdpEnteredEnd.Style = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDatePickerStyle.Standard
        Me.qdpEnteredEnd.TabIndex = 25
        Me.qdpEnteredEnd.TabStop = False
        Me.qdpEnteredEnd.Value = New Date(2011, 3, 22, 0, 0, 0, 0)
        '
        'TeltanorLabel13
        '
        Me.TeltanorLabel13.AutoSize = True
        Me.TeltanorLabel13.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel13.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel13.BorderWidth = 1.3!
        Me.TeltanorLabel13.Location = New System.Drawing.Point(583, 44)
        Me.TeltanorLabel13.Name = "TeltanorLabel13"
        Me.TeltanorLabel13.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel13.Size = New System.Drawing.Size(16, 13)
        Me.TeltanorLabel13.TabIndex = 24
        Me.TeltanorLabel13.Text = "to"
        Me.TeltanorLabel13.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.TeltanorLabel13.WillDrawBorder = True
        '
        'TeltanorLabel12
        '
        Me.TeltanorLabel12.AutoSize = True
        Me.TeltanorLabel12.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel12.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel12.BorderWidth = 1.3!
        Me.TeltanorLabel12.Location = New System.Drawing.Point(225, 73)
        Me.TeltanorLabel12.Name = "TeltanorLabel12"
        Me.TeltanorLabel12.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel12.Size = New System.Drawing.Size(16, 13)
        Me.TeltanorLabel12.TabIndex = 10
        Me.TeltanorLabel12.Text = "to"
        Me.TeltanorLabel12.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.TeltanorLabel12.WillDrawBorder = True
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
        Me.qdpEnteredBegin.DateOnError = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateOnErrorSpecs.None
        Me.qdpEnteredBegin.DateOnScreen = New Date(2011, 3, 22, 0, 0, 0, 0)
        Me.qdpEnteredBegin.DateTimeFormat = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateTimeFormat.MMddyyyy
        Me.qdpEnteredBegin.Editable = True
        Me.qdpEnteredBegin.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.qdpEnteredBegin.HasAssociateLabel = False
        Me.qdpEnteredBegin.Location = New System.Drawing.Point(484, 42)
        Me.qdpEnteredBegin.Name = "qdpEnteredBegin"
        Me.qdpEnteredBegin.Size = New System.Drawing.Size(93, 20)
        Me.qdpEnteredBegin.Style = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDatePickerStyle.Standard
        Me.qdpEnteredBegin.TabIndex = 23
        Me.qdpEnteredBegin.TabStop = False
        Me.qdpEnteredBegin.Value = New Date(2011, 3, 22, 0, 0, 0, 0)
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
        Me.qtbBatchHi.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Text
        Me.qtbBatchHi.Editable = True
        Me.qtbBatchHi.EnforceLowerCase = False
        Me.qtbBatchHi.EnforceNormalCase = False
        Me.qtbBatchHi.EnforceUpperCase = False
        Me.qtbBatchHi.HasAssociateLabel = False
        Me.qtbBatchHi.Location = New System.Drawing.Point(249, 72)
        Me.qtbBatchHi.MaxLength = 4
        Me.qtbBatchHi.MoneyPrecision = 2
        Me.qtbBatchHi.Name = "qtbBatchHi"
        Me.qtbBatchHi.Size = New System.Drawing.Size(79, 20)
        Me.qtbBatchHi.StripTabsAndNewlinesFromClipboardText = False
        Me.qtbBatchHi.StripTabsFromClipboardText = True
        Me.qtbBatchHi.TabIndex = 11
        '
        'TeltanorLabel14
        '
        Me.TeltanorLabel14.AutoSize = True
        Me.TeltanorLabel14.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel14.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel14.BorderWidth = 1.3!
        Me.TeltanorLabel14.Location = New System.Drawing.Point(583, 73)
        Me.TeltanorLabel14.Name = "TeltanorLabel14"
        Me.TeltanorLabel14.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel14.Size = New System.Drawing.Size(16, 13)
        Me.TeltanorLabel14.TabIndex = 28
        Me.TeltanorLabel14.Text = "to"
        Me.TeltanorLabel14.TextAlign = System.Drawing.ContentAlignment.TopRight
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
        Me.qdpInvoiceEnd.DateOnError = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateOnErrorSpecs.None
        Me.qdpInvoiceEnd.DateOnScreen = New Date(2011, 3, 22, 0, 0, 0, 0)
        Me.qdpInvoiceEnd.DateTimeFormat = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateTimeFormat.MMddyyyy
        Me.qdpInvoiceEnd.Editable = True
        Me.qdpInvoiceEnd.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.qdpInvoiceEnd.HasAssociateLabel = False
        Me.qdpInvoiceEnd.Location = New System.Drawing.Point(605, 13)
        Me.qdpInvoiceEnd.Name = "qdpInvoiceEnd"
        Me.qdpInvoiceEnd.Size = New System.Drawing.Size(93, 20)
        Me.qdpInvoiceEnd.Style = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDatePickerStyle.Standard
        Me.qdpInvoiceEnd.TabIndex = 21
        Me.qdpInvoiceEnd.TabStop = False
        Me.qdpInvoiceEnd.Value = New Date(2011, 3, 22, 0, 0, 0, 0)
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
        Me.qtbBatchLo.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Text
        Me.qtbBatchLo.Editable = True
        Me.qtbBatchLo.EnforceLowerCase = False
        Me.qtbBatchLo.EnforceNormalCase = False
        Me.qtbBatchLo.EnforceUpperCase = False
        Me.qtbBatchLo.HasAssociateLabel = False
        Me.qtbBatchLo.Location = New System.Drawing.Point(137, 72)
        Me.qtbBatchLo.MaxLength = 4
        Me.qtbBatchLo.MoneyPrecision = 2
        Me.qtbBatchLo.Name = "qtbBatchLo"
        Me.qtbBatchLo.Size = New System.Drawing.Size(79, 20)
        Me.qtbBatchLo.StripTabsAndNewlinesFromClipboardText = False
        Me.qtbBatchLo.StripTabsFromClipboardText = True
        Me.qtbBatchLo.TabIndex = 9
        '
        'TeltanorLabel8
        '
        Me.TeltanorLabel8.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel8.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel8.BorderWidth = 1.3!
        Me.TeltanorLabel8.Location = New System.Drawing.Point(346, 44)
        Me.TeltanorLabel8.Name = "TeltanorLabel8"
        Me.TeltanorLabel8.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel8.Size = New System.Drawing.Size(136, 20)
        Me.TeltanorLabel8.TabIndex = 22
        Me.TeltanorLabel8.Text = "Date Entered Range:"
        Me.TeltanorLabel8.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.TeltanorLabel8.WillDrawBorder = True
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
        Me.qdpPaidEnd.DateOnError = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateOnErrorSpecs.None
        Me.qdpPaidEnd.DateOnScreen = New Date(2011, 3, 22, 0, 0, 0, 0)
        Me.qdpPaidEnd.DateTimeFormat = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateTimeFormat.MMddyyyy
        Me.qdpPaidEnd.Editable = True
        Me.qdpPaidEnd.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.qdpPaidEnd.HasAssociateLabel = False
        Me.qdpPaidEnd.Location = New System.Drawing.Point(605, 72)
        Me.qdpPaidEnd.Name = "qdpPaidEnd"
        Me.qdpPaidEnd.Size = New System.Drawing.Size(93, 20)
        Me.qdpPaidEnd.Style = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDatePickerStyle.Standard
        Me.qdpPaidEnd.TabIndex = 29
        Me.qdpPaidEnd.TabStop = False
        Me.qdpPaidEnd.Value = New Date(2011, 3, 22, 0, 0, 0, 0)
        '
        'TeltanorLabel10
        '
        Me.TeltanorLabel10.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel10.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel10.BorderWidth = 1.3!
        Me.TeltanorLabel10.Location = New System.Drawing.Point(0, 73)
        Me.TeltanorLabel10.Name = "TeltanorLabel10"
        Me.TeltanorLabel10.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel10.Size = New System.Drawing.Size(136, 20)
        Me.TeltanorLabel10.TabIndex = 8
        Me.TeltanorLabel10.Text = "Batch # Range:"
        Me.TeltanorLabel10.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.TeltanorLabel10.WillDrawBorder = True
        '
        'qcbUnpaidVouchers
        '
        Me.qcbUnpaidVouchers.CheckAlign = System.Drawing.ContentAlignment.TopRight
        Me.qcbUnpaidVouchers.Editable = True
        Me.qcbUnpaidVouchers.Location = New System.Drawing.Point(577, 132)
        Me.qcbUnpaidVouchers.Name = "qcbUnpaidVouchers"
        Me.qcbUnpaidVouchers.Size = New System.Drawing.Size(119, 20)
        Me.qcbUnpaidVouchers.TabIndex = 34
        Me.qcbUnpaidVouchers.Text = "Unpaid Memos:"
        Me.qcbUnpaidVouchers.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.qcbUnpaidVouchers.UseVisualStyleBackColor = True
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
        Me.qdpPaidBegin.DateOnError = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateOnErrorSpecs.None
        Me.qdpPaidBegin.DateOnScreen = New Date(2011, 3, 22, 0, 0, 0, 0)
        Me.qdpPaidBegin.DateTimeFormat = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateTimeFormat.MMddyyyy
        Me.qdpPaidBegin.Editable = True
        Me.qdpPaidBegin.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.qdpPaidBegin.HasAssociateLabel = False
        Me.qdpPaidBegin.Location = New System.Drawing.Point(484, 72)
        Me.qdpPaidBegin.Name = "qdpPaidBegin"
        Me.qdpPaidBegin.Size = New System.Drawing.Size(93, 20)
        Me.qdpPaidBegin.Style = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDatePickerStyle.Standard
        Me.qdpPaidBegin.TabIndex = 27
        Me.qdpPaidBegin.TabStop = False
        Me.qdpPaidBegin.Value = New Date(2011, 3, 22, 0, 0, 0, 0)
        '
        'TeltanorLabel7
        '
        Me.TeltanorLabel7.AutoSize = True
        Me.TeltanorLabel7.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel7.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel7.BorderWidth = 1.3!
        Me.TeltanorLabel7.Location = New System.Drawing.Point(583, 15)
        Me.TeltanorLabel7.Name = "TeltanorLabel7"
        Me.TeltanorLabel7.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel7.Size = New System.Drawing.Size(16, 13)
        Me.TeltanorLabel7.TabIndex = 20
        Me.TeltanorLabel7.Text = "to"
        Me.TeltanorLabel7.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.TeltanorLabel7.WillDrawBorder = True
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
        Me.qtbVendorHi.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Text
        Me.qtbVendorHi.Editable = True
        Me.qtbVendorHi.EnforceLowerCase = False
        Me.qtbVendorHi.EnforceNormalCase = False
        Me.qtbVendorHi.EnforceUpperCase = False
        Me.qtbVendorHi.HasAssociateLabel = False
        Me.qtbVendorHi.Location = New System.Drawing.Point(249, 42)
        Me.qtbVendorHi.MaxLength = 6
        Me.qtbVendorHi.MoneyPrecision = 2
        Me.qtbVendorHi.Name = "qtbVendorHi"
        Me.qtbVendorHi.Size = New System.Drawing.Size(79, 20)
        Me.qtbVendorHi.StripTabsAndNewlinesFromClipboardText = False
        Me.qtbVendorHi.StripTabsFromClipboardText = True
        Me.qtbVendorHi.TabIndex = 7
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
        Me.qtbDescription.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Text
        Me.qtbDescription.Editable = True
        Me.qtbDescription.EnforceLowerCase = False
        Me.qtbDescription.EnforceNormalCase = False
        Me.qtbDescription.EnforceUpperCase = False
        Me.qtbDescription.HasAssociateLabel = False
        Me.qtbDescription.Location = New System.Drawing.Point(137, 130)
        Me.qtbDescription.MaxLength = 30
        Me.qtbDescription.MoneyPrecision = 2
        Me.qtbDescription.Name = "qtbDescription"
        Me.qtbDescription.Size = New System.Drawing.Size(336, 20)
        Me.qtbDescription.StripTabsAndNewlinesFromClipboardText = False
        Me.qtbDescription.StripTabsFromClipboardText = True
        Me.qtbDescription.TabIndex = 17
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
        Me.qdpInvoiceBegin.DateOnError = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateOnErrorSpecs.None
        Me.qdpInvoiceBegin.DateOnScreen = New Date(2011, 3, 22, 0, 0, 0, 0)
        Me.qdpInvoiceBegin.DateTimeFormat = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateTimeFormat.MMddyyyy
        Me.qdpInvoiceBegin.Editable = True
        Me.qdpInvoiceBegin.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.qdpInvoiceBegin.HasAssociateLabel = False
        Me.qdpInvoiceBegin.Location = New System.Drawing.Point(484, 13)
        Me.qdpInvoiceBegin.Name = "qdpInvoiceBegin"
        Me.qdpInvoiceBegin.Size = New System.Drawing.Size(93, 20)
        Me.qdpInvoiceBegin.Style = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDatePickerStyle.Standard
        Me.qdpInvoiceBegin.TabIndex = 19
        Me.qdpInvoiceBegin.TabStop = False
        Me.qdpInvoiceBegin.Value = New Date(2011, 3, 22, 0, 0, 0, 0)
        '
        'TeltanorLabel4
        '
        Me.TeltanorLabel4.AutoSize = True
        Me.TeltanorLabel4.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel4.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel4.BorderWidth = 1.3!
        Me.TeltanorLabel4.Location = New System.Drawing.Point(225, 44)
        Me.TeltanorLabel4.Name = "TeltanorLabel4"
        Me.TeltanorLabel4.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel4.Size = New System.Drawing.Size(16, 13)
        Me.TeltanorLabel4.TabIndex = 6
        Me.TeltanorLabel4.Text = "to"
        Me.TeltanorLabel4.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.TeltanorLabel4.WillDrawBorder = True
        '
        'TeltanorLabel5
        '
        Me.TeltanorLabel5.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel5.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel5.BorderWidth = 1.3!
        Me.TeltanorLabel5.Location = New System.Drawing.Point(0, 132)
        Me.TeltanorLabel5.Name = "TeltanorLabel5"
        Me.TeltanorLabel5.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel5.Size = New System.Drawing.Size(136, 20)
        Me.TeltanorLabel5.TabIndex = 16
        Me.TeltanorLabel5.Text = "Credit Memo Description:"
        Me.TeltanorLabel5.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.TeltanorLabel5.WillDrawBorder = True
        '
        'qtbPVHi
        '
        Me.qtbPVHi.AllowNegativeNumbers = False
        Me.qtbPVHi.AssociateLabel = Nothing
        Me.qtbPVHi.AssociateLabelAutoSize = False
        Me.qtbPVHi.AssociateLabelHighlightOnFocus = False
        Me.qtbPVHi.AssociateLabelPadding = 0
        Me.qtbPVHi.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.qtbPVHi.AssociateLabelText = Nothing
        Me.qtbPVHi.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbPVHi.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbPVHi.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbPVHi.ChangeBackColorOnFocus = True
        Me.qtbPVHi.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Text
        Me.qtbPVHi.Editable = True
        Me.qtbPVHi.EnforceLowerCase = False
        Me.qtbPVHi.EnforceNormalCase = False
        Me.qtbPVHi.EnforceUpperCase = False
        Me.qtbPVHi.HasAssociateLabel = False
        Me.qtbPVHi.Location = New System.Drawing.Point(249, 13)
        Me.qtbPVHi.MaxLength = 6
        Me.qtbPVHi.MoneyPrecision = 2
        Me.qtbPVHi.Name = "qtbPVHi"
        Me.qtbPVHi.Size = New System.Drawing.Size(79, 20)
        Me.qtbPVHi.StripTabsAndNewlinesFromClipboardText = False
        Me.qtbPVHi.StripTabsFromClipboardText = True
        Me.qtbPVHi.TabIndex = 3
        '
        'TeltanorLabel3
        '
        Me.TeltanorLabel3.AutoSize = True
        Me.TeltanorLabel3.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel3.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel3.BorderWidth = 1.3!
        Me.TeltanorLabel3.Location = New System.Drawing.Point(225, 15)
        Me.TeltanorLabel3.Name = "TeltanorLabel3"
        Me.TeltanorLabel3.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel3.Size = New System.Drawing.Size(16, 13)
        Me.TeltanorLabel3.TabIndex = 2
        Me.TeltanorLabel3.Text = "to"
        Me.TeltanorLabel3.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.TeltanorLabel3.WillDrawBorder = True
        '
        'TeltanorLabel2
        '
        Me.TeltanorLabel2.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel2.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel2.BorderWidth = 1.3!
        Me.TeltanorLabel2.Location = New System.Drawing.Point(0, 44)
        Me.TeltanorLabel2.Name = "TeltanorLabel2"
        Me.TeltanorLabel2.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel2.Size = New System.Drawing.Size(136, 20)
        Me.TeltanorLabel2.TabIndex = 4
        Me.TeltanorLabel2.Text = "Vendor # Range:"
        Me.TeltanorLabel2.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.TeltanorLabel2.WillDrawBorder = True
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
        Me.qtbVendorLo.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Text
        Me.qtbVendorLo.Editable = True
        Me.qtbVendorLo.EnforceLowerCase = False
        Me.qtbVendorLo.EnforceNormalCase = False
        Me.qtbVendorLo.EnforceUpperCase = False
        Me.qtbVendorLo.HasAssociateLabel = False
        Me.qtbVendorLo.Location = New System.Drawing.Point(137, 42)
        Me.qtbVendorLo.MaxLength = 6
        Me.qtbVendorLo.MoneyPrecision = 2
        Me.qtbVendorLo.Name = "qtbVendorLo"
        Me.qtbVendorLo.Size = New System.Drawing.Size(79, 20)
        Me.qtbVendorLo.StripTabsAndNewlinesFromClipboardText = False
        Me.qtbVendorLo.StripTabsFromClipboardText = True
        Me.qtbVendorLo.TabIndex = 5
        '
        'TeltanorLabel1
        '
        Me.TeltanorLabel1.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel1.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel1.BorderWidth = 1.3!
        Me.TeltanorLabel1.Location = New System.Drawing.Point(0, 15)
        Me.TeltanorLabel1.Name = "TeltanorLabel1"
        Me.TeltanorLabel1.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel1.Size = New System.Drawing.Size(136, 20)
        Me.TeltanorLabel1.TabIndex = 0
        Me.TeltanorLabel1.Text = "Credit Memo # Range:"
        Me.TeltanorLabel1.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.TeltanorLabel1.WillDrawBorder = True
        '
        'qtbPVLo
        '
        Me.qtbPVLo.AllowNegativeNumbers = False
        Me.qtbPVLo.AssociateLabel = Nothing
        Me.qtbPVLo.AssociateLabelAutoSize = False
        Me.qtbPVLo.AssociateLabelHighlightOnFocus = False
        Me.qtbPVLo.AssociateLabelPadding = 0
        Me.qtbPVLo.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.qtbPVLo.AssociateLabelText = Nothing
        Me.qtbPVLo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbPVLo.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbPVLo.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbPVLo.ChangeBackColorOnFocus = True
        Me.qtbPVLo.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Text
        Me.qtbPVLo.Editable = True
        Me.qtbPVLo.EnforceLowerCase = False
        Me.qtbPVLo.EnforceNormalCase = False
        Me.qtbPVLo.EnforceUpperCase = False
        Me.qtbPVLo.HasAssociateLabel = False
        Me.qtbPVLo.Location = New System.Drawing.Point(137, 13)
        Me.qtbPVLo.MaxLength = 6
        Me.qtbPVLo.MoneyPrecision = 2
        Me.qtbPVLo.Name = "qtbPVLo"
        Me.qtbPVLo.Size = New System.Drawing.Size(79, 20)
        Me.qtbPVLo.StripTabsAndNewlinesFromClipboardText = False
        Me.qtbPVLo.StripTabsFromClipboardText = True
        Me.qtbPVLo.TabIndex = 1
        '
        'TeltanorLabel6
        '
        Me.TeltanorLabel6.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel6.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel6.BorderWidth = 1.3!
        Me.TeltanorLabel6.Location = New System.Drawing.Point(346, 15)
        Me.TeltanorLabel6.Name = "TeltanorLabel6"
        Me.TeltanorLabel6.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel6.Size = New System.Drawing.Size(136, 20)
        Me.TeltanorLabel6.TabIndex = 18
        Me.TeltanorLabel6.Text = "Invoice Date Range:"
        Me.TeltanorLabel6.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.TeltanorLabel6.WillDrawBorder = True
        '
        'TeltanorLabel9
        '
        Me.TeltanorLabel9.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel9.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel9.BorderWidth = 1.3!
        Me.TeltanorLabel9.Location = New System.Drawing.Point(346, 73)
        Me.TeltanorLabel9.Name = "TeltanorLabel9"
        Me.TeltanorLabel9.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel9.Size = New System.Drawing.Size(136, 20)
        Me.TeltanorLabel9.TabIndex = 26
        Me.TeltanorLabel9.Text = "Date Paid Range:"
        Me.TeltanorLabel9.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.TeltanorLabel9.WillDrawBorder = True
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
        Me.qtbAuditID.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Text
        Me.qtbAuditID.Editable = True
        Me.qtbAuditID.EnforceLowerCase = False
        Me.qtbAuditID.EnforceNormalCase = False
        Me.qtbAuditID.EnforceUpperCase = False
        Me.qtbAuditID.HasAssociateLabel = False
        Me.qtbAuditID.Location = New System.Drawing.Point(249, 101)
        Me.qtbAuditID.MaxLength = 4
        Me.qtbAuditID.MoneyPrecision = 2
        Me.qtbAuditID.Name = "qtbAuditID"
        Me.qtbAuditID.Size = New System.Drawing.Size(79, 20)
        Me.qtbAuditID.StripTabsAndNewlinesFromClipboardText = False
        Me.qtbAuditID.StripTabsFromClipboardText = True
        Me.qtbAuditID.TabIndex = 15
        '
        'qlAuditID
        '
        Me.qlAuditID.BorderColor = System.Drawing.Color.Blue
        Me.qlAuditID.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlAuditID.BorderWidth = 1.3!
        Me.qlAuditID.Location = New System.Drawing.Point(192, 102)
        Me.qlAuditID.Name = "qlAuditID"
        Me.qlAuditID.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlAuditID.Size = New System.Drawing.Size(56, 20)
        Me.qlAuditID.TabIndex = 14
        Me.qlAuditID.Text = "Audit ID:"
        Me.qlAuditID.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.qlAuditID.WillDrawBorder = True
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
        Me.qdpPaymentDueEnd.DateOnError = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateOnErrorSpecs.None
        Me.qdpPaymentDueEnd.DateOnScreen = New Date(2011, 3, 22, 0, 0, 0, 0)
        Me.qdpPaymentDueEnd.DateTimeFormat = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateTimeFormat.MMddyyyy
        Me.qdpPaymentDueEnd.Editable = True
        Me.qdpPaymentDueEnd.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.qdpPaymentDueEnd.HasAssociateLabel = False
        Me.qdpPaymentDueEnd.Location = New System.Drawing.Point(605, 101)
        Me.qdpPaymentDueEnd.Name = "qdpPaymentDueEnd"
        Me.qdpPaymentDueEnd.Size = New System.Drawing.Size(93, 20)
        Me.qdpPaymentDueEnd.Style = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDatePickerStyle.Standard
        Me.qdpPaymentDueEnd.TabIndex = 33
        Me.qdpPaymentDueEnd.TabStop = False
        Me.qdpPaymentDueEnd.Value = New Date(2011, 3, 22, 0, 0, 0, 0)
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
        Me.qdpPaymentDueBegin.DateOnError = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateOnErrorSpecs.None
        Me.qdpPaymentDueBegin.DateOnScreen = New Date(2011, 3, 22, 0, 0, 0, 0)
        Me.qdpPaymentDueBegin.DateTimeFormat = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateTimeFormat.MMddyyyy
        Me.qdpPaymentDueBegin.Editable = True
        Me.qdpPaymentDueBegin.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.qdpPaymentDueBegin.HasAssociateLabel = False
        Me.qdpPaymentDueBegin.Location = New System.Drawing.Point(484, 101)
        Me.qdpPaymentDueBegin.Name = "qdpPaymentDueBegin"
        Me.qdpPaymentDueBegin.Size = New System.Drawing.Size(93, 20)
        Me.qdpPaymentDueBegin.Style = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDatePickerStyle.Standard
        Me.qdpPaymentDueBegin.TabIndex = 31
        Me.qdpPaymentDueBegin.TabStop = False
        Me.qdpPaymentDueBegin.Value = New Date(2011, 3, 22, 0, 0, 0, 0)
        '
        'TeltanorLabel15
        '
        Me.TeltanorLabel15.AutoSize = True
        Me.TeltanorLabel15.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel15.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel15.BorderWidth = 1.3!
        Me.TeltanorLabel15.Location = New System.Drawing.Point(583, 102)
        Me.TeltanorLabel15.Name = "TeltanorLabel15"
        Me.TeltanorLabel15.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel15.Size = New System.Drawing.Size(16, 13)
        Me.TeltanorLabel15.TabIndex = 32
        Me.TeltanorLabel15.Text = "to"
        Me.TeltanorLabel15.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.TeltanorLabel15.WillDrawBorder = True
        '
        'TeltanorLabel16
        '
        Me.TeltanorLabel16.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel16.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel16.BorderWidth = 1.3!
        Me.TeltanorLabel16.Location = New System.Drawing.Point(346, 102)
        Me.TeltanorLabel16.Name = "TeltanorLabel16"
        Me.TeltanorLabel16.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel16.Size = New System.Drawing.Size(136, 20)
        Me.TeltanorLabel16.TabIndex = 30
        Me.TeltanorLabel16.Text = "Payment Due Range:"
        Me.TeltanorLabel16.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.TeltanorLabel16.WillDrawBorder = True
        '
        'lblFY
        '
        Me.lblFY.BorderColor = System.Drawing.Color.Blue
        Me.lblFY.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.lblFY.BorderWidth = 1.3!
        Me.lblFY.Location = New System.Drawing.Point(0, 102)
        Me.lblFY.Name = "lblFY"
        Me.lblFY.OnFocusForeColor = System.Drawing.Color.Blue
        Me.lblFY.Size = New System.Drawing.Size(136, 20)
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
        Me.qcbFY.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.Both
        Me.qcbFY.HasAssociateLabel = False
        Me.qcbFY.IsMasterFile = False
        Me.qcbFY.Location = New System.Drawing.Point(137, 101)
        Me.qcbFY.Name = "qcbFY"
        Me.qcbFY.Size = New System.Drawing.Size(53, 21)
        Me.qcbFY.TabIndex = 13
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
        Me.qlSize2.Location = New System.Drawing.Point(685, 0)
        Me.qlSize2.Margin = New System.Windows.Forms.Padding(0)
        Me.qlSize2.Name = "qlSize2"
        Me.qlSize2.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlSize2.Size = New System.Drawing.Size(14, 14)
        Me.qlSize2.TabIndex = 38
        Me.qlSize2.Visible = False
        Me.qlSize2.WillDrawBorder = True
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
        Me.qlSize1.Location = New System.Drawing.Point(0, 140)
        Me.qlSize1.Margin = New System.Windows.Forms.Padding(0)
        Me.qlSize1.Name = "qlSize1"
        Me.qlSize1.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlSize1.Size = New System.Drawing.Size(14, 14)
        Me.qlSize1.TabIndex = 37
        Me.qlSize1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.qlSize1.Visible = False
        Me.qlSize1.WillDrawBorder = True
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
        Me.TeltanorTextBox1.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Text
        Me.TeltanorTextBox1.Editable = True
        Me.TeltanorTextBox1.EnforceLowerCase = False
        Me.TeltanorTextBox1.EnforceNormalCase = False
        Me.TeltanorTextBox1.EnforceUpperCase = False
        Me.TeltanorTextBox1.HasAssociateLabel = False
        Me.TeltanorTextBox1.Location = New System.Drawing.Point(1546, -89)
        Me.TeltanorTextBox1.MaxLength = 6
        Me.TeltanorTextBox1.MoneyPrecision = 2
        Me.TeltanorTextBox1.Name = "TeltanorTextBox1"
        Me.TeltanorTextBox1.Size = New System.Drawing.Size(79, 20)
        Me.TeltanorTextBox1.StripTabsAndNewlinesFromClipboardText = False
        Me.TeltanorTextBox1.StripTabsFromClipboardText = True
        Me.TeltanorTextBox1.TabIndex = 1
        '
        'ucCreditmemos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.qlSize2)
        Me.Controls.Add(Me.qlSize1)
        Me.Controls.Add(Me.lblFY)
        Me.Controls.Add(Me.qcbFY)
        Me.Controls.Add(Me.qdpPaymentDueBegin)
        Me.Controls.Add(Me.qdpPaymentDueEnd)
        Me.Controls.Add(Me.TeltanorLabel15)
        Me.Controls.Add(Me.TeltanorLabel16)
        Me.Controls.Add(Me.qdpEnteredEnd)
        Me.Controls.Add(Me.TeltanorLabel13)
        Me.Controls.Add(Me.TeltanorLabel12)
        Me.Controls.Add(Me.qdpEnteredBegin)
        Me.Controls.Add(Me.qtbBatchHi)
        Me.Controls.Add(Me.qdpInvoiceEnd)
        Me.Controls.Add(Me.qtbBatchLo)
        Me.Controls.Add(Me.TeltanorLabel8)
        Me.Controls.Add(Me.TeltanorLabel10)
        Me.Controls.Add(Me.TeltanorLabel7)
        Me.Controls.Add(Me.qdpInvoiceBegin)
        Me.Controls.Add(Me.TeltanorLabel4)
        Me.Controls.Add(Me.qdpPaidEnd)
        Me.Controls.Add(Me.TeltanorLabel3)
        Me.Controls.Add(Me.qdpPaidBegin)
        Me.Controls.Add(Me.TeltanorLabel14)
        Me.Controls.Add(Me.qtbVendorHi)
        Me.Controls.Add(Me.qtbDescription)
        Me.Controls.Add(Me.qtbPVHi)
        Me.Controls.Add(Me.TeltanorLabel2)
        Me.Controls.Add(Me.qtbVendorLo)
        Me.Controls.Add(Me.qtbPVLo)
        Me.Controls.Add(Me.TeltanorTextBox1)
        Me.Controls.Add(Me.TeltanorLabel6)
        Me.Controls.Add(Me.TeltanorLabel9)
        Me.Controls.Add(Me.TeltanorLabel1)
        Me.Controls.Add(Me.TeltanorLabel5)
        Me.Controls.Add(Me.qtbAuditID)
        Me.Controls.Add(Me.qcbUnpaidVouchers)
        Me.Controls.Add(Me.qlAuditID)
        Me.Name = "ucCreditmemos"
        Me.Size = New System.Drawing.Size(698, 153)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents qdpEnteredEnd As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
    Friend WithEvents TeltanorLabel13 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel12 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qdpEnteredBegin As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
    Friend WithEvents qtbBatchHi As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel14 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qdpInvoiceEnd As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
    Friend WithEvents qtbBatchLo As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel8 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qdpPaidEnd As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
    Friend WithEvents TeltanorLabel10 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qcbUnpaidVouchers As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents qdpPaidBegin As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
    Friend WithEvents TeltanorLabel7 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qtbVendorHi As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents qtbDescription As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents qdpInvoiceBegin As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
    Friend WithEvents TeltanorLabel4 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel5 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qtbPVHi As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel3 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel2 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qtbVendorLo As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel1 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qtbPVLo As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel6 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel9 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qtbAuditID As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents qlAuditID As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qdpPaymentDueEnd As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
    Friend WithEvents qdpPaymentDueBegin As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
    Friend WithEvents TeltanorLabel15 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel16 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents lblFY As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qcbFY As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents qlSize2 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qlSize1 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorTextBox1 As TELTANORSystem.GUI.Controls.TELTANORTextBox

End Class
