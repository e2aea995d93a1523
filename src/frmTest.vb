''' <summary>
''' Hosts an editable grid bound through BindingSource1 to table "Table1" of the global PV dataset,
''' and controls how its payment column is shown, entered and checked. Load prepares the detail
''' data, sets _ReadyToProcessData and then binds the grid. The enter and leave handlers act only
''' while that flag, Enabled and Editable are all True. Entering a new row seeds its payment and
''' amount, and leaving colPayment copies an empty payment into gACAmountNew. Validation limits both
''' amount columns to a range and reports failures in the row's error text.
''' </summary>
Public Class frmTest
    ''' <summary>
    ''' Gate checked by CellEnter and CellLeave; Load sets it True along with Editable and Enabled.
    ''' </summary>
    Public _ReadyToProcessData As Boolean = False
    Private Sub qgPV_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles qgPV.CellEnter
        If _ReadyToProcessData = True And qgPV.Enabled = True And qgPV.Editable = True Then
            ' Set the current dataview to the current row of the grid
            BindingSource1.Position = e.RowIndex
            Dim _drv As DataRowView = BindingSource1.Current
            ' Only the new row is seeded: a null payment shows blank, the amount starts at 0, and
            ' EndEdit commits the pending edit.
            If _drv.IsNew = True Then
                _drv.Item("colPayment") = DBNull.Value
                _drv.Item("gACAmountNew") = 0
                _drv.EndEdit()


            End If
        End If
    End Sub

    Private Sub qgPV_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles qgPV.CellFormatting
        ' ColumnIndex -1 is the row header, and Nothing values are skipped.
        If e.ColumnIndex > -1 = True AndAlso (qgPV.Columns(e.ColumnIndex) IsNot Nothing = True And e.Value IsNot Nothing = True) Then
            If e.ColumnIndex = qgPV.Columns.Item("colPayment").Index = True Then
                ' Null and zero both display blank; other numbers show four decimals, e.g. 12.5
                ' gives "12.5000" and 0.25 gives ".2500", since # digits before the point are
                ' optional.
                If e.Value Is DBNull.Value = True Then
                    e.Value = ""
                ElseIf CDbl(e.Value) <> 0 = True Then
                    e.Value = String.Format("{0:###.0000}", Val(e.Value))
                    e.FormattingApplied = True
                Else
                    e.Value = ""
                End If
            End If
        End If
    End Sub

    Private Sub qgPV_CellLeave(sender As Object, e As DataGridViewCellEventArgs) Handles qgPV.CellLeave
        Try
            ' EndEdit runs first so the cell values read below are the committed ones. If the
            ' payment is empty and differs from gACAmountNew, gACAmountNew takes the payment's
            ' value. Any exception, such as ToString on a Nothing value, is swallowed.
            If _ReadyToProcessData = True And qgPV.Enabled = True And qgPV.Editable = True Then
                If e.ColumnIndex = qgPV.Columns("colPayment").Index = True Then
                    qgPV.EndEdit()
                    If qgPV.Rows(e.RowIndex).Cells(qgPV.Columns("colPayment").Index).Value.ToString.Length < 1 = True AndAlso qgPV.Rows(e.RowIndex).Cells("gACAmountNew").Value.ToString <> qgPV.Rows(e.RowIndex).Cells("colPayment").Value.ToString = True Then
                        qgPV.Rows(e.RowIndex).Cells("gACAmountNew").Value =
                            qgPV.Rows(e.RowIndex).Cells("colPayment").Value 'clear value in grid
                    End If
                End If
                qgPV.EndEdit()
            End If
        Catch
        End Try
    End Sub

    Private Sub qgPV_CellPainting(ByVal sender As Object, ByVal e As DataGridViewCellPaintingEventArgs)
        Dim temp As TELTANORSystem.GUI.Controls.TELTANORGridNET
        temp = CType(sender, TELTANORSystem.GUI.Controls.TELTANORGridNET)
        ' Header cells (index -1) are left alone; read-only cells get the fixed colour, and
        ' editable cells alternate by row parity, with row 0 even and row 1 odd.
        If e.ColumnIndex > -1 And e.RowIndex > -1 Then
            If temp.Rows(e.RowIndex).Cells(e.ColumnIndex).ReadOnly Then
                temp.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.BackColor = Fixed_Column_Color
            ElseIf e.RowIndex Mod 2 = 0 Then
                temp.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.BackColor = Editable_Column_Color_Even
            Else
                temp.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.BackColor = Editable_Column_Color_Odd
            End If
        End If

    End Sub

    Private Sub qgPV_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles qgPV.CellValidating
        'check data
        qgPV.Rows(e.RowIndex).ErrorText = "" ' Initialize the error message.
        ' Only existing rows with nonblank text in an amount column are checked, so blank text
        ' passes. A parsed value outside ±9999999999.99 sets the row error. Text that CDbl cannot
        ' parse lands in the Catch, which sets the error and shows a message worded for the
        ' column. e.Cancel is not set, so focus can still leave the cell.
        If qgPV.Rows(e.RowIndex).IsNewRow = False _
            AndAlso (e.ColumnIndex = qgPV.Columns("colPayment").Index _
                Or e.ColumnIndex = qgPV.Columns("gACAmountNew").Index) _
            AndAlso e.FormattedValue.ToString.Length > 0 = True Then
            Try
                Dim _nbrValue = CDbl(e.FormattedValue.ToString)
                If _nbrValue < -9999999999.99 Or _nbrValue > 9999999999.99 Then
                    qgPV.Rows(e.RowIndex).ErrorText = "The amount must be between -9999999999.99 to 9999999999.99"
                End If
            Catch ex As Exception
                If e.ColumnIndex = qgPV.Columns("colPayment").Index = True Then
                    qgPV.Rows(e.RowIndex).ErrorText = "The FTE amount must be between -999.9999 to 999.9999"
                    MsgBox("The FTE amount must be between -999.9999 to 999.9999", , "Check value entered")
                Else
                    qgPV.Rows(e.RowIndex).ErrorText = "The amount must be between -9999999999.99 to 9999999999.99"
                    MsgBox("The amount must be between -9999999999.99 to 9999999999.99", , "Check value entered")
                End If
            End Try

        End If

    End Sub

    Private Sub qgPV_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles qgPV.DataError
        ' The failing operation is cancelled only when the grid is editable.
        If qgPV.Editable = False = True Then
            e.Cancel = False
        Else
            e.Cancel = True
        End If 'ignore if its noneditable
    End Sub

    Private Sub qgPV_RowPostPaint(sender As Object, e As DataGridViewRowPostPaintEventArgs) Handles qgPV.RowPostPaint
        ' Draws the one-based row number in the row header, 15 px right of and 3 px below the
        ' row's top-left corner; Using disposes the brush.
        Using b As SolidBrush = New SolidBrush(qgPV.RowHeadersDefaultCellStyle.ForeColor)
            e.Graphics.DrawString((e.RowIndex + 1).ToString(), e.InheritedRowStyle.Font, b, e.RowBounds.Location.X + 15, e.RowBounds.Location.Y + 3)
        End Using
    End Sub

    Private Sub frmTest_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Calls WindowMenu_Add with an empty caption and True, the counterpart of the call in
        ' Load. A failure removing the key-up handlers is ignored so closing finishes.
        WindowMenu_Add(Me, "", True)
        Try
            RemoveHandlersForTELTANORTextBoxKeyup(Me)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub frmTest_Load(sender As Object, e As EventArgs) Handles Me.Load
        qgPV.AllowAddNew = True : qgPV.AllowUserToAddRows = True
        ' The order is: reset _PVDetailData, call AddPVDetailDataToGrid, open the gate, then bind.
        ' CellEnter relies on the binding to read the current row as a DataRowView.
        _PVData._PVDetailData = Nothing
        modGlobal._PVData.AddPVDetailDataToGrid()
        qgPV.Editable = True : qgPV.Enabled = True : _ReadyToProcessData = True
        BindingSource1.DataSource = modGlobal._PVData.PVInfoAsDataset
        BindingSource1.DataMember = "Table1"
        qgPV.DataSource = BindingSource1
        SetupGridColumnHeaderAlignments(qgPV, -1)
        WindowMenu_Add(Me, "Test", False)
        Try
            AddHandlersForTELTANORTextBoxKeyup(Me)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub frmTest_Enter(sender As Object, e As EventArgs) Handles Me.Enter
        ' Focus changes are passed to the shared grid enter and leave routines.
        TELTANORGridEnter(sender, e)

    End Sub

    Private Sub frmTest_Leave(sender As Object, e As EventArgs) Handles Me.Leave
        TELTANORGridLeave(sender, e)

    End Sub
End Class
