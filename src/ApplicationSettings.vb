''' <summary>
''' One named setting under a category, saved to its own file named by its ID.
''' </summary>
<Serializable()>
Friend NotInheritable Class ApplicationSettings
    Implements IComparer(Of ApplicationSettings)
    Implements IComparable(Of ApplicationSettings)

#Region " SERIALIZATION "

    ''' <summary>
    ''' The binder only lets the three settings types be read back; any other type in a file throws,
    ''' and DeserializeApplicationSettings turns that into Nothing.
    ''' </summary>
    Private Shared _BFormatter As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter With {.Binder = New SettingsTypeBinder()}
    ''' <summary>
    ''' Fixed once per run. It ends in a separator so that the ID plus ".aps" can be appended
    ''' directly.
    ''' </summary>
    Private Shared _SerializationFolder As String = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.TELTANORPathDataQCCUser + Chr(92) + "Data" + Chr(92)

    ''' <summary>
    ''' Only lets the settings types be read back from a settings file.
    ''' </summary>
    Private NotInheritable Class SettingsTypeBinder
        Inherits System.Runtime.Serialization.SerializationBinder

        Public Overrides Function BindToType(ByVal assemblyName As String, ByVal typeName As String) As Type
            ' throwOnError is False, so an unknown type comes back as Nothing and reaches the
            ' exception below.
            Dim boundType As Type = Type.GetType(typeName & ", " & assemblyName, False)
            If boundType Is GetType(ApplicationSettings) OrElse boundType Is GetType(ApplicationSettingsCategory) OrElse boundType Is GetType(ApplicationSettingsAccess) Then
                Return boundType
            End If
            Throw New System.Runtime.Serialization.SerializationException("Unexpected type in settings file: " & typeName)
        End Function
    End Class

    ''' <summary>
    ''' Serializes the specified app setting.
    ''' </summary>
    ''' <param name="oneAppSetting">The setting to serialize</param>
    ''' <returns>Flag indicating whether the serialization succeeded</returns>
    Public Shared Function SerializeApplicationSettings(ByVal oneAppSetting As ApplicationSettings) As Boolean

        If oneAppSetting Is Nothing Then
            Return False
        End If
        If oneAppSetting.ID Is Nothing Then
            Return False
        End If
        Dim bfile As System.IO.FileStream = Nothing
        Try
            ' Overwrites any earlier file with the same ID. If Serialize then fails, the file is
            ' left truncated or incomplete.
            bfile = System.IO.File.Create(_SerializationFolder + oneAppSetting.ID + ".aps")
        Catch ex As Exception
            Return False
        End Try

        Try
            _BFormatter.Serialize(bfile, oneAppSetting)
        Catch ex As Exception
            Return False
        Finally
            bfile.Close()
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Deserializes the application setting.
    ''' </summary>
    ''' <param name="AppSettingsID">The ID of the setting to deserialize.</param>
    ''' <returns>Deserialized Application Setting</returns>
    Public Shared Function DeserializeApplicationSettings(ByVal AppSettingsID As String) As ApplicationSettings
        ' Uses the same naming rule as SerializeApplicationSettings, so an ID written there can be
        ' read here.
        Dim file As String = _SerializationFolder + AppSettingsID + ".aps"
        Dim filestream As System.IO.FileStream = Nothing
        Dim returnobj As ApplicationSettings = Nothing


        ' A missing file, a file that cannot be opened and unreadable content all return Nothing;
        ' the caller cannot tell them apart.
        If System.IO.File.Exists(file) Then
            Try
                filestream = New IO.FileStream(file, IO.FileMode.Open)

            Catch ex As Exception
                Return Nothing
            End Try

            Try
                returnobj = DirectCast(_BFormatter.Deserialize(filestream), ApplicationSettings)
            Catch ex As Exception
                returnobj = Nothing
            Finally
                filestream.Close()
            End Try
        Else
            returnobj = Nothing
        End If

        Return returnobj

    End Function
#End Region

#Region "private methods"
    Friend Sub Load()


    End Sub

    Friend Sub Save()

    End Sub

#End Region

