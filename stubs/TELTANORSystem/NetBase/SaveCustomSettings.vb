' Stand-in for outside code that can't be had: the framework's per-user store of form positions and grid column
' layouts, kept as "key=value" lines in CustomSettings.txt in the user's data folder.
Imports System.IO

Namespace TELTANORSystem.TELTANORNetBase

    ''' <summary>Saves and restores a form's bounds and a grid's column widths, order and visibility.</summary>
    Public Module SaveCustomSettings

        Private ReadOnly Property SettingsFile As String
            Get
                Return Path.Combine(TELTANORGlobal.TELTANORPathDataQCCUser, "CustomSettings.txt")
            End Get
        End Property

        Private Function ReadAll() As Dictionary(Of String, String)
            Dim d As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            If File.Exists(SettingsFile) Then
                For Each l As String In File.ReadAllLines(SettingsFile)
                    Dim i As Integer = l.IndexOf("="c)
                    If i > 0 Then d(l.Substring(0, i)) = l.Substring(i + 1)
                Next
            End If
            Return d
        End Function

        Private Sub WriteAll(ByVal d As Dictionary(Of String, String))
            File.WriteAllLines(SettingsFile, d.Select(Function(kv) kv.Key & "=" & kv.Value))
        End Sub

        Private Function FormKey(ByVal frm As Form, ByVal name As String) As String
            Return "FORM|" & If(String.IsNullOrEmpty(name), frm.Name, name)
        End Function

        ''' <summary>Saves the form's normal bounds and whether it is maximized, under <paramref name="name"/> (or the form's name).</summary>
        Public Sub SaveFormSettings(ByVal frm As Form, Optional ByVal name As String = "")
            Dim b As Rectangle = If(frm.WindowState = FormWindowState.Normal, frm.Bounds, frm.RestoreBounds)
            Dim d As Dictionary(Of String, String) = ReadAll()
            d(FormKey(frm, name)) = String.Join(",", b.X, b.Y, b.Width, b.Height, If(frm.WindowState = FormWindowState.Maximized, 1, 0))
            WriteAll(d)
        End Sub

        ''' <summary>Restores the saved bounds, or sizes the form to <paramref name="defaultWidth"/> x <paramref name="defaultHeight"/> when none are saved.</summary>
        Public Sub LoadFormSettings(ByVal frm As Form, ByVal defaultWidth As Integer, ByVal defaultHeight As Integer, Optional ByVal name As String = "")
            Dim v As String = Nothing
            If ReadAll().TryGetValue(FormKey(frm, name), v) Then
                Dim p() As Integer = v.Split(","c).Select(Function(x) CInt(Val(x))).ToArray()
                If p.Length >= 5 AndAlso p(2) > 0 AndAlso p(3) > 0 Then
                    frm.StartPosition = FormStartPosition.Manual
                    frm.Bounds = New Rectangle(p(0), p(1), p(2), p(3))
                    If p(4) = 1 Then frm.WindowState = FormWindowState.Maximized
                    Exit Sub
                End If
            End If
            If defaultWidth > 0 AndAlso defaultHeight > 0 Then frm.Size = New Size(defaultWidth, defaultHeight)
        End Sub

        ''' <summary>Saves, per column, the width, the display order and the visibility (each when asked for) under <paramref name="name"/>.</summary>
        Public Sub SaveGridSettings(ByVal grid As DataGridView, ByVal widths As Boolean, ByVal order As Boolean, ByVal visibility As Boolean, ByVal name As String)
            Dim d As Dictionary(Of String, String) = ReadAll()
            For Each c As DataGridViewColumn In grid.Columns
                d("GRID|" & name & "|" & c.Name) = String.Join(",", If(widths, c.Width, -1), If(order, c.DisplayIndex, -1), If(visibility, If(c.Visible, 1, 0), -1))
            Next
            WriteAll(d)
        End Sub

        ''' <summary>Restores what <see cref="SaveGridSettings"/> kept for <paramref name="name"/>, limited to the parts asked for.</summary>
        Public Sub LoadGridSettings(ByVal grid As DataGridView, ByVal widths As Boolean, ByVal order As Boolean, ByVal visibility As Boolean, ByVal name As String)
            Dim d As Dictionary(Of String, String) = ReadAll()
            Dim orders As New List(Of KeyValuePair(Of DataGridViewColumn, Integer))
            For Each c As DataGridViewColumn In grid.Columns
                Dim v As String = Nothing
                If Not d.TryGetValue("GRID|" & name & "|" & c.Name, v) Then Continue For
                Dim p() As Integer = v.Split(","c).Select(Function(x) CInt(Val(x))).ToArray()
                If p.Length < 3 Then Continue For
                If widths AndAlso p(0) > 0 Then c.Width = p(0)
                If order AndAlso p(1) >= 0 Then orders.Add(New KeyValuePair(Of DataGridViewColumn, Integer)(c, p(1)))
                If visibility AndAlso p(2) >= 0 Then c.Visible = p(2) = 1
            Next
            For Each kv In orders.OrderBy(Function(x) x.Value)
                If kv.Value < grid.Columns.Count Then kv.Key.DisplayIndex = kv.Value
            Next
        End Sub

    End Module

End Namespace
