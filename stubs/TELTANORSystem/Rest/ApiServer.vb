' Stand-in for outside code that can't be had: the accounts-payable web API, answered from the stand-in server's
' tables. APAUDIT_RULE (di2 type2 minAmount14.2: a PO/PV of at least that amount is flagged for audit) and APAUDIT
' (di2 yr2 type2 ref6 seq4 amount14.2 status1 date8: the flagged transactions, status N not audited / A audited);
' PO payments are checked against PO_HEADER, PO_DETAIL, PO_PAYMENT and BATCH and posted into PO_PAYMENT.
Imports System.Globalization
Imports TELTANORSystem.Databases.GLDSYS
Imports TELTANORNetRestClients.DTO.Finance.AccountsPayable

Namespace TELTANORNetRestClients

    ''' <summary>The routes of the web API.</summary>
    Friend Module ApiServer

        Private ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture

        Private Function Table(ByVal name As String) As List(Of String)
            Return TELTANORSystem.Server.AppServer.Current.Table(name)
        End Function

        Private Function Yr2(ByVal year As Integer) As String
            Return (year Mod 100).ToString("00")
        End Function

        ''' <summary>The answer of <paramref name="route"/> to <paramref name="request"/>; an unknown route or a refused request throws.</summary>
        Friend Function Answer(ByVal route As String, ByVal request As Object) As Object
            Select Case If(route, "").Trim.TrimEnd("/"c).ToLowerInvariant
                Case "/accountspayable/apauditevaluate" : Return EvaluateAudit(CType(request, APAuditRequestDto))
                Case "/accountspayable/getapauditdetails" : Return AuditDetails(CType(request, APAuditDetailsRequestDto))
                Case "/accountspayable/popaymentimport" : Return ImportPayments(CType(request, POPaymentImportRequestDto))
                Case "/accountspayable/popaymentfileimport" : Return ImportFile(CType(request, POPaymentImportFileRequestDto))
                Case Else : Throw New InvalidOperationException("404 Not Found: " & route)
            End Select
        End Function

