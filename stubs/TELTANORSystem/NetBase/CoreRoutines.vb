' Stand-in for outside code that can't be had: the framework's core string and form helpers (CoreRoutines).

Namespace TELTANORSystem.TELTANORNetBase

    ''' <summary>String padding, blank tests and form caption/sizing helpers used throughout the program.</summary>
    Public Module CoreRoutines

#Region "Strings"
        ''' <summary>
        ''' <paramref name="value"/> as text of exactly <paramref name="length"/> characters: left-justified (padded on the
        ''' right, cut on the right) when <paramref name="leftJustify"/>, else right-justified (padded on the left, cut on the left).
        ''' </summary>
        Public Function GetFixedLengthString(ByVal value As Object, ByVal length As Integer, Optional ByVal padChar As Char = "0"c,
                                             Optional ByVal leftJustify As Boolean = False) As String
            Dim s As String = If(value Is Nothing OrElse IsDBNull(value), "", CStr(value))
            If length <= 0 Then Return ""
            If leftJustify Then
                Return If(s.Length > length, s.Substring(0, length), s.PadRight(length, padChar))
            End If
            Return If(s.Length > length, s.Substring(s.Length - length), s.PadLeft(length, padChar))
        End Function

        ''' <summary>True when <paramref name="value"/> is Nothing, DBNull, empty or only blanks.</summary>
        Public Function BlankStringValue(ByVal value As Object) As Boolean
            If value Is Nothing OrElse IsDBNull(value) Then Return True
            Return CStr(value).Trim.Length = 0
        End Function
#End Region

#Region "Forms"
        ''' <summary>Sets the caption as "title - subtitle" (the product name is shown only when there is no title).</summary>
        Public Sub SetupFormCaption(ByVal frm As Form, ByVal title As String, Optional ByVal subtitle As String = "", Optional ByVal product As String = "")
            Dim parts As New List(Of String)
            For Each p As String In {If(title, ""), If(subtitle, "")}
                If p.Trim.Length > 0 Then parts.Add(p.Trim)
            Next
            If parts.Count = 0 AndAlso Not String.IsNullOrEmpty(product) Then parts.Add(product)
            frm.Text = String.Join(" - ", parts)
        End Sub

        ''' <summary>
        ''' Keeps the form at least minWidth x minHeight, at or past (minLeft, minTop), and inside the working area of its
        ''' screen; -1 (or 0 for the maxima) means no limit other than the screen.
        ''' </summary>
        Public Sub ValidateFormSizing(ByVal frm As Form, Optional ByVal minWidth As Integer = -1, Optional ByVal minHeight As Integer = -1,
                                      Optional ByVal minLeft As Integer = -1, Optional ByVal minTop As Integer = -1,
                                      Optional ByVal maxWidth As Integer = -1, Optional ByVal maxHeight As Integer = -1,
                                      Optional ByVal maxTop As Integer = -1, Optional ByVal maxLeft As Integer = -1)
            If frm.WindowState <> FormWindowState.Normal Then Exit Sub
            Dim area As Rectangle = Screen.FromControl(frm).WorkingArea
            If maxWidth <= 0 OrElse maxWidth > area.Width Then maxWidth = area.Width
            If maxHeight <= 0 OrElse maxHeight > area.Height Then maxHeight = area.Height
            Dim w As Integer = Math.Min(Math.Max(frm.Width, If(minWidth > 0, minWidth, frm.MinimumSize.Width)), maxWidth)
            Dim h As Integer = Math.Min(Math.Max(frm.Height, If(minHeight > 0, minHeight, frm.MinimumSize.Height)), maxHeight)
            Dim x As Integer = Math.Max(Math.Min(frm.Left, area.Right - w), Math.Max(area.Left, minLeft))
            Dim y As Integer = Math.Max(Math.Min(frm.Top, area.Bottom - h), Math.Max(area.Top, minTop))
            If maxLeft >= 0 Then x = Math.Min(x, area.Left + maxLeft)
            If maxTop >= 0 Then y = Math.Min(y, area.Top + maxTop)
            frm.Bounds = New Rectangle(x, y, w, h)
        End Sub
#End Region

    End Module

End Namespace
