' Stand-in for outside code that can't be had: the one place where the lookups and the account validator read the
' stand-in server's ACCOUNT and VENDOR tables (record layouts of TELTANORSystem.Databases.GLDSYS).
Imports TELTANORSystem.Databases.GLDSYS

Namespace TELTANORSystem.TELTANORNetBase

    ''' <summary>Reads accounts and vendors of a district (and year) from AppServer.Current.</summary>
    Friend Module LookupData

        ''' <summary>True when both are the same number ("7" = "07") or, when not numeric, the same trimmed text.</summary>
        Friend Function SameKey(ByVal a As String, ByVal b As String) As Boolean
            a = If(a, "").Trim : b = If(b, "").Trim
            If IsNumeric(a) AndAlso IsNumeric(b) Then Return CLng(a) = CLng(b)
            Return String.Equals(a, b, StringComparison.OrdinalIgnoreCase)
        End Function

        ''' <summary>The accounts of district <paramref name="diNo"/> and year <paramref name="yrNo"/> (2-digit; a 4-digit year is cut).</summary>
        Friend Function Accounts(ByVal diNo As String, ByVal yrNo As String) As List(Of ACCOUNT)
            yrNo = If(yrNo, "").Trim
            If yrNo.Length > 2 Then yrNo = yrNo.Substring(yrNo.Length - 2)
            Return TELTANORSystem.Server.AppServer.Current.Table("ACCOUNT").Select(Function(l) New ACCOUNT(l)).
                Where(Function(a) SameKey(a.DiNo, diNo) AndAlso SameKey(a.YrNo, yrNo)).ToList()
        End Function

        ''' <summary>The account whose unformatted class is <paramref name="acct"/> (separators and blanks ignored), or Nothing.</summary>
        Friend Function FindAccount(ByVal diNo As String, ByVal yrNo As String, ByVal acct As String) As ACCOUNT
            Dim key As String = Unformat(acct)
            Return Accounts(diNo, yrNo).FirstOrDefault(Function(a) Unformat(a.Acctclass) = key)
        End Function

        ''' <summary>The account class without blanks and separators.</summary>
        Friend Function Unformat(ByVal acct As String) As String
            Return New String(If(acct, "").Where(Function(c) Char.IsLetterOrDigit(c)).ToArray()).ToUpperInvariant()
        End Function

        ''' <summary>One row of the vendor lookup: a vendor's main address (VENDOR) or an additional one (VENDOR_ADDR).</summary>
        Friend Class VendorAddress
            Public No, AddrNo, Name, Street, City, State, Hold As String
        End Class

        ''' <summary>
        ''' The addresses of the vendors of district <paramref name="diNo"/> that are not deleted: each vendor's own record,
        ''' then its VENDOR_ADDR lines (di2 vendor6 addrNo2 name30 addr1/2/3 30 city18 st2 ...).
        ''' </summary>
        Friend Function VendorAddresses(ByVal diNo As String) As List(Of VendorAddress)
            Dim result As New List(Of VendorAddress)
            Dim extra As List(Of String) = TELTANORSystem.Server.AppServer.Current.Table("VENDOR_ADDR")
            For Each v As VENDOR In TELTANORSystem.Server.AppServer.Current.Table("VENDOR").Select(Function(l) New VENDOR(l))
                If Not SameKey(v.DiNo, diNo) OrElse v.Deleted = "Y" Then Continue For
                result.Add(New VendorAddress With {.No = v.No, .AddrNo = v.VeAddrNo, .Name = v.Name, .Street = v.Addr1, .City = v.City, .State = v.State, .Hold = v.HoldPymt})
                For Each l As String In extra.Where(Function(x) x.Length >= 10 AndAlso x.Substring(0, 8) = v.DiNo & v.No).Select(Function(x) x.PadRight(160))
                    result.Add(New VendorAddress With {.No = v.No, .AddrNo = l.Substring(8, 2), .Name = l.Substring(10, 30).TrimEnd, .Street = l.Substring(40, 30).TrimEnd,
                                                       .City = l.Substring(130, 18).TrimEnd, .State = l.Substring(148, 2), .Hold = v.HoldPymt})
                Next
            Next
            Return result
        End Function

    End Module

End Namespace
