' Stand-in for the application server that can't be had: the shared reference commands (system dates, options,
' district, accounts and budget, vendors, batches, checks) answered from the tables.
Imports TELTANORSystem.Databases.GLDSYS

Namespace TELTANORSystem.Server

    Partial Public NotInheritable Class AppServer

#Region " Table access "

        Friend Function Accounts() As List(Of ACCOUNT)
            Return Rows("ACCOUNT", AddressOf ACCOUNT.Parse)
        End Function

        Friend Function FindAccount(ByVal dist As String, ByVal year As String, ByVal acct As String) As ACCOUNT
            Return Accounts().FirstOrDefault(Function(a) a.DiNo = Di(dist) AndAlso a.YrNo = Yr(year) AndAlso a.Acctclass = Trim(acct))
        End Function

        Friend Function FindVendor(ByVal dist As String, ByVal ven As String) As VENDOR
            Return Rows("VENDOR", AddressOf VENDOR.Parse).FirstOrDefault(Function(v) v.DiNo = Di(dist) AndAlso v.No = Z(ven, 6))
        End Function

        Friend Function Batches(ByVal dist As String, ByVal year As String) As List(Of BATCH)
            Return Rows("BATCH", AddressOf BATCH.Parse).Where(Function(b) b.DiNo = Di(dist) AndAlso b.YrNo = Yr(year)).OrderBy(Function(b) b.No).ToList
        End Function

        ''' <summary>Lines of table <paramref name="name"/> that start with <paramref name="prefix"/>.</summary>
        Friend Function Lines(ByVal name As String, ByVal prefix As String) As List(Of String)
            Return Table(name).Where(Function(l) l.StartsWith(prefix)).ToList
        End Function

        ''' <summary>
        ''' Budget status of spending <paramref name="amount"/> on an account: OK, or BE (hard budget type "H") / BW when the
        ''' balance does not cover it; overdrawn is the shortfall.
        ''' </summary>
        Friend Shared Function BudgetStatus(ByVal acct As ACCOUNT, ByVal amount As Double, ByVal budgetType As String, ByRef overdrawn As Double) As String
            overdrawn = 0
            If amount <= 0 OrElse amount <= acct.Balance Then Return "OK"
            overdrawn = amount - Math.Max(acct.Balance, 0)
            Return If(budgetType = "H", "BE", "BW")
        End Function

#End Region

        Private Sub RegisterReferenceHandlers()

            ' Software date of a fiscal year: fy2 date8 from8 to8.
            Handle("GLD.GLD.GENERAL.36.01", Function(r)
                                                Dim l As String = Lines("SOFTDATE", Yr(r.Parms)).FirstOrDefault
                                                Return If(l Is Nothing, Answer(r, "04", "No software date for year " & r.Parms), Answer(r, "03", l))
                                            End Function)

            ' Program option by key (district + program name).
            Handle("GLD.GLD.GENERAL.09.04", Function(r) Records(r, Rows("PROGRAM_OPTION", AddressOf PROGRAM_OPTION.Parse).
                                                               Where(Function(p) p.Key = Trim(r.Parms)).Select(Function(p) p.AsString)))

            ' Autonumber counter configured for di2 yr2 type2?
            Handle("GLD.GLD.GENERAL.11.15", Function(r)
                                                Dim key As String = Di(r.Fld(1, 2)) & Yr(r.Fld(3, 2)) & Trim(r.Fld(5, 2))
                                                Return If(Lines("COUNTER", key).Any, Answer(r, "03"), Answer(r, "04", "Autonumbering is not set up for " & Trim(r.Fld(5, 2))))
                                            End Function)

            ' District record: di3 yr4.
            Handle("GLD.GLD.GENERAL.04.06", Function(r) Records(r, Rows("DISTRICT", AddressOf DISTRICT.Parse).
                                                               Where(Function(d) Di(d.No) = Di(r.Fld(1, 3)) AndAlso Yr(d.YrNo) = Yr(r.Fld(4, 4))).Select(Function(d) d.AsString)))

            ' Every district and year: di3 fy4 + district record.
            Handle("GLD.WARR.GENERAL.10.05", Function(r) Records(r, Rows("DISTRICT", AddressOf DISTRICT.Parse).Select(Function(d) Z(d.No, 3) & (2000 + CInt(Yr(d.YrNo))).ToString("0000") & d.AsString)))

            ' District options (all districts).
            Handle("GLD.AP.GENERAL.10.03", Function(r) Records(r, Table("CSSF_OPTION").ToList))

            ' Default reconciliation object of a district: di3 fy.
            Handle("GLD.AP.GENERAL.10.04", Function(r) Records(r, Rows("CSSF_OPTION", AddressOf CSSF_OPTION.Parse).
                                                              Where(Function(c) c.CssfDiNo = Di(r.Fld(1, 3))).Select(Function(c) c.ReconObject.PadRight(8))))

            ' Account: di2 yr2 acct40.
            Handle("GLD.GLD.GENERAL.07.01", Function(r)
                                                Dim a As ACCOUNT = FindAccount(r.Fld(1, 2), r.Fld(3, 2), r.Fld(5, 40))
                                                Return Records(r, If(a Is Nothing, {}, {a.AsString}), emptyInfo:="Account not found")
                                            End Function)

            ' Pseudo code to account class: di2 yr2 code (12, QDBI 24); answer 00 = request + account.
            Handle("GLD.GLD.GENERAL.18.03", Function(r)
                                                Dim code As String = Trim(Mid(r.Parms, 5))
                                                Dim l As String = Lines("PSEUDOCODE", Di(r.Fld(1, 2)) & Yr(r.Fld(3, 2))).FirstOrDefault(Function(x) Trim(Mid(x, 5, 24)) = code)
                                                If l Is Nothing Then Return Answer(r, "04", "Pseudo code " & code & " not found")
                                                Return New List(Of ServerReply) From {Msg(r, "00", Left(r.Parms.PadRight(28), 28) & Trim(Mid(l, 29, 40)), 0, 0)}
                                            End Function)

            ' Additional account-class validation: di2 yr2 recType2 acct50 flag1.
            Handle("GLD.AP.GENERAL.10.06", Function(r)
                                                Dim a As ACCOUNT = FindAccount(r.Fld(1, 2), r.Fld(3, 2), r.Fld(7, 50))
                                                If a Is Nothing Then Return Answer(r, "04", "Account " & Trim(r.Fld(7, 50)) & " not found")
                                                If a.Status = "C" Then Return Answer(r, "04", "Account " & a.Acctclass & " is closed")
                                                Return Answer(r, "03")
                                            End Function)

            ' Budget check: di3 yr4 acct50 amount16 (cents) budgetType1 program8; answer 159 (acct50 amount16 type1 status2 overdrawn16 balance16 project8 rfu50).
            Dim budget As Func(Of ServerRequest, List(Of ServerReply)) =
                Function(r)
                    Dim a As ACCOUNT = FindAccount(r.Fld(1, 3), r.Fld(4, 4), r.Fld(8, 50))
                    If a Is Nothing Then Return Answer(r, "04", "Account not found")
                    Dim amount As Double = FromCents(r.Fld(58, 16))
                    Dim over As Double
                    Dim st As String = BudgetStatus(a, amount, r.Fld(74, 1), over)
                    Dim info As String = r.Fld(8, 50) & Cents(amount, 16) & r.Fld(74, 1) & st & Cents(over, 16) & Cents(a.Balance, 16) & r.Fld(75, 8) & Space(50)
                    Return Answer(r, "03", info)
                End Function
            Handle("GLD.GLD.GENERAL.32.03", budget)

            ' Bulk account validation: part 01 di3 yr4 count4 program8 type1; parts 02 = 160-char line items; answer the items with responses.
            Handle("GLD.GLD.GENERAL.18.11", Function(r)
                                                Dim items As New List(Of String)
                                                Dim used As New Dictionary(Of String, Double)
                                                Dim data As String = r.Data
                                                For i As Integer = 0 To data.Length \ 160 - 1
                                                    Dim li As String = data.Substring(i * 160, 160)
                                                    Dim acctNo As String = Trim(Mid(li, 14, 50))
                                                    Dim a As ACCOUNT = FindAccount(Mid(li, 5, 3), Mid(li, 8, 4), acctNo)
                                                    Dim resp As String
                                                    If a Is Nothing Then
                                                        resp = "0001" & "01" & "0000" & "NF" & Cents(0, 16) & Cents(0, 16)
                                                    ElseIf a.Status = "C" Then
                                                        resp = "0001" & "02" & "0000" & "  " & Cents(0, 16) & Cents(a.Balance, 16)
                                                    Else
                                                        Dim amount As Double = FromCents(Mid(li, 64, 16)) + If(used.ContainsKey(acctNo), used(acctNo), 0)
                                                        used(acctNo) = amount
                                                        Dim over As Double
                                                        Dim st As String = BudgetStatus(a, amount, Mid(li, 88, 1), over)
                                                        resp = "0000" & "00" & "0000" & st & Cents(over, 16) & Cents(a.Balance, 16)
                                                    End If
                                                    items.Add(Left(li, 89) & resp & Space(27))
                                                Next
                                                Return Records(r, items, emptyInfo:="No line items were sent")
                                            End Function)

            ' Balances: part 01 type, parts 02 = 77-char items (di3 yr4 acct50 ...); answer the items with the balance at 58 (20 wide).
            Handle("GLD.AP.GENERAL.10.08", Function(r)
                                               Dim data As String = r.Data
                                               Dim sb As New System.Text.StringBuilder
                                               For i As Integer = 0 To (data.Length + 76) \ 77 - 1
                                                   Dim it As String = Mid(data, i * 77 + 1, 77).PadRight(77)
                                                   Dim a As ACCOUNT = FindAccount(Mid(it, 1, 3), Mid(it, 4, 4), Mid(it, 8, 50))
                                                   sb.Append(Left(it, 57) & If(a Is Nothing, "0.00", a.Balance.ToString("0.00", Globalization.CultureInfo.InvariantCulture)).PadLeft(20))
                                               Next
                                               If sb.Length = 0 Then Return Answer(r, "04", "No accounts")
                                               Return Records(r, {sb.ToString})
                                           End Function)

            ' Vendor: di2 vendor6.
            Handle("GLD.GLD.GENERAL.50.21", Function(r)
                                                Dim v As VENDOR = FindVendor(r.Fld(1, 2), r.Fld(3, 6))
                                                Return Records(r, If(v Is Nothing, {}, {v.AsString}), emptyInfo:="Vendor number doesn't exist")
                                            End Function)

            ' Vendor master in the 1700-character vendor-inquiry layout: di2 vendor6.
            Handle("GLD.GLD.GENERAL.52.01", Function(r)
                                                Dim v As VENDOR = FindVendor(r.Fld(1, 2), r.Fld(3, 6))
                                                If v Is Nothing Then Return Answer(r, "04", "Vendor number doesn't exist")
                                                Return Records(r, {VendorInquiry(v)})
                                            End Function)

            ' Additional addresses: di2 vendor6 addrNo2 (blank = all).
            Handle("GLD.GLD.GENERAL.50.04", Function(r)
                                                Dim key As String = Di(r.Fld(1, 2)) & Z(r.Fld(3, 6), 6) & Trim(r.Fld(9, 2))
                                                Return Records(r, Lines("VENDOR_ADDR", key).OrderBy(Function(l) l), emptyInfo:="No additional addresses")
                                            End Function)

            ' Vendor hold messages and security of a district/year: di2 yr2; answer 00 with the 407-character record.
            Handle("GLD.GLD.GENERAL.52.11", Function(r)
                                                Dim l As String = Lines("VENDOR_HOLD", Di(r.Fld(1, 2)) & Yr(r.Fld(3, 2))).FirstOrDefault
                                                If l Is Nothing Then Return Answer(r, "04", "No vendor hold messages")
                                                Return New List(Of ServerReply) From {Msg(r, "00", l.PadRight(407), 0, 0)}
                                            End Function)

            ' Show the tax ID of a vendor? di2 vendor6 type2: Y for a 1099 vendor.
            Handle("GLD.AP.GENERAL.10.05", Function(r)
                                               Dim v As VENDOR = FindVendor(r.Fld(1, 2), r.Fld(3, 6))
                                               If v Is Nothing Then Return Answer(r, "04", "Vendor number doesn't exist")
                                               Return Records(r, {If(v.Ve1099Flag = "Y", "Y", "N")})
                                           End Function)

            ' Batch environments: di2 yr2 all(Y/N); answer 47: di2 yr2 type1 desc30 openDate8 auditId4.
            Handle("GLD.AP.GENERAL.02.08", Function(r)
                                               Dim all As Boolean = r.Fld(5, 1) = "Y"
                                               Return Records(r, Table("BATCH_ENV").Where(Function(l) Mid(l, 3, 2) = Yr(r.Fld(3, 2)) AndAlso (all OrElse Left(l, 2) = Di(r.Fld(1, 2)))).OrderBy(Function(l) l),
                                                              emptyInfo:="No batch environment")
                                           End Function)

            ' Batch: di2 yr2 batch4.
            Handle("GLD.AP.GENERAL.02.01", Function(r) Records(r, Batches(r.Fld(1, 2), r.Fld(3, 2)).Where(Function(b) b.No = Z(r.Fld(5, 4), 4)).Select(Function(b) b.AsString),
                                                              emptyInfo:="Batch not found"))

            ' Open batches: di2 yr2; answer 52: di2 yr2 batch4 desc30 openDate8 auditId4 kind1 status1.
            Handle("GLD.AP.GENERAL.02.10", Function(r) Records(r, Batches(r.Fld(1, 2), r.Fld(3, 2)).Where(Function(b) b.Status = "O").
                                                              Select(Function(b) b.DiNo & b.YrNo & b.No & Left(b.Desc.PadRight(30), 30) & Ymd(b.OpenDate) & Left(b.AuditId.PadRight(4), 4) & Left(b.Kind & " ", 1) & Left(b.Status & " ", 1)),
                                                              emptyInfo:="No open batches"))

            ' Due-date (X) batches: di2 yr2 ... kind at 43.
            Handle("GLD.AP.GENERAL.02.05", Function(r) Records(r, Batches(r.Fld(1, 2), r.Fld(3, 2)).Where(Function(b) b.Kind = Trim(r.Fld(43, 1))).Select(Function(b) b.AsString),
                                                              emptyInfo:="No due-date batches"))

            ' Duplicate invoice: di2 vendor6 invoice30 origVendor6 origInvoice30.
            Handle("GLD.AP.GENERAL.10.02", Function(r)
                                               Dim dist As String = Di(r.Fld(1, 2)), ven As String = Z(r.Fld(3, 6), 6), inv As String = Trim(r.Fld(9, 30))
                                               If inv = "" OrElse (Z(r.Fld(39, 6), 6) = ven AndAlso Trim(r.Fld(45, 30)) = inv) Then Return Answer(r, "03")
                                               Dim where As String = DuplicateInvoice(dist, ven, inv)
                                               If where Is Nothing Then Return Answer(r, "03")
                                               Return Answer(r, "04", "Invoice " & inv & " was already used for vendor " & ven & " on " & where)
                                           End Function)

            ' Transaction number free? di2 yr2 type2 number6.
            Handle("GLD.AP.GENERAL.10.09", Function(r)
                                               Dim type As String = r.Fld(5, 2), no As String = Z(r.Fld(7, 6), 6)
                                               If TransactionExists(r.Fld(1, 2), r.Fld(3, 2), type, no) Then Return Answer(r, "04", type & " " & no & " already exists")
                                               Return Answer(r, "03")
                                           End Function)

            ' Warrants of a transaction: di2 yr2 type2 number6; answer 36: warrant8 status20 datePaid8.
            Handle("GLD.AP.GENERAL.10.07", Function(r)
                                               Dim dist As String = Di(r.Fld(1, 2)), yr2 As String = Yr(r.Fld(3, 2))
                                               Dim ws As List(Of WARRANT) = Rows("WARRANT", AddressOf WARRANT.Parse)
                                               Dim recs = WarrantNumbers(dist, yr2, r.Fld(5, 2), Z(r.Fld(7, 6), 6)).Select(
                                                   Function(n)
                                                       Dim w As WARRANT = ws.FirstOrDefault(Function(x) x.DiNo = dist AndAlso x.YrNo = yr2 AndAlso x.No = n)
                                                       Return n & Left(If(w Is Nothing, "NOT ISSUED", WarrantWord(w.Status)).PadRight(20), 20) & If(w Is Nothing, "00000000", Ymd(w.DatePaid))
                                                   End Function)
                                               Return Records(r, recs, emptyInfo:="No warrants")
                                           End Function)

        End Sub

        ''' <summary>Where an invoice of a vendor is already used (PV/TC/CM/LB header, PO payment, CL payment), or Nothing.</summary>
        Private Function DuplicateInvoice(ByVal dist As String, ByVal ven As String, ByVal inv As String) As String
            Dim h As D_AP_HEADER = Rows("D_AP_HEADER", AddressOf D_AP_HEADER.Parse).FirstOrDefault(Function(x) x.AphdDiNo = dist AndAlso x.AphdViVe = ven AndAlso x.AphdViInv = inv)
            If h.AphdNo IsNot Nothing Then Return h.AphdType & " " & h.AphdNo
            Dim p As PO_PAYMENT = Rows("PO_PAYMENT", AddressOf PO_PAYMENT.Parse).FirstOrDefault(Function(x) x.DiNo = dist AndAlso x.ViVe = ven AndAlso x.InvNo = inv)
            If p IsNot Nothing Then Return "PO " & p.No & " line " & p.Line
            Dim e As EP_PAYMENT = Rows("EP_PAYMENT", AddressOf EP_PAYMENT.Parse).FirstOrDefault(Function(x) x.DiNo = dist AndAlso x.ViVe = ven AndAlso x.InvNo = inv)
            If e IsNot Nothing Then Return "EP " & e.No
            Return Nothing
        End Function

        ''' <summary>Does transaction <paramref name="type"/> <paramref name="no"/> exist (PV TC CM LB RC EP)?</summary>
        Friend Function TransactionExists(ByVal dist As String, ByVal year As String, ByVal type As String, ByVal no As String) As Boolean
            Select Case type
                Case "RC" : Return Lines("RC_HEADER", Di(dist) & Yr(year) & no).Any
                Case "EP" : Return Lines("EST_PAYABLES", Di(dist) & Yr(year) & no).Any
                Case Else : Return Lines("D_AP_HEADER", Di(dist) & Yr(year) & type & no).Any
            End Select
        End Function

        ''' <summary>Distinct warrant numbers paid on a transaction's lines.</summary>
        Private Function WarrantNumbers(ByVal dist As String, ByVal yr2 As String, ByVal type As String, ByVal no As String) As IEnumerable(Of String)
            Dim nums As IEnumerable(Of String)
            Select Case type
                Case "RC" : nums = Lines("RC_HEADER", dist & yr2 & no).Select(Function(l) RC_HEADER.Parse(l).WrNo)
                Case "EP", "CL" : nums = Lines("EP_PAYMENT", dist & yr2 & no).Select(Function(l) EP_PAYMENT.Parse(l).WrNo)
                Case "PO" : nums = Lines("PO_PAYMENT", dist & yr2 & no).Select(Function(l) PO_PAYMENT.Parse(l).WrNo)
                Case Else : nums = Lines("D_AP_DETAIL", dist & yr2 & type & no).Select(Function(l) D_AP_DETAIL.Parse(l).ApdtWrNo)
            End Select
            Return nums.Where(Function(n) Val(n) <> 0).Select(Function(n) Z(n, 8)).Distinct.OrderBy(Function(n) n)
        End Function

        ''' <summary>The vendor in the 1700-character vendor-inquiry layout (positions as the program reads them).</summary>
        Private Function VendorInquiry(ByVal v As VENDOR) As String
            Dim b As Char() = Space(1700).ToCharArray
            Dim put = Sub(pos As Integer, len As Integer, s As String)
                          Left(If(s, "").PadRight(len), len).CopyTo(0, b, pos - 1, len)
                      End Sub
            put(1, 2, v.DiNo) : put(3, 6, v.No) : put(9, 30, v.Name) : put(39, 30, v.Addr1) : put(69, 30, v.Addr2) : put(99, 30, v.Addr3)
            put(129, 18, v.City) : put(147, 2, v.State) : put(149, 10, v.Zip) : put(159, 30, v.Rname) : put(189, 30, v.Raddr1) : put(219, 30, v.Raddr2)
            put(249, 30, v.Raddr3) : put(279, 18, v.Rcity) : put(297, 2, v.Rstate) : put(299, 10, v.Rzip) : put(309, 1, v.Ve1099Flag) : put(310, 1, v.HoldPymt)
            put(311, 10, v.IdNo) : put(321, 30, v.Ve1099Name) : put(351, 1, v.Deleted) : put(352, 1, v.Ve1099Preset) : put(353, 20, v.Contact)
            put(373, 3, v.PhoneAc) : put(376, 7, v.PhoneNo) : put(383, 30, v.Comment) : put(421, 2, "00") : put(423, 4, CInt(v.TermsPcnt * 100).ToString("0000"))
            put(439, 4, CInt(v.UtRates(0) * 1000).ToString("0000")) : put(443, 4, CInt(v.UtRates(1) * 1000).ToString("0000"))
            put(447, 8, v.UTOb1) : put(455, 8, v.UTSo1) : put(463, 8, v.UTOb2) : put(471, 8, v.UTSo2) : put(487, 2, v.VendorType) : put(489, 4, v.Category)
            put(541, 1, v.MsgFlag) : put(542, 1, v.UtDftFlag)
            Dim ext As String = Lines("VENDOR_EXT", "0" & v.DiNo & v.No).FirstOrDefault
            If ext IsNot Nothing Then put(545, 2, Mid(ext, 10, 2)) : put(549, 1048, Mid(ext, 10))
            put(1653, 4, Lines("VENDOR_ADDR", v.DiNo & v.No).Count.ToString("0000")) : put(1657, 4, "0000") : put(1661, 4, "0000")
            Return New String(b)
        End Function

    End Class

End Namespace
