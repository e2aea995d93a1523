' Holds one process-wide set of five permission flags as "Y"/"N" strings in Shared fields that
' every instance shares. LoadUserSecCM normalizes a non-blank string into the flags, and ToString
' returns the last non-blank string loaded.
Imports TELTANORSystem.TELTANORNetBase

Public Class CMPYMT
    Private Shared _access_flagCM As String = "Y"
    Private Shared _add_CM As String = "Y"
    Private Shared _delete_CM As String = "Y"
    Private Shared _change_CM As String = "Y"
    Private Shared _change_detail_linesCM As String = "N"
    ''' <summary>
    ''' The default string lists the five field defaults above in load order.
    ''' </summary>
    Private Shared _all_dataCM As String = "YYYYN"
    Public Property access_flagCM() As String
        Get
            Return _access_flagCM
        End Get
        Set(ByVal Value As String)
            _access_flagCM = Value
        End Set
    End Property

    Public Property add_CM() As String
        Get
            Return _add_CM
        End Get
        Set(ByVal Value As String)
            _add_CM = Value
        End Set
    End Property

    Public Property delete_CM() As String
        Get
            Return _delete_CM
        End Get
        Set(ByVal Value As String)
            _delete_CM = Value
        End Set
    End Property

    Public Property change_CM() As String
        Get
            Return _change_CM
        End Get
        Set(ByVal Value As String)
            _change_CM = Value
        End Set
    End Property

    Public Property change_detail_linesCM() As String
        Get
            Return _change_detail_linesCM
        End Get
        Set(ByVal Value As String)
            _change_detail_linesCM = Value
        End Set
    End Property

    ''' <summary>
    ''' Padding to five characters means the Substring calls never run past the end, so a short
    ''' string cannot fail partway. Characters past the fifth are ignored.
    ''' </summary>
    Protected Friend Sub LoadUserSecCM(ByVal strValues As String)
        Try
            ' Any character but "N" grants the first four flags, and only "Y" grants detail-line
            ' changes. "N Y" gives access N, add Y and delete Y, and the missing change and
            ' detail-line flags are read as "N".
            If Not CoreRoutines.BlankStringValue(strValues) Then
                Dim strPadded As String = strValues.PadRight(5, "N"c)
1:              _access_flagCM = IIf(strPadded.Substring(0, 1) = "N", "N", "Y").ToString
2:              _add_CM = IIf(strPadded.Substring(1, 1) = "N", "N", "Y").ToString
3:              _delete_CM = IIf(strPadded.Substring(2, 1) = "N", "N", "Y").ToString
4:              _change_CM = IIf(strPadded.Substring(3, 1) = "N", "N", "Y").ToString
5:              _change_detail_linesCM = IIf(strPadded.Substring(4, 1) = "Y", "Y", "N").ToString
            End If
        Catch ex As Exception
        Finally
            ' The raw input is stored, not the normalized flags. Loading "X" sets access Y and the
            ' other four flags N, while ToString still returns "X".
            If Not CoreRoutines.BlankStringValue(strValues) Then _all_dataCM = strValues
        End Try
    End Sub

    Protected Friend Shadows Function ToString() As String
        Return _all_dataCM
    End Function
End Class
