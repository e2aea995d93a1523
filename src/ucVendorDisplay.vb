' Shows one vendor in a user control. The number box and the address combo trigger server lookups,
' and the results fill the name and remit boxes and the hold-message, inactive and EFT labels.
' Typing then validation, the VendorNumber setter, RefreshVendorInfo, IsVendorValid and the lookup
' window polled by BackgroundWorker1 each lead to UpdateVendorInformation. That method fetches the
' record, checks it with ValidVendor, then runs LoadVendorAddressData and DisplayVendorData.
' _CurrVendorRecord, _CurrVendorAddtlAddresses and _VendorValid are the shared state these steps
' read and reset, and ClearForm(True) drops them together. Layout properties move the controls
' between a full layout and a remit-only layout.
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.GUI.Controls.SharedClasses
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORNetBase.CoreRoutines
Imports TELTANORSystem.TELTANORNetBase.TELTANORClass
Imports TELTANORSystem.TELTANORNetBase.TELTANORGlobal

Partial Public Class ucVendorDisplay


    ' Events
    Public Event _VendorNumberChanged(ByVal VendorNumber As String, ByVal vendorType As String)
    ''' <summary>
    ''' Raised from Validating when the number box is left blank, after the record and address data
    ''' have already been dropped.
    ''' </summary>
    Public Event _VendorNumberCleared()
    Public Event _VendorAddressChanged(ByVal VendorAddress As String)
    ''' <summary>
    ''' Carries status text for the host form; an empty string is sent to clear an earlier warning
    ''' once a valid vendor is shown.
    ''' </summary>
    Public Event _Message(ByVal Msg As String)
    ''' <summary>
    ''' These two bracket the lookup window: started only when InitLookup returns 0, finished from
    ''' StopVendorLookup, from UpdateText, or when the lookup click fails.
    ''' </summary>
    Public Event _VendorLookupStarted()
    Public Event _VendorLookupFinished()

    ''' <summary>
    ''' Signature used with BeginInvoke so the polling worker can hand the picked vendor and address
    ''' number to UpdateText on the control's own thread.
    ''' </summary>
    Private Delegate Sub UpdateVendorText(ByVal VendorNumber As String, ByVal VendorAddress As String)
    ''' <summary>
    ''' The record last fetched for the number box, or Nothing when none is loaded or the fetch
    ''' found none. UpdateVendorInformation compares its No with the requested number to skip repeat
    ''' fetches.
    ''' </summary>
    Private _CurrVendorRecord As GlobalServerCalls.VendorRecord
    ''' <summary>
    ''' Extra addresses keyed by address number. They are loaded only after the vendor passes
    ''' ValidVendor, or for an invalid vendor when the control is not Editable.
    ''' </summary>
    Private _CurrVendorAddtlAddresses As SortedDictionary(Of String, GlobalServerCalls.VendorAddtlAddressRecord)
    ''' <summary>
    ''' Filled on demand by The1099stuff through GetCurrVendorHoldMessageInfo and dropped by
    ''' ClearForm(True).
    ''' </summary>
    Private _currVendorHoldMessageInfo As GlobalServerCalls.VendorHoldMessageInfo
    Private _ReadyToProcessData As Boolean
    ''' <summary>
    ''' Result of the last ValidVendor run for the loaded record; IsVendorValid returns it.
    ''' </summary>
    Private _VendorValid As Boolean
    ''' <summary>
    ''' Reason the vendor cannot be used. ValidVendor rewrites it on every run and empties it on
    ''' success.
    ''' </summary>
    Private _InValidReason As String = "No Vendor"
    ''' <summary>
    ''' The two RC flags keep the rule that RC-only implies RC allowed; their setters enforce it in
    ''' both directions.
    ''' </summary>
    Private _AllowRevolvingCashVendor As Boolean
    Private _AllowOnlyRevolvingCashVendor As Boolean
    Private _Editable As Boolean = True
    Private _ShowRemitOnly As Boolean
    Private _ShowAddressLookupButton As Boolean
    ''' <summary>
    ''' Set True to end the polling loop in BackgroundWorker1_DoWork. It is written on the UI thread
    ''' and read by the worker.
    ''' </summary>
    Private _IsVendorLookupFinished As Boolean
    Private _VendorLookupVisible As Boolean = True
    Private _ShowVendorInfoAnyway As Boolean
    ''' <summary>
    ''' Override set by the DiNo property or RefreshVendorInfo.
    ''' </summary>
    Private _DiNo As String
    Private _numpadPlusDown As Boolean


#Region "****************************************************** PROPERTIES ******************************************************"

    Friend Property DiNo As String
        Get
            ' Any non-numeric stored value, Nothing included, yields UserDiNo, so assigning a
            ' non-numeric value removes the override.
            If Not IsNumeric(_DiNo) Then Return UserDiNo
            Return _DiNo
        End Get
        Set(ByVal Value As String)
            _DiNo = Value
        End Set
    End Property

    Friend ReadOnly Property CurrVendorRecord As GlobalServerCalls.VendorRecord
        Get
            Return _CurrVendorRecord
        End Get
    End Property
    Friend ReadOnly Property CurrVendorAddtlAddresses As SortedDictionary(Of String, GlobalServerCalls.VendorAddtlAddressRecord)
        Get
            Return _CurrVendorAddtlAddresses
        End Get
    End Property

    ''' <summary>
    ''' Reading this can change the form. Non-numeric text is emptied and reports False. A numeric
    ''' entry whose six-character form differs from the box text is reloaded before _VendorValid is
    ''' returned. If the box already holds the six-character form, the cached flag is returned with
    ''' no new fetch.
    ''' </summary>
    Friend ReadOnly Property IsVendorValid As Boolean
        Get
            Dim tmpVendorNo As String = qtbVendorNumber.Text.Trim
            If Not IsNumeric(tmpVendorNo) Then
                qtbVendorNumber.Text = ""
                Return False
            End If
            tmpVendorNo = GetFixedLengthString(tmpVendorNo, 6, "0"c, False)
            ' UpdateVendorInformation writes the six-character number back into the box.
            If qtbVendorNumber.Text <> tmpVendorNo Then UpdateVendorInformation(tmpVendorNo, , False)
            Return _VendorValid
        End Get
    End Property

    Friend ReadOnly Property InValidReason As String
        Get
            Return _InValidReason
        End Get
    End Property

    ''' <summary>
    ''' Terms percentage of the loaded record, or 0 when no vendor is loaded.
    ''' </summary>
    Friend ReadOnly Property VendorDiscountPct As Double
        Get
            If CurrVendorRecord Is Nothing Then Return 0
            Return CurrVendorRecord.Value.TermsPcnt
        End Get
    End Property

    Friend ReadOnly Property VendorHoldMessage As String
        Get
            Return qlWithhold.Text
        End Get
    End Property

    Friend ReadOnly Property VendorName As String
        Get
            Return qtbVendorName.Text
        End Get
    End Property

    ''' <summary>
    ''' Unlike VendorName, which is the whole multi-line text of the name box, this returns only the
    ''' record's Name field, or "" when there is none.
    ''' </summary>
    Friend ReadOnly Property VendorNameWithoutAddress As String
        Get
            If CurrVendorRecord Is Nothing OrElse CurrVendorRecord.Value.Name Is Nothing Then Return ""
            Return CurrVendorRecord.Value.Name
        End Get
    End Property

    Friend ReadOnly Property VendorRemitName As String
        Get
            Return qtbRemitName.Text
        End Get
    End Property

    ''' <summary>
    ''' Fetched on first read when missing. The second check returns "" if the server still gives
    ''' nothing, so callers get a string either way. The request uses DiNo and UserYear, not the
    ''' loaded vendor number.
    ''' </summary>
    Friend ReadOnly Property The1099stuff As String
        Get
            If _currVendorHoldMessageInfo Is Nothing OrElse _currVendorHoldMessageInfo.The1099Stuff Is Nothing Then GetCurrVendorHoldMessageInfo(_MySocketProxy, DiNo, UserYear)
            If _currVendorHoldMessageInfo Is Nothing OrElse _currVendorHoldMessageInfo.The1099Stuff Is Nothing Then Return ""
            Return _currVendorHoldMessageInfo.The1099Stuff
        End Get
    End Property

    ''' <summary>
    ''' Get gives "" for non-numeric text, otherwise the trimmed text fixed to six characters with
    ''' '0' fill.
    ''' </summary>
    Friend Property VendorNumber As String
        Get
            If Not IsNumeric(qtbVendorNumber.Text) Then Return ""
            Return GetFixedLengthString(qtbVendorNumber.Text.Trim, 6, "0"c, False)
        End Get
        Set(ByVal Value As String)
            ' Non-numeric input clears the whole form, including the number box and the record.
            If Not IsNumeric(Value) Then
                ClearForm(True)
                Return
            End If
            _ShowVendorInfoAnyway = True
            qtbVendorNumber.Text = GetFixedLengthString(Value.Trim, 6, "0"c, False)
            UpdateVendorInformation(qtbVendorNumber.Text)
            ' No record came back. The notice goes into the name box, and ValidVendor sets
            ' InValidReason to "Vendor not found", or to the RC-only text when that flag is on.
            If CurrVendorRecord Is Nothing Then
                RaiseEvent _Message("Vendor " & qtbVendorNumber.Text & " not found")
                qtbVendorName.Text = vbNewLine & vbNewLine & "                            Vendor " & qtbVendorNumber.Text & " not found"
                ValidVendor()
                _ShowVendorInfoAnyway = False
                Return
            Else
                ' Only a valid vendor clears the status line; an invalid one keeps the message
                ' ValidVendor already raised.
                If _VendorValid Then RaiseEvent _Message("")
                _ShowVendorInfoAnyway = False
            End If
        End Set
    End Property
    ''' <summary>
    ''' Get returns the selected combo item's tag, or "00" when nothing is selected or the tag is
    ''' empty.
    ''' </summary>
    Friend Property VendorAddress As String
        Get
            Dim tmpVendorAddress As String = TryCast(GetSelectedListItemTag(qcbVendorAddress), String)
            If String.IsNullOrEmpty(tmpVendorAddress) Then tmpVendorAddress = "00"
            Return tmpVendorAddress
        End Get
        Set(ByVal Value As String)
            ' Nothing is treated as the default "00". Other values are trimmed and fixed to two
            ' characters with '0' fill, so they match the two-character tags in the combo.
            If Value Is Nothing Then Value = "00"
            SelectItemByTag(qcbVendorAddress, GetFixedLengthString(Value.Trim, 2, "0"c, False))
        End Set
    End Property

#Region "                                      *********** Custom Properties **************"

    ''' <summary>
    ''' Turning RC vendors off also turns off RC-only, through that property so its labels update.
    ''' The two setters cannot loop: each calls the other only when a change is needed, and the call
    ''' it makes never triggers the reverse call.
    ''' </summary>
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.DefaultValue(False)> _
    <System.ComponentModel.Category("Custom")> _
    Public Property AllowRevolvingCashVendor() As Boolean
        Get
            Return _AllowRevolvingCashVendor
        End Get
        Set(ByVal Value As Boolean)
            _AllowRevolvingCashVendor = Value
            If Not Value AndAlso _AllowOnlyRevolvingCashVendor Then AllowOnlyRevolvingCashVendor = False
        End Set
    End Property

    ''' <summary>
    ''' Turning RC-only on forces AllowRevolvingCashVendor on. In the remit-only layout the remit
    ''' caption itself states the RC rule and lblRC stays hidden; in the full layout lblRC shows it
    ''' instead.
    ''' </summary>
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.DefaultValue(False)> _
    <System.ComponentModel.Category("Custom")> _
    Public Property AllowOnlyRevolvingCashVendor() As Boolean
        Get
            Return _AllowOnlyRevolvingCashVendor
        End Get
        Set(ByVal Value As Boolean)
            _AllowOnlyRevolvingCashVendor = Value
            If Value Then
                If Not _AllowRevolvingCashVendor Then AllowRevolvingCashVendor = True
                If ShowRemitOnly Then
                    qlRemitName.Text = "Remit Payments to Revolving Cash Vendor"
                    lblRC.Visible = False
                Else
                    qlRemitName.Text = "Remit name/address"
                    lblRC.Visible = True
                End If
            Else
                lblRC.Visible = False
                If ShowRemitOnly Then
                    qlRemitName.Text = "Remit Payments"
                Else
                    qlRemitName.Text = "Remit name/address"
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Only the lookup button, number box and address combo follow Value. The name and remit boxes
    ''' stay read-only either way, since DisplayVendorData always rewrites their text from the
    ''' record.
    ''' </summary>
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.DefaultValue(True)> _
    <System.ComponentModel.Category("Custom")> _
    Public Property Editable() As Boolean
        Get
            Return _Editable
        End Get
        Set(ByVal Value As Boolean)
            _Editable = Value
            qbtnVendorLookup.Enabled = Value
            qtbVendorNumber.Editable = Value
            qcbVendorAddress.Editable = Value
            qtbVendorName.ReadOnly = True
            qtbRemitName.ReadOnly = True
        End Set
    End Property

    ''' <summary>
    ''' Works as a command rather than a setting. Assigning True applies the fixed size and
    ''' positions for the current layout, and the getter always returns False, matching
    ''' DefaultValue(False). ShowRemitOnly is read here, so set it first.
    ''' </summary>
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.DefaultValue(False)> _
    <System.ComponentModel.Category("Custom")> _
    Public Property SetDefaultSize() As Boolean
        Get
            Return False
        End Get
        Set(ByVal value As Boolean)
            If value Then
                If ShowRemitOnly Then
                    Me.Width = 433
                    Me.Height = 94
                    qtbRemitName.Left = 128
                    qlRemitName.Left = 128
                    qlWithhold.Left = 128
                    qlWithhold.Top = 2
                Else
                    Me.Width = 621
                    Me.Height = 133
                    qtbRemitName.Left = 316
                    qlRemitName.Left = 416
                    qtbVendorName.Left = 1
                    qlVendorNameAddress.Left = 97
                    qlWithhold.Left = 208
                    qlWithhold.Top = 26
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Only stored. It takes effect the next time ShowRemitOnly is set to True, which shows
    ''' btnVALookup and widens the control by the button's width plus 2 pixels.
    ''' </summary>
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.DefaultValue(False)> _
    <System.ComponentModel.Category("Custom")> _
    Public Property ShowAddressLookupButton() As Boolean
        Get
            Return _ShowAddressLookupButton
        End Get
        Set(ByVal Value As Boolean)
            _ShowAddressLookupButton = Value
        End Set
    End Property

    ''' <summary>
    ''' True hides the vendor number, lookup button and name box and stacks the address combo, remit
    ''' caption and remit box in a 433 by 94 control. False restores the full 621 by 133 layout.
    ''' Each Location computed from another control must run after that control has moved.
    ''' </summary>
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.DefaultValue(False)> _
    <System.ComponentModel.Category("Custom")> _
    Public Property ShowRemitOnly() As Boolean
        Get
            Return _ShowRemitOnly
        End Get
        Set(ByVal Value As Boolean)
            _ShowRemitOnly = Value
            If Value Then
                qlVendor.Text = "Address No."
                If AllowOnlyRevolvingCashVendor Then
                    qlRemitName.Text = "Remit Payments to Revolving Cash Vendor"
                Else
                    qlRemitName.Text = "Remit Payments"
                End If
                qbtnVendorLookup.Visible = False
                qtbVendorNumber.Visible = False
                qlSlash.Visible = False
                qlWithhold.Location = New Point(0, 0)
                lblRC.Visible = False
                qlVendorNameAddress.Visible = False
                qtbVendorName.SendToBack()
                qtbVendorName.Visible = False
                lblRC.Top = 50
                qlVendor.Top = 24
                qcbVendorAddress.Left = 70
                qcbVendorAddress.Top = 19
                ' The validity label sits 3 pixels right of the combo, level with the address
                ' caption.
                lblVendorValid.Location = New Point(qcbVendorAddress.Left + qcbVendorAddress.Width + 3, qlVendor.Top)
                lblEftCode.Location = New Point(0, qlVendor.Top + qlVendor.Height + 3)
                lblEftCode.AutoSize = False
                ' With AutoSize off, the EFT label fills a fixed box from below the caption to the
                ' bottom of the control instead of growing with its text.
                lblEftCode.Width = qlVendor.Left + qlVendor.Width
                lblEftCode.Height = Me.Height - lblEftCode.Top
                Dim ShiftedLeft As Integer = qcbVendorAddress.Left
                qlRemitName.Location = New Point(ShiftedLeft, qcbVendorAddress.Top + qcbVendorAddress.Height + 3)
                qtbRemitName.Location = New Point(qcbVendorAddress.Left, qlRemitName.Top + qlRemitName.Height + 3)
                System.Windows.Forms.Application.DoEvents()
                Me.Width = 433
                Me.Height = 94
                btnVALookup.Visible = _ShowAddressLookupButton
                ' The address lookup button is placed between the caption and the combo. The combo
                ' and validity label shift right, and the control grows by the button's width plus
                ' 2.
                If _ShowAddressLookupButton Then
                    qlVendor.Left = 0
                    btnVALookup.Location = New Point(qlVendor.Left + qlVendor.Width, qcbVendorAddress.Top - 2)
                    qcbVendorAddress.Location = New Point(btnVALookup.Left + btnVALookup.Width + 2, 19)
                    lblVendorValid.Location = New Point(qcbVendorAddress.Left + qcbVendorAddress.Width + 3, qlVendor.Top)
                    Me.Width = 433 + btnVALookup.Width + 2
                End If
            Else
                ' Only the Top values of the remit caption and box are restored here; their Left
                ' values come from SetDefaultSize.
                qlVendor.Text = "Vendor No./Address No."
                qlRemitName.Text = "Remit name/address"
                qbtnVendorLookup.Visible = True
                qtbVendorNumber.Visible = True
                qlSlash.Visible = True
                qlWithhold.Location = New Point(162, 27)
                lblVendorValid.Location = New Point(313, 7)
                lblEftCode.Location = New Point(416, 7)
                lblEftCode.AutoSize = True
                ' lblRC returns only when RC-only is on.
                lblRC.Visible = AllowOnlyRevolvingCashVendor
                qlVendorNameAddress.Visible = True
                qtbVendorName.Visible = True
                qtbVendorName.BringToFront()
                lblRC.Top = 25
                qlVendor.Top = 7
                qcbVendorAddress.Left = 238
                qcbVendorAddress.Top = 2
                qtbRemitName.Top = 58
                qlRemitName.Top = 41
                Me.Width = 621
                Me.Height = 133
            End If
        End Set
    End Property

    ''' <summary>
    ''' Shows or hides only the lookup button. ShowRemitOnly also sets that button's visibility, so
    ''' whichever is set later wins.
    ''' </summary>
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.DefaultValue(True)> _
    <System.ComponentModel.Category("Custom")> _
    Public Property VendorLookupVisible() As Boolean
        Get
            Return _VendorLookupVisible
        End Get
        Set(ByVal Value As Boolean)
            _VendorLookupVisible = Value
            qbtnVendorLookup.Visible = Value
        End Set
    End Property

    ''' <summary>
    ''' True fills the withhold label with a fixed run of wide 'W' characters as a sample. The
    ''' getter reports whether the label has any text, so a real hold message also reads True.
    ''' </summary>
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.DefaultValue(False)> _
    <System.ComponentModel.Category("Custom")> _
    Public Property ShowWithholdMsgTest() As Boolean
        Get
            Return qlWithhold.Text <> ""
        End Get
        Set(ByVal Value As Boolean)
            If Value Then
                qlWithhold.Text = ".WWWWWWWWWWWWWWWWWWWWWWWWWWWWWW."
            Else
                qlWithhold.Text = ""
            End If
        End Set
    End Property

