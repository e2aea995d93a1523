' Stand-in for the application server that can't be had: due-date approval, 1099 flags of a warrant's lines,
' EDD 542 records (tables E542CF.txt: the 216-character reply layout; E542ED.txt: the 374-character record plus
' amount paid 12 and contract amount 12) and the PV import (verify, then save as pay vouchers).
Imports TELTANORSystem.Databases.GLDSYS

Namespace TELTANORSystem.Server

    Partial Public NotInheritable Class AppServer

        ''' <summary>Part 01 and records of the last verified PV import, which 16.02 saves.</summary>
        Private _importHeader As String
        Private _importRows As List(Of String)

        Private Sub RegisterMaintenanceHandlers()
            Handle("GLD.AP.GENERAL.14.01", AddressOf DueDateSearch)
            Handle("GLD.AP.GENERAL.14.02", AddressOf DueDateUpdate)
            Handle("GLD.AP.GENERAL.13.02", AddressOf Update1099Flags)
            Handle("GLD.AP.GENERAL.15.01", AddressOf E542District)
            Handle("GLD.AP.GENERAL.15.02", AddressOf E542Vendor)
            Handle("GLD.AP.GENERAL.16.01", AddressOf VerifyImport)
            Handle("GLD.AP.GENERAL.16.02", AddressOf SaveImport)
        End Sub

#Region " Due-date approval (14.01, 14.02) "

        ''' <summary>One payable line of the due-date list (212): type no date desc line acct status amount liq vendor name due uAmount xdd audit recNo; status is the PO/CL payment's own, blank for other types.</summary>
        Private Function DueLine(ByVal type As String, ByVal no As String, ByVal d As Date, ByVal desc As String, ByVal line As String, ByVal acct As String, ByVal status As String,
                                 ByVal amount As Double, ByVal liq As Double, ByVal dist As String, ByVal ven As String, ByVal due As Date, ByVal uAmount As Double,
                                 ByVal xdd As String, ByVal auditId As String, ByVal auditDate As Date, ByVal auditTime As Integer, ByVal recNo As Integer) As String
            Return type & Z(no, 6) & Ymd(d) & Left(If(desc, "").PadRight(30), 30) & Z(line, 4) & Left(If(acct, "").PadRight(50), 50) & Left(If(status, "") & " ", 1) &
                   Money(amount, 13) & Money(liq, 13) & Z(ven, 6) & VendorName(dist, ven) & Ymd(due) & Money(uAmount, 13) & Left(If(xdd, "") & " ", 1) &
                   Left(If(auditId, "").PadRight(4), 4) & Ymd(auditDate) & Left((auditTime \ 100).ToString("000000"), 6) & If(recNo > 0, recNo.ToString("000000000"), Space(9))
        End Function

        ''' <summary>
        ''' 14.01: di3 yr4 batch4 dueFrom8 dueTo8 status1 types20; the unpaid lines of due-date (X) batches of those types whose due
        ''' date and approval status match. PO and CL lines carry their payment's record number.
        ''' </summary>
        Private Function DueDateSearch(ByVal r As ServerRequest) As List(Of ServerReply)
            Dim dist As String = Di(r.Fld(1, 3)), yr2 As String = Yr(r.Fld(4, 4)), batch As String = Trim(r.Fld(8, 4)), st As String = Trim(r.Fld(28, 1))
            Dim types As String = r.Fld(29, 20)
            Dim xBatches As List(Of Integer) = Batches(dist, yr2).Where(Function(b) b.Kind = "X").Select(Function(b) CInt(Val(b.No))).ToList
            Dim ok = Function(b As Integer, due As Date, xdd As String, paid As Boolean) Not paid AndAlso xBatches.Contains(b) AndAlso (batch = "" OrElse Val(batch) = b) AndAlso
                                                                              InDates(due, r.Fld(12, 8), r.Fld(20, 8)) AndAlso (st = "" OrElse If(Trim(xdd) = "", "T", Trim(xdd)) = st)
            Dim wants = Function(t As String) Enumerable.Range(0, 10).Any(Function(i) Mid(types, i * 2 + 1, 2) = t)
            Dim found As New List(Of String)
            For Each h As D_AP_HEADER In Rows("D_AP_HEADER", AddressOf D_AP_HEADER.Parse).Where(Function(x) x.AphdDiNo = dist AndAlso x.AphdYrNo = yr2 AndAlso wants(x.AphdType))
                If Not ok(h.AphdBatch, h.AphdPaymentDueDate, h.AphdXDdStatus, h.AphdDatePaid.Year >= 1900) Then Continue For
                For Each d As D_AP_DETAIL In Details(HeaderKey(h))
                    found.Add(DueLine(h.AphdType, h.AphdNo, h.AphdDateEnt, h.AphdViInv, d.ApdtSeqNo.ToString, d.ApdtAcctclass, "", d.ApdtAmount, 0, dist, h.AphdViVe,
                                      h.AphdPaymentDueDate, d.ApdtUAmount, h.AphdXDdStatus, h.AphdXDdAuditId, h.AphdXDdAuditDate, h.AphdXDdAuditTime, 0))
                Next
            Next
            If wants("RC") Then
                For Each h As RC_HEADER In Rows("RC_HEADER", AddressOf RC_HEADER.Parse).Where(Function(x) x.DiNo = dist AndAlso x.YrNo = yr2 AndAlso ok(x.Batch, x.PaymentDueDate, x.XDdStatus, x.DatePaid.Year >= 1900))
                    For Each l As REV_CASH In Lines("REV_CASH", dist & yr2 & h.No).Select(AddressOf REV_CASH.Parse)
                        found.Add(DueLine("RC", h.No, h.DateEntered, l.VendorDesc, l.LineNo, l.Acctclass, "", l.Amount, 0, dist, h.VeNo, h.PaymentDueDate, 0,
                                          h.XDdStatus, h.XDdAuditId, h.XDdAuditDate, h.XDdAuditTime, 0))
                    Next
                Next
            End If
            For Each kind As String In {"PO", "CL"}
                If Not wants(kind) Then Continue For
                Dim t As List(Of String) = Table(If(kind = "PO", "PO_PAYMENT", "EP_PAYMENT"))
                For i As Integer = 0 To t.Count - 1
                    If Not t(i).StartsWith(dist & yr2) Then Continue For
                    If kind = "PO" Then
                        Dim p As PO_PAYMENT = PO_PAYMENT.Parse(t(i))
                        If Not ok(p.Batch, p.PaymentDueDate, p.XDdStatus, p.DatePaid.Year >= 1900) Then Continue For
                        Dim d As String = Lines("PO_DETAIL", dist & yr2 & p.No & Z(p.Line, 4)).FirstOrDefault
                        found.Add(DueLine("PO", p.No, p.DateEnt, p.InvNo, p.Line, If(d Is Nothing, "", PO_DETAIL.Parse(d).PodxAtAcctclass), p.Status, p.Amount, p.Liq, dist, p.ViVe,
                                          p.PaymentDueDate, p.UAmount, p.XDdStatus, p.AuditId, p.AuditDate, p.AuditTime, i + 1))
                    Else
                        Dim p As EP_PAYMENT = EP_PAYMENT.Parse(t(i))
                        If Not ok(p.Batch, p.PaymentDueDate, p.XDdStatus, p.DatePaid.Year >= 1900) Then Continue For
                        Dim ep As String = Lines("EST_PAYABLES", PaidEPKey(p)).FirstOrDefault
                        found.Add(DueLine("CL", p.No, p.DateEnt, p.InvNo, p.SeqNo.ToString, If(ep Is Nothing, "", EST_PAYABLES.Parse(ep).Acctclass), p.Status, p.Amount, p.Liq, dist, p.ViVe,
                                          p.PaymentDueDate, p.UAmount, p.XDdStatus, p.AuditId, p.AuditDate, p.AuditTime, i + 1))
                    End If
                Next
            Next
            Return Records(r, found, emptyInfo:="No transactions found")
        End Function

        ''' <summary>14.02: part 01 di3 yr4 newStatus1; parts 02 type2 no6 recNo9 each. Sets the approval status with its audit stamp.</summary>
        Private Function DueDateUpdate(ByVal r As ServerRequest) As List(Of ServerReply)
            Dim dist As String = Di(Left(r.Header, 3)), yr2 As String = Yr(Mid(r.Header, 4, 4)), st As String = Mid(r.Header.PadRight(8), 8, 1)
            Dim items As List(Of String) = Cut(r.Data, 17)
            If items.Count = 0 Then Return Answer(r, "04", "No transactions were sent")
            For Each it As String In items
                Dim type As String = Left(it, 2), no As String = Z(Mid(it, 3, 6), 6), recNo As Integer = CInt(Val(Mid(it, 9, 9)))
                Select Case type
                    Case "PO", "CL"
                        Dim t As List(Of String) = Table(If(type = "PO", "PO_PAYMENT", "EP_PAYMENT"))
                        If recNo < 1 OrElse recNo > t.Count OrElse Not t(recNo - 1).StartsWith(dist & yr2 & no) Then Return Answer(r, "04", type & " " & no & " record " & recNo & " not found")
                        If type = "PO" Then
                            Dim p As PO_PAYMENT = PO_PAYMENT.Parse(t(recNo - 1)) : p.XDdStatus = st : t(recNo - 1) = p.AsString
                        Else
                            Dim p As EP_PAYMENT = EP_PAYMENT.Parse(t(recNo - 1)) : p.XDdStatus = st : t(recNo - 1) = p.AsString
                        End If
                    Case "RC"
                        Dim t As List(Of String) = Table("RC_HEADER")
                        Dim i As Integer = t.FindIndex(Function(l) l.StartsWith(dist & yr2 & no))
                        If i < 0 Then Return Answer(r, "04", "RC " & no & " not found")
                        Dim h As RC_HEADER = RC_HEADER.Parse(t(i))
                        h.XDdStatus = st : h.XDdAuditDate = Date.Today : h.XDdAuditTime = NowTime() : h.XDdAuditId = AuditUser()
                        t(i) = h.AsString
                    Case Else
                        Dim t As List(Of String) = Table("D_AP_HEADER")
                        Dim i As Integer = t.FindIndex(Function(l) l.StartsWith(dist & yr2 & type & no))
                        If i < 0 Then Return Answer(r, "04", type & " " & no & " not found")
                        Dim h As D_AP_HEADER = D_AP_HEADER.Parse(t(i))
                        h.AphdXDdStatus = st : h.AphdXDdAuditDate = Date.Today : h.AphdXDdAuditTime = NowTime() : h.AphdXDdAuditId = AuditUser()
                        t(i) = h.AsString
                End Select
            Next
            Return Answer(r, "03", "Updated")
        End Function

#End Region

#Region " 1099 flags of a warrant (13.02) "

        ''' <summary>13.02: di3 yr4 datePaid8 warrant8, then one 1099 flag per line (from 24) in the order 13.01 lists them.</summary>
        Private Function Update1099Flags(ByVal r As ServerRequest) As List(Of ServerReply)
            Dim dist As String = Di(r.Fld(1, 3)), yr2 As String = Yr(r.Fld(4, 4)), no As String = Z(r.Fld(16, 8), 8)
            If Not Lines("WARRANT", dist & yr2 & no).Any Then Return Answer(r, "04", "Warrant " & no & " not found")
            Dim n As Integer = 0
            Dim dt As List(Of String) = Table("D_AP_DETAIL")
            For i As Integer = 0 To dt.Count - 1
                If Not dt(i).StartsWith(dist & yr2) Then Continue For
                Dim d As D_AP_DETAIL = D_AP_DETAIL.Parse(dt(i))
                If Z(d.ApdtWrNo, 8) <> no Then Continue For
                Dim f As String = r.Fld(24 + n, 1) : n += 1
                If Trim(f) <> "" Then d.Apdt1099 = f : dt(i) = d.AsString
            Next
            Dim et As List(Of String) = Table("EP_PAYMENT")
            For i As Integer = 0 To et.Count - 1
                If Not et(i).StartsWith(dist & yr2) Then Continue For
                Dim p As EP_PAYMENT = EP_PAYMENT.Parse(et(i))
                If Z(p.WrNo, 8) <> no Then Continue For
                Dim f As String = r.Fld(24 + n, 1) : n += 1
                If Trim(f) <> "" Then p.Em1099 = f : et(i) = p.AsString
            Next
            Return Answer(r, "03", "Updated")
        End Function

