''' <summary>
''' Declares no fields or logic; its only member is an empty parameterless constructor.
''' </summary>
Public Class KeyCombination
    Public Sub New()
    End Sub

End Class
