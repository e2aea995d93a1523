' Prepares the form's grids, window layout, status strips, menu states and icons, and gates it on
' the user's access flag. SetUpStatusStrips creates the shared _SSManager and then attaches the
' message-panel handlers, so those handlers only fire once the manager exists; the context-menu
' handlers still check it for Nothing. Saved layout values come from _APTMNTData, and the
' permission flags in _APTMNTUserSec drive both the menu icons and whether SetUserSecurity enables
' the controls. Most routines swallow their own exceptions, so a failure part-way leaves the rest
' of that routine's settings unapplied without stopping the form.
Imports System.ComponentModel

Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.GUI
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORNetBase

Partial Public Class frmAPTMNT
    Inherits System.Windows.Forms.Form
    Implements IDataForm

#Region "Local Data Structure"

#End Region

#Region "Set Grid Column Default Widths/Max Widths/Non Sortable"
    ''' <summary>
    ''' Sizes each known column of qgPV from DefaultColumnWidth. Every column is looked up by name
    ''' first, so a grid that lacks one of these columns skips it instead of throwing a null
    ''' reference.
    ''' </summary>
    Private Sub SetupColumns()
        Try
            'Set your starting width to the width of the label
            If qgPV.Columns("colAcctLookup") IsNot Nothing Then
                qgPV.Columns("colAcctLookup").Width = Me.DefaultColumnWidth(qgPV, "colAcctLookup")
            End If
            If qgPV.Columns("colAcctNumber") IsNot Nothing Then
                qgPV.Columns("colAcctNumber").Width = Me.DefaultColumnWidth(qgPV, "colAcctNumber")
            End If
            If qgPV.Columns("colPayment") IsNot Nothing Then
                qgPV.Columns("colPayment").Width = Me.DefaultColumnWidth(qgPV, "colPayment")
            End If
            If qgPV.Columns("colDescription") IsNot Nothing Then
                qgPV.Columns("colDescription").Width = Me.DefaultColumnWidth(qgPV, "colDescription")
            End If
            If qgPV.Columns("colUseTax") IsNot Nothing Then
                qgPV.Columns("colUseTax").Width = Me.DefaultColumnWidth(qgPV, "colUseTax")
            End If
            If qgPV.Columns("col1099") IsNot Nothing Then
                qgPV.Columns("col1099").Width = Me.DefaultColumnWidth(qgPV, "col1099")
            End If
            If qgPV.Columns("colDiscount") IsNot Nothing Then
                qgPV.Columns("colDiscount").Width = Me.DefaultColumnWidth(qgPV, "colDiscount")
            End If
            If qgPV.Columns("colNetPayment") IsNot Nothing Then
                qgPV.Columns("colNetPayment").Width = Me.DefaultColumnWidth(qgPV, "colNetPayment")
            End If
            If qgPV.Columns("colBdgBal") IsNot Nothing Then
                qgPV.Columns("colBdgBal").Width = Me.DefaultColumnWidth(qgPV, "colBdgBal")
            End If
            If qgPV.Columns("colOverdrawnAmt") IsNot Nothing Then
                qgPV.Columns("colOverdrawnAmt").Width = Me.DefaultColumnWidth(qgPV, "colOverdrawnAmt")
            End If
            If qgPV.Columns("colRemainBal") IsNot Nothing Then
                qgPV.Columns("colRemainBal").Width = Me.DefaultColumnWidth(qgPV, "colRemainBal")
            End If
            If qgPV.Columns("colFundStatus") IsNot Nothing Then
                qgPV.Columns("colFundStatus").Width = Me.DefaultColumnWidth(qgPV, "colFundStatus")
            End If
            If qgPV.Columns("colOriginalAmount") IsNot Nothing Then
                qgPV.Columns("colOriginalAmount").Width = Me.DefaultColumnWidth(qgPV, "colOriginalAmount")
            End If
            If qgPV.Columns("colOverrideFlag") IsNot Nothing Then
                qgPV.Columns("colOverrideFlag").Width = Me.DefaultColumnWidth(qgPV, "colOverrideFlag")
            End If
            If qgPV.Columns("colPOAcctLine") IsNot Nothing Then
                qgPV.Columns("colPOAcctLine").Width = Me.DefaultColumnWidth(qgPV, "colPOAcctLine")
            End If
            If qgPV.Columns("colStatus") IsNot Nothing Then
                qgPV.Columns("colStatus").Width = Me.DefaultColumnWidth(qgPV, "colStatus")
            End If

        Catch ex As Exception
            ' An exception here stops the remaining columns from being sized. Only the message
            ' goes to the console, and the form carries on with whatever widths were already set.
            Console.WriteLine(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Turns off header-click sorting on all three grids, so row order stays as loaded and no sort
    ''' glyph is drawn.
    ''' </summary>
    Private Sub MakeColumnsNonSortable()

        ' The grids are processed in order. An exception on one grid leaves any later grid in the
        ' list still sortable, because the empty Catch ends the routine.
        Try

            'Under Evaluation Grid
            For Each oColumn As DataGridViewColumn In qgCLPaymentDetail.Columns
                oColumn.SortMode = DataGridViewColumnSortMode.NotSortable
            Next
            'Under Evaluation Grid
            For Each oColumn As DataGridViewColumn In qgPOPaymentDetail.Columns
                oColumn.SortMode = DataGridViewColumnSortMode.NotSortable
            Next

            For Each oColumn As DataGridViewColumn In qgPV.Columns
                oColumn.SortMode = DataGridViewColumnSortMode.NotSortable
            Next

        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region " Form Functions "
    ''' <summary>
    ''' Restores the window from the saved location and size in _APTMNTData, then the saved splitter
    ''' position.
    ''' </summary>
    Private Sub SetupForm()
        SetupFormLocSize(Me, _APTMNTData.frmAPTMNTLocSize, False)
        Try
            'Under Evaluation Grid
            If _APTMNTData.frmAPTMNTSplitter2 > 30 Then
                ' A saved distance of 30 or less is ignored and the designer's distance is kept.
                ' For example, an unsaved 0 or a stored 25 is skipped, while 200 is applied.
                ' SplitterDistance throws if the value does not fit the container's current size,
                ' and the empty Catch then keeps the previous distance.
                SplitContainer2.SplitterDistance = _APTMNTData.frmAPTMNTSplitter2
            End If
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "Status Strip Handling"

    ''' <summary>
    ''' Builds the status strip manager bound to this form, with all nine options on and the text
    ''' mode set to right-bottom. It then adds the dirty indicator and wires the message panel. This
    ''' must run before anything reads _SSManager.
    ''' </summary>
    Private Sub SetUpStatusStrips()
        _SSManager = New TELTANORStatusStripManager(Me)
        _SSManager.SetUpStatusStrips(True, True, True, True, True, True, True, True, True,
                                         TELTANOREnumerations.TELTANORStatusStripMode.set_text_AtRightBottom)

        'Align text to left 
        _SSManager.DataAccessModePanel.TextAlign = ContentAlignment.TopLeft

        'Setup Dirty panel
        Dim panel As ToolStripLabel = _SSManager.UpperStatusStrip.Items.Add("")
        panel.Anchor = AnchorStyles.Right
        ' With AutoSize off, the panel keeps the fixed 20-pixel width set below whatever text is
        ' later put in it. Other code can find it through its name, tsiDirty.
        panel.AutoSize = False
        panel.AutoToolTip = False
        panel.DisplayStyle = ToolStripItemDisplayStyle.Text
        panel.DoubleClickEnabled = False
        panel.Name = "tsiDirty"
        panel.ToolTipText = "Shows whether a change has been made on the form"
        panel.Visible = True
        panel.Width = 20

        'Raises events when clicking on status strip messages
        AddMessagePanelHandlers()

    End Sub

    ''' <summary>
    ''' Each call adds another subscription. A second call would make one click show the message box
    ''' twice, so this is only called from SetUpStatusStrips.
    ''' </summary>
    Private Sub AddMessagePanelHandlers()
        Try
            AddHandler _SSManager.MessagePanel.Click, AddressOf MessagePanel_Click
            AddHandler _SSManager.MessagePanel.MouseUp, AddressOf MessagePanel_MouseUp
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Shows the current status message in full, since the panel itself may be too narrow to show
    ''' it. An empty message does nothing.
    ''' </summary>
    Private Sub MessagePanel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            'Clicking on the message panel shows the full message
            Dim msg As String = _SSManager.getStatusMessage()
            If msg = "" Then Exit Sub

            ' Each period followed by two spaces becomes a line break, and the period is removed.
            ' For example, "Saved.  Batch closed." shows as "Saved" and "Batch closed." on two
            ' lines. The title tells the user that Ctrl+C copies the text of the message box.
            MessageBox.Show(Replace(msg, ".  ", vbCrLf), "Status Message (Press Ctrl+C to Copy)", _
                MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
        End Try
    End Sub

    Private Sub MessagePanel_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try
            ' Only a right-click opens the menu. Other buttons fall through and are handled, if at
            ' all, by the Click handler.
            If e.Button = MouseButtons.Right Then
                ' The menu is anchored to the strip that holds the panel, at the mouse position from
                ' the event offset by the panel's bounds.
                ContextMenuStrip_MessagePanel.Show(DirectCast(_SSManager.MessagePanel.Owner, Control), New Point(e.X + _SSManager.MessagePanel.Bounds.X, e.Y + _SSManager.MessagePanel.Bounds.Y))
            End If
        Catch ex As Exception
        End Try
    End Sub

    'Enables/disables items on the contextmenu before showing it
    'Different options may have different rules
    Private Sub ContextMenuStrip_MessagePanel_Opening(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip_MessagePanel.Opening
        ' The Clear and Copy items are enabled only when the manager exists and holds a non-empty
        ' message. Otherwise the menu still opens, because e.Cancel is left alone, but both items
        ' are greyed out.
        Try
            If _SSManager Is Nothing Then
                cmsMessagePanel_Clear.Enabled = False
                cmsMessagePanel_Copy.Enabled = False
            ElseIf _SSManager.getStatusMessage() = "" Then
                cmsMessagePanel_Clear.Enabled = False
                cmsMessagePanel_Copy.Enabled = False

            Else
                cmsMessagePanel_Clear.Enabled = True
                cmsMessagePanel_Copy.Enabled = True

            End If
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Clears the message through the manager. A missing manager is treated as nothing to clear.
    ''' </summary>
    Private Sub cmsMessagePanel_Clear_Click(sender As System.Object, e As System.EventArgs) Handles cmsMessagePanel_Clear.Click
        Try
            If _SSManager Is Nothing Then
                Exit Sub
            End If

            _SSManager.clearStatusMessage()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Copies the raw message, without the line-break replacement used by the Click handler, to the
    ''' clipboard.
    ''' </summary>
    Private Sub cmsMessagePanel_Copy_Click(sender As System.Object, e As System.EventArgs) Handles cmsMessagePanel_Copy.Click
        Try
            If _SSManager Is Nothing Then
                Exit Sub
            End If

            Dim msg As String = _SSManager.getStatusMessage()
            ' The empty check matters because Clipboard.SetText throws on an empty string.
            If msg = "" Then Exit Sub

            ' Clearing first leaves nothing stale on the clipboard if SetText then fails. A
            ' clipboard held by another process throws, and the empty Catch drops that failure
            ' silently.
            My.Computer.Clipboard.Clear()
            My.Computer.Clipboard.SetText(msg)
        Catch ex As Exception
        End Try
    End Sub


#End Region

#Region "Setup Buttons and Menu Options"
    ''' <summary>
    ''' Every user-security menu item starts unchecked. The user's actual permissions are shown by
    ''' the icons set in SetupIcons, not by check marks.
    ''' </summary>
    Private Sub SetupMenus()

        mnuUS_AccessFlag.CheckState = CheckState.Unchecked
        mnuUS_CleanupMode.CheckState = CheckState.Unchecked
        mnuUS_AllowHoldPaid.CheckState = CheckState.Unchecked
        mnuUS_AllowMove9xxxToRegular.CheckState = CheckState.Unchecked
        mnuUS_AllowMoveRegularToRegular.CheckState = CheckState.Unchecked
        mnuUS_AllowMoveHeldTransaction.CheckState = CheckState.Unchecked
        mnuUS_AllowHeldTransaction.CheckState = CheckState.Unchecked
        mnuUS_AllowUnholdTransaction.CheckState = CheckState.Unchecked
    End Sub

    ''' <summary>
    ''' Sets the form icon and gives each command its image. SetupMenuAndButtonAuto pairs a menu
    ''' item with its toolbar button under one icon name, so both show the same picture.
    ''' </summary>
    Private Sub SetupIcons()

        Me.Icon = __AppIcon

        '** General Icons

        SetupMenuAndButtonAuto(mnuOptions_Change, tsbChange, "icoUP24", Nothing, Nothing)
        SetupMenuAndButtonAuto(mnuOptions_Inspect, tsbInspect, "icoSEARCH224", Nothing, Nothing)
        SetupMenuAndButtonAuto(mnuOptions_SaveAndReturn, tsbSaveandReturn, "icoRETURN24", Nothing, Nothing)
        SetupMenuAndButtonAuto(mnuOptions_SaveAndStay, tsbSaveandStay, "icoFLOPPY24", Nothing, Nothing)
        SetupMenuAndButtonAuto(mnuFile_Exit, tsbExit, "icoKILLAPP24", Nothing, Nothing)
        SetupMenuAndButtonAuto(mnuOptions_SetHoldFlag, tsbSetHoldFlag, "icoCHECK24", Nothing, Nothing)
        SetupMenuAndButtonAuto(mnuOptions_ResetHoldFlag, tsbResetHoldFlag, "icoPROPERTIES_DOCBLANK16_D", Nothing, Nothing)
        SetupMenuAndButtonAuto(mnuOptions_MoveToBatch, tsbMoveToBatch, "icoFOLDERMOVETO24", Nothing, Nothing)
        SetupMenuAndButtonAuto(mnuOptions_PrintScreen, tsbPrintScreen, "icoPRINTSCREEN24", Nothing, Nothing)
        SetupMenuAndButtonAuto(mnuOptions_GridOutput, tsbGridOutput, "icoTABLE24", Nothing, Nothing)
        SetupMenuAndButtonAuto(mnuOptions_Instaprint, tsbInstaprint, "icoWRITE24", Nothing, Nothing)
        SetupMenuAndButtonAuto(mnuOptions_FirstRecord, tsbFirst, "icoFIRST24", Nothing, Nothing)
        SetupMenuAndButtonAuto(mnuOptions_PreviousRecord, tsbPrevious, "icoPREVIOUS24", Nothing, Nothing)
        SetupMenuAndButtonAuto(mnuOptions_NextRecord, tsbNext, "icoNEXT24", Nothing, Nothing)
        SetupMenuAndButtonAuto(mnuOptions_LastRecord, tsbLast, "icoLAST24", Nothing, Nothing)
        qcbBatchRefresh.Image = TELTANORGlobal.GetTELTANORIcon("icoREFRESH16").ToBitmap

        ' Each permission menu item gets one of two icons, chosen by the matching flag in
        ' _APTMNTUserSec. The image sits to the left of the text, so the menu reads as a list of
        ' granted and denied rights.
        With mnuUS_AccessFlag
            If _APTMNTUserSec.access_flagAP = True Then
                .Image = TELTANORGlobal.GetTELTANORIcon("icoQSSSSS16").ToBitmap
            Else
                .Image = TELTANORGlobal.GetTELTANORIcon("icoKILLUSER16").ToBitmap
            End If
            .ImageAlign = ContentAlignment.MiddleLeft
            .TextImageRelation = TextImageRelation.ImageBeforeText
        End With

        With mnuUS_AllowHeldTransaction
            If _APTMNTUserSec.allow_held_transaction = True Then
                .Image = TELTANORGlobal.GetTELTANORIcon("icoQSSSSS16").ToBitmap
            Else
                .Image = TELTANORGlobal.GetTELTANORIcon("icoKILLUSER16").ToBitmap
            End If
            .ImageAlign = ContentAlignment.MiddleLeft
            .TextImageRelation = TextImageRelation.ImageBeforeText
        End With

        With mnuUS_AllowHoldPaid
            If _APTMNTUserSec.allow_hold_paidAP = True Then
                .Image = TELTANORGlobal.GetTELTANORIcon("icoQSSSSS16").ToBitmap
            Else
                .Image = TELTANORGlobal.GetTELTANORIcon("icoKILLUSER16").ToBitmap
            End If
            .ImageAlign = ContentAlignment.MiddleLeft
            .TextImageRelation = TextImageRelation.ImageBeforeText
        End With

        With mnuUS_AllowMove9xxxToRegular
            If _APTMNTUserSec.allow_move_9xxx_to_regularAP = True Then
                .Image = TELTANORGlobal.GetTELTANORIcon("icoQSSSSS16").ToBitmap
            Else
                .Image = TELTANORGlobal.GetTELTANORIcon("icoKILLUSER16").ToBitmap
            End If
            .ImageAlign = ContentAlignment.MiddleLeft
            .TextImageRelation = TextImageRelation.ImageBeforeText
        End With

        With mnuUS_AllowMoveHeldTransaction
            If _APTMNTUserSec.allow_move_held_transaction = True Then
                .Image = TELTANORGlobal.GetTELTANORIcon("icoQSSSSS16").ToBitmap
            Else
                .Image = TELTANORGlobal.GetTELTANORIcon("icoKILLUSER16").ToBitmap
            End If
            .ImageAlign = ContentAlignment.MiddleLeft
            .TextImageRelation = TextImageRelation.ImageBeforeText
        End With

        With mnuUS_AllowMoveRegularToRegular
            If _APTMNTUserSec.allow_move_regular_to_regularAP = True Then
                .Image = TELTANORGlobal.GetTELTANORIcon("icoQSSSSS16").ToBitmap
            Else
                .Image = TELTANORGlobal.GetTELTANORIcon("icoKILLUSER16").ToBitmap
            End If
            .ImageAlign = ContentAlignment.MiddleLeft
            .TextImageRelation = TextImageRelation.ImageBeforeText
        End With

        With mnuUS_AllowUnholdTransaction
            If _APTMNTUserSec.allow_unhold_transaction = True Then
                .Image = TELTANORGlobal.GetTELTANORIcon("icoQSSSSS16").ToBitmap
            Else
                .Image = TELTANORGlobal.GetTELTANORIcon("icoKILLUSER16").ToBitmap
            End If
            .ImageAlign = ContentAlignment.MiddleLeft
            .TextImageRelation = TextImageRelation.ImageBeforeText
        End With

        With mnuUS_CleanupMode
            If _APTMNTUserSec.cleanup_modeAP = True Then
                .Image = TELTANORGlobal.GetTELTANORIcon("icoQSSSSS16").ToBitmap
            Else
                .Image = TELTANORGlobal.GetTELTANORIcon("icoKILLUSER16").ToBitmap
            End If
            .ImageAlign = ContentAlignment.MiddleLeft
            .TextImageRelation = TextImageRelation.ImageBeforeText
        End With

        ' The message-panel context menu gets its icons here, after the main commands.
        cmsMessagePanel_Clear.Image = TELTANORGlobal.GetTELTANORIcon("icoERASE16").ToBitmap
        cmsMessagePanel_Copy.Image = TELTANORGlobal.GetTELTANORIcon("icoCOPY116").ToBitmap
    End Sub

#End Region

#Region "User Security handling"
    ''' <summary>
    ''' Returns False without touching any control when the user lacks access_flagAP, leaving the
    ''' caller to decide what a denied user sees. Otherwise it calls SetEnabled(-1) and returns
    ''' True.
    ''' </summary>
    Private Function SetUserSecurity() As Boolean

        If _APTMNTUserSec.access_flagAP = False Then
            Return False
        End If

        SetEnabled(-1)
        Return True

    End Function

#End Region

End Class
