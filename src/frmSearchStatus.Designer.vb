<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSearchStatus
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
        Me.grpStatus = New System.Windows.Forms.GroupBox()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.RefreshToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.picPOp = New System.Windows.Forms.PictureBox()
        Me.picPOs = New System.Windows.Forms.PictureBox()
        Me.picPVp = New System.Windows.Forms.PictureBox()
        Me.picPVs = New System.Windows.Forms.PictureBox()
        Me.picTCp = New System.Windows.Forms.PictureBox()
        Me.picTCs = New System.Windows.Forms.PictureBox()
        Me.picCMp = New System.Windows.Forms.PictureBox()
        Me.picCMs = New System.Windows.Forms.PictureBox()
        Me.picRCp = New System.Windows.Forms.PictureBox()
        Me.picRCs = New System.Windows.Forms.PictureBox()
        Me.picEPp = New System.Windows.Forms.PictureBox()
        Me.picEPs = New System.Windows.Forms.PictureBox()
        Me.picCLp = New System.Windows.Forms.PictureBox()
        Me.picCLs = New System.Windows.Forms.PictureBox()
        Me.picLBp = New System.Windows.Forms.PictureBox()
        Me.picLBs = New System.Windows.Forms.PictureBox()
        Me.picBatchp = New System.Windows.Forms.PictureBox()
        Me.picBatchs = New System.Windows.Forms.PictureBox()
        Me.picVendorp = New System.Windows.Forms.PictureBox()
        Me.picVendors = New System.Windows.Forms.PictureBox()
        Me.picTMp = New System.Windows.Forms.PictureBox()
        Me.picTMs = New System.Windows.Forms.PictureBox()
        Me.lblBatch = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.lblVendor = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.lblTM = New System.Windows.Forms.Label()
        Me.lblLB = New System.Windows.Forms.Label()
        Me.lblCL = New System.Windows.Forms.Label()
        Me.lblEP = New System.Windows.Forms.Label()
        Me.lblRC = New System.Windows.Forms.Label()
        Me.lblCM = New System.Windows.Forms.Label()
        Me.lblTC = New System.Windows.Forms.Label()
        Me.lblPV = New System.Windows.Forms.Label()
        Me.lblPO = New System.Windows.Forms.Label()
        Me.chkPin = New System.Windows.Forms.CheckBox()
        Me.HScrollBar1 = New System.Windows.Forms.HScrollBar()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.qtbServerCallLog = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.btnAutoRefreshLog = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.btnClearServerCallLog = New System.Windows.Forms.Button()
        Me.qchkLatestOnTop = New TELTANORSystem.GUI.Controls.TELTANORCheckBox()
        Me.qlLogLength = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qtbFind = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.qlFind = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.btnRefresh = New System.Windows.Forms.Button()
        Me.picCall = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.grpStatus.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.picPOp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picPOs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picPVp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picPVs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picTCp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picTCs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picCMp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picCMs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picRCp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picRCs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picEPp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picEPs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picCLp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picCLs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picLBp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picLBs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picBatchp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picBatchs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picVendorp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picVendors, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picTMp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picTMs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picCall, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpStatus
        '
        Me.grpStatus.BackColor = System.Drawing.Color.PowderBlue
        Me.grpStatus.ContextMenuStrip = Me.ContextMenuStrip1
        Me.grpStatus.Controls.Add(Me.Label1)
        Me.grpStatus.Controls.Add(Me.picCall)
        Me.grpStatus.Controls.Add(Me.picPOp)
        Me.grpStatus.Controls.Add(Me.picPOs)
        Me.grpStatus.Controls.Add(Me.picPVp)
        Me.grpStatus.Controls.Add(Me.picPVs)
        Me.grpStatus.Controls.Add(Me.picTCp)
        Me.grpStatus.Controls.Add(Me.picTCs)
        Me.grpStatus.Controls.Add(Me.picCMp)
        Me.grpStatus.Controls.Add(Me.picCMs)
        Me.grpStatus.Controls.Add(Me.picRCp)
        Me.grpStatus.Controls.Add(Me.picRCs)
        Me.grpStatus.Controls.Add(Me.picEPp)
        Me.grpStatus.Controls.Add(Me.picEPs)
        Me.grpStatus.Controls.Add(Me.picCLp)
        Me.grpStatus.Controls.Add(Me.picCLs)
        Me.grpStatus.Controls.Add(Me.picLBp)
        Me.grpStatus.Controls.Add(Me.picLBs)
        Me.grpStatus.Controls.Add(Me.picBatchp)
        Me.grpStatus.Controls.Add(Me.picBatchs)
        Me.grpStatus.Controls.Add(Me.picVendorp)
        Me.grpStatus.Controls.Add(Me.picVendors)
        Me.grpStatus.Controls.Add(Me.picTMp)
        Me.grpStatus.Controls.Add(Me.picTMs)
        Me.grpStatus.Controls.Add(Me.lblBatch)
        Me.grpStatus.Controls.Add(Me.Label13)
        Me.grpStatus.Controls.Add(Me.lblVendor)
        Me.grpStatus.Controls.Add(Me.Label12)
        Me.grpStatus.Controls.Add(Me.lblTM)
        Me.grpStatus.Controls.Add(Me.lblLB)
        Me.grpStatus.Controls.Add(Me.lblCL)
        Me.grpStatus.Controls.Add(Me.lblEP)
        Me.grpStatus.Controls.Add(Me.lblRC)
        Me.grpStatus.Controls.Add(Me.lblCM)
        Me.grpStatus.Controls.Add(Me.lblTC)
        Me.grpStatus.Controls.Add(Me.lblPV)
        Me.grpStatus.Controls.Add(Me.lblPO)
        Me.grpStatus.Location = New System.Drawing.Point(7, 24)
        Me.grpStatus.Name = "grpStatus"
        Me.grpStatus.Size = New System.Drawing.Size(156, 236)
        Me.grpStatus.TabIndex = 10
        Me.grpStatus.TabStop = False
        Me.grpStatus.Text = "Search/Processing Status"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RefreshToolStripMenuItem, Me.ExitToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(166, 48)
        '
        'RefreshToolStripMenuItem
        '
        Me.RefreshToolStripMenuItem.Name = "RefreshToolStripMenuItem"
        Me.RefreshToolStripMenuItem.Size = New System.Drawing.Size(165, 22)
        Me.RefreshToolStripMenuItem.Text = "Refresh APTMNT"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.ShortcutKeyDisplayString = "F12"
        Me.ExitToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F12
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(165, 22)
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'picPOp
        '
        Me.picPOp.BackColor = System.Drawing.Color.LimeGreen
        Me.picPOp.Location = New System.Drawing.Point(97, 37)
        Me.picPOp.Name = "picPOp"
        Me.picPOp.Size = New System.Drawing.Size(25, 10)
        Me.picPOp.TabIndex = 10
        Me.picPOp.TabStop = False
        Me.picPOp.Visible = False
        '
        'picPOs
        '
        Me.picPOs.BackColor = System.Drawing.Color.LimeGreen
        Me.picPOs.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picPOs.Location = New System.Drawing.Point(35, 37)
        Me.picPOs.Name = "picPOs"
        Me.picPOs.Size = New System.Drawing.Size(25, 10)
        Me.picPOs.TabIndex = 20
        Me.picPOs.TabStop = False
        Me.picPOs.Visible = False
        '
        'picPVp
        '
        Me.picPVp.BackColor = System.Drawing.Color.LimeGreen
        Me.picPVp.Location = New System.Drawing.Point(97, 51)
        Me.picPVp.Name = "picPVp"
        Me.picPVp.Size = New System.Drawing.Size(25, 10)
        Me.picPVp.TabIndex = 9
        Me.picPVp.TabStop = False
        Me.picPVp.Visible = False
        '
        'picPVs
        '
        Me.picPVs.BackColor = System.Drawing.Color.LimeGreen
        Me.picPVs.Location = New System.Drawing.Point(35, 51)
        Me.picPVs.Name = "picPVs"
        Me.picPVs.Size = New System.Drawing.Size(25, 10)
        Me.picPVs.TabIndex = 19
        Me.picPVs.TabStop = False
        Me.picPVs.Visible = False
        '
        'picTCp
        '
        Me.picTCp.BackColor = System.Drawing.Color.LimeGreen
        Me.picTCp.Location = New System.Drawing.Point(97, 65)
        Me.picTCp.Name = "picTCp"
        Me.picTCp.Size = New System.Drawing.Size(25, 10)
        Me.picTCp.TabIndex = 8
        Me.picTCp.TabStop = False
        Me.picTCp.Visible = False
        '
        'picTCs
        '
        Me.picTCs.BackColor = System.Drawing.Color.LimeGreen
        Me.picTCs.Location = New System.Drawing.Point(35, 65)
        Me.picTCs.Name = "picTCs"
        Me.picTCs.Size = New System.Drawing.Size(25, 10)
        Me.picTCs.TabIndex = 18
        Me.picTCs.TabStop = False
        Me.picTCs.Visible = False
        '
        'picCMp
        '
        Me.picCMp.BackColor = System.Drawing.Color.LimeGreen
        Me.picCMp.Location = New System.Drawing.Point(97, 79)
        Me.picCMp.Name = "picCMp"
        Me.picCMp.Size = New System.Drawing.Size(25, 10)
        Me.picCMp.TabIndex = 7
        Me.picCMp.TabStop = False
        Me.picCMp.Visible = False
        '
        'picCMs
        '
        Me.picCMs.BackColor = System.Drawing.Color.LimeGreen
        Me.picCMs.Location = New System.Drawing.Point(35, 79)
        Me.picCMs.Name = "picCMs"
        Me.picCMs.Size = New System.Drawing.Size(25, 10)
        Me.picCMs.TabIndex = 17
        Me.picCMs.TabStop = False
        Me.picCMs.Visible = False
        '
        'picRCp
        '
        Me.picRCp.BackColor = System.Drawing.Color.LimeGreen
        Me.picRCp.Location = New System.Drawing.Point(97, 93)
        Me.picRCp.Name = "picRCp"
        Me.picRCp.Size = New System.Drawing.Size(25, 10)
        Me.picRCp.TabIndex = 6
        Me.picRCp.TabStop = False
        Me.picRCp.Visible = False
        '
        'picRCs
        '
        Me.picRCs.BackColor = System.Drawing.Color.LimeGreen
        Me.picRCs.Location = New System.Drawing.Point(35, 93)
        Me.picRCs.Name = "picRCs"
        Me.picRCs.Size = New System.Drawing.Size(25, 10)
        Me.picRCs.TabIndex = 16
        Me.picRCs.TabStop = False
        Me.picRCs.Visible = False
        '
        'picEPp
        '
        Me.picEPp.BackColor = System.Drawing.Color.LimeGreen
        Me.picEPp.Location = New System.Drawing.Point(97, 107)
        Me.picEPp.Name = "picEPp"
        Me.picEPp.Size = New System.Drawing.Size(25, 10)
        Me.picEPp.TabIndex = 5
        Me.picEPp.TabStop = False
        Me.picEPp.Visible = False
        '
        'picEPs
        '
        Me.picEPs.BackColor = System.Drawing.Color.LimeGreen
        Me.picEPs.Location = New System.Drawing.Point(35, 107)
        Me.picEPs.Name = "picEPs"
        Me.picEPs.Size = New System.Drawing.Size(25, 10)
        Me.picEPs.TabIndex = 15
        Me.picEPs.TabStop = False
        Me.picEPs.Visible = False
        '
        'picCLp
        '
        Me.picCLp.BackColor = System.Drawing.Color.LimeGreen
        Me.picCLp.Location = New System.Drawing.Point(97, 121)
        Me.picCLp.Name = "picCLp"
        Me.picCLp.Size = New System.Drawing.Size(25, 10)
        Me.picCLp.TabIndex = 4
        Me.picCLp.TabStop = False
        Me.picCLp.Visible = False
        '
        'picCLs
        '
        Me.picCLs.BackColor = System.Drawing.Color.LimeGreen
        Me.picCLs.Location = New System.Drawing.Point(35, 121)
        Me.picCLs.Name = "picCLs"
        Me.picCLs.Size = New System.Drawing.Size(25, 10)
        Me.picCLs.TabIndex = 14
        Me.picCLs.TabStop = False
        Me.picCLs.Visible = False
        '
        'picLBp
        '
        Me.picLBp.BackColor = System.Drawing.Color.LimeGreen
        Me.picLBp.Location = New System.Drawing.Point(97, 135)
        Me.picLBp.Name = "picLBp"
        Me.picLBp.Size = New System.Drawing.Size(25, 10)
        Me.picLBp.TabIndex = 3
        Me.picLBp.TabStop = False
        Me.picLBp.Visible = False
        '
        'picLBs
        '
        Me.picLBs.BackColor = System.Drawing.Color.LimeGreen
        Me.picLBs.Location = New System.Drawing.Point(35, 135)
        Me.picLBs.Name = "picLBs"
        Me.picLBs.Size = New System.Drawing.Size(25, 10)
        Me.picLBs.TabIndex = 13
        Me.picLBs.TabStop = False
        Me.picLBs.Visible = False
        '
        'picBatchp
        '
        Me.picBatchp.BackColor = System.Drawing.Color.LimeGreen
        Me.picBatchp.Location = New System.Drawing.Point(97, 177)
        Me.picBatchp.Name = "picBatchp"
        Me.picBatchp.Size = New System.Drawing.Size(25, 10)
        Me.picBatchp.TabIndex = 1
        Me.picBatchp.TabStop = False
        Me.picBatchp.Visible = False
        '
        'picBatchs
        '
        Me.picBatchs.BackColor = System.Drawing.Color.LimeGreen
        Me.picBatchs.Location = New System.Drawing.Point(35, 177)
        Me.picBatchs.Name = "picBatchs"
        Me.picBatchs.Size = New System.Drawing.Size(25, 10)
        Me.picBatchs.TabIndex = 11
        Me.picBatchs.TabStop = False
        Me.picBatchs.Visible = False
        '
        'picVendorp
        '
        Me.picVendorp.BackColor = System.Drawing.Color.LimeGreen
        Me.picVendorp.Location = New System.Drawing.Point(97, 163)
        Me.picVendorp.Name = "picVendorp"
        Me.picVendorp.Size = New System.Drawing.Size(25, 10)
        Me.picVendorp.TabIndex = 1
        Me.picVendorp.TabStop = False
        Me.picVendorp.Visible = False
        '
        'picVendors
        '
        Me.picVendors.BackColor = System.Drawing.Color.LimeGreen
        Me.picVendors.Location = New System.Drawing.Point(35, 163)
        Me.picVendors.Name = "picVendors"
        Me.picVendors.Size = New System.Drawing.Size(25, 10)
        Me.picVendors.TabIndex = 11
        Me.picVendors.TabStop = False
        Me.picVendors.Visible = False
        '
        'picTMp
        '
        Me.picTMp.BackColor = System.Drawing.Color.LimeGreen
        Me.picTMp.Location = New System.Drawing.Point(97, 149)
        Me.picTMp.Name = "picTMp"
        Me.picTMp.Size = New System.Drawing.Size(25, 10)
        Me.picTMp.TabIndex = 2
        Me.picTMp.TabStop = False
        Me.picTMp.Visible = False
        '
        'picTMs
        '
        Me.picTMs.BackColor = System.Drawing.Color.LimeGreen
        Me.picTMs.Location = New System.Drawing.Point(35, 149)
        Me.picTMs.Name = "picTMs"
        Me.picTMs.Size = New System.Drawing.Size(25, 10)
        Me.picTMs.TabIndex = 12
        Me.picTMs.TabStop = False
        Me.picTMs.Visible = False
        '
        'lblBatch
        '
        Me.lblBatch.Location = New System.Drawing.Point(61, 175)
        Me.lblBatch.Name = "lblBatch"
        Me.lblBatch.Size = New System.Drawing.Size(35, 14)
        Me.lblBatch.TabIndex = 12
        Me.lblBatch.Text = "BAT"
        Me.lblBatch.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(82, 20)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(59, 13)
        Me.Label13.TabIndex = 1
        Me.Label13.Text = "Processing"
        '
        'lblVendor
        '
        Me.lblVendor.Location = New System.Drawing.Point(61, 161)
        Me.lblVendor.Name = "lblVendor"
        Me.lblVendor.Size = New System.Drawing.Size(35, 14)
        Me.lblVendor.TabIndex = 11
        Me.lblVendor.Text = "VEN"
        Me.lblVendor.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(21, 20)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(55, 13)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "Searching"
        '
        'lblTM
        '
        Me.lblTM.Location = New System.Drawing.Point(61, 147)
        Me.lblTM.Name = "lblTM"
        Me.lblTM.Size = New System.Drawing.Size(35, 14)
        Me.lblTM.TabIndex = 10
        Me.lblTM.Text = "TM"
        Me.lblTM.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblLB
        '
        Me.lblLB.Location = New System.Drawing.Point(61, 133)
        Me.lblLB.Name = "lblLB"
        Me.lblLB.Size = New System.Drawing.Size(35, 14)
        Me.lblLB.TabIndex = 9
        Me.lblLB.Text = "LB"
        Me.lblLB.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCL
        '
        Me.lblCL.Location = New System.Drawing.Point(61, 119)
        Me.lblCL.Name = "lblCL"
        Me.lblCL.Size = New System.Drawing.Size(35, 14)
        Me.lblCL.TabIndex = 8
        Me.lblCL.Text = "CL"
        Me.lblCL.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblEP
        '
        Me.lblEP.Location = New System.Drawing.Point(61, 105)
        Me.lblEP.Name = "lblEP"
        Me.lblEP.Size = New System.Drawing.Size(35, 14)
        Me.lblEP.TabIndex = 7
        Me.lblEP.Text = "EP"
        Me.lblEP.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblRC
        '
        Me.lblRC.Location = New System.Drawing.Point(61, 91)
        Me.lblRC.Name = "lblRC"
        Me.lblRC.Size = New System.Drawing.Size(35, 14)
        Me.lblRC.TabIndex = 6
        Me.lblRC.Text = "RC"
        Me.lblRC.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCM
        '
        Me.lblCM.Location = New System.Drawing.Point(61, 77)
        Me.lblCM.Name = "lblCM"
        Me.lblCM.Size = New System.Drawing.Size(35, 14)
        Me.lblCM.TabIndex = 5
        Me.lblCM.Text = "CM"
        Me.lblCM.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTC
        '
        Me.lblTC.Location = New System.Drawing.Point(61, 63)
        Me.lblTC.Name = "lblTC"
        Me.lblTC.Size = New System.Drawing.Size(35, 14)
        Me.lblTC.TabIndex = 4
        Me.lblTC.Text = "TC"
        Me.lblTC.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPV
        '
        Me.lblPV.Location = New System.Drawing.Point(61, 49)
        Me.lblPV.Name = "lblPV"
        Me.lblPV.Size = New System.Drawing.Size(35, 14)
        Me.lblPV.TabIndex = 3
        Me.lblPV.Text = "PV"
        Me.lblPV.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPO
        '
        Me.lblPO.Location = New System.Drawing.Point(61, 35)
        Me.lblPO.Name = "lblPO"
        Me.lblPO.Size = New System.Drawing.Size(35, 14)
        Me.lblPO.TabIndex = 2
        Me.lblPO.Text = "PO"
        Me.lblPO.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkPin
        '
        Me.chkPin.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkPin.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.chkPin.Location = New System.Drawing.Point(142, 0)
        Me.chkPin.Name = "chkPin"
        Me.chkPin.Size = New System.Drawing.Size(24, 24)
        Me.chkPin.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.chkPin, "Keep on top of other windows")
        Me.chkPin.UseVisualStyleBackColor = True
        '
        'HScrollBar1
        '
        Me.HScrollBar1.LargeChange = 1
        Me.HScrollBar1.Location = New System.Drawing.Point(8, 3)
        Me.HScrollBar1.Minimum = 50
        Me.HScrollBar1.Name = "HScrollBar1"
        Me.HScrollBar1.Size = New System.Drawing.Size(131, 16)
        Me.HScrollBar1.TabIndex = 1
        Me.HScrollBar1.TabStop = True
        Me.ToolTip1.SetToolTip(Me.HScrollBar1, "Opacity")
        Me.HScrollBar1.Value = 100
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
        Me.ToolTip1.UseAnimation = False
        Me.ToolTip1.UseFading = False
        '
        'qtbServerCallLog
        '
        Me.qtbServerCallLog.AllowNegativeNumbers = False
        Me.qtbServerCallLog.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.qtbServerCallLog.AssociateLabel = Nothing
        Me.qtbServerCallLog.AssociateLabelAutoSize = False
        Me.qtbServerCallLog.AssociateLabelHighlightOnFocus = False
        Me.qtbServerCallLog.AssociateLabelPadding = 0
        Me.qtbServerCallLog.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.QSSCAPLP_PositionLeading
        Me.qtbServerCallLog.AssociateLabelText = Nothing
        Me.qtbServerCallLog.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbServerCallLog.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbServerCallLog.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbServerCallLog.ChangeBackColorOnFocus = True
        Me.qtbServerCallLog.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.QSSTSpec_DefaultSpec
        Me.qtbServerCallLog.Editable = True
        Me.qtbServerCallLog.EnforceLowerCase = False
        Me.qtbServerCallLog.EnforceNormalCase = False
        Me.qtbServerCallLog.EnforceUpperCase = False
        Me.qtbServerCallLog.HasAssociateLabel = False
        Me.qtbServerCallLog.HideSelection = False
        Me.qtbServerCallLog.Location = New System.Drawing.Point(172, 59)
        Me.qtbServerCallLog.MaxLength = 0
        Me.qtbServerCallLog.MoneyPrecision = 2
        Me.qtbServerCallLog.Multiline = True
        Me.qtbServerCallLog.Name = "qtbServerCallLog"
        Me.qtbServerCallLog.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.qtbServerCallLog.Size = New System.Drawing.Size(456, 278)
        Me.qtbServerCallLog.TabIndex = 7
        Me.qtbServerCallLog.WordWrap = False
        '
        'btnAutoRefreshLog
        '
        Me.btnAutoRefreshLog.BackColor = System.Drawing.Color.Moccasin
        Me.btnAutoRefreshLog.Location = New System.Drawing.Point(172, 1)
        Me.btnAutoRefreshLog.Name = "btnAutoRefreshLog"
        Me.btnAutoRefreshLog.Size = New System.Drawing.Size(179, 39)
        Me.btnAutoRefreshLog.TabIndex = 2
        Me.btnAutoRefreshLog.Text = "Auto-Refresh Server Call Log" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(2 second interval)"
        Me.btnAutoRefreshLog.UseVisualStyleBackColor = False
        '
        'Timer1
        '
        Me.Timer1.Interval = 2000
        '
        'btnClearServerCallLog
        '
        Me.btnClearServerCallLog.BackColor = System.Drawing.Color.SkyBlue
        Me.btnClearServerCallLog.Location = New System.Drawing.Point(528, 1)
        Me.btnClearServerCallLog.Name = "btnClearServerCallLog"
        Me.btnClearServerCallLog.Size = New System.Drawing.Size(100, 39)
        Me.btnClearServerCallLog.TabIndex = 5
        Me.btnClearServerCallLog.Text = "Clear Log"
        Me.btnClearServerCallLog.UseVisualStyleBackColor = False
        '
        'qchkLatestOnTop
        '
        Me.qchkLatestOnTop.Checked = True
        Me.qchkLatestOnTop.CheckState = System.Windows.Forms.CheckState.Checked
        Me.qchkLatestOnTop.Editable = True
        Me.qchkLatestOnTop.ForeColor = System.Drawing.Color.White
        Me.qchkLatestOnTop.Location = New System.Drawing.Point(357, 3)
        Me.qchkLatestOnTop.Name = "qchkLatestOnTop"
        Me.qchkLatestOnTop.Size = New System.Drawing.Size(99, 30)
        Me.qchkLatestOnTop.TabIndex = 3
        Me.qchkLatestOnTop.Text = "Latest On Top"
        Me.qchkLatestOnTop.UseVisualStyleBackColor = True
        '
        'qlLogLength
        '
        Me.qlLogLength.AutoSize = True
        Me.qlLogLength.BackColor = System.Drawing.Color.Gold
        Me.qlLogLength.BorderColor = System.Drawing.Color.Blue
        Me.qlLogLength.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlLogLength.BorderWidth = 1.3!
        Me.qlLogLength.Location = New System.Drawing.Point(173, 43)
        Me.qlLogLength.Name = "qlLogLength"
        Me.qlLogLength.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlLogLength.Size = New System.Drawing.Size(61, 13)
        Me.qlLogLength.TabIndex = 6
        Me.qlLogLength.Text = "&Log Length"
        Me.qlLogLength.WillDrawBorder = True
        '
        'qtbFind
        '
        Me.qtbFind.AllowNegativeNumbers = False
        Me.qtbFind.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.qtbFind.AssociateLabel = Nothing
        Me.qtbFind.AssociateLabelAutoSize = False
        Me.qtbFind.AssociateLabelHighlightOnFocus = False
        Me.qtbFind.AssociateLabelPadding = 0
        Me.qtbFind.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.QSSCAPLP_PositionLeading
        Me.qtbFind.AssociateLabelText = Nothing
        Me.qtbFind.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbFind.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.qtbFind.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qtbFind.ChangeBackColorOnFocus = True
        Me.qtbFind.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.QSSTSpec_DefaultSpec
        Me.qtbFind.Editable = True
        Me.qtbFind.EnforceLowerCase = False
        Me.qtbFind.EnforceNormalCase = False
        Me.qtbFind.EnforceUpperCase = False
        Me.qtbFind.HasAssociateLabel = False
        Me.qtbFind.HideSelection = False
        Me.qtbFind.Location = New System.Drawing.Point(7, 284)
        Me.qtbFind.MoneyPrecision = 2
        Me.qtbFind.Multiline = True
        Me.qtbFind.Name = "qtbFind"
        Me.qtbFind.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.qtbFind.Size = New System.Drawing.Size(156, 52)
        Me.qtbFind.TabIndex = 9
        '
        'qlFind
        '
        Me.qlFind.AutoSize = True
        Me.qlFind.BorderColor = System.Drawing.Color.Blue
        Me.qlFind.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.qlFind.BorderWidth = 1.3!
        Me.qlFind.ForeColor = System.Drawing.Color.White
        Me.qlFind.Location = New System.Drawing.Point(10, 266)
        Me.qlFind.Name = "qlFind"
        Me.qlFind.OnFocusForeColor = System.Drawing.Color.Blue
        Me.qlFind.Size = New System.Drawing.Size(81, 13)
        Me.qlFind.TabIndex = 8
        Me.qlFind.Text = "&Find [Ctrl+F, F3]"
        Me.qlFind.WillDrawBorder = True
        '
        'btnRefresh
        '
        Me.btnRefresh.BackColor = System.Drawing.Color.LightSteelBlue
        Me.btnRefresh.Location = New System.Drawing.Point(462, 1)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(60, 39)
        Me.btnRefresh.TabIndex = 4
        Me.btnRefresh.Text = "Refresh"
        Me.btnRefresh.UseVisualStyleBackColor = False
        '
        'picCall
        '
        Me.picCall.BackColor = System.Drawing.Color.LimeGreen
        Me.picCall.Location = New System.Drawing.Point(35, 201)
        Me.picCall.Name = "picCall"
        Me.picCall.Size = New System.Drawing.Size(25, 24)
        Me.picCall.TabIndex = 21
        Me.picCall.TabStop = False
        Me.picCall.Visible = False
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(62, 196)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 34)
        Me.Label1.TabIndex = 22
        Me.Label1.Text = "Server call in progress"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmSearchStatus
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.CadetBlue
        Me.ClientSize = New System.Drawing.Size(634, 344)
        Me.Controls.Add(Me.qlFind)
        Me.Controls.Add(Me.btnRefresh)
        Me.Controls.Add(Me.qtbFind)
        Me.Controls.Add(Me.qlLogLength)
        Me.Controls.Add(Me.btnAutoRefreshLog)
        Me.Controls.Add(Me.qchkLatestOnTop)
        Me.Controls.Add(Me.btnClearServerCallLog)
        Me.Controls.Add(Me.qtbServerCallLog)
        Me.Controls.Add(Me.HScrollBar1)
        Me.Controls.Add(Me.grpStatus)
        Me.Controls.Add(Me.chkPin)
        Me.KeyPreview = True
        Me.Name = "frmSearchStatus"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Search Status"
        Me.grpStatus.ResumeLayout(False)
        Me.grpStatus.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.picPOp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picPOs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picPVp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picPVs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picTCp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picTCs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picCMp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picCMs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picRCp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picRCs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picEPp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picEPs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picCLp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picCLs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picLBp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picLBs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picBatchp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picBatchs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picVendorp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picVendors, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picTMp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picTMs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picCall, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grpStatus As System.Windows.Forms.GroupBox
    Friend WithEvents picPOp As System.Windows.Forms.PictureBox
    Friend WithEvents picPOs As System.Windows.Forms.PictureBox
    Friend WithEvents picPVp As System.Windows.Forms.PictureBox
    Friend WithEvents picPVs As System.Windows.Forms.PictureBox
    Friend WithEvents picTCp As System.Windows.Forms.PictureBox
    Friend WithEvents picTCs As System.Windows.Forms.PictureBox
    Friend WithEvents picCMp As System.Windows.Forms.PictureBox
    Friend WithEvents picCMs As System.Windows.Forms.PictureBox
    Friend WithEvents picRCp As System.Windows.Forms.PictureBox
    Friend WithEvents picRCs As System.Windows.Forms.PictureBox
    Friend WithEvents picEPp As System.Windows.Forms.PictureBox
    Friend WithEvents picEPs As System.Windows.Forms.PictureBox
    Friend WithEvents picCLp As System.Windows.Forms.PictureBox
    Friend WithEvents picCLs As System.Windows.Forms.PictureBox
    Friend WithEvents picLBp As System.Windows.Forms.PictureBox
    Friend WithEvents picLBs As System.Windows.Forms.PictureBox
    Friend WithEvents picVendorp As System.Windows.Forms.PictureBox
    Friend WithEvents picVendors As System.Windows.Forms.PictureBox
    Friend WithEvents picTMp As System.Windows.Forms.PictureBox
    Friend WithEvents picTMs As System.Windows.Forms.PictureBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents lblVendor As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lblTM As System.Windows.Forms.Label
    Friend WithEvents lblLB As System.Windows.Forms.Label
    Friend WithEvents lblCL As System.Windows.Forms.Label
    Friend WithEvents lblEP As System.Windows.Forms.Label
    Friend WithEvents lblRC As System.Windows.Forms.Label
    Friend WithEvents lblCM As System.Windows.Forms.Label
    Friend WithEvents lblTC As System.Windows.Forms.Label
    Friend WithEvents lblPV As System.Windows.Forms.Label
    Friend WithEvents lblPO As System.Windows.Forms.Label
    Friend WithEvents picBatchp As System.Windows.Forms.PictureBox
    Friend WithEvents picBatchs As System.Windows.Forms.PictureBox
    Friend WithEvents lblBatch As System.Windows.Forms.Label
    Friend WithEvents chkPin As System.Windows.Forms.CheckBox
    Friend WithEvents HScrollBar1 As System.Windows.Forms.HScrollBar
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents RefreshToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents qtbServerCallLog As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents btnAutoRefreshLog As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents btnClearServerCallLog As System.Windows.Forms.Button
    Friend WithEvents qchkLatestOnTop As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents qlLogLength As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents qtbFind As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents qlFind As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents btnRefresh As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents picCall As System.Windows.Forms.PictureBox
End Class
