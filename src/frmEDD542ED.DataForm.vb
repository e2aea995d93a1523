' Backs a vendor form that shows, edits, saves and deletes one E542ED record for the current
' vendor. DisplayData clears the form and fills the controls from the loaded
' _WS_E542ED_OUTPUT_BUFFER. On save, ValidateData checks the entries and GetData copies them into
' _TempWS_E542ED_OUTPUT_BUFFER. SaveData then builds an E542EDUpdateParms and sends it through
' UpdateE542EDRecord on _MySocketProxy. The Mode property decides which menu items and toolbar
' buttons are enabled, through SetFormMode. IsDirty mirrors unsaved edits in the status strip.
Imports TELTANOR.qsNET.Vendor.Classes
Imports NetServerBase
Imports TELTANORSystem.ConstantsAndStructures
Imports GlobalSharedCode.GlobalRoutines
Imports CybeLia.GlobalServerCalls
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.GUI.Forms

Partial Public Class frmEDD542ED
    Inherits Form
    Implements IDataForm

#Region "IDataForm Interface Implementation"

    ''' <summary>
    ''' The data argument is ignored, so the form is always redrawn from the buffer it already
    ''' holds.
    ''' </summary>
    Public Sub DisplayData(data As Object) Implements IDataForm.DisplayData
        DisplayData()
    End Sub

    Public Sub DisplayData(data As Object, mode As TELTANOREnumerations.DATA_FORM_MODE) Implements IDataForm.DisplayData
        ' The data is shown before the mode is applied. A mode change that the user confirms while
        ' the form is dirty clears the form again.
        DisplayData(data)
        Me.Mode = mode
    End Sub

    Public Sub DisplayData() Implements IDataForm.DisplayData
        ' The form is cleared first, so with no current vendor or no loaded buffer it stays empty
        ' rather than showing the previous record.
        ClearForm()
        If (Not (CurrVendorRecord Is Nothing)) Then
            If Not _WS_E542ED_OUTPUT_BUFFER Is Nothing Then
                ' Any exception here is reported to the user. Fields not yet filled keep their
                ' cleared values.
                Try
                    qlVendorTIN.Text = "Vendor TIN: " & CurrVendorRecord.Value.IdNo
                    Dim totalPaidDblValue As Double
                    ' The amount paid is held as a whole number of cents. For example, "123456"
                    ' displays as 1,234.56. Zero, or text that fails to parse (which leaves 0),
                    ' shows a blank label instead of 0.00.
                    Double.TryParse(_WS_E542ED_OUTPUT_BUFFER.OT_E542ED_VE_AMOUNT_PAID, totalPaidDblValue)
                    If totalPaidDblValue <> 0.0 Then
                        qlPayments.Text = (totalPaidDblValue / 100.0).ToString("N2")
                    Else
                        qlPayments.Text = ""
                    End If
                    qlVendorNotIn542ReportingFile.Text = Trim(_WS_E542ED_OUTPUT_BUFFER.OT_E542ED_MESSAGE)
                    ' Only an exact "Y" checks the box; any other value, including lowercase or
                    ' blank, leaves it unchecked.
                    qchkEDD542Flag.Checked = (_WS_E542ED_OUTPUT_BUFFER.OT_E542ED_VE_542_FLAG = "Y")
                    ' A blank report date clears the date picker; otherwise the date is read as a
                    ' CCYYMMDD string.
                    If (Trim(_WS_E542ED_OUTPUT_BUFFER.OT_E542ED_VE_542_REPORT_DATE) = "") Then
                        qdpReportedDate.ClearDate()
                    Else
                        qdpReportedDate.Value = getDateFromCCYYMMDDString(_WS_E542ED_OUTPUT_BUFFER.OT_E542ED_VE_542_REPORT_DATE)
                    End If
                    qtbFirstName.Text = Trim(_WS_E542ED_OUTPUT_BUFFER.OT_E542ED_VE_NAME_FIRST)
                    ' Only the first character of the trimmed middle initial is kept, matching how
                    ' GetData writes it back.
                    qtbMI.Text = Mid(Trim(_WS_E542ED_OUTPUT_BUFFER.OT_E542ED_VE_NAME_MI), 1, 1)
                    qtbLastName.Text = Trim(_WS_E542ED_OUTPUT_BUFFER.OT_E542ED_VE_NAME_LAST)
                    qmtbSSN.Text = Trim(_WS_E542ED_OUTPUT_BUFFER.OT_E542ED_VE_TIN)
                    qtbAddress1.Text = Trim(_WS_E542ED_OUTPUT_BUFFER.OT_E542ED_VE_ADDR1)
                    qtbAddress2.Text = Trim(_WS_E542ED_OUTPUT_BUFFER.OT_E542ED_VE_ADDR2)
                    qtbAddress3.Text = Trim(_WS_E542ED_OUTPUT_BUFFER.OT_E542ED_VE_ADDR3)
                    qtbCity.Text = Trim(_WS_E542ED_OUTPUT_BUFFER.OT_E542ED_VE_CITY)
                    qtbState.Text = Trim(_WS_E542ED_OUTPUT_BUFFER.OT_E542ED_VE_STATE)
                    ' The buffer's default property, indexed with True, carries the zip text both
                    ' here and in GetData and SaveData.
                    qmtbZip.Text = Trim(_WS_E542ED_OUTPUT_BUFFER(True))
                    If _WS_E542ED_OUTPUT_BUFFER.OT_E542ED_EMPLOYEE_FLAG = "Y" Then
                        qlEmployeeSSN.Text = "Employee SSN: Y"
                    Else
                        qlEmployeeSSN.Text = "Employee SSN: N"
                    End If
                    If (Trim(_WS_E542ED_OUTPUT_BUFFER.OT_E542ED_CONTRACT_START_DATE) = "") Then
                        qdpStartDate.ClearDate()
                    Else
                        qdpStartDate.Value = getDateFromCCYYMMDDString(_WS_E542ED_OUTPUT_BUFFER.OT_E542ED_CONTRACT_START_DATE)
                    End If
                    If (Trim(_WS_E542ED_OUTPUT_BUFFER.OT_E542ED_CONTRACT_END_DATE) = "") Then
                        qdpEndDate.ClearDate()
                    Else
                        qdpEndDate.Value = getDateFromCCYYMMDDString(_WS_E542ED_OUTPUT_BUFFER.OT_E542ED_CONTRACT_END_DATE)
                    End If
                    Dim dblVal As Double
                    ' If parsing fails, dblVal stays 0, so the amount control receives "0".
                    Double.TryParse(_WS_E542ED_OUTPUT_BUFFER.OT_E542ED_CONTRACT_AMOUNT, dblVal)
                    qmbAmount.UnformattedValue = dblVal.ToString()
                    qchkOngoing.Checked = (_WS_E542ED_OUTPUT_BUFFER.OT_E542ED_CONTINUING_FLAG = "Y")
                    qlAuditID.Text = Trim(_WS_E542ED_OUTPUT_BUFFER.OT_E542ED_AUDIT_ID)
                    ' A non-numeric or all-zero audit stamp blanks both audit labels. CLng runs
                    ' only after IsNumeric succeeds, because of OrElse.
                    If (Not IsNumeric(_WS_E542ED_OUTPUT_BUFFER.OT_E542ED_AUDIT_DATE)) OrElse CLng(_WS_E542ED_OUTPUT_BUFFER.OT_E542ED_AUDIT_DATE) = 0 Then
                        qlAuditDate.Text = ""
                        qlAuditTime.Text = ""
                    Else
                        ' Characters 1-8 of the stamp are the CCYYMMDD date, and characters 9-14
                        ' are HHMMSS. A stamp ending in 143005 shows the time 14:30:05.
                        qlAuditDate.Text = FormatTELTANORDateString(getDateFromCCYYMMDDString(Mid(_WS_E542ED_OUTPUT_BUFFER.OT_E542ED_AUDIT_DATE, 1, 8)))
                        qlAuditTime.Text = Mid(_WS_E542ED_OUTPUT_BUFFER.OT_E542ED_AUDIT_DATE, 9, 2) & ":" & Mid(_WS_E542ED_OUTPUT_BUFFER.OT_E542ED_AUDIT_DATE, 11, 2) & ":" & Mid(_WS_E542ED_OUTPUT_BUFFER.OT_E542ED_AUDIT_DATE, 13, 2)
                    End If
                Catch ex As Exception
                    ' The failure goes to both the status strip and a message box. Any controls
                    ' set before the exception keep their new values.
                    DisplayStatus("Display failed: " & ex.Message)
                    MessageBox.Show("Not all data could be displayed: " & ex.Message, "Display", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                End Try
            End If
        End If
    End Sub

    Public Sub DisplayMode(theMode As TELTANOREnumerations.DATA_FORM_MODE, Optional ByVal extraMessage As String = "") Implements IDataForm.DisplayMode
        ' Without a status-strip manager or its mode panel, the mode is not shown anywhere. Errors
        ' while setting the text are ignored.
        If (Not _SSManager Is Nothing) AndAlso (Not _SSManager.DataAccessModePanel Is Nothing) Then
            Try
                _SSManager.DataAccessModePanel.Text = ModeString(theMode)
            Catch ex As Exception

            End Try
        End If
    End Sub

    Public Sub DisplayStatus(msg As String) Implements IDataForm.DisplayStatus
        If (Not _SSManager Is Nothing) Then
            Try
                ' Status updates are best effort; any exception from the manager is swallowed so
                ' callers never fail on a status message.
                _SSManager.setStatusMessage(msg)
            Catch ex As Exception

            End Try
        End If
    End Sub

    Public Sub GetData() Implements IDataForm.GetData
        Application.DoEvents()
        ' A fresh buffer is built on every call, using the server data type of the socket proxy,
        ' so stale values from an earlier save cannot carry over.
        _TempWS_E542ED_OUTPUT_BUFFER = New WS_E542ED_OUTPUT_BUFFER(_MySocketProxy.ServerDataType)
        With _TempWS_E542ED_OUTPUT_BUFFER
            .OT_E542ED_CONTINUING_FLAG = IIf(qchkOngoing.Checked, "Y", "N").ToString
            .OT_E542ED_CONTRACT_AMOUNT = qmbAmount.UnformattedValue
            .OT_E542ED_CONTRACT_START_DATE = getCCYYMMDDStringFromDate(qdpStartDate.DateOnScreen)
            .OT_E542ED_CONTRACT_END_DATE = getCCYYMMDDStringFromDate(qdpEndDate.DateOnScreen)
            .OT_E542ED_VE_542_REPORT_DATE = getCCYYMMDDStringFromDate(qdpReportedDate.DateOnScreen)
            ' The employee flag, message and amount paid have no editable control, so they are
            ' copied from the loaded buffer. This is why _WS_E542ED_OUTPUT_BUFFER must be loaded
            ' before GetData runs.
            .OT_E542ED_EMPLOYEE_FLAG = _WS_E542ED_OUTPUT_BUFFER.OT_E542ED_EMPLOYEE_FLAG
            .OT_E542ED_MESSAGE = _WS_E542ED_OUTPUT_BUFFER.OT_E542ED_MESSAGE
            .OT_E542ED_VE_542_FLAG = IIf(qchkEDD542Flag.Checked, "Y", "N").ToString()
            .OT_E542ED_VE_ADDR1 = qtbAddress1.Text
            .OT_E542ED_VE_ADDR2 = qtbAddress2.Text
            .OT_E542ED_VE_ADDR3 = qtbAddress3.Text
            .OT_E542ED_VE_AMOUNT_PAID = _WS_E542ED_OUTPUT_BUFFER.OT_E542ED_VE_AMOUNT_PAID
            .OT_E542ED_VE_CITY = qtbCity.Text
            .OT_E542ED_VE_NAME_FIRST = qtbFirstName.Text
            .OT_E542ED_VE_NAME_LAST = qtbLastName.Text
            .OT_E542ED_VE_NAME_MI = Mid(Trim(qtbMI.Text), 1, 1)
            .OT_E542ED_VE_STATE = qtbState.Text
            ' Dashes from the masked SSN box are removed, so the TIN is stored as digits only.
            .OT_E542ED_VE_TIN = Replace(qmtbSSN.Text, "-", "")
            _TempWS_E542ED_OUTPUT_BUFFER(True) = qmtbZip.Text
            .OT_E542ED_VEN_ID = UcVendorDisplayLite1.VendorNumber
            ' The vendor name comes from the current vendor record rather than from a form field.
            .OT_E542ED_VEN_NAME = CurrVendorRecord.Value.Name
            ' The audit fields are blanked in the outgoing buffer.
            .OT_E542ED_AUDIT_ID = ""
            .OT_E542ED_AUDIT_DATE = ""
        End With
    End Sub

    Public Sub GetData(parms As Object) Implements IDataForm.GetData

    End Sub

    Public Function SaveData(data As Object) As Boolean Implements IDataForm.SaveData
        Return SaveData()
    End Function

    Public Sub SetFormMode(mode As TELTANOREnumerations.DATA_FORM_MODE) Implements IDataForm.SetFormMode
        Me.Mode = mode
    End Sub

    Public Sub ShowForm(caller As Object) Implements IDataForm.ShowForm
        ' The caller is kept in _MyCaller, and the form is shown modeless, so this returns at
        ' once.
        _MyCaller = caller

        MyBase.Show()
    End Sub

    Public Sub ShowForm(caller As Object, mode As TELTANOREnumerations.DATA_FORM_MODE) Implements IDataForm.ShowForm
        ShowForm(caller)
        ' The mode is applied only after the form is visible.
        Me.Mode = mode
    End Sub

    Public Function ValidateData(data As Object) As Boolean Implements IDataForm.ValidateData
        Return ValidateData()
    End Function

    Public Property HatchColor As Color
        Get
            Return _HatchColor
        End Get
        Set(value As Color)
            _HatchColor = value
        End Set
    End Property

    Public ReadOnly Property ID As String
        Get
            Return _ID
        End Get
    End Property

    Public Property IsDirty As Boolean
        Get
            Return _IsDirty
        End Get
        Set(value As Boolean)
            ' In inspect mode the form can never be dirty, whatever value is assigned.
            If _Mode = TELTANOREnumerations.DATA_FORM_MODE.InspectMode Then value = False
            _IsDirty = value
            ' The "*" marker appears only if the upper status strip has an item keyed "tsiDirty".
            If (_SSManager IsNot Nothing) AndAlso _SSManager.UpperStatusStrip.Items.ContainsKey("tsiDirty") Then
                If value Then
                    _SSManager.UpperStatusStrip.Items("tsiDirty").Text = "*"
                Else
                    _SSManager.UpperStatusStrip.Items("tsiDirty").Text = ""
                End If
            End If
        End Set
    End Property

    Public Sub SetDirtyFlag() Implements IDataForm.SetDirtyFlag
        IsDirty = True
    End Sub

    Public Property Mode As TELTANOREnumerations.DATA_FORM_MODE
        Get
            Return _Mode
        End Get
        Set(value As TELTANOREnumerations.DATA_FORM_MODE)
            ' An inspect-only form always ends up in InspectMode, whatever mode was requested, and
            ' any dirty state is dropped.
            If _InspectOnly Then
                ClearDirtyFlag()
                _Mode = TELTANOREnumerations.DATA_FORM_MODE.InspectMode
                DisplayMode(_Mode)
                SetFormMode()
                Exit Property
            End If
            ' Confirmation is asked only when leaving a non-inspect mode for a different mode
            ' while edits are unsaved. Every other case switches mode directly.
            If _Mode <> TELTANOREnumerations.DATA_FORM_MODE.InspectMode AndAlso value <> _Mode AndAlso _IsDirty Then
                If ConfirmChangeOfMode(_Mode, value) Then
                    ClearDirtyFlag()
                    ClearForm()
                    _Mode = value
                    DisplayMode(value)
                    SetFormMode()
                    ' After a confirmed switch, the form is cleared and a search is started by
                    ' clicking the Search menu item.
                    tsmSearch.PerformClick()
                Else
                    ' If the user declines, the current mode and the unsaved entries stay as they
                    ' are.
                    Exit Property
                End If
            Else
                _Mode = value
                DisplayMode(value)
                SetFormMode()
            End If
        End Set
    End Property

#End Region

    Public Function SaveData() As Boolean Implements IDataForm.SaveData
        Dim operationDescr As String
        Dim newStatusMsg As String

        ' The result starts at False, so any early return reports failure.
        _SaveSucceeded = False
        DisplayStatus("")
        Dim updateParms As New E542EDUpdateParms(_MySocketProxy.ServerDataType)
        If _IsDeleting Then
            ' A delete sends the record exactly as it was loaded, with no validation and no
            ' reading of the form.
            _TempWS_E542ED_OUTPUT_BUFFER = _WS_E542ED_OUTPUT_BUFFER
        Else
            DisplayStatus("Validating entries...")
            ' Validation stops the save at the first failing field. ValidateData has already
            ' posted the reason to the status strip.
            If Not ValidateData() Then Return False
            DisplayStatus("")
            GetData()
        End If
        Dim WS_E542ED_OUTPUT_BUFFER = _TempWS_E542ED_OUTPUT_BUFFER
        updateParms.E542ED_DELETE_FLAG = IIf(_IsDeleting, "Y", "N").ToString
        Dim updateRecord As New E542EDRecord(_MySocketProxy.ServerDataType)
        With updateRecord
            ' The district starts as the tag of the item selected in qcbDiNo. Users who cannot
            ' change the district get the vendor's own district further down.
            .E542ED_VE_DI_NO = GetSelectedTELTANORListItemTag(qcbDiNo).ToString
            .E542ED_VE_NO = UcVendorDisplayLite1.VendorNumber
            .E542ED_VE_1099_FLAG = CurrVendorRecord.Value.Ve1099Flag
            .E542ED_VE_1099_NAME = CurrVendorRecord.Value.Ve1099Name
            .E542ED_VE_542_FLAG = WS_E542ED_OUTPUT_BUFFER.OT_E542ED_VE_542_FLAG
            .E542ED_VE_542_REPORTING_DATE = WS_E542ED_OUTPUT_BUFFER.OT_E542ED_VE_542_REPORT_DATE
            ' The three address lines, city, state and zip are joined with no separators into a
            ' single address field.
            .E542ED_VE_ADDR = WS_E542ED_OUTPUT_BUFFER.OT_E542ED_VE_ADDR1 & WS_E542ED_OUTPUT_BUFFER.OT_E542ED_VE_ADDR2 & WS_E542ED_OUTPUT_BUFFER.OT_E542ED_VE_ADDR3 & WS_E542ED_OUTPUT_BUFFER.OT_E542ED_VE_CITY & WS_E542ED_OUTPUT_BUFFER.OT_E542ED_VE_STATE & WS_E542ED_OUTPUT_BUFFER(True)
            .E542ED_VE_CONTRACT_END_DATE = WS_E542ED_OUTPUT_BUFFER.OT_E542ED_CONTRACT_END_DATE
            .E542ED_VE_CONTRACT_START_DATE = WS_E542ED_OUTPUT_BUFFER.OT_E542ED_CONTRACT_START_DATE
            ' This overrides the combo selection set above, so a user without district rights can
            ' never move the record to another district.
            If Not _EDD542EDUserSec.CanChangeDistrict Then .E542ED_VE_DI_NO = CurrVendorRecord.Value.DiNo
            .E542ED_VE_NAME = WS_E542ED_OUTPUT_BUFFER.OT_E542ED_VEN_NAME
            .E542ED_VE_NAME_FIRST = WS_E542ED_OUTPUT_BUFFER.OT_E542ED_VE_NAME_FIRST
            .E542ED_VE_NAME_LAST = WS_E542ED_OUTPUT_BUFFER.OT_E542ED_VE_NAME_LAST
            .E542ED_VE_NAME_MI = WS_E542ED_OUTPUT_BUFFER.OT_E542ED_VE_NAME_MI
            .E542ED_VE_NO = CurrVendorRecord.Value.No
            ' The phone is the vendor's area code followed directly by the number.
            .E542ED_VE_PHONE = CurrVendorRecord.Value.PhoneAc & CurrVendorRecord.Value.PhoneNo
            .E542ED_VE_SSN_FLAG = WS_E542ED_OUTPUT_BUFFER.OT_E542ED_EMPLOYEE_FLAG
            .E542ED_VE_TIN = WS_E542ED_OUTPUT_BUFFER.OT_E542ED_VE_TIN
            .E542ED_VE_CONTINUING_FLAG = WS_E542ED_OUTPUT_BUFFER.OT_E542ED_CONTINUING_FLAG

            ' Cents become dollars with two decimals, and the group separators are removed. For
            ' example, "123456" becomes 1234.56, formatted as "1,234.56" and sent as "1234.56".
            ' Non-numeric text sends "0.00".
            If IsNumeric(WS_E542ED_OUTPUT_BUFFER.OT_E542ED_VE_AMOUNT_PAID) Then
                Dim newAmountPaid As Decimal = CDec(WS_E542ED_OUTPUT_BUFFER.OT_E542ED_VE_AMOUNT_PAID) / 100D
                .E542ED_VE_AMOUNT_PAID = Replace(newAmountPaid.ToString("N2"), ",", "")
                updateParms.WS_E542ED_VE_AMOUNT_PAID = Replace(newAmountPaid.ToString("N2"), ",", "")
            Else
                .E542ED_VE_AMOUNT_PAID = "0.00"
                updateParms.WS_E542ED_VE_AMOUNT_PAID = "0.00"
            End If
            If IsNumeric(WS_E542ED_OUTPUT_BUFFER.OT_E542ED_CONTRACT_AMOUNT) Then
                ' The contract amount is scaled by 100 in the same way, so 500000 is sent as
                ' "5000.00".
                Dim newContractAmt As Decimal = CDec(WS_E542ED_OUTPUT_BUFFER.OT_E542ED_CONTRACT_AMOUNT) / 100D
                .E542ED_VE_CONTRACT_AMOUNT = Replace(newContractAmt.ToString("N2"), ",", "")
                updateParms.WS_E542ED_VE_CONTRACT_AMOUNT = Replace(newContractAmt.ToString("N2"), ",", "")
            Else
                updateParms.WS_E542ED_VE_CONTRACT_AMOUNT = "0.00"
            End If
        End With
        updateParms.E542ED_RECORD = updateRecord
        WS_E542ED_OUTPUT_BUFFER = Nothing

        If _IsDeleting Then
            DisplayStatus("Deleting ...")
            operationDescr = "Delete"
        Else
            DisplayStatus("Saving ...")
            operationDescr = "Save"
        End If
        ' Success or failure comes only from UpdateE542EDRecord. On failure, its error text is
        ' read from _UpdateE542EDRecordResultErrorMsg.
        _SaveSucceeded = UpdateE542EDRecord(_MySocketProxy, updateParms)
        If _SaveSucceeded Then
            ' A successful save or delete clears the dirty flag, so a later mode change does not
            ' ask for confirmation.
            ClearDirtyFlag()
            newStatusMsg = operationDescr & " succeeded"
            DisplayStatus(newStatusMsg)
            If _CloseAfterSave Then
                MessageBox.Show(newStatusMsg, operationDescr, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            End If
        Else
            newStatusMsg = operationDescr & " failed: " & Trim(_UpdateE542EDRecordResultErrorMsg)
            DisplayStatus(newStatusMsg)
            MessageBox.Show(newStatusMsg, operationDescr, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            ' After a failure, _CloseAfterSave is reset to False, so a pending save-and-close does
            ' not close the form.
            If _CloseAfterSave Then
                _CloseAfterSave = False
            End If
        End If

        Return _SaveSucceeded
    End Function

    Public Sub SetFormMode() Implements IDataForm.SetFormMode
        ' Add and Edit differ only in Delete, which Edit enables when _CanDelete is set. Inspect
        ' disables every save, reset and clear action.
        Select Case _Mode
            Case TELTANOREnumerations.DATA_FORM_MODE.AddMode
                tsmDelete.Enabled = False
                tsmSave.Enabled = True
                tsmSaveAndReturn.Enabled = True
                tsmResetVendorAddress.Enabled = True
                tsmResetVendorAll3.Enabled = True
                tsmResetVendorName.Enabled = True
                tsmResetVendorSSn.Enabled = True
                tsmClearForm.Enabled = True
                UcVendorDisplayLite1.Editable = True
                qcbDiNo.Enabled = _EDD542EDUserSec.CanChangeDistrict

            Case TELTANOREnumerations.DATA_FORM_MODE.EditMode
                tsmDelete.Enabled = _CanDelete
                tsmSave.Enabled = True
                tsmSaveAndReturn.Enabled = True
                tsmResetVendorAddress.Enabled = True
                tsmResetVendorAll3.Enabled = True
                tsmResetVendorName.Enabled = True
                tsmResetVendorSSn.Enabled = True
                tsmClearForm.Enabled = True
                UcVendorDisplayLite1.Editable = True
                qcbDiNo.Enabled = _EDD542EDUserSec.CanChangeDistrict

            Case TELTANOREnumerations.DATA_FORM_MODE.InspectMode

                ' Delete stays available in inspect mode unless the form is inspect-only.
                tsmDelete.Enabled = Not _InspectOnly AndAlso _CanDelete
                tsmSave.Enabled = False
                tsmSaveAndReturn.Enabled = False
                tsmResetVendorAddress.Enabled = False
                tsmResetVendorAll3.Enabled = False
                tsmResetVendorName.Enabled = False
                tsmResetVendorSSn.Enabled = False
                tsmClearForm.Enabled = False
                UcVendorDisplayLite1.Editable = True
                qcbDiNo.Enabled = _EDD542EDUserSec.CanChangeDistrict

        End Select

        ' Each toolbar button copies the enabled state of its menu item, so the mode is decided
        ' once, in the Select above.
        tsbDelete.Enabled = tsmDelete.Enabled
        tsbSave.Enabled = tsmSave.Enabled
        tsbSaveAndReturn.Enabled = tsmSaveAndReturn.Enabled
        tsbResetVendorAddress.Enabled = tsmResetVendorAddress.Enabled
        tsbResetVendorAll3.Enabled = tsmResetVendorAll3.Enabled
        tsbResetVendorName.Enabled = tsmResetVendorName.Enabled
        tsbResetVendorSSN.Enabled = tsmResetVendorSSn.Enabled
        tsbClearForm.Enabled = tsmClearForm.Enabled
        EnableControls()
    End Sub

    Public Function ValidateData() As Boolean Implements IDataForm.ValidateData
        ' purpose to validate data entry

        Dim errMsg As String

        errMsg = ""

        Try
            ' Moving focus to the checkbox first makes any field being edited lose focus before
            ' its text is read below.
            qchkEDD542Flag.Focus()
        Catch ex As Exception

        End Try

        Dim zipCodeFirstFive As String

        Dim zipCodeLastFour As String

        Dim firstFiveIsEmpty As Boolean

        Dim lastFourIsEmpty As Boolean

        ' The masked zip box holds the five-digit code in characters 1-5 and the extension in
        ' characters 7-10. Spaces are removed so unfilled positions count as empty.
        zipCodeFirstFive = Replace(Mid(qmtbZip.Text, 1, 5), " ", "")
        zipCodeLastFour = If(Replace(Mid(qmtbZip.Text, 7, 4), " ", ""), "")
        firstFiveIsEmpty = (zipCodeFirstFive = "")
        lastFourIsEmpty = (zipCodeLastFour = "")

        ' The rules are: both parts empty is allowed; an extension needs a code; the code must be
        ' five digits; an extension that is present must be four digits. For example, "9581" fails
        ' as incomplete.
        If firstFiveIsEmpty And lastFourIsEmpty Then
            'do nothing

        ElseIf firstFiveIsEmpty And Not lastFourIsEmpty Then
            errMsg = "Zip extension needs a Zip code"
            DisplayStatus(errMsg)
            Try
                qmtbZip.Focus()
            Catch ex As Exception

            End Try
            Return False
        Else
            If (Not (IsNumeric(zipCodeFirstFive))) OrElse zipCodeFirstFive.Length <> 5 Then

                errMsg = "Zip code is incomplete"
                DisplayStatus(errMsg)
                Try
                    qmtbZip.Focus()
                Catch ex As Exception

                End Try
                Return False
            End If

            If Not lastFourIsEmpty Then
                If (Not (IsNumeric(zipCodeLastFour))) OrElse zipCodeLastFour.Length <> 4 Then
                    errMsg = "Zip extension is incomplete"
                    DisplayStatus(errMsg)
                    Try
                        qmtbZip.Focus()
                    Catch ex As Exception

                    End Try
                    Return False
                End If
            End If
        End If

        If (Trim(qtbLastName.Text) = "") Then
            errMsg = "Last Name is required"
            DisplayStatus(errMsg)
            Try
                qtbLastName.Focus()
            Catch ex As Exception

            End Try
            Return False
        Else
            ' Spaces and dashes are removed before checking, so a fully typed masked SSN yields
            ' exactly nine digits.
            Dim sSSN = Replace(Replace(qmtbSSN.Text, " ", ""), "-", "")
            If (Not (IsNumeric(sSSN))) OrElse sSSN.Length <> 9 Then
                errMsg = "9-digit ssn is required"
                DisplayStatus(errMsg)
                Try
                    qmtbSSN.Focus()
                Catch ex As Exception

                End Try
                Return False
            End If
        End If

        ' Checks run in order: zip, last name, SSN, start date, then amount. The first failure
        ' sets the status, moves focus to that field and returns False.
        If (Not (qchkOngoing.Checked)) AndAlso isZeroDate(qdpStartDate.DateOnScreen) Then
            errMsg = "Start Date is required if not Ongoing"
            DisplayStatus(errMsg)
            Try
                qdpStartDate.Focus()
            Catch ex As Exception

            End Try
            Return False
        Else
            Dim contractAmount As Double
            ' The formatted text is parsed; text that fails to parse counts as 0 and is treated as
            ' missing.
            Double.TryParse(qmbAmount.FormattedValue, contractAmount)
            If contractAmount <= 0.0 AndAlso Not (qchkOngoing.Checked) Then
                errMsg = "Amount of Contract is required unless contract is ongoing."
                DisplayStatus(errMsg)
                Try
                    qmbAmount.Focus()
                Catch ex As Exception

                End Try
                Return False
            Else
                ' The one-billion ceiling applies even to ongoing contracts.
                If contractAmount >= 1000000000 Then
                    errMsg = "Amount of Contract needs to be less than 1 billion."
                    DisplayStatus(errMsg)
                    Try
                        qmbAmount.Focus()
                    Catch ex As Exception

                    End Try
                    Return False
                Else
                    Return True
                End If
            End If
        End If
    End Function


End Class
