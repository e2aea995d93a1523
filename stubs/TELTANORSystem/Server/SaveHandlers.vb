' Stand-in for the application server that can't be had: saves of revolving cash, established payables, CL and
' PO payments, and the hold/unhold/move of transaction maintenance, checked against and kept in the tables.
Imports TELTANORSystem.Databases.GLDSYS

Namespace TELTANORSystem.Server

    Partial Public NotInheritable Class AppServer

#Region " Shared checks "

        ''' <summary>Override flag of a part-01 header that ends in " Y" / " N".</summary>
        Private Shared Function OverrideOf(ByVal header As String) As Boolean
            Return Trim(header).Split(" "c).Last().EndsWith("Y")
        End Function

        ''' <summary>Vendor must exist and not be deleted; a vendor on hold gives a warning.</summary>
        Private Sub CheckVendor(ByVal dist As String, ByVal ven As String, ByVal line As Integer, ByVal errs As List(Of String), ByVal warns As List(Of String))
            Dim v As VENDOR = FindVendor(dist, ven)
            If v Is Nothing OrElse v.Deleted = "Y" Then
                errs.Add(ErrRec(line, 1, "Vendor " & Z(ven, 6) & If(v Is Nothing, " does not exist", " is deleted")))
            ElseIf v.HoldPymt = "Y" Then
                warns.Add(ErrRec(line, 2, "Vendor " & v.No & " is on hold"))
            End If
        End Sub

        ''' <summary>A batch other than 0 must exist and be open.</summary>
        Private Sub CheckBatch(ByVal dist As String, ByVal year As String, ByVal batch As Integer, ByVal errs As List(Of String))
            If batch = 0 Then Return
            Dim b As BATCH = Batches(dist, year).FirstOrDefault(Function(x) Val(x.No) = batch)
            If b Is Nothing OrElse b.Status <> "O" Then errs.Add(ErrRec(0, 3, "Batch " & batch.ToString("0000") & If(b Is Nothing, " does not exist", " is not open")))
        End Sub

        ''' <summary>Account must exist and be open; spending beyond its balance is an error, or a warning with override.</summary>
        Private Sub CheckSpend(ByVal dist As String, ByVal year As String, ByVal acct As String, ByVal amount As Double, ByVal line As Integer, ByVal override As Boolean,
                               ByVal errs As List(Of String), ByVal warns As List(Of String))
            Dim a As ACCOUNT = FindAccount(dist, year, acct)
            If a Is Nothing OrElse a.Status = "C" Then errs.Add(ErrRec(line, 7, "Account " & Trim(acct) & If(a Is Nothing, " does not exist", " is closed"))) : Return
            Dim over As Double
            If BudgetStatus(a, amount, "S", over) = "OK" Then Return
            Dim text As String = "ACCOUNT OVERDRAWN: " & a.Acctclass & " by " & over.ToString("0.00", Globalization.CultureInfo.InvariantCulture)
            If override Then warns.Add(ErrRec(line, 8, text)) Else errs.Add(ErrRec(line, 8, text))
        End Sub

        ''' <summary>Adds to an account's spending and encumbrance.</summary>
        Private Sub Book(ByVal dist As String, ByVal year As String, ByVal acct As String, ByVal expended As Double, ByVal encumbered As Double)
            Dim t As List(Of String) = Table("ACCOUNT")
            Dim i As Integer = t.FindIndex(Function(l) l.StartsWith(Di(dist) & Yr(year) & Left(Trim(acct).PadRight(40), 40)))
            If i < 0 Then Return
            Dim a As ACCOUNT = ACCOUNT.Parse(t(i))
            a.Expended += expended : a.Encumbered += encumbered
            t(i) = a.AsString
        End Sub

        ''' <summary>Records of a part-02 run cut at <paramref name="size"/>.</summary>
        Private Shared Function Cut(ByVal data As String, ByVal size As Integer) As List(Of String)
            Return Enumerable.Range(0, data.Length \ size).Select(Function(i) data.Substring(i * size, size)).ToList
        End Function

