' Drives an edit form for one 542 record, keyed by a district chosen in the qcbDiNo dropdown and a
' vendor chosen in UcVendorDisplayLite1. Load builds the status strips, icons and district list,
' then clears the form. District changes (by mouse, keys or leaving the box) and vendor changes
' from the control's events all lead to RetrieveData. RetrieveData fetches the record into
' _WS_E542ED_OUTPUT_BUFFER, shows it and sets the mode from the audit stamp and user security.
' Edit handlers raise the dirty flag only outside _MODE_NONE, and closing or refreshing a dirty
' record asks the user first.
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE
Imports TELTANORSystem.GUI.LookupGUI

Partial Public Class frmEDD542ED
    Inherits System.Windows.Forms.Form
    Implements IDataForm

    ''' <summary>
    ''' Each step has its own Try, so the keyup handlers are still removed when raising
    ''' DataFormClosed or the window-menu call throws.
    ''' </summary>
    Private Sub frmEDD542ED_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            RaiseEvent DataFormClosed(Me, New System.EventArgs())
            WindowMenu_Add(Me, _MyDescription, True)
        Catch ex As Exception
        End Try
        Try
            RemoveHandlersForTELTANORTextBoxKeyup(Me)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' A close can be vetoed here; when it is allowed, _FormClosing stops qcbDiNo_Validating from
    ''' refreshing data during shutdown.
    ''' </summary>
    Private Sub frmEDD542ED_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' The location and size are saved only for a Normal window, so a minimized or
            ' maximized state is never stored as the form's bounds.
            If WindowState = System.Windows.Forms.FormWindowState.Normal Then
                SaveFormLocSize(Me, frmEDD542EDLocSize)
            End If
            ' Closing is cancelled only when a record is loaded, it has unsaved changes and the
            ' user declines. The user is not asked when the mode is _MODE_NONE or nothing changed.
            If _Mode <> TELTANOREnumerations.DATA_FORM_MODE._MODE_NONE AndAlso _IsDirty AndAlso ConfirmClose(_MyDescription) = False Then
                _SkipValidation = False
                e.Cancel = True
            Else
                _FormClosing = True
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Steps run in order inside one Try, so an exception in any step skips every later step. The
    ''' Finally block still resets _SkipValidation.
    ''' </summary>
    Private Sub frmEDD542ED_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            SetUpStatusStrips()
            SetupIcons()
            ' The district list is filled before its Editable and Enabled flags are set. Users
            ' without CanChangeDistrict get a list they can neither type in nor open.
            LoadDistrictDropdownPERPAY(Me.qcbDiNo, False, False, "  ", True, _EDD542EDUserSec.CanChangeDistrict = False)
            SetDroppedWidth(Me.qcbDiNo, True)
            qcbDiNo.Editable = _EDD542EDUserSec.CanChangeDistrict
            qcbDiNo.Enabled = _EDD542EDUserSec.CanChangeDistrict

            Me.qlVendorNotIn542ReportingFile.Text = ""
            Me.Text = _MyDescription
            ' SetUpStatusStrips has run by this point, so the usersec panel exists to receive the
            ' text.
            DisplayUsersec()
            ' _EditableControls is filled before ClearForm and before any mode change can call
            ' EnableControls.
            PopulateEditableControls()
            SetupFormLocSize(Me, frmEDD542EDLocSize, False)
            WindowMenu_Add(Me, _MyDescription, False)
            ClearForm()
            Try
                AddHandlersForTELTANORTextBoxKeyup(Me)
            Catch ex As Exception
            End Try
        Catch ex As Exception
        Finally
            _SkipValidation = False
        End Try
    End Sub

    Private Sub frmEDD542ED_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            Me.BringToFront()
            _IsShown = True
        Catch ex As Exception
        End Try
    End Sub

    Private Sub qcbDiNo_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles qcbDiNo.DropDownClosed
        UpdateInfo()
    End Sub

    ''' <summary>
    ''' Marks that a key is held, so SelectionChangeCommitted does not reload while the user scrolls
    ''' the list with the keyboard.
    ''' </summary>
    Private Sub qcbDiNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles qcbDiNo.KeyDown
        _qcbDiNo_KeyDown = True
    End Sub

    ''' <summary>
    ''' After the key is released, only an unmodified Up, Down or Enter reloads the data, once per
    ''' key press. Typed characters and Ctrl/Alt/Shift combinations do not reload.
    ''' </summary>
    Private Sub qcbDiNo_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles qcbDiNo.KeyUp
        _qcbDiNo_KeyDown = False
        If qcbDiNo.Enabled Then
            If (e.Alt = False AndAlso e.Control = False AndAlso e.Shift = False) Then
                If (e.KeyCode = System.Windows.Forms.Keys.Up OrElse e.KeyCode = System.Windows.Forms.Keys.Down OrElse e.KeyCode = System.Windows.Forms.Keys.Enter) Then
                    UpdateInfo()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' This reloads on mouse picks. Keyboard picks are handled in KeyUp, which keeps one arrow
    ''' press from loading twice.
    ''' </summary>
    Private Sub qcbDiNo_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles qcbDiNo.SelectionChangeCommitted
        If _qcbDiNo_KeyDown = False Then
            UpdateInfo()
        End If
    End Sub

    ''' <summary>
    ''' Leaving the dropdown reloads only when the district really differs from the loaded one. If
    ''' there are unsaved edits, the user must also agree to discard them.
    ''' </summary>
    Private Sub qcbDiNo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles qcbDiNo.Validating
        If Not _FormClosing AndAlso NeedRefresh() Then
            If Not _IsDirty OrElse ConfirmRefreshData(_Mode) Then
                UpdateInfo()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns True when the vendor control or the loaded buffer holds a different district than
    ''' the one selected, or when the compare throws. Example: the selection is "07" while
    ''' UcVendorDisplayLite1.DiNo is "05", so the result is True. When nothing differs, the function
    ''' falls through and returns the Boolean default, False.
    ''' </summary>
    Private Function NeedRefresh() As Boolean
        Dim DiNo As String = GetSelectedTELTANORListItemTag(Me.qcbDiNo).ToString
        Try
            ' The buffer test is skipped when no record is loaded, for example after
            ' VendorNumberCleared sets it to Nothing.
            If UcVendorDisplayLite1.DiNo <> DiNo OrElse (Not _WS_E542ED_OUTPUT_BUFFER Is Nothing AndAlso _WS_E542ED_OUTPUT_BUFFER._DiNo <> DiNo) Then
                Return True
            End If
        Catch ex As Exception
            Return True
        End Try
    End Function


    ''' <summary>
    ''' One handler covers every text and masked box. Changes made while the mode is _MODE_NONE,
    ''' such as clearing, do not mark the form dirty.
    ''' </summary>
    Private Sub qtbFirstName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles qtbFirstName.TextChanged,
                                                                                                       qtbMI.TextChanged,
                                                                                                       qtbLastName.TextChanged, qmtbSSN.TextChanged,
                                                                                                       qmbAmount.TextChanged, qmtbZip.TextChanged,
                                                                                                       qtbState.TextChanged,
                                                                                                       qtbAddress3.TextChanged, qtbAddress2.TextChanged,
                                                                                                       qtbAddress1.TextChanged, qtbCity.TextChanged
        If _Mode <> TELTANOREnumerations.DATA_FORM_MODE._MODE_NONE Then
            SetDirtyFlag()
        End If
    End Sub

    Private Sub qdpStartDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles qdpStartDate.ValueChanged,
                                                                                                       qdpEndDate.ValueChanged, qdpReportedDate.ValueChanged
        If _Mode <> TELTANOREnumerations.DATA_FORM_MODE._MODE_NONE Then
            SetDirtyFlag()
        End If
    End Sub

    Private Sub qchkEDD542Flag_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles qchkEDD542Flag.CheckedChanged, qchkOngoing.CheckedChanged
        If _Mode <> TELTANOREnumerations.DATA_FORM_MODE._MODE_NONE Then
            SetDirtyFlag()
        End If

    End Sub

    ''' <summary>
    ''' On entry the whole content is selected so typing replaces it. The sender's control type
    ''' decides how, and the first type that matches ends the handler.
    ''' </summary>
    Private Sub qb_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles qtbFirstName.Enter,
                                                                                      qtbMI.Enter,
                                                                                      qtbLastName.Enter, qmtbSSN.Enter,
                                                                                      qmbAmount.Enter, qmtbZip.Enter,
                                                                                      qtbState.Enter, qdpReportedDate.Enter,
                                                                                      qtbAddress3.Enter, qtbAddress2.Enter,
                                                                                      qtbAddress1.Enter, qtbCity.Enter, qdpEndDate.Enter,
                                                                                      qdpStartDate.Enter
        Try
            Dim QSSTB As TELTANORSystem.GUI.Controls.TELTANORTextBox = TryCast(sender, TELTANORSystem.GUI.Controls.TELTANORTextBox)
            If Not QSSTB Is Nothing Then
                QSSTB.SelectAll()
                Exit Sub
            End If
            Dim MTB As TELTANORSystem.GUI.Controls.TELTANORMoneyTextBoxControl = TryCast(sender, TELTANORSystem.GUI.Controls.TELTANORMoneyTextBoxControl)
            If Not MTB Is Nothing Then
                MTB.SelectAll()
                Exit Sub
            End If
            ' The masked editing control sets the selection range by hand instead of calling
            ' SelectAll.
            Dim MB As TELTANORSystem.GUI.Controls.TELTANORMaskedTextBoxEditingControl = TryCast(sender, TELTANORSystem.GUI.Controls.TELTANORMaskedTextBoxEditingControl)
            If Not MB Is Nothing Then
                MB.SelectionStart = 0
                MB.SelectionLength = MB.TextLength
                Exit Sub
            End If
            Dim QDP As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2 = TryCast(sender, TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2)
            If Not QDP Is Nothing Then
                ' A date picker forwards the selection to its inner masked box.
                QDP.MaskedTB.SelectAll()
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Assigning _MODE_NONE goes through the Mode setter, and the check right after it stops the
    ''' method if the setter left another mode in place. Only then are the district selected and a
    ''' search clicked.
    ''' </summary>
    Public Sub SetDiNo(ByVal DiNo As String)
        Try
            Mode() = _MODE_NONE
            If _Mode <> _MODE_NONE Then Exit Sub
            SelectItemByTag(qcbDiNo, DiNo)
            UcVendorDisplayLite1.DiNo = DiNo
            tsmSearch.PerformClick()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The search is clicked even for an invalid vendor; the reason is shown in the status bar
    ''' first.
    ''' </summary>
    Public Sub SetVendorNumber(ByVal vennum As String)
        Try
            Mode() = _MODE_NONE
            If _Mode <> _MODE_NONE Then Exit Sub
            UcVendorDisplayLite1.VendorNumber = vennum
            If Not UcVendorDisplayLite1.IsVendorValid Then
                DisplayStatus(UcVendorDisplayLite1.InValidReason)
            End If
            tsmSearch.PerformClick()
        Catch ex As Exception
        End Try

    End Sub

    Private Function FormatVendorNumber(ByVal vennum As String) As String
        FormatVendorNumber = ""
        Try
            If IsNumeric(vennum) Then
                Return TELTANORSystem.TELTANORNetBase.CoreRoutines.GetFixedLengthString(Trim(vennum), 6, "0"c, False)
            End If
        Catch ex As Exception
        End Try

    End Function

    ''' <summary>
    ''' Reloads after a district change, but only once the Mode setter has accepted _MODE_NONE.
    ''' </summary>
    Private Sub UpdateInfo()
        Try
            Mode = _MODE_NONE
            If _Mode <> _MODE_NONE Then Exit Sub
            UcVendorDisplayLite1.DiNo = GetSelectedTELTANORListItemTag(Me.qcbDiNo).ToString
            ' The vendor number is assigned again after the district is set, so whatever the
            ' control does on that assignment runs with the new district in place.
            UcVendorDisplayLite1.VendorNumber = UcVendorDisplayLite1.VendorNumber
            If Not VendorValid Then
                ' The form is cleared only when the vendor is invalid and no vendor record exists
                ' at all; an invalid vendor that still has a record leaves the form as it is.
                If CurrVendorRecord Is Nothing Then
                    ClearForm()
                    ClearDirtyFlag()
                End If
            Else
                RetrieveData()
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Puts the vendor labels back to their bare captions and empties the vendor number.
    ''' </summary>
    Private Sub ClearVendor()
        Try
            UcVendorDisplayLite1.VendorNumber() = ""
            Me.qlVendorNotIn542ReportingFile.Text = ""
            Me.qlVendorTIN.Text = "Vendor TIN:"
            Me.qlEmployeeSSN.Text = "Employee SSN:"
        Catch ex As Exception
        End Try
    End Sub

    Private Sub DisplayReason()
        Try
            If UcVendorDisplayLite1.IsVendorValid Then
                DisplayStatus("")
            Else
                DisplayStatus(UcVendorDisplayLite1.InValidReason)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing until SetUpStatusStrips has created _SSManager.
    ''' </summary>
    Private Sub DisplayUsersec()
        Try
            If _SSManager Is Nothing Then Exit Sub
            _SSManager.UsersecPanel.Text = "E542ED usersec:" & _EDD542EDUserSec.ToString()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The vendor record and its validity come from the vendor control.
    ''' </summary>
    Friend ReadOnly Property CurrVendorRecord() As GlobalServerCalls.VendorRecord
        Get
            Return UcVendorDisplayLite1.CurrVendorRecord
        End Get
    End Property

    Private ReadOnly Property VendorValid() As Boolean
        Get
            Return UcVendorDisplayLite1.IsVendorValid
        End Get
    End Property

    ''' <summary>
    ''' The manager is created only once, so calling this again reuses it.
    ''' </summary>
    Private Sub SetUpStatusStrips()
        If _SSManager Is Nothing Then _SSManager = New TELTANORSystem.TELTANORNetBase.TELTANORStatusStripManager(Me)
        _SSManager.SetUpStatusStrips(True, True, True, True, True, True, True, True, True, TELTANOREnumerations.TELTANORStatusStripMode.FORMWIDE, _Mode)
        Dim tsi As ToolStripItem = _SSManager.UpperStatusStrip.Items.Add("")
        tsi.Name = "tsiDirty"
        ' AutoSize is turned off so the fixed 20-pixel width of tsiDirty holds whatever text it
        ' shows.
        tsi.AutoSize = False
        tsi.Width = 20
        tsi.ToolTipText = "Shows whether a change has been made on the form"
    End Sub

    Private Sub SetupIcons()
        SetupMenuAndButton(Me.tsmSave, Me.tsbSave, "icoFLOPPY24", "", Nothing)
        SetupMenuAndButton(Me.tsmSaveAndReturn, Me.tsbSaveAndReturn, "icoFLOPPY_RETURN24", "", Nothing)
        SetupMenuAndButton(Me.tsmSearch, Me.tsbSearch, "icoBINOCULR24", "", Nothing)
        SetupMenuAndButton(Me.tsmExit, Me.tsbExit, "icoEXITS24", "", Nothing)
        SetupMenuAndButton(Me.tsmDelete, Me.tsbDelete, "icoDELETE24", "", Nothing)
        SetupMenuAndButton(Me.tsmClearForm, Me.tsbClearForm, "icoERASE24", "", Nothing)
        SetupMenuAndButton(Me.tsmPrintScreen, Me.tsbPrintScreen, "icoPRINTSCREEN24", "", Nothing)
        SetupMenuAndButton(Me.tsmInstaprint, Me.tsbInstaprint, "icoWRITE24", "", Nothing)
    End Sub

    ''' <summary>
    ''' Reads the 542 record of the selected district and vendor (15.02.01) and shows it. A record
    ''' with an audit stamp is edited and may be deleted; otherwise it is added. Inspect-only users
    ''' always get InspectMode.
    ''' </summary>
    Private Sub RetrieveData()
        Try
            DisplayStatus("Retrieving data ...")
            ' The dirty flag is dropped before loading, and ClearDirtyFlag runs after DisplayData,
            ' so no flag raised while the fields are filled survives.
            IsDirty = False
            Dim searchParms As New GlobalServerCalls.E542EDRecordSearchParms(_MySocketProxy.ServerDataType)
            searchParms.DiNo = GetSelectedTELTANORListItemTag(Me.qcbDiNo).ToString
            searchParms.VendorNo = UcVendorDisplayLite1.VendorNumber
            _WS_E542ED_OUTPUT_BUFFER = GlobalServerCalls.GetWS_E542ED_OUTPUT_BUFFER(_MySocketProxy, searchParms)
            ' When the server returns nothing, an empty buffer takes its place, so DisplayData and
            ' the audit-date test below always have an object to read.
            If _WS_E542ED_OUTPUT_BUFFER Is Nothing Then _WS_E542ED_OUTPUT_BUFFER = New GlobalServerCalls.WS_E542ED_OUTPUT_BUFFER(_MySocketProxy.ServerDataType)
            ' NeedRefresh compares the selected district against this.
            _WS_E542ED_OUTPUT_BUFFER._DiNo = GetSelectedTELTANORListItemTag(Me.qcbDiNo).ToString
            DisplayData()
            ClearDirtyFlag()
            DisplayStatus(Trim(GlobalServerCalls._GetE542EDRecordResultErrorMsg))
            ' Example: an audit date of "0" or a non-numeric value gives _CanDelete False and
            ' AddMode, while "123" gives True and EditMode. Inspect-only users still override
            ' both.
            _CanDelete = IsNumeric(_WS_E542ED_OUTPUT_BUFFER.OT_E542ED_AUDIT_DATE) AndAlso CLng(_WS_E542ED_OUTPUT_BUFFER.OT_E542ED_AUDIT_DATE) > 0
            _InspectOnly = _EDD542EDUserSec.InspectOnly
            If _InspectOnly Then
                Mode = InspectMode
            ElseIf _CanDelete Then
                Mode = EditMode
            Else
                Mode = AddMode
            End If
            ' SetFormMode runs last, after the mode is settled.
            SetFormMode()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Editable follows the mode: every entry control is read-only in InspectMode.
    ''' </summary>
    Private Sub EnableControls()
        Try
            Dim isEditable As Boolean = (_Mode <> InspectMode)
            ' Masked boxes are enabled or disabled; every other entry control has Editable.
            For Each ctrl As Object In _EditableControls
                If TypeOf ctrl Is TELTANORSystem.GUI.Controls.TELTANORMaskedTextBoxEditingControl Then
                    ' These calls are late-bound on Object. If one control lacks the member, the
                    ' Catch ends the loop, and later controls keep their old state.
                    ctrl.Enabled = isEditable
                Else
                    ctrl.Editable = isEditable
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub

    Private Sub PopulateEditableControls()
        'populate the editable controls array, for enabling disabling
        Dim ctrls() As Control = {qdpReportedDate, qchkEDD542Flag, qtbFirstName, qtbMI, qtbLastName, qmtbSSN, qtbAddress1, qtbAddress2,
                                  qtbAddress3, qtbCity, qtbState, qmtbZip, qdpStartDate, qdpEndDate, qmbAmount, qchkOngoing}
        ' CopyTo needs _EditableControls to have at least these 16 slots. This method has no Try,
        ' so a failure here ends Load's remaining steps.
        ctrls.CopyTo(_EditableControls, 0)
    End Sub

    ''' <summary>
    ''' Lets the vendor control ask through the ByRef argument whether to skip its validation. The
    ''' answer is this form's _SkipValidation.
    ''' </summary>
    Private Sub UcVendorDisplayLite1__ShouldISkipValidation(ByRef SkipValidation As Boolean) Handles UcVendorDisplayLite1._ShouldISkipValidation
        SkipValidation = _SkipValidation
    End Sub

    Private Sub UcVendorDisplayLite1__Message(ByVal Msg As String) Handles UcVendorDisplayLite1._Message
        DisplayStatus(Msg)
    End Sub

    ''' <summary>
    ''' The stop button is visible only while a vendor lookup runs; it is shown by
    ''' VendorLookupStarted and hidden here.
    ''' </summary>
    Private Sub UcVendorDisplayLite1__VendorLookupFinished() Handles UcVendorDisplayLite1._VendorLookupFinished
        Me.tsbStopVendorLookup.Visible = False
        DisplayStatus("")
    End Sub

    Private Sub UcVendorDisplayLite1__VendorLookupStarted() Handles UcVendorDisplayLite1._VendorLookupStarted
        Me.tsbStopVendorLookup.Visible = True
    End Sub

    Dim _RetrievingVendorData As Boolean
    Private Sub UcVendorDisplayLite1__VendorNumberChanged(ByVal VendorNumber As String, ByVal vendorType As String) Handles UcVendorDisplayLite1._VendorNumberChanged
        ' _RetrievingVendorData blocks nested runs while RetrieveData is in progress. The flag is reset right after
        ' it returns.
        If Not _RetrievingVendorData Then
            ' The TIN label is updated from the new vendor record before the 542 data is reloaded.
            Me.qlVendorTIN.Text = "Vendor TIN: " & CurrVendorRecord.Value.IdNo
            DisplayStatus("")
            _RetrievingVendorData = True
            RetrieveData()
            _RetrievingVendorData = False
        End If
    End Sub

    ''' <summary>
    ''' Dropping the buffer means NeedRefresh compares only the vendor control's district. Returning
    ''' to _MODE_NONE means later edits do not mark the form dirty.
    ''' </summary>
    Private Sub UcVendorDisplayLite1__VendorNumberCleared() Handles UcVendorDisplayLite1._VendorNumberCleared
        Me.qlVendorTIN.Text = "Vendor TIN: "
        _WS_E542ED_OUTPUT_BUFFER = Nothing
        ClearForm()
        ClearDirtyFlag()
        Mode = _MODE_NONE
    End Sub

    Private Sub tsbStopVendorLookup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbStopVendorLookup.Click
        UcVendorDisplayLite1.StopVendorLookup()
    End Sub

End Class
