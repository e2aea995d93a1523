''' <summary>
''' Shows a small 16×16 icon beside a batch combo box that, on mouse hover, grows into a panel
''' listing the selected batch's metadata, then shrinks back when the mouse leaves. SetBatchCombo
''' attaches the combo, reads the saved expand direction for a setting name, places the control and
''' fills the text through CheckBatch. Combo selection and visibility events feed SetInfo and
''' UpdateText, which set qlBatchInfo's text. ShowInfo and HideInfo resize the control one pixel at
''' a time toward one of four corners, with SetAnchors keeping the icon pinned to the fixed corner.
''' A context menu lets the user pick the direction, and SetExpandDirection writes the choice back
''' to the matching stored setting.
''' </summary>
Public Class ucBatchInfoLabel
    Event DisplayStatus(ByVal msg As String)
    ''' <summary>
    ''' Stored settings use 0 UpRight, 1 UpLeft, 2 DownRight, 3 DownLeft, but SetBatchCombo and
    ''' SetExpandDirection convert with explicit Select blocks, so reordering these members would
    ''' not change the stored numbers.
    ''' </summary>
    Enum ExpandDirections
        UpRight
        UpLeft
        DownRight
        DownLeft
    End Enum
    ''' <summary>
    ''' Declared WithEvents so the SelectedIndexChanged and VisibleChanged handlers below attach as
    ''' soon as SetBatchCombo assigns a combo.
    ''' </summary>
    Private WithEvents _BatchCombo As TELTANORSystem.GUI.Controls.TELTANORComboBox  '      TELTANORCombo Control
    ''' <summary>
    ''' True between ShowInfo and HideInfo; UpdateText only resizes the control while this is set,
    ''' so text changes while collapsed wait for the next hover.
    ''' </summary>
    Dim _InfoShowing As Boolean                         'showing?
    ''' <summary>
    ''' Key such as "AP" or "PVImport" that picks which stored direction setting is read and
    ''' written; any other value leaves the direction unchanged and saves nothing.
    ''' </summary>
    Dim _DropSettingName As String                      'setting name
    ''' <summary>
    ''' Used until SetBatchCombo or the context menu changes it.
    ''' </summary>
    Dim _ExpandDirection As ExpandDirections = ExpandDirections.UpRight     'Expand direction
    ''' <summary>
    ''' Every Hide method snaps the control back to this point, so a control never passed to
    ''' SetLocation returns to (0,0) after its first hide.
    ''' </summary>
    Dim _loc As New Point(0, 0)                         'original location

    ''' <summary>
    ''' Hides the whole control when no batch environment is set up; otherwise starts collapsed to
    ''' the 16×16 icon in the top-left corner.
    ''' </summary>
    Private Sub ucBatchInfoLabel_Load(sender As Object, e As EventArgs) Handles Me.Load
        If _BatchData Is Nothing OrElse _BatchData.booEnvironmentSet = False Then
            Me.Visible = False
        Else
            Me.Size = New Size(16, 16)
            Me.picBatchInfo.Location = New Point(0, 0)
        End If
    End Sub
    ''' <summary>
    ''' Expands only when there is non-blank text, so hovering with no batch selected leaves the
    ''' icon small.
    ''' </summary>
    Private Sub picBatchInfo_MouseHover(sender As Object, e As EventArgs) Handles picBatchInfo.MouseHover
        If Trim(Me.qlBatchInfo.Text) <> "" Then
            Call ShowInfo()
        End If
    End Sub

    Private Sub picBatchInfo_MouseLeave(sender As Object, e As EventArgs) Handles picBatchInfo.MouseLeave
        Call HideInfo()
    End Sub
    ''' <summary>
    ''' Stores the point as well as moving there, because the Hide methods restore Location from
    ''' _loc after shrinking.
    ''' </summary>
    Friend Sub SetLocation(ByVal loc As Point)   'set my location on screen
        Try
            _loc = loc
            Me.Location = loc
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' With no metadata the text is cleared and the panel collapsed; otherwise six lines are built:
    ''' number, type, open date in short date form, status, district and year.
    ''' </summary>
    Private Sub SetInfo(Optional ByVal BMD As GlobalServerCalls.BatchMetaData = Nothing)
        Try
            If BMD Is Nothing Then
                Call UpdateText("")
                Call HideInfo()
            Else
                Call UpdateText("Batch " & BMD.BatchNumber & vbCrLf & "Type '" & _
                                        BMD.BatchType & "'" & vbCrLf & "Opened " & _
                                        BMD.BatchOpenDate.ToShortDateString & vbCrLf & "Status '" & _
                                        BMD.BatchStatus & "'" & vbCrLf & "District " & _
                                        BMD.District & vbCrLf & "Year " & BMD.Year)
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' _InfoShowing is cleared in Finally, so it turns False even if the resize throws.
    ''' </summary>
    Sub HideInfo()    'hide info based on direction
        Try
            Select Case _ExpandDirection
                Case ExpandDirections.DownLeft
                    Call HideInfoDownLeft()
                Case ExpandDirections.DownRight
                    Call HideInfoDownRight()
                Case ExpandDirections.UpLeft
                    Call HideInfoUpLeft()
                Case ExpandDirections.UpRight
                    Call HideInfoUpRight()
            End Select
        Catch ex As Exception
        Finally
            _InfoShowing = False
        End Try
    End Sub
    ''' <summary>
    ''' _InfoShowing is set True in Finally even when the Show method exits early on empty text, so
    ''' a later UpdateText with real text will expand the panel.
    ''' </summary>
    Sub ShowInfo()     'Show info based on direction
        Try
            Select Case _ExpandDirection

                Case ExpandDirections.DownLeft
                    Call ShowInfoDownLeft()
                Case ExpandDirections.DownRight
                    Call ShowInfoDownRight()
                Case ExpandDirections.UpLeft
                    Call ShowInfoUpLeft()
                Case ExpandDirections.UpRight
                    Call ShowInfoUpRight()
            End Select
        Catch ex As Exception
        Finally
            _InfoShowing = True
        End Try
    End Sub
    ''' <summary>
    ''' Grows upward by moving Top up as Height rises, and leftward by moving Left as Width rises,
    ''' so the bottom-right corner stays fixed. Example: at (300,200) with qlBatchInfo 120×80, the
    ''' first loop runs 64 steps to height 80 and Top 136 while also widening to 80; the second loop
    ''' adds 56 more, ending at width 136 and Left 180.
    ''' </summary>
    Private Sub ShowInfoUpLeft()    'show info up left
        Try
            If Me.qlBatchInfo.Text = "" Then Exit Sub
            ' Width is widened in the same pass so both sides grow together until either reaches
            ' its target; the next loop finishes any remaining width.
            While Me.Height < Me.qlBatchInfo.Height
                Me.Height += 1
                Me.Top -= 1
                ' The extra 16 pixels leave room for the icon beside the label.
                If Me.Width < Me.qlBatchInfo.Width + 16 Then
                    Me.Left -= 1
                    Me.Width += 1
                End If
            End While
            While Me.Width < Me.qlBatchInfo.Width + 16
                Me.Left -= 1
                Me.Width += 1
            End While
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Reverses ShowInfoUpLeft down to the 16-pixel floor, then forces location and size back to
    ''' the saved state so any drift from the stepwise moves is removed.
    ''' </summary>
    Private Sub HideInfoUpLeft()    'hide info up left
        Try
            While Me.Height > 16
                Me.Height -= 1
                Me.Top += 1
                If Me.Width > 16 Then
                    Me.Left += 1
                    Me.Width -= 1
                End If
            End While
            While Me.Width > 16
                Me.Left += 1
                Me.Width -= 1
            End While
            Me.Location = _loc
            Me.Size = New Size(16, 16)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Grows upward with the bottom-left corner fixed: Top moves with Height, while Left stays and
    ''' only Width increases.
    ''' </summary>
    Private Sub ShowInfoUpRight()   'show info up right
        Try
            If Me.qlBatchInfo.Text = "" Then Exit Sub
            While Me.Height < Me.qlBatchInfo.Height
                Me.Height += 1
                Me.Top -= 1
                If Me.Width < Me.qlBatchInfo.Width + 16 Then
                    Me.Width += 1
                End If
            End While
            While Me.Width < Me.qlBatchInfo.Width + 16
                Me.Width += 1
            End While
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Shrinks toward the bottom-left corner, moving Top down as Height falls, then resets to _loc
    ''' and 16×16.
    ''' </summary>
    Private Sub HideInfoUpRight()   'hode info up right
        Try
            While Me.Height > 16
                Me.Height -= 1
                Me.Top += 1
                If Me.Width > 16 Then
                    Me.Width -= 1
                End If
            End While
            While Me.Width > 16
                Me.Width -= 1
            End While
            Me.Location = _loc
            Me.Size = New Size(16, 16)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Grows down and right from a fixed top-left corner, so only Height and Width change and the
    ''' position stays put.
    ''' </summary>
    Private Sub ShowInfoDownRight()   'show info down right
        Try
            If Me.qlBatchInfo.Text = "" Then Exit Sub
            While Me.Height < Me.qlBatchInfo.Height
                Me.Height += 1
                If Me.Width < Me.qlBatchInfo.Width + 16 Then
                    Me.Width += 1
                End If
            End While
            While Me.Width < Me.qlBatchInfo.Width + 16
                Me.Width += 1
            End While
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Shrinks toward the top-left corner by reducing Height and Width only, then restores _loc and
    ''' the 16×16 size.
    ''' </summary>
    Private Sub HideInfoDownRight()   'hide info down right
        Try
            While Me.Height > 16
                Me.Height -= 1
                If Me.Width > 16 Then
                    Me.Width -= 1
                End If
            End While
            While Me.Width > 16
                Me.Width -= 1
            End While
            Me.Location = _loc
            Me.Size = New Size(16, 16)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Grows downward with the top-right corner fixed: Left moves left by one for each pixel of
    ''' added Width.
    ''' </summary>
    Private Sub ShowInfoDownLeft()   'show info down left
        Try
            If Me.qlBatchInfo.Text = "" Then Exit Sub
            While Me.Height < Me.qlBatchInfo.Height
                Me.Height += 1
                If Me.Width < Me.qlBatchInfo.Width + 16 Then
                    Me.Left -= 1
                    Me.Width += 1
                End If
            End While
            While Me.Width < Me.qlBatchInfo.Width + 16
                Me.Left -= 1
                Me.Width += 1
            End While
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Shrinks toward the top-right corner, moving Left right as Width falls, then restores _loc
    ''' and the 16×16 size.
    ''' </summary>
    Private Sub HideInfoDownLeft()   'hide info down left
        Try
            While Me.Height > 16
                Me.Height -= 1
                If Me.Width > 16 Then
                    Me.Left += 1
                    Me.Width -= 1
                End If
            End While
            While Me.Width > 16
                Me.Left += 1
                Me.Width -= 1
            End While
            Me.Location = _loc
            Me.Size = New Size(16, 16)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' The two Try blocks are separate so that a failure while reading the stored direction still
    ''' lets the combo be attached, positioned and checked.
    ''' </summary>
    Sub SetBatchCombo(ByVal qcb As TELTANORSystem.GUI.Controls.TELTANORComboBox, ByRef DropSettingName As String, Optional ByVal AutoLocate As Boolean = True)
        _DropSettingName = DropSettingName
        Try

            ' Each stored value 0 to 3 maps to a direction; an out-of-range value falls back to
            ' DownRight for "AP" and UpRight for every other name.
            Select Case _DropSettingName
                Case "AP"
                    Select Case SettingsBatchInfoDropAP
                        Case 0
                            _ExpandDirection = ExpandDirections.UpRight
                        Case 1
                            _ExpandDirection = ExpandDirections.UpLeft
                        Case 2
                            _ExpandDirection = ExpandDirections.DownRight
                        Case 3
                            _ExpandDirection = ExpandDirections.DownLeft
                        Case Else
                            _ExpandDirection = ExpandDirections.DownRight
                    End Select
                Case "CL"
                    Select Case SettingsBatchInfoDropCL
                        Case 0
                            _ExpandDirection = ExpandDirections.UpRight
                        Case 1
                            _ExpandDirection = ExpandDirections.UpLeft
                        Case 2
                            _ExpandDirection = ExpandDirections.DownRight
                        Case 3
                            _ExpandDirection = ExpandDirections.DownLeft
                        Case Else
                            _ExpandDirection = ExpandDirections.UpRight
                    End Select
                Case "CM"
                    Select Case SettingsBatchInfoDropCM
                        Case 0
                            _ExpandDirection = ExpandDirections.UpRight
                        Case 1
                            _ExpandDirection = ExpandDirections.UpLeft
                        Case 2
                            _ExpandDirection = ExpandDirections.DownRight
                        Case 3
                            _ExpandDirection = ExpandDirections.DownLeft
                        Case Else
                            _ExpandDirection = ExpandDirections.UpRight
                    End Select
                Case "LB"
                    Select Case SettingsBatchInfoDropLB
                        Case 0
                            _ExpandDirection = ExpandDirections.UpRight
                        Case 1
                            _ExpandDirection = ExpandDirections.UpLeft
                        Case 2
                            _ExpandDirection = ExpandDirections.DownRight
                        Case 3
                            _ExpandDirection = ExpandDirections.DownLeft
                        Case Else
                            _ExpandDirection = ExpandDirections.UpRight
                    End Select
                Case "PO"
                    Select Case SettingsBatchInfoDropPO
                        Case 0
                            _ExpandDirection = ExpandDirections.UpRight
                        Case 1
                            _ExpandDirection = ExpandDirections.UpLeft
                        Case 2
                            _ExpandDirection = ExpandDirections.DownRight
                        Case 3
                            _ExpandDirection = ExpandDirections.DownLeft
                        Case Else
                            _ExpandDirection = ExpandDirections.UpRight
                    End Select
                Case "PV"
                    Select Case SettingsBatchInfoDropPV
                        Case 0
                            _ExpandDirection = ExpandDirections.UpRight
                        Case 1
                            _ExpandDirection = ExpandDirections.UpLeft
                        Case 2
                            _ExpandDirection = ExpandDirections.DownRight
                        Case 3
                            _ExpandDirection = ExpandDirections.DownLeft
                        Case Else
                            _ExpandDirection = ExpandDirections.UpRight
                    End Select
                Case "PVImport"
                    Select Case SettingsBatchInfoDropPVImport
                        Case 0
                            _ExpandDirection = ExpandDirections.UpRight
                        Case 1
                            _ExpandDirection = ExpandDirections.UpLeft
                        Case 2
                            _ExpandDirection = ExpandDirections.DownRight
                        Case 3
                            _ExpandDirection = ExpandDirections.DownLeft
                        Case Else
                            _ExpandDirection = ExpandDirections.UpRight
                    End Select
                Case "RC"
                    Select Case SettingsBatchInfoDropRC
                        Case 0
                            _ExpandDirection = ExpandDirections.UpRight
                        Case 1
                            _ExpandDirection = ExpandDirections.UpLeft
                        Case 2
                            _ExpandDirection = ExpandDirections.DownRight
                        Case 3
                            _ExpandDirection = ExpandDirections.DownLeft
                        Case Else
                            _ExpandDirection = ExpandDirections.UpRight
                    End Select
                Case "RCIncrease"
                    Select Case SettingsBatchInfoDropRCIncrease
                        Case 0
                            _ExpandDirection = ExpandDirections.UpRight
                        Case 1
                            _ExpandDirection = ExpandDirections.UpLeft
                        Case 2
                            _ExpandDirection = ExpandDirections.DownRight
                        Case 3
                            _ExpandDirection = ExpandDirections.DownLeft
                        Case Else
                            _ExpandDirection = ExpandDirections.UpRight
                    End Select
                Case "TC"
                    Select Case SettingsBatchInfoDropTC
                        Case 0
                            _ExpandDirection = ExpandDirections.UpRight
                        Case 1
                            _ExpandDirection = ExpandDirections.UpLeft
                        Case 2
                            _ExpandDirection = ExpandDirections.DownRight
                        Case 3
                            _ExpandDirection = ExpandDirections.DownLeft
                        Case Else
                            _ExpandDirection = ExpandDirections.UpRight
                    End Select
            End Select
        Catch ex As Exception

        End Try

        Try

            ' Assigning the WithEvents field hooks this control to the combo's events from here
            ' on.
            _BatchCombo = qcb
            If AutoLocate Then
                ' Places the icon just right of the combo, top-aligned with it; for example a
                ' combo at Left 10 and Width 150 puts the icon at x 160.
                Call SetLocation(New Point(qcb.Left + qcb.Width, qcb.Top))
            End If
            ' Anchors are set before CheckBatch so that any resize it triggers keeps the icon in
            ' the right corner.
            Call SetAnchors()
            Call CheckBatch()
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Only reacts while the combo is visible; the item tag at the selected index is cast to batch
    ''' metadata, and if that cast or SetInfo fails the inner Catch leaves the previous text in
    ''' place.
    ''' </summary>
    Private Sub _BatchCombo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles _BatchCombo.SelectedIndexChanged
        Try
            With _BatchCombo
                If .Visible Then
                    If .SelectedIndex >= 0 Then
                        Try
                            Dim b As GlobalServerCalls.BatchMetaData = .ListItemTag(.SelectedIndex)
                            Call SetInfo(b)
                        Catch ex As Exception
                        End Try

                    Else
                        ' No selection (index -1) clears the text, which collapses the panel if it
                        ' is showing.
                        Call UpdateText("")
                    End If
                End If
            End With
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Keeps this control's visibility in step with the combo, then refreshes the text for the new
    ''' state.
    ''' </summary>
    Private Sub _BatchCombo_VisibleChanged(sender As Object, e As EventArgs) Handles _BatchCombo.VisibleChanged
        Try
            Me.Visible = _BatchCombo.Visible
            Call CheckBatch()
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Brings the text into line with the current combo: cleared when none is attached, it is
    ''' hidden or nothing is selected; otherwise the selection handler is called directly to reuse
    ''' its logic.
    ''' </summary>
    Private Sub CheckBatch()
        Try
            If _BatchCombo Is Nothing Then
                Call UpdateText("")
            ElseIf _BatchCombo.Visible Then
                If _BatchCombo.SelectedIndex < 0 Then
                    Call UpdateText("")
                Else
                    Call _BatchCombo_SelectedIndexChanged(Nothing, New EventArgs)
                End If
            Else
                Call UpdateText("")
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Changing text while expanded re-runs ShowInfo or HideInfo so the panel grows or collapses to
    ''' fit; while collapsed only the text is stored.
    ''' </summary>
    Private Sub UpdateText(ByVal s As String)   'change text
        Me.qlBatchInfo.Text = s
        If _InfoShowing Then
            If Trim(s) <> "" Then
                Call ShowInfo()
            Else
                Call HideInfo()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Reads the context-menu checks, tested in the order DownLeft, DownRight, UpLeft, UpRight so
    ''' the first checked item wins; if none is checked the current direction is kept.
    ''' </summary>
    Sub SetExpandDirection()

        Try
            Select Case True
                Case Me.tscmDownLeft.Checked
                    _ExpandDirection = ExpandDirections.DownLeft
                Case Me.tscmDownRight.Checked
                    _ExpandDirection = ExpandDirections.DownRight
                Case Me.tscmUpLeft.Checked
                    _ExpandDirection = ExpandDirections.UpLeft
                Case Me.tscmUpRight.Checked
                    _ExpandDirection = ExpandDirections.UpRight
            End Select
            ' Re-anchors immediately so the next expand keeps the icon pinned in the newly chosen
            ' corner.
            Call SetAnchors()
        Catch ex As Exception

        End Try
        Try
            ' Converts back with the same 0 to 3 mapping SetBatchCombo reads, so a saved choice is
            ' restored the next time the combo is attached.
            Dim i As Integer = 0
            Select Case _ExpandDirection
                Case ExpandDirections.UpRight
                    i = 0
                Case ExpandDirections.UpLeft
                    i = 1
                Case ExpandDirections.DownRight
                    i = 2
                Case ExpandDirections.DownLeft
                    i = 3
            End Select
            Select Case _DropSettingName
                Case "AP"
                    SettingsBatchInfoDropAP = i
                Case "CL"
                    SettingsBatchInfoDropCL = i
                Case "CM"
                    SettingsBatchInfoDropCM = i
                Case "LB"
                    SettingsBatchInfoDropLB = i
                Case "PO"
                    SettingsBatchInfoDropPO = i
                Case "PV"
                    SettingsBatchInfoDropPV = i
                Case "PVImport"
                    SettingsBatchInfoDropPVImport = i
                Case "RC"
                    SettingsBatchInfoDropRC = i
                Case "RCIncrease"
                    SettingsBatchInfoDropRCIncrease = i
                Case "TC"
                    SettingsBatchInfoDropTC = i
            End Select
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Guard set while code, not the user, changes menu check states, so the CheckStateChanged
    ''' handlers return at once instead of re-entering each other.
    ''' </summary>
    Private _MyCheckChanging As Boolean
    ''' <summary>
    ''' Before the menu shows, checks exactly one item to match the current direction, with the
    ''' guard stopping this from saving anything.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening

        _MyCheckChanging = True
        Select Case _ExpandDirection
            Case ExpandDirections.DownLeft
                Me.tscmDownLeft.Checked = True
                Me.tscmDownRight.Checked = False
                Me.tscmUpLeft.Checked = False
                Me.tscmUpRight.Checked = False
            Case ExpandDirections.DownRight
                Me.tscmDownLeft.Checked = False
                Me.tscmDownRight.Checked = True
                Me.tscmUpLeft.Checked = False
                Me.tscmUpRight.Checked = False
            Case ExpandDirections.UpLeft
                Me.tscmDownLeft.Checked = False
                Me.tscmDownRight.Checked = False
                Me.tscmUpLeft.Checked = True
                Me.tscmUpRight.Checked = False
            Case ExpandDirections.UpRight
                Me.tscmDownLeft.Checked = False
                Me.tscmDownRight.Checked = False
                Me.tscmUpLeft.Checked = False
                Me.tscmUpRight.Checked = True
        End Select
        _MyCheckChanging = False

    End Sub
    ''' <summary>
    ''' Ignores unchecks, clears the other three items under the guard so they behave like radio
    ''' buttons, then commits the choice through SetExpandDirection.
    ''' </summary>
    Private Sub tscmDownLeft_CheckStateChanged(sender As Object, e As EventArgs) Handles tscmDownLeft.CheckStateChanged
        Try
            If _MyCheckChanging = True Then Exit Sub
            If Me.tscmDownLeft.Checked = False Then Exit Sub
            _MyCheckChanging = True
            Me.tscmUpRight.Checked = False
            Me.tscmUpLeft.Checked = False
            Me.tscmDownRight.Checked = False
            _MyCheckChanging = False
            Call SetExpandDirection()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Same radio-style handling as the DownLeft item, committing DownRight.
    ''' </summary>
    Private Sub tscmDownRight_CheckStateChanged(sender As Object, e As EventArgs) Handles tscmDownRight.CheckStateChanged
        Try
            If _MyCheckChanging = True Then Exit Sub
            If Me.tscmDownRight.Checked = False Then Exit Sub
            _MyCheckChanging = True
            Me.tscmUpRight.Checked = False
            Me.tscmUpLeft.Checked = False
            Me.tscmDownLeft.Checked = False
            _MyCheckChanging = False
            Call SetExpandDirection()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Same radio-style handling, committing UpLeft.
    ''' </summary>
    Private Sub tscmUpLeft_CheckStateChanged(sender As Object, e As EventArgs) Handles tscmUpLeft.CheckStateChanged
        Try
            If _MyCheckChanging = True Then Exit Sub
            If Me.tscmUpLeft.Checked = False Then Exit Sub
            _MyCheckChanging = True
            Me.tscmUpRight.Checked = False
            Me.tscmDownLeft.Checked = False
            Me.tscmDownRight.Checked = False
            _MyCheckChanging = False
            Call SetExpandDirection()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Same radio-style handling, committing UpRight.
    ''' </summary>
    Private Sub tscmUpRight_CheckStateChanged(sender As Object, e As EventArgs) Handles tscmUpRight.CheckStateChanged
        Try
            If _MyCheckChanging = True Then Exit Sub
            If Me.tscmUpRight.Checked = False Then Exit Sub
            _MyCheckChanging = True
            Me.tscmDownLeft.Checked = False
            Me.tscmUpLeft.Checked = False
            Me.tscmDownRight.Checked = False
            _MyCheckChanging = False
            Call SetExpandDirection()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Left-expanding directions put the label at x 0 and anchor the icon to the right edge;
    ''' right-expanding ones put the label at x 16, after the icon, and anchor it left. Up
    ''' directions anchor to the bottom and down directions to the top, so as the control resizes
    ''' the icon stays in the fixed corner that the Show and Hide methods hold still.
    ''' </summary>
    Private Sub SetAnchors()
        Try
            Select Case _ExpandDirection
                Case ExpandDirections.UpLeft
                    qlBatchInfo.Left = 0
                    picBatchInfo.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
                Case ExpandDirections.UpRight
                    qlBatchInfo.Left = 16
                    picBatchInfo.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
                Case ExpandDirections.DownLeft
                    qlBatchInfo.Left = 0
                    picBatchInfo.Anchor = AnchorStyles.Top Or AnchorStyles.Right
                Case ExpandDirections.DownRight
                    qlBatchInfo.Left = 16
                    picBatchInfo.Anchor = AnchorStyles.Top Or AnchorStyles.Left
            End Select
        Catch ex As Exception

        End Try
    End Sub


End Class
