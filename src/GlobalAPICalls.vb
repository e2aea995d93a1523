' Reports the logged-on user's district number as text or as an integer, and points the shared
' REST client at the web API address from the GENERAL settings. InitializeRestClientBaseUrl passes
' that address and the user name to SetBaseUrl.
Imports TELTANORNetRestClients.Globals
Imports TELTANORSystem.TELTANORNetBase.TELTANORClass

Public Class GlobalAPICalls

    Private Sub New()

    End Sub


    Public Shared Function GetLogonDistrict() As String

        Return TELTANORSystem.TELTANORNetBase.TELTANORClass.UserDiNo

    End Function

    Public Shared Function GetLogonDistrictAsInteger() As Integer

        Return Convert.ToInt32(TELTANORSystem.TELTANORNetBase.TELTANORClass.UserDiNo)

    End Function

    Public Shared Function GetDistrictAsInteger(ByVal diNo As String) As Integer

        ' A null diNo gives 0 and "07" gives 7. Non-numeric text throws FormatException.
        Return Convert.ToInt32(diNo)

    End Function

    ''' <summary>
    ''' The web API base address from the GENERAL setting WEBAPIURL; "not set" when the setting
    ''' is missing.
    ''' </summary>
    Private Shared ReadOnly Property WEBAPIURL As String
        Get
            Return TELTANORSystem.TELTANORNetBase.QSSXDSProxy.SettingValue("GENERAL", "WEBAPIURL", "not set")
        End Get
    End Property

    'INC0032880 - add alternative rest client url
    Public Shared Sub InitializeRestClientBaseUrl()

        Dim apiUrl = Trim(WEBAPIURL)

        ' Leaves the base URL unset when the trimmed setting is blank, still "not set", or the
        ' placeholder address. The comparisons ignore case.
        If apiUrl.Length < 1 Or apiUrl.ToLower = "https://webapi.example/api" Or apiUrl.ToLower = "not set" Then
            Return
        End If

        'INC0033856 - Integrate Show API to AP
        If Debugger.IsAttached Then
            If MessageBox.Show("Connect to local WebAPI instance?",
                               "Web API",
                               MessageBoxButtons.YesNo,
                               MessageBoxIcon.Question,
                               MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                apiUrl = "https://localhost:5443/api"
            End If
        End If

        Try
            TELTANORNetRestClients.Globals.GlobalAPICalls.SetBaseUrl(apiUrl, TELTANORSystem.TELTANORNetBase.TELTANORClass.UserName)
        Catch ex As Exception

            ' The error is shown only when the URL contains a colon followed by a digit, such as
            ' ":5443". Otherwise the exception is silently swallowed.
            If Enumerable.Any(New String() _
                          {":0", ":1", ":2", ":3", ":4", ":5", ":6", ":7", ":8", ":9"}, _
                          Function(s) apiUrl.Contains(s)) Then
                MessageBox.Show("Failed login to the API, Please contact your IT staff if you feel this is an error. " & vbNewLine & vbNewLine &
                "Exception: " & ex.Message)
            End If
        End Try


    End Sub

End Class
