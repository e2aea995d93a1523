' Adds string extension methods that convert text to Integer, Double or Single with Visual Basic's
' CType conversion, which throws when the text cannot be read as a number.
Imports CybeLia
Imports QSSNETBase
Imports QSSNETShared

Namespace Global.TELTANORSystem.TELTANORNetBase
Public Module vbExtensions

    <Runtime.CompilerServices.Extension()>
    Public Function ToInt(value As String) As Integer
        Return CType(value, Integer)
    End Function

    <Runtime.CompilerServices.Extension()>
    Public Function ToDbl(value As String) As Double
        Return CType(value, Double)
    End Function

    <Runtime.CompilerServices.Extension()>
    Public Function ToPrct(value As String) As Single
        Return CType(value, Single)
    End Function

End Module
End Namespace
