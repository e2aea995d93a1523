' Holds one process-wide set of six flags, five permissions and a mileage preset, as "Y"/"N"
' strings in Shared fields that every instance shares. LoadUserSecTC normalizes a non-blank string
' into the flags, and ToString returns the last loaded string.
Imports TELTANORSystem.TELTANORNetBase

Public Class TCPYMT
    Private Shared _access_flagTC As String = "Y"
    Private Shared _add_TC As String = "Y"
    Private Shared _delete_TC As String = "Y"
    Private Shared _change_TC As String = "Y"
    Private Shared _change_detail_linesTC As String = "N"
    Private Shared _PresetForMileageFlag As String = "N"
    ''' <summary>
    ''' The default string lists the six field defaults in load order.
    ''' </summary>
    Private Shared _all_dataTC As String = "YYYYNN"
    Public Property access_flagTC() As String
        Get
            Return _access_flagTC
        End Get
        Set(ByVal Value As String)
            _access_flagTC = Value
        End Set
    End Property

    Public Property add_TC() As String
        Get
            Return _add_TC
        End Get
        Set(ByVal Value As String)
            _add_TC = Value
        End Set
    End Property

    Public Property delete_TC() As String
        Get
            Return _delete_TC
        End Get
        Set(ByVal Value As String)
            _delete_TC = Value
        End Set
    End Property

    Public Property change_TC() As String
        Get
            Return _change_TC
        End Get
        Set(ByVal Value As String)
            _change_TC = Value
        End Set
    End Property

    Public Property change_detail_linesTC() As String
        Get
            Return _change_detail_linesTC
        End Get
        Set(ByVal Value As String)
            _change_detail_linesTC = Value
        End Set
    End Property

    Public Property PresetForMileageFlag() As String
        Get
            Return _PresetForMileageFlag
        End Get
        Set(ByVal Value As String)
            _PresetForMileageFlag = Value
        End Set
    End Property

    ''' <summary>
    ''' Flags one to four are "Y" unless their character is "N". Flags five and six are "N" unless
    ''' their character is "Y". Characters past the sixth stay in the stored string but do not
    ''' affect the flags.
    ''' </summary>
    Protected Friend Sub LoadUserSecTC(ByVal strValues As String)
        Try
            If Not CoreRoutines.BlankStringValue(strValues) Then
                ' Padding with spaces means a short string never throws. For example, "YYYN" sets
                ' the first three flags Y and change N, and both detail lines and mileage preset
                ' become N because their padded spaces are not "Y".
                strValues = strValues.PadRight(6)
                _access_flagTC = IIf(strValues.Substring(0, 1) = "N", "N", "Y").ToString
                _add_TC = IIf(strValues.Substring(1, 1) = "N", "N", "Y").ToString
                _delete_TC = IIf(strValues.Substring(2, 1) = "N", "N", "Y").ToString
                _change_TC = IIf(strValues.Substring(3, 1) = "N", "N", "Y").ToString
                _change_detail_linesTC = IIf(strValues.Substring(4, 1) = "Y", "Y", "N").ToString
                _PresetForMileageFlag = IIf(strValues.Substring(5, 1) = "Y", "Y", "N").ToString
            End If
        Catch ex As Exception
        Finally
            ' The string is stored as loaded, padded to six characters when shorter, so ToString
            ' matches the flags.
            If Not CoreRoutines.BlankStringValue(strValues) Then _all_dataTC = strValues
        End Try
    End Sub

    ''' <summary>
    ''' Shadows hides Object.ToString only for calls through a TCPYMT reference. Calls through an
    ''' Object reference get the inherited version.
    ''' </summary>
    Protected Friend Shadows Function ToString() As String
        Return _all_dataTC
    End Function
End Class
