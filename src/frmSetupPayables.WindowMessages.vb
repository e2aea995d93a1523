Imports TELTANORSystem
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.Attributes
Imports TELTANORSystem.BO
Imports TELTANORSystem.BO.Columns
Imports TELTANORSystem.BO.Properties
Imports TELTANORSystem.BO.Flags
Imports TELTANORSystem.BOL
Imports TELTANORSystem.Data
Imports TELTANORSystem.AppException
Imports TELTANORSystem.GUI


Partial Public Class frmSetupPayables
    Inherits System.Windows.Forms.Form
    Implements IDataForm



#Region " Form events"

#End Region


    ''' <summary>
    ''' Every window message for the form passes through here. Only WM_CLOSE is looked at, and every
    ''' message still goes on to the base handler unchanged.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)

        ' Win32 close request, 0x0010. The title-bar close button, Alt+F4 and Form.Close all send
        ' it.
        Const WM_CLOSE As Integer = &H10

        If m.Msg = WM_CLOSE Then

            ' This must be set before MyBase.WndProc runs. The base handler does the close work
            ' (FormClosing and the active control's validation), and that work has to find the
            ' flag already set.
            Me._SkipValidation = True

        End If

        ' Call base class after the check to avoid overriding
        ' base class to use CallWindowProc with this event
        MyBase.WndProc(m)

    End Sub


End Class
