' Shows a modal message dialog that stands in for the standard message box, with its own button
' captions, an optional extra OK-style button, an optional background image and an icon. ShowMsg
' records which button set is in use, lays out and sizes the form, shows it modally and returns
' the form's DialogResult. While the dialog is open, each button's KeyUp handler sends Ctrl+C to
' CopyText, Ctrl+S to Say, and plain letter or digit keys to ClickButton. ClickButton depends on
' showingbuttons and on the button captions that ShowMsg set, so ShowMsg must run before any key
' handling.
Imports System.Text
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORNetControls

Friend Class MessageBoxCustom

    ''' <summary>
    ''' Button set passed to the most recent ShowMsg call. ClickButton reads it to decide which
    ''' captions to scan for a hotkey letter, so it must be set before the dialog is shown.
    ''' </summary>
    Private showingbuttons As MessageBoxButtons

    ''' <summary>
    ''' Every optional argument has a default, so a call with only text gives an OK-only dialog with
    ''' no icon. The layout keeps a 30-pixel margin on the right and a 10-pixel gap between buttons.
    ''' The form only grows to fit its content; it is never made narrower than its current width.
    ''' </summary>
    Friend Function ShowMsg(ByVal text As String, Optional ByVal caption As String = "", Optional ByVal buttons As MessageBoxButtons = MessageBoxButtons.OK, Optional ByVal icon As MessageBoxIcon = MessageBoxIcon.None,
                            Optional ByVal defaultButton As MessageBoxDefaultButton = MessageBoxDefaultButton.Button1, Optional ByVal OKButtonText As String = "OK", Optional ByVal YesButtonText As String = "Yes",
                            Optional ByVal NoButtonText As String = "No", Optional ByVal CancelButtonText As String = "Cancel", Optional ByVal AbortButtonText As String = "Abort",
                            Optional ByVal RetryButtonText As String = "Retry", Optional ByVal IgnoreButtonText As String = "Ignore", Optional ByVal minimumWidth As Integer = 0, Optional ByVal backgroundImagery As Image = Nothing, Optional ByVal alignText As HorizontalAlignment = HorizontalAlignment.Left, Optional ByVal UseAdditionalOKButton As Boolean = False, Optional ByVal AdditionalOKButtonText As String = "OK", Optional ByVal AdditionalOKButtonPosition As Integer = 0) As System.Windows.Forms.DialogResult

        Dim requiredWidth As Integer
        ' Stored first because ClickButton reads this field once the dialog is on screen.
        showingbuttons = buttons
        TextBox1.TextAlign = alignText

        ' A zero or negative minimumWidth is ignored, and a minimum below the current width leaves
        ' the width unchanged.
        If minimumWidth > 0 Then
            If Me.Width < minimumWidth Then
                Me.Width = minimumWidth
            End If
        End If
        ' Any exception from setting the image is caught and discarded, and the dialog is shown
        ' without it.
        If backgroundImagery IsNot Nothing Then
            Try
                Me.BackgroundImage = backgroundImagery
            Catch ex As Exception

            End Try
        End If
        ' An empty caption falls back to ApplicationFriendlyName, so the title bar is filled even
        ' when the caller gives no caption.
        If caption = "" Then caption = ApplicationFriendlyName
        Me.Text = caption
        ' The font is set before the text is measured further down, so the measured size matches
        ' what is drawn.
        TextBox1.Font = System.Drawing.SystemFonts.MessageBoxFont
        TextBox1.Text = text
        ' These captions are also where ClickButton reads hotkey letters from, using the character
        ' after "&" or else the first character.
        OK.Text = OKButtonText
        Yes.Text = YesButtonText
        No.Text = NoButtonText
        Cancel.Text = CancelButtonText
        Abort.Text = AbortButtonText
        Retry.Text = RetryButtonText
        Ignore.Text = IgnoreButtonText
        ' Each case widens the form to fit its buttons plus 100 pixels, then places the buttons
        ' from right to left. For example, with three 75-pixel buttons on a 300-pixel form, the
        ' required width is 325, so the form becomes 325. Ignore then sits at 220, Retry at 135
        ' and Abort at 50.
        Select Case buttons
            Case MessageBoxButtons.AbortRetryIgnore
                requiredWidth = Abort.Width + Retry.Width + Ignore.Width + 100
                If requiredWidth > Me.Width Then
                    Me.Width = requiredWidth
                End If
                Ignore.Left = Me.Width - Ignore.Width - 30
                Retry.Left = Ignore.Left - Retry.Width - 10
                Abort.Left = Retry.Left - Abort.Width - 10
                Abort.Visible = True
                Retry.Visible = True
                Ignore.Visible = True
                ' Button1 to Button3 choose the button that Enter presses. Any other value leaves
                ' no accept button.
                Select Case defaultButton
                    Case MessageBoxDefaultButton.Button1
                        Me.AcceptButton = Abort
                    Case MessageBoxDefaultButton.Button2
                        Me.AcceptButton = Retry
                    Case MessageBoxDefaultButton.Button3
                        Me.AcceptButton = Ignore
                    Case Else
                        Me.AcceptButton = Nothing
                End Select
                ' With no cancel button, Escape does not press any of the three buttons.
                Me.CancelButton = Nothing
            Case MessageBoxButtons.OK
                ' Example: with a 75-pixel OK on a 300-pixel form, 175 fits, so the width stays
                ' 300 and OK.Left becomes 195.
                requiredWidth = OK.Width + 100
                If requiredWidth > Me.Width Then
                    Me.Width = requiredWidth
                End If
                OK.Left = Me.Width - OK.Width - 30
                OK.Visible = True
                Me.AcceptButton = OK
                ' OK is both the accept and the cancel button, so Enter and Escape both press it.
                Me.CancelButton = OK
            Case MessageBoxButtons.OKCancel
                requiredWidth = OK.Width + Cancel.Width + 100
                If requiredWidth > Me.Width Then
                    Me.Width = requiredWidth
                End If
                ' Cancel is placed first at the right edge, and OK is placed relative to Cancel.
                ' With 75-pixel buttons on a 300-pixel form, Cancel goes to 195 and OK to 110.
                Cancel.Left = Me.Width - Cancel.Width - 30
                OK.Left = Cancel.Left - OK.Width - 10
                OK.Visible = True
                Cancel.Visible = True
                Select Case defaultButton
                    Case MessageBoxDefaultButton.Button1
                        Me.AcceptButton = OK
                    Case MessageBoxDefaultButton.Button2
                        Me.AcceptButton = Cancel
                    ' Any default other than Button2 falls back to OK, so this set always has an
                    ' accept button.
                    Case Else
                        Me.AcceptButton = OK
                End Select
                Me.CancelButton = Cancel
            Case MessageBoxButtons.RetryCancel
                requiredWidth = Retry.Width + Cancel.Width + 100
                If requiredWidth > Me.Width Then
                    Me.Width = requiredWidth
                End If
                Cancel.Left = Me.Width - Cancel.Width - 30
                Retry.Left = Cancel.Left - Retry.Width - 10
                Retry.Visible = True
                Cancel.Visible = True
                Select Case defaultButton
                    Case MessageBoxDefaultButton.Button1
                        Me.AcceptButton = Retry
                    Case MessageBoxDefaultButton.Button2
                        Me.AcceptButton = Cancel
                    ' Unlike OKCancel, a default beyond Button2 leaves no accept button here.
                    Case Else
                        Me.AcceptButton = Nothing
                End Select
                Me.CancelButton = Cancel
            Case MessageBoxButtons.YesNoCancel
                requiredWidth = Yes.Width + No.Width + Cancel.Width + 100
                If requiredWidth > Me.Width Then
                    Me.Width = requiredWidth
                End If
                ' The extra button is laid out only for YesNoCancel; with any other button set,
                ' UseAdditionalOKButton and its text and position arguments have no effect. The
                ' width check keeps 60 pixels beyond the buttons plus 60. Example: four 75-pixel
                ' buttons need 360; on a 400-pixel form, 360 is more than 340, so the width
                ' becomes 420.
                If UseAdditionalOKButton = True Then
                    requiredWidth = Cancel.Width + No.Width + Yes.Width + Additional.Width + 60
                    If requiredWidth > Me.Width - 60 Then
                        Me.Width = requiredWidth + 60
                    End If
                    Additional.Text = AdditionalOKButtonText
                    ' Positions 1 to 3 place the extra button to the left of Cancel. Any other
                    ' value, including the default of 0, puts it at the far right.
                    Select Case AdditionalOKButtonPosition
                        Case 1
                            ' Position 1 - Additional, Yes, No, Cancel Left to Right
                            Cancel.Left = Me.Width - Cancel.Width - 30
                            No.Left = Cancel.Left - No.Width - 10
                            Yes.Left = No.Left - Yes.Width - 10
                            Additional.Left = Yes.Left - Additional.Width - 10
                        Case 2
                            ' Position 2 : Yes, Additional, No, Cancel
                            Cancel.Left = Me.Width - Cancel.Width - 30
                            No.Left = Cancel.Left - No.Width - 10
                            Additional.Left = No.Left - Additional.Width - 10
                            Yes.Left = Additional.Left - Yes.Width - 10
                        Case 3
                            ' Position 3 : Yes, No, Additional, Cancel
                            Cancel.Left = Me.Width - Cancel.Width - 30
                            Additional.Left = Cancel.Left - Additional.Width - 10
                            No.Left = Additional.Left - No.Width - 10
                            Yes.Left = No.Left - Yes.Width - 10
                        Case Else
                            ' Position 4: Yes, No, Cancel, Additional
                            Additional.Left = Me.Width - Additional.Width - 30
                            Cancel.Left = Additional.Left - Cancel.Width - 10
                            No.Left = Cancel.Left - No.Width - 10
                            Yes.Left = No.Left - Yes.Width - 10
                    End Select


                    Yes.Visible = True
                    No.Visible = True
                    Cancel.Visible = True
                    Additional.Visible = True
                Else
                    Cancel.Left = Me.Width - Cancel.Width - 30
                    No.Left = Cancel.Left - No.Width - 10
                    Yes.Left = No.Left - Yes.Width - 10
                    Yes.Visible = True
                    No.Visible = True
                    Cancel.Visible = True
                End If
                ' Button1 to Button3 map to Yes, No and Cancel. Any other default makes the extra
                ' button the accept button if it is shown, and otherwise leaves none.
                Select Case defaultButton
                    Case MessageBoxDefaultButton.Button1
                        Me.AcceptButton = Yes
                    Case MessageBoxDefaultButton.Button2
                        Me.AcceptButton = No
                    Case MessageBoxDefaultButton.Button3
                        Me.AcceptButton = Cancel
                    Case Else
                        If UseAdditionalOKButton = True Then
                            Me.AcceptButton = Additional
                        Else
                            Me.AcceptButton = Nothing
                        End If
                End Select
                ' Escape presses Cancel even when the extra button is in use.
                Me.CancelButton = Cancel
            Case MessageBoxButtons.YesNo
                requiredWidth = Yes.Width + No.Width + 100
                If requiredWidth > Me.Width Then
                    Me.Width = requiredWidth
                End If
                No.Left = Me.Width - No.Width - 30
                Yes.Left = No.Left - Yes.Width - 10
                Yes.Visible = True
                No.Visible = True
                Select Case defaultButton
                    Case MessageBoxDefaultButton.Button1
                        Me.AcceptButton = Yes
                    Case MessageBoxDefaultButton.Button2
                        Me.AcceptButton = No
                    Case Else
                        Me.AcceptButton = Nothing
                End Select
                ' YesNo has no cancel button, so Escape does not choose Yes or No.
                Me.CancelButton = Nothing
        End Select
        ' GetIcon returns Nothing for None and for unknown values, which leaves the picture box
        ' empty.
        PictureBox1.Image = GetIcon(icon)
        ' With no icon, the text moves left into the icon's space. Otherwise it starts 7 pixels to
        ' the right of the picture box.
        If icon = MessageBoxIcon.None Then
            TextBox1.Left = PictureBox1.Left
        Else
            TextBox1.Left = PictureBox1.Left + PictureBox1.Width + 7
        End If
        ' The text box first fills the space from its left edge to 30 pixels short of the form's
        ' right edge.
        TextBox1.Width = Me.Width - TextBox1.Left - 30
        Dim textSize As Size
        ' MeasureString is given no layout width, so the text wraps only at its own line breaks.
        ' The measured width is therefore that of the longest line.
        Using g = TextBox1.CreateGraphics()
            textSize = g.MeasureString(TextBox1.Text, TextBox1.Font).ToSize
        End Using
        Dim required_height = textSize.Height
        ' From here, requiredWidth holds the larger of the button-row width and the text width
        ' plus the text box's horizontal padding.
        If textSize.Width + TextBox1.Padding.Horizontal > requiredWidth Then
            requiredWidth = textSize.Width + TextBox1.Padding.Horizontal
        End If
        ' The width is capped at 1092 pixels, so a very long line can make the dialog at most that
        ' wide for the text.
        If requiredWidth > 1092 Then
            requiredWidth = 1092
        End If
        ' When the text needs more than the box's current width less 10, the box is widened to the
        ' required width plus 20, and the height gains the vertical padding plus 5. Example: with
        ' a 900-pixel text, padding 0 and a 240-pixel box, the box becomes 920 wide.
        If requiredWidth + 10 > TextBox1.Width Then
            Dim lines As Integer = CInt(Math.Ceiling(requiredWidth / TextBox1.Width))

            required_height += (TextBox1.Padding.Vertical + 5)
            TextBox1.Width = requiredWidth + 20
        End If
        ' The form is widened to hold the enlarged text box plus a 22-pixel right margin.
        If TextBox1.Left + TextBox1.Width + 22 > Me.Width Then
            Me.Width = TextBox1.Left + TextBox1.Width + 22

        End If
        ' The text box is kept at least as tall as the picture box, plus 10, so a one-line message
        ' still lines up with the icon.
        If required_height > PictureBox1.Height Then
            TextBox1.Height = required_height + 10
        Else
            TextBox1.Height = PictureBox1.Height + 10
        End If
        ' The form height stacks the text box, one button height and 70 pixels of chrome and
        ' spacing. Example: a text box at top 20 with height 60 and 23-pixel buttons give 173.
        Me.Height = TextBox1.Top + TextBox1.Height + OK.Height + 70

        ' My.Computer.Screen is the primary screen, so the dialog is never taller than that
        ' screen's working area.
        If Me.Height > My.Computer.Screen.WorkingArea.Height Then Me.Height = My.Computer.Screen.WorkingArea.Height

        ' Every button shares one row 50 pixels above the form's bottom edge, including buttons
        ' that are not visible. Continuing the example, 173 - 23 - 50 gives 100.
        Dim buttonTop = Me.Height - OK.Height - 50
        OK.Top = buttonTop
        Yes.Top = buttonTop
        No.Top = buttonTop
        Cancel.Top = buttonTop
        Abort.Top = buttonTop
        Retry.Top = buttonTop
        Ignore.Top = buttonTop
        Additional.Top = buttonTop
        ' This only applies when the height was clamped to the screen: the text box is shortened
        ' so it ends 5 pixels above the buttons instead of overlapping them.
        If TextBox1.Top + TextBox1.Height + 5 > buttonTop Then
            TextBox1.Height = buttonTop - TextBox1.Top - 5
        End If
        ' Drawing the accept button as the default before showing makes it look like the Enter
        ' target from the start.
        If Me.AcceptButton IsNot Nothing Then Me.AcceptButton.NotifyDefault(True)
        ' The call blocks until the form closes. The value returned is the form's DialogResult at
        ' that moment; Additional_Click sets it to OK.
        ShowDialog()
        Return DialogResult
    End Function
    ''' <summary>
    ''' The Hand and Stop values of MessageBoxIcon share Error's value, Information shares
    ''' Asterisk's and Warning shares Exclamation's, so every named icon maps to a system bitmap
    ''' except None. ToBitmap builds a new bitmap on each call.
    ''' </summary>
    Private Function GetIcon(ByVal messageIcon As MessageBoxIcon) As Image
        Select Case messageIcon
            Case MessageBoxIcon.Asterisk
                Return SystemIcons.Asterisk.ToBitmap
            Case MessageBoxIcon.Error
                Return SystemIcons.Error.ToBitmap
            Case MessageBoxIcon.Exclamation
                Return SystemIcons.Exclamation.ToBitmap
            Case MessageBoxIcon.None
                Return Nothing
            Case MessageBoxIcon.Question
                Return SystemIcons.Question.ToBitmap
            Case Else
                Return Nothing
        End Select

    End Function

    ''' <summary>
    ''' Turning the timer off first makes each enabling produce a single tick. DoEvents lets pending
    ''' messages run before focus is moved to whichever button is the accept button.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        System.Windows.Forms.Application.DoEvents()

        If Me.AcceptButton IsNot Nothing Then
            If Me.AcceptButton Is OK Then
                OK.Focus()
            ElseIf Me.AcceptButton Is Yes Then
                Yes.Focus()
            ElseIf Me.AcceptButton Is No Then
                No.Focus()
            ElseIf Me.AcceptButton Is Cancel Then
                Cancel.Focus()
            ElseIf Me.AcceptButton Is Abort Then
                Abort.Focus()
            ElseIf Me.AcceptButton Is Retry Then
                Retry.Focus()
            ElseIf Me.AcceptButton Is Ignore Then
                Ignore.Focus()
            ElseIf Additional.Visible AndAlso Me.AcceptButton Is Additional Then
                Additional.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Ctrl+C copies the caption and message, and Ctrl+S reads the message aloud. Other keys with
    ''' no modifier go to ClickButton. Enter, Escape, Space and F1 to F12 are left out, which leaves
    ''' them to the accept button, the cancel button and the focused button's own handling.
    ''' </summary>
    Private Sub No_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles No.KeyUp
        If e.Control AndAlso e.KeyCode = Keys.C Then
            CopyText()
        ElseIf e.Control AndAlso e.KeyCode = Keys.S Then
            Say(TextBox1.Text)
        ElseIf e.Alt = False AndAlso e.Control = False AndAlso e.Shift = False Then
            If e.KeyCode <> Keys.Enter AndAlso e.KeyCode <> Keys.Escape AndAlso e.KeyCode <> Keys.Space AndAlso e.KeyCode <> Keys.F1 AndAlso e.KeyCode <> Keys.F2 AndAlso e.KeyCode <> Keys.F3 AndAlso e.KeyCode <> Keys.F4 AndAlso e.KeyCode <> Keys.F5 AndAlso e.KeyCode <> Keys.F6 AndAlso e.KeyCode <> Keys.F7 AndAlso e.KeyCode <> Keys.F8 AndAlso e.KeyCode <> Keys.F9 AndAlso e.KeyCode <> Keys.F10 AndAlso e.KeyCode <> Keys.F11 AndAlso e.KeyCode <> Keys.F12 Then
                ClickButton(e.KeyCode)
            End If

        End If


    End Sub
    ''' <summary>
    ''' Same key dispatch as No_KeyUp. Each button needs its own handler because only the focused
    ''' button receives the KeyUp.
    ''' </summary>
    Private Sub Abort_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Abort.KeyUp

        If e.Control AndAlso e.KeyCode = Keys.C Then
            CopyText()
        ElseIf e.Control AndAlso e.KeyCode = Keys.S Then
            Say(TextBox1.Text)
        ElseIf e.Alt = False AndAlso e.Control = False AndAlso e.Shift = False Then
            If e.KeyCode <> Keys.Enter AndAlso e.KeyCode <> Keys.Escape AndAlso e.KeyCode <> Keys.Space AndAlso e.KeyCode <> Keys.F1 AndAlso e.KeyCode <> Keys.F2 AndAlso e.KeyCode <> Keys.F3 AndAlso e.KeyCode <> Keys.F4 AndAlso e.KeyCode <> Keys.F5 AndAlso e.KeyCode <> Keys.F6 AndAlso e.KeyCode <> Keys.F7 AndAlso e.KeyCode <> Keys.F8 AndAlso e.KeyCode <> Keys.F9 AndAlso e.KeyCode <> Keys.F10 AndAlso e.KeyCode <> Keys.F11 AndAlso e.KeyCode <> Keys.F12 Then
                ClickButton(e.KeyCode)
            End If


        End If
    End Sub
    ''' <summary>
    ''' Same key dispatch as No_KeyUp, used when Cancel has focus.
    ''' </summary>
    Private Sub Cancel_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Cancel.KeyUp

        If e.Control AndAlso e.KeyCode = Keys.C Then
            CopyText()
        ElseIf e.Control AndAlso e.KeyCode = Keys.S Then
            Say(TextBox1.Text)
        ElseIf e.Alt = False AndAlso e.Control = False AndAlso e.Shift = False Then
            If e.KeyCode <> Keys.Enter AndAlso e.KeyCode <> Keys.Escape AndAlso e.KeyCode <> Keys.Space AndAlso e.KeyCode <> Keys.F1 AndAlso e.KeyCode <> Keys.F2 AndAlso e.KeyCode <> Keys.F3 AndAlso e.KeyCode <> Keys.F4 AndAlso e.KeyCode <> Keys.F5 AndAlso e.KeyCode <> Keys.F6 AndAlso e.KeyCode <> Keys.F7 AndAlso e.KeyCode <> Keys.F8 AndAlso e.KeyCode <> Keys.F9 AndAlso e.KeyCode <> Keys.F10 AndAlso e.KeyCode <> Keys.F11 AndAlso e.KeyCode <> Keys.F12 Then
                ClickButton(e.KeyCode)
            End If

        End If


    End Sub
    ''' <summary>
    ''' Same key dispatch as No_KeyUp, used when Ignore has focus.
    ''' </summary>
    Private Sub Ignore_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Ignore.KeyUp

        If e.Control AndAlso e.KeyCode = Keys.C Then
            CopyText()
        ElseIf e.Control AndAlso e.KeyCode = Keys.S Then
            Say(TextBox1.Text)
        ElseIf e.Alt = False AndAlso e.Control = False AndAlso e.Shift = False Then
            If e.KeyCode <> Keys.Enter AndAlso e.KeyCode <> Keys.Escape AndAlso e.KeyCode <> Keys.Space AndAlso e.KeyCode <> Keys.F1 AndAlso e.KeyCode <> Keys.F2 AndAlso e.KeyCode <> Keys.F3 AndAlso e.KeyCode <> Keys.F4 AndAlso e.KeyCode <> Keys.F5 AndAlso e.KeyCode <> Keys.F6 AndAlso e.KeyCode <> Keys.F7 AndAlso e.KeyCode <> Keys.F8 AndAlso e.KeyCode <> Keys.F9 AndAlso e.KeyCode <> Keys.F10 AndAlso e.KeyCode <> Keys.F11 AndAlso e.KeyCode <> Keys.F12 Then
                ClickButton(e.KeyCode)
            End If

        End If


    End Sub

    ''' <summary>
    ''' Same key dispatch as No_KeyUp, used when OK has focus.
    ''' </summary>
    Private Sub OK_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles OK.KeyUp

        If e.Control AndAlso e.KeyCode = Keys.C Then
            CopyText()
        ElseIf e.Control AndAlso e.KeyCode = Keys.S Then
            Say(TextBox1.Text)
        ElseIf e.Alt = False AndAlso e.Control = False AndAlso e.Shift = False Then
            If e.KeyCode <> Keys.Enter AndAlso e.KeyCode <> Keys.Escape AndAlso e.KeyCode <> Keys.Space AndAlso e.KeyCode <> Keys.F1 AndAlso e.KeyCode <> Keys.F2 AndAlso e.KeyCode <> Keys.F3 AndAlso e.KeyCode <> Keys.F4 AndAlso e.KeyCode <> Keys.F5 AndAlso e.KeyCode <> Keys.F6 AndAlso e.KeyCode <> Keys.F7 AndAlso e.KeyCode <> Keys.F8 AndAlso e.KeyCode <> Keys.F9 AndAlso e.KeyCode <> Keys.F10 AndAlso e.KeyCode <> Keys.F11 AndAlso e.KeyCode <> Keys.F12 Then
                ClickButton(e.KeyCode)
            End If

        End If


    End Sub

    ''' <summary>
    ''' Same key dispatch as No_KeyUp, used when Yes has focus.
    ''' </summary>
    Private Sub Yes_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Yes.KeyUp

        If e.Control AndAlso e.KeyCode = Keys.C Then
            CopyText()
        ElseIf e.Control AndAlso e.KeyCode = Keys.S Then
            Say(TextBox1.Text)
        ElseIf e.Alt = False AndAlso e.Control = False AndAlso e.Shift = False Then
            If e.KeyCode <> Keys.Enter AndAlso e.KeyCode <> Keys.Escape AndAlso e.KeyCode <> Keys.Space AndAlso e.KeyCode <> Keys.F1 AndAlso e.KeyCode <> Keys.F2 AndAlso e.KeyCode <> Keys.F3 AndAlso e.KeyCode <> Keys.F4 AndAlso e.KeyCode <> Keys.F5 AndAlso e.KeyCode <> Keys.F6 AndAlso e.KeyCode <> Keys.F7 AndAlso e.KeyCode <> Keys.F8 AndAlso e.KeyCode <> Keys.F9 AndAlso e.KeyCode <> Keys.F10 AndAlso e.KeyCode <> Keys.F11 AndAlso e.KeyCode <> Keys.F12 Then
                ClickButton(e.KeyCode)
            End If

        End If


    End Sub
    ''' <summary>
    ''' Same key dispatch as No_KeyUp, used when Retry has focus.
    ''' </summary>
    Private Sub Retry_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Retry.KeyUp

        If e.Control AndAlso e.KeyCode = Keys.C Then
            CopyText()
        ElseIf e.Control AndAlso e.KeyCode = Keys.S Then
            Say(TextBox1.Text)
        ElseIf e.Alt = False AndAlso e.Control = False AndAlso e.Shift = False Then
            If e.KeyCode <> Keys.Enter AndAlso e.KeyCode <> Keys.Escape AndAlso e.KeyCode <> Keys.Space AndAlso e.KeyCode <> Keys.F1 AndAlso e.KeyCode <> Keys.F2 AndAlso e.KeyCode <> Keys.F3 AndAlso e.KeyCode <> Keys.F4 AndAlso e.KeyCode <> Keys.F5 AndAlso e.KeyCode <> Keys.F6 AndAlso e.KeyCode <> Keys.F7 AndAlso e.KeyCode <> Keys.F8 AndAlso e.KeyCode <> Keys.F9 AndAlso e.KeyCode <> Keys.F10 AndAlso e.KeyCode <> Keys.F11 AndAlso e.KeyCode <> Keys.F12 Then
                ClickButton(e.KeyCode)
            End If

        End If


    End Sub
    ''' <summary>
    ''' Same key dispatch as No_KeyUp, used when the extra button has focus.
    ''' </summary>
    Private Sub Additional_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Additional.KeyUp

        If e.Control AndAlso e.KeyCode = Keys.C Then
            CopyText()
        ElseIf e.Control AndAlso e.KeyCode = Keys.S Then
            Say(TextBox1.Text)
        ElseIf e.Alt = False AndAlso e.Control = False AndAlso e.Shift = False Then
            If e.KeyCode <> Keys.Enter AndAlso e.KeyCode <> Keys.Escape AndAlso e.KeyCode <> Keys.Space AndAlso e.KeyCode <> Keys.F1 AndAlso e.KeyCode <> Keys.F2 AndAlso e.KeyCode <> Keys.F3 AndAlso e.KeyCode <> Keys.F4 AndAlso e.KeyCode <> Keys.F5 AndAlso e.KeyCode <> Keys.F6 AndAlso e.KeyCode <> Keys.F7 AndAlso e.KeyCode <> Keys.F8 AndAlso e.KeyCode <> Keys.F9 AndAlso e.KeyCode <> Keys.F10 AndAlso e.KeyCode <> Keys.F11 AndAlso e.KeyCode <> Keys.F12 Then
                ClickButton(e.KeyCode)
            End If

        End If


    End Sub
    ''' <summary>
    ''' Turns a key into an uppercase letter or digit and presses the button in the current set
    ''' whose hotkey character matches it. Only A to Z and the top-row digits 0 to 9 are mapped.
    ''' Numeric keypad digits and all other keys leave without doing anything.
    ''' </summary>
    Private Sub ClickButton(ByVal key As Keys)
        Dim btn As IButtonControl = Nothing
        Dim letter As String
        Select Case key
            Case Keys.A
                letter = "A"
            Case Keys.B
                letter = "B"
            Case Keys.C
                letter = "C"
            Case Keys.D
                letter = "D"
            Case Keys.E
                letter = "E"
            Case Keys.F
                letter = "F"
            Case Keys.G
                letter = "G"
            Case Keys.H
                letter = "H"
            Case Keys.I
                letter = "I"
            Case Keys.J
                letter = "J"
            Case Keys.K
                letter = "K"
            Case Keys.L
                letter = "L"
            Case Keys.M
                letter = "M"
            Case Keys.N
                letter = "N"
            Case Keys.O
                letter = "O"
            Case Keys.P
                letter = "P"
            Case Keys.Q
                letter = "Q"
            Case Keys.R
                letter = "R"
            Case Keys.S
                letter = "S"
            Case Keys.T
                letter = "T"
            Case Keys.U
                letter = "U"
            Case Keys.V
                letter = "V"
            Case Keys.W
                letter = "W"
            Case Keys.X
                letter = "X"
            Case Keys.Y
                letter = "Y"
            Case Keys.Z
                letter = "Z"
            Case Keys.D0
                letter = "0"
            Case Keys.D1
                letter = "1"
            Case Keys.D2
                letter = "2"
            Case Keys.D3
                letter = "3"
            Case Keys.D4
                letter = "4"
            Case Keys.D5
                letter = "5"
            Case Keys.D6
                letter = "6"
            Case Keys.D7
                letter = "7"
            Case Keys.D8
                letter = "8"
            Case Keys.D9
                letter = "9"
            Case Else
                Exit Sub
        End Select
        ' For each button in the set, the hotkey character is the one after the first "&", or the
        ' first character if there is no "&" or it comes last. Examples: "&Retry" gives "R",
        ' "Retry" gives "R", and "Save&" gives "S". An empty caption gives an empty string, which
        ' never matches.
        Dim matchCount = 0
        Dim loc As Integer
        Dim buttonLetter As String
        Select Case showingbuttons
            Case MessageBoxButtons.AbortRetryIgnore
                loc = InStr(Abort.Text, "&")
                If loc > 0 AndAlso Abort.Text.Length > loc Then
                    buttonLetter = Mid(Abort.Text, loc + 1, 1).ToUpper
                Else
                    buttonLetter = Mid(Abort.Text, 1, 1).ToUpper
                End If
                If buttonLetter = letter Then
                    btn = Abort
                    matchCount += 1
                End If
                loc = InStr(Retry.Text, "&")
                If loc > 0 AndAlso Retry.Text.Length > loc Then
                    buttonLetter = Mid(Retry.Text, loc + 1, 1).ToUpper
                Else
                    buttonLetter = Mid(Retry.Text, 1, 1).ToUpper
                End If
                If buttonLetter = letter Then
                    btn = Retry
                    matchCount += 1
                End If
                loc = InStr(Ignore.Text, "&")
                If loc > 0 AndAlso Ignore.Text.Length > loc Then
                    buttonLetter = Mid(Ignore.Text, loc + 1, 1).ToUpper
                Else
                    buttonLetter = Mid(Ignore.Text, 1, 1).ToUpper
                End If
                If buttonLetter = letter Then
                    btn = Ignore
                    matchCount += 1
                End If
            Case MessageBoxButtons.OK
                loc = InStr(OK.Text, "&")
                If loc > 0 AndAlso OK.Text.Length > loc Then
                    buttonLetter = Mid(OK.Text, loc + 1, 1).ToUpper
                Else
                    buttonLetter = Mid(OK.Text, 1, 1).ToUpper
                End If
                If buttonLetter = letter Then
                    btn = OK
                    matchCount += 1
                End If
            Case MessageBoxButtons.OKCancel
                loc = InStr(OK.Text, "&")
                If loc > 0 AndAlso OK.Text.Length > loc Then
                    buttonLetter = Mid(OK.Text, loc + 1, 1).ToUpper
                Else
                    buttonLetter = Mid(OK.Text, 1, 1).ToUpper
                End If
                If buttonLetter = letter Then
                    btn = OK
                    matchCount += 1
                End If
                loc = InStr(Cancel.Text, "&")
                If loc > 0 AndAlso Cancel.Text.Length > loc Then
                    buttonLetter = Mid(Cancel.Text, loc + 1, 1).ToUpper
                Else
                    buttonLetter = Mid(Cancel.Text, 1, 1).ToUpper
                End If
                If buttonLetter = letter Then
                    btn = Cancel
                    matchCount += 1
                End If
            Case MessageBoxButtons.RetryCancel
                loc = InStr(Retry.Text, "&")
                If loc > 0 AndAlso Retry.Text.Length > loc Then
                    buttonLetter = Mid(Retry.Text, loc + 1, 1).ToUpper
                Else
                    buttonLetter = Mid(Retry.Text, 1, 1).ToUpper
                End If
                If buttonLetter = letter Then
                    btn = Retry
                    matchCount += 1
                End If
                loc = InStr(Cancel.Text, "&")
                If loc > 0 AndAlso Cancel.Text.Length > loc Then
                    buttonLetter = Mid(Cancel.Text, loc + 1, 1).ToUpper
                Else
                    buttonLetter = Mid(Cancel.Text, 1, 1).ToUpper
                End If
                If buttonLetter = letter Then
                    btn = Cancel
                    matchCount += 1
                End If
            Case MessageBoxButtons.YesNo
                loc = InStr(Yes.Text, "&")
                If loc > 0 AndAlso Yes.Text.Length > loc Then
                    buttonLetter = Mid(Yes.Text, loc + 1, 1).ToUpper
                Else
                    buttonLetter = Mid(Yes.Text, 1, 1).ToUpper
                End If
                If buttonLetter = letter Then
                    btn = Yes
                    matchCount += 1
                End If
                loc = InStr(No.Text, "&")
                If loc > 0 AndAlso No.Text.Length > loc Then
                    buttonLetter = Mid(No.Text, loc + 1, 1).ToUpper
                Else
                    buttonLetter = Mid(No.Text, 1, 1).ToUpper
                End If
                If buttonLetter = letter Then
                    btn = No
                    matchCount += 1
                End If

            Case MessageBoxButtons.YesNoCancel
                loc = InStr(Yes.Text, "&")
                If loc > 0 AndAlso Yes.Text.Length > loc Then
                    buttonLetter = Mid(Yes.Text, loc + 1, 1).ToUpper
                Else
                    buttonLetter = Mid(Yes.Text, 1, 1).ToUpper
                End If
                If buttonLetter = letter Then
                    btn = Yes
                    matchCount += 1
                End If
                loc = InStr(No.Text, "&")
                If loc > 0 AndAlso No.Text.Length > loc Then
                    buttonLetter = Mid(No.Text, loc + 1, 1).ToUpper
                Else
                    buttonLetter = Mid(No.Text, 1, 1).ToUpper
                End If
                If buttonLetter = letter Then
                    btn = No
                    matchCount += 1
                End If
                loc = InStr(Cancel.Text, "&")
                If loc > 0 AndAlso Cancel.Text.Length > loc Then
                    buttonLetter = Mid(Cancel.Text, loc + 1, 1).ToUpper
                Else
                    buttonLetter = Mid(Cancel.Text, 1, 1).ToUpper
                End If
                If buttonLetter = letter Then
                    btn = Cancel
                    matchCount += 1
                End If
                ' The extra button's caption is checked only when it is visible, so text left over
                ' from an earlier call cannot match.
                If Additional.Visible Then
                    loc = InStr(Additional.Text, "&")
                    If loc > 0 AndAlso Additional.Text.Length > loc Then
                        buttonLetter = Mid(Additional.Text, loc + 1, 1).ToUpper
                    Else
                        buttonLetter = Mid(Additional.Text, 1, 1).ToUpper
                    End If
                    If buttonLetter = letter Then
                        btn = Additional
                        matchCount += 1
                    End If
                End If
        End Select
        ' A button is clicked only when exactly one button of the current set has this hotkey
        ' letter. With no match, or with two buttons sharing a letter, the key does nothing.
        ' Because matchCount is 1, btn is never Nothing here.
        If matchCount = 1 Then
            btn.PerformClick()
        End If
    End Sub
    ''' <summary>
    ''' The clipboard receives the caption, an empty line, then the message text. Any exception from
    ''' the clipboard is caught and discarded, so a failed copy changes nothing and shows nothing.
    ''' </summary>
    Private Sub CopyText()
        Try
            Dim output As New StringBuilder
            output.AppendLine(Me.Text)
            output.AppendLine
            output.AppendLine(Me.TextBox1.Text)
            My.Computer.Clipboard.Clear()
            My.Computer.Clipboard.SetText(output.ToString)

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' An empty message returns before any COM object is created.
    ''' </summary>
    Private Sub Say(ByVal msg As String)
        Try

            If msg = "" Then
                Return
            End If

            Dim objVoice As Object

            ' The SAPI voice is created by late binding through its COM ProgID. The speak call on
            ' an Object variable is resolved at run time, which requires Option Strict Off in this
            ' file. Any failure, including a missing speech component, is caught and ignored.
            objVoice = CreateObject("sapi.spvoice")

            If objVoice Is Nothing Then Return

            objVoice.speak(msg)

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' The extra button closes the dialog with DialogResult.OK, so the caller cannot tell it apart
    ''' from an OK button by the returned value alone.
    ''' </summary>
    Private Sub Additional_Click(sender As Object, e As EventArgs) Handles Additional.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

End Class
