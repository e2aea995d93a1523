' Handles several parts of the preferences form: resetting highlights when a preference checkbox
' loses focus, the batch-search flag, the grid color, a live preview of the main tree's colors and
' bold font, syncing the PV import checkboxes, and restoring tabbing options. Tree colors pass
' through the form fields _TreeBackColor and _TreeForeColor. SetupColorPrefs loads them from the
' saved settings. The color buttons, the bold checkbox and btnDefault then change them, and
' ShowMainTreePreview draws them on treeMain. ApplyColorPrefs writes them back and asks _mainForm
' to recolor its tree. SetupColorPrefs should therefore run before editing starts, and
' ApplyColorPrefs commits the result.
Partial Public Class frmPreferences
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs when focus leaves any preference checkbox. It clears the checkbox highlight and puts
    ''' the font in _RegularFont back on the label paired with that checkbox.
    ''' </summary>
    Private Sub chk_Leave(sender As Object, e As EventArgs) Handles chkAppendLB.Leave, chkAppendCL.Leave, chkAppendEP.Leave, chkAppendRC.Leave, chkAppendCM.Leave, chkAppendTC.Leave, chkAppendPV.Leave, chkSaveSearchSettingsLB.Leave, chkSaveSearchSettingsCL.Leave, chkSaveSearchSettingsEP.Leave, chkSaveSearchSettingsRC.Leave, chkSaveSearchSettingsCM.Leave, chkSaveSearchSettingsTC.Leave, chkSaveSearchSettingsPO.Leave, chkSaveSearchSettingsPV.Leave, chkSaveSearchSettingsHP.Leave, chkSaveSearchSettingsAP.Leave, chkReuseBatch.Leave, chkReuseInvoice.Leave, chkReuseInvoiceDate.Leave, chkAutoLoadEDD542CFIfUserCannotChangeDistrict.Leave, chkGridColor.Leave, chkPVImportSort.Leave, chkSaveSearchSettingsAA.Leave, chkPVImportVerbose.Leave, chkLocalSetting_AutoTabAtTheEndOfEntryFields.Leave, chkLocalSetting_UseAsteriskToAddNewRow.Leave, chkLocalSetting_UseSlashToTabBackward.Leave, chkLocalSetting_UseEnterKeyToTabForward.Leave, chkLocalSetting_UsePlusShiftPlusToTabForwardBackward.Leave, chkPOAutoSelect.Leave, chkCLAutoSelect.Leave, chkPOAutoSelectSearch.Leave, chkCLAutoSelectSearch.Leave, chkReuseBatchIP.Leave, chkReuseInvoiceIP.Leave, chkReuseInvoiceDateIP.Leave
        Dim Chk As CheckBox
        ' TryCast yields Nothing when the sender is not a CheckBox, and the whole reset is then
        ' skipped.
        Chk = TryCast(sender, CheckBox)
        If Not Chk Is Nothing Then
            Chk.BackColor = Control.DefaultBackColor()
            ' Search and append checkboxes share one label per screen code, taken from the last
            ' two letters of the name. For example, both chkAppendLB and chkSaveSearchSettingsLB
            ' end in "LB" and reset qlLB. A new checkbox whose name happens to end in one of these
            ' codes will be caught here and never reach the name match below.
            Select Case Strings.Right(Chk.Name, 2)
                Case "CL"
                    Me.qlCL.Font = _RegularFont
                Case "CM"
                    Me.qlCM.Font = _RegularFont
                Case "EP"
                    Me.qlEP.Font = _RegularFont
                Case "HP"
                    Me.qlHP.Font = _RegularFont
                Case "LB"
                    Me.qlLB.Font = _RegularFont
                Case "PO"
                    Me.qlPO.Font = _RegularFont
                Case "PV"
                    Me.qlPV.Font = _RegularFont
                Case "RC"
                    Me.qlRC.Font = _RegularFont
                Case "TC"
                    Me.qlTC.Font = _RegularFont
                Case "AP"
                    Me.qlAP.Font = _RegularFont
                Case "AA"
                    Me.qlAA.Font = _RegularFont
                Case Else
                    ' Checkboxes without a screen-code suffix (for example chkReuseBatchIP, which
                    ' ends in "IP") are matched by their full name, each to its own label.
                    Select Case Chk.Name
                        Case Me.chkReuseBatch.Name
                            Me.qlReuseBatch.Font = _RegularFont
                        Case Me.chkReuseInvoice.Name
                            Me.qlReuseInvoice.Font = _RegularFont
                        Case Me.chkReuseInvoiceDate.Name
                            Me.qlReuseInvoiceDate.Font = _RegularFont
                        Case Me.chkReuseBatchIP.Name
                            Me.qlReuseBatchIP.Font = _RegularFont
                        Case Me.chkReuseInvoiceIP.Name
                            Me.qlReuseInvoiceIP.Font = _RegularFont
                        Case Me.chkReuseInvoiceDateIP.Name
                            Me.qlReuseInvoiceDateIP.Font = _RegularFont
                        Case Me.chkAutoLoadEDD542CFIfUserCannotChangeDistrict.Name
                            Me.qlAutoLoadEDD542CFIfUserCannotChangeDistrict.Font = _RegularFont
                        Case Me.chkGridColor.Name
                            Me.qlGridColor.Font = _RegularFont
                        Case Me.chkPVImportSort.Name
                            Me.qlPVImportSort.Font = _RegularFont
                        Case Me.chkPVImportVerbose.Name
                            Me.qlPVImportVerbose.Font = _RegularFont
                        Case Me.chkPOAutoSelect.Name
                            Me.qlPOAutoSelect.Font = _RegularFont
                        Case Me.chkPOAutoSelectSearch.Name
                            Me.qlPOAutoSelectSearch.Font = _RegularFont
                        Case Me.chkCLAutoSelect.Name
                            Me.qlCLAutoSelect.Font = _RegularFont
                        Case Me.chkCLAutoSelectSearch.Name
                            Me.qlCLAutoSelectSearch.Font = _RegularFont
                        Case Me.chkLocalSetting_UseSlashToTabBackward.Name
                            Me.qlLocalSetting_UseSlashToTabBackward.Font = _RegularFont
                        Case Me.chkLocalSetting_UsePlusShiftPlusToTabForwardBackward.Name
                            Me.qlLocalSetting_UsePlusShiftPlusToTabForwardBackward.Font = _RegularFont
                        Case Me.chkLocalSetting_UseEnterKeyToTabForward.Name
                            Me.qlLocalSetting_UseEnterKeyToTabForward.Font = _RegularFont
                        Case Me.chkLocalSetting_UseAsteriskToAddNewRow.Name
                            Me.qlLocalSetting_UseAsteriskToAddNewRow.Font = _RegularFont
                        Case Me.chkLocalSetting_AutoTabAtTheEndOfEntryFields.Name
                            Me.qlLocalSetting_AutoTabAtTheEndOfEntryFields.Font = _RegularFont
                    End Select
            End Select
        End If
    End Sub

