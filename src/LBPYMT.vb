' Holds one process-wide set of five permission strings in Shared fields that every instance
' reads. LoadUserSecLB copies them from fixed positions of a string, and ToString returns the last
' non-blank string loaded.
Imports TELTANORSystem.TELTANORNetBase

Public Class LBPYMT
    Private Shared _access_flagLB As String = "Y"
    Private Shared _add_LB As String = "Y"
    Private Shared _delete_LB As String = "Y"
    Private Shared _change_LB As String = "Y"
    Private Shared _change_detail_linesLB As String = "N"
    ''' <summary>
    ''' The default string lists the five field defaults above in order.
    ''' </summary>
    Private Shared _all_dataLB As String = "YYYYN"
    Public Property access_flagLB() As String
        Get
            Return _access_flagLB
        End Get
        Set(ByVal Value As String)
            _access_flagLB = Value
        End Set
    End Property

    Public Property add_LB() As String
        Get
            Return _add_LB
        End Get
        Set(ByVal Value As String)
            _add_LB = Value
        End Set
    End Property

    Public Property delete_LB() As String
        Get
            Return _delete_LB
        End Get
        Set(ByVal Value As String)
            _delete_LB = Value
        End Set
    End Property

    Public Property change_LB() As String
        Get
            Return _change_LB
        End Get
        Set(ByVal Value As String)
            _change_LB = Value
        End Set
    End Property

    Public Property change_detail_linesLB() As String
        Get
            Return _change_detail_linesLB
        End Get
        Set(ByVal Value As String)
            _change_detail_linesLB = Value
        End Set
    End Property

    ''' <summary>
    ''' Stores each character as it is, with no Y/N check. A string under five characters makes
    ''' Substring throw at the first missing offset, and the error is swallowed. For example, "NY"
    ''' sets access N and add Y, leaves the delete, change and detail-line flags unchanged, and
    ''' still becomes the ToString value.
    ''' </summary>
    Protected Friend Sub LoadUserSecLB(ByVal strValues As String)
        Try
            If Not CoreRoutines.BlankStringValue(strValues) Then
                _access_flagLB = strValues.Substring(0, 1)
                _add_LB = strValues.Substring(1, 1)
                _delete_LB = strValues.Substring(2, 1)
                _change_LB = strValues.Substring(3, 1)
                _change_detail_linesLB = strValues.Substring(4, 1)
            End If
        Catch ex As Exception
        Finally
            If Not CoreRoutines.BlankStringValue(strValues) Then _all_dataLB = strValues
        End Try
    End Sub

    Protected Friend Shadows Function ToString() As String
        Return _all_dataLB
    End Function
End Class
