' Stand-in for the outside XDS service proxy (QSSXDSProxy), which can't be had. Settings are kept per user in a file
' under TELTANORGlobal.TELTANORPathDataQCCUser; masterfiles come from the stand-in server's tables; security flags
' come from the server's table "security" (Server/data/security.txt).
Imports System.IO

Namespace TELTANORSystem.TELTANORNetBase

    Public NotInheritable Class QSSXDSProxy

        ''' <summary>One stored setting of the user.</summary>
        Public Class SettingsEntryNET
            Public Property Section As String
            Public Property Key As String
            Public Property Value As String

            Public Sub New(ByVal section As String, ByVal key As String, ByVal value As String)
                Me.Section = section
                Me.Key = key
                Me.Value = value
            End Sub
        End Class

        ' security.txt, ACCESS records: 1-8 "ACCESS", 9-18 module, 19-28 program, 29-38 task (blank = the whole
        ' program), 39 enabled (Y/N), 40 access (W = write, R = read only).

        Private Shared ReadOnly _settings As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Private Shared ReadOnly _pendingUpdates As New List(Of SettingsEntryNET)
        Private Shared _settingsScope As String = ""
        Private Shared _settingsFile As String
        Private Shared ReadOnly _requestedMF As New List(Of String)
        Private Shared ReadOnly _requestedSecurity As New Dictionary(Of String, List(Of String))(StringComparer.OrdinalIgnoreCase)
        Private Shared ReadOnly _security As New Dictionary(Of String, List(Of String))(StringComparer.OrdinalIgnoreCase)

        Private Sub New()
        End Sub

#Region "Settings"
        Private Shared Function SettingKey(ByVal section As String, ByVal key As String) As String
            Return _settingsScope & ChrW(9) & section & ChrW(9) & key
        End Function

        Private Shared ReadOnly Property SettingsFile As String
            Get
                If String.IsNullOrEmpty(_settingsFile) Then
                    Dim folder As String = Path.Combine(TELTANORGlobal.TELTANORPathDataQCCUser, "Settings")
                    If Not Directory.Exists(folder) Then Directory.CreateDirectory(folder)
                    _settingsFile = Path.Combine(folder, TELTANORClass.UserName & ".settings.txt")
                    _settings.Clear()
                    If File.Exists(_settingsFile) Then
                        For Each line As String In File.ReadAllLines(_settingsFile)
                            Dim parts() As String = line.Split(ChrW(9))
                            If parts.Length = 4 Then _settings(parts(0) & ChrW(9) & parts(1) & ChrW(9) & parts(2)) = parts(3)
                        Next
                    End If
                End If
                Return _settingsFile
            End Get
        End Property

        ''' <summary>
        ''' Reads the user's settings of application <paramref name="app"/>.<paramref name="module"/>; they become the
        ''' settings SettingValue and AddSettingsUpdate work on. Returns them (TELTANORStartup.GetSettings hands them to
        ''' the XDS callback).
        ''' </summary>
        Friend Shared Function LoadSettings(ByVal user As String, ByVal app As String, ByVal [module] As String, ByVal task As String) As SettingsEntryNET()
            _settingsFile = Nothing
            Dim f As String = SettingsFile
            _settingsScope = Trim(app) & "." & Trim([module]) & "." & Trim(task)
            Dim entries As New List(Of SettingsEntryNET)
            For Each kv As KeyValuePair(Of String, String) In _settings
                Dim parts() As String = kv.Key.Split(ChrW(9))
                If parts(0) = _settingsScope Then entries.Add(New SettingsEntryNET(parts(1), parts(2), kv.Value))
            Next
            Return entries.ToArray()
        End Function

        ''' <summary>The stored value of <paramref name="key"/> in <paramref name="section"/>, or <paramref name="defaultValue"/>.</summary>
        Public Shared Function SettingValue(ByVal section As String, ByVal key As String, Optional ByVal defaultValue As String = "") As String
            Dim f As String = SettingsFile
            Dim value As String = Nothing
            If _settings.TryGetValue(SettingKey(section, key), value) Then Return value
            Return defaultValue
        End Function

        ''' <summary>
        ''' Queues a change, written by UpdateSettings. An empty section and key with <paramref name="description"/>
        ''' "True" queues the clearing of all the application's settings. Returns 0 when queued, -1 when not.
        ''' </summary>
        Public Shared Function AddSettingsUpdate(ByVal section As String, ByVal key As String, ByVal value As String, ByVal description As String, ByVal encrypt As Boolean) As Integer
            If String.IsNullOrEmpty(section) AndAlso String.IsNullOrEmpty(key) Then
                If String.Compare(Trim(description), "True", True) <> 0 Then Return -1
                _pendingUpdates.Add(New SettingsEntryNET(Nothing, Nothing, Nothing))
                Return 0
            End If
            _pendingUpdates.Add(New SettingsEntryNET(section, key, If(value, "")))
            Return 0
        End Function

        ''' <summary>Applies the queued changes and writes the user's settings file.</summary>
        Public Shared Sub UpdateSettings()
            Dim f As String = SettingsFile
            For Each e As SettingsEntryNET In _pendingUpdates
                If e.Section Is Nothing Then
                    For Each k As String In _settings.Keys.Where(Function(x) x.StartsWith(_settingsScope & ChrW(9))).ToList()
                        _settings.Remove(k)
                    Next
                Else
                    _settings(SettingKey(e.Section, e.Key)) = e.Value.Replace(ChrW(9), " ").Replace(vbCr, " ").Replace(vbLf, " ")
                End If
            Next
            _pendingUpdates.Clear()
            File.WriteAllLines(f, _settings.Select(Function(kv) kv.Key & ChrW(9) & kv.Value).ToArray())
        End Sub
#End Region

#Region "Masterfiles"
        ''' <summary>Asks for masterfile <paramref name="name"/> (e.g. "PERPAY.DISTRICT"); GetRequestedMF fetches what was asked for.</summary>
        Public Shared Sub ADDMF(ByVal name As String, ByVal filter As String)
            _requestedMF.Add(name)
        End Sub

        ''' <summary>Fetches the requested masterfiles; the XDS callback's DoneGettingMF follows on the UI thread.</summary>
        Public Shared Sub GetRequestedMF()
            Dim missing As String = _requestedMF.FirstOrDefault(Function(n) MasterfileTable(n).Count = 0)
            _requestedMF.Clear()
            Dim cb As IXDSCallback = TELTANORGlobal.XDSCallBack
            If missing IsNot Nothing Then Throw New InvalidOperationException("Masterfile " & missing & " has no records in " & TELTANORSystem.Server.AppServer.DataFolder)
            If cb IsNot Nothing Then TELTANORGlobal.PostToUI(Sub() cb.XDS_CB_DoneGettingMF(Nothing))
        End Sub

        ''' <summary>The server table of a masterfile: "PERPAY.DISTRICT" is table PERPAY.DISTRICT, else DISTRICT.</summary>
        Private Shared Function MasterfileTable(ByVal name As String) As List(Of String)
            Dim srv As TELTANORSystem.Server.AppServer = TELTANORSystem.Server.AppServer.Current
            Dim full As List(Of String) = srv.Table(name)
            If full.Count > 0 OrElse Not name.Contains(".") Then Return full
            Return srv.Table(name.Substring(name.LastIndexOf("."c) + 1))
        End Function

        ''' <summary>The list-display spec of a masterfile list: field, start and width.</summary>
        Public Shared Function SetListDisplay(ByVal field As String, ByVal start As Integer, ByVal width As Object) As String
            Return field & "," & start.ToString & "," & CStr(width)
        End Function

        ''' <summary>
        ''' Sets up list <paramref name="listName"/> of masterfile <paramref name="name"/> keyed by property
        ''' <paramref name="keyField"/>: <paramref name="fields"/> receives the masterfile's records for
        ''' ReturnMFAsObjectDictionary. The remaining arguments are the list's display options.
        ''' </summary>
        Public Shared Sub SetupMF(ByVal name As String, ByVal listName As String, ByRef fields As Dictionary(Of String, Object), ByVal keyField As String,
                                  ByVal ParamArray displayOptions() As String)
            fields("MFNAME") = name
            fields("MFLIST") = listName
            fields("MFKEY") = keyField
            fields("MFRECORDS") = MasterfileTable(name).ToList()
        End Sub

        ''' <summary>
        ''' The records set up by SetupMF as objects of <paramref name="recordType"/>'s class, each read by its
        ''' FromString, keyed by the trimmed key field (the first record of a key wins).
        ''' </summary>
        Public Shared Function ReturnMFAsObjectDictionary(ByVal fields As Dictionary(Of String, Object), ByVal recordType As Object, ByVal serverDataType As String) As Dictionary(Of String, IMasterfileRetriever)
            Dim result As New Dictionary(Of String, IMasterfileRetriever)
            If fields Is Nothing OrElse Not fields.ContainsKey("MFRECORDS") Then Return result
            For Each rec As String In CType(fields("MFRECORDS"), List(Of String))
                Dim obj As Object = Activator.CreateInstance(recordType.GetType())
                Dim read As Object = obj.FromString(rec, serverDataType)
                If read IsNot Nothing Then obj = read
                Dim key As String = Trim(CStr(CallByName(obj, CStr(fields("MFKEY")), CallType.Get)))
                If Not result.ContainsKey(key) Then result.Add(key, CType(obj, IMasterfileRetriever))
            Next
            Return result
        End Function
#End Region

#Region "Security"
        Private Shared Function SecurityKey(ByVal [module] As String, ByVal program As String) As String
            Return Trim([module]) & "." & Trim(program)
        End Function

        ''' <summary>Asks the service for the user's security records of <paramref name="module"/>/<paramref name="program"/>.</summary>
        Public Shared Sub SecurityRequestForModule(ByVal [module] As String, ByVal program As String)
            Dim recs As New List(Of String)
            For Each rec As String In TELTANORSystem.Server.AppServer.Current.Table("security")
                Dim r As String = rec.PadRight(40)
                If r.StartsWith("ACCESS") AndAlso r.Substring(8, 10).Trim() = Trim([module]) AndAlso r.Substring(18, 10).Trim() = Trim(program) Then recs.Add(r)
            Next
            _requestedSecurity(SecurityKey([module], program)) = recs
        End Sub

        ''' <summary>Takes the records asked for by SecurityRequestForModule as the current ones.</summary>
        Public Shared Sub SecurityRetrieveForModule(ByVal [module] As String, ByVal program As String, Optional ByVal refresh As Boolean = False, Optional ByVal wait As Boolean = False)
            Dim recs As List(Of String) = Nothing
            If _requestedSecurity.TryGetValue(SecurityKey([module], program), recs) Then _security(SecurityKey([module], program)) = recs
        End Sub

        Private Shared Function SecurityRecord(ByVal [module] As String, ByVal program As String, ByVal task As String) As String
            Dim recs As List(Of String) = Nothing
            If Not _security.TryGetValue(SecurityKey([module], program), recs) Then Return Nothing
            Return recs.FirstOrDefault(Function(r) r.Substring(28, 10).Trim() = Trim(task))
        End Function

        ''' <summary>
        ''' The access flag (W or R) of <paramref name="task"/>, blank when the user has none. With
        ''' <paramref name="programLevel"/> the flag of the whole program is returned and the third argument is the
        ''' default when there is none.
        ''' </summary>
        Public Shared Function SecurityRetrieveAccessFlag(ByVal [module] As String, ByVal program As String, ByVal task As String, Optional ByVal programLevel As Boolean = False) As String
            Dim rec As String = SecurityRecord([module], program, If(programLevel, "", task))
            If rec Is Nothing Then Return If(programLevel, task, "")
            Return rec.Substring(39, 1)
        End Function

        ''' <summary>The enabled flag (Y or N) of <paramref name="task"/>, blank when the user has none.</summary>
        Public Shared Function SecurityRetrieveEnabledFlag(ByVal [module] As String, ByVal program As String, ByVal task As String) As String
            Dim rec As String = SecurityRecord([module], program, task)
            If rec Is Nothing Then Return ""
            Return rec.Substring(38, 1)
        End Function
#End Region

    End Class

End Namespace
