' Copies user preferences between the _Pref and __LocalSetting fields and this form's checkboxes
' and labels, and shows details of the reuse batches. LoadSettings fills the controls from the
' stored values, then calls GetBatchDescription for the batch labels, which reads from the server
' unless it can use the loaded batch. SaveSettings writes the controls back and raises the PV
' import change events only for values that changed. It then applies color preferences and finally
' calls the main form's SavePreferences. The select-all and clear-all handlers only change
' checkboxes, and chk_Enter highlights the focused box. When the force-date program option is on,
' both reuse-date checkboxes are unchecked and locked.
Imports System.Text
Imports QSSNETBase
Imports QSSNETControls.GUI.Controls
Imports QSSNETBase.NETBase.Batch_Tools
Imports QSSNETShared.ClientSettings
Imports QSSNETPOReqLookup.GUI.Controls.Enums
Imports TELTANORNetControlsAPI.TELTANORDialogs.Enums

Partial Public Class frmPreferences
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Runs two separate Try blocks with empty Catch parts, so a failure while filling controls is
    ''' swallowed and the batch section still runs. An exception partway through the first block
    ''' leaves every later control at its earlier state.
    ''' </summary>
    Private Sub LoadSettings()
        Try
            Me.chkAppendCL.Checked = _PrefAppendToGridCL
            Me.chkAppendCM.Checked = _PrefAppendToGridCM
            Me.chkAppendEP.Checked = _PrefAppendToGridEP
            Me.chkAppendLB.Checked = _PrefAppendToGridLB
            Me.chkAppendPV.Checked = _PrefAppendToGridPV
            Me.chkAppendRC.Checked = _PrefAppendToGridRC
            Me.chkAppendTC.Checked = _PrefAppendToGridTC

            Me.chkSaveSearchSettingsCL.Checked = _PrefSaveSearchSettingsCL
            Me.chkSaveSearchSettingsCM.Checked = _PrefSaveSearchSettingsCM
            Me.chkSaveSearchSettingsEP.Checked = _PrefSaveSearchSettingsEP
            Me.chkSaveSearchSettingsHP.Checked = _PrefSaveSearchSettingsHP
            Me.chkSaveSearchSettingsLB.Checked = _PrefSaveSearchSettingsLB
            Me.chkSaveSearchSettingsPO.Checked = _PrefSaveSearchSettingsPO
            Me.chkSaveSearchSettingsPV.Checked = _PrefSaveSearchSettingsPV
            Me.chkSaveSearchSettingsRC.Checked = _PrefSaveSearchSettingsRC
            Me.chkSaveSearchSettingsTC.Checked = _PrefSaveSearchSettingsTC
            Me.chkSaveSearchSettingsAP.Checked = _PrefSaveSearchSettingsAP
            Me.chkSaveSearchSettingsAA.Checked = _PrefSaveSearchSettingsAA

            Me.chkReuseBatch.Checked = _PrefReuseBatch
            Me.chkReuseInvoice.Checked = _PrefReuseInvoiceDescription

            ' With force-date on, the stored reuse date is replaced by the global software date
            ' before the label at the end of this group is set, so the label shows the forced
            ' date. The box is unchecked and disabled, and the tip picture explains why.
            If _BCUPDTUserSec.ProgramOptionForceDate Then
                ReuseInvoiceDate = __GlobalSoftwareDate

                Me.chkReuseInvoiceDate.Checked = False
                Me.chkReuseInvoiceDate.Enabled = False
                Me.picInvoiceDateTip.Visible = True
            Else
                Me.chkReuseInvoiceDate.Checked = _PrefReuseInvoiceDate
                Me.chkReuseInvoiceDate.Enabled = True
                Me.picInvoiceDateTip.Visible = False
            End If

            ' These labels show the current reuse values, not the checkbox states. The date passes
            ' through FormatTELTANORDateString for display.
            Me.qlReuseBatchCurrent.Text = ReuseBatch
            Me.qlReuseInvoiceCurrent.Text = ReuseInvoice
            Me.qlReuseInvoiceDateCurrent.Text = FormatTELTANORDateString(ReuseInvoiceDate)

            ' Same force-date rule for the invoice-payment copy of the reuse date:
            ' ReuseInvoiceDateIP is overwritten and its box is unchecked and disabled.
            If _BCUPDTUserSec.ProgramOptionForceDate Then
                ReuseInvoiceDateIP = __GlobalSoftwareDate
                Me.chkReuseInvoiceDateIP.Checked = False
                Me.chkReuseInvoiceDateIP.Enabled = False
                Me.picInvoiceDateTipIP.Visible = True
            Else
                Me.chkReuseInvoiceDateIP.Checked = _PrefReuseInvoiceDateIP
                Me.chkReuseInvoiceDateIP.Enabled = True
                Me.picInvoiceDateTipIP.Visible = False
            End If

            Me.qchkInvoicePayment.Checked = _PrefReuseIP
            Me.chkReuseBatchIP.Checked = _PrefReuseBatchIP

            Me.chkReuseInvoiceIP.Checked = _PrefReuseInvoiceDescriptionIP
            Me.qlReuseBatchCurrentIP.Text = ReuseBatchIP
            Me.qlReuseInvoiceCurrentIP.Text = ReuseInvoiceIP
            Me.qlReuseInvoiceDateCurrentIP.Text = FormatTELTANORDateString(ReuseInvoiceDateIP)

            Me.chkAutoLoadEDD542CFIfUserCannotChangeDistrict.Checked = _PrefAutoLoadEDD542CFIfUserCannotChangeDistrict

            ' The color button is usable only while grid coloring is on, matching the stored flag
            ' at load time.
            Me.chkGridColor.Checked = _PrefGridColorOn
            Me.btnGridColor.Enabled = _PrefGridColorOn
            Me.picGridColor.BackColor = _PrefGridColor

            Me.chkPVImportSort.Checked = _PrefPVImportSort
            Me.chkPVImportVerbose.Checked = _PrefPVImportVerbose

            Me.chkPOAutoSelect.Checked = _PrefPOAutoSelect
            Me.chkPOAutoSelectSearch.Checked = _PrefPOAutoSelectSearch
            Me.chkCLAutoSelect.Checked = _PrefCLAutoSelect
            Me.chkCLAutoSelectSearch.Checked = _PrefCLAutoSelectSearch

            Me.chkLocalSetting_UseSlashToTabBackward.Checked = __LocalSetting_UseSlashToTabBackward
            Me.chkLocalSetting_UsePlusShiftPlusToTabForwardBackward.Checked = __LocalSetting_UsePlusShiftPlusToTabForwardBackward
            Me.chkLocalSetting_UseEnterKeyToTabForward.Checked = __LocalSetting_UseEnterKeyToTabForward
            Me.chkLocalSetting_UseAsteriskToAddNewRow.Checked = __LocalSetting_UseAsteriskToAddNewRow
            Me.chkLocalSetting_AutoTabAtTheEndOfEntryFields.Checked = __LocalSetting_AutoTabAtTheEndOfEntryFields

        Catch ex As Exception
        End Try

        ' Second block: fills the batch description labels and the batch info label with its
        ' tooltip from _BatchData.
        Try
            With _BatchData
                ' Texts are blanked first, so each early Exit Try below leaves empty or message
                ' text rather than text from an earlier load.
                Me.qlBatchDescription.Text = ""
                Me.qlBatchDescriptionIP.Text = ""
                Me.ToolTip1.SetToolTip(Me.qlBatchInfo, "")

                ' Without a batch environment, only the message texts are shown, and no server
                ' lookup is made for either batch.
                If Not (.booEnvironmentSet) Then
                    Me.qlBatchDescription.Text = "Batch environment not set"
                    Me.ToolTip1.SetToolTip(Me.qlBatchInfo, "Batch environment not set")
                    Me.qlBatchDescriptionIP.Text = "Batch environment not set"
                    Exit Try
                End If

                ' Descriptions stay blank unless a batch search is forced and the form is visible.
                ' Past this check _forceBatchSearch is True, so GetBatchDescription queries the
                ' server for any non-blank number.
                If Not (_forceBatchSearch) OrElse Not Visible Then
                    Me.qlBatchInfo.Text = ""
                    Me.ToolTip1.SetToolTip(Me.qlBatchInfo, "")
                    Exit Try
                End If

                Dim strBatchDescription As String = GetBatchDescription(ReuseBatch, _forceBatchSearch)
                Me.qlBatchDescription.Text = strBatchDescription
                ' The info label and tooltip are filled only when the loaded batch number is
                ' non-blank and equal, untrimmed, to ReuseBatch.
                If Trim(._batchNo) <> "" Then
                    If (._batchNo = ReuseBatch) Then
                        Dim sb As New System.Text.StringBuilder(100)
                        sb.AppendLine("Batch#: " & ._batchNo)
                        sb.AppendLine("Desc: " & .strBatchDesc)
                        sb.AppendLine("Type: " & .GetTypeDescriptionFromCode(._batchType))
                        Dim strInfo As String

                        ' For type "R" the status is left out of both the label and the tooltip.
                        ' Other types show "TypeDescription [StatusDescription]" and add a Status
                        ' line to the tooltip.
                        If ._batchType = "R" Then
                            strInfo = .GetTypeDescriptionFromCode(._batchType)
                        Else
                            strInfo = .GetTypeDescriptionFromCode(._batchType) & " [" & _
                                         .GetStatusDescriptionFromCode(._batchStatus) & "]"
                            sb.AppendLine("Status: " & .GetStatusDescriptionFromCode(._batchStatus))
                        End If
                        Me.qlBatchInfo.Text = strInfo
                        Me.ToolTip1.SetToolTip(Me.qlBatchInfo, sb.ToString)
                    End If
                End If

                ' The invoice-payment batch gets its description by its own lookup. It does not
                ' affect the batch info label or tooltip.
                strBatchDescription = GetBatchDescription(ReuseBatchIP, _forceBatchSearch)
                Me.qlBatchDescriptionIP.Text = strBatchDescription

            End With

        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' The description of a batch of the user's district and year: "" for no batch number, the
    ''' loaded batch's description when it is that batch and no search is forced, otherwise the
    ''' description read from the server, or "Batch not found".
    ''' </summary>
    Private Function GetBatchDescription(ByVal batchNo As String, ByVal forceSearch As Boolean) As String
        ' Blank or whitespace-only numbers return "" without a server call.
        If String.IsNullOrEmpty(Trim(batchNo)) Then Return ""
        ' Compares trimmed numbers, so " 12 " matches a loaded "12". A forced search skips this
        ' shortcut even when the numbers match.
        If Not forceSearch AndAlso _BatchData IsNot Nothing AndAlso Trim(_BatchData._batchNo) = Trim(batchNo) Then
            Return Trim(_BatchData.strBatchDesc)
        End If
        ' The lookup is keyed by the current user's district number and year plus the trimmed
        ' batch number, through EntryPoint._MySocketProxy.
        Dim br As GlobalServerCalls.BatchRecord = GlobalServerCalls.GetBatchRecord(EntryPoint._MySocketProxy, New GlobalServerCalls.GetBatchRecordParms(TELTANORSystem.TELTANORNetBase.TELTANORClass.UserDiNo, TELTANORSystem.TELTANORNetBase.TELTANORClass.UserYear, Trim(batchNo)))
        ' A missing record or a record with no Value gives the fixed text "Batch not found"
        ' instead of throwing.
        If br Is Nothing OrElse br.Value Is Nothing Then Return "Batch not found"
        Return Trim(br.Value.Desc)
    End Function

    ''' <summary>
    ''' Writes every control back to its field, with no Try block, so an exception propagates to the
    ''' caller. Persistence through the main form comes last, after all fields and color preferences
    ''' are updated. With force-date on, the locked reuse-date boxes are unchecked, so False is
    ''' stored for both reuse-date preferences.
    ''' </summary>
    Private Sub SaveSettings()

        _PrefAppendToGridCL = Me.chkAppendCL.Checked
        _PrefAppendToGridCM = Me.chkAppendCM.Checked
        _PrefAppendToGridEP = Me.chkAppendEP.Checked
        _PrefAppendToGridLB = Me.chkAppendLB.Checked
        _PrefAppendToGridPV = Me.chkAppendPV.Checked
        _PrefAppendToGridRC = Me.chkAppendRC.Checked
        _PrefAppendToGridTC = Me.chkAppendTC.Checked

        _PrefSaveSearchSettingsCL = Me.chkSaveSearchSettingsCL.Checked
        _PrefSaveSearchSettingsCM = Me.chkSaveSearchSettingsCM.Checked
        _PrefSaveSearchSettingsEP = Me.chkSaveSearchSettingsEP.Checked
        _PrefSaveSearchSettingsHP = Me.chkSaveSearchSettingsHP.Checked
        _PrefSaveSearchSettingsLB = Me.chkSaveSearchSettingsLB.Checked
        _PrefSaveSearchSettingsPO = Me.chkSaveSearchSettingsPO.Checked
        _PrefSaveSearchSettingsPV = Me.chkSaveSearchSettingsPV.Checked
        _PrefSaveSearchSettingsRC = Me.chkSaveSearchSettingsRC.Checked
        _PrefSaveSearchSettingsTC = Me.chkSaveSearchSettingsTC.Checked
        _PrefSaveSearchSettingsAP = Me.chkSaveSearchSettingsAP.Checked
        _PrefSaveSearchSettingsAA = Me.chkSaveSearchSettingsAA.Checked

        _PrefReuseBatch = Me.chkReuseBatch.Checked
        _PrefReuseInvoiceDescription = Me.chkReuseInvoice.Checked
        _PrefReuseInvoiceDate = Me.chkReuseInvoiceDate.Checked

        _PrefReuseIP = Me.qchkInvoicePayment.Checked
        _PrefReuseBatchIP = Me.chkReuseBatchIP.Checked
        _PrefReuseInvoiceDescriptionIP = Me.chkReuseInvoiceIP.Checked
        _PrefReuseInvoiceDateIP = Me.chkReuseInvoiceDateIP.Checked

        _PrefAutoLoadEDD542CFIfUserCannotChangeDistrict = Me.chkAutoLoadEDD542CFIfUserCannotChangeDistrict.Checked
        _PrefGridColorOn = Me.chkGridColor.Checked
        _PrefGridColor = Me.picGridColor.BackColor

        ' The change is computed before the field is overwritten, so the event is raised only on a
        ' real change. For example, stored True with the box still checked raises nothing; stored
        ' True with the box cleared raises it once.
        Dim boolReraisePrefChangedPVImportSort As Boolean
        boolReraisePrefChangedPVImportSort = _PrefPVImportSort <> Me.chkPVImportSort.Checked
        _PrefPVImportSort = Me.chkPVImportSort.Checked
        If boolReraisePrefChangedPVImportSort Then
            RaiseEvent _PrefChangedPVImportSort()
        End If

        ' Same compare-then-assign pattern for the verbose flag, so _PrefChangedPVImportVerbose
        ' fires only when the value flips.
        Dim boolReraisePrefChangedPVImportVerbose As Boolean
        boolReraisePrefChangedPVImportVerbose = _PrefPVImportVerbose <> Me.chkPVImportVerbose.Checked
        _PrefPVImportVerbose = Me.chkPVImportVerbose.Checked
        If boolReraisePrefChangedPVImportVerbose Then
            RaiseEvent _PrefChangedPVImportVerbose()
        End If

        _PrefPOAutoSelect = Me.chkPOAutoSelect.Checked
        _PrefPOAutoSelectSearch = Me.chkPOAutoSelectSearch.Checked
        _PrefCLAutoSelect = Me.chkCLAutoSelect.Checked
        _PrefCLAutoSelectSearch = Me.chkCLAutoSelectSearch.Checked

        ' Runs after _PrefGridColorOn and _PrefGridColor are assigned above, so the colors applied
        ' are the newly chosen ones.
        ApplyColorPrefs()

        ' The keyboard behaviour options are written to the __LocalSetting fields rather than the
        ' _Pref fields.
        __LocalSetting_UseSlashToTabBackward = Me.chkLocalSetting_UseSlashToTabBackward.Checked
        __LocalSetting_UsePlusShiftPlusToTabForwardBackward = Me.chkLocalSetting_UsePlusShiftPlusToTabForwardBackward.Checked
        __LocalSetting_UseEnterKeyToTabForward = Me.chkLocalSetting_UseEnterKeyToTabForward.Checked
        __LocalSetting_UseAsteriskToAddNewRow = Me.chkLocalSetting_UseAsteriskToAddNewRow.Checked
        __LocalSetting_AutoTabAtTheEndOfEntryFields = Me.chkLocalSetting_AutoTabAtTheEndOfEntryFields.Checked

        ' Called last so the main form persists every value assigned above, including the local
        ' settings.
        EntryPoint._mainForm.SavePreferences()

    End Sub

    ''' <summary>
    ''' Shared by the menu item and the toolbar button. It sets every CheckBox returned by
    ''' getAllControlsOnForm, except the reuse-date boxes locked by the force-date option.
    ''' Nothing is stored until SaveSettings runs.
    ''' </summary>
    Private Sub tsmSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmSelectAll.Click, tsbSelectAll.Click
        Dim arrControl As ArrayList
        Dim i As Integer
        Dim iChk As CheckBox
        ' getAllControlsOnForm returns an ArrayList of controls. TryCast yields Nothing for any
        ' non-CheckBox entry, and those entries are skipped.
        arrControl = getAllControlsOnForm(Me)
        For i = 0 To arrControl.Count - 1
            iChk = TryCast(arrControl(i), CheckBox)
            If Not iChk Is Nothing Then
                If _BCUPDTUserSec.ProgramOptionForceDate AndAlso _
                    (iChk Is Me.chkReuseInvoiceDate OrElse iChk Is Me.chkReuseInvoiceDateIP) Then
                    Continue For
                End If
                iChk.Checked = True
            End If
        Next
    End Sub

    ''' <summary>
    ''' Shared by the menu item and the toolbar button. It unchecks every CheckBox in the list, with
    ''' no force-date exception. The locked reuse-date boxes are already unchecked by LoadSettings,
    ''' so they end the same. Nothing is stored until SaveSettings runs.
    ''' </summary>
    Private Sub tsmClearAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmClearAll.Click, tsbClearAll.Click
        Dim arrControl As ArrayList
        Dim i As Integer
        Dim iChk As CheckBox
        arrControl = getAllControlsOnForm(Me)
        For i = 0 To arrControl.Count - 1
            iChk = TryCast(arrControl(i), CheckBox)
            If Not iChk Is Nothing Then
                iChk.Checked = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' Menu and toolbar print items share this handler, which passes the whole form to PrintForm.
    ''' </summary>
    Private Sub tsbPrintScreen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmPrintScreen.Click, tsbPrintScreen.Click
        PrintForm(Me)
    End Sub

#Region "chk_Enter"

    ''' <summary>
    ''' Highlights the focused checkbox in green and gives its matching label the font held in _UnderlineFont.
    ''' qchkInvoicePayment is not in this list, so it gets no highlight.
    ''' </summary>
    Private Sub chk_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAppendLB.Enter, _
        chkAppendCL.Enter, chkAppendEP.Enter, chkAppendRC.Enter, chkAppendCM.Enter, chkAppendTC.Enter, _
        chkAppendPV.Enter, chkSaveSearchSettingsLB.Enter, chkSaveSearchSettingsCL.Enter, chkSaveSearchSettingsEP.Enter, _
        chkSaveSearchSettingsRC.Enter, chkSaveSearchSettingsCM.Enter, chkSaveSearchSettingsTC.Enter, _
        chkSaveSearchSettingsPO.Enter, chkSaveSearchSettingsPV.Enter, chkSaveSearchSettingsHP.Enter, _
        chkSaveSearchSettingsAP.Enter, chkReuseBatch.Enter, _
        chkReuseInvoice.Enter, chkReuseInvoiceDate.Enter, _
        chkAutoLoadEDD542CFIfUserCannotChangeDistrict.Enter, _
        chkGridColor.Enter, chkPVImportSort.Enter, chkSaveSearchSettingsAA.Enter, chkPVImportVerbose.Enter, _
            chkLocalSetting_AutoTabAtTheEndOfEntryFields.Enter, _
            chkLocalSetting_UseAsteriskToAddNewRow.Enter, _
            chkLocalSetting_UseSlashToTabBackward.Enter, _
            chkLocalSetting_UseEnterKeyToTabForward.Enter, _
            chkLocalSetting_UsePlusShiftPlusToTabForwardBackward.Enter, _
            chkPOAutoSelect.Enter, _
            chkCLAutoSelect.Enter, _
            chkPOAutoSelectSearch.Enter, _
            chkCLAutoSelectSearch.Enter, _
            chkReuseBatchIP.Enter, _
                chkReuseInvoiceIP.Enter, _
                chkReuseInvoiceDateIP.Enter

        ' A sender that is not a CheckBox is ignored, so no color or font changes.
        Dim iChk As CheckBox
        iChk = TryCast(sender, CheckBox)
        If Not iChk Is Nothing Then
            iChk.BackColor = Color.Green
            ' The last two characters of the name choose the section label. For example,
            ' chkAppendCL and chkSaveSearchSettingsCL both set qlCL's font. A name whose ending is
            ' not one of these codes falls through to the full-name match.
            Select Case Microsoft.VisualBasic.Right(iChk.Name, 2)
                Case "CL"
                    qlCL.Font = _UnderlineFont
                Case "CM"
                    qlCM.Font = _UnderlineFont
                Case "EP"
                    qlEP.Font = _UnderlineFont
                Case "HP"
                    qlHP.Font = _UnderlineFont
                Case "LB"
                    qlLB.Font = _UnderlineFont
                Case "PO"
                    qlPO.Font = _UnderlineFont
                Case "PV"
                    qlPV.Font = _UnderlineFont
                Case "RC"
                    qlRC.Font = _UnderlineFont
                Case "TC"
                    qlTC.Font = _UnderlineFont
                Case "AP"
                    qlAP.Font = _UnderlineFont
                Case "AA"
                    qlAA.Font = _UnderlineFont
                Case Else
                    ' Matches by the Name of each control. For example, chkReuseBatchIP ends in
                    ' "IP", which is not an outer case, so it lands here and sets qlReuseBatchIP.
                    ' A checkbox matching neither list only gets the green background.
                    Select Case iChk.Name
                        Case chkReuseBatch.Name
                            qlReuseBatch.Font = _UnderlineFont
                        Case chkReuseInvoice.Name
                            qlReuseInvoice.Font = _UnderlineFont
                        Case chkReuseInvoiceDate.Name
                            qlReuseInvoiceDate.Font = _UnderlineFont
                        Case chkReuseBatchIP.Name
                            qlReuseBatchIP.Font = _UnderlineFont
                        Case chkReuseInvoiceIP.Name
                            qlReuseInvoiceIP.Font = _UnderlineFont
                        Case chkReuseInvoiceDateIP.Name
                            qlReuseInvoiceDateIP.Font = _UnderlineFont
                        Case chkAutoLoadEDD542CFIfUserCannotChangeDistrict.Name
                            qlAutoLoadEDD542CFIfUserCannotChangeDistrict.Font = _UnderlineFont
                        Case chkGridColor.Name
                            qlGridColor.Font = _UnderlineFont
                        Case chkPVImportSort.Name
                            qlPVImportSort.Font = _UnderlineFont
                        Case chkPVImportVerbose.Name
                            qlPVImportVerbose.Font = _UnderlineFont
                        Case chkPOAutoSelect.Name
                            qlPOAutoSelect.Font = _UnderlineFont
                        Case chkPOAutoSelectSearch.Name
                            qlPOAutoSelectSearch.Font = _UnderlineFont
                        Case chkCLAutoSelect.Name
                            qlCLAutoSelect.Font = _UnderlineFont
                        Case chkCLAutoSelectSearch.Name
                            qlCLAutoSelectSearch.Font = _UnderlineFont
                        Case chkLocalSetting_UseSlashToTabBackward.Name
                            qlLocalSetting_UseSlashToTabBackward.Font = _UnderlineFont
                        Case chkLocalSetting_UsePlusShiftPlusToTabForwardBackward.Name
                            qlLocalSetting_UsePlusShiftPlusToTabForwardBackward.Font = _UnderlineFont
                        Case chkLocalSetting_UseEnterKeyToTabForward.Name
                            qlLocalSetting_UseEnterKeyToTabForward.Font = _UnderlineFont
                        Case chkLocalSetting_UseAsteriskToAddNewRow.Name
                            qlLocalSetting_UseAsteriskToAddNewRow.Font = _UnderlineFont
                        Case chkLocalSetting_AutoTabAtTheEndOfEntryFields.Name
                            qlLocalSetting_AutoTabAtTheEndOfEntryFields.Font = _UnderlineFont
                    End Select
            End Select
        End If
    End Sub

#End Region


End Class
