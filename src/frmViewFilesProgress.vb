' Progress dialog that a caller creates, centers, captions, feeds percentages and then closes.
' Each setter swallows its own exceptions, so a failure never reaches the caller.
Imports TELTANORSystem.TELTANORNetBase

Public Class frmViewFilesProgress

    Public Sub CenterForm()
        Try
            Dim xL As Integer
            Dim xT As Integer

            ' Example: a working width of 1920 and form width 400 give (1920-1-400)/2 = 759.5,
            ' which Math.Round turns into 760.
            xL = CInt(Math.Round((Screen.PrimaryScreen.WorkingArea.Width - 1 - Me.Width) / 2, 0))
            xT = CInt(Math.Round((Screen.PrimaryScreen.WorkingArea.Height - 1 - Me.Height) / 2, 0))

            Me.Left = xL
            Me.Top = xT
        Catch ex As Exception
        End Try
    End Sub

    Public Sub SetFormCaption(ByVal Caption As String)
        Try
            Me.Text = Caption
        Catch ex As Exception
        End Try
    End Sub

    Public Sub UpdateStatusPercent(ByVal Percent As Integer)
        Try
            ' A value outside the bar's Minimum..Maximum throws here, so the percent label keeps
            ' its old text.
            ProgressBar1.Value = Percent
            Me.Percent.Text = Percent.ToString + "%"
        Catch ex As Exception
        End Try
    End Sub

    Public Sub CloseForm()
        Me.Close()
    End Sub

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

        Me.Icon = TELTANORGlobal.GetTELTANORIcon("icoGLAPPLICATION24")
    End Sub
End Class
