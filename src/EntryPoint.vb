' Starts the Accounts Payable client and holds the state the rest of the program shares. main
' registers exception handlers and callbacks, connects through the TELTANORStartup helpers, then
' waits in DoEvents loops for asynchronous replies. Each of two settings requests is released by
' _XDSCB_DoneGettingSettings setting _SettingsReceived, and the masterfile request is released by
' _XDSCB_DoneGettingMF setting _MasterfilesReceived. After checking the user's district/year and
' building the field master table, main runs the main form until it closes. Module-level
' dictionaries, security strings and lazily created form properties stay available to other code,
' as do GetUserSecurity and SplitRecords.
Option Explicit On
Imports System.Text
Imports TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures
Imports TELTANORSystem.TELTANORNetBase
Imports _QCC = TELTANORSystem.TELTANORNetBase
Imports Forms = CybeLia
Imports QSSNETAppPayments = CybeLia

Module EntryPoint
    Friend _TELTANORStartup As New TELTANORStartup()
    Friend _mainForm As frmMain
    Private WithEvents _PreferencesForm As frmPreferences
    ''' <summary>
    ''' Task identity filled in by main (App GLD, Module AP, Task GENERAL) before SetupComms, then
    ''' copied onto the socket proxy.
    ''' </summary>
    Friend _TaskInformation As ServerTaskInfo
    Friend _MySocketProxy As TELTANORSocketProxy
    Friend _Records() As String     'Holds the bytes received (records, lists ...)

    Friend __ServerCallInProgress As Boolean
    ''' <summary>
    ''' Set from the GENERAL/SERVERCALLLOGGING setting in ApplyQCCGlobalSettings, with "N" as the
    ''' default when the setting is absent.
    ''' </summary>
    Friend __ServerCallLoggingEnabled As Boolean
    Friend __ServerCallLog As New StringBuilder

#Region "Class Collections and Variables"

    Friend _GLDSYSDistrictsDictionary As Dictionary(Of String, GlobalServerCalls.GLDSYSDistrict)
    Friend _SecuritySettings As New Dictionary(Of String, String)
    ''' <summary>
    ''' Filled once by GetFieldMasterField1, and only while still empty. Values are cast to
    ''' GLDSYS.M_FIELD_MASTER when read there.
    ''' </summary>
    Friend _FieldMasterDictionary As New Dictionary(Of String, IMasterfileRetriever)
    ''' <summary>
    ''' Rebuilt by GetFieldMasterField1: a blank first row, then one row for each district field id
    ''' that matches a field master entry.
    ''' </summary>
    Friend _dtM_Field_Master As New DataTable("M_FIELD_MASTER")
    ''' <summary>
    ''' Replaced with the PERPAY.DISTRICT masterfile each time _XDSCB_DoneGettingMF runs.
    ''' </summary>
    Friend _PERPAYDistrictsDictionary As Dictionary(Of String, IMasterfileRetriever)
    Friend _CSSFDictionary As Dictionary(Of String, IMasterfileRetriever)

#End Region

#Region "Private Variables"
    Private _POQuickViewForm As Forms.frmPOQuickView
    ''' <summary>
    ''' When True, the POQuickViewForm property returns a new form on every read. When False, it
    ''' reuses one cached instance.
    ''' </summary>
    Private _POQuickViewAllowMultipleForms As Boolean = True
    Private _POPaymentsXForm As Forms.frmPOPaymentsX

    ''' <summary>
    ''' These three colors start empty and are set at the top of main, before any form is created.
    ''' </summary>
    Public Fixed_Column_Color As System.Drawing.Color = New System.Drawing.Color
    Public Editable_Column_Color_Odd As System.Drawing.Color = New System.Drawing.Color
    Public Editable_Column_Color_Even As System.Drawing.Color = New System.Drawing.Color

    ''' <summary>
    ''' Startup handshake flags. main resets _SettingsReceived before each settings request and
    ''' spins until the settings callback sets it. _MasterfilesReceived ends the masterfile wait.
    ''' </summary>
    Private _SettingsReceived As Boolean = False
    Private _ReadyToShowForm As Boolean = False
    Private _MasterfilesReceived As Boolean = False
    Private _SendReadyReceived As Boolean = False
    Private _InfoReturned As Boolean = False
    ''' <summary>
    ''' Only used to build the "Requesting Masterfiles 1 of N" progress text; LoadMasterFiles sets
    ''' it to 1.
    ''' </summary>
    Private _noOfMasterfileRequested As Integer = 0

#End Region