#Region " Batch "

    Private Sub qchkBatchInfo_CheckedChanged(sender As Object, e As EventArgs) Handles qchkBatchInfo.CheckedChanged
        ' The field mirrors the checkbox, so qlBatchInfo is shown only while the forced batch
        ' search is on.
        _forceBatchSearch = Me.qchkBatchInfo.Checked
        Me.qlBatchInfo.Visible = Me._forceBatchSearch
    End Sub

#End Region

#Region " Grid Colors "
    Private Sub chkGridColor_CheckedChanged(sender As Object, e As EventArgs) Handles chkGridColor.CheckedChanged
        ' The grid color switch is written straight to modGlobal, unlike the tree colors, which
        ' wait for ApplyColorPrefs. The color button can be used only while the switch is on.
        modGlobal._PrefGridColorOn = Me.chkGridColor.Checked
        Me.btnGridColor.Enabled = modGlobal._PrefGridColorOn
    End Sub

    Private Sub btnGridColor_Click(sender As Object, e As EventArgs) Handles btnGridColor.Click
        With Me.ColorDialog1
            ' The dialog is seeded with the current swatch. Its result is not checked, so whatever
            ' color the dialog holds afterwards is copied back to picGridColor.
            .Color = Me.picGridColor.BackColor
            .SolidColorOnly = True
            .ShowDialog()
            Me.picGridColor.BackColor = .Color
        End With
    End Sub

#End Region

