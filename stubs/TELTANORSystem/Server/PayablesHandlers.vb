' Stand-in for the application server that can't be had: how a CL payment (EP_PAYMENT) finds the established
' payable it pays. A payment is keyed by the year it is made in (DiNo YrNo No SeqNo); the payable it pays is the
' EP of the same number in its RefDist/RefYear, which CL sets to last year (the payables of last year are paid now).
Imports TELTANORSystem.Databases.GLDSYS

Namespace TELTANORSystem.Server

    Partial Public NotInheritable Class AppServer

        ''' <summary>Key (di2 yr2 no6) of the EST_PAYABLES record a payment pays: its RefDist/RefYear, else its own district and year.</summary>
        Friend Shared Function PaidEPKey(ByVal p As EP_PAYMENT) As String
            Return Di(If(String.IsNullOrWhiteSpace(p.RefDist), p.DiNo, p.RefDist)) & Yr(If(String.IsNullOrWhiteSpace(p.RefYear), p.YrNo, p.RefYear)) & Z(p.No, 6)
        End Function

        ''' <summary>True when the EP_PAYMENT line <paramref name="line"/> pays the EP of key <paramref name="epKey"/> (di2 yr2 no6).</summary>
        Friend Shared Function PaysEP(ByVal line As String, ByVal epKey As String) As Boolean
            Return PaidEPKey(EP_PAYMENT.Parse(line)) = epKey
        End Function

        ''' <summary>Status of an EP once payments are applied: that of its last payment (C F L P R), blank while none is.</summary>
        Private Function PaymentStatusOf(ByVal ep As EST_PAYABLES) As String
            Dim key As String = Di(ep.DiNo) & Yr(ep.YrNo) & Z(ep.No, 6)
            Dim last As EP_PAYMENT = Rows("EP_PAYMENT", AddressOf EP_PAYMENT.Parse).Where(Function(p) PaidEPKey(p) = key AndAlso "CFLPR".Contains(Left(p.Status & " ", 1)) AndAlso Trim(p.Status) <> "").
                OrderBy(Function(p) p.YrNo & p.SeqNo.ToString("0000")).LastOrDefault
            Return If(last Is Nothing, "", last.Status)
        End Function

    End Class

End Namespace
