' Lets a host form drive a payment search panel that switches between transaction types (PO, PV,
' TC, CM, RC, CL, LB) and keeps separate criteria for each type in SearchHP properties.
' ApplySearchSettings fills those properties from stored GENERAL settings. SaveSearchSettings
' copies the screen into the set for the type that was showing, and LoadSearchSettings copies the
' set for the newly chosen type back onto the screen. The selection-changed handler runs save,
' switch, ShowControls and load in that order, so each type's criteria survive switching. SearchCL
' turns the CL fields into a payables search and raises NotifyCompleteCL with the results.
Imports TELTANORSystem.QSSNETBase
Imports TELTANORSystem.GUI.Controls
Imports CybeLia.EntryPoint
Imports TELTANORSystem.TELTANORNetBase

Partial Public Class ucTMMoveHoldPayments
    Inherits UserControl

#Region "Interface to host form (sfPaySearch or sfPaySearchMSP)"

    '****  had to make mods to quote on change to poReqLookup - it now has setter props for qtbReqHi and qtbReqLo in poReqLookUp.
    '       THE END RESULT IS THAT PO LOOKUP ON SFPaySearchMSP NOW MATCHES THE QUOTE ONE.

    Public Sub ApplySearchSettings()
        '#### this gets called if clear screen reset of values is invoked.  It repopulated the search with last used settings....

        'reload from my variables.  Do this in sf/sfPaySearchMSP (which ever exists) before calling MoveHoldPayments.queryData
        SearchHPPOFY = TELTANORClass.UserYear
        ' Each value is read from the GENERAL settings section with an empty-string default, so a
        ' key that was never stored leaves that criterion blank; the PO year comes from the user's
        ' year instead of a stored setting.
        SearchHPPOHiNumber = QSSXDSProxy.SettingValue("GENERAL", "UCTMSEARCHHPPOHINUMBER", "")
        SearchHPPOLoNumber = QSSXDSProxy.SettingValue("GENERAL", "UCTMSEARCHHPPOLONUMBER", "")
        SearchHPPOReqHiNumber = QSSXDSProxy.SettingValue("GENERAL", "UCTMSEARCHHPPOREQHINUMBER", "")
        SearchHPPOReqLoNumber = QSSXDSProxy.SettingValue("GENERAL", "UCTMSEARCHHPPOREQLONUMBER", "")

        ' PV, TC, CM, RC and LB each keep the same five criteria: a number range, a batch range
        ' and a description.
        SearchHPPVHiNumber = QSSXDSProxy.SettingValue("GENERAL", "UCTMSEARCHHPPVHINUMBER", "")
        SearchHPPVLoNumber = QSSXDSProxy.SettingValue("GENERAL", "UCTMSEARCHHPPVLONUMBER", "")
        SearchHPPVBatchHiNumber = QSSXDSProxy.SettingValue("GENERAL", "UCTMSEARCHHPPVBATCHHINUMBER", "")
        SearchHPPVBatchLoNumber = QSSXDSProxy.SettingValue("GENERAL", "UCTMSEARCHHPPVBATCHLONUMBER", "")
        SearchHPPVDescription = QSSXDSProxy.SettingValue("GENERAL", "UCTMSEARCHHPPVDESCRIPTION", "")

        SearchHPTCHiNumber = QSSXDSProxy.SettingValue("GENERAL", "UCTMSEARCHHPTCHINUMBER", "")
        SearchHPTCLoNumber = QSSXDSProxy.SettingValue("GENERAL", "UCTMSEARCHHPTCLONUMBER", "")
        SearchHPTCBatchHiNumber = QSSXDSProxy.SettingValue("GENERAL", "UCTMSEARCHHPTCBATCHHINUMBER", "")
        SearchHPTCBatchLoNumber = QSSXDSProxy.SettingValue("GENERAL", "UCTMSEARCHHPTCBATCHLONUMBER", "")
        SearchHPTCDescription = QSSXDSProxy.SettingValue("GENERAL", "UCTMSEARCHHPTCDESCRIPTION", "")

        SearchHPCMHiNumber = QSSXDSProxy.SettingValue("GENERAL", "UCTMSEARCHHPCMHINUMBER", "")
        SearchHPCMLoNumber = QSSXDSProxy.SettingValue("GENERAL", "UCTMSEARCHHPCMLONUMBER", "")
        SearchHPCMBatchHiNumber = QSSXDSProxy.SettingValue("GENERAL", "UCTMSEARCHHPCMBATCHHINUMBER", "")
        SearchHPCMBatchLoNumber = QSSXDSProxy.SettingValue("GENERAL", "UCTMSEARCHHPCMBATCHLONUMBER", "")
        SearchHPCMDescription = QSSXDSProxy.SettingValue("GENERAL", "UCTMSEARCHHPCMDESCRIPTION", "")

        SearchHPRCHiNumber = QSSXDSProxy.SettingValue("GENERAL", "UCTMSEARCHHPRCHINUMBER", "")
        SearchHPRCLoNumber = QSSXDSProxy.SettingValue("GENERAL", "UCTMSEARCHHPRCLONUMBER", "")
        SearchHPRCBatchHiNumber = QSSXDSProxy.SettingValue("GENERAL", "UCTMSEARCHHPRCBATCHHINUMBER", "")
        SearchHPRCBatchLoNumber = QSSXDSProxy.SettingValue("GENERAL", "UCTMSEARCHHPRCBATCHLONUMBER", "")
        SearchHPRCDescription = QSSXDSProxy.SettingValue("GENERAL", "UCTMSEARCHHPRCDESCRIPTION", "")

        ' CL also keeps a vendor range, the entered begin and end dates and an audit ID. The dates
        ' are held as strings here, and MakeDate turns them back into dates in LoadSearchSettings.
        SearchHPCLHiNumber = QSSXDSProxy.SettingValue("GENERAL", "UCTMSEARCHHPCLHINUMBER", "")
        SearchHPCLLoNumber = QSSXDSProxy.SettingValue("GENERAL", "UCTMSEARCHHPCLLONUMBER", "")
        SearchHPCLBatchHiNumber = QSSXDSProxy.SettingValue("GENERAL", "UCTMSEARCHHPCLBATCHHINUMBER", "")
        SearchHPCLBatchLoNumber = QSSXDSProxy.SettingValue("GENERAL", "UCTMSEARCHHPCLBATCHLONUMBER", "")
        SearchHPCLDescription = QSSXDSProxy.SettingValue("GENERAL", "UCTMSEARCHHPCLDESCRIPTION", "")
        SearchHPCLVendorHiNumber = QSSXDSProxy.SettingValue("GENERAL", "UCTMSEARCHHPCLVENDORHINUMBER", "")
        SearchHPCLVendorLoNumber = QSSXDSProxy.SettingValue("GENERAL", "UCTMSEARCHHPCLVENDORLONUMBER", "")
        SearchHPCLEnteredBegin = QSSXDSProxy.SettingValue("GENERAL", "UCTMSEARCHHPCLENTEREDBEGIN", "")
        SearchHPCLEnteredEnd = QSSXDSProxy.SettingValue("GENERAL", "UCTMSEARCHHPCLENTEREDEND", "")
        SearchHPCLAuditID = QSSXDSProxy.SettingValue("GENERAL", "UCTMSEARCHHPCLAUDITID", "")

        SearchHPLBHiNumber = QSSXDSProxy.SettingValue("GENERAL", "UCTMSEARCHHPLBHINUMBER", "")
        SearchHPLBLoNumber = QSSXDSProxy.SettingValue("GENERAL", "UCTMSEARCHHPLBLONUMBER", "")
        SearchHPLBBatchHiNumber = QSSXDSProxy.SettingValue("GENERAL", "UCTMSEARCHHPLBBATCHHINUMBER", "")
        SearchHPLBBatchLoNumber = QSSXDSProxy.SettingValue("GENERAL", "UCTMSEARCHHPLBBATCHLONUMBER", "")
        SearchHPLBDescription = QSSXDSProxy.SettingValue("GENERAL", "UCTMSEARCHHPLBDESCRIPTION", "")
    End Sub

    ''' <summary>
    ''' Copies the current screen into the criteria set of _PrevTnxType, the type that was showing
    ''' before the selection changed, not TNXType. Every value is trimmed. An empty previous type,
    ''' as on the first selection after Load, saves nothing.
    ''' </summary>
    Public Sub SaveSearchSettings()
        Select Case _PrevTnxType
            Case ""
            Case "PO" : Dim sPOFy As String = "", sPOLoNumber As String = "", sPOHiNumber As String = ""
                Dim sPOReqFy As String = "", sPOReqHiNumber As String = ""
                ' GetSimpleParms fills the five locals by reference. The fourth value is stored in
                ' SearchHPPOReqLoNumber, and LoadSearchSettings passes that property back in the
                ' same fourth position, so the value round-trips unchanged.
                QsspoReqLookup1.GetSimpleParms(sPOFy, sPOLoNumber, sPOHiNumber, sPOReqFy, sPOReqHiNumber)
                SearchHPPOFY = sPOFy.Trim
                SearchHPPOHiNumber = sPOHiNumber.Trim
                SearchHPPOLoNumber = sPOLoNumber.Trim
                SearchHPPOReqHiNumber = sPOReqHiNumber.Trim
                SearchHPPOReqLoNumber = sPOReqFy.Trim
            Case "PV"
                SearchHPPVHiNumber = qtbTNXHi.Text.Trim
                SearchHPPVLoNumber = qtbTNXLo.Text.Trim
                SearchHPPVBatchHiNumber = qtbBatchHi.Text.Trim
                SearchHPPVBatchLoNumber = qtbBatchLo.Text.Trim
                SearchHPPVDescription = qtbDescription.Text.Trim
            Case "TC"
                SearchHPTCHiNumber = qtbTNXHi.Text.Trim
                SearchHPTCLoNumber = qtbTNXLo.Text.Trim
                SearchHPTCBatchHiNumber = qtbBatchHi.Text.Trim
                SearchHPTCBatchLoNumber = qtbBatchLo.Text.Trim
                SearchHPTCDescription = qtbDescription.Text.Trim
            Case "CM"
                SearchHPCMHiNumber = qtbTNXHi.Text.Trim
                SearchHPCMLoNumber = qtbTNXLo.Text.Trim
                SearchHPCMBatchHiNumber = qtbBatchHi.Text.Trim
                SearchHPCMBatchLoNumber = qtbBatchLo.Text.Trim
                SearchHPCMDescription = qtbDescription.Text.Trim
            Case "RC"
                SearchHPRCHiNumber = qtbTNXHi.Text.Trim
                SearchHPRCLoNumber = qtbTNXLo.Text.Trim
                SearchHPRCBatchHiNumber = qtbBatchHi.Text.Trim
                SearchHPRCBatchLoNumber = qtbBatchLo.Text.Trim
                SearchHPRCDescription = qtbDescription.Text.Trim
            Case "CL"
                SearchHPCLHiNumber = qtbTNXHi.Text.Trim
                SearchHPCLLoNumber = qtbTNXLo.Text.Trim
                SearchHPCLBatchHiNumber = qtbBatchHi.Text.Trim
                SearchHPCLBatchLoNumber = qtbBatchLo.Text.Trim
                SearchHPCLDescription = qtbDescription.Text.Trim
                SearchHPCLVendorHiNumber = qtbVendorHi.Text.Trim
                SearchHPCLVendorLoNumber = qtbVendorLo.Text.Trim
                ' The entered dates are saved as the string form of what each picker shows, the
                ' same string form ApplySearchSettings reads from settings.
                SearchHPCLEnteredBegin = FormatTELTANORDateString(qdpEnteredBegin.DateOnScreen)
                SearchHPCLEnteredEnd = FormatTELTANORDateString(qdpEnteredEnd.DateOnScreen)
                SearchHPCLAuditID = qtbAuditID.Text.Trim
            Case "LB"
                SearchHPLBHiNumber = qtbTNXHi.Text.Trim
                SearchHPLBLoNumber = qtbTNXLo.Text.Trim
                SearchHPLBBatchHiNumber = qtbBatchHi.Text.Trim
                SearchHPLBBatchLoNumber = qtbBatchLo.Text.Trim
                SearchHPLBDescription = qtbDescription.Text.Trim
        End Select
    End Sub

    ''' <summary>
    ''' Does the reverse of SaveSearchSettings, keyed on the currently selected TNXType. Only the
    ''' selected type's fields are written to the screen, and an empty type changes nothing.
    ''' </summary>
    Public Sub LoadSearchSettings()
        '            "" MVR, SJ, FI, IP, TM
        '           PO - PO PaymentsPV - Pay VouchersTC - Travel ClaimsCM - Credit MemosRC - Revolving CashCL - EP PaymentLB - Liabilities
        '    Component Liability TCBG (Fields exist for LB) PO ..
        Select Case TNXType
            Case ""
            Case "PO"
                Dim sPOFy As String = "", sPOLoNumber As String = "", sPOHiNumber As String = ""
                Dim sPOReqFy As String = "", sPOReqHiNumber As String = ""
                ' The PO fiscal year is always taken from TELTANORClass.UserYear. SearchHPPOFY
                ' is not used here.
                sPOFy = TELTANORClass.UserYear
                sPOHiNumber = SearchHPPOHiNumber
                sPOLoNumber = SearchHPPOLoNumber
                sPOReqHiNumber = SearchHPPOReqHiNumber
                sPOReqFy = SearchHPPOReqLoNumber
                ' The PO criteria are pushed into the lookup control in the same argument order
                ' that GetSimpleParms uses when saving.
                QsspoReqLookup1.SetSimpleParms(sPOFy, sPOLoNumber, sPOHiNumber, sPOReqFy, sPOReqHiNumber)
            Case "PV"
                ' All non-PO types share the same qtb boxes, so the boxes show only the selected
                ' type's saved values at any one time.
                qtbTNXHi.Text = SearchHPPVHiNumber
                qtbTNXLo.Text = SearchHPPVLoNumber
                qtbBatchHi.Text = SearchHPPVBatchHiNumber
                qtbBatchLo.Text = SearchHPPVBatchLoNumber
                qtbDescription.Text = SearchHPPVDescription
            Case "TC"
                qtbTNXHi.Text = SearchHPTCHiNumber
                qtbTNXLo.Text = SearchHPTCLoNumber
                qtbBatchHi.Text = SearchHPTCBatchHiNumber
                qtbBatchLo.Text = SearchHPTCBatchLoNumber
                qtbDescription.Text = SearchHPTCDescription
            Case "CM"
                qtbTNXHi.Text = SearchHPCMHiNumber
                qtbTNXLo.Text = SearchHPCMLoNumber
                qtbBatchHi.Text = SearchHPCMBatchHiNumber
                qtbBatchLo.Text = SearchHPCMBatchLoNumber
                qtbDescription.Text = SearchHPCMDescription
            Case "RC"
                qtbTNXHi.Text = SearchHPRCHiNumber
                qtbTNXLo.Text = SearchHPRCLoNumber
                qtbBatchHi.Text = SearchHPRCBatchHiNumber
                qtbBatchLo.Text = SearchHPRCBatchLoNumber
                qtbDescription.Text = SearchHPRCDescription
            Case "CL"
                qtbTNXHi.Text = SearchHPCLHiNumber
                qtbTNXLo.Text = SearchHPCLLoNumber
                qtbBatchHi.Text = SearchHPCLBatchHiNumber
                qtbBatchLo.Text = SearchHPCLBatchLoNumber
                qtbDescription.Text = SearchHPCLDescription
                qtbVendorHi.Text = SearchHPCLVendorHiNumber
                qtbVendorLo.Text = SearchHPCLVendorLoNumber
                ' A blank or unparsable saved string becomes ZERO_DATE through MakeDate instead of
                ' making the assignment fail.
                qdpEnteredBegin.Value = MakeDate(SearchHPCLEnteredBegin)
                qdpEnteredEnd.Value = MakeDate(SearchHPCLEnteredEnd)
                qtbAuditID.Text = SearchHPCLAuditID
            Case "LB"
                qtbTNXHi.Text = SearchHPLBHiNumber
                qtbTNXLo.Text = SearchHPLBLoNumber
                qtbBatchHi.Text = SearchHPLBBatchHiNumber
                qtbBatchLo.Text = SearchHPLBBatchLoNumber
                qtbDescription.Text = SearchHPLBDescription
        End Select
    End Sub

    ''' <summary>
    ''' Returns ZERO_DATE for anything that is not a usable date: a string IsDate rejects, including
    ''' an empty one, a date isZeroDate flags, or any date at or before ZERO_DATE. Any other input
    ''' is returned as the parsed date.
    ''' </summary>
    Private Function MakeDate(ByVal sDate As String) As Date
        If Not IsDate(sDate) Then
            MakeDate = TELTANORDateTimePicker2.ZERO_DATE
        Else
            Dim vdate As Date = CDate(sDate)
            If isZeroDate(vdate) OrElse vdate <= TELTANORDateTimePicker2.ZERO_DATE Then
                MakeDate = TELTANORDateTimePicker2.ZERO_DATE
            Else
                MakeDate = vdate
            End If
        End If
    End Function

    ''' <summary>
    ''' Clears only the on-screen criteria; the SearchHP properties keep their values. The empty
    ''' type is grouped with CL, so with nothing selected every field is cleared, including vendor,
    ''' dates and audit ID. PO resets its lookup with five empty strings, and the other types clear
    ''' the five shared fields.
    ''' </summary>
    Public Sub cmdClearSelection()
        'clear what is on the screen only....  then do it in sfMove...
        Select Case TNXType
            Case "", "CL"
                qtbTNXLo.Clear()
                qtbTNXHi.Clear()
                qtbBatchLo.Clear()
                qtbBatchHi.Clear()
                qtbDescription.Clear()
                qtbVendorHi.Clear()
                qtbVendorLo.Clear()
                ClearDate(qdpEnteredBegin)
                ClearDate(qdpEnteredEnd)
                qtbAuditID.Clear()
            Case "PO"
                QsspoReqLookup1.SetSimpleParms("", "", "", "", "")
            Case Else
                qtbTNXLo.Clear()
                qtbTNXHi.Clear()
                qtbBatchLo.Clear()
                qtbBatchHi.Clear()
                qtbDescription.Clear()
        End Select
    End Sub

    ''' <summary>
    ''' The TextBox properties hand out the field references directly. A setter replaces the field
    ''' that the methods here read, so SaveSearchSettings, cmdClearSelection and SearchCL then work
    ''' on the assigned box.
    ''' </summary>
    Public Property TNXLoNumber() As TextBox
        Get
            TNXLoNumber = qtbTNXLo
        End Get
        Set(ByVal Value As TextBox)
            qtbTNXLo = Value
        End Set
    End Property

    Public Property TNXHiNumber() As TextBox
        Get
            TNXHiNumber = qtbTNXHi
        End Get
        Set(ByVal Value As TextBox)
            qtbTNXHi = Value
        End Set
    End Property

    Public Property BatchLoNumber() As TextBox
        Get
            BatchLoNumber = qtbBatchLo
        End Get
        Set(ByVal Value As TextBox)
            qtbBatchLo = Value
        End Set
    End Property

    Public Property BatchHiNumber() As TextBox
        Get
            BatchHiNumber = qtbBatchHi
        End Get
        Set(ByVal Value As TextBox)
            qtbBatchHi = Value
        End Set
    End Property

    Public Property Description() As TextBox
        Get
            Description = qtbDescription
        End Get
        Set(ByVal Value As TextBox)
            qtbDescription = Value
        End Set
    End Property

    ''' <summary>
    ''' The type code is the first two characters of the selected item's text. For example, "TC -
    ''' Travel Claims" gives "TC". With no selection (SelectedIndex -1, as after Load) the code is
    ''' "".
    ''' </summary>
    Public Property TNXType() As String
        Get
            If qdlTNXType.SelectedIndex >= 0 Then
                TNXType = qdlTNXType.Text.Substring(0, 2)
            Else
                TNXType = ""
            End If
        End Get
        Set(ByVal Value As String)
            'The 'Value' param wlll be uppercase
            With qdlTNXType
                ' Value is upper-cased and the first item whose two-character prefix matches is
                ' selected. If no item matches, the selection is left as it was. A Nothing Value
                ' fails at ToUpper.
                For i As Integer = 0 To .Items.Count - 1
                    If .Items.Item(i).ToString.Substring(0, 2) = Value.ToUpper Then
                        ' A change of selection here raises SelectedIndexChanged, so the save,
                        ' switch and load sequence in qdlTNXType_SelectedIndexChanged runs just as
                        ' it does for a user's choice.
                        .SelectedIndex = i
                        Exit For
                    End If
                Next
            End With
        End Set
    End Property