#Region "constructor"
    ''' <summary>
    ''' Constructor for an application setting
    ''' </summary>
    ''' <param name="theCategory">The Category and Level the setting will be under</param>
    ''' <param name="theSubCategory">The name of the setting</param>
    Public Sub New(ByVal theCategory As ApplicationSettingsCategory, ByVal theSubCategory As String)
        ' A blank or whitespace-only name is rejected, because the name becomes part of the file
        ' name through ID.
        If String.IsNullOrEmpty(Trim(theSubCategory)) Then
            Throw New ApplicationException("Please specify a sub category for this setting")
        End If
        _category = theCategory
        _subCategory = theSubCategory
    End Sub

    ''' <summary>
    ''' Constructor for an application setting
    ''' </summary>
    ''' <param name="theCategory">The Category and Level the setting will be under</param>
    ''' <param name="theSubCategory">The name of the setting</param>
    ''' <param name="theAccess">The permission level for this setting</param>
    Public Sub New(ByVal theCategory As ApplicationSettingsCategory, ByVal theSubCategory As String, ByVal theAccess As ApplicationSettingsAccess)
        Me.New(theCategory, theSubCategory)
        _access = theAccess
    End Sub
#End Region

#Region "real properties"
    Private _category As ApplicationSettingsCategory
    Private _subCategory As String
    Private _access As ApplicationSettingsAccess
    Private _ID As String

#End Region

#Region "calculated properties"
    ''' <summary>
    ''' Used to Retrieve the IDs of each setting object (Category.SubCategory - ".aps" is the file extension of the serialized settings)
    ''' </summary>
    Public ReadOnly Property ID() As String
        Get
            ' For these Integer enums the hash code is the numeric value, so DistrictSettings with
            ' "Printer" gives "1.Printer".
            Return _category.GetHashCode.ToString & "." & _subCategory
        End Get
    End Property

    ''' <summary>
    ''' Read/Write control for setting.  Defaults to ReadWrite
    ''' </summary>
    Public Property Access() As ApplicationSettingsAccess
        Get
            ' With the two-argument constructor this stays 0, which is ReadWriteAccess.
            Return _access
        End Get
        Set(ByVal value As ApplicationSettingsAccess)
            _access = value
        End Set
    End Property

#End Region

#Region " data properties"
    ''' <summary>
    ''' The Category/Level the setting will take
    ''' </summary>
    Public Property Category() As ApplicationSettingsCategory
        Get
            Return _category
        End Get
        Set(ByVal value As ApplicationSettingsCategory)
            _category = value
        End Set
    End Property

    ''' <summary>
    ''' The name of the setting.  The SubCategory cannot be changed after initialization
    ''' </summary>
    Public Property SubCategory() As String
        Get
            Return _subCategory
        End Get
        Set(ByVal value As String)
            _subCategory = value
        End Set

    End Property

#End Region

#Region "public methods"

#End Region

#Region "icompare"
    ''' <summary>
    ''' The category hash codes are compared as text; with single-digit values 0 to 2 this matches
    ''' numeric order. String.Compare here is case-sensitive and culture-aware.
    ''' </summary>
    Public Function Compare(ByVal x As ApplicationSettings, ByVal y As ApplicationSettings) As Integer Implements System.Collections.Generic.IComparer(Of ApplicationSettings).Compare
        If x._category = y._category Then
            Return String.Compare(x._subCategory, y._subCategory)
        Else
            Return String.Compare(x._category.GetHashCode.ToString, y._category.GetHashCode.ToString)
        End If

    End Function

    Public Function CompareTo(ByVal other As ApplicationSettings) As Integer Implements System.IComparable(Of ApplicationSettings).CompareTo
        Return Compare(Me, other)
    End Function

    ''' <summary>
    ''' Both operands must not be Nothing, because their fields are read directly.
    ''' </summary>
    Public Shared Operator =(ByVal oneAS As ApplicationSettings, ByVal otherAS As ApplicationSettings) As Boolean

        Dim returnvalue As Boolean
        If oneAS._category = otherAS._category AndAlso oneAS._subCategory = otherAS._subCategory Then
            returnvalue = True
        End If

        Return returnvalue

    End Operator

    Public Shared Operator <>(ByVal oneAS As ApplicationSettings, ByVal otherAS As ApplicationSettings) As Boolean
        Return Not (oneAS = otherAS)
    End Operator
#End Region

#Region " Enums "
    Friend Enum ApplicationSettingsCategory
        ''' <summary>
        ''' These values appear in saved file names through ID, so renumbering them would leave
        ''' existing settings files unreachable.
        ''' </summary>
        GlobalSettings = 0
        DistrictSettings = 1
        PersonalSettings = 2
    End Enum

    Friend Enum ApplicationSettingsAccess
        ReadWriteAccess = 0
        ReadOnlyAccess = 1
        NoAccess = 2
    End Enum
#End Region


End Class
