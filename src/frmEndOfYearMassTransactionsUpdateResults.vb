' Shows the result of an end-of-year batch update of PO records in a modal grid, with one row per
' record status and failed records painted red. One shared form instance is reused:
' DisplaySaveResult binds the status list, adjusts columns and blocks in ShowDialog until OK
' closes it.
Option Strict On

Imports System.Drawing
Imports System.Windows.Forms
Public Class frmEndOfYearMassTransactionsUpdateResults

  ''' <summary>
  ''' Built once and reshown on each call, since closing a form shown with ShowDialog hides it
  ''' rather than disposing it.
  ''' </summary>
  Private Shared ReadOnly _instance As New frmEndOfYearMassTransactionsUpdateResults

  Public Property SaveResult As EndOfYearMassTransactionsManager.PORecordsBatchUpdateResult
  Public Shared Sub DisplaySaveResult(ByVal saveResult As EndOfYearMassTransactionsManager.PORecordsBatchUpdateResult)
    ' A failing step, such as a column index beyond the grid's column count, is skipped and the
    ' dialog still opens.
    On Error Resume Next
    _instance.SaveResult = saveResult

    With _instance.qgRecords
      .DataSource = saveResult.PORecordUpdateStatusList
      .Columns(0).Visible = False ' PO Grid column
      .Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
      .Columns(9).Visible = False ' PO.Object Grid column
    End With

    _instance.ShowDialog()
  End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Close()
    End Sub

    Private Sub btnGridOutput_Click(sender As Object, e As EventArgs) Handles btnGridOutput.Click
        PrintGrid()
    End Sub

    Private Sub frmEndOfYearMassTransactionsUpdateResults_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        On Error Resume Next
        ' Shift+F11 gives the same grid output as the output button.
        If e.Shift Then
            If (e.KeyCode = Keys.F11) Then
                PrintGrid()
            End If
        End If
    End Sub

    Private Sub PrintGrid()
        qgRecords.OutputGrid()
    End Sub

    Private Sub qgRecords_RowPrePaint(sender As Object, e As DataGridViewRowPrePaintEventArgs) Handles qgRecords.RowPrePaint
        On Error Resume Next
        If e.RowIndex < 0 Then Exit Sub
        With qgRecords.Rows(e.RowIndex)
            ' Each row is coloured from its bound status item just before it is drawn, so rows
            ' whose OK flag is False show red.
            Dim PORecordUpdateStatus As EndOfYearMassTransactionsManager.PORecordUpdateStatus = DirectCast(.DataBoundItem, EndOfYearMassTransactionsManager.PORecordUpdateStatus)
            If PORecordUpdateStatus.OK = False Then
                .DefaultCellStyle.BackColor = Color.Red
            End If
        End With
    End Sub
End Class
