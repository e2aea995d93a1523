' Stand-in for outside code that can't be had: small framework types (number conversion, constants, codes, nodes).

Namespace TELTANORSystem.TELTANORNetBase

    ''' <summary>Conversions of the server's number fields.</summary>
    Public NotInheritable Class QSSHPNET

        ''' <summary>An unsigned digit string with <paramref name="decimals"/> implied decimals as a number ("1250", 2 = 12.5); blank or not numeric = 0.</summary>
        Public Shared Function HPUnsignedNumToVar(ByVal digits As String, ByVal decimals As Integer) As Decimal
            Dim s As String = If(digits, "").Trim
            If s.Length = 0 OrElse Not s.All(AddressOf Char.IsDigit) Then Return 0D
            Return Decimal.Parse(s, Globalization.CultureInfo.InvariantCulture) / CDec(10 ^ decimals)
        End Function

    End Class

End Namespace

Namespace TELTANORSystem.ConstantsAndStructures

    ''' <summary>Return codes of the framework's dialogs and lookups.</summary>
    Public Enum TELTANOR_RETURN_CODES
        UserCancel = 12321
    End Enum

End Namespace

Namespace TELTANORSystem.BatchCodes

    ''' <summary>Batching of a district (Neither = no batching).</summary>
    Public Enum BatchTypes
        Neither
    End Enum

End Namespace

Namespace QSSNETShared

    ''' <summary>Shared flag values of the server's records.</summary>
    Public Module Global_Variables
        ''' <summary>The "yes" value of a batch control flag (e.g. BATCH.XDateCtl).</summary>
        Public Const BCTL_YES As String = "Y"
    End Module

End Namespace

Namespace QSSNETBase

    ''' <summary>A code table of the server.</summary>
    Public Class ASCTable
    End Class

End Namespace

Namespace Global

    ''' <summary>A node of the framework's navigation tree: what a form or control is working on.</summary>
    Public Class LinkNode
        Public Property Description As String = ""
    End Class

End Namespace
