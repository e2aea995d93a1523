' Holds one process-wide set of eight Y/N permission flags that can be overwritten from a
' fixed-position string. Every field is Shared, so all instances report the same values, and a
' load through any instance changes them for all. The shared constructor seeds the defaults and
' LoadUserSecAP overwrites them. The properties expose each flag as a Boolean, and ToString
' returns the flags joined again in load order.
Imports TELTANORSystem.TELTANORNetBase

Public Class APTMNT
    ''' <summary>
    ''' Stays True until a non-blank string is loaded. A later blank load sets it back to True but
    ''' does not restore the default flags.
    ''' </summary>
    Private Shared _IsDefault As Boolean = True
    Private Shared _access_flagAP As String = ""
    Private Shared _cleanup_modeAP As String = ""
    Private Shared _allow_hold_paidAP As String = ""
    Private Shared _allow_move_9xxx_to_regularAP As String = ""
    Private Shared _allow_move_regular_to_regularAP As String = ""
    Private Shared _allow_move_held_transaction As String = ""
    Private Shared _allow_held_transaction As String = ""
    Private Shared _allow_unhold_transaction As String = ""
    Private Shared _all_dataAP As String

    Shared Sub New()
        _IsDefault = True
        _access_flagAP = "Y"
        _cleanup_modeAP = "N"
        _allow_hold_paidAP = "N"
        _allow_move_9xxx_to_regularAP = "N"
        _allow_move_regular_to_regularAP = "N"
        _allow_move_held_transaction = "Y"
        _allow_held_transaction = "Y"
        _allow_unhold_transaction = "Y"
        _all_dataAP = "YNNNNYYY"
    End Sub

    Public ReadOnly Property IsDefault() As Boolean
        Get
            Return _IsDefault
        End Get
    End Property

    ''' <summary>
    ''' Each Boolean property is True only when its stored character equals "Y". Any other value,
    ''' including the empty string, reads as False.
    ''' </summary>
    Public ReadOnly Property access_flagAP() As Boolean
        Get
            Return _access_flagAP = "Y"
        End Get
    End Property

    Public ReadOnly Property cleanup_modeAP() As Boolean
        Get
            Return _cleanup_modeAP = "Y"
        End Get
    End Property

    Public ReadOnly Property allow_hold_paidAP() As Boolean
        Get
            Return _allow_hold_paidAP = "Y"
        End Get
    End Property

    Public ReadOnly Property allow_move_9xxx_to_regularAP() As Boolean
        Get
            Return _allow_move_9xxx_to_regularAP = "Y"
        End Get
    End Property

    Public ReadOnly Property allow_move_regular_to_regularAP() As Boolean
        Get
            Return _allow_move_regular_to_regularAP = "Y"
        End Get
    End Property

    Public ReadOnly Property allow_move_held_transaction() As Boolean
        Get
            Return _allow_move_held_transaction = "Y"
        End Get
    End Property

    Public ReadOnly Property allow_held_transaction() As Boolean
        Get
            Return _allow_held_transaction = "Y"
        End Get
    End Property

    Public ReadOnly Property allow_unhold_transaction() As Boolean
        Get
            Return _allow_unhold_transaction = "Y"
        End Get
    End Property

    ''' <summary>
    ''' Reads one character per flag at offsets 0 to 7, and characters past the eighth are ignored.
    ''' A string shorter than eight makes Substring throw at the first missing offset, and the
    ''' exception is swallowed. Flags already read keep their new values and later flags keep their
    ''' old ones. For example, "NY" loaded over the defaults sets access N and cleanup Y, then
    ''' fails, leaving IsDefault False.
    ''' </summary>
    Protected Friend Sub LoadUserSecAP(ByVal strValues As String)
        Try
            If Not CoreRoutines.BlankStringValue(strValues) Then
                _IsDefault = False
                _access_flagAP = strValues.Substring(0, 1)
                _cleanup_modeAP = strValues.Substring(1, 1)
                _allow_hold_paidAP = strValues.Substring(2, 1)
                _allow_move_9xxx_to_regularAP = strValues.Substring(3, 1)
                _allow_move_regular_to_regularAP = strValues.Substring(4, 1)
                _allow_move_held_transaction = strValues.Substring(5, 1)
                _allow_held_transaction = strValues.Substring(6, 1)
                _allow_unhold_transaction = strValues.Substring(7, 1)
            Else
                _IsDefault = True
            End If
        Catch ex As Exception
        Finally
            ' The stored string is rebuilt from the fields instead of copied from the input, so
            ' after the "NY" load above it reads "NYNNNYYY".
            If Not CoreRoutines.BlankStringValue(strValues) Then _all_dataAP = _access_flagAP & _cleanup_modeAP & _allow_hold_paidAP & _allow_move_9xxx_to_regularAP & _allow_move_regular_to_regularAP & _allow_move_held_transaction & _allow_held_transaction & _allow_unhold_transaction
        End Try
    End Sub

    ''' <summary>
    ''' Shadows hides Object.ToString only when the call goes through an APTMNT reference. Through
    ''' an Object reference the inherited ToString runs instead.
    ''' </summary>
    Protected Friend Shadows Function ToString() As String
        Return _all_dataAP
    End Function
End Class
