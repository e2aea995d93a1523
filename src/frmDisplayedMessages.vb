''' <summary>
''' Shows the lists in the shared _DisplayedMessagesDictionary as plain text in qtbMessages, with
''' each key's lines grouped under a "key:" heading. From the text box the user can refresh, clear,
''' resize the font or send the text to InstaPrint. ShowMessages rebuilds the text and then shows
''' and raises the form, so the same call both opens and updates the window. Font size, location and
''' size live in shared fields: Load reads them back, FormClosing saves the bounds, and each
''' font-size change saves the new size. Key-up handlers are added in Load and removed in
''' FormClosed.
''' </summary>
Public Class frmDisplayedMessages

    Private Sub frmDisplayedMessages_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            Call RemoveHandlersForTELTANORTextBoxKeyup(Me)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub frmDisplayedMessages_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Bounds are saved only in the Normal state, so a minimized or maximized window never
        ' overwrites the stored restore bounds.
        If WindowState = System.Windows.Forms.FormWindowState.Normal Then
            _frmDisplayedMessagesLocation = Me.Location
            _frmDisplayedMessagesSize = Me.Size
        End If
    End Sub

    Private Sub frmDisplayedMessages_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        SetupIcons()

        'font size
        If _frmDisplayedMessagesFontSize > 5 AndAlso _frmDisplayedMessagesFontSize < 25 Then
            ' Only a stored size above 5 and below 25 is applied. A value of 0, as when nothing
            ' has been saved, keeps the designer font.
            Dim styFont As Font = qtbMessages.Font
            qtbMessages.Font = New Font(styFont.FontFamily, _frmDisplayedMessagesFontSize, styFont.Style, styFont.Unit)
        End If

        'window size & location
        Try
            Dim ptFrmLoc As System.Drawing.Point = _frmDisplayedMessagesLocation
            Dim szFrmSz As System.Drawing.Size = _frmDisplayedMessagesSize

            ' Both branches build the same "X,Y,Width,Height" string, e.g. "100,50,800,600". The
            ' last argument is True only when the saved width or height is not positive.
            If szFrmSz.Width > 0 AndAlso szFrmSz.Height > 0 Then
                SetupFormLocSize(Me, ptFrmLoc.X.ToString() & "," & ptFrmLoc.Y.ToString() & "," & szFrmSz.Width.ToString & "," & szFrmSz.Height.ToString, False)
            Else
                SetupFormLocSize(Me, ptFrmLoc.X.ToString() & "," & ptFrmLoc.Y.ToString() & "," & szFrmSz.Width.ToString & "," & szFrmSz.Height.ToString, True)
            End If
        Catch ex As Exception
            'keep going
        End Try

        Try
            ' These handlers are removed again in FormClosed, and failures on either side are
            ' ignored.
            Call AddHandlersForTELTANORTextBoxKeyup(Me)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub frmDisplayedMessages_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        Me.BringToFront()
    End Sub

    Private Sub tsmExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmExit.Click, tsbExit.Click
        Me.Close()
    End Sub


    Private Sub tsmRefresh_Click(sender As System.Object, e As System.EventArgs) Handles tsmRefresh.Click, tsbRefresh.Click
        ShowMessages()
    End Sub

    Private Sub tsbClearAllEntries_Click(sender As System.Object, e As System.EventArgs) Handles tsmClearAllEntries.Click, tsbClearAllEntries.Click
        ' The dictionary is cleared first so that the rebuilt text shows its state after clearing.
        Call ClearDisplayedMessages()
        Call ShowMessages()
    End Sub

    Private Sub tsbInstaprint_Click(sender As System.Object, e As System.EventArgs) Handles tsbInstaprint.Click, tsmInstaprint.Click
        Call Instaprint()
    End Sub

    Private Sub Instaprint()
        'this creates a different InstaPrint than the other forms
        'since this one is a textbox, and in order to list everything this form contains.....
        If inpMain.FileSaveLocation Is Nothing OrElse inpMain.FileSaveLocation.Trim = "" Then
            ' A missing, empty or whitespace-only location falls back to an InstaPrintData folder
            ' under the startup path.
            inpMain.FileSaveLocation = Application.StartupPath & "\InstaPrintData\"
        End If
        ' Clearing first means only this header plus text is sent, not leftovers from an earlier
        ' print.
        inpMain.ClearText()
        inpMain.AddLine(InspectDetailString, 0)
        inpMain.ShowInstaPrint(False)
    End Sub

    Private Function InspectDetailString() As String
        Dim rtn As New System.Text.StringBuilder
        ' The header line comes first, then the text box contents exactly as displayed.
        rtn.Append(PVHeaderString)
        Call PVDetailString()
        rtn.Append(PVDetailString)

        Return rtn.ToString
    End Function
    Private Function PVDetailString() As String
        Return qtbMessages.Text
    End Function
    Private Function PVHeaderString() As String
        Dim rtn As New System.Text.StringBuilder
        Dim tmp As New System.Text.StringBuilder
        Dim mycharsneeded As Integer = 0
        Dim addthesechars As String = ""

        Try
            rtn = New System.Text.StringBuilder

            tmp.Append("District: ")
            tmp.Append(TELTANORSystem.TELTANORNetBase.TELTANORClass.UserDiNo)
            ' The title is centred in a 93-character line. Its length is 35, so (93 - 35) / 2 =
            ' 29. If UserDiNo is "12", the tmp string is 12 long and gets 17 spaces, so the title
            ' starts at column 29.
            mycharsneeded = CInt((93 - ("Accounts Payable Displayed Messages".Length)) / 2) - tmp.ToString.Length
            addthesechars = addthesechars.PadRight(mycharsneeded, " "c)
            tmp.Append(addthesechars)
            tmp.Append("Accounts Payable Displayed Messages")
            mycharsneeded = 0 : addthesechars = ""
            ' The title then ends at 64, and 93 - 64 - 14 = 15 spaces right-align "TELTANOR/OASIS"
            ' to column 93. A district text so long that a count goes negative makes PadRight
            ' throw, and the header becomes "".
            mycharsneeded = 93 - tmp.ToString.Length - "TELTANOR/OASIS".Length
            addthesechars = addthesechars.PadRight(mycharsneeded, " "c)
            tmp.Append(addthesechars)
            tmp.Append("TELTANOR/OASIS")
            mycharsneeded = 0 : addthesechars = ""

            rtn.AppendLine(tmp.ToString)
            rtn.AppendLine()
        Catch privEx As Exception
            Return ""
        End Try

        Return rtn.ToString
    End Function
    Private Sub SetupIcons()
        Me.Icon = __AppIcon

        ' Each menu item is paired with its toolbar button and an icon resource name.
        SetupMenuAndButtonAuto(tsmExit, tsbExit, "icoEXITS24", Nothing, Nothing)
        SetupMenuAndButtonAuto(tsmInstaprint, tsbInstaprint, "icoWRITE24", Nothing, Nothing)
        SetupMenuAndButtonAuto(tsmRefresh, tsbRefresh, "icoREFRESH24", Nothing, Nothing)
        SetupMenuAndButtonAuto(tsmClearAllEntries, tsbClearAllEntries, "icoERASE24", Nothing, Nothing)
    End Sub

    Public Sub ShowMessages()
        'this actually will be a text box

        Try
            qtbMessages.Text = ""
            ' When the dictionary is Nothing the box stays empty, but the form is still shown
            ' below.
            If _DisplayedMessagesDictionary Is Nothing = False Then

                Dim sbTemp As New System.Text.StringBuilder
                For Each kvp As Generic.KeyValuePair(Of String, Generic.List(Of String)) In _DisplayedMessagesDictionary
                    Dim key As String = kvp.Key
                    Dim records As Generic.List(Of String) = kvp.Value

                    ' Each group gets a blank line, then "key:", then each record on its own
                    ' tab-indented line.
                    sbTemp.AppendLine("")
                    sbTemp.AppendLine(key & ":")
                    For Each sLineItem As String In records
                        sbTemp.Append(vbTab)
                        sbTemp.AppendLine(sLineItem)
                    Next

                Next

                qtbMessages.Text = sbTemp.ToString
                ' Puts the caret at the start so that no text is left selected.
                qtbMessages.SelectionStart = 0
                qtbMessages.SelectionLength = 0
            End If

        Catch ex As Exception
            'keep going
        End Try


        Try
            ' This is kept in its own Try so the form still appears even if building the text
            ' failed.
            Me.Show()
            Me.BringToFront()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub TextSizeBigger()
        Dim styFont As Font = qtbMessages.Font
        ' Grows by one unit while below 24, e.g. 23 becomes 24 and then stops. The new size is
        ' stored for the next Load.
        If styFont.Size < 24 Then
            Dim NewFont As System.Drawing.Font = New Font(styFont.FontFamily, styFont.Size + 1, styFont.Style, styFont.Unit)
            qtbMessages.Font = NewFont
            _frmDisplayedMessagesFontSize = NewFont.Size
        End If

    End Sub

    Private Sub TextSizeSmaller()
        Dim styFont As Font = qtbMessages.Font
        ' Shrinks by one unit while above 6, mirroring the 6–24 range Load accepts.
        If styFont.Size > 6 Then
            Dim NewFont As System.Drawing.Font = New Font(styFont.FontFamily, styFont.Size - 1, styFont.Style, styFont.Unit)
            qtbMessages.Font = NewFont
            _frmDisplayedMessagesFontSize = NewFont.Size
        End If

    End Sub

    Private Sub qtbMessages_PreviewKeyDown(sender As System.Object, e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles qtbMessages.PreviewKeyDown
        '+/- font size up/down if control key is pressed
        If e.Control = True Then
            ' Ctrl with either the keypad or main-row minus/plus key changes the size, and the
            ' first match ends the handler.
            If e.KeyCode = Keys.Subtract Then TextSizeSmaller() : Exit Sub
            If e.KeyCode = Keys.OemMinus Then TextSizeSmaller() : Exit Sub
            If e.KeyCode = Keys.Add Then TextSizeBigger() : Exit Sub
            If e.KeyCode = Keys.Oemplus Then TextSizeBigger() : Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' The menu items give the same resizing as the Ctrl key shortcuts.
    ''' </summary>
    Private Sub tsmTextSizeBigger_Click(sender As System.Object, e As System.EventArgs) Handles tsmTextSizeBigger.Click
        TextSizeBigger()
    End Sub

    Private Sub tsmTextSizeSmaller_Click(sender As System.Object, e As System.EventArgs) Handles tsmTextSizeSmaller.Click
        TextSizeSmaller()
    End Sub
End Class
