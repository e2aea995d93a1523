' Holds three 16-character range values cut from one 48-character string, in Shared fields that
' every instance shares. LoadUserSec splits the string, and ToString returns the last non-blank
' string loaded.
Imports TELTANORSystem.TELTANORNetBase

Public Class PVLURange
    Private Shared _range_one As String = Space(16)
    Private Shared _range_two As String = Space(16)
    Private Shared _range_three As String = Space(16)
    Private Shared _all_data As String = Space(48)
    Public Property range_one() As String
        Get
            Return _range_one
        End Get
        Set(ByVal Value As String)
            _range_one = Value
        End Set
    End Property

    Public Property range_two() As String
        Get
            Return _range_two
        End Get
        Set(ByVal Value As String)
            _range_two = Value
        End Set
    End Property

    Public Property range_three() As String
        Get
            Return _range_three
        End Get
        Set(ByVal Value As String)
            _range_three = Value
        End Set
    End Property

    Public Property all_data() As String
        Get
            Return _all_data
        End Get
        Set(ByVal Value As String)
            _all_data = Value
        End Set
    End Property

    ''' <summary>
    ''' Ranges start at offsets 0, 16 and 32. A 40-character string fills the first two and throws
    ''' on the third, which keeps its earlier value, yet the string is still stored whole. The
    ''' all_data setter does not split the ranges again.
    ''' </summary>
    Protected Friend Sub LoadUserSec(ByVal strValues As String)
        Try
            If Not CoreRoutines.BlankStringValue(strValues) Then
                _range_one = strValues.Substring(0, 16)
                _range_two = strValues.Substring(16, 16)
                _range_three = strValues.Substring(32, 16)
            End If
        Catch ex As Exception
        Finally
            If Not CoreRoutines.BlankStringValue(strValues) Then _all_data = strValues
        End Try
    End Sub

    Protected Friend Shadows Function ToString() As String
        Return _all_data
    End Function
End Class
