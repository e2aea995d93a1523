''' <summary>
''' Shows, for each area code, a searching picture and a processing picture, and tints that area's
''' label lime green while either picture is visible; it also views the shared server call log.
''' SetStatusIndicator is the entry point for status changes, and it always refreshes the
''' server-call-in-progress picture first. DisplayLog copies the shared __ServerCallLog builder into
''' the text box, either in stored order or line-reversed, and is driven by the auto-refresh timer,
''' the refresh button and the latest-on-top checkbox. Load restores the saved bounds and asks every
''' data object to push its status, and closing saves the bounds and unchecks the main form's menu
''' item.
''' </summary>
Public Class frmSearchStatus


    ''' <summary>
    ''' Maps True to 1 and False to 0, so this overload always sets both pictures explicitly and
    ''' cannot leave one unchanged the way -1 does in the integer overload.
    ''' </summary>
    Sub SetStatusIndicator(ByVal sName As String, ByVal bSearching As Boolean, ByVal bProcessing As Boolean)
        Dim iSearch As Integer, iProcess As Integer
        If bProcessing Then iProcess = 1 Else iProcess = 0
        If bSearching Then iSearch = 1 Else iSearch = 0
        SetStatusIndicator(sName, iSearch, iProcess)
    End Sub

    ''' <summary>
    ''' Any negative value leaves that picture as it is, 1 shows it, and any other non-negative
    ''' value hides it; for example ("po", -1, 0) hides picPOp, keeps picPOs, and leaves lblPO green
    ''' only if picPOs is still visible. sName is matched case-insensitively, and an unknown name
    ''' changes only the server-call picture.
    ''' </summary>
    Sub SetStatusIndicator(ByVal sName As String, Optional iSearching As Integer = -1, Optional iProcessing As Integer = -1)

        ' Refreshed on every status change so the in-progress picture stays current even when no
        ' timer runs.
        SetServerCallInProgressIndicator()

        Select Case sName.ToUpper
            Case "PO"
                If iProcessing >= 0 Then
                    If iProcessing = 1 Then picPOp.Visible = True Else picPOp.Visible = False
                End If
                If iSearching >= 0 Then
                    If iSearching = 1 Then picPOs.Visible = True Else picPOs.Visible = False
                End If
                ' Visible reads back False while the form itself is not shown, so the label only
                ' turns green when the form is on screen and a picture is shown.
                If picPOs.Visible Or picPOp.Visible Then
                    lblPO.BackColor = Color.LimeGreen
                Else
                    lblPO.BackColor = grpStatus.BackColor
                End If

            ' Every case below follows the PO pattern for its own pair of pictures and label.
            Case "PV"
                If iProcessing >= 0 Then
                    If iProcessing = 1 Then picPVp.Visible = True Else picPVp.Visible = False
                End If
                If iSearching >= 0 Then
                    If iSearching = 1 Then picPVs.Visible = True Else picPVs.Visible = False
                End If
                If picPVs.Visible Or picPVp.Visible Then
                    lblPV.BackColor = Color.LimeGreen
                Else
                    lblPV.BackColor = grpStatus.BackColor
                End If

            Case "TC"
                If iProcessing >= 0 Then
                    If iProcessing = 1 Then picTCp.Visible = True Else picTCp.Visible = False
                End If
                If iSearching >= 0 Then
                    If iSearching = 1 Then picTCs.Visible = True Else picTCs.Visible = False
                End If
                If picTCs.Visible Or picTCp.Visible Then
                    lblTC.BackColor = Color.LimeGreen
                Else
                    lblTC.BackColor = grpStatus.BackColor
                End If

            Case "CM"
                If iProcessing >= 0 Then
                    If iProcessing = 1 Then picCMp.Visible = True Else picCMp.Visible = False
                End If
                If iSearching >= 0 Then
                    If iSearching = 1 Then picCMs.Visible = True Else picCMs.Visible = False
                End If
                If picCMs.Visible Or picCMp.Visible Then
                    lblCM.BackColor = Color.LimeGreen
                Else
                    lblCM.BackColor = grpStatus.BackColor
                End If


            Case "RC"
                If iProcessing >= 0 Then
                    If iProcessing = 1 Then picRCp.Visible = True Else picRCp.Visible = False
                End If
                If iSearching >= 0 Then
                    If iSearching = 1 Then picRCs.Visible = True Else picRCs.Visible = False
                End If
                If picRCs.Visible Or picRCp.Visible Then
                    lblRC.BackColor = Color.LimeGreen
                Else
                    lblRC.BackColor = grpStatus.BackColor
                End If

            Case "EP"
                If iProcessing >= 0 Then
                    If iProcessing = 1 Then picEPp.Visible = True Else picEPp.Visible = False
                End If
                If iSearching >= 0 Then
                    If iSearching = 1 Then picEPs.Visible = True Else picEPs.Visible = False
                End If
                If picEPs.Visible Or picEPp.Visible Then
                    lblEP.BackColor = Color.LimeGreen
                Else
                    lblEP.BackColor = grpStatus.BackColor
                End If

            Case "CL"
                If iProcessing >= 0 Then
                    If iProcessing = 1 Then picCLp.Visible = True Else picCLp.Visible = False
                End If
                If iSearching >= 0 Then
                    If iSearching = 1 Then picCLs.Visible = True Else picCLs.Visible = False
                End If
                If picCLs.Visible Or picCLp.Visible Then
                    lblCL.BackColor = Color.LimeGreen
                Else
                    lblCL.BackColor = grpStatus.BackColor
                End If

            Case "LB"
                If iProcessing >= 0 Then
                    If iProcessing = 1 Then picLBp.Visible = True Else picLBp.Visible = False
                End If
                If iSearching >= 0 Then
                    If iSearching = 1 Then picLBs.Visible = True Else picLBs.Visible = False
                End If
                If picLBs.Visible Or picLBp.Visible Then
                    lblLB.BackColor = Color.LimeGreen
                Else
                    lblLB.BackColor = grpStatus.BackColor
                End If

            Case "TM"
                If iProcessing >= 0 Then
                    If iProcessing = 1 Then picTMp.Visible = True Else picTMp.Visible = False
                End If
                If iSearching >= 0 Then
                    If iSearching = 1 Then picTMs.Visible = True Else picTMs.Visible = False
                End If
                If picTMs.Visible Or picTMp.Visible Then
                    lblTM.BackColor = Color.LimeGreen
                Else
                    lblTM.BackColor = grpStatus.BackColor
                End If

            Case "VENDOR"
                If iProcessing >= 0 Then
                    If iProcessing = 1 Then picVendorp.Visible = True Else picVendorp.Visible = False
                End If
                If iSearching >= 0 Then
                    If iSearching = 1 Then picVendors.Visible = True Else picVendors.Visible = False
                End If
                If picVendors.Visible Or picVendorp.Visible Then
                    lblVendor.BackColor = Color.LimeGreen
                Else
                    lblVendor.BackColor = grpStatus.BackColor
                End If

            ' Only the area codes listed here are handled; other names reach no case.
            Case "BATCH"
                If iProcessing >= 0 Then
                    If iProcessing = 1 Then picBatchp.Visible = True Else picBatchp.Visible = False
                End If
                If iSearching >= 0 Then
                    If iSearching = 1 Then picBatchs.Visible = True Else picBatchs.Visible = False
                End If
                If picBatchs.Visible Or picBatchp.Visible Then
                    lblBatch.BackColor = Color.LimeGreen
                Else
                    lblBatch.BackColor = grpStatus.BackColor
                End If

        End Select


    End Sub

    ''' <summary>
    ''' A failure while reading the flag or setting visibility is swallowed, so status updates never
    ''' fail because of this indicator.
    ''' </summary>
    Sub SetServerCallInProgressIndicator()
        Try
            picCall.Visible = __ServerCallInProgress
        Catch ex As Exception
        End Try

    End Sub

    Private Sub frmSearchStatus_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' The shown length can trail the shared log's length when the log has grown or been
        ' cleared since the last DisplayLog; replacing null characters and reversing keep the
        ' length unchanged.
        qlLogLength.Text = "&Log: Displaying " & Format(qtbServerCallLog.Text.Length, "#,##0") & " of " & Format(__ServerCallLog.Length, "#,##0") & " bytes"
        SetServerCallInProgressIndicator()
    End Sub

    Private Sub frmSearchStatus_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        With _mainForm
            ' The tag lets the menu item's own handlers tell that this uncheck comes from the form
            ' closing, and clearing it straight after restores normal handling for later clicks.
            .mnuViewSearchStatus.Tag = "frmSearchStatus_FormClosed" 'put a tag in there to prevent the UI validation cascade
            .mnuViewSearchStatus.Checked = False
            .mnuViewSearchStatus.Tag = Nothing 'take the tag out
        End With
    End Sub

    Private Sub frmSearchStatus_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Bounds are stored only in the Normal state, so minimized or maximized bounds never
        ' become the saved restore size.
        If Me.WindowState = FormWindowState.Normal Then SaveFormLocSize(Me, _frmSearchStatusLocation)
    End Sub

    Private Sub frmSearchStatus_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try
            ' Ctrl or Alt with F jumps to the find box; the next check then drops every other Ctrl
            ' or Alt combination, so only plain keys and Shift reach F3 and F12.
            If e.Alt Or e.Control Then
                Select Case e.KeyCode
                    Case Keys.F 'Find what
                        qtbFind.Focus()
                        Exit Sub
                End Select
            End If
            If e.Alt Or e.Control Then Exit Sub 'shiftkey okay
            Select Case e.KeyCode
                Case Keys.F3
                    Select Case e.Shift
                        Case False
                            'logic is you cant find something starting at the exact spot where you are
                            Dim startSearch As Integer = InStr((qtbServerCallLog.SelectionStart + 2), LCase(qtbServerCallLog.Text), LCase(qtbFind.Text), CompareMethod.Binary)
                            If startSearch > 0 Then
                                ' Converts the 1-based InStr result back to a 0-based selection
                                ' index.
                                qtbServerCallLog.SelectionStart = startSearch - 1
                                qtbServerCallLog.SelectionLength = Len(qtbFind.Text)
                                qtbServerCallLog.ScrollToCaret()
                            End If

                        Case True
                            ' The start is the 1-based end position a match may reach, so a hit
                            ' must begin before the current selection: with the selection at index
                            ' 10 and a 4-character find, start is 13 and the latest match begins
                            ' at index 9. At index 0 with a 1-character find the start is 0, which
                            ' InStrRev rejects, and the outer Try swallows the error, so nothing
                            ' moves.
                            Dim startSearch As Integer = InStrRev(LCase(qtbServerCallLog.Text), LCase(qtbFind.Text), Math.Min(qtbServerCallLog.Text.Length, (qtbServerCallLog.SelectionStart - 1 + Len(qtbFind.Text))), CompareMethod.Binary)
                            If startSearch > 0 Then
                                qtbServerCallLog.SelectionStart = startSearch - 1
                                qtbServerCallLog.SelectionLength = Len(qtbFind.Text)
                                qtbServerCallLog.ScrollToCaret()
                            End If

                    End Select

                Case Keys.F12
                    ' F12 closes the window, which runs the closing and closed handlers.
                    Me.Close()

            End Select

        Catch ex As Exception
        End Try


    End Sub

    Private Sub frmSearchStatus_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        ' Restores the saved location and size before the form is first shown.
        SetupFormLocSize(Me, _frmSearchStatusLocation, False)

        ' Runs the refresh handler so every data object pushes its current status into the new
        ' form.
        RefreshToolStripMenuItem.PerformClick()

        chkPin.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoTACK24").ToBitmap
        Me.Icon = __AppIcon

    End Sub

    Private Sub chkPin_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPin.CheckedChanged
        If chkPin.CheckState = CheckState.Checked Then
            ' Pinning keeps the form above other windows, and the tack image shows the pinned
            ' state.
            Me.TopMost = True
            chkPin.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoTACKED24").ToBitmap
        Else
            Me.TopMost = False
            chkPin.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoTACK24").ToBitmap
        End If
    End Sub

