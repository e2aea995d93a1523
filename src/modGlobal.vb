Imports TELTANORSystem.TELTANORNetBase

Public Module modGlobal

#Region " Global Variable"


    Public Const HPBUSY As String = "HOURGLASS"
    Public Const HPREADY As String = "DEFAULT"

    Public __GlobalSecurityFlag As String = "R"
    Public __GlobalSecFlagResolved As Boolean = False

#End Region


    ''' <summary>
    ''' Case-insensitive, so "y" or "Y" gives True; anything else, including Nothing, gives False.
    ''' </summary>
    Public Function HPYesNoToBoolean(ByVal JOYESNO As String) As Boolean

        If String.Compare(JOYESNO, "Y", True) = 0 Then
            Return True
        Else
            Return False
        End If

    End Function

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
                    Dim isEnabled As Boolean = HPYesNoToBoolean(enabledFlag)
                    .Add(kvp.Key, isEnabled)
                Next
            End With
        End Sub
        Private Shared Sub InitNode2WritableMap()
            QSSXDSProxy.SecurityRequestForModule("QFINANCE", "APPAYMENT")
            QSSXDSProxy.SecurityRetrieveForModule("QFINANCE", "APPAYMENT")

            With __Node2WritableMap
                .Clear()
                For Each kvp In __Node2TaskMap
                    Dim isWritableFlag As String = QSSXDSProxy.SecurityRetrieveAccessFlag("QFINANCE", "APPAYMENT", kvp.Value)
                    If String.IsNullOrEmpty(Trim(isWritableFlag)) Then
                        isWritableFlag = "R"
                    End If
                    ' Only an exact, case-sensitive "W" is writable; blank or any other value is
                    ' read-only.
                    Dim isWritable As Boolean = IIf(isWritableFlag = "W", True, False)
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
