' Manages the record form's message-panel context menu, its menu and toolbar icons, its
' user-permission indicators and the setup of the local-use field. The Opening handler enables
' Clear and Copy only while _SSManager holds a non-empty status message, and the two click
' handlers act on that same message. SetupIcons reads the _RCPYMTUserSec flags to pick a granted
' or denied image for each permission menu item, and SetUserSecurity uses the access flag of that
' same object to decide whether SetEnabled runs. GetUserSecurityPV loads the PVLU records and
' chooses between a free-text box and a list box for the local-use value.
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.QSSNETOleDb
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.ConstantsAndStructures.TELTANORStructures


Partial Public Class frmRevCash
    Inherits System.Windows.Forms.Form
    Implements IDataForm

#Region "Form Variabls"

#End Region

#Region "Controls"

#End Region

#Region "Form Events"

    ''' <summary>
    ''' Runs each time the message-panel menu opens, so Clear and Copy always reflect the current
    ''' message. Any exception is caught and discarded, so opening the menu never reports an error.
    ''' </summary>
    Private Sub ContextMenuStrip_MessagePanel_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip_MessagePanel.Opening
        Try
            ' Without a status manager there is no message to act on, so both items are disabled.
            If _SSManager Is Nothing Then
                Me.cmsMessagePanel_Clear.Enabled = False
                Me.cmsMessagePanel_Copy.Enabled = False
            Else
                Dim sVal As String = _SSManager.getStatusMessage
                ' In Visual Basic a Nothing string also compares equal to "", so a missing message
                ' disables the items the same way an empty one does.
                If sVal = "" Then
                    cmsMessagePanel_Clear.Enabled = False
                    Me.cmsMessagePanel_Copy.Enabled = False
                Else
                    cmsMessagePanel_Clear.Enabled = True
                    Me.cmsMessagePanel_Copy.Enabled = True
                End If
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Clears the status message held by _SSManager. The Opening handler leaves this item disabled
    ''' when there is nothing to clear, and the null check guards the case where the item is clicked
    ''' anyway.
    ''' </summary>
    Private Sub cmsMessagePanel_Clear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmsMessagePanel_Clear.Click
        Try
            If _SSManager Is Nothing Then Exit Sub
            _SSManager.clearStatusMessage()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Copies the status message to the Windows clipboard as plain text, replacing whatever the
    ''' clipboard held before.
    ''' </summary>
    Private Sub cmsMessagePanel_Copy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmsMessagePanel_Copy.Click
        Try
            If _SSManager Is Nothing Then Exit Sub
            Dim sVal As String = _SSManager.getStatusMessage

            ' Clipboard.SetText throws on an empty string, so an empty message exits here and
            ' leaves the clipboard untouched.
            If sVal = "" Then Exit Sub

            My.Computer.Clipboard.Clear()
            My.Computer.Clipboard.SetText(sVal)

        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region "Form Setup"

    ''' <summary>
    ''' Clears the check marks on the five permission menu items. Whether each permission is granted
    ''' is shown instead by the image that SetupIcons assigns to the same items.
    ''' </summary>
    Private Sub SetupMenus()
        mnuUS_AccessFlag.CheckState = CheckState.Unchecked
        mnuUS_AllowAddRC.CheckState = CheckState.Unchecked
        mnuUS_AllowDeleteRC.CheckState = CheckState.Unchecked
        mnuUS_AllowIncreaseRCBalance.CheckState = CheckState.Unchecked
        mnuUS_AllowChangeUnpaidRC.CheckState = CheckState.Unchecked
    End Sub

    Private Sub SetupIcons()

        '================================================================================
        ' Form Icon
        '================================================================================
        Me.Icon = TELTANORGlobal.GetTELTANORIcon("icoQSSACCOUNTSPAYABLE24")

        '================================================================================
        ' Menu & Toolbar Icons
        '================================================================================
        SetupMenuAndButtonAuto(mnuOptions_Change, tsbChange, "icoUP24", Nothing, Nothing)
        ' Each call links a menu item with its toolbar button and gives them one icon name. The
        ' two Nothing arguments are the same in every call.
        SetupMenuAndButtonAuto(mnuOptions_Inspect, tsbInspect, "icoSEARCH224", Nothing, Nothing)
        SetupMenuAndButtonAuto(mnuOptions_SaveAndReturn, tsbSaveandReturn, "icoRETURN24", Nothing, Nothing)
        SetupMenuAndButtonAuto(mnuOptions_SaveAndStay, tsbSaveandStay, "icoFLOPPY24", Nothing, Nothing)
        SetupMenuAndButtonAuto(mnuOptions_DeleteRC, tsbDelete, "icoDELETE24", Nothing, Nothing)
        SetupMenuAndButtonAuto(mnuFile_Exit, tsbExit, "icoKILLAPP24", Nothing, Nothing)
        SetupMenuAndButtonAuto(mnuOptions_AddNewRC, tsbAdd, "icoCREATE24", Nothing, Nothing)
        SetupMenuAndButtonAuto(mnuOptions_AddFromRC, tsbAddFromRC, "icoADDROW24", Nothing, Nothing)
        SetupMenuAndButtonAuto(mnuOptions_PrintScreen, tsbPrintScreen, "icoPRINTSCREEN24", Nothing, Nothing)
        SetupMenuAndButtonAuto(mnuOptions_GridOutput, tsbGridOutput, "icoTABLE24", Nothing, Nothing)
        SetupMenuAndButtonAuto(mnuOptions_Instaprint, tsbInstaprint, "icoWRITE24", Nothing, Nothing)
        SetupMenuAndButtonAuto(mnuOptions_FirstRecord, tsbFirst, "icoFIRST24", Nothing, Nothing)
        SetupMenuAndButtonAuto(mnuOptions_PreviousRecord, tsbPrevious, "icoPREVIOUS24", Nothing, Nothing)
        SetupMenuAndButtonAuto(mnuOptions_NextRecord, tsbNext, "icoNEXT24", Nothing, Nothing)
        SetupMenuAndButtonAuto(mnuOptions_LastRecord, tsbLast, "icoLAST24", Nothing, Nothing)
        SetupMenuAndButtonAuto(mnuOptions_GridImport, tsbGridImport, "icoQUICKADD24", Nothing, Nothing)
        SetupMenuAndButtonAuto(tsmAttachments, tsbAttachments, "icoFOLDER24", Nothing, Nothing)


        '================================================================================
        ' Control Bar Icons
        '================================================================================
        qcbBatchRefresh.Image = TELTANORGlobal.GetTELTANORIcon("icoREFRESH16").ToBitmap
        ' The row-level add and delete buttons use the same icon names as the record-level Add and
        ' Delete commands above.
        tsbDeleteRow.Image = TELTANORGlobal.GetTELTANORIcon("icoDELETE24").ToBitmap
        tsbAddRow.Image = TELTANORGlobal.GetTELTANORIcon("icoCREATE24").ToBitmap

        ' Both stop-lookup buttons share one icon, so only their tooltips tell them apart.
        tsbStopVendorLookup.ToolTipText = "Stop Vendor Lookup"
        tsbStopVendorLookup.Image = TELTANORGlobal.GetTELTANORIcon("icoALARM24").ToBitmap
        tsbStopAccountLookup.ToolTipText = "Stop Account Lookup"
        tsbStopAccountLookup.Image = TELTANORGlobal.GetTELTANORIcon("icoALARM24").ToBitmap

        ' Each of the five permission items gets one of two images. "icoQSSSSS16" means the
        ' matching _RCPYMTUserSec flag is True, and "icoKILLUSER16" means it is False. Images go
        ' before the text so the state can be seen down the menu's left edge.
        With Me.mnuUS_AccessFlag
            If _RCPYMTUserSec.access_flagRC = True Then
                .Image = TELTANORGlobal.GetTELTANORIcon("icoQSSSSS16").ToBitmap
            Else
                .Image = TELTANORGlobal.GetTELTANORIcon("icoKILLUSER16").ToBitmap
            End If
            .ImageAlign = ContentAlignment.MiddleLeft
            .TextImageRelation = TextImageRelation.ImageBeforeText
        End With

        With Me.mnuUS_AllowDeleteRC
            If _RCPYMTUserSec.allowDeleteRC = True Then
                .Image = TELTANORGlobal.GetTELTANORIcon("icoQSSSSS16").ToBitmap
            Else
                .Image = TELTANORGlobal.GetTELTANORIcon("icoKILLUSER16").ToBitmap
            End If
            .ImageAlign = ContentAlignment.MiddleLeft
            .TextImageRelation = TextImageRelation.ImageBeforeText
        End With

        With Me.mnuUS_AllowIncreaseRCBalance
            If _RCPYMTUserSec.allowIncreaseRCBalance = True Then
                .Image = TELTANORGlobal.GetTELTANORIcon("icoQSSSSS16").ToBitmap
            Else
                .Image = TELTANORGlobal.GetTELTANORIcon("icoKILLUSER16").ToBitmap
            End If
            .ImageAlign = ContentAlignment.MiddleLeft
            .TextImageRelation = TextImageRelation.ImageBeforeText
        End With

        With Me.mnuUS_AllowChangeUnpaidRC
            If _RCPYMTUserSec.allowChangeUnpaidRC = True Then
                .Image = TELTANORGlobal.GetTELTANORIcon("icoQSSSSS16").ToBitmap
            Else
                .Image = TELTANORGlobal.GetTELTANORIcon("icoKILLUSER16").ToBitmap
            End If
            .ImageAlign = ContentAlignment.MiddleLeft
            .TextImageRelation = TextImageRelation.ImageBeforeText
        End With

        With Me.mnuUS_AllowAddRC
            If _RCPYMTUserSec.allowAddRC = True Then
                .Image = TELTANORGlobal.GetTELTANORIcon("icoQSSSSS16").ToBitmap
            Else
                .Image = TELTANORGlobal.GetTELTANORIcon("icoKILLUSER16").ToBitmap
            End If
            .ImageAlign = ContentAlignment.MiddleLeft
            .TextImageRelation = TextImageRelation.ImageBeforeText
        End With

        '================================================================================
        ' Context Menu Icons
        '================================================================================
        Me.cmsMessagePanel_Clear.Image = TELTANORGlobal.GetTELTANORIcon("icoERASE16").ToBitmap
        Me.cmsMessagePanel_Copy.Image = TELTANORGlobal.GetTELTANORIcon("icoCOPY116").ToBitmap

    End Sub

    ''' <summary>
    ''' Returns False when the user lacks the access flag and True otherwise. Assigning the function
    ''' name on the next line sets True as the default return value. The early Return False skips
    ''' SetEnabled, and otherwise control falls through to End Function and returns that True.
    ''' </summary>
    Private Function SetUserSecurity() As Boolean

        SetUserSecurity = True
        If _RCPYMTUserSec.access_flagRC = False Then Return False

        Call SetEnabled()

    End Function