#End Region

        Private Sub RegisterSaveHandlers()

            ' Is a separate check needed for PVs? PROGRAM_OPTION key PVSEPCHK, first option byte.
            Handle("GLD.AP.GENERAL.03.06", Function(r) Records(r, Rows("PROGRAM_OPTION", AddressOf PROGRAM_OPTION.Parse).Where(Function(p) p.Key = "PVSEPCHK").Select(Function(p) Left(p.Data & "N", 1)),
                                                              emptyStatus:="03", emptyInfo:="N"))

            Handle("GLD.AP.GENERAL.11.02", Function(r) SaveRC(r, True))
            Handle("GLD.AP.GENERAL.11.03", Function(r) SaveRC(r, False))
            Handle("GLD.AP.GENERAL.11.04", AddressOf DeleteRC)
            Handle("GLD.AP.GENERAL.09.02", Function(r) SaveEP(r, "A"))
            Handle("GLD.AP.GENERAL.09.03", Function(r) SaveEP(r, "C"))
            Handle("GLD.AP.GENERAL.09.04", Function(r) SaveEP(r, "D"))
            Handle("GLD.AP.GENERAL.08.02", Function(r) SavePayments(r, "EP_PAYMENT", "A"))
            Handle("GLD.AP.GENERAL.08.03", Function(r) SavePayments(r, "EP_PAYMENT", "C"))
            Handle("GLD.AP.GENERAL.08.04", Function(r) SavePayments(r, "EP_PAYMENT", "D"))
            Handle("GLD.AP.GENERAL.07.02", Function(r) SavePayments(r, "PO_PAYMENT", "A"))
            Handle("GLD.AP.GENERAL.07.03", Function(r) SavePayments(r, "PO_PAYMENT", "C"))
            Handle("GLD.AP.GENERAL.07.04", Function(r) SavePayments(r, "PO_PAYMENT", "D"))
            Handle("GLD.AP.GENERAL.07.06", Function(r) SavePayments(r, "PO_PAYMENT", "I"))
            Handle("GLD.AP.GENERAL.12.01", AddressOf HoldOrMove)

        End Sub

        ''' <summary>
        ''' RC add/change: part 01 RC_HEADER + " Y"/" N", parts 02 REV_CASH lines. Answer 04 with 86-character errors, 03 with
        ''' warnings then the number, or 05 with the number first and then the warnings.
        ''' </summary>
        Private Function SaveRC(ByVal r As ServerRequest, ByVal isAdd As Boolean) As List(Of ServerReply)
            Dim h As RC_HEADER = RC_HEADER.Parse(r.Header)
            ' RC lines are budget-checked as warnings (type W, frmRevCash._BudgetTypeFlagRC): an overdrawn account is saved with 05.
            Dim override As Boolean = True
            Dim rcLines As List(Of REV_CASH) = Cut(r.Data, REV_CASH.GetSize).Select(AddressOf REV_CASH.Parse).ToList
            h.DiNo = Di(h.DiNo) : h.YrNo = Yr(h.YrNo)
            Dim errs As New List(Of String), warns As New List(Of String)
            CheckVendor(h.DiNo, h.VeNo, 0, errs, warns)
            CheckBatch(h.DiNo, h.YrNo, h.Batch, errs)
            If rcLines.Count = 0 Then errs.Add(ErrRec(0, 4, "At least one line is required"))
            Dim oldLines As New List(Of REV_CASH)
            If isAdd Then
                If Val(h.No) <> 0 AndAlso TransactionExists(h.DiNo, h.YrNo, "RC", Z(h.No, 6)) Then errs.Add(ErrRec(0, 5, "RC " & Z(h.No, 6) & " already exists"))
            ElseIf Not TransactionExists(h.DiNo, h.YrNo, "RC", Z(h.No, 6)) Then
                errs.Add(ErrRec(0, 6, "RC " & Z(h.No, 6) & " does not exist"))
            Else
                oldLines = Lines("REV_CASH", h.DiNo & h.YrNo & Z(h.No, 6)).Select(AddressOf REV_CASH.Parse).ToList
            End If
            h.No = Z(h.No, 6)
            For n As Integer = 0 To rcLines.Count - 1
                Dim ac As String = rcLines(n).Acctclass
                Dim already As Double = oldLines.Where(Function(o) o.Acctclass = ac).Sum(Function(o) o.Amount)
                CheckSpend(h.DiNo, h.YrNo, ac, rcLines.Take(n + 1).Where(Function(x) x.Acctclass = ac).Sum(Function(x) x.Amount) - already, n + 1, override, errs, warns)
            Next
            If errs.Count > 0 Then Return Records(r, errs, "04", "Not saved")
            If isAdd AndAlso Val(h.No) = 0 Then h.No = NextNumber(h.DiNo, h.YrNo, "RC", Lines("RC_HEADER", h.DiNo & h.YrNo).Select(Function(l) Mid(l, 5, 6)))
            h.No = Z(h.No, 6)
            Dim key As String = h.DiNo & h.YrNo & h.No
            If h.DateEntered.Year < 1900 Then h.DateEntered = Date.Today
            h.AuditDate = Date.Today : h.AuditTime = NowTime()
            If Trim(h.AuditId) = "" Then h.AuditId = AuditUser()
            For Each o As REV_CASH In oldLines
                Book(h.DiNo, h.YrNo, o.Acctclass, -o.Amount, 0)
            Next
            Table("RC_HEADER").RemoveAll(Function(l) l.StartsWith(key))
            Table("REV_CASH").RemoveAll(Function(l) l.StartsWith(key))
            Table("RC_HEADER").Add(h.AsString)
            For n As Integer = 0 To rcLines.Count - 1
                With rcLines(n)
                    .RefDist = h.DiNo : .RefYear = h.YrNo : .No = h.No : .LineNo = (n + 1).ToString("0000")
                    Book(h.DiNo, h.YrNo, .Acctclass, .Amount, 0)
                    Table("REV_CASH").Add(.AsString)
                End With
            Next
            If warns.Count > 0 Then Return Records(r, {h.No}.Concat(warns), "05", "Saved with warnings")
            ' The form takes "Status 03 Done. " as the plain success text (frmRevCash.SaveData).
            Return Records(r, {h.No}, "03", "Done")
        End Function

        ''' <summary>RC delete: di2 yr2 no6; an unpaid RC goes and its spending is given back.</summary>
        Private Function DeleteRC(ByVal r As ServerRequest) As List(Of ServerReply)
            Dim key As String = Di(r.Fld(1, 2)) & Yr(r.Fld(3, 2)) & Z(Mid(r.Parms, 5).Trim, 6)
            Dim l As String = Lines("RC_HEADER", key).FirstOrDefault
            Dim why As String = If(l Is Nothing, "RC " & Right(key, 6) & " does not exist", If(RC_HEADER.Parse(l).DatePaid.Year >= 1900, "RC " & Right(key, 6) & " is paid and cannot be deleted", Nothing))
            If why IsNot Nothing Then Return Records(r, {ErrRec(0, 9, why)}, "04", why)
            For Each o As REV_CASH In Lines("REV_CASH", key).Select(AddressOf REV_CASH.Parse)
                Book(o.RefDist, o.RefYear, o.Acctclass, -o.Amount, 0)
            Next
            Table("RC_HEADER").RemoveAll(Function(x) x.StartsWith(key))
            Table("REV_CASH").RemoveAll(Function(x) x.StartsWith(key))
            Return Answer(r, "03", "OK")
        End Function

        ''' <summary>
        ''' EP add (A), change (C), delete (D): EST_PAYABLES + balance-check flag + override. The amount is encumbered on its
        ''' account. Answered raw: 02 carries the EP number (03), the warning (05, after a budget warning) or the error (04).
        ''' </summary>
        Private Function SaveEP(ByVal r As ServerRequest, ByVal mode As String) As List(Of ServerReply)
            Dim size As Integer = EST_PAYABLES.GetSize
            Dim e As EST_PAYABLES = EST_PAYABLES.Parse(r.Parms)
            Dim override As Boolean = Mid(r.Parms, size + 2, 1) = "Y"
            e.DiNo = Di(e.DiNo) : e.YrNo = Yr(e.YrNo)
            ' With autonumbering on (an EP counter and PCL010's second option flag) an add takes the counter's number, whatever the request carries.
            If mode = "A" AndAlso Lines("COUNTER", e.DiNo & e.YrNo & "EP").Any AndAlso
               Rows("PROGRAM_OPTION", AddressOf PROGRAM_OPTION.Parse).Any(Function(p) p.Key = e.DiNo & "PCL010" AndAlso Mid(p.Data, 2, 1) = "Y") Then e.No = ""
            Dim t As List(Of String) = Table("EST_PAYABLES")
            Dim fail = Function(text As String) New List(Of ServerReply) From {Msg(r, "01", "", 0, 0), Msg(r, "02", ErrRec(0, 1, text), 86, 1), Msg(r, "04", text, 0, 0)}
            Dim i As Integer = t.FindIndex(Function(l) l.StartsWith(e.DiNo & e.YrNo & Z(e.No, 6)))
            Dim old As EST_PAYABLES = If(i >= 0, EST_PAYABLES.Parse(t(i)), Nothing)
            If mode <> "A" AndAlso old Is Nothing Then Return fail("EP " & Z(e.No, 6) & " does not exist")
            If mode = "D" Then
                If old.PaidAmt <> 0 OrElse Table("EP_PAYMENT").Any(Function(l) PaysEP(l, e.DiNo & e.YrNo & old.No)) Then Return fail("EP " & old.No & " has payments and cannot be deleted")
                Book(old.DiNo, old.YrNo, old.Acctclass, 0, -old.Amount)
                t.RemoveAt(i)
                Return New List(Of ServerReply) From {Msg(r, "01", "", 0, 0), Msg(r, "02", old.No, 6, 1), Msg(r, "03", "", 0, 0)}
            End If
            Dim errs As New List(Of String), warns As New List(Of String)
            CheckVendor(e.DiNo, e.VeNo, 0, errs, warns)
            CheckSpend(e.DiNo, e.YrNo, e.Acctclass, e.Amount - If(old IsNot Nothing AndAlso old.Acctclass = e.Acctclass, old.Amount, 0), 0, override, errs, warns)
            If mode = "A" AndAlso Val(e.No) <> 0 AndAlso old IsNot Nothing Then errs.Add(ErrRec(0, 5, "EP " & Z(e.No, 6) & " already exists"))
            If errs.Count > 0 Then Return fail(Mid(errs(0), 7).Trim)
            If mode = "A" AndAlso Val(e.No) = 0 Then e.No = NextNumber(e.DiNo, e.YrNo, "EP", t.Where(Function(l) l.StartsWith(e.DiNo & e.YrNo)).Select(Function(l) Mid(l, 5, 6)))
            e.No = Z(e.No, 6)
            If e.DateStamp.Year < 1900 Then e.DateStamp = Date.Today
            e.AuditDate = Date.Today : e.AuditTime = NowTime()
            If Trim(e.AuditId) = "" Then e.AuditId = AuditUser()
            If old IsNot Nothing Then
                e.PaidAmt = old.PaidAmt : e.Status = old.Status
                Book(old.DiNo, old.YrNo, old.Acctclass, 0, -old.Amount)
                t(i) = e.AsString
            Else
                ' A new payable has no payments yet (an Add From request carries those of the payable it copies).
                e.PaidAmt = 0 : e.Status = ""
                t.Add(e.AsString)
            End If
            Book(e.DiNo, e.YrNo, e.Acctclass, 0, e.Amount)
            If warns.Count > 0 Then Return New List(Of ServerReply) From {Msg(r, "01", "", 0, 0), Msg(r, "02", warns(0), 86, 1), Msg(r, "05", Mid(warns(0), 7).Trim, 0, 0)}
            Return New List(Of ServerReply) From {Msg(r, "01", "", 0, 0), Msg(r, "02", e.No, 6, 1), Msg(r, "03", "", 0, 0)}
        End Function

        ''' <summary>
        ''' CL (EP_PAYMENT) or PO (PO_PAYMENT) payments: add (A), change (C), delete (D), invoice save (I, 07.06). Parts 02 are
        ''' payment records followed by a change flag (and, for deletes, a record number). A payment is booked against the EP
        ''' (paid amount) or the PO line's account (spent, encumbrance liquidated). Answer 04 with 86-character errors, 03 (05
        ''' with warnings listed).
        ''' </summary>
        Private Function SavePayments(ByVal r As ServerRequest, ByVal tableName As String, ByVal mode As String) As List(Of ServerReply)
            Dim isPO As Boolean = tableName = "PO_PAYMENT"
            Dim size As Integer = If(isPO, PO_PAYMENT.GetSize, EP_PAYMENT.GetSize)
            Dim recSize As Integer = If(mode = "I", size, size + 50)
            Dim override As Boolean = OverrideOf(r.Header)
            Dim errs As New List(Of String), warns As New List(Of String)
            Dim t As List(Of String) = Table(tableName)
            Dim items = Cut(r.Data, recSize).Select(Function(s) New With {.Text = Left(s, size), .Flag = Mid(s, size + 1, 1)}).ToList
            If items.Count = 0 Then Return Records(r, {ErrRec(0, 4, "No payments were sent")}, "04", "Not saved")
            Dim changes As New List(Of Action)
            For n As Integer = 0 To items.Count - 1
                Dim line As Integer = n + 1
                Dim text As String = items(n).Text
                ' A new PO payment carries its district and year only as RefDist / RefYear; the server fills the key from them.
                If isPO AndAlso Trim(Left(text, 4)) = "" Then
                    Dim np As PO_PAYMENT = PO_PAYMENT.Parse(text)
                    np.DiNo = Di(np.RefDist) : np.YrNo = Yr(np.RefYear) : text = np.AsString
                End If
                Dim dist As String = Di(Left(text, 2)), yr2 As String = Yr(Mid(text, 3, 2)), no As String = Z(Mid(text, 5, 6), 6)
                Dim key As String = If(isPO, dist & yr2 & no & Z(Mid(text, 11, 4), 4) & Z(Mid(text, 15, 4), 4), dist & yr2 & no & Z(Mid(text, 11, 4), 4))
                Dim i As Integer = t.FindIndex(Function(l) l.StartsWith(key))
                Dim isNew As Boolean = mode <> "D" AndAlso (i < 0 OrElse Val(Mid(text, If(isPO, 15, 11), 4)) = 0)
                If mode <> "D" AndAlso items(n).Flag = "N" Then Continue For
                If Not isNew AndAlso i < 0 Then errs.Add(ErrRec(line, 6, "Payment " & key & " does not exist")) : Continue For
                Dim oldText As String = If(i >= 0 AndAlso Not isNew, t(i), Nothing)
                ' What the payment is booked against.
                Dim acct As String, ven As String, amount As Double, liq As Double, paid As Boolean, batch As Integer
                If isPO Then
                    Dim p As PO_PAYMENT = PO_PAYMENT.Parse(text)
                    Dim d As String = Lines("PO_DETAIL", dist & yr2 & no & Z(p.Line, 4)).FirstOrDefault
                    If d Is Nothing Then errs.Add(ErrRec(line, 10, "PO " & no & " line " & Z(p.Line, 4) & " does not exist")) : Continue For
                    acct = PO_DETAIL.Parse(d).PodxAtAcctclass : ven = p.ViVe : amount = p.Amount : liq = p.Liq : batch = p.Batch
                    paid = oldText IsNot Nothing AndAlso PO_PAYMENT.Parse(oldText).DatePaid.Year >= 1900
                Else
                    Dim p As EP_PAYMENT = EP_PAYMENT.Parse(text)
                    Dim ep As String = Lines("EST_PAYABLES", PaidEPKey(p)).FirstOrDefault
                    If ep Is Nothing Then errs.Add(ErrRec(line, 10, "EP " & no & " does not exist")) : Continue For
                    acct = EST_PAYABLES.Parse(ep).Acctclass : ven = p.ViVe : amount = p.Amount : liq = p.Liq : batch = p.Batch
                    paid = oldText IsNot Nothing AndAlso EP_PAYMENT.Parse(oldText).DatePaid.Year >= 1900
                End If
                If paid Then errs.Add(ErrRec(line, 9, "Payment " & key & " is paid and cannot be changed")) : Continue For
                Dim oldAmount As Double = 0, oldLiq As Double = 0
                If oldText IsNot Nothing Then
                    If isPO Then oldAmount = PO_PAYMENT.Parse(oldText).Amount : oldLiq = PO_PAYMENT.Parse(oldText).Liq Else oldAmount = EP_PAYMENT.Parse(oldText).Amount
                End If
                If mode <> "D" Then
                    CheckVendor(dist, ven, line, errs, warns)
                    CheckBatch(dist, yr2, batch, errs)
                    If isPO Then CheckSpend(dist, yr2, acct, (amount - liq) - (oldAmount - oldLiq), line, override, errs, warns)
                End If
                ' The change, applied only when every line passed.
                Dim nText As String = text, nIsNew As Boolean = isNew, nKey As String = key, nAcct As String = acct
                Dim nAmount As Double = If(mode = "D", 0, amount), nLiq As Double = If(mode = "D", 0, liq)
                Dim dOld As Double = oldAmount, dOldLiq As Double = oldLiq, nDist As String = dist, nYr As String = yr2, nNo As String = no
                changes.Add(Sub()
                                Dim j As Integer = t.FindIndex(Function(l) l.StartsWith(nKey))
                                If mode = "D" Then
                                    t.RemoveAt(j)
                                ElseIf nIsNew Then
                                    nText = NewPayment(nText, isPO, t)
                                    t.Add(nText)
                                Else
                                    t(j) = StampPayment(nText, isPO)
                                End If
                                If isPO Then
                                    Book(nDist, nYr, nAcct, nAmount - dOld, -(nLiq - dOldLiq))
                                Else
                                    Dim k As Integer = Table("EST_PAYABLES").FindIndex(Function(l) l.StartsWith(PaidEPKey(EP_PAYMENT.Parse(nText))))
                                    Dim ep As EST_PAYABLES = EST_PAYABLES.Parse(Table("EST_PAYABLES")(k))
                                    ep.PaidAmt += nAmount - dOld
                                    ep.Status = PaymentStatusOf(ep)
                                    Table("EST_PAYABLES")(k) = ep.AsString
                                End If
                            End Sub)
            Next
            If errs.Count > 0 Then Return Records(r, errs, "04", "Not saved")
            changes.ForEach(Sub(a) a())
            If warns.Count > 0 Then Return Records(r, warns, "05", "Saved with warnings")
            Return Answer(r, "03", "OK")
        End Function

        ''' <summary>A new payment: next sequence number of its PO line / EP, entry and audit stamps.</summary>
        Private Shared Function NewPayment(ByVal text As String, ByVal isPO As Boolean, ByVal t As List(Of String)) As String
            Dim prefix As String = Left(text, If(isPO, 14, 10))
            Dim seqAt As Integer = If(isPO, 15, 11)
            Dim seq As Integer = t.Where(Function(l) l.StartsWith(prefix)).Select(Function(l) CInt(Val(Mid(l, seqAt, 4)))).DefaultIfEmpty(0).Max + 1
            Return StampPayment(Left(text, seqAt - 1) & seq.ToString("0000") & Mid(text, seqAt + 4), isPO)
        End Function

        Private Shared Function StampPayment(ByVal text As String, ByVal isPO As Boolean) As String
            If isPO Then
                Dim p As PO_PAYMENT = PO_PAYMENT.Parse(text)
                If p.DateEnt.Year < 1900 Then p.DateEnt = Date.Today
                p.AuditDate = Date.Today : p.AuditTime = NowTime()
                If Trim(p.AuditId) = "" Then p.AuditId = Current.AuditUser()
                Return p.AsString
            End If
            Dim e As EP_PAYMENT = EP_PAYMENT.Parse(text)
            If e.DateEnt.Year < 1900 Then e.DateEnt = Date.Today
            e.AuditDate = Date.Today : e.AuditTime = NowTime()
            If Trim(e.AuditId) = "" Then e.AuditId = Current.AuditUser()
            Return e.AsString
        End Function

        ''' <summary>
        ''' Hold (P), unhold (U) or move to another batch (M) of one transaction: di2 fy2 type2 no6 line4 recNo9 option1
        ''' origBatch4 newBatch4. PV/TC/CM/LB and RC change their header, PO the payment with that line and sequence (recNo),
        ''' CL the payment with that record number.
        ''' A move releases the hold (the program shows a moved item unheld).
        ''' </summary>
        Private Function HoldOrMove(ByVal r As ServerRequest) As List(Of ServerReply)
            Dim dist As String = Di(r.Fld(1, 2)), yr2 As String = Yr(r.Fld(3, 2)), type As String = r.Fld(5, 2), no As String = Z(r.Fld(7, 6), 6)
            Dim recNo As Integer = CInt(Val(r.Fld(17, 9))), opt As String = r.Fld(26, 1), newBatch As Integer = CInt(Val(r.Fld(31, 4)))
            If opt = "M" Then
                Dim errs As New List(Of String)
                CheckBatch(dist, yr2, newBatch, errs)
                If newBatch = 0 Then errs.Add(ErrRec(0, 3, "A batch is required"))
                If errs.Count > 0 Then Return Answer(r, "04", Mid(errs(0), 7).Trim)
            ElseIf opt <> "P" AndAlso opt <> "U" Then
                Return Answer(r, "04", "Unknown option " & opt)
            End If
            Dim hold As String = If(opt = "P", "Y", "N")
            Select Case type
                Case "PO", "CL", "EP"
                    Dim tbl As List(Of String) = Table(If(type = "PO", "PO_PAYMENT", "EP_PAYMENT"))
                    Dim i As Integer = If(type = "PO", tbl.FindIndex(Function(l) l.StartsWith(dist & yr2 & no & Z(r.Fld(13, 4), 4) & Z(r.Fld(17, 9), 4))), recNo - 1)
                    If i < 0 OrElse i >= tbl.Count OrElse Not tbl(i).StartsWith(dist & yr2 & no) Then Return Answer(r, "04", "Payment record " & recNo & " of " & type & " " & no & " not found")
                    If type = "PO" Then
                        Dim p As PO_PAYMENT = PO_PAYMENT.Parse(tbl(i))
                        If p.DatePaid.Year >= 1900 Then Return Answer(r, "04", "The payment is already paid")
                        p.Hold = hold : If opt = "M" Then p.Batch = newBatch
                        tbl(i) = p.AsString
                    Else
                        Dim p As EP_PAYMENT = EP_PAYMENT.Parse(tbl(i))
                        If p.DatePaid.Year >= 1900 Then Return Answer(r, "04", "The payment is already paid")
                        p.Hold = hold : If opt = "M" Then p.Batch = newBatch
                        tbl(i) = p.AsString
                    End If
                Case "RC"
                    Dim tbl As List(Of String) = Table("RC_HEADER")
                    Dim i As Integer = tbl.FindIndex(Function(l) l.StartsWith(dist & yr2 & no))
                    If i < 0 Then Return Answer(r, "04", "RC " & no & " not found")
                    Dim h As RC_HEADER = RC_HEADER.Parse(tbl(i))
                    If h.DatePaid.Year >= 1900 Then Return Answer(r, "04", "RC " & no & " is already paid")
                    h.Hold = hold : If opt = "M" Then h.Batch = newBatch
                    tbl(i) = h.AsString
                Case Else
                    Dim tbl As List(Of String) = Table("D_AP_HEADER")
                    Dim i As Integer = tbl.FindIndex(Function(l) l.StartsWith(dist & yr2 & type & no))
                    If i < 0 Then Return Answer(r, "04", type & " " & no & " not found")
                    Dim h As D_AP_HEADER = D_AP_HEADER.Parse(tbl(i))
                    If h.AphdDatePaid.Year >= 1900 Then Return Answer(r, "04", type & " " & no & " is already paid")
                    h.AphdHoldFlag = hold : If opt = "M" Then h.AphdBatch = newBatch
                    tbl(i) = h.AsString
            End Select
            Return Answer(r, "03", "Updated")
        End Function

    End Class

End Namespace
