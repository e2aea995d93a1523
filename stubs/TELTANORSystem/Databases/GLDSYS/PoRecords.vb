' Stand-in for the framework's purchase-order record layouts that can't be had. Tables in Server/data: PO_HEADER.txt
' (key PohxRecLen+PohxDist+PohxYear+PohxNo), PO_DETAIL.txt (account lines: PodxDist+PodxYear+PodxNo+PodxAtLine), PO_PAYMENT.txt
' (payments: DiNo+YrNo+No+Line+SeqNo), PO_REQ_HEADER.txt (requisition of a PO). One record per line, as AsString writes it.

Namespace TELTANORSystem.Databases.GLDSYS

    ''' <summary>PO header; it starts with its own length (PohxRecLen), as the PO reply carries it.</summary>
    <RecordLayout("PohxRecLen 4, PohxDist 2, PohxYear 2, PohxNo 6, PohxReqNo 6, PohxVeNo 6, PohxVeAddrNo 2, PohxDesc 30, PohxDate 8, PohxDateEnt 8, PohxDatePaid 8, " &
                  "PohxApprovedFlag 1, PohxAtiMax 4, PohxAtiLen 4, PohxAuditDate 8, PohxAuditId 4, PohxAuditTime 8")>
    Public Class PO_HEADER
        Inherits GldRecord(Of PO_HEADER)
        Public PohxDist, PohxYear, PohxNo, PohxReqNo, PohxVeNo, PohxVeAddrNo, PohxDesc, PohxApprovedFlag, PohxAuditId As String
        Public PohxRecLen, PohxAtiMax, PohxAtiLen, PohxAuditTime As Integer
        Public PohxDate, PohxDateEnt, PohxDatePaid, PohxAuditDate As Date
        Public Sub New()
            PohxRecLen = GetSize()
        End Sub
        Public Sub New(ByVal s As String)
            Init(s)
            If PohxRecLen = 0 Then PohxRecLen = GetSize()
        End Sub
    End Class

    ''' <summary>Account line of a PO (Stat O open, C closed).</summary>
    <RecordLayout("PodxDist 2, PodxYear 2, PodxNo 6, PodxAtLine 4, PodxAtAcctclass 40, PodxAtAmt 14.2, PodxAtStat 1, PodxAtOvTrans 1")>
    Public Class PO_DETAIL
        Inherits GldRecord(Of PO_DETAIL)
        Public PodxDist, PodxYear, PodxNo, PodxAtLine, PodxAtAcctclass, PodxAtStat, PodxAtOvTrans As String
        Public PodxAtAmt As Double
        Public Sub New()
        End Sub
        Public Sub New(ByVal s As String)
            Init(s)
        End Sub
    End Class

    ''' <summary>Payment against a PO line (Status P partial, F final, L liquidated ...).</summary>
    <RecordLayout("DiNo 2, YrNo 2, No 6, Line 4, SeqNo 4, Status 1, Kind 1, Flag 1, Tag 1, Amount 14.2, Liq 14.2, UAmount 14.2, UTrate 6.3, UOb2 8, UOb4 8, " &
                  "Pm1099 1, DiscountFlag 1, DiscountPct 5.2, InvNo 30, InvDate 8, PaymentDueDate 8, DateEnt 8, DatePaid 8, WrNo 8, Batch 4, Hold 1, " &
                  "ViDi 2, ViVe 6, ViInv 30, VeAddrNo 2, RefDist 2, RefYear 2, OverrideTrans 1, DescRfu 30, XDateCtl 1, XDdStatus 1, AuditDate 8, AuditId 4, AuditTime 8")>
    Public Class PO_PAYMENT
        Inherits GldRecord(Of PO_PAYMENT)
        Public DiNo, YrNo, No, Line, SeqNo, Status, Kind, Flag, Tag, UOb2, UOb4, Pm1099, DiscountFlag, InvNo, WrNo, Hold As String
        Public ViDi, ViVe, ViInv, VeAddrNo, RefDist, RefYear, OverrideTrans, DescRfu, XDateCtl, XDdStatus, AuditId As String
        Public Batch, AuditTime As Integer
        Public Amount, Liq, UAmount, UTrate, DiscountPct As Double
        Public InvDate, PaymentDueDate, DateEnt, DatePaid, AuditDate As Date
        Public Sub New()
        End Sub
        Public Sub New(ByVal s As String)
            Init(s)
        End Sub
    End Class

    ''' <summary>Requisition header of a PO (Status C = cancelled).</summary>
    <RecordLayout("DiNo 2, YrNo 2, No 6, ReqNo 6, Status 1, DatePrinted 8")>
    Public Class PO_REQ_HEADER
        Inherits GldRecord(Of PO_REQ_HEADER)
        Public DiNo, YrNo, No, ReqNo, Status As String
        Public DatePrinted As Date
        Public Sub New()
        End Sub
        Public Sub New(ByVal s As String)
            Init(s)
        End Sub
    End Class

    ''' <summary>Receipt against a PO line.</summary>
    <RecordLayout("DiNo 2, YrNo 2, PoNo 6, Line 4, ReceiptDate 8, Amount 14.2")>
    Public Class D_PO_RECEIPT
        Inherits GldRecord(Of D_PO_RECEIPT)
        Public DiNo, YrNo, PoNo, Line As String
        Public Amount As Double
        Public ReceiptDate As Date
        Public Sub New()
        End Sub
        Public Sub New(ByVal s As String)
            Init(s)
        End Sub
    End Class

End Namespace

Namespace TELTANORSystem.GUI.Libraries.POReqLookup.Structures

    ''' <summary>One PO of a PO search (GLPXCM 02.01 reply: po6 req6 dateEntered10 vendor6 vName30 amount15 remoteReq1 datePrinted10 siteNo4 siteDesc30 lines2 poDate10).</summary>
    Public Class SearchLayout
        Public District, FiscalYear, PONumber, ReqNumber, DateEntered, VendorNo, VendorName, Amount, RemoteReq, DatePrinted, SiteNo, SiteDesc, NoLines, PODate As String
        ''' <summary>Notes exist for the PO, its requisition, its payments.</summary>
        Public PONotesPresent, RQNotesPresent, PMNotesPresent As Boolean
    End Class

End Namespace
