' Stand-in for the outside framework's command-line parser, which can't be had: KEY=VALUE pairs separated by blanks
' (PORT, SID, DATA ...).

Namespace TELTANORSystem.TELTANORNetBase

    Public NotInheritable Class TELTANORCommandLineParser

        Private Shared _pairs As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

        Private Sub New()
        End Sub

        ''' <summary>Parses "KEY=VALUE KEY2=VALUE2"; False (and nothing kept) when a word has no key.</summary>
        Public Shared Function ParseCmdLineString(ByVal cmdLine As String) As Boolean
            Dim pairs As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            For Each word As String In Split(Trim(If(cmdLine, "")), " ")
                If word = "" Then Continue For
                Dim i As Integer = word.IndexOf("="c)
                If i <= 0 Then Return False
                pairs(word.Substring(0, i).Trim()) = word.Substring(i + 1).Trim()
            Next
            _pairs = pairs
            Return True
        End Function

        ''' <summary>The pairs of the last successful parse.</summary>
        Public Shared Function GetCmdLineKeyPairs() As Dictionary(Of String, String)
            Return New Dictionary(Of String, String)(_pairs, StringComparer.OrdinalIgnoreCase)
        End Function

    End Class

End Namespace