#Region " Main Tree Colors "

    Private Sub MainTreeColorButton_Click(sender As Object, e As EventArgs) Handles btnMainTreeForeColor.Click, btnMainTreeBackColor.Click
        ChangeColorHandler(sender, e)
    End Sub

    ''' <summary>
    ''' Both tree color buttons share this routine, which branches on the button's Name, so renaming
    ''' either button in the designer silently disables its case. Any exception is swallowed.
    ''' </summary>
    Private Sub ChangeColorHandler(sender As Object, e As EventArgs)
        Try
            Dim Button As Button = DirectCast(sender, Button)
            With Me.ColorDialog1
                Select Case Button.Name
                    ' The dialog opens on the pending color for the clicked button.
                    Case "btnMainTreeForeColor" : .Color = _TreeForeColor
                    Case "btnMainTreeBackColor" : .Color = _TreeBackColor
                End Select
                If .ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    Select Case Button.Name
                        Case "btnMainTreeForeColor"
                            ' An ARGB value of 0 is fully transparent black, with every channel at
                            ' zero. It is replaced by opaque Black for the text and opaque White
                            ' for the background, so the tree never gets an invisible color.
                            If .Color.ToArgb().ToString() = "0" Then
                                .Color = Color.Black
                            End If
                            _TreeForeColor = .Color
                        Case "btnMainTreeBackColor"
                            If .Color.ToArgb().ToString() = "0" Then
                                .Color = Color.White
                            End If
                            _TreeBackColor = .Color
                    End Select
                    ' Only the preview and the pending fields change here; the saved settings are
                    ' untouched until ApplyColorPrefs.
                    Call ShowMainTreePreview()
                End If
            End With
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Draws the pending colors on the sample tree and on the two buttons, so each button doubles
    ''' as a swatch of its own color.
    ''' </summary>
    Private Sub ShowMainTreePreview()
        Try
            Me.treeMain.BackColor = _TreeBackColor
            Me.treeMain.ForeColor = _TreeForeColor
            Me.btnMainTreeBackColor.BackColor = _TreeBackColor
            Me.btnMainTreeForeColor.BackColor = _TreeForeColor

            If Me.chkMainTreeBold.Checked Then
                ' The new Font keeps the current family and size and only switches the style
                ' between Bold and Regular.
                Me.treeMain.Font = New Font(Me.treeMain.Font, FontStyle.Bold)
            Else
                Me.treeMain.Font = New Font(Me.treeMain.Font, FontStyle.Regular)
            End If
        Catch ex As Exception

        End Try
    End Sub
    Private Sub chkMainTreeBold_CheckedChanged(sender As Object, e As EventArgs) Handles chkMainTreeBold.CheckedChanged
        Call ShowMainTreePreview()
    End Sub

    ''' <summary>
    ''' Commits the pending tree colors and bold flag to the settings properties, then has the main
    ''' form reapply them.
    ''' </summary>
    Private Sub ApplyColorPrefs()
        SettingsTreeBackColor = _TreeBackColor
        SettingsTreeForeColor = _TreeForeColor
        SettingsTreeBold = Me.chkMainTreeBold.Checked
        Try
            ' A failure in the main form's recolor is ignored. The Finally block still lets
            ' pending window messages, such as repaints, be processed.
            _mainForm.SetTreeColors()
        Catch ex As Exception
        Finally
            System.Windows.Forms.Application.DoEvents()
        End Try
    End Sub

    Private Sub btnDefault_Click(sender As Object, e As EventArgs) Handles btnDefault.Click
        ' Defaults are a white background, black text and a bold font; they stay pending until
        ' applied.
        _TreeBackColor = System.Drawing.Color.White
        _TreeForeColor = System.Drawing.Color.Black
        ' Setting Checked can raise chkMainTreeBold_CheckedChanged, which draws the preview once
        ' before the explicit call below.
        Me.chkMainTreeBold.Checked = True
        Call ShowMainTreePreview()
    End Sub

    Private Sub SetupColorPrefs()
        ' The inverse of ApplyColorPrefs: the saved values are loaded into the pending fields and
        ' the bold checkbox, then previewed.
        _TreeBackColor = SettingsTreeBackColor
        _TreeForeColor = SettingsTreeForeColor
        Me.chkMainTreeBold.Checked = SettingsTreeBold
        Call ShowMainTreePreview()
    End Sub

#End Region

#Region " Import PV "
    Public Delegate Sub _PrefChangedPVImportSortEventHandler()
    ''' <summary>
    ''' Pulls the current modGlobal value into the checkbox. A change of value raises the checkbox's
    ''' CheckedChanged handlers as well.
    ''' </summary>
    Public Sub PrefImportPVSortChanged()
        Me.chkPVImportSort.Checked = modGlobal._PrefPVImportSort
    End Sub
    Public Delegate Sub _PrefChangedPVImportVerboseEventHandler()
    ''' <summary>
    ''' Same sync as PrefImportPVSortChanged, but for the verbose flag.
    ''' </summary>
    Public Sub PrefImportPVVerboseChanged()
        Me.chkPVImportVerbose.Checked = modGlobal._PrefPVImportVerbose
    End Sub
#End Region

#Region " Tabbing "
    ''' <summary>
    ''' Copies each of the five global tabbing settings into the matching local checkbox. Only the
    ''' checkboxes change here; the local settings themselves are not written.
    ''' </summary>
    Private Sub btnSetToQCCGlobalTabbingSettings_Click(sender As Object, e As EventArgs) Handles btnSetToQCCGlobalTabbingSettings.Click
        Me.chkLocalSetting_UseSlashToTabBackward.Checked = __QCCGlobalSetting_UseSlashToTabBackward
        Me.chkLocalSetting_UsePlusShiftPlusToTabForwardBackward.Checked = __QCCGlobalSetting_UsePlusShiftPlusToTabForwardBackward
        Me.chkLocalSetting_UseEnterKeyToTabForward.Checked = __QCCGlobalSetting_UseEnterKeyToTabForward
        Me.chkLocalSetting_UseAsteriskToAddNewRow.Checked = __QCCGlobalSetting_UseAsteriskToAddNewRow
        Me.chkLocalSetting_AutoTabAtTheEndOfEntryFields.Checked = __QCCGlobalSetting_AutoTabAtTheEndOfEntryFields
    End Sub
#End Region

End Class
