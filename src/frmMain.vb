Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations

''' <summary>
''' The main window: the tree of nodes on the left; on the right the selected node's search criteria (pCriteria)
''' over its results (pSearchResults). The toolbar and File menu search, add, add from and delete for the node.
''' The node controls are created on first use.
''' </summary>
Public Class frmMain

#Region "Shared Variables"
    ''' <summary>The node whose results are shown ("PV", "TC", "CM", "LB", "RC", "PO", "EP", "CL", "HP", ...).</summary>
    Public Shared SelectNode As String = ""
    ''' <summary>The tree node the user picked last (the EDD 542 timer searches it again).</summary>
    Public Shared _selectNode As String = ""
#End Region

#Region "Private Variables"
    ''' <summary>Key, caption and group of each tree node, in tree order.</summary>
    Private Shared ReadOnly _NodeList()() As String = {
        New String() {"PV", "Pay Vouchers", "Payments"}, New String() {"TC", "Travel Claims", "Payments"},
        New String() {"CM", "Credit Memos", "Payments"}, New String() {"LB", "Liabilities", "Payments"},
        New String() {"RC", "Revolving Cash Payments", "Payments"}, New String() {"PO", "Purchase Order Payments", "Payments"},
        New String() {"EP", "Established Payables", "Payables"}, New String() {"CL", "Payables Payments", "Payables"},
        New String() {"HP", "Move / Hold Payments", "Maintenance"}, New String() {"AP", "Approve Due Dates", "Maintenance"},
        New String() {"AA", "1099 Maintenance", "Maintenance"}, New String() {"EM", "End of Year Mass Transactions", "Maintenance"},
        New String() {"PR", "PO / Requisition Cross Reference", "Maintenance"},
        New String() {"CF", "EDD 542 District Configuration", "EDD 542"}, New String() {"ED", "EDD 542 Vendor Reporting", "EDD 542"},
        New String() {"PVIMP", "Import Pay Vouchers", "Import"}, New String() {"POIMP", "Import PO Payments", "Import"}}
    ''' <summary>
    ''' Cache of every node control, keyed by the name passed to NodeControl (also the control's
    ''' Name) and holding pPayablesCriteria too. Controls stay here for the life of the form, so a
    ''' node picked again gets back the same instances with the criteria and results they last held.
    ''' </summary>
    Private ReadOnly _Controls As New Dictionary(Of String, Control)
    ''' <summary>
    ''' Backing field of searchAfterDelete. Only the setter acts on a change; the getter just
    ''' reports the last value.
    ''' </summary>
    Private _searchAfterDelete As Boolean
    ''' <summary>
    ''' Backing field only: the setter stores the value and nothing in this class acts on it.
    ''' </summary>
    Private _BudgetCheckPostingType As String = ""
    ''' <summary>
    ''' The four-digit sign-on year as a string, set by ApplySettings; Reset FY reselects it. It is
    ''' Nothing until ApplySettings has run.
    ''' </summary>
    Private _InitialFY As String
    ''' <summary>
    ''' True only while ShowNode runs from a tree pick (the Finally in tvMain_AfterSelect clears
    ''' it). It is Friend, so other classes of the assembly can tell a node change from a user
    ''' action.
    ''' </summary>
    Friend _DoingTreeAfterSelect As Boolean = False
#End Region

#Region "Properties"
    ''' <summary>Set by the budget check before it runs: the flag and the posting type ("PVPYMT", "POPYMT").</summary>
    Public Property BudgetCheckPostingType() As String
        Get
            Return _BudgetCheckPostingType
        End Get
        Set(ByVal value As String)
            _BudgetCheckPostingType = value
        End Set
    End Property

    ''' <summary>The two-digit fiscal year chosen in tcbFY (the user's year when none is).</summary>
    Public ReadOnly Property currFY() As String
        Get
            ' Before ApplySettings fills the box, or whenever nothing is selected, the sign-on
            ' year is used as it stands.
            If tcbFY.SelectedItem Is Nothing Then Return TELTANORClass.UserYear
            ' The items are four-digit years (ApplySettings adds full years), so Right(…, 2)
            ' yields the short form: "2024" gives "24".
            Return Microsoft.VisualBasic.Right(tcbFY.SelectedItem.ToString, 2)
        End Get
    End Property

    ''' <summary>A data form sets this True after deleting, then False: the True re-runs the current node's search.</summary>
    Public Property searchAfterDelete() As Boolean
        Get
            Return _searchAfterDelete
        End Get
        Set(ByVal value As Boolean)
            _searchAfterDelete = value
            ' Setting True re-runs the shown node's search from its criteria with a fresh list (no
            ' tnxNo, no append). Setting it True again searches again; setting False only stores
            ' the value.
            If value AndAlso SelectNode <> "" Then cmdSearch(SelectNode, "", False)
        End Set
    End Property
#End Region

#Region "Node controls"
    ''' <summary>The control of <paramref name="key"/>, created (and hooked up) on first use.</summary>
    Private Function NodeControl(Of T As {Control, New})(ByVal key As String) As T
        ' The lookup is by key, not by type. Two keys of the same type would give two separate
        ' instances.
        Dim c As Control = Nothing
        If Not _Controls.TryGetValue(key, c) Then
            ' The New constraint on T lets the control be built here on first request.
            c = New T
            c.Name = key
            ' Fill makes the control take the whole of pCriteria or pSearchResults once ShowNode
            ' adds it.
            c.Dock = DockStyle.Fill
            _Controls(key) = c
            ' Events are hooked only when the control is created, so picking a node again never
            ' adds duplicate handlers.
            HookEvents(c)
        End If
        ' If a key was first stored with a different control type, this cast throws
        ' InvalidCastException.
        Return CType(c, T)
    End Function

    Friend ReadOnly Property ucPayvoucher As ucPayvoucher
        Get
            ' Each key here is also the name SaveResultsColumnWidths looks up in _Controls, so a
            ' renamed key must be renamed in its table as well.
            Return NodeControl(Of ucPayvoucher)("ucPayvoucher")
        End Get
    End Property
    Friend ReadOnly Property ucPayVoucherResults As ucPayVoucherResults
        Get
            Return NodeControl(Of ucPayVoucherResults)("ucPayVoucherResults")
        End Get
    End Property
    Friend ReadOnly Property ucTravelclaims As ucTravelclaims
        Get
            Return NodeControl(Of ucTravelclaims)("ucTravelclaims")
        End Get
    End Property
    Friend ReadOnly Property utlTravelClaimsResults As ucTravelClaimResults
        Get
            ' The key differs from the type name; SaveResultsColumnWidths uses this same key,
            ' "utlTravelClaimsResults".
            Return NodeControl(Of ucTravelClaimResults)("utlTravelClaimsResults")
        End Get
    End Property
    Friend ReadOnly Property ucCreditmemos As ucCreditmemos
        Get
            Return NodeControl(Of ucCreditmemos)("ucCreditmemos")
        End Get
    End Property
    Friend ReadOnly Property ucCreditMemosResults As ucCreditMemosResults
        Get
            Return NodeControl(Of ucCreditMemosResults)("ucCreditMemosResults")
        End Get
    End Property
    Friend ReadOnly Property ucLiabilites As ucLiabilites
        Get
            Return NodeControl(Of ucLiabilites)("ucLiabilites")
        End Get
    End Property
    Friend ReadOnly Property ucLiabilitesResults As ucLiabilitesResults
        Get
            Return NodeControl(Of ucLiabilitesResults)("ucLiabilitesResults")
        End Get
    End Property
    Friend ReadOnly Property ucRevCashPayments As ucRevCashPayments
        Get
            Return NodeControl(Of ucRevCashPayments)("ucRevCashPayments")
        End Get
    End Property
    Friend ReadOnly Property ucRevCashPaymentsResults As ucRevCashPaymentsResults
        Get
            Return NodeControl(Of ucRevCashPaymentsResults)("ucRevCashPaymentsResults")
        End Get
    End Property
    Friend ReadOnly Property ucPurchaseOrderResults As ucPurchaseOrderResults
        Get
            Return NodeControl(Of ucPurchaseOrderResults)("ucPurchaseOrderResults")
        End Get
    End Property
    ''' <summary>Criteria of the PO node: the framework's PO / requisition range lookup.</summary>
    Friend ReadOnly Property ucPOCriteria As TELTANORSystem.GUI.Libraries.POReqLookup.QSSPOReqLookup
        Get
            ' The framework lookup is created and docked like any other node control. SearchPO and
            ' the PO branch of the move/hold search call its CallThisToGetRecords.
            Return NodeControl(Of TELTANORSystem.GUI.Libraries.POReqLookup.QSSPOReqLookup)("ucPOCriteria")
        End Get
    End Property
    Friend ReadOnly Property ctlSearchPayablesResults As ucSearchPayablesResults
        Get
            ' One instance serves both EP and CL, so the last search of either node is what both
            ' show.
            Return NodeControl(Of ucSearchPayablesResults)("ctlSearchPayablesResults")
        End Get
    End Property
    Friend ReadOnly Property ucTMMoveHoldPayments As ucTMMoveHoldPayments
        Get
            Return NodeControl(Of ucTMMoveHoldPayments)("ucTMMoveHoldPayments")
        End Get
    End Property
    Friend ReadOnly Property ucTMMoveHoldPaymentsResults As ucTMMoveHoldPaymentsResults
        Get
            Return NodeControl(Of ucTMMoveHoldPaymentsResults)("ucTMMoveHoldPaymentsResults")
        End Get
    End Property
    Friend ReadOnly Property ucApproveTransaction As ucApproveTransaction
        Get
            Return NodeControl(Of ucApproveTransaction)("ucApproveTransaction")
        End Get
    End Property
    Friend ReadOnly Property ucApproveTransactionResults As ucApproveTransactionResults
        Get
            Return NodeControl(Of ucApproveTransactionResults)("ucApproveTransactionResults")
        End Get
    End Property
    Friend ReadOnly Property ucAAUpdate As ucAAUpdate
        Get
            Return NodeControl(Of ucAAUpdate)("ucAAUpdate")
        End Get
    End Property
    Friend ReadOnly Property ucEndOfYearTransactions As ucEndOfYearTransactions
        Get
            Return NodeControl(Of ucEndOfYearTransactions)("ucEndOfYearTransactions")
        End Get
    End Property
    Friend ReadOnly Property ucEndOfYearTransactionsResults As ucEndOfYearTransactionsResults
        Get
            Return NodeControl(Of ucEndOfYearTransactionsResults)("ucEndOfYearTransactionsResults")
        End Get
    End Property
    Friend ReadOnly Property ucPOXREFSearch As ucPOXREFSearch
        Get
            Return NodeControl(Of ucPOXREFSearch)("ucPOXREFSearch")
        End Get
    End Property
    Friend ReadOnly Property ucPOXREFResults As ucPOXREFResults
        Get
            Return NodeControl(Of ucPOXREFResults)("ucPOXREFResults")
        End Get
    End Property
    Friend ReadOnly Property ucEDD542 As ucEDD542
        Get
            Return NodeControl(Of ucEDD542)("ucEDD542")
        End Get
    End Property
    Friend ReadOnly Property ucPVImport As ucPVImport
        Get
            Return NodeControl(Of ucPVImport)("ucPVImport")
        End Get
    End Property
    Friend ReadOnly Property ucPOImport As ucPOImport
        Get
            Return NodeControl(Of ucPOImport)("ucPOImport")
        End Get
    End Property

    ''' <summary>Criteria of the payables nodes (EP, CL), which have no criteria control of their own.</summary>
    Private ReadOnly Property pPayablesCriteria As TableLayoutPanel
        Get
            ' Built by hand on first use and cached under its own key. It has no AccomodateMe
            ' event, so HookEvents is not called for it.
            Dim c As Control = Nothing
            If Not _Controls.TryGetValue("pPayablesCriteria", c) Then
                ' With four columns, the label/text-box pairs flow two to a row: Number from/to,
                ' Vendor from/to, then Description with the Unpaid check box beside it. ShowNode
                ' copies the height of 84 into pCriteria.
                Dim t As New TableLayoutPanel With {.Name = "pPayablesCriteria", .ColumnCount = 4, .Height = 84}
                For Each f As String() In {New String() {"Number from", "txtEPFrom"}, New String() {"to", "txtEPTo"}, New String() {"Vendor from", "txtVendorFrom"},
                                           New String() {"to", "txtVendorTo"}, New String() {"Description", "txtEPDescription"}}
                    t.Controls.Add(New Label With {.Text = f(0), .AutoSize = True, .Anchor = AnchorStyles.Left})
                    ' Each box's Name is what PayablesCriteria and the EP/CL search look it up by.
                    t.Controls.Add(New TextBox With {.Name = f(1), .Width = 160})
                Next
                t.Controls.Add(New CheckBox With {.Name = "chkEPUnpaid", .Text = "Unpaid only", .AutoSize = True})
                c = t
                _Controls("pPayablesCriteria") = c
            End If
            Return CType(c, TableLayoutPanel)
        End Get
    End Property

    ''' <summary>The payables criteria field <paramref name="name"/>'s text.</summary>
    Private Function PayablesCriteria(ByVal name As String) As String
        ' Looks the field up by Name in the panel's own Controls; a name not in the panel returns
        ' Nothing and the .Text call then throws. The text is trimmed, so blank input reads as "".
        Return pPayablesCriteria.Controls(name).Text.Trim
    End Function

    ''' <summary>The criteria and results controls of a node (either may be Nothing).</summary>
    Private Sub GetNodeControls(ByVal node As String, ByRef criteria As Control, ByRef results As Control)
        ' Both are reset first, so a node without one of them leaves it Nothing. ShowNode then
        ' collapses pCriteria to 0 or leaves the results area empty.
        criteria = Nothing : results = Nothing
        ' Reading each property creates that control on first call, so asking for a node's
        ' controls builds them. A key not listed here gives two Nothings.
        Select Case node
            Case "PV" : criteria = ucPayvoucher : results = ucPayVoucherResults
            Case "TC" : criteria = ucTravelclaims : results = utlTravelClaimsResults
            Case "CM" : criteria = ucCreditmemos : results = ucCreditMemosResults
            Case "LB" : criteria = ucLiabilites : results = ucLiabilitesResults
            Case "RC" : criteria = ucRevCashPayments : results = ucRevCashPaymentsResults
            Case "PO" : criteria = ucPOCriteria : results = ucPurchaseOrderResults
            ' EP and CL share both controls, so criteria typed under one node are still there when
            ' the other is picked.
            Case "EP", "CL" : criteria = pPayablesCriteria : results = ctlSearchPayablesResults
            Case "HP" : criteria = ucTMMoveHoldPayments : results = ucTMMoveHoldPaymentsResults
            Case "AP" : criteria = ucApproveTransaction : results = ucApproveTransactionResults
            Case "AA" : criteria = ucAAUpdate
            Case "EM" : criteria = ucEndOfYearTransactions : results = ucEndOfYearTransactionsResults
            Case "PR" : criteria = ucPOXREFSearch : results = ucPOXREFResults
            ' CF and ED share one control; ShowNode sets its TnxType to the picked key to tell
            ' them apart.
            Case "CF", "ED" : criteria = ucEDD542
            ' The import nodes have a results control only. SetToolbar and cmdSearch treat them as
            ' not searchable.
            Case "PVIMP" : results = ucPVImport
            Case "POIMP" : results = ucPOImport
        End Select
    End Sub

    ''' <summary>Hooks the events the node controls raise to the main window.</summary>
    Private Sub HookEvents(ByVal c As Control)
        ' Each pair names an event a node control may raise and the private handler here that
        ' receives it. A control lacking the event is skipped, because GetEvent returns Nothing.
        For Each hook As String() In {New String() {"AccomodateMe", "Criteria_AccomodateMe"}, New String() {"GridSelectionChanged", "Results_GridSelectionChanged"}}
            Dim ev As Reflection.EventInfo = c.GetType.GetEvent(hook(0))
            ' NonPublic is needed because both handlers are Private. CreateDelegate binds the
            ' handler to this form and throws if its signature does not fit the event's delegate
            ' type.
            Dim handler As Reflection.MethodInfo = Me.GetType.GetMethod(hook(1), Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
            If ev IsNot Nothing Then ev.AddEventHandler(c, [Delegate].CreateDelegate(ev.EventHandlerType, Me, handler))
        Next
        ' The move/hold criteria raise two typed events of their own, wired directly rather than
        ' by name.
        If TypeOf c Is ucTMMoveHoldPayments Then
            AddHandler CType(c, ucTMMoveHoldPayments).NotifyComplete, AddressOf ucTMMoveHoldPayments_NotifyComplete
            AddHandler CType(c, ucTMMoveHoldPayments).NotifyCompleteCL, AddressOf ucTMMoveHoldPayments_NotifyCompleteCL
        End If
    End Sub

    ''' <summary>The move/hold criteria's PO lookup finished: the POs found are listed.</summary>
    Private Sub ucTMMoveHoldPayments_NotifyComplete(ByVal sender As Object, ByVal e As EventArgs)
        ' The rows are read from the lookup class's Shared ReturnDataAsArray, not from the sender.
        ' _APTMNTData turns them into SearchDataAsDataset before Bind shows them.
        _APTMNTData._APTMNTPOSearchResults = TELTANORSystem.GUI.Libraries.POReqLookup.QSSPOReqLookup.ReturnDataAsArray
        _APTMNTData.ProcessAPTMNTPOSearch()
        Bind(ucTMMoveHoldPaymentsResults.APBindingSource, ucTMMoveHoldPaymentsResults.qgResults, _APTMNTData.SearchDataAsDataset)
    End Sub

    ''' <summary>The move/hold payables (CL) search answered: its results are listed.</summary>
    Private Sub ucTMMoveHoldPayments_NotifyCompleteCL(ByVal payables() As PCL010Manager.PayablesSearchResult)
        ' The CL search hands its results in the event itself; ProcessAPTMNTCLSearch builds the
        ' dataset that Bind then shows.
        _APTMNTData._APTMNTCLSearchResults = payables
        _APTMNTData.ProcessAPTMNTCLSearch()
        Bind(ucTMMoveHoldPaymentsResults.APBindingSource, ucTMMoveHoldPaymentsResults.qgResults, _APTMNTData.SearchDataAsDataset)
    End Sub

    ''' <summary>A criteria control asks to grow or shrink by (widen, heighten).</summary>
    Private Sub Criteria_AccomodateMe(ByVal widen As Integer, ByVal heighten As Integer)
        ' Only the height is used. Math.Max keeps it from going negative: a 120-pixel panel asked
        ' to shrink by 150 becomes 0.
        pCriteria.Height = Math.Max(0, pCriteria.Height + heighten)
    End Sub

    ''' <summary>The results' current row changed: Add From and Delete follow the selection.</summary>
    Private Sub Results_GridSelectionChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' SetToolbar recomputes Add From and Delete from the shown grid's row count.
        SetToolbar()
    End Sub
#End Region

#Region "Form"
    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ' GetFullYear turns the two-digit sign-on year into the year shown in the title and status
        ' bar.
        Text = TELTANORGlobal.ApplicationFriendlyName & " - District " & TELTANORClass.UserDiNo & " / Year " & GetFullYear(TELTANORClass.UserYear)
        tsslDistrict.Text = "District " & TELTANORClass.UserDiNo & " " & TELTANORClass.UserDiName & "   FY " & GetFullYear(TELTANORClass.UserYear) & "   " & TELTANORClass.UserName
        Icon = TELTANORGlobal.GetTELTANORIcon("icoGLAPPLICATION24")
        BuildTree()
        SetToolbar()
        ' Read once per start, for the logon fiscal year.
        __GlobalSoftwareDate = GlobalServerCalls.GetSoftwareDateForLogonFY()
        ' The district's batch environment and, with batching on, its open batches, which the data forms check, are read once.
        _BatchData.Search(CoreRoutines.GetFixedLengthString(TELTANORClass.UserDiNo, 2, "0"c, False) & CoreRoutines.GetFixedLengthString(TELTANORClass.UserYear, 2, "0"c, False), "02", "08")
        ' Open batches are gathered only when the district has a batch environment; otherwise
        ' nothing is read.
        If _BatchData.booEnvironmentSet Then GetAllOpenBatches()
    End Sub

    Private Sub frmMain_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        ' Shown fires once, after the first display, which is when the start-up progress and wait
        ' windows are closed.
        TELTANORGlobal.CloseProgress()
        If frmWait.Visible Then frmWait.Hide()
    End Sub

    Private Sub frmMain_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        ' The widths are only queued by AddSettingsUpdate; SavePreferences writes the queue.
        ' Calling these the other way round would leave the widths unsaved.
        SaveResultsColumnWidths()
        SavePreferences()
        ' Runs last, after the settings have been written.
        TELTANORClass.TELTANORCloseQCC()
    End Sub

    ''' <summary>Ctrl+F6 runs the import of the import node shown.</summary>
    Private Sub frmMain_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        ' Only Ctrl+F6 is handled; every other key passes through untouched.
        If e.Control AndAlso e.KeyCode = Keys.F6 Then
            Dim btn As Control = Nothing
            ' Find with True searches nested controls by the name "btnImport"; FirstOrDefault
            ' gives Nothing when there is no such control.
            If SelectNode = "PVIMP" Then btn = ucPVImport.Controls.Find("btnImport", True).FirstOrDefault
            If SelectNode = "POIMP" Then btn = ucPOImport.Controls.Find("btnImport", True).FirstOrDefault
            ' TypeOf Nothing is False, so when no button is found the key does nothing.
            If TypeOf btn Is Button Then CType(btn, Button).PerformClick()
        End If
    End Sub

    ''' <summary>The tree: one node per key under its group; a node the user may not use is greyed and locked.</summary>
    Private Sub BuildTree()
        ' Security has to be initialised before IsNodeEnabled is asked about each node below.
        If Not SystemSecurityManager.IsInitialized Then SystemSecurityManager.InitSystemSecurity()
        GetUserSecurity()
        ' The area strings are loaded before the tree is built, since node rights and the toolbar
        ' depend on them.
        LoadUserSecurityStrings()
        tvMain.BeginUpdate()
        tvMain.Nodes.Clear()
        For Each n As String() In _NodeList
            ' A group node is keyed by its group name and created the first time a key of that
            ' group comes up. The groups therefore appear in first-use order: Payments, Payables,
            ' Maintenance, EDD 542, Import.
            Dim group As TreeNode = If(tvMain.Nodes.ContainsKey(n(2)), tvMain.Nodes(n(2)), tvMain.Nodes.Add(n(2), n(2)))
            ' The node's Name is the key and its Text the caption; AfterSelect and cmdSearch's
            ' Find both work by the key.
            Dim node As TreeNode = group.Nodes.Add(n(0), n(1))
            ' Tag holds a Boolean that BeforeSelect reads. Group nodes get no Tag, which is why
            ' BeforeSelect tests Parent first.
            node.Tag = SystemSecurityManager.IsNodeEnabled(n(0))
            If Not CBool(node.Tag) Then node.ForeColor = SystemColors.GrayText
        Next
        tvMain.ExpandAll()
        tvMain.EndUpdate()
        ' The tree's colours are set afterwards; a node's own GrayText ForeColor still takes
        ' precedence over the tree's ForeColor.
        SetTreeColors()
    End Sub

    ''' <summary>The user's security strings of the areas (EntryPoint's *UserSec), read once at start.</summary>
    Private Sub LoadUserSecurityStrings()
        ' Every area's string is fetched with the same arguments. Where a parsed holder exists
        ' (LB, APTMNT, APPTCD, EDD 542, TC, CM), its Load call must come after the string has been
        ' fetched.
        POPYMTUserSec = TELTANORClass.ProcessRequestForUSERSEC("POPYMT", 1, 70)
        PVLUUserSec = TELTANORClass.ProcessRequestForUSERSEC("PVLU", 1, 70)
        PVPYMTUserSec = TELTANORClass.ProcessRequestForUSERSEC("PVPYMT", 1, 70)
        TCPYMTUserSec = TELTANORClass.ProcessRequestForUSERSEC("TCPYMT", 1, 70)
        BCUPDTUserSec = TELTANORClass.ProcessRequestForUSERSEC("BCUPDT", 1, 70)
        CMPYMTUserSec = TELTANORClass.ProcessRequestForUSERSEC("CMPYMT", 1, 70)
        LBPYMTUserSec = TELTANORClass.ProcessRequestForUSERSEC("LBPYMT", 1, 70)
        _LBPYMTUserSec.LoadUserSecLB(LBPYMTUserSec)
        APTMNTUserSec = TELTANORClass.ProcessRequestForUSERSEC("APTMNT", 1, 70)
        _APTMNTUserSec.LoadUserSecAP(APTMNTUserSec)
        RCPYMTUserSec = TELTANORClass.ProcessRequestForUSERSEC("RCPYMT", 1, 70)
        APYPMTUserSec = TELTANORClass.ProcessRequestForUSERSEC("APYPMT", 1, 70)
        APDCTLUserSec = TELTANORClass.ProcessRequestForUSERSEC("APDCTL", 1, 70)
        ' This area's name comes from EntryPoint.APPTCD rather than a literal.
        APPTCDUserSec = TELTANORClass.ProcessRequestForUSERSEC(EntryPoint.APPTCD, 1, 70)
        EDD542CFUserSec = TELTANORClass.ProcessRequestForUSERSEC("E542CF", 1, 70)
        EDD542EDUserSec = TELTANORClass.ProcessRequestForUSERSEC("E542ED", 1, 70)
        ' These five parsers run only after all their strings have been read above.
        _APPTCDUserSec.LoadUserSecAPPTCD(APPTCDUserSec)
        _EDD542CFUserSec.LoadUserSec(EDD542CFUserSec)
        _EDD542EDUserSec.LoadUserSec(EDD542EDUserSec)
        _TCPYMTUserSec.LoadUserSecTC(TCPYMTUserSec)
        _CMPYMTUserSec.LoadUserSecCM(CMPYMTUserSec)
        APPVIMPUserSec = TELTANORClass.ProcessRequestForUSERSEC("APPVIMP", 1, 70)
        AAUPDTUserSec = TELTANORClass.ProcessRequestForUSERSEC("AAUPDT", 1, 70)
    End Sub

    Private Sub tvMain_BeforeSelect(ByVal sender As Object, ByVal e As TreeViewCancelEventArgs) Handles tvMain.BeforeSelect
        ' Only leaf nodes whose Tag is False are refused; group nodes can always be selected, and
        ' AfterSelect ignores them.
        If e.Node.Parent IsNot Nothing AndAlso Not CBool(e.Node.Tag) Then e.Cancel = True
    End Sub

    ''' <summary>Shows the picked node's criteria and results.</summary>
    Private Sub tvMain_AfterSelect(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles tvMain.AfterSelect
        ' Picking a group leaves SelectNode and the shown controls unchanged.
        If e.Node.Parent Is Nothing Then Exit Sub
        _DoingTreeAfterSelect = True
        Try
            ' The Finally clears the flag even if ShowNode throws.
            ShowNode(e.Node.Name)
        Finally
            _DoingTreeAfterSelect = False
        End Try
    End Sub

    Private Sub ShowNode(ByVal node As String)
        ' GetNodeControls builds the node's controls if they are new, before anything is swapped.
        Dim criteria As Control = Nothing, results As Control = Nothing
        GetNodeControls(node, criteria, results)
        ' Both shared fields always hold the same key after a pick.
        _selectNode = node
        SelectNode = node
        ' The EDD 542 criteria load their district list for their transaction type when first shown.
        If node = "CF" OrElse node = "ED" Then ucEDD542.TnxType = node
        ' Clear only takes the controls out of the panels; they remain in _Controls with their
        ' state and return as they were.
        pCriteria.Controls.Clear()
        pSearchResults.Controls.Clear()
        ' The move/hold criteria hide the fiscal year box when they go; the other nodes show it as ApplySettings sets it.
        If node <> "HP" Then
            tcbFY.Visible = True
            ' The same four settings as ApplySettings, restored because the move/hold criteria may
            ' have changed the box.
            tcbFY.Enabled = UserSecurityManager.USERSEC_CHGFY.AllowChange
            tsmFY.Enabled = tcbFY.Enabled
            tsbResetFY.Visible = tcbFY.Enabled
            tsmResetFY.Enabled = tcbFY.Enabled
        End If
        If criteria IsNot Nothing Then
            criteria.Dock = DockStyle.Fill
            ' The criteria control's own height sets the panel's, for example 84 for the payables
            ' panel; AccomodateMe adjusts it later.
            pCriteria.Height = criteria.Height
            pCriteria.Controls.Add(criteria)
        Else
            ' Nodes without criteria, such as the imports, collapse the criteria area entirely.
            pCriteria.Height = 0
        End If
        If results IsNot Nothing Then pSearchResults.Controls.Add(results)
        ' Each time the PV import is shown it gets a fresh LinkNode, and the PO import is reset to
        ' Nothing.
        If node = "PVIMP" Then ucPVImport.Masterfile = New LinkNode With {.Description = "Import Pay Vouchers"}
        If node = "POIMP" Then ucPOImport.Masterfile = Nothing
        ' SetToolbar runs after the new results control is in place, so its row count is the one
        ' used.
        SetToolbar()
        DisplayStatus()
    End Sub

    ''' <summary>Enables the toolbar and menu for the node shown and the user's rights on it.</summary>
    Private Sub SetToolbar()
        ' Before any pick SelectNode is "", so every action is disabled.
        Dim node As String = SelectNode
        Dim searchable As Boolean = node <> "" AndAlso node <> "PVIMP" AndAlso node <> "POIMP"
        Dim writable As Boolean = searchable AndAlso SystemSecurityManager.IsApplicationWritable() AndAlso SystemSecurityManager.IsNodeWritable(node)
        Dim hasRow As Boolean = CurrentResultsRowCount() > 0
        tsbSearch.Enabled = searchable : tsmRetrieveData.Enabled = searchable
        ' Contains does a substring test on the space-separated list. Of the tree's keys, exactly
        ' PV, TC, CM, LB, RC and EP match; CL, for example, does not.
        tsbAdd.Enabled = writable AndAlso "PV TC CM LB RC EP".Contains(node) : tsmAdd.Enabled = tsbAdd.Enabled
        ' Add From also needs at least one row in the shown grid; Delete below leaves EP out.
        tsbAddFrom.Enabled = writable AndAlso hasRow AndAlso "PV TC CM LB RC EP".Contains(node) : tsmAddFrom.Enabled = tsbAddFrom.Enabled
        tsbDelete.Enabled = writable AndAlso hasRow AndAlso "PV TC CM LB RC".Contains(node) : tsmDelete.Enabled = tsbDelete.Enabled
        ' The balance increase is offered only on RC, with write rights and the RC area's
        ' allowIncreaseRCBalance right.
        tsmIncreaseRCBalance.Enabled = node = "RC" AndAlso writable AndAlso _RCPYMTUserSec.allowIncreaseRCBalance
    End Sub

    Private Function CurrentResultsRowCount() As Integer
        ' Nothing shown means no rows, so Add From and Delete stay off.
        If pSearchResults.Controls.Count = 0 Then Return 0
        ' Most results controls name their grid qgResults; the PO results use qgPOResults. Both
        ' are searched in nested controls.
        Dim grid As DataGridView = TryCast(pSearchResults.Controls(0).Controls.Find("qgResults", True).FirstOrDefault, DataGridView)
        If grid Is Nothing Then grid = TryCast(pSearchResults.Controls(0).Controls.Find("qgPOResults", True).FirstOrDefault, DataGridView)
        Return If(grid Is Nothing, 0, grid.RowCount)
    End Function
#End Region

#Region "Settings"
    ''' <summary>The fiscal years the user may pick (USERSEC CHGFY: its valid years, else the sign-on year only).</summary>
    Public Sub ApplySettings()
        ' CInt turns the full year into a number, so a sign-on year of "24" becomes 2024 if
        ' GetFullYear returns "2024".
        Dim userFY As Integer = CInt(GetFullYear(TELTANORClass.UserYear))
        tcbFY.Items.Clear()
        ' Blank years are dropped, Union adds the sign-on year only if it is absent, and the
        ' strings are sorted. For four-digit years, string order equals numeric order:
        ' {"2023","","2025"} with 2024 gives 2023, 2024, 2025.
        For Each y As String In UserSecurityManager.USERSEC_CHGFY.GetValidYears().Where(Function(v) Not String.IsNullOrEmpty(v)).Union({userFY.ToString}).OrderBy(Function(v) v)
            tcbFY.Items.Add(y)
        Next
        _InitialFY = userFY.ToString
        ' Assigning the string selects the equal item. This is also the value Reset FY goes back
        ' to.
        tcbFY.SelectedItem = _InitialFY
        tcbFY.Enabled = UserSecurityManager.USERSEC_CHGFY.AllowChange
        tsmFY.Enabled = tcbFY.Enabled
        tsbResetFY.Visible = tcbFY.Enabled
        tsmResetFY.Enabled = tcbFY.Enabled
        ' Unchecking fires CheckedChanged only if the menu was checked, which then closes the
        ' status window.
        mnuViewSearchStatus.Checked = False
    End Sub

    ''' <summary>
    ''' Saves the preferences to the user's settings: modGlobal's _Pref*, __LocalSetting_* and Settings* properties queue
    ''' their changes as they are set (and read them back from the settings), so the queue is written.
    ''' </summary>
    Public Sub SavePreferences()
        ' A single call writes everything queued since the last update.
        QSSXDSProxy.UpdateSettings()
    End Sub

    ''' <summary>The results grids' column widths, kept in the GENERAL settings each results control reads when it loads.</summary>
    Private Sub SaveResultsColumnWidths()
        ' Each entry gives the _Controls key, the grid's name and the GENERAL settings key its
        ' widths are stored under.
        For Each s As String() In {New String() {"ucPayVoucherResults", "qgResults", "UCPVRESULTSCOLUMNWIDTHS"}, New String() {"utlTravelClaimsResults", "qgResults", "UCTCRESULTSCOLUMNWIDTHS"},
                                   New String() {"ucCreditMemosResults", "qgResults", "UCCMRESULTSCOLUMNWIDTHS"}, New String() {"ucLiabilitesResults", "qgResults", "UCLBRESULTSCOLUMNWIDTHS"},
                                   New String() {"ucPurchaseOrderResults", "qgPOResults", "UCPORESULTSCOLUMNWIDTHS"}, New String() {"ctlSearchPayablesResults", "qgResults", "UCCLRESULTSCOLUMNWIDTHS"}}
            Dim c As Control = Nothing
            ' Controls never created, or whose handles were never created, are skipped, so a node
            ' never shown this session keeps its earlier saved widths.
            If Not _Controls.TryGetValue(s(0), c) OrElse Not c.Created Then Continue For
            Dim grid As DataGridView = TryCast(c.Controls.Find(s(1), True).FirstOrDefault, DataGridView)
            ' An unbound grid has no columns and would store an empty list, so it is skipped too.
            If grid Is Nothing OrElse grid.ColumnCount = 0 Then Continue For
            ' The widths are joined in column order with commas, for example "80,120,60".
            QSSXDSProxy.AddSettingsUpdate("GENERAL", s(2), String.Join(",", grid.Columns.Cast(Of DataGridViewColumn).Select(Function(col) col.Width.ToString)), s(2), False)
        Next
    End Sub

    ''' <summary>The tree's colours and boldness from the preferences.</summary>
    Public Sub SetTreeColors()
        ' An empty Color means no preference has been set, so the tree keeps its current colour.
        If Not SettingsTreeBackColor.IsEmpty Then tvMain.BackColor = SettingsTreeBackColor
        If Not SettingsTreeForeColor.IsEmpty Then tvMain.ForeColor = SettingsTreeForeColor
        ' A new Font built from the old one keeps its family and size and sets the style to either
        ' Bold or Regular.
        tvMain.Font = New Font(tvMain.Font, If(SettingsTreeBold, FontStyle.Bold, FontStyle.Regular))
    End Sub
#End Region

#Region "Status"
    ''' <summary>Shows <paramref name="msg"/> in the status bar; no message clears it.</summary>
    Public Sub DisplayStatus(Optional ByVal msg As String = "", Optional ByVal msg2 As String = "", Optional ByVal isError As Boolean = False, Optional ByVal beep As Boolean = False)
        ' The two parts are joined by a space and trimmed: ("Received 3 records", "") shows
        ' "Received 3 records", and no arguments clears the bar.
        tsslStatus.Text = (msg & " " & msg2).Trim
        ' The colour is reset on every call, so an error's red does not carry over to the next
        ' message.
        tsslStatus.ForeColor = If(isError, Color.Red, SystemColors.ControlText)
        If beep Then Microsoft.VisualBasic.Beep()
        ' Refresh repaints at once, so the message is visible during a long search that blocks the
        ' UI thread.
        ssMain.Refresh()
    End Sub

    ''' <summary>Shows whether <paramref name="node"/>'s request is searching or processing; Stop is enabled meanwhile.</summary>
    Public Sub SetStatusIndicator(ByVal node As String, ByVal isSearching As Boolean, ByVal isProcessing As Boolean)
        ' Searching takes precedence when both flags are set.
        tsslIndicator.Text = If(isSearching, node & ": searching", If(isProcessing, node & ": processing", ""))
        tsbStop.Enabled = isSearching OrElse isProcessing
        tsmStop.Enabled = tsbStop.Enabled
        ' The wait cursor stays while either flag is set and goes back to default when both are
        ' False.
        Cursor = If(isSearching OrElse isProcessing, Cursors.WaitCursor, Cursors.Default)
        ' The search status window, while it is open (its closing unchecks the menu), lights its own indicators.
        If mnuViewSearchStatus.Checked Then My.Forms.frmSearchStatus.SetStatusIndicator(node, isSearching, isProcessing)
    End Sub
#End Region

#Region "Search"
    ''' <summary>
    ''' Runs <paramref name="node"/>'s search. With <paramref name="tnxNo"/> the caller has set the search
    ''' parameters itself (one record); <paramref name="append"/> adds the results to those shown.
    ''' </summary>
    Public Sub cmdSearch(ByVal node As String, ByVal tnxNo As String, ByVal append As Boolean)
        ' Searching a node other than the one shown selects it first. That fires AfterSelect,
        ' which swaps in its controls. If BeforeSelect refuses the pick, the Select below still
        ' runs for node.
        If node <> SelectNode AndAlso tvMain.Nodes.Find(node, True).Length > 0 Then tvMain.SelectedNode = tvMain.Nodes.Find(node, True)(0)
        ' The flag that Stop sets is cleared before each search.
        __StopSearching = False
        Try
            Select Case node
                ' Each pay-voucher-like node passes its own command code, its results' binding
                ' source and its grid to the shared routine.
                Case "PV" : SearchPVKind(_PVData, ucPayvoucher, "03", "PV", ucPayVoucherResults.PVBindingSource, ucPayVoucherResults.qgResults, tnxNo, append)
                Case "TC" : SearchPVKind(_TCData, ucTravelclaims, "04", "TC", utlTravelClaimsResults.PVBindingSource, utlTravelClaimsResults.qgResults, tnxNo, append)
                Case "CM" : SearchPVKind(_CMData, ucCreditmemos, "06", "CM", ucCreditMemosResults.PVBindingSource, ucCreditMemosResults.qgResults, tnxNo, append)
                Case "LB" : SearchPVKind(_LBData, ucLiabilites, "05", "LB", ucLiabilitesResults.PVBindingSource, ucLiabilitesResults.qgResults, tnxNo, append)
                Case "RC"
                    ' The criteria are saved before they are read into the parameters.
                    If _PrefSaveSearchSettingsRC Then ucRevCashPayments.SaveSearchCriteria()
                    Dim rc As ucRevCashPayments = ucRevCashPayments
                    With _RCData.SearchParms
                        .District = TELTANORClass.UserDiNo
                        ' The RC criteria's CurrFY is cut to two digits, as for the other nodes.
                        .FiscalYear = Microsoft.VisualBasic.Right(rc.CurrFY, 2)
                        .TNXLoNumber = rc.qtbTNXLo.Text.Trim : .TNXHiNumber = rc.qtbTNXHi.Text.Trim
                        .BatchLoNumber = rc.qtbBatchLo.Text.Trim : .BatchHiNumber = rc.qtbBatchHi.Text.Trim
                        .VendorLoNumber = rc.qtbVendorLo.Text.Trim : .VendorHiNumber = rc.qtbVendorHi.Text.Trim
                        .VendorName = rc.qtbVendorName.Text.Trim : .Description = rc.qtbDescription.Text.Trim
                        .AuditID = rc.qtbAuditID.Text.Trim
                        ' The flags are sent as characters: "Y"/"N" for unpaid only, and "B" or a
                        ' space for the transaction type.
                        .UnpaidOnlyFlag = If(rc.qcbUnPaidOnlyFlag.Checked, "Y", "N")
                        .TransType = If(rc.qcbTransType.Checked, "B", " ")
                        .Filler = ""
                        ' An empty picker gives the parameters' own MinDate rather than a date on
                        ' or before 12/31/1899.
                        .DateEnteredLo = PickerDate(rc.qdpEnteredBegin, .MinDate) : .DateEnteredHi = PickerDate(rc.qdpEnteredEnd, .MinDate)
                        .InvDateLo = PickerDate(rc.qdpInvoiceBegin, .MinDate) : .InvDateHi = PickerDate(rc.qdpInvoiceEnd, .MinDate)
                        .DatePaidLo = PickerDate(rc.qdpPaidBegin, .MinDate) : .DatePaidHi = PickerDate(rc.qdpPaidEnd, .MinDate)
                        .AuditDateLo = PickerDate(rc.qdpAuditDateBegin, .MinDate) : .AuditDateHi = PickerDate(rc.qdpAuditDateEnd, .MinDate)
                        .PaymentDueLo = PickerDate(rc.qdpPaymentDueBegin, .MinDate) : .PaymentDueHi = PickerDate(rc.qdpPaymentDueEnd, .MinDate)
                    End With
                    ' As for the PV kinds: a new search starts from an empty list (the grid lets go of the old one, whose current row may lie past the new list's end).
                    _RCData.SearchDataAsDataset = New DataSet : ucRevCashPaymentsResults.RCBindingSource.DataSource = Nothing
                    _RCData.Search(_MySocketProxy, "11", "05")
                    Bind(ucRevCashPaymentsResults.RCBindingSource, ucRevCashPaymentsResults.qgResults, _RCData.SearchDataAsDataset)
                Case "HP"
                    ' Saved before this search's criteria are read.
                    If _PrefSaveSearchSettingsHP Then ucTMMoveHoldPayments.SaveSearchSettings()
                    ' As for RC: a new search starts from an empty list, which the grid binds only after letting go of the old one.
                    _APTMNTData.SearchDataAsDataset = New DataSet : ucTMMoveHoldPaymentsResults.APBindingSource.DataSource = Nothing
                    ' The results get the type before SetColumnsVisible, which chooses the columns
                    ' for it.
                    ucTMMoveHoldPaymentsResults.TNXType = ucTMMoveHoldPayments.TNXType
                    ucTMMoveHoldPaymentsResults.SetColumnsVisible()
                    ' CL and PO are answered later through NotifyCompleteCL and NotifyComplete,
                    ' whose handlers bind the grid; the other types are searched and bound here.
                    ' An empty type only clears the list.
                    If ucTMMoveHoldPayments.TNXType = "CL" Then
                        ucTMMoveHoldPayments.SearchCL()
                    ElseIf ucTMMoveHoldPayments.TNXType = "PO" Then
                        ucTMMoveHoldPayments.QsspoReqLookup1.CallThisToGetRecords(ucTMMoveHoldPayments.QsspoReqLookup1, TELTANORSystem.GUI.Libraries.POReqLookup.Enumerations.LOOKUP_MODE.Normal)
                    ElseIf ucTMMoveHoldPayments.TNXType <> "" Then
                        ' Only unpaid transactions can be held or moved.
                        With _APTMNTData.SearchParms
                            .District = TELTANORClass.UserDiNo : .FiscalYear = currFY
                            .TNXLoNumber = ucTMMoveHoldPayments.qtbTNXLo.Text.Trim : .TNXHiNumber = ucTMMoveHoldPayments.qtbTNXHi.Text.Trim
                            .BatchLoNumber = ucTMMoveHoldPayments.qtbBatchLo.Text.Trim : .BatchHiNumber = ucTMMoveHoldPayments.qtbBatchHi.Text.Trim
                            .Description = ucTMMoveHoldPayments.qtbDescription.Text.Trim : .UnpaidFlag = "Y"
                            .Filler1 = "" : .Filler2 = "" : .Filler2RC = "" : .Filler3 = "" : .Filler3RC = ""
                        End With
                        ' GetTypeCmd picks the command for the chosen transaction type; the
                        ' subcommand is "05" as elsewhere.
                        _APTMNTData.Search(_MySocketProxy, _APTMNTData.GetTypeCmd(ucTMMoveHoldPayments.TNXType), "05")
                        Bind(ucTMMoveHoldPaymentsResults.APBindingSource, ucTMMoveHoldPaymentsResults.qgResults, _APTMNTData.SearchDataAsDataset)
                    End If
                Case "EP", "CL"
                    Dim spec As New PCL010Manager.PayablesSearchParms
                    ' CL pays last year's established payables in the chosen year.
                    ctlSearchPayablesResults.CurrFY = currFY
                    ' LastFY is one year before the chosen one: if GetFullYear gives "2025" for
                    ' "25", this yields "24".
                    ctlSearchPayablesResults.LastFY = Microsoft.VisualBasic.Right(CStr(CInt(GetFullYear(currFY)) - 1), 2)
                    With spec
                        .District = TELTANORClass.UserDiNo
                        .Year = If(node = "CL", ctlSearchPayablesResults.LastFY, currFY)
                        ' A "from" number is padded to six characters with '0' by
                        ' GetFixedLengthString; a blank stays blank.
                        .EPNumberFrom = If(PayablesCriteria("txtEPFrom") = "", "", CoreRoutines.GetFixedLengthString(PayablesCriteria("txtEPFrom"), 6, "0"c, False))
                        ' A blank "to" takes the padded "from", so one number alone searches just
                        ' that payable.
                        .EPNumberTo = If(PayablesCriteria("txtEPTo") = "", .EPNumberFrom, CoreRoutines.GetFixedLengthString(PayablesCriteria("txtEPTo"), 6, "0"c, False))
                        .VendorNumberFrom = PayablesCriteria("txtVendorFrom")
                        .VendorNumberTo = PayablesCriteria("txtVendorTo")
                        .EPdescription = PayablesCriteria("txtEPDescription")
                        .UnpaidOnlyFlag = CType(pPayablesCriteria.Controls("chkEPUnpaid"), CheckBox).Checked
                        ' 12/31/1899 is sent for every date range, the same no-date value
                        ' PickerDate and DateParm test for.
                        .EPDateEnteredFrom = #12/31/1899# : .EPDateEnteredTo = #12/31/1899#
                        .EPDatePaidFrom = #12/31/1899# : .EPDatePaidTo = #12/31/1899#
                        .AuditDateFrom = #12/31/1899# : .AuditDateTo = #12/31/1899#
                    End With
                    ' The node is passed on so the search knows EP from CL; FillPayables lays the
                    ' answer into the grid.
                    FillPayables(PCL010Manager.SearchPayables(_MySocketProxy, spec, node))
                Case "AP"
                    ' The data object is created on the first AP search.
                    If _APPTCDData Is Nothing Then _APPTCDData = New APPTCDInfo
                    If _PrefSaveSearchSettingsAP Then ucApproveTransaction.SaveSearchSettings()
                    Dim apParms As APPTCDInfo.APPTCDSearchParms = ucApproveTransaction.GetSearchParms()
                    Dim apMsg As String = ""
                    ' Invalid parameters show IsValid's message in red, and Exit Select skips the
                    ' search; SetToolbar still runs afterwards.
                    If Not apParms.IsValid(apMsg) Then
                        DisplayStatus(apMsg.Trim, "", True, False)
                        Exit Select
                    End If
                    _APPTCDData.Search(_MySocketProxy, apParms)
                    With ucApproveTransactionResults
                        .CurrDi = apParms.DiNo : .CurrFY = apParms.Year : .SearchStatus = Trim(apParms.Status)
                        ' The grid shows the "APTransactions" table, or nothing when the search
                        ' returned no dataset.
                        .qgResults.DataSource = If(_APPTCDData.SearchDataAsDataset Is Nothing, Nothing, _APPTCDData.SearchDataAsDataset.Tables("APTransactions"))
                        ' RecordsFound is derived from the grid's row count, not from the data
                        ' object.
                        .RecordsFound = .qgResults.RowCount > 0
                        If .qgResults.RowCount = 0 Then
                            ' The server's error message, when there is one, is shown in place of
                            ' "No records found".
                            DisplayStatus(If(APPTCDInfo._GetAPTransactionsResultErrorMsg <> "", APPTCDInfo._GetAPTransactionsResultErrorMsg, "No records found"))
                        Else
                            DisplayStatus("Received " & .qgResults.RowCount & " record" & If(.qgResults.RowCount = 1, "", "s"))
                        End If
                    End With
                Case "AA"
                    If _PrefSaveSearchSettingsAA Then ucAAUpdate.SaveSearchSettings()
                    ' The warrant number and chosen year go to the search. A Nothing result shows
                    ' no message at all.
                    Dim found As AAUpdateManager.WarrantSearchResult = AAUpdateManager.SearchWarrants(_MySocketProxy, ucAAUpdate.WarrantNumber.Text.Trim, currFY)
                    If found IsNot Nothing AndAlso found.HaveWarrant Then
                        ' A found warrant opens a new frmAAUpdate each time; otherwise the warrant
                        ' error is shown in red.
                        Call New frmAAUpdate(found).Show()
                    ElseIf found IsNot Nothing Then
                        DisplayStatus(found.WarrantError, "", True, False)
                    End If
                Case "PO" : SearchPO()
                Case "EM" : InvokeEMSearch(True)
                Case "PR"
                    ' Invalid criteria stop the search; ValidateData deals with the user.
                    If Not ucPOXREFSearch.ValidateData() Then Exit Select
                    ucPOXREFResults.qgResults.DataSource = ucPOXREFSearch.PerformSearch()
                    DisplayStatus(If(ucPOXREFResults.qgResults.RowCount > 0, "Received " & ucPOXREFResults.qgResults.RowCount & " record" & If(ucPOXREFResults.qgResults.RowCount = 1, "", "s"), "No records found"))
                ' For CF and ED, Search opens ucEDD542's data form instead of listing results.
                Case "CF", "ED" : ucEDD542.ShowDataForm()
                Case Else : DisplayStatus("Searching is not available for this node.")
            End Select
        Catch ex As Exception
            ' Any exception from a branch is shown in red, and SetToolbar still runs afterwards.
            DisplayStatus("Search failed: " & ex.Message, "", True, False)
        End Try
        SetToolbar()
    End Sub

    ''' <summary>
    ''' Search of a pay-voucher-like node (PV, TC, CM, LB): its criteria become the Info class's PVSearchParms,
    ''' command <paramref name="cmd"/>.05 runs, and the results grid is bound to the answer.
    ''' </summary>
    Private Sub SearchPVKind(ByVal info As Object, ByVal crit As Object, ByVal cmd As String, ByVal prefix As String,
                             ByVal bs As BindingSource, ByVal grid As DataGridView, ByVal tnxNo As String, ByVal append As Boolean)
        ' With a tnxNo the parameters are left as the caller set them, so nothing is read from the
        ' criteria.
        If String.IsNullOrEmpty(tnxNo) Then
            Dim p As Object = info.SearchParms
            p.District = TELTANORClass.UserDiNo
            ' PV and TC criteria expose their year as PVFY or TCFY, while CM and LB expose CurrFY.
            ' CallByName reads it late-bound, and Right keeps two digits.
            p.FiscalYear = Microsoft.VisualBasic.Right(CStr(CallByName(crit, If(prefix = "PV" OrElse prefix = "TC", prefix & "FY", "CurrFY"), CallType.Get)), 2)
            ' The criteria's number and description boxes carry the node prefix (for example
            ' CMLoNumber), while the parameter fields are always named PV….
            p.PVLoNumber = CallByName(crit, prefix & "LoNumber", CallType.Get).Text.Trim
            p.PVHiNumber = CallByName(crit, prefix & "HiNumber", CallType.Get).Text.Trim
            p.PVDescription = CallByName(crit, prefix & "Description", CallType.Get).Text.Trim
            p.BatchLoNumber = crit.BatchLoNumber.Text.Trim : p.BatchHiNumber = crit.BatchHiNumber.Text.Trim
            p.VendorLoNumber = crit.VendorLoNumber.Text.Trim : p.VendorHiNumber = crit.VendorHiNumber.Text.Trim
            p.AuditID = crit.AuditID.Text.Trim
            ' Only travel claims send a mileage criterion.
            If prefix = "TC" Then p.Mileage = crit.Mileage.Text.Trim
            ' The Unpaid check box becomes "Y" or "N".
            p.UnpaidFlag = If(crit.UnpaidVouchers.Checked, "Y", "N")
            ' Each pair is a CCYYMMDD range; an empty picker sends "".
            p.DateInvBegin = DateParm(crit.InvoiceBegin) : p.DateInvEnd = DateParm(crit.InvoiceEnd)
            p.DateEntBegin = DateParm(crit.EnteredBegin) : p.DateEntEnd = DateParm(crit.EnteredEnd)
            p.DatePaidBegin = DateParm(crit.PaidBegin) : p.DatePaidEnd = DateParm(crit.PaidEnd)
            p.PaymentDueBegin = DateParm(crit.PaymentDueBegin) : p.PaymentDueEnd = DateParm(crit.PaymentDueEnd)
            info.SearchParms = p
            ' The criteria controls of TC, CM and LB keep their criteria for the next start when the node's preference says so.
            If (prefix = "TC" AndAlso _PrefSaveSearchSettingsTC) OrElse (prefix = "CM" AndAlso _PrefSaveSearchSettingsCM) OrElse (prefix = "LB" AndAlso _PrefSaveSearchSettingsLB) Then crit.SaveSearchSettings()
        End If
        ' A new search starts from an empty list, so a search without a match lists nothing.
        If Not append Then info.SearchDataAsDataset = New DataSet : bs.DataSource = Nothing
        ' Search is Protected Friend, which late binding cannot reach: each Info class is called by its type.
        If TypeOf info Is PayVoucherInfo Then
            CType(info, PayVoucherInfo).Search(_MySocketProxy, cmd, "05", append)
        ElseIf TypeOf info Is TravelClaimsInfo Then
            CType(info, TravelClaimsInfo).Search(_MySocketProxy, cmd, "05", append)
        ElseIf TypeOf info Is CreditMemosInfo Then
            ' The CM and LB Search calls take no append argument.
            CType(info, CreditMemosInfo).Search(_MySocketProxy, cmd, "05")
        ElseIf TypeOf info Is LiabilitesInfo Then
            CType(info, LiabilitesInfo).Search(_MySocketProxy, cmd, "05")
        End If
        ' Bind does nothing when the dataset has no table, and the grid stays cleared.
        Bind(bs, grid, info.SearchDataAsDataset)
    End Sub

    ''' <summary>
    ''' PO search: the PO criteria ask the server for the POs in their ranges, and the results grid is bound to
    ''' them as dlgPOLookup binds its own (PurchaseOrderInfo.AddPOToGrid, table "Table1").
    ''' </summary>
    Private Sub SearchPO()
        ' The grid lets go of the old list first (its current row may lie past the new list's end).
        ucPurchaseOrderResults._POBindingSource.DataSource = Nothing
        ' The lookup runs with the criteria's ranges. Its rows are stored in _POSearchResults
        ' before AddPOToGrid builds POInfoAsDataset.
        ucPOCriteria.CallThisToGetRecords(ucPOCriteria, TELTANORSystem.GUI.Libraries.POReqLookup.Enumerations.LOOKUP_MODE.Normal)
        _POSearchResults = TELTANORSystem.GUI.Libraries.POReqLookup.QSSPOReqLookup.ReturnDataAsArray
        _POData.AddPOToGrid()
        ucPurchaseOrderResults._POBindingSource.DataSource = _POData.POInfoAsDataset
        ' DataMember is set after DataSource so the binding shows the "Table1" table.
        ucPurchaseOrderResults._POBindingSource.DataMember = "Table1"
        ucPurchaseOrderResults.qgPOResults.DataSource = ucPurchaseOrderResults._POBindingSource
        ' The count comes from the data object, not from the grid.
        DisplayStatus(If(_POData.RecordCount > 0, "Received " & _POData.RecordCount.ToString & " record" & If(_POData.RecordCount = 1, "", "s"), "No records found"))
    End Sub

    ''' <summary>Lists payables in the payables results, one row each, as ucSearchPayablesResults.UpdateTnx lays a row out.</summary>
    Private Sub FillPayables(ByVal found() As PCL010Manager.PayablesSearchResult)
        Dim grid As DataGridView = ctlSearchPayablesResults.qgResults
        ' Rows are cleared first, so an empty answer leaves an empty grid.
        grid.Rows.Clear()
        ' An answer whose first entry has a blank number counts as no match, as do Nothing and an
        ' empty array.
        If found Is Nothing OrElse found.Length = 0 OrElse String.IsNullOrEmpty(Trim(found(0).EPNumberFrom)) Then
            DisplayStatus("No records found")
            Exit Sub
        End If
        ' Rows.Add(count) adds that many blank rows, which the loop then fills by index.
        grid.Rows.Add(found.Length)
        For i As Integer = 0 To found.Length - 1
            With found(i)
                ' The 14 values must follow the grid's column order. A vendor "123456" with
                ' address "01" shows "123456 - 01", and a blank vendor "000000 - 00". "#0.00"
                ' turns 5 into "5.00" and 1234.5 into "1234.50". The audit date is formatted with
                ' no zero-date check.
                Dim cells() As Object = {.EPNumberFrom, .Description, .EPReferenceNumber,
                    If(String.IsNullOrEmpty(Trim(.VendorNumber)), "000000 - 00", .VendorNumber & " - " & .VendorAddressNumber), .VendorName,
                    If(isZeroDate(.EPDate), "", Format(.EPDate, "MM/dd/yyyy")), If(isZeroDate(.EPDatePaid), "", Format(.EPDatePaid, "MM/dd/yyyy")),
                    .AcctClass, Format(.Amount, "#0.00"), .Status, Format(.PaidAmount, "#0.00"), .AuditID, Format(.AuditDate, "MM/dd/yyyy"), .AuditTime}
                For c As Integer = 0 To cells.Length - 1
                    ' Item takes the column first, then the row.
                    grid.Item(c, i).Value = cells(c)
                Next
            End With
        Next
        DisplayStatus("Received " & found.Length.ToString & " record" & If(found.Length = 1, "", "s"))
    End Sub

    ''' <summary>A date picker's date; <paramref name="none"/> when it shows no date.</summary>
    Private Function PickerDate(ByVal picker As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2, ByVal none As Date) As Date
        ' Any date on or before 12/31/1899 counts as no date.
        Dim d As Date = CDate(picker.DateOnScreen)
        Return If(d <= #12/31/1899#, none, d)
    End Function

    ''' <summary>A date picker's date as CCYYMMDD; blank when it shows no date.</summary>
    Private Function DateParm(ByVal picker As Object) As String
        ' The picker is late-bound, so any control with DateOnScreen works. 3 March 2024 gives
        ' "20240303".
        Dim d As Date = CDate(picker.DateOnScreen)
        If d <= #12/31/1899# Then Return ""
        Return d.ToString("yyyyMMdd")
    End Function

    ''' <summary>Binds a results grid to the first table of a search's dataset.</summary>
    Private Sub Bind(ByVal bs As BindingSource, ByVal grid As DataGridView, ByVal ds As DataSet)
        ' A missing or empty dataset leaves the binding as it was; after a search it has already
        ' been cleared.
        If ds Is Nothing OrElse ds.Tables.Count = 0 Then Exit Sub
        ' Only the first table is shown.
        bs.DataSource = ds.Tables(0)
        grid.DataSource = bs
    End Sub

    ''' <summary>Searches the end-of-year mass transactions of the chosen year (again, with <paramref name="refresh"/>, after an update).</summary>
    Public Sub InvokeEMSearch(ByVal refresh As Boolean)
        ' The parameters come from the criteria for the chosen fiscal year.
        Dim found As EndOfYearMassTransactionsManager.EndOfYearMassTransactions =
            EndOfYearMassTransactionsManager.GetYearEndMassTransactions(_MySocketProxy, ucEndOfYearTransactions.GetSearchParms(currFY))
        ' A Nothing answer leaves both the grid and the status as they were.
        If found Is Nothing Then Exit Sub
        ' The results list the account lines of every PO found, under their PO; frmEMInfo edits that list.
        Dim lines As New List(Of EndOfYearMassTransactionsManager.POAccountRecord)
        If found.POSearchResult IsNot Nothing Then
            For Each h As EndOfYearMassTransactionsManager.POHeaderRecord In found.POSearchResult.POHeaders
                ' The lines are flattened in header order, each PO's account lines in their own
                ' order.
                lines.AddRange(h.AccountRecords)
            Next
        End If
        ucEndOfYearTransactionsResults.qgResults.DataSource = lines
        If found.ErrorOccurred Then
            DisplayStatus(found.ErrorMessage, "", True, False)
        Else
            ' Both counts are shown, for example "Received 1 PO, 3 account lines".
            DisplayStatus("Received " & found.PORecordCount & " PO" & If(found.PORecordCount = 1, "", "s") & ", " & lines.Count & " account line" & If(lines.Count = 1, "", "s"))
        End If
    End Sub

    ''' <summary>After a data form added <paramref name="tnxNo"/>: searches it and appends it to the node's results.</summary>
    Public Sub AppendRecordToGrid(ByVal node As String, ByVal tnxNo As String)
        ' Only the node on screen is refreshed; for any other node nothing happens.
        If node <> SelectNode Then Exit Sub
        ' Only PV and TC append a single record; other nodes are ignored.
        Dim info As Object = If(node = "PV", CObj(_PVData), If(node = "TC", CObj(_TCData), Nothing))
        If info Is Nothing Then Exit Sub
        Dim p As Object = info.SearchParms
        p.District = TELTANORClass.UserDiNo : p.FiscalYear = currFY
        ' Lo and Hi both equal tnxNo, so exactly that record is asked for, paid or not. Fields not
        ' set here keep the values SearchParms last held.
        p.PVLoNumber = tnxNo : p.PVHiNumber = tnxNo : p.UnpaidFlag = "N"
        info.SearchParms = p
        ' The non-empty tnxNo makes SearchPVKind skip the criteria, and append adds the record to
        ' the rows shown.
        cmdSearch(node, tnxNo, True)
    End Sub
#End Region

#Region "Add and delete"
    ''' <summary>Add on the node: its data form, empty, in add mode.</summary>
    Public Sub cmdAdd(ByVal node As String)
        ' Only PV, TC, CM, LB, RC and EP open an add form; any other node does nothing.
        Select Case node
            Case "PV"
                ' The PV form comes from _PVData's default member for add mode and no record.
                Dim frm As frmPVInfoX = _PVData(DATA_FORM_MODE.DFM_ADD, Nothing)
                frm.Mode = DATA_FORM_MODE.DFM_ADD
                frm.Show()
            Case "TC"
                ' The TC form instance is held by _TCData and reused on each Add.
                _TCData.TCForm.Mode = DATA_FORM_MODE.ADD_MODE
                _TCData.TCForm.Show()
            Case "CM"
                ' The form's Load takes its mode from _CMMode.
                _CMMode = DATA_FORM_MODE.Add
                ' frmCMInfo is the form's default instance, so the mode is set on the same form
                ' that Show opens.
                frmCMInfo.Mode = _CMMode
                frmCMInfo.Show()
            Case "LB"
                ' The form's Load takes its mode from _LBMode.
                _LBMode = DATA_FORM_MODE.DATA_FORM_MODE_ADD
                frmLBInfo.Mode = _LBMode
                frmLBInfo.Show()
            Case "RC"
                ' The form's Load takes its mode from _RCMode.
                _RCMode = DATA_FORM_MODE.ADD_MODE
                _RCData.RevCashForm.Mode = DATA_FORM_MODE.ADD_MODE
                _RCData.RevCashForm.Show()
            Case "EP"
                ' Each EP Add builds a new setup form for the chosen year and fills it with
                ' DisplayData before it is shown.
                Dim frm As New frmSetupPayables(DATA_FORM_MODE.ADD_MODE, Nothing, currFY)
                frm.Mode = DATA_FORM_MODE.ADD_MODE
                frm.DisplayData()
                frm.Show()
        End Select
    End Sub

    ''' <summary>Add From on the node: its data form in add mode, filled from the selected record.</summary>
    Private Sub cmdAddFrom(ByVal node As String)
        Select Case node
            ' Each results control opens its own form from its current row; CL has no Add From.
            Case "PV" : ucPayVoucherResults.ShowPVDetailInAddMode()
            Case "TC" : utlTravelClaimsResults.ShowTCInAddMode()
            Case "CM" : ucCreditMemosResults.ShowCMInAddMode()
            Case "LB" : ucLiabilitesResults.ShowLBInAddMode()
            Case "RC" : ucRevCashPaymentsResults.ShowRCinAddMode()
            Case "EP" : ctlSearchPayablesResults.ShowPayablesDetailInAddMode()
        End Select
    End Sub

    ''' <summary>
    ''' Deletes the selected record of the node shown once the user says Yes, shows the delete's status and, after a
    ''' delete, searches the node again, as the data forms' own Delete does.
    ''' </summary>
    Public Sub DeleteRecord()
        ' Only PV, TC, CM, LB and RC can delete. Any other node, or an answer other than Yes,
        ' returns before anything is changed.
        If Not {"PV", "TC", "CM", "LB", "RC"}.Contains(SelectNode) OrElse MessageBox.Show("Do you want to delete this record?", "Confirm Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then Exit Sub
        ' The shared status is reset, so only what this delete sets is read below.
        strStatusMessage = "" : lngReturnStat = 0
        Select Case SelectNode
            Case "PV" : ucPayVoucherResults.DeletePV()
            Case "TC" : utlTravelClaimsResults.DeleteTC()
            Case "CM" : ucCreditMemosResults.DeleteCM()
            Case "LB" : ucLiabilitesResults.DeleteLB()
            Case "RC" : ucRevCashPaymentsResults.DeleteRC()
        End Select
        ' A return status of 3 re-runs the search with the current criteria.
        If lngReturnStat = 3 Then cmdSearch(SelectNode, "", False)
        ' The status is shown after the search, so the delete's message replaces the search's
        ' count.
        DisplayStatus(strStatusMessage)
        SetToolbar()
    End Sub

    ''' <summary>Delete follows the credit memo results after a data form deleted one.</summary>
    Public Sub CMDeleteButton()
        ' SetToolbar recomputes Delete from the credit memo grid's rows.
        SetToolbar()
    End Sub

    Public Sub RCDeleteButton()
        ' Same for revolving cash: Delete follows the rows left in the grid.
        SetToolbar()
    End Sub

    ''' <summary>True when the selected liability may be deleted; otherwise <paramref name="reason"/> says why.</summary>
    Public Function LBDeleteButton(Optional ByRef reason As String = "") As Boolean
        ' SetToolbar sets Delete from the node and rows first. The checks below can keep it on or
        ' turn it off, never turn it on.
        SetToolbar()
        If SelectNode <> "LB" OrElse Not tsbDelete.Enabled Then Return False
        ' The liability form's own delete rules: permission, fiscal year, not paid, not on hold.
        With ucLiabilitesResults
            Dim fy As String = ""
            ' fy starts empty and is compared with the sign-on year below; a blank number means no
            ' row.
            Dim tnx As String = .GetCurrentTNXNumber(fy)
            If tnx = "" Then
                reason = "no liability is selected"
            ElseIf Mid(LBPYMTUserSec, 3, 1) = "N" Then
                reason = "you do not have permission to delete a liability"
            ElseIf fy <> TELTANORClass.UserYear Then
                reason = tnx & " is not in " & GetFullYear(TELTANORClass.UserYear)
            ' DBNull means no paid date; any value counts as paid.
            ElseIf .qgResults.GetCellValue(ucLiabilitesResults.ECOL.colDatePaid, .qgResults.GetCurrentRow) IsNot DBNull.Value Then
                reason = tnx & " has been paid"
            ElseIf Convert.ToString(.qgResults.GetCellValue(ucLiabilitesResults.ECOL.colHoldFlag, .qgResults.GetCurrentRow)) = "Y" Then
                reason = tnx & " is on hold"
            Else
                reason = ""
            End If
        End With
        ' Delete stays on only when no reason was found, and the menu item follows the button.
        tsbDelete.Enabled = reason = ""
        tsmDelete.Enabled = tsbDelete.Enabled
        Return tsbDelete.Enabled
    End Function

    Public Function TCDeleteButton(Optional ByRef reason As String = "") As Boolean
        SetToolbar()
        ' With TC not shown, or an empty grid, it returns False.
        If SelectNode <> "TC" OrElse utlTravelClaimsResults.qgResults.RowCount = 0 Then Return False
        ' CanDelete is ANDed with the state SetToolbar left, so it can only turn Delete off, and
        ' it fills reason.
        tsbDelete.Enabled = tsbDelete.Enabled AndAlso utlTravelClaimsResults.CanDelete(utlTravelClaimsResults.GetCurrentTNXNumber(), False, reason)
        tsmDelete.Enabled = tsbDelete.Enabled
        Return tsbDelete.Enabled
    End Function
#End Region

#Region "Toolbar and menus"
    Private Sub tsbSearch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbSearch.Click, tsmRetrieveData.Click
        ' The toolbar button and the menu item share this handler: a fresh search of the node
        ' shown.
        cmdSearch(SelectNode, "", False)
    End Sub

    Private Sub tsbStop_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbStop.Click, tsmStop.Click
        ' This only raises the shared flag; cmdSearch clears it before the next search.
        __StopSearching = True
    End Sub

    Private Sub tsbAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbAdd.Click, tsmAdd.Click
        cmdAdd(SelectNode)
    End Sub

    Private Sub tsbAddFrom_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbAddFrom.Click, tsmAddFrom.Click
        cmdAddFrom(SelectNode)
    End Sub

    Private Sub tsbDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbDelete.Click, tsmDelete.Click
        DeleteRecord()
    End Sub

    Private Sub tsbResetFY_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbResetFY.Click, tsmResetFY.Click
        ' Before ApplySettings has run _InitialFY is Nothing, which leaves no year selected, and
        ' currFY falls back to the sign-on year.
        tcbFY.SelectedItem = _InitialFY
    End Sub

    Private Sub tsmFY_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsmFY.Click
        tcbFY.Focus()
        ' The menu item opens the year box's list for picking.
        tcbFY.DroppedDown = True
    End Sub

    Private Sub tsmIncreaseRCBalance_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsmIncreaseRCBalance.Click
        ' Each click opens a new form.
        Call New frmIncreaseRCBalance().Show()
    End Sub

    Private Sub mnuPreferences_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuPreferences.Click
        PreferencesForm.DisplayRetainedValues(True)
    End Sub

    Private Sub mnuExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuExit.Click
        Close()
    End Sub

    ''' <summary>Shows or closes the search status window; a change made by that window closing (Tag set) is ignored.</summary>
    Private Sub mnuViewSearchStatus_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles mnuViewSearchStatus.CheckedChanged
        ' A Tag set by the closing status window marks a change that must not close or reopen it.
        If mnuViewSearchStatus.Tag IsNot Nothing Then Exit Sub
        If mnuViewSearchStatus.Checked Then
            ' My.Forms gives the default instance; after it is closed, the next access creates a
            ' new one.
            My.Forms.frmSearchStatus.Show()
        ElseIf My.Forms.frmSearchStatus.Visible Then
            My.Forms.frmSearchStatus.Close()
        End If
    End Sub

    Private Sub mnuViewMessages_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuViewMessages.Click
        My.Forms.frmDisplayedMessages.Show()
        ' The window is shown first and then filled with the messages.
        My.Forms.frmDisplayedMessages.ShowMessages()
    End Sub

    Private Sub mnuPOQuickViewSettings_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuPOQuickViewSettings.Click
        Dim frm As frmPOQuickView = POQuickViewForm
        ' No form is shown when POQuickViewForm is Nothing.
        If frm IsNot Nothing Then frm.Show()
    End Sub

    Private Sub mnuAbout_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuAbout.Click
        ' The About box comes from ShowAbout.
        ShowAbout()
    End Sub
#End Region

End Class