#End Region

#End Region

#Region "****************************************************** PUBLIC METHODS ******************************************************"
    ''' <summary>
    ''' Asks the server for hold-message info by DI and year and caches the reply for The1099stuff.
    ''' The vendor number is not part of the request.
    ''' </summary>
    Friend Function GetCurrVendorHoldMessageInfo(ByRef SearchSocket As TELTANORSocketProxy, ByVal Di As String, ByVal FY As String) As GlobalServerCalls.VendorHoldMessageInfo
        Dim requestParms As New GlobalServerCalls.VendorHoldMessageInfoRequestBuffer(Di, FY)
        _currVendorHoldMessageInfo = GlobalServerCalls.GetVendorHoldMessageInfo(SearchSocket, requestParms)
        Return _currVendorHoldMessageInfo
    End Function

    ''' <summary>
    ''' Closes the lookup window and ends the poll. The finished flag is what stops the DoWork loop,
    ''' because the loop does not check CancellationPending. _VendorLookupFinished is raised even if
    ''' no lookup was running.
    ''' </summary>
    Friend Sub StopVendorLookup()
        VendorLookupWrapper.CloseLookup()
        If BackgroundWorker1.IsBusy AndAlso Not BackgroundWorker1.CancellationPending Then
            ' Switched on just before CancelAsync, because CancelAsync throws
            ' InvalidOperationException when WorkerSupportsCancellation is off.
            BackgroundWorker1.WorkerSupportsCancellation = True
            BackgroundWorker1.CancelAsync()
        End If
        _IsVendorLookupFinished = True
        RaiseEvent _VendorLookupFinished()
    End Sub

    ''' <summary>
    ''' Does nothing when the box cannot take focus, for example while it is hidden in the
    ''' remit-only layout.
    ''' </summary>
    Friend Sub FocusVendorNumber()
        If Not qtbVendorNumber.CanFocus Then Return
        qtbVendorNumber.Focus()
    End Sub
#End Region

#Region "****************************************************** EVENT PROCEDURES ******************************************************"

#Region "                                      *********** Form Handlers **************"
    Private Sub ucVendorDisplay_Enter(sender As System.Object, e As System.EventArgs) Handles Me.Enter
    End Sub

    Private Sub ucVendorDisplay_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
    End Sub

    Private Sub ucVendorDisplay_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

    End Sub

    Private Sub ucVendorDisplay_KeyUp(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
    End Sub

    Private Sub Control_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' Sets the lookup icon, then resets only when no vendor is loaded and the number box is blank,
    ''' so a number set before load is kept.
    ''' </summary>
    Private Sub ucVendorDisplay_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        qbtnVendorLookup.Image = TELTANORGlobal.GetTELTANORIcon("icoBINOCULR16").ToBitmap
        If CurrVendorRecord IsNot Nothing OrElse qtbVendorNumber.Text.Trim <> "" Then Exit Sub
        ' On this path the box is blank, so IsNumeric is False and the full reset runs;
        ' ValidVendor then sets InValidReason.
        ClearForm(Not IsNumeric(qtbVendorNumber.Text))
    End Sub

    ''' <summary>
    ''' Rebuilds the remit text whenever the chosen address changes. It relies on _CurrVendorRecord
    ''' being set, which holds because the combo is filled only by LoadVendorAddressData after a
    ''' record is loaded.
    ''' </summary>
    Private Sub qcbVendorAddress_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles qcbVendorAddress.SelectedIndexChanged
        ' A cleared combo, index -1, also empties the remit box.
        If qcbVendorAddress.SelectedIndex < 0 Then
            qtbRemitName.Clear()
            Exit Sub
        End If
        ' If reading the tag throws, "00" stays, which is the default address.
        Dim vendorAddressNumber As String = "00"
        Try
            vendorAddressNumber = CType(GetSelectedListItemTag(qcbVendorAddress), String)
        Catch ex As Exception
        End Try
        qtbRemitName.Text = ResolvedRemitNameAndAddress(_CurrVendorRecord.Value, _CurrVendorAddtlAddresses, vendorAddressNumber, False, True)
        ' Stretches the remit box to the control's right edge minus 7 pixels.
        WidenQtb(qtbRemitName, Me.Width - qtbRemitName.Left - 7)
    End Sub

