' A search panel for transaction approval: it fills status, district and batch lists, due-date
' pickers and transaction-type checkboxes, and GetSearchParms turns the on-screen choices into an
' APPTCDInfo.APPTCDSearchParms. The choices also persist through the shared SearchAPPTCD* values.
' SaveSearchSettings copies the screen into them, SaveSearchSettings_XDS also queues them to
' QSSXDSProxy, ApplySearchSettings reads them back from QSSXDSProxy, and LoadSearchSettings pushes
' them onto the controls. The Load handler fills the lists before restoring settings, and
' ParentChanged saves the settings on removal and restores them when the panel is placed again.
Option Explicit On

Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports System.Text
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.GUI.Controls.SharedClasses
Imports TELTANORSystem.Databases
Imports CybeLia.GlobalServerCalls

Public Class ucApproveTransaction

    Private _PrevTnxType As String

    Public Sub New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Clears only controls placed directly on the panel, then clicks Select None to uncheck
        ' the type checkboxes inside GroupBox1.
        cmdClearSelection()
    End Sub

    Private Sub ucApproveTransaction_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        LoadStatusCodes()
        ' LoadStatusCodes may have selected a lone status; this blanks it, and LoadSearchSettings
        ' selects it again when the list has exactly one item.
        qdlStatus.SelectedIndex = -1
        SetDroppedWidth(qdlBatch, True)
        SetDroppedWidth(qdlStatus, True)

        Dim rightEdge As Integer
        ' GroupBox1 goes 10 pixels right of the farthest of the status list, the batch list (both
        ' measured from the status list's left edge) and the end-date picker.
        rightEdge = Math.Max(qdlStatus.Left + qdlStatus.Width, qdlStatus.Left + qdlBatch.Width)
        rightEdge = Math.Max(qdpDueDateEnd.Left + qdpDueDateEnd.Width, rightEdge)
        GroupBox1.Left = rightEdge + 10
        qlDiName.Text = ""
        LoadDistrictDropdownGLDSYS(qcbDiNo, False, False, "  ")
        ' Only users allowed multiple districts may change the district; the others keep the logon
        ' district that the loader selected.
        qcbDiNo.Enabled = _APPTCDUserSec.Allow_Multi_Dist
        ClearDate(qdpDueDateBegin)
        ClearDate(qdpDueDateEnd)
        btnSelectAll.Image = GetTELTANORIcon("icoQSSCHKBOX24").ToBitmap
        btnSelectNone.Image = GetTELTANORIcon("icoUNCHECK24").ToBitmap
        Me.LoadBatches()
        Me.LoadSearchSettings()
        ' SelectionChangeCommitted fires only on user picks, so the handlers are called by hand to
        ' show the district name and batch description. The district handler also reloads batches
        ' for the restored district and reselects the saved batch.
        qdlDi_SelectionChangeCommitted(Nothing, Nothing)
        qdlBatch_SelectionChangeCommitted(Nothing, Nothing)

        ' Five fixed rows: column 0 holds one status description and column 1 holds one or more
        ' descriptions joined by line breaks; AutoResizeRows makes the multi-line cells fit.
        With qgInfo
            .AddRow(5)
            .Rows(0).Cells(0).Value = StatusDesc("T") & vbCrLf & StatusDesc("R")
            .Rows(0).Cells(1).Value = StatusDesc("A") & vbCrLf & StatusDesc("N")
            .Rows(1).Cells(0).Value = StatusDesc("N")
            .Rows(1).Cells(1).Value = StatusDesc("A")
            .Rows(2).Cells(0).Value = StatusDesc("A")
            .Rows(2).Cells(1).Value = StatusDesc("N") & vbCrLf & StatusDesc("P") & vbCrLf & StatusDesc("R")
            .Rows(3).Cells(0).Value = StatusDesc("H")
            .Rows(3).Cells(1).Value = StatusDesc("R") & vbCrLf & StatusDesc("P")
            .Rows(4).Cells(0).Value = StatusDesc("P")
            .Rows(4).Cells(1).Value = StatusDesc("R") & vbCrLf & StatusDesc("H")
            .AutoResizeRows(DataGridViewAutoSizeRowsMode.AllCells)
        End With
    End Sub

    Private Sub ClearDate(ByVal qdp As TELTANORDateTimePicker2)
        qdp.Value = Today
        qdp.ClearDate()
    End Sub

    ''' <summary>
    ''' The type checks are exact matches, so subclasses of these control types and controls nested
    ''' in containers are not cleared here.
    ''' </summary>
    Public Sub cmdClearSelection()
        For Each ctrl As Control In Me.Controls
            If ctrl.GetType Is GetType(TELTANORCheckBox) Then CType(ctrl, TELTANORCheckBox).Checked = False
            If ctrl.GetType Is GetType(TELTANORTextBox) Then CType(ctrl, TELTANORTextBox).Clear()
            If ctrl.GetType Is GetType(TELTANORDateTimePicker2) Then CType(ctrl, TELTANORDateTimePicker2).ClearDate()
        Next
        Me.btnSelectNone.PerformClick()
    End Sub

    Public ReadOnly Property BatchNo() As String
        Get
            Return GetSelectedListItemTag(qdlBatch)
        End Get
    End Property

    ''' <summary>
    ''' Always 20 characters, because each of the ten slots is two characters and a type keeps its
    ''' fixed slot. With PV and CL checked the result is "  PV    CL" followed by ten spaces.
    ''' </summary>
    Public ReadOnly Property TNXTypesString() As String
        Get
            Dim strArr() As String = TNXTypes
            Dim sb As New StringBuilder(20)

            For X As Integer = 0 To strArr.GetUpperBound(0)
                sb.Append(strArr(X))
            Next
            Return sb.ToString
        End Get
    End Property

    ''' <summary>
    ''' Ten two-space slots, of which slots 0 to 6 map to the seven checkboxes and slots 7 to 9 stay
    ''' blank.
    ''' </summary>
    Public ReadOnly Property TNXTypes() As String()
        Get
            Dim strArr(9) As String
            For X As Integer = 0 To 9
                strArr(X) = "  "
            Next
            If qchkPO.Checked = True Then strArr(0) = "PO"
            If qchkPV.Checked = True Then strArr(1) = "PV"
            If qchkTC.Checked = True Then strArr(2) = "TC"
            If qchkCM.Checked = True Then strArr(3) = "CM"
            If qchkCL.Checked = True Then strArr(4) = "CL"
            If qchkLB.Checked = True Then strArr(5) = "LB"
            If qchkRC.Checked = True Then strArr(6) = "RC"

            Return strArr
        End Get
    End Property

    ''' <summary>
    ''' Reads the controls as they stand, not the saved SearchAPPTCD* values; the year always comes
    ''' from UserYear.
    ''' </summary>
    Public Function GetSearchParms() As APPTCDInfo.APPTCDSearchParms
        Dim retparms As New APPTCDInfo.APPTCDSearchParms
        With retparms
            .BatchNo = GetSelectedListItemTag(qdlBatch)
            .DiNo = qcbDiNo.Text
            .DueDateFrom = qdpDueDateBegin.DateOnScreen
            .DueDateTo = qdpDueDateEnd.DateOnScreen
            .Status = GetSelectedListItemTag(qdlStatus)
            .TnxTypes = Me.TNXTypesString
            .Year = UserYear
        End With
        Return retparms
    End Function

    Private Sub qdlDi_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles qcbDiNo.SelectionChangeCommitted
        qlDiName.Text = GetDistrictName(qcbDiNo.Text, "")
        ' Stores the picked district in the shared APPTCDInfo.CurrDistrict before the batches for
        ' it are reloaded.
        APPTCDInfo.CurrDistrict = qcbDiNo.Text
        LoadBatches()
        ' Reselects the saved batch number in the new list.
        SelectItemByTag(qdlBatch, SearchAPPTCDBatchNo)
        qdlBatch_SelectionChangeCommitted(Nothing, Nothing)
    End Sub

    Private Sub qtbBatchNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        qcbDiNo.Text = ""
    End Sub

    Private Sub btnSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectAll.Click
        ' Reaches only checkboxes placed directly in GroupBox1.
        For Each ctrl As Control In Me.GroupBox1.Controls
            If ctrl.GetType Is GetType(TELTANORCheckBox) Then CType(ctrl, TELTANORCheckBox).Checked = True
        Next
    End Sub

    Private Sub btnSelectNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectNone.Click
        For Each ctrl As Control In Me.GroupBox1.Controls
            If ctrl.GetType Is GetType(TELTANORCheckBox) Then CType(ctrl, TELTANORCheckBox).Checked = False
        Next
    End Sub

    Public Sub SaveSearchSettings()
        Dim x As String
        Dim y As Object
        x = GetSelectedTELTANORListItemTag(qdlBatch)
        ' Anything but a numeric batch tag, such as no selection, is saved as "".
        If IsNumeric(x) Then
            SearchAPPTCDBatchNo = x
        Else
            SearchAPPTCDBatchNo = ""
        End If
        SearchAPPTCDDi = qcbDiNo.Text
        SearchAPPTCDDueLo = qdpDueDateBegin.DateOnScreen
        SearchAPPTCDDueHi = qdpDueDateEnd.DateOnScreen
        y = GetSelectedTELTANORListItemTag(qdlStatus)
        If y Is Nothing Then
            SearchAPPTCDStatus = ""
        Else
            SearchAPPTCDStatus = y.ToString
        End If
        SearchAPPTCDTnxTypes = Me.TNXTypesString
    End Sub

    Public Sub SaveSearchSettings_XDS()
        SaveSearchSettings()
        ' Saves to the shared values first, then queues each of the six values under the GENERAL
        ' section with a key equal to its name.
        QSSXDSProxy.AddSettingsUpdate("GENERAL", "SEARCHAPPTCDBATCHNO", SearchAPPTCDBatchNo, "SEARCHAPPTCDBATCHNO", False)
        QSSXDSProxy.AddSettingsUpdate("GENERAL", "SEARCHAPPTCDSTATUS", SearchAPPTCDStatus, "SEARCHAPPTCDSTATUS", False)
        QSSXDSProxy.AddSettingsUpdate("GENERAL", "SEARCHAPPTCDTNXTYPES", SearchAPPTCDTnxTypes, "SEARCHAPPTCDTNXTYPES", False)
        QSSXDSProxy.AddSettingsUpdate("GENERAL", "SEARCHAPPTCDDI", SearchAPPTCDDi, "SEARCHAPPTCDDI", False)
        QSSXDSProxy.AddSettingsUpdate("GENERAL", "SEARCHAPPTCDDUELO", SearchAPPTCDDueLo, "SEARCHAPPTCDDUELO", False)
        QSSXDSProxy.AddSettingsUpdate("GENERAL", "SEARCHAPPTCDDUEHI", SearchAPPTCDDueHi, "SEARCHAPPTCDDUEHI", False)
    End Sub

    ''' <summary>
    ''' Only refreshes the shared values; the controls change when LoadSearchSettings runs
    ''' afterwards.
    ''' </summary>
    Public Sub ApplySearchSettings()
        SearchAPPTCDBatchNo = QSSXDSProxy.SettingValue("GENERAL", "SEARCHAPPTCDBATCHNO", "")
        SearchAPPTCDStatus = QSSXDSProxy.SettingValue("GENERAL", "SEARCHAPPTCDSTATUS", "")
        SearchAPPTCDTnxTypes = QSSXDSProxy.SettingValue("GENERAL", "SEARCHAPPTCDTNXTYPES", "")
        SearchAPPTCDDi = QSSXDSProxy.SettingValue("GENERAL", "SEARCHAPPTCDDI", "")
        SearchAPPTCDDueLo = QSSXDSProxy.SettingValue("GENERAL", "SEARCHAPPTCDDUELO", "")
        SearchAPPTCDDueHi = QSSXDSProxy.SettingValue("GENERAL", "SEARCHAPPTCDDUEHI", "")
    End Sub

    Public Sub LoadSearchSettings()
        Try
            Dim strTnx As String
            Dim typ As String
            Dim st As String

            If qdlStatus.Items.Count = 1 Then
                ' only one possible option, so select it regardless of what's in settings
                qdlStatus.SelectedIndex = 0
            ElseIf SearchAPPTCDStatus = "" Then
                qdlStatus.SelectedIndex = -1
            Else
                Call SelectItemByTag(qdlStatus, SearchAPPTCDStatus)
            End If

            strTnx = SearchAPPTCDTnxTypes
            ' X steps 1, 3, 5, … so Mid takes each two-character slot. In "  PV    CL", X=3 gives
            ' "PV", and blank slots match no case. Checkboxes are only set here, never cleared.
            For X As Integer = 1 To strTnx.Length - 1 Step 2
                typ = Mid(strTnx, X, 2)
                Select Case typ
                    Case "PO"
                        qchkPO.Checked = True
                    Case "PV"
                        qchkPV.Checked = True
                    Case "TC"
                        qchkTC.Checked = True
                    Case "CM"
                        qchkCM.Checked = True
                    Case "CL"
                        qchkCL.Checked = True
                    Case "LB"
                        qchkLB.Checked = True
                    Case "RC"
                        qchkRC.Checked = True
                End Select
            Next

            Dim strdi As String = SearchAPPTCDDi
            ' The saved district is applied only when it is numeric and the user may switch
            ' districts; otherwise the current selection stays.
            If IsNumeric(strdi) AndAlso (_APPTCDUserSec.Allow_Multi_Dist) Then
                st = GetSelectedTELTANORListItemTag(qcbDiNo)
                If st <> strdi Then
                    SelectItemByString(qcbDiNo, strdi, True, True, -1)
                End If
            End If

            Dim strDate As String
            strDate = SearchAPPTCDDueLo
            ' Unparseable or zero dates are skipped, leaving the picker as it was.
            If IsDate(strDate) AndAlso (Not isZeroDate(strDate)) Then qdpDueDateBegin.Value = CDate(strDate)
            strDate = SearchAPPTCDDueHi
            If IsDate(strDate) AndAlso (Not isZeroDate(strDate)) Then qdpDueDateEnd.Value = CDate(strDate)

            ' This selects from the batch list already loaded; after a district change here, the
            ' Load handler's call to qdlDi_SelectionChangeCommitted reloads the batches for that
            ' district.
            Call SelectItemByTag(qdlBatch, SearchAPPTCDBatchNo)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Lists statuses in the fixed order T, R, X, N, A, H, P, keeping those whose letter appears in
    ''' the user's SearchTypes. For SearchTypes "AN" the list is N then A.
    ''' </summary>
    Private Sub LoadStatusCodes()
        Dim search As String = Trim(_APPTCDUserSec.SearchTypes)
        Dim change As String = Trim(_APPTCDUserSec.ChangeToTypes)
        Dim li As TELTANORListItem
        Dim changeStatus As String = ""
        Dim tnxstatus() As String = {"T", "R", "X", "N", "A", "H", "P"}
        With Me.qdlStatus
            .Items.Clear()
            For Each changeStatus In tnxstatus
                If search.Contains(changeStatus) Then
                    li = New TELTANORListItem(StatusDesc(changeStatus), changeStatus)
                    .AddItem(li)
                End If
            Next
            If .Items.Count = 1 Then .SelectedIndex = 0
        End With
    End Sub

    ''' <summary>
    ''' Fills a district combo with the district numbers of the GLDSYS district master ("01"; the
    ''' name is shown beside the combo), blankText first when withBlank, "00" for all districts
    ''' when withAll, and selects the logon district.
    ''' </summary>
    Private Sub LoadDistrictDropdownGLDSYS(ByVal combo As TELTANORComboBox, ByVal withBlank As Boolean, ByVal withAll As Boolean, ByVal blankText As String)
        ' "1" becomes "01", matching the two-digit form used for the district entries.
        Dim userDi As String = Trim(UserDiNo).PadLeft(2, "0"c)
        ' The sorted set drops duplicates and orders the numbers after any blank or "00" entries
        ' added above.
        Dim districts As New SortedSet(Of String)
        combo.Items.Clear()
        If withBlank Then combo.AddItem(New TELTANORListItem(blankText, ""))
        If withAll Then combo.AddItem(New TELTANORListItem("00", "00"))
        If EntryPoint._GLDSYSDistrictsDictionary Is Nothing Then
            ' The district dictionary is fetched once and kept in EntryPoint for later calls.
            EntryPoint._GLDSYSDistrictsDictionary = GlobalServerCalls.GetGLDSYSDistrictsDictionary(EntryPoint._MySocketProxy)
        End If
        If EntryPoint._GLDSYSDistrictsDictionary IsNot Nothing Then
            For Each d As GlobalServerCalls.GLDSYSDistrict In EntryPoint._GLDSYSDistrictsDictionary.Values
                ' Non-numeric district numbers are skipped; "3" is stored as "03".
                If IsNumeric(d.DistNo) Then districts.Add(CInt(d.DistNo).ToString("00"))
            Next
        End If
        ' The logon district is always listed, even when the fetch returned nothing.
        districts.Add(userDi)
        For Each di As String In districts
            combo.AddItem(New TELTANORListItem(di, di))
        Next
        SelectItemByTag(combo, userDi)
    End Sub

    ''' <summary>
    ''' The name of a district for a year (a blank year means the user's year); "" when no such
    ''' district is found.
    ''' </summary>
    Private Function GetDistrictName(ByVal District As String, ByVal Year As String) As String
        If Trim(District) = "" Then Return ""
        If Trim(Year) = "" Then Year = UserYear
        Dim d As TELTANORSystem.Databases.GLDSYS.DISTRICT = GetDistrict(District, Year)
        ' Val compares numerically, so "01" matches a district numbered 1.
        If d Is Nothing OrElse Val(d.No) <> Val(District) Then Return ""
        Return Trim(d.Name)
    End Function

    Private Sub LoadBatches()
        Me.qdlBatch.Items.Clear()
        Dim li As TELTANORListItem

        Dim strDi As String
        strDi = UserDiNo
        ' A numeric district in the combo overrides the logon district.
        If IsNumeric(qcbDiNo.Text) Then strDi = qcbDiNo.Text

        Dim _batches As GLDSYS.BATCH() = GetXBatches(_MySocketProxy, strDi, UserYear)
        ' On a failed fetch the error text is shown and the batch list stays empty.
        If _batches Is Nothing Then
            _mainForm.DisplayStatus(_GetXBatchesResultErrorMsg, "", False, False)
            Exit Sub
        End If

        Dim iCount As Integer
        Dim strEs As String
        For Each batch As GLDSYS.BATCH In _batches
            li = New TELTANORListItem(batch.No & " - " & Trim(batch.Desc), batch.No)
            Me.qdlBatch.AddItem(li)
        Next
        SetDroppedWidth(qdlBatch, False)
        iCount = Me.qdlBatch.Items.Count
        ' Example: 1 batch gives "1 batch found in district 01" and 3 give "3 batches found in
        ' district 01".
        strEs = "es"
        If iCount = 1 Then strEs = ""
        _mainForm.DisplayStatus(iCount.ToString & " batch" & strEs & " found in district " & strDi, "", False, False)
    End Sub

    Private Sub ucApproveTransaction_ParentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ParentChanged
        Try
            If Me.Parent Is Nothing Then
                ' Key-up handlers are attached while the panel is placed and detached when it is
                ' removed.
                RemoveHandlersForTELTANORTextBoxKeyup(Me)
            Else
                AddHandlersForTELTANORTextBoxKeyup(Me)
            End If
        Catch ex As Exception : End Try

        If Me.Parent Is Nothing Then            ' we just removed it
            ' Removal saves the current choices so a later placement can restore them.
            Me.SaveSearchSettings()
            Exit Sub
        End If
        ' Before Load has filled the district list, there is nothing yet to restore.
        If qcbDiNo.Items.Count = 0 Then Exit Sub    ' do not display data if no data yet

        If qdlBatch.Items.Count = 0 Then
            Call LoadBatches()
        End If

        Call LoadSearchSettings()
    End Sub

    Private Function StatusDesc(ByVal statuscode As String) As String
        Return APPTCDInfo.DueDateStatusDesc(statuscode)
    End Function

    Private Sub qdlBatch_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles qdlBatch.SelectionChangeCommitted
        ' Drops the first seven characters of the "No - Desc" text, so "1234 - Payroll" shows
        ' "Payroll".
        qlBatchDesc.Text = Trim(Mid(qdlBatch.Text, 8))
    End Sub

    Private Sub tsmInfoOutputGrid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmInfoOutputGrid.Click
        qgInfo.OutputGrid()
    End Sub

    Private Sub qgInfo_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles qgInfo.Enter
        TELTANORGridEnter(sender, e)
    End Sub

    Private Sub qgInfo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles qgInfo.Leave
        TELTANORGridLeave(sender, e)
    End Sub
End Class