#End Region


    ''' <summary>
    ''' Configures the local-use field from security records keyed "PVLU" and "PVLU01" onward. Its
    ''' label text and entry mode come from the base record.
    ''' </summary>
    Private Sub GetUserSecurityPV()

        Dim startPos As Integer
        Dim key As String
        Dim data As String

        ' The base PVLU record supplies the field label, the validation code ("L", "R" or other)
        ' and the maximum length used below.
        _PVLUUserSec.LoadUserSec(TELTANORClass.ProcessRequestForUSERSEC("PVLU", 1, 70))


        ' --- set up ListBox
        Me.qlLocalUse.Text = Trim(_PVLUUserSec.field_label.ToString) & ":"

        ' With "L" both controls are hidden here. Because "L" is not "R", the list-loading branch
        ' below still runs and can make one of them visible again.
        If Trim(_PVLUUserSec.validate_dataentry) = "L" Then
            Me.qcbLocalUse.Visible = False
            Me.qtbLocalUse.Visible = False
        End If

        ' --- get listbox items
        If Trim(_PVLUUserSec.validate_dataentry) = "R" Then

            Me.qcbLocalUse.Visible = False
            Me.qtbLocalUse.Visible = True
            Me.qtbLocalUse.Text = _PVData._PVHeaderData.PVHeader.AphdLocalUse
            ' CInt will throw if max_length does not hold an integer, and nothing in this method
            ' catches it.
            Me.qtbLocalUse.MaxLength = CInt(_PVLUUserSec.max_length.ToString)

            For startPos = 1 To 3
                ' The key format zero-pads the counter, so startPos 1 gives "PVLU01" and 3 gives
                ' "PVLU03".
                key = "PVLU" & String.Format("{0:00}", startPos)
                ' The range record is reset to 48 spaces before every load. A record whose trimmed
                ' text matches the trimmed blank string is treated as empty and skipped.
                _PVLURangeUserSec.all_data = New String(CChar(" "), 48)
                _PVLURangeUserSec.LoadUserSec(TELTANORClass.ProcessRequestForUSERSEC(key, 1, 70))
                data = New String(CChar(" "), 48)
                If Trim(_PVLURangeUserSec.ToString) <> Trim(data) Then
                    Select Case startPos
                        Case 1
                            Trim(Strings.Left(_PVLURangeUserSec.range_one.ToString, 8))
                            Trim(Strings.Right(_PVLURangeUserSec.range_one.ToString, 8))
                            Trim(Strings.Left(_PVLURangeUserSec.range_two.ToString, 8))
                            Trim(Strings.Right(_PVLURangeUserSec.range_two.ToString, 8))
                            Trim(Strings.Left(_PVLURangeUserSec.range_three.ToString, 8))
                            Trim(Strings.Right(_PVLURangeUserSec.range_three.ToString, 8))
                        Case 2
                            Trim(Strings.Left(_PVLURangeUserSec.range_one.ToString, 8))
                            Trim(Strings.Right(_PVLURangeUserSec.range_one.ToString, 8))
                            Trim(Strings.Left(_PVLURangeUserSec.range_two.ToString, 8))
                            Trim(Strings.Right(_PVLURangeUserSec.range_two.ToString, 8))
                            Trim(Strings.Left(_PVLURangeUserSec.range_three.ToString, 8))
                            Trim(Strings.Right(_PVLURangeUserSec.range_three.ToString, 8))
                        Case 3
                            Trim(Strings.Left(_PVLURangeUserSec.range_one.ToString, 8))
                            Trim(Strings.Right(_PVLURangeUserSec.range_one.ToString, 8))
                            Trim(Strings.Left(_PVLURangeUserSec.range_two.ToString, 8))
                            Trim(Strings.Right(_PVLURangeUserSec.range_two.ToString, 8))
                            Trim(Strings.Left(_PVLURangeUserSec.range_three.ToString, 8))
                            Trim(Strings.Right(_PVLURangeUserSec.range_three.ToString, 8))
                    End Select
                End If
            Next startPos

        Else
            ' The list is cleared first so that calling this again does not add duplicate entries.
            Me.qcbLocalUse.Clear()
            ' Each of up to four list records holds seven 8-character slots, and only slots that
            ' are not all spaces become list entries. A filled record shows the list box. A blank
            ' record switches to the text box and stops only if no earlier record has already
            ' shown the list. For example, if PVLU01 is filled and PVLU02 is blank, the list stays
            ' visible and PVLU03 is still read.
            For startPos = 1 To 4
                key = "PVLU" & String.Format("{0:00}", startPos)
                ' The record is reset to 56 spaces before loading, the same blank baseline that
                ' the comparison two lines down relies on.
                _PVLUListUserSec.all_data = New String(CChar(" "), 56)
                _PVLUListUserSec.LoadUserSec(TELTANORClass.ProcessRequestForUSERSEC(key, 1, 70))
                data = New String(CChar(" "), 56)
                If Trim(_PVLUListUserSec.ToString) <> Trim(data) Then
                    ' The untrimmed slot is compared with exactly eight spaces, and the added item
                    ' is trimmed.
                    If _PVLUListUserSec.set_one.ToString <> "        " Then
                        Me.qcbLocalUse.AddItem(Trim(_PVLUListUserSec.set_one.ToString))
                    End If
                    If _PVLUListUserSec.set_two.ToString <> "        " Then
                        Me.qcbLocalUse.AddItem(Trim(_PVLUListUserSec.set_two.ToString))
                    End If
                    If _PVLUListUserSec.set_three.ToString <> "        " Then
                        Me.qcbLocalUse.AddItem(Trim(_PVLUListUserSec.set_three.ToString))
                    End If
                    If _PVLUListUserSec.set_four.ToString <> "        " Then
                        Me.qcbLocalUse.AddItem(Trim(_PVLUListUserSec.set_four.ToString))
                    End If
                    If _PVLUListUserSec.set_five.ToString <> "        " Then
                        Me.qcbLocalUse.AddItem(Trim(_PVLUListUserSec.set_five.ToString))
                    End If
                    If _PVLUListUserSec.set_six.ToString <> "        " Then
                        Me.qcbLocalUse.AddItem(Trim(_PVLUListUserSec.set_six.ToString))
                    End If
                    If _PVLUListUserSec.set_seven.ToString <> "        " Then
                        Me.qcbLocalUse.AddItem(Trim(_PVLUListUserSec.set_seven.ToString))
                    End If
                    Me.qtbLocalUse.Visible = False
                    Me.qcbLocalUse.Visible = True
                Else
                    If Me.qcbLocalUse.Visible = False Then
                        Me.qtbLocalUse.MaxLength = CInt(_PVLUUserSec.max_length.ToString)
                        Me.qtbLocalUse.Visible = True
                        Me.qcbLocalUse.Visible = False
                        Exit For
                    End If
                End If
            Next startPos
        End If

        ' The first entry is selected by default. In change mode the stored header value is
        ' matched exactly against the trimmed entries. If nothing matches, index 0 stays selected.
        If Me.qcbLocalUse.ListCount > 0 Then
            Me.qcbLocalUse.SelectedIndex = 0
            If _PVMode = DATA_FORM_MODE.CHANGE_RECORD_MODE Then
                For startPos = 0 To Me.qcbLocalUse.ListCount - 1
                    If _PVData._PVHeaderData.PVHeader.AphdLocalUse = Me.qcbLocalUse.List(startPos).ToString Then
                        Me.qcbLocalUse.SelectedIndex = startPos
                        Exit For
                    End If
                Next startPos
            End If
        End If

    End Sub

End Class
