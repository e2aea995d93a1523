Imports System.ComponentModel
Imports TELTANORSystem.TELTANORNetBase.TELTANORClass

Public Class frmWait
#Region "Properties"
    Private WithEvents BW As BackgroundWorker = New BackgroundWorker
    Private Shared _waitMessage As String = Nothing

    Private ForceClose As Boolean = False

    ''' <summary>
    ''' Shared so callers can set it without a form reference; pumping messages and invalidating the
    ''' default instance lets the new text show while the caller keeps the UI thread busy.
    ''' </summary>
    Public Shared Property WaitMessage() As String
        Get
            Return _waitMessage
        End Get
        Set(ByVal value As String)
            _waitMessage = value
            Application.DoEvents()
            My.Forms.frmWait.Invalidate()
        End Set
    End Property
#End Region

#Region "Private Methods"
#Region "Events"

    ''' <summary>
    ''' Do not close the window the way we want to close it through the title bar
    ''' </summary>
    ''' <param name="sender">Generally the form is the sender or the (Me) objects</param>
    ''' <param name="e">Variant containing the (FormClosingEventArgs) object</param>
    Private Sub frmWait_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' Closing only hides the form unless ForceClose is set, so the default instance survives
        ' and can be shown again.
        Me.Visible = False
        e.Cancel = Not ForceClose
    End Sub
    ''' <summary>
    ''' Paints the form graphically
    ''' </summary>
    ''' <param name="sender">Generally the form is the sender or the (Me) objects</param>
    ''' <param name="e">Variant containing the (PaintEventArgs) object</param>
    Private Sub frmWait_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        picMessage.Invalidate()
        picIcon.Invalidate()
        Application.DoEvents()
    End Sub

    Private Sub picMessage_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picMessage.Paint
        Dim textColor As New SolidBrush(Color.BlueViolet)
        Dim stringFormat As New StringFormat()
        stringFormat.Alignment = StringAlignment.Center
        stringFormat.LineAlignment = StringAlignment.Center
        Dim myPath As New Drawing2D.GraphicsPath()
        myPath.AddString(_waitMessage, Me.Font.FontFamily, CType(FontStyle.Bold, Integer), 14, _
                         picMessage.ClientRectangle, stringFormat)
        Application.DoEvents()
        e.Graphics.FillPath(textColor, myPath)
        myPath.Dispose()
        stringFormat.Dispose()
        textColor.Dispose()

    End Sub

    Private Sub frmWait_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' No DoWork handler is attached, so this is raised soon after each showing, on the UI thread.
    ''' </summary>
    Private Sub BW_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles BW.RunWorkerCompleted
        LoadGif()
    End Sub
    Private gifBox As PictureBox = Nothing
    Private Sub LoadGif()
        If gifBox Is Nothing Then
            gifBox = New PictureBox
            gifBox.Image = Me.picIcon.Image
            gifBox.Location = Me.picIcon.Location
            Me.Controls.Add(gifBox)
        End If
        gifBox.BringToFront()
    End Sub
    Private Sub frmWait_VisibleChanged(sender As Object, e As EventArgs) Handles MyBase.VisibleChanged
        If Me.Visible Then
            ' Runs each time the form is shown; skipped while the previous run is still
            ' busy, whose completion still loads the gif.
            If Not BW.IsBusy Then BW.RunWorkerAsync()
        End If
    End Sub

    Private Sub ContextMenuStrip1_Opening(sender As Object, e As CancelEventArgs) Handles ContextMenuStrip1.Opening

    End Sub

    Private Sub StopWaitingToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles StopWaitingToolStripMenuItem.Click
        If MsgBox("This action will terminate the application.  Are you sure you want to continue?", MsgBoxStyle.OkCancel + MsgBoxStyle.Question, "Confirm Application Termination") = MsgBoxResult.Ok Then
            ' Set first so FormClosing does not cancel the shutdown.
            ForceClose = True
            ' Any failure in TELTANORCloseQCC is ignored; End in Finally always terminates the
            ' process.
            Try
                TELTANORCloseQCC()
            Catch ex As Exception
            Finally
                End
            End Try
        End If
    End Sub
#End Region
#End Region
End Class