#End Region

#Region "                                      *********** Control Handlers **************"

    ''' <summary>
    ''' Marks every key other than a digit or Backspace as handled, so it never reaches the box: '7'
    ''' passes, 'a' is swallowed.
    ''' </summary>
    Private Sub qtbVendorNumber_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles qtbVendorNumber.KeyPress
        e.Handled = Not IsNumeric(e.KeyChar) AndAlso (e.KeyChar <> vbBack)
    End Sub
    ''' <summary>
    ''' Runs after Validating has padded the text. When the box still matches the loaded record's
    ''' No, nothing is refetched; otherwise the EFT label is cleared and the vendor reloaded.
    ''' </summary>
    Private Sub qtbVendorNumber_Validated(sender As System.Object, e As System.EventArgs) Handles qtbVendorNumber.Validated
        If CurrVendorRecord IsNot Nothing AndAlso qtbVendorNumber.Text = CurrVendorRecord.Value.No Then Exit Sub
        lblEftCode.Text = ""
        UpdateVendorInformation(qtbVendorNumber.Text)
        If Not _VendorValid AndAlso IsNumeric(qtbVendorNumber.Text) Then
            ' If focus went to the lookup button, the method returns before the sound plays or any
            ' message is raised.
            If ActiveControl Is qbtnVendorLookup Then Exit Sub
            qtbVendorNumber.SelectAll()
            Try
                System.Media.SystemSounds.Exclamation.Play()
            Catch ex As Exception
            End Try
        End If
        ' Not-found is reported only for numeric text; a blank or non-numeric box was already
        ' handled in Validating.
        If CurrVendorRecord Is Nothing Then
            If IsNumeric(qtbVendorNumber.Text) Then RaiseEvent _Message("Vendor " & qtbVendorNumber.Text & " not found")
        ElseIf _VendorValid Then
            RaiseEvent _Message("")
        End If
    End Sub

    ''' <summary>
    ''' Never cancels validation. Non-numeric text drops the record and addresses and clears the
    ''' display but leaves the text itself. Numeric text shorter than six characters is fixed to
    ''' six, so Validated sees the padded form.
    ''' </summary>
    Private Sub qtbVendorNumber_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles qtbVendorNumber.Validating
        If Not IsNumeric(qtbVendorNumber.Text) Then
            qcbVendorAddress.Clear()
            qtbVendorName.Clear()
            qtbRemitName.Clear()
            _CurrVendorRecord = Nothing
            _CurrVendorAddtlAddresses = Nothing
            ' Something non-numeric was typed, so a warning is sent; a blank box instead tells the
            ' host the vendor was cleared.
            If Not BlankStringValue(qtbVendorNumber.Text) Then
                RaiseEvent _Message("Vendor Number must be numeric")
            Else
                RaiseEvent _VendorNumberCleared()
            End If
        ElseIf qtbVendorNumber.Text.Length < 6 Then
            qtbVendorNumber.Text = GetFixedLengthString(qtbVendorNumber.Text.Trim, 6, "0"c, False)
        End If
    End Sub

    ''' <summary>
    ''' Copies session, port, DI, year and site into the shared lookup wrapper. InitLookup then
    ''' picks the path: 12321, or any exception, counts as cancelled; any other non-zero code means
    ''' the lookup is already in use; 0 opens the window and starts the poll.
    ''' </summary>
    Private Sub qcbVendorLookup_Click(sender As System.Object, e As System.EventArgs) Handles qbtnVendorLookup.Click
        Try
            Cursor.Current = Cursors.WaitCursor
            RaiseEvent _Message("Loading vendor lookup ...")
            System.Windows.Forms.Application.DoEvents()

            VendorLookupWrapper.SessionID = SessionID
            VendorLookupWrapper.VendorServerPort = Port
            VendorLookupWrapper.UserDI = DiNo
            VendorLookupWrapper.UserYR = UserYear
            VendorLookupWrapper.UserSite = UserSite
            VendorLookupWrapper.DATAName = "VendorList0"
            VendorLookupWrapper.DontReturnVendor = False
            VendorLookupWrapper.VendorMaint = False
            Dim RC As Integer
            Try
                RC = VendorLookupWrapper.InitLookup()
            Catch ex As Exception
                ' An exception gets the same code so it shares the cancelled message.
                RC = 12321
            End Try
            If RC = 12321 Then
                RaiseEvent _Message("Vendor Lookup cancelled")
            ElseIf RC Then
                RaiseEvent _Message("Vendor Lookup cancelled")
                MsgBox("TELTANORVendorLookup is currently in use - Please close the current TELTANORVendorLookup screen")
                Exit Sub
            Else
                RaiseEvent _VendorLookupStarted()
                ' Cleared before the worker starts, so the DoWork loop keeps polling until a
                ' vendor comes back or StopVendorLookup sets it.
                _IsVendorLookupFinished = False
                VendorLookupWrapper.ReturnVendorAddress = True
                VendorLookupWrapper.ShowLookUp(Nothing)

                ' A worker still polling from an earlier lookup is reused rather than started
                ' twice.
                If Not BackgroundWorker1.IsBusy Then
                    BackgroundWorker1.RunWorkerAsync()
                End If
                Cursor.Current = Cursors.Default
            End If
        Catch ex As Exception
            RaiseEvent _VendorLookupFinished()
            RaiseEvent _Message("Error loading vendor lookup")
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
    End Sub

    ''' <summary>
    ''' Polls the wrapper every 100 ms until it returns non-blank vendor text or the finished flag
    ''' is set.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Dim vendor As String = ""
        Dim VendorAddress As String = ""
        While vendor.Trim.Length <= 0 And Not _IsVendorLookupFinished
            vendor = VendorLookupWrapper.VendorReturned
            VendorAddress = VendorLookupWrapper.VendorAddressNumber
            System.Threading.Thread.Sleep(100)
        End While
        ' The pick is applied only if the lookup was not stopped and the number box is editable;
        ' otherwise it is dropped.
        If Not _IsVendorLookupFinished AndAlso qtbVendorNumber.Editable Then UpdateVendor(vendor, VendorAddress)

    End Sub

    ''' <summary>
    ''' Runs on the worker thread. BeginInvoke queues UpdateText on the control's thread and returns
    ''' without waiting.
    ''' </summary>
    Private Sub UpdateVendor(ByVal VendorNumber As String, ByVal VendorAddress As String)
        BeginInvoke(New UpdateVendorText(AddressOf UpdateText), New Object() {VendorNumber, VendorAddress})
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Applies the lookup result on the UI thread and raises _VendorLookupFinished first, even for
    ''' a non-numeric result that ends the method.
    ''' </summary>
    Private Sub UpdateText(ByVal VendorNumber As String, ByVal VendorAddress As String)
        RaiseEvent _VendorLookupFinished()
        If Not IsNumeric(VendorNumber) Then
            _ReadyToProcessData = True
            Exit Sub
        End If
        ' Drops the first two characters and keeps the next six: "01123456" becomes "123456".
        VendorNumber = Mid(VendorNumber, 3, 6)
        qtbVendorNumber.Text = VendorNumber
        _ReadyToProcessData = True
        ' ForceRefresh makes the fetch run even when the same vendor is already loaded, so the
        ' returned address number is applied to a freshly built combo.
        UpdateVendorInformation(VendorNumber, VendorAddress, True)
        ' A picked vendor that fails ValidVendor is not left in the box, and the validity label is
        ' blanked too.
        If Not _VendorValid AndAlso IsNumeric(VendorNumber) Then
            qtbVendorNumber.Text = ""
            lblVendorValid.Text = ""
        End If
    End Sub


    ''' <summary>
    ''' Host entry point to show a vendor for a given DI. Any exception is swallowed, leaving
    ''' whatever state was reached.
    ''' </summary>
    Friend Sub RefreshVendorInfo(ByVal newVendorNumber As String, ByVal newDiNo As String)
        Try
            ClearForm(True)
            If IsNumeric(newVendorNumber) Then qtbVendorNumber.Text = GetFixedLengthString(Trim(newVendorNumber), 6, "0"c, False)
            ' The DI is stored before the fetch because UpdateVendorInformation reads DiNo. A
            ' non-numeric value falls back to UserDiNo; a numeric one is fixed to two characters.
            If Not IsNumeric(newDiNo) Then _DiNo = UserDiNo Else _DiNo = GetFixedLengthString(Trim(newDiNo), 2, "0"c, False)
            UpdateVendorInformation(newVendorNumber)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Central loader. It resets all state, fetches the record using DiNo and validates it, and
    ''' only then fetches extra addresses, fills the combo and paints the display. Errors go to the
    ''' console and can leave the form partly filled.
    ''' </summary>
    Private Sub UpdateVendorInformation(ByVal newVendorNumber As String, Optional ByVal VendorAddress As String = "", Optional ByVal ForceRefresh As Boolean = False)
        Try
            ' With the same vendor loaded and no ForceRefresh, only the address selection is
            ' adjusted. It changes when nothing is selected, or when a numeric address differs
            ' from the combo's current tag (Me.VendorAddress, not the parameter), and it selects
            ' the given address or "00".
            If Not ForceRefresh AndAlso Not _CurrVendorRecord Is Nothing AndAlso _CurrVendorRecord.Value.No = newVendorNumber Then
                If qcbVendorAddress.SelectedIndex < 0 OrElse (IsNumeric(VendorAddress) AndAlso VendorAddress <> Me.VendorAddress) Then
                    If VendorAddress <> "" Then
                        SelectItemByTag(qcbVendorAddress, VendorAddress)
                    Else
                        SelectItemByTag(qcbVendorAddress, "00")
                    End If
                End If
                Exit Sub
            End If
            _CurrVendorRecord = Nothing
            _CurrVendorAddtlAddresses = Nothing
            ' ClearForm(True) also empties the number box and runs ValidVendor with no record,
            ' setting InValidReason. For numeric input the number is written back below; otherwise
            ' the box stays empty.
            ClearForm(True)
            _VendorValid = False
            If Not IsNumeric(newVendorNumber) Then Exit Sub
            newVendorNumber = GetFixedLengthString(newVendorNumber.Trim, 6, "0"c, False)
            qtbVendorNumber.Text = newVendorNumber
            Dim tmpVendorNumber As String = newVendorNumber
            Dim tmpVendorRecord As GlobalServerCalls.VendorRecord = GlobalServerCalls.GetVendorRecord(_MySocketProxy, New GlobalServerCalls.GetVendorRecordParms(DiNo, tmpVendorNumber))
            If tmpVendorRecord Is Nothing Then
                Exit Sub
            End If
            _CurrVendorRecord = tmpVendorRecord
            _VendorValid = ValidVendor()
            ' An invalid vendor stops here when Editable, with CurrVendorRecord still set but the
            ' combo and display empty. A read-only control goes on and shows the vendor with its
            ' inactive state.
            If Not _VendorValid AndAlso Editable Then
                Exit Sub
            End If
            _CurrVendorAddtlAddresses = GlobalServerCalls.GetVendorAddtlAddressRecords(_MySocketProxy, New GlobalServerCalls.GetVendorAddtlAddressRecordParms(DiNo, tmpVendorNumber, Nothing))
            LoadVendorAddressData(VendorAddress)
            DisplayVendorData()
        Catch ex As Exception
            System.Console.WriteLine("ucVendorDisplay.UpdateVendorInformation(" & newVendorNumber & "): " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the address combo from the loaded record and expects CurrVendorAddtlAddresses to be
    ''' loaded already. The first item is always tagged "00".
    ''' </summary>
    Private Sub LoadVendorAddressData(Optional ByVal VendorAddress As String = "")
        Dim tmpVendorAddtlAddresses As SortedDictionary(Of String, GlobalServerCalls.VendorAddtlAddressRecord) = CurrVendorAddtlAddresses
        qcbVendorAddress.Clear()
        ' Used if every address line is blank or reading the record throws.
        Dim VendorAddressStr As String = "00 - Default"
        Try
            Dim tmpVendorRemitAddress1 As String
            tmpVendorRemitAddress1 = Trim(CurrVendorRecord.Value.Raddr1)
            If String.IsNullOrEmpty(tmpVendorRemitAddress1) Then tmpVendorRemitAddress1 = Trim(CurrVendorRecord.Value.Raddr2)
            If String.IsNullOrEmpty(tmpVendorRemitAddress1) Then tmpVendorRemitAddress1 = Trim(CurrVendorRecord.Value.Raddr3)
            If String.IsNullOrEmpty(tmpVendorRemitAddress1) Then tmpVendorRemitAddress1 = Trim(CurrVendorRecord.Value.Addr1)
            If String.IsNullOrEmpty(tmpVendorRemitAddress1) Then tmpVendorRemitAddress1 = Trim(CurrVendorRecord.Value.Addr2)
            If String.IsNullOrEmpty(tmpVendorRemitAddress1) Then tmpVendorRemitAddress1 = Trim(CurrVendorRecord.Value.Addr3)
            If Not String.IsNullOrEmpty(tmpVendorRemitAddress1) Then VendorAddressStr = "00" & " - " & tmpVendorRemitAddress1
        Catch ex As Exception
        End Try

        Dim qlstDefault As New TELTANORListItem(VendorAddressStr, "00")
        qcbVendorAddress.AddItem(qlstDefault)

        ' With no extra addresses the default is selected and the method returns before the
        ' drop-down width and label positions below are recalculated.
        If tmpVendorAddtlAddresses.Count = 0 Then
            qcbVendorAddress.SelectedIndex = 0
            Exit Sub
        End If

        ' Each remaining entry becomes an item tagged with its own VendorAddressNumber. A Nothing
        ' or "00" key is skipped, as is a Nothing record or one with no VendorNumber.
        For Each key As String In CurrVendorAddtlAddresses.Keys
            If key Is Nothing OrElse key = "00" Then Continue For
            Dim tmpCurrVendAddl As GlobalServerCalls.VendorAddtlAddressRecord = CurrVendorAddtlAddresses.Item(key)
            If tmpCurrVendAddl Is Nothing OrElse tmpCurrVendAddl.VendorNumber Is Nothing Then Continue For
            Dim VendorRemitAddress1 As String = Trim(tmpCurrVendAddl.VendorAddress1)
            If String.IsNullOrEmpty(VendorRemitAddress1) Then VendorRemitAddress1 = Trim(tmpCurrVendAddl.VendorAddress2)
            If String.IsNullOrEmpty(VendorRemitAddress1) Then VendorRemitAddress1 = Trim(tmpCurrVendAddl.VendorAddress3)
            ' Blank own lines fall back to the vendor's main address, so an entry "02" with blank
            ' lines and Addr1 "PO BOX 5" lists as "02 - PO BOX 5".
            If String.IsNullOrEmpty(VendorRemitAddress1) Then VendorRemitAddress1 = Trim(CurrVendorRecord.Value.Addr1)
            If String.IsNullOrEmpty(VendorRemitAddress1) Then VendorRemitAddress1 = Trim(CurrVendorRecord.Value.Addr2)
            If String.IsNullOrEmpty(VendorRemitAddress1) Then VendorRemitAddress1 = Trim(CurrVendorRecord.Value.Addr3)
            Dim VendorAddressStr2 As String = tmpCurrVendAddl.VendorAddressNumber & " - " & VendorRemitAddress1
            Dim qlstVendorAddress As New TELTANORListItem(VendorAddressStr2, tmpCurrVendAddl.VendorAddressNumber)
            qcbVendorAddress.AddItem(qlstVendorAddress)
        Next
        If qcbVendorAddress.Items.Count > 0 Then
            ' A non-numeric or "00" request selects the default item; otherwise the item with the
            ' matching tag is selected.
            If Not IsNumeric(VendorAddress) OrElse VendorAddress = "00" Then
                qcbVendorAddress.SelectedIndex = 0
            Else : SelectItemByTag(qcbVendorAddress, VendorAddress)
            End If
        End If
        tmpVendorAddtlAddresses = Nothing
        SetDroppedWidth(qcbVendorAddress, True)
        ' In the full layout the EFT label sits right after the combo and the validity label after
        ' it. In the remit-only layout the validity label follows the combo directly.
        If Not _ShowRemitOnly Then
            lblEftCode.Left = qcbVendorAddress.Left() + qcbVendorAddress.Width + 1
            lblVendorValid.Location = New Point(lblEftCode.Left + lblEftCode.Width + 3, qlVendor.Top)
        Else
            lblVendorValid.Location = New Point(qcbVendorAddress.Left + qcbVendorAddress.Width + 3, qlVendor.Top)
        End If
    End Sub

    ''' <summary>
    ''' Paints the loaded record and raises _VendorNumberChanged with the box text and vendor type.
    ''' With no record it clears the display, reports "Vendor not found" and calls CloseProgress.
    ''' </summary>
    Private Sub DisplayVendorData()
        lblEftCode.Text = ""
        If CurrVendorRecord IsNot Nothing AndAlso CurrVendorRecord.Value.No IsNot Nothing Then
            qtbVendorName.Text = ResolvedVendorPrimaryNameAndAddress(_CurrVendorRecord.Value)
            qtbRemitName.Text = ResolvedRemitNameAndAddress(_CurrVendorRecord.Value, _CurrVendorAddtlAddresses, TryCast(GetSelectedListItemTag(qcbVendorAddress), String), False, True)
            ' In the remit-only layout, when the default address is selected and its remit text
            ' holds nothing but line breaks or blanks, the vendor's own name and address are shown
            ' instead.
            If _ShowRemitOnly AndAlso BlankStringValue(Replace(qtbRemitName.Text, vbNewLine, "")) AndAlso qcbVendorAddress.SelectedIndex = 0 Then qtbRemitName.Text = qtbVendorName.Text
            ' Only a Deleted value of exactly "Y" marks the vendor inactive.
            If CurrVendorRecord.Value.Deleted = "Y" Then
                lblVendorValid.Text = "Vendor is Inactive"
                lblVendorValid.ForeColor = System.Drawing.Color.Red
                lblVendorValid.Visible = True
            Else
                lblVendorValid.Text = ""
            End If
            ' The hold text is looked up from MsgFlag. The label gets it trimmed on both ends,
            ' while the record keeps leading spaces and loses only trailing ones.
            Dim HoldMsg As String = GlobalServerCalls.GetVendorHoldMessage(CurrVendorRecord.Value.MsgFlag)
            If HoldMsg IsNot Nothing Then
                qlWithhold.Text = HoldMsg.Trim
                CurrVendorRecord.HoldMessage = HoldMsg.TrimEnd
            Else
                qlWithhold.Text = ""
                CurrVendorRecord.HoldMessage = ""
            End If
            ' A new search runs only when the cached search data belongs to another vendor. The
            ' search key is built from UserDiNo, not from the DiNo property. The search hands
            ' VendorInfo's address back to the form, so it is given the address on screen first.
            If _VendorData._SearchData.VendorNumber Is Nothing OrElse _VendorData._SearchData.VendorNumber <> CurrVendorRecord.Value.No Then
                _VendorData.VendorAddress = VendorAddress
                DoVendorSearch(UserDiNo & CurrVendorRecord.Value.No)
            End If
            ' Checked again after the possible search, so EFT text appears only when the search
            ' data belongs to this vendor. A blank or "00" code, or one GetEftDesc does not list,
            ' leaves the label empty.
            If Not _VendorData._SearchData.VendorNumber Is Nothing AndAlso _VendorData._SearchData.VendorNumber = CurrVendorRecord.Value.No Then
                Dim EFT As String = _VendorData._SearchData.VendorExt.VeeBankTrType
                If Trim(EFT) <> "" AndAlso EFT <> "00" Then
                    lblEftCode.Text = GetEftDesc(EFT, True)
                Else : lblEftCode.Text = ""
                End If
            End If
            RaiseEvent _VendorNumberChanged(qtbVendorNumber.Text, CurrVendorRecord.Value.VendorType)
            Exit Sub
        End If
        lblVendorValid.Text = ""
        qlWithhold.Text = ""
        qtbVendorName.Clear()
        qcbVendorAddress.Clear()
        qtbRemitName.Clear()
        RaiseEvent _Message("Vendor not found")
        CloseProgress()

    End Sub

    ''' <summary>
    ''' Blanks the labels, name, remit and combo. With ClearVendorNumberAlso it also drops the
    ''' record, addresses and hold info and empties the number box. ValidVendor then runs with no
    ''' record, so InValidReason becomes the RC-only text or "No Vendor".
    ''' </summary>
    Private Sub ClearForm(ByVal ClearVendorNumberAlso As Boolean)
        lblVendorValid.Text = ""
        qlWithhold.Text = ""
        lblEftCode.Text = ""
        qtbVendorName.Clear()
        qcbVendorAddress.Clear()
        qtbRemitName.Clear()
        If ClearVendorNumberAlso Then
            _CurrVendorRecord = Nothing
            _CurrVendorAddtlAddresses = Nothing
            _currVendorHoldMessageInfo = Nothing
            qtbVendorNumber.Clear()
            _VendorValid = ValidVendor()
        End If
    End Sub
#End Region


#Region "********************************* Helper Functions *********************************"

    ''' <summary>
    ''' The vendor's own name and address (not the remit ones), one line each, blank lines left
    ''' out: name, address lines 1 to 3, then city, state and zip.
    ''' </summary>
    Private Function ResolvedVendorPrimaryNameAndAddress(ByVal vendor As TELTANORSystem.Databases.GLDSYS.VENDOR) As String
        Dim lines As New List(Of String)
        If vendor Is Nothing Then Return ""
        lines.Add(Trim(vendor.Name))
        lines.Add(Trim(vendor.Addr1))
        lines.Add(Trim(vendor.Addr2))
        lines.Add(Trim(vendor.Addr3))
        ' City, state and zip are joined with single spaces and the line is trimmed, so a record
        ' with none of them yields "" and the next line drops it.
        lines.Add((Trim(vendor.City) & " " & Trim(vendor.State) & " " & Trim(vendor.Zip)).Trim)
        lines.RemoveAll(Function(l As String) l = "")
        Return String.Join(vbCrLf, lines.ToArray)
    End Function

    ''' <summary>
    ''' Sets the text box to newWidth pixels wide; a width that is not positive leaves it as it is.
    ''' </summary>
    Private Sub WidenQtb(ByVal qtb As TELTANORSystem.GUI.Controls.TELTANORTextBox, ByVal newWidth As Integer)
        If qtb IsNot Nothing AndAlso newWidth > 0 Then qtb.Width = newWidth
    End Sub

    ''' <summary>
    ''' Runs the checks in order: a record exists; RC-only requires type "RC"; RC not allowed
    ''' rejects type "RC"; Deleted "Y" rejects. The first failure sets InValidReason and returns
    ''' False. Every failure except a missing record also raises _Message.
    ''' </summary>
    Private Function ValidVendor() As Boolean
        If CurrVendorRecord Is Nothing OrElse CurrVendorRecord.Value.No Is Nothing Then
            If AllowOnlyRevolvingCashVendor Then
                _InValidReason = "An active Revolving Cash (RC) vendor must be selected"
            ElseIf IsNumeric(qtbVendorNumber.Text) Then
                _InValidReason = "Vendor not found"
            Else : _InValidReason = "No Vendor"
            End If
            Return False
        End If
        If AllowOnlyRevolvingCashVendor AndAlso CurrVendorRecord.Value.VendorType <> "RC" Then
            _InValidReason = "Vendor must be a Revolving Cash Vendor!"
            RaiseEvent _Message(_InValidReason)
            Return False
        End If
        If Not AllowRevolvingCashVendor AndAlso CurrVendorRecord.Value.VendorType = "RC" Then
            _InValidReason = "Revolving Cash Vendors cannot be used!"
            RaiseEvent _Message(_InValidReason)
            Return False
        End If
        ' Only this check writes the red inactive label; earlier failures leave lblVendorValid as
        ' it was.
        If CurrVendorRecord.Value.Deleted = "Y" Then
            lblVendorValid.Text = "Vendor Inactive"
            lblVendorValid.ForeColor = System.Drawing.Color.Red
            lblVendorValid.Visible = True
            _InValidReason = CurrVendorRecord.Value.No & " is not an active Vendor"
            RaiseEvent _Message(_InValidReason)
            Return False
        End If
        ' Success clears both the validity label and the reason.
        lblVendorValid.Text = ""
        _InValidReason = ""
        Return True
    End Function

    Private Sub RemitOrVendorName_ReadOnlyChanged(sender As System.Object, e As System.EventArgs) Handles qtbVendorName.ReadOnlyChanged, qtbRemitName.ReadOnlyChanged
    End Sub

    ''' <summary>
    ''' The name and remit boxes start read-only, and the Editable setter keeps them so.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        qtbVendorName.ReadOnly = True
        qtbRemitName.ReadOnly = True
    End Sub

    ''' <summary>
    ''' Maps the two-character EFT type to a description. Any code not listed returns "" whatever
    ''' the flag. With ReturnTheWholeShebang the code is prefixed: "32" gives "EFT = 32 - Direct
    ''' Deposit Savings".
    ''' </summary>
    Private Function GetEftDesc(ByVal eft As String, ByVal ReturnTheWholeShebang As Boolean) As String
        Dim EFTDesc As String = ""
        Select Case eft
            Case "22"
                EFTDesc = "Direct Deposit Checking"
            Case "23"
                EFTDesc = "Prenote Checking"
            Case "32"
                EFTDesc = "Direct Deposit Savings"
            Case "33"
                EFTDesc = "Prenote Savings"
            Case "90"
                EFTDesc = "ePayables (EFT)"
            Case Else
                Return ""
        End Select
        If ReturnTheWholeShebang Then
            Return "EFT = " & eft & " - " & EFTDesc
        Else : Return EFTDesc
        End If
    End Function

    ''' <summary>
    ''' Puts every flag and control back to the full 621 by 133 layout, with sample text in the name
    ''' and remit boxes. It writes the backing fields directly, so no property setter runs and their
    ''' side effects are applied here by hand. Errors are ignored.
    ''' </summary>
    Private Sub RestoreDefaults()
        Try
            _AllowRevolvingCashVendor = True
            _AllowOnlyRevolvingCashVendor = False
            _Editable = True
            _ShowRemitOnly = False
            _VendorLookupVisible = True
            qlVendor.Location = New Point(4, 7)
            qlVendor.Size = New Size(124, 13)
            qlVendor.Text = "Vendor No./Address No."
            qbtnVendorLookup.Location = New Point(130, 1)
            qbtnVendorLookup.Size = New Size(27, 24)
            qbtnVendorLookup.Text = "..."
            qtbVendorNumber.Location = New Point(162, 3)
            qtbVendorNumber.Size = New Size(52, 20)
            qlSlash.Location = New Point(220, 6)
            qlSlash.Size = New Size(12, 13)
            qlSlash.Text = "/"
            qcbVendorAddress.Location = New Point(238, 2)
            qcbVendorAddress.Size = New Size(48, 21)
            qlWithhold.Location = New Point(162, 27)
            qlWithhold.Size = New Size(0, 14)
            lblRC.Location = New Point(4, 27)
            lblRC.Size = New Size(143, 13)
            lblRC.Text = "Revolving Cash Vendor Only"
            lblEftCode.Location = New Point(416, 7)
            lblEftCode.Size = New Size(0, 13)
            lblVendorValid.Location = New Point(313, 7)
            lblVendorValid.Size = New Size(88, 13)
            lblVendorValid.Text = "lblVendorValid"
            qlVendorNameAddress.Location = New Point(97, 41)
            qlVendorNameAddress.Size = New Size(112, 13)
            qlVendorNameAddress.Text = "Vendor name/address"
            qtbVendorName.Location = New Point(1, 58)
            qtbVendorName.Size = New Size(304, 74)
            qtbVendorName.Text = "name" & vbNewLine & "add1" & vbNewLine & "add2" & vbNewLine & "add3" & vbNewLine & "city, state zip"
            qlRemitName.Location = New Point(416, 41)
            qlRemitName.Size = New Size(105, 13)
            qlRemitName.Text = "Remit name/address"
            qtbRemitName.Location = New Point(316, 58)
            ' Sized from the control's current size. If Me.Size below changes the size,
            ' SizeChanged sizes the box again.
            qtbRemitName.Size = New Size(Me.Width - qtbRemitName.Left - 10, Me.Height - qtbRemitName.Top - 1)
            qtbRemitName.Text = "name" & vbNewLine & "add1" & vbNewLine & "add2" & vbNewLine & "add3" & vbNewLine & "city, state zip"
            qlVendor.Visible = True
            qbtnVendorLookup.Visible = True
            qtbVendorNumber.Visible = True
            qlSlash.Visible = True
            qcbVendorAddress.Visible = True
            lblVendorValid.Visible = False
            qlWithhold.Visible = True
            lblRC.Visible = False
            lblEftCode.Visible = True
            qlVendorNameAddress.Visible = True
            qtbVendorName.Visible = True
            qlRemitName.Visible = True
            qtbRemitName.Visible = True
            Me.Size = New System.Drawing.Size(621, 133)
        Catch ex As Exception
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' The button stays disabled while the modal address dialog is open and is enabled again
    ''' however the call ends.
    ''' </summary>
    Private Sub btnVALookup_Click(sender As System.Object, e As System.EventArgs) Handles btnVALookup.Click
        Try
            btnVALookup.Enabled = False
            ' With no vendor loaded, the exception is caught, no dialog opens and the button is enabled again.
            _VALookupForm = New frmVendorAddresses(CurrVendorRecord.Value.No, VendorAddress)
            _VALookupForm.ShowDialog()
            btnVALookup.Enabled = True
        Catch ex As Exception
            btnVALookup.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Declared WithEvents, so the handler below follows whichever dialog was created last.
    ''' </summary>
    Private WithEvents _VALookupForm As frmVendorAddresses

    ''' <summary>
    ''' Selects the combo item matching the address text chosen in the dialog; errors are ignored.
    ''' </summary>
    Private Sub _VALookupForm_AddressSelected(ByVal address As String) Handles _VALookupForm.AddressSelected
        Try
            SelectItemByString(qcbVendorAddress, address, True, True, 0)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ucVendorDisplay_ParentChanged(sender As System.Object, e As System.EventArgs) Handles Me.ParentChanged
    End Sub

    ''' <summary>
    ''' Keeps the remit box 10 pixels short of the right edge and 1 short of the bottom. A control
    ''' 621 wide with the box at left 316 gives width 295.
    ''' </summary>
    Private Sub ucVendorDisplay_SizeChanged(sender As System.Object, e As System.EventArgs) Handles Me.SizeChanged
        Try
            qtbRemitName.Size = New Size(Me.Width - qtbRemitName.Left - 10, Me.Height - qtbRemitName.Top - 1)
        Catch ex As Exception
        End Try
    End Sub

#End Region

    Private _ShowWarningColor As Boolean
    ''' <summary>
    ''' Gold back color on the number box marks a warning. False sets white, not whatever color the
    ''' box had before.
    ''' </summary>
    Friend Property ShowWarningColor() As Boolean
        Get
            Return _ShowWarningColor
        End Get
        Set(value As Boolean)
            _ShowWarningColor = value
            If value = True Then
                qtbVendorNumber.BackColor = Color.Gold
            Else
                qtbVendorNumber.BackColor = Color.White
            End If
        End Set
    End Property


End Class