#End Region

#Region " EDD 542 (15.01, 15.02) "

        ''' <summary>15.01: Option2 01 = get (di3; answer the 216-character record), 02 = update (the 159-character parameters).</summary>
        Private Function E542District(ByVal r As ServerRequest) As List(Of ServerReply)
            Dim t As List(Of String) = Table("E542CF")
            If r.Command.Option2 = "02" Then
                Dim dist As String = Di(r.Fld(1, 2))
                t.RemoveAll(Function(l) l.StartsWith(dist))
                t.Add(Left(r.Parms.PadRight(159), 159).Remove(0, 2).Insert(0, dist) & Space(15) & Date.Now.ToString("yyyyMMddHHmmss") & AuditUser() & Space(24))
                Return Answer(r, "03", "Updated")
            End If
            Dim l0 As String = t.FirstOrDefault(Function(l) l.StartsWith(Di(r.Fld(1, 3))))
            If l0 Is Nothing Then Return Answer(r, "04", "No EDD 542 record for district " & r.Fld(1, 3))
            Return Records(r, {Left(l0.PadRight(216), 216)})
        End Function

        ''' <summary>
        ''' 15.02: Option2 01 = get (di3 vendor6; answer the 350-character output), 02 = update (delete flag + 374-character record +
        ''' amount paid 12 + contract amount 12).
        ''' </summary>
        Private Function E542Vendor(ByVal r As ServerRequest) As List(Of ServerReply)
            Dim t As List(Of String) = Table("E542ED")
            If r.Command.Option2 = "02" Then
                Dim rec As String = Mid(r.Parms.PadRight(399), 2, 398)
                Dim key As String = Di(Left(rec, 2)) & Z(Mid(rec, 3, 6), 6)
                If FindVendor(Left(key, 2), Right(key, 6)) Is Nothing Then Return Answer(r, "04", "Vendor " & Right(key, 6) & " does not exist")
                t.RemoveAll(Function(l) l.StartsWith(key))
                ' The record's audit filler (309-350) gets the audit id and stamp of this change.
                If r.Fld(1, 1) <> "Y" Then t.Add(Left((key & Mid(rec, 9)).PadRight(398), 308) & AuditUser() & Date.Now.ToString("yyyyMMddHHmmss") & Mid((key & Mid(rec, 9)).PadRight(398), 327))
                Return Answer(r, "03", "Updated")
            End If
            Dim dist As String = Di(r.Fld(1, 3)), ven As String = Z(r.Fld(4, 6), 6)
            Dim e As String = t.FirstOrDefault(Function(l) l.StartsWith(dist & ven))
            Dim v As VENDOR = FindVendor(dist, ven)
            If e Is Nothing OrElse v Is Nothing Then Return Answer(r, "04", "No EDD 542 record for vendor " & ven)
            Dim f = Function(pos As Integer, len As Integer) Mid(e.PadRight(398), pos, len)
            ' Dates go out as stored (CCYYMMDD, as the form reads and writes them); amounts as cents, as the form's money boxes hold them.
            Dim cents = Function(x As String) CLng(Math.Round(Val(Trim(x)) * 100)).ToString("000000000000")
            Dim d542 As String = f(128, 8)
            Dim out As String = Left(v.Name.PadRight(30), 30) & Left(v.IdNo.PadRight(9), 9) & "N" & f(127, 1) &
                                If(Val(d542) = 0, Space(10), d542 & "  ") & cents(f(375, 12)) & f(69, 16) & f(85, 1) & f(39, 30) &
                                f(87, 9) & f(136, 120) & f(288, 10) & cents(f(387, 12)) & f(298, 10) & f(308, 1) & f(309, 4) & f(313, 14) & Space(60)
            Return Records(r, {Left(out.PadRight(350), 350)})
        End Function

#End Region

#Region " PV import (16.01, 16.02) "

        ''' <summary>
        ''' 16.01: part 01 (di3 yr4 batch4 mode1 count6 sort1 desc30) is checked and acknowledged; part 03 answers the 257-character
        ''' rows of parts 02 with their error flags (O P V R A T) set, and keeps them for 16.02.
        ''' </summary>
        Private Function VerifyImport(ByVal r As ServerRequest) As List(Of ServerReply)
            Dim dist As String = Di(Left(r.Header, 3)), yr2 As String = Yr(Mid(r.Header, 4, 4)), batch As Integer = CInt(Val(Mid(r.Header, 8, 4)))
            If r.Command.Option2 = "01" Then
                Dim errs As New List(Of String)
                CheckBatch(dist, yr2, batch, errs)
                Return If(errs.Count > 0, Answer(r, "04", Mid(errs(0), 7).Trim), Answer(r, "03", "OK"))
            End If
            Dim rows As New List(Of String)
            For Each row As String In Cut(r.Data, 257)
                Dim flags As New List(Of String)
                Dim pv As String = Trim(Left(row, 6)), ven As String = Mid(row, 7, 6), addr As String = Mid(row, 13, 2)
                If pv = "" AndAlso Not Lines("COUNTER", dist & yr2 & "PV").Any Then flags.Add("O")
                If pv <> "" AndAlso TransactionExists(dist, yr2, "PV", Z(pv, 6)) Then flags.Add("P")
                If FindVendor(dist, ven) Is Nothing Then
                    flags.Add("V")
                ElseIf Val(addr) <> 0 AndAlso Not Lines("VENDOR_ADDR", dist & Z(ven, 6) & Z(addr, 2)).Any Then
                    flags.Add("R")
                End If
                If FindAccount(dist, yr2, Mid(row, 47, 64)) Is Nothing Then flags.Add("A")
                If Not "YN13467DE ".Contains(Mid(row, 45, 1)) Then flags.Add("T")
                rows.Add(Left(row, 237) & String.Concat(flags).PadRight(20))
            Next
            _importHeader = r.Header
            _importRows = rows
            Return Records(r, rows, emptyInfo:="No import rows were sent")
        End Function

        ''' <summary>16.02: saves the last verified import as pay vouchers (rows with one PV number, or one vendor and description, form one PV), described by the import's header description when given and entered on the year's software date.</summary>
        Private Function SaveImport(ByVal r As ServerRequest) As List(Of ServerReply)
            If _importRows Is Nothing OrElse _importRows.Count = 0 Then Return Answer(r, "04", "Nothing has been verified")
            If _importRows.Any(Function(x) Trim(Mid(x, 238, 20)) <> "") Then Return Answer(r, "04", "The import has errors; correct them and verify again")
            Dim dist As String = Di(Left(_importHeader, 3)), yr2 As String = Yr(Mid(_importHeader, 4, 4)), batch As Integer = CInt(Val(Mid(_importHeader, 8, 4)))
            Dim saved As New List(Of String)
            For Each grp In _importRows.GroupBy(Function(x) If(Trim(Left(x, 6)) <> "", Z(Left(x, 6), 6), Mid(x, 7, 38)))
                Dim first As String = grp.First
                Dim h As New D_AP_HEADER("")
                h.AphdDiNo = dist : h.AphdYrNo = yr2 : h.AphdType = "PV" : h.AphdDist = dist : h.AphdYear = yr2 : h.AphdBatch = batch
                h.AphdNo = If(Trim(Left(first, 6)) <> "", Z(Left(first, 6), 6), NextNumber(dist, yr2, "PV", Headers().Where(Function(x) x.AphdDiNo = dist AndAlso x.AphdYrNo = yr2 AndAlso x.AphdType = "PV").Select(Function(x) x.AphdNo)))
                h.AphdViDi = dist : h.AphdViVe = Mid(first, 7, 6) : h.AphdVeAddrNo = Z(Mid(first, 13, 2), 2) : h.AphdViInv = If(Trim(Mid(_importHeader, 20, 30)) <> "", Trim(Mid(_importHeader, 20, 30)), Trim(Mid(first, 15, 30)))
                h.AphdDateEnt = ToDate(Mid(Lines("SOFTDATE", yr2).FirstOrDefault, 3, 8)) : h.AphdInvDate = ToDate(Mid(first, 111, 8)) : h.AphdPaymentDueDate = ToDate(Mid(first, 155, 8))
                h.AphdSeparateCheckFlag = Mid(first, 154, 1) : h.AphdHoldFlag = " " : h.AphdMileageFlag = "N" : h.AphdRefDist = dist : h.AphdRefType = "PV" : h.AphdRefYear = yr2
                h.AphdAuditDate = Date.Today : h.AphdAuditTime = NowTime() : h.AphdAuditId = AuditUser()
                Dim n As Integer = 0
                For Each row As String In grp
                    n += 1
                    Dim d As New D_AP_DETAIL("")
                    d.ApdtDiNo = dist : d.ApdtYrNo = yr2 : d.ApdtType = "PV" : d.ApdtNo = h.AphdNo : d.ApdtDist = dist : d.ApdtYear = yr2 : d.ApdtSeqNo = n
                    d.ApdtAcctclass = Trim(Mid(row, 47, 64)) : d.ApdtAmount = CDec(Val(Trim(Mid(row, 119, 15)))) : d.Apdt1099 = Mid(row, 45, 1) : d.ApdtUFlag = If(Mid(row, 46, 1) = " ", "N", Mid(row, 46, 1))
                    d.ApdtDiscountFlag = If(Mid(row, 188, 1) = "Y", "Y", "N") : d.ApdtViDi = dist : d.ApdtViVe = h.AphdViVe : d.ApdtViInv = h.AphdViInv
                    d.ApdtAddtlDesc = Trim(Mid(row, 15, 30)) : d.ApdtCustomerAcct = Trim(Mid(row, 189, 30)) : d.ApdtRefDist = dist : d.ApdtRefType = "PV" : d.ApdtRefYear = yr2
                    d.ApdtWrNo = "00000000" : d.ApdtOverrideTrans = "N" : d.ApdtAuditId = AuditUser()
                    Table("D_AP_DETAIL").Add(d.AsString)
                    Post({d}, 1)
                    saved.Add(h.AphdNo & Mid(row, 7))
                Next
                Table("D_AP_HEADER").Add(h.AsString)
            Next
            _importRows = Nothing
            Return Records(r, saved)
        End Function

        ''' <summary>A CCYYMMDD date, or the zero date.</summary>
        Private Shared Function ToDate(ByVal s As String) As Date
            Dim d As Date
            If Date.TryParseExact(Trim(s), "yyyyMMdd", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, d) Then Return d
            Return Databases.RecordLayout.ZeroDate
        End Function

#End Region

    End Class

End Namespace
