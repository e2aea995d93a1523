' Stand-in for the application server that can't be had: reads of revolving cash, established payables with
' their CL payments, purchase orders with their payments and warrants, answered from the tables.
Imports TELTANORSystem.Databases.GLDSYS

Namespace TELTANORSystem.Server

    Partial Public NotInheritable Class AppServer

        Private Shared Function Money(ByVal amount As Double, ByVal width As Integer) As String
            Return amount.ToString("0.00", Globalization.CultureInfo.InvariantCulture).PadLeft(width)
        End Function

        Private Function VendorName(ByVal dist As String, ByVal ven As String) As String
            Dim v As VENDOR = FindVendor(dist, ven)
            Return Left(If(v Is Nothing, "", v.Name).PadRight(30), 30)
        End Function

        ''' <summary>Status text of a warrant (20 wide), blank when none was written.</summary>
        Private Function WarrantText(ByVal dist As String, ByVal yr2 As String, ByVal no As String) As String
            If Val(no) = 0 Then Return Space(20)
            Dim w As String = Lines("WARRANT", dist & yr2 & Z(no, 8)).FirstOrDefault
            Return Left(If(w Is Nothing, "NOT ISSUED", WarrantWord(WARRANT.Parse(w).Status)).PadRight(20), 20)
        End Function

        ''' <summary>The word of a warrant status code (O C S V X R, as the 1099 form reads them); any other code as it is.</summary>
        Friend Shared Function WarrantWord(ByVal code As String) As String
            Dim i As Integer = "OCSVXR".IndexOf(Left(Trim(code) & " ", 1))
            Return If(Trim(code).Length <> 1 OrElse i < 0, Trim(code), {"OUTSTANDING", "CANCELLED", "STOPPED", "VOIDED", "OUTLAWED", "REDEEMED"}(i))
        End Function

        Private Sub RegisterPaymentHandlers()

            ' RC search: di2 fy2 tnxLo6 tnxHi6 batchLo4 batchHi4 vendLo6 vendHi6 vName30 desc30 dateEnt/invDate/datePaid/auditDate 8+8 auditId8
            ' unpaid1 transType1 payDue8+8; answer di2 fy2 no6 dateEnt8 datePaid8 warrant8 invDate8 desc30 vend6 batch4 vAddr2 vName30 hold1
            ' type1 auditId4 auditDate8 auditTime8 payDue8.
            Handle("GLD.AP.GENERAL.11.05", Function(r)
                                               Dim dist As String = Di(r.Fld(1, 2)), yr2 As String = Yr(r.Fld(3, 2))
                                               Dim found As New List(Of String)
                                               For Each h As RC_HEADER In Rows("RC_HEADER", AddressOf RC_HEADER.Parse).Where(Function(x) x.DiNo = dist AndAlso x.YrNo = yr2)
                                                   Dim vName As String = VendorName(dist, h.VeNo)
                                                   If Not InRange(h.No, r.Fld(5, 6), r.Fld(11, 6)) OrElse Not InRange(h.Batch.ToString, r.Fld(17, 4), r.Fld(21, 4)) Then Continue For
                                                   If Not InRange(h.VeNo, r.Fld(25, 6), r.Fld(31, 6)) OrElse Not Has(vName, r.Fld(37, 30)) OrElse Not Has(h.InvNo, r.Fld(67, 30)) Then Continue For
                                                   If Not InDates(h.DateEntered, r.Fld(97, 8), r.Fld(105, 8)) OrElse Not InDates(h.InvDate, r.Fld(113, 8), r.Fld(121, 8)) Then Continue For
                                                   If Not InDates(h.DatePaid, r.Fld(129, 8), r.Fld(137, 8)) OrElse Not InDates(h.AuditDate, r.Fld(145, 8), r.Fld(153, 8)) Then Continue For
                                                   If Trim(r.Fld(161, 8)) <> "" AndAlso h.AuditId <> Trim(r.Fld(161, 8)) Then Continue For
                                                   If r.Fld(169, 1) = "Y" AndAlso h.DatePaid.Year >= 1900 Then Continue For
                                                   If Trim(r.Fld(170, 1)) <> "" AndAlso h.TransType <> r.Fld(170, 1) Then Continue For
                                                   If Not InDates(h.PaymentDueDate, r.Fld(171, 8), r.Fld(179, 8)) Then Continue For
                                                   found.Add(dist & yr2 & h.No & Ymd(h.DateEntered) & Ymd(h.DatePaid) & Z(If(Val(h.WrNo) = 0, "0", h.WrNo), 8) & Ymd(h.InvDate) &
                                                             Left(h.InvNo.PadRight(30), 30) & Z(h.VeNo, 6) & h.Batch.ToString("0000") & Z(h.VeAddrNo, 2) & vName & Left(h.Hold & " ", 1) &
                                                             Left(h.TransType & " ", 1) & Left(h.AuditId.PadRight(4), 4) & Ymd(h.AuditDate) & h.AuditTime.ToString("00000000") & Ymd(h.PaymentDueDate))
                                               Next
                                               found.Sort()
                                               Return Records(r, found)
                                           End Function)

            ' RC get: di2 fy2 no6; answer the header and its lines (all as wide as a line).
            Handle("GLD.AP.GENERAL.11.01", Function(r)
                                               Dim dist As String = Di(r.Fld(1, 2)), yr2 As String = Yr(r.Fld(3, 2)), no As String = Z(r.Fld(5, 6), 6)
                                               Dim h As String = Lines("RC_HEADER", dist & yr2 & no).FirstOrDefault
                                               If h Is Nothing Then Return Answer(r, "04", "RC " & no & " not found")
                                               Return Records(r, {h}.Concat(Lines("REV_CASH", dist & yr2 & no).OrderBy(Function(l) l)))
                                           End Function)

            ' EP search: di2 yr2 epFrom6 epTo6 8sp vendFrom6 vendTo6 30sp desc30 dateEnt 8+8 32sp datePaid 8+8 16sp auditId8 unpaid1;
            ' answer 196: di2 yr2 ep6 ref6 date8 datePaid8 desc30 acct46 amount14 status2 paid14 vend6 vAddr2 vName30 auditId4 auditDate8 auditTime8.
            Handle("GLD.AP.GENERAL.09.05", Function(r)
                                               Dim dist As String = Di(r.Fld(1, 2)), yr2 As String = Yr(r.Fld(3, 2))
                                               Dim found As New List(Of String)
                                               For Each e As EST_PAYABLES In Rows("EST_PAYABLES", AddressOf EST_PAYABLES.Parse).Where(Function(x) x.DiNo = dist AndAlso x.YrNo = yr2)
                                                   If Not InRange(e.No, r.Fld(5, 6), r.Fld(11, 6)) OrElse Not InRange(e.VeNo, r.Fld(25, 6), r.Fld(31, 6)) OrElse Not Has(e.Desc, r.Fld(67, 30)) Then Continue For
                                                   If Not InDates(e.DateStamp, r.Fld(97, 8), r.Fld(105, 8)) OrElse Not InDates(e.DatePaid, r.Fld(145, 8), r.Fld(153, 8)) Then Continue For
                                                   If Trim(r.Fld(177, 8)) <> "" AndAlso e.AuditId <> Trim(r.Fld(177, 8)) Then Continue For
                                                   If r.Fld(185, 1) = "Y" AndAlso e.PaidAmt >= e.Amount Then Continue For
                                                   found.Add(dist & yr2 & e.No & Z(e.PoNo, 6) & Ymd(e.DateStamp) & Ymd(e.DatePaid) & Left(e.Desc.PadRight(30), 30) & Left(e.Acctclass.PadRight(46), 46) &
                                                             Money(e.Amount, 14) & Left(e.Status.PadRight(2), 2) & Money(e.PaidAmt, 14) & Z(e.VeNo, 6) & Z(e.VeAddrNo, 2) & VendorName(dist, e.VeNo) &
                                                             Left(e.AuditId.PadRight(4), 4) & Ymd(e.AuditDate) & e.AuditTime.ToString("00000000"))
                                               Next
                                               found.Sort()
                                               Return Records(r, found)
                                           End Function)

            ' EP get: di2 yr2 ep6.
            Handle("GLD.AP.GENERAL.09.01", Function(r) Records(r, Lines("EST_PAYABLES", Di(r.Fld(1, 2)) & Yr(r.Fld(3, 2)) & Z(r.Fld(5, 6), 6)), emptyInfo:="Payable not found"))

            ' CL payments of an EP: di2 yr2 ep6 (the EP's year; see PayablesHandlers); each EP_PAYMENT + flag1 recNo9 warrantMsg20 hold1 defaultObject8 rfu11.
            Handle("GLD.AP.GENERAL.08.01", Function(r)
                                               Dim dist As String = Di(r.Fld(1, 2)), yr2 As String = Yr(r.Fld(3, 2))
                                               Dim t As List(Of String) = Table("EP_PAYMENT")
                                               Dim recs = Enumerable.Range(0, t.Count).Where(Function(i) PaysEP(t(i), dist & yr2 & Z(r.Fld(5, 6), 6))).Select(
                                                   Function(i)
                                                       Dim p As EP_PAYMENT = EP_PAYMENT.Parse(t(i))
                                                       Return p.AsString & " " & (i + 1).ToString("000000000") & WarrantText(dist, yr2, p.WrNo) & Left(p.Hold & " ", 1) & Left(p.ReconObject.PadRight(8), 8) & Space(11)
                                                   End Function)
                                               Return Records(r, recs, emptyInfo:="No payments")
                                           End Function)

            ' PO payments: di2 yr2 po6 line (0 = every line); each PO_PAYMENT + flag1 recNo9 warrantMsg20 hold1 rfu19.
            Handle("GLD.AP.GENERAL.07.01", Function(r)
                                               Dim dist As String = Di(r.Fld(1, 2)), yr2 As String = Yr(r.Fld(3, 2))
                                               Dim line As Integer = CInt(Val(Mid(r.Parms, 11)))
                                               Dim t As List(Of String) = Table("PO_PAYMENT")
                                               Dim recs = Enumerable.Range(0, t.Count).Where(Function(i) t(i).StartsWith(dist & yr2 & Z(r.Fld(5, 6), 6)) AndAlso (line = 0 OrElse Val(Mid(t(i), 11, 4)) = line)).Select(
                                                   Function(i)
                                                       Dim p As PO_PAYMENT = PO_PAYMENT.Parse(t(i))
                                                       Return p.AsString & " " & (i + 1).ToString("000000000") & WarrantText(dist, yr2, p.WrNo) & Left(p.Hold & " ", 1) & Space(19)
                                                   End Function)
                                               Return Records(r, recs, emptyInfo:="No payments")
                                           End Function)

            ' Requisition header of a PO: di2 yr2 po6.
            Handle("GLD.AP.GENERAL.07.05", Function(r) Records(r, Lines("PO_REQ_HEADER", Di(r.Fld(1, 2)) & Yr(r.Fld(3, 2)) & Z(r.Fld(5, 6), 6)), emptyInfo:="Requisition not found"))

            ' PO with its account lines (answered raw): di2 yr2 po6; 02 = flags 6 + req6 + blanks to 54, the PO header, its lines.
            Handle("GLD.GLPXCM.GENERAL.04.01", Function(r)
                                                   Dim key As String = Di(r.Fld(1, 2)) & Yr(r.Fld(3, 2)) & Z(r.Fld(5, 6), 6)
                                                   Dim h As PO_HEADER = Rows("PO_HEADER", AddressOf PO_HEADER.Parse).FirstOrDefault(Function(x) x.PohxDist & x.PohxYear & x.PohxNo = key)
                                                   If h Is Nothing Then Return Answer(r, "04", "PO " & Z(r.Fld(5, 6), 6) & " not found")
                                                   Dim dets As List(Of String) = Lines("PO_DETAIL", key).OrderBy(Function(l) l).ToList
                                                   Dim paid As Boolean = Lines("PO_PAYMENT", key).Any
                                                   h.PohxAtiMax = dets.Count : h.PohxAtiLen = PO_DETAIL.GetSize
                                                   Dim info As String = ("N" & If(paid, "Y", "N") & If(h.PohxDatePaid.Year >= 1900, "Y", "N") & "N" & " " & If(Trim(h.PohxReqNo) <> "", "Y", "N") & Left(h.PohxReqNo.PadRight(6), 6)).PadRight(54) &
                                                                        h.AsString & String.Concat(dets)
                                                   Return New List(Of ServerReply) From {Msg(r, "01", "", 0, 0), Msg(r, "02", info, info.Length, 1), Msg(r, "03", "", 0, 0)}
                                               End Function)

            ' PO search: mode1 di2 fy2 poFrom6 poTo6 reqFrom6 reqTo6 filler52 paidFrom8 filler2 paidTo8 filler2 (CCYYMMDD); answer 130: po6 req6
            ' dateEntered10 vendor6 vName30 amount15 remoteReq1 datePrinted10 siteNo4 siteDesc30 lines2 poDate10 (dates MM/DD/YYYY).
            Handle("GLD.GLPXCM.GENERAL.02.01", Function(r)
                                                   Dim dist As String = Di(r.Fld(2, 2)), yr2 As String = Yr(r.Fld(4, 2))
                                                   Dim mdy = Function(d As Date) If(d.Year < 1900, "00/00/0000", d.ToString("MM\/dd\/yyyy"))
                                                   Dim found As New List(Of String)
                                                   For Each h As PO_HEADER In Rows("PO_HEADER", AddressOf PO_HEADER.Parse).Where(Function(x) x.PohxDist = dist AndAlso x.PohxYear = yr2 AndAlso InRange(x.PohxNo, r.Fld(6, 6), r.Fld(12, 6)) AndAlso
                                                                                                                                  InRange(x.PohxReqNo, r.Fld(18, 6), r.Fld(24, 6)) AndAlso InDates(x.PohxDatePaid, r.Fld(82, 8), r.Fld(92, 8)))
                                                       Dim dets As List(Of PO_DETAIL) = Lines("PO_DETAIL", dist & yr2 & h.PohxNo).Select(AddressOf PO_DETAIL.Parse).ToList
                                                       Dim rq As String = Lines("PO_REQ_HEADER", dist & yr2 & h.PohxNo).FirstOrDefault
                                                       Dim printed As Date = If(rq Is Nothing, Databases.RecordLayout.ZeroDate, PO_REQ_HEADER.Parse(rq).DatePrinted)
                                                       found.Add(h.PohxNo & Left(h.PohxReqNo.PadRight(6), 6) & mdy(h.PohxDateEnt) & Z(h.PohxVeNo, 6) & VendorName(dist, h.PohxVeNo) &
                                                                 Money(dets.Sum(Function(d) d.PodxAtAmt), 15) & "N" & mdy(printed) & Space(34) & dets.Count.ToString("00") & mdy(h.PohxDate))
                                                   Next
                                                   found.Sort()
                                                   Return Records(r, found, emptyInfo:="No purchase orders found")
                                               End Function)

            ' PO line balances (answered raw): di3 yr4 po6 line4 (0000 = all) flag1; 02 = "B" records len4 B line4 ... balance18 at offset 27 (45 wide).
            Handle("GLD.AP.GENERAL.10.10", Function(r)
                                               Dim key As String = Di(r.Fld(1, 3)) & Yr(r.Fld(4, 4)) & Z(r.Fld(8, 6), 6)
                                               Dim line As Integer = CInt(Val(r.Fld(14, 4)))
                                               Dim pays As List(Of PO_PAYMENT) = Lines("PO_PAYMENT", key).Select(AddressOf PO_PAYMENT.Parse).ToList
                                               Dim sb As New System.Text.StringBuilder
                                               For Each d As PO_DETAIL In Lines("PO_DETAIL", key).Select(AddressOf PO_DETAIL.Parse).Where(Function(x) line = 0 OrElse Val(x.PodxAtLine) = line)
                                                   Dim bal As Double = d.PodxAtAmt - pays.Where(Function(p) Val(p.Line) = Val(d.PodxAtLine)).Sum(Function(p) p.Liq)
                                                   sb.Append("0045B" & Z(d.PodxAtLine, 4) & Space(18) & Money(bal, 18))
                                               Next
                                               If sb.Length = 0 Then Return Answer(r, "04", "PO not found")
                                               Return New List(Of ServerReply) From {Msg(r, "01", "", 0, 0), Msg(r, "02", sb.ToString, sb.Length, 1), Msg(r, "03", "", 0, 0)}
                                           End Function)

            ' Warrant with the account lines it paid (answered raw): di3 yr4 warrant8; first 02 = WARRANT, then 120-character lines
            ' refType2 refNo6 invoice30 acct64 liabFlag2 useTaxFlag2 amount13 1099flag1.
            Handle("GLD.AP.GENERAL.13.01", Function(r)
                                               Dim dist As String = Di(r.Fld(1, 3)), yr2 As String = Yr(r.Fld(4, 4)), no As String = Z(r.Fld(8, 8), 8)
                                               Dim w As String = Lines("WARRANT", dist & yr2 & no).FirstOrDefault
                                               If w Is Nothing Then Return Answer(r, "04", "Warrant " & no & " not found")
                                               Dim acctLines As New List(Of String)
                                               For Each d As D_AP_DETAIL In Lines("D_AP_DETAIL", dist & yr2).Select(AddressOf D_AP_DETAIL.Parse).Where(Function(x) Z(x.ApdtWrNo, 8) = no)
                                                   acctLines.Add(d.ApdtType & d.ApdtNo & Left(d.ApdtViInv.PadRight(30), 30) & Left(d.ApdtAcctclass.PadRight(64), 64) & "N " & Left(d.ApdtUFlag & "  ", 2) &
                                                             Money(d.ApdtAmount, 13) & Left(d.Apdt1099 & " ", 1))
                                               Next
                                               For Each p As EP_PAYMENT In Lines("EP_PAYMENT", dist & yr2).Select(AddressOf EP_PAYMENT.Parse).Where(Function(x) Z(x.WrNo, 8) = no)
                                                   Dim ep As String = Lines("EST_PAYABLES", dist & yr2 & p.No).FirstOrDefault
                                                   acctLines.Add("CL" & p.No & Left(p.InvNo.PadRight(30), 30) & Left(If(ep Is Nothing, "", EST_PAYABLES.Parse(ep).Acctclass).PadRight(64), 64) & "N " & "N " &
                                                             Money(p.Amount, 13) & Left(p.Em1099 & " ", 1))
                                               Next
                                               Dim replies As New List(Of ServerReply) From {Msg(r, "01", "", 0, 0), Msg(r, "02", w, w.Length, 1)}
                                               If acctLines.Count > 0 Then replies.Add(Msg(r, "02", String.Concat(acctLines), 120, acctLines.Count))
                                               replies.Add(Msg(r, "03", "", 0, 0))
                                               Return replies
                                           End Function)

        End Sub

    End Class

End Namespace
