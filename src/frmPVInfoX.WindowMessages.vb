' Watches the form's window messages and sets the skip-validation flag on a close request, before
' the default handling runs.
Imports TELTANOR.Classes
Imports TELTANOR.Constants
Imports TELTANOR.Interfaces
Imports TELTANORSystem.Extensions
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem

Partial Public Class frmPVInfoX
    Inherits System.Windows.Forms.Form
    Implements IDataForm

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        If m.Msg = WM_CLOSE Then
            _SkipValidation = True
        End If
        ' Runs for every message, after the flag is set, so any close processing already sees it
        ' set.
        MyBase.WndProc(m)
    End Sub
End Class
