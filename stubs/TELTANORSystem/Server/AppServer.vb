' Stand-in for the application server that can't be had: it keeps the tables of Server/data/*.txt in
' memory for the run and answers the program's requests from them.
' Tables of the server's own (plain fixed-width lines): COUNTER.txt (di2 yr2 type2 next6 desc30: next number per
' transaction type, PV TC CM LB RC EP), SOFTDATE.txt (fy2 softwareDate8 rangeFrom8 rangeTo8), PSEUDOCODE.txt
' (di2 yr2 code24 acct40), VENDOR_ADDR.txt (282, the 50.04 reply layout), VENDOR_HOLD.txt (407, the 52.11 reply layout),
' BATCH_ENV.txt (47, the 02.08 reply layout), NOTES.txt, E542CF.txt, E542ED.txt (see their handlers). Record tables are
' described at the top of Databases/GLDSYS/*.vb. Handlers: ReferenceHandlers (shared lookups and checks),
' TransactionHandlers (PV TC LB CM), PaymentHandlers (RC EP CL PO reads), SaveHandlers, MaintenanceHandlers, YearEndHandlers,
' AttachmentHandlers.
Imports System.IO
Imports TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures
Imports TELTANORSystem.TELTANORNetBase

Namespace TELTANORSystem.Server

    ''' <summary>One message of the server's answer.</summary>
    Public Class ServerReply
        Public Header As TELTANORSocketProxy.MessageHeaderNET
        Public Info As String
        Public Status As TELTANORSocketProxy.ServerRequestStatus
    End Class

    ''' <summary>A request as a handler sees it: for a multi-part save, Header is part 01 and Parts the 02 messages.</summary>
    Public Class ServerRequest
        Public Task As ServerTaskInfo
        Public Command As ServerCommandInfo
        Public Header As String = ""
        Public Parts As New List(Of ServerCommandInfo)

        Public ReadOnly Property Key As String
            Get
                Return Task.ToString & "." & Command.Command & "." & Command.Option1
            End Get
        End Property

        Public ReadOnly Property Parms As String
            Get
                Return Command.Parameters
            End Get
        End Property

        ''' <summary>The 02 parts joined.</summary>
        Public ReadOnly Property Data As String
            Get
                Return String.Concat(Parts.Select(Function(p) p.Parameters))
            End Get
        End Property

        ''' <summary>Characters <paramref name="start"/> (1-based) to start+len-1 of the parameters, blank-padded.</summary>
        Public Function Fld(ByVal start As Integer, ByVal len As Integer) As String
            Return Mid(Parms.PadRight(start + len), start, len)
        End Function
    End Class

    Partial Public NotInheritable Class AppServer

        Private Shared _current As AppServer
        Private Shared _dataFolder As String
        Private ReadOnly _tables As New Dictionary(Of String, List(Of String))(StringComparer.OrdinalIgnoreCase)
        Private ReadOnly _handlers As New Dictionary(Of String, Func(Of ServerRequest, List(Of ServerReply)))
        Private ReadOnly _pending As New Dictionary(Of String, ServerRequest)

        ''' <summary>Commands sent in parts (Option2 01 header, 02 data, 03 end); only part 03 is answered, except 16.01's part 01.</summary>
        Private Shared ReadOnly MultiPart As String() = {"AP.03.02", "AP.03.03", "AP.04.02", "AP.04.03", "AP.05.02", "AP.05.03", "AP.06.02", "AP.06.03",
            "AP.07.02", "AP.07.03", "AP.07.04", "AP.07.06", "AP.08.02", "AP.08.03", "AP.08.04", "AP.10.08", "AP.11.02", "AP.11.03", "AP.14.02",
            "AP.16.01", "GLD.18.11"}

        ''' <summary>
        ''' The folder of the tables: DATA=&lt;folder&gt; on the command line, else Server/data beside this assembly.
        ''' </summary>
        Public Shared Property DataFolder As String
            Get
                If String.IsNullOrEmpty(_dataFolder) Then
                    For Each arg As String In Environment.GetCommandLineArgs()
                        If arg.StartsWith("DATA=", StringComparison.OrdinalIgnoreCase) Then _dataFolder = arg.Substring(5)
                    Next
                    ' The program's own arguments (EntryPoint.main(args), as the tests start it) are not the process's.
                    If String.IsNullOrEmpty(_dataFolder) Then _dataFolder = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.CmdLineValue("DATA")
                    If String.IsNullOrEmpty(_dataFolder) Then
                        _dataFolder = Path.Combine(Path.GetDirectoryName(GetType(AppServer).Assembly.Location), "Server", "data")
                    End If
                End If
                Return _dataFolder
            End Get
            Set(ByVal value As String)
                _dataFolder = value
                _current = Nothing
            End Set
        End Property

        ''' <summary>The server of this run; its tables are loaded on first use.</summary>
        Public Shared ReadOnly Property Current As AppServer
            Get
                If _current Is Nothing Then _current = New AppServer(DataFolder)
                Return _current
            End Get
        End Property

        ''' <summary>Drops the loaded tables, so the next use reads the data folder again.</summary>
        Public Shared Sub Reset()
            _current = Nothing
        End Sub

        Private Sub New(ByVal folder As String)
            If Directory.Exists(folder) Then
                For Each f As String In Directory.GetFiles(folder, "*.txt")
                    _tables(Path.GetFileNameWithoutExtension(f)) = File.ReadAllLines(f).Where(Function(l) l.Length > 0).ToList()
                Next
            End If
            RegisterReferenceHandlers()
            RegisterTransactionHandlers()
            RegisterPaymentHandlers()
            RegisterSaveHandlers()
            RegisterMaintenanceHandlers()
            RegisterYearEndHandlers()
            RegisterAttachmentHandlers()
        End Sub

        ''' <summary>The records of table <paramref name="name"/> (Server/data/&lt;name&gt;.txt), one line each; changes last for the run.</summary>
        Public Function Table(ByVal name As String) As List(Of String)
            If Not _tables.ContainsKey(name) Then _tables(name) = New List(Of String)
            Return _tables(name)
        End Function

        Private Sub Handle(ByVal key As String, ByVal handler As Func(Of ServerRequest, List(Of ServerReply)))
            _handlers(key) = handler
        End Sub

#Region " Dispatch "

        ''' <summary>Answers one message: buffers parts 01/02 of a multi-part save, else runs the command's handler.</summary>
        Public Function Process(ByVal task As ServerTaskInfo, ByVal command As ServerCommandInfo) As List(Of ServerReply)
            Dim req As New ServerRequest With {.Task = task, .Command = command}
            Dim key As String = req.Key
            Dim shortKey As String = Trim(task.Task_Module) & "." & command.Command & "." & command.Option1
            Try
                If MultiPart.Contains(shortKey) Then
                    Select Case command.Option2
                        Case "01"
                            _pending(key) = New ServerRequest With {.Task = task, .Command = command, .Header = command.Parameters}
                            If shortKey <> "AP.16.01" Then Return New List(Of ServerReply)
                            req.Header = command.Parameters
                        Case "02"
                            If Not _pending.ContainsKey(key) Then _pending(key) = New ServerRequest With {.Task = task, .Command = command}
                            _pending(key).Parts.Add(command)
                            Return New List(Of ServerReply)
                        Case Else
                            If _pending.ContainsKey(key) Then
                                req.Header = _pending(key).Header
                                req.Parts = _pending(key).Parts
                                _pending.Remove(key)
                            End If
                    End Select
                End If
                If _handlers.ContainsKey(key) Then Return _handlers(key)(req)
                Return Answer(req, "04", "Command " & key & " is not available on this server")
            Catch ex As Exception
                Console.Error.WriteLine("AppServer " & key & ": " & ex.ToString)
                Return Answer(req, "04", "Server error: " & ex.Message)
            End Try
        End Function

#End Region

#Region " Replies "

        Private Shared Function Msg(ByVal req As ServerRequest, ByVal status As String, ByVal info As String, ByVal recSize As Integer, ByVal numRecs As Integer) As ServerReply
            Return New ServerReply With {.Header = New TELTANORSocketProxy.MessageHeaderNET(req.Task, req.Command, status, recSize, numRecs),
                                         .Info = If(info, ""), .Status = New TELTANORSocketProxy.ServerRequestStatus(req.Command)}
        End Function

        ''' <summary>Start (01) and the final status with its text.</summary>
        Private Shared Function Answer(ByVal req As ServerRequest, ByVal status As String, Optional ByVal info As String = "") As List(Of ServerReply)
            Return New List(Of ServerReply) From {Msg(req, "01", "", 0, 0), Msg(req, status, info, 0, 0)}
        End Function

        ''' <summary>
        ''' 01, one 02 per record (all padded to the longest), then <paramref name="status"/> carrying that size and the count;
        ''' with no records 01 and <paramref name="emptyStatus"/> with <paramref name="emptyInfo"/>.
        ''' </summary>
        Private Shared Function Records(ByVal req As ServerRequest, ByVal recs As IEnumerable(Of String), Optional ByVal status As String = "03", Optional ByVal info As String = "",
                                        Optional ByVal emptyStatus As String = "04", Optional ByVal emptyInfo As String = "No records found") As List(Of ServerReply)
            Dim list As List(Of String) = recs.ToList
            If list.Count = 0 Then Return Answer(req, emptyStatus, emptyInfo)
            Dim size As Integer = list.Max(Function(r) r.Length)
            Dim replies As New List(Of ServerReply) From {Msg(req, "01", "", 0, 0)}
            For Each r As String In list
                replies.Add(Msg(req, "02", r.PadRight(size), size, 1))
            Next
            replies.Add(Msg(req, status, info, size, list.Count))
            Return replies
        End Function

        ''' <summary>86-character error/warning record: line4 errNo2 msg80.</summary>
        Private Shared Function ErrRec(ByVal line As Integer, ByVal errNo As Integer, ByVal text As String) As String
            Return line.ToString("0000") & errNo.ToString("00") & Left(text & Space(80), 80)
        End Function

#End Region

#Region " Keys, numbers and dates "

        ''' <summary>District as 2 digits ("1", "01", "001" give "01").</summary>
        Friend Shared Function Di(ByVal s As String) As String
            Return CInt(Val(If(s, ""))).ToString("00")
        End Function

        ''' <summary>Year as 2 digits ("25", "2025" give "25").</summary>
        Friend Shared Function Yr(ByVal s As String) As String
            Dim t As String = Trim(If(s, "")).PadLeft(2, "0"c)
            Return Right(t, 2)
        End Function

        Friend Shared Function FullYear(ByVal yr2 As String) As String
            Return (2000 + CInt(Val(yr2))).ToString
        End Function

        ''' <summary>Number as <paramref name="width"/> digits, zero-filled (blank stays blank).</summary>
        Friend Shared Function Z(ByVal s As String, ByVal width As Integer) As String
            If String.IsNullOrWhiteSpace(s) Then Return Space(width)
            Return Right(New String("0"c, width) & Trim(s), width)
        End Function

        Friend Shared Function Ymd(ByVal d As Date) As String
            Return If(d.Year < 1900, "00000000", d.ToString("yyyyMMdd"))
        End Function

        ''' <summary>Amount as <paramref name="width"/> characters in cents (implied 2 decimals), "-" in front when negative.</summary>
        Friend Shared Function Cents(ByVal amount As Double, ByVal width As Integer) As String
            Dim c As Long = CLng(Math.Round(amount * 100))
            If c < 0 Then Return "-" & Math.Abs(c).ToString.PadLeft(width - 1, "0"c)
            Return c.ToString.PadLeft(width, "0"c)
        End Function

        Friend Shared Function FromCents(ByVal s As String) As Double
            Dim t As String = Trim(s)
            Dim neg As Boolean = t.Contains("-")
            Dim v As Double = Val(t.Replace("-", "").Replace("+", "")) / 100
            Return If(neg, -v, v)
        End Function

        ''' <summary>Time of day as HHMMSSss, the audit-time form.</summary>
        Friend Shared Function NowTime() As Integer
            Return CInt(Date.Now.ToString("HHmmss")) * 100
        End Function

        ''' <summary>The audit id the server stamps on a change: the signed-on user's (signon.txt) first four letters.</summary>
        Friend Function AuditUser() As String
            Return Left(If(Table("signon").FirstOrDefault, "").PadRight(4), 4)
        End Function

        ''' <summary>
        ''' Next number of transaction type <paramref name="type"/> from COUNTER (di2 yr2 type2 next6 desc30), moved on by one;
        ''' with no counter, one more than the highest number already used.
        ''' </summary>
        Friend Function NextNumber(ByVal dist As String, ByVal year As String, ByVal type As String, ByVal used As IEnumerable(Of String)) As String
            Dim t As List(Of String) = Table("COUNTER")
            Dim key As String = Di(dist) & Yr(year) & type
            Dim i As Integer = t.FindIndex(Function(l) l.StartsWith(key))
            Dim usedMax As Integer = used.Select(Function(u) CInt(Val(u))).DefaultIfEmpty(0).Max
            Dim n As Integer = usedMax + 1
            If i >= 0 Then
                n = Math.Max(CInt(Val(Mid(t(i), 7, 6))), n)
                t(i) = key & (n + 1).ToString("000000") & Mid(t(i).PadRight(12), 13)
            End If
            Return n.ToString("000000")
        End Function

        ''' <summary>The records of a table read with <paramref name="parse"/>, paired with their line index.</summary>
        Friend Function Rows(Of T)(ByVal table As String, ByVal parse As Func(Of String, T)) As List(Of T)
            Return Me.Table(table).Select(parse).ToList
        End Function

#End Region

    End Class

End Namespace