#Region "Constants"

    ''' <summary>
    ''' Process exit codes. The exception handlers pass EXIT_ABNORMAL to Environment.Exit.
    ''' </summary>
    Public Const EXIT_NORMAL As Integer = 0
    Public Const EXIT_ABORTIVE As Integer = -1
    Public Const EXIT_ABNORMAL As Integer = -2
    Friend Const EMP_EXT_REF_LEN = 6

    Friend Const TREE_SUBMENU = 0
    Friend Const TREE_SUBMENU_D = 1
    Friend Const TREE_LOCKED = 2
    Friend Const TREE_LOCKED_D = 3
    Friend Const TREE_NOACCESS = 4
    Friend Const TREE_NOACCESS_D = 5
    Friend Const TREE_REGULAR = 6
    Friend Const TREE_REGULAR_D = 7
    Friend Const TREE_SELECTED = 8
    Friend Const TREE_SELECTED_D = 9
    Friend Const TREE_EXPAND = 10
    Friend Const TREE_EXPAND_D = 11
    Friend Const TREE_COLLAPSE = 12
    Friend Const TREE_COLLAPSE_D = 13
    Friend Const TREE_MACRONODE = 14

#End Region

#Region "Security Constants"
    ''' <summary>
    ''' Request names passed to TELTANORClass.ProcessRequestForUSERSEC. They also serve as keys in
    ''' _SecuritySettings, except CHGDIS0/CHGDIS1, whose results are joined and stored under CHGDIS.
    ''' </summary>
    Friend Const CHGDIS0 As String = "CHGDIS0"
    Friend Const CHGDIS1 As String = "CHGDIS1"
    Friend Const CHGDIS As String = "CHGDIS"
    Friend Const EMPMASK As String = "EMPMASK"
    Friend Const GUIEMPID As String = "GUIEMPID"
    Friend Const GETEMX As String = "GETEMX"
    Friend Const PP0002KC As String = "PP0002KC"
    Friend Const APPTCD As String = "APPTCD"
#End Region

    Public ReadOnly Property PreferencesForm() As frmPreferences
        Get
            ' Creates a fresh form after the previous one was closed and disposed, so callers
            ' never receive a disposed instance. Assigning the WithEvents field also rewires the
            ' preference-change handlers below.
            If _PreferencesForm Is Nothing OrElse _PreferencesForm.IsDisposed Then
                _PreferencesForm = New frmPreferences
            End If
            Return _PreferencesForm
        End Get
    End Property

    Public ReadOnly Property POQuickViewForm() As frmPOQuickView
        Get
            Try
                ' Any exception while constructing the form makes the property return Nothing, so
                ' callers must check the result before showing it.
                If _POQuickViewAllowMultipleForms Then
                    Return New frmPOQuickView(_POQuickViewInfo)
                Else
                    If _POQuickViewForm Is Nothing OrElse _POQuickViewForm.IsDisposed Then
                        _POQuickViewForm = New frmPOQuickView(_POQuickViewInfo)
                    End If
                    Return _POQuickViewForm
                End If
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    Public ReadOnly Property POPaymentsXForm() As Forms.frmPOPaymentsX
        Get
            ' Same lazy pattern as PreferencesForm: one instance, recreated only when missing or
            ' disposed.
            If _POPaymentsXForm Is Nothing OrElse _POPaymentsXForm.IsDisposed Then
                _POPaymentsXForm = New Forms.frmPOPaymentsX
            End If
            Return _POPaymentsXForm
        End Get
    End Property

    ''' <summary>
    ''' Logs the exception first, so it is recorded even if the user answers No to every prompt. The
    ''' user may then send it and view its details, and is asked whether to exit. Answering No to
    ''' the last prompt leaves the process running.
    ''' </summary>
    Private Sub TELTANORUnhandledExceptionHandler(ByVal sender As Object, ByVal e As System.UnhandledExceptionEventArgs)
        Try
            Dim EXCP As Exception
            Dim s As String
            Dim msg As String
            ' CType throws when ExceptionObject is not an Exception. That lands in the Catch,
            ' which exits at once with EXIT_ABNORMAL.
            EXCP = CType(e.ExceptionObject, Exception)

            s = TELTANORExceptionManager.GetExceptionDetail(EXCP)
            msg = "An exception has occurred in the program. " + vbCrLf + vbCrLf + _
                  "Would you like to let Contoso know about this?" + vbCrLf + vbCrLf
            TELTANORExceptionManager.LogException(EXCP, False)
            If MsgBox(msg, MsgBoxStyle.Critical + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                TELTANORExceptionManager.EmailException(EXCP)
                If MsgBox("Would you like to see the exception information?", MsgBoxStyle.Information + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    MsgBox("Exception Information:" + vbCrLf + vbCrLf + s + vbCrLf, MsgBoxStyle.Information)
                End If
            End If
            If MsgBox("Would you like to close the program? (Recommended)", MsgBoxStyle.Information + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Environment.Exit(EXIT_ABNORMAL)
            End If
        Catch ex As Exception
            ' Any failure while reporting ends the process instead of letting a second exception
            ' escape the handler.
            Environment.Exit(EXIT_ABNORMAL)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as the unhandled-exception handler, for exceptions raised on the UI thread. Here
    ''' the exception comes straight from e.Exception, so no cast is needed.
    ''' </summary>
    Private Sub TELTANORThreadExceptionHandler(ByVal sender As Object, ByVal e As System.Threading.ThreadExceptionEventArgs)
        Try
            Dim EXCP As Exception
            Dim s As String
            Dim msg As String

            EXCP = e.Exception
            s = TELTANORExceptionManager.GetExceptionDetail(EXCP)
            msg = "An exception has occurred in the program. " + vbCrLf + vbCrLf + _
                  "Would you like to let Contoso know about this?" + vbCrLf + vbCrLf
            TELTANORExceptionManager.LogException(EXCP, False)

            If MsgBox(msg, MsgBoxStyle.Critical + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                TELTANORExceptionManager.EmailException(EXCP)
                If MsgBox("Would you like to see the exception information?", MsgBoxStyle.Information + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    MsgBox("Exception Information:" + vbCrLf + vbCrLf + s + vbCrLf, MsgBoxStyle.Information)
                End If
            End If
            If MsgBox("Would you like to close the program? (Recommended)", MsgBoxStyle.Information + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Environment.Exit(EXIT_ABNORMAL)
            End If
        Catch ex As Exception
            Environment.Exit(EXIT_ABNORMAL)
        End Try
    End Sub

#Region "Static Class Variables"
#End Region

#Region "Class Call Back Classes"
    ''' <summary>
    ''' Callback objects registered with TELTANORGlobal in main. Their events drive the handlers at
    ''' the end of this module, e.g. _XDSCB raises DoneGettingSettings and DoneGettingMF.
    ''' </summary>
    Friend WithEvents _SCB As New MySocketCallBack
    Friend WithEvents _XDSCB As New MyXDSCallBack
    Friend WithEvents _STCB As New MyServerTimerCallBack
    Friend WithEvents _SSCB As New MyServerStatusCallBack
#End Region

#Region "Server Call Performance"
    Friend __StartedAt, __StartedAtFrmMain, __StartedAtFrmMain2 As Date
    Friend __StartedElapsed1, __StartedElapsed2, __StartedElapsed3, __StartedElapsedTotal As TimeSpan
    Friend __StartedElapsedFrmMain1, __StartedElapsedFrmMain2, __StartedElapsedFrmMain3, __StartedElapsedFrmMainTotal As TimeSpan
    Friend __StartedElapsedAllTotal As TimeSpan
#End Region

#Region "SecuritySetting Variables"
    Friend booServerResponse As Boolean
    Friend strRetMsg As String
    Friend POPYMTUserSec As String
    Friend PVLUUserSec As String
    Friend PVPYMTUserSec As String
    Friend TCPYMTUserSec As String
    Friend BCUPDTUserSec As String 'batch cash update    
    Friend CMPYMTUserSec As String
    Friend LBPYMTUserSec As String
    Friend APTMNTUserSec As String
    Friend RCPYMTUserSec As String
    Friend APYUTXUserSec As String
    Friend APYPMTUserSec As String
    Friend APDCTLUserSec As String
    Friend APPTCDUserSec As String

    'added for AR:2021-00002284 21-044-1(32) HB26 Enhancement - start
    Friend EDD542CFUserSec As String
    Friend EDD542EDUserSec As String
    'added for AR:2021-00002284 21-044-1(32) HB26 Enhancement - end

    Friend APPVIMPUserSec As String
    Friend AAUPDTUserSec As String
#End Region


    Private Sub SetupImageLists()
    End Sub

    ''' <summary>
    ''' Applies the control center's settings read first (QQCC.QCC.GENERAL): server-call logging.
    ''' </summary>
    Private Sub ApplyQCCGlobalSettings()
        ' Reads a setting from the QQCC/QCC/GENERAL request, so it must run after the first
        ' settings wait and before the second GetSettings call.
        __ServerCallLoggingEnabled = HPYesNoToBoolean(QSSXDSProxy.SettingValue("GENERAL", "SERVERCALLLOGGING", "N"))
    End Sub

    <STAThread()> _
    Public Sub main(ByVal cmdArgs() As String)

        ' Registered before anything else, so failures during the rest of startup reach the
        ' exception manager.
        AddHandler AppDomain.CurrentDomain.UnhandledException, AddressOf TELTANORExceptionManager.TELTANORUnhandledApplicationExceptionHandler
        AddHandler Application.ThreadException, AddressOf TELTANORExceptionManager.TELTANORThreadExceptionHandler

        '* Get some colors now
        Fixed_Column_Color = Color.Gainsboro
        Editable_Column_Color_Odd = SystemColors.Info
        Editable_Column_Color_Even = SystemColors.Window
        If cmdArgs.Length > 0 Then
            ' The dictionary is replaced only when parsing succeeds. A failed parse leaves it as
            ' it was, without the PORT/SID defaults.
            If TELTANORCommandLineParser.ParseCmdLineString(Join(cmdArgs, " ")) Then
                TELTANORGlobal.CmdLineDictionary = TELTANORCommandLineParser.GetCmdLineKeyPairs
            End If
        Else
            ' With no arguments, the port and SID come from string resources.
            TELTANORGlobal.CmdLineDictionary.Add("PORT", TELTANORGlobal.GetTELTANORStringRes("PORT"))
            TELTANORGlobal.CmdLineDictionary.Add("SID", TELTANORGlobal.GetTELTANORStringRes("SID"))
        End If
        ' The main form is created and registered before communication is set up, so TELTANORClass
        ' and TELTANORGlobal can refer to it during startup.
        _mainForm = New frmMain
        TELTANORClass.RegisterMainForm(_mainForm)
        TELTANORGlobal.RegisterTerminator(_mainForm)
        TELTANORGlobal.RegisterSocketCallBack(_SCB)
        TELTANORGlobal.RegisterXDSCallBack(_XDSCB)
        TELTANORGlobal.RegisterServerTimerCallBack(_STCB)
        TELTANORGlobal.RegisterClientServerStatusCallBack(_SSCB)
        TELTANORGlobal.ApplicationFriendlyName = "Accounts Payable"
        '* Show progress bar at upper right.
        TELTANORGlobal.UpdateProgressIcon(TELTANORGlobal.GetTELTANORIcon("icoGLAPPLICATION24"))
        TELTANORGlobal.ShowProgress(TELTANORGlobal.ApplicationFriendlyName, "Initializing...", 10, True)
        TELTANORStartup.TELTANORStartUp(False, 9, -1)
        TELTANORStartup.SetupQCC()
        ' The status line is only added when some form is already open to show it.
        If Application.OpenForms.Count > 0 Then TELTANORGlobal.AddStatus(1, "Setup communication to TELTANORControlCenter")

        With _TaskInformation
            .Task_App = "GLD"
            .Task_Module = "AP"
            .Task_Task = "GENERAL"
        End With
        ' Opens the connection using the task info above. The resulting client socket is then kept
        ' in _MySocketProxy and given the same task info.
        _TELTANORStartup.SetupComms(_TaskInformation, "QFINANCE", "APPAYMENT")
        _MySocketProxy = TELTANORStartup.ClientSocket
        _MySocketProxy.TaskInfo = _TaskInformation
        Application.DoEvents()
        TELTANORGlobal.ShowProgress(TELTANORGlobal.ApplicationFriendlyName, "Requesting settings from XDS ...", 81, True)
        '* Get settings first
        _SettingsReceived = False
        TELTANORStartup.GetSettings(TELTANORClass.UserName, "QQCC", "QCC", "GENERAL", "", False, False)
        Do While _SettingsReceived = False
            Application.DoEvents()
        Loop
        ApplyQCCGlobalSettings()
        ' The second request, for GLD/APPMT/GENERAL, reuses the same flag and handler. That is why
        ' the two requests must run in order rather than overlap.
        _SettingsReceived = False
        TELTANORStartup.GetSettings(TELTANORClass.UserName, "GLD", "APPMT", "GENERAL", "", False, False)
        Application.DoEvents()
        TELTANORGlobal.ShowProgress(TELTANORGlobal.ApplicationFriendlyName, "Waiting for settings ...", 84, True)
        Do While _SettingsReceived = False
            Application.DoEvents()
        Loop
        TELTANORGlobal.ShowProgress(TELTANORGlobal.ApplicationFriendlyName, "Applying settings ...", 86, True)
        Application.DoEvents()
        ' Runs only after both settings replies have arrived.
        _mainForm.ApplySettings()

        Application.DoEvents()
        TELTANORGlobal.ShowProgress(TELTANORGlobal.ApplicationFriendlyName, "Done with settings ...", 87, True)
        '* Get user security
        TELTANORGlobal.ShowProgress(TELTANORGlobal.ApplicationFriendlyName, "Requesting UserSec from XDS ...", 90, True)
        '* Intialize all security setting objects.
        _USERSEC_AAUPDT.Initialize()
        _USERSEC_APPVIMP.Initialize()
        _USERSEC_APPOIMP.Initialize()
        _USERSEC_GLNOTEPM.Initialize()
        _USERSEC_GLNOTEPO.Initialize()
        _USERSEC_GLNOTERQ.Initialize()
        Application.DoEvents()
        TELTANORGlobal.ShowProgress(TELTANORGlobal.ApplicationFriendlyName, "Received User Security. Setting up main form ...", 93, True)
        Application.DoEvents()
        TELTANORGlobal.ShowProgress(TELTANORGlobal.ApplicationFriendlyName, "Requesting District Record ...", 96, True)
        ' Sends the masterfile request. The wait below is released when the reply is processed in
        ' _XDSCB_DoneGettingMF.
        LoadMasterFiles()
        Application.DoEvents()
        TELTANORGlobal.ShowProgress(TELTANORGlobal.ApplicationFriendlyName, "Waiting for Masterfiles ...", 97, True)

        ' Only _XDSCB_DoneGettingMF ends this wait. GetFieldMasterField1 also sets the flag, but
        ' it runs after this loop. If the handler throws, it logs the error and still sets the
        ' flag, so this loop ends.
        Do While _MasterfilesReceived = False
            Application.DoEvents()
        Loop
        '* Get districtYear record 
        If objDistrict.GlDiNo Is Nothing Then
            objDistrict = GetDistrict(TELTANORClass.UserDiNo, TELTANORClass.UserYear)
            If objDistrict.GlDiNo Is Nothing Then
                MsgBox("This district/year : " & _
                        TELTANORClass.UserDiNo.PadLeft(2, CChar("0")) & "/" & TELTANORClass.UserYear.PadLeft(2, CChar("0")) & " does not exist in District Master " & vbCrLf & "Shutting down...")
                ' End in the Finally block always runs, whether TELTANORCloseQCC succeeds or throws.
                ' Either way the process stops and Exit Sub has no further effect.
                Try
                    TELTANORClass.TELTANORCloseQCC()
                    Exit Sub
                Catch ex As Exception
                    Exit Sub
                Finally
                    End
                End Try
            End If
        End If

        ' Runs after the masterfile wait. It also fetches CurrentDistRecord and sets
        ' _MasterfilesReceived, which is already True by then.
        GetFieldMasterField1()
        TELTANORGlobal.ShowProgress(TELTANORGlobal.ApplicationFriendlyName, "Done Getting District Record.", 98, True)
        TELTANORGlobal.ShowProgress(TELTANORGlobal.ApplicationFriendlyName, "Loading Main Form ...", 100, True)
        frmWait.WaitMessage = "Loading main form, please wait..."
        Try
            ' Failures while showing the wait form are ignored, so startup continues without it.
            If frmWait.Visible = False Then frmWait.Show()
        Catch ex As Exception
        End Try
        SetupImageLists()
        Try
            ' For the QDBI server data type, filling ClientApplicationInfo is skipped. An
            ' exception while filling it is ignored, and execution reaches skipMFE either way.
            If _MySocketProxy.ServerDataType = "QDBI" Then GoTo skipMFE
            With TELTANORGlobal.ClientApplicationInfo
                .ClientID = TELTANORClass.CID
                .ServerUserName = TELTANORClass.ServerUserName
                .UserName = TELTANORClass.UserName
                .UserDiNo = TELTANORClass.UserDiNo
                .UserYear = TELTANORClass.UserYear
                .UserSite = TELTANORClass.UserSite
                .AppExeName = My.Application.Info.AssemblyName
                .AppFriendlyName = TELTANORGlobal.ApplicationFriendlyName
                .Server = TELTANORClass.Server
                .Port = TELTANORClass.Port
                .ServerDataType = _MySocketProxy.ServerDataType
                .AppID = TELTANORGlobal.AppName
                .ModID = TELTANORGlobal.ModuleName
            End With
        Catch ex As Exception

        End Try
skipMFE:

        ' The REST base URL is set up before the message loop starts, so any form opened from the
        ' main form already has it.
        QSSNETAppPayments.GlobalAPICalls.InitializeRestClientBaseUrl()

        ' Blocks until the main form closes; main ends when this returns.
        Application.Run(_mainForm)

    End Sub

    Friend Sub ShowAbout()
        TELTANORSystem.GUI.GlobalDialogs.TELTANORAbout.LaunchAbout()
    End Sub

    ''' <summary>
    ''' Spins, pumping messages, until the caller's flag becomes True, then always returns True.
    ''' Because the flag is passed ByRef, a module field passed here is seen as event handlers
    ''' change it. There is no timeout.
    ''' </summary>
    Friend Function ServerResponse(ByRef BooToCheckFor As Boolean) As Boolean
        Do While BooToCheckFor = False
            Application.DoEvents()
        Loop
        Return True
    End Function

    Friend Sub GetUserSecurity()
        Dim Str As String = Nothing
        Dim ChrArray() As Char = New Char(99) {}
        ' Only the first 50 characters of each of the two CHGDIS replies are kept, giving a
        ' district string of up to 100 characters.
        Str = TELTANORClass.ProcessRequestForUSERSEC(CHGDIS0, 1, 70)

        Dim DiNoSecurity As New StringBuilder((Mid(Str, 1, 50)), 100)
        Str = TELTANORClass.ProcessRequestForUSERSEC(CHGDIS1, 1, 70)
        ' Load District Security
        DiNoSecurity.Append(Mid(Str, 1, 50))
        ' Always grants the user's own district: for UserDiNo "07", character index 7 becomes "Y".
        ' An index at or beyond the builder's length throws ArgumentOutOfRangeException.
        DiNoSecurity.Chars(CInt(TELTANORClass.UserDiNo)) = "Y"c

        Str = TELTANORClass.ProcessRequestForUSERSEC(EMPMASK, 1, 70)
        Dim EmpMaskSecurity As New StringBuilder(Str)
        Str = TELTANORClass.ProcessRequestForUSERSEC(GUIEMPID, 1, 70)
        Dim EmpGUISecurity As New StringBuilder(Str)
        Str = TELTANORClass.ProcessRequestForUSERSEC(GETEMX, 1, 70)
        Dim EmpGETEMXSecurity As New StringBuilder(Str)

        Str = TELTANORClass.ProcessRequestForUSERSEC(PP0002KC, 1, 70)
        Dim POPYMTSecurity As New StringBuilder(Str)

        Str = TELTANORClass.ProcessRequestForUSERSEC(EntryPoint.APPTCD, 1, 70)
        Dim APPTCD As New StringBuilder(Str)

        ' For each key the entry is added if missing, otherwise replaced when it differs. In every
        ' case the key ends up holding the latest string.
        With _SecuritySettings
            '--
            If .ContainsKey(CHGDIS) Then
                Dim x As String = .Item(CHGDIS)
                If x <> DiNoSecurity.ToString Then
                    .Item(CHGDIS) = DiNoSecurity.ToString
                End If
            Else
                .Add(CHGDIS, DiNoSecurity.ToString)
            End If
            '--
            If .ContainsKey(EMPMASK) Then
                Dim x As String = .Item(EMPMASK)
                If x <> EmpMaskSecurity.ToString Then
                    .Item(EMPMASK) = EmpMaskSecurity.ToString
                End If
            Else
                .Add(EMPMASK, EmpMaskSecurity.ToString)
            End If

            If .ContainsKey(GUIEMPID) Then
                Dim x As String = .Item(GUIEMPID)
                If x <> EmpGUISecurity.ToString Then
                    .Item(GUIEMPID) = EmpGUISecurity.ToString
                End If
            Else
                .Add(GUIEMPID, EmpGUISecurity.ToString)
            End If

            If .ContainsKey(GETEMX) Then
                Dim x As String = .Item(GETEMX)
                If x <> EmpGETEMXSecurity.ToString Then
                    .Item(GETEMX) = EmpGETEMXSecurity.ToString
                End If
            Else
                .Add(GETEMX, EmpGETEMXSecurity.ToString)
            End If

            If .ContainsKey(PP0002KC) Then
                Dim x As String = .Item(PP0002KC)
                If x <> POPYMTSecurity.ToString Then
                    .Item(PP0002KC) = POPYMTSecurity.ToString
                End If
            Else
                .Add(PP0002KC, POPYMTSecurity.ToString)
            End If

            If .ContainsKey(EntryPoint.APPTCD) Then
                Dim x As String = .Item(EntryPoint.APPTCD)
                If x <> APPTCD.ToString Then
                    .Item(EntryPoint.APPTCD) = APPTCD.ToString
                End If
            Else
                .Add(EntryPoint.APPTCD, APPTCD.ToString)
            End If

        End With
    End Sub

    Friend Function SplitRecords(ByVal A() As String, ByVal L As Integer) As String()
        ' c is never reset between entries, so pieces from all strings go into one array in input
        ' order. An input with only empty entries returns Nothing, because LR is never
        ' dimensioned.
        Dim c, x As Integer 'c = lines of records is .length, x - start number of bytes
        Dim LR() As String = Nothing
        If A Is Nothing Then Return Nothing
        For n = 0 To UBound(A)
            If Not String.IsNullOrEmpty(A(n)) Then
                x = 1
                ' Length / L is rounded up, so a partial last chunk is kept. Length 25, L 10 gives
                ' 2.5, which rounds to 3 chunks, and the last chunk is 5 characters. Length 35,
                ' L 10 gives 3.5, which rounds to 4 chunks, and the last chunk is 5 characters. L
                ' = 0 makes CInt throw OverflowException.
                For i = 0 To CInt(Math.Ceiling(A(n).Length / L)) - 1
                    c += 1
                    ' The array grows by one slot per piece. Mid is 1-based, which is why x starts
                    ' at 1 and moves forward by L.
                    ReDim Preserve LR(c - 1)
                    LR(c - 1) = Mid(A(n), x, L)
                    x = x + L
                Next
            End If
        Next
        Return LR
    End Function

    ''' <summary>
    ''' Cuts every non-empty string into consecutive pieces of L characters, a shorter last piece
    ''' included, and returns all pieces in one array. With PadLast that shorter piece is filled
    ''' with spaces to L characters. Returns Nothing when A is Nothing, L is below 1 or every
    ''' entry is empty.
    ''' </summary>
    Friend Function SplitRecords(ByVal A() As String, ByVal L As Integer, ByVal PadLast As Boolean) As String()
        Dim LR As New List(Of String)
        If A Is Nothing OrElse L < 1 Then Return Nothing
        For n = 0 To UBound(A)
            If Not String.IsNullOrEmpty(A(n)) Then
                ' Substring is 0-based. For length 25 and L 10, x is 0, 10, 20 and the pieces are
                ' 10, 10 and 5 characters long. PadLast turns the last one into 10 characters.
                For x = 0 To A(n).Length - 1 Step L
                    Dim piece As String = A(n).Substring(x, Math.Min(L, A(n).Length - x))
                    If PadLast Then piece = piece.PadRight(L)
                    LR.Add(piece)
                Next
            End If
        Next
        If LR.Count = 0 Then Return Nothing
        Return LR.ToArray
    End Function

    Private Sub LoadMasterFiles()
        ' One masterfile, PERPAY.DISTRICT, is queued by ADDMF. GetRequestedMF then sends the
        ' queued requests.
        _noOfMasterfileRequested = 1
        TELTANORGlobal.ShowProgress(TELTANORGlobal.ApplicationFriendlyName, "Requesting Masterfiles 1 of " + _noOfMasterfileRequested.ToString + " ...", 96, True)
        QSSXDSProxy.ADDMF("PERPAY.DISTRICT", " ")
        QSSXDSProxy.GetRequestedMF()
    End Sub

    ''' <summary>
    ''' Nothing in gives Nothing out. Otherwise the string is split on "|", so "A|B" gives {"A",
    ''' "B"}.
    ''' </summary>
    Private Function GetArrayOfQPColumnDictionaryKeys(ByVal pDicString As String) As String()
        If pDicString Is Nothing Then
            Return Nothing
        Else
            Return Split(pDicString, "|")
        End If
    End Function

    Private Sub GetFieldMasterField1()
        Dim strFields As New Dictionary(Of String, Object)
        Dim objM_Field_Master As TELTANORSystem.Databases.GLDSYS.M_FIELD_MASTER
        Dim i As Integer

        '* Get District Record 
        CurrentDistRecord = GetDistrict(TELTANORClass.UserDiNo, TELTANORClass.UserYear)
        ' _booDistrictFound is set True only when both district number and year match the user's.
        ' It is never set back to False here.
        If CurrentDistRecord.No = TELTANORClass.UserDiNo AndAlso CurrentDistRecord.YrNo = TELTANORClass.UserYear Then
            _booDistrictFound = True
        End If

        '* First, do field master objects

        If _FieldMasterDictionary.Count = 0 Then
            strFields.Clear()
            QSSXDSProxy.SetupMF("GLDSYS.M_FIELD_MASTER", "FIELD1", strFields, "FieldMnemonic", "No", "YES", "NO VALUE!", "Yes", "Yes", "NO VALUE!", "Yes", "Yes", "NO VALUE!")
            _FieldMasterDictionary = QSSXDSProxy.ReturnMFAsObjectDictionary(strFields, New TELTANORSystem.Databases.GLDSYS.M_FIELD_MASTER, _MySocketProxy.ServerDataType)
            Try
                With _dtM_Field_Master
                    .Clear()
                    .Columns.Clear()
                    .Columns.Add("FieldMnemonic", Type.GetType("System.String"))
                    .Columns.Add("FieldName", Type.GetType("System.String"))
                    .Columns.Add("Description", Type.GetType("System.String"))

                    ' The table always starts with one row of empty strings, ahead of any matched
                    ' fields.
                    Dim AddingRow As DataRow = .NewRow
                    AddingRow.Item("FieldMnemonic") = ""
                    AddingRow.Item("FieldName") = ""
                    AddingRow.Item("Description") = ""
                    .Rows.Add(AddingRow)

                    If _booDistrictFound = True And Not _FieldMasterDictionary Is Nothing Then
                        objM_Field_Master = Nothing
                        ' Checks the 16 field id slots 0 to 15 of the district record, skipping
                        ' blank ones. Each slot adds at most one row, for the first field master
                        ' entry whose trimmed FieldId matches. For example, mnemonic "FND" with
                        ' name "Fund" gives the Description "FND - Fund".
                        For i = 0 To 15
                            If CurrentDistRecord.AcFieldId(i).Trim <> "" Then
                                For Each de As KeyValuePair(Of String, IMasterfileRetriever) In _FieldMasterDictionary
                                    objM_Field_Master = CType(de.Value, TELTANORSystem.Databases.GLDSYS.M_FIELD_MASTER)
                                    If CurrentDistRecord.AcFieldId(i).Trim = objM_Field_Master.FieldId.Trim Then
                                        AddingRow = .NewRow
                                        AddingRow.Item("FieldMnemonic") = objM_Field_Master.FieldMnemonic
                                        AddingRow.Item("FieldName") = objM_Field_Master.FieldName
                                        AddingRow.Item("Description") = objM_Field_Master.FieldMnemonic & " - " & objM_Field_Master.FieldName
                                        .Rows.Add(AddingRow)
                                        Exit For
                                    End If
                                Next
                            End If
                        Next

                    End If
                End With
            Catch ex As Exception
            End Try
        End If
        ' Set whether or not the table was built.
        _MasterfilesReceived = True
        Application.DoEvents()
    End Sub

    Private Sub _XDSCB_DoneGettingMF(ByVal sender As Object) Handles _XDSCB.DoneGettingMF
        Dim NO_OF_MF As Integer = 2
        Dim MFCntr As Integer = 0
        Dim PctComp As Integer = 0
        Dim strFields As New Dictionary(Of String, Object)
        Try
            TELTANORGlobal.ShowProgress(TELTANORGlobal.ApplicationFriendlyName, "Masterfiles received. Processing Masterfiles ...", 10, True)
            strFields.Clear()
            ' The third argument to SetListDisplay is 2 when the trimmed server data type is
            ' "MPE", and 3 otherwise.
            strFields.Add("KeyFieldsNET", QSSXDSProxy.SetListDisplay("No", 1, IIf(Trim(_MySocketProxy.ServerDataType) = "MPE", 2, 3)))
            QSSXDSProxy.SetupMF("PERPAY.DISTRICT", "DISTRICT1", strFields, "No", "No", "Yes", "NO VALUE!", "Yes", "Yes", "NO VALUE!", "Yes", "Yes", "NO VALUE!")
            _PERPAYDistrictsDictionary = QSSXDSProxy.ReturnMFAsObjectDictionary(strFields, New TELTANORSystem.Databases.PERPAY.DISTRICT, _MySocketProxy.ServerDataType)
            MFCntr += 1
            ' With NO_OF_MF = 2, the first masterfile reports 1/2*100 = 50 percent and the second
            ' 100 percent.
            PctComp = CInt((MFCntr / NO_OF_MF) * 100)
            TELTANORGlobal.ShowProgress(TELTANORGlobal.ApplicationFriendlyName, "Received " + MFCntr.ToString + " of " + NO_OF_MF.ToString + " master files..", PctComp, True)

            strFields.Clear()
            QSSXDSProxy.SetupMF("GLDSYS.CSSF_OPTION", "CSSF1", strFields, "CssfDiNo", "No", "YES", "NO VALUE!", "Yes", "Yes", "NO VALUE!", "Yes", "Yes", "NO VALUE!")
            _CSSFDictionary = QSSXDSProxy.ReturnMFAsObjectDictionary(strFields, New TELTANORSystem.Databases.GLDSYS.CSSF_OPTION, _MySocketProxy.ServerDataType)
            MFCntr += 1
            PctComp = CInt((MFCntr / NO_OF_MF) * 100)
            TELTANORGlobal.ShowProgress(TELTANORGlobal.ApplicationFriendlyName, "Received " + MFCntr.ToString + " of " + NO_OF_MF.ToString + " master files..", PctComp, True)

            ' This is the flag that releases the wait in main. It is set here when both masterfile
            ' loads above finish, or in the Catch block below when one of them throws.
            _MasterfilesReceived = True
            Application.DoEvents()
            TELTANORGlobal.ShowProgress(TELTANORGlobal.ApplicationFriendlyName, "Done getting Masterfiles. Launching application ...", 99, True)
        Catch ex As Exception
            TELTANORExceptionManager.LogException(ex, False)
            ' The flag is set even on failure, so main's wait always ends. The dictionaries that
            ' were not reached keep their previous values, or stay Nothing.
            _MasterfilesReceived = True
        End Try
    End Sub

    ''' <summary>
    ''' Handles the reply to both GetSettings calls in main. The handler only signals completion;
    ''' the settings are read later through QSSXDSProxy.SettingValue.
    ''' </summary>
    Private Sub _XDSCB_DoneGettingSettings(ByVal sender As System.Object, ByVal settingsEntry() As TELTANORSystem.TELTANORNetBase.QSSXDSProxy.SettingsEntryNET) Handles _XDSCB.DoneGettingSettings
        '* Done getting settings, could be used to display something on program launch, or setup global settings ...
        _SettingsReceived = True
        Application.DoEvents()
        TELTANORGlobal.ShowProgress(TELTANORGlobal.ApplicationFriendlyName, "Done getting settings. Launching application ...", 85, True)
    End Sub

    ''' <summary>
    ''' The handler body is empty, so socket process-command notifications are ignored.
    ''' </summary>
    Private Sub _SCB_NotifyProcessCommand(ByVal sender As Object, ByRef MH As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy.ServerRequestStatus) Handles _SCB.NotifyProcessCommand
    End Sub

    ''' <summary>
    ''' Forwards a preference change to the PV import form only while that form is loaded; otherwise
    ''' the change is dropped.
    ''' </summary>
    Private Sub _PreferencesForm__PrefChangedPVImportSort() Handles _PreferencesForm._PrefChangedPVImportSort
        If Forms.frmImportPV._IsLoaded Then Forms.frmImportPV.PrefChangedSort()
    End Sub

    Private Sub _PreferencesForm__PrefChangedPVImportVerbose() Handles _PreferencesForm._PrefChangedPVImportVerbose
        If Forms.frmImportPV._IsLoaded Then Forms.frmImportPV.PrefChangedVerbose()
    End Sub


End Module
