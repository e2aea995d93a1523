' Stand-in for the framework's accounts-payable record layouts that can't be had (one fixed-width layout each,
' the same for every server data type). Tables in Server/data: D_AP_HEADER.txt, D_AP_DETAIL.txt (PV, TC, CM, LB;
' key DiNo+YrNo+Type+No[+SeqNo]), EST_PAYABLES.txt (EP), EP_PAYMENT.txt (CL payments of an EP), RC_HEADER.txt,
' REV_CASH.txt (RC lines, key RefDist+RefYear+No+LineNo). One record per line, as AsString writes it. A header is as wide
' as its lines (300 and 180), since a get answers the header and lines as one run cut at the line width.

Namespace TELTANORSystem.Databases

    ''' <summary>Base of every AP database record (a vendor record is one, too); any can be a masterfile entry.</summary>
    Public Class D_AP_INFO
        Implements TELTANORSystem.TELTANORNetBase.IMasterfileRetriever
    End Class

End Namespace

Namespace TELTANORSystem.Databases.GLDSYS

    ''' <summary>
    ''' Header of a PV/TC/CM/LB transaction (Type PV, TC, CM or LB). A value type, as the program copies a header and stores
    ''' it back, and a header never set reads as empty.
    ''' </summary>
    Public Structure D_AP_HEADER
        Implements TELTANORSystem.TELTANORNetBase.IMasterfileRetriever
        Public AphdDiNo, AphdYrNo, AphdType, AphdNo, AphdDist, AphdYear, AphdViDi, AphdViVe, AphdViInv, AphdVeAddrNo As String
        Public AphdHoldFlag, AphdMileageFlag, AphdSeparateCheckFlag, AphdRefDist, AphdRefType, AphdRefYear, AphdAddtlDesc, AphdLocalUse As String
        Public AphdRfu, AphdRfuFlags, AphdAuditId, AphdXDdStatus, AphdXDdAuditId, AphdFiller As String
        Public AphdBatch, AphdAuditTime, AphdXDdAuditTime As Integer
        Public AphdDiscountPct As Double
        Public AphdDateEnt, AphdInvDate, AphdDatePaid, AphdPaymentDueDate, AphdAuditDate, AphdXDdAuditDate As Date

        ''' <summary>The fixed-width layout, read and written through a class (Visual Basic fills a boxed structure's copy, not the structure).</summary>
        <RecordLayout("AphdDiNo 2, AphdYrNo 2, AphdType 2, AphdNo 6, AphdDist 2, AphdYear 2, AphdBatch 4, AphdDateEnt 8, AphdInvDate 8, AphdDatePaid 8, AphdPaymentDueDate 8, " &
                      "AphdViDi 2, AphdViVe 6, AphdViInv 30, AphdVeAddrNo 2, AphdDiscountPct 5.2, AphdHoldFlag 1, AphdMileageFlag 1, AphdSeparateCheckFlag 1, " &
                      "AphdRefDist 2, AphdRefType 2, AphdRefYear 2, AphdAddtlDesc 30, AphdLocalUse 8, AphdRfu 49!, AphdRfuFlags 8!, AphdAuditDate 8, AphdAuditId 4, AphdAuditTime 8, " &
                      "AphdXDdStatus 1, AphdXDdAuditDate 8, AphdXDdAuditId 4, AphdXDdAuditTime 8, AphdFiller 58!")>
        Private NotInheritable Class Record
            Inherits GldRecord(Of Record)
            Public AphdDiNo, AphdYrNo, AphdType, AphdNo, AphdDist, AphdYear, AphdViDi, AphdViVe, AphdViInv, AphdVeAddrNo As String
            Public AphdHoldFlag, AphdMileageFlag, AphdSeparateCheckFlag, AphdRefDist, AphdRefType, AphdRefYear, AphdAddtlDesc, AphdLocalUse As String
            Public AphdRfu, AphdRfuFlags, AphdAuditId, AphdXDdStatus, AphdXDdAuditId, AphdFiller As String
            Public AphdBatch, AphdAuditTime, AphdXDdAuditTime As Integer
            Public AphdDiscountPct As Double
            Public AphdDateEnt, AphdInvDate, AphdDatePaid, AphdPaymentDueDate, AphdAuditDate, AphdXDdAuditDate As Date
            Public Sub New()
            End Sub
            Public Sub New(ByVal s As String)
                Init(s)
            End Sub
        End Class

        ''' <summary>New(s) reads s when it is a whole record, else blanks the fields (for Nothing: text Nothing, numbers 0, dates zero).</summary>
        Public Sub New(ByVal s As String)
            Dim r As Record = If(s Is Nothing, New Record, New Record(s))
            AphdDiNo = r.AphdDiNo : AphdYrNo = r.AphdYrNo : AphdType = r.AphdType : AphdNo = r.AphdNo : AphdDist = r.AphdDist : AphdYear = r.AphdYear
            AphdViDi = r.AphdViDi : AphdViVe = r.AphdViVe : AphdViInv = r.AphdViInv : AphdVeAddrNo = r.AphdVeAddrNo : AphdHoldFlag = r.AphdHoldFlag
            AphdMileageFlag = r.AphdMileageFlag : AphdSeparateCheckFlag = r.AphdSeparateCheckFlag : AphdRefDist = r.AphdRefDist : AphdRefType = r.AphdRefType
            AphdRefYear = r.AphdRefYear : AphdAddtlDesc = r.AphdAddtlDesc : AphdLocalUse = r.AphdLocalUse : AphdRfu = r.AphdRfu : AphdRfuFlags = r.AphdRfuFlags
            AphdAuditId = r.AphdAuditId : AphdXDdStatus = r.AphdXDdStatus : AphdXDdAuditId = r.AphdXDdAuditId : AphdFiller = r.AphdFiller
            AphdBatch = r.AphdBatch : AphdAuditTime = r.AphdAuditTime : AphdXDdAuditTime = r.AphdXDdAuditTime : AphdDiscountPct = r.AphdDiscountPct
            AphdDateEnt = r.AphdDateEnt : AphdInvDate = r.AphdInvDate : AphdDatePaid = r.AphdDatePaid : AphdPaymentDueDate = r.AphdPaymentDueDate
            AphdAuditDate = r.AphdAuditDate : AphdXDdAuditDate = r.AphdXDdAuditDate
        End Sub

        Public Shared Function GetSize(Optional ByVal dataType As String = "") As Integer
            Return Record.GetSize()
        End Function

        ''' <summary>A header read from <paramref name="s"/> (padded when short).</summary>
        Public Shared Function FromString(ByVal s As String, Optional ByVal dataType As String = "") As D_AP_HEADER
            Return New D_AP_HEADER(If(s, "").PadRight(GetSize()))
        End Function

        Public Function AsString(Optional ByVal dataType As String = "") As String
            Dim r As New Record
            Dim boxed As Object = Me
            For Each f As Reflection.FieldInfo In GetType(Record).GetFields()
                f.SetValue(r, GetType(D_AP_HEADER).GetField(f.Name).GetValue(boxed))
            Next
            Return r.AsString()
        End Function

        Public Shared Function Parse(ByVal s As String) As D_AP_HEADER
            Return FromString(s)
        End Function
    End Structure

    ''' <summary>Account line of a PV/TC/CM/LB transaction.</summary>
    <RecordLayout("ApdtDiNo 2, ApdtYrNo 2, ApdtType 2, ApdtNo 6, ApdtDist 2, ApdtYear 2, ApdtSeqNo 4, ApdtAcctclass 40, ApdtAmount 14.2, Apdt1099 1, " &
                  "ApdtDiscountFlag 1, ApdtDiscountPct 5.2, ApdtUFlag 1, ApdtUAmount 14.2, ApdtUTrate 6.3, ApdtUOb2 8, ApdtUOb4 8, ApdtOverrideTrans 1, " &
                  "ApdtViDi 2, ApdtViVe 6, ApdtViInv 30, ApdtRefDist 2, ApdtRefType 2, ApdtRefYear 2, ApdtCustomerAcct 30, ApdtDatePaid 8, ApdtWrNo 8, " &
                  "ApdtAddtlDesc 30, ApdtRfu 50!, ApdtRfuFlags 6!, ApdtAuditId 4, ApdtFiller 1!")>
    Public Class D_AP_DETAIL
        Inherits GldRecord(Of D_AP_DETAIL)
        Public ApdtDiNo, ApdtYrNo, ApdtType, ApdtNo, ApdtDist, ApdtYear, ApdtAcctclass, Apdt1099, ApdtDiscountFlag, ApdtUFlag As String
        Public ApdtUOb2, ApdtUOb4, ApdtOverrideTrans, ApdtViDi, ApdtViVe, ApdtViInv, ApdtRefDist, ApdtRefType, ApdtRefYear As String
        Public ApdtCustomerAcct, ApdtWrNo, ApdtAddtlDesc, ApdtRfu, ApdtRfuFlags, ApdtAuditId, ApdtFiller As String
        Public ApdtSeqNo As Integer
        Public ApdtAmount, ApdtUAmount, ApdtUTrate As Decimal
        Public ApdtDiscountPct As Double
        Public ApdtDatePaid As Date
        Public Sub New()
        End Sub
        Public Sub New(ByVal s As String)
            Init(s)
        End Sub
    End Class

    ''' <summary>Established payable (EP); its CL payments are EP_PAYMENT records with the same No.</summary>
    <RecordLayout("DiNo 2, YrNo 2, No 6, Desc 30, Acctclass 40, Amount 14.2, PaidAmt 14.2, Status 2, VeNo 6, VeAddrNo 2, PoNo 6, PoRefDist 2, PoRefYear 2, " &
                  "RefDist 2, RefYear 2, DiscountFlag 1, DatePaid 8, DateStamp 8, AuditDate 8, AuditId 4, AuditTime 8")>
    Public Class EST_PAYABLES
        Inherits GldRecord(Of EST_PAYABLES)
        Public DiNo, YrNo, No, Desc, Acctclass, Status, VeNo, VeAddrNo, PoNo, PoRefDist, PoRefYear, RefDist, RefYear, DiscountFlag, AuditId As String
        Public Amount, PaidAmt As Double
        Public AuditTime As Integer
        Public DatePaid, DateStamp, AuditDate As Date
        Public Sub New()
        End Sub
        Public Sub New(ByVal s As String)
            Init(s)
        End Sub
    End Class

    ''' <summary>CL payment against an established payable.</summary>
    <RecordLayout("DiNo 2, YrNo 2, No 6, SeqNo 4, Status 1, Kind 1, Flag 1, Tag 1, Desc 30, Amount 14.2, Liq 14.2, UAmount 14.2, UTaxRate 6.3, UTrate 6.3, " &
                  "UOb2 8, UOb4 8, UTOb1 8, UTOb2 8, UTSo1 8, UTSo2 8, UtLiabOb 8, UtLiabSo 8, Em1099 1, DiscountFlag 1, DiscountPct 5.2, InvNo 30, InvDate 8, " &
                  "PaymentDueDate 8, DateEnt 8, DatePaid 8, WrNo 8, Batch 4, Hold 1, ViDi 2, ViVe 6, VeAddrNo 2, RefDist 2, RefYear 2, ReconObject 8!, " &
                  "OverrideTrans 1, XDateCtl 1, XDdStatus 1, AuditDate 8, AuditId 4, AuditTime 8")>
    Public Class EP_PAYMENT
        Inherits GldRecord(Of EP_PAYMENT)
        Public DiNo, YrNo, No, Status, Kind, Flag, Tag, Desc, UOb2, UOb4, UTOb1, UTOb2, UTSo1, UTSo2, UtLiabOb, UtLiabSo, Em1099, DiscountFlag As String
        Public InvNo, WrNo, Hold, ViDi, ViVe, VeAddrNo, RefDist, RefYear, ReconObject, OverrideTrans, XDateCtl, XDdStatus, AuditId As String
        Public SeqNo, Batch, AuditTime As Integer
        Public Amount, Liq, UAmount, UTaxRate, UTrate, DiscountPct As Double
        Public InvDate, PaymentDueDate, DateEnt, DatePaid, AuditDate As Date
        Public Sub New()
        End Sub
        Public Sub New(ByVal s As String)
            Init(s)
        End Sub
    End Class

    ''' <summary>Header of a revolving-cash (RC) transaction; TransType B = increase of the balance, blank for a payment.</summary>
    <RecordLayout("DiNo 2, YrNo 2, No 6, Batch 4, TransType 1, VeNo 6, VeAddrNo 2, InvNo 30, InvDate 8, PaymentDueDate 8, DatePaid 8, DateEntered 8, WrNo 8, " &
                  "Hold 1, RefDist 2, RefYear 2, Tag 1, Velposted 1, Rfu 20!, AuditDate 8, AuditId 4, AuditTime 8, XDdStatus 1, XDdAuditDate 8, XDdAuditId 4, XDdAuditTime 8, Filler 19!")>
    Public Class RC_HEADER
        Inherits GldRecord(Of RC_HEADER)
        Public DiNo, YrNo, No, TransType, VeNo, VeAddrNo, InvNo, WrNo, Hold, RefDist, RefYear, Tag, Velposted, Rfu, AuditId, XDdStatus, XDdAuditId, Filler As String
        Public Batch, AuditTime, XDdAuditTime As Integer
        Public InvDate, PaymentDueDate, DatePaid, DateEntered, AuditDate, XDdAuditDate As Date
        Public Sub New()
        End Sub
        Public Sub New(ByVal s As String)
            Init(s)
        End Sub
    End Class

    ''' <summary>Account line of a revolving-cash transaction.</summary>
    <RecordLayout("RefDist 2, RefYear 2, No 6, LineNo 4, TransDate 8, Acctclass 40, Amount 14.2, Vendor 6, VeAddrNo 2, VendorDesc 30, CheckNo 8, Rc1099Flag 1, " &
                  "OverrideTrans 1, Tag 1, Velposted 1, Rfu 20!, Filler 34!")>
    Public Class REV_CASH
        Inherits GldRecord(Of REV_CASH)
        Public RefDist, RefYear, No, LineNo, Acctclass, Vendor, VeAddrNo, VendorDesc, CheckNo, Rc1099Flag, OverrideTrans, Tag, Velposted, Rfu, Filler As String
        Public Amount As Double
        Public TransDate As Date
        Public Sub New()
        End Sub
        Public Sub New(ByVal s As String)
            Init(s)
        End Sub
    End Class

End Namespace
