''' <summary>
''' Asks the user for the district's override password. The text entered is kept in the Shared
''' Password property, so the calling form reads it after the dialog closes and compares it with
''' the district record.
''' </summary>
Public Class frmOverridePassword

#Region "Private Members"

    Private Shared _password As String = ""

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Shows the dialog modally over owner and returns the password typed. Cancel, Escape or the
    ''' close box return "", so no override password can match.
    ''' </summary>
    Public Shared Function PromptForPassword(ByVal owner As Form) As String
        _password = ""
        Using dlg As New frmOverridePassword
            If dlg.ShowDialog(owner) = DialogResult.OK Then
                _password = dlg.qtbPassword.Text
            End If
        End Using
        Return _password
    End Function

#End Region

#Region "Public Properties"

    ''' <summary>
    ''' The password typed at the last prompt, "" when it was cancelled.
    ''' </summary>
    Public Shared ReadOnly Property Password() As String
        Get
            Return _password
        End Get
    End Property

#End Region

#Region "Handlers"

    Private Sub frmOverridePassword_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        qtbPassword.Focus()
    End Sub

#End Region

End Class
