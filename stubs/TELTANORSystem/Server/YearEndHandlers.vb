' Stand-in for the application server that can't be had: end-of-year PO liquidation/roll, the PO/requisition/
' payable cross-reference, the PO quick view and the notes-exist check (table NOTES.txt: di2 yr2 type2 ref6 text).
Imports TELTANORSystem.Databases.GLDSYS

Namespace TELTANORSystem.Server

    Partial Public NotInheritable Class AppServer

        Private Sub RegisterYearEndHandlers()
            Handle("GLD.AP.GENERAL.10.11", AddressOf YearEndSearch)
            Handle("GLD.AP.GENERAL.10.12", AddressOf YearEndUpdate)
            Handle("GLD.GLPXCM.GENERAL.12.60", AddressOf CrossReference)
            Handle("GLD.GLPXCM.GENERAL.06.01", AddressOf NotesExist)
            Handle("GLD.GLPXCM.GENERAL.05.02", AddressOf QuickView)
        End Sub

        ''' <summary>Open amount of a PO line: its amount less what its payments liquidated.</summary>
        Private Function LineBalance(ByVal d As PO_DETAIL) As Double
            Return d.PodxAtAmt - Lines("PO_PAYMENT", d.PodxDist & d.PodxYear & d.PodxNo & Z(d.PodxAtLine, 4)).Select(AddressOf PO_PAYMENT.Parse).Sum(Function(p) p.Liq)
        End Function

        ''' <summary>Does account <paramref name="acct"/> fit <paramref name="mask"/> (blank, ? and * match anything)?</summary>
        Private Shared Function FitsMask(ByVal acct As String, ByVal mask As String) As Boolean
            For i As Integer = 0 To Trim(mask).Length - 1
                Dim m As Char = mask(i)
                If m <> " "c AndAlso m <> "?"c AndAlso m <> "*"c AndAlso (i >= acct.Length OrElse acct(i) <> m) Then Return False
            Next
            Return True
        End Function

        ''' <summary>
        ''' 10.11: di3 yr4 rfu20 fromBalance16 toBalance16 vendors 10×6 PO ranges 10×(6+6) account masks 10×50. Answers one
        ''' stream of "H" records (len4 H po6 poDate10 desc30 vendor6 name30 count4 skip1 req6) each followed by its open lines
        ''' as "A" records (len4 A acct50 balance14 posted14 unposted14 toRoll14 line4).
        ''' </summary>
        Private Function YearEndSearch(ByVal r As ServerRequest) As List(Of ServerReply)
            Dim dist As String = Di(r.Fld(1, 3)), yr2 As String = Yr(r.Fld(4, 4))
            Dim lo As Double = If(Trim(r.Fld(28, 16)) = "", Double.MinValue, Val(r.Fld(28, 16))), hi As Double = If(Trim(r.Fld(44, 16)) = "", Double.MaxValue, Val(r.Fld(44, 16)))
            Dim vendors As List(Of String) = Enumerable.Range(0, 10).Select(Function(i) Trim(r.Fld(60 + i * 6, 6))).Where(Function(v) v <> "").ToList
            Dim ranges = Enumerable.Range(0, 10).Select(Function(i) Tuple.Create(r.Fld(120 + i * 12, 6), r.Fld(126 + i * 12, 6))).Where(Function(t) Trim(t.Item1 & t.Item2) <> "").ToList
            Dim masks As List(Of String) = Enumerable.Range(0, 10).Select(Function(i) r.Fld(240 + i * 50, 50)).Where(Function(m) Trim(m) <> "").ToList
            Dim sb As New System.Text.StringBuilder
            Dim mdy = Function(d As Date) If(d.Year < 1900, Space(10), d.ToString("MM\/dd\/yyyy"))
            Dim openBatches As List(Of Integer) = Batches(dist, yr2).Where(Function(b) b.Status = "O").Select(Function(b) CInt(Val(b.No))).ToList
            For Each h As PO_HEADER In Rows("PO_HEADER", AddressOf PO_HEADER.Parse).Where(Function(x) x.PohxDist = dist AndAlso x.PohxYear = yr2).OrderBy(Function(x) x.PohxNo)
                If vendors.Count > 0 AndAlso Not vendors.Any(Function(v) Val(v) = Val(h.PohxVeNo)) Then Continue For
                If ranges.Count > 0 AndAlso Not ranges.Any(Function(t) InRange(h.PohxNo, t.Item1, If(Trim(t.Item2) = "", t.Item1, t.Item2))) Then Continue For
                Dim open = Lines("PO_DETAIL", dist & yr2 & h.PohxNo).Select(AddressOf PO_DETAIL.Parse).Where(Function(d) d.PodxAtStat <> "C").
                    Select(Function(d) New With {.D = d, .Bal = LineBalance(d)}).Where(Function(x) x.Bal <> 0 AndAlso x.Bal >= lo AndAlso x.Bal <= hi AndAlso
                                                                                       (masks.Count = 0 OrElse masks.Any(Function(m) FitsMask(x.D.PodxAtAcctclass, m)))).ToList
                If open.Count = 0 Then Continue For
                sb.Append(("0151H" & h.PohxNo & mdy(h.PohxDate) & Left(h.PohxDesc.PadRight(30), 30) & Z(h.PohxVeNo, 6) & VendorName(dist, h.PohxVeNo) &
                           open.Count.ToString("0000") & " " & Left(h.PohxReqNo.PadRight(6), 6)).PadRight(151))
                For Each x In open
                    ' Liquidated by the line's L payments outside an open batch (posted) and in one (pending), and by its R payments (rolls on file).
                    Dim pays As List(Of PO_PAYMENT) = Lines("PO_PAYMENT", dist & yr2 & h.PohxNo & Z(x.D.PodxAtLine, 4)).Select(AddressOf PO_PAYMENT.Parse).ToList
                    Dim pending = Function(p As PO_PAYMENT) openBatches.Contains(p.Batch)
                    sb.Append(("0131A" & Left(x.D.PodxAtAcctclass.PadRight(50), 50) & Money(x.Bal, 14) & Money(pays.Where(Function(p) p.Status = "L" AndAlso Not pending(p)).Sum(Function(p) p.Liq), 14) &
                               Money(pays.Where(Function(p) p.Status = "L" AndAlso pending(p)).Sum(Function(p) p.Liq), 14) & Money(pays.Where(Function(p) p.Status = "R").Sum(Function(p) p.Liq), 14) &
                               Z(x.D.PodxAtLine, 4)).PadRight(131))
                Next
            Next
            If sb.Length = 0 Then Return Answer(r, "04", "No open purchase orders found")
            Return Records(r, {sb.ToString})
        End Function

        ''' <summary>
        ''' 10.12: di3 yr4 count4 rfu20 + 146-character items (seq4 po6 line4 liab16 liabDate10 liabDesc30 roll16 rollDate10 rollDesc30
        ''' rfu20). A liability is posted as a liquidating payment (kind L), a roll as a liquidation carried to next year (kind R).
        ''' Answers one 125-character status per posting (seq4 po6 line4 type1 amount16 date10 desc30 paySeq4 message30).
        ''' </summary>
        Private Function YearEndUpdate(ByVal r As ServerRequest) As List(Of ServerReply)
            Dim dist As String = Di(r.Fld(1, 3)), yr2 As String = Yr(r.Fld(4, 4))
            Dim count As Integer = CInt(Val(r.Fld(8, 4)))
            Dim result As New List(Of String)
            For i As Integer = 0 To count - 1
                Dim it As String = r.Fld(32 + i * 146, 146)
                Dim po As String = Z(Mid(it, 5, 6), 6), line As String = Z(Mid(it, 11, 4), 4)
                Dim d As String = Lines("PO_DETAIL", dist & yr2 & po & line).FirstOrDefault
                For Each part In {New With {.Kind = "L", .Amount = Val(Mid(it, 15, 16)), .Date = Mid(it, 31, 10), .Desc = Mid(it, 41, 30)},
                                  New With {.Kind = "R", .Amount = Val(Mid(it, 71, 16)), .Date = Mid(it, 87, 10), .Desc = Mid(it, 97, 30)}}
                    If part.Amount = 0 Then Continue For
                    Dim msg As String, seq As String = "0000"
                    If d Is Nothing Then
                        msg = "PO line not found"
                    ElseIf part.Amount > LineBalance(PO_DETAIL.Parse(d)) Then
                        msg = "Amount exceeds the line balance"
                    Else
                        Dim h As PO_HEADER = Rows("PO_HEADER", AddressOf PO_HEADER.Parse).First(Function(x) x.PohxDist & x.PohxYear & x.PohxNo = dist & yr2 & po)
                        Dim p As New PO_PAYMENT("")
                        p.DiNo = dist : p.YrNo = yr2 : p.No = po : p.Line = line : p.Status = If(part.Kind = "L", "L", "R") : p.Kind = part.Kind : p.Flag = "N"
                        p.Amount = If(part.Kind = "L", part.Amount, 0) : p.Liq = part.Amount : p.InvNo = Trim(part.Desc) : p.ViInv = p.InvNo
                        Dim dt As Date
                        p.InvDate = If(Date.TryParseExact(Trim(part.Date), "MM/dd/yyyy", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, dt), dt, Date.Today)
                        p.ViDi = dist : p.ViVe = h.PohxVeNo : p.VeAddrNo = h.PohxVeAddrNo : p.RefDist = dist : p.RefYear = yr2 : p.Hold = "N" : p.WrNo = "00000000"
                        p.UOb2 = "00000000" : p.UOb4 = "00000000" : p.Pm1099 = "N" : p.DiscountFlag = "N" : p.OverrideTrans = "N"
                        Dim text As String = NewPayment(p.AsString, True, Table("PO_PAYMENT"))
                        Table("PO_PAYMENT").Add(text)
                        seq = Mid(text, 15, 4)
                        Book(dist, yr2, PO_DETAIL.Parse(d).PodxAtAcctclass, p.Amount, -p.Liq)
                        msg = If(part.Kind = "L", "LIABILITY POSTED", "ROLLED")
                    End If
                    result.Add((Left(it, 14) & part.Kind & Left(part.Amount.ToString("0.00", Globalization.CultureInfo.InvariantCulture).PadLeft(16), 16) & Left(part.Date.PadRight(10), 10) &
                                Left(part.Desc.PadRight(30), 30) & seq & Left(msg.PadRight(30), 30)).PadRight(125))
                Next
            Next
            Return Records(r, result, emptyStatus:="04", emptyInfo:="Nothing to post")
        End Function

        ''' <summary>
        ''' 12.60: di3 yr4 years2 ref6 type2 (RQ, PO or CL; in year yr and the years before it); answers 124-character lines (type2 fy4 ref6 acct60 amount16 vendor6
        ''' name30) for the PO behind the reference, its requisition and the payables established on it.
        ''' </summary>
        Private Function CrossReference(ByVal r As ServerRequest) As List(Of ServerReply)
            Dim dist As String = Di(r.Fld(1, 3)), yr2 As String = Yr(r.Fld(4, 4)), ref As String = Z(r.Fld(10, 6), 6), type As String = r.Fld(16, 2)
            ' The year searched and as many years before it as the request's years field says.
            Dim lastYr As Integer = CInt(Val(r.Fld(4, 4))), firstYr As Integer = lastYr - CInt(Val(r.Fld(8, 2)))
            Dim inYears = Function(y As String) CInt(FullYear(y)) >= firstYr AndAlso CInt(FullYear(y)) <= lastYr
            Dim heads As List(Of PO_HEADER) = Rows("PO_HEADER", AddressOf PO_HEADER.Parse).Where(Function(x) x.PohxDist = dist AndAlso inYears(x.PohxYear)).ToList
            Dim eps As List(Of EST_PAYABLES) = Rows("EST_PAYABLES", AddressOf EST_PAYABLES.Parse).Where(Function(x) x.DiNo = dist AndAlso inYears(x.YrNo)).ToList
            Dim pos As IEnumerable(Of PO_HEADER)
            Select Case type
                Case "RQ" : pos = heads.Where(Function(h) Z(h.PohxReqNo, 6) = ref)
                Case "CL" : pos = heads.Where(Function(h) eps.Any(Function(e) e.No = ref AndAlso e.PoNo = h.PohxNo))
                Case Else : pos = heads.Where(Function(h) h.PohxNo = ref)
            End Select
            Dim fy = Function(y As String) FullYear(y)
            Dim found As New List(Of String)
            For Each h As PO_HEADER In pos
                Dim vName As String = VendorName(dist, h.PohxVeNo)
                For Each d As PO_DETAIL In Lines("PO_DETAIL", dist & h.PohxYear & h.PohxNo).Select(AddressOf PO_DETAIL.Parse)
                    If Trim(h.PohxReqNo) <> "" Then found.Add("RQ" & fy(h.PohxYear) & Z(h.PohxReqNo, 6) & Left(d.PodxAtAcctclass.PadRight(60), 60) & Money(d.PodxAtAmt, 16) & Z(h.PohxVeNo, 6) & vName)
                    found.Add("PO" & fy(h.PohxYear) & h.PohxNo & Left(d.PodxAtAcctclass.PadRight(60), 60) & Money(d.PodxAtAmt, 16) & Z(h.PohxVeNo, 6) & vName)
                Next
                For Each e As EST_PAYABLES In eps.Where(Function(x) x.PoNo = h.PohxNo)
                    found.Add("CL" & fy(e.YrNo) & e.No & Left(e.Acctclass.PadRight(60), 60) & Money(e.Amount, 16) & Z(e.VeNo, 6) & VendorName(dist, e.VeNo))
                Next
            Next
            If type = "CL" AndAlso found.Count = 0 Then
                For Each e As EST_PAYABLES In eps.Where(Function(x) x.No = ref)
                    found.Add("CL" & fy(e.YrNo) & e.No & Left(e.Acctclass.PadRight(60), 60) & Money(e.Amount, 16) & Z(e.VeNo, 6) & VendorName(dist, e.VeNo))
                Next
            End If
            Return Records(r, found.Distinct, emptyInfo:="No cross-reference found")
        End Function

        ''' <summary>
        ''' 05.02 (answered raw): di2 yr2 req10 po10; the PO as quick-view lines of 120 (type2 subtype2 line4 special2 rfu10 text100):
        ''' 01 header (00 title, 01 header with V1/V2 vendor lines, 06 phone), 02 items (00 labels, 01 line, 02 account, 04 its payments),
        ''' 03 account summary (00 labels, 01 lines).
        ''' </summary>
        Private Function QuickView(ByVal r As ServerRequest) As List(Of ServerReply)
            Dim dist As String = Di(r.Fld(1, 2)), yr2 As String = Yr(r.Fld(3, 2))
            Dim req As Double = Val(r.Fld(5, 10)), po As Double = Val(r.Fld(15, 10))
            Dim h As PO_HEADER = Rows("PO_HEADER", AddressOf PO_HEADER.Parse).FirstOrDefault(Function(x) x.PohxDist = dist AndAlso x.PohxYear = yr2 AndAlso
                                                                                                  ((po <> 0 AndAlso Val(x.PohxNo) = po) OrElse (po = 0 AndAlso req <> 0 AndAlso Val(x.PohxReqNo) = req)))
            If h Is Nothing Then Return Answer(r, "04", "PO/REQ not found")
            Dim v As VENDOR = FindVendor(dist, h.PohxVeNo)
            Dim qv As New List(Of String)
            Dim add = Sub(type As String, line As Integer, special As String, text As String) qv.Add(type & line.ToString("0000") & Left(special & "  ", 2) & Space(10) & Left(text.PadRight(100), 100))
            add("0100", 0, "", "PO/REQ QUICK VIEW")
            add("0101", 0, "V1", If(v Is Nothing, "", v.Name))
            If v IsNot Nothing Then add("0101", 0, "V2", Trim(v.Addr1) & ", " & Trim(v.City) & " " & Trim(v.State) & " " & Trim(v.Zip))
            add("0101", 0, "", "PO " & h.PohxNo & "   Date " & If(h.PohxDate.Year < 1900, "", h.PohxDate.ToString("MM\/dd\/yyyy")) & "   Req " & h.PohxReqNo & "   Vendor " & h.PohxVeNo)
            add("0101", 0, "", h.PohxDesc)
            If v IsNot Nothing Then add("0106", 0, "", "Phone (" & v.PhoneAc & ") " & Left(v.PhoneNo, 3) & "-" & Mid(v.PhoneNo, 4))
            add("0200", 0, "", "Item Status         Amount   Payments: seq invoice, date, amount, liquidated")
            For Each d As PO_DETAIL In Lines("PO_DETAIL", dist & yr2 & h.PohxNo).Select(AddressOf PO_DETAIL.Parse)
                Dim ln As Integer = CInt(Val(d.PodxAtLine))
                add("0201", ln, "", Z(d.PodxAtLine, 4) & " " & If(d.PodxAtStat = "C", "Closed", "Open  ") & Money(d.PodxAtAmt, 15))
                add("0202", ln, "", "     Account " & Trim(d.PodxAtAcctclass))
                For Each p As PO_PAYMENT In Lines("PO_PAYMENT", dist & yr2 & h.PohxNo & Z(d.PodxAtLine, 4)).Select(AddressOf PO_PAYMENT.Parse)
                    add("0204", ln, "", "     Payment " & p.SeqNo & " " & Left(Trim(p.InvNo).PadRight(20), 20) & " " & If(p.InvDate.Year < 1900, "          ", p.InvDate.ToString("MM\/dd\/yyyy")) & Money(p.Amount, 13) & Money(p.Liq, 13))
                Next
            Next
            add("0300", 0, "", "Line Account                                   Amount     Liquidated        Balance")
            For Each d As PO_DETAIL In Lines("PO_DETAIL", dist & yr2 & h.PohxNo).Select(AddressOf PO_DETAIL.Parse)
                Dim bal As Double = LineBalance(d)
                add("0301", CInt(Val(d.PodxAtLine)), "", Z(d.PodxAtLine, 4) & " " & Left(d.PodxAtAcctclass.PadRight(30), 30) & Money(d.PodxAtAmt, 15) & Money(d.PodxAtAmt - bal, 15) & Money(bal, 15))
            Next
            Return New List(Of ServerReply) From {Msg(r, "01", "", 0, 0), Msg(r, "02", String.Concat(qv), 120, qv.Count), Msg(r, "03", "", 0, 0)}
        End Function

        ''' <summary>06.01: di2 yr2 then PO, RQ and PM keys (type2 sp2 ref6 sp14 each); answers Y/N three times.</summary>
        Private Function NotesExist(ByVal r As ServerRequest) As List(Of ServerReply)
            Dim dist As String = Di(r.Fld(1, 2)), yr2 As String = Yr(r.Fld(3, 2))
            Dim answer As String = ""
            For i As Integer = 0 To 2
                Dim ref As String = Trim(r.Fld(9 + i * 24, 6))
                answer &= If(ref <> "" AndAlso Lines("NOTES", dist & yr2 & r.Fld(5 + i * 24, 2) & Z(ref, 6)).Any, "Y", "N")
            Next
            Return Records(r, {answer})
        End Function

    End Class

End Namespace
