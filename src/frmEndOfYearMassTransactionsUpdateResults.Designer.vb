<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEndOfYearMassTransactionsUpdateResults
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
      Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
      Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
      Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
      Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
      Me.grpMain = New System.Windows.Forms.GroupBox()
      Me.qgRecords = New TELTANORSystem.GUI.Controls.TELTANORGridNET()
      Me.btnOK = New System.Windows.Forms.Button()
      Me.btnGridOutput = New System.Windows.Forms.Button()
      Me.grpMain.SuspendLayout()
      CType(Me.qgRecords, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.SuspendLayout()
      '
      'grpMain
      '
      Me.grpMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.grpMain.Controls.Add(Me.qgRecords)
      Me.grpMain.Location = New System.Drawing.Point(10, 22)
      Me.grpMain.Name = "grpMain"
      Me.grpMain.Size = New System.Drawing.Size(778, 370)
      Me.grpMain.TabIndex = 0
      Me.grpMain.TabStop = False
      '
      'qgRecords
      '
      Me.qgRecords.AllowAddNew = False
      Me.qgRecords.AllowUserToAddRows = False
      Me.qgRecords.AllowUserToDeleteRows = False
      Me.qgRecords.AllowUserToResizeColumns = False
      Me.qgRecords.AllowUserToResizeRows = False
      DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
      Me.qgRecords.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
      Me.qgRecords.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
      Me.qgRecords.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
      Me.qgRecords.AutoTabInReadOnlyCell = False
      Me.qgRecords.BackgroundColor = System.Drawing.SystemColors.Control
      Me.qgRecords.ChangeCellOnRightClick = True
      DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
      DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
      DataGridViewCellStyle2.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
      DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
      DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
      DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
      Me.qgRecords.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
      Me.qgRecords.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
      Me.qgRecords.ColumnType = TELTANORSystem.GUI.Controls.TELTANORGridNET.GridColumnType.None
      DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
      DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
      DataGridViewCellStyle3.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
      DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
      DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
      DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
      Me.qgRecords.DefaultCellStyle = DataGridViewCellStyle3
      Me.qgRecords.Dock = System.Windows.Forms.DockStyle.Fill
      Me.qgRecords.Editable = True
      Me.qgRecords.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
      Me.qgRecords.EnableHeadersVisualStyles = False
      Me.qgRecords.FileSaveLocation = ""
      Me.qgRecords.GlobalGLDSYSDistrict = Nothing
      Me.qgRecords.GridBold = False
      Me.qgRecords.GridFont = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.qgRecords.GrowingCombo = False
      Me.qgRecords.HeaderBold = False
      Me.qgRecords.HeaderFont = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.qgRecords.ImportAllowFixedLengthFile = False
      Me.qgRecords.ImportAppendData = True
      Me.qgRecords.ImportBypassRowsWithDuplicateData = False
      Me.qgRecords.ImportColumns = 0
      Me.qgRecords.ImportFileLocation = Nothing
      Me.qgRecords.ImportFixedLengthFileFilter = ""
      Me.qgRecords.ImportFixedLengthFileFilterCol = -1
      Me.qgRecords.ImportMaximumRows = 10000
      Me.qgRecords.ImportProcessEveryAcctLine = False
      Me.qgRecords.ImportRemoveHeader = True
      Me.qgRecords.ImportReturnFixedLengthFileRow = False
      Me.qgRecords.InterceptTabs = True
      Me.qgRecords.JustCalculateNoOfPages = False
      Me.qgRecords.Location = New System.Drawing.Point(3, 16)
      Me.qgRecords.Name = "qgRecords"
      Me.qgRecords.Persistence = False
      Me.qgRecords.PresetNewAccountClassColumnWithWildCards = False
      Me.qgRecords.ProcessBackTabKeyPressed = False
      Me.qgRecords.ReadOnly = True
      DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
      DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
      DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
      DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
      DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
      DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
      Me.qgRecords.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
      Me.qgRecords.RowHeadersWidth = 20
      Me.qgRecords.RowHeight = 22
      Me.qgRecords.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
      Me.qgRecords.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
      Me.qgRecords.Size = New System.Drawing.Size(772, 351)
      Me.qgRecords.SmartCombo = False
      Me.qgRecords.TabIndex = 1
      Me.qgRecords.TabStop = False
      Me.qgRecords.WordWrap = True
      '
      'btnOK
      '
      Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.btnOK.Location = New System.Drawing.Point(683, 409)
      Me.btnOK.Name = "btnOK"
      Me.btnOK.Size = New System.Drawing.Size(102, 29)
      Me.btnOK.TabIndex = 2
      Me.btnOK.Text = "OK"
      Me.btnOK.UseVisualStyleBackColor = True
      '
      'btnGridOutput
      '
      Me.btnGridOutput.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.btnGridOutput.Location = New System.Drawing.Point(444, 409)
      Me.btnGridOutput.Name = "btnGridOutput"
      Me.btnGridOutput.Size = New System.Drawing.Size(196, 29)
      Me.btnGridOutput.TabIndex = 3
      Me.btnGridOutput.Text = "&Grid Output [Shift+F11]"
      Me.btnGridOutput.UseVisualStyleBackColor = True
      '
      'frmEndOfYearMassTransactionsUpdateResults
      '
      Me.AcceptButton = Me.btnOK
      Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
      Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
      Me.ClientSize = New System.Drawing.Size(800, 450)
      Me.Controls.Add(Me.btnGridOutput)
      Me.Controls.Add(Me.btnOK)
      Me.Controls.Add(Me.grpMain)
      Me.KeyPreview = True
      Me.Name = "frmEndOfYearMassTransactionsUpdateResults"
      Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
      Me.Text = "EM Update Status"
      Me.grpMain.ResumeLayout(False)
      CType(Me.qgRecords, System.ComponentModel.ISupportInitialize).EndInit()
      Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpMain As GroupBox
    Friend WithEvents qgRecords As TELTANORSystem.GUI.Controls.TELTANORGridNET
    Friend WithEvents btnOK As Button
    Friend WithEvents btnGridOutput As Button
End Class
