' Hosts one import button that opens the PO payments import dialog modally. A context menu
' switches the button between filling the control and a fixed 150x33 size centred in it. The
' docking choice is kept in the flag ucPOImportButtonDock, which the two menu handlers write and
' which is read again when the control gets a parent. The SizeChanged handler keeps an undocked
' button centred, and setting Masterfile only changes the button's tooltip.
Imports QSSNETShared
Imports QSSNETDatabases
Imports Microsoft.Win32

Public Class ucPOImport

    ''' <summary>
    ''' Size restored when leaving fill mode, because undocking keeps whatever size Fill had
    ''' stretched the button to.
    ''' </summary>
    Private _DefaultButtonSize As New Size(150, 33)
    Private _Masterfile As LinkNode
    Public Property Masterfile() As LinkNode
        Get
            Return _Masterfile
        End Get
        Set(value As LinkNode)
            _Masterfile = value
            ' With no masterfile the tooltip falls back to the button caption, so the Ctrl+F6 hint
            ' is shown either way.
            If _Masterfile IsNot Nothing Then
                ToolTip1.SetToolTip(btnImport, Trim(_Masterfile.Description) & " [Ctrl+F6]")
            Else
                ToolTip1.SetToolTip(btnImport, btnImport.Text & " [Ctrl+F6]")
            End If
        End Set
    End Property

    Private Sub btnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImport.Click

        Dim oForm As frmPOPaymentsImport

        Try
            oForm = New frmPOPaymentsImport
            Try
                oForm.ShowDialog()
            Catch excForm As Exception
                MessageBox.Show(excForm.Message, btnImport.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                ' Disposed in Finally because a form shown with ShowDialog is not disposed when it
                ' closes.
                oForm.Dispose()
            End Try
        Catch exc As Exception

        End Try

    End Sub

    Private Sub ucPOImport_ParentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ParentChanged

        Try

            ' Reapplies the stored docking choice once the control is placed in a container; when
            ' the control is removed (Parent is Nothing) the button is left as it is.
            If Parent IsNot Nothing Then
                If ucPOImportButtonDock Then
                    btnImport.Dock = DockStyle.Fill
                Else
                    btnImport.Dock = DockStyle.None
                End If
            End If

        Catch exc As Exception

        End Try

    End Sub

    Private Sub ucPOImport_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged

        Dim Btn As Button

        Try
            Btn = Me.btnImport
            If Btn.Dock = DockStyle.None Then
                ' Centres only when undocked; e.g. a 300x100 control with a 150x33 button gives x
                ' = (300-150)/2 = 75 and y = (100-33)/2 = 33.5, which CInt rounds to the even 34.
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
            ucPOImportButtonDock = False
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
            ucPOImportButtonDock = True
            Btn.Dock = DockStyle.Fill
        Catch exc As Exception

        End Try

    End Sub

End Class
