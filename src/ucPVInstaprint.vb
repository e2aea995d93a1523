''' <summary>
''' A print panel holding one grid, grdPVInstaprint, which the data forms fill (usually by binding
''' a DataTable) and add to their instaprint container. Row heights and colors are given per row
''' index and are applied again whenever the grid's binding completes, so they also hold for rows
''' that appear after they were set.
''' </summary>
Public Class ucPVInstaprint

#Region "Private Members"

    Private _rowHeights As New Dictionary(Of Integer, Integer)
    Private _rowColors As New Dictionary(Of Integer, Color)

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Sets the height in pixels of the rows given by index, for example a 3-pixel rule after the
    ''' last line. Indexes outside the grid are kept and used once the rows exist.
    ''' </summary>
    Public Sub SetRowHeights(ByVal rowHeights As Dictionary(Of Integer, Integer))
        _rowHeights = If(rowHeights, New Dictionary(Of Integer, Integer))
        ApplyRowFormats()
    End Sub

    ''' <summary>
    ''' Sets the back color of the rows given by index.
    ''' </summary>
    Public Sub SetRowColors(ByVal rowColors As Dictionary(Of Integer, Color))
        _rowColors = If(rowColors, New Dictionary(Of Integer, Color))
        ApplyRowFormats()
    End Sub

#End Region

#Region "Private Methods"

    Private Sub ApplyRowFormats()
        For Each pair As KeyValuePair(Of Integer, Integer) In _rowHeights
            If pair.Key >= 0 AndAlso pair.Key < grdPVInstaprint.Rows.Count Then
                With grdPVInstaprint.Rows(pair.Key)
                    .MinimumHeight = Math.Max(2, Math.Min(pair.Value, .MinimumHeight))
                    .Height = Math.Max(2, pair.Value)
                End With
            End If
        Next
        For Each pair As KeyValuePair(Of Integer, Color) In _rowColors
            If pair.Key >= 0 AndAlso pair.Key < grdPVInstaprint.Rows.Count Then
                grdPVInstaprint.Rows(pair.Key).DefaultCellStyle.BackColor = pair.Value
            End If
        Next
    End Sub

#End Region

#Region "Handlers"

    Private Sub grdPVInstaprint_DataBindingComplete(ByVal sender As Object, ByVal e As DataGridViewBindingCompleteEventArgs) Handles grdPVInstaprint.DataBindingComplete
        ApplyRowFormats()
    End Sub

#End Region

End Class
