' Each class here holds one user's flags for an area in Shared fields. A Load method parses a
' positional string of one-character codes into those fields, and read properties expose them as
' Booleans or substrings. Because the fields are Shared, one load call changes what every instance
' reports, and readers see the initial defaults until a load happens. Each class's ToString
' returns the stored flag string, so the loaded settings can be read back in their original
' positional form.
Imports System.Drawing.Printing
Imports TELTANORSystem.TELTANORNetControls
Imports TELTANORSystem.QSSNETPOReqLookup
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORNetDatabases
Imports TELTANORSystem.qssnetwcfserviceswrapper
Public Class RCPYMT
    ''' <summary>
    ''' Stays True until LoadUserSecRC receives a non-blank string, so callers can tell whether real
    ''' settings were ever loaded.
    ''' </summary>
    Private Shared _IsDefault As Boolean = True
    Private Shared _access_flagRC As String = ""
    Private Shared _allowAddRC As String = ""
    Private Shared _allowDeleteRC As String = ""
    Private Shared _allowChangeUnpaidRC As String = ""
    Private Shared _allowIncreaseRCBalance As String = ""
    Private Shared _all_dataRC As String
    Private Const _all_DefaultRC As String = "YYYYY"
    ''' <summary>
    ''' Overrides the empty-string initializers above: before any load, every permission reads as
    ''' allowed and the stored string is "YYYYY".
    ''' </summary>
    Shared Sub New()
        _IsDefault = True
        _access_flagRC = "Y"
        _allowAddRC = "Y"
        _allowDeleteRC = "Y"
        _allowChangeUnpaidRC = "Y"
        _allowIncreaseRCBalance = "Y"
        _all_dataRC = _all_DefaultRC
    End Sub

    Public ReadOnly Property IsDefault() As Boolean

        Get
            IsDefault = _IsDefault
        End Get

    End Property

    Public ReadOnly Property access_flagRC() As Boolean

        Get
            ' Only an exact "Y" grants access; the raw first character is stored unnormalized, so
            ' any other value, such as "X", reads as False here.
            access_flagRC = _access_flagRC = "Y"
        End Get

    End Property

    Public ReadOnly Property allowAddRC() As Boolean

        Get
            allowAddRC = _allowAddRC = "Y"
        End Get

    End Property

    Public ReadOnly Property allowDeleteRC() As Boolean

        Get
            allowDeleteRC = _allowDeleteRC = "Y"
        End Get

    End Property

    Public ReadOnly Property allowChangeUnpaidRC() As Boolean

        Get
            allowChangeUnpaidRC = _allowChangeUnpaidRC = "Y"
        End Get

    End Property

    Public ReadOnly Property allowIncreaseRCBalance() As Boolean

        Get
            allowIncreaseRCBalance = _allowIncreaseRCBalance = "Y"
        End Get

    End Property

    ''' <summary>
    ''' Expects at least five characters, one per flag. Positions 2 to 5 deny only on "N"; any other
    ''' character grants. For example, "YNXYN" yields access "Y", add "N", delete "Y", change unpaid
    ''' "Y", increase "N".
    ''' </summary>
    Protected Friend Sub LoadUserSecRC(ByVal strValues As String)
        Try
            If Not BlankStringValue(strValues) Then
                _IsDefault = False
                ' If the string is shorter than five characters, Substring throws partway through.
                ' The catch discards the exception, leaving the fields already set from this call
                ' and the rest at their previous values.
                _access_flagRC = strValues.Substring(0, 1)
                _allowAddRC = IIf(strValues.Substring(1, 1) = "N", "N", "Y").ToString()
                _allowDeleteRC = IIf(strValues.Substring(2, 1) = "N", "N", "Y").ToString()
                _allowChangeUnpaidRC = IIf(strValues.Substring(3, 1) = "N", "N", "Y").ToString()
                _allowIncreaseRCBalance = IIf(strValues.Substring(4, 1) = "N", "N", "Y").ToString()
            Else
                _IsDefault = True
            End If

        Catch ex As Exception

        Finally
            ' Runs even after an exception, so the stored string is rebuilt from whatever the
            ' fields now hold. For "YNXYN" it becomes "YNYYN", not the input.
            If Not BlankStringValue(strValues) Then
                _all_dataRC = _access_flagRC + _allowAddRC + _allowDeleteRC + _allowChangeUnpaidRC + _allowIncreaseRCBalance
            Else
                _all_dataRC = _all_DefaultRC
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Shadows Object.ToString by signature, so a call made through an Object reference does not
    ''' reach this method.
    ''' </summary>
    Protected Friend Overloads Function ToString() As String

        ToString = _all_dataRC

    End Function

End Class

Public Class APDCTL
    Private Shared _Allow_a_Non_Zero_Batch_to_be_the_Revolving_Batch As Boolean = False
    Private Shared _Allow_Approval_of_Individual_Transactions As Boolean = False
    Private Shared _all_dataAL As String = "N"

    ''' <summary>
    ''' The setter writes the Shared field, so assigning through any instance changes the value for
    ''' all instances. _all_dataAL is not updated, so ToString can disagree with these properties.
    ''' </summary>
    Public Property Allow_a_Non_Zero_Batch_to_be_the_Revolving_Batch() As Boolean

        Get
            Allow_a_Non_Zero_Batch_to_be_the_Revolving_Batch = _Allow_a_Non_Zero_Batch_to_be_the_Revolving_Batch
        End Get

        Set(ByVal Value As Boolean)
            _Allow_a_Non_Zero_Batch_to_be_the_Revolving_Batch = Value
        End Set

    End Property

    Public Property Allow_Approval_of_Individual_Transactions() As Boolean

        Get
            Allow_Approval_of_Individual_Transactions = _Allow_Approval_of_Individual_Transactions
        End Get

        Set(ByVal Value As Boolean)
            _Allow_Approval_of_Individual_Transactions = Value
        End Set

    End Property

    Protected Friend Sub LoadUserSecAPDCTL(ByVal strValues As String)
        Try
            If Not BlankStringValue(strValues) Then
                ' Both flags are reset first, so only an exact "Y" in positions 1 and 2 turns them
                ' on; "N", a blank or any other character leaves them False.
                _Allow_a_Non_Zero_Batch_to_be_the_Revolving_Batch = False
                _Allow_Approval_of_Individual_Transactions = False
                If strValues.Substring(0, 1) = "Y" Then _Allow_a_Non_Zero_Batch_to_be_the_Revolving_Batch = True
                If strValues.Substring(1, 1) = "Y" Then _Allow_Approval_of_Individual_Transactions = True
            End If
        Catch ex As Exception

        Finally
            ' Stores the raw input, including any characters past the second one, even if the
            ' parse above threw on a one-character string.
            If Not BlankStringValue(strValues) Then
                _all_dataAL = strValues
            End If
        End Try
    End Sub
    Protected Friend Overloads Function ToString() As String
        ToString = _all_dataAL
    End Function
End Class
Public Class APPTCD
    Private Shared _Allow_Multi_Dist As Boolean = False
    Private Shared _SearchTypes As String = ""
    Private Shared _ChangeToTypes As String = ""
    Private Shared _secstr As String

    Public ReadOnly Property Allow_Multi_Dist() As Boolean

        Get
            Allow_Multi_Dist = _Allow_Multi_Dist
        End Get

    End Property

    Public ReadOnly Property SearchTypes() As String

        Get
            SearchTypes = _SearchTypes
        End Get

    End Property

    Public ReadOnly Property ChangeToTypes() As String

        Get
            ChangeToTypes = _ChangeToTypes
        End Get

    End Property

    ''' <summary>
    ''' Uses Mid, which returns only what exists and does not throw on short input. For a
    ''' 21-character string, position 1 is the multi-distribution flag, positions 2 to 11 the search
    ''' types and positions 12 to 21 the change-to types. Shorter input gives shortened or empty
    ''' substrings.
    ''' </summary>
    Protected Friend Sub LoadUserSecAPPTCD(ByVal strValues As String)
        ' Unlike the other loaders, this one has no blank check, so a blank input replaces all
        ' three values and the string ToString returns.
        _secstr = strValues
        _Allow_Multi_Dist = Mid(strValues, 1, 1) = "Y"
        _SearchTypes = Mid(strValues, 2, 10)
        _ChangeToTypes = Mid(strValues, 12, 10)
    End Sub

    Protected Friend Overloads Function ToString() As String

        ToString = _secstr

    End Function

End Class
Public Class EDD542CF
    Private Shared _all_data As String = "NN"
    Private Shared _CanChangeDistrict As Boolean = False
    Private Shared _InspectOnly As Boolean

    Public ReadOnly Property CanChangeDistrict() As Boolean

        Get
            CanChangeDistrict = _CanChangeDistrict
        End Get

    End Property

    Public ReadOnly Property InspectOnly() As Boolean

        Get
            InspectOnly = _InspectOnly
        End Get

    End Property

    ''' <summary>
    ''' Position 1 controls district changes and position 2 the inspect-only mode; only "Y" enables
    ''' either. A blank string leaves the earlier values and the "NN" default string untouched.
    ''' </summary>
    Protected Friend Sub LoadUserSec(ByVal strValues As String)
        Try
            If Not BlankStringValue(strValues) Then

                _all_data = strValues
                _CanChangeDistrict = Mid(strValues, 1, 1) = "Y"
                _InspectOnly = Mid(strValues, 2, 1) = "Y"

            End If

        Catch ex As Exception

        Finally
            ' Repeats the assignment in Finally so the raw string is still recorded if the flag
            ' parsing above fails.
            If Not BlankStringValue(strValues) Then
                _all_data = strValues
            End If
        End Try
    End Sub

    Protected Friend Overloads Function ToString() As String

        ToString = _all_data

    End Function

End Class
Public Class EDD542ED
    Private Shared _all_data As String = "NN"
    Private Shared _CanChangeDistrict As Boolean = False
    Private Shared _InspectOnly As Boolean = False

    Public ReadOnly Property CanChangeDistrict() As Boolean

        Get
            CanChangeDistrict = _CanChangeDistrict
        End Get

    End Property

    Public ReadOnly Property InspectOnly() As Boolean

        Get
            InspectOnly = _InspectOnly
        End Get

    End Property

    ''' <summary>
    ''' Parses the same two-position layout as EDD542CF but keeps its own Shared fields, so loading
    ''' one class does not affect the other.
    ''' </summary>
    Protected Friend Sub LoadUserSec(ByVal strValues As String)
        Try
            If Not BlankStringValue(strValues) Then

                _all_data = strValues
                _CanChangeDistrict = Mid(strValues, 1, 1) = "Y"
                _InspectOnly = Mid(strValues, 2, 1) = "Y"

            End If

        Catch ex As Exception

        Finally
            If Not BlankStringValue(strValues) Then
                _all_data = strValues
            End If
        End Try
    End Sub

    Protected Friend Overloads Function ToString() As String

        ToString = _all_data

    End Function

End Class

Public Class APPVIMP

    Private Shared _AccessAllowed As Boolean = False
    Private Shared _UpdateFlag As Boolean = False
    Private Shared _VendorAcct As Boolean = False
    Private Shared _secstr As String

    Public ReadOnly Property AccessAllowed() As Boolean

        Get
            AccessAllowed = _AccessAllowed
        End Get

    End Property

    Public ReadOnly Property UpdateFlag() As Boolean

        Get
            UpdateFlag = _UpdateFlag
        End Get

    End Property

    Public ReadOnly Property VendorAcct() As Boolean

        Get
            VendorAcct = _VendorAcct
        End Get

    End Property

    ''' <summary>
    ''' Reads positions 1 to 3 with Mid, so short input does not throw here. Each character is
    ''' converted by HPYesNoToBoolean, with False passed as its second argument.
    ''' </summary>
    Protected Friend Sub LoadUserSecAPPVIMP(ByVal strValues As String)
        _secstr = strValues
        _AccessAllowed = HPYesNoToBoolean(Mid(strValues, 1, 1), False)
        _UpdateFlag = HPYesNoToBoolean(Mid(strValues, 2, 1), False)
        _VendorAcct = HPYesNoToBoolean(Mid(strValues, 3, 1), False)
    End Sub

    Protected Friend Overloads Function ToString() As String

        ToString = _secstr

    End Function

End Class
