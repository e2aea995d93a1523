' Stand-in for outside code that can't be had: the framework's InstaPrint, which holds a report, shows it and prints it.
Imports System.Drawing.Printing
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Text.RegularExpressions

Namespace TELTANORSystem

    ''' <summary>
    ''' An invisible control on a form that collects a report (text lines or HTML), writes it to a file
    ''' under FileSaveLocation and shows it in a window from which it can be printed.
    ''' </summary>
    Public Class TELTANORInstaPrint
        Inherits Control

        Private ReadOnly _text As New StringBuilder

        Public Property FileSaveLocation As String
        Public Property Caption As String
        Public Property FormLeft As Integer
        Public Property FormTop As Integer
        Public Property FormWidth As Integer
        Public Property FormHeight As Integer

        ''' <summary>The report; set it to give the whole report as HTML.</summary>
        Public Property HTMLText As String
            Get
                Return _text.ToString()
            End Get
            Set(ByVal value As String)
                _text.Clear()
                If value IsNot Nothing Then _text.Append(value)
            End Set
        End Property

        ''' <summary>Empties the report.</summary>
        Public Sub ClearText()
            _text.Clear()
        End Sub

        ''' <summary>Adds a line to the report, indented by <paramref name="indent"/> spaces.</summary>
        Public Sub AddLine(ByVal line As String, Optional ByVal indent As Integer = 0)
            _text.Append(New String(" "c, Math.Max(0, indent))).AppendLine(line)
        End Sub

        ''' <summary>The report as plain text: HTML is reduced to its text, one line a row or break.</summary>
        Public Function PlainText() As String
            Dim s As String = _text.ToString()
            If Not Regex.IsMatch(s, "<\s*(html|table|div|br|p|pre|tr)\b", RegexOptions.IgnoreCase) Then Return s
            s = Regex.Replace(s, "<(style|script|head)[^>]*>.*?</\1>", "", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            s = Regex.Replace(s, "\r?\n", If(Regex.IsMatch(s, "<pre", RegexOptions.IgnoreCase), vbCrLf, " "))
            s = Regex.Replace(s, "<\s*(br|/tr|/p|/div|/h\d|/table|/pre)[^>]*>", vbCrLf, RegexOptions.IgnoreCase)
            s = Regex.Replace(s, "</t[dh]\s*>", vbTab, RegexOptions.IgnoreCase)
            s = Regex.Replace(s, "<[^>]+>", "")
            Return WebUtility.HtmlDecode(s)
        End Function

        ''' <summary>
        ''' Writes the report to a file under FileSaveLocation and shows it in a window with a Print button;
        ''' with <paramref name="printNow"/> it is printed at once without the window.
        ''' </summary>
        Public Sub ShowInstaPrint(Optional ByVal printNow As Boolean = False)
            SaveToFile()
            If printNow Then
                Print()
                Return
            End If
            Using frm As New Form()
                frm.Text = If(String.IsNullOrEmpty(Caption), "InstaPrint", Caption)
                frm.StartPosition = If(FormWidth > 0 AndAlso FormHeight > 0, FormStartPosition.Manual, FormStartPosition.CenterParent)
                If FormWidth > 0 AndAlso FormHeight > 0 Then frm.Bounds = New Rectangle(FormLeft, FormTop, FormWidth, FormHeight) Else frm.Size = New Size(800, 600)
                Dim tb As New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both, .WordWrap = False, .Dock = DockStyle.Fill, .Font = New Font(FontFamily.GenericMonospace, 9.0!), .Text = PlainText()}
                Dim bar As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 34, .FlowDirection = FlowDirection.RightToLeft}
                Dim btnClose As New Button With {.Text = "Close", .DialogResult = DialogResult.Cancel}
                Dim btnPrint As New Button With {.Text = "Print"}
                AddHandler btnPrint.Click, Sub() Print()
                bar.Controls.Add(btnClose)
                bar.Controls.Add(btnPrint)
                frm.Controls.Add(tb)
                frm.Controls.Add(bar)
                frm.CancelButton = btnClose
                frm.ShowDialog(FindForm())
            End Using
        End Sub

        ''' <summary>Writes the report to FileSaveLocation as an .htm file; returns its path, or "" when it can't be written.</summary>
        Public Function SaveToFile() As String
            If String.IsNullOrEmpty(FileSaveLocation) OrElse FileSaveLocation.Trim() = "" Then Return ""
            Try
                Dim folder As String = FileSaveLocation.Trim().Replace("\"c, Path.DirectorySeparatorChar)
                Directory.CreateDirectory(folder)
                Dim file As String = Path.Combine(folder, "InstaPrint" & Date.Now.ToString("yyyyMMddHHmmssfff") & ".htm")
                Dim s As String = _text.ToString()
                If Not Regex.IsMatch(s, "<\s*html", RegexOptions.IgnoreCase) Then s = "<html><body><pre>" & WebUtility.HtmlEncode(s) & "</pre></body></html>"
                IO.File.WriteAllText(file, s)
                Return file
            Catch ex As Exception
                Return ""
            End Try
        End Function

        ''' <summary>Prints the report as plain text on the default printer.</summary>
        Public Sub Print()
            Dim lines() As String = PlainText().Replace(vbCrLf, vbLf).Split(ChrW(10))
            Dim nextLine As Integer = 0
            Try
                Using doc As New PrintDocument()
                    doc.DocumentName = If(String.IsNullOrEmpty(Caption), "InstaPrint", Caption)
                    AddHandler doc.PrintPage,
                        Sub(sender As Object, e As PrintPageEventArgs)
                            Using f As New Font(FontFamily.GenericMonospace, 9.0!)
                                Dim y As Single = e.MarginBounds.Top
                                Do While nextLine < lines.Length AndAlso y + f.GetHeight(e.Graphics) <= e.MarginBounds.Bottom
                                    e.Graphics.DrawString(lines(nextLine).Replace(vbTab, "  "), f, Brushes.Black, e.MarginBounds.Left, y)
                                    y += f.GetHeight(e.Graphics)
                                    nextLine += 1
                                Loop
                            End Using
                            e.HasMorePages = nextLine < lines.Length
                        End Sub
                    doc.Print()
                End Using
            Catch ex As Exception
                MessageBox.Show("The report could not be printed: " & ex.Message, "InstaPrint", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try
        End Sub

    End Class

End Namespace
