' Holds one process-wide set of six permission flags as "Y"/"N" strings in Shared fields that
' every instance shares. LoadUserSec normalizes a non-blank string into the flags, and ToString
' returns that string after padding.
Imports TELTANORSystem.TELTANORNetBase

Public Class PVPYMT
    Private Shared _access_flag As String = "Y"
    Private Shared _add_PV As String = "Y"
    Private Shared _delete_PV As String = "Y"
    Private Shared _change_PV As String = "Y"
    Private Shared _change_detail_lines As String = "N"
    Private Shared _change_itsagoal As String = "N"
    ''' <summary>
    ''' The default string lists the six field defaults in load order.
    ''' </summary>
    Private Shared _all_data As String = "YYYYNN"
    Public Property access_flag() As String
        Get
            Return _access_flag
        End Get
        Set(ByVal Value As String)
            _access_flag = Value
        End Set
    End Property

    Public Property add_PV() As String
        Get
            Return _add_PV
        End Get
        Set(ByVal Value As String)
            _add_PV = Value
        End Set
    End Property

    Public Property delete_PV() As String
        Get
            Return _delete_PV
        End Get
        Set(ByVal Value As String)
            _delete_PV = Value
        End Set
    End Property

    Public Property change_PV() As String
        Get
            Return _change_PV
        End Get
        Set(ByVal Value As String)
            _change_PV = Value
        End Set
    End Property

    Public Property change_detail_lines() As String
        Get
            Return _change_detail_lines
        End Get
        Set(ByVal Value As String)
            _change_detail_lines = Value
        End Set
    End Property

    Public Property change_itsagoal() As String
        Get
            Return _change_itsagoal
        End Get
        Set(ByVal Value As String)
            _change_itsagoal = Value
        End Set
    End Property

    Protected Friend Sub LoadUserSec(ByVal strValues As String)
        Try
            If Not CoreRoutines.BlankStringValue(strValues) Then
                ' Padding with spaces to six characters keeps every Substring in range. A space,
                ' or any character other than "N", grants the first four flags, while the last two
                ' need a "Y". Characters past the sixth are ignored.
                strValues = strValues.PadRight(6)
                _access_flag = IIf(strValues.Substring(0, 1) = "N", "N", "Y").ToString
                _add_PV = IIf(strValues.Substring(1, 1) = "N", "N", "Y").ToString
                _delete_PV = IIf(strValues.Substring(2, 1) = "N", "N", "Y").ToString
                _change_PV = IIf(strValues.Substring(3, 1) = "N", "N", "Y").ToString
                _change_detail_lines = IIf(strValues.Substring(4, 1) = "Y", "Y", "N").ToString
                _change_itsagoal = IIf(strValues.Substring(5, 1) = "Y", "Y", "N").ToString
            End If
        Catch ex As Exception
        Finally
            ' strValues was reassigned to its padded form. "NYN" is stored as "NYN" plus three
            ' spaces and sets access N, add Y, delete N, change Y, and both later flags N.
            If Not CoreRoutines.BlankStringValue(strValues) Then _all_data = strValues
        End Try
    End Sub

    Protected Friend Shadows Function ToString() As String
        Return _all_data
    End Function
End Class
