''' <summary>
''' Shares the standard MessageBox name, so unqualified MessageBox.Show calls inside CybeLia bind
''' here instead.
''' </summary>
Friend Class MessageBox

    ''' <summary>
    ''' Every parameter after text is optional, so a call with only text passes an empty caption,
    ''' the OK button set, no icon, the first button as default, English button captions, zero
    ''' minimum width, no background image and left-aligned text.
    ''' </summary>
    Friend Shared Function Show(ByVal text As String, Optional ByVal caption As String = "", Optional ByVal buttons As System.Windows.Forms.MessageBoxButtons = System.Windows.Forms.MessageBoxButtons.OK, Optional ByVal icon As System.Windows.Forms.MessageBoxIcon = System.Windows.Forms.MessageBoxIcon.None, Optional ByVal defaultButton As System.Windows.Forms.MessageBoxDefaultButton = System.Windows.Forms.MessageBoxDefaultButton.Button1, Optional ByVal OKButtonText As String = "OK", Optional ByVal YesButtonText As String = "Yes", Optional ByVal NoButtonText As String = "No", Optional ByVal CancelButtonText As String = "Cancel", Optional ByVal AbortButtonText As String = "Abort", Optional ByVal RetryButtonText As String = "Retry", Optional ByVal IgnoreButtonText As String = "Ignore", Optional ByVal minimumwidth As Int32 = 0, Optional ByVal backgroundimagery As Image = Nothing, Optional ByVal alignText As System.Windows.Forms.HorizontalAlignment = HorizontalAlignment.Left, Optional ByVal UseAdditionalOKButton As Boolean = False, Optional ByVal AdditionalOKButtonText As String = "OK", Optional AdditionalOKButtonPosition As Int32 = 0) As System.Windows.Forms.DialogResult
        ' A new instance is made on each call and none is kept, so this method holds no state
        ' between dialogs.
        Dim msg As New MessageBoxCustom
        ' Arguments are passed by position, so their order must match ShowMsg; the many adjacent
        ' String captions would still compile if swapped.
        Return msg.ShowMsg(text, caption, buttons, icon, defaultButton, OKButtonText, YesButtonText, NoButtonText, CancelButtonText, AbortButtonText, RetryButtonText, IgnoreButtonText, minimumwidth, backgroundimagery, alignText, UseAdditionalOKButton, AdditionalOKButtonText, AdditionalOKButtonPosition)
    End Function

End Class
