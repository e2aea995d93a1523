' Sets the skip-validation flag when a close message arrives, then passes every message to the
' base form.
Imports QSSNETShared

Imports QSSNETPOReqLookup

Imports TELTANORControls
Imports TELTANORBase.TELTANORBase
Imports TELTANORShare.TELTANORSharedData

Partial Public Class frmChangePCL020
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' The flag is set before the base call, so it is already true while the close is handled.
        If m.Msg = WM_CLOSE Then _SkipValidation = True
        MyBase.WndProc(m)
    End Sub

End Class
