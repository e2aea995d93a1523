' Stand-in for outside code that can't be had: the framework's about box.
Imports System.Reflection

Namespace TELTANORSystem.GUI.GlobalDialogs

    ''' <summary>A plain about box naming the running application, its version and the signed-on user.</summary>
    Public Class TELTANORAbout
        Inherits Form

        Public Sub New()
            Dim asm As Assembly = If(Assembly.GetEntryAssembly(), Assembly.GetExecutingAssembly())
            Dim name As String = TELTANORNetBase.TELTANORGlobal.ApplicationFriendlyName
            If String.IsNullOrEmpty(name) Then name = asm.GetName().Name
            Text = "About " & name
            FormBorderStyle = FormBorderStyle.FixedDialog
            MaximizeBox = False : MinimizeBox = False
            StartPosition = FormStartPosition.CenterParent
            ClientSize = New Size(360, 150)
            Dim info As New Label With {.AutoSize = False, .Location = New Point(12, 12), .Size = New Size(336, 90),
                .Text = name & vbCrLf & "Version " & asm.GetName().Version.ToString() & vbCrLf & vbCrLf &
                        "User " & TELTANORNetBase.TELTANORClass.UserName & ", district " & TELTANORNetBase.TELTANORClass.UserDiNo & ", year " & TELTANORNetBase.TELTANORClass.UserYear}
            Dim ok As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Location = New Point(273, 112)}
            Controls.Add(info)
            Controls.Add(ok)
            AcceptButton = ok
            CancelButton = ok
        End Sub

        ''' <summary>Shows the about box until it is closed.</summary>
        Public Shared Sub LaunchAbout()
            Using frm As New TELTANORAbout()
                frm.ShowDialog()
            End Using
        End Sub
    End Class

End Namespace
