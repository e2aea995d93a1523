' A test form for a ucVendorDisplay control. Checkboxes push option flags into the control and
' then read back the values it settled on. Buttons write or read the vendor number and address,
' and pull discount, record, additional-address and hold-message data from the control. The
' txtEvent box serves as a log for the control's events and for those dumps. TextBox keyup
' handlers are attached when the form loads and removed when it closes.
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORShared.VendorsCode
Imports TELTANORSystem.TELTANORNetControls.TELTANORNetControls
Public Class frmTestVendorDisplayControl

    ''' <summary>
    ''' Win32 import of the ANSI ShellExecute entry point, so string arguments are marshalled as
    ''' ANSI and hWnd is passed as a 32-bit Integer.
    ''' </summary>
    Private Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hWnd As Integer, ByVal lpOperation As String, _
     ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, _
     ByVal nShowCmd As Integer) As Integer

    ''' <summary>
    ''' Undoes the keyup handler attachment made in Load. Any exception is swallowed so that closing
    ''' the form cannot fail at this step.
    ''' </summary>
    Private Sub frmTestVendorDisplayControl_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            RemoveHandlersForTELTANORTextBoxKeyup(Me)
        Catch ex As System.Exception
            'eat it
        End Try
    End Sub

    ''' <summary>
    ''' Option flags are copied from the checkboxes straight into the control, without going through
    ''' their CheckedChanged handlers. Lookup visibility flows the other way, from the control to
    ''' its checkbox. If that checkbox's state changes here, its handler fires and writes the same
    ''' value back.
    ''' </summary>
    Private Sub frmTestVendorDisplayControl_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' AllowRevolvingCashVendor is set before AllowOnlyRevolvingCashVendor, so the "only" flag
        ' is applied last and can override whatever the first flag led to.
        With UcVendorDisplay1
            .AllowRevolvingCashVendor = chkAllowRCVendor.Checked
            .AllowOnlyRevolvingCashVendor = chkAllowOnlyRCVendor.Checked
            .Editable = chkEnable.Checked
            chkVendorLookupVisible.Checked = .VendorLookupVisible
        End With
        ' A fixed text summary of the control's events, properties and methods, written once to
        ' the log as a reference. It does not change when the control's actual members change.
        txtEvent.AppendText("Public Class ucVendorDisplay" & vbCrLf)
        txtEvent.AppendText("    Public Event _VendorNumberChanged(ByVal VendorNumber As String, ByVal vendorType As String)" & vbCrLf)
        txtEvent.AppendText("    Public Event _VendorAddressChanged(ByVal VendorAddress As String)" & vbCrLf)
        txtEvent.AppendText("    Public Event _Message(ByVal Msg As String)" & vbCrLf)
        txtEvent.AppendText("    Public Event _VendorLookupStarted()" & vbCrLf)
        txtEvent.AppendText("    Public Event _VendorLookupFinished()" & vbCrLf)
        txtEvent.AppendText(vbCrLf)
        txtEvent.AppendText("    Friend ReadOnly Property CurrVendorRecord() As GlobalServerCalls.VendorRecord" & vbCrLf)
        txtEvent.AppendText("    Friend ReadOnly Property CurrVendorAddtlAddresses() As SortedDictionary(Of String, GlobalServerCalls.VendorAddtlAddressRecord)" & vbCrLf)
        txtEvent.AppendText("    Friend ReadOnly Property IsVendorValid() As Boolean" & vbCrLf)
        txtEvent.AppendText("    Friend ReadOnly Property InValidReason() As String" & vbCrLf)
        txtEvent.AppendText("    Friend ReadOnly Property VendorDiscountPct() As Double" & vbCrLf)
        txtEvent.AppendText("    Friend ReadOnly Property VendorHoldMessage() As String" & vbCrLf)
        txtEvent.AppendText("    Friend ReadOnly Property VendorName() As String" & vbCrLf)
        txtEvent.AppendText("    Friend ReadOnly Property VendorRemitName() As String" & vbCrLf)
        txtEvent.AppendText("    Friend ReadOnly Property The1099stuff() As String" & vbCrLf)
        txtEvent.AppendText("    Friend Property VendorNumber() As String" & vbCrLf)
        txtEvent.AppendText("    Friend Property VendorAddress() As String" & vbCrLf)
        txtEvent.AppendText(vbCrLf)
        txtEvent.AppendText("    'Browsable in Properties pane in designer" & vbCrLf)
        txtEvent.AppendText("    Public Property AllowRevolvingCashVendor() As Boolean" & vbCrLf)
        txtEvent.AppendText("    Public Property AllowOnlyRevolvingCashVendor() As Boolean" & vbCrLf)
        txtEvent.AppendText("    Public Property Editable() As Boolean" & vbCrLf)
        txtEvent.AppendText("    Public Property SetDefaultSize() As Boolean" & vbCrLf)
        txtEvent.AppendText("    Public Property ShowRemitOnly() As Boolean" & vbCrLf)
        txtEvent.AppendText(vbCrLf)
        txtEvent.AppendText("    Friend Function GetCurrVendorHoldMessageInfo(ByRef SearchSocket As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy, _ ..." & vbCrLf)
        txtEvent.AppendText("    Friend Sub StopVendorLookup()" & vbCrLf)
        txtEvent.AppendText("End Class" & vbCrLf)
        ' Paired with the removal in FormClosed. A failure here is ignored, leaving the form
        ' usable without the keyup handlers.
        Try
            AddHandlersForTELTANORTextBoxKeyup(Me)
        Catch ex As System.Exception
            'eat it
        End Try
    End Sub

    Private Sub btnSetVendorNumber_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetVendorNumber.Click
        ' The number is assigned before the address, and both are passed exactly as typed, empty
        ' text included.
        UcVendorDisplay1.VendorNumber = txtVennum.Text
        UcVendorDisplay1.VendorAddress = txtAddr.Text
    End Sub

    Private Sub btnGetVendorNumber_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetVendorNumber.Click
        txtVennum.Text = UcVendorDisplay1.VendorNumber
        txtAddr.Text = UcVendorDisplay1.VendorAddress
    End Sub

    Private Sub btnTransparent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTransparent.Click
        UcVendorDisplay1.BackColor = Color.Transparent
    End Sub

    Private Sub btnDiscount_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDiscount.Click
        ' The Double is formatted with the current culture, so the decimal separator can vary by
        ' machine.
        txtDiscount.Text = UcVendorDisplay1.VendorDiscountPct.ToString
    End Sub

    ''' <summary>
    ''' Snapshot of the vendor data taken by btnGetCurrVendor_Click. It is kept between clicks and
    ''' replaced on each click.
    ''' </summary>
    Private _currVendorRecord As GlobalServerCalls.VendorRecord
    Private _currVendorAddtlAddresses As SortedDictionary(Of String, GlobalServerCalls.VendorAddtlAddressRecord)
    Private _currVendorHoldMessageInfo As GlobalServerCalls.VendorHoldMessageInfo

    ''' <summary>
    ''' Captures the record, the additional addresses and the hold-message info from the control,
    ''' then writes a readable dump of each to the log.
    ''' </summary>
    Private Sub btnGetCurrVendor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetCurrVendor.Click
        _currVendorRecord = UcVendorDisplay1.CurrVendorRecord
        _currVendorAddtlAddresses = UcVendorDisplay1.CurrVendorAddtlAddresses
        txtEvent.AppendText("default 1099stuff=" & UcVendorDisplay1.The1099stuff & vbCrLf)
        ' The hold-message info is fetched through the shared socket proxy, using the signed-in
        ' user's district and year.
        _currVendorHoldMessageInfo = UcVendorDisplay1.GetCurrVendorHoldMessageInfo(EntryPoint._MySocketProxy, TELTANORClass.UserDiNo, TELTANORClass.UserYear)

        ' The record is read through .Value, so it is a nullable structure. The first test catches
        ' "no record at all" and the second catches a record that has no vendor number.
        If _currVendorRecord Is Nothing OrElse _currVendorRecord.Value.No Is Nothing Then
            txtEvent.AppendText("Me._currVendorRecord Is Nothing" & vbCrLf)
        Else
            txtEvent.AppendText("Vendor name/type/holdmsg = " & _currVendorRecord.Value.Name & "/" & _currVendorRecord.Value.VendorType & "/" & _currVendorRecord.HoldMessage & vbCrLf)
        End If
        Dim Plural As String
        If _currVendorAddtlAddresses Is Nothing Then
            txtEvent.AppendText("no additional addresses" & vbCrLf)
        Else
            ' IIf returns Object, hence ToString. Both branches are constants, so evaluating both
            ' is harmless. For example, Count 1 gives "1 additional address", while Count 0 or 3
            ' gives "0 additional addresses" or "3 additional addresses".
            Plural = IIf(_currVendorAddtlAddresses.Count = 1, "", "es").ToString
            txtEvent.AppendText((_currVendorAddtlAddresses.Count.ToString & " additional address" & Plural & vbCrLf))
        End If
        If _currVendorHoldMessageInfo Is Nothing Then
            txtEvent.AppendText("Me._currVendorHoldMessageInfo is nothing!" & vbCrLf)
        Else
            txtEvent.AppendText("Me._currVendorHoldMessageInfo District = " & _currVendorHoldMessageInfo.District & vbCrLf)
            txtEvent.AppendText("Me._currVendorHoldMessageInfo Year = " & _currVendorHoldMessageInfo.Year & vbCrLf)
            txtEvent.AppendText("Me._currVendorHoldMessageInfo DefaultMessage = " & _currVendorHoldMessageInfo.DefaultMessage & vbCrLf)
            txtEvent.AppendText("Me._currVendorHoldMessageInfo ObjectStuff = " & _currVendorHoldMessageInfo.ObjectStuff & vbCrLf)
            ' Writes each program-option message to the log together with its zero-based index.
            For i As Integer = 0 To _currVendorHoldMessageInfo.ProgOptionMessages.Length - 1
                txtEvent.AppendText("Me._currVendorHoldMessageInfo ProgOptionMessages(" & i.ToString & ") = " & _currVendorHoldMessageInfo.ProgOptionMessages(i) & vbCrLf)
            Next
            txtEvent.AppendText("Me._currVendorHoldMessageInfo SecurityFlags = " & _currVendorHoldMessageInfo.SecurityFlags & vbCrLf)
            txtEvent.AppendText("Me._currVendorHoldMessageInfo 1099 stuff = " & _currVendorHoldMessageInfo.The1099Stuff & vbCrLf)
        End If
    End Sub

    ''' <summary>
    ''' The control may change the companion flag when the "only" flag is set, so both checkboxes
    ''' are refreshed from the control afterwards. Setting Checked re-raises CheckedChanged only
    ''' when the value differs. The nested call then writes back values the control already holds,
    ''' so the sequence settles.
    ''' </summary>
    Private Sub chkAllowOnlyRCVendor_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAllowOnlyRCVendor.CheckedChanged
            UcVendorDisplay1.AllowOnlyRevolvingCashVendor = chkAllowOnlyRCVendor.Checked
            chkAllowRCVendor.Checked = UcVendorDisplay1.AllowRevolvingCashVendor
            chkAllowOnlyRCVendor.Checked = UcVendorDisplay1.AllowOnlyRevolvingCashVendor
    End Sub

    ''' <summary>
    ''' Mirrors the handler above: the control decides the final pair of flags, and both checkboxes
    ''' are synced to it.
    ''' </summary>
    Private Sub chkAllowRCVendor_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAllowRCVendor.CheckedChanged
            UcVendorDisplay1.AllowRevolvingCashVendor = chkAllowRCVendor.Checked
            chkAllowRCVendor.Checked = UcVendorDisplay1.AllowRevolvingCashVendor
            chkAllowOnlyRCVendor.Checked = UcVendorDisplay1.AllowOnlyRevolvingCashVendor
    End Sub

    Private Sub chkEnable_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEnable.CheckedChanged
            ' Editable is first set in Load and then follows this checkbox on each toggle.
            UcVendorDisplay1.Editable = chkEnable.Checked
    End Sub

    Private Sub chkShowRemitOnly_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowRemitOnly.CheckedChanged
        ' Not initialized in Load, so the control keeps its own default until this box is first
        ' toggled.
        UcVendorDisplay1.ShowRemitOnly = chkShowRemitOnly.Checked
    End Sub

    Private Sub chkShowWithholdMsgTest_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowWithholdMsgTest.CheckedChanged
        ' Like ShowRemitOnly, this has no initial sync and only takes effect after a toggle.
        UcVendorDisplay1.ShowWithholdMsgTest = chkShowWithholdMsgTest.Checked
    End Sub

    Private Sub chkVendorLookupVisible_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkVendorLookupVisible.CheckedChanged
        ' Also fires during Load when that code changes the checkbox, which writes the control's
        ' own value back to it.
        UcVendorDisplay1.VendorLookupVisible = chkVendorLookupVisible.Checked
    End Sub

    Private Sub UcVendorDisplay1__Message(ByVal Msg As String) Handles UcVendorDisplay1._Message
        ' Each control message becomes one line in the log.
        txtEvent.AppendText(Msg & vbCrLf)
    End Sub

    Private Sub UcVendorDisplay1__VendorNumberChanged(ByVal VendorNumber As String, ByVal vendorType As String) Handles UcVendorDisplay1._VendorNumberChanged
        ' Logs the new number and its vendor type separated by spaces. An empty number or type
        ' shows up as a doubled space.
        txtEvent.AppendText("UcVendorDisplay1_VendorNumberChanged " & VendorNumber & " " & vendorType & vbCrLf)
    End Sub

End Class