#Region "opacity"
    Private Sub HScrollBar1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles HScrollBar1.Scroll
        ' The scroll value is read as a percentage, so 75 gives an opacity of 0.75.
        Me.Opacity = HScrollBar1.Value / 100
        ToolTip1.SetToolTip(Me.HScrollBar1, "Opacity = " & Me.Opacity.ToString)
    End Sub
    Private Sub HScrollBar1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles HScrollBar1.ValueChanged
        ' Repeats the scroll logic so that value changes made outside a scroll also apply the
        ' opacity.
        Me.Opacity = HScrollBar1.Value / 100
        ToolTip1.SetToolTip(Me.HScrollBar1, "Opacity = " & Me.Opacity.ToString)
    End Sub
#End Region

    Private Sub RefreshToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RefreshToolStripMenuItem.Click
        Try
            ' The first exception stops the remaining updates, and only a console line records it.
            _APTMNTData.UpdateSearchStatus("")
            _CMData.UpdateSearchStatus()
            _LBData.UpdateSearchStatus()
            _TCData.UpdateSearchStatus()
            _RCData.UpdateSearchStatus()
            _PVData.UpdateSearchStatus()
            _POData.UpdateSearchStatus()
            _BatchData.UpdateSearchStatus()
            _VendorData.UpdateSearchStatus()

        Catch ex As Exception
            Console.WriteLine("frmSearchStatus.RefreshToolStripMenuItem_Click error")
        End Try
    End Sub

    Private _AutoRefreshLog As Boolean
    Private _LastServerCallLogLength As Integer
    Private Sub btnAutoRefreshLog_Click(sender As System.Object, e As System.EventArgs) Handles btnAutoRefreshLog.Click
        ' The timer follows the toggle, and the log is redrawn at once so the box is current
        ' without waiting for a tick.
        _AutoRefreshLog = Not _AutoRefreshLog
        If _AutoRefreshLog Then
            btnAutoRefreshLog.BackColor = Color.GreenYellow
            btnAutoRefreshLog.Text = "Auto-Refresh Server Call Log" & vbCrLf & "(2 second interval) - ON"
        Else
            btnAutoRefreshLog.BackColor = SystemColors.Control
            btnAutoRefreshLog.Text = "Auto-Refresh Server Call Log" & vbCrLf & "(2 second interval) - OFF"
        End If
        Timer1.Enabled = _AutoRefreshLog

        DisplayLog()

    End Sub

    Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick

        ' Only the length is compared, and _LastServerCallLogLength is updated only here, so the
        ' first tick after a manual redraw can still redraw once. The in-progress picture is
        ' refreshed on every tick either way.
        If __ServerCallLog.Length = _LastServerCallLogLength Then
            'no changes
        Else
            DisplayLog()
            _LastServerCallLogLength = __ServerCallLog.Length
        End If

        SetServerCallInProgressIndicator()

    End Sub

    Private Sub DisplayLog()
        Try
            ' In this single-line If, the caret move and scroll after the colons belong to the
            ' Else branch only, so jumping to the end, where the newest entries are, happens only
            ' in stored order.
            If qchkLatestOnTop.Checked Then qtbServerCallLog.Text = ReverseLog() Else qtbServerCallLog.Text = Replace(__ServerCallLog.ToString, vbNullChar, ";") : qtbServerCallLog.SelectionStart = qtbServerCallLog.Text.Length : qtbServerCallLog.ScrollToCaret() 'first time to make scrollbars
        Catch ex As Exception

        Finally
            ' Runs in Finally so the count label updates even when filling the text box fails.
            qlLogLength.Text = "&Log: Displaying " & Format(qtbServerCallLog.Text.Length, "#,##0") & " of " & Format(__ServerCallLog.Length, "#,##0") & " bytes"
        End Try

    End Sub

    Private Function ReverseLog() As String
        Dim sLog As String = ""
        Try
            ' Splits on CRLF, reverses the lines and joins them again; "a" CRLF "b" CRLF becomes
            ' the lines "a", "b" and "", so the result is CRLF "b" CRLF "a", with the trailing
            ' break moved to the front. On any exception an empty string is returned.
            Dim aFreshArray As String() = Split(Replace(__ServerCallLog.ToString, vbNullChar, ";"), vbCrLf)
            Dim aStaleArray(aFreshArray.Length - 1) As String
            For i As Integer = 0 To aFreshArray.Length - 1
                aStaleArray(aFreshArray.Length - 1 - i) = aFreshArray(i)
            Next
            sLog = Join(aStaleArray, vbCrLf)
        Catch ex As Exception
        End Try

        Return sLog

    End Function

    Private Sub btnClearServerCallLog_Click(sender As System.Object, e As System.EventArgs) Handles btnClearServerCallLog.Click
        ' Swaps in a new empty builder; the text box keeps the old text until the next DisplayLog,
        ' which the timer triggers when the new length differs from the last one it saw.
        __ServerCallLog = New System.Text.StringBuilder
    End Sub

    Private Sub qchkLatestOnTop_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles qchkLatestOnTop.CheckedChanged
        ' Redraws at once so the order change is visible without waiting for the timer.
        DisplayLog()
    End Sub

    Private Sub btnRefresh_Click(sender As System.Object, e As System.EventArgs) Handles btnRefresh.Click
        ' A manual redraw, which also refreshes the in-progress picture when auto-refresh is off.
        DisplayLog()
        SetServerCallInProgressIndicator()
    End Sub
End Class
