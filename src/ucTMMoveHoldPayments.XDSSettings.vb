' Part of the ucTMMoveHoldPayments user control that persists its search criteria. The constructor
' builds the designer controls and then clears the selection. SaveSearchSettings_XDS first runs
' SaveSearchSettings when TNXType is non-empty. It then hands every Hi/Lo number range, batch
' range, description and other filter property, one per call, to QSSXDSProxy.AddSettingsUpdate
' under the "GENERAL" section.
Imports TELTANORSystem.TELTANORNetBase

Partial Public Class ucTMMoveHoldPayments
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Starts as an empty string rather than Nothing, so string comparisons against it work before
    ''' any value is assigned.
    ''' </summary>
    Private _PrevTnxType As String = ""
    ''' <summary>
    ''' ReadOnly fields can only be assigned in their declaration or in a constructor, so callers
    ''' can read these size limits but never change them.
    ''' </summary>
    Public ReadOnly MinHeight As Integer = 206
    Public ReadOnly MinWidth As Integer = 581

    ''' <summary>
    ''' InitializeComponent must come first: the designer creates the child controls there.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        ' Runs only after InitializeComponent, so the designer-created controls already exist when
        ' the selection is cleared.
        cmdClearSelection()
    End Sub

    ''' <summary>
    ''' Every call below uses the "GENERAL" section and passes the same string as both the key and
    ''' the fourth argument, with False last. A new search field should follow that pattern, or its
    ''' saved value will not line up with its key.
    ''' </summary>
    Public Sub SaveSearchSettings_XDS()
        ' VB string equality treats Nothing as equal to "", so both an unset and an empty TNXType
        ' land in the first case.
        Select Case TNXType
            ' For an empty TNXType, SaveSearchSettings is skipped. For a value such as "PV" it
            ' runs. The AddSettingsUpdate block below runs in both cases.
            Case ""
            Case Else
                SaveSearchSettings()
        End Select

        ' The HPPO group holds only a Hi/Lo number range, with no batch range or description.
        QSSXDSProxy.AddSettingsUpdate("GENERAL", "UCTMSEARCHHPPOHINUMBER", SearchHPPOHiNumber,
                                                        "UCTMSEARCHHPPOHINUMBER", False)
        QSSXDSProxy.AddSettingsUpdate("GENERAL", "UCTMSEARCHHPPOLONUMBER", SearchHPPOLoNumber,
                                                        "UCTMSEARCHHPPOLONUMBER", False)

        ' HPPOReq mirrors the HPPO group: a number range only.
        QSSXDSProxy.AddSettingsUpdate("GENERAL", "UCTMSEARCHHPPOREQHINUMBER", SearchHPPOReqHiNumber,
                                                        "UCTMSEARCHHPPOREQHINUMBER", False)
        QSSXDSProxy.AddSettingsUpdate("GENERAL", "UCTMSEARCHHPPOREQLONUMBER", SearchHPPOReqLoNumber,
                                                        "UCTMSEARCHHPPOREQLONUMBER", False)

        ' From HPPV onward, each group adds a batch Hi/Lo range and a description to the number
        ' range. HPCL below adds further fields.
        QSSXDSProxy.AddSettingsUpdate("GENERAL", "UCTMSEARCHHPPVHINUMBER", SearchHPPVHiNumber,
                                                        "UCTMSEARCHHPPVHINUMBER", False)
        QSSXDSProxy.AddSettingsUpdate("GENERAL", "UCTMSEARCHHPPVLONUMBER", SearchHPPVLoNumber,
                                                        "UCTMSEARCHHPPVLONUMBER", False)
        QSSXDSProxy.AddSettingsUpdate("GENERAL", "UCTMSEARCHHPPVBATCHHINUMBER", SearchHPPVBatchHiNumber,
                                                        "UCTMSEARCHHPPVBATCHHINUMBER", False)
        QSSXDSProxy.AddSettingsUpdate("GENERAL", "UCTMSEARCHHPPVBATCHLONUMBER", SearchHPPVBatchLoNumber,
                                                        "UCTMSEARCHHPPVBATCHLONUMBER", False)
        QSSXDSProxy.AddSettingsUpdate("GENERAL", "UCTMSEARCHHPPVDESCRIPTION", SearchHPPVDescription,
                                                        "UCTMSEARCHHPPVDESCRIPTION", False)

        ' HPTC uses the same five-field layout as HPPV.
        QSSXDSProxy.AddSettingsUpdate("GENERAL", "UCTMSEARCHHPTCHINUMBER", SearchHPTCHiNumber,
                                                        "UCTMSEARCHHPTCHINUMBER", False)
        QSSXDSProxy.AddSettingsUpdate("GENERAL", "UCTMSEARCHHPTCLONUMBER", SearchHPTCLoNumber,
                                                        "UCTMSEARCHHPTCLONUMBER", False)
        QSSXDSProxy.AddSettingsUpdate("GENERAL", "UCTMSEARCHHPTCBATCHHINUMBER", SearchHPTCBatchHiNumber,
                                                        "UCTMSEARCHHPTCBATCHHINUMBER", False)
        QSSXDSProxy.AddSettingsUpdate("GENERAL", "UCTMSEARCHHPTCBATCHLONUMBER", SearchHPTCBatchLoNumber,
                                                        "UCTMSEARCHHPTCBATCHLONUMBER", False)
        QSSXDSProxy.AddSettingsUpdate("GENERAL", "UCTMSEARCHHPTCDESCRIPTION", SearchHPTCDescription,
                                                        "UCTMSEARCHHPTCDESCRIPTION", False)

        ' HPCM uses the same five-field layout as HPPV.
        QSSXDSProxy.AddSettingsUpdate("GENERAL", "UCTMSEARCHHPCMHINUMBER", SearchHPCMHiNumber,
                                                        "UCTMSEARCHHPCMHINUMBER", False)
        QSSXDSProxy.AddSettingsUpdate("GENERAL", "UCTMSEARCHHPCMLONUMBER", SearchHPCMLoNumber,
                                                        "UCTMSEARCHHPCMLONUMBER", False)
        QSSXDSProxy.AddSettingsUpdate("GENERAL", "UCTMSEARCHHPCMBATCHHINUMBER", SearchHPCMBatchHiNumber,
                                                        "UCTMSEARCHHPCMBATCHHINUMBER", False)
        QSSXDSProxy.AddSettingsUpdate("GENERAL", "UCTMSEARCHHPCMBATCHLONUMBER", SearchHPCMBatchLoNumber,
                                                        "UCTMSEARCHHPCMBATCHLONUMBER", False)
        QSSXDSProxy.AddSettingsUpdate("GENERAL", "UCTMSEARCHHPCMDESCRIPTION", SearchHPCMDescription,
                                                        "UCTMSEARCHHPCMDESCRIPTION", False)

        ' HPRC uses the same five-field layout as HPPV.
        QSSXDSProxy.AddSettingsUpdate("GENERAL", "UCTMSEARCHHPRCHINUMBER", SearchHPRCHiNumber,
                                                        "UCTMSEARCHHPRCHINUMBER", False)
        QSSXDSProxy.AddSettingsUpdate("GENERAL", "UCTMSEARCHHPRCLONUMBER", SearchHPRCLoNumber,
                                                        "UCTMSEARCHHPRCLONUMBER", False)
        QSSXDSProxy.AddSettingsUpdate("GENERAL", "UCTMSEARCHHPRCBATCHHINUMBER", SearchHPRCBatchHiNumber,
                                                        "UCTMSEARCHHPRCBATCHHINUMBER", False)
        QSSXDSProxy.AddSettingsUpdate("GENERAL", "UCTMSEARCHHPRCBATCHLONUMBER", SearchHPRCBatchLoNumber,
                                                        "UCTMSEARCHHPRCBATCHLONUMBER", False)
        QSSXDSProxy.AddSettingsUpdate("GENERAL", "UCTMSEARCHHPRCDESCRIPTION", SearchHPRCDescription,
                                                        "UCTMSEARCHHPRCDESCRIPTION", False)

        ' The HPCL group is the largest. It continues past the description with a vendor range, an
        ' entered begin/end pair and an audit ID.
        QSSXDSProxy.AddSettingsUpdate("GENERAL", "UCTMSEARCHHPCLHINUMBER", SearchHPCLHiNumber,
                                                        "UCTMSEARCHHPCLHINUMBER", False)
        QSSXDSProxy.AddSettingsUpdate("GENERAL", "UCTMSEARCHHPCLLONUMBER", SearchHPCLLoNumber,
                                                        "UCTMSEARCHHPCLLONUMBER", False)
        QSSXDSProxy.AddSettingsUpdate("GENERAL", "UCTMSEARCHHPCLBATCHHINUMBER", SearchHPCLBatchHiNumber,
                                                        "UCTMSEARCHHPCLBATCHHINUMBER", False)
        QSSXDSProxy.AddSettingsUpdate("GENERAL", "UCTMSEARCHHPCLBATCHLONUMBER", SearchHPCLBatchLoNumber,
                                                        "UCTMSEARCHHPCLBATCHLONUMBER", False)

        ' The vendor Hi/Lo pair follows the same high-then-low order as the other ranges.
        QSSXDSProxy.AddSettingsUpdate("GENERAL", "UCTMSEARCHHPCLDESCRIPTION", SearchHPCLDescription,
                                                        "UCTMSEARCHHPCLDESCRIPTION", False)
        QSSXDSProxy.AddSettingsUpdate("GENERAL", "UCTMSEARCHHPCLVENDORHINUMBER", SearchHPCLVendorHiNumber,
                                                        "UCTMSEARCHHPCLVENDORHINUMBER", False)
        QSSXDSProxy.AddSettingsUpdate("GENERAL", "UCTMSEARCHHPCLVENDORLONUMBER", SearchHPCLVendorLoNumber,
                                                        "UCTMSEARCHHPCLVENDORLONUMBER", False)
        ' The entered begin and end values are saved separately, with no check here that begin
        ' precedes end.
        QSSXDSProxy.AddSettingsUpdate("GENERAL", "UCTMSEARCHHPCLENTEREDBEGIN", SearchHPCLEnteredBegin,
                                                        "UCTMSEARCHHPCLENTEREDBEGIN", False)
        QSSXDSProxy.AddSettingsUpdate("GENERAL", "UCTMSEARCHHPCLENTEREDEND", SearchHPCLEnteredEnd,
                                                        "UCTMSEARCHHPCLENTEREDEND", False)
        QSSXDSProxy.AddSettingsUpdate("GENERAL", "UCTMSEARCHHPCLAUDITID", SearchHPCLAuditID,
                                                        "UCTMSEARCHHPCLAUDITID", False)
        ' HPLB is the last group and returns to the five-field layout of HPPV. Nothing follows it,
        ' so a new group added after it would run last.
        QSSXDSProxy.AddSettingsUpdate("GENERAL", "UCTMSEARCHHPLBHINUMBER", SearchHPLBHiNumber,
                                                        "UCTMSEARCHHPLBHINUMBER", False)
        QSSXDSProxy.AddSettingsUpdate("GENERAL", "UCTMSEARCHHPLBLONUMBER", SearchHPLBLoNumber,
                                                        "UCTMSEARCHHPLBLONUMBER", False)
        QSSXDSProxy.AddSettingsUpdate("GENERAL", "UCTMSEARCHHPLBBATCHHINUMBER", SearchHPLBBatchHiNumber,
                                                        "UCTMSEARCHHPLBBATCHHINUMBER", False)
        QSSXDSProxy.AddSettingsUpdate("GENERAL", "UCTMSEARCHHPLBBATCHLONUMBER", SearchHPLBBatchLoNumber,
                                                        "UCTMSEARCHHPLBBATCHLONUMBER", False)
        QSSXDSProxy.AddSettingsUpdate("GENERAL", "UCTMSEARCHHPLBDESCRIPTION", SearchHPLBDescription,
                                                        "UCTMSEARCHHPLBDESCRIPTION", False)

    End Sub


End Class
