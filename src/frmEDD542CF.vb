' Provides a Windows Forms screen for one E542CF record per district: the user picks a district,
' the record is fetched from the server and shown, and it can then be inspected, added or edited
' and saved back. Choosing a district, whether through the search command, SetDiNo or the combo,
' leads to RetrieveData. RetrieveData calls GlobalServerCalls.GetE542CFRecord, fills the boxes
' through DisplayData and picks Inspect, Add or Edit mode from the record and _EDD542CFUserSec.
' Edits raise TextChanged, which sets IsDirty and locks the district combo; saving runs
' ValidateData, GetData and GlobalServerCalls.UpdateE542CFRecord in turn. Mode changes made
' through the Mode property prompt before discarding unsaved edits and then refresh menus and
' control editability; Load must run first, since it creates the status strip manager and the
' editable-control list the other methods rely on.
Imports System.Text
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Drawing
Imports TELTANORSystem.GUI.Controls
Imports System.Data
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations


''' <summary>
''' Implements IDataForm; the overloads that take a data, caller or parms argument mostly forward to
''' the parameterless version, so the record shown and saved comes from the form's own fields and
''' controls, not from those arguments.
''' </summary>
Public Class frmEDD542CF
    Implements IDataForm

    ''' <summary>
    ''' Used as the window caption, as the window-menu entry text and as the name passed to
    ''' ConfirmClose.
    ''' </summary>
    Private _MyDescription As String = "EDD 542 - District Maintenance (CF)"
    ''' <summary>
    ''' Current data mode; change it through the Mode property so the confirm prompt, mode panel,
    ''' menu items and control editability stay in step. The IsDirty setter, EnableControls and the
    ''' TextChanged handler all treat InspectMode as read-only.
    ''' </summary>
    Private _Mode As TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE
    Private _ID As String = "EDD542CF"
    Private _CurrDataObject As Object
    Private _HatchColor As System.Drawing.Color
    ''' <summary>
    ''' Backing field for IsDirty; the Mode setter, the search command and the closing handler read
    ''' it directly to decide whether to ask before discarding edits.
    ''' </summary>
    Private _IsDirty As Boolean
    Private _MyCaller As Object
    Private _IsShown As Boolean
    ''' <summary>
    ''' True between KeyDown and KeyUp on the district combo, so SelectionChangeCommitted ignores
    ''' keyboard-driven changes and KeyUp does the reload once.
    ''' </summary>
    Private _qcbDiNo_KeyDown As Boolean
    ''' <summary>
    ''' Set by RetrieveData when the record is to be inspect-only, either because the server
    ''' reported the file could not be opened or because the user's security is inspect-only.
    ''' </summary>
    Private _InspectOnly As Boolean
    Private _FormClosing As Boolean
    ''' <summary>
    ''' Set only while DisplayData fills the boxes, so the TextChanged events raised by loading a
    ''' record do not mark the form dirty.
    ''' </summary>
    Private _DisplayingData As Boolean
    ''' <summary>
    ''' Set around programmatic clears and reloads; while it is set the IsDirty setter forces the
    ''' flag to False.
    ''' </summary>
    Private _DontDirty As Boolean
    ''' <summary>
    ''' Record last read from the server, or an empty one; its district number is what KeyUp and the
    ''' revert in SelectionChangeCommitted compare the combo selection against.
    ''' </summary>
    Private _E542CFRecord As GlobalServerCalls.E542CFRecord
    ''' <summary>
    ''' Built fresh by GetData from the input boxes on each save; SaveData copies its fields into
    ''' the update parameters.
    ''' </summary>
    Private _TempE542CFRecord As GlobalServerCalls.E542CFRecord
    ''' <summary>
    ''' A bound of 7 gives eight slots, filled in order by PopulateEditableControls with the eight
    ''' input boxes.
    ''' </summary>
    Private _EditableControls(7) As Control
    ''' <summary>
    ''' Created in SetUpStatusStrips during Load; status, mode, usersec and dirty-marker updates are
    ''' skipped while it is Nothing.
    ''' </summary>
    Private _SSManager As TELTANORStatusStripManager
    ''' <summary>
    ''' Looked up by key on the manager's upper strip; it stays Nothing if no progress bar with that
    ''' key exists.
    ''' </summary>
    Private tspProgress As ToolStripProgressBar

    Public Event DataFormClosed As IDataForm.DataFormClosedEventHandler Implements IDataForm.DataFormClosed
    Public Event DataFormClosing As IDataForm.DataFormClosingEventHandler Implements IDataForm.DataFormClosing
    Public Event DataFormShown As IDataForm.DataFormShownEventHandler Implements IDataForm.DataFormShown
    Public Event DataObjectChanged As IDataForm.DataObjectChangedEventHandler Implements IDataForm.DataObjectChanged


    Public Sub ClearDirtyFlag() Implements IDataForm.ClearDirtyFlag
        'clear the input flag
        Me.IsDirty = False
    End Sub

    ''' <summary>
    ''' Empties the eight inputs and the three audit labels but leaves the district combo and
    ''' _E542CFRecord alone. Any TextChanged this raises goes through the dirty logic, so callers
    ''' that must not dirty the form set _DontDirty or _DisplayingData first.
    ''' </summary>
    Public Sub ClearForm() Implements IDataForm.ClearForm


        'clear the inputs
        Me.qtbFEIN.Clear()
        Me.qtbAcctNo.Clear()
        Me.qtbName.Clear()
        Me.qtbAddress.Clear()
        Me.qtbCity.Clear()
        Me.qtbState.Clear()
        Me.qmtbZip.Clear()
        Me.qmtbPhone.Clear()

        Me.qtbFEIN.Clear()

        'clear the outputs
        Me.qlAuditID.Text = ""
        Me.qlAuditDate.Text = ""
        Me.qlAuditTime.Text = ""

    End Sub

    Public Sub CloseForm() Implements IDataForm.CloseForm

        'close the form
        Me.Close()

    End Sub

    Public Sub CloseForm(ByVal caller As Object) Implements IDataForm.CloseForm

        'easy close the form
        Me.CloseForm()

    End Sub

    Public ReadOnly Property CurrDataObject() As Object
        Get
            Return Me._CurrDataObject
        End Get
    End Property

    Public Function DeleteData() As Boolean Implements IDataForm.DeleteData

    End Function

    Public Function DeleteData(ByVal data As Object) As Boolean Implements IDataForm.DeleteData

    End Function

    ''' <summary>
    ''' Copies _E542CFRecord into the boxes, trimming the text fields. With no record yet, an empty
    ''' one for the proxy's server data type is made first so the With block always has an object.
    ''' </summary>
    Public Sub DisplayData() Implements IDataForm.DisplayData

        Me._DisplayingData = True
        Me.ClearForm()
        If Me._E542CFRecord Is Nothing Then
            Me._E542CFRecord = New GlobalServerCalls.E542CFRecord(EntryPoint._MySocketProxy.ServerDataType)
        End If
        With Me._E542CFRecord

            Me.qtbFEIN.Text = Trim(.E542CF_FEIN)
            Me.qtbAcctNo.Text = Trim(.E542CF_EDD_EMPLOYER_ACCT_NO)
            Me.qtbName.Text = Trim(.E542CF_ENTITY_NAME)
            Me.qtbAddress.Text = Trim(.E542CF_ADDRESS)
            Me.qtbCity.Text = Trim(.E542CF_CITY)
            Me.qtbState.Text = Trim(.E542CF_STATE)
            ' Zip and extension are joined as raw strings for the masked box, e.g. 12345 and 6789
            ' give 123456789; GetData later reads back positions 1-5 and 7-10 of the masked text.
            Me.qmtbZip.Text = .E542CF_ZIP + .E542CF_ZIP_EXT
            Me.qmtbPhone.Text = .E542CF_AREA_CODE + .E542CF_PHONE

            ' The audit labels are filled only when the stored audit stamp is numeric; characters
            ' 1-8 are read as CCYYMMDD and 9-14 as hhmmss, so a time part of 093045 shows as
            ' 09:30:45. A blank stamp leaves the labels empty as ClearForm set them.
            If IsNumeric(.E542CF_AUDIT_DATE) Then
                Me.qlAuditID.Text = Trim(.E542CF_AUDIT_ID)
                Me.qlAuditDate.Text = FormatTELTANORDateString(getDateFromCCYYMMDDString(Mid(.E542CF_AUDIT_DATE, 1, 8)))
                Me.qlAuditTime.Text = Mid(.E542CF_AUDIT_DATE, 9, 2) & ":" & Mid(.E542CF_AUDIT_DATE, 11, 2) & ":" & Mid(.E542CF_AUDIT_DATE, 13, 2)
            End If

        End With

        Me._DisplayingData = False

    End Sub

    ''' <summary>
    ''' The passed object is not read; this shows whatever _E542CFRecord holds.
    ''' </summary>
    Public Sub DisplayData(ByVal data As Object) Implements IDataForm.DisplayData

        Me.DisplayData()

    End Sub

    ''' <summary>
    ''' Shows the held record first, then applies the mode through the Mode property, so the
    ''' setter's prompt and refresh logic still run.
    ''' </summary>
    Public Sub DisplayData(ByVal data As Object, ByVal mode As TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE) Implements IDataForm.DisplayData

        'display the data
        Me.DisplayData(data)

        'set the data mode
        Me.Mode = mode

    End Sub

    ''' <summary>
    ''' Only the mode panel text is updated; extraMessage is not shown. Nothing happens until
    ''' SetUpStatusStrips has created the manager and its panel.
    ''' </summary>
    Public Sub DisplayMode(ByVal theMode As TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE, Optional ByVal extraMessage As String = "") Implements IDataForm.DisplayMode


        If (Not Me._SSManager Is Nothing) AndAlso (Not Me._SSManager.DataAccessModePanel Is Nothing) Then
            Me._SSManager.DataAccessModePanel.Text = ModeString(theMode)
        End If


    End Sub

    ''' <summary>
    ''' Errors from the status strip manager are swallowed so a status message does not propagate a
    ''' failure into the calling operation.
    ''' </summary>
    Public Sub DisplayStatus(ByVal msg As String) Implements IDataForm.DisplayStatus

        'display the message
        If Not Me._SSManager Is Nothing Then
            Try
                Me._SSManager.setStatusMessage(msg)
            Catch ex As Exception
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Writes the text form of _EDD542CFUserSec to the usersec panel; Load calls it once after the
    ''' strips exist.
    ''' </summary>
    Private Sub DisplayUsersec()
        Try
            If Me._SSManager Is Nothing Then Return


            'update the usersec status bar
            Me._SSManager.UsersecPanel.Text = "E542CF usersec:" + _EDD542CFUserSec.ToString

        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Builds a new _TempE542CFRecord from the controls without touching _E542CFRecord. SaveData
    ''' calls it only after ValidateData passes, so the zip and phone slicing below works on input
    ''' that has already met the length rules.
    ''' </summary>
    Public Sub GetData() Implements IDataForm.GetData
        Me._TempE542CFRecord = New GlobalServerCalls.E542CFRecord(EntryPoint._MySocketProxy.ServerDataType)

        Dim temp As String, temp1 As String, tempZip As String

        With Me._TempE542CFRecord

            ' The district comes from the selected combo item's tag, not from the loaded record.
            .E542CF_DI_NO = GetSelectedTELTANORListItemTag(Me.qcbDiNo).ToString()

            .E542CF_FEIN = Me.qtbFEIN.Text
            .E542CF_EDD_EMPLOYER_ACCT_NO = Me.qtbAcctNo.Text
            .E542CF_ENTITY_NAME = Me.qtbName.Text
            .E542CF_ADDRESS = Me.qtbAddress.Text
            .E542CF_CITY = Me.qtbCity.Text
            ' State is upper-cased here; ValidateData only checks that it is not blank.
            .E542CF_STATE = Me.qtbState.Text.ToUpper
            ' The masked zip text is split by position: with 12345-6789 in the box, characters 1-5
            ' give 12345 and characters 7-10 give 6789; a five-digit entry leaves the extension
            ' empty after Trim.
            tempZip = Trim(Mid(Me.qmtbZip.Text, 1, 5))
            temp = Trim(Mid(Me.qmtbZip.Text, 7, 4))
            .E542CF_ZIP = tempZip
            .E542CF_ZIP_EXT = temp

            'parse phone based on mask of 3-3-4
            temp1 = StripPhone(Me.qmtbPhone.Text)
            ' With (123) 456-7890 entered, StripPhone gives 1234567890; the digits from position 4
            ' become the number 4567890 and the first three the area code 123.
            .E542CF_PHONE = Mid(temp1, 4)
            .E542CF_AREA_CODE = Mid(temp1, 1, 3)

            ' Audit fields are blanked on the outgoing record and are not copied into the update
            ' parameters; the new values appear after the reload that follows a save.
            .E542CF_AUDIT_ID = ""
            .E542CF_AUDIT_DATE = ""

        End With


    End Sub

    Public Sub GetData(ByVal parms As Object) Implements IDataForm.GetData

    End Sub

    Public Property HatchColor() As System.Drawing.Color
        Get
            Return Me._HatchColor
        End Get
        Set(ByVal value As System.Drawing.Color)

            Me._HatchColor = value

        End Set
    End Property

    Public ReadOnly Property ID() As String
        Get
            Return Me._ID
        End Get
    End Property

    ''' <summary>
    ''' The setter may store False when True is asked: it forces False while _DontDirty or
    ''' _DisplayingData is set or the form is in InspectMode. The value actually stored then drives
    ''' both the district lock and the dirty marker.
    ''' </summary>
    Public Property IsDirty() As Boolean
        Get
            Return Me._IsDirty
        End Get
        Set(ByVal value As Boolean)

            If Me._DontDirty Then value = False

            If Me._DisplayingData Then value = False

            If Me._Mode = DATA_FORM_MODE.InspectMode Then value = False

            Me._IsDirty = value

            ' While there are unsaved changes the district combo is locked, so the key cannot
            ' change under edited data; when clean it returns to what the user's security allows.
            If (value = True) Then

                Me.qcbDiNo.Editable = False
                Me.qcbDiNo.Enabled = False
            Else

                Me.qcbDiNo.Editable = _EDD542CFUserSec.CanChangeDistrict
                Me.qcbDiNo.Enabled = _EDD542CFUserSec.CanChangeDistrict

            End If


            If (Not Me._SSManager Is Nothing) Then
                If (Not Me._SSManager Is Nothing) Then
                    ' tsiDirty is the label SetUpStatusStrips adds; an asterisk there marks
                    ' unsaved changes.
                    If Me._SSManager.UpperStatusStrip.Items.ContainsKey("tsiDirty") Then
                        If (value) Then
                            Me._SSManager.UpperStatusStrip.Items("tsiDirty").Text = "*"
                        Else
                            Me._SSManager.UpperStatusStrip.Items("tsiDirty").Text = ""
                        End If
                    End If
                End If


            End If

        End Set
    End Property

    ''' <summary>
    ''' The setter prompts via ConfirmChangeOfMode only when a mode is already set, the new one
    ''' differs, the form is dirty and DisplayData is not running. A refusal exits before anything
    ''' is stored, so the mode stays as it was; callers detect this by reading Mode again. Every
    ''' accepted change, including setting the same mode again, refreshes the mode panel, the menu
    ''' and toolbar items and the editability of the inputs.
    ''' </summary>
    Public Property Mode() As TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE
        Get
            Return Me._Mode
        End Get
        Set(ByVal value As TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE)

            If (Not Me._Mode = DATA_FORM_MODE.uninitialized) Then
                If (Not value = Me._Mode) Then
                    If (Me._IsDirty) Then
                        If (Not Me._DisplayingData) Then
                            If (ConfirmChangeOfMode(Me._Mode, value)) Then
                                Me.ClearDirtyFlag()
                                ' _DontDirty is held while clearing so the TextChanged events from
                                ' the emptied boxes cannot set the flag that was just cleared.
                                Me._DontDirty = True
                                Me.ClearForm()
                                Me._DontDirty = False
                            Else
                                Exit Property
                            End If
                        End If
                    End If
                End If
            End If

            'set the mode
            Me._Mode = value

            'display the mode
            Me.DisplayMode(value, "")

            'set the form mode
            Me.SetFormMode()

        End Set
    End Property

    ''' <summary>
    ''' Validation runs first and stops the save with its own status message. The form is then
    ''' copied through GetData into update parameters and sent with
    ''' GlobalServerCalls.UpdateE542CFRecord. A False result or any exception is reported in both
    ''' the status bar and a message box and returns False, leaving the form dirty.
    ''' </summary>
    Public Function SaveData() As Boolean Implements IDataForm.SaveData

        Me.DisplayStatus("Vaildating entries ...")
        'first validate the data
        If (Not Me.ValidateData()) Then
            Return False
        End If

        Me.DisplayStatus("Saving ...")

        'get data from form into data record
        Try
            Me.GetData()

            ' The update parameters are built for the same server data type as the record and
            ' filled field by field from the temp record; the audit fields are not among them.
            Dim update_parms As New GlobalServerCalls.E542CFUpdateParms(EntryPoint._MySocketProxy.ServerDataType)

            With update_parms


                .WS_E542CF_IN_ADDRESS = Me._TempE542CFRecord.E542CF_ADDRESS
                .WS_E542CF_IN_AREA_CODE = Me._TempE542CFRecord.E542CF_AREA_CODE
                .WS_E542CF_IN_CITY = Me._TempE542CFRecord.E542CF_CITY
                .WS_E542CF_IN_DI_NO = Me._TempE542CFRecord.E542CF_DI_NO
                .WS_E542CF_IN_EDD_EMP_ACCT_NO = Me._TempE542CFRecord.E542CF_EDD_EMPLOYER_ACCT_NO
                .WS_E542CF_IN_ENTITY_NAME = Me._TempE542CFRecord.E542CF_ENTITY_NAME
                .WS_E542CF_IN_FEIN = Me._TempE542CFRecord.E542CF_FEIN
                .WS_E542CF_IN_PHONE = Me._TempE542CFRecord.E542CF_PHONE
                .WS_E542CF_IN_SSN = Me._TempE542CFRecord.E542CF_SSN
                .WS_E542CF_IN_STATE = Me._TempE542CFRecord.E542CF_STATE
                .WS_E542CF_IN_ZIP = Me._TempE542CFRecord.E542CF_ZIP
                .WS_E542CF_IN_ZIP_EXT = Me._TempE542CFRecord.E542CF_ZIP_EXT


                ' On failure the message shown is read from
                ' GlobalServerCalls._UpdateE542CFRecordResultErrorMsg after the call.
                If Not GlobalServerCalls.UpdateE542CFRecord(EntryPoint._MySocketProxy, update_parms) Then
                    Me.DisplayStatus("Save failed: " & GlobalServerCalls._UpdateE542CFRecordResultErrorMsg)
                    MessageBox.Show(GlobalServerCalls._UpdateE542CFRecordResultErrorMsg, "Save failed", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, "OK", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0)
                    Return False
                Else
                    ' Clearing the dirty flag here also unlocks the district combo according to
                    ' the user's security.
                    Me.ClearDirtyFlag()
                    Me.DisplayStatus("Save succeeded")

                    Return True
                End If
            End With
        Catch ex As Exception
            Me.DisplayStatus("Save failed: " & ex.Message)
            MessageBox.Show(ex.Message, "Save failed", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, "OK", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0)
        End Try

        ' Any exception from GetData or the server call ends here as a failed save, after its
        ' message is shown.
        Return False

    End Function

    Public Function SaveData(ByVal data As Object) As Boolean Implements IDataForm.SaveData
        Return Me.SaveData()
    End Function

    ''' <summary>
    ''' Goes through the IsDirty setter, so it has no effect in InspectMode or while display or
    ''' clearing suppresses dirtying.
    ''' </summary>
    Public Sub SetDirtyFlag() Implements IDataForm.SetDirtyFlag

        Me.IsDirty = True

    End Sub

    ''' <summary>
    ''' Edit and Add modes enable Inspect, Save, Save and Return and Clear; InspectMode disables
    ''' them, and any other mode leaves them as they were. Toolbar buttons then copy their menu
    ''' item's state, and EnableControls sits outside the Try so it is still reached if the menu
    ''' update fails.
    ''' </summary>
    Public Sub SetFormMode() Implements IDataForm.SetFormMode

        Try

            Select Case Me._Mode

                Case DATA_FORM_MODE.EditMode

                    Me.tsmInspect.Enabled = True
                    Me.tsmSave.Enabled = True
                    Me.tsmSaveAndReturn.Enabled = True
                    Me.tsmClearForm.Enabled = True

                Case DATA_FORM_MODE.AddMode

                    Me.tsmInspect.Enabled = True
                    Me.tsmSave.Enabled = True
                    Me.tsmSaveAndReturn.Enabled = True
                    Me.tsmClearForm.Enabled = True

                Case DATA_FORM_MODE.InspectMode

                    Me.tsmInspect.Enabled = False
                    Me.tsmSave.Enabled = False
                    Me.tsmSaveAndReturn.Enabled = False
                    Me.tsmClearForm.Enabled = False

            End Select
            Me.tsbInspect.Enabled = Me.tsmInspect.Enabled
            Me.tsbSave.Enabled = Me.tsmSave.Enabled
            Me.tsbSaveAndReturn.Enabled = Me.tsmSaveAndReturn.Enabled
            Me.tsbClearForm.Enabled = Me.tsmClearForm.Enabled

        Catch ex As Exception

        End Try
        Me.EnableControls()


    End Sub

    ''' <summary>
    ''' Routes through the Mode property, so this can raise the unsaved-changes prompt.
    ''' </summary>
    Public Sub SetFormMode(ByVal mode As TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE) Implements IDataForm.SetFormMode
        Me.Mode = mode
    End Sub

    ''' <summary>
    ''' Show raises Load the first time, which builds the status strips and the editable-control
    ''' list.
    ''' </summary>
    Public Sub ShowForm(ByVal caller As Object) Implements IDataForm.ShowForm

        'show the form, assigning the caller
        Me._MyCaller = caller
        Me.Show()

    End Sub

    ''' <summary>
    ''' The mode is set after ShowForm so the Load work, including the status strip manager that
    ''' DisplayMode writes to, is already done.
    ''' </summary>
    Public Sub ShowForm(ByVal caller As Object, ByVal mode As TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE) Implements IDataForm.ShowForm
        Me.ShowForm(caller)
        Me.Mode = mode
    End Sub

    ''' <summary>
    ''' Checks run in screen order and stop at the first failure, which is shown as status text and
    ''' given focus. An exception in any check also returns False, without a message.
    ''' </summary>
    Public Function ValidateData() As Boolean Implements IDataForm.ValidateData

        Dim msg As String = ""

        Try

            ' The FEIN needs exactly nine characters that IsNumeric accepts; the account number
            ' below needs eight.
            If Not (IsNumeric(Me.qtbFEIN.Text) AndAlso Me.qtbFEIN.Text.Length = 9) Then
                msg = "9-digit Federal EIN is required"
                Me.DisplayStatus(msg)
                Me.qtbFEIN.Focus()
                Return False
            End If
            If Not (IsNumeric(Me.qtbAcctNo.Text) AndAlso Me.qtbAcctNo.Text.Length = 8) Then
                msg = "8-digit Employer Account Number is required"
                Me.DisplayStatus(msg)
                Me.qtbAcctNo.Focus()
                Return False
            End If
            If Trim(Me.qtbName.Text) = "" Then
                msg = "Name is required"
                Me.DisplayStatus(msg)
                Me.qtbName.Focus()
                Return False
            End If
            If Trim(Me.qtbAddress.Text) = "" Then
                msg = "Address is required"
                Me.DisplayStatus(msg)
                Me.qtbAddress.Focus()
                Return False
            End If
            If Trim(Me.qtbCity.Text) = "" Then
                msg = "City is required"
                Me.DisplayStatus(msg)
                Me.qtbCity.Focus()
                Return False
            End If
            If Trim(Me.qtbState.Text) = "" Then
                msg = "State is required"
                Me.DisplayStatus(msg)
                Me.qtbState.Focus()
                Return False
            End If
            ' Zip rule, by position in the masked text: 12345 alone passes with an empty
            ' extension, 12345-6789 passes, and 12345-67 fails because the extension must be empty
            ' or four digits.
            Dim tempZip1 As String, temp As String, tempZip2 As String
            tempZip1 = Trim(Mid(Me.qmtbZip.Text, 1, 5))
            tempZip2 = Trim(Mid(Me.qmtbZip.Text, 7, 4))
            If Not ((IsNumeric(tempZip1) AndAlso tempZip1.Length = 5) AndAlso (tempZip2 = "" OrElse (IsNumeric(tempZip2) AndAlso tempZip2.Length = 4))) Then
                msg = "5- or 9-digit Zip code is required"
                Me.DisplayStatus(msg)
                Me.qmtbZip.Focus()
                Return False
            End If
            ' The phone is checked on its digits only, so (123) 456-7890 passes as 1234567890
            ' while an entry with nine digits fails.
            temp = StripPhone(Me.qmtbPhone.Text)
            If Not (IsNumeric(temp) AndAlso temp.Length = 10) Then
                msg = "10-digit phone number is required"
                Me.DisplayStatus(msg)
                Me.qmtbPhone.Focus()
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try

        Return True

    End Function

    Public Function ValidateData(ByVal data As Object) As Boolean Implements IDataForm.ValidateData

        Return Me.ValidateData()

    End Function

    ''' <summary>
    ''' The digits of a masked phone number, e.g. "(123) 456-7890" gives "1234567890".
    ''' </summary>
    Private Function StripPhone(ByVal phone As String) As String
        Dim sb As New System.Text.StringBuilder
        ' A Nothing input is treated as empty and gives an empty result, which ValidateData then
        ' rejects for its length.
        For Each ch As Char In If(phone, "")
            If Char.IsDigit(ch) Then sb.Append(ch)
        Next
        Return sb.ToString
    End Function

    ''' <summary>
    ''' Creates the status strip manager once and asks it for the full set of strips in form-wide
    ''' mode with the current mode. It then prepares the progress bar, if found, hidden, and adds
    ''' the tsiDirty label that the IsDirty setter writes to. Load calls this first because later
    ''' steps touch _SSManager panels.
    ''' </summary>
    Private Sub SetUpStatusStrips()

        'setup the comand strips on this form
        If (Me._SSManager Is Nothing) Then
            Me._SSManager = New TELTANORStatusStripManager(Me)
        End If

        Me._SSManager.SetUpStatusStrips(True, True, True, True, True, True, True, True, True, TELTANORStatusStripMode.FORMWIDE, Me._Mode)


        'set the usersec label
        Me._SSManager.DataAccessModePanel.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me._SSManager.DataAccessModePanel.Enabled = True
        Me._SSManager.DataAccessModePanel.Visible = True


        ' TryCast leaves tspProgress Nothing if the item is missing or is not a progress bar, and
        ' the setup below is skipped.
        Me.tspProgress = TryCast(Me._SSManager.UpperStatusStrip.Items("tspProgress"), ToolStripProgressBar)

        If Not Me.tspProgress Is Nothing Then

            With Me.tspProgress
                .Anchor = AnchorStyles.Right
                .AutoSize = False
                .AutoToolTip = False
                .DisplayStyle = ToolStripItemDisplayStyle.Text
                .DoubleClickEnabled = False
                .MarqueeAnimationSpeed = 200
                .Maximum = 100
                .Minimum = 0
                .Name = "tspProgress"
                .Step = 10
                .Style = ProgressBarStyle.Blocks
                .ToolTipText = "Shows whether a change has been made on the form"
                .Value = 0
                .Visible = False
                .Width = 20
            End With

        End If

        ' The item returned by Items.Add is cast to ToolStripLabel; the IsDirty setter later finds
        ' it by the name given below.
        Dim tsi As ToolStripLabel = CType(Me._SSManager.UpperStatusStrip.Items.Add(""), ToolStripLabel)

        With tsi
            .Anchor = AnchorStyles.Right
            .AutoSize = False
            .AutoToolTip = False
            .DisplayStyle = ToolStripItemDisplayStyle.Text
            .DoubleClickEnabled = False
            .Name = "tsiDirty"
            .ToolTipText = "Shows whether a change has been made on the form"
            .Visible = True
            .Width = 20
        End With

    End Sub


    ''' <summary>
    ''' Pairs each menu item with its toolbar button and the icon key they share; Load calls this
    ''' once.
    ''' </summary>
    Private Sub SetupIcons()
        SetupMenuAndButton(Me.tsmSave, Me.tsbSave, "icoFLOPPY24", "", Nothing)
        SetupMenuAndButton(Me.tsmSaveAndReturn, Me.tsbSaveAndReturn, "icoFLOPPY_RETURN24", "", Nothing)
        SetupMenuAndButton(Me.tsmSearch, Me.tsbSearch, "icoBINOCULR24", "", Nothing)
        SetupMenuAndButton(Me.tsmExit, Me.tsbExit, "icoEXITS24", "", Nothing)
        SetupMenuAndButton(Me.tsmDelete, Me.tsbDelete, "icoDELETE24", "", Nothing)
        SetupMenuAndButton(Me.tsmInspect, Me.tsbInspect, "icoSEARCH224", "", Nothing)
        SetupMenuAndButton(Me.tsmClearForm, Me.tsbClearForm, "icoERASE24", "", Nothing)
        SetupMenuAndButton(Me.tsmPrintScreen, Me.tsbPrintScreen, "icoPRINTSCREEN24", "", Nothing)
        SetupMenuAndButton(Me.tsmInstaprint, Me.tsbInstaprint, "icoWRITE24", "", Nothing)
    End Sub

#Region "---------------------------FORM EVENTS---------------------------------"


    Private Sub tsmExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbExit.Click, tsmExit.Click

        'close the form
        Call CloseForm()

    End Sub

    ''' <summary>
    ''' After a successful save the record is read back so the server's audit ID, date and time
    ''' appear. RetrieveData ends by clearing the status, so Record saved is shown again afterwards.
    ''' </summary>
    Private Sub tsmSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSave.Click, tsmSave.Click
        If (Me.SaveData()) Then
            Me.ClearDirtyFlag()
            Me.DisplayStatus("Record saved")
            Me.RetrieveData()
            Me.DisplayStatus("Record saved")
        End If

    End Sub

    ''' <summary>
    ''' Closes only when the save succeeds; on failure the form stays open with its edits, and
    ''' SaveData has already shown the error.
    ''' </summary>
    Private Sub tsmSaveAndReturn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmSaveAndReturn.Click, tsbSaveAndReturn.Click
        If (Me.SaveData()) Then
            Me.ClearDirtyFlag()
            Me.DisplayStatus("Record saved")
            MessageBox.Show("Record Saved", "Save", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, "OK", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0)
            Call CloseForm()
        End If

    End Sub

    ''' <summary>
    ''' A district must be numeric and not 00 before anything changes. With unsaved edits, Edit mode
    ''' asks via ConfirmChangeOfMode and Add mode via ConfirmRefreshData, and declining returns with
    ''' the form untouched.
    ''' </summary>
    Private Sub tsmSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmSearch.Click, tsbSearch.Click
        Try
            Dim di_no As String = ""

            'validate entries on form
            'Check dropdowns
            di_no = GetSelectedTELTANORListItemTag(Me.qcbDiNo).ToString()
            If (Not IsNumeric(di_no) OrElse di_no = "00") Then
                Me.DisplayStatus("District number is required")
                Return
            End If

            If (Me._IsDirty) Then
                If Me._Mode = DATA_FORM_MODE.EditMode Then
                    If (Not ConfirmChangeOfMode(Me._Mode, DATA_FORM_MODE.InspectMode)) Then
                        Return
                    End If
                ElseIf Me._Mode = DATA_FORM_MODE.AddMode Then

                    If (Not ConfirmRefreshData(Me._Mode)) Then
                        Return
                    End If
                End If

            End If

            ' The flag is cleared before the switch to InspectMode so the Mode setter does not
            ' prompt a second time.
            Me.ClearDirtyFlag()
            Me.Mode = DATA_FORM_MODE.InspectMode
        Catch ex As Exception

        End Try

        ' Outside the Try: an exception in the checks is swallowed and retrieval still runs; only
        ' the explicit Returns skip it.
        Call RetrieveData()

    End Sub

    Private Sub tsmDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmDelete.Click, tsbDelete.Click

    End Sub

    Private Sub tsmInspect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmInspect.Click, tsbInspect.Click

        ' Reading Mode again shows whether the setter's prompt was declined; only a completed
        ' switch reloads the record.
        Me.Mode = DATA_FORM_MODE.InspectMode
        If Me.Mode = DATA_FORM_MODE.InspectMode Then
            Call RetrieveData()
        End If
    End Sub

    Private Sub tsmClearForm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmClearForm.Click, tsbClearForm.Click
        ' Ignored until a mode has been set.
        If (Me.Mode = DATA_FORM_MODE.uninitialized) Then Return
        Me.ClearForm()

    End Sub

    Private Sub tsmPrintScreen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmPrintScreen.Click, tsbPrintScreen.Click
        'printscreen
        PrintForm(Me)
    End Sub

    Private Sub tsmInstaprint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsmInstaprint.Click, tsbInstaprint.Click

        Instaprint()

    End Sub

    Private Sub Instaprint()

        Try
            'first determine the default parent folder, 
            'a subfolder, InstaPrintData, will be attached to the path
            'this folder will store files of generated data for printing
            'each file will be named with a specific convention for that purpose
            If (inpMain.FileSaveLocation Is Nothing) OrElse (inpMain.FileSaveLocation.Trim = "") Then

                inpMain.FileSaveLocation = Application.StartupPath + "\InstaPrintData\"

            End If
            ' Old text is cleared so each print holds only this form's output, added as one block
            ' at indent 0.
            inpMain.ClearText()

            inpMain.AddLine(Me.InspectDetailString, 0)
            inpMain.ShowInstaPrint(False)

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Header first, then detail; a failure keeps whatever was appended before it.
    ''' </summary>
    Private Function InspectDetailString() As String
        Dim sb As New StringBuilder
        Try

            'Builds the header
            sb.Append(PVHeaderString())

            PVDetailString()

            'build the actual output
            sb.Append(PVDetailString())
        Catch ex As Exception
        End Try

        Return sb.ToString

    End Function

    Private Function PVDetailString() As String
        Dim sb As StringBuilder = New StringBuilder
        Dim sbTable As StringBuilder = New StringBuilder

        Return sb.ToString
    End Function

    ''' <summary>
    ''' Builds one 93-column line with the district on the left, Pay Voucher centred and
    ''' TELTANOR/OASIS at the right edge, followed by a blank line. Any failure returns an empty
    ''' string rather than a partial header.
    ''' </summary>
    Private Function PVHeaderString() As String

        Dim sb As StringBuilder = New StringBuilder
        Dim sbHeader As StringBuilder = New StringBuilder
        Dim padlen As Integer = 0
        Dim padstring As String = ""

        Try

            sb = New StringBuilder

            sbHeader.Append("District: ")
            sbHeader.Append(TELTANORClass.UserDiNo)
            ' (93 - 11) / 2 is 41, the column where the 11-character title starts; with a
            ' two-character district the prefix is 12 long, so 29 spaces are added. A district
            ' longer than 31 characters makes padlen negative, PadRight throws, and the Catch
            ' returns an empty header.
            padlen = CInt((93 - ("Pay Voucher").Length) / 2) - sbHeader.ToString.Length
            padstring = padstring.PadRight(padlen, " "c)
            sbHeader.Append(padstring)

            sbHeader.Append("Pay Voucher")
            padlen = 0
            padstring = ""

            ' This right-aligns the 14-character "TELTANOR/OASIS" so the line ends at 93. With the
            ' 52 characters already built, it pads 27 spaces.
            padlen = 93 - sbHeader.ToString.Length - ("TELTANOR/OASIS").Length
            padstring = padstring.PadRight(padlen, " "c)
            sbHeader.Append(padstring)
            sbHeader.Append("TELTANOR/OASIS")
            padlen = 0
            padstring = ""


            sb.AppendLine(sbHeader.ToString)
            sb.AppendLine()
            sbHeader = New StringBuilder


        Catch ex As Exception
            Return ""
        End Try


        Return sb.ToString
    End Function

    ''' <summary>
    ''' Builds one empty grid row styled as a black band of height 3 inside a ucPVInstaprint
    ''' control, puts that control as the only row of ccPVLines and returns ccPVLines.ToString.
    ''' Exceptions are swallowed, so ccPVLines may be left cleared or unchanged.
    ''' </summary>
    Private Function BuildPVTable() As String

        Try

            Dim ucPV As New ucPVInstaprint
            Dim dtPV As New DataTable
            Dim labelfont As New Font("Courier New", 8)
            Dim biggerfont As Font
            Dim rowheightsinsp As Dictionary(Of Integer, Integer)
            Dim rowcolorsinsp As Dictionary(Of Integer, Color)
            Dim rowfontsinsp As Dictionary(Of Integer, Font)
            Dim newResubmitPVRow As DataRow

            ucPV.grdPVInstaprint.ClearGrid()

            'Clears the source
            BuildBindPVINSPTable(ucPV.grdPVInstaprint, dtPV)

            'Insert 1 new row
            newResubmitPVRow = dtPV.NewRow
            dtPV.Rows.Add(newResubmitPVRow)

            'Sets the font and background colors for cell text and rows
            rowheightsinsp = New Dictionary(Of Integer, Integer) 'rowid, fontsize
            rowcolorsinsp = New Dictionary(Of Integer, Color) 'rowid, color
            rowfontsinsp = New Dictionary(Of Integer, Font)
            biggerfont = New Font("Courier New", 8, FontStyle.Bold)

            'First method of setting row properties, in a dictionary
            rowheightsinsp(ucPV.grdPVInstaprint.Rows.Count - 1) = 3
            rowcolorsinsp(ucPV.grdPVInstaprint.Rows.Count - 1) = Color.Black

            ucPV.SetRowHeights(rowheightsinsp)
            ucPV.SetRowColors(rowcolorsinsp)

            'Second method of setting row properties, using individual properties
            ucPV.grdPVInstaprint.HeaderFont = labelfont
            ucPV.grdPVInstaprint.ColumnHeadersDefaultCellStyle.Alignment = Windows.Forms.DataGridViewContentAlignment.MiddleCenter
            ucPV.grdPVInstaprint.Columns.Item(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            ucPV.grdPVInstaprint.Columns.Item(0).DefaultCellStyle.Font = labelfont
            ucPV.grdPVInstaprint.Columns.Item(0).Width = 300

            'Have to set the width to something fairly large and the height to fit
            ucPV.Width = 10000

            ' Height grows by 15 for each grid row on top of the control's own height.
            ucPV.Height += 15 * ucPV.grdPVInstaprint.Rows.Count

            ucPV.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right

            ucPV.BackColor = Color.FromArgb(221, 232, 232)


            Me.ccPVLines.Clear()

            Me.ccPVLines.AddRow(ucPV)
            Me.ccPVLines.BackColor = Color.FromArgb(184, 177, 163)

        Catch ex As Exception

        End Try

        Return Me.ccPVLines.ToString

    End Function

    ''' <summary>
    ''' Resets the table to no rows and no columns, binds it to the grid and makes the grid
    ''' read-only with full-row selection, using the form's back colour behind the cells.
    ''' </summary>
    Private Sub BuildBindPVINSPTable(ByRef gGrid As TELTANORSystem.GUI.Controls.TELTANORGridNET, ByRef dt As DataTable)
        Try
            dt.Clear()
            dt.Columns.Clear()
            gGrid.ClearGrid()
            gGrid.DataSource = dt
            gGrid.AllowAddNew = False
            gGrid.AllowUserToOrderColumns = True
            gGrid.AllowUserToResizeColumns = True
            gGrid.AllowUserToResizeRows = True
            gGrid.AllowUserToAddRows = False
            gGrid.AllowUserToDeleteRows = False
            gGrid.BackgroundColor = Me.BackColor
            gGrid.RowHeadersVisible = False
            gGrid.Editable = False
            gGrid.SelectionMode = DataGridViewSelectionMode.FullRowSelect

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Switches the bar to continuous style and shows it; nothing happens before the status strips
    ''' exist, and a missing bar raises an exception that is swallowed.
    ''' </summary>
    Private Sub StartProgress()
        Try
            If (Me._SSManager Is Nothing) Then Return
            With Me.tspProgress
                .Style = ProgressBarStyle.Continuous
                .Visible = True
            End With
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Fills the bar to 100 and lets pending messages run with DoEvents so the full bar is drawn
    ''' before it is hidden.
    ''' </summary>
    Private Sub StopProgress()
        Try
            If (Me._SSManager Is Nothing) Then Return
            With Me.tspProgress
                .Style = ProgressBarStyle.Blocks
                .Value = 100
                Application.DoEvents()
                .Visible = False
            End With
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Reads the record for the combo's selected district, shows it, then picks the mode; a record
    ''' whose district number is not numeric or is 0 counts as not found. Not found gives
    ''' InspectMode when the server says the file cannot be opened or the user is inspect-only,
    ''' otherwise AddMode. Found gives InspectMode for inspect-only users, else EditMode with a
    ''' positive audit stamp and AddMode without one. Exceptions are swallowed.
    ''' </summary>
    Private Sub RetrieveData()

        Try
            'retrieves the record for the selected district

            Me.DisplayStatus("Retrieving data ...")
            ' Clearing dirty first unlocks the district combo and keeps the mode switches below
            ' from prompting.
            Me.IsDirty = False

            Me._E542CFRecord = GlobalServerCalls.GetE542CFRecord(EntryPoint._MySocketProxy, GetSelectedTELTANORListItemTag(Me.qcbDiNo).ToString)

            ' A Nothing result is replaced by an empty record so DisplayData and the checks below
            ' have an object.
            If Me._E542CFRecord Is Nothing Then
                Me._E542CFRecord = New GlobalServerCalls.E542CFRecord(EntryPoint._MySocketProxy.ServerDataType)
            End If

            Me.DisplayData()
            ' DisplayData leaves the dirty flag as it was, so it is cleared again before the mode
            ' is chosen.
            Me.ClearDirtyFlag()

            'test for existence
            If Not IsNumeric(Me._E542CFRecord.E542CF_DI_NO) _
                OrElse CType(Me._E542CFRecord.E542CF_DI_NO, Integer) = 0 Then

                'if user is allowed to add, we must clear out the form but first save the key values
                'to the variables holding the record we have obtained from the server
                'which we'll be using on the save

                If GlobalServerCalls._GetE542CFRecordResultErrorMsg.Contains("Cannot open E542CF-KSAM file") Then

                    ' This branch keys on the text of the server's last error message, not on a
                    ' status code.
                    Me._InspectOnly = True
                    Me.DisplayStatus(GlobalServerCalls._GetE542CFRecordResultErrorMsg)
                    Me.Mode = DATA_FORM_MODE.InspectMode

                Else

                    If _EDD542CFUserSec.InspectOnly Then
                        Me._InspectOnly = True
                        ' The empty record takes the selected district so the KeyUp and revert
                        ' logic, which compare against the record's district, treat it as current.
                        Me._E542CFRecord.E542CF_DI_NO = GetSelectedTELTANORListItemTag(Me.qcbDiNo).ToString()
                        Me.DisplayStatus("")
                        Me.Mode = DATA_FORM_MODE.InspectMode
                    Else
                        Me._InspectOnly = False
                        Me._E542CFRecord.E542CF_DI_NO = GetSelectedTELTANORListItemTag(Me.qcbDiNo).ToString()
                        Me.DisplayStatus("")
                        Me.Mode = DATA_FORM_MODE.AddMode
                    End If
                End If
            Else
                Me.DisplayStatus("")

                If _EDD542CFUserSec.InspectOnly Then
                    Me.Mode = DATA_FORM_MODE.InspectMode
                Else
                    ' For a found record, a blank or all-zero audit stamp gives AddMode; only a
                    ' stamp that converts to a number above 0 gives EditMode.
                    If IsNumeric(Me._E542CFRecord.E542CF_AUDIT_DATE) AndAlso CLng(Me._E542CFRecord.E542CF_AUDIT_DATE) > 0 Then
                        Me.Mode = DATA_FORM_MODE.EditMode
                    Else
                        Me.Mode = DATA_FORM_MODE.AddMode
                    End If
                End If

            End If
            Me.SetFormMode()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Sets each listed control editable unless in InspectMode. Types are compared exactly, so a
    ''' subclass of a listed type matches no branch; buttons and the masked editing control use
    ''' Enabled rather than Editable. Until PopulateEditableControls has run the slots are Nothing,
    ''' so the first GetType throws and the Catch ends the loop.
    ''' </summary>
    Private Sub EnableControls()
        Try
            Dim isEditable As Boolean = (Me._Mode <> DATA_FORM_MODE.InspectMode)

            For Each ctrl As Control In _EditableControls
                If ctrl.GetType Is GetType(TELTANORAccountClass) Then
                    DirectCast(ctrl, TELTANORAccountClass).Editable = isEditable
                ElseIf ctrl.GetType Is GetType(TELTANORCheckBox) Then
                    DirectCast(ctrl, TELTANORCheckBox).Editable = isEditable
                ElseIf ctrl.GetType Is GetType(TELTANORComboBox) Then
                    DirectCast(ctrl, TELTANORComboBox).Editable = isEditable
                ElseIf ctrl.GetType Is GetType(TELTANORCommandButton) Then
                    DirectCast(ctrl, TELTANORCommandButton).Enabled = isEditable
                ElseIf ctrl.GetType Is GetType(TELTANORDateTimePicker2) Then
                    DirectCast(ctrl, TELTANORDateTimePicker2).Editable = isEditable
                ElseIf ctrl.GetType Is GetType(TELTANORGridNET) Then
                    DirectCast(ctrl, TELTANORGridNET).Editable = isEditable
                ElseIf ctrl.GetType Is GetType(TELTANORMoneyTextBoxControl) Then
                    DirectCast(ctrl, TELTANORMoneyTextBoxControl).Editable = isEditable
                ElseIf ctrl.GetType Is GetType(TELTANORTextBox) Then
                    DirectCast(ctrl, TELTANORTextBox).Editable = isEditable
                ElseIf ctrl.GetType Is GetType(TELTANORMaskedTextBoxEditingControl) Then
                    DirectCast(ctrl, TELTANORMaskedTextBoxEditingControl).Enabled = isEditable
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Fills all eight slots, indices 0 to 7, matching the array's bound; with one more input the
    ''' extra SetValue would throw and the Catch would skip it.
    ''' </summary>
    Private Sub PopulateEditableControls()
        'populate the editable controls array, for enabling disabling
        Try

            Dim intIndex As Integer = 0

            With Me._EditableControls
                .SetValue(Me.qtbFEIN, intIndex)
                intIndex += 1
                .SetValue(Me.qtbAcctNo, intIndex)
                intIndex += 1
                .SetValue(Me.qtbName, intIndex)
                intIndex += 1
                .SetValue(Me.qtbAddress, intIndex)
                intIndex += 1
                .SetValue(Me.qtbCity, intIndex)
                intIndex += 1
                .SetValue(Me.qtbState, intIndex)
                intIndex += 1
                .SetValue(Me.qmtbZip, intIndex)
                intIndex += 1
                .SetValue(Me.qmtbPhone, intIndex)
                intIndex += 1

            End With

        Catch ex As Exception

        End Try

    End Sub


    ''' <summary>
    ''' Raises DataFormClosed and updates the window menu with True where Load passed False. The
    ''' removal of the key-up handlers added in Load sits in its own Try, so it runs even if the
    ''' first step fails.
    ''' </summary>
    Private Sub frmEDD542CF_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            RaiseEvent DataFormClosed(Me, New EventArgs)

            WindowMenu_Add(Me, Me._MyDescription, True)

        Catch ex As Exception
        End Try
        Try
            RemoveHandlersForTELTANORTextBoxKeyup(Me)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Position and size are saved only in the Normal window state. Outside InspectMode, unsaved
    ''' edits need ConfirmClose, and declining cancels the close; _FormClosing is set only once the
    ''' close goes ahead.
    ''' </summary>
    Private Sub frmEDD542CF_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If (Me.WindowState = FormWindowState.Normal) Then
                SaveFormLocSize(Me, frmEDD542CFLocSize)
            End If
            If (Me._Mode <> DATA_FORM_MODE.InspectMode) Then
                If (Me._IsDirty) Then
                    If Not ConfirmClose(Me._MyDescription) Then
                        e.Cancel = True
                        Return
                    End If
                End If
            End If
            Me._FormClosing = True
        Catch ex As Exception
        End Try
    End Sub


    '--------------------------- FORM EVENT--------------------------------------
    Private Sub frmEDD542CF_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Order matters: the status strips come first because DisplayUsersec and the mode panel
        ' need _SSManager, and PopulateEditableControls fills the list EnableControls walks. The
        ' district combo is loaded and its editability set from
        ' _EDD542CFUserSec.CanChangeDistrict.
        Try

            Call SetUpStatusStrips()

            'sets up the status and toolstrip icons
            Call SetupIcons()

            'Load district numbers
            LoadDistrictDropdownPERPAY(Me.qcbDiNo, False, False, "  ", True, Not _EDD542CFUserSec.CanChangeDistrict)

            SetDroppedWidth(Me.qcbDiNo, True)

            'Set district dropdown capability
            Me.qcbDiNo.Editable = _EDD542CFUserSec.CanChangeDistrict
            Me.qcbDiNo.Enabled = _EDD542CFUserSec.CanChangeDistrict


            'set the formtext
            Me.Text = Me._MyDescription

            'set the usersec label
            Me.DisplayUsersec()

            Call Me.PopulateEditableControls()

            'set the form size and position
            SetupFormLocSize(Me, frmEDD542CFLocSize, False)

            'add to windows menu
            WindowMenu_Add(Me, Me._MyDescription, False)


            'clear all form controls
            Me.ClearForm()

            ' Adding the key-up handlers has its own Try, so a failure there is ignored without
            ' skipping anything else.
            Try
                AddHandlersForTELTANORTextBoxKeyup(Me)

            Catch ex As Exception

            End Try

        Catch ex As Exception

        End Try
    End Sub

    Private Sub frmEDD542CF_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        Try
            Me.BringToFront()
            ' Records that the form has been displayed at least once.
            Me._IsShown = True
        Catch ex As Exception
        End Try

    End Sub

    Private Sub qcbDiNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles qcbDiNo.KeyDown
        _qcbDiNo_KeyDown = True
    End Sub

    ''' <summary>
    ''' Only unmodified Up, Down or Enter on an editable combo triggers a reload, and only when the
    ''' selected district differs from the record's. No prompt is needed because the IsDirty setter
    ''' locks the combo while edits are unsaved; _DontDirty covers the clear and reload.
    ''' </summary>
    Private Sub qcbDiNo_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles qcbDiNo.KeyUp
        _qcbDiNo_KeyDown = False
        If Me.qcbDiNo.Editable AndAlso (Not e.Alt AndAlso Not e.Control AndAlso Not e.Shift) Then
            If (e.KeyCode = Keys.Up OrElse e.KeyCode = Keys.Down OrElse e.KeyCode = Keys.Enter) Then
                If Me._E542CFRecord IsNot Nothing Then
                    Dim strOldDino As String
                    strOldDino = Me._E542CFRecord.E542CF_DI_NO
                    If (Not strOldDino = GetSelectedTELTANORListItemTag(Me.qcbDiNo).ToString()) Then

                        Me._DontDirty = True
                        ClearForm()
                        RetrieveData()
                        Me._DontDirty = False

                    End If

                End If
            End If
        End If
    End Sub

    Private _RevertingDiNo As Boolean

    'selection change
    Private Sub qcbDiNo_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles qcbDiNo.SelectionChangeCommitted

        ' _RevertingDiNo blocks re-entry while the selection is being reverted below. The KeyDown flag defers
        ' keyboard changes to KeyUp.
        If (Me._RevertingDiNo) OrElse (Me._qcbDiNo_KeyDown) Then Return

        ' A mouse choice of district first moves to InspectMode; if that is declined the mode
        ' stays as it was and the combo is put back on the record's district.
        Me.Mode = DATA_FORM_MODE.InspectMode

        If (Not Me.Mode = DATA_FORM_MODE.InspectMode) Then
            If Me._E542CFRecord IsNot Nothing Then
                Dim strOldDino As String
                strOldDino = Me._E542CFRecord.E542CF_DI_NO
                _RevertingDiNo = True
                SelectItemByTag(Me.qcbDiNo, strOldDino)
                _RevertingDiNo = False
                Return
            End If
        End If

        ' Otherwise the boxes are emptied and the new district's record is read.
        Me.ClearForm()
        Me.RetrieveData()

    End Sub

    'Sets the dirty flag anytime a change is made to any object
    Private Sub qtbAcctNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles qmtbPhone.TextChanged, qtbAcctNo.TextChanged, qtbAddress.TextChanged, qtbCity.TextChanged, qtbFEIN.TextChanged, qtbName.TextChanged, qmtbZip.TextChanged, qtbState.TextChanged

        ' Any edit to the eight inputs outside InspectMode marks the form dirty through
        ' SetDirtyFlag, which the IsDirty setter can still override.
        If (Not Me._Mode = DATA_FORM_MODE.InspectMode) Then
            Me.SetDirtyFlag()
        End If

    End Sub

    ''' <summary>
    ''' Selects the district by tag, then runs the search command through PerformClick so the same
    ''' district check and unsaved-changes prompts apply. Errors are ignored.
    ''' </summary>
    Public Sub SetDiNo(ByVal DiNo As String)
        Try
            SelectItemByTag(Me.qcbDiNo, DiNo)
            Me.tsmSearch.PerformClick()
        Catch ex As Exception
        End Try

    End Sub

#End Region

End Class
