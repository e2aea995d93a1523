' Keeps a single switch character, "N" by default, in a Shared field common to all instances, and
' ToString returns that character.
Imports TELTANORSystem.TELTANORNetBase

Public Class APYUTX
    Private Shared _switch As String = "N"
    Public Property switch() As String
        Get
            Return _switch
        End Get
        Set(ByVal Value As String)
            _switch = Value
        End Set
    End Property

    ''' <summary>
    ''' Only the first character of a non-blank input is kept, so "NY" leaves the switch at "N".
    ''' </summary>
    Protected Friend Sub LoadUserSecAPYUTX(ByVal strValues As String)
        Try
            If Not CoreRoutines.BlankStringValue(strValues) Then
                _switch = strValues.Substring(0, 1)
            End If
        Catch ex As Exception
        Finally
            If Not CoreRoutines.BlankStringValue(strValues) Then _switch = strValues.Substring(0, 1)
        End Try
    End Sub

    Protected Friend Shadows Function ToString() As String
        Return _switch
    End Function
End Class