#Region "APY audit"
        Private Function AuditKey(ByVal di As Integer, ByVal yr As Integer, ByVal type As String, ByVal ref As Integer, ByVal seq As Integer) As String
            Return di.ToString("00") & Yr2(yr) & Left(If(type, "").Trim.ToUpperInvariant & "  ", 2) & ref.ToString("000000") & seq.ToString("0000")
        End Function

        ''' <summary>The amount of the transaction: the override amount when given, else the total of the PV's lines.</summary>
        Private Function AuditAmount(ByVal r As APAuditRequestDto) As Decimal
            If r.OverrideAmt <> 0D OrElse r.TransType.Trim.ToUpperInvariant <> "PV" Then Return r.OverrideAmt
            Return Table("D_AP_DETAIL").Select(Function(l) New D_AP_DETAIL(l)).
                Where(Function(d) CInt(Val(d.ApdtDiNo)) = r.DiNo AndAlso d.ApdtYrNo = Yr2(r.YrNo) AndAlso d.ApdtType = "PV" AndAlso CInt(Val(d.ApdtNo)) = r.RefNo).
                Sum(Function(d) d.ApdtAmount)
        End Function

        ''' <summary>Qualified when a rule of the district and type sets a minimum the amount reaches; unless ValidateOnly the flag is added (status N) or dropped.</summary>
        Private Function EvaluateAudit(ByVal r As APAuditRequestDto) As APAuditDto
            Dim amount As Decimal = AuditAmount(r)
            Dim type As String = Left(r.TransType.Trim.ToUpperInvariant & "  ", 2)
            Dim qualified As Boolean = Table("APAUDIT_RULE").Any(Function(l) l.Length >= 18 AndAlso CInt(Val(l.Substring(0, 2))) = r.DiNo AndAlso l.Substring(2, 2) = type AndAlso
                                                                     Math.Abs(amount) >= Decimal.Parse(l.Substring(4, 14), Inv) / 100D)
            If Not r.ValidateOnly Then
                Dim key As String = AuditKey(r.DiNo, r.YrNo, r.TransType, r.RefNo, r.SeqNo)
                Dim audits As List(Of String) = Table("APAUDIT")
                Dim i As Integer = audits.FindIndex(Function(l) l.StartsWith(key))
                If qualified AndAlso i < 0 Then
                    audits.Add(key & Math.Round(Math.Abs(amount) * 100D).ToString("00000000000000") & "N" & Date.Today.ToString("yyyyMMdd", Inv))
                ElseIf Not qualified AndAlso i >= 0 Then
                    audits.RemoveAt(i)
                End If
            End If
            Return New APAuditDto With {.Qualified = qualified}
        End Function

        ''' <summary>The audit status of the transaction (the first flagged payment of it); "" when it is not flagged.</summary>
        Private Function AuditDetails(ByVal r As APAuditDetailsRequestDto) As APAuditDetailsDto
            Dim ref As Integer = CInt(Val(r.Reference))
            Dim rec As String = Table("APAUDIT").FirstOrDefault(Function(l) l.Length >= 31 AndAlso CInt(Val(l.Substring(0, 2))) = r.DiNo AndAlso l.Substring(2, 2) = Yr2(r.YrNo) AndAlso
                                                                     CInt(Val(l.Substring(6, 6))) = ref)
            Return New APAuditDetailsDto With {.AuditStatus = If(rec Is Nothing, "", rec.Substring(30, 1))}
        End Function
#End Region

#Region "PO payment import"
        ''' <summary>Checks every entry; unless ValidateOnly, posts the entries that pass into PO_PAYMENT.</summary>
        Private Function ImportPayments(ByVal r As POPaymentImportRequestDto) As POPaymentImportResultDto
            Dim result As New POPaymentImportResultDto
            Dim posted As New Dictionary(Of String, Decimal)
            For Each e As POPaymentImportDataDto In r.PoPaymentImportEntries
                Dim x As POPaymentImportEntryResultDto = Check(e, r.DiNo, r.YrNo, r.BatchNo, posted)
                If x.Validated AndAlso Not r.ValidateOnly Then
                    Post(x, r.DiNo, r.YrNo, r.BatchNo)
                ElseIf Not r.ValidateOnly Then
                    x.PostedMsgs.AddRange(x.ValidatedMsgs)
                End If
                result.PoPaymentImportEntry.Add(x)
            Next
            result.TotalRecordsProcessed = result.PoPaymentImportEntry.Count
            result.TotalErrors = result.PoPaymentImportEntry.Where(Function(x) Not x.Validated).Count()
            Return result
        End Function

        ''' <summary>Reads the file's comma-separated lines into entries and checks them (nothing is posted).</summary>
        Private Function ImportFile(ByVal r As POPaymentImportFileRequestDto) As POPaymentImportResultDto
            If r.UploadedFile Is Nothing OrElse r.UploadedFile.Length = 0 Then Throw New ArgumentException("The file " & r.FileName & " is empty")
            Dim lines As List(Of String) = Text.Encoding.UTF8.GetString(r.UploadedFile).Split({vbCrLf, vbLf, vbCr}, StringSplitOptions.None).
                Where(Function(l) l.Trim.Length > 0).ToList()
            If r.RemoveHeaderRow AndAlso lines.Count > 0 Then lines.RemoveAt(0)
            Dim req As New POPaymentImportRequestDto With {.DiNo = r.DiNo, .YrNo = r.YrNo, .BatchNo = r.BatchNo, .Description = r.Description, .ValidateOnly = True}
            Dim unreadable As New Dictionary(Of Integer, String)
            For i As Integer = 0 To lines.Count - 1
                Dim f() As String = lines(i).Split(","c).Select(Function(c) c.Trim.Trim(""""c)).ToArray()
                Try
                    If f.Length < 14 Then Throw New FormatException("14 fields expected, " & f.Length & " found")
                    req.PoPaymentImportEntries.Add(New POPaymentImportDataDto With {.PoNo = Integer.Parse(f(0), Inv), .AcctLine = Decimal.Parse(f(1), Inv),
                        .PaymentType = f(2), .InvoiceDate = ParseDate(f(3)), .InvDescription = f(4), .PaymentDueDate = ParseDate(f(5)),
                        .PaymentAmt = Decimal.Parse(f(6), NumberStyles.Number, Inv), .LiquidateAmt = Decimal.Parse(f(7), NumberStyles.Number, Inv),
                        .UseTaxFlag = f(8), .Flag1099 = f(9), .DiscountFlag = f(10), .DiscountPct = If(f(11) = "", CType(Nothing, Decimal?), Decimal.Parse(f(11), Inv)),
                        .AddressNo = If(f(12) = "", 0, Integer.Parse(f(12), Inv)), .SeparateCheckFlag = f(13)})
                Catch ex As FormatException
                    unreadable(req.PoPaymentImportEntries.Count) = "Line " & (i + 1) & " cannot be read: " & ex.Message
                    req.PoPaymentImportEntries.Add(New POPaymentImportDataDto)
                End Try
            Next
            Dim result As POPaymentImportResultDto = ImportPayments(req)
            For Each kv In unreadable
                result.PoPaymentImportEntry(kv.Key).ValidatedMsgs.Insert(0, New POPaymentImportMsgDto With {.PoPaymentImportMsg = kv.Value})
            Next
            Return result
        End Function

        Private Function ParseDate(ByVal s As String) As Date?
            Dim d As Date
            If Date.TryParseExact(s, {"MM/dd/yyyy", "M/d/yyyy", "yyyy-MM-dd", "MMddyyyy", "yyyyMMdd"}, Inv, DateTimeStyles.None, d) Then Return d
            Return Nothing
        End Function

        ''' <summary>
        ''' The entry with its check: the PO and its open account line exist, the type is P or F, the invoice date and a
        ''' positive amount are given, flags are Y/N, the batch is open, and the liquidation (with the entries before it)
        ''' stays within what is still encumbered on the line.
        ''' </summary>
        Private Function Check(ByVal e As POPaymentImportDataDto, ByVal di As Integer, ByVal yr As Integer, ByVal batch As Integer,
                               ByVal liquidated As Dictionary(Of String, Decimal)) As POPaymentImportEntryResultDto
            Dim x As New POPaymentImportEntryResultDto With {.PoNo = e.PoNo, .AcctLine = e.AcctLine, .PaymentType = e.PaymentType, .InvoiceDate = e.InvoiceDate,
                .InvDescription = e.InvDescription, .PaymentDueDate = e.PaymentDueDate, .PaymentAmt = e.PaymentAmt, .LiquidateAmt = e.LiquidateAmt,
                .UseTaxFlag = e.UseTaxFlag, .Flag1099 = e.Flag1099, .DiscountFlag = e.DiscountFlag, .DiscountPct = e.DiscountPct, .AddressNo = e.AddressNo,
                .SeparateCheckFlag = e.SeparateCheckFlag}
            Dim msgs As New List(Of String)
            Dim key As String = Nothing, before As Decimal = 0D
            Dim d2 As String = di.ToString("00"), y2 As String = Yr2(yr), po As String = e.PoNo.ToString("000000"), line As String = CInt(e.AcctLine).ToString("0000")
            Dim header As PO_HEADER = Table("PO_HEADER").Select(Function(l) New PO_HEADER(l)).FirstOrDefault(Function(h) h.PohxDist = d2 AndAlso h.PohxYear = y2 AndAlso h.PohxNo = po)
            If header Is Nothing Then
                msgs.Add("PO " & po & " not found")
            Else
                Dim detail As PO_DETAIL = Table("PO_DETAIL").Select(Function(l) New PO_DETAIL(l)).
                    FirstOrDefault(Function(p) p.PodxDist = d2 AndAlso p.PodxYear = y2 AndAlso p.PodxNo = po AndAlso p.PodxAtLine = line)
                If detail Is Nothing Then
                    msgs.Add("Account line " & CInt(e.AcctLine) & " not found on PO " & po)
                ElseIf detail.PodxAtStat = "C" Then
                    msgs.Add("Account line " & CInt(e.AcctLine) & " of PO " & po & " is closed")
                Else
                    key = po & line
                    Dim done As Decimal = CDec(Table("PO_PAYMENT").Select(Function(l) New PO_PAYMENT(l)).
                        Where(Function(p) p.DiNo = d2 AndAlso p.YrNo = y2 AndAlso p.No = po AndAlso p.Line = line).Sum(Function(p) p.Liq))
                    before = If(liquidated.ContainsKey(key), liquidated(key), 0D)
                    If e.LiquidateAmt + before > CDec(detail.PodxAtAmt) - done Then
                        msgs.Add("Liquidation " & e.LiquidateAmt.ToString("0.00", Inv) & " exceeds the open encumbrance " & (CDec(detail.PodxAtAmt) - done - before).ToString("0.00", Inv) & " of the line")
                    End If
                End If
            End If
            If Not {"P", "F"}.Contains(If(e.PaymentType, "").Trim.ToUpperInvariant) Then msgs.Add("Payment type must be P or F")
            If Not e.InvoiceDate.HasValue Then msgs.Add("Invoice date is required")
            If e.PaymentAmt <= 0D Then msgs.Add("Payment amount must be greater than zero")
            For Each flag In {New With {.Name = "Use tax", .Value = e.UseTaxFlag}, New With {.Name = "1099", .Value = e.Flag1099},
                              New With {.Name = "Discount", .Value = e.DiscountFlag}, New With {.Name = "Separate check", .Value = e.SeparateCheckFlag}}
                If Not {"", "Y", "N"}.Contains(If(flag.Value, "").Trim.ToUpperInvariant) Then msgs.Add(flag.Name & " flag must be Y or N")
            Next
            If batch > 0 Then
                Dim b As BATCH = Table("BATCH").Select(Function(l) New BATCH(l)).FirstOrDefault(Function(t) t.DiNo = d2 AndAlso t.YrNo = y2 AndAlso t.No = batch.ToString("0000"))
                If b Is Nothing OrElse b.Status <> "O" Then msgs.Add("Batch " & batch.ToString("0000") & " is not open")
            End If
            ' Only an entry that passes takes its liquidation from what is left for the entries after it.
            If msgs.Count = 0 AndAlso key IsNot Nothing Then liquidated(key) = before + e.LiquidateAmt
            x.ValidatedMsgs.AddRange(msgs.Select(Function(m) New POPaymentImportMsgDto With {.PoPaymentImportMsg = m}))
            x.Validated = msgs.Count = 0
            Return x
        End Function

        ''' <summary>Adds the payment to PO_PAYMENT as the line's next sequence number.</summary>
        Private Sub Post(ByVal x As POPaymentImportEntryResultDto, ByVal di As Integer, ByVal yr As Integer, ByVal batch As Integer)
            Dim d2 As String = di.ToString("00"), y2 As String = Yr2(yr), po As String = x.PoNo.ToString("000000"), line As String = CInt(x.AcctLine).ToString("0000")
            Dim header As PO_HEADER = Table("PO_HEADER").Select(Function(l) New PO_HEADER(l)).First(Function(h) h.PohxDist = d2 AndAlso h.PohxYear = y2 AndAlso h.PohxNo = po)
            Dim payments As List(Of String) = Table("PO_PAYMENT")
            Dim seq As Integer = payments.Select(Function(l) New PO_PAYMENT(l)).Where(Function(q) q.DiNo = d2 AndAlso q.YrNo = y2 AndAlso q.No = po AndAlso q.Line = line).
                Select(Function(q) CInt(Val(q.SeqNo))).DefaultIfEmpty(0).Max() + 1
            Dim user As String = TELTANORSystem.TELTANORNetBase.TELTANORClass.UserName
            Dim p As New PO_PAYMENT("")
            p.DiNo = d2 : p.YrNo = y2 : p.No = po : p.Line = line : p.SeqNo = seq.ToString("0000") : p.Status = x.PaymentType.Trim.ToUpperInvariant
            p.Kind = "P" : p.Flag = "N" : p.Amount = CDbl(x.PaymentAmt) : p.Liq = CDbl(x.LiquidateAmt)
            p.Pm1099 = YN(x.Flag1099) : p.DiscountFlag = YN(x.DiscountFlag) : p.DiscountPct = CDbl(If(x.DiscountPct, 0D))
            p.InvNo = x.InvDescription : p.ViInv = x.InvDescription : p.InvDate = x.InvoiceDate.Value
            p.PaymentDueDate = If(x.PaymentDueDate, Date.Today) : p.DateEnt = Date.Today : p.Batch = batch : p.Hold = "N"
            p.ViDi = d2 : p.ViVe = header.PohxVeNo : p.VeAddrNo = x.AddressNo.ToString("00") : p.RefDist = d2 : p.RefYear = y2 : p.OverrideTrans = "N"
            p.AuditDate = Date.Today : p.AuditId = Left(user, 4) : p.AuditTime = CInt(Date.Now.ToString("HHmmss00", Inv))
            payments.Add(p.AsString)
            x.Posted = True
        End Sub

        Private Function YN(ByVal flag As String) As String
            Return If(If(flag, "").Trim.ToUpperInvariant = "Y", "Y", "N")
        End Function
#End Region

    End Module

End Namespace
