' Stand-in for outside code that can't be had: the framework's account-class validator, which checks an account
' against the stand-in server's ACCOUNT table (it must exist for the district and year and not be closed).
Imports TELTANORSystem.Databases.GLDSYS

Namespace TELTANORSystem.TELTANORNetBase

    ''' <summary>Validates account classes.</summary>
    Public Module AccountClassValidator

        ''' <summary>The outcome of a full validation; ToString gives the reason an account is not valid.</summary>
        Public Class AccountClassFullValidationInfo
            Public Property AccountClass As String
            Public Property IsValidAccount As Boolean
            Public Property Message As String
            Public Property Title As String
            Public Property Balance As Double

            Public Sub New(ByVal accountClass As String, ByVal isValid As Boolean, ByVal message As String)
                Me.AccountClass = accountClass
                IsValidAccount = isValid
                Me.Message = message
            End Sub

            Public Overrides Function ToString() As String
                Return If(Message, "")
            End Function
        End Class

        ''' <summary>Checks <paramref name="acct"/> for the district and year and returns the outcome.</summary>
        Public Function ValidateAccount(ByVal diNo As String, ByVal yrNo As String, ByVal acct As String) As AccountClassFullValidationInfo
            If LookupData.Unformat(acct).Length = 0 Then Return New AccountClassFullValidationInfo(acct, False, "No account entered")
            Dim a As ACCOUNT = LookupData.FindAccount(diNo, yrNo, acct)
            If a Is Nothing Then Return New AccountClassFullValidationInfo(acct, False, "Account " & acct.Trim & " not found")
            If a.Status = "C" Then Return New AccountClassFullValidationInfo(acct, False, "Account " & acct.Trim & " is closed") With {.Title = a.Title, .Balance = a.Balance}
            Return New AccountClassFullValidationInfo(a.Acctclass.Trim, True, "") With {.Title = a.Title, .Balance = a.Balance}
        End Function

        ''' <summary>
        ''' Validates <paramref name="acct"/> for a <paramref name="source"/> transaction. On failure <paramref name="message"/>
        ''' gets the reason; on success the account's title (<paramref name="lineRef"/>, the grid row, is not used). <paramref name="balance"/> gets the account's balance when
        ''' <paramref name="returnBalance"/>. <paramref name="info"/> always gets the full outcome.
        ''' </summary>
        Public Function ValidateAccountClass(ByVal diNo As String, ByVal yrNo As String, ByVal source As String, ByVal acct As String,
                                             ByRef message As String, ByVal returnBalance As Boolean, ByRef balance As Double,
                                             ByVal lineRef As String, ByRef info As AccountClassFullValidationInfo, ByVal caller As String) As Boolean
            info = ValidateAccount(diNo, yrNo, acct)
            If info.IsValidAccount Then
                message = info.Title
                If returnBalance Then balance = info.Balance
            Else
                message = info.Message
            End If
            Return info.IsValidAccount
        End Function

    End Module

End Namespace
