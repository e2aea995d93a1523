<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTest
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
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.BindingSource1 = New System.Windows.Forms.BindingSource(Me.components)
        Me.qgPV = New TELTANORSystem.GUI.Controls.TELTANORGridNET()
        Me.colPayment = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.gACAmountNew = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.qgPV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'qgPV
        '
        Me.qgPV.AllowAddNew = True
        Me.qgPV.AllowUserToDeleteRows = False
        Me.qgPV.AllowUserToOrderColumns = True
        Me.qgPV.AllowUserToResizeRows = False
        DataGridViewCellStyle6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qgPV.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle6
        Me.qgPV.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.qgPV.AutoTabInReadOnlyCell = False
        Me.qgPV.BackgroundColor = System.Drawing.SystemColors.Control
        Me.qgPV.ChangeCellOnRightClick = False
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.qgPV.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.qgPV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.qgPV.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colPayment, Me.gACAmountNew})
        Me.qgPV.ColumnType = TELTANORSystem.GUI.Controls.TELTANORGridNET.GridColumnType.GridColumn
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.qgPV.DefaultCellStyle = DataGridViewCellStyle8
        Me.qgPV.Dock = System.Windows.Forms.DockStyle.Fill
        Me.qgPV.Editable = True
        Me.qgPV.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.qgPV.FileSaveLocation = Nothing
        Me.qgPV.GlobalGLDSYSDistrict = Nothing
        Me.qgPV.GridBold = False
        Me.qgPV.GridFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.qgPV.GrowingCombo = True
        Me.qgPV.HeaderBold = False
        Me.qgPV.HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.qgPV.ImportBypassRowsWithDuplicateData = False
        Me.qgPV.ImportColumns = TELTANORSystem.GUI.Controls.TELTANORGridNET.qgImportColumnDefinitionJournal.ColumnsIgnored
        Me.qgPV.ImportMaximumRows = 10000
        Me.qgPV.ImportProcessEveryAcctLine = False
        Me.qgPV.InterceptTabs = True
        Me.qgPV.JustCalculateNoOfPages = False
        Me.qgPV.Location = New System.Drawing.Point(0, 0)
        Me.qgPV.Name = "qgPV"
        Me.qgPV.Persistence = False
        Me.qgPV.PresetNewAccountClassColumnWithWildCards = False
        Me.qgPV.ProcessBackTabKeyPressed = False
        Me.qgPV.RowHeight = 22
        Me.qgPV.Size = New System.Drawing.Size(879, 512)
        Me.qgPV.SmartCombo = False
        Me.qgPV.TabIndex = 1
        Me.qgPV.WordWrap = True
        '
        'colPayment
        '
        Me.colPayment.DataPropertyName = "colPayment"
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle1.Format = "N2"
        Me.colPayment.DefaultCellStyle = DataGridViewCellStyle1
        Me.colPayment.HeaderText = "$ Payment"
        Me.colPayment.MaxInputLength = 21
        Me.colPayment.MinimumWidth = 2
        Me.colPayment.Name = "colPayment"
        Me.colPayment.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colPayment.ToolTipText = "Type a dollar amount for adding, subtracting(-), or replacing the budget amount"
        Me.colPayment.Width = 76
        '
        'gACAmountNew
        '
        Me.gACAmountNew.DataPropertyName = "gACAmountNew"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle2.Format = "N2"
        Me.gACAmountNew.DefaultCellStyle = DataGridViewCellStyle2
        Me.gACAmountNew.HeaderText = "$ Adjusted Amount"
        Me.gACAmountNew.MaxInputLength = 21
        Me.gACAmountNew.MinimumWidth = 2
        Me.gACAmountNew.Name = "gACAmountNew"
        Me.gACAmountNew.ReadOnly = True
        Me.gACAmountNew.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.gACAmountNew.ToolTipText = "The updated budget after adding, subtracting, or replacing the figure in the Amou" &
    "nt column"
        Me.gACAmountNew.Width = 111
        '
        'frmTest
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(879, 512)
        Me.Controls.Add(Me.qgPV)
        Me.Name = "frmTest"
        Me.Text = "frmTest"
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.qgPV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BindingSource1 As System.Windows.Forms.BindingSource
    Friend WithEvents qgPV As TELTANORSystem.GUI.Controls.TELTANORGridNET
    Friend WithEvents colPayment As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents gACAmountNew As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
