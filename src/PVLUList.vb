' Holds seven eight-character slots cut from one 56-character string, all in Shared fields that
' every instance shares. LoadUserSec splits a non-blank string into the slots and keeps it whole
' for ToString and all_data. By default every slot and the whole string are spaces.
Imports TELTANORSystem.TELTANORNetBase

Public Class PVLUList
    Private Shared _set_one As String = Space(8)
    Private Shared _set_two As String = Space(8)
    Private Shared _set_three As String = Space(8)
    Private Shared _set_four As String = Space(8)
    Private Shared _set_five As String = Space(8)
    Private Shared _set_six As String = Space(8)
    Private Shared _set_seven As String = Space(8)
    Private Shared _all_data As String = Space(56)
    Public Property set_one() As String
        Get
            Return _set_one
        End Get
        Set(ByVal Value As String)
            _set_one = Value
        End Set
    End Property

    Public Property set_two() As String
        Get
            Return _set_two
        End Get
        Set(ByVal Value As String)
            _set_two = Value
        End Set
    End Property

    Public Property set_three() As String
        Get
            Return _set_three
        End Get
        Set(ByVal Value As String)
            _set_three = Value
        End Set
    End Property

    Public Property set_four() As String
        Get
            Return _set_four
        End Get
        Set(ByVal Value As String)
            _set_four = Value
        End Set
    End Property

    Public Property set_five() As String
        Get
            Return _set_five
        End Get
        Set(ByVal Value As String)
            _set_five = Value
        End Set
    End Property

    Public Property set_six() As String
        Get
            Return _set_six
        End Get
        Set(ByVal Value As String)
            _set_six = Value
        End Set
    End Property

    Public Property set_seven() As String
        Get
            Return _set_seven
        End Get
        Set(ByVal Value As String)
            _set_seven = Value
        End Set
    End Property

    ''' <summary>
    ''' The setter replaces only the stored whole string and does not split it into the seven slots
    ''' again. Setting a slot does not update this value either, so the two can disagree.
    ''' </summary>
    Public Property all_data() As String
        Get
            Return _all_data
        End Get
        Set(ByVal Value As String)
            _all_data = Value
        End Set
    End Property

    ''' <summary>
    ''' Slot n starts at offset 8 × (n − 1). A string shorter than 56 characters throws at the first
    ''' slot that does not fit, and the swallowed error leaves that slot and all later ones
    ''' unchanged. For example, 40 characters fill slots one to five, while six and seven keep their
    ''' earlier values. The slots ignore characters past the 56th.
    ''' </summary>
    Protected Friend Sub LoadUserSec(ByVal strValues As String)
        Try
            If Not CoreRoutines.BlankStringValue(strValues) Then
                _set_one = strValues.Substring(0, 8)
                _set_two = strValues.Substring(8, 8)
                _set_three = strValues.Substring(16, 8)
                _set_four = strValues.Substring(24, 8)
                _set_five = strValues.Substring(32, 8)
                _set_six = strValues.Substring(40, 8)
                _set_seven = strValues.Substring(48, 8)
            End If
        Catch ex As Exception
        Finally
            ' The input is stored whole even when splitting failed, so ToString can return fewer
            ' than 56 characters.
            If Not CoreRoutines.BlankStringValue(strValues) Then _all_data = strValues
        End Try
    End Sub

    Protected Friend Shadows Function ToString() As String
        Return _all_data
    End Function
End Class
