' Describes one configurable field through six fixed-width parts of a 22-character string. The
' parts are a ten-character label, one character each for maximum length, data type and local use,
' an eight-character default value and one validation character. Every value is Shared, so all
' instances share them. LoadUserSec splits a string into the parts, and ToString returns the last
' non-blank string loaded.
Imports TELTANORSystem.TELTANORNetBase

Public Class PVLU
    Private Shared _field_label As String = "Local Use "
    Private Shared _max_length As String = "8"
    Private Shared _data_type As String = "A"
    Private Shared _local_use As String = " "
    Private Shared _default_value As String = "        "
    Private Shared _validate_dataentry As String = "L"
    ''' <summary>
    ''' The six field defaults joined in layout order, 22 characters long.
    ''' </summary>
    Private Shared _all_data As String = "Local Use 8A         L"
    Public Property field_label() As String
        Get
            Return _field_label
        End Get
        Set(ByVal Value As String)
            _field_label = Value
        End Set
    End Property

    Public Property max_length() As String
        Get
            Return _max_length
        End Get
        Set(ByVal Value As String)
            _max_length = Value
        End Set
    End Property

    Public Property data_type() As String
        Get
            Return _data_type
        End Get
        Set(ByVal Value As String)
            _data_type = Value
        End Set
    End Property

    Public Property local_use() As String
        Get
            Return _local_use
        End Get
        Set(ByVal Value As String)
            _local_use = Value
        End Set
    End Property

    Public Property default_value() As String
        Get
            Return _default_value
        End Get
        Set(ByVal Value As String)
            _default_value = Value
        End Set
    End Property

    Public Property validate_dataentry() As String
        Get
            Return _validate_dataentry
        End Get
        Set(ByVal Value As String)
            _validate_dataentry = Value
        End Set
    End Property

    ''' <summary>
    ''' Parts are read with Substring at offsets 0, 10, 11, 12, 13 and 21. Input shorter than 22
    ''' characters throws at the first part that does not fit, and the error is swallowed. A
    ''' 12-character string sets label, length and type, keeps the older local-use, default and
    ''' validation values, and is still stored whole.
    ''' </summary>
    Protected Friend Sub LoadUserSec(ByVal strValues As String)
        Try
            If Not CoreRoutines.BlankStringValue(strValues) Then
                _field_label = strValues.Substring(0, 10)
                _max_length = strValues.Substring(10, 1)
                _data_type = strValues.Substring(11, 1)
                _local_use = strValues.Substring(12, 1)
                _default_value = strValues.Substring(13, 8)
                _validate_dataentry = strValues.Substring(21, 1)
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
