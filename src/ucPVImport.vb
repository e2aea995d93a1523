' Hosts one import button that opens the PV import form as a non-modal window and hands it this
' control's Masterfile. A context menu switches the button between filling the control and a fixed
' 150x33 size centred in it. The docking choice lives in the flag ucPVImportButtonDock, which the
' menu handlers set and which is reapplied when the control gets a parent, while SizeChanged keeps
' an undocked button centred.
Imports QSSNETShared
Imports QSSNETDatabases
Imports Microsoft.Win32

Public Class ucPVImport

    Private _DefaultButtonSize As New Size(150, 33)
    Private _Masterfile As LinkNode
    Public Property Masterfile() As LinkNode
        Get
            Return _Masterfile
        End Get
        Set(value As LinkNode)
            _Masterfile = value
            If _Masterfile IsNot Nothing Then
                ToolTip1.SetToolTip(btnImport, Trim(_Masterfile.Description) & " [Ctrl+F6]")
            Else
                ToolTip1.SetToolTip(btnImport, btnImport.Text & " [Ctrl+F6]")
            End If
        End Set
    End Property

    Private Sub btnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImport.Click

        Try
            ' Assigned before Show so the form has its masterfile when it appears; while the
            ' My.Forms default instance is open it is reused, so a second click brings the same
            ' window forward with the value assigned again.
            My.Forms.frmImportPV.Masterfile = Masterfile
            My.Forms.frmImportPV.Show()
            My.Forms.frmImportPV.BringToFront()
        Catch exc As Exception

        End Try

    End Sub

    Private Sub ucPVImport_ParentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ParentChanged

        Try

            If Parent IsNot Nothing Then
                If ucPVImportButtonDock Then
                    btnImport.Dock = DockStyle.Fill
                Else
                    btnImport.Dock = DockStyle.None
                End If
            End If

        Catch exc As Exception

        End Try

    End Sub

    Private Sub ucPVImport_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged

        Dim Btn As Button

        Try
            Btn = Me.btnImport
            If Btn.Dock = DockStyle.None Then
                Btn.Location = New Point(CInt((Me.Width - Btn.Width) / 2), CInt((Me.Size.Height - Btn.Height) / 2))
            End If
            Btn = Nothing
        Catch exc As Exception

        End Try

    End Sub

    Private Sub tcsmMakeTheButtonNormalSize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tcsmMakeTheButtonNormalSize.Click

        Dim Btn As Button

        Try
            Btn = Me.btnImport
            ' Cleared before undocking so that ParentChanged keeps normal size mode if the control
            ' is reparented.
            ucPVImportButtonDock = False
            Btn.Dock = DockStyle.None
            Btn.Size = _DefaultButtonSize
            Btn.Location = New Point(CInt((Me.Width - Btn.Width) / 2), CInt((Me.Size.Height - Btn.Height) / 2))
            Btn = Nothing
        Catch exc As Exception

        End Try

    End Sub

    Private Sub tcsmMakeTheButtonFullSize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tcsmMakeTheButtonFullSize.Click

        Dim Btn As Button

        Try
            Btn = Me.btnImport
            ' Size is left to Fill here; the normal-size handler resets it to _DefaultButtonSize
            ' when undocking.
            ucPVImportButtonDock = True
            Btn.Dock = DockStyle.Fill
        Catch exc As Exception

        End Try

    End Sub

End Class
