' Stand-in for the application server that can't be had: pay vouchers and their kin (TC, LB, CM share the
' D_AP_HEADER/D_AP_DETAIL tables): search, get, add, change, delete, computed from and kept in the tables.
Imports TELTANORSystem.Databases.GLDSYS

Namespace TELTANORSystem.Server

    Partial Public NotInheritable Class AppServer

        ''' <summary>Command number of each header/detail transaction type.</summary>
        Private Shared ReadOnly TypeOfCmd As New Dictionary(Of String, String) From {{"03", "PV"}, {"04", "TC"}, {"05", "LB"}, {"06", "CM"}}

        Private Sub RegisterTransactionHandlers()
            For Each kv As KeyValuePair(Of String, String) In TypeOfCmd
                Dim type As String = kv.Value
                Handle("GLD.AP.GENERAL." & kv.Key & ".05", Function(r) SearchTransactions(r, type))
                Handle("GLD.AP.GENERAL." & kv.Key & ".01", Function(r) GetTransaction(r, type))
                Handle("GLD.AP.GENERAL." & kv.Key & ".02", Function(r) SaveTransaction(r, type, True))
                Handle("GLD.AP.GENERAL." & kv.Key & ".03", Function(r) SaveTransaction(r, type, False))
                Handle("GLD.AP.GENERAL." & kv.Key & ".04", Function(r) DeleteTransaction(r, type))
            Next
        End Sub

        Private Function Headers() As List(Of D_AP_HEADER)
            Return Rows("D_AP_HEADER", AddressOf D_AP_HEADER.Parse)
        End Function

        Private Function Details(ByVal key As String) As List(Of D_AP_DETAIL)
            Return Lines("D_AP_DETAIL", key).Select(AddressOf D_AP_DETAIL.Parse).OrderBy(Function(d) d.ApdtSeqNo).ToList
        End Function

        Private Shared Function HeaderKey(ByVal h As D_AP_HEADER) As String
            Return Di(h.AphdDiNo) & Yr(h.AphdYrNo) & h.AphdType & Z(h.AphdNo, 6)
        End Function

        Private Shared Function InRange(ByVal value As String, ByVal lo As String, ByVal hi As String) As Boolean
            If Trim(lo) <> "" AndAlso Val(value) < Val(lo) Then Return False
            If Trim(hi) <> "" AndAlso Val(value) > Val(hi) Then Return False
            Return True
        End Function

        Private Shared Function InDates(ByVal d As Date, ByVal lo As String, ByVal hi As String) As Boolean
            Return InRange(Ymd(d), If(Val(lo) = 0, "", lo), If(Val(hi) = 0, "", hi))
        End Function

        Private Shared Function Has(ByVal text As String, ByVal part As String) As Boolean
            Return Trim(part) = "" OrElse If(text, "").IndexOf(Trim(part), StringComparison.OrdinalIgnoreCase) >= 0
        End Function

        ''' <summary>
        ''' Search (cmd.05): the PV search parameters (TC: mileage flag after the unpaid flag; the transaction-maintenance form
        ''' sends 221 characters with only numbers, batches, description and unpaid). Answer: progress 05, then one record each
        ''' (di2 fy2 no6 dateEnt8 invDate8 datePaid8 warrant8 desc30 vend6 vAddr2 vName30 batch4 hold1 source1 auditId4
        ''' auditDate8 auditTime8 payDue8 amount14; CM and LB: 144, without the amount).
        ''' </summary>
        Private Function SearchTransactions(ByVal r As ServerRequest, ByVal type As String) As List(Of ServerReply)
            Dim maint As Boolean = r.Parms.Length >= 221
            Dim tcx As Integer = If(type = "TC" AndAlso Not maint, 1, 0)
            Dim dist As String = Di(r.Fld(1, 2)), yr2 As String = Yr(r.Fld(3, 2))
            Dim vendors As List(Of VENDOR) = Rows("VENDOR", AddressOf VENDOR.Parse)
            Dim all As List(Of D_AP_HEADER) = Headers().Where(Function(h) h.AphdDiNo = dist AndAlso h.AphdYrNo = yr2 AndAlso h.AphdType = type).ToList
            Dim found As New List(Of String)
            For Each h As D_AP_HEADER In all
                Dim dets As List(Of D_AP_DETAIL) = Details(HeaderKey(h))
                Dim v As VENDOR = vendors.FirstOrDefault(Function(x) x.DiNo = dist AndAlso x.No = h.AphdViVe)
                Dim vName As String = If(v Is Nothing, "", v.Name)
                If Not InRange(h.AphdNo, r.Fld(5, 6), r.Fld(11, 6)) OrElse Not InRange(h.AphdBatch.ToString, r.Fld(17, 4), r.Fld(21, 4)) Then Continue For
                If maint Then
                    If Not Has(h.AphdViInv, r.Fld(67, 30)) Then Continue For
                    If r.Fld(185, 1) = "Y" AndAlso h.AphdDatePaid.Year >= 1900 Then Continue For
                Else
                    If Not InRange(h.AphdViVe, r.Fld(25, 6), r.Fld(31, 6)) OrElse Not Has(vName, r.Fld(37, 30)) OrElse Not Has(h.AphdViInv, r.Fld(67, 30)) Then Continue For
                    If Not InDates(h.AphdDateEnt, r.Fld(97, 8), r.Fld(105, 8)) OrElse Not InDates(h.AphdInvDate, r.Fld(113, 8), r.Fld(121, 8)) Then Continue For
                    If Not InDates(h.AphdInvDate, r.Fld(129, 8), r.Fld(137, 8)) OrElse Not InDates(h.AphdDatePaid, r.Fld(145, 8), r.Fld(153, 8)) Then Continue For
                    If Not InDates(h.AphdAuditDate, r.Fld(161, 8), r.Fld(169, 8)) OrElse (Trim(r.Fld(177, 4)) <> "" AndAlso h.AphdAuditId <> Trim(r.Fld(177, 4))) Then Continue For
                    If r.Fld(185, 1) = "Y" AndAlso h.AphdDatePaid.Year >= 1900 Then Continue For
                    If tcx = 1 AndAlso r.Fld(186, 1) = "Y" AndAlso h.AphdMileageFlag <> "Y" AndAlso h.AphdMileageFlag <> "M" Then Continue For
                    If Not InDates(h.AphdPaymentDueDate, r.Fld(186 + tcx, 8), r.Fld(194 + tcx, 8)) Then Continue For
                End If
                Dim wr As String = dets.Select(Function(d) d.ApdtWrNo).FirstOrDefault(Function(w) Val(w) <> 0)
                Dim amount As Decimal = dets.Sum(Function(d) d.ApdtAmount)
                Dim source As String = If(type = "TC", If(h.AphdMileageFlag = "M", "Y", Left(h.AphdMileageFlag & " ", 1)), " ")
                found.Add(dist & yr2 & Z(h.AphdNo, 6) & Ymd(h.AphdDateEnt) & Ymd(h.AphdInvDate) & Ymd(h.AphdDatePaid) & Z(If(wr, "0"), 8) &
                          Left(h.AphdViInv.PadRight(30), 30) & Z(h.AphdViVe, 6) & Z(h.AphdVeAddrNo, 2) & Left(vName.PadRight(30), 30) & h.AphdBatch.ToString("0000") &
                          Left(h.AphdHoldFlag & " ", 1) & source & Left(h.AphdAuditId.PadRight(4), 4) & Ymd(h.AphdAuditDate) & h.AphdAuditTime.ToString("00000000") &
                          Ymd(h.AphdPaymentDueDate) & amount.ToString("0.00", Globalization.CultureInfo.InvariantCulture).PadLeft(14))
            Next
            found.Sort()
            ' The credit-memo and liability lists are cut at 144 by the program, so they go without the amount.
            If type = "CM" OrElse type = "LB" Then found = found.Select(Function(x) Left(x, 144)).ToList
            Dim replies As List(Of ServerReply) = Records(r, found, emptyInfo:="No records found")
            Dim progress As String = all.Count.ToString("000000000") & "000000100" & all.Count.ToString("000000000") & found.Count.ToString("000000000")
            If found.Count > 0 Then replies.Insert(1, Msg(r, "05", progress, 0, 0))
            Return replies
        End Function

        ''' <summary>Get (cmd.01): di2 yr2 no6; answer the header, then its details, one message each.</summary>
        Private Function GetTransaction(ByVal r As ServerRequest, ByVal type As String) As List(Of ServerReply)
            Dim key As String = Di(r.Fld(1, 2)) & Yr(r.Fld(3, 2)) & type & Z(r.Fld(5, 6), 6)
            Dim h As String = Lines("D_AP_HEADER", key).FirstOrDefault
            If h Is Nothing Then Return Answer(r, "04", type & " " & Trim(r.Fld(5, 6)) & " not found")
            Return Records(r, {h}.Concat(Details(key).Select(Function(d) d.AsString)))
        End Function

        ''' <summary>Budget sign of a transaction type: a credit memo gives money back.</summary>
        Private Shared Function Sign(ByVal type As String) As Integer
            Return If(type = "CM", -1, 1)
        End Function

        ''' <summary>Adds <paramref name="sign"/> × the detail amounts to the accounts' spending.</summary>
        Private Sub Post(ByVal dets As IEnumerable(Of D_AP_DETAIL), ByVal sign As Integer)
            Dim t As List(Of String) = Table("ACCOUNT")
            For Each d As D_AP_DETAIL In dets
                Dim i As Integer = t.FindIndex(Function(l) l.StartsWith(Di(d.ApdtDiNo) & Yr(d.ApdtYrNo) & Left(d.ApdtAcctclass.PadRight(40), 40)))
                If i < 0 Then Continue For
                Dim a As ACCOUNT = ACCOUNT.Parse(t(i))
                a.Expended += sign * CDbl(d.ApdtAmount)
                t(i) = a.AsString
            Next
        End Sub

        ''' <summary>
        ''' Add/change (cmd.02/.03): part 01 = header + " " + override Y/N, parts 02 = details. Checks vendor, batch, accounts
        ''' and budgets from the tables; answer 04 with 86-character errors, else 03 (05 with warnings) ending with the number.
        ''' </summary>
        Private Function SaveTransaction(ByVal r As ServerRequest, ByVal type As String, ByVal isAdd As Boolean) As List(Of ServerReply)
            Dim size As Integer = D_AP_HEADER.GetSize
            Dim h As D_AP_HEADER = D_AP_HEADER.Parse(r.Header)
            Dim override As Boolean = Mid(r.Header, size + 2, 1) = "Y"
            Dim dsize As Integer = D_AP_DETAIL.GetSize
            Dim data As String = r.Data
            Dim dets As New List(Of D_AP_DETAIL)
            For i As Integer = 0 To data.Length \ dsize - 1
                dets.Add(D_AP_DETAIL.Parse(data.Substring(i * dsize, dsize)))
            Next
            h.AphdDiNo = Di(h.AphdDiNo) : h.AphdYrNo = Yr(h.AphdYrNo) : h.AphdType = type
            Dim errs As New List(Of String), warns As New List(Of String)
            Dim v As VENDOR = FindVendor(h.AphdDiNo, h.AphdViVe)
            If v Is Nothing OrElse v.Deleted = "Y" Then errs.Add(ErrRec(0, 1, "Vendor " & h.AphdViVe & If(v Is Nothing, " does not exist", " is deleted")))
            If v IsNot Nothing AndAlso v.HoldPymt = "Y" Then warns.Add(ErrRec(0, 2, "Vendor " & v.No & " is on hold"))
            If h.AphdBatch <> 0 Then
                Dim b As BATCH = Batches(h.AphdDiNo, h.AphdYrNo).FirstOrDefault(Function(x) Val(x.No) = h.AphdBatch)
                If b Is Nothing OrElse b.Status <> "O" Then errs.Add(ErrRec(0, 3, "Batch " & h.AphdBatch.ToString("0000") & If(b Is Nothing, " does not exist", " is not open")))
            End If
            If dets.Count = 0 Then errs.Add(ErrRec(0, 4, "At least one account line is required"))
            Dim key As String
            Dim old As List(Of D_AP_DETAIL) = Nothing
            If isAdd Then
                If Val(h.AphdNo) <> 0 AndAlso TransactionExists(h.AphdDiNo, h.AphdYrNo, type, Z(h.AphdNo, 6)) Then errs.Add(ErrRec(0, 5, type & " " & Z(h.AphdNo, 6) & " already exists"))
            Else
                h.AphdNo = Z(h.AphdNo, 6)
                key = HeaderKey(h)
                If Not Lines("D_AP_HEADER", key).Any Then errs.Add(ErrRec(0, 6, type & " " & h.AphdNo & " does not exist"))
                old = Details(key)
            End If
            ' Accounts and budgets, net of what this transaction already spent on a change.
            Dim spend As New Dictionary(Of String, Double)
            For n As Integer = 0 To dets.Count - 1
                Dim d As D_AP_DETAIL = dets(n)
                Dim a As ACCOUNT = FindAccount(h.AphdDiNo, h.AphdYrNo, d.ApdtAcctclass)
                If a Is Nothing OrElse a.Status = "C" Then errs.Add(ErrRec(n + 1, 7, "Account " & Trim(d.ApdtAcctclass) & If(a Is Nothing, " does not exist", " is closed"))) : Continue For
                Dim already As Double = If(old Is Nothing, 0, old.Where(Function(o) o.ApdtAcctclass = d.ApdtAcctclass).Sum(Function(o) CDbl(o.ApdtAmount)))
                spend(a.Acctclass) = If(spend.ContainsKey(a.Acctclass), spend(a.Acctclass), -already) + Sign(type) * CDbl(d.ApdtAmount)
                Dim over As Double
                If BudgetStatus(a, spend(a.Acctclass), "S", over) <> "OK" Then
                    Dim text As String = "ACCOUNT OVERDRAWN: " & a.Acctclass & " by " & over.ToString("0.00", Globalization.CultureInfo.InvariantCulture)
                    If override OrElse d.ApdtOverrideTrans = "Y" Then warns.Add(ErrRec(n + 1, 8, text)) Else errs.Add(ErrRec(n + 1, 8, text))
                End If
            Next
            If errs.Count > 0 Then Return Records(r, errs, "04", "Not saved")
            ' Keep it: number, audit stamp, line numbers, tables and budgets.
            If isAdd AndAlso Val(h.AphdNo) = 0 Then
                h.AphdNo = NextNumber(h.AphdDiNo, h.AphdYrNo, type, Headers().Where(Function(x) x.AphdDiNo = h.AphdDiNo AndAlso x.AphdYrNo = h.AphdYrNo AndAlso x.AphdType = type).Select(Function(x) x.AphdNo))
            End If
            h.AphdNo = Z(h.AphdNo, 6)
            If isAdd Then key = HeaderKey(h)
            If h.AphdDateEnt.Year < 1900 Then h.AphdDateEnt = Date.Today
            h.AphdAuditDate = Date.Today : h.AphdAuditTime = NowTime()
            If Trim(h.AphdAuditId) = "" Then h.AphdAuditId = AuditUser()
            ' Lines keep the sequence number they came with; new lines (sequence 0) are numbered after the highest.
            Dim seq As Integer = dets.Max(Function(d) d.ApdtSeqNo)
            For n As Integer = 0 To dets.Count - 1
                With dets(n)
                    .ApdtDiNo = h.AphdDiNo : .ApdtYrNo = h.AphdYrNo : .ApdtType = type : .ApdtNo = h.AphdNo
                    If .ApdtSeqNo = 0 Then seq += 1 : .ApdtSeqNo = seq
                    ' A line no warrant has paid yet carries warrant number zero.
                    If Trim(.ApdtWrNo) = "" Then .ApdtWrNo = "00000000"
                End With
            Next
            Dim ht As List(Of String) = Table("D_AP_HEADER"), dt As List(Of String) = Table("D_AP_DETAIL")
            If old IsNot Nothing Then Post(old, -Sign(type))
            ht.RemoveAll(Function(l) l.StartsWith(key))
            dt.RemoveAll(Function(l) l.StartsWith(key))
            ht.Add(h.AsString)
            dt.AddRange(dets.Select(Function(d) d.AsString))
            Post(dets, Sign(type))
            ' PV and TC read the warnings before the number (last); LB and CM read no warnings and take the number
            ' from record 0 on a Save and Stay change and from the last otherwise, so theirs is the number alone.
            Return Records(r, warns.Concat({h.AphdNo}).Skip(If(type = "LB" OrElse type = "CM", warns.Count, 0)), If(warns.Count > 0, "05", "03"))
        End Function

        ''' <summary>Delete (cmd.04): di yr type2 no6; only an unpaid transaction goes, and its spending is given back.</summary>
        Private Function DeleteTransaction(ByVal r As ServerRequest, ByVal type As String) As List(Of ServerReply)
            Dim p As String = r.Parms.Trim
            Dim at As Integer = p.IndexOf(type)
            If at < 2 Then Return Answer(r, "04", "Bad delete request")
            Dim key As String = Di(Left(p, at - 2)) & Yr(Mid(p, at - 1, 2)) & type & Z(Mid(p, at + 3), 6)
            Dim l As String = Lines("D_AP_HEADER", key).FirstOrDefault
            Dim why As String = Nothing
            If l Is Nothing Then
                why = type & " " & Z(Mid(p, at + 3), 6) & " does not exist"
            ElseIf D_AP_HEADER.Parse(l).AphdDatePaid.Year >= 1900 OrElse Details(key).Any(Function(d) Val(d.ApdtWrNo) <> 0) Then
                why = type & " " & Z(Mid(p, at + 3), 6) & " is paid and cannot be deleted"
            End If
            If why IsNot Nothing Then Return Records(r, {ErrRec(0, 9, why)}, "04", why)
            Post(Details(key), -Sign(type))
            Table("D_AP_HEADER").RemoveAll(Function(x) x.StartsWith(key))
            Table("D_AP_DETAIL").RemoveAll(Function(x) x.StartsWith(key))
            Return Answer(r, "03", "OK")
        End Function

    End Class

End Namespace
