' Stand-in for outside code that can't be had: the synchronous web-API client. Calls are answered in process by
' ApiServer from the stand-in server's tables, by the route of the request.
Imports TELTANORNetRestClients.DTO.Finance.AccountsPayable

Namespace TELTANORNetRestClients

    ''' <summary>Calls a route of the web API and returns its answer as a <typeparamref name="T"/>.</summary>
    Public Class WebApiSyncCalls(Of T As Class)

        ''' <summary>Sends <paramref name="request"/> to <paramref name="route"/>; True with <paramref name="result"/> filled, or False with <paramref name="errMessage"/>.</summary>
        Public Function UpDateSingleRecord(Of TRequest)(ByVal route As String, ByRef result As T, ByRef errMessage As String, ByVal request As TRequest) As Boolean
            Return Invoke(route, result, errMessage, request)
        End Function

        ''' <summary>Asks <paramref name="route"/> for the record matching <paramref name="request"/>; True with <paramref name="result"/> filled, or False with <paramref name="errMessage"/>.</summary>
        Public Function GetRecordFromQuery(Of TRequest)(ByVal route As String, ByRef result As T, ByRef errMessage As String, ByVal request As TRequest) As Boolean
            Return Invoke(route, result, errMessage, request)
        End Function

        Private Function Invoke(ByVal route As String, ByRef result As T, ByRef errMessage As String, ByVal request As Object) As Boolean
            Try
                result = CType(ApiServer.Answer(route, request), T)
                errMessage = ""
                Return True
            Catch ex As Exception
                errMessage = ex.Message
                Return False
            End Try
        End Function

    End Class

End Namespace

Namespace TELTANORNetRestClients.Globals

    ''' <summary>Where the client sends its calls, and for whom.</summary>
    Public NotInheritable Class GlobalAPICalls

        Private Shared _baseUrl As String = ""
        Private Shared _userName As String = ""

        ''' <summary>Sets the address of the web API and the user the calls are made for (the in-process stand-in does not use them).</summary>
        Public Shared Sub SetBaseUrl(ByVal url As String, ByVal user As String)
            If String.IsNullOrWhiteSpace(url) Then Throw New ArgumentException("No web API address given")
            _baseUrl = url.Trim.TrimEnd("/"c)
            _userName = If(user, "").Trim
        End Sub

    End Class

End Namespace

Namespace TELTANORNetRestClients.Extensions

    ''' <summary>Formatting helpers for values coming back from the web API.</summary>
    Public Module RestExtensions

        ''' <summary>The text without trailing blanks ("" for Nothing).</summary>
        <Runtime.CompilerServices.Extension>
        Public Function RemoveEndSpace(ByVal s As String) As String
            Return If(s, "").TrimEnd
        End Function

        ''' <summary>The date as MM/DD/CCYY ("" for no date).</summary>
        <Runtime.CompilerServices.Extension>
        Public Function ToMMDDCCYY(ByVal d As Date?) As String
            Return If(d.HasValue, d.Value.ToString("MM/dd/yyyy", Globalization.CultureInfo.InvariantCulture), "")
        End Function

    End Module

End Namespace
