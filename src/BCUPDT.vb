' Holds one process-wide set of batch-update settings: five single-character flags plus a low and
' a high batch number, all cut from one fixed-position string. Every field is Shared, so all
' instances share them. LoadUserSecBC splits the string and then asks a server call for a program
' option that sets ProgramOptionForceDate. ToString returns the last non-blank string loaded.
Imports TELTANORSystem
Imports TELTANORSystem.TELTANORNetBase

Public Class BCUPDT
    ''' <summary>
    ''' Five flag characters come first, then LoBatch in characters 6 to 9 and HiBatch in 10 to 13,
    ''' matching the field defaults below.
    ''' </summary>
    Private Shared _all_dataBC As String = "YNNNN00018999"
    Private Shared _allow_acccess_flag As String = "Y"
    Private Shared _super_user_flag As String = "N"
    Private Shared _mutiple_district_flag As String = "N"
    Private Shared _userid_odometer_flag As String = "N"
    Private Shared _UseHiLoBatch_flag As String = "N"
    Private Shared _LoBatch As String = "0001"
    Private Shared _HiBatch As String = "8999"

    ''' <summary>
    ''' Stays False until GetProgramOptionForceDate finds an option string whose first character is
    ''' "Y".
    ''' </summary>
    Private Shared _ProgramOptionForceDate As Boolean

    Public Property allow_acccess_flag() As String
        Get
            Return _allow_acccess_flag
        End Get
        Set(ByVal Value As String)
            _allow_acccess_flag = Value
        End Set
    End Property

    Public Property super_user_flag() As String
        Get
            Return _super_user_flag
        End Get
        Set(ByVal Value As String)
            _super_user_flag = Value
        End Set
    End Property

    Public Property mutiple_district_flag() As String
        Get
            Return _mutiple_district_flag
        End Get
        Set(ByVal Value As String)
            _mutiple_district_flag = Value
        End Set
    End Property

    Public Property userid_odometer_flag() As String
        Get
            Return _userid_odometer_flag
        End Get
        Set(ByVal Value As String)
            _userid_odometer_flag = Value
        End Set
    End Property

    Public Property UseHiLoBatch_flag() As String
        Get
            Return _UseHiLoBatch_flag
        End Get
        Set(ByVal Value As String)
            _UseHiLoBatch_flag = Value
        End Set
    End Property

    Public Property LoBatch() As String
        Get
            Return _LoBatch
        End Get
        Set(ByVal Value As String)
            _LoBatch = Value
        End Set
    End Property

    Public Property HiBatch() As String
        Get
            Return _HiBatch
        End Get
        Set(ByVal Value As String)
            _HiBatch = Value
        End Set
    End Property

    Public ReadOnly Property ProgramOptionForceDate As Boolean
        Get
            Return _ProgramOptionForceDate
        End Get
    End Property

    ''' <summary>
    ''' Looks up the "BCUPDT" program option keyed by TELTANORClass.UserDiNo. If Data is Nothing or
    ''' the call throws, the flag keeps its previous value. Otherwise the flag is True only when the
    ''' first character of Data is "Y".
    ''' </summary>
    Private Shadows Sub GetProgramOptionForceDate()

        Dim oPROGRAM_OPTION As Databases.GLDSYS.PROGRAM_OPTION ' get below from a globally defined type

        Try
            oPROGRAM_OPTION = GlobalServerCalls.GetProgramOption(TELTANORSystem.TELTANORNetBase.TELTANORClass.UserDiNo, "BCUPDT")
            If Not oPROGRAM_OPTION.Data Is Nothing Then
                _ProgramOptionForceDate = Mid(oPROGRAM_OPTION.Data, 1, 1) = "Y" ' if nothing then false else select based on Y or N
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Mid is 1-based and, past the end of the string, returns a shorter or empty string instead of
    ''' throwing. A short input therefore still sets every field: "YY" gives two "Y" flags and empty
    ''' strings for the rest, including both batch numbers.
    ''' </summary>
    Protected Friend Sub LoadUserSecBC(ByVal strValues As String)
        Try
            If Not CoreRoutines.BlankStringValue(strValues) Then
                _allow_acccess_flag = Mid(strValues, 1, 1)
                _super_user_flag = Mid(strValues, 2, 1)
                _mutiple_district_flag = Mid(strValues, 3, 1)
                _userid_odometer_flag = Mid(strValues, 4, 1)
                _UseHiLoBatch_flag = Mid(strValues, 5, 1)
                _LoBatch = Mid(strValues, 6, 4)
                _HiBatch = Mid(strValues, 10, 4)
            End If
            ' Runs even for a blank input, so the force-date option is refreshed on every load.
            GetProgramOptionForceDate()
        Catch ex As Exception
        Finally
            ' The raw input is kept as given, so after the example above ToString returns "YY",
            ' not a padded string.
            If Not CoreRoutines.BlankStringValue(strValues) Then _all_dataBC = strValues
        End Try
    End Sub

    Protected Friend Shadows Function ToString() As String
        Return _all_dataBC
    End Function
End Class
