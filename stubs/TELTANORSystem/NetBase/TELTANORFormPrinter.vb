' Stand-in for outside code that can't be had: the framework's form printer, which prints an image of a form.
Imports System.Drawing.Printing

Namespace TELTANORSystem.TELTANORNetBase

    ''' <summary>Prints what a form shows.</summary>
    Public NotInheritable Class TELTANORFormPrinter

        ''' <summary>
        ''' Prints an image of <paramref name="frm"/> on the default printer, scaled to the page (landscape when
        ''' <paramref name="fitToPage"/> and the form is wider than tall); <paramref name="showDialog"/> asks for the printer first.
        ''' </summary>
        Public Shared Sub PrintForm(ByVal frm As Form, Optional ByVal showDialog As Boolean = True, Optional ByVal fitToPage As Boolean = True)
            Dim img As New Bitmap(Math.Max(1, frm.Width), Math.Max(1, frm.Height))
            frm.DrawToBitmap(img, New Rectangle(Point.Empty, img.Size))
            Using doc As New PrintDocument With {.DocumentName = frm.Text}
                doc.DefaultPageSettings.Landscape = fitToPage AndAlso img.Width > img.Height
                AddHandler doc.PrintPage, Sub(s, e)
                                              Dim r As Rectangle = e.MarginBounds
                                              Dim scale As Double = If(fitToPage, Math.Min(r.Width / img.Width, r.Height / img.Height), 1.0)
                                              e.Graphics.DrawImage(img, r.Left, r.Top, CInt(img.Width * scale), CInt(img.Height * scale))
                                          End Sub
                If showDialog Then
                    Using dlg As New PrintDialog With {.Document = doc, .UseEXDialog = True}
                        If dlg.ShowDialog(frm) <> DialogResult.OK Then Exit Sub
                    End Using
                End If
                doc.Print()
            End Using
            img.Dispose()
        End Sub

    End Class

End Namespace