#End Region

#Region "Initialize"
    Private Sub ucTMMoveHoldPayments_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Both entered-date pickers get these bounds below; 12/31/1899 is also the date SearchCL
        ' sends for the paid-date range.
        Dim dtMinDate As Date = DateSerial(1899, 12, 31)
        Dim dtMaxDate As Date = DateSerial(2100, 12, 31)

        GroupBox1.Text = ""
        GroupBox2.Text = ""
        GroupBox3.Text = ""
        GroupBox4.Text = ""

        '#### "" MVR, SJ, FI, IP, TM ::  PO - PO Payments PV - Pay Vouchers TC - Travel Claims CM - Credit Memos RC - Revolving Cash 
        '   CL - EP Payment LB - Liabilities Component Liability TCBG (Fields exist for LB)

        With QsspoReqLookup1
            ' The PO lookup starts hidden and its fiscal year field is hidden too. The PO year is
            ' always supplied from UserYear in LoadSearchSettings.
            .Visible = False
            .Left = 40
            .HideFiscalYear(True)
        End With

        With qdlTNXType
            ' TNXType reads the first two characters of each item as the type code, so any added
            ' item must begin with its two-letter code.
            .Items.Clear()
            .Items.Add("PO - PO Payments")
            .Items.Add("PV - Pay Vouchers")
            .Items.Add("TC - Travel Claims")
            .Items.Add("CM - Credit Memos")
            .Items.Add("RC - Revolving Cash")
            .Items.Add("CL - EP Payment")
            .Items.Add("LB - Liabilities")
            ' Nothing is selected at start, so TNXType returns "" and _PrevTnxType stays unset
            ' until a first selection is made.
            .SelectedIndex = -1
        End With
        qlTNXType.ForeColor = Color.Red

        qdpEnteredBegin.MinDate = dtMinDate
        qdpEnteredEnd.MinDate = dtMinDate
        qdpEnteredBegin.MaxDate = dtMaxDate
        qdpEnteredEnd.MaxDate = dtMaxDate
        ' Both pickers start cleared, the same state that cmdClearSelection restores for the empty
        ' and CL types.
        ClearDate(qdpEnteredBegin)
        ClearDate(qdpEnteredEnd)

        ShowControls()
    End Sub

    ''' <summary>
    ''' The picker is first given today's date, which lies inside the MinDate to MaxDate bounds set
    ''' in Load, and is then cleared. Load and cmdClearSelection both use this for the entered-date
    ''' pickers.
    ''' </summary>
    Private Sub ClearDate(ByVal qdp As TELTANORDateTimePicker2)
        qdp.Value = Today
        qdp.ClearDate()
    End Sub

    ''' <summary>
    ''' Lets through only digit keys and backspace (ChrW(8)) in the number and batch boxes and the
    ''' TeltanorTextBox fields wired here. Setting Handled to True discards any other key, such as
    ''' "A" or "-".
    ''' </summary>
    Private Sub NumberKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles qtbTNXLo.KeyPress, qtbTNXHi.KeyPress, qtbBatchLo.KeyPress,
        qtbBatchHi.KeyPress, TeltanorTextBox1.KeyPress, TeltanorTextBox2.KeyPress, TeltanorTextBox3.KeyPress, TeltanorTextBox4.KeyPress, TeltanorTextBox9.KeyPress, TeltanorTextBox10.KeyPress, TeltanorTextBox11.KeyPress, TeltanorTextBox12.KeyPress
        If Not IsNumeric(e.KeyChar) Then
            If e.KeyChar = ChrW(8) Then
                e.Handled = False
            Else
                e.Handled = True
            End If
        Else
            e.Handled = False
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Order matters here. Saving must use _PrevTnxType before it is updated, or the old type's
    ''' screen values would be stored under the new type. For example, switching from PV to TC
    ''' copies the boxes into the SearchHPPV properties, sets _PrevTnxType to "TC", shows the TC
    ''' controls, then fills the boxes from the SearchHPTC properties.
    ''' </summary>
    Private Sub qdlTNXType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles qdlTNXType.SelectedIndexChanged
        SaveSearchSettings()        '####save last search settings....(SearchHP.....)
        _PrevTnxType = TNXType
        ShowControls()
        LoadSearchSettings()            '#### show last search settings for new Type....( SearchHP....)
    End Sub

    ''' <summary>
    ''' The lookup's completion is passed on as this control's own NotifyComplete, with this control
    ''' as sender, so the host needs to handle only one event source.
    ''' </summary>
    Private Sub QsspoReqLookup1_NotifyComplete(ByVal sender As Object, ByVal e As System.EventArgs) Handles QsspoReqLookup1.NotifyComplete
        RaiseEvent NotifyComplete(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Builds a CL payables search from the CL fields and the year selected on _mainForm. Blank
    ''' number bounds are sent as empty strings, and the results are handed to the host through
    ''' NotifyCompleteCL.
    ''' </summary>
    Public Sub SearchCL()
        Dim psmParams As New PCL010Manager.PayablesSearchParms
        Dim pmPayables() As PCL010Manager.PayablesSearchResult = Nothing

        Dim sFY As String = Nothing
        ' The year sent is the selected year minus one, cut to its characters from index 2 onward.
        ' A selection of 2024 gives 2023 and then "23". A selection that is not numeric makes CInt
        ' throw.
        sFY = CStr(CInt(_mainForm.tcbFY.SelectedItem) - 1).Substring(2)

        With psmParams
            .District = TELTANORSystem.TELTANORNetBase.TELTANORClass.UserDiNo
            .Year = sFY

            ' A blank low number is sent as "". Otherwise the text goes through
            ' GetFixedLengthString with length 6 and fill character "0".
            If String.IsNullOrEmpty(Trim(qtbTNXLo.Text)) Then
                .EPNumberFrom = ""
            Else
                .EPNumberFrom = CoreRoutines.GetFixedLengthString(qtbTNXLo.Text, 6, "0"c, False)
            End If
            ' A blank high number copies the low value, so entering only a low number searches
            ' that single number. If both are blank, "" is sent for both.
            If String.IsNullOrEmpty(Trim(qtbTNXHi.Text)) Then
                .EPNumberTo = .EPNumberFrom
            Else
                .EPNumberTo = CoreRoutines.GetFixedLengthString(qtbTNXHi.Text, 6, "0"c, False)
            End If
            .VendorNumberFrom = qtbVendorLo.Text
            .VendorNumberTo = qtbVendorHi.Text
            .EPdescription = qtbDescription.Text
            .EPDateEnteredFrom = qdpEnteredBegin.DateOnScreen
            .EPDateEnteredTo = qdpEnteredEnd.DateOnScreen
            ' Both paid dates are fixed at 12/31/1899, the same date Load uses as the pickers'
            ' minimum, and UnpaidOnlyFlag False does not limit the search to unpaid items.
            .EPDatePaidFrom = #12/31/1899#
            .EPDatePaidTo = #12/31/1899#
            .AuditID = qtbAuditID.Text
            .UnpaidOnlyFlag = False
        End With

        ' The array that SearchPayables returns for type "CL" is raised unchanged through
        ' NotifyCompleteCL.
        pmPayables = PCL010Manager.SearchPayables(_MySocketProxy, psmParams, "CL")

        RaiseEvent NotifyCompleteCL(pmPayables)

    End Sub

End Class
