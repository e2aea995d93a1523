' Stand-in for outside code that can't be had: the framework's container of control rows, which also writes them out as HTML.
Imports System.Net
Imports System.Text

Namespace TELTANORSystem.GUI.Controls

    ''' <summary>
    ''' Holds controls one under another (one a row). ToString gives the rows as HTML for an InstaPrint:
    ''' a grid becomes a table, a control of the program that writes itself is asked for its text.
    ''' </summary>
    Public Class TELTANORControlContainer
        Inherits Panel

        Private ReadOnly _rows As New List(Of Control)

        Public Sub New()
            AutoScroll = True
        End Sub

        ''' <summary>The number of rows; a smaller value drops the rows past it.</summary>
        Public Property RowCount As Integer
            Get
                Return _rows.Count
            End Get
            Set(ByVal value As Integer)
                Do While _rows.Count > Math.Max(0, value)
                    Controls.Remove(_rows(_rows.Count - 1))
                    _rows.RemoveAt(_rows.Count - 1)
                Loop
            End Set
        End Property

        ''' <summary>Adds a control as a new row under the others.</summary>
        Public Sub AddRow(ByVal ctl As Control)
            Dim top As Integer = 0
            For Each r As Control In _rows
                top = Math.Max(top, r.Bottom)
            Next
            ctl.Top = top
            ctl.Left = 0
            _rows.Add(ctl)
            Controls.Add(ctl)
        End Sub

        ''' <summary>Removes every row.</summary>
        Public Sub Clear()
            RowCount = 0
        End Sub

        ''' <summary>The rows as HTML.</summary>
        Public Overrides Function ToString() As String
            Dim sb As New StringBuilder
            sb.Append("<div style=""background-color:").Append(ColorTranslator.ToHtml(BackColor)).AppendLine(""">")
            For Each r As Control In _rows
                sb.AppendLine(RenderControl(r))
            Next
            sb.AppendLine("</div>")
            Return sb.ToString()
        End Function

        Private Shared Function RenderControl(ByVal c As Control) As String
            Dim grid As DataGridView = TryCast(c, DataGridView)
            If grid IsNot Nothing Then Return RenderGrid(grid)
            Dim own As Reflection.MethodInfo = c.GetType().GetMethod("ToString", Type.EmptyTypes)
            If own IsNot Nothing AndAlso own.DeclaringType.Assembly IsNot GetType(Control).Assembly AndAlso own.DeclaringType.Assembly IsNot GetType(TELTANORControlContainer).Assembly Then
                Return c.ToString()
            End If
            If c.Controls.Count > 0 Then
                Dim sb As New StringBuilder
                For Each child As Control In c.Controls
                    sb.AppendLine(RenderControl(child))
                Next
                Return sb.ToString()
            End If
            Return WebUtility.HtmlEncode(c.Text)
        End Function

        Private Shared Function RenderGrid(ByVal grid As DataGridView) As String
            Dim cols As List(Of DataGridViewColumn) = grid.Columns.Cast(Of DataGridViewColumn)().Where(Function(col) col.Visible).OrderBy(Function(col) col.DisplayIndex).ToList()
            Dim sb As New StringBuilder
            sb.AppendLine("<table border=""1"" cellspacing=""0"" cellpadding=""2"">")
            sb.Append("<tr>")
            For Each col As DataGridViewColumn In cols
                sb.Append("<th>").Append(WebUtility.HtmlEncode(col.HeaderText)).Append("</th>")
            Next
            sb.AppendLine("</tr>")
            For Each row As DataGridViewRow In grid.Rows
                If row.IsNewRow Then Continue For
                sb.Append("<tr>")
                For Each col As DataGridViewColumn In cols
                    Dim cell As DataGridViewCell = row.Cells(col.Index)
                    Dim align As String = If(col.DefaultCellStyle.Alignment.ToString().EndsWith("Right"), " align=""right""", If(col.DefaultCellStyle.Alignment.ToString().EndsWith("Center"), " align=""center""", ""))
                    sb.Append("<td").Append(align).Append(">").Append(WebUtility.HtmlEncode(Convert.ToString(cell.FormattedValue))).Append("</td>")
                Next
                sb.AppendLine("</tr>")
            Next
            sb.AppendLine("</table>")
            Return sb.ToString()
        End Function

    End Class

End Namespace
