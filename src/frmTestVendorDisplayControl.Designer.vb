<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTestVendorDisplayControl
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
        Me.btnSetVendorNumber = New System.Windows.Forms.Button()
        Me.txtVennum = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnGetVendorNumber = New System.Windows.Forms.Button()
        Me.btnGetCurrVendor = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtEvent = New System.Windows.Forms.TextBox()
        Me.txtAddr = New System.Windows.Forms.TextBox()
        Me.chkEnable = New System.Windows.Forms.CheckBox()
        Me.chkAllowRCVendor = New System.Windows.Forms.CheckBox()
        Me.chkAllowOnlyRCVendor = New System.Windows.Forms.CheckBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnTransparent = New System.Windows.Forms.Button()
        Me.btnDiscount = New System.Windows.Forms.Button()
        Me.txtDiscount = New System.Windows.Forms.TextBox()
        Me.chkShowRemitOnly = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkVendorLookupVisible = New System.Windows.Forms.CheckBox()
        Me.chkShowWithholdMsgTest = New System.Windows.Forms.CheckBox()
        Me.UcVendorDisplay1 = New CybeLia.ucVendorDisplay()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnSetVendorNumber
        '
        Me.btnSetVendorNumber.Location = New System.Drawing.Point(173, 26)
        Me.btnSetVendorNumber.Name = "btnSetVendorNumber"
        Me.btnSetVendorNumber.Size = New System.Drawing.Size(46, 23)
        Me.btnSetVendorNumber.TabIndex = 5
        Me.btnSetVendorNumber.Text = "Set"
        Me.btnSetVendorNumber.UseVisualStyleBackColor = True
        '
        'txtVennum
        '
        Me.txtVennum.Location = New System.Drawing.Point(63, 27)
        Me.txtVennum.Name = "txtVennum"
        Me.txtVennum.Size = New System.Drawing.Size(67, 20)
        Me.txtVennum.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(59, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(108, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Vendor Number/Addr"
        '
        'btnGetVendorNumber
        '
        Me.btnGetVendorNumber.Location = New System.Drawing.Point(10, 26)
        Me.btnGetVendorNumber.Name = "btnGetVendorNumber"
        Me.btnGetVendorNumber.Size = New System.Drawing.Size(46, 23)
        Me.btnGetVendorNumber.TabIndex = 1
        Me.btnGetVendorNumber.Text = "Get"
        Me.btnGetVendorNumber.UseVisualStyleBackColor = True
        '
        'btnGetCurrVendor
        '
        Me.btnGetCurrVendor.Location = New System.Drawing.Point(239, 154)
        Me.btnGetCurrVendor.Name = "btnGetCurrVendor"
        Me.btnGetCurrVendor.Size = New System.Drawing.Size(113, 23)
        Me.btnGetCurrVendor.TabIndex = 4
        Me.btnGetCurrVendor.Text = "Get Curr Vendor"
        Me.btnGetCurrVendor.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(9, 262)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(93, 13)
        Me.Label10.TabIndex = 10
        Me.Label10.Text = "Events/Messages"
        '
        'txtEvent
        '
        Me.txtEvent.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEvent.Location = New System.Drawing.Point(12, 279)
        Me.txtEvent.Multiline = True
        Me.txtEvent.Name = "txtEvent"
        Me.txtEvent.Size = New System.Drawing.Size(617, 374)
        Me.txtEvent.TabIndex = 11
        '
        'txtAddr
        '
        Me.txtAddr.Location = New System.Drawing.Point(140, 27)
        Me.txtAddr.Name = "txtAddr"
        Me.txtAddr.Size = New System.Drawing.Size(27, 20)
        Me.txtAddr.TabIndex = 4
        '
        'chkEnable
        '
        Me.chkEnable.AutoSize = True
        Me.chkEnable.Checked = True
        Me.chkEnable.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkEnable.Location = New System.Drawing.Point(358, 158)
        Me.chkEnable.Name = "chkEnable"
        Me.chkEnable.Size = New System.Drawing.Size(59, 17)
        Me.chkEnable.TabIndex = 6
        Me.chkEnable.Text = "Enable"
        Me.chkEnable.UseVisualStyleBackColor = True
        '
        'chkAllowRCVendor
        '
        Me.chkAllowRCVendor.AutoSize = True
        Me.chkAllowRCVendor.Location = New System.Drawing.Point(358, 179)
        Me.chkAllowRCVendor.Name = "chkAllowRCVendor"
        Me.chkAllowRCVendor.Size = New System.Drawing.Size(106, 17)
        Me.chkAllowRCVendor.TabIndex = 7
        Me.chkAllowRCVendor.Text = "Allow RC Vendor"
        Me.chkAllowRCVendor.UseVisualStyleBackColor = True
        '
        'chkAllowOnlyRCVendor
        '
        Me.chkAllowOnlyRCVendor.AutoSize = True
        Me.chkAllowOnlyRCVendor.Location = New System.Drawing.Point(358, 202)
        Me.chkAllowOnlyRCVendor.Name = "chkAllowOnlyRCVendor"
        Me.chkAllowOnlyRCVendor.Size = New System.Drawing.Size(130, 17)
        Me.chkAllowOnlyRCVendor.TabIndex = 8
        Me.chkAllowOnlyRCVendor.Text = "Allow Only RC Vendor"
        Me.chkAllowOnlyRCVendor.UseVisualStyleBackColor = True
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 20000
        Me.ToolTip1.InitialDelay = 500
        Me.ToolTip1.IsBalloon = True
        Me.ToolTip1.ReshowDelay = 100
        Me.ToolTip1.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.ToolTip1.ToolTipTitle = "Diogenes of Sinope"
        '
        'btnTransparent
        '
        Me.btnTransparent.Location = New System.Drawing.Point(239, 178)
        Me.btnTransparent.Name = "btnTransparent"
        Me.btnTransparent.Size = New System.Drawing.Size(113, 23)
        Me.btnTransparent.TabIndex = 5
        Me.btnTransparent.Text = "Transparent Bkg"
        Me.btnTransparent.UseVisualStyleBackColor = True
        '
        'btnDiscount
        '
        Me.btnDiscount.Location = New System.Drawing.Point(8, 207)
        Me.btnDiscount.Name = "btnDiscount"
        Me.btnDiscount.Size = New System.Drawing.Size(113, 23)
        Me.btnDiscount.TabIndex = 2
        Me.btnDiscount.Text = "Discount % -->"
        Me.btnDiscount.UseVisualStyleBackColor = True
        '
        'txtDiscount
        '
        Me.txtDiscount.Location = New System.Drawing.Point(127, 209)
        Me.txtDiscount.Name = "txtDiscount"
        Me.txtDiscount.Size = New System.Drawing.Size(67, 20)
        Me.txtDiscount.TabIndex = 3
        '
        'chkShowRemitOnly
        '
        Me.chkShowRemitOnly.AutoSize = True
        Me.chkShowRemitOnly.Location = New System.Drawing.Point(494, 158)
        Me.chkShowRemitOnly.Name = "chkShowRemitOnly"
        Me.chkShowRemitOnly.Size = New System.Drawing.Size(107, 17)
        Me.chkShowRemitOnly.TabIndex = 9
        Me.chkShowRemitOnly.Text = "Show Remit Only"
        Me.chkShowRemitOnly.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.btnGetVendorNumber)
        Me.GroupBox1.Controls.Add(Me.txtAddr)
        Me.GroupBox1.Controls.Add(Me.txtVennum)
        Me.GroupBox1.Controls.Add(Me.btnSetVendorNumber)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 149)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(227, 52)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        '
        'chkVendorLookupVisible
        '
        Me.chkVendorLookupVisible.AutoSize = True
        Me.chkVendorLookupVisible.Checked = True
        Me.chkVendorLookupVisible.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkVendorLookupVisible.Location = New System.Drawing.Point(494, 181)
        Me.chkVendorLookupVisible.Name = "chkVendorLookupVisible"
        Me.chkVendorLookupVisible.Size = New System.Drawing.Size(132, 17)
        Me.chkVendorLookupVisible.TabIndex = 12
        Me.chkVendorLookupVisible.Text = "Vendor Lookup Visible"
        Me.chkVendorLookupVisible.UseVisualStyleBackColor = True
        '
        'chkShowWithholdMsgTest
        '
        Me.chkShowWithholdMsgTest.AutoSize = True
        Me.chkShowWithholdMsgTest.Location = New System.Drawing.Point(494, 202)
        Me.chkShowWithholdMsgTest.Name = "chkShowWithholdMsgTest"
        Me.chkShowWithholdMsgTest.Size = New System.Drawing.Size(136, 17)
        Me.chkShowWithholdMsgTest.TabIndex = 13
        Me.chkShowWithholdMsgTest.Text = "ShowWithholdMsgTest"
        Me.chkShowWithholdMsgTest.UseVisualStyleBackColor = True
        '
        'UcVendorDisplay1
        '
        Me.UcVendorDisplay1.BackColor = System.Drawing.Color.DarkSeaGreen
        Me.UcVendorDisplay1.Location = New System.Drawing.Point(6, 11)
        Me.UcVendorDisplay1.Name = "UcVendorDisplay1"
        Me.UcVendorDisplay1.Size = New System.Drawing.Size(621, 133)
        Me.UcVendorDisplay1.TabIndex = 0
        '
        'frmTestVendorDisplayControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(640, 666)
        Me.Controls.Add(Me.chkShowWithholdMsgTest)
        Me.Controls.Add(Me.chkVendorLookupVisible)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.txtDiscount)
        Me.Controls.Add(Me.btnDiscount)
        Me.Controls.Add(Me.UcVendorDisplay1)
        Me.Controls.Add(Me.btnTransparent)
        Me.Controls.Add(Me.chkShowRemitOnly)
        Me.Controls.Add(Me.chkAllowOnlyRCVendor)
        Me.Controls.Add(Me.chkAllowRCVendor)
        Me.Controls.Add(Me.chkEnable)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.btnGetCurrVendor)
        Me.Controls.Add(Me.txtEvent)
        Me.Name = "frmTestVendorDisplayControl"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmTestVendorDisplayControl (Demonstrates ucVendorDisplay calls)"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnSetVendorNumber As System.Windows.Forms.Button
    Friend WithEvents txtVennum As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnGetVendorNumber As System.Windows.Forms.Button
    Friend WithEvents btnGetCurrVendor As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtEvent As System.Windows.Forms.TextBox
    Friend WithEvents txtAddr As System.Windows.Forms.TextBox
    Friend WithEvents chkEnable As System.Windows.Forms.CheckBox
    Friend WithEvents chkAllowRCVendor As System.Windows.Forms.CheckBox
    Friend WithEvents chkAllowOnlyRCVendor As System.Windows.Forms.CheckBox
    Friend WithEvents UcVendorDisplay1 As CybeLia.ucVendorDisplay
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnTransparent As System.Windows.Forms.Button
    Friend WithEvents btnDiscount As System.Windows.Forms.Button
    Friend WithEvents txtDiscount As System.Windows.Forms.TextBox
    Friend WithEvents chkShowRemitOnly As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chkVendorLookupVisible As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowWithholdMsgTest As System.Windows.Forms.CheckBox
End Class
