Imports TELTANORSystem.TELTANORNetBase

Public Module modGlobal

#Region " Global Variable"


    Public Const HPBUSY As String = "HOURGLASS"
    Public Const HPREADY As String = "DEFAULT"

    Public __GlobalSecurityFlag As String = "R"
    Public __GlobalSecFlagResolved As Boolean = False

#End Region


    ''' <summary>
    ''' Case-insensitive, so "y", "Y" or "True" (a ticked check-box cell's text) gives True; anything else, including
    ''' Nothing, gives False.
    ''' </summary>
    Public Function HPYesNoToBoolean(ByVal JOYESNO As String) As Boolean

        If String.Compare(JOYESNO, "Y", True) = 0 OrElse String.Compare(JOYESNO, "True", True) = 0 Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Like HPYesNoToBoolean, but a flag that is neither "Y" nor "N" (blank, missing or any other
    ''' character) gives defaultValue.
    ''' </summary>
    Public Function HPYesNoToBoolean(ByVal JOYESNO As String, ByVal defaultValue As Boolean) As Boolean
        If String.Compare(Trim(JOYESNO), "Y", True) = 0 Then Return True
        If String.Compare(Trim(JOYESNO), "N", True) = 0 Then Return False
        Return defaultValue
    End Function

#Region " Shared Types"

    ''' <summary>
    ''' Which remembered entry values ChangeReuseValues copies from a data form: the batch, the
    ''' invoice date, the invoice description, or all three.
    ''' </summary>
    Public Enum ReuseChoices
        All = 0
        Batch = 1
        InvoiceDate = 2
        InvoiceDescription = 3
    End Enum

    ''' <summary>
    ''' One problem found while validating a form's lines. LineNo is the grid line it belongs to
    ''' ("" when it is about the whole form); a hard error stops the save, a soft one only warns.
    ''' </summary>
    Public Class ValidationError
        Private _LineNo As String = ""
        Private _Title As String = ""
        Private _Msg As String = ""
        Private _IsHardError As Boolean = False

        Public Sub New()
        End Sub

        Public Sub New(ByVal lineNo As String, ByVal title As String, ByVal msg As String, ByVal isHardError As Boolean)
            _LineNo = lineNo
            _Title = title
            _Msg = msg
            _IsHardError = isHardError
        End Sub

        Public Property LineNo() As String
            Get
                Return _LineNo
            End Get
            Set(ByVal value As String)
                _LineNo = value
            End Set
        End Property

        Public Property Title() As String
            Get
                Return _Title
            End Get
            Set(ByVal value As String)
                _Title = value
            End Set
        End Property

        Public Property Msg() As String
            Get
                Return _Msg
            End Get
            Set(ByVal value As String)
                _Msg = value
            End Set
        End Property

        Public Property IsHardError() As Boolean
            Get
                Return _IsHardError
            End Get
            Set(ByVal value As Boolean)
                _IsHardError = value
            End Set
        End Property

        Public Overrides Function ToString() As String
            If Trim(_LineNo) <> "" Then Return "Line " & Trim(_LineNo) & ": " & _Title & " " & _Msg
            Return _Title & " " & _Msg
        End Function
    End Class

    ''' <summary>
    ''' One 120-character record of the PO quick view reply (type, subtype, line number, special
    ''' subtype and the text itself), as GlobalServerCalls.ProcessPOQuickView stores it.
    ''' </summary>
    Public Structure POQuickViewTextRecord
        Public Type As String
        Public SubType As String
        Public LineNumber As String
        Public SpecialSubType As String
        Public Text As String
    End Structure

#End Region

#Region " Global Data Objects"

    ' One instance of each area's data class for the whole program. The forms and result grids
    ' of an area share it, so a search made from the tree is what the data form pages through.
    Friend _RCData As New RCPYMTInfo
    Friend _BatchData As New BatchInfo
    Friend _POData As New PurchaseOrderInfo
    Friend _APTMNTData As New APTMNTInfo
    Friend _APPTCDData As APPTCDInfo
    Friend _CMData As New CreditMemosInfo
    Friend _TCData As New TravelClaimsInfo
    Friend _LBData As New LiabilitesInfo
    Friend _PVData As New PayVoucherInfo
    Friend _VendorData As New VendorInfo

    ''' <summary>Quick view layout and fonts; frmPOQuickView writes the user's choices back here.</summary>
    Friend _POQuickViewInfo As New POQuickViewSettings

    ''' <summary>Records of the last PO quick view reply, filled by GlobalServerCalls.</summary>
    Friend _POQuickViewText() As POQuickViewTextRecord
    Friend _POQuickViewHasData As Boolean = False

    ''' <summary>The logon district/year record; empty (GlDiNo Nothing) until EntryPoint loads it.</summary>
    Friend objDistrict As New TELTANORSystem.Databases.GLDSYS.DISTRICT
    ''' <summary>The district record last asked for through GetDistrict by a caller that keeps it.</summary>
    Friend CurrentDistRecord As New TELTANORSystem.Databases.GLDSYS.DISTRICT
    Friend _booDistrictFound As Boolean = False

    ''' <summary>Rows of the last PO lookup search; PurchaseOrderInfo turns them into its grid data.</summary>
    Friend _POSearchResults() As TELTANORSystem.GUI.Libraries.POReqLookup.Structures.SearchLayout

    ''' <summary>Most recently used account classes, offered first in the account drop lists.</summary>
    Friend __mruAccounts() As String

    ''' <summary>Topic to messages shown in frmDisplayedMessages; filled by AddDisplayedMessage.</summary>
    Friend _DisplayedMessagesDictionary As New Dictionary(Of String, List(Of String))

#End Region

#Region " User Security Objects"

    ' Task security, loaded by the forms (LoadUserSec) or at start-up (Initialize) from the
    ' 70-character user-security strings.
    Friend _PVLUUserSec As New PVLU
    Friend _PVLURangeUserSec As New PVLURange
    Friend _PVLUListUserSec As New PVLUList
    Friend _BCUPDTUserSec As New BCUPDT
    Friend _APTMNTUserSec As New APTMNT
    Friend _RCPYMTUserSec As New RCPYMT
    Friend _APDCTLUserSec As New APDCTL
    Friend _APPTCDUserSec As New APPTCD
    Friend _EDD542CFUserSec As New EDD542CF
    Friend _EDD542EDUserSec As New EDD542ED
    Friend _CMPYMTUserSec As New CMPYMT
    Friend _TCPYMTUserSec As New TCPYMT
    Friend _LBPYMTUserSec As New LBPYMT
    Friend _PVPYMTUserSec As New PVPYMT
    Friend _APYUTXUserSec As New APYUTX

    Friend _USERSEC_AAUPDT As New UserSecurityManager.USERSEC_AAUPDT
    Friend _USERSEC_APPVIMP As New UserSecurityManager.USERSEC_APPVIMP
    Friend _USERSEC_APPOIMP As New UserSecurityManager.USERSEC_APPOIMP
    Friend _USERSEC_GLNOTEPM As New UserSecurityManager.USERSEC_GLNOTEPM
    Friend _USERSEC_GLNOTEPO As New UserSecurityManager.USERSEC_GLNOTEPO
    Friend _USERSEC_GLNOTERQ As New UserSecurityManager.USERSEC_GLNOTERQ

#End Region

#Region " Run-time Globals"

    ''' <summary>Status of the last server reply seen by MySocketCallBack (3 = done, 4 = error, 5 = warning).</summary>
    Friend lngReturnStat As Long
    Friend strServerReturnMsg As String = ""
    Friend strStatusMessage As String = ""
    ''' <summary>Set by the Stop button; the search loops end their wait when they see it.</summary>
    Friend __StopSearching As Boolean = False
    ''' <summary>Software date of the logon fiscal year, used as the default entry date.</summary>
    Friend __GlobalSoftwareDate As Date = Today
    Friend __AppIcon As Icon

    ' Per-area mode the result grids hand to their data forms.
    Friend _RCMode As TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE
    Friend _CMMode As TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE
    Friend _LBMode As TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE
    Friend _TCMode As TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE
    Friend _POMode As TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE
    Friend _PVMode As TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE
    Friend _APTMNTMode As TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE

    ' District options: use tax rate (2 digits, point, 3 digits: "07250" is 7.25), budget check
    ' and actual balance flags.
    Friend gDefaultTaxRate As String = ""
    Friend _BudCheckFlag As String = ""
    Friend _ActBalFlag As String = ""
    Friend _uAmount As Decimal
    Friend _uTrate As Decimal

    ' PO payment quick pay (from the PO results grid) and the change-payment window's choices.
    Friend _QuickPayPO As Boolean = False
    Friend _QuickPayPOLine As Integer = 0
    Friend frmChangePOPaymentsXUpdateAllSeparateCheck As Boolean = False
    Friend frmChangePOPaymentsXSeparateCheckValue As String = ""
    Friend frmChangePOPaymentsXClosingWithSaveALL As Boolean = False
    Friend frmChangePCL020ClosingWithSaveALL As Boolean = False
    Friend ClearSettingsOnExit As Boolean = False
    Friend _StatusMessageWarningColor As Color = Color.LightSalmon

    ' Editor keyboard options of the control centre (QCC); the local ones are the user's.
    Friend __QCCGlobalSetting_UseSlashToTabBackward As Boolean = False
    Friend __QCCGlobalSetting_UsePlusShiftPlusToTabForwardBackward As Boolean = False
    Friend __QCCGlobalSetting_UseEnterKeyToTabForward As Boolean = False
    Friend __QCCGlobalSetting_UseAsteriskToAddNewRow As Boolean = False
    Friend __QCCGlobalSetting_AutoTabAtTheEndOfEntryFields As Boolean = False

#End Region

#Region " Server Calls"

    Private _DontWaitForServer As Boolean = False

    ''' <summary>
    ''' When True, a request made while another server call is in progress is dropped instead of
    ''' waiting for that call to finish.
    ''' </summary>
    Friend Property DontWaitForServer() As Boolean
        Get
            Return _DontWaitForServer
        End Get
        Set(ByVal value As Boolean)
            _DontWaitForServer = value
        End Set
    End Property

    ''' <summary>
    ''' Writes one line to EntryPoint.__ServerCallLog when server call logging is on: the time,
    ''' START (isStarting), WAIT (isWaiting) or END, and the caller's description.
    ''' </summary>
    Friend Sub ServerCallInProgressLogger(ByVal strMessage As String, ByVal isStarting As Boolean, Optional ByVal isWaiting As Boolean = False)
        If Not __ServerCallLoggingEnabled Then Exit Sub
        Dim strKind As String
        If isWaiting Then
            strKind = "WAIT "
        ElseIf isStarting Then
            strKind = "START"
        Else
            strKind = "END  "
        End If
        __ServerCallLog.Append(Now.ToString("yyyy-MM-dd HH:mm:ss.fff") & " " & strKind & " " & strMessage & vbCrLf)
    End Sub

    Private _DistrictCache As New Dictionary(Of String, TELTANORSystem.Databases.GLDSYS.DISTRICT)

    ''' <summary>
    ''' The GLDSYS district record for a district and year, read from the server once and kept.
    ''' When the server has none, an empty record (GlDiNo Nothing) comes back.
    ''' </summary>
    Friend Function GetDistrict(ByVal strDiNo As String, ByVal strYear As String) As TELTANORSystem.Databases.GLDSYS.DISTRICT
        Dim key As String = Trim(strDiNo).PadLeft(2, "0"c) & Trim(strYear).PadLeft(2, "0"c)
        If _DistrictCache.ContainsKey(key) Then Return _DistrictCache(key)
        Dim dist As TELTANORSystem.Databases.GLDSYS.DISTRICT = Nothing
        Try
            dist = GlobalServerCalls.CallForDistrictRecord(strDiNo, strYear)
        Catch ex As Exception
            dist = Nothing
        End Try
        If dist Is Nothing OrElse dist.GlDiNo Is Nothing Then
            Return New TELTANORSystem.Databases.GLDSYS.DISTRICT
        End If
        _DistrictCache(key) = dist
        Return dist
    End Function

    ''' <summary>
    ''' The due-date approval status of a transaction; its description comes back in <paramref name="statusDesc"/>.
    ''' </summary>
    Friend Function GetAPPTCDStatusOfTransaction(ByVal batchNo As String, ByVal tnxType As String, ByVal tnxNo As String, ByRef statusDesc As String) As String
        Return APPTCDInfo.GetStatusOfTransaction(batchNo, tnxType, tnxNo, statusDesc)
    End Function

#End Region

End Module

    Public NotInheritable Class SystemSecurityManager
        ''' <summary>
        ''' Node code to security task code, filled once by the shared constructor. Keys must stay
        ''' unique, since Add throws on a duplicate.
        ''' </summary>
        Private Shared __Node2TaskMap As New Dictionary(Of String, String)
        Private Shared __Node2EnabledMap As New Dictionary(Of String, Boolean)
        Private Shared __Node2WritableMap As New Dictionary(Of String, Boolean)
        Private Shared _isInitialized As Boolean = False

        ''' <summary>Node (and attachment document type) of estimated payables.</summary>
        Public Const EP_MODULE As String = "EP"

        Shared Sub New()
            InitializeNode2TaskMapping()
        End Sub

        Private Sub New()
            'hide constructor
        End Sub

        Private Shared Sub InitializeNode2TaskMapping()

            With __Node2TaskMap
                .Add("EP", "PCL010")
                .Add("PO", "POPYMT")
                .Add("TC", "TCPYMT")
                .Add("CL", "PCL020")
                .Add("LB", "LBPYMT")
                .Add("RC", "RCPYMT")
                .Add("CM", "CRMEMO")
                .Add("PV", "PVPYMT")
                .Add("HP", "APTMNT")
                .Add("AA", "AAUPDT")
                .Add("AP", "APDUEDATE")
                .Add("CF", "E542CF")
                .Add("ED", "E542ED")
            End With
        End Sub


        Public Shared Sub InitSystemSecurity()

            ' The module-level flag is resolved only once per process; later calls only rebuild
            ' the per-node maps.
            If Not __GlobalSecFlagResolved Then
                QSSXDSProxy.SecurityRequestForModule("QFINANCE", "APPAYMENT")
                QSSXDSProxy.SecurityRetrieveForModule("QFINANCE", "APPAYMENT", False, True)
                __GlobalSecurityFlag = QSSXDSProxy.SecurityRetrieveAccessFlag("QFINANCE", "APPAYMENT", "W", True)
                ' Without global write access the module stays read-only, whatever the service
                ' returned.
                If Not TELTANORGlobal.GlobalWriteAccess Then
                    __GlobalSecurityFlag = "R"
                End If

                ' Collapses the flag to "R" or "W": any value other than an exact "R" counts as
                ' writable.
                If __GlobalSecurityFlag <> "R" Then
                    __GlobalSecurityFlag = "W"
                End If
                __GlobalSecFlagResolved = True
            End If

            ' Resolve Writable and Enabled
            InitNode2EnabledMap()
            InitNode2WritableMap()
            ' Set only after both maps are filled, so the queries never see a half-built map.
            _isInitialized = True
        End Sub

        Private Shared Sub InitNode2EnabledMap()

            QSSXDSProxy.SecurityRequestForModule("QFINANCE", "APPAYMENT")
            QSSXDSProxy.SecurityRetrieveForModule("QFINANCE", "APPAYMENT")

            With __Node2EnabledMap
                ' Cleared first so a repeated InitSystemSecurity replaces entries instead of
                ' throwing on Add.
                .Clear()
                For Each kvp In __Node2TaskMap
                    Dim enabledFlag As String = QSSXDSProxy.SecurityRetrieveEnabledFlag("QFINANCE", "APPAYMENT", kvp.Value)
                    ' A blank or missing flag means the area is disabled.
                    If String.IsNullOrEmpty(Trim(enabledFlag)) Then
                        enabledFlag = "N"
                    End If
                    .Add(kvp.Key, HPYesNoToBoolean(enabledFlag))
                Next
            End With
        End Sub
        Private Shared Sub InitNode2WritableMap()
            QSSXDSProxy.SecurityRequestForModule("QFINANCE", "APPAYMENT")
            QSSXDSProxy.SecurityRetrieveForModule("QFINANCE", "APPAYMENT")

            With __Node2WritableMap
                .Clear()
                For Each kvp In __Node2TaskMap
                    Dim accessFlag As String = QSSXDSProxy.SecurityRetrieveAccessFlag("QFINANCE", "APPAYMENT", kvp.Value)
                    If String.IsNullOrEmpty(Trim(accessFlag)) Then
                        accessFlag = "R"
                    End If
                    ' Only an exact, case-sensitive "W" is writable; blank or any other value is
                    ' read-only.
                    Dim isWritable As Boolean = IIf(accessFlag = "W", True, False)
                    .Add(kvp.Key, isWritable)
                Next
            End With
        End Sub

        Public Shared ReadOnly Property IsInitialized As Boolean
            Get
                Return _isInitialized
            End Get
        End Property

        ''' <summary>
        ''' Before initialization this falls through and returns False, the Boolean default.
        ''' </summary>
        Public Shared Function IsApplicationWritable() As Boolean
            If IsInitialized Then
                Return __GlobalSecurityFlag = "W"
            End If
        End Function

        Public Shared Function IsNodeWritable(ByVal nodeID As String) As Boolean
            If IsInitialized Then
                If __Node2WritableMap.ContainsKey(nodeID) Then
                    Return __Node2WritableMap(nodeID)
                End If
                ' A node with no task mapping is unrestricted. Before initialization this returns
                ' False.
                Return True
            End If
        End Function

        Public Shared Function IsNodeEnabled(ByVal nodeID As String) As Boolean
            If IsInitialized Then
                If __Node2EnabledMap.ContainsKey(nodeID) Then
                    Return __Node2EnabledMap.Item(nodeID)
                End If
                ' A node with no task mapping counts as enabled. Before initialization this
                ' returns False.
                Return True
            End If
        End Function
    End Class
