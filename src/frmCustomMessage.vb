''' <summary>
''' Shows a message dialog with up to three buttons whose captions the caller chooses. The
''' constructor sets the title, message and captions, hides buttons beyond the requested count and
''' makes the form taller for long messages. Each button click stores its Result in CustomResult and
''' closes the form, so the caller reads CustomResult once the form has closed. If the form is
''' closed any other way, CustomResult keeps its default of zero, which matches no Result member.
''' </summary>
Public Class frmCustomMessage


    ''' <summary>
    ''' Backing field for CustomResult; holds zero until a button is clicked.
    ''' </summary>
    Private holdSelected As Result

    Public Enum Result
        Button1 = 1
        Button2
        Button3
    End Enum

    Private Sub btnCustom1_Click(sender As Object, e As EventArgs) Handles btnCustom1.Click
        Me.CustomResult = Result.Button1
        Me.Close()
    End Sub

    Private Sub btnCustom2_Click(sender As Object, e As EventArgs) Handles btnCustom2.Click
        Me.CustomResult = Result.Button2
        Me.Close()
    End Sub

    Private Sub btnCustom3_Click(sender As Object, e As EventArgs) Handles btnCustom3.Click
        Me.CustomResult = Result.Button3
        Me.Close()
    End Sub

    Public Property CustomResult() As Result
        Get
            Return holdSelected
        End Get
        Set(ByVal Value As Result)
            holdSelected = Value
        End Set
    End Property

    Public Sub New(strFormName As String, strMessage As String, strButton1 As String, strButton2 As String, strButton3 As String, Optional intNumButtons As Integer = 3, Optional intNumberofLines As Integer = 0, Optional booLeftAlign As Boolean = False)
        'Purpose: Open The Custom message form

        MyBase.New()

        'This call is required by the Windows Form Designer.
        Me.InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        Me.Icon = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoQSSPERSONNEL24")
        Me.Text = strFormName
        Me.lblMessage.Text = strMessage

        'INC0042277 Add more text to error messages-Nov 18 2019-add parm to be able to left align message
        If booLeftAlign = True Then
            Me.lblMessage.TextAlign = ContentAlignment.TopLeft
        End If

        Me.btnCustom1.Text = strButton1
        Me.btnCustom2.Text = strButton2
        Me.btnCustom3.Text = strButton3

        ' A count of 3 or more shows all three buttons. A count of zero or below matches no Case,
        ' so all three stay visible as well.
        If intNumButtons < 3 Then
            Select Case intNumButtons
                Case 1
                    Me.btnCustom1.Left = 287
                    Me.btnCustom2.Enabled = False
                    Me.btnCustom2.Visible = False
                    Me.btnCustom3.Enabled = False
                    Me.btnCustom3.Visible = False
                Case 2
                    Me.btnCustom1.Left = 73
                    Me.btnCustom2.Left = 219
                    Me.btnCustom3.Enabled = False
                    Me.btnCustom3.Visible = False
            End Select
        End If

        ' Each line past three adds 22 pixels, so 5 lines grows the form by (5-3)*22 = 44.
        If intNumberofLines > 3 Then
            Me.Height = Me.Height + (intNumberofLines - 3) * 22
        End If

        'added to adjust for the switching from TMS to Messagebox - Jan 28 2020
        Me.MinimumSize = New Size(Me.Width, Me.Height)
    End Sub

End Class
